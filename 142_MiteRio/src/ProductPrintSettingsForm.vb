' Prints, previews and exports a product list that is filtered by a product-code range and an
' optional in-use condition. Printing fills the "**"-named cells of a design workbook page by page
' through XlsxReport1, then hands the finished document to a preview form that either shows it or
' prints it directly. The text and Excel exports let the user pick columns from a fixed catalogue
' built by CreateKoumokuList, then write either a delimited file or a new workbook. Each output
' path calls SetJoken before querying _product.GetHin, drives the shared progress form m_frmSyori
' for its bar and cancel button, and collects errors into a message string that a Finally block
' shows. The design layout (sheet name, start row, rows per record, page-break row) is read at
' load from an ini section named after the form and can be reset or saved from the form.
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports System.Text
Imports System.IO
Imports OfficeOpenXml
Public Class ProductPrintSettingsForm
    ''' <summary>
    ''' Default first data row, used when the ini has no numeric StartRow and when
    ''' btnSyukkaVal_Click restores defaults; ReportPrint resets its row counter to the design start
    ''' row at every new page.
    ''' </summary>
    Private Const C_XLS_ROW_START As Integer = 6       'データ出力開始行
    ''' <summary>
    ''' Default row height of one product record; ReportPrint adds the design value to both its row
    ''' counter and its cell offset for every record after the first.
    ''' </summary>
    Private Const C_XLS_ROW_ITEM As Integer = 3        '１データ行数
    ''' <summary>
    ''' Default page-break row: a record is moved to a new page when its start row would be at or
    ''' beyond this value. With defaults 6/3/68, records start at rows 6, 9, …, 66, so 21 records
    ''' fit per page and the 22nd, which would start at 69, opens page two.
    ''' </summary>
    Private Const C_XLS_ROW_PAGE As Integer = 68       '１ページ行数(この行とこの行より上で改ページ)
    ''' <summary>
    ''' Default sheet name passed to Page.Start; the design workbook must contain a sheet with the
    ''' configured name or nothing is placed on it.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品リスト"              'エクセルシートの名称
    ''' <summary>
    ''' Workbook whose existence btnExcel_Click checks before either the text or the Excel export is
    ''' allowed to start.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_商品.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_商品Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"
    ''' <summary>
    ''' Filled in the Load handler only to test whether the Excel automation type can be resolved;
    ''' when it cannot, the Excel tab and button are taken away.
    ''' </summary>
    Private m_ExcelType As System.Type = Nothing
    ''' <summary>
    ''' The four m_Design* fields are set at load from the ini or the constants above, overwritten
    ''' only by btnDesignTekiyou_Click, and read by ReportPrint for sheet selection and pagination.
    ''' </summary>
    Private m_DesignSheetNm As String
    Private m_DesignStartRow As Integer
    Private m_DesignItemRow As Integer
    Private m_DesignPageRow As Integer
    ''' <summary>
    ''' Shared by ReportPrint, MakeTxt and MakeExcel_Direct: each creates its own instance, uses
    ''' SetBarValue/CountUp/CancelClicked for progress and cancellation, and closes it and sets it
    ''' to Nothing in its Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing               '処理中フォーム
    ''' <summary>
    ''' Design workbook name built in the Load handler from gstrPgID and gstrPgNm, so each program
    ''' ID has its own layout file under gstrXlsDirNm; ReportPrint and btnDesignXls_Click both
    ''' resolve it against that folder.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    '************************************************************************************************
    'フォームロード
    '************************************************************************************************
    Private Sub FRM_M52_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception in the Try block is turned into this message, and the Finally block shows
        ' it, so a failed load still leaves the form open.
        Dim strMsg As String = ""
        Dim wkStr As String = ""
        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, (Nothing), True)
            '印刷ファイル名(フル)を作成、存在チェック
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
            'EXCEL操作のため
            m_ExcelType = System.Type.GetType("Excel.Application, Excel")
            ' When the Excel automation type cannot be resolved, the second tab page is removed
            ' and btnExcel is disabled, while btnText stays available because the text export does
            ' not depend on it.
            If m_ExcelType Is Nothing Then
                TabControl1.TabPages.RemoveAt(1)
                btnExcel.Enabled = False
            End If
            ' Both code boxes start empty; SetJoken later copies their text unchanged into the
            ' search condition as the lower and upper bound.
            txtCd1.Text = "" : txtCd1.CdCheck()
            txtCd2.Text = "" : txtCd2.CdCheck()
            ' Unused products are excluded by default; SetJoken turns this check box into the
            ' SiyoKbn condition.
            ExcludeUnusedCheck.Checked = True
            ' Shift_JIS is the default encoding for the text export, and it is the only one used
            ' when the encoding panel below stays hidden.
            radShift_JIS.Checked = True
            '外貨利用あり　なら　文字コード選択できるように
            If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ' The encoding choice is shown only when the foreign-currency option is enabled,
                ' so MakeTxt reads radShift_JIS, which otherwise remains checked.
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If
            ' Com05_IniGet is treated as successful when it returns 0; any returned string is
            ' accepted as the sheet name, otherwise the constant default is used.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SheetName", wkStr) = 0 Then m_DesignSheetNm = wkStr Else m_DesignSheetNm = C_XLS_SHEET_NM
            txtDesignSheetNm.Text = m_DesignSheetNm
            ' A row setting is taken from the ini only when the read succeeds and the text is
            ' numeric; for example a StartRow entry of "abc" falls back to 6. Because And does not
            ' short-circuit, IsNumeric is evaluated even when the read fails.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "StartRow", wkStr) = 0 And IsNumeric(wkStr) = True Then m_DesignStartRow = CInt(wkStr) Else m_DesignStartRow = C_XLS_ROW_START
            txtDesignStartRow.Value = m_DesignStartRow
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ItemRow", wkStr) = 0 And IsNumeric(wkStr) = True Then m_DesignItemRow = CInt(wkStr) Else m_DesignItemRow = C_XLS_ROW_ITEM
            txtDesignItemRow.Value = m_DesignItemRow
            ' PageRow follows the same fallback rule; whatever value ends up here is compared with
            ' the running row in ReportPrint to decide page breaks.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PageRow", wkStr) = 0 And IsNumeric(wkStr) = True Then m_DesignPageRow = CInt(wkStr) Else m_DesignPageRow = C_XLS_ROW_PAGE
            txtDesignPageRow.Value = m_DesignPageRow
            Me.ActiveControl = txtCd1
        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is the method that builds it, so the message names this
            ' form's type and the Load handler itself.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            'エラー時処理
            If strMsg <> "" Then
                ' Shown from Finally so that a message is displayed exactly once, whether it came
                ' from the catch block or from nowhere (empty means success).
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Escape is marked handled and routed to the OK handler, which closes the form; the handler
    ''' ignores its arguments, so passing Nothing is enough.
    ''' </summary>
    Private Sub FRM_M52_003_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub
    ''' <summary>
    ''' Closing is the OK button's only action; no settings are saved here.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnOK.Click
        Me.Close()
    End Sub
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' The operation log records the requested code range before the report is built, so a
        ' later failure or cancel is still logged.
        FK01.FK01_WriteOpeLog("プレビュー", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ' True makes ReportPrint open the preview dialog; the print button below passes False for
        ' direct printing.
        ReportPrint(True)
    End Sub
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        FK01.FK01_WriteOpeLog("印刷", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ReportPrint(False)
    End Sub

    '************************************************************************************************
    'レポート印刷・表示
    '************************************************************************************************
    Protected Sub ReportPrint(PI_IsPreview As Boolean)
        ' Every early Exit Sub sets this message first; because Exit Sub inside Try still runs
        ' Finally, the message is shown there along with the cleanup.
        Dim strMsg As String = ""
        Dim dtHin As List(Of CLS_M52_Hin.gtypHin)

        ' rowNum tracks the sheet row a record starts on and is compared with the page-break row;
        ' pageNum is the record's offset from the first data row on the current page and is what
        ' the Cell calls receive.
        Dim rowNum As Integer
        Dim pageNum As Integer

        Dim ret As Integer
        Dim i As Integer

        Try

            'デザインファイルを変更する場合は シートのタイトルを次の名前にFGCする事（ないと載らない)
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A nonzero result from Com05_CheckFileExist means the design workbook is absent;
                ' the method stops before the progress form is created, so Finally has nothing to
                ' close.
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If
            ' The progress bar is first sized to a single step covering the query, then resized to
            ' the record count once the data is known.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)
            ' SetJoken must run before GetHin because it rebuilds _product.m_Joken from the
            ' current controls.
            SetJoken()
            'SQL発行～データ取得
            '------------------------------------------------------------------------------------------------------------------
            dtHin = New List(Of CLS_M52_Hin.gtypHin)
            ' A negative result leaves whatever message GetHin put into strMsg; 15 is the no-data
            ' result and is replaced with a fixed message.
            ret = _product.GetHin(dtHin, strMsg)
            If ret < 0 Then Exit Sub
            If ret = 15 Then  'データ無
                strMsg = "出力するデータがありません"
                Exit Sub
            End If
            ' The query step is counted, and DoEvents lets the progress form process a cancel
            ' click before any report work starts.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Sub
            End If
            '印刷処理
            '-------------------------------------------------------------------
            If ret = 15 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If
            With XlsxReport1
                ' The bar is now sized to one step per product, matching the CountUp(1) at the end
                ' of each loop pass.
                m_frmSyori.SetBarValue(dtHin.Count, 0, 0)
                ' The order matters: the template file is assigned before Report.Start, and File
                ' and Page.Start follow, so the named cells of m_DesignSheetNm can be addressed.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm  'Excelファイルの読込み
                .Report.Start(CType(0, ReportMode), "商品登録")       'レポートの開始
                .Report.File()                                      'ファイルの開始
                .Page.Start(m_DesignSheetNm, "1")                   '印刷対象の最初のシートを指定
                ' Repeat controls the rows repeated on later pages; after each page break the loop
                ' calls it again with the page-break row.
                .Page.Repeat(1)                                     '次ページ以降の繰り返し行を制御

                ' Worked example with defaults 6/3/68: record 0 starts at row 6 (offset 0), record
                ' 1 at row 9 (offset 3), record 20 at row 66 (offset 60); record 21 would start at
                ' 69, which is at least 68, so it moves to a new page at row 6, offset 0.
                rowNum = m_DesignStartRow
                pageNum = 0

                For i = 0 To dtHin.Count - 1
                    ' The first record uses the start row as it is; every later record advances by
                    ' one record height before the page test.
                    If i <> 0 Then
                        rowNum = rowNum + m_DesignItemRow
                        pageNum = pageNum + m_DesignItemRow
                    End If
                    '次のページ
                    If i <> 0 And rowNum >= m_DesignPageRow Then
                        ' rowNum is reset both before and after Page.Next; together with pageNum =
                        ' 0 the record is placed at the first data row of the new page.
                        rowNum = m_DesignStartRow
                        .Page.Next(True) '次ページへ改ページする
                        .Page.Repeat(1, m_DesignPageRow)
                        rowNum = m_DesignStartRow
                        pageNum = 0
                    End If
                    ' Number formats are set on the record's cells before the values are written;
                    ' unit prices use the shared price format, the weight uses the weight format,
                    ' and the pack quantity uses "#,##0" (1234 shows as 1,234).
                    .Cell("**標準原価単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準原価単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準原価ケース単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準原価ケース単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入ケース単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準仕入ケース単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上ケース単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**標準売上ケース単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価１税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価１税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価２税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価２税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価３税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価３税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価４税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**売上単価４税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**在庫単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終仕入単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終仕入単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終仕入ケース単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終仕入ケース単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終売上単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終売上単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終売上ケース単価税抜", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**最終売上ケース単価税込", 0, pageNum).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**単位重量", 0, pageNum).Attr.Format = FK01.gstrFmtJurSyosuDisp
                    .Cell("**標準入数", 0, pageNum).Attr.Format = "#,##0"
                    ' Each value goes to the template cell carrying the matching "**" name,
                    ' shifted by pageNum rows; a name the template lacks raises CellOutOfRange,
                    ' which XlsxReport1_Error lets pass.
                    .Cell("**商品コード", 0, pageNum).Value = dtHin(i).CD
                    .Cell("**商品カナ", 0, pageNum).Value = dtHin(i).KM
                    .Cell("**品名", 0, pageNum).Value = dtHin(i).NM1
                    .Cell("**単位", 0, pageNum).Value = dtHin(i).TANI_NM
                    .Cell("**単位重量", 0, pageNum).Value = dtHin(i).TANI_JUR
                    .Cell("**重量単位", 0, pageNum).Value = dtHin(i).JUR_TANI_NM
                    .Cell("**ケース単位", 0, pageNum).Value = dtHin(i).CASE_TANI_NM
                    .Cell("**標準入数", 0, pageNum).Value = dtHin(i).HIRI_SUR
                    .Cell("**倉庫略名", 0, pageNum).Value = dtHin(i).SOUKO_RM
                    .Cell("**得意先略名", 0, pageNum).Value = dtHin(i).TOKSK_RM
                    .Cell("**仕入先略名", 0, pageNum).Value = dtHin(i).SIRSK_RM
                    .Cell("**標準原価単価税抜", 0, pageNum).Value = dtHin(i).HGEN_TNK_NUKI
                    .Cell("**標準売上単価税抜", 0, pageNum).Value = dtHin(i).HURI_TNK_NUKI
                    .Cell("**標準仕入単価税抜", 0, pageNum).Value = dtHin(i).HSIR_TNK_NUKI
                    .Cell("**標準売上単価税込", 0, pageNum).Value = dtHin(i).HURI_TNK_KOMI
                    .Cell("**標準仕入単価税込", 0, pageNum).Value = dtHin(i).HSIR_TNK_KOMI
                    .Cell("**標準原価重量単価税抜", 0, pageNum).Value = dtHin(i).HGEN_JUR_TNK_NUKI
                    .Cell("**標準売上重量単価税抜", 0, pageNum).Value = dtHin(i).HURI_JUR_TNK_NUKI
                    .Cell("**標準売上重量単価税込", 0, pageNum).Value = dtHin(i).HURI_JUR_TNK_KOMI
                    .Cell("**規格・型番", 0, pageNum).Value = dtHin(i).NM2
                    .Cell("**商品略名", 0, pageNum).Value = dtHin(i).RM
                    .Cell("**事業所コード", 0, pageNum).Value = dtHin(i).JIGYOU_CD
                    .Cell("**事業所略名", 0, pageNum).Value = dtHin(i).JIGYOU_RM
                    .Cell("**倉庫コード", 0, pageNum).Value = dtHin(i).SOUKO_CD
                    ' GetValListNm turns stored codes into display text using the code lists such
                    ' as m_listLotFl, which are kept outside this form; the code is converted to
                    ' String first.
                    .Cell("**ロット区分", 0, pageNum).Value = GetValListNm(m_listLotFl, CStr(dtHin(i).LOT_FL))
                    .Cell("**商品分類１コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD1
                    .Cell("**商品分類１名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM1
                    .Cell("**商品分類２コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD2
                    .Cell("**商品分類２名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM2
                    .Cell("**商品分類３コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD3
                    .Cell("**商品分類３名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM3
                    .Cell("**商品分類４コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD4
                    .Cell("**商品分類４名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM4
                    .Cell("**商品分類５コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD5
                    .Cell("**商品分類５名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM5
                    .Cell("**商品分類６コード", 0, pageNum).Value = dtHin(i).HIN_BNR_CD6
                    .Cell("**商品分類６名", 0, pageNum).Value = dtHin(i).HIN_BNR_NM6
                    ' The expense and debit-account cells are filled only when the unpaid option
                    ' is enabled, and the three debit fields come from the record columns that
                    ' belong to the configured accounting-software setting; any other setting
                    ' leaves those cells unwritten.
                    If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        .Cell("**諸経費区分", 0, pageNum).Value = dtHin(i).SYOKEIHI_FL
                        Select Case gunyKAIKEI_SOFT
                            Case FKDef.genmKaikeiSoft.Bugyo_i
                                .Cell("**借方科目", 0, pageNum).Value = dtHin(i).BUGYO_KARI_KMK
                                .Cell("**借方補助使用", 0, pageNum).Value = dtHin(i).BUGYO_KARI_HJO_FL
                                .Cell("**借方補助", 0, pageNum).Value = dtHin(i).BUGYO_KARI_HJO
                            Case FKDef.genmKaikeiSoft.Yayoi
                                .Cell("**借方科目", 0, pageNum).Value = dtHin(i).YAYOI_KARI_KMK
                                .Cell("**借方補助使用", 0, pageNum).Value = dtHin(i).YAYOI_KARI_HJO_FL
                                .Cell("**借方補助", 0, pageNum).Value = dtHin(i).YAYOI_KARI_HJO
                            Case FKDef.genmKaikeiSoft.Daijin
                                .Cell("**借方科目", 0, pageNum).Value = dtHin(i).DAIJIN_KARI_KMK
                                .Cell("**借方補助使用", 0, pageNum).Value = dtHin(i).DAIJIN_KARI_HJO_FL
                                .Cell("**借方補助", 0, pageNum).Value = dtHin(i).DAIJIN_KARI_HJO
                        End Select
                    End If

                    ' Stock-management, rate-use, inventory-valuation and cost-method flags are
                    ' shown as list names through GetValListNm, not as raw codes.
                    .Cell("**在庫管理要否", 0, pageNum).Value = GetValListNm(m_listZaikoYouhi, CStr(dtHin(i).ZAIKO_YOUHI))
                    .Cell("**掛率使用要否", 0, pageNum).Value = GetValListNm(m_listKakerituYouhi, CStr(dtHin(i).KAKERITU_YOUHI))
                    .Cell("**商品区分１", 0, pageNum).Value = dtHin(i).HIN_KBN1
                    .Cell("**商品区分２", 0, pageNum).Value = dtHin(i).HIN_KBN2
                    .Cell("**商品区分３", 0, pageNum).Value = dtHin(i).HIN_KBN3
                    .Cell("**商品区分４", 0, pageNum).Value = dtHin(i).HIN_KBN4
                    .Cell("**商品区分５", 0, pageNum).Value = dtHin(i).HIN_KBN5
                    .Cell("**課税区分売上", 0, pageNum).Value = dtHin(i).KAZEI_URIRM
                    .Cell("**課税区分仕入", 0, pageNum).Value = dtHin(i).KAZEI_SIRRM
                    .Cell("**棚卸評価法", 0, pageNum).Value = GetValListNm(m_listTanaHou, CStr(dtHin(i).TANA_HOU))
                    .Cell("**売上原価計算法", 0, pageNum).Value = GetValListNm(m_listGenkaHou, CStr(dtHin(i).GENKA_HOU))

                    ' The standard purchase prices are written here a second time with the same
                    ' fields, so the cell ends up with the same value.
                    .Cell("**標準仕入単価税抜", 0, pageNum).Value = dtHin(i).HSIR_TNK_NUKI
                    .Cell("**標準仕入単価税込", 0, pageNum).Value = dtHin(i).HSIR_TNK_KOMI
                    .Cell("**標準売上ケース単価税抜", 0, pageNum).Value = dtHin(i).HURI_CASE_TNK_NUKI
                    .Cell("**標準売上ケース単価税込", 0, pageNum).Value = dtHin(i).HURI_CASE_TNK_KOMI


                    .Cell("**売上単価１税抜", 0, pageNum).Value = dtHin(i).URI_TNK1_NUKI
                    .Cell("**売上単価１税込", 0, pageNum).Value = dtHin(i).URI_TNK1_KOMI
                    .Cell("**売上単価２税抜", 0, pageNum).Value = dtHin(i).URI_TNK2_NUKI
                    .Cell("**売上単価２税込", 0, pageNum).Value = dtHin(i).URI_TNK2_KOMI
                    .Cell("**売上単価３税抜", 0, pageNum).Value = dtHin(i).URI_TNK3_NUKI
                    .Cell("**売上単価３税込", 0, pageNum).Value = dtHin(i).URI_TNK3_KOMI
                    .Cell("**売上単価４税抜", 0, pageNum).Value = dtHin(i).URI_TNK4_NUKI
                    .Cell("**売上単価４税込", 0, pageNum).Value = dtHin(i).URI_TNK4_KOMI

                    .Cell("**在庫単価税抜", 0, pageNum).Value = dtHin(i).ZAIKO_TNK_NUKI

                    ''''' 得意先と仕入先 中身は一緒だから　配列名は変更なし(HINのまま)
                    .Cell("**得意先コード", 0, pageNum).Value = dtHin(i).TOKSK_CD
                    .Cell("**仕入先コード", 0, pageNum).Value = dtHin(i).SIRSK_CD
                    .Cell("**単価区分", 0, pageNum).Value = dtHin(i).TANKA_FL
                    ' The price-unit flag maps "P" and "C" to their labels; any other value,
                    ' including an empty one, is shown as the weight-based "K" label.
                    If dtHin(i).TANKA_FL = "P" Then
                        .Cell("**単価区分名", 0, pageNum).Value = "P:員数×単価"
                    ElseIf dtHin(i).TANKA_FL = "C" Then
                        .Cell("**単価区分名", 0, pageNum).Value = "C:ケース×単価"
                    Else
                        .Cell("**単価区分名", 0, pageNum).Value = "K:重量×単価"
                    End If
                    .Cell("**原単価区分", 0, pageNum).Value = dtHin(i).G_TANKA_FL
                    ' The cost-price and stock-price flags have only two labels: "P" or, for every
                    ' other value, "K".
                    If dtHin(i).G_TANKA_FL = "P" Then
                        .Cell("**原単価区分名", 0, pageNum).Value = "P:員数×単価"
                    Else
                        .Cell("**原単価区分名", 0, pageNum).Value = "K:重量×単価"
                    End If
                    .Cell("**在庫単価区分", 0, pageNum).Value = dtHin(i).ZAI_TANKA_FL
                    If dtHin(i).ZAI_TANKA_FL = "P" Then
                        .Cell("**在庫単価区分名", 0, pageNum).Value = "P:員数×単価"
                    Else
                        .Cell("**在庫単価区分名", 0, pageNum).Value = "K:重量×単価"
                    End If
                    .Cell("**金額端数区分", 0, pageNum).Value = GetValListNm(m_listKngHsuFl, CStr(dtHin(i).KNG_HSU_FL))
                    .Cell("**備考", 0, pageNum).Value = dtHin(i).BIKOU
                    .Cell("**備考2", 0, pageNum).Value = dtHin(i).BIKOU2
                    .Cell("**備考3", 0, pageNum).Value = dtHin(i).BIKOU3
                    ' Only SiyoOn prints as in use; every other SIYO_KBN value prints as not in
                    ' use.
                    If dtHin(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                        .Cell("**使用区分", 0, pageNum).Value = "使用する"
                    Else
                        .Cell("**使用区分", 0, pageNum).Value = "使用しない"
                    End If
                    ' KOUSEI_FL values other than finished product and set product print as
                    ' "関係なし".
                    Select Case dtHin(i).KOUSEI_FL
                        Case FKDef.genmKouseiFl.KanseiHin
                            .Cell("**完成品/ｾｯﾄ品", 0, pageNum).Value = "完成品"
                        Case FKDef.genmKouseiFl.SetHin
                            .Cell("**完成品/ｾｯﾄ品", 0, pageNum).Value = "セット品"
                        Case Else
                            .Cell("**完成品/ｾｯﾄ品", 0, pageNum).Value = "関係なし"
                    End Select
                    .Cell("**登録日時", 0, pageNum).Value = dtHin(i).TRK_YMD
                    .Cell("**更新日時", 0, pageNum).Value = dtHin(i).MNT_YMD
                    .Cell("**入力担当者コード", 0, pageNum).Value = dtHin(i).INPMAN
                    .Cell("**入力担当者略名", 0, pageNum).Value = dtHin(i).INPMAN_RM
                    .Cell("**更新回数", 0, pageNum).Value = dtHin(i).CNTER
                    ' One progress step per product; cancelling exits with the report still open,
                    ' and the Finally block ends the page and the report.
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Sub
                    End If
                Next
                ' The page and the report must be ended before GetDocument can return the finished
                ' "商品登録" document.
                .Page.End()        'ページの終了
                .Report.End()      'レポートの終了
                Dim fPrev As FRM_COM01_Preview
                ' The preview form gets the report title and a path under the temporary folder,
                ' then receives the document produced by XlsxReport1.
                fPrev = New FRM_COM01_Preview("商品登録", gstrMyTmpDirNm & "\商品登録", "")
                fPrev.SetDocument(XlsxReport1.GetDocument("商品登録"))
                ' The same prepared document is either shown modally for preview or printed
                ' without showing the dialog, depending on the button used.
                If PI_IsPreview Then
                    fPrev.ShowDialog(Me)
                Else
                    fPrev.PrintDirect()
                End If
                fPrev.Dispose()
                fPrev = Nothing
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs on every exit path, so the form is usable again and the cursor is reset after
            ' success, error, no data or cancel.
            Me.Enabled = True  '入力可能
            Me.Cursor = Cursors.Default  'カーソル
            Try
                ' Page and report are ended again to close them after an early exit; on the normal
                ' path they were already ended, and any exception here is swallowed so cleanup
                ' continues.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                '無視
            End Try
            Try
                ' The progress form is closed and the shared field cleared so the next operation
                ' can create its own instance.
                If Not (m_frmSyori Is Nothing) Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '無視
            End Try

            'エラー時処理
            If strMsg <> "" Then
                ' The report title is used as the caption for every error, no-data and cancel
                ' message from this method.
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the search condition on _product from the current controls; ReportPrint, MakeTxt
    ''' and MakeExcel_Direct each call it right before GetHin so the output always reflects the
    ''' screen.
    ''' </summary>
    Private Sub SetJoken()
        With _product
            ' Initialize clears any condition left from a previous run before the new values are
            ' set.
            .m_Joken.Initialize()
            .m_Joken.Cd1 = txtCd1.Text
            .m_Joken.Cd2 = txtCd2.Text
            ' The in-use condition is set only when the box is checked; otherwise SiyoKbn keeps
            ' the value set by Initialize.
            If ExcludeUnusedCheck.Checked = True Then .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
        End With
    End Sub
    ''' <summary>
    ''' Report error handler: out-of-range cell errors, such as a "**" name the design sheet does
    ''' not contain, are ignored so the remaining cells still print.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs)
        'デフォルトの処理をキャンセル( 例外を発生させない )
        If XlsxReport1.ErrorNo = ErrorNo.CellOutOfRange Then Return
        ' Every other report error is raised as an exception carrying the error number and
        ' message, which ReportPrint's catch then shows to the user.
        Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString() & ")" & vbCrLf & XlsxReport1.ErrorMessage)
    End Sub

    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs) Handles btnDesignXls.Click
        ' Opens the design workbook that ReportPrint uses, through the shared file-open helper, so
        ' the layout can be edited.
        COM08_OpenFile(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub

    Private Sub btnSyukkaVal_Click(sender As Object, e As EventArgs) Handles btnSyukkaVal.Click
        ' Only the input controls are reset to the constants; the m_Design* fields and the ini
        ' stay unchanged until the save button is used.
        txtDesignSheetNm.Text = C_XLS_SHEET_NM
        txtDesignStartRow.Value = C_XLS_ROW_START
        txtDesignItemRow.Value = C_XLS_ROW_ITEM
        txtDesignPageRow.Value = C_XLS_ROW_PAGE
    End Sub

    ''' <summary>
    ''' Handles btnDesignHozon: applies the four design values to the fields ReportPrint uses and
    ''' stores them in the ini section and keys that the Load handler reads.
    ''' </summary>
    Private Sub btnDesignTekiyou_Click(sender As Object, e As EventArgs) Handles btnDesignHozon.Click
        Dim strDesignSheetNm As String
        ' Only the sheet name is trimmed; the row values are taken as they are, so a page-break
        ' row at or below the start row makes every record after the first start a new page.
        strDesignSheetNm = Trim(txtDesignSheetNm.Text)
        m_DesignSheetNm = strDesignSheetNm
        m_DesignStartRow = txtDesignStartRow.Value
        m_DesignItemRow = txtDesignItemRow.Value
        m_DesignPageRow = txtDesignPageRow.Value
        ' Values are written as strings, and the numeric ones pass the IsNumeric check on the next
        ' load.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "StartRow", CStr(m_DesignStartRow))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ItemRow", CStr(m_DesignItemRow))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PageRow", CStr(m_DesignPageRow))
    End Sub
    '20220413 Excelはレイアウト違うだけ
    '**********************************************************************************
    'ボタンクリック時の処理
    '**********************************************************************************
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        ' MakeTxt and MakeExcel_Direct receive this variable ByRef and fill it on failure, no data
        ' or cancel, so the Finally block below shows their messages too.
        Dim strMsg As String = ""
        Dim fExcelForm As MasterOutputForm = Nothing

        Try
            ' Both export modes require this workbook to exist in gstrXlsDirNm; otherwise nothing
            ' is queried.
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strMsg = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' The handler serves btnExcel and btnText, and the sender's control name picks the
            ' output type for the selection dialog and, again below, the writer to call.
            If CType(sender, Control).Name = "btnExcel" Then
                fExcelForm = New MasterOutputForm(MstDef.defMstOutListType.Excel, "商品")
            Else
                fExcelForm = New MasterOutputForm(MstDef.defMstOutListType.Text, "商品")
            End If

            '出力項目、ファイル名の選択
            CreateKoumokuList(fExcelForm.m_List)
            ' Any result other than OK cancels silently: no message, no file deletion and no log
            ' entry.
            If fExcelForm.ShowDialog() <> DialogResult.OK Then
                fExcelForm.Dispose()
                fExcelForm = Nothing
                Exit Sub
            End If

            '既存ファイルの削除
            Try
                ' The target file is deleted before writing; File.Delete does not fail when the
                ' file is missing, but a failure such as a locked file stops the export with a
                ' message.
                System.IO.File.Delete(fExcelForm.m_FileName)
            Catch ex As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try
            If CType(sender, Control).Name = "btnExcel" Then
                FK01.FK01_WriteOpeLog("エクセル", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' A negative result means error, no data or cancel; the reason is already in
                ' strMsg. On success the workbook is opened, so no completion message is needed.
                If MakeExcel_Direct(fExcelForm.m_SelCol, fExcelForm.m_FileName, strMsg) < 0 Then Exit Sub
            Else
                FK01.FK01_WriteOpeLog("テキスト", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' The header flag, separator and enclosure come straight from the dialog; MakeTxt
                ' uses the same separator and enclosure for the title row and for text values.
                If MakeTxt(fExcelForm.m_SelCol, _
                            fExcelForm.m_FileName, _
                            fExcelForm.m_ColTitle, _
                            fExcelForm.Delimiter, _
                            fExcelForm.m_Kakomi, _
                            strMsg) < 0 Then Exit Sub
                ' Shown only for the text export, after MakeTxt returned 0.
                MessageBox.Show("出力しました", "商品登録", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            '終了処理
            If Not (fExcelForm Is Nothing) Then
                ' The dialog is disposed here on every path except the cancel path, which already
                ' disposed it and set the variable to Nothing.
                fExcelForm.Dispose()
                fExcelForm = Nothing
            End If
            'エラー時処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the column catalogue offered in the export dialog. Each entry pairs a Japanese title,
    ''' which becomes the header and also the key MakeTxt and MakeExcel_Direct use to choose special
    ''' conversions, with the DataTable column name that GetHin's result must contain.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim gt As MstDef.gtypMstListKoumoku

        ' One variable is reused for every entry, and Initialize is called before filling each
        ' one, so an entry that sets no FormatStr or SyosuKeta keeps whatever Initialize leaves.
        gt = New MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            gt.Initialize()
            gt.JpnColNm = "商品コード"
            gt.SqlColNm = "HIN_CD"
            ' xlText entries are written as enclosed text in the text export and go into
            ' "@"-formatted columns in the Excel export.
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            gt.Initialize()
            gt.JpnColNm = "品名"
            gt.SqlColNm = "HIN_NM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            gt.Initialize()
            gt.JpnColNm = "カナ"
            gt.SqlColNm = "HIN_KM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            gt.Initialize()
            gt.JpnColNm = "商品略名"
            gt.SqlColNm = "HIN_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            gt.Initialize()
            ' The header text includes gstrKIKAKU_TITLE, so it depends on that setting; none of
            ' the special title conversions rely on this entry.
            gt.JpnColNm = "規格・型番(" & gstrKIKAKU_TITLE & ")"
            gt.SqlColNm = "HIN_NM2"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            gt.Initialize()
            gt.JpnColNm = "単位"
            gt.SqlColNm = "TANI_NM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "事業所コード"
            gt.SqlColNm = "JIGYOU_CD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "事業所略名"
            gt.SqlColNm = "JIGYOU_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "倉庫コード"
            gt.SqlColNm = "SOUKO_CD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "倉庫略名"
            gt.SqlColNm = "SOUKO_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            ' This title, like the other flag titles below, must match the Case labels in both
            ' export functions exactly, or the raw code is written instead of its display name.
            gt.JpnColNm = "ロット区分"
            gt.SqlColNm = "LOT_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "課税区分売上"
            gt.SqlColNm = "KAZEI_URIRM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "課税区分仕入"
            gt.SqlColNm = "KAZEI_SIRRM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード１"
            gt.SqlColNm = "HIN_BNR_CD1"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名１"
            gt.SqlColNm = "HIN_BNR_NM1"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード２"
            gt.SqlColNm = "HIN_BNR_CD2"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名２"
            gt.SqlColNm = "HIN_BNR_NM2"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード３"
            gt.SqlColNm = "HIN_BNR_CD3"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名３"
            gt.SqlColNm = "HIN_BNR_NM3"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード４"
            gt.SqlColNm = "HIN_BNR_CD4"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名４"
            gt.SqlColNm = "HIN_BNR_NM4"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード５"
            gt.SqlColNm = "HIN_BNR_CD5"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名５"
            gt.SqlColNm = "HIN_BNR_NM5"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類コード６"
            gt.SqlColNm = "HIN_BNR_CD6"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品分類名６"
            gt.SqlColNm = "HIN_BNR_NM6"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)

            ' The expense flag and the three debit-account columns are offered only when the
            ' unpaid option is enabled, using the column names of the configured
            ' accounting-software setting; any other setting adds only the expense flag.
            If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                gt.Initialize()
                gt.JpnColNm = "諸経費区分"
                gt.SqlColNm = "SYOKEIHI_FL"
                gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                gt.checked = False
                .Add(gt)
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        gt.Initialize()
                        gt.JpnColNm = "借方科目"
                        gt.SqlColNm = "BUGYO_KARI_KMK"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助使用"
                        gt.SqlColNm = "BUGYO_KARI_HJO_FL"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助"
                        gt.SqlColNm = "BUGYO_KARI_HJO"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                    Case FKDef.genmKaikeiSoft.Yayoi
                        gt.Initialize()
                        gt.JpnColNm = "借方科目"
                        gt.SqlColNm = "YAYOI_KARI_KMK"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助使用"
                        gt.SqlColNm = "YAYOI_KARI_HJO_FL"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助"
                        gt.SqlColNm = "YAYOI_KARI_HJO"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                    Case FKDef.genmKaikeiSoft.Daijin
                        gt.Initialize()
                        gt.JpnColNm = "借方科目"
                        gt.SqlColNm = "DAIJIN_KARI_KMK"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助使用"
                        gt.SqlColNm = "DAIJIN_KARI_HJO_FL"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                        gt.checked = False
                        .Add(gt)
                        gt.Initialize()
                        gt.JpnColNm = "借方補助"
                        gt.SqlColNm = "DAIJIN_KARI_HJO"
                        gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        gt.checked = False
                        .Add(gt)
                End Select

            End If

            gt.Initialize()
            gt.JpnColNm = "商品区分１"
            gt.SqlColNm = "HIN_KBN1"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品区分２"
            gt.SqlColNm = "HIN_KBN2"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品区分３"
            gt.SqlColNm = "HIN_KBN3"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品区分４"
            gt.SqlColNm = "HIN_KBN4"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "商品区分５"
            gt.SqlColNm = "HIN_KBN5"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "単位重量"
            gt.SqlColNm = "TANI_JUR"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' The unit weight is numeric: in the Excel export it gets the weight number format and
            ' a Decimal value, and in the text export it is formatted with the same string and not
            ' enclosed.
            gt.SyosuKeta = gKetaJUR_SYOSU_DISP
            gt.FormatStr = gstrFmtJurSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "重量単位"
            gt.SqlColNm = "JUR_TANI_NM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準入数"
            gt.SqlColNm = "HIRI_SUR"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' The pack quantity shows whole numbers with thousands separators, for example 1234 as
            ' "1,234".
            gt.SyosuKeta = 0
            gt.FormatStr = "#,##0"
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "ケース単位"
            gt.SqlColNm = "CASE_TANI_NM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            ' The entries from here to 在庫単価区分 hold codes; their titles select the display-name
            ' conversion in the export functions, not XlsDataType.
            gt.JpnColNm = "金額端数区分"
            gt.SqlColNm = "KNG_HSU_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "掛率使用要否"
            gt.SqlColNm = "KAKERITU_YOUHI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "在庫管理要否"
            gt.SqlColNm = "ZAIKO_YOUHI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "棚卸評価法"
            gt.SqlColNm = "TANA_HOU"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上原価計算法"
            gt.SqlColNm = "GENKA_HOU"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "単価区分"
            gt.SqlColNm = "TANKA_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "原単価区分"
            gt.SqlColNm = "G_TANKA_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "在庫単価区分"
            gt.SqlColNm = "ZAI_TANKA_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            ' All price entries share the price decimal setting and format string, so changing the
            ' global price format changes every price column in both exports.
            gt.JpnColNm = "標準原価単価税抜"
            gt.SqlColNm = "HGEN_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準原価重量単価税抜"
            gt.SqlColNm = "HGEN_JUR_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上単価税抜"
            gt.SqlColNm = "HURI_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上単価税込"
            gt.SqlColNm = "HURI_TNK_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上ｹｰｽ単価税抜"
            gt.SqlColNm = "HURI_CASE_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上ｹｰｽ単価税込"
            gt.SqlColNm = "HURI_CASE_TNK_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上重量単価税抜"
            gt.SqlColNm = "HURI_JUR_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準売上重量単価税込"
            gt.SqlColNm = "HURI_JUR_TNK_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価１税抜"
            gt.SqlColNm = "URI_TNK1_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価１税込"
            gt.SqlColNm = "URI_TNK1_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価１税抜"
            gt.SqlColNm = "URI_CASE_TNK1_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価１税込"
            gt.SqlColNm = "URI_CASE_TNK1_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価１税抜"
            gt.SqlColNm = "URI_JUR_TNK1_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価１税込"
            gt.SqlColNm = "URI_JUR_TNK1_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価２税抜"
            gt.SqlColNm = "URI_TNK2_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価２税込"
            gt.SqlColNm = "URI_TNK2_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価２税抜"
            gt.SqlColNm = "URI_CASE_TNK2_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価２税込"
            gt.SqlColNm = "URI_CASE_TNK2_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価２税抜"
            gt.SqlColNm = "URI_JUR_TNK2_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価２税込"
            gt.SqlColNm = "URI_JUR_TNK2_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価３税抜"
            gt.SqlColNm = "URI_TNK3_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価３税込"
            gt.SqlColNm = "URI_TNK3_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価３税抜"
            gt.SqlColNm = "URI_CASE_TNK3_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価３税込"
            gt.SqlColNm = "URI_CASE_TNK3_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価３税抜"
            gt.SqlColNm = "URI_JUR_TNK3_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価３税込"
            gt.SqlColNm = "URI_JUR_TNK3_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価４税抜"
            gt.SqlColNm = "URI_TNK4_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上単価４税込"
            gt.SqlColNm = "URI_TNK4_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価４税抜"
            gt.SqlColNm = "URI_CASE_TNK4_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上ケース単価４税込"
            gt.SqlColNm = "URI_CASE_TNK4_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価４税抜"
            gt.SqlColNm = "URI_JUR_TNK4_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "売上重量単価４税込"
            gt.SqlColNm = "URI_JUR_TNK4_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "在庫単価税抜"
            gt.SqlColNm = "ZAIKO_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "在庫重量単価税抜"
            gt.SqlColNm = "ZAIKO_JUR_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準仕入単価税抜"
            gt.SqlColNm = "HSIR_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準仕入単価税込"
            gt.SqlColNm = "HSIR_TNK_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準仕入重量単価税抜"
            gt.SqlColNm = "HSIR_JUR_TNK_NUKI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "標準仕入重量単価税込"
            gt.SqlColNm = "HSIR_JUR_TNK_KOMI"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gt.FormatStr = gstrFmtTankaSyosuDisp
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "得意先コード"
            gt.SqlColNm = "TOKSK_CD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "得意先略名"
            gt.SqlColNm = "TOKSK_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "仕入先コード"
            gt.SqlColNm = "SIRSK_CD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "仕入先略名"
            gt.SqlColNm = "SIRSK_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "備考"
            gt.SqlColNm = "BIKOU"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "備考2"
            gt.SqlColNm = "BIKOU2"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "備考3"
            gt.SqlColNm = "BIKOU3"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            ' XlsDataType does not matter for this entry, because its title hits the 使用区分 case in
            ' both export functions before the general formatting branch.
            gt.JpnColNm = "使用区分"
            gt.SqlColNm = "SIYO_KBN"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "完成品/ｾｯﾄ品"
            gt.SqlColNm = "KOUSEI_FL"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            ' The date and counter columns are xlGeneral with no FormatStr, so the Excel export
            ' puts them in text-formatted columns as trimmed strings, while the text export passes
            ' them through Format without an enclosure.
            gt.JpnColNm = "登録日時"
            gt.SqlColNm = "TRK_YMD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "更新日時"
            gt.SqlColNm = "MNT_YMD"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "入力担当者コード"
            gt.SqlColNm = "INPMAN"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlText
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "入力担当者略名"
            gt.SqlColNm = "INPMAN_RM"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.checked = False
            .Add(gt)
            gt.Initialize()
            gt.JpnColNm = "更新回数"
            gt.SqlColNm = "CNTER"
            gt.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            gt.checked = False
            .Add(gt)
        End With
    End Sub
    ''' <summary>
    ''' Writes the selected columns of every product row to a delimited text file and returns 0 only
    ''' when all rows were written; error, no data and cancel keep -255, with the reason in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                             ByRef PI_FileNm As String, _
                             ByRef PI_ColTitle As Boolean, _
                             ByRef PI_Kugiri As String, _
                             ByRef PI_Kakomi As String, _
                             ByRef PO_ErrMsg As String) _
                             As Integer
        Dim ret As Integer
        Dim sql As String = ""
        Dim dstList As DataSet = Nothing
        Dim tbl As DataTable
        Dim rowNO As Integer
        Dim colNO As Integer
        Dim txtLine As String
        Dim wkStr As String

        ' The failure value is preset, so every Exit Try path returns -255 while the Finally block
        ' still releases the DataSet and the progress form.
        MakeTxt = -255
        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)
            SetJoken()

            'SQL発行～データ取得
            '------------------------------------------------------------------------------------------------------------------
            dstList = New DataSet
            ' This overload fills a DataSet, whose first table must have a column for every
            ' SqlColNm in the selection.
            ret = _product.GetHin(dstList, sql, PO_ErrMsg)
            If ret < 0 Then
                Exit Try
            End If
            If ret = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'データ出力
            '------------------------------------------------------------------------------------------------------------------
            Dim enc As Encoding
            ' Shift_JIS or UTF-8 follows the radio buttons, which can only be changed when the
            ' foreign-currency option shows them.
            If radShift_JIS.Checked = True Then
                enc = Encoding.GetEncoding("shift_jis")
            Else
                enc = Encoding.GetEncoding("utf-8")
            End If
            ' False overwrites any existing file; the Using block closes the writer on every exit,
            ' including Exit Try on cancel, which leaves the lines already written in the file.
            Using writer As New StreamWriter(PI_FileNm, False, enc)
                'カラムタイトル行
                If PI_ColTitle Then
                    txtLine = ""
                    ' Titles are written in selection order and each is enclosed, but enclosure
                    ' characters inside a title are not doubled.
                    For colNO = 0 To PI_OutList.Count - 1
                        ' The title row uses the same separator and enclosure as the data rows.
                        If colNO <> 0 Then txtLine = txtLine & PI_Kugiri
                        txtLine = txtLine & PI_Kakomi & PI_OutList(colNO).JpnColNm & PI_Kakomi
                    Next
                    writer.WriteLine(txtLine)
                End If

                tbl = dstList.Tables(0)
                ' The bar is resized to the row count so that each written line counts one step.
                m_frmSyori.SetBarValue(tbl.Rows.Count, 0, 0)
                For rowNO = 0 To tbl.Rows.Count - 1
                    txtLine = ""
                    For colNO = 0 To PI_OutList.Count - 1
                        If colNO <> 0 Then txtLine = txtLine & PI_Kugiri
                        wkStr = PI_OutList(colNO).SqlColNm
                        ' Conversion is chosen by the column's Japanese title; only titles that
                        ' match exactly get display names, and all others fall to the general
                        ' branch.
                        Select Case PI_OutList(colNO).JpnColNm
                            Case "完成品/ｾｯﾄ品"
                                ' The stored value is cast to the composition enum; finished and
                                ' set products get labels, and anything else becomes "関係なし".
                                Select Case CType(tbl.Rows(rowNO)(wkStr), FKDef.genmKouseiFl)
                                    Case FKDef.genmKouseiFl.KanseiHin
                                        txtLine = txtLine & "完成品"
                                    Case FKDef.genmKouseiFl.SetHin
                                        txtLine = txtLine & "セット品"
                                    Case Else
                                        txtLine = txtLine & "関係なし"
                                End Select
                            Case "ロット区分"
                                txtLine = txtLine & GetValListNm(m_listLotFl, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "重量必須区分"
                                txtLine = txtLine & GetValListNm(m_listJurHissuFl, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "金額端数区分"
                                txtLine = txtLine & GetValListNm(m_listKngHsuFl, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "掛率使用要否"
                                txtLine = txtLine & GetValListNm(m_listKakerituYouhi, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "在庫管理要否"
                                txtLine = txtLine & GetValListNm(m_listZaikoYouhi, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "棚卸評価法"
                                txtLine = txtLine & GetValListNm(m_listTanaHou, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "売上原価計算法"
                                txtLine = txtLine & GetValListNm(m_listGenkaHou, CStr(tbl.Rows(rowNO)(wkStr)))
                            Case "単価区分"
                                If CStr(tbl.Rows(rowNO)(wkStr)) = "P" Then
                                    txtLine = txtLine & "P:員数×単価"
                                ElseIf CStr(tbl.Rows(rowNO)(wkStr)) = "C" Then
                                    txtLine = txtLine & "C:ケース×単価"
                                Else
                                    txtLine = txtLine & "K:重量×単価"
                                End If
                            Case "原単価区分"
                                If CStr(tbl.Rows(rowNO)(wkStr)) = "P" Then
                                    txtLine = txtLine & "P:員数×単価"
                                Else
                                    txtLine = txtLine & "K:重量×単価"
                                End If
                            Case "在庫単価区分"
                                If CStr(tbl.Rows(rowNO)(wkStr)) = "P" Then
                                    txtLine = txtLine & "P:員数×単価"
                                Else
                                    txtLine = txtLine & "K:重量×単価"
                                End If
                            Case "使用区分"
                                ' Here the in-use column is compared with the integer 1, not
                                ' looked up in a list as the Excel export does.
                                If CType(tbl.Rows(rowNO)(wkStr), Integer) = 1 Then
                                    txtLine = txtLine & "使用する"
                                Else
                                    txtLine = txtLine & "使用しない"
                                End If
                            Case Else
                                ' Numeric columns are formatted and never enclosed; a null is
                                ' written as zero in the same format, for example "0" with
                                ' "#,##0".
                                If PI_OutList(colNO).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                    If tbl.Rows(rowNO).IsNull(wkStr) = False Then
                                        txtLine = txtLine & Format(tbl.Rows(rowNO)(wkStr), PI_OutList(colNO).FormatStr)
                                    Else
                                        txtLine = txtLine & Format(0, PI_OutList(colNO).FormatStr)
                                    End If
                                Else
                                    If tbl.Rows(rowNO).IsNull(wkStr) = False Then
                                        ' Text is trimmed, CRLF becomes a space and the enclosure
                                        ' character is doubled. With the enclosure " the value
                                        ' [ab"c ] is written as "ab""c"; a null becomes two
                                        ' enclosure characters.
                                        txtLine = txtLine & PI_Kakomi & Replace(Replace(Trim(CStr(tbl.Rows(rowNO)(wkStr))), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                    Else
                                        txtLine = txtLine & PI_Kakomi & PI_Kakomi
                                    End If
                                End If
                        End Select
                    Next
                    writer.WriteLine(txtLine)

                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    ' Cancel is checked after each written line, so cancelling at row 50 leaves
                    ' the title line and 51 data lines in the file.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next rowNO
            End Using

            ' Reached only after every row is written; the DataSet is released early, and the
            ' Finally check skips it because the variable is now Nothing.
            dstList.Dispose()
            dstList = Nothing
            MakeTxt = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If Not (dstList Is Nothing) Then
                dstList.Dispose()
                dstList = Nothing
            End If
            Try
                If Not (m_frmSyori Is Nothing) Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '無視
            End Try
        End Try

    End Function
    ''' <summary>
    ''' Writes the selected columns to a new workbook through OfficeOpenXml: a header row, one row
    ''' per product, column-wide number formats, then auto-fit, save and open. Returns 0 on success
    ''' and -255 on error, no data or cancel, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                         ByRef PI_FileNm As String, _
                                         ByRef PO_ErrMsg As String) _
                                        As Integer
        Dim ret As Integer
        Dim sql As String = ""
        Dim dstList As DataSet = Nothing

        Dim colNO As Integer
        Dim wkStr As String
        Dim recIdx As Integer
        Dim rowNO As Integer
        Dim FileInf As FileInfo
        Dim excelPkg As ExcelPackage = Nothing
        Dim ExcelApp As ExcelWorksheet

        MakeExcel_Direct = -255
        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)
            SetJoken()

            'SQL発行～データ取得
            '------------------------------------------------------------------------------------------------------------------
            dstList = New DataSet
            ' Same query and result rules as MakeTxt: a negative result keeps GetHin's message,
            ' and 15 means no data.
            ret = _product.GetHin(dstList, sql, PO_ErrMsg)
            If ret < 0 Then
                Exit Try
            End If
            If ret = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '取り込み用エクセルファイルを開く
            '----------------------------------------------------
            FileInf = New FileInfo(PI_FileNm)
            ' The existing file is removed and the FileInfo recreated so the package starts a new
            ' workbook instead of opening the old one.
            If FileInf.Exists Then
                '既存ファイルが存在している場合は削除
                FileInf.Delete()
                FileInf = New FileInfo(PI_FileNm)
            End If
            excelPkg = New ExcelPackage(FileInf)
            ' The workbook gets a single sheet named Sheet1, and every cell below goes to it.
            ExcelApp = excelPkg.Workbook.Worksheets.Add("Sheet1")


            '単位コピー用にデータ部のシートを作成、フォーマット項目のセットもここでやっちゃう
            recIdx = 1
            ' Row 1 holds the titles, with 1-based columns (selection index 0 goes to column 1).
            ' Columns with a numeric type and a format string get that number format, and every
            ' other column is set to text "@" so codes keep leading zeros.
            For colNO = 0 To PI_OutList.Count - 1
                ExcelApp.Cells(recIdx, colNO + 1).Value = PI_OutList(colNO).JpnColNm
                ExcelApp.Column(colNO + 1).Style.Font.Name = "Meiryo UI"
                If PI_OutList(colNO).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(colNO).FormatStr <> "" Then
                    ExcelApp.Column(colNO + 1).Style.Numberformat.Format = PI_OutList(colNO).FormatStr
                Else
                    ExcelApp.Column(colNO + 1).Style.Numberformat.Format = "@"
                End If
            Next
            ' Data starts at row 2, and recIdx moves down one row per product.
            recIdx = recIdx + 1
            For rowNO = 0 To dstList.Tables(0).Rows.Count - 1
                With dstList.Tables(0).Rows(rowNO)
                    For colNO = 0 To PI_OutList.Count - 1
                        wkStr = PI_OutList(colNO).SqlColNm
                        Select Case PI_OutList(colNO).JpnColNm
                            Case "完成品/ｾｯﾄ品"
                                ' Same composition mapping as the text export: finished product,
                                ' set product, or "関係なし" for any other value.
                                Select Case CType(.Item(wkStr), FKDef.genmKouseiFl)
                                    Case FKDef.genmKouseiFl.KanseiHin
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = "完成品"
                                    Case FKDef.genmKouseiFl.SetHin
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = "セット品"
                                    Case Else
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = "関係なし"
                                End Select
                            Case "ロット区分"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listLotFl, CStr(.Item(wkStr)))
                            Case "重量必須区分"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listJurHissuFl, CStr(.Item(wkStr)))
                            Case "金額端数区分"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listKngHsuFl, CStr(.Item(wkStr)))
                            Case "掛率使用要否"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listKakerituYouhi, CStr(.Item(wkStr)))
                            Case "在庫管理要否"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listZaikoYouhi, CStr(.Item(wkStr)))
                            Case "棚卸評価法"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listTanaHou, CStr(.Item(wkStr)))
                            Case "売上原価計算法"
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listGenkaHou, CStr(.Item(wkStr)))
                            ' wkStr is reused for the label here, which is safe because it is set
                            ' again from SqlColNm at the start of the next column.
                            Case "単価区分"
                                If CStr(.Item(wkStr)) = "P" Then
                                    wkStr = "P:員数×単価"
                                ElseIf CStr(.Item(wkStr)) = "C" Then
                                    wkStr = "C:ケース×単価"
                                Else
                                    wkStr = "K:重量×単価"
                                End If
                                ExcelApp.Cells(recIdx, colNO + 1).Value = wkStr
                            Case "原単価区分"
                                If CStr(.Item(wkStr)) = "P" Then
                                    wkStr = "P:員数×単価"
                                Else
                                    wkStr = "K:重量×単価"
                                End If
                                ExcelApp.Cells(recIdx, colNO + 1).Value = wkStr
                            Case "在庫単価区分"
                                If CStr(.Item(wkStr)) = "P" Then
                                    wkStr = "P:員数×単価"
                                Else
                                    wkStr = "K:重量×単価"
                                End If
                                ExcelApp.Cells(recIdx, colNO + 1).Value = wkStr
                            Case "使用区分"
                                ' In this export the in-use column is looked up in m_listSiyoKbn,
                                ' not compared with 1.
                                ExcelApp.Cells(recIdx, colNO + 1).Value = GetValListNm(m_listSiyoKbn, CStr(.Item(wkStr)))
                            Case Else
                                ' Formatted numeric columns receive Decimal values so the number
                                ' format applies; a null becomes 0, and a value that cannot become
                                ' Decimal throws and is reported by the catch below.
                                If PI_OutList(colNO).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(colNO).FormatStr <> "" Then
                                    If .IsNull(wkStr) = False Then
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = CType(.Item(wkStr), Decimal)
                                    Else
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = 0
                                    End If
                                Else
                                    If .IsNull(wkStr) = False Then
                                        ' Text values are trimmed and CRLF is replaced by a space
                                        ' so each record stays on one cell line; a null becomes an
                                        ' empty string.
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = Replace(CStr(.Item(wkStr)).Trim, vbCrLf, " ")
                                    Else
                                        ExcelApp.Cells(recIdx, colNO + 1).Value = ""
                                    End If
                                End If
                        End Select
                    Next
                End With
                recIdx = recIdx + 1
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                ' A cancel exits before Save, so no workbook is written, even though any earlier
                ' file at this path was already deleted.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next
            'データセット破棄
            ExcelApp.Cells.AutoFitColumns()
            ' Saving writes the package to PI_FileNm, and the file is then opened with the shared
            ' helper so the user sees the result right away.
            excelPkg.Save()
            COM08_OpenFile(PI_FileNm)

            dstList.Dispose()
            dstList = Nothing

            MakeExcel_Direct = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If Not (dstList Is Nothing) Then
                dstList.Dispose()
                dstList = Nothing
            End If
            ' The package is disposed on every path, including after an error or cancel that
            ' skipped Save.
            If Not (excelPkg Is Nothing) Then
                excelPkg.Dispose()
                excelPkg = Nothing
            End If
            Try
                ' The shared progress form is closed last, matching ReportPrint and MakeTxt, so
                ' the next export starts with no instance left open.
                If Not (m_frmSyori Is Nothing) Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '無視
            End Try
        End Try

    End Function
End Class
