' Builds invoice reports from an Excel template through VBReport in one of three ways: as one
' report for the whole run, as PDF files saved into a folder, or as PDFs uploaded to WebReport.
' Both output routines walk the selected billing rows of MDL_DL18_001.m_dtPrintOn in SEQSK_CD
' order. For each row they set the shared m_drSeqsk for Print_OneSeqsk or Print_GokeiSeq, and they
' set the Sumi column to 1 on rows printed one at a time. When chkGokeiSeiqsyo is checked,
' consecutive rows that share a non-blank NYUKIN_GRP_KBN go into one document. Progress appears on
' the shared MDL_DL18_Main.m_frmSyori form, which each routine creates and closes.
Imports System.Data.OleDb
Imports GrapeCity.Win.Editors

Imports AdvanceSoftware.VBReport

Partial Public Class FRM_DL18_001
    Inherits MiteRio.FRM_COM01_001

#Region "変数宣言"

#End Region

    ''' <summary>
    ''' Uploads one PDF per billing destination, or per payment group when combined invoices are on,
    ''' with each document in its own transaction on gcnnWReport. Returns 0 on normal completion,
    ''' and also when setup fails or no row qualifies, because those paths only show a message.
    ''' Returns -255 on exception, on cancel, or when a flag update fails. PO_UploadFl becomes 1
    ''' once any upload commits.
    ''' </summary>
    Protected Function Upload_WR_Denpyo(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer
        ' Stays -255 on exceptions, cancel and mid-run aborts. Only the early message exits and
        ' the normal end set 0.
        Dim intResult As Integer = -255
        ' Group key of the previous row that passed the user filter. It is used to decide where a
        ' document starts and ends.
        Dim strBeforeGrpKbn As String = ""
        Dim strWRUserNm As String = ""
        Dim strPdfPath As String = ""
        Dim intErrFl As Integer = 0
        ' Comma-separated SEQSK_CD list of every row merged into the current document.
        ' UpdateFl_SEIQ_FL_WRUpload receives it after a commit.
        Dim strSeqskCds As String = ""
        ' 1 means no report was ever started, so the Finally block must not end a page or report.
        Dim intNoReport As Integer = 0
        ' Carries the group total from the row that starts a group to the row that closes its
        ' document.
        Dim decGokeiKin As Decimal = 0

        Try
            PO_ErrMsg = ""
            Dim drPrintOn() As DataRow
            Dim intTaisyoFl As Integer

            MDL_DL18_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' The bar maximum counts every row, including rows the user filter later skips.
            MDL_DL18_Main.m_frmSyori.SetBarValue(MDL_DL18_001.m_dtPrintOn.Rows.Count, 0, 0)

            ' Setup runs in a fixed order: DB connection, contract info, then storage info. Each
            ' failure stops the run with result 0 and no report started.
            intRet = MDL_FK30_WebReport.ConnectToWebReportDB(PO_ErrMsg)
            If intRet <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf & "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                intNoReport = 1
                intResult = 0
                Exit Try
            End If

            intRet = MDL_FK30_WebReport.GetWRKeiyakuInfo(PO_ErrMsg)
            If intRet <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf & "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                intNoReport = 1
                intResult = 0
                Exit Try
            End If

            intRet = MDL_FK30_WebReport.GetWRAzureInfo(PO_ErrMsg)
            If intRet <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf & "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                intNoReport = 1
                intResult = 0
                Exit Try
            End If

            ' Groups are detected only as consecutive rows, so merging depends on this SEQSK_CD
            ' ordering.
            drPrintOn = MDL_DL18_001.m_dtPrintOn.Select("", "SEQSK_CD ASC")
            intTaisyoFl = 0
            ' Pre-scan stopping at the first row whose WR_USER_NAME gives GetWRUser a non-negative
            ' result other than 15. The main loop filters rows with the same test.
            For i As Integer = 0 To drPrintOn.Length - 1
                intRet = MDL_FK30_WebReport.GetWRUser(CStr(drPrintOn(i)("WR_USER_NAME")), PO_ErrMsg)
                If intRet <> 15 AndAlso intRet >= 0 Then
                    intTaisyoFl = 1
                    Exit For
                End If
            Next
            If intTaisyoFl = 0 Then
                MessageBox.Show("電子帳簿アップロードの対象となる請求先が選択されていません。" & vbCrLf & "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                intNoReport = 1
                intResult = 0
                Exit Try
            End If

            With XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}
                .OverFit = True

                Dim blnTrans As Boolean = False
                ' Rows failing the user filter skip everything up to NEXT_SEQSK, including the
                ' group-key update at SET_GRP_KBN.
                For i As Integer = 0 To drPrintOn.Length - 1
                    m_drSeqsk = drPrintOn(i)
                    intRet = MDL_FK30_WebReport.GetWRUser(CStr(drPrintOn(i)("WR_USER_NAME")), PO_ErrMsg)
                    If intRet <> 15 AndAlso intRet >= 0 Then
                        ' A new document and a new transaction start when grouping is off, the row
                        ' has no group key, or the key differs from the previous filtered row.
                        ' Otherwise the row joins the open document and its open transaction.
                        If Not chkGokeiSeiqsyo.Checked OrElse CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() = "" OrElse strBeforeGrpKbn <> CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() Then
                            .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
                            .Report.File()

                            strSeqskCds = ""
                            strSeqskCds = CStr(m_drSeqsk("SEQSK_CD")).Trim()

                            ' Every failure from here on sets intErrFl and jumps to NEXT_SEQSK,
                            ' which rolls back the transaction if it was opened.
                            If MDL_FK30_WebReport.gcnnWReport.BeginTrans() <> 0 Then
                                MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                intErrFl = 1
                                GoTo NEXT_SEQSK
                            End If
                            blnTrans = True

                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""

                            strWRUserNm = ""
                            ' Resolves the WR user name from SEQSK_CD. That user must then load
                            ' with GetWRUser returning exactly 0, which is stricter than the
                            ' filter test above.
                            intRet = MDL_FK30_WebReport.GetWRNmFromFKToksk(CStr(m_drSeqsk("SEQSK_CD")), strWRUserNm, PO_ErrMsg)
                            If intRet <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                intErrFl = 1
                                GoTo NEXT_SEQSK
                            End If

                            intRet = MDL_FK30_WebReport.GetWRUser(strWRUserNm, PO_ErrMsg)
                            If intRet <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                intErrFl = 1
                                GoTo NEXT_SEQSK
                            End If

                            ' Uses the same "tk" kind and "S" & SimeYmd data number as the upload
                            ' record built below.
                            intRet = MDL_FK30_WebReport.ChoboRecordCheck("tk", strWRUserNm, MDL_FK30_WebReport.m_PgTableInfo.PG_ID, "S" & MDL_DL18_Main.m_Joken.SimeYmd, MDL_FK30_WebReport.m_PgTableInfo.PG_NM, FK01.gstrInpMan, PO_ErrMsg, 0)
                            If intRet <> 0 Then
                                intErrFl = 1
                                GoTo NEXT_SEQSK
                            End If
                        Else
                            strSeqskCds = strSeqskCds & "," & CStr(m_drSeqsk("SEQSK_CD")).Trim()
                        End If

                        ' Rows already marked Sumi = 1 skip printing but still reach SET_GRP_KBN,
                        ' so they can still close and upload a document.
                        If CInt(m_drSeqsk("Sumi")) <> 1 Then
                            If chkGokeiSeiqsyo.Checked AndAlso CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() <> "" AndAlso strBeforeGrpKbn <> CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() Then
                                ' Unprinted rows of the same group. The key is escaped with
                                ' Com06_ForSql before it goes into the filter.
                                Dim drGrp() As DataRow = MDL_DL18_001.m_dtPrintOn.Select("Sumi = 0 AND NYUKIN_GRP_KBN ='" & Com06.Com06_ForSql(CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim(), False) & "'", "SEQSK_CD ASC")
                                decGokeiKin = CDec(m_drSeqsk("URI_KIN"))
                                ' Only a group with two or more unprinted rows gets a combined
                                ' invoice. A lone member falls through to Print_OneSeqsk with
                                ' decGokeiKin holding its own URI_KIN.
                                If drGrp.Length > 1 Then
                                    If chkGokeiSeiqsyo.Checked Then
                                        intRet = Print_GokeiSeq(CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim(), drGrp)
                                        If intRet < 0 Then
                                            Exit Try
                                        End If
                                    End If
                                    ' Example: members with URI_KIN 1000, 2000 and 500 give 3500,
                                    ' used in the PDF name and in GokeiKin.
                                    decGokeiKin = 0
                                    For j As Integer = 0 To drGrp.Length - 1
                                        decGokeiKin = decGokeiKin + CDec(drGrp(j)("URI_KIN"))
                                    Next
                                    ' Skips the single print, the Sumi update and the cancel check
                                    ' for the row that starts the group.
                                    GoTo SET_GRP_KBN
                                End If
                            End If

                            intRet = Print_OneSeqsk()
                            If intRet < 0 Then
                                intErrFl = 1
                                GoTo NEXT_SEQSK
                            End If
                            m_drSeqsk("Sumi") = 1

                            ' DoEvents lets the progress form process a Cancel click. Cancel rolls
                            ' back only the open transaction, so documents already committed stay
                            ' uploaded.
                            MDL_DL18_Main.m_frmSyori.CountUp(0)
                            Application.DoEvents()
                            If MDL_DL18_Main.m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                If blnTrans Then
                                    MDL_FK30_WebReport.gcnnWReport.RollBack()
                                    blnTrans = False
                                End If
                                Exit Try
                            End If
                        End If
SET_GRP_KBN:
                        strBeforeGrpKbn = CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim()

                        ' Or and OrElse share one precedence level and evaluate left to right, so
                        ' the last-row test short-circuits before drPrintOn(i + 1) is read. The
                        ' document closes when grouping is off, the key is blank, the row is last,
                        ' or the next row's key differs. The next row is compared even if it will
                        ' fail the user filter.
                        If Not chkGokeiSeiqsyo.Checked Or CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() = "" OrElse drPrintOn.Length - 1 = i OrElse strBeforeGrpKbn <> CStr(drPrintOn(i + 1)("NYUKIN_GRP_KBN")).Trim() Then
                            ' The PDF name uses KAISYA_NM from the first SeqInfo row for the
                            ' current SEQSK_CD, which in grouped mode is the group's last row.
                            Dim drSeqInfo() As DataRow = MDL_DL18_001.m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "")
                            .Report.End()

                            strPdfPath = ""
                            If Not chkGokeiSeiqsyo.Checked Then
                                ' Pattern:
                                ' <temp>\<torihikiskCd>__<PG_NM>__<SimeYmd>__<URI_KIN>__<KAISYA_NM>.pdf.
                                strPdfPath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim() & "__" & MDL_FK30_WebReport.m_PgTableInfo.PG_NM & "__" & MDL_DL18_Main.m_Joken.SimeYmd & "__" & CStr(m_drSeqsk("URI_KIN")).Trim() & "__" & CStr(drSeqInfo(0)("KAISYA_NM")).Trim() & ".pdf"
                            Else
                                ' A blank key takes the row's own amount, because decGokeiKin may
                                ' still hold an earlier group's total.
                                If CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() = "" Then
                                    decGokeiKin = CDec(m_drSeqsk("URI_KIN"))
                                End If
                                strPdfPath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim() & "__" & MDL_FK30_WebReport.m_PgTableInfo.PG_NM & "__" & MDL_DL18_Main.m_Joken.SimeYmd & "__" & CStr(decGokeiKin).Trim() & "__" & CStr(drSeqInfo(0)("KAISYA_NM")).Trim() & ".pdf"
                            End If
                            .Report.SavePdf(strPdfPath)

                            ' DataNo and DenYmd come from the same closing date used in
                            ' ChoboRecordCheck. DenNo is left empty.
                            Dim typUpload As New MDL_FK30_WebReport.gtypWRUploadData
                            typUpload.initialize()
                            typUpload.TKbn = "tk"
                            typUpload.DataNo = "S" & MDL_DL18_Main.m_Joken.SimeYmd
                            typUpload.DenNo = ""
                            typUpload.DenYmd = MDL_DL18_Main.m_Joken.SimeYmd
                            typUpload.TorihikiskCd = m_WRUploadTorihikiskCd.Trim()
                            typUpload.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim()
                            typUpload.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim()
                            typUpload.FilePath = strPdfPath
                            typUpload.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID
                            typUpload.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM
                            If Not chkGokeiSeiqsyo.Checked Then
                                typUpload.GokeiKin = CDec(m_drSeqsk("URI_KIN"))
                            Else
                                typUpload.GokeiKin = decGokeiKin
                            End If
                            typUpload.Inpman = FK01.gstrInpMan

                            ' On success it commits first and then updates the flags for every
                            ' merged SEQSK_CD. A failed flag update ends the run with -255 after
                            ' the commit has already happened.
                            intRet = MDL_FK30_WebReport.WRUploadProcess(typUpload, 0, strWRUserNm, PO_ErrMsg, 0)
                            If intRet <> 0 Then
                                intErrFl = 1
                            Else
                                MDL_FK30_WebReport.gcnnWReport.Commit()
                                blnTrans = False
                                PO_UploadFl = 1
                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""

                                intRet = MDL_DL18_001.UpdateFl_SEIQ_FL_WRUpload(strSeqskCds, PO_ErrMsg)
                                If intRet < 0 Then
                                    Exit Try
                                End If
                            End If
                        End If
                    End If
NEXT_SEQSK:
                    ' Errors roll back the open transaction and clear the upload fields, so the
                    ' next document starts from a clean state.
                    If blnTrans And intErrFl = 1 Then
                        MDL_FK30_WebReport.gcnnWReport.RollBack()
                        blnTrans = False
                        intErrFl = 0
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""
                    End If
                    ' The error flag is per row, so it is cleared even when no rollback was
                    ' needed.
                    intErrFl = 0
                Next
            End With

            ' The temp folder and every PDF in it are deleted only on a normal finish, because
            ' Exit Try paths skip this step.
            If System.IO.Directory.Exists(PI_WRTempDirectory) Then
                System.IO.Directory.Delete(PI_WRTempDirectory, True)
            End If

            ' Errors while raising the window or closing the progress form are ignored, so they
            ' cannot turn a finished run into a failure.
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                MDL_DL18_Main.m_frmSyori.Close()
                MDL_DL18_Main.m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            intResult = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text, the declaring
            ' class and the method name.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Ending the page and report is attempted separately, with errors swallowed, since the
            ' report may already be ended.
            If intNoReport = 0 Then
                Try
                    XlsxReport1.Page.End()
                Catch ex As Exception
                End Try
                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If
            ' The WebReport connection is closed and disposed on every exit path, including setup
            ' failures.
            Try
                MDL_FK30_WebReport.gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                MDL_FK30_WebReport.gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' For each of the two print slots whose m_chkInsatuOn box is checked, resolves a printer name
    ''' into PO_PrinterNm, which must have at least two elements. Returns 0 on success. Returns -255
    ''' when no printer is found and preview is off; a message is shown and PO_ErrMsg is left empty.
    ''' Also returns -255 on exception.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        Dim intResult As Integer = -255

        Try
            For i As Integer = 0 To 1
                ' Unchecked slots come back as empty strings.
                PO_PrinterNm(i) = ""
                Dim strDefPrinterNm As String = ""
                Dim strIniPrinterNm As String = ""
                If m_chkInsatuOn(i).Checked Then
                    Dim blnWan As Boolean = False
                    ' The ini section is the form name and the key is the slot's entry in
                    ' m_iniKeyPrinterNm.
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL18_Main.m_iniKeyPrinterNm(i), strIniPrinterNm)
                    Dim strPrinterNm As String = ""
                    ' Com02_CheckWanPrinter returns either a usable name or an empty string, and
                    ' fills strDefPrinterNm. An empty result falls back to that default.
                    strPrinterNm = Com02.Com02_CheckWanPrinter(strIniPrinterNm, strDefPrinterNm, blnWan)
                    If strPrinterNm = "" Then
                        strPrinterNm = strDefPrinterNm
                        ' With preview on, an empty printer name is accepted.
                        If Not chkPreview.Checked And strPrinterNm = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK)
                            Exit Try
                        End If
                    End If
                    PO_PrinterNm(i) = strPrinterNm
                End If
            Next

            intResult = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' Without PI_PDFSavePath, all rows go into one report started before the loop and ended after
    ''' it. With a path, each row, or each group when combining, gets its own report saved as a PDF
    ''' in that folder. Returns 0, or -255 on exception or cancel.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String, Optional ByVal PI_PDFSavePath As String = "") As Integer
        Dim intResult As Integer = -255
        Dim strBeforeGrpKbn As String = ""

        Try
            PO_ErrMsg = ""

            MDL_DL18_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            MDL_DL18_Main.m_frmSyori.SetBarValue(MDL_DL18_001.m_dtPrintOn.Rows.Count, 0, 0)

            With XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                If PI_PDFSavePath = "" Then
                    .Report.Start(ReportMode.Speed, m_nowDocNm)
                    .Report.File()
                End If

                Dim drPrintOn() As DataRow = MDL_DL18_001.m_dtPrintOn.Select("", "SEQSK_CD ASC")
                For i As Integer = 0 To drPrintOn.Length - 1
                    m_drSeqsk = drPrintOn(i)

                    ' In PDF mode a report starts for each row, except in grouped mode, where only
                    ' the first row of a non-blank group starts one.
                    If PI_PDFSavePath <> "" Then
                        If chkGokeiSeiqsyo.Checked Then
                            If CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() <> "" Then
                                If strBeforeGrpKbn <> CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() Then
                                    .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
                                    .Report.File()
                                End If
                            Else
                                .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
                                .Report.File()
                            End If
                        Else
                            .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
                            .Report.File()
                        End If
                    End If

                    If CInt(m_drSeqsk("Sumi")) <> 1 Then
                        Dim dtKaisyu As DateTime
                        If chkGokeiSeiqsyo.Checked AndAlso CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() <> "" AndAlso strBeforeGrpKbn <> CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() Then
                            Dim drGrp() As DataRow = MDL_DL18_001.m_dtPrintOn.Select("Sumi = 0 AND NYUKIN_GRP_KBN ='" & Com06.Com06_ForSql(CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim(), False) & "'", "SEQSK_CD ASC")
                            ' A group with two or more unprinted rows is printed once by
                            ' Print_GokeiSeq, and the collection-date step below is skipped for
                            ' it.
                            If drGrp.Length > 1 Then
                                If chkGokeiSeiqsyo.Checked Then
                                    If Print_GokeiSeq(CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim(), drGrp) < 0 Then
                                        Exit Try
                                    End If
                                End If
                                GoTo SET_GRP_KBN
                            End If
                        End If

                        ' Collection date: the closing date plus KAISYU_MON_1 months. The code
                        ' keeps the first six characters of the ToString text with slashes
                        ' removed, appends KAISYU_DAY_1, passes the result through Com06_99toDD
                        ' and formats it with slashes for Print_OneSeqsk.
                        dtKaisyu = CDate(Com06.Com06_DayFmt(MDL_DL18_Main.m_Joken.SimeYmd)).AddMonths(CInt(m_drSeqsk("KAISYU_MON_1")))
                        m_SeiqNow.kaisyuYmd = dtKaisyu.ToString()
                        m_SeiqNow.kaisyuYmd = m_SeiqNow.kaisyuYmd.Replace("/", "")
                        m_SeiqNow.kaisyuYmd = Mid(m_SeiqNow.kaisyuYmd, 1, 6) & CStr(m_drSeqsk("KAISYU_DAY_1"))
                        m_SeiqNow.kaisyuYmd = Com06.Com06_99toDD(m_SeiqNow.kaisyuYmd)
                        m_SeiqNow.kaisyuYmd = Com06.ToYMDFormat(m_SeiqNow.kaisyuYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD_N)

                        If Print_OneSeqsk() < 0 Then
                            Exit Try
                        End If
                        m_drSeqsk("Sumi") = 1

                        MDL_DL18_Main.m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        ' Cancel leaves intResult at -255. The Finally block still ends the page
                        ' and report.
                        If MDL_DL18_Main.m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
SET_GRP_KBN:
                    strBeforeGrpKbn = CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim()

                    If PI_PDFSavePath <> "" Then
                        ' Single-row file:
                        ' <path>\<docNm>_<SimeYmd>_<SEQSK_CD><SEQSK_RM>_<URI_KIN>.pdf.
                        If Not chkGokeiSeiqsyo.Checked Or CStr(m_drSeqsk("NYUKIN_GRP_KBN")).Trim() = "" Then
                            Dim drSeqInfo() As DataRow = MDL_DL18_001.m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "")
                            .Report.End()
                            .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & MDL_DL18_Main.m_Joken.SimeYmd & "_" & CStr(m_drSeqsk("SEQSK_CD")).Trim() & CStr(drSeqInfo(0)("SEQSK_RM")).Trim() & "_" & CStr(m_drSeqsk("URI_KIN")).Trim() & ".pdf")
                        ElseIf drPrintOn.Length - 1 = i Then
                            .Report.End()
                            .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & MDL_DL18_Main.m_Joken.SimeYmd & "_" & CStr(m_drSeqsk("SEQSK_CD")).Trim() & strBeforeGrpKbn.Trim() & ".pdf")
                        Else
                            Dim drNext As DataRow = drPrintOn(i + 1)
                            If strBeforeGrpKbn <> CStr(drNext("NYUKIN_GRP_KBN")).Trim() Then
                                .Report.End()
                                .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & MDL_DL18_Main.m_Joken.SimeYmd & "_" & CStr(m_drSeqsk("SEQSK_CD")).Trim() & strBeforeGrpKbn.Trim() & ".pdf")
                            End If
                        End If
                    End If
                Next

                ' In single-report mode the one shared report is closed here, after every row has
                ' been added.
                If PI_PDFSavePath = "" Then
                    .Report.End()
                End If
            End With

            Try
                FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                MDL_DL18_Main.m_frmSyori.Close()
                MDL_DL18_Main.m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            intResult = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

        Return intResult
    End Function

End Class
