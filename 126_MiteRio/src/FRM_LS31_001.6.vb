' Builds the supplier-ledger report (仕入先元帳) for printing, and exports the on-screen grid to Excel.
' SubF10Syori picks a printer from the saved ini setting and calls PrintCommon. PrintCommon checks
' the template, opens the progress form m_frmSyori, writes the condition text into m_prtJoken and
' chooses the design sheet. It then runs PrintData, which walks the balance table m_dsZan, matches
' each row to its detail rows in m_ds, applies the exclusion filters and writes the rows into
' XlsxReport1 through the m_sirKei and m_denKei accumulators. The finished report is previewed or
' printed directly, while SubF11Syori sends spdMain and the condition text straight to Excel.
' ReadPgHandle queries the active-program table, and the F5, F6, F8 and F9 overrides do nothing.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread

Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------------------
    ' 定数定義
    '---------------------------------------------------------------------------------------


    '---------------------------------------------------------------------------------------
    ' 変数定義
    '---------------------------------------------------------------------------------------

    ' Excel出力用

    ''' <summary>
    ''' 起動PGテーブルの内容を参照し、１つ前に起動したPGのウィンドウハンドルを求める
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim w_Ds As DataSet = Nothing
        Dim w_Sql As String
        Dim w_Ret As Com01Def.Com01Err

        ' -255 is the failure value; it stays unless the query succeeds, so every early Exit Try
        ' returns it.
        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            '----- メニューPG名称がわからない場合、終了する
            PO_ErrMsg = ""
            ' A blank id after trimming is rejected before any query is built.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '----- 起動PG名称に一致している行を読み込む
            w_Sql = ""
            ' Rows are limited to the given program id on this terminal (gstrTanmatu) and company
            ' (gstrKaiCd), and rows whose HWND is 0 are excluded.
            w_Sql &= "SELECT HWND FROM C14_ACTIVE_PG "
            w_Sql &= " WHERE"
            w_Sql &= "   HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal, e.g.
            ' ab'c becomes ab''c.
            w_Sql &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            w_Sql &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            w_Sql &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            w_Ds = New DataSet
            ' ExecuteAdapter fills w_Ds; any negative return is treated as a read failure and
            ' reported as such.
            w_Ret = gcnnMain.ExecuteAdapter(w_Sql, w_Ds, "")
            If CInt(w_Ret) < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' When the result equals Com01Err.Inv, that value itself is returned instead of 0.
            If w_Ret = Com01Def.Com01Err.Inv Then
                ReadPgHandle = Com01Def.Com01Err.Inv
                Exit Try
            End If

            '----- 処理終了
            ReadPgHandle = 0

        Catch ex As Exception
            Const C_FUNC_NAME As String = "ReadPgHandle"
            Dim w_st As New StackTrace(0)
            ' The message holds the exception text plus the type and name of the method in frame 0
            ' of a new stack trace, which is this method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & w_st.GetFrame(0).GetMethod.Name

        Finally
            ' Every error message is shown here and then cleared, so the caller never receives a
            ' non-empty PO_ErrMsg and must rely on the return value.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try


    End Function

    ''' <summary>
    ''' 再集計処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' 確定処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' マスタリスト発行
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' 印刷処理（プレビュー有り）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' 印刷処理（プレビュー無し）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim w_ErrMsg As String = ""

        Try

            ' The form stays disabled with a wait cursor for the whole job; the Finally block
            ' restores both on every path, including the Exit Sub below.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '標準プリンタを取得
            Dim w_PrinterName_Zenkai As String = ""
            Dim w_WanOffline As Boolean = False
            Dim w_PrinterStatus As String = ""

            '前回情報からの標準プリンタ取得
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", w_PrinterName_Zenkai)

            '前回情報からの標準プリンタの有効性チェック
            Dim PrtSts As String = ""
            ' An empty result from the check falls back to the w_PrinterStatus value filled by the
            ' same call.
            PrtSts = Com02_CheckWanPrinter(w_PrinterName_Zenkai, w_PrinterStatus, w_WanOffline)

            If PrtSts = "" Then
                PrtSts = w_PrinterStatus

                '有効性がなく、プレビューするチェックがOFF
                If chkPreview.Checked = False And PrtSts = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                              "プリンタを設定してください", "仕入先元帳", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '標準プリンタをセット
            Call FK01_SetDefaultPrinter(PrtSts)

            '印刷処理
            If PrintCommon(False, w_ErrMsg) < 0 Then
                Exit Try
            End If


            ' The preview form receives the title, a path under the temp directory and the printer
            ' name chosen above.
            Dim w_frm = New FRM_COM01_Preview("仕入先元帳", gstrMyTmpDirNm & "\仕入先元帳", PrtSts)
            Try
                ' GetDocument takes the report name passed to Report.Start in PrintData, so the
                ' two strings must match.
                w_frm.SetDocument(XlsxReport1.GetDocument("仕入先元帳"))

                ' The preview checkbox decides between a modal preview dialog and direct printing.
                If chkPreview.Checked Then
                    w_frm.ShowDialog(Me)
                Else
                    w_frm.PrintDirect()
                End If
            Finally
                ' The inner Finally disposes the preview form even when showing or printing
                ' throws.
                w_frm.Dispose()
                w_frm = Nothing
            End Try

        Catch ex As Exception
            Const C_FUNC_NAME As String = "Button5_Click"
            Dim w_st As New StackTrace(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & w_st.GetFrame(0).GetMethod.Name

        Finally

            '標準プリンタを元に戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                '''進捗画面を先に閉じる
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If w_ErrMsg <> "" Then MessageBox.Show(w_ErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Excel出力処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        Dim w_ErrMsg As String = ""

        Try
            ' An empty grid stops before the form is disabled; the message is shown by Finally.
            If spdMain.ActiveSheet.RowCount = 0 Then
                w_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Logs the operation with the period and payee-code ranges exactly as typed in the
            ' text boxes.
            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text &
                                        ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            ' Clears the shared condition buffer; here each condition gets its own line
            ' (AppendLine), unlike the single-line text that PrintCommon builds.
            m_prtJoken.Length = 0
            ' With chkSirsk_Out off the range shown is the payee range; with it on, the supplier
            ' range.
            If m_Joken.chkSirsk_Out = False Then
                m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            Else
                m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("仕入先: " & txtSirskCdFr.Text & " " & lblSirskRmFr.Text & "～" & txtSirskCdTo.Text & " " & lblSirskRmTo.Text)
            End If
            ' Only Gyou gives the 調整税 label; any other tax method prints 一括税.
            If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            '===========================================================================================
            ' エクセル出力
            '===========================================================================================

            Call SetExceDirectOut(Me, "仕入先元帳", spdMain, m_prtJoken, w_ErrMsg)

        Catch ex As Exception
            Const C_FUNC_NAME As String = "Button9_Click"
            Dim w_st As New StackTrace(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & w_st.GetFrame(0).GetMethod.Name

        Finally

            Try
                '''進捗画面を先に閉じる
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If w_ErrMsg <> "" Then MessageBox.Show(w_ErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    '''<summary>
    ''' 印刷処理（プレビュー有り、無し共通）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' -255 is returned unless every step completes.
        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            ' A nonzero result from the file check means the template under gstrXlsDirNm is
            ' missing, and the message names the expected path.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'プログレス表示
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Resetting the page counter makes PrintData write the header cells on the first
            ' printed supplier instead of calling KaiPage.
            m_outPageCount = 0

            'Excel出力条件設定 
            m_prtJoken.Length = 0
            If m_Joken.chkSirsk_Out = False Then
                m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            Else
                m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("仕入先: " & txtSirskCdFr.Text & " " & lblSirskRmFr.Text & "～" & txtSirskCdTo.Text & " " & lblSirskRmTo.Text)
            End If
            If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            ' The start row and row count stay 9 and 2 for every layout; only the page rows, sheet
            ' name and column count vary below.
            m_Design_StartRow = 9
            m_Design_Rows = 2
            ' With reconciliation not in use (Nasi), the no-reconciliation sheets are used. Both
            ' layouts use 61 rows per page.
            If gunyUSE_SHA_KESI = genmKyokaKbn.Nasi Then
                m_Design_PageRow = C_DSN_PAGEROW_KESIARI
                '残高列が非表示の場合
                If spdMain.Sheets(0).Columns(11).Visible Then

                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI
                    m_Design_Cols = 14
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI_ZANNASI
                    m_Design_Cols = C_DSN_COLS_KESINASI_ZANNASI

                End If

            Else
                ' Uses the same page-row constant as the other branch; only the KESIARI sheet
                ' names and column counts differ.
                m_Design_PageRow = C_DSN_PAGEROW_KESIARI
                '残高列が非表示の場合
                If spdMain.Sheets(0).Columns(11).Visible Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI
                    m_Design_Cols = C_DSN_COLS_KESIARI
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI_ZANNASI
                    m_Design_Cols = 14
                End If

            End If

            'データ出力
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            'プレビュー(FBG_PrintPreview)に制御を移す
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            '進捗表示を消す
            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Const C_FUNC_NAME As String = "PrintCommon"
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try
        Return PrintCommon
    End Function

    ''' <summary>
    ''' 印刷データ出力処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' Stays -255 until the loop finishes and the report is ended.
        PrintData = -255

        Dim w_ErrMsg As String = ""

        Dim w_dt As DataTable
        Dim w_Row As DataRow
        Dim w_dtZan As DataTable

        Try
            ' The balance rows in m_dsZan drive the loop; the detail rows in m_ds are only looked
            ' up and walked for each balance row.
            w_dt = m_ds.Tables(0)
            w_dtZan = m_dsZan.Tables(0)

            With Me.XlsxReport1

                ' The progress maximum is the number of balance rows; CountUp below advances once
                ' per row, whether it is skipped or not.
                m_frmSyori.SetBarValue(w_dtZan.Rows.Count, 0, 0)

                ' The template path must match the one PrintCommon checked. The report is opened
                ' from it and a page begun on the sheet PrintCommon chose, using m_Design_PageRow
                ' rows.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Renso, "仕入先元帳")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")

                .Page.Repeat(1, m_Design_PageRow)

                m_xlsOutRowCount = 0

                Dim w_Idx As Integer
                For w_Idx = 0 To w_dtZan.Rows.Count - 1

                    ' Finds the first detail row whose payee code (supplier code when chkSirsk_Out
                    ' is on) equals this balance row's, trimmed on both sides. w_Row stays Nothing
                    ' when none matches. Later only rows contiguous with this first match are
                    ' read, so m_ds must be ordered by the same code.
                    If m_Joken.chkSirsk_Out = False Then

                        w_Row = Nothing
                        Dim idx As Integer
                        For idx = 0 To w_dt.Rows.Count - 1
                            If Trim(CStr(w_dtZan.Rows(w_Idx).Item("SIHSK_CD"))) = Trim(CStr(w_dt.Rows(idx).Item("SIHSK_CD"))) Then
                                w_Row = w_dt.Rows(idx)
                                Exit For
                            End If
                        Next
                    Else

                        w_Row = Nothing
                        Dim idx As Integer
                        For idx = 0 To w_dt.Rows.Count - 1
                            If Trim(CStr(w_dtZan.Rows(w_Idx).Item("SIRSK_CD"))) = Trim(CStr(w_dt.Rows(idx).Item("SIRSK_CD"))) Then
                                w_Row = w_dt.Rows(idx)
                                Exit For
                            End If
                        Next
                    End If


                    ' w_fg True means this balance row produces no output at all.
                    Dim w_fg As Boolean = False

                    '===========================================================================================
                    '   前払残高と買掛残高の合計が0の場合をスキップする
                    '   発生がない場合をスキップする
                    '===========================================================================================

                    If m_Joken.chkSirsk_Out = False Then
                        ' Taisyo.All tests both the payable (START_ZAN/END_ZAN) and prepaid (MAE_
                        ' columns) balances; Mae tests only the MAE_ columns; any other value only
                        ' the plain ones.
                        If m_Joken.Taisyo = Taisyo.All Then
                            ' Each enabled exclusion fires on its own: zero opening balances, no
                            ' detail rows, or zero closing balances. E.g. with Jogai_EndZan0 on,
                            ' END_ZAN 0 and MAE_END_ZAN 0 skip the row even when it has details.
                            If (m_Joken.Jogai_StartZan0 = True And
                                CDec(w_dtZan.Rows(w_Idx).Item("START_ZAN")) = 0 And CDec(w_dtZan.Rows(w_Idx).Item("MAE_START_ZAN")) = 0) OrElse
                                (m_Joken.Jogai_Hassei0 = True And w_Row Is Nothing) OrElse
                                (m_Joken.Jogai_EndZan0 = True And CDec(w_dtZan.Rows(w_Idx).Item("END_ZAN")) = 0 And CDec(w_dtZan.Rows(w_Idx).Item("MAE_END_ZAN")) = 0) Then

                                w_fg = True
                            ElseIf (m_Joken.Jogai_All0 = True AndAlso w_Row Is Nothing AndAlso CDec(w_dtZan.Rows(w_Idx).Item("START_ZAN")) = 0) And
                                CDec(w_dtZan.Rows(w_Idx).Item("END_ZAN")) = 0 And
                                CDec(w_dtZan.Rows(w_Idx).Item("MAE_START_ZAN")) = 0 And
                                CDec(w_dtZan.Rows(w_Idx).Item("MAE_END_ZAN")) = 0 Then
                                ' Jogai_All0 skips only a row with no details whose four balances
                                ' are all 0.
                                w_fg = True
                            End If
                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then

                            ' Applies the same three exclusions, checked on the prepaid columns
                            ' only.
                            If (m_Joken.Jogai_StartZan0 = True And CDec(w_dtZan.Rows(w_Idx).Item("MAE_START_ZAN")) = 0) OrElse
                                (m_Joken.Jogai_Hassei0 = True And w_Row Is Nothing) OrElse
                                (m_Joken.Jogai_EndZan0 = True And CDec(w_dtZan.Rows(w_Idx).Item("MAE_END_ZAN")) = 0) Then
                                w_fg = True
                            ElseIf (m_Joken.Jogai_All0 = True AndAlso w_Row Is Nothing AndAlso CDec(w_dtZan.Rows(w_Idx).Item("MAE_START_ZAN")) = 0) And
                            CDec(w_dtZan.Rows(w_Idx).Item("MAE_END_ZAN")) = 0 Then
                                w_fg = True
                            End If

                        Else
                            ' Applies the same three exclusions, checked on the payable columns
                            ' only.
                            If (m_Joken.Jogai_StartZan0 = True And CDec(w_dtZan.Rows(w_Idx).Item("START_ZAN")) = 0) OrElse
                                (m_Joken.Jogai_Hassei0 = True And w_Row Is Nothing) OrElse
                                (m_Joken.Jogai_EndZan0 = True And CDec(w_dtZan.Rows(w_Idx).Item("END_ZAN")) = 0) Then
                                w_fg = True
                            ElseIf (m_Joken.Jogai_All0 = True AndAlso w_Row Is Nothing AndAlso CDec(w_dtZan.Rows(w_Idx).Item("START_ZAN")) = 0) And
                            CDec(w_dtZan.Rows(w_Idx).Item("END_ZAN")) = 0 Then
                                w_fg = True
                            End If
                        End If
                    Else
                        '発生がない場合をスキップする
                        If m_Joken.Jogai_Hassei0 = True And w_Row Is Nothing Then
                            ' In supplier mode only the no-detail exclusion applies, and the
                            ' balance filters are ignored.
                            w_fg = True
                        End If

                    End If


                    If w_fg = False Then

                        ' m_sirKei is reset from the balance row with zero extra amounts; its
                        ' SirskCd is then compared with the detail rows' code in the walk below.
                        m_sirKei.Initialize(False, w_dtZan.Rows(w_Idx), 0, 0)

                        ' The first printed supplier fills the header cells once; each later
                        ' supplier goes through KaiPage(True, PI_ForExcel) instead.
                        If (m_outPageCount = 0) Then
                            m_outPageCount += 1

                            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                            .Cell("**条件", 0, 0).Value = m_prtJoken

                            .Cell("**規格・型番名称", 0, 0).Value = gstrKIKAKU_TITLE
                            ' The case and quantity titles are written only when
                            ' gunyUSE_IRISU_CASE is Ari.
                            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                                .Cell("**入数タイトル", 0, 0).Value = "入数"
                                .Cell("**ｹｰｽ数タイトル", 0, 0).Value = "ｹｰｽ数"
                            End If

                            ' The invariant culture keeps the separators literal, giving
                            ' yyyy/MM/dd followed by 作成.
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            .Cell("**仕入先コード", 0, 0).Value = m_sirKei.SirskCd
                            .Cell("**仕入先名１、２", 0, 0).Value = m_sirKei.SirskNm1 & " " & m_sirKei.SirskNm2

                            ' Balance titles are written only in payee mode, and only for the
                            ' balance types Taisyo selects.
                            If m_Joken.chkSirsk_Out = False Then
                                If m_Joken.Taisyo = Taisyo.All Then
                                    .Cell("**前払残高", 0, 0).Value = "前払残高"
                                    .Cell("**買掛残高", 0, 0).Value = "買掛残高"
                                ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                    .Cell("**前払残高", 0, 0).Value = "前払残高"
                                Else
                                    .Cell("**買掛残高", 0, 0).Value = "買掛残高"
                                End If
                            End If

                            If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                                .Cell("**直送先仕入先名", 0, 0).Value = "直送先名1"
                            ElseIf m_Joken.Bikou_Up = Bikou_Up_Hyo.Sirsk Then
                                .Cell("**直送先仕入先名", 0, 0).Value = "仕入先コード＋仕入先略名"
                            End If
                            ' Only Excel output writes the sheet-name cell, holding the code, a
                            ' space and the short name.
                            If PI_ForExcel Then
                                .Cell("**エクセル出力時改シート名", 0, 0).Value = m_sirKei.SirskCd & " " & m_sirKei.SirskRm
                            End If


                        Else
                            KaiPage(True, PI_ForExcel)
                        End If

                        '前月繰越出力
                        If chkSirsk_Out.Checked = False Then

                            If PrintRowKurikosi(w_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                        '仕入先コードが仕入残高表に存在しない場合	

                        If w_Row Is Nothing Then
                            ' With no detail rows the voucher accumulator starts empty, and only
                            ' the supplier total is printed below.
                            m_denKei.Initialize(True, Nothing, 0, 0)
                        Else

                            '仕入先合計の開始残高の項目に設定するために現在の仕入先コードの残高を求める()
                            m_denKei.Initialize(True, w_Row, m_sirKei.KaiStartZan, m_sirKei.MaeStartZan)

                            ' IndexOf gives the position of the first match; w_sirIdx2 walks
                            ' forward from there.
                            Dim w_sirIdx1 As Integer = w_dt.Rows.IndexOf(w_Row)

                            Dim w_sirIdx2 As Integer = w_sirIdx1

                            ' These hold the DATA_TYPE and DATA_NO of the previous row; a change
                            ' in either marks the start of a new voucher.
                            Dim w_Data_Typee As String = ""
                            Dim w_Data_No As Integer = 0

                            If m_Joken.chkSirsk_Out Then

                                '仕入先で集計の場合
                                While (w_dt.Rows.Count > w_sirIdx2 AndAlso
                                    m_sirKei.SirskCd = Trim(CStr(w_dt.Rows(w_sirIdx2).Item("SIRSK_CD"))))

                                    ' Example: rows keyed A1, A1, A2. The first row causes no
                                    ' break because its index equals w_sirIdx1. At A2 the A1 total
                                    ' is printed (unless DenKei is Meisai) and added to the
                                    ' supplier total, and m_denKei restarts from the supplier's
                                    ' current balances.
                                    If w_Data_Typee = CStr(w_dt.Rows(w_sirIdx2).Item("DATA_TYPE")) And
                                        w_Data_No = CInt(w_dt.Rows(w_sirIdx2).Item("DATA_NO")) Then
                                    Else

                                        If w_sirIdx2 <> w_sirIdx1 Then

                                            If m_Joken.DenKei <> DenpyoKei.Meisai Then

                                                If PrintRowKei(False, w_ErrMsg) < 0 Then
                                                    Exit Try
                                                End If

                                            End If

                                            CalcAddSirKei()

                                            m_denKei.Initialize(True, w_dt.Rows(w_sirIdx2), m_sirKei.KaiCurrentZan, m_sirKei.MaeCurrentZan)
                                        End If
                                    End If

                                    ' Detail lines are printed unless DenKei is Denpyo; every row
                                    ' is still added to the voucher total.
                                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then

                                        '明細出力
                                        If PrintRowMeisai(w_dt.Rows(w_sirIdx2), w_ErrMsg) < 0 Then
                                            Exit Try
                                        End If

                                    End If
                                    CalcAddDenKei(w_dt.Rows(w_sirIdx2))
                                    w_Data_Typee = CStr(w_dt.Rows(w_sirIdx2).Item("DATA_TYPE"))
                                    w_Data_No = CInt(w_dt.Rows(w_sirIdx2).Item("DATA_NO"))

                                    ' The loop ends at the first row with a different code or at
                                    ' the end of the table.
                                    w_sirIdx2 += 1
                                End While

                            Else
                                '支払先で集計の場合
                                While (w_dt.Rows.Count > w_sirIdx2 AndAlso
                                    m_sirKei.SirskCd = Trim(CStr(w_dt.Rows(w_sirIdx2).Item("SIHSK_CD"))))

                                    ' Same voucher-break logic as the supplier branch, with rows
                                    ' matched on SIHSK_CD.
                                    If w_Data_Typee = CStr(w_dt.Rows(w_sirIdx2).Item("DATA_TYPE")) And
                                        w_Data_No = CInt(w_dt.Rows(w_sirIdx2).Item("DATA_NO")) Then
                                    Else

                                        If w_sirIdx2 <> w_sirIdx1 Then

                                            If m_Joken.DenKei <> DenpyoKei.Meisai Then

                                                If PrintRowKei(False, w_ErrMsg) < 0 Then
                                                    Exit Try
                                                End If

                                            End If

                                            CalcAddSirKei()

                                            m_denKei.Initialize(True, w_dt.Rows(w_sirIdx2), m_sirKei.KaiCurrentZan, m_sirKei.MaeCurrentZan)

                                        End If
                                    End If

                                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then

                                        '明細出力
                                        If PrintRowMeisai(w_dt.Rows(w_sirIdx2), w_ErrMsg) < 0 Then
                                            Exit Try
                                        End If

                                    End If
                                    CalcAddDenKei(w_dt.Rows(w_sirIdx2))
                                    w_Data_Typee = CStr(w_dt.Rows(w_sirIdx2).Item("DATA_TYPE"))
                                    w_Data_No = CInt(w_dt.Rows(w_sirIdx2).Item("DATA_NO"))


                                    w_sirIdx2 += 1
                                End While

                            End If

                            '伝票形態が伝票の場合
                            If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                '伝番出力
                                If PrintRowKei(False, w_ErrMsg) < 0 Then
                                    ' Reached when printing the final voucher total fails; the
                                    ' loop never prints that total because no later row triggers
                                    ' its break.
                                    Exit Try
                                End If
                            End If
                        End If

                        ' Runs in both branches and adds the last voucher into m_sirKei before the
                        ' supplier total row; with no details it adds the empty accumulator.
                        CalcAddSirKei()
                        '仕入先計行出力
                        If PrintRowKei(True, w_ErrMsg) < 0 Then
                            Exit Try
                        End If

                    End If

                    '--------------------------------------------------------------------------------
                    '   画面クリックにより処理が中止された場合
                    '--------------------------------------------------------------------------------
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form process a cancel click; cancelling ends the
                    ' run with a message and returns -255.
                    System.Windows.Forms.Application.DoEvents()

                    If m_frmSyori.CancelClicked Then
                        w_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next w_Idx

                ' The page and report are ended here on success. Finally ends them again and
                ' ignores any error, so an aborted run also closes them.
                .Page.End()
                .Report.End()

            End With

            PrintData = 0

        Catch ex As Exception
            Const C_FUNC_NAME As String = "PrintData"
            Dim w_st As New StackTrace(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & w_st.GetFrame(0).GetMethod.Name

        Finally
            Try
                With Me.XlsxReport1
                    .Page.End()
                    .Report.End()
                End With

            Catch e As Exception

            End Try

            ' Every error, cancellation included, is shown here, so callers learn of failure only
            ' from the return value.
            If w_ErrMsg <> "" Then MessageBox.Show(w_ErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

End Class
