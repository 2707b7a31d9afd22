' Lists supplier master records in three ways: a paginated report built from a spreadsheet
' template and shown in a preview or sent straight to the printer, a delimited text export and an
' xlsx export of user-chosen columns. Each path first copies the code range and the in-use
' checkbox into the shared search condition through SetJoken, then fetches rows through
' MDL_M42_Main.m_clsSirsk.GetSirsk, and reports progress and cancellation through a FRM_COM09_001
' window held in m_frmSyori. The report's sheet name and row layout are read from the program's
' ini file on load, edited on a design tab and written back on demand. The load, print and export
' handlers collect their error text in one message variable and show it once from their Finally
' block.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports OfficeOpenXml
Imports AdvanceSoftware.VBReport
Imports MiteRio.FK02



Public Class FRM_M42_002
    '-----------------------------------------------------------------------------------------------
    Const C_XLS_ROW_START As Integer = 6               'Export時のデータ開始行 
    Const C_XLS_ROW_ITEM As Integer = 3                'Export時の行数
    Const C_XLS_ROW_PAGE As Integer = 68               '1P行数

    'Export Excel
    Const C_XLS_SHEET_NM = "仕入先リスト"
    ''' <summary>
    ''' Template for the column-selection exports; btnExcel_Click refuses to start either export
    ''' unless this file exists under gstrXlsDirNm. The name already begins with a backslash, so it
    ''' is appended to the directory without another separator.
    ''' </summary>
    Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Const C_WK_TXTFILE_NM As String = "\wk_仕入先.txt"
    Const C_WK_EXP_TXTFILE_NM As String = "\wk_仕入先Exp.txt"
    Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"     'Module名は直接入れること
    '----------------------------------
    '
    '     印刷　仕入先
    '
    '----------------------------------
    Private m_ExcelType As System.Type = Nothing
    ''' <summary>
    ''' Layout in use for the report: the sheet ReportPrint starts its pages from, the first data
    ''' row, the rows taken by one record and the row count at which a new page begins. Set on load
    ''' from the ini file or the constants above, and replaced only when the design settings are
    ''' saved.
    ''' </summary>
    Private m_DesignSheetNm As String
    Private m_DesignStartRow As Integer
    Private m_DesignItemRow As Integer
    Private m_DesignPageRow As Integer
    ''' <summary>
    ''' Progress window with a cancel button, created at the start of ReportPrint, MakeTxt and
    ''' MakeExcel_Direct and closed and set to Nothing in each one's Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Template file name for the report, built on load from the program ID and name; ReportPrint
    ''' checks that it exists under gstrXlsDirNm and btnDesignXls_Click opens it.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    '==========================================================
    '共通処理クラスの機能を使用する
    '==========================================================
    Private Sub FRM_M42_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets up the form: shortcut keys, the report template name, whether spreadsheet output is
        ' offered, an empty code range, the in-use filter and encoding defaults, and the report
        ' layout from the ini file. An exception is turned into a message shown from Finally, so
        ' the form still opens with whatever was set before the failure.
        Dim strMsg As String = ""
        Dim strSection As String = ""
        Try
            'ｼｮｰﾄｶｯﾄｷｰの初期化
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' With program ID "A1" and name "B" the template becomes FkHb_ListFmtA1_B.xlsx, which
            ' is looked for in gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            ' Type.GetType returns Nothing rather than throwing when the named type cannot be
            ' resolved on this machine, and that Nothing is the signal tested below.
            m_ExcelType = System.Type.GetType("Excel.Application, Excel")
            ' Without it, the second tab page is removed and the spreadsheet export button is
            ' disabled; the text export button is not touched and stays available.
            If m_ExcelType Is Nothing Then
                Me.TabControl1.TabPages.RemoveAt(1)
                Me.btnExcel.Enabled = False
            End If
            ' Both ends of the code range start empty, and SetJoken later passes them on as Cd1
            ' and Cd2 exactly as typed.
            Me.txtCd1.Text = ""
            txtCd1.CdCheck()
            Me.txtCd2.Text = ""
            txtCd2.CdCheck()
            ' Checked by default, so the first search is limited to records flagged in use (see
            ' SetJoken).
            chkSiyoKbn.Checked = True


            ' テキスト出力
            radShift_JIS.Checked = True

            ' 文字コードは、外貨利用の場合のみ
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ' The encoding choice used by MakeTxt is shown only when FK01.gunyGAIKOKU_RIYO
                ' equals genmKyokaKbn.Ari; otherwise the panel is hidden and the Shift_JIS default
                ' set above stays in force.
                Me.lblMojiCode_Title.Visible = True
                Me.pnlMojiCode.Visible = True
            Else
                Me.lblMojiCode_Title.Visible = False
                Me.pnlMojiCode.Visible = False
            End If

            ' Com05_IniGet is treated as successful when it returns 0, with the value coming back
            ' through strSection; otherwise the default sheet name is used. The sheet name is
            ' taken as read, with no further check.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Me.Name,
                                  "SheetName",
                                  strSection) = 0 Then
                m_DesignSheetNm = strSection
            Else
                m_DesignSheetNm = C_XLS_SHEET_NM
            End If
            Me.txtDesignSheetNm.Text = m_DesignSheetNm
            'データ開始行
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Me.Name,
                                  "StartRow",
                                  strSection) = 0 And
                IsNumeric(strSection) Then
                ' A stored start row is used only when the read returned 0 and the text is
                ' numeric, so a value such as "abc" falls back to 6. The test uses And, not
                ' AndAlso, so IsNumeric also runs after a failed read, on whatever strSection then
                ' holds; the combined result is still False.
                m_DesignStartRow = CInt(strSection)
            Else
                m_DesignStartRow = C_XLS_ROW_START
            End If
            Me.txtDesignStartRow.Value = m_DesignStartRow

            'データ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Me.Name,
                                  "ItemRow",
                                  strSection) = 0 And
                IsNumeric(strSection) Then
                ' Rows per record, read the same way; the page-break step in ReportPrint adds this
                ' to the row position for every record after the first.
                m_DesignItemRow = CInt(strSection)
            Else
                m_DesignItemRow = C_XLS_ROW_ITEM
            End If
            Me.txtDesignItemRow.Value = m_DesignItemRow

            '１ページ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                  Me.Name,
                                  "PageRow",
                                  strSection) = 0 _
                And IsNumeric(strSection) Then
                ' Row limit per page, read the same way; ReportPrint starts a new page once a
                ' record's start row reaches this value.
                m_DesignPageRow = CInt(strSection)
            Else
                m_DesignPageRow = C_XLS_ROW_PAGE
            End If
            Me.txtDesignPageRow.Value = m_DesignPageRow

            ' Focus starts on the lower end of the code range.
            Me.ActiveControl = txtCd1
        Catch oExcept As Exception
            ' StackTrace(0).GetFrame(0) is the frame of this method itself, so the message names
            ' this class and method rather than the place the exception was thrown; every Catch in
            ' this class that builds a message uses the same pattern.
            Dim oST As StackTrace = New StackTrace(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf &
                oST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                oST.GetFrame(0).GetMethod.Name
        Finally
            ' Finally runs on every exit, so a single message box covers the load error path.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録",
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Escape behaves like the back button and closes the form; Handled stops further processing of
    ''' the key.
    ''' </summary>
    Private Sub FRM_M42_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub
    '戻るボタン
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    'プレビュー
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' The code range is written to the operation log before the report is built, so the entry
        ' exists even when the build fails, finds no data or is cancelled.
        FK01.FK01_WriteOpeLog("プレビュー", "仕入先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
        ReportPrint(True)
    End Sub
    'ダイレクト印刷
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Same as preview except that the finished document is sent straight to the printer
        ' instead of being shown.
        FK01.FK01_WriteOpeLog("印刷", "仕入先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
        ReportPrint(False)
    End Sub
    ''' <summary>
    ''' レポート　プレビュー・印刷
    ''' </summary>
    ''' <param name="PI_IsPreview">プレビューのときTrue</param>
    ''' <remarks></remarks>
    Protected Sub ReportPrint(ByVal PI_IsPreview As Boolean)
        ' Builds the report from the template: checks that the template exists, fetches the
        ' records into a typed list, fills one block of labelled cells per record with page breaks
        ' from the design layout, then hands the document to a preview form that either shows or
        ' prints it. Every exit, including Exit Sub from inside Try, passes through Finally, which
        ' ends the report, closes the progress window and shows strMsg if it was set.
        Dim strMsg As String = ""
        Try
            ' A non-zero result from Com05_CheckFileExist is taken as missing; the message
            ' includes the full path so the user can see where the template is expected.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' The two captions are the stages shown in the progress window: fetching, then output.
            Me.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' SetJoken fills the shared m_clsSirsk.m_Joken before the fetch; GetSirsk itself is
            ' given only the result list and the message variable.
            SetJoken()
            Dim list As New List(Of CLS_M42_Sirsk.gtypSirsk)
            ' A negative status leaves the sub with whatever text GetSirsk put in strMsg; status
            ' 15 is treated as an empty result and given its own message.
            Dim sts As Integer = MDL_M42_Main.m_clsSirsk.GetSirsk(list, strMsg)
            If sts < 0 Then
                Exit Sub
            ElseIf sts = 15 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If
            ' DoEvents lets the progress window handle a click on its cancel button before
            ' CancelClicked is read; the same check follows every record below.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' The report is built in file mode from the template in gstrXlsDirNm; the title passed
            ' to Report.Start is the same one later used with GetDocument to fetch the finished
            ' document.
            With Me.XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.File, "仕入先登録")
                .Report.File()

                ' The first page uses the sheet name saved on the design tab.
                .Page.Start(m_DesignSheetNm, "1")
                .Page.Repeat(1)

                Dim j As Integer
                Dim x As Integer
                Dim y As Integer
                ' x is the sheet row where the current record starts and is used only for the
                ' page-break test; y is the row offset given to every cell write. Both advance
                ' together and reset together.
                x = m_DesignStartRow
                y = 0
                For j = 0 To list.Count - 1
                    'データ開始行処理をしておくと
                    If j <> 0 Then
                        ' Every record after the first moves both positions down by the rows per
                        ' record.
                        x += m_DesignItemRow
                        y += m_DesignItemRow
                    End If
                    ' With the defaults (start 6, 3 rows per record, 68 rows per page), records 0
                    ' to 20 start at rows 6 to 66; record 21 would start at 69, which is not below
                    ' 68, so a new page begins and that record is written at row 6 with offset 0.
                    ' The j <> 0 test keeps the first record from breaking even if the start row
                    ' is already at the limit.
                    If j <> 0 And
                        x >= m_DesignPageRow Then
                        '改ページ
                        x = m_DesignStartRow
                        ' Page.Next and Page.Repeat set up the following page from the design,
                        ' passing the page row count, before this record's cells are written.
                        .Page.Next(True)
                        Call .Page.Repeat(1, m_DesignPageRow)
                        x = m_DesignStartRow
                        y = 0
                    End If
                    ' Cells are addressed by their "**" label with a column offset of 0 and a row
                    ' offset of y, so each record lands y rows below the labelled cells of the
                    ' template.
                    .Cell("**仕入先コード", 0, y).Value = list(j).CD
                    .Cell("**仕入先カナ", 0, y).Value = list(j).KM
                    .Cell("**仕入先名１", 0, y).Value = list(j).NM1
                    .Cell("**仕入先名２", 0, y).Value = list(j).NM2
                    .Cell("**郵便番号", 0, y).Value = list(j).POST_NO
                    .Cell("**住所１", 0, y).Value = list(j).ADR1
                    .Cell("**住所２", 0, y).Value = list(j).ADR2
                    .Cell("**住所３", 0, y).Value = list(j).ADR3
                    .Cell("**住所４", 0, y).Value = list(j).ADR4
                    .Cell("**営業担当者略名", 0, y).Value = list(j).EIG_TNT_RM
                    .Cell("**電話番号", 0, y).Value = list(j).TELNO
                    .Cell("**FAX", 0, y).Value = list(j).FAXNO
                    .Cell("**敬称", 0, y).Value = list(j).KEISYO_NM
                    .Cell("**仕入先略名", 0, y).Value = list(j).RM
                    .Cell("**メールアドレス", 0, y).Value = list(j).MAIL
                    .Cell("**URL", 0, y).Value = list(j).URL
                    .Cell("**先方担当者", 0, y).Value = list(j).GOTANTOU
                    .Cell("**弥生補助", 0, y).Value = list(j).YAYOI_HJO
                    .Cell("**奉行取引先", 0, y).Value = list(j).BUGYO_TORISK
                    .Cell("**大蔵大臣補助", 0, y).Value = list(j).DAIJIN_HJO
                    .Cell("**地区コード", 0, y).Value = list(j).TIKU_CD
                    .Cell("**地区名", 0, y).Value = list(j).TIKU_NM

                    ' Closing type 0 prints as monthly, a value equal to genmSimeType.Syu as
                    ' weekly, and any other value as pay-per-transaction.
                    If list(j).SIME_TYPE = 0 Then
                        .Cell("**締切形式", 0, y).Value = "月締"
                    ElseIf list(j).SIME_TYPE = FKDef.genmSimeType.Syu Then
                        .Cell("**締切形式", 0, y).Value = "週締"
                    Else
                        .Cell("**締切形式", 0, y).Value = "都度支払"
                    End If
                    .Cell("**決済方法コード都度支払用", 0, y).Value = list(j).KAISYU_CD1
                    .Cell("**決済方法名都度支払用", 0, y).Value = list(j).KAISYU_NM1

                    ' Three closing-day blocks follow, each with its closing day and
                    ' payment-method code and name.
                    .Cell("**締日１", 0, y).Value = list(j).SIME_YMD1
                    .Cell("**決済方法コード１", 0, y).Value = list(j).KAISYU_CD1
                    .Cell("**決済方法名１", 0, y).Value = list(j).KAISYU_NM1
                    .Cell("**締日２", 0, y).Value = list(j).SIME_YMD2
                    .Cell("**決済方法コード２", 0, y).Value = list(j).KAISYU_CD2
                    .Cell("**決済方法名２", 0, y).Value = list(j).KAISYU_NM2
                    .Cell("**締日３", 0, y).Value = list(j).SIME_YMD3
                    .Cell("**決済方法コード３", 0, y).Value = list(j).KAISYU_CD3
                    .Cell("**決済方法名３", 0, y).Value = list(j).KAISYU_NM3

                    ' Flag fields are turned into display names through MstDef.GetValListNm with
                    ' the value list that matches each field.
                    .Cell("**手数料負担区分", 0, y).Value = MstDef.GetValListNm(m_listTesuuryoFl, list(j).TESUURYO_FL)
                    .Cell("**手形サイト", 0, y).Value = list(j).TEGATA_SITE
                    .Cell("**仕入先種別", 0, y).Value = MstDef.GetValListNm(m_listSirskSyubetu, list(j).SIRSK_SYUBETU)
                    .Cell("**仕入先区分１", 0, y).Value = list(j).SIRSK_KBN1
                    .Cell("**仕入先区分２", 0, y).Value = list(j).SIRSK_KBN2
                    .Cell("**仕入先区分３", 0, y).Value = list(j).SIRSK_KBN3
                    .Cell("**仕入先区分４", 0, y).Value = list(j).SIRSK_KBN4
                    .Cell("**仕入先区分５", 0, y).Value = list(j).SIRSK_KBN5
                    .Cell("**金額端数区分", 0, y).Value = MstDef.GetValListNm(m_listKngHsuFL, list(j).KNG_HSU_FL)
                    .Cell("**事業所コード", 0, y).Value = list(j).JIGYOU_CD
                    .Cell("**事業所略名", 0, y).Value = list(j).JIGYOU_RM
                    .Cell("**営業担当者コード", 0, y).Value = list(j).EIG_TNT_CD
                    .Cell("**国内/海外区分", 0, y).Value = list(j).GAIKOKU_FL
                    .Cell("**仕入先分類コード１", 0, y).Value = list(j).SIRSK_BNR_CD1
                    .Cell("**仕入先分類名１", 0, y).Value = list(j).SIRSK_BNR_NM1
                    .Cell("**仕入先分類コード２", 0, y).Value = list(j).SIRSK_BNR_CD2
                    .Cell("**仕入先分類名２", 0, y).Value = list(j).SIRSK_BNR_NM2
                    .Cell("**仕入先分類コード３", 0, y).Value = list(j).SIRSK_BNR_CD3
                    .Cell("**仕入先分類名３", 0, y).Value = list(j).SIRSK_BNR_NM3
                    .Cell("**仕入先分類コード４", 0, y).Value = list(j).SIRSK_BNR_CD4
                    .Cell("**仕入先分類名４", 0, y).Value = list(j).SIRSK_BNR_NM4
                    .Cell("**仕入先分類コード５", 0, y).Value = list(j).SIRSK_BNR_CD5
                    .Cell("**仕入先分類名５", 0, y).Value = list(j).SIRSK_BNR_NM5
                    .Cell("**支払先コード", 0, y).Value = list(j).SIHSK_CD
                    .Cell("**支払先略名", 0, y).Value = list(j).SIHSK_RM
                    .Cell("**単価種類", 0, y).Value = MstDef.GetValListNm(m_listTkaSyurui, list(j).TKA_SYURUI)
                    .Cell("**単価掛率", 0, y).Value = list(j).TKA_KAKE_RATE
                    .Cell("**税処理区分", 0, y).Value = MstDef.GetValListNm(m_listTaxProcFl, list(j).TAX_PROC_FL)
                    .Cell("**税端数区分", 0, y).Value = MstDef.GetValListNm(m_listTaxHsuFl, list(j).TAX_HSU_FL)
                    .Cell("**口座コード", 0, y).Value = list(j).KOZA_CD
                    .Cell("**口座名", 0, y).Value = list(j).KOZA_NM
                    .Cell("**相殺得意先コード", 0, y).Value = list(j).SOUSAI_TOKSK_CD
                    .Cell("**相殺得意先略名", 0, y).Value = list(j).SOUSAI_TOKSK_RM
                    .Cell("**通貨コード", 0, y).Value = list(j).TUKA_CD
                    .Cell("**通貨名", 0, y).Value = list(j).TUKA_NM
                    .Cell("**備考", 0, y).Value = list(j).BIKOU
                    .Cell("**備考2", 0, y).Value = list(j).BIKOU2
                    .Cell("**備考3", 0, y).Value = list(j).BIKOU3
                    ' Only genmSiyoKbn.SiyoOn prints as in use; every other value prints as not in
                    ' use.
                    If list(j).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                        .Cell("**使用区分", 0, y).Value = "使用する"
                    Else
                        .Cell("**使用区分", 0, y).Value = "使用しない"
                    End If
                    .Cell("**FB作成区分", 0, y).Value = MstDef.GetValListNm(m_listFbFl, list(j).FB_FL)
                    .Cell("**FB取引銀行番号", 0, y).Value = list(j).FB_BANK_CD
                    .Cell("**FB取引銀行名", 0, y).Value = list(j).FB_BANK_NM
                    .Cell("**FB取引銀行カナ", 0, y).Value = list(j).FB_BANK_KN
                    .Cell("**FB銀行支店番号", 0, y).Value = list(j).FB_SITEN_CD
                    .Cell("**FB銀行支店名", 0, y).Value = list(j).FB_SITEN_NM
                    .Cell("**FB銀行支店カナ", 0, y).Value = list(j).FB_SITEN_KN
                    .Cell("**FB口座番号", 0, y).Value = list(j).FB_KOZA_NO
                    .Cell("**FB口座種別", 0, y).Value = MstDef.GetValListNm(m_listFbKozaSyu, list(j).FB_KOZA_SYU)
                    .Cell("**FB口座名義カナ", 0, y).Value = list(j).FB_KOZA_KN
                    .Cell("**自社口座との関係", 0, y).Value = MstDef.GetValListNm(m_listFbTakoFl, list(j).FB_TAKO_FL)
                    .Cell("**FB手数料計算区分", 0, y).Value = MstDef.GetValListNm(m_listFbTesuryoFl, list(j).FB_TESURYO_FL)
                    .Cell("**FB手数料", 0, y).Value = list(j).FB_TESURYO
                    .Cell("**FB振込方法", 0, y).Value = MstDef.GetValListNm(m_listFbFuriHouFl, list(j).FB_FURI_HOU_FL)
                    .Cell("**登録日時", 0, y).Value = list(j).TRK_YMD
                    .Cell("**更新日時", 0, y).Value = list(j).MNT_YMD
                    .Cell("**入力担当者コード", 0, y).Value = list(j).INPMAN
                    .Cell("**入力担当者名", 0, y).Value = list(j).INPMAN_NM
                    .Cell("**更新回数", 0, y).Value = list(j).CNTER

                    ' One progress step per record, followed by the same cancel check; a cancel
                    ' leaves the sub before Page.End, and Finally ends the page and report
                    ' instead.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Sub
                    End If
                Next

                ' Page and report are ended before the document is taken from XlsxReport1; Finally
                ' ends them again inside a Try that ignores any error from the repeated call.
                .Page.End()
                .Report.End()
                Dim preView As FRM_COM01_Preview
                ' The preview form gets the report title and a path in the temporary directory,
                ' and is disposed right after it has shown or printed the document.
                preView = New FRM_COM01_Preview("仕入先登録", FK01.gstrMyTmpDirNm & "\仕入先登録", "")
                preView.SetDocument(XlsxReport1.GetDocument("仕入先登録"))
                ' The same document goes either to a modal preview owned by this form or straight
                ' to the printer, depending on which button started the run.
                If PI_IsPreview Then
                    preView.ShowDialog(Me)
                Else
                    preView.PrintDirect()
                End If
                preView.Dispose()
                preView = Nothing
            End With

        Catch oExcept As Exception
            Dim oST As StackTrace = New StackTrace(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf &
                oST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                oST.GetFrame(0).GetMethod.Name
        Finally
            ' Restores the form's enabled state and default cursor on every exit path.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Try
                ' Ends page and report even when an exception or a cancel left them open; errors
                ' here are ignored so the rest of the cleanup still runs.
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch oExcept As Exception
            End Try
            Try
                ' The progress window is closed whether the run finished, was cancelled or failed,
                ' and any error from closing it is ignored.
                If Me.m_frmSyori IsNot Nothing Then
                    Me.m_frmSyori.Close()
                    Me.m_frmSyori = Nothing
                End If
            Catch oExcept As Exception
            End Try
            ' One message box for every outcome that set strMsg: missing template, fetch error, no
            ' data, cancel or exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録",
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the screen's search conditions into the shared m_clsSirsk.m_Joken read by the fetch
    ''' in ReportPrint, MakeTxt and MakeExcel_Direct. Initialize is called on the condition before
    ''' anything is set, and SiyoKbn is assigned only when the box is checked, so when it is
    ''' unchecked SiyoKbn keeps the value it has after Initialize.
    ''' </summary>
    Private Sub SetJoken()
        With MDL_M42_Main.m_clsSirsk
            .m_Joken.Initialize()
            .m_Joken.Cd1 = Me.txtCd1.Text
            .m_Joken.Cd2 = Me.txtCd2.Text
            If chkSiyoKbn.Checked Then
                .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns report errors into exceptions, except the page-break error number, which is ignored.
    ''' The exception text carries the error number and the component's own error message.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs)
        If XlsxReport1.ErrorNo = ErrorNo.Essen_Is_Not_Checked_When_Page_Break Then
            Return
        End If
        Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString & ")" & vbCrLf & XlsxReport1.ErrorMessage)
    End Sub


#Region "デザインタブ"
    ''' <summary>
    ''' Opens the report template through COM08_OpenFile, the same call MakeExcel_Direct uses for
    ''' its output, so the layout can be edited.
    ''' </summary>
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs) Handles btnDesignXls.Click
        COM08_OpenFile(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub

    ''' <summary>
    ''' Puts the default layout back on the design tab only; printing keeps using the current values
    ''' until the save button applies and stores the new ones.
    ''' </summary>
    Private Sub btnSyukkaVal_Click(sender As Object, e As EventArgs) Handles btnSyukkaVal.Click
        Me.txtDesignSheetNm.Text = C_XLS_SHEET_NM
        Me.txtDesignStartRow.Value = C_XLS_ROW_START
        Me.txtDesignItemRow.Value = C_XLS_ROW_ITEM
        Me.txtDesignPageRow.Value = C_XLS_ROW_PAGE
    End Sub

    ''' <summary>
    ''' Handles btnDesignHozon: applies the four design values to the fields ReportPrint uses and
    ''' writes each one to the program's ini section under the same keys Load reads, so they are
    ''' picked up again after a restart. The sheet name is trimmed; the row values are converted
    ''' with Convert.ToInt32 from the numeric controls.
    ''' </summary>
    Private Sub btnDesignTekiyou_Click(sender As Object, e As EventArgs) Handles btnDesignHozon.Click
        m_DesignSheetNm = Trim(Me.txtDesignSheetNm.Text)
        m_DesignStartRow = Convert.ToInt32(Me.txtDesignStartRow.Value)
        m_DesignItemRow = Convert.ToInt32(Me.txtDesignItemRow.Value)
        m_DesignPageRow = Convert.ToInt32(Me.txtDesignPageRow.Value)
        '保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", m_DesignStartRow)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", m_DesignItemRow)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", m_DesignPageRow)
    End Sub
#End Region

    'Export Excel
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        ' Shared handler for both export buttons; the sender's control name picks spreadsheet or
        ' text. Flow: check the template, build the column list, let the user choose columns and
        ' file in MasterOutputForm, delete any old file, then run MakeExcel_Direct or MakeTxt.
        ' Their error text comes back through strMsg and is shown from Finally.
        Dim strMsg As String = ""
        Dim objForm As MasterOutputForm = Nothing

        Try

            ' Both exports require the shared template to exist, the text export included.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' Relies on the control being named "btnExcel"; any other sender, here btnText, takes
            ' the text path.
            If CType(sender, Control).Name = "btnExcel" Then
                objForm = New MasterOutputForm(MstDef.defMstOutListType.Excel, "仕入先")
            Else
                objForm = New MasterOutputForm(MstDef.defMstOutListType.Text, "仕入先")
            End If

            ' The output form receives the full list of selectable columns through its m_List
            ' before it is shown; the exporters later get the user's choice back as m_SelCol.
            CreateKoumokuList(objForm.m_List)

            ' Any result other than OK, such as closing the dialog, ends without output and
            ' without a message.
            If objForm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                objForm.Dispose()
                objForm = Nothing
                Exit Sub
            End If
            '既に同名ファイルがあれば削除する
            Try
                ' File.Delete does not throw when the file is absent, so this only fails when an
                ' existing file cannot be removed, for example because it is open elsewhere; the
                ' export is then abandoned with that reason.
                Call System.IO.File.Delete(objForm.m_FileName)
            Catch ex As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try
            ' The operation log records the kind of export and the code range before the export
            ' starts.
            If CType(sender, Control).Name = "btnExcel" Then
                FK01.FK01_WriteOpeLog("エクセル", "仕入先コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' A negative result means the export failed, found no data or was cancelled; in
                ' each case its message is already in strMsg.
                If MakeExcel_Direct(objForm.m_SelCol, objForm.m_FileName, strMsg) < 0 Then
                    Exit Sub
                End If
            Else
                FK01.FK01_WriteOpeLog("テキスト", "仕入先コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' The text export also takes the header flag, delimiter and quote character chosen
                ' in the dialog.
                If MakeTxt(objForm.m_SelCol, objForm.m_FileName, objForm.m_ColTitle, objForm.Delimiter, objForm.m_Kakomi, strMsg) < 0 Then
                    Exit Sub
                End If
                ' Only the text export confirms success here; the spreadsheet export instead opens
                ' the file it wrote.
                MessageBox.Show("出力しました", "仕入先登録", MessageBoxButtons.OK)
            End If
        Catch oExcept As System.Exception
            Dim oST As StackTrace = New StackTrace(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf &
                oST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                oST.GetFrame(0).GetMethod.Name
        Finally
            ' The dialog is disposed on every path, including errors raised after it was shown.
            If Not objForm Is Nothing Then
                objForm.Dispose()
                objForm = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '---------------------------------------------------------------------------------------------
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))

        ' Fills the list of exportable columns. JpnColNm is both the header text and the key
        ' MakeTxt and MakeExcel_Direct switch on to convert flag values, so renaming one silently
        ' drops its conversion; SqlColNm is used to index the fetched rows, so a name missing from
        ' the DataSet makes the row lookup throw.
        Dim typKoumoku As New MstDef.gtypMstListKoumoku


        With PO_KoumokuList
            ' The list is cleared first, so it holds only the entries added here.
            .Clear()
            ' Every entry starts unchecked and, unless marked xlGeneral, uses text format, which
            ' MakeExcel_Direct turns into the "@" column format and MakeTxt into a quoted value.
            typKoumoku.JpnColNm = "仕入先コード"        '項目名
            typKoumoku.SqlColNm = "SIRSK_CD"            'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先名１"          '項目名
            typKoumoku.SqlColNm = "SIRSK_NM1"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先名２"          '項目名
            typKoumoku.SqlColNm = "SIRSK_NM2"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "敬称"          '項目名
            typKoumoku.SqlColNm = "KEISYO_NM"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先ｶﾅ名"          '項目名
            typKoumoku.SqlColNm = "SIRSK_KM"            'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先略名"          '項目名
            typKoumoku.SqlColNm = "SIRSK_RM"            'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "郵便番号"            '項目名
            typKoumoku.SqlColNm = "POST_NO"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "住所１"              '項目名
            typKoumoku.SqlColNm = "ADR1"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "住所２"              '項目名
            typKoumoku.SqlColNm = "ADR2"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "住所３"              '項目名
                typKoumoku.SqlColNm = "ADR3"             'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "住所４"              '項目名
                typKoumoku.SqlColNm = "ADR4"             'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "電話番号"            '項目名
            typKoumoku.SqlColNm = "TELNO"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "FAX"            '項目名
            typKoumoku.SqlColNm = "FAXNO"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "ﾒｰﾙｱﾄﾞﾚｽ"            '項目名
            typKoumoku.SqlColNm = "MAIL"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "URL"            '項目名
            typKoumoku.SqlColNm = "URL"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "先方担当者"            '項目名
            typKoumoku.SqlColNm = "GOTANTOU"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考"            '項目名
            typKoumoku.SqlColNm = "BIKOU"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考2"            '項目名
            typKoumoku.SqlColNm = "BIKOU2"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "備考3"            '項目名
            typKoumoku.SqlColNm = "BIKOU3"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先区分１"         '項目名
            typKoumoku.SqlColNm = "SIRSK_KBN1"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先区分２"         '項目名
            typKoumoku.SqlColNm = "SIRSK_KBN2"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先区分３"         '項目名
            typKoumoku.SqlColNm = "SIRSK_KBN3"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先区分４"         '項目名
            typKoumoku.SqlColNm = "SIRSK_KBN4"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先区分５"         '項目名
            typKoumoku.SqlColNm = "SIRSK_KBN5"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "事業所コード"        '項目名
            typKoumoku.SqlColNm = "JIGYOU_CD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "事業所略名"        '項目名
            typKoumoku.SqlColNm = "JIGYOU_RM"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' Adds ten entries, code then name for groups 1 to 5, giving SIRSK_BNR_CD1,
            ' SIRSK_BNR_NM1, SIRSK_BNR_CD2 and so on.
            For i As Integer = 1 To 5
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "仕入先分類コード" & i.ToString       '項目名
                typKoumoku.SqlColNm = "SIRSK_BNR_CD" & i.ToString         'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "仕入先分類名" & i.ToString       '項目名
                typKoumoku.SqlColNm = "SIRSK_BNR_NM" & i.ToString         'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            Next

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "営業担当者コード"            '項目名
            typKoumoku.SqlColNm = "EIG_TNT_CD"             'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "営業担当略名"             '項目名
            typKoumoku.SqlColNm = "EIG_TNT_RM"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' The domestic/overseas flag is offered under the same setting; both exporters write 1
            ' as overseas and any other value as domestic.
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "国内/海外区分"             '項目名
                typKoumoku.SqlColNm = "GAIKOKU_FL"          'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "仕入先種別"             '項目名
            typKoumoku.SqlColNm = "SIRSK_SYUBETU"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "地区コード"        '項目名
            typKoumoku.SqlColNm = "TIKU_CD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "地区名"        '項目名
            typKoumoku.SqlColNm = "TIKU_NM"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "支払先コード"        '項目名
            typKoumoku.SqlColNm = "SIHSK_CD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)


            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "締切形式"        '項目名
            typKoumoku.SqlColNm = "SIME_TYPE"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "締日１"        '項目名
            typKoumoku.SqlColNm = "SIME_YMD1"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法コード１"        '項目名
            typKoumoku.SqlColNm = "KAISYU_CD1"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法名１"        '項目名
            typKoumoku.SqlColNm = "KAISYU_NM1"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "締日２"        '項目名
            typKoumoku.SqlColNm = "SIME_YMD2"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法コード２"        '項目名
            typKoumoku.SqlColNm = "KAISYU_CD2"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法名２"        '項目名
            typKoumoku.SqlColNm = "KAISYU_NM2"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "締日３"        '項目名
            typKoumoku.SqlColNm = "SIME_YMD3"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法コード３"        '項目名
            typKoumoku.SqlColNm = "KAISYU_CD3"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "決済方法名３"        '項目名
            typKoumoku.SqlColNm = "KAISYU_NM3"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "税処理区分"             '項目名
            typKoumoku.SqlColNm = "TAX_PROC_FL"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "税端数区分"             '項目名
            typKoumoku.SqlColNm = "TAX_HSU_FL"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "金額端数区分"             '項目名
            typKoumoku.SqlColNm = "KNG_HSU_FL"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "単価種類"             '項目名
            typKoumoku.SqlColNm = "TKA_SYURUI"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "単価掛率"             '項目名
            typKoumoku.SqlColNm = "TKA_KAKE_RATE"          'SELECT句=項目名
            ' xlGeneral marks a numeric column: MakeExcel_Direct writes it as a Decimal with
            ' FormatStr as the column format when FormatStr is not empty, and MakeTxt always
            ' passes it through Format with FormatStr and writes it without quotes.
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "手数料負担区分"             '項目名
            typKoumoku.SqlColNm = "TESUURYO_FL"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "手形サイト"             '項目名
            typKoumoku.SqlColNm = "TEGATA_SITE"          'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "口座コード"        '項目名
            typKoumoku.SqlColNm = "KOZA_CD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "口座名"        '項目名
            typKoumoku.SqlColNm = "KOZA_NM"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "相殺得意先コード"        '項目名
            typKoumoku.SqlColNm = "SOUSAI_TOKSK_CD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "相殺得意先略名"        '項目名
            typKoumoku.SqlColNm = "SOUSAI_TOKSK_RM"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            '通貨
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ' Currency code and name are offered only under the genmKyokaKbn.Ari setting as
                ' well.
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "通貨コード"        '項目名
                typKoumoku.SqlColNm = "TUKA_CD"        'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "通貨名"        '項目名
                typKoumoku.SqlColNm = "TUKA_NM"        'SELECT句=項目名
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            '連携可能時
            If MDL_M42_Main.m_canUseYayoi Then
                ' These link columns are each added only when the matching MDL_M42_Main
                ' availability flag is True.
                typKoumoku.JpnColNm = "弥生補助"
                typKoumoku.SqlColNm = "YAYOI_HJO"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            If MDL_M42_Main.m_canUseBugyo_i Then
                typKoumoku.JpnColNm = "奉行取引先"
                typKoumoku.SqlColNm = "BUGYO_TORISK"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            If MDL_M42_Main.m_canUseDaijin Then
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "大蔵大臣補助"
                typKoumoku.SqlColNm = "DAIJIN_HJO"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "使用区分"
            typKoumoku.SqlColNm = "SIYO_KBN"
            ' The in-use flag is marked xlGeneral but has its own case in both exporters, so it is
            ' written as a name rather than a number.
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            ' The bank transfer columns are offered only when FK01.gunyMIHARAI_OPTION equals
            ' genmMiharaiOption.Ari.
            If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB作成区分"
                typKoumoku.SqlColNm = "FB_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB取引銀行番号"
                typKoumoku.SqlColNm = "FB_BANK_CD"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB銀行名"
                typKoumoku.SqlColNm = "FB_BANK_NM"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB銀行カナ"
                typKoumoku.SqlColNm = "FB_BANK_KN"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB銀行支店番号"
                typKoumoku.SqlColNm = "FB_SITEN_CD"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB銀行支店名"
                typKoumoku.SqlColNm = "FB_SITEN_NM"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB銀行支店カナ"
                typKoumoku.SqlColNm = "FB_SITEN_KN"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB口座番号"
                typKoumoku.SqlColNm = "FB_KOZA_NO"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB口座種別"
                typKoumoku.SqlColNm = "FB_KOZA_SYU"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB口座名義カナ"
                typKoumoku.SqlColNm = "FB_KOZA_KN"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "自社口座との関係"
                typKoumoku.SqlColNm = "FB_TAKO_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB手数料計算区分"
                typKoumoku.SqlColNm = "FB_TESURYO_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB手数料"
                typKoumoku.SqlColNm = "FB_TESURYO"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                typKoumoku.checked = False
                .Add(typKoumoku)

                typKoumoku.Initialize()
                typKoumoku.JpnColNm = "FB振込方法"
                typKoumoku.SqlColNm = "FB_FURI_HOU_FL"
                typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typKoumoku.checked = False
                .Add(typKoumoku)
            End If

            ' Registration and update timestamps, the input person's name and the update count are
            ' xlGeneral entries, so their output follows the numeric rules described above.
            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "登録日時"        '項目名
            typKoumoku.SqlColNm = "TRK_YMD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新日時"        '項目名
            typKoumoku.SqlColNm = "MNT_YMD"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者コード"        '項目名
            typKoumoku.SqlColNm = "INPMAN"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者名"        '項目名
            typKoumoku.SqlColNm = "INPMAN_NM"        'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新回数"        '項目名
            typKoumoku.SqlColNm = "CNTER"           'SELECT句=項目名
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

        End With

    End Sub
    '--------------------------------------------------------------------------------------------
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),
                          ByRef PI_FileNm As String,
                          ByRef PI_ColTitle As Boolean,
                          ByRef PI_Kugiri As String,
                          ByRef PI_Kakomi As String,
                          ByRef PO_ErrMsg As String) As Integer
        ' Writes the fetched supplier rows to a delimited text file, one line per row, with the
        ' selected columns in PI_OutList order. Returns 0 on success and -255 otherwise, with the
        ' reason in PO_ErrMsg; the caller only tests for a negative value.
        Dim strBuff As String = ""
        Dim ds As DataSet = Nothing
        Dim sts As Integer
        Dim i As Integer
        Dim j As Integer
        Dim strColumn As String
        ' Stays -255 unless every step through the end of the Using block completes, so any Exit
        ' Try or exception returns failure.
        Dim retc As Integer = -255
        Try
            PO_ErrMsg = ""

            ' Opens the progress window with the same two stages as the report.
            Me.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()
            ds = New DataSet
            ' This overload fills a DataSet. As in ReportPrint, a negative status keeps GetSirsk's
            ' message and status 15 is reported as no data.
            sts = MDL_M42_Main.m_clsSirsk.GetSirsk(ds, "", PO_ErrMsg)
            If sts < 0 Then
                Exit Try
            ElseIf sts = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            ' Advances the progress window and gives it a chance to report a cancel before the
            ' file is created, so a cancel at this point leaves no file.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            Dim encode As Encoding
            ' Shift_JIS when that option is selected, otherwise UTF-8; the encoding GetEncoding
            ' returns for "utf-8" has a byte-order mark, which StreamWriter writes at the start of
            ' the file.
            If radShift_JIS.Checked Then
                encode = Encoding.GetEncoding("shift_jis")
            Else
                encode = Encoding.GetEncoding("utf-8")
            End If

            ' False overwrites any existing file. Exit Try inside this block still disposes the
            ' writer, so a cancel mid-way leaves the lines written so far in the file.
            Using sw As New System.IO.StreamWriter(PI_FileNm, False, encode)

                ' The title line uses the same separator and PI_Kakomi as the data lines.
                If PI_ColTitle Then
                    ' With delimiter comma and quote character ", the header reads
                    ' "仕入先コード","仕入先名１" and so on for the chosen columns.
                    strBuff = ""
                    For i = 0 To PI_OutList.Count - 1
                        If i <> 0 Then strBuff += PI_Kugiri
                        strBuff += PI_Kakomi & PI_OutList(i).JpnColNm & PI_Kakomi
                    Next
                    sw.WriteLine(strBuff)
                End If

                With ds.Tables(0)

                    ' The row count is handed to the progress window before the row loop, as 1 was
                    ' before the fetch.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                    For i = 0 To .Rows.Count - 1
                        strBuff = ""
                        For j = 0 To PI_OutList.Count - 1
                            ' The delimiter goes before every field except the first, so a line
                            ' never begins or ends with one.
                            If j <> 0 Then strBuff += PI_Kugiri
                            strColumn = PI_OutList(j).SqlColNm
                            ' Columns are matched by their display name from CreateKoumokuList; a
                            ' matched column is written as a converted name and, unlike the Case
                            ' Else text path, is not wrapped in the quote character.
                            Select Case PI_OutList(j).JpnColNm          'コンバートするもの
                                Case "国内/海外区分"
                                    ' A null here makes CInt throw, which ends the whole export
                                    ' through the Catch below.
                                    If CInt(.Rows(i)(strColumn)) = 1 Then
                                        strBuff += ("海外")
                                    Else
                                        strBuff += ("国内")
                                    End If

                                Case "仕入先種別"
                                    strBuff += MstDef.GetValListNm(m_listSirskSyubetu, CStr(.Rows(i)(strColumn)))

                                Case "締切形式"
                                    ' Closing type 0 becomes monthly, 1 weekly and any other value
                                    ' pay-per-transaction.
                                    If CInt(.Rows(i)(strColumn)) = 0 Then
                                        strBuff += ("月締め")
                                    ElseIf CInt(.Rows(i)(strColumn)) = 1 Then
                                        strBuff += ("週締め")
                                    Else
                                        strBuff += ("都度支払")
                                    End If

                                Case "税処理区分"
                                    strBuff += MstDef.GetValListNm(m_listTaxProcFl, CStr(.Rows(i)(strColumn)))
                                Case "税端数区分"
                                    strBuff += MstDef.GetValListNm(m_listTaxHsuFl, CStr(.Rows(i)(strColumn)))
                                Case "金額端数区分"
                                    strBuff += MstDef.GetValListNm(m_listKngHsuFL, CStr(.Rows(i)(strColumn)))
                                Case "単価種類"
                                    strBuff += MstDef.GetValListNm(m_listTkaSyurui, CStr(.Rows(i)(strColumn)))
                                Case "手数料負担区分"
                                    strBuff += MstDef.GetValListNm(m_listTesuuryoFl, CStr(.Rows(i)(strColumn)))

                                Case "使用区分"
                                    ' 1 is written as in use and any other value as not in use.
                                    If CInt(.Rows(i)(strColumn)) = 1 Then
                                        strBuff += "使用する"
                                    Else
                                        strBuff += "使用しない"
                                    End If
                                Case "FB作成区分"
                                    strBuff += MstDef.GetValListNm(m_listFbFl, CStr(.Rows(i)(strColumn)))
                                Case "FB口座種別"
                                    strBuff += MstDef.GetValListNm(m_listFbKozaSyu, CStr(.Rows(i)(strColumn)))
                                Case "自社口座との関係"
                                    strBuff += MstDef.GetValListNm(m_listFbTakoFl, CStr(.Rows(i)(strColumn)))
                                Case "FB手数料計算区分"
                                    strBuff += MstDef.GetValListNm(m_listFbTesuryoFl, CStr(.Rows(i)(strColumn)))
                                Case "FB振込方法"
                                    strBuff += MstDef.GetValListNm(m_listFbFuriHouFl, CStr(.Rows(i)(strColumn)))

                                Case Else
                                    ' Numeric columns go through Format with the column's
                                    ' FormatStr and without quotes; a null is formatted as 0, so a
                                    ' blank number appears as a formatted zero.
                                    If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                        If Not .Rows(i).IsNull(strColumn) Then
                                            strBuff += Format(.Rows(i)(strColumn), PI_OutList(j).FormatStr)
                                        Else
                                            strBuff += Format(0, PI_OutList(j).FormatStr)
                                        End If
                                    Else
                                        If Not .Rows(i).IsNull(strColumn) Then
                                            ' Text values are trimmed, CR-LF pairs become spaces
                                            ' so a value cannot split the line, and the quote
                                            ' character is doubled inside the value. With quote "
                                            ' the value A"B becomes "A""B".
                                            strBuff += PI_Kakomi & Replace(Replace(Trim(.Rows(i)(strColumn)), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                        Else
                                            ' A null text value is written as an empty quoted
                                            ' pair, for example "" when the quote character is a
                                            ' double quote.
                                            strBuff += PI_Kakomi & PI_Kakomi
                                        End If
                                    End If
                            End Select
                        Next
                        ' Each line is written only after all of its columns are built.
                        sw.WriteLine(strBuff)

                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' Cancel is checked after every written line.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With
            End Using
            ' The DataSet is released here on success; Finally repeats this only when an early
            ' exit or an error left it set.
            ds.Dispose()
            ds = Nothing
            retc = 0
        Catch oExcept As System.Exception
            Dim oST As StackTrace = New StackTrace(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                oST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                oST.GetFrame(0).GetMethod.Name
        Finally
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        ' Returned after the Finally cleanup, so the progress window is already closed when the
        ' caller shows the message.
        MakeTxt = retc
    End Function

    '--------------------------------------------------------------------------------------------
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),
                          ByRef PI_FileNm As String,
                          ByRef PO_ErrMsg As String) As Integer
        ' Writes the fetched rows to a new xlsx file with OfficeOpenXml: a header row of display
        ' names, one row per record, number formats set per column and auto-fitted widths, after
        ' which the saved file is opened. Returns 0 on success and -255 otherwise, with the reason
        ' in PO_ErrMsg.
        Dim ds As DataSet = Nothing
        Dim sts As Integer
        Dim ExcelFileInfo As System.IO.FileInfo
        Dim xlPackage As ExcelPackage = Nothing
        Dim xlWorksheet As ExcelWorksheet
        Dim iX As Integer
        Dim strColumn As String
        Dim strValue As String
        ' Set to 0 only after the file has been saved and opened.
        Dim retc As Integer = -255

        Try
            PO_ErrMsg = ""

            Me.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()
            ds = New DataSet
            ' Same fetch and status handling as MakeTxt.
            sts = MDL_M42_Main.m_clsSirsk.GetSirsk(ds, "", PO_ErrMsg)
            If sts < 0 Then
                Exit Try
            ElseIf sts = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' An existing file is deleted and the FileInfo recreated so its cached state reflects
            ' the deletion; the package then starts from an empty workbook instead of loading the
            ' old file.
            ExcelFileInfo = New System.IO.FileInfo(PI_FileNm)
            If ExcelFileInfo.Exists Then
                ExcelFileInfo.Delete()
                ExcelFileInfo = New System.IO.FileInfo(PI_FileNm)
            End If
            xlPackage = New ExcelPackage(ExcelFileInfo)

            ' All output goes to a single sheet named Sheet1.
            xlWorksheet = xlPackage.Workbook.Worksheets.Add("Sheet1")

            'タイトル行
            'カラム情報

            iX = 1
            For i As Integer = 0 To PI_OutList.Count - 1
                ' Row 1 holds the display names; worksheet cells are 1-based, so list index i maps
                ' to column i + 1.
                xlWorksheet.Cells(iX, i + 1).Value = PI_OutList(i).JpnColNm
                xlWorksheet.Column(i + 1).Style.Font.Name = "Meiryo UI"
                ' Styles are set on whole columns: the font for every cell, and the number format,
                ' which is the entry's FormatStr for xlGeneral entries that have one and the text
                ' format "@" for all others.
                If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso
                    PI_OutList(i).FormatStr <> "" Then
                    xlWorksheet.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    xlWorksheet.Column(i + 1).Style.Numberformat.Format = "@"
                End If
            Next
            ' Data starts on row 2.
            iX += 1


            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(i)
                    For j As Integer = 0 To PI_OutList.Count - 1
                        strColumn = PI_OutList(j).SqlColNm
                        ' Flag columns are written as names, matched by display name as in
                        ' MakeTxt; here the in-use flag is looked up in m_listSiyoKbn.
                        Select Case PI_OutList(j).JpnColNm          'コンバートするもの
                            Case "国内/海外区分"
                                ' A null makes CInt throw and ends the export through the Catch,
                                ' as in MakeTxt.
                                If CInt(.Item(strColumn)) = 1 Then
                                    strValue = "海外"
                                Else
                                    strValue = "国内"
                                End If
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "仕入先種別"
                                strValue = MstDef.GetValListNm(m_listSirskSyubetu, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "締切形式"
                                If CInt(.Item(strColumn)) = 0 Then
                                    strValue = "月締め"
                                ElseIf CInt(.Item(strColumn)) = 1 Then
                                    strValue = "週締め"
                                Else
                                    strValue = "都度支払"
                                End If
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "税処理区分"
                                strValue = MstDef.GetValListNm(m_listTaxProcFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "税端数区分"
                                strValue = MstDef.GetValListNm(m_listTaxHsuFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "金額端数区分"
                                strValue = MstDef.GetValListNm(m_listKngHsuFL, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "単価種類"
                                strValue = MstDef.GetValListNm(m_listTkaSyurui, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "手数料負担区分"
                                strValue = MstDef.GetValListNm(m_listTesuuryoFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "使用区分"
                                strValue = MstDef.GetValListNm(m_listSiyoKbn, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "FB作成区分"
                                strValue = MstDef.GetValListNm(m_listFbFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "FB口座種別"
                                strValue = MstDef.GetValListNm(m_listFbKozaSyu, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "自社口座との関係"
                                strValue = MstDef.GetValListNm(m_listFbTakoFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "FB手数料計算区分"
                                strValue = MstDef.GetValListNm(m_listFbTesuryoFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case "FB振込方法"
                                strValue = MstDef.GetValListNm(m_listFbFuriHouFl, CStr(.Item(strColumn)))
                                xlWorksheet.Cells(iX, j + 1).Value = strValue

                            Case Else
                                ' Numeric entries with a FormatStr are written as Decimal so the
                                ' column format applies, and a null becomes 0; CDec throws on a
                                ' value that is not numeric.
                                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And
                                    PI_OutList(j).FormatStr <> "" Then
                                    If Not .IsNull(strColumn) Then
                                        xlWorksheet.Cells(iX, j + 1).Value = CDec(.Item(strColumn))
                                    Else
                                        xlWorksheet.Cells(iX, j + 1).Value = 0
                                    End If
                                Else
                                    If Not .IsNull(strColumn) Then
                                        ' Everything else is written as trimmed text with CR-LF
                                        ' pairs turned into spaces, and a null becomes an empty
                                        ' string; no quote character is added here.
                                        xlWorksheet.Cells(iX, j + 1).Value = Replace(CStr(.Item(strColumn)).Trim, vbCrLf, " ")
                                    Else
                                        xlWorksheet.Cells(iX, j + 1).Value = ""
                                    End If
                                End If
                        End Select
                    Next
                End With
                ' Moves to the next sheet row after all columns of this record are written.
                iX += 1

                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' A cancel exits before Save, so no file is written; the package is only disposed
                ' in Finally.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next


            ' AutoFit runs once all rows are in. Save writes the file, then COM08_OpenFile opens it
            ' with the program registered for .xlsx.
            xlWorksheet.Cells.AutoFitColumns()
            xlPackage.Save()
            COM08_OpenFile(PI_FileNm)
            ' Reached only after Save and COM08_OpenFile both return without an exception.
            ds.Dispose()
            ds = Nothing
            retc = 0
        Catch oExcept As System.Exception
            Dim oST As StackTrace = New StackTrace(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                oST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                oST.GetFrame(0).GetMethod.Name
        Finally
            ' Cleanup for every path: the DataSet and the package are disposed if still set, and
            ' the progress window is closed with any error from closing ignored.
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            If Not xlPackage Is Nothing Then
                xlPackage.Dispose()
                xlPackage = Nothing
            End If

            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        ' Returns -255 for any failure, cancel or empty result, and 0 only for a saved and opened
        ' file.
        MakeExcel_Direct = retc
    End Function

End Class
