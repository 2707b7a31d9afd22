' Drives the display modes of a purchase update-history inquiry form: slip-number entry, history
' display for an entered slip, and a quick display of one data number. The history and
' quick-display routines first empty the shared history list m_Rireki through
' HensuuClear_On_DataInput. They then run a check function that reads the slip and its history
' into m_Rireki and the supplier into m_Sirsk, fill the labels, and call SubChangeMode. The check
' functions return 0 on success and -255 otherwise, passing back a message and, for
' ValidateForHistory, a focus control; each mode routine shows that message and moves focus in its
' Finally block. Smaller helpers enable or disable container children recursively, turn on
' drop-down AllowDrop, and show per-control help text in lblSetumei.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports FarPoint.Win.Spread.CellType


Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 指定されたコントロールコレクションのコントロールを使用不能にする
    ''' </summary>
    ''' <param name="PI_Container">使用不能にするコントロール(Panel, GroupBox など)</param>
    ''' <param name="PI_ChildEnabled">True 使用可、false 使用不能</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                     ByVal PI_ChildEnabled As Boolean)

        ' Walks only the direct children of the container and recurses into nested Panel or
        ' GroupBox controls, so controls inside other container types keep their Enabled state.
        Dim ChildCtrl As Control

        For Each ChildCtrl In PI_Container.Controls

            ' TypeName gives the exact runtime class name, so a class derived from one of these
            ' types under another name is not matched and is left unchanged.
            Select Case TypeName(ChildCtrl)

                Case "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Button"
                    ChildCtrl.Enabled = PI_ChildEnabled

                ' The container's own Enabled state is not touched; only its listed child types
                ' are switched.
                Case "Panel",
                     "GroupBox"
                    'Panel の場合さらに子コントロール
                    If ChildCtrl.HasChildren Then SetChildCtrlEnabled(ChildCtrl, PI_ChildEnabled)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 複数のコンテナの子コントロールの AllowDrop プロパティを初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        ' PI_Container is a ParamArray, so several containers can be passed in one call, and the
        ' recursive call below passes a single container the same way.
        For intCnt As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(intCnt).Controls
                Select Case True
                    ' TypeOf also accepts classes derived from Ctl_GcColorText, unlike the
                    ' exact-name match used in SetChildCtrlEnabled.
                    Case TypeOf ctl Is Ctl_GcColorText
                        If DirectCast(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' Only the first side button is examined: a text box with no side
                            ' buttons, or whose first button is NotShown, keeps its drop-down
                            ' AllowDrop unchanged.
                            If DirectCast(ctl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                DirectCast(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then InitChildCtrlAllowDrop(ctl)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' 入力補助情報表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                        Optional ByVal PI_Row As Integer = -1, _
                        Optional ByVal PI_Col As Integer = -1)

        '入力補助情報クリア
        lblSetumei.Text = ""

        ' The label was blanked just above, so any name not listed here, and the cases with no
        ' body (F5, F7 to F11), leave the help area empty.
        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"
            Case DetailSpread.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"
            Case btnF5.Name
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
    ''' Returns the form to slip-number entry: clears the slip number, data number, supplier and
    ''' header labels, resets m_Sirsk to an empty record, then switches to KeyInp mode.
    ''' </summary>
    Private Sub SubModeKeyInp()

        Dim strErrMsg As String = ""

        Dim errControl As Control = Nothing

        Try
            ' / / / 各種項目初期化 / / / 
            '管理情報
            With txtDenNo
                .Text = ""
                'RESULTが出てしまう為
                .Modified = False
            End With
            ' Zeroing m_nDataNo here means a later history lookup reads whatever number is set
            ' before it, not the previous slip's.
            m_nDataNo = 0
            lblSirskCd.Text = ""                            'マスタ情報
            m_Sirsk.Initialize(False)
            lblSirskNm1.Text = ""
            lblSirskNm2.Text = ""
            lblZeiKbn.Text = ""                             '税区分
            lblHtuNo.Text = ""                              '発注NO
            lblJyuNo.Text = ""

            '表示モード変更
            errControl = txtDenNo
            ' errControl is assigned before the mode change, so focus goes to txtDenNo both on
            ' success and when SubChangeMode throws; an exception in the clearing steps leaves it
            ' Nothing.
            SubChangeMode(MyMode.KeyInp)

            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a StackTrace created inside the Catch is the current method, so the
            ' message ends with this form's type name and this method's name.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            'フォーカス設定
            Try
                Me.Show()
                If errControl IsNot Nothing AndAlso _
                  errControl.Enabled = True Then
                    'エラーのあったコントロールへ
                    errControl.Focus()
                Else
                    '最後にフォーカスのあったコントロールへ
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    ' If no control became active, ActiveControl is Nothing and the resulting
                    ' exception is absorbed by the inner Catch, so the error message below is
                    ' still shown.
                    Me.ActiveControl.Focus()
                End If

                ' グローバル変数解放
                errControl = Nothing

            Catch ex2 As Exception
                ' 画面表示中に想定外のエラー
            End Try

            'エラー表示
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the full update history for the slip in txtDenNo and shows the newest entry: log the
    ''' action, disable the form, clear prior data, validate and load, then refresh the history
    ''' display and switch to RirekiDsp mode.
    ''' </summary>
    Private Sub SubModeRirekiDsp()

        Dim strErrMsg As String = ""

        Dim errControl As Control = Nothing

        Try

            ' The operation log is written before any check, so a display attempt is recorded even
            ' when validation later fails.
            FK01_WriteOpeLog("表示", "仕入No: " & Me.txtDenNo.Text & ",  仕入先コード: " & Me.lblSirskCd.Text)

            'この間、コントロール操作を受け付けない
            Me.Enabled = False

            '各伝票データ項目クリア
            HensuuClear_On_DataInput()

            ' エラーチェック(存在チェック)
            If ValidateForHistory(errControl, strErrMsg) <> 0 Then
                ' ValidateForHistory has already set strErrMsg and errControl, so the Finally
                ' block shows the message and focuses the control it chose.
                Exit Sub
            End If

            '共通基本情報表示
            lblSirskCd.Text = m_Rireki(m_nRirekiPos).SIRSK_CD

            ' /* /* /* /* /*  更新履歴情報表示  * * * * * * * /
            'データ数表示
            lblRirekiCnt.Text = m_Rireki.Count

            '（警告表示）
            lblNotice.Visible = False

            '履歴情報表示
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Sub
            End If

            '表示モード変更
            SubChangeMode(MyMode.RirekiDsp)

            ' Only reached on success; on a RefreshRireki failure errControl stays Nothing and
            ' focus falls back to the control after pnlHd.
            errControl = btnMovePrevious

            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            ' The form must be enabled again before the focus logic, because a child's Enabled
            ' reports False while its form is disabled and Focus would have no effect.
            Me.Enabled = True

            'フォーカス設定
            Try
                If errControl IsNot Nothing AndAlso _
                  errControl.Enabled = True Then
                    'エラーのあったコントロールへ
                    errControl.Focus()
                Else
                    '最後にフォーカスのあったコントロールへ
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                ' グローバル変数解放
                errControl = Nothing

            Catch ex2 As Exception
                ' 画面表示中に想定外のエラー
            End Try

            'エラー表示
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Shows one purchase record directly by data number PI_DataNo, using the first entry
    ''' m_Rireki(0) loaded by ErrCheck_QuickDsp, and ends in QuickDsp mode or, on any failure,
    ''' InitErr mode.
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""

        Dim errControl As Control = Nothing

        ' Stays False on every early Exit Sub and on exceptions; the Finally block uses it to
        ' switch to InitErr mode.
        Dim blnQCompleted As Boolean = False

        Try
            'この間、コントロール操作を受け付けない
            Me.Enabled = False

            '各伝票データ項目クリア
            HensuuClear_On_DataInput()

            '対象となる仕入データNoを設定
            m_nDataNo = PI_DataNo

            ' エラーチェック(存在チェック)
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                ' The message from ErrCheck_QuickDsp is shown by the Finally block; errControl is
                ' still Nothing, so focus goes to the control after pnlHd.
                Exit Sub
            End If

            ' /* /* /* /* *  「仕入ヘッダ」と「更新履歴仕入ヘッダ」情報を画面にセットする
            With m_Rireki(0)
                '伝票管理情報
                txtDenNo.Text = .DEN_NO

                'マスタ情報
                lblSirskCd.Text = .SIRSK_CD
                lblSirskNm1.Text = .SIRSK_NM1
                lblSirskNm2.Text = .SIRSK_NM2

                '税区分
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

                '発注NO
                lblHtuNo.Text = .HTU_NO
                lblJyuNo.Text = .JYU_NO
            End With

            With m_Rireki(0)
                '計上区分
                chkKeijoFl.Checked = CBool(.KEIJO_FL)

                '仕入伝票区分(配賦or輸出伝票)
                If .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                    '仕入区分が「配賦データ」であれば、配賦元伝票No. をセット
                    lblSirDenNo_Title.Text = "配賦先　仕入伝票No"
                    ' For ImportCost the linked number comes from SIR_DEN_NO; for ExportCost it
                    ' comes from URI_DEN_NO.
                    lblSirDenNo.Text = .SIR_DEN_NO

                ElseIf .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ExportCost Then
                    '仕入区分が「輸出」であれば、売上伝票No.(輸入元) をセット
                    lblSirDenNo_Title.Text = "配賦先　売上伝票No"
                    lblSirDenNo.Text = .URI_DEN_NO

                Else
                    ' For other slip types only the number is blanked; the title label keeps its
                    ' current text.
                    lblSirDenNo.Text = ""
                End If

                '伝票日付
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    ' For the Syu close type the date is parsed and printed with the invariant
                    ' format plus a day-of-week suffix, for example "2020/01/31(Fri)" in an
                    ' English culture; the suffix uses the current culture because no format
                    ' provider is passed.
                    Dim dtDate As DateTime

                    '日付形式文字列を DateTime に変換
                    dtDate = Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)

                    '締日が「末」の場合
                    lblDenYmd.Text = dtDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                  & dtDate.ToString("(ddd)")
                Else
                    lblDenYmd.Text = ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                '締日
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    Dim dtDate As DateTime

                    '日付形式文字列を DateTime に変換
                    dtDate = Com06_ToDate(Com06_99toDD(.SIME_YMD), Com06.DATESTR_TYPE.YMD)

                    '締日が「末」の場合
                    lblSimeYmd.Text = dtDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                   & dtDate.ToString("(ddd)")
                Else
                    ' SIME_YMD is passed through Com06_99toDD before formatting, the same as in
                    ' the Syu branch above.
                    lblSimeYmd.Text = ToYMDFormat(Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                '担当者コード、摘要、事業所名
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblGotantou.Text = .GOTANTOU

                '直送先コード、直送先名１、直送先名２、郵便番号
                lblChokusoCd.Text = .CHOKUSO_CD
                lblChokusoNm1.Text = .CHOKUSO_NM1
                lblChokusoNm2.Text = .CHOKUSO_NM2
                lblPostNo.Text = .POST_NO

                '直送先住所、電話番号、FAX番号
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblAdr3.Text = .ADR3
                lblAdr4.Text = .ADR4
                lblTelNo.Text = .TELNO
                lblFaxNo.Text = .FAXNO

                '地区、件名
                lblTikuCd.Text = .TIKU_CD
                lblTikuNm.Text = .TIKU_NM
                lblKenmei.Text = .KENMEI

                '摘要コード、摘要名１、摘要名２
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2

                '通貨コード、レート
                lblTukaCd.Text = .TUKA_CD
                SetNumericLabelText(lblRate, .RATE)

                '出荷先
                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA

                '掛現前区分FLG
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True
                    ' Any GENKAKE_FL value other than Cash or Mae, including unexpected ones,
                    ' selects the Kake radio button.
                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select

                'メモ欄
                g_sMemo = .MEMO
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                lblMemo.Text = .MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
                lblFilePath.Text = .FILE_PATH

                ' A path containing a backslash becomes a clickable link across its whole length;
                ' any other text gets a zero-length link area and plain black text, so it cannot
                ' be clicked.
                If .FILE_PATH.Contains("\") Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

            End With

            '明細をスプレッドに反映
            '履歴仕入明細から仕入明細へ
            If SetSpdFromList(m_Rireki(0).Details, m_Rireki(0).TUKA_CD, strErrMsg) <> 0 Then
                ' SetSpdFromList fills the detail grid from the first history entry's Details,
                ' using that entry's currency code; a nonzero return leaves the message for the
                ' Finally block.
                Exit Sub
            End If

            '仕入履歴ヘッダから情報を取得

            With m_Rireki(0)
                '警告表示
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)

                SetNumericLabelText(Me.lblInpKinSum, .KIN_Sum)

                SetNumericLabelText(Me.lblZeiSum, .ZEI_Denpyo)

                '消費税科目がある場合
                If .TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                OrElse .TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    '合計（外税）
                    With Me.lblZeiSum_Title
                        .Text = "外税計"
                        .Visible = True
                    End With
                    Me.lblZeiSum.Visible = True
                ElseIf .TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    '合計（内税）
                    With Me.lblZeiSum_Title
                        .Text = "内税計"
                        .Visible = True
                    End With
                    Me.lblZeiSum.Visible = True
                Else
                    '消費税科目がない場合
                    With Me.lblZeiSum_Title
                        .Text = ""
                        .Visible = False
                    End With
                    Me.lblZeiSum.Visible = False
                End If

                '仕入高の表示が原価になっていた為、原価⇒仕入に編集
                SetNumericLabelText(Me.lblGokeiKin, .GokeiKin)

                SetNumericLabelText(Me.lblGokeiGaika, .Gaika_Sum)
            End With

            '表示モード変更
            SubChangeMode(MyMode.QuickDsp)

            ' With the record shown, focus goes to btnF12 instead of the first header control.
            errControl = btnF12

            blnQCompleted = True

            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            ' Any early exit or exception leaves blnQCompleted False, so the screen is put in
            ' InitErr mode before it is re-enabled and shown.
            If Not blnQCompleted Then
                'エラーの場合、モード変更
                SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True

            ' 20150127 find ON中は画面が上がった瞬間に消えてしまう為、一旦Show()でカバー
            Me.Show()

            'フォーカス設定
            Try
                If errControl IsNot Nothing AndAlso _
                  errControl.Enabled = True Then
                    'エラーのあったコントロールへ
                    errControl.Focus()
                Else
                    '最後にフォーカスのあったコントロールへ
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                ' グローバル変数解放
                errControl = Nothing

            Catch ex2 As Exception
                ' 画面表示中に想定外のエラー
            End Try

            'エラー表示
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Acts only in RirekiDsp mode: it returns to slip-number entry, and in every other mode it
    ''' does nothing.
    ''' </summary>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""

        Try
            Select Case m_Mode
                Case MyMode.RirekiDsp

                    '表示モード変更
                    SubChangeMode(MyMode.KeyInp)

                    ' 伝票入力ボックスにフォーカスを設定
                    txtDenNo.Focus()

                    ' 自動検索ON時は検索
                    If m_bAutoDenpyoBox Then
                        ' The key handler is called directly with an F4 KeyEventArgs, running the
                        ' same search path as the user pressing F4 in the slip box.
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

            End Select

            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally

            'エラー表示
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 各伝票データ操作項目クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()

        ' Resets all per-slip state: the grid's rows, the history list and its position, and the
        ' history labels. Both display routines call it before validating, so earlier entries
        ' cannot mix with the new read.
        Dim strErrMsg As String = ""

        Try
            'スプレッドクリア
            spd1_Main.RowCount = 0

            '仕入履歴リストクリア
            m_Rireki.Clear()
            m_nRirekiPos = 0

            'ラベル項目クリア
            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""

            '登録履歴追加
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""

            '伝票種別
            lblDenpyoSyu.Text = "" 'デバッグ用

            Exit Sub

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            'エラー表示
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' エラーチェック処理、共通
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラー時設定するフォーカス移動先コントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラーの場合)</param>
    ''' <returns>0:正常、それ以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function ValidateForHistory(ByRef PO_FocusCtl As Control, _
                           ByRef PO_ErrMsg As String) As Integer

        ' /* /* /* /* /*  エラーチェックを行う  * * * * * * * /

        ValidateForHistory = -255 '初期値：エラーあり

        ' The return value is preset to -255, so every Exit Function below and every caught
        ' exception report failure; only the final assignment returns 0.
        Try
            PO_FocusCtl = Nothing '初期化
            PO_ErrMsg = ""

            'ヘッダキー項目
            If txtDenNo.Text = "" Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If

            ' マスタデータの存在チェック、内容取得
            If Read_DR31_SIR_HD_LOG(m_nDataNo, PO_ErrMsg, False) < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Function
            End If

            '仕入管理データの存在チェック、内容取得
            If Read_D31_SIR_HD(m_nDataNo, PO_ErrMsg) < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Function
            End If

            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Function
            End If

            ' When the newest entry has LOG_FL 0 it is compared with the one before it: result 0
            ' removes the newest as a duplicate, 50 keeps both, and any other result is an error
            ' with its message already set. Example: three entries whose last equals the second
            ' become two, so m_nRirekiPos below becomes 1.
            If m_Rireki.Count > 1 Then
                '履歴・現在が同一レコード(変化が無ければ同一)
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = 0 Then
                    Select Case CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                        Case 50
                            'レコードなし
                        Case 0 'NO_ERR
                            '最新履歴を削除
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            PO_FocusCtl = txtDenNo
                            Exit Function
                    End Select
                End If
            End If

            '正常時（対象レコードあり）の場合
            m_nRirekiPos = m_Rireki.Count - 1

            ' 仕入先マスタにアクセスし、構造体に内容セット(クイック表示のため＝通常データは取得されている)
            Select Case m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                ' Result 15 is not an error: the display goes on with an empty supplier record.
                ' Any other nonzero result stops here with the message set by GetOneSirsk.
                Case 0
                    m_Sirsk = m_clsSirsk.myData
                Case 15
                    m_Sirsk.Initialize(False)
                Case Else
                    ' エラーメッセージは設定済みのため、エラーコントロールの設定のみ
                    PO_FocusCtl = txtDenNo
                    Exit Function
            End Select

            '正常終了
            ValidateForHistory = 0 'NO_ERROR

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' On an exception PO_FocusCtl may be Nothing or a control set earlier, and the
            ' function returns the preset -255.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' クイック表示用エラーチェック処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラーの場合)</param>
    ''' <returns>0:正常、それ以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer

        ' /* /* /* /* *  クイック表示用エラーチェックを行う  * * * * * * * /
        'マスタ、伝票データともに存在するはずのデータを扱う

        ErrCheck_QuickDsp = -255 '初期値：エラーあり

        ' Tries the current purchase header first and reads the history only when that returns 15,
        ' so a record deleted from the current data can still be shown from its log.
        Try
            PO_ErrMsg = ""

            '仕入管理データの存在チェック、内容取得
            Select Case Read_D31_SIR_HD(m_nDataNo, PO_ErrMsg)
                Case 0
                    ' エラーとしない。処理正常

                Case 15
                    ' 存在せず
                    Select Case Read_DR31_SIR_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                        ' Passing True to the history read differs from ValidateForHistory, which
                        ' passes False, for the same data number.
                        Case 0
                            '履歴に存在する場合（削除は正常）
                        Case 15
                            '履歴にすら存在しない場合、エラー
                            PO_ErrMsg = "指定された仕入伝票は存在しません。" & vbCrLf & _
                                        "（仕入データヘッダ　データNo[" & m_nDataNo & "]）"
                            Exit Function
                        Case Else
                            ' エラーメッセージは設定済み
                            Exit Function
                    End Select
                Case Else
                    ' エラーメッセージは設定済み
                    Exit Function
            End Select

            '正常時（対象レコードあり）の場合
            m_nRirekiPos = 0

            '仕入先マスタにアクセスし、構造体に内容セット
            Select Case m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                Case 0
                    m_Sirsk = m_clsSirsk.myData
                ' As in ValidateForHistory, result 15 continues with an empty supplier record
                ' instead of failing.
                Case 15
                    m_Sirsk.Initialize(False)
                Case Else
                    ' エラーメッセージは設定済み
                    Exit Function
            End Select

            '正常終了
            ErrCheck_QuickDsp = 0 'NO_ERROR

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        Exit Function

    End Function

End Class
