' Handles screen control for the sales reference form, which switches between a key-input mode
' where a slip number is typed, a history display mode and a one-shot quick display for a given
' data number. Each mode method first clears the shown data with HensuuClear_On_DataInput. It then
' runs an error check that reads the header and log data into m_Rireki and loads the customer into
' m_Toksk. After that it fills the labels and grid and finally calls SubChangeMode. While working
' the form is disabled, and the Finally block re-enables it, restores focus and shows any
' collected error message. Recursive helpers walk nested Panel and GroupBox containers to set
' Enabled or AllowDrop on input controls.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001


#Region "画面制御"


    ''' <summary>
    ''' 全子コントロールのEnabled設定
    ''' </summary>
    ''' <param name="PI_Container">設定する子コントロールを持つコンテナ</param>
    ''' <param name="PI_ChildEnabled">設定する値</param>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control,
                                       ByVal PI_ChildEnabled As Boolean)
        ' Only direct children are visited here; nested ones are reached through the
        ' Panel/GroupBox recursion below, and any other control type (labels, spreads) is left
        ' unchanged.
        For Each ctl As Control In PI_Container.Controls
            ' TypeName gives the runtime class name, so a match needs that exact name; a subclass
            ' of Button with its own class name would not match.
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Button"

                    ctl.Enabled = PI_ChildEnabled

                ' A container itself keeps its Enabled state; only its children are switched, so
                ' the container's own state still governs them.
                Case "Panel", "GroupBox"
                    If ctl.HasChildren Then
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)

                    End If
            End Select

        Next ctl

    End Sub


    ''' <summary>
    ''' 子コントロールのドロップを許す設定
    ''' </summary>
    ''' <param name="PI_Container">ドロップを許す子コントロールを持つコンテナ</param>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        Dim i As Integer
        ' ParamArray lets a caller pass several containers at once, while the recursive call below
        ' passes just one.
        For i = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        ' Count is checked first and AndAlso short-circuits, so a text box with no
                        ' side buttons never indexes SideButtons(0).
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 _
                            AndAlso CType(ctl, Ctl_GcColorText).SideButtons(0).Visible Then

                            ' Only text boxes whose first side button is visible accept drops on
                            ' their drop-down; all other controls keep their setting.
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True

                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If

                End Select

            Next ctl
        Next i

    End Sub


    ''' <summary>
    ''' 設問へのカーソルが移動した際に、設問文を表示
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <param name="PI_Row">スプレッドの行</param>
    ''' <param name="PI_Col">スプレッドの列</param>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1,
                            Optional ByVal PI_Col As Integer = -1)

        ' Cleared first so that a name with no matching Case, or a Case with no body, leaves the
        ' guidance label empty.
        lblSetumei.Text = ""

        ' Matching is by the control's Name string, so PI_Row and PI_Col do not affect the text
        ' chosen.
        Select Case PI_CtrlName
            '（ヘッダ部）
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"

                '（明細部）
            Case SpreadGrid.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

                '（履歴移動ボタン）
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

                '（ファンクションキー）
            Case btnF5.Name
            ' VB Case branches do not fall through, so F5 and F7 to F11 show nothing, while F6 and
            ' F12 set their own text.
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub


    ''' <summary>
    ''' 伝票No指定構成の表示（キー入力モード）
    ''' </summary>
    Private Sub SubModeKeyInp()

        Dim strErrMsg As String = ""


        Dim ctlSetFocus As Control = Nothing
        Try

            ' Modified is reset along with the text so the cleared box does not count as edited
            ' input.
            With txtDenNo
                .Text = ""
                .Modified = False
            End With
            ' Resetting the data number to zero means a later check starts without a number
            ' carried over from the previous slip.
            m_nDataNo = 0

            lblTokskCd.Text = ""
            ' The customer record is emptied along with the customer labels so no old tax or
            ' closing settings survive into the next slip.
            m_Toksk.Initialize(False)
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            lblZeiKbn.Text = ""
            lblJyuNo.Text = ""

            ctlSetFocus = txtDenNo

            '================================================ 
            ' 画面モード変更＆画面表示
            '================================================ 
            SubChangeMode(MyMode.KeyInp)

            ' Exit Sub inside Try still runs the Finally block, so the form is shown and focus is
            ' set on the success path too.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class and
            ' method name where the exception was caught.
            Dim st As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' Focus can only move once the form is visible, so Show runs before any focus
                ' call.
                Me.Show()

                If Not ctlSetFocus Is Nothing AndAlso ctlSetFocus.Enabled Then
                    ctlSetFocus.Focus()
                Else
                    ' When the target cannot take focus, the next tab stop after pnlKey is chosen,
                    ' wrapping around and including nested controls, and is then focused.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlSetFocus = Nothing

            Catch ex As Exception
            End Try

            ' The message is shown last, after focus handling, and errors during focusing are
            ' swallowed so they cannot hide this message.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上参照",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 履歴表示構成の表示（引数：なし）
    ''' </summary>
    Private Sub SubModeRirekiDsp()

        Dim strErrMsg As String = ""

        Dim ctlSetFocus As Control = Nothing
        Try

            'ログ
            FK01.FK01_WriteOpeLog("表示", "売上No: " & txtDenNo.Text & ",  得意先コード: " & lblTokskCd.Text)

            '操作禁止
            Me.Enabled = False

            '一部変数クリア
            HensuuClear_On_DataInput()

            ' The Integer result converts to Boolean: -255 is True and returns at once, leaving
            ' the message for Finally, while 0 continues.
            If ErrCheck_1(ctlSetFocus, strErrMsg) Then Return

            ' m_nRirekiPos was set by ErrCheck_1 to the last entry of m_Rireki, so the customer
            ' code shown comes from that entry.
            lblTokskCd.Text = m_Rireki(m_nRirekiPos).TOKSK_CD
            lblRirekiCnt.Text = m_Rireki.Count
            lblNotice.Visible = False

            ' A nonzero result returns early, so the mode is not changed and the message set by
            ' RefreshRireki is shown.
            If RefreshRireki(strErrMsg) Then Return

            '================================================
            ' 画面モード変更＆画面表示
            '================================================
            SubChangeMode(MyMode.RirekiDsp)
            ' Focus target is chosen only after the mode change; an early Return leaves it
            ' Nothing, so the fallback tab-order selection from pnlHd is used.
            ctlSetFocus = btnMovePrevious

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            Me.Enabled = True

            Try
                If Not ctlSetFocus Is Nothing AndAlso ctlSetFocus.Enabled Then
                    ctlSetFocus.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlSetFocus = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上参照",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 詳細情報構成の表示（単発表示）
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""

        Dim ctlSetFocus As Control = Nothing
        ' Set only after SubChangeMode(QuickDsp) succeeds, so any early Return or exception makes
        ' Finally switch to the InitErr mode instead.
        Dim bModeChange As Boolean = False
        Try

            '操作禁止
            Me.Enabled = False

            '一部変数クリア
            HensuuClear_On_DataInput()
            ' Set after the clear so ErrCheck_QuickDsp reads this data number.
            m_nDataNo = PI_DataNo

            ' A nonzero result is True and returns early; m_Rireki(0) is only read after this
            ' check has loaded at least one entry.
            If ErrCheck_QuickDsp(strErrMsg) Then Return

            Dim typhd As SalesReferenceForm.HistoryEntry = m_Rireki(0)


            '================================================
            '左上の基本情報
            '================================================
            txtDenNo.Text = typhd.DEN_NO
            lblTokskCd.Text = typhd.TOKSK_CD
            lblTokskNm1.Text = typhd.TOKSK_NM1
            lblTokskNm2.Text = typhd.TOKSK_NM2
            lblJyuNo.Text = typhd.JYU_NO
            ' The tax-class label is built from the cash/credit flag and the tax-processing flag
            ' together.
            SetZeiKbnText(typhd.GENKAKE_FL, typhd.TAX_PROC_FL)

            ' Only the local reference is released; later code reads m_Rireki(0) directly.
            typhd = Nothing


            '================================================
            '基本情報（末端の変数格納値）
            '================================================
            With m_Rireki(0)
                chkKeijoFl.Checked = (.KEIJO_FL <> 0)

                '納品日
                '（納品日用日付変換）
                Dim dtYmd As DateTime
                ' For customers of the Syu closing type the date is shown with an abbreviated
                ' weekday in parentheses; the date part uses invariant formatting, while the
                ' weekday uses the current culture.
                If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    dtYmd = Com06.Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)
                    lblDenYmd.Text = dtYmd.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & dtYmd.ToString("(ddd)")
                Else
                    lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                '締日（数値変換した上で但書き付き日付に変換）
                '（締日用日付変換）
                Dim dt締日 As DateTime
                If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    ' SIME_YMD goes through Com06_99toDD before conversion, so a stored closing
                    ' day is mapped to a real date before formatting.
                    dt締日 = Com06.Com06_ToDate(Com06.Com06_99toDD(.SIME_YMD), Com06.DATESTR_TYPE.YMD)
                    lblSimeYmd.Text = dt締日.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & dt締日.ToString("(ddd)")
                Else
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD),
                                                        Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                '配信日（配信日用日付変換）
                dtYmd = Com06.Com06_ToDate(.HAIT_YMD, Com06.DATESTR_TYPE.YMD)
                lblHaitYmd.Text = dtYmd.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & dtYmd.ToString("(ddd)")

                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM

                lblGotantou.Text = .GOTANTOU

                lblNounyuCd.Text = .NOUNYU_CD
                lblNounyuNm1.Text = .NOUNYU_NM1
                lblNounyuNm2.Text = .NOUNYU_NM2
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblAdr3.Text = .ADR3
                lblAdr4.Text = .ADR4
                lblTelNo.Text = .TELNo
                lblFaxNo.Text = .FAXNo
                lblNounyuGotantou.Text = .NOUNYU_GOTANTOU

                lblTikuCd.Text = .TIKU_CD
                lblTikuNm.Text = .TIKU_NM
                lblTokskTno.Text = .TOKSK_TNO

                lblKenmei.Text = .KENMEI
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2

                '建て元化フラグ（ラジオボタンに設定）
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True
                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select

                lblTukaCd.Text = .TUKA_CD
                SetNumericLabelText(lblRate, .RATE)

                ' Ship-via, vessel and memo are also kept in form-level variables, besides the
                ' labels.
                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA
                g_sVessel = .VESSEL_NAME
                lblVesselNameTitle.Text = .VESSEL_NAME_TITLE
                lblVesselName.Text = .VESSEL_NAME

                g_sMemo = .MEMO
                ' A memo of only spaces counts as empty and shows the no-memo caption and color.
                If .MEMO.Trim() = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' CR and LF are each replaced by one space, so "A" CRLF "B" becomes "A  B" with
                ' two spaces in the one-line label.
                lblMemo.Text = .MEMO.Trim().Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")
            End With


            '================================================
            '伝票明細の移送
            '================================================
            If SetSpdFromList(m_Rireki(0).Bd,
                              m_Rireki(0).TUKA_CD,
                              strErrMsg) Then Return


            '================================================
            'フッダ部の移送
            '================================================
            With m_Rireki(0)
                ' The notice is shown only when the entry's log flag marks a deleted slip.
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)

                SetNumericLabelText(lblArariGak, .ArariGak)
                SetNumericLabelText(lblArariRitu, .ArariRit)
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblNebikiSum, .NEBIKI_Sum)
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        ' For outside-tax modes the pre-tax total is the amount sum plus the
                        ' discount sum, e.g. 10000 and -500 give 9500.
                        SetNumericLabelText(lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum)
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True

                    Case Else
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False
                End Select
                ' The tax value is always written, but the Select below hides it for modes other
                ' than outside or inside tax.
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True

                    Case FKDef.genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True

                    Case Else        '課税なしや明細単位の場合は表示しない
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(lblGokeiKin, .GokeiKin)
                SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)
            End With

            '================================================ 
            ' 画面モード変更＆画面表示
            '================================================ 
            SubChangeMode(MyMode.QuickDsp)
            ' Focus goes to F12 once the mode change has succeeded.
            ctlSetFocus = btnF12
            bModeChange = True

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            ' Any failure before the mode change leaves the screen in the InitErr mode rather than
            ' in a half-filled display.
            If Not bModeChange Then SubChangeMode(MyMode.InitErr)
            Me.Enabled = True

            ' Show is called before focusing, as in the other mode methods.
            Me.Show()

            Try
                If Not ctlSetFocus Is Nothing AndAlso ctlSetFocus.Enabled Then
                    ctlSetFocus.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlSetFocus = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上参照",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 処理モードの初期状態
    ''' </summary>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""

        Try
            '================================================
            '（キー入力状態に）
            '================================================
            Select Case m_Mode
                Case MyMode.KeyInp

                Case MyMode.RirekiDsp
                    ' Returns to slip-number entry and focuses it before the simulated key press,
                    ' so the handler runs against the focused box.
                    SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()
                    If m_bAutoDenpyoBox Then
                        ' The key-down handler is called directly with F4, not through a real key
                        ' event, when m_bAutoDenpyoBox is on.
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
                Case MyMode.QuickDsp
                Case Else

            End Select

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上参照",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 伝票データ表示の各種項目クリア
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""


        Try

            ' Setting RowCount to 0 removes every detail row from the spread.
            spd1_Main.RowCount = 0

            '表示履歴エリア
            m_Rireki.Clear()
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""

            '各種ラベル
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""

            lblDenpyoSyu.Text = ""


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上参照",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 伝票No指定→Enter 押下時 のエラーチェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラーが発生している場所</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:OK, -255:エラー</returns>
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control,
                                ByRef PO_ErrMsg As String) As Integer

        ' Starts as the error value; only reaching the final assignment sets 0, so every Exit Try
        ' returns -255.
        Dim intRtn As Integer = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '================================================
            '伝票Noが未入力ならエラー
            '================================================
            If txtDenNo.Text = "" Then
                ' Every failure path sets the focus target to txtDenNo, so the caller puts the
                ' cursor back on the slip number.
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            '================================================
            '履歴管理テーブルの読み込み
            '================================================
            Dim intRet As Integer = Read_DR11_URI_HD_LOG(m_nDataNo, PO_ErrMsg, False)
            If intRet < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            '================================================
            ' 売上データ読み込み
            '================================================
            intRet = Read_D11_URI_HD(m_nDataNo, PO_ErrMsg)
            ' Any negative result from the header read is an error with its message already in
            ' PO_ErrMsg; zero or positive results go on to the count check.
            If intRet < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            ' After both reads an empty history list means the slip was not found.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Try

            Else
                '新規追加の最新の履歴データが有意でなければ削除
                If m_Rireki.Count > 1 _
                    AndAlso m_Rireki.Item(m_Rireki.Count - 1).LOG_FL = 0 Then

                    ' With 3 entries, index 2 is compared with index 1; a result of 0 drops index
                    ' 2, leaving 2 entries, and m_nRirekiPos becomes 1.
                    intRet = CompareDataList(m_Rireki.Item(m_Rireki.Count - 1),
                                             m_Rireki.Item(m_Rireki.Count - 2),
                                             PO_ErrMsg)
                    Select Case intRet
                        ' 50 keeps the newest entry; any other value besides 0 is treated as an
                        ' error and leaves its message.
                        Case 50
                        Case 0
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            PO_FocusCtl = txtDenNo
                            Exit Try
                    End Select
                End If
                ' Position is set to the last remaining entry, whose customer code is then looked
                ' up.
                m_nRirekiPos = m_Rireki.Count - 1

                intRet = m_clsToksk.GetOneToksk(m_Rireki.Item(m_nRirekiPos).TOKSK_CD,
                                                PO_ErrMsg,
                                                MstDef.defFindSiyoKbn.All)

                If intRet = 0 Then
                    m_Toksk = m_clsToksk.myData
                ElseIf intRet = 15 Then
                    m_Toksk.Initialize(False)
                Else
                    PO_FocusCtl = txtDenNo
                    Exit Try
                End If

            End If

            '================================================
            'OK
            '================================================
            intRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 単発表示用のエラーチェック（Fn解除でデータへ移行可能なパターン）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:OK, -255:エラー</returns>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '================================================
            ' 売上データヘッダ(D11_URI_HD)の読み込み
            '================================================
            Dim intRet As Integer = Read_D11_URI_HD(m_nDataNo, PO_ErrMsg)
            ' 15 from the header read leads to a second read from the log table; if that also
            ' gives 15, the not-found message with the data number is built.
            If intRet = 15 Then
                intRet = Read_DR11_URI_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                If intRet = 15 Then
                    PO_ErrMsg = "指定された売上伝票は存在しません。" & ControlChars.CrLf &
                              "（売上データヘッダ　データNo[" & m_nDataNo & "]）"
                End If
            End If
            ' Any remaining nonzero result from either read, including the not-found case, ends
            ' the check with -255.
            If intRet <> 0 Then Exit Try

            ' Quick display always uses the first entry, which SubModeQuickDsp also reads as
            ' m_Rireki(0).
            m_nRirekiPos = 0

            intRet = m_clsToksk.GetOneToksk(m_Rireki.Item(m_nRirekiPos).TOKSK_CD,
                                            PO_ErrMsg,
                                            MstDef.defFindSiyoKbn.All)

            If intRet = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf intRet = 15 Then
                m_Toksk.Initialize(False)
            Else
                Exit Try
            End If

            '================================================
            'OK
            '================================================
            intRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString &
                        vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function


#End Region


End Class
