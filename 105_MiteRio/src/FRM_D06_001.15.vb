' Switches the slip-entry form between its key-entry, new-slip, edit/delete and copy-to-new modes,
' loading each mode's header, grid and totals. Each handler keeps the error text and focus target
' in locals and runs a chain of helper calls; any nonzero or negative result ends the handler with
' Exit Sub. The shared Finally block then re-enables the form, moves focus and shows whatever
' message was collected. The three loading handlers follow the same order: fill the header from
' m_JyuNew, rebuild the denku list and its default index from m_Target.GENKAKE_FL, fill the grid
' from m_JyuNew.Bd, overwrite totals from m_NebikiLineOldData, set the footer and refresh totals,
' and call SubChangeMode last. The copy handler first builds m_JyuNew as a clone of m_JyuOld,
' compares the two to decide what to recalculate, and clears m_JyuOld only after those
' comparisons.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '-- 画面機能制御用 

    'WORK Header


    '通貨選択用リスト

    '採番構造体


    '伝区を保持

    '売上伝区のデフォルト値のインデックスを保持

    '「伝票入力」「見積入力」_「出荷入力」時点での外税単位のデータを保持するエリア

    '「伝票入力」「見積入力」_「出荷入力」時点での値引き単位のデータを保持するエリア

    '基準値に使用するものをここにまとめる。
    'KjnDate.StartupSysYmd : 起動時システム年月日
    'KjnDate.DefaultDenYmd : 初期伝票日付
    '伝票日付の初期値：初期伝票日付と同じ

    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        ' Single error channel for the method: the Catch block fills it from the exception, and
        ' the Finally block shows it only when it is non-empty.
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try
            ' m_Mode still holds the previous mode here because SubChangeMode runs later. Moving
            ' between Edit_1 and Delete_1 keeps the typed keys and the loaded customer; arriving
            ' from any other mode clears them.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                With txtJyuNo
                    .Text = ""
                    ' Modified is reset together with Text, so code that checks Modified sees no
                    ' pending edit after this programmatic clear.
                    .Modified = False
                End With
                With txtMitNo
                    .Text = ""
                    .Modified = False
                End With
                With txtTokskCd
                    .Text = ""
                    .Modified = False
                End With
                m_Toksk.Initialize(False)
                m_Seqsk.Initialize(False)
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                ' After the clear, the tax-processing combo goes back to SeiqSoto.
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            End If

            ' The order-number box is the preferred focus target; if SubChangeMode leaves it
            ' disabled, the Finally block falls back to the next focusable control in pnlKey.
            ctlFocus = txtJyuNo
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                ' The form is shown before focusing because WinForms cannot focus a control that
                ' is not visible.
                Me.Show()
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    ' Fallback used when there is no target or the target is disabled; it searches
                    ' within pnlKey.
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try

            ' The message box comes after the focus attempt, and the inner Try above keeps a focus
            ' failure from suppressing it.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SubModeAdd_2()
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try
            ' Disabling the form blocks input while data loads; Exit Sub inside Try still runs
            ' Finally, so the form is re-enabled on every path.
            Me.Enabled = False

            ' m_JyuOld is emptied because a new slip has no stored previous state to compare
            ' against.
            HensuuClear_On_DataInput()
            m_JyuOld.Initialize()

            ' ctlFocus and strErrMsg are handed to the check, so Finally uses whatever focus
            ' target and message it leaves in them.
            If ErrCheck_Add_1(ctlFocus, strErrMsg) <> 0 Then
                Exit Sub
            End If

            With m_JyuNew
                ' The slip date starts at KjnDate.DefaultDenYmd, and the delivery date starts
                ' equal to it.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                .NOUKI_YMD = .DEN_YMD
                ' Only when m_Target.MDATA_NO is 0 do the staff, GOTANTOU, TIKU_CD and currency
                ' defaults come from m_Toksk; otherwise the values already in m_JyuNew are kept.
                If m_Target.MDATA_NO = 0 Then
                    ' The staff code is the login user when the input-staff setting is Login;
                    ' otherwise it is the trimmed EIG_TNT_CD from m_Toksk.
                    If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                        .TAN_CD = FK01.gstrInpMan
                    Else
                        .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                    End If
                    .GOTANTOU = m_Toksk.GOTANTOU.Trim()
                    .TIKU_CD = m_Toksk.TIKU_CD
                    .TUKA_CD = m_Toksk.TUKA_CD
                End If
                ' JPY always gets an exact rate of 1. Any other currency is looked up for the slip
                ' date, e.g. TUKA_CD "USD" calls FK25_GetRate("USD", DEN_YMD).
                If .TUKA_CD = "JPY" Then
                    .RATE = 1D
                Else
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If
            End With

            ' The header must be filled first because ResetKjnDate below reads txtDenYmd and
            ' txtNoukiYmd.
            If SetHd_FromStruct(m_JyuNew, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' The upload checkbox is shown only when the web-report option is Ari, and it always
            ' starts unchecked and disabled.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            ResetKjnDate(txtDenYmd.Text, txtNoukiYmd.Text, False, False, False, False)

            ' The filter keeps denku rows whose C06.GENKAKE_FL equals the target's value or 0; for
            ' a value of 2 it reads "(C06.GENKAKE_FL IN (2, 0))". Only a negative result counts as
            ' failure.
            If FK07.FK07_SetDenkuLst("4", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & 0 & "))", False) < 0 Then
                Exit Sub
            End If

            ' The default denku index is the position in m_Denku of code "420" for Cash, "430" for
            ' Mae, and "410" for any other GENKAKE_FL.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
            End Select

            If SetSpdFromList(m_JyuNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' Applies each stored discount line to the per-rate totals by index; an empty list
            ' skips the loop.
            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            If SetFooterPropaties(strErrMsg) <> 0 Then
                Exit Sub
            End If

            RefreshTotal(-1)

            ' The mode switch comes last, so the screen changes state only after all data has
            ' loaded.
            SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try
            Me.Enabled = False

            HensuuClear_On_DataInput()
            m_JyuOld.Initialize()

            ' In VB, And binds tighter than Or, so this reads (Edit_2 And Not m_Kengen.Edit) Or
            ' Delete_2. Delete mode always locks editing and row operations; edit mode locks them
            ' only without edit permission. Example: Edit_2 with Edit = True gives False, and the
            ' permissions stay unchanged.
            If PI_Mode = MyMode.Edit_2 And Not m_Kengen.Edit Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With
            End If

            If ErrCheck_Edit_1(ctlFocus, strErrMsg, False) <> 0 Then
                Exit Sub
            End If

            If SetHd_FromStruct(m_JyuNew, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' With the web-report option, the connection, the Azure info and the ledger lookup for
            ' JDATA_NO must each return 0, or the handler exits.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False

                With m_JyuNew
                    If MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg) <> 0 Then
                        Exit Sub
                    End If
                    If MDL_FK30_WebReport.GetWRAzureInfo(strErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    Dim ds As DataSet
                    Dim strUrl As String
                    ds = New DataSet
                    ' Fills ds for the "in" direction using the program ID and name from
                    ' m_PgTableInfo and the slip's JDATA_NO as text.
                    If MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(.JDATA_NO), MDL_FK30_WebReport.m_PgTableInfo.PG_NM, ds, strErrMsg, "1", "") <> 0 Then
                        Exit Sub
                    End If

                    ' AndAlso ensures Rows(0) is read only when a row exists. A row with a
                    ' non-blank CHOBO_ID shows DW_FILE_NM; otherwise FILE_PATH is used for both
                    ' the label text and its Tag.
                    If ds.Tables(0).Rows.Count <> 0 AndAlso CStr(ds.Tables(0).Rows(0)("CHOBO_ID")).Trim() <> "" Then
                        ' The Tag receives an Azure file-share address built from the storage
                        ' user, the contract ID, the "in" folder, the program ID and UP_FILE_NM.
                        strUrl = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & FK01.gunyWR_KEIYAKU_ID & "/in/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & "/" & CStr(ds.Tables(0).Rows(0)("UP_FILE_NM")).Trim()
                        lblFilePath.Text = CStr(ds.Tables(0).Rows(0)("DW_FILE_NM")).Trim()
                        lblFilePath.Tag = strUrl
                    Else
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH
                    End If
                End With
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            If FK07.FK07_SetDenkuLst("4", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & 0 & "))", False) < 0 Then
                Exit Sub
            End If

            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
            End Select

            If SetSpdFromList(m_JyuNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            If SetFooterPropaties(strErrMsg) <> 0 Then
                Exit Sub
            End If

            RefreshTotal(-1)

            ' For DenSoto and DenMeisaiSoto with saved tax lines, the tax total is rebuilt from
            ' their IKKATUZEI values; lines of 800 and 100 give 900. Each line also overwrites its
            ' per-rate totals.
            If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) AndAlso m_TaxLineOldData.Count > 0 Then
                With txtZeiSum
                    .Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(i).IKKATUZEI
                        Uwagaki_TotalByZeirit(i)
                    Next
                    ' The box is marked modified and its Validating handler is called directly, so
                    ' the rebuilt total is processed as if the user had typed it.
                    .Modified = True
                End With
                txtZeiSum_Validating(txtZeiSum, Nothing)
            Else
                ' Otherwise the slip tax is recalculated, and the box is set to the sum of
                ' IKKATUZEI over g_TotalByZeirit; it starts at 0 so old values are not added in.
                txtZeiSum.Value = 0
                CalcDenpyoZei(False)
                For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                    txtZeiSum.Value += MDL_Main.g_TotalByZeirit(i).IKKATUZEI
                Next
            End If

            ' PI_Mode is the requested Edit_2 or Delete_2 mode.
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SubModeCopyAdd_2()
        Dim nRet As Integer
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim strJyuNo As String = ""
        Dim bTaxInfo As Boolean = False
        ' Set to True only after the final step succeeds, so any Exit Sub or exception leaves it
        ' False. Finally then switches to InitErr and asks the user to close and reopen the
        ' screen.
        Dim bSuccess As Boolean = False

        Try
            Me.Enabled = False

            HensuuClear_On_DataInput()

            ' Gets the numbering method, numbers and range for the startup system date; these
            ' decide below whether a slip number is prefilled.
            With m_Saiban
                nRet = FK01.FK01_GetSaiban(False, "4", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strErrMsg, .MIN_NO, .MAX_NO)
            End With
            If nRet <> 0 Then
                Exit Sub
            End If

            ' With the Nyuryoku numbering method the slip number stays blank for the user to type;
            ' any other method prefills DEN_NO.
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                strJyuNo = CStr(m_Saiban.DEN_NO)
            End If

            With MDL_Main.g_CopySetting
                txtJyuNo.Text = strJyuNo
                txtJyuNo.Modified = False
                txtMitNo.Text = ""
                txtMitNo.Modified = False
                txtTokskCd.Text = .New_TOKSK_CD.Trim()
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .New_TOKSK_NM1.Trim()
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim()
                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)
            End With

            ' m_Target takes the new GENKAKE_FL and TAX_PROC_FL now, because the denku filter and
            ' the tax branches below read them from m_Target.
            With m_Target
                .GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL
                .TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL
            End With

            nRet = GetTokskStruct(MDL_Main.g_CopySetting.New_TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
            If nRet <> 0 Then
                ' Result 15 gets a specific message; other nonzero results exit without setting
                ' one here.
                If nRet = 15 Then
                    strErrMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbCrLf & "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                End If
                Exit Sub
            End If

            With m_FK08UriTnkArg
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                ' DenUti uses tax-inclusive price lookup (Komi); every other tax setting uses
                ' Nuki.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
            End With

            SubChangeMode(MyMode.Add_1)

            ' The copy keeps the old slip's content, but its numbers, flags and audit dates are
            ' cleared and its counters set to -1. CNTER_Tok comes from the freshly read customer.
            m_JyuNew = m_JyuOld.Clone()
            With m_JyuNew
                .JDATA_NO = 0
                .JYU_NO = ""
                .MDATA_NO = 0
                .MIT_NO = ""
                .DEN_FL = 0
                .DEN_GAI_FL = 0
                .IMPORT_FL = 0
                .TRK_YMD = ""
                .MNT_YMD = ""
                .CHG_YMD = ""
                .INPMAN = ""
                .CNTER = -1
                .CNTER_Mit = -1
                .OtherRelayCnt_as_MDATA_NO = 0
                .CNTER_Tok = m_Toksk.CNTER
            End With

            ' Only a negative result stops the copy here.
            nRet = ClearBd_ForCopyAdd(strErrMsg)
            If nRet < 0 Then
                Exit Sub
            End If

            With m_Target
                .JDATA_NO = 0
                .MDATA_NO = 0
                .MEMO = m_JyuNew.MEMO
            End With

            ' Reference dates are reset from the copied slip's dates, not from the header
            ' controls, because those are filled later.
            ResetKjnDate(m_JyuNew.DEN_YMD, m_JyuNew.NOUKI_YMD, False, False, False, False)

            ' The trimmed comparison means codes that differ only by trailing spaces count as
            ' unchanged.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() Then
                nRet = ReplaceHdFields_ForTokskChanging(strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            End If

            ' The currency combo and rate are reset when the currency changed or the old slip date
            ' differs from RateKjnYmd. The new rate is taken at RateKjnYmd, and JPY is fixed at 1.
            If m_JyuOld.TUKA_CD.Trim() <> m_JyuNew.TUKA_CD.Trim() OrElse m_JyuOld.DEN_YMD.Trim() <> m_KjnDate.RateKjnYmd.Trim() Then
                cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_JyuNew.TUKA_CD)
                cboTuka_SelectedIndexChanged(Nothing, Nothing)
                If m_JyuNew.TUKA_CD = "JPY" Then
                    m_JyuNew.RATE = 1D
                Else
                    m_JyuNew.RATE = MDL_FK25.FK25_GetRate(m_JyuNew.TUKA_CD, m_KjnDate.RateKjnYmd)
                End If
            End If

            ' A changed currency clears line amounts. The same non-JPY currency with a different
            ' rate recalculates them. Unchanged JPY needs neither.
            If m_JyuOld.TUKA_CD.Trim() <> m_JyuNew.TUKA_CD.Trim() Then
                nRet = ClearBdKin_ForCopyAdd_ByChangTukaCd(strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            ElseIf m_JyuNew.TUKA_CD <> "JPY" AndAlso m_JyuOld.RATE <> m_JyuNew.RATE Then
                nRet = RecalcBdKin_ForCopyAdd_ByChangRate(strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            End If

            ' The denku entries are replaced only when the copy changes GENKAKE_FL, and m_JyuNew
            ' takes the new flag first.
            If MDL_Main.g_CopySetting.Old_GENKAKE_FL <> MDL_Main.g_CopySetting.New_GENKAKE_FL Then
                m_JyuNew.GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL
                nRet = ReplaceDenku_ForGenkakeFlChanging(strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            End If

            ' A new customer or tax setting triggers a full amount recalculation; otherwise the
            ' tax info already in the lines is reused. The same test sets m_bCopyAddExMode at the
            ' end.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() OrElse MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> MDL_Main.g_CopySetting.New_TAX_PROC_FL Then
                m_JyuNew.TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL
                nRet = ReCalcKinFields_ForTaxProcFlChanging(strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            Else
                nRet = PullOutTaxInfoFromBdList_ForCopyAdd(bTaxInfo, strErrMsg)
                If nRet <> 0 Then
                    Exit Sub
                End If
            End If

            nRet = PullOutNebikiInfoFromBdList(strErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            ' Stored discount lines are dropped for customers whose GAIKOKU_FL is Soto.
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                m_NebikiLineOldData.Clear()
            End If

            ' m_JyuOld is cleared only now, after every comparison above that read it.
            m_JyuOld.Initialize()

            nRet = SetHd_FromStruct(m_JyuNew, strErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            ' A stored file path is carried over only if it contains a backslash; otherwise the
            ' label and its Tag are blanked.
            If m_JyuNew.FILE_PATH.Contains("\") Then
                lblFilePath.Text = m_JyuNew.FILE_PATH
                lblFilePath.Tag = m_JyuNew.FILE_PATH
            Else
                lblFilePath.Text = ""
                lblFilePath.Tag = ""
            End If

            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            nRet = FK07.FK07_SetDenkuLst("4", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & 0 & "))", False)
            If nRet < 0 Then
                Exit Sub
            End If

            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
            End Select

            nRet = SetSpdFromList(m_JyuNew.Bd, strErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            nRet = SetFooterPropaties(strErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If

            RefreshTotal(-1)

            ' Same tax-total rebuild as in edit mode, here applied to the copied lines.
            If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) AndAlso m_TaxLineOldData.Count > 0 Then
                With txtZeiSum
                    .Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(i).IKKATUZEI
                        Uwagaki_TotalByZeirit(i)
                    Next
                    .Modified = True
                End With
                txtZeiSum_Validating(txtZeiSum, Nothing)
            Else
                With txtZeiSum
                    .Value = 0
                    CalcDenpyoZei(False)
                    For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                        .Value += MDL_Main.g_TotalByZeirit(i).IKKATUZEI
                    Next
                End With
            End If

            SubChangeMode(MyMode.Add_2)

            ' This flag is only set here, never cleared, and it mirrors the recalculation
            ' condition above.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() OrElse MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> MDL_Main.g_CopySetting.New_TAX_PROC_FL Then
                m_bCopyAddExMode = True
            End If

            bSuccess = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Me.Enabled = True

            If Not bSuccess Then
                SubChangeMode(MyMode.InitErr)
            End If

            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Shown after any error message, so a failed copy always ends with instructions to
            ' close and reopen the screen.
            If Not bSuccess Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
