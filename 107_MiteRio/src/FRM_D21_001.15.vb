' Three routines load a record into this form for the second stage of a mode: edit or delete of
' the loaded record, quick edit or delete of a record given by its number, and copy-add, which
' builds a new record from m_HtuOld using the settings in MDL_Main.g_CopySetting. Each routine
' disables the form and clears input state with HensuuClear_On_DataInput. It then fills the header
' from m_HtuNew, sets the file label and upload check box, and chooses the starting m_DenkuHtu
' index from GENKAKE_FL. After that it loads the grid and footer, refreshes the totals, and calls
' SubChangeMode with the final mode. A failing step sets strErrMsg and exits. Finally re-enables
' the form, moves focus and shows the message, and the copy and quick routines switch to InitErr
' if the final mode was never reached.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Spreadsheet

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "●    モード開始後に最初に読込んだデータを保持する為の、各モード用変数をエリアに確保 ●"

#Region "      《   エリア変数   》"

#End Region

#End Region

#Region " ●  グリッドへの表示などの為の一時リスト群 ●"
#End Region

#Region "       日付項目の保持"

#End Region

#Region "       《 各モード及び共通処理用のサブルーチン 》"
    ''' <summary>
    ''' Shows the record that ErrCheck_Edit_1 has placed in m_HtuNew, in PI_Mode (Edit_2 or
    ''' Delete_2), then switches to that mode; on failure the form stays in its current mode with
    ''' the message shown.
    ''' </summary>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Dim objNextCon As Control = Nothing
        Try
            ' The form stays disabled while controls are refilled, so user input cannot fire
            ' handlers part-way through; Finally turns it back on on every path.
            Me.Enabled = False

            HensuuClear_On_DataInput()

            ' 画面表示開始(「前へ」で呼ばれた場合でも編集前の金額などの情報を見れるようにする為)
            m_HtuOld.Initialize()

            ' VB's And binds tighter than Or, so this reads (Edit_2 without edit right) Or
            ' Delete_2; both cases leave the grid read-only with no row add, delete or move.
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With
            End If

            ' The False third argument differs from the True passed by SubModeQuickEdit_2; a
            ' non-zero result may also set objNextCon, which Finally then focuses.
            If ErrCheck_Edit_1(objNextCon, strErrMsg, False) <> 0 Then Exit Sub

            ' The date display format is set from the supplier's SIME_TYPE before SetHd_FromStruct
            ' writes the header dates, so the dates are shown in that format.
            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            If SetHd_FromStruct(m_HtuNew, strErrMsg) <> 0 Then Exit Sub

            'Add Start 2022/10/18
            With m_HtuNew
                ' With the option Ari, the upload box is shown but always unchecked and disabled
                ' here, and the file label may come from the web report store instead of
                ' FILE_PATH.
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    '有
                    chkDenchoUpload.Visible = True
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                    If MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg) <> 0 Then Exit Sub
                    If MDL_FK30_WebReport.GetWRAzureInfo(strErrMsg) <> 0 Then Exit Sub
                    Dim dsResult As New DataSet()
                    ' Looks up any stored entry for this program's PG_ID and the record's
                    ' HDATA_NO; a connection, storage-info or lookup failure exits with strErrMsg
                    ' from that module.
                    If MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, .HDATA_NO, MDL_FK30_WebReport.m_PgTableInfo.PG_NM, dsResult, strErrMsg, "1", "") <> 0 Then Exit Sub
                    If dsResult.Tables(0).Rows.Count <> 0 Then
                        ' Only a non-blank CHOBO_ID in the first row switches the label to the
                        ' stored file: Text shows DW_FILE_NM while Tag holds the https path built
                        ' from the storage user, contract id, PG_ID and UP_FILE_NM; otherwise both
                        ' fall back to FILE_PATH.
                        If CStr(dsResult.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then
                            Dim strPath As String = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & FK01.gunyWR_KEIYAKU_ID & "/in/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & "/" & CStr(dsResult.Tables(0).Rows(0)("UP_FILE_NM")).Trim
                            lblFilePath.Text = CStr(dsResult.Tables(0).Rows(0)("DW_FILE_NM")).Trim
                            lblFilePath.Tag = strPath
                        Else
                            lblFilePath.Text = .FILE_PATH
                            lblFilePath.Tag = .FILE_PATH
                        End If
                    Else
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH
                    End If
                Else
                    '無
                    chkDenchoUpload.Visible = False
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
            End With
            'Add End 2022/10/18

            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            ' The starting m_DenkuHtu index comes from a fixed code per GENKAKE_FL: Cash looks up
            ' "020", Mae "030", any other value "010".
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "020")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "030")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "010")
            End Select

            ' Grid, footer and totals load in this order; RefreshTotal(-1) runs only after both
            ' loads have succeeded.
            If SetSpdFromList(m_HtuNew.Bd, strErrMsg) <> 0 Then Exit Sub
            If SetFooterPropaties(strErrMsg) <> 0 Then Exit Sub
            Call RefreshTotal(-1)

            ' 内消費税の場合、明細列の消費税額の横計を算出必要
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
            OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                '↑明細消費税扱いの各モードの場合、

                If m_TaxLineOldData.Count > 0 Then
                    ' txtZeiSum is rebuilt from scratch as the sum of IKKATUZEI over
                    ' m_TaxLineOldData, e.g. entries of 800 and 1000 give 1800, and
                    ' Uwagaki_TotalByZeirit is called once per entry index.
                    With txtZeiSum
                        .Value = 0

                        For iRowIdx As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(iRowIdx).IKKATUZEI
                            Call Uwagaki_TotalByZeirit(iRowIdx)
                        Next
                        ' Marking the box modified and calling its Validating handler directly
                        ' runs the same handling as if the user had typed the sum; Nothing is
                        ' passed as the event args.
                        .Modified = True
                        txtZeiSum_Validating(txtZeiSum, Nothing)
                    End With

                End If
            End If

            ' The target mode is entered only after everything above has succeeded; any early Exit
            ' Sub leaves the mode unchanged.
            SubChangeMode(PI_Mode)
        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' this form class and routine.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            ' Errors from focusing are swallowed so that the warning below is still shown.
            Try
                If objNextCon IsNot Nothing AndAlso objNextCon.Enabled Then
                    objNextCon.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                objNextCon = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new record from the loaded m_HtuOld. It applies the new supplier, GENKAKE_FL and
    ''' TAX_PROC_FL from MDL_Main.g_CopySetting and adjusts rate, amounts, tax and the m_DenkuHtu
    ''' entry when these differ from the source. It ends in Add_2, or in InitErr with a restart
    ''' message if it fails.
    ''' </summary>
    Private Sub SubModeCopyAdd_2()
        Dim intRtn As Integer
        Dim strErrMsg As String = ""
        Dim objNextCon As Control = Nothing

        Dim strBefHnkDenNo As String = ""
        Dim bNeedUpdPriceUptoDateToAdd As Boolean = False

        ' Set only as the last step of the Try, so any earlier exit or exception leads Finally to
        ' switch to InitErr and tell the user to reopen the screen.
        Dim bSubChangeModeIsCalled As Boolean = False
        Try
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            '======================================== 採番(番号) ================================================================
            intRtn = FK01.FK01_GetSaiban(False, "0", m_HtuOld.DEN_YMD, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            If intRtn <> 0 Then Exit Sub
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then strBefHnkDenNo = m_Saiban.DEN_NO

            With MDL_Main.g_CopySetting

                ' 発注番号表示
                txtHtuNo.Text = strBefHnkDenNo
                ' Modified is reset after each programmatic fill so the boxes are not treated as
                ' user edits.
                txtHtuNo.Modified = False
                ' 受注番号表示
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False
                ' 仕入先コード表示
                txtSirskCd.Text = .New_SIRSK_CD.Trim
                txtSirskCd.Modified = False     '仕入先コード固定なので、文字色初期化
                txtSirskNm1.Text = .New_SIRSK_NM1.Trim
                txtSirskNm2.Text = .New_SIRSK_NM2.Trim
                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)

                With m_Target
                    .JDATA_NO = 0
                    .GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL
                    .TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL
                End With

                ' Result 15 gets its own message; any other non-zero result exits with whatever
                ' strErrMsg holds, which still reaches the InitErr path.
                intRtn = GetSirskStruct(MDL_Main.g_CopySetting.New_SIRSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                If intRtn <> 0 Then
                    If intRtn = 15 Then
                        strErrMsg = "新伝票に指定された仕入先コードは、他端末もしくは自端末で" & vbCrLf & _
                                    "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If

                With m_FK08SirTnkArg
                    .SIRSK_CD = m_Sirsk.CD
                    .TKA_SYURUI = m_Sirsk.TKA_SYURUI
                    .TKA_KAKE_RATE = m_Sirsk.TKA_KAKE_RATE
                    ' The price lookup argument uses Komi only for DenUti and Nuki for every other
                    ' TAX_PROC_FL.
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If
                    .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
                    .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                    .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
                End With
                ' Add_1 is entered before m_HtuNew is built, and Add_2 is entered only near the
                ' end once the screen is filled.
                Call SubChangeMode(MyMode.Add_1)

                ' Starts the new record from the source record, then blanks numbers, links, flags
                ' and stamps; CNTER values of -1 mark them as not yet read, while CNTER_Sir takes
                ' the new supplier's counter.
                m_HtuNew = m_HtuOld
                With m_HtuNew
                    .HDATA_NO = 0
                    .HTU_NO = ""
                    .JDATA_NO = 0
                    .JYU_NO = ""
                    .DENHA_FL = 0
                    .DENHA_GAI_FL = 0
                    .IMPORT_FL = 0

                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    .CNTER = -1
                    .CNTER_Jyu = -1
                    'クラウド対応2020/03/26
                    .CNTER_Sir = m_Sirsk.CNTER

                End With

                '現在のコードでのスプレッドの内容のクリアと診断を行い確定するBD構造体の作成
                intRtn = ClearBd_ForCopyAdd(strErrMsg)
                ' Only a negative result stops here; zero or a positive value carries on.
                If intRtn < 0 Then Exit Sub

                With m_Target
                    .HDATA_NO = 0
                    .MEMO = m_HtuNew.MEMO
                End With

                '適用日付情報の補正

                Call ResetKjnDate(m_HtuNew.DEN_YMD, m_HtuNew.NOUKI_YMD, False, False, False)

                ' 仕入先コードが変化する場合は、メモテキストの補正チェックボックスのチェック等を必要情報が無い状態で行う
                If .Old_SIRSK_CD.Trim <> .New_SIRSK_CD.Trim Then

                    intRtn = ReplaceHdFields_ForSirskChanging(strErrMsg)
                    If intRtn <> 0 Then Exit Sub
                End If
                ' 通貨コードか予定日が変化する場合は、レートの補正を行う
                If m_HtuOld.TUKA_CD.Trim <> m_HtuNew.TUKA_CD.Trim OrElse m_HtuOld.DEN_YMD.Trim <> m_KjnDate.RateKjnYmd.Trim Then

                    cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_HtuNew.TUKA_CD)
                    ' The handler is called directly with Nothing arguments so the dependent
                    ' controls update after the index is set in code.
                    cboTuka_SelectedIndexChanged(Nothing, Nothing)
                    If m_HtuNew.TUKA_CD = "JPY" Then
                        m_HtuNew.RATE = 1
                    Else
                        m_HtuNew.RATE = MDL_FK25.FK25_GetRate(m_HtuNew.TUKA_CD, m_KjnDate.RateKjnYmd)
                    End If
                End If

                ' 通貨コードが変化する場合は旧々通貨の金額をクリア(再取得)しないといけない為、また旧々レートを退避しないといけないので、
                ' (その時点で旧レートは調べておいて) 何もしない方が割とスマート

                If m_HtuOld.TUKA_CD.Trim <> m_HtuNew.TUKA_CD.Trim Then

                    intRtn = ClearBdKin_ForCopyAdd_ByChangTukaCd(strErrMsg)
                    If intRtn <> 0 Then Exit Sub
                Else
                    ' 通貨コードが変化しなく、最新の外貨レートもJPY以外である場合に関しては、bd構造に入っている旧レートと新レートが異なれば
                    '            bd構造に入っている数量情報を通じて「金額」列を再計算する
                    If m_HtuNew.TUKA_CD <> "JPY" AndAlso m_HtuOld.RATE <> m_HtuNew.RATE Then

                        intRtn = RecalcBdKin_ForCopyAdd_ByChangRate(strErrMsg)
                        If intRtn <> 0 Then Exit Sub
                    End If
                End If

                ' 現金仮払フラグが変化する場合は、発注用伝区を再決定する
                If .Old_GENKAKE_FL <> .New_GENKAKE_FL Then

                    m_HtuNew.GENKAKE_FL = MDL_Main.g_CopySetting.New_GENKAKE_FL
                    intRtn = ReplaceDenku_ForGenkakeFlChanging(strErrMsg)
                    If intRtn <> 0 Then Exit Sub
                End If

                ' 仕入先コードが変化するが仕入先と複写もと仕入先と同じ消費税区分を設定していた場合と、複写もとコードと複写先コードが同じで
                ' 消費税区分が変化する場合は、bd構造体からthMeisai,thIkkatu消費税金額項目にある値を複写し、仕入金額項目を再計算する
                ' (仕入先コードが変化していて且つ消費税区分も変化している場合は、消費税区分合わせを優先させる)
                ' 税分析行を作っている。税を合わせる場合はそのラインは上記の作業が行われない。
                If .Old_SIRSK_CD.Trim <> .New_SIRSK_CD.Trim _
                        OrElse .Old_TAX_PROC_FL <> .New_TAX_PROC_FL Then

                    m_HtuNew.TAX_PROC_FL = MDL_Main.g_CopySetting.New_TAX_PROC_FL

                    intRtn = ReCalcKinFields_ForTaxProcFlChanging(strErrMsg)
                    If intRtn <> 0 Then Exit Sub

                Else
                    ' 以上のどの条件にも当てはまらない場合は、bd構造体に入った時の課税区分(主に消費税区分)を元に
                    ' 課税区分を一旦全て蹴散らして入力された外税or内税を
                    ' 設定する
                    intRtn = PullOutTaxInfoFromBdList_ForCopyAdd(bNeedUpdPriceUptoDateToAdd, strErrMsg)
                    If intRtn <> 0 Then Exit Sub
                End If

                ' m_HtuOld is cleared only after every step that compares against it, so the new
                ' record has no old record behind it.
                Call m_HtuOld.Initialize()

                Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
                intRtn = SetHd_FromStruct(m_HtuNew, strErrMsg)
                If intRtn <> 0 Then Exit Sub

                'Upd Start 2022/10/13
                If m_HtuNew.FILE_PATH.Contains("\") Then
                    lblFilePath.Text = m_HtuNew.FILE_PATH
                    lblFilePath.Tag = m_HtuNew.FILE_PATH
                Else
                    lblFilePath.Text = ""
                    lblFilePath.Tag = ""
                End If
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    '有
                    chkDenchoUpload.Visible = True
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                Else
                    '無
                    chkDenchoUpload.Visible = False
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
                'Upd End 2022/10/13

                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

                Select Case m_Target.GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "020")
                    Case FKDef.genmGenKakeFl.Mae
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "030")
                    Case Else
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "010")
                End Select

                intRtn = SetSpdFromList(m_HtuNew.Bd, strErrMsg)
                If intRtn <> 0 Then Exit Sub
                intRtn = SetFooterPropaties(strErrMsg)
                If intRtn <> 0 Then Exit Sub
                Call RefreshTotal(-1)

                ' 内消費税の場合、明細列の消費税額の横計を算出必要
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    '↑明細消費税扱いの各モードの場合、

                    If m_TaxLineOldData.Count > 0 Then
                        With txtZeiSum
                            .Value = 0

                            For iRowIdx As Integer = 0 To m_TaxLineOldData.Count - 1
                                .Value += m_TaxLineOldData(iRowIdx).IKKATUZEI
                                Call Uwagaki_TotalByZeirit(iRowIdx)
                            Next
                            .Modified = True
                            txtZeiSum_Validating(txtZeiSum, Nothing)
                        End With

                    End If
                End If

                Call SubChangeMode(MyMode.Add_2)
            End With

            ' A new supplier or a changed tax processing flag puts the form in m_bCopyAddExMode,
            ' after Add_2 has been entered.
            If MDL_Main.g_CopySetting.Old_SIRSK_CD.Trim <> MDL_Main.g_CopySetting.New_SIRSK_CD.Trim OrElse _
               MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> MDL_Main.g_CopySetting.New_TAX_PROC_FL Then
                m_bCopyAddExMode = True
            End If
            bSubChangeModeIsCalled = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            ' Reached on any failure, including GetSirskStruct errors with an empty message;
            ' InitErr is entered before the warnings are shown.
            If bSubChangeModeIsCalled = False Then Call SubChangeMode(MyMode.InitErr)
            Try
                If objNextCon IsNot Nothing AndAlso objNextCon.Enabled Then
                    objNextCon.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                objNextCon = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If bSubChangeModeIsCalled = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ' 編集・削除の場合は、指定行の以前データが捕まっていない為、以前・以後データを捕まえる必要あり
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Dim objNextCon As Control = Nothing
        Dim bSubChangeModeIsCalled As Boolean = False
        Try
            Me.Enabled = False
            Call HensuuClear_On_DataInput()
            m_HtuOld.Initialize()
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    ' The first-stage mode is set before HDATA_NO and permissions, so the settings
                    ' made below are the ones in force when the record is checked and loaded.
                    SubChangeMode(MyMode.Edit_1)
                Case Else
                    SubChangeMode(MyMode.Delete_1)
            End Select
            m_Target.HDATA_NO = PI_DataNo
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    If m_Kengen.Edit = False Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            ' Without the edit right, DbKousin is turned off as well, unlike
                            ' SubModeEdit_2, which leaves it as it is.
                            .DbKousin = False
                        End With
                    End If
                Case Else
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        ' In delete mode every value and row change is blocked, and DbKousin
                        ' follows the delete right alone.
                        .DbKousin = m_Kengen.Delete '編集権限(Delete)があればチェックボックス、なければその限りではない
                    End With
            End Select

            ' The form is shown before ErrCheck_Edit_1 so it is visible even if that check fails.
            If Me.Visible = False Then Call Me.Show()

            ' True as the third argument is the setting used only in this quick route.
            If ErrCheck_Edit_1(objNextCon, strErrMsg, True) <> 0 Then Exit Sub

            Call SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            If SetHd_FromStruct(m_HtuNew, strErrMsg) <> 0 Then Exit Sub

            'Add Start 2022/10/18
            With m_HtuNew
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    '有
                    chkDenchoUpload.Visible = True
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                    If MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg) <> 0 Then Exit Sub
                    If MDL_FK30_WebReport.GetWRAzureInfo(strErrMsg) <> 0 Then Exit Sub
                    Dim dsResult As New DataSet()
                    If MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, .HDATA_NO, MDL_FK30_WebReport.m_PgTableInfo.PG_NM, dsResult, strErrMsg, "1", "") <> 0 Then Exit Sub
                    If dsResult.Tables(0).Rows.Count <> 0 Then
                        ' Same choice as in SubModeEdit_2: a non-blank CHOBO_ID links the label to
                        ' the stored file, and any other case uses FILE_PATH.
                        If CStr(dsResult.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then
                            Dim strPath As String = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & FK01.gunyWR_KEIYAKU_ID & "/in/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & "/" & CStr(dsResult.Tables(0).Rows(0)("UP_FILE_NM")).Trim
                            lblFilePath.Text = CStr(dsResult.Tables(0).Rows(0)("DW_FILE_NM")).Trim
                            lblFilePath.Tag = strPath
                        Else
                            lblFilePath.Text = .FILE_PATH
                            lblFilePath.Tag = .FILE_PATH
                        End If
                    Else
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH
                    End If
                Else
                    '無
                    chkDenchoUpload.Visible = False
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
            End With
            'Add End 2022/10/18

            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "020")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "030")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "010")
            End Select

            If SetSpdFromList(m_HtuNew.Bd, strErrMsg) <> 0 Then Exit Sub
            If SetFooterPropaties(strErrMsg) <> 0 Then Exit Sub
            Call RefreshTotal(-1)

            ' 内消費税の場合、明細列の消費税額の横計を算出必要
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
            OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                '↑明細消費税扱いの各モードの場合、

                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0

                        For iRowIdx As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(iRowIdx).IKKATUZEI
                            Call Uwagaki_TotalByZeirit(iRowIdx)
                        Next
                        .Modified = True
                        txtZeiSum_Validating(txtZeiSum, Nothing)
                    End With

                End If
            End If

            ' Reaching here means the record loaded; only this sets the flag that picks the
            ' success branch in Finally.
            SubChangeMode(PI_Mode)
            bSubChangeModeIsCalled = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            ' On success the form is enabled, shown and focused; no message is shown on this path.
            If bSubChangeModeIsCalled Then
                Me.Enabled = True
                Call Me.Show()
                Try
                    If objNextCon IsNot Nothing AndAlso objNextCon.Enabled Then
                        objNextCon.Focus()
                    Else
                        Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                    End If
                    objNextCon = Nothing

                Catch ex As Exception
                End Try
            Else
                ' On failure the form enters InitErr, focus goes to btnF12, and strErrMsg is shown
                ' only on this path.
                Call SubChangeMode(MyMode.InitErr)
                Me.Enabled = True
                Call Me.Show()
                Try
                    btnF12.Focus()
                Catch ex As Exception
                End Try
                If Me.Visible = False Then Call Me.Show()
                If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

End Class
