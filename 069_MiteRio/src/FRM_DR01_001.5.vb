' Runs a quote update-history inquiry screen in three modes: key input, where a quote number is
' entered; history display, which loads every logged version of that quote; and quick display,
' used when coming back from another screen with a data number. The two loading modes clear the
' shared state with HensuuClear_On_DataInput and then call a check function, ErrCheck_1 or
' ErrCheck_QuickDsp. These fill the list m_Rireki through Read_DR01_MIT_HD_LOG and
' Read_D01_MIT_HD, set the position m_nRirekiPos, and load the customer into m_Toksk. Failures are
' passed back as ByRef message strings and integer codes (0 ok, 15 no data, -255 error) rather
' than thrown. Each mode method restores focus and shows any collected message in its Finally
' block.
Option Strict On
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001

#Region "メンバー関数定義(フォーム制御)"
    ''' <summary>
    ''' フォーム上の指定した入力コントロール配置の制御
    ''' </summary>
    ''' <param name="PI_Container">制御したいコントロール、もしくはフォーム</param>
    ''' <param name="PI_ChildEnabled">True:活性, False:非活性</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Only the direct children are visited. The listed input control types and Button are
        ' switched, and Panel and GroupBox are searched recursively so nested inputs are reached,
        ' but the containers' own Enabled state is left alone. TypeName gives the runtime class
        ' name, so only those exact class names match.
        For Each ctlChild As Control In PI_Container.Controls
            Select Case TypeName(ctlChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo" _
                        , "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio" _
                        , "Button"
                    ctlChild.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If ctlChild.HasChildren Then
                        SetChildCtrlEnabled(ctlChild, PI_ChildEnabled) 'Recursive call
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 入力項目の説明を表示
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <remarks>入っている文字が説明文となる、Enter/Leaveのたび更新</remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        ' Clearing first means a control with no text below leaves the description blank rather
        ' than keeping the previous control's text.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtMitNo.Name
                lblSetumei.Text = "【見積No】対象の見積Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"
            Case spd1.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"
            ' VB Case branches do not fall through, so the empty cases for btnF5 and btnF7 to
            ' btnF11 show nothing; btnF5 does not pick up btnF6's text.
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
#End Region

#Region "メンバー関数定義(モード制御)"
    ''' <summary>
    ''' キー入力モードへ
    ''' </summary>
    Private Sub SubModeKeyInp()
        ' Collects any exception text; the Finally block shows it only when it is non-empty.
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            With txtMitNo
                .Text = ""
                ' Text and Modified are reset together so the box starts out unedited.
                .Modified = False
            End With
            ' Zeroing the data number drops the previously chosen quote; ErrCheck_1 reads the log
            ' by this value.
            m_nDataNo = 0

            lblJyuRelayFl.Visible = False
            lblTokskCd.Text = ""
            ' This is the same reset that ErrCheck_1 applies when the customer lookup returns 15.
            m_Toksk.Initialize(False)
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""

            lblZeiKbn.Text = "" '課税区分

            ' Only the target is chosen here; the Focus call waits until Finally, after
            ' SubChangeMode has set which controls are enabled.
            ctlFocus = txtMitNo

            'ここから「モード」制御
            SubChangeMode(MyMode.KeyInp) 'ここでフォーカス制御

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method rather than where the exception arose.
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' Focus handling has its own Try so that a focus failure cannot stop the error message
            ' that follows from being shown.
            Try
                '*************************************************************************************
                '※try内のコードについては、必ず確認のうえコメントアウトを解除すること！！！（無意味にコメントアウトしない！）
                '*************************************************************************************
                Me.Show()
                ' A disabled target is skipped. SelectNextControl then moves forward from pnlKey
                ' to the next tab-stop control, looking into nested containers and wrapping
                ' around.
                If Not (ctlFocus Is Nothing) AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    ' If nothing could be selected, ActiveControl can be Nothing; the resulting
                    ' exception is swallowed by the inner Catch.
                    CType(Me.ActiveControl, Control).Focus()
                End If
                ctlFocus = Nothing
            Catch exTry As Exception
                'フォーカス設定不備は無視
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 見積更新履歴照会
    ''' </summary>
    Private Sub SubModeRirekiDsp()
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            'ログ
            FK01.FK01_WriteOpeLog("表示",
                "見積No: " & txtMitNo.Text _
                & ",  得意先コード: " & lblTokskCd.Text _
                )

            ' Disabling the whole form blocks input while loading. The Finally block always
            ' re-enables it, even after Exit Try or an exception.
            Me.Enabled = False
            '明細クリア
            HensuuClear_On_DataInput()

            ' On a nonzero return ErrCheck_1 has already set strErrMsg and ctlFocus, so Exit Try
            ' only has to jump to Finally.
            If ErrCheck_1(ctlFocus, strErrMsg) <> 0 Then
                Exit Try
            End If

            ' ErrCheck_1 left m_nRirekiPos on the newest entry, so the customer code comes from
            ' that version.
            lblTokskCd.Text = m_Rireki(m_nRirekiPos).TOKSK_CD

            '指定した伝票の対象でデータを表示　---------------------------------------------------------------------
            lblRirekiCnt.Text = CStr(m_Rireki.Count)

            ' Hidden before RefreshRireki runs; in quick display this label marks an entry logged
            ' as Delete.
            lblNotice.Visible = False

            ' A nonzero return skips SubChangeMode, so the screen does not switch to history
            ' display.
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Try
            End If

            'ここから「モード」制御
            SubChangeMode(MyMode.RirekiDsp) 'ここでも明細列幅を縮める

            ' The position starts at the last entry, so older versions are reached by moving back;
            ' the focus therefore goes to the Previous button.
            ctlFocus = btnMovePrevious

        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                '*************************************************************************************
                '※try内のコードについては、必ず確認のうえコメントアウトを解除すること！！！（無意味にコメントアウトしない！）
                '*************************************************************************************
                If Not (ctlFocus Is Nothing) AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    CType(Me.ActiveControl, Control).Focus()
                End If
                ctlFocus = Nothing
            Catch exTry As Exception
                'フォーカス設定不備は無視
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 次画面などから戻ってきたときのモード
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_MDataNo As Integer)
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        ' Set to True only at the end of the successful path. Any Exit Try or exception leaves it
        ' False, and Finally then switches to InitErr.
        Dim blnFinished As Boolean = False
        Try
            Me.Enabled = False
            '明細クリア
            HensuuClear_On_DataInput()

            ' Assigned after the clear so that ErrCheck_QuickDsp reads this number.
            m_nDataNo = PI_MDataNo

            ' ErrCheck_QuickDsp sets the position to 0 and looks up the customer from m_Rireki(0),
            ' and that entry is what the rest of this method displays.
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Try
            End If

            With m_Rireki(0)
                '見出し情報表示
                txtMitNo.Text = .MIT_NO
                ' The label is shown only when JYU_RELAY_FL equals Ari.
                lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                SetZeiKbnText(.TAX_PROC_FL) '課税区分表示
            End With

            With m_Rireki(0)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Any state other than Sittyu or KariMitumori checks the Mit radio button.
                Select Case .MIT_STATE
                    Case FKDef.genmMitState.Sittyu
                        radMitState_Sit.Checked = True
                    Case FKDef.genmMitState.KariMitumori
                        radMitState_KariMit.Checked = True
                    Case Else
                        radMitState_Mit.Checked = True
                End Select
                lblJyuKakudo.Text = .JYU_KAKUDO
                lblTikuCd.Text = .TIKU_CD
                lblTikuNm.Text = .TIKU_NM
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblNounyuCd.Text = .NOUNYU_CD
                lblNounyuNm1.Text = .NOUNYU_NM1
                lblNounyuNm2.Text = .NOUNYU_NM2
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblAdr3.Text = .ADR3
                lblAdr4.Text = .ADR4
                lblTelNo.Text = .TELNO
                lblFaxNo.Text = .FAXNO
                lblNounyuGotantou.Text = .NOUNYU_GOTANTOU
                lblGotantou.Text = .GOTANTOU
                lblKenmei.Text = .KENMEI
                lblNounyuKigenCd.Text = .NOUNYUKIGEN_CD
                lblNounyuKigenNm.Text = .NOUNYUKIGEN_NM
                lblTorihikiCd.Text = .TORIHIKI_CD
                lblTorihikiNm.Text = .TORIHIKI_NM
                lblNounyuBasyoCd.Text = .NOUNYUBASYO_CD
                lblNounyuBasyoNm.Text = .NOUNYUBASYO_NM
                lblYukoKigenCd.Text = .YUKOKIGEN_CD
                lblYukoKigenNm.Text = .YUKOKIGEN_NM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
                lblTukaCd.Text = .TUKA_CD
                SetNumericLabelText(lblRate, .RATE)
                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA
                g_sVessel = .VESSEL_NAME
                lblVesselNameTitle.Text = .VESSEL_NAME_TITLE
                lblVesselName.Text = .VESSEL_NAME
                g_sMemo = .MEMO
                ' Only non-whitespace content counts as a memo, so a memo of "  " shows as none
                ' with the off color.
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' CR and LF are each replaced by a space so that a multi-line memo fits on one
                ' label line; a CRLF pair becomes two spaces.
                lblMemo.Text = .MEMO.Trim.Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")
            End With

            '明細情報セット
            If SetSpdFromList(m_Rireki(0).Bd, m_Rireki(0).TUKA_CD, strErrMsg) <> 0 Then
                Exit Try
            End If

            'その他情報表示
            With m_Rireki(0)
                ' The notice appears only for an entry logged as Delete, which is the only kind
                ' the fallback read in ErrCheck_QuickDsp loads.
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)

                SetNumericLabelText(lblArariGak, .ArariGak)
                SetNumericLabelText(lblArariRitu, .ArariRit)
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblNebikiSum, .NEBIKI_Sum)
                ' The before-tax total is shown only for DenSoto and DenMeisaiSoto. It is KIN_Sum
                ' plus NEBIKI_Sum as stored, e.g. 10000 and -500 display as 9500.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        SetNumericLabelText(lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum)
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True
                    Case Else
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False
                End Select

                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)
                ' The tax total's title depends on the tax type: 外税計 for the two outside-tax
                ' types, 内税計 for DenUti. For any other type the title is cleared and both labels
                ' are hidden, though the value is still set.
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
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(lblGokeiKin, .GokeiKin)

                SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)
            End With

            'ここから「モード」制御
            SubChangeMode(MyMode.QuickDsp)

            ' Focus goes to btnF12, whose description is ending the screen.
            ctlFocus = btnF12
            blnFinished = True
        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' A failed load puts the screen into the InitErr mode instead of leaving it
            ' half-filled in the previous mode.
            If Not blnFinished Then
                'エラー発生時、初期のエラー状態にモードを戻す
                SubChangeMode(MyMode.InitErr)
            End If
            Me.Enabled = True
            Me.Show()
            Try
                If Not (ctlFocus Is Nothing) AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    CType(Me.ActiveControl, Control).Focus()
                End If
                ctlFocus = Nothing
            Catch exTry As Exception
                'フォーカス設定不備は無視
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 初期モード
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErrMsg As String = ""
        Try
            ' This only acts in history display; in every other mode it does nothing.
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    ' This calls SubChangeMode directly instead of SubModeKeyInp, so the entered
                    ' quote number and the header labels are kept.
                    SubChangeMode(MyMode.KeyInp)
                    txtMitNo.Focus()
                    If m_bAutoDenpyoBox Then
                        ' When m_bAutoDenpyoBox is set, it calls the txtMitNo KeyDown handler with
                        ' F4, as if the user had pressed F4.
                        txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "メンバー関数定義"
    ''' <summary>
    ''' 「検索」時の変数クリア
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        Dim strErrMsg As String = ""
        Try
            ' Empties the detail grid.
            spd1_Main.RowCount = 0
            ' Read_DR01_MIT_HD_LOG appends with Add, so without this clear a second search would
            ' pile its entries on top of the previous ones.
            m_Rireki.Clear()
            m_nRirekiPos = 0
            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""

            ' Clears the maintenance footer of the previously shown entry.
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""
        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' データ一覧から見積履歴を表示
    ''' </summary>
    ''' <param name="PO_FocusCtl">異常時、フォーカスがあった後設定されるべきコントロール(処理終了時はNothing)</param>
    ''' <param name="PO_ErrMsg">異常時:エラーメッセージ(処理終了時は""またはNothing)</param>
    ''' <returns>0:正常終了終了しデータが取得できた。15:データが未取得（読み込まず）、それ以外:異常</returns>
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Only the end of the Try sets 0; every Exit Try and every exception returns -255.
        ErrCheck_1 = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            If txtMitNo.Text = "" Then
                PO_FocusCtl = txtMitNo
                PO_ErrMsg = "見積Noを入力して下さい。"
                Exit Try
            End If

            'まず見積ログから全件
            Dim lngRtn As Integer = Read_DR01_MIT_HD_LOG(m_nDataNo, PO_ErrMsg)
            ' Only negative codes abort. A 15 (no log rows) goes on, and the empty-list check
            ' below catches the case where both reads found nothing.
            If lngRtn < 0 Then
                PO_FocusCtl = txtMitNo
                Exit Try
            End If

            'チェック前に最新を読み込み（上書き）
            lngRtn = Read_D01_MIT_HD(m_nDataNo, PO_ErrMsg)
            ' As above, 15 passes and only negative codes abort.
            If lngRtn < 0 Then
                PO_FocusCtl = txtMitNo
                Exit Try
            End If


            ' An empty list after both reads means the quote number does not exist.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtMitNo
                PO_ErrMsg = "入力された見積Noは存在しません。"
                Exit Try
            End If

            ' When there are two or more entries and the last is flagged Insert, it is compared with
            ' the one before it. A result of 0 (identical) drops it, 50 keeps it, and any other
            ' result aborts.
            If m_Rireki.Count > 1 Then
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = FKDef.genmLogKbn.Insert Then
                    'データが1件なら何も起こらない
                    '1件目は常に何もないはずなので比較しない
                    '比較一致なら、今回をカット、変更箇所があれば残す
                    lngRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                    ' Case 50 is deliberately empty, so an entry that differs from the one before
                    ' it is kept.
                    Select Case lngRtn
                        Case 50
                        Case 0
                            ' Count shrinks before the position is set, e.g. with 3 entries and
                            ' the last one removed, m_nRirekiPos becomes 1.
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            PO_FocusCtl = txtMitNo
                            Exit Try
                    End Select
                End If
            End If

            ' The SQL orders the log by MNT_YMD ascending, so the last index is the newest entry.
            m_nRirekiPos = m_Rireki.Count - 1

            '得意先チェック
            lngRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            ' 0 copies the found customer, and 15 (not found) clears m_Toksk but still succeeds.
            ' Any other code aborts with the lookup's message. The search covers all usage
            ' categories.
            If lngRtn = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf lngRtn = 15 Then
                m_Toksk.Initialize(False)
            Else
                PO_FocusCtl = txtMitNo
                Exit Try
            End If

            ErrCheck_1 = 0
        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 次画面などから戻ってきたときかどうかの判定
    ''' </summary>
    ''' <param name="PO_ErrMsg">異常時:エラーメッセージ(処理終了時は""またはNothing)</param>
    ''' <returns>0:正常終了終了しデータが取得できた。15:データが未取得（読み込まず）、それ以外:異常</returns>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' As in ErrCheck_1, the result stays -255 unless every step passes.
        ErrCheck_QuickDsp = -255

        Try
            PO_ErrMsg = ""

            Dim lngRtn As Integer
            lngRtn = Read_D01_MIT_HD(m_nDataNo, PO_ErrMsg)
            ' A 0 from the live header read goes straight on. A 15 falls back to the log with
            ' PI_DelOnly True, so a quote gone from the live table can still be shown from its
            ' Delete log entry. Other codes abort with the reader's message.
            If lngRtn <> 0 Then
                If lngRtn = 15 Then
                    lngRtn = Read_DR01_MIT_HD_LOG(m_nDataNo, PO_ErrMsg, True) '一緒に読込
                    If lngRtn = 0 Then
                    ElseIf lngRtn = 15 Then
                        ' Only reached when both reads return 15; e.g. data number 123 ends the
                        ' message with データNo[123]）.
                        PO_ErrMsg = "指定された見積伝票は存在しません。" & ControlChars.CrLf & "（見積データヘッダ　データNo[" & m_nDataNo & "]）"
                        Exit Try
                    Else
                        Exit Try
                    End If
                Else
                    Exit Try
                End If
            End If

            ' Quick display shows only one entry, so the position is fixed at 0.
            m_nRirekiPos = 0
            '得意先チェック
            lngRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If lngRtn = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf lngRtn = 15 Then
                m_Toksk.Initialize(False)
            Else
                ' Unlike 0 and 15, any other lookup code leaves the result at -255.
                Exit Try
            End If

            ErrCheck_QuickDsp = 0
        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 見積ログヘッダ（伝票表示用）情報を読み込み
    ''' </summary>
    ''' <param name="PI_MDataNo">データNo</param>
    ''' <param name="PO_ErrMsg">異常時:エラーメッセージ(処理終了時は""またはNothing)</param>
    ''' <param name="PI_DelOnly">データ種別が「4:削除」のみの場合</param>
    ''' <returns>0:正常終了終了しデータが取得できた。15:データが未取得（読み込まず）、それ以外:異常</returns>
    Private Function Read_DR01_MIT_HD_LOG(
        ByVal PI_MDataNo As Integer,
        ByRef PO_ErrMsg As String,
        Optional ByVal PI_DelOnly As Boolean = False
        ) As Integer
        ' Stays -255 unless the loop finishes; Com01Err.Inv from the query is reported as 15.
        Read_DR01_MIT_HD_LOG = -255
        Dim lngRtn As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim typ As New typHd

        Try
            PO_ErrMsg = ""

            ' Single quotes are doubled as SQL literal escaping, so A'B is embedded as A''B.
            Dim strKaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")

            ' Resets the builder before building the query.
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            ' MHL.* is joined with master-table names through LEFT JOINs. ISNULL turns a missing
            ' master row into an empty string, so log rows are never dropped for lack of a master
            ' record.
            sbSQL.AppendLine(" MHL.*, ")
            sbSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            sbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            sbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            sbSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sbSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" DR01_MIT_HD_LOG AS MHL ")

            ' Every master join also matches KAISYA_CD, so names come from the same company as the
            ' log rows.
            sbSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            sbSQL.AppendLine("   TI.TIKU_CD = MHL.TIKU_CD AND ")
            sbSQL.AppendLine("   TI.KAISYA_CD = '" & strKaiCd & "'")

            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSQL.AppendLine("   TN.TAN_CD = MHL.TAN_CD AND ")
            sbSQL.AppendLine("   TN.KAISYA_CD = '" & strKaiCd & "' ")

            sbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sbSQL.AppendLine("   JG.JIGYOU_CD = MHL.JIGYOU_CD AND ")
            sbSQL.AppendLine("   JG.KAISYA_CD = '" & strKaiCd & "' ")

            ' M29_TANTO is joined a second time on INPMAN to get the name of the person who
            ' entered the record, returned as INPMAN_RM.
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sbSQL.AppendLine("   TN2.TAN_CD = MHL.INPMAN AND ")
            sbSQL.AppendLine("   TN2.KAISYA_CD = '" & strKaiCd & "' ")


            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" MHL.MDATA_NO = " & PI_MDataNo & " AND ")
            ' With PI_DelOnly, only rows with LOG_FL equal to Delete are read. Each added
            ' condition ends in AND, and the company condition always follows, so the WHERE clause
            ' stays well formed.
            If PI_DelOnly = True Then
                sbSQL.AppendLine(" MHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
            End If
            sbSQL.AppendLine(" MHL.KAISYA_CD = '" & strKaiCd & "' ")

            sbSQL.AppendLine("ORDER BY ")
            ' Ascending date order puts the oldest version at index 0 and the newest last, which
            ' ErrCheck_1 relies on.
            sbSQL.AppendLine(" MHL.MNT_YMD ")   '履歴は変更があった日順

            ds = New DataSet
            lngRtn = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, ds, "")
            If lngRtn <> Com01Def.Com01Err.Ok Then
                ' Inv is mapped to the no-data code 15 with no message; any other failure sets a
                ' read-error message and returns -255.
                If lngRtn = Com01Def.Com01Err.Inv Then
                    Read_DR01_MIT_HD_LOG = 15
                    Exit Try
                Else
                    PO_ErrMsg = "見積履歴データヘッダの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            Dim row As DataRow
            ' For each row, SetToStructHd fills typ and Read_DR02_MIT_BD_LOG loads its details
            ' before the entry is added. A negative detail read stops the loop with -255, and the
            ' entries added so far stay in m_Rireki.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                row = ds.Tables(0).Rows(i)
                SetToStructHd(row, typ)
                '明細読込
                If Read_DR02_MIT_BD_LOG(typ, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_Rireki.Add(typ)
            Next

            Read_DR01_MIT_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' Disposal has its own Try so a failure here cannot replace the result or the message
            ' already set.
            Try
                If Not (ds Is Nothing) Then
                    ds.Dispose() : ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

End Class
