' Handles the closing-date change form's return to key entry, the check of the entered target
' code, the loading of a payment-destination or billing-destination master record into shared
' module state, and the F5 update. ErrCheck_KeyInp picks GetSirskStruct or GetTokskStruct from
' MDL_Main.g_Target.MstType. That lookup fills the shared record, its closing-day check arguments
' and a separate copy of the pre-change values in MDL_F71_Siha or BillingClosingUpdater.
' SubMainProc then runs ValidateClosingInput and passes the form to SimeYmdUpd_Siha or
' SimeYmdUpd_Seiq. Exceptions are caught in each method and turned into text made of the exception
' message plus the reflected type and method name. Most methods show that text in a message box,
' while ErrCheck_KeyInp hands it back through PO_ErrMsg.
Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

#Region "#Sub"

    ''' <summary>初期表示モード処理</summary>
    Private Sub SubModeInit()

        ' Stays empty unless the Catch block fills it, and the Finally block shows a message only
        ' when it is non-empty.
        Dim VE_ErrMsg As String = ""
        Dim VO_ErrCtl As System.Windows.Forms.Control = Nothing

        Try

            ' An enabled F5 button is taken as the sign that there is input to discard, so
            ' confirmation is asked only then. Answering No exits the Sub, but Finally still runs;
            ' VO_ErrCtl is still Nothing there, so focus goes through the SetFocusToNextControl
            ' fallback.
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容を破棄し、対象指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' The mode is switched before the focus target is chosen, so the Finally block checks
            ' txtTargetCd.Enabled as it stands after the switch.
            Me.SubChangeMode(MyMode.KeyInp)

            '初期フォーカスコントロール設定
            VO_ErrCtl = Me.txtTargetCd

        Catch ex As Exception

            ' GetFrame(0) of a fresh StackTrace is the current method's frame, so the message ends
            ' with this form's type name and "SubModeInit".
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            VE_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

        Finally

            '初期フォーカス設定
            Try
                ' When there is no target, or it is disabled, focus moves to the next control
                ' inside pnlSyousai instead. Failures while focusing are swallowed so they cannot
                ' stop the error message below from showing.
                If Not VO_ErrCtl Is Nothing AndAlso VO_ErrCtl.Enabled Then
                    VO_ErrCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlSyousai, True, True, True)
                End If
                VO_ErrCtl = Nothing
            Catch ex As Exception
                'do nothing
            End Try

            ' The message is shown only after focus has been placed.
            If VE_ErrMsg <> "" Then
                MessageBox.Show(VE_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Enables the child controls of pnlSyousai through SetChildCtrlEnabled, passing the panel
    ''' typed as a plain Control.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()

        Dim VE_ErrMsg As String = ""

        Try
            Call SetChildCtrlEnabled(CType(Me.pnlSyousai, System.Windows.Forms.Control), True)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            VE_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If VE_ErrMsg <> "" Then
                MessageBox.Show(VE_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キー入力時のチェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラーが発生したコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常
    '''          外部関数の戻り値と同じ</returns>
    Private Function ErrCheck_KeyInp(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
        ' Every exit before the final assignment returns -255, whether a check failed or an
        ' exception occurred. Callers tell the cases apart only through PO_FocusCtl and PO_ErrMsg.
        ErrCheck_KeyInp = -255
        Try
            ' The ByRef outputs are reset first, so a passing check never returns a control or
            ' message from an earlier call.
            PO_FocusCtl = Nothing : PO_ErrMsg = ""

            ' Only an exactly empty string is caught here; a code of spaces goes on to the master
            ' lookup.
            If txtTargetCd.Text = "" Then
                PO_FocusCtl = Me.txtTargetCd : PO_ErrMsg = "対象コードを入力して下さい。" : Exit Function
            End If

            Dim VI_RtnCd As Integer

            ' Any master type other than Sihsk is handled as a billing destination.
            If MDL_Main.g_Target.MstType = MDL_Main.MstType.Sihsk Then

                '支払先マスタ存在チェック
                VI_RtnCd = GetSirskStruct(txtTargetCd.Text, MstDef.defFindSiyoKbn.All)
                ' Text is set only for 15 (not found). For other codes PO_ErrMsg stays empty,
                ' because GetSirskStruct has already shown its own message box in that case.
                If VI_RtnCd <> 0 Then
                    PO_FocusCtl = Me.txtTargetCd
                    If VI_RtnCd = 15 Then PO_ErrMsg = "入力された支払先コードは存在しません。"
                    Exit Function
                End If

                With MDL_F71_Siha.g_Sirsk
                    ' The trimmed master code is written back and Modified is cleared, so this
                    ' normalized value is not treated as a user edit.
                    txtTargetCd.Text = Trim(.CD)
                    txtTargetCd.Modified = False

                    lblTargetRm.Text = Trim(.RM)

                    '締日形式名称の設定
                    Set_lblSimeType(.SIME_TYPE)

                    ' The record must name itself as its payment destination: "1001 " against
                    ' "1001" passes after Trim. The code and name labels are already filled, so
                    ' the user sees the record even when it is rejected.
                    If MDL_F71_Siha.g_Sirsk.CD.Trim() <> MDL_F71_Siha.g_Sirsk.SIHSK_CD.Trim() Then
                        '仕入先に設定した支払先がチェック対象の支払先と異なる場合はエラー
                        PO_FocusCtl = Me.txtTargetCd
                        PO_ErrMsg = "入力された仕入先は仕入先登録時に支払先として設定されていません。"
                        ' A per-transaction (Tudo) closing type has no closing days to change, so
                        ' it is rejected.
                        Exit Function
                    ElseIf MDL_F71_Siha.g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                        '都度支払はエラー

                        PO_FocusCtl = Me.txtTargetCd
                        PO_ErrMsg = "入力された仕入先は締切形式が都度支払となっています。"
                        Exit Function
                    End If
                End With
            Else

                '請求先マスタ存在チェック
                VI_RtnCd = GetTokskStruct(txtTargetCd.Text, MstDef.defFindSiyoKbn.All)
                ' Same rule as the payment branch: text only for 15, empty for other codes because
                ' GetTokskStruct has already shown its own message.
                If VI_RtnCd <> 0 Then
                    PO_FocusCtl = Me.txtTargetCd
                    If VI_RtnCd = 15 Then PO_ErrMsg = "入力された請求先コードは存在しません。"
                    Exit Function
                End If

                With BillingClosingUpdater.g_Toksk
                    txtTargetCd.Text = Trim(.CD)
                    txtTargetCd.Modified = False

                    lblTargetRm.Text = Trim(.RM)

                    '締日形式名称の設定
                    Set_lblSimeType(.SIME_TYPE)

                    ' The billing record must be its own billing destination, so CD and SEQSK_CD
                    ' must match after Trim.
                    If BillingClosingUpdater.g_Toksk.CD.Trim <> BillingClosingUpdater.g_Toksk.SEQSK_CD.Trim Then
                        '得意先に設定した請求先がチェック対象の請求先と異なる場合はエラー
                        PO_FocusCtl = Me.txtTargetCd
                        PO_ErrMsg = "入力された得意先は得意先登録時に請求先として設定されていません。"
                        Exit Function
                    ElseIf BillingClosingUpdater.g_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                        '都度請求はエラー
                        PO_FocusCtl = Me.txtTargetCd
                        PO_ErrMsg = "入力された得意先は締切形式が都度請求となっています。"
                        Exit Function
                    End If
                End With

            End If

            ' This is the only path that returns 0, reached after every check above has passed.
            ErrCheck_KeyInp = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The exception text goes back through PO_ErrMsg with PO_FocusCtl left as Nothing, and
            ' the caller decides how to show it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 請求先マスタ情報の取得
    ''' </summary>
    ''' <param name="PI_TokskCd">請求先コード</param>
    ''' <param name="PI_FindSiyoKbn">使用区分</param>
    ''' <returns>0=正常、15=存在しない</returns>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        ' Returns 15 when GetOneToksk reports not found and 0 on success. Any other lookup result
        ' or an exception returns -255; if VE_ErrMsg holds text, Finally shows it.
        GetTokskStruct = -255

        Dim VI_RtnCd As Integer
        Dim VE_ErrMsg As String = ""

        Try
            ' The shared record and check arguments are reset before the lookup, so a failed
            ' lookup does not leave the previous destination's data in them.
            BillingClosingUpdater.g_Toksk.Initialize(False)
            BillingClosingUpdater.g_TokskSimeYmdChkArgs.Initialize()

            VI_RtnCd = BillingClosingUpdater.g_clsToksk.GetOneToksk(PI_TokskCd, VE_ErrMsg, PI_FindSiyoKbn)
            If VI_RtnCd = 0 Then
                ' Only on success is g_Toksk replaced with the lookup object's myData, which every
                ' later step reads.
                BillingClosingUpdater.g_Toksk = BillingClosingUpdater.g_clsToksk.myData
            Else
                If VI_RtnCd = 15 Then
                    GetTokskStruct = 15
                End If
                Exit Function
            End If

            '締日チェック用引数の設定
            With BillingClosingUpdater.g_TokskSimeYmdChkArgs
                ' Slot 0 holds the per-transaction collection code and name, and slots 1 to 3 hold
                ' the three closing days. Each day is left-padded to two digits, so 5 becomes "05"
                ' and 31 stays "31". In the KET arrays, slot 0 is the CHUKET values and slot 1 the
                ' HONKET values.
                .SIME_TYPE = BillingClosingUpdater.g_Toksk.SIME_TYPE
                .KAISYU_CD(0) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM3)
                .KET_MD(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_NM)
                .KET_MD(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_KAISYU_NM)
            End With

            '変更前の値を退避
            With BillingClosingUpdater.g_TokskOld
                ' The pre-change closing days, collection settings and the SEIQ_SIM_YMD and
                ' SEIQ_KAKUTEI_YMD dates are kept in g_TokskOld, apart from g_Toksk.
                .SIME_YMD1 = BillingClosingUpdater.g_Toksk.SIME_YMD1
                .KAISYU_CD1 = BillingClosingUpdater.g_Toksk.KAISYU_CD1
                .KAISYU_NM1 = BillingClosingUpdater.g_Toksk.KAISYU_NM1
                .SIME_YMD2 = BillingClosingUpdater.g_Toksk.SIME_YMD2
                .KAISYU_CD2 = BillingClosingUpdater.g_Toksk.KAISYU_CD2
                .KAISYU_NM2 = BillingClosingUpdater.g_Toksk.KAISYU_NM2
                .SIME_YMD3 = BillingClosingUpdater.g_Toksk.SIME_YMD3
                .KAISYU_CD3 = BillingClosingUpdater.g_Toksk.KAISYU_CD3
                .KAISYU_NM3 = BillingClosingUpdater.g_Toksk.KAISYU_NM3
                .CHUKET_MD = BillingClosingUpdater.g_Toksk.CHUKET_MD
                .CHUKET_KAISYU_CD = BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_CD
                .CHUKET_KAISYU_NM = BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_NM
                .HONKET_MD = BillingClosingUpdater.g_Toksk.HONKET_MD
                .HONKET_KAISYU_CD = BillingClosingUpdater.g_Toksk.HONKET_KAISYU_CD
                .HONKET_KAISYU_NM = BillingClosingUpdater.g_Toksk.HONKET_KAISYU_NM
                .SEIQ_SIM_YMD = BillingClosingUpdater.g_Toksk.SEIQ_SIM_YMD
                .SEIQ_KAKUTEI_YMD = BillingClosingUpdater.g_Toksk.SEIQ_KAKUTEI_YMD

                With .SimeYmdChkArgs
                    ' Reset before filling, so entries from an earlier lookup do not survive in
                    ' the saved check arguments.
                    .Initialize()
                    .SIME_TYPE = BillingClosingUpdater.g_Toksk.SIME_TYPE
                    .KAISYU_CD(0) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD_TUDO)
                    .KAISYU_NM(0) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM_TUDO)
                    .SIME_YMD(1) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD1).PadLeft(2, "0"c)
                    .KAISYU_CD(1) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD1)
                    .KAISYU_NM(1) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM1)
                    .SIME_YMD(2) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD2).PadLeft(2, "0"c)
                    .KAISYU_CD(2) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD2)
                    .KAISYU_NM(2) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM2)
                    .SIME_YMD(3) = CStr(BillingClosingUpdater.g_Toksk.SIME_YMD3).PadLeft(2, "0"c)
                    .KAISYU_CD(3) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_CD3)
                    .KAISYU_NM(3) = Trim(BillingClosingUpdater.g_Toksk.KAISYU_NM3)
                    .KET_MD(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_MD)
                    .KET_KAISYU_CD(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_CD)
                    .KET_KAISYU_NM(0) = Trim(BillingClosingUpdater.g_Toksk.CHUKET_KAISYU_NM)
                    .KET_MD(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_MD)
                    .KET_KAISYU_CD(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_KAISYU_CD)
                    .KET_KAISYU_NM(1) = Trim(BillingClosingUpdater.g_Toksk.HONKET_KAISYU_NM)
                End With
            End With

            ' 0 is returned only after the shared record, its check arguments and the saved copy
            ' have all been filled.
            GetTokskStruct = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            VE_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If VE_ErrMsg <> "" Then
                MessageBox.Show(VE_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 支払先マスタ情報の取得
    ''' </summary>
    ''' <param name="PI_SirskCd">支払先コード</param>
    ''' <param name="PI_FindSiyoKbn">使用区分</param>
    ''' <returns>0=正常、15=存在しない</returns>
    Private Function GetSirskStruct(ByVal PI_SirskCd As String, Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        ' Same return codes as GetTokskStruct: 0 on success, 15 when GetOneSirsk reports not
        ' found, and -255 for any other result or an exception.
        GetSirskStruct = -255

        Dim VI_RtnCd As Integer
        Dim VE_ErrMsg As String = ""

        Try
            ' The shared payment record and its check arguments are cleared before the lookup, so
            ' a failed lookup leaves no earlier data behind.
            MDL_F71_Siha.g_Sirsk.Initialize(False)
            MDL_F71_Siha.g_SirskSimeYmdChkArgs.Initialize()

            VI_RtnCd = MDL_F71_Siha.g_clsSirsk.GetOneSirsk(PI_SirskCd, VE_ErrMsg, PI_FindSiyoKbn)
            If VI_RtnCd = 0 Then
                MDL_F71_Siha.g_Sirsk = MDL_F71_Siha.g_clsSirsk.myData
            Else
                If VI_RtnCd = 15 Then
                    GetSirskStruct = 15
                End If
                Exit Function
            End If

            '締日チェック用引数の設定
            With MDL_F71_Siha.g_SirskSimeYmdChkArgs
                ' Unlike the billing side, no KET entries are filled here. Only slot 0
                ' (per-transaction) and the three closing days padded to two digits are set.
                .SIME_TYPE = MDL_F71_Siha.g_Sirsk.SIME_TYPE
                .KAISYU_CD(0) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM3)
            End With

            '変更前の値を退避
            With MDL_F71_Siha.g_SirskOld
                ' The pre-change values are saved as on the billing side, but only SHA_SIM_YMD is
                ' saved among the dates.
                .SIME_YMD1 = MDL_F71_Siha.g_Sirsk.SIME_YMD1
                .KAISYU_CD1 = MDL_F71_Siha.g_Sirsk.KAISYU_CD1
                .KAISYU_NM1 = MDL_F71_Siha.g_Sirsk.KAISYU_NM1
                .SIME_YMD2 = MDL_F71_Siha.g_Sirsk.SIME_YMD2
                .KAISYU_CD2 = MDL_F71_Siha.g_Sirsk.KAISYU_CD2
                .KAISYU_NM2 = MDL_F71_Siha.g_Sirsk.KAISYU_NM2
                .SIME_YMD3 = MDL_F71_Siha.g_Sirsk.SIME_YMD3
                .KAISYU_CD3 = MDL_F71_Siha.g_Sirsk.KAISYU_CD3
                .KAISYU_NM3 = MDL_F71_Siha.g_Sirsk.KAISYU_NM3
                .SHA_SIM_YMD = MDL_F71_Siha.g_Sirsk.SHA_SIM_YMD

                ' Reset before filling, so entries from an earlier lookup do not remain in the
                ' saved check arguments.
                With .SimeYmdChkArgs
                    .Initialize()
                    .SIME_TYPE = MDL_F71_Siha.g_Sirsk.SIME_TYPE
                    .KAISYU_CD(0) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD_TUDO)
                    .KAISYU_NM(0) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM_TUDO)
                    .SIME_YMD(1) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD1).PadLeft(2, "0"c)
                    .KAISYU_CD(1) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD1)
                    .KAISYU_NM(1) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM1)
                    .SIME_YMD(2) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD2).PadLeft(2, "0"c)
                    .KAISYU_CD(2) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD2)
                    .KAISYU_NM(2) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM2)
                    .SIME_YMD(3) = CStr(MDL_F71_Siha.g_Sirsk.SIME_YMD3).PadLeft(2, "0"c)
                    .KAISYU_CD(3) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_CD3)
                    .KAISYU_NM(3) = Trim(MDL_F71_Siha.g_Sirsk.KAISYU_NM3)
                End With
            End With

            ' 0 is returned only once the shared record, its check arguments and the saved copy
            ' are complete.
            GetSirskStruct = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            VE_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If VE_ErrMsg <> "" Then
                MessageBox.Show(VE_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' F5押下時の処理
    ''' </summary>
    Private Sub SubMainProc()

        Dim VE_ErrMsg As String = ""
        Dim VI_RtnCd As Integer
        Dim VO_ErrCtl As System.Windows.Forms.Control = Nothing
        Dim VE_MstName As String = ""

        ' Select Case True takes the first case that is True, so the log label comes from the
        ' radio button, while the update branch below goes by MDL_Main.g_Target.MstType.
        Select Case True
            Case radMstType_Siha.Checked
                VE_MstName = "支払先"
            Case Else
                VE_MstName = "請求先"
        End Select

        '操作ログ出力
        Call FK01.FK01_WriteOpeLog("実行", "対象マスタ名: " & VE_MstName & ", 対象コード: " & txtTargetCd.Text)

        Try

            '他の子ウインドウへの連動表示を停止
            Me.Enabled = False

            '締入力欄日付チェック（前回入力した締日以外の日付が入力されている場合）
            VI_RtnCd = ValidateClosingInput(VO_ErrCtl, VE_ErrMsg)
            If VI_RtnCd <> 0 Then Exit Sub

            If MDL_Main.g_Target.MstType = MDL_Main.MstType.Sihsk Then
                '支払先マスタへの反映処理
                VI_RtnCd = MDL_F71_Siha.SimeYmdUpd_Siha(Me, VE_ErrMsg)
            Else
                '請求先マスタへの反映処理
                VI_RtnCd = BillingClosingUpdater.SimeYmdUpd_Seiq(Me, VE_ErrMsg)
            End If

            ' On failure the form stays in its current mode, so the entered closing values remain
            ' for correction.
            If VI_RtnCd <> 0 Then
                Exit Sub
            End If

            ' Only a successful update returns the form to key-entry mode.
            Me.SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            VE_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally

            ' This runs on success, on failure and on exception, before the form is re-enabled.
            Call FK01.FK01_FncToTopGamen(Me.Handle, "")

            '他の子ウインドウへの連動表示を再開
            Me.Enabled = True

            '初期フォーカス設定
            Try
                If Not VO_ErrCtl Is Nothing AndAlso VO_ErrCtl.Enabled Then
                    VO_ErrCtl.Focus()
                Else
                    ' The fallback moves forward from pnl1 to the next tab-stop control, including
                    ' nested controls and wrapping around, and then focuses ActiveControl. If
                    ' ActiveControl is Nothing, the resulting exception is swallowed.
                    Call Me.SelectNextControl(Me.pnl1, True, True, True, True)
                    Call Me.ActiveControl.Focus()
                End If
                VO_ErrCtl = Nothing
            Catch ex As Exception
                'do nothing
            End Try

            ' The message appears only after the form has been re-enabled and focus has been set.
            If VE_ErrMsg <> "" Then
                MessageBox.Show(VE_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

End Class
