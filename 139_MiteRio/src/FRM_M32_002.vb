' Prints, previews or exports customer master records selected by a customer code range and an
' optional in-use filter. Print and preview fill a template workbook through the VBReport
' component in ReportPrint; the Excel and text buttons share btnExcel_Click, which asks for output
' columns and a file name and then calls MakeExcel_Direct or MakeTxt. Each output path calls
' SetJoken first, so that m_clsToksk.GetToksk reads the current screen conditions, and each opens
' its own progress form in m_frmSyori and closes it in Finally. Report layout values load from the
' program INI file at startup and are saved back only by the apply button.
Imports OfficeOpenXml
Imports System.Text
Imports System.IO

''' <summary>
''' 共通-マスタ 得意先登録 印刷・出力設定画面
''' </summary>
''' <remarks></remarks>

Public Class FRM_M32_002
    ''' <summary>
    ''' Built-in layout used when an INI key is missing or not numeric, and restored by
    ''' btnSyukkaVal_Click. With 6, 3 and 68, records start at rows 6, 9, …, 66, which is 21
    ''' records, and the next record would start at row 69, which is at or past 68, so it begins a
    ''' new page.
    ''' </summary>
    Private Const C_XLS_ROW_START As Integer = 6      'デフォルトデータ出力開始行
    Private Const C_XLS_ROW_ITEM As Integer = 3       'デフォルト１データ行数
    Private Const C_XLS_ROW_PAGE As Integer = 68      'デフォルト1ページ最大行

    Private Const C_XLS_SHEET_NM As String = "得意先リスト"        'デフォルトシート名
    ''' <summary>
    ''' Shared master-export template. btnExcel_Click refuses both the Excel export and the text
    ''' export when this file is absent from gstrXlsDirNm, even though MakeExcel_Direct builds its
    ''' workbook from scratch.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"    'テンプレートファイル名
    Private Const C_WK_TXTFILE_NM As String = "\wk_得意先.txt"                'ワークテキスト出力ファイル名
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_得意先Exp.txt"         'エクスポート出力ファイル名
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"     'マクロ呼び出し名

    'エクセルデザインタブで設定されている値(m_xxxxx)
    Public m_ExcelTemplateNm As String                'エクセルテンプレートファイル名
    ''' <summary>
    ''' Nothing when the type name cannot be resolved. Load then removes the second tab page and
    ''' disables btnExcel, but btnText stays usable.
    ''' </summary>
    Private m_ExcelType As Type = Nothing             'エクセルタイプへの参照を保持
    ''' <summary>
    ''' These four values feed ReportPrint. They change only at Load and in btnDesignTekiyou_Click,
    ''' so edits typed into the design boxes have no effect on printing until the user applies them.
    ''' </summary>
    Private m_DesignSheetNm As String                 'エクセルワークシート名
    Private m_DesignStartRow As Integer               'データ出力開始行
    Private m_DesignItemRow As Integer                '１データ行数
    Private m_DesignPageRow As Integer                '１ページ行数

    ''' <summary>
    ''' Progress and cancel form shared by ReportPrint, MakeTxt and MakeExcel_Direct. Each of them
    ''' creates a new one, polls CancelClicked after Application.DoEvents, and closes it and sets it
    ''' to Nothing in Finally, so only one exists at a time.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Prepares the screen: the template name, Excel availability, empty search codes and the
    ''' layout values read from the INI section named after this form. Any exception is turned into
    ''' a message that is shown once in Finally.
    ''' </summary>
    Private Sub FRM_M32_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim WkMsg As String = ""
        Dim WkBuf As String = ""
        Try
            'ショートカット登録
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The template name is built from the running program's id and name. For example, id
            ' "M32" and name "得意先登録" give "FkHb_ListFmtM32_得意先登録.xlsx", which ReportPrint and
            ' btnDesignXls_Click look for in gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            'エクセルがインストールされていない場合はエクセルタブを表示しない
            m_ExcelType = System.Type.GetType("Excel.Application, Excel")
            If m_ExcelType Is Nothing Then
                ' The tab is removed by index, so the design tab must stay second in TabPages or
                ' the wrong page disappears.
                TabControl1.TabPages.RemoveAt(1)
                btnExcel.Enabled = False
            End If

            ''検索エリアの初期化
            txtCd1.Text = ""
            txtCd1.CdCheck()
            txtCd2.Text = ""
            txtCd2.CdCheck()
            ' The in-use filter starts checked, so by default SetJoken restricts output to records
            ' whose use flag is on.
            chkSiyoKbn.Checked = True

            'シート名
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", WkBuf) = 0 Then
                ' Unlike the numeric settings below, the sheet name is not validated. Whatever the
                ' INI read returns with status 0 becomes the sheet that ReportPrint passes to
                ' Page.Start.
                m_DesignSheetNm = WkBuf
            Else
                m_DesignSheetNm = C_XLS_SHEET_NM
            End If
            txtDesignSheetNm.Text = m_DesignSheetNm

            ' Shift_JIS is preselected. When the character-code panel is hidden, the user cannot
            ' change it, so MakeTxt always writes Shift_JIS in that case.
            radShift_JIS.Checked = True
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            'データ出力開始行
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", WkBuf) = 0 And IsNumeric(WkBuf) Then
                ' The value is used only when the INI read returns 0 and the text is numeric; a
                ' missing key or text such as "abc" falls back to 6. CInt rounds a value such as
                ' "6.5" to even, giving 6.
                m_DesignStartRow = CInt(WkBuf)
            Else
                m_DesignStartRow = C_XLS_ROW_START
            End If
            txtDesignStartRow.Value = m_DesignStartRow

            '１データ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", WkBuf) = 0 And IsNumeric(WkBuf) Then
                ' Rows per record follow the same rule: a status of 0 plus numeric text, otherwise
                ' 3. ReportPrint adds this amount to both StartRow and InsRow for each record.
                m_DesignItemRow = CInt(WkBuf)
            Else
                m_DesignItemRow = C_XLS_ROW_ITEM
            End If
            txtDesignItemRow.Value = m_DesignItemRow

            '１ページ行数
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", WkBuf) = 0 And IsNumeric(WkBuf) Then
                ' Page row limit follows the same rule, otherwise 68. ReportPrint compares each
                ' record's start row against it to decide page breaks.
                m_DesignPageRow = CInt(WkBuf)
            Else
                m_DesignPageRow = C_XLS_ROW_PAGE
            End If
            txtDesignPageRow.Value = m_DesignPageRow

            Me.ActiveControl = txtCd1

        Catch ex As Exception
            ' The StackTrace is created inside this method, so frame 0 is this method and not the
            ' line that threw. The message therefore names this form type and this method, and not
            ' the failing callee.
            Dim st As New StackTrace()
            WkMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WkMsg <> "" Then MessageBox.Show(WkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub FRM_M32_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter     'Enterキーでフォーカス移動
                ' Enter moves focus only for controls whose Tag contains the marker text; other
                ' controls keep their normal Enter handling. CStr of a missing Tag gives an empty
                ' string, so InStr returns 0 for such controls.
                If InStr(CStr(Me.ActiveControl.Tag), "Enter移動する") <> 0 Then
                    e.Handled = True
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.Escape    'Escapeで閉じる
                e.Handled = True
                ' Escape reuses the close button handler with Nothing arguments, which only closes
                ' the form.
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' The code range is logged before printing, whether or not the report later succeeds or is
        ' cancelled.
        FK01.FK01_WriteOpeLog("プレビュー", "得意先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
        ReportPrint(True)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        FK01.FK01_WriteOpeLog("印刷", "得意先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
        ReportPrint(False)
    End Sub

#Region "エクセルレポート"    'エクセル出力-------------------------
    '------------------------------------------------------------------------------------------------------------------------
    ' [ ﾌｧﾝｸｼｮﾝ名 ]
    '
    '   ReportPrint
    '
    ' [ 機能 ]
    '
    '   得意先登録のデータをエクセルにテンプレート出力する(レポート機能利用)
    '
    ' [ 戻り値 ]
    '
    '   
    '------------------------------------------------------------------------------------------------------------------------
    Protected Sub ReportPrint(ByVal PI_IsPreview As Boolean)
        ' WkMsg collects both validation messages and exception text. Every Exit Sub in the Try
        ' still passes through Finally, which shows any non-empty message.
        Dim WkMsg As String = ""                        'エラーメッセージ編集
        Dim r As Integer    'データ行位置
        Dim StartRow As Integer    'ページ出力開始行位置
        Dim InsRow As Integer    '挿入行位置

        Try
            'デザインファイルチェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                WkMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            'データ取得、出力用のフォームを表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            ' Setting a maximum of 1 stops the blinking indicator before the retrieval step
            ' starts.
            m_frmSyori.SetBarValue(1, 0, 0)       'ブラフ中の点滅を停止させる

            '抽出条件をクラスにセット
            SetJoken()


            '得意先マスタの該当データを取得する
            Dim WkList_Toksk As New List(Of CLS_M32_Toksk.gtypToksk)
            Dim ret As Integer
            ' GetToksk fills the list from the conditions that SetJoken just stored. A negative
            ' return means it failed and left its own text in WkMsg; 15 means no rows matched; any
            ' other value continues.
            ret = m_clsToksk.GetToksk(WkList_Toksk, WkMsg)
            If ret < 0 Then
                'エラー発生
                Exit Sub
            ElseIf ret = 15 Then
                WkMsg = "出力するデータがありません"
                Exit Sub
            End If
            ' Marks the retrieval step as done on the first bar. DoEvents then lets a pending
            ' cancel click be processed before CancelClicked is checked.
            m_frmSyori.CountUp(0)           '1件目のデータ有り
            Application.DoEvents()          'メッセージポンプ
            If m_frmSyori.CancelClicked Then
                WkMsg = "処理を中止しました。"
                Exit Sub
            End If


            With XlsxReport1
                ' The second bar's maximum is the record count. It is advanced once per record in
                ' the loop below.
                m_frmSyori.SetBarValue(WkList_Toksk.Count, 0, 0)

                'レポートファイルを指定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' The document name given here must match the one passed to GetDocument after
                ' Report.End. Otherwise the preview receives a different document.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "得意先登録")
                .Report.File()                        'シートをコピーする

                ' Starts output on the configured design sheet with suffix "1". If that sheet name
                ' is not in the template, the component reports an error through
                ' XlsxReport1_Error.
                .Page.Start(m_DesignSheetNm, "1")     'シート名の再設定(番号付きにする)

                .Page.Repeat(1)                       'ページをリピートにしておく

                ' StartRow tracks the sheet row, and is used only for the page-break test. InsRow
                ' is the offset from each placeholder cell's template row, and is what Cell
                ' receives.
                StartRow = m_DesignStartRow
                InsRow = 0

                '出力データをセット
                For r = 0 To WkList_Toksk.Count - 1
                    '行位置の計算
                    If r <> 0 Then
                        ' Worked example with 6/3/68: r=0 writes at StartRow 6, InsRow 0; r=20
                        ' reaches StartRow 66, InsRow 60; r=21 gives 69, which is at or past 68,
                        ' so a new page starts and the values reset to 6 and 0.
                        StartRow = StartRow + m_DesignItemRow
                        InsRow = InsRow + m_DesignItemRow
                    End If
                    ' The r <> 0 guard keeps the first record on page one whatever the settings
                    ' are. If the start row is already at or past the page row, every later record
                    ' triggers the break and gets its own page.
                    If r <> 0 And StartRow >= m_DesignPageRow Then
                        'ページ改行する条件になった
                        StartRow = m_DesignStartRow

                        ' Moves to the next page and sets the repeat block again, this time with
                        ' the page row count, before any cells are written there. That is why the
                        ' offset resets to 0.
                        .Page.Next(True)
                        .Page.Repeat(1, m_DesignPageRow)
                        StartRow = m_DesignStartRow
                        InsRow = 0
                    End If

                    'データをセット

                    '一覧印刷設定-用
                    .Cell("**得意先コード", 0, InsRow).Value = WkList_Toksk(r).CD
                    .Cell("**得意先カナ", 0, InsRow).Value = WkList_Toksk(r).KM
                    .Cell("**得意先名１", 0, InsRow).Value = WkList_Toksk(r).NM1
                    .Cell("**得意先名２", 0, InsRow).Value = WkList_Toksk(r).NM2
                    .Cell("**郵便番号", 0, InsRow).Value = WkList_Toksk(r).POST_NO
                    .Cell("**住所１", 0, InsRow).Value = WkList_Toksk(r).ADR1
                    .Cell("**住所２", 0, InsRow).Value = WkList_Toksk(r).ADR2
                    .Cell("**住所３", 0, InsRow).Value = WkList_Toksk(r).ADR3
                    .Cell("**住所４", 0, InsRow).Value = WkList_Toksk(r).ADR4
                    .Cell("**営業担当者略名", 0, InsRow).Value = WkList_Toksk(r).EIG_TNT_RM
                    .Cell("**電話番号", 0, InsRow).Value = WkList_Toksk(r).TELNO
                    .Cell("**FAX", 0, InsRow).Value = WkList_Toksk(r).FAXNO
                    .Cell("**敬称", 0, InsRow).Value = WkList_Toksk(r).KEISYO_NM
                    .Cell("**得意先略名", 0, InsRow).Value = WkList_Toksk(r).RM
                    .Cell("**メールアドレス", 0, InsRow).Value = WkList_Toksk(r).MAIL
                    .Cell("**URL", 0, InsRow).Value = WkList_Toksk(r).URL
                    .Cell("**先方担当者", 0, InsRow).Value = WkList_Toksk(r).GOTANTOU
                    .Cell("**弥生補助", 0, InsRow).Value = WkList_Toksk(r).YAYOI_HJO
                    .Cell("**奉行取引先", 0, InsRow).Value = WkList_Toksk(r).BUGYO_TORISK
                    .Cell("**大蔵大臣補助", 0, InsRow).Value = WkList_Toksk(r).DAIJIN_HJO

                    .Cell("**地区コード", 0, InsRow).Value = WkList_Toksk(r).TIKU_CD
                    .Cell("**地区名", 0, InsRow).Value = WkList_Toksk(r).TIKU_NM

                    '締切形式 0:月締め 1:週締め 2:都度請求
                    If WkList_Toksk(r).SIME_TYPE = 0 Then
                        .Cell("**締切形式", 0, InsRow).Value = "月締"
                    ElseIf WkList_Toksk(r).SIME_TYPE = FKDef.genmSimeType.Syu Then
                        .Cell("**締切形式", 0, InsRow).Value = "週締"
                    Else
                        .Cell("**締切形式", 0, InsRow).Value = "都度請求"
                    End If

                    .Cell("**回収方法コード都度請求用", 0, InsRow).Value = WkList_Toksk(r).KAISYU_CD_TUDO
                    .Cell("**回収方法名都度請求用", 0, InsRow).Value = WkList_Toksk(r).KAISYU_NM_TUDO
                    .Cell("**締日１", 0, InsRow).Value = WkList_Toksk(r).SIME_YMD1
                    .Cell("**回収方法コード１", 0, InsRow).Value = WkList_Toksk(r).KAISYU_CD1
                    .Cell("**回収方法名１", 0, InsRow).Value = WkList_Toksk(r).KAISYU_NM1
                    .Cell("**締日２", 0, InsRow).Value = WkList_Toksk(r).SIME_YMD2
                    .Cell("**回収方法コード２", 0, InsRow).Value = WkList_Toksk(r).KAISYU_CD2
                    .Cell("**回収方法名２", 0, InsRow).Value = WkList_Toksk(r).KAISYU_NM2
                    .Cell("**締日３", 0, InsRow).Value = WkList_Toksk(r).SIME_YMD3
                    .Cell("**回収方法コード３", 0, InsRow).Value = WkList_Toksk(r).KAISYU_CD3
                    .Cell("**回収方法名３", 0, InsRow).Value = WkList_Toksk(r).KAISYU_NM3
                    .Cell("**中間決算月日", 0, InsRow).Value = WkList_Toksk(r).CHUKET_MD
                    .Cell("**中間決算回収方法コード", 0, InsRow).Value = WkList_Toksk(r).CHUKET_KAISYU_CD
                    .Cell("**中間決算回収方法名", 0, InsRow).Value = WkList_Toksk(r).CHUKET_KAISYU_NM
                    .Cell("**本決算月日", 0, InsRow).Value = WkList_Toksk(r).HONKET_MD
                    .Cell("**本決算回収方法コード", 0, InsRow).Value = WkList_Toksk(r).HONKET_KAISYU_CD
                    .Cell("**本決算回収方法名", 0, InsRow).Value = WkList_Toksk(r).HONKET_KAISYU_NM
                    ' Coded flags are converted to display names by looking up the code, as a
                    ' string, in the matching value list. This is why the list must hold every
                    ' code that can be stored in that column.
                    .Cell("**手数料負担区分", 0, InsRow).Value = MstDef.GetValListNm(m_listTesuuryoFl, CStr(WkList_Toksk(r).TESUURYO_FL))
                    .Cell("**手形サイト", 0, InsRow).Value = WkList_Toksk(r).TEGATA_SITE
                    .Cell("**納品書種類", 0, InsRow).Value = MstDef.GetValListNm(m_listNhnPrnFl, CStr(WkList_Toksk(r).NHN_PRN_FL))

                    '運送会社コード(2018/3/19追加)
                    .Cell("**運送会社コード", 0, InsRow).Value = WkList_Toksk(r).UNSOU_CD

                    '運送会社名(2018/3/19追加)
                    .Cell("**運送会社名", 0, InsRow).Value = WkList_Toksk(r).UNSOU_NM

                    .Cell("**送付元コード", 0, InsRow).Value = WkList_Toksk(r).SOUFU_CD      'SOUFU_CD 送付元処理修正_20150513
                    .Cell("**送付元略名", 0, InsRow).Value = WkList_Toksk(r).SOUFU_RM        'SOUFU_RM 送付元処理修正_20150513

                    .Cell("**請求書種類", 0, InsRow).Value = MstDef.GetValListNm(m_listSekPrnFl, CStr(WkList_Toksk(r).SEK_PRN_FL))
                    .Cell("**海外文書(受注)", 0, InsRow).Value = MstDef.GetValListNm(m_listGaiJyuPrnFl, CStr(WkList_Toksk(r).GAI_JYU_PRN_FL))

                    .Cell("**得意先種別", 0, InsRow).Value = MstDef.GetValListNm(m_listTokskSyubetu, CStr(WkList_Toksk(r).TOKSK_SYUBETU))
                    .Cell("**得意先区分１", 0, InsRow).Value = WkList_Toksk(r).TOKSK_KBN1
                    .Cell("**得意先区分２", 0, InsRow).Value = WkList_Toksk(r).TOKSK_KBN2
                    .Cell("**得意先区分３", 0, InsRow).Value = WkList_Toksk(r).TOKSK_KBN3
                    .Cell("**得意先区分４", 0, InsRow).Value = WkList_Toksk(r).TOKSK_KBN4
                    .Cell("**得意先区分５", 0, InsRow).Value = WkList_Toksk(r).TOKSK_KBN5

                    .Cell("**金額端数区分", 0, InsRow).Value = MstDef.GetValListNm(m_listKngHsuFl, CStr(WkList_Toksk(r).KNG_HSU_FL))
                    .Cell("**事業所コード", 0, InsRow).Value = WkList_Toksk(r).JIGYOU_CD
                    .Cell("**事業所略名", 0, InsRow).Value = WkList_Toksk(r).JIGYOU_RM
                    .Cell("**営業担当者コード", 0, InsRow).Value = WkList_Toksk(r).EIG_TNT_CD
                    ' The domestic/foreign flag is written raw here, while both file exports
                    ' convert 1 to 海外 and any other value to 国内.
                    .Cell("**国内/海外区分", 0, InsRow).Value = WkList_Toksk(r).GAIKOKU_FL
                    .Cell("**得意先分類コード１", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_CD1
                    .Cell("**得意先分類名１", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_NM1
                    .Cell("**得意先分類コード２", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_CD2
                    .Cell("**得意先分類名２", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_NM2
                    .Cell("**得意先分類コード３", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_CD3
                    .Cell("**得意先分類名３", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_NM3
                    .Cell("**得意先分類コード４", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_CD4
                    .Cell("**得意先分類名４", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_NM4
                    .Cell("**得意先分類コード５", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_CD5
                    .Cell("**得意先分類名５", 0, InsRow).Value = WkList_Toksk(r).TOKSK_BNR_NM5
                    .Cell("**請求先コード", 0, InsRow).Value = WkList_Toksk(r).SEQSK_CD
                    .Cell("**請求先略名", 0, InsRow).Value = WkList_Toksk(r).SEQSK_RM
                    .Cell("**入金グループ", 0, InsRow).Value = WkList_Toksk(r).NYUKIN_GRP_KBN
                    .Cell("**単価種類", 0, InsRow).Value = MstDef.GetValListNm(m_listTkaSyurui, CStr(WkList_Toksk(r).TKA_SYURUI))
                    .Cell("**単価掛率", 0, InsRow).Value = WkList_Toksk(r).TKA_KAKE_RATE
                    .Cell("**税処理区分", 0, InsRow).Value = MstDef.GetValListNm(m_listTaxProcFl, CStr(WkList_Toksk(r).TAX_PROC_FL))
                    .Cell("**税端数区分", 0, InsRow).Value = MstDef.GetValListNm(m_listTaxHsuFl, CStr(WkList_Toksk(r).TAX_HSU_FL))
                    .Cell("**口座コード", 0, InsRow).Value = WkList_Toksk(r).KOZA_CD
                    .Cell("**口座名", 0, InsRow).Value = WkList_Toksk(r).KOZA_NM
                    .Cell("**相殺仕入先コード", 0, InsRow).Value = WkList_Toksk(r).SOUSAI_SIRSK_CD
                    .Cell("**相殺仕入先略名", 0, InsRow).Value = WkList_Toksk(r).SOUSAI_SIRSK_RM
                    .Cell("**振込依頼人名", 0, InsRow).Value = WkList_Toksk(r).IRAININ_NM
                    ' The FB transfer request prints する only for 1; every other value, including
                    ' 0, prints しない.
                    .Cell("**FB振替依頼", 0, InsRow).Value = If(WkList_Toksk(r).JIDO_HIKI_YOUHI = 1, "する", "しない")
                    .Cell("**引落口座指定", 0, InsRow).Value = MstDef.GetValListNm(m_listJidoHikiKozaFl, CStr(WkList_Toksk(r).JIDO_HIKI_KOZA_FL))
                    .Cell("**引落銀行コード", 0, InsRow).Value = WkList_Toksk(r).JIDO_BANK_CD
                    .Cell("**引落銀行名", 0, InsRow).Value = WkList_Toksk(r).JIDO_BANK_NM
                    .Cell("**引落支店コード", 0, InsRow).Value = WkList_Toksk(r).JIDO_SITEN_CD
                    .Cell("**引落支店名", 0, InsRow).Value = WkList_Toksk(r).JIDO_SITEN_NM
                    .Cell("**引落口座種別", 0, InsRow).Value = MstDef.GetValListNm(m_listJidoKozaSyu, CStr(WkList_Toksk(r).JIDO_KOZA_SYU))
                    .Cell("**引落口座番号", 0, InsRow).Value = WkList_Toksk(r).JIDO_KOZA_NO
                    .Cell("**引落口座名義", 0, InsRow).Value = WkList_Toksk(r).JIDO_MEIGI
                    .Cell("**通貨コード", 0, InsRow).Value = WkList_Toksk(r).TUKA_CD
                    .Cell("**通貨名", 0, InsRow).Value = WkList_Toksk(r).TUKA_NM
                    .Cell("**与信常備終了日", 0, InsRow).Value = WkList_Toksk(r).YSN_T_DAY
                    .Cell("**与信常備限度額", 0, InsRow).Value = WkList_Toksk(r).YSN_T_GAK
                    .Cell("**与信臨時終了日", 0, InsRow).Value = WkList_Toksk(r).YSN_R_DAY
                    .Cell("**与信臨時限度額", 0, InsRow).Value = WkList_Toksk(r).YSN_R_GAK
                    .Cell("**備考", 0, InsRow).Value = WkList_Toksk(r).BIKOU
                    .Cell("**備考2", 0, InsRow).Value = WkList_Toksk(r).BIKOU2
                    .Cell("**備考3", 0, InsRow).Value = WkList_Toksk(r).BIKOU3
                    ' The use flag is compared with the SiyoOn enum value; anything else prints as
                    ' 使用しない.
                    If WkList_Toksk(r).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                        .Cell("**使用区分", 0, InsRow).Value = "使用する"
                    Else
                        .Cell("**使用区分", 0, InsRow).Value = "使用しない"
                    End If

                    .Cell("**登録日時", 0, InsRow).Value = WkList_Toksk(r).TRK_YMD
                    .Cell("**更新日時", 0, InsRow).Value = WkList_Toksk(r).MNT_YMD
                    .Cell("**入力担当者コード", 0, InsRow).Value = WkList_Toksk(r).INPMAN
                    .Cell("**入力担当者名", 0, InsRow).Value = WkList_Toksk(r).INPMAN_NM
                    .Cell("**更新回数", 0, InsRow).Value = WkList_Toksk(r).CNTER

                    '出力データ取得件数をカウントアップ
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()          'メッセージポンプ
                    If m_frmSyori.CancelClicked Then
                        WkMsg = "処理を中止しました。"
                        Exit Sub
                    End If

                Next


                ' The page and report must end before GetDocument can hand the finished document
                ' to the preview form.
                .Page.End()
                .Report.End()

                'プレビューファイル編集
                Dim wPreview As New FRM_COM01_Preview("得意先登録", FK01.gstrMyTmpDirNm & "\得意先登録", "")
                wPreview.SetDocument(XlsxReport1.GetDocument("得意先登録"))

                'プレビュー表示
                If PI_IsPreview Then
                    ' Preview shows a modal dialog. Print sends the document straight to the
                    ' printer through the same form without showing it.
                    wPreview.ShowDialog(Me)
                Else
                    wPreview.PrintDirect()          'プレビューフォームで直接印刷(勝手に印刷)
                End If

                wPreview.Dispose()
                wPreview = Nothing
            End With

            '■■■■■■■処理終了■■■■■■■
        Catch ex As Exception
            Dim st As New StackTrace()
            WkMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Enabled state and cursor are reset on every exit path, including validation exits
            ' and exceptions.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Try
                ' Ending again covers exits from the middle of the report, such as a cancel or an
                ' exception. Any error from a repeated or invalid End is swallowed so that it
                ' cannot replace the message collected above.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            'データ取得、出力用のフォームを閉じる
            Try
                ' The progress form is closed even after an exception. A failure while closing is
                ' ignored so that the collected message is still shown.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            If WkMsg <> "" Then
                'エラーメッセージがある場合は表示
                MessageBox.Show(WkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 抽出条件を(クラス変数)m_clsToksk.m_Jokenへセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetJoken()
        ' Initialize runs first, so conditions from an earlier run do not carry over. The code
        ' boxes are copied as typed, including empty strings, and SiyoKbn is set only when the box
        ' is checked; otherwise it keeps whatever Initialize gave it.
        With m_clsToksk
            .m_Joken.Initialize()
            .m_Joken.Cd1 = txtCd1.Text
            .m_Joken.Cd2 = txtCd2.Text

            If chkSiyoKbn.Checked Then
                .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
            End If
        End With
    End Sub


    ' [ ﾌｧﾝｸｼｮﾝ名 ]
    '
    '   XlsReport VBReport.Error
    '
    ' [ 機能 ]
    '
    '   Report エラー処理
    '
    ' [ 戻り値 ]
    '
    '   なし
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' A missing font is ignored so that output continues with substitution. Any other
        ' component error becomes an exception carrying the component's error number and message,
        ' which ReportPrint's Catch turns into the displayed message.
        If (XlsxReport1.ErrorNo = AdvanceSoftware.VBReport.ErrorNo.FontNotFound) Then
            Return
        End If
        Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString & ")" & vbCrLf & XlsxReport1.ErrorMessage)
    End Sub
#End Region

    'デザイン-----------------------------
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs) Handles btnDesignXls.Click
        ' Opens the design template itself so the user can edit placeholders or the layout. The
        ' path is the same one that ReportPrint checks.
        COM08_OpenFile(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub

    '出荷時に戻す
    Private Sub btnSyukkaVal_Click(sender As Object, e As EventArgs) Handles btnSyukkaVal.Click
        ' Resets only the input boxes. The m_Design fields and the INI file keep their old values
        ' until the apply button is pressed.
        txtDesignSheetNm.Text = C_XLS_SHEET_NM
        txtDesignStartRow.Value = C_XLS_ROW_START
        txtDesignItemRow.Value = C_XLS_ROW_ITEM
        txtDesignPageRow.Value = C_XLS_ROW_PAGE
    End Sub

    '適用ボタン
    Private Sub btnDesignTekiyou_Click(sender As Object, e As EventArgs) Handles btnDesignHozon.Click
        ' The apply button copies the boxes into the fields used by ReportPrint, then saves them
        ' under the same keys that Load reads. Convert.ToInt32 rounds any fractional value to
        ' even, so 6.5 is stored as 6.
        m_DesignSheetNm = Trim(txtDesignSheetNm.Text)
        m_DesignStartRow = Convert.ToInt32(txtDesignStartRow.Value.Value)
        m_DesignItemRow = Convert.ToInt32(txtDesignItemRow.Value.Value)
        m_DesignPageRow = Convert.ToInt32(txtDesignPageRow.Value.Value)

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", CStr(m_DesignStartRow))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", CStr(m_DesignItemRow))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", CStr(m_DesignPageRow))
    End Sub

#Region "エクセル出力(得意先登録)"
    ''' <summary>
    ''' One handler serves both export buttons. The sender's control name chooses between the Excel
    ''' and text output types of MasterOutputForm and chooses the generator that is called later.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click

        Dim WkMsg As String = ""                        'エラーメッセージ編集
        Dim obj_FRM_FK09_001 As MasterOutputForm = Nothing
        Dim iPosi As Integer = 0

        Try

            '----------------------------------------------------
            '出力ファイルの確認ダイアログ表示(戻り値で分岐)
            '----------------------------------------------------
            '①データ抽出条件(得意先範囲指定)入力エリア有り
            '②出力列全選択/解除
            '③出力列選択エリア(なし)
            '④出力ファイル選択エリア有り

            'マスタ出力用テンプレートファイルのチェック-------------------------------------------------------------
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' Both exports require the shared master template in gstrXlsDirNm. If it is
                ' missing, the handler stops before any dialog is shown.
                WkMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' The Name comparison is exact, so renaming btnExcel would send Excel clicks down the
            ' text path.
            If (CType(sender, Control)).Name = "btnExcel" Then
                '出力ファイル確認ダイアログ表示
                obj_FRM_FK09_001 = New MasterOutputForm(MstDef.defMstOutListType.Excel, "得意先")
            Else
                '出力ファイル確認ダイアログ表示
                obj_FRM_FK09_001 = New MasterOutputForm(MstDef.defMstOutListType.Text, "得意先")
            End If

            '出力列の初期生成を行う
            CreateKoumokuList(obj_FRM_FK09_001.m_List)

            ' The dialog works on the column list built by CreateKoumokuList. Cancel disposes the
            ' dialog and returns without writing anything.
            If obj_FRM_FK09_001.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                'OKボタンで戻ってきた
            Else
                'キャンセルボタンで戻ってきた
                obj_FRM_FK09_001.Dispose()
                obj_FRM_FK09_001 = Nothing
                Exit Sub
            End If

            '出力するため既に出力ファイルが存在する場合は削除
            Try
                ' File.Delete does nothing when the file does not exist, so only real failures,
                ' such as a locked file or a denied path, stop the export with a message.
                File.Delete(obj_FRM_FK09_001.m_FileName)
            Catch ex As Exception
                WkMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            If (CType(sender, Control)).Name = "btnExcel" Then
                FK01.FK01_WriteOpeLog("エクセル", "得意先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
                ' Only the columns the user selected (m_SelCol) are passed, in dialog order. A
                ' negative result means MakeExcel_Direct already put the reason into WkMsg, which
                ' Finally shows.
                iPosi = MakeExcel_Direct(obj_FRM_FK09_001.m_SelCol, obj_FRM_FK09_001.m_FileName, WkMsg)
                If iPosi < 0 Then
                    Exit Sub
                End If
            Else
                'テキストファイル生成----
                FK01.FK01_WriteOpeLog("テキスト", "得意先コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
                ' The text export also takes the heading-row flag, the delimiter and the enclosing
                ' character chosen in the dialog.
                iPosi = MakeTxt(obj_FRM_FK09_001.m_SelCol, obj_FRM_FK09_001.m_FileName, obj_FRM_FK09_001.m_ColTitle, obj_FRM_FK09_001.Delimiter, obj_FRM_FK09_001.m_Kakomi, WkMsg)
                If iPosi < 0 Then
                    Exit Sub
                End If

                ' Only the text path reports completion here. The Excel path opens the saved
                ' workbook instead.
                MessageBox.Show("出力しました", "得意先登録", MessageBoxButtons.OK)
            End If

            '■■■■■■■処理終了■■■■■■■

        Catch ex As Exception

            Dim st As New StackTrace()
            WkMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            ' The dialog is disposed on every path, including after an exception.
            If Not obj_FRM_FK09_001 Is Nothing Then
                obj_FRM_FK09_001.Dispose()
                obj_FRM_FK09_001 = Nothing
            End If

            If WkMsg <> "" Then
                'エラーメッセージがある場合は表示
                MessageBox.Show(WkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 得意先登録の出力項目リストを生成
    ''' </summary>
    ''' <param name="PO_KoumokuList">出力データリスト</param>
    ''' <remarks></remarks>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        ' Rebuilds the list of columns offered by the export dialog, in the order they are added.
        ' SqlColNm must match a column in the DataTable that GetToksk returns, and JpnColNm is
        ' both the heading and the key that MakeTxt and MakeExcel_Direct use to pick special
        ' conversions. Every entry starts unchecked.
        Dim T As MstDef.gtypMstListKoumoku
        T = New MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            '得意先コード
            T.Initialize()
            T.JpnColNm = "得意先コード"
            T.SqlColNm = "TOKSK_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先名１
            T.Initialize()
            T.JpnColNm = "得意先名１"
            T.SqlColNm = "TOKSK_NM1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先名２
            T.Initialize()
            T.JpnColNm = "得意先名２"
            T.SqlColNm = "TOKSK_NM2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '敬称
            T.Initialize()
            T.JpnColNm = "敬称"
            T.SqlColNm = "KEISYO_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先略名
            T.Initialize()
            T.JpnColNm = "得意先略名"
            T.SqlColNm = "TOKSK_RM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先ｶﾅ名
            T.Initialize()
            T.JpnColNm = "得意先ｶﾅ名"
            T.SqlColNm = "TOKSK_KM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '郵便番号
            T.Initialize()
            T.JpnColNm = "郵便番号"
            T.SqlColNm = "POST_NO"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '住所１
            T.Initialize()
            T.JpnColNm = "住所１"
            T.SqlColNm = "ADR1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '住所２
            T.Initialize()
            T.JpnColNm = "住所２"
            T.SqlColNm = "ADR2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                '住所３
                T.Initialize()
                T.JpnColNm = "住所３"
                T.SqlColNm = "ADR3"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '住所４
                T.Initialize()
                T.JpnColNm = "住所４"
                T.SqlColNm = "ADR4"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            '電話番号
            T.Initialize()
            T.JpnColNm = "電話番号"
            T.SqlColNm = "TELNO"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            'FAX
            T.Initialize()
            T.JpnColNm = "FAX"
            T.SqlColNm = "FAXNO"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            'メール
            T.Initialize()
            T.JpnColNm = "メール"
            T.SqlColNm = "MAIL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            'URL
            T.Initialize()
            T.JpnColNm = "URL"
            T.SqlColNm = "URL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '先方担当者
            T.Initialize()
            T.JpnColNm = "先方担当者"
            T.SqlColNm = "GOTANTOU"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '備考
            T.Initialize()
            T.JpnColNm = "備考"
            T.SqlColNm = "BIKOU"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '備考2
            T.Initialize()
            T.JpnColNm = "備考2"
            T.SqlColNm = "BIKOU2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '備考3
            T.Initialize()
            T.JpnColNm = "備考3"
            T.SqlColNm = "BIKOU3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先区分１
            T.Initialize()
            T.JpnColNm = "得意先区分１"
            T.SqlColNm = "TOKSK_KBN1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先区分２
            T.Initialize()
            T.JpnColNm = "得意先区分２"
            T.SqlColNm = "TOKSK_KBN2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先区分３
            T.Initialize()
            T.JpnColNm = "得意先区分３"
            T.SqlColNm = "TOKSK_KBN3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先区分４
            T.Initialize()
            T.JpnColNm = "得意先区分４"
            T.SqlColNm = "TOKSK_KBN4"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先区分５
            T.Initialize()
            T.JpnColNm = "得意先区分５"
            T.SqlColNm = "TOKSK_KBN5"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '事業所コード
            T.Initialize()
            T.JpnColNm = "事業所コード"
            T.SqlColNm = "JIGYOU_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '事業所略名
            T.Initialize()
            T.JpnColNm = "事業所略名"
            T.SqlColNm = "JIGYOU_RM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類コード１
            T.Initialize()
            T.JpnColNm = "得意先分類コード１"
            T.SqlColNm = "TOKSK_BNR_CD1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類名１
            T.Initialize()
            T.JpnColNm = "得意先分類名１"
            T.SqlColNm = "TOKSK_BNR_NM1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類コード２
            T.Initialize()
            T.JpnColNm = "得意先分類コード２"
            T.SqlColNm = "TOKSK_BNR_CD2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類名２
            T.Initialize()
            T.JpnColNm = "得意先分類名２"
            T.SqlColNm = "TOKSK_BNR_NM2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類コード３
            T.Initialize()
            T.JpnColNm = "得意先分類コード３"
            T.SqlColNm = "TOKSK_BNR_CD3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類名３
            T.Initialize()
            T.JpnColNm = "得意先分類名３"
            T.SqlColNm = "TOKSK_BNR_NM3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類コード４
            T.Initialize()
            T.JpnColNm = "得意先分類コード４"
            T.SqlColNm = "TOKSK_BNR_CD4"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類名４
            T.Initialize()
            T.JpnColNm = "得意先分類名４"
            T.SqlColNm = "TOKSK_BNR_NM4"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類コード５
            T.Initialize()
            T.JpnColNm = "得意先分類コード５"
            T.SqlColNm = "TOKSK_BNR_CD5"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '得意先分類名５
            T.Initialize()
            T.JpnColNm = "得意先分類名５"
            T.SqlColNm = "TOKSK_BNR_NM5"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '営業担当者コード
            T.Initialize()
            T.JpnColNm = "営業担当者コード"
            T.SqlColNm = "EIG_TNT_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '営業担当者略名
            T.Initialize()
            T.JpnColNm = "営業担当者略名"
            T.SqlColNm = "EIG_TNT_RM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                '国内/海外区分
                T.Initialize()
                T.JpnColNm = "国内/海外区分"
                T.SqlColNm = "GAIKOKU_FL"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            '得意先種別
            T.Initialize()
            T.JpnColNm = "得意先種別"
            T.SqlColNm = "TOKSK_SYUBETU"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '地区コード
            T.Initialize()
            T.JpnColNm = "地区コード"
            T.SqlColNm = "TIKU_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '地区名
            T.Initialize()
            T.JpnColNm = "地区名"
            T.SqlColNm = "TIKU_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)


            '請求先コード
            T.Initialize()
            T.JpnColNm = "請求先コード"
            T.SqlColNm = "SEQSK_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '請求先略名
            T.Initialize()
            T.JpnColNm = "請求先略名"
            T.SqlColNm = "SEQSK_RM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '入金グループ
            T.Initialize()
            T.JpnColNm = "入金グループ"
            T.SqlColNm = "NYUKIN_GRP_KBN"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '与信常備終了日
            T.Initialize()
            T.JpnColNm = "与信常備終了日"
            T.SqlColNm = "YSN_T_DAY"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '与信常備限度額
            T.Initialize()
            T.JpnColNm = "与信常備限度額"
            T.SqlColNm = "YSN_T_GAK"
            ' Credit limits are numeric with format "#,##0". The xlsx column gets that number
            ' format, and the text export writes, for example, 1234567 as 1,234,567 without the
            ' enclosing character; a null value becomes 0.
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.SyosuKeta = 0
            T.FormatStr = "#,##0"
            T.checked = CType(False, Boolean)
            .Add(T)

            '与信臨時終了日
            T.Initialize()
            T.JpnColNm = "与信臨時終了日"
            T.SqlColNm = "YSN_R_DAY"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '与信臨時限度額
            T.Initialize()
            T.JpnColNm = "与信臨時限度額"
            T.SqlColNm = "YSN_R_GAK"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.SyosuKeta = 0
            T.FormatStr = "#,##0"
            T.checked = CType(False, Boolean)
            .Add(T)

            '締切形式
            T.Initialize()
            T.JpnColNm = "締切形式"
            T.SqlColNm = "SIME_TYPE"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法コード都度請求用
            T.Initialize()
            T.JpnColNm = "回収方法コード都度請求用"
            T.SqlColNm = "KAISYU_CD_TUDO"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法名都度請求用
            T.Initialize()
            T.JpnColNm = "回収方法名都度請求用"
            T.SqlColNm = "KAISYU_NM_TUDO"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '締日１
            T.Initialize()
            T.JpnColNm = "締日１"
            T.SqlColNm = "SIME_YMD1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法コード１
            T.Initialize()
            T.JpnColNm = "回収方法コード１"
            T.SqlColNm = "KAISYU_CD1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法名１
            T.Initialize()
            T.JpnColNm = "回収方法名１"
            T.SqlColNm = "KAISYU_NM1"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '締日２
            T.Initialize()
            T.JpnColNm = "締日２"
            T.SqlColNm = "SIME_YMD2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法コード２
            T.Initialize()
            T.JpnColNm = "回収方法コード２"
            T.SqlColNm = "KAISYU_CD2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法名２
            T.Initialize()
            T.JpnColNm = "回収方法名２"
            T.SqlColNm = "KAISYU_NM2"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '締日３
            T.Initialize()
            T.JpnColNm = "締日３"
            T.SqlColNm = "SIME_YMD3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '回収方法コード３
            T.Initialize()
            T.JpnColNm = "回収方法コード３"
            T.SqlColNm = "KAISYU_CD3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)


            '回収方法名３
            T.Initialize()
            T.JpnColNm = "回収方法名３"
            T.SqlColNm = "KAISYU_NM3"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '中間決算月日
            T.Initialize()
            T.JpnColNm = "中間決算月日"
            T.SqlColNm = "CHUKET_MD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '中間決算[TAB]回収方法コード
            T.Initialize()
            ' The heading contains a full-width space. Any Case in the exporters that ever matches
            ' this column must use exactly the same text.
            T.JpnColNm = "中間決算　回収方法コード"
            T.SqlColNm = "CHUKET_KAISYU_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '中間決算[TAB]回収方法名
            T.Initialize()
            T.JpnColNm = "中間決算　回収方法名"
            T.SqlColNm = "CHUKET_KAISYU_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '本決算月日
            T.Initialize()
            T.JpnColNm = "本決算月日"
            T.SqlColNm = "HONKET_MD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '本決算[TAB]回収方法コード
            T.Initialize()
            T.JpnColNm = "本決算　回収方法コード"
            T.SqlColNm = "HONKET_KAISYU_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '本決算[TAB]回収方法名
            T.Initialize()
            T.JpnColNm = "本決算　回収方法名"
            T.SqlColNm = "HONKET_KAISYU_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '税処理区分
            T.Initialize()
            T.JpnColNm = "税処理区分"
            T.SqlColNm = "TAX_PROC_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '税端数区分
            T.Initialize()
            T.JpnColNm = "税端数区分"
            T.SqlColNm = "TAX_HSU_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '金額端数区分
            T.Initialize()
            T.JpnColNm = "金額端数区分"
            T.SqlColNm = "KNG_HSU_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '単価種類
            T.Initialize()
            T.JpnColNm = "単価種類"
            T.SqlColNm = "TKA_SYURUI"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '単価掛率
            T.Initialize()
            T.JpnColNm = "単価掛率"
            T.SqlColNm = "TKA_KAKE_RATE"
            ' Marked as general but given no FormatStr here, so both exporters use whatever
            ' FormatStr Initialize leaves. In MakeExcel_Direct an empty format sends the value
            ' down the text branch.
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)

            '納品書発行区分 → 納品書種類
            T.Initialize()
            T.JpnColNm = "納品書種類"
            T.SqlColNm = "NHN_PRN_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '請求書発行区分 → 請求書種類
            T.Initialize()
            T.JpnColNm = "請求書種類"
            T.SqlColNm = "SEK_PRN_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                '海外文書(受注)
                T.Initialize()
                T.JpnColNm = "海外文書(受注)"
                T.SqlColNm = "GAI_JYU_PRN_FL"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            ' Shipping-company, sender, accounting-link and FB transfer columns are offered only
            ' when their feature flag or option is on. This means the column count and order
            ' differ between installations.
            If m_canUseUnsou Then
                '運送会社コード
                T.Initialize()
                T.JpnColNm = "運送会社コード"
                T.SqlColNm = "UNSOU_CD"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '運送会社名
                T.Initialize()
                T.JpnColNm = "運送会社名"
                T.SqlColNm = "UNSOU_NM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If


            If m_canUseSoufu Then
                '送付元コード SOUFU_CD 送付元処理修正_20150513
                T.Initialize()
                T.JpnColNm = "送付元コード"
                T.SqlColNm = "SOUFU_CD"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '送付元略名 SOUFU_RM 送付元処理修正_20150513
                T.Initialize()
                T.JpnColNm = "送付元略名"
                T.SqlColNm = "SOUFU_RM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            '手数料負担区分 TESUURYO_FL 手数料負担区分処理修正_20150513
            T.Initialize()
            T.JpnColNm = "手数料負担区分"
            T.SqlColNm = "TESUURYO_FL"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '手形サイト
            T.Initialize()
            T.JpnColNm = "手形サイト"
            T.SqlColNm = "TEGATA_SITE"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)

            '口座コード
            T.Initialize()
            T.JpnColNm = "口座コード"
            T.SqlColNm = "KOZA_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '口座名
            T.Initialize()
            T.JpnColNm = "口座名"
            T.SqlColNm = "KOZA_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '相殺仕入先コード
            T.Initialize()
            T.JpnColNm = "相殺仕入先コード"
            T.SqlColNm = "SOUSAI_SIRSK_CD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '相殺仕入先略名
            T.Initialize()
            T.JpnColNm = "相殺仕入先略名"
            T.SqlColNm = "SOUSAI_SIRSK_RM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            ' The transfer-request, account-designation and account-type columns added here have
            ' dedicated Case branches in both exporters, which convert their codes into words.
            If FK01.gunyFB_HIKI_NYUKIN_OPTION = FKDef.genmSiyoKbn.SiyoOn Then
                '振込依頼人名
                T.Initialize()
                T.JpnColNm = "振込依頼人名"
                T.SqlColNm = "IRAININ_NM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                'FB振替依頼
                T.Initialize()
                T.JpnColNm = "FB振替依頼"
                T.SqlColNm = "JIDO_HIKI_YOUHI"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落口座指定
                T.Initialize()
                T.JpnColNm = "引落口座指定"
                T.SqlColNm = "JIDO_HIKI_KOZA_FL"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落銀行コード
                T.Initialize()
                T.JpnColNm = "引落銀行コード"
                T.SqlColNm = "JIDO_BANK_CD"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落銀行名
                T.Initialize()
                T.JpnColNm = "引落銀行名"
                T.SqlColNm = "JIDO_BANK_NM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落支店コード
                T.Initialize()
                T.JpnColNm = "引落支店コード"
                T.SqlColNm = "JIDO_SITEN_CD"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落支店名
                T.Initialize()
                T.JpnColNm = "引落支店名"
                T.SqlColNm = "JIDO_SITEN_NM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落口座種別
                T.Initialize()
                T.JpnColNm = "引落口座種別"
                T.SqlColNm = "JIDO_KOZA_SYU"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落口座番号
                T.Initialize()
                T.JpnColNm = "引落口座番号"
                T.SqlColNm = "JIDO_KOZA_NO"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '引落口座名義
                T.Initialize()
                T.JpnColNm = "引落口座名義"
                T.SqlColNm = "JIDO_MEIGI"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)


            End If


            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                '通貨コード
                T.Initialize()
                T.JpnColNm = "通貨コード"
                T.SqlColNm = "TUKA_CD"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)

                '通貨名
                T.Initialize()
                T.JpnColNm = "通貨名"
                T.SqlColNm = "TUKA_NM"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            If m_canUseYayoi Then
                '弥生補助
                T.Initialize()
                T.JpnColNm = "弥生補助"
                T.SqlColNm = "YAYOI_HJO"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            If m_canUseBugyo_i Then
                '奉行取引先
                T.Initialize()
                T.JpnColNm = "奉行取引先"
                T.SqlColNm = "BUGYO_TORISK"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            If m_canUseDaijin Then
                '大蔵大臣補助
                T.Initialize()
                T.JpnColNm = "大蔵大臣補助"
                T.SqlColNm = "DAIJIN_HJO"
                T.XlsDataType = MstDef.defMstListExcelFormat.xlText
                T.checked = CType(False, Boolean)
                .Add(T)
            End If

            '使用区分
            '2019.01.10 使用区分の出力形式を修正
            T.Initialize()
            ' The use flag is converted by its JpnColNm Case in both exporters, so the data type
            ' set here does not change how its values are produced.
            T.JpnColNm = "使用区分"
            T.SqlColNm = "SIYO_KBN"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)

            '登録日時
            T.Initialize()
            T.JpnColNm = "登録日時"
            T.SqlColNm = "TRK_YMD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)


            '更新日時
            T.Initialize()
            T.JpnColNm = "更新日時"
            T.SqlColNm = "MNT_YMD"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)

            '入力担当者コード
            T.Initialize()
            T.JpnColNm = "入力担当者コード"
            T.SqlColNm = "INPMAN"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlText
            T.checked = CType(False, Boolean)
            .Add(T)

            '入力担当者名
            T.Initialize()
            T.JpnColNm = "入力担当者名"
            T.SqlColNm = "INPMAN_NM"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)

            '更新回数
            T.Initialize()
            T.JpnColNm = "更新回数"
            T.SqlColNm = "CNTER"
            T.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            T.checked = CType(False, Boolean)
            .Add(T)
        End With
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    ' [ ﾌｧﾝｸｼｮﾝ名 ]
    '
    '   MakeTxt
    '
    ' [ 機能 ]
    '
    '   カスタマイズパラメタを参照し、得意先テキスト生成
    '
    ' [ 戻り値 ]
    '
    '------------------------------------------------------------------------------------------------------------------------
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, _
                              ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer

        Dim oDtSet As System.Data.DataSet = Nothing                  'データセット
        Dim i, j As Integer
        Dim stxt As String = ""
        Dim WkMsg As String

        Dim oEncoding As Encoding

        ' Returns -255 unless the whole file is written, and 0 on success. Every early exit leaves
        ' -255, with the reason in PO_ErrMsg, which btnExcel_Click displays.
        MakeTxt = -255
        Try
            PO_ErrMsg = ""

            'データ取得、出力用のフォームを表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)       'ブラフ中の点滅を停止させる

            '抽出条件をクラスにセット
            SetJoken()

            oDtSet = New System.Data.DataSet()

            '得意先マスタの該当データを取得する
            i = m_clsToksk.GetToksk(oDtSet, "", PO_ErrMsg)
            ' i first holds GetToksk's status, with the same meanings as in ReportPrint. It is
            ' reused as the row index afterwards.
            If i < 0 Then
                'エラー発生
                Exit Function
            ElseIf i = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If

            m_frmSyori.CountUp(0)           '1件目のデータ有り
            Application.DoEvents()          'メッセージポンプ
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            'テキストファイル生成

            '文字コード
            If radShift_JIS.Checked Then
                ' The radio buttons choose Shift_JIS or UTF-8. The UTF-8 encoding obtained by name
                ' writes a byte-order mark at the start of the file.
                oEncoding = Encoding.GetEncoding("shift_jis")
            Else
                oEncoding = Encoding.GetEncoding("utf-8")
            End If

            ' False makes the writer overwrite rather than append. The Using block disposes the
            ' writer even on a cancel or an exception, leaving the rows written so far in the
            ' file.
            Using writer As StreamWriter = New StreamWriter(PI_FileNm, False, oEncoding)

                '出力列名
                If PI_ColTitle Then
                    ' The heading row uses the same delimiter and enclosure as the data rows.
                    stxt = ""
                    ' Every heading is enclosed, including headings of numeric columns whose data
                    ' is not enclosed. For example, with a comma and a double quote, the first two
                    ' headings become "得意先コード","得意先名１".
                    For j = 0 To PI_OutList.Count - 1
                        If j <> 0 Then
                            stxt &= PI_Kugiri
                        End If
                        stxt &= PI_Kakomi & PI_OutList(j).JpnColNm & PI_Kakomi
                    Next
                    writer.WriteLine(stxt)
                End If

                '2019/10/29 得意先取得時の順番を変更(TOKSK_CD順に)  START ▽
                Dim WkKey As String
                ' Only the first table of the dataset is exported. Rows come out in the order
                ' GetToksk returns them.
                Dim WkDataTbl As System.Data.DataTable = oDtSet.Tables.Item(0)
                m_frmSyori.SetBarValue(WkDataTbl.Rows.Count, 0, 0)
                For i = 0 To WkDataTbl.Rows.Count - 1
                    stxt = ""
                    For j = 0 To PI_OutList.Count - 1
                        If j <> 0 Then
                            stxt &= PI_Kugiri
                        End If
                        WkKey = PI_OutList(j).SqlColNm
                        WkMsg = PI_OutList(j).JpnColNm
                        ' Coded columns are matched by heading text and written as display words.
                        ' These branches add no enclosing character and do not escape the
                        ' delimiter.
                        Select Case WkMsg
                            Case "国内/海外区分"
                                ' CInt is applied to the raw value, so a null in this column
                                ' throws. That ends the whole export with the exception text as
                                ' the message.
                                If CInt(WkDataTbl.Rows.Item(i).Item(WkKey)) = 1 Then
                                    stxt &= "海外"
                                Else
                                    stxt &= "国内"
                                End If

                            Case "得意先種別"
                                stxt &= MstDef.GetValListNm(m_listTokskSyubetu, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "締切形式"
                                ' 0 is monthly, 1 is weekly, and any other value is per-invoice.
                                If CInt(WkDataTbl.Rows.Item(i).Item(WkKey)) = 0 Then
                                    stxt &= "月締め"
                                ElseIf CInt(WkDataTbl.Rows.Item(i).Item(WkKey)) = 1 Then
                                    stxt &= "週締め"
                                Else
                                    stxt &= "都度請求"
                                End If

                            Case "中間決算月日", "本決算月日"
                                stxt &= CType(WkDataTbl.Rows.Item(i).Item(WkKey), String)

                            Case "税処理区分"
                                stxt &= MstDef.GetValListNm(m_listTaxProcFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "税端数区分"
                                stxt &= MstDef.GetValListNm(m_listTaxHsuFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "金額端数区分"
                                stxt &= MstDef.GetValListNm(m_listKngHsuFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "単価種類"
                                stxt &= MstDef.GetValListNm(m_listTkaSyurui, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "納品書種類"
                                stxt &= MstDef.GetValListNm(m_listNhnPrnFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "請求書種類"
                                stxt &= MstDef.GetValListNm(m_listSekPrnFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "手数料負担区分"
                                stxt &= MstDef.GetValListNm(m_listTesuuryoFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case "使用区分"
                                ' The use flag is compared with the literal 1 here, while the xlsx
                                ' export looks it up in m_listSiyoKbn.
                                If CInt(WkDataTbl.Rows.Item(i).Item(WkKey)) = 1 Then
                                    stxt &= "使用する"
                                Else
                                    stxt &= "使用しない"
                                End If
                            Case "FB振替依頼"
                                If CInt(WkDataTbl.Rows.Item(i).Item(WkKey)) = 1 Then
                                    stxt &= "する"
                                Else
                                    stxt &= "しない"
                                End If
                            Case "引落口座指定"
                                stxt &= MstDef.GetValListNm(m_listJidoHikiKozaFl, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))
                            Case "引落口座種別"
                                stxt &= MstDef.GetValListNm(m_listJidoKozaSyu, CStr(WkDataTbl.Rows.Item(i).Item(WkKey)))

                            Case Else
                                ' General columns are formatted with FormatStr and left
                                ' unenclosed. A null is written as 0 formatted the same way.
                                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                    If Not WkDataTbl.Rows(i).IsNull(WkKey) Then
                                        stxt &= (Format(WkDataTbl.Rows(i).Item(WkKey), PI_OutList(j).FormatStr))
                                    Else
                                        stxt &= (Format(0, PI_OutList(j).FormatStr))
                                    End If
                                Else
                                    If Not WkDataTbl.Rows(i).IsNull(WkKey) Then
                                        ' Text is trimmed, each CRLF pair becomes a space and the
                                        ' enclosing character is doubled. For example, with a
                                        ' double quote, ` 東京"本社"`+CRLF+`2F ` becomes "東京""本社""
                                        ' 2F". A lone LF is not replaced.
                                        stxt &= (PI_Kakomi & Replace(Replace(Trim(CStr(WkDataTbl.Rows.Item(i).Item(WkKey))), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi)
                                    Else
                                        ' A null text value becomes an empty enclosed pair, such
                                        ' as "" with double quotes.
                                        stxt &= ((PI_Kakomi) & (PI_Kakomi))
                                    End If
                                End If

                        End Select
                    Next
                    writer.WriteLine(stxt)
                    '2019/10/29 得意先取得時の順番を変更(TOKSK_CD順に)  END △
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()          'メッセージポンプ
                    ' A cancel leaves the loop inside the Using block, so the file keeps the rows
                    ' already written and the function returns -255.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                WkDataTbl = Nothing

            End Using

            ' The dataset is disposed and set to Nothing, so the Finally check does not dispose it
            ' a second time.
            oDtSet.Dispose()
            oDtSet = Nothing

            MakeTxt = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not oDtSet Is Nothing Then
                oDtSet.Dispose()
                oDtSet = Nothing
            End If
            'データ取得、出力用のフォームを閉じる
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    'エクセルファイルをVBで作成
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim oDtSet As System.Data.DataSet = Nothing                  'データセット
        Dim i, j As Integer
        Dim sWork As String
        Dim iLineCnt As Integer
        Dim wkToknm As String
        Dim objEP As ExcelPackage = Nothing

        ' Same contract as MakeTxt: -255 until the workbook is saved and opened, 0 on success,
        ' with the reason in PO_ErrMsg otherwise.
        MakeExcel_Direct = -255

        Try
            PO_ErrMsg = ""
            'データ取得、出力用のフォームを表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)       'ブラフ中の点滅を停止させる

            '抽出条件をクラスにセット
            SetJoken()

            oDtSet = New System.Data.DataSet()

            '得意先マスタの該当データを取得する
            i = m_clsToksk.GetToksk(oDtSet, "", PO_ErrMsg)
            ' The status checks and the first cancel check match MakeTxt. An early exit here
            ' happens before any file is created.
            If i < 0 Then
                'エラー発生
                Exit Function
            ElseIf i = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If

            m_frmSyori.CountUp(0)           '1件目のデータ有り
            Application.DoEvents()          'メッセージポンプ
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            'ファイルの生成
            '新規ファイル情報の生成
            Dim objFInfo As FileInfo = New FileInfo(PI_FileNm)
            '既に同名のファイルが存在しているか？
            If objFInfo.Exists Then
                'ファイルが存在する場合は削除
                objFInfo.Delete()
                ' A new FileInfo is made after the delete so the package is built on fresh file
                ' information instead of the stale Exists state.
                objFInfo = New FileInfo(PI_FileNm)
            End If

            '新規ブックを定義する
            objEP = New ExcelPackage(objFInfo)

            'シートを定義する
            Dim objSheet As ExcelWorksheet
            ' Everything goes to a single sheet named "Sheet1". Headings go in row 1 and data
            ' starts in row 2.
            objSheet = objEP.Workbook.Worksheets.Add("Sheet1")

            '行位置を指定
            iLineCnt = 1
            '各項目名をセット
            For j = 0 To PI_OutList.Count - 1
                ' Column j+1 gets the heading from the selected list, so sheet columns follow the
                ' dialog's selection order.
                objSheet.Cells(iLineCnt, j + 1).Value = PI_OutList(j).JpnColNm              '項目名
                objSheet.Column(iLineCnt).Style.Font.Name = "Meiryo UI"

                ' A general column with a format string gets that number format; every other
                ' column is set to text ("@"), so codes such as "0012" keep their leading zeros.
                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(j).FormatStr <> "" Then
                    objSheet.Column(j + 1).Style.Numberformat.Format = PI_OutList(j).FormatStr
                Else
                    '文字列形式にする
                    objSheet.Column(j + 1).Style.Numberformat.Format = "@"
                End If

            Next j

            iLineCnt = iLineCnt + 1
            '取得データ件数分ループする
            For i = 0 To oDtSet.Tables(0).Rows.Count - 1

                ' Each DataRow is processed inside the With block. WkKey selects the data column
                ' and wkToknm chooses the conversion.
                With oDtSet.Tables(0).Rows(i)
                    For j = 0 To PI_OutList.Count - 1
                        Dim WkKey As String = ""
                        WkKey = PI_OutList(j).SqlColNm
                        wkToknm = PI_OutList(j).JpnColNm
                        Select Case wkToknm
                            Case "国内/海外区分"
                                ' As in the text export, CInt on a null value throws and the whole
                                ' export ends with an error message.
                                If CInt(.Item(WkKey)) = 1 Then
                                    sWork = "海外"
                                Else
                                    sWork = "国内"
                                End If
                                objSheet.Cells(iLineCnt, j + 1).Value = sWork            '対象データセット

                            Case "得意先種別"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listTokskSyubetu, CStr(.Item(WkKey)))            '対象データセット

                            Case "締切形式"
                                If CInt(.Item(WkKey)) = 0 Then
                                    sWork = "月締め"
                                ElseIf CInt(.Item(WkKey)) = 1 Then
                                    sWork = "週締め"
                                Else
                                    sWork = "都度請求"
                                End If
                                objSheet.Cells(iLineCnt, j + 1).Value = sWork            '対象データセット

                            Case "中間決算月日", "本決算月日"
                                objSheet.Cells(iLineCnt, j + 1).Value = CType(.Item(WkKey), String)            '対象データセット

                            Case "税処理区分"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listTaxProcFl, CStr(.Item(WkKey)))

                            Case "税端数区分"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listTaxHsuFl, CStr(.Item(WkKey)))

                            Case "金額端数区分"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listKngHsuFl, CStr(.Item(WkKey)))

                            Case "単価種類"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listTkaSyurui, CStr(.Item(WkKey)))

                            Case "納品書種類"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listNhnPrnFl, CStr(.Item(WkKey)))

                            Case "請求書種類"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listSekPrnFl, CStr(.Item(WkKey)))

                            Case "手数料負担区分"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listTesuuryoFl, CStr(.Item(WkKey)))

                            Case "使用区分"
                                ' The use flag is shown through the m_listSiyoKbn value list, not
                                ' through a fixed comparison with 1.
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listSiyoKbn, CStr(.Item(WkKey)))
                            Case "FB振替依頼"
                                If CInt(.Item(WkKey)) = 1 Then
                                    sWork = "する"
                                Else
                                    sWork = "しない"
                                End If
                                objSheet.Cells(iLineCnt, j + 1).Value = sWork
                            Case "引落口座指定"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listJidoHikiKozaFl, CStr(.Item(WkKey)))
                            Case "引落口座種別"
                                objSheet.Cells(iLineCnt, j + 1).Value = MstDef.GetValListNm(m_listJidoKozaSyu, CStr(.Item(WkKey)))

                            Case Else
                                ' Numeric columns are stored as Decimal so the number format
                                ' applies. A null becomes 0, and a non-numeric value makes CType
                                ' throw.
                                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                                    If Not .IsNull(WkKey) Then
                                        objSheet.Cells(iLineCnt, j + 1).Value = CType(.Item(WkKey), Decimal)            '対象データセット
                                    Else
                                        objSheet.Cells(iLineCnt, j + 1).Value = 0
                                    End If
                                Else
                                    If Not .IsNull(WkKey) Then
                                        ' Text cells are trimmed and have each CRLF replaced with
                                        ' a space. No quoting is needed because each value
                                        ' occupies its own cell.
                                        objSheet.Cells(iLineCnt, j + 1).Value = Replace(CType(.Item(WkKey), String).Trim(), vbCrLf, " ")            '対象データセット
                                    Else
                                        objSheet.Cells(iLineCnt, j + 1).Value = ""
                                    End If
                                End If
                        End Select
                    Next
                    'エクセル出力
                    '2019/10/30 得意先取得時の順番を変更(TOKSK_CD順に)  END △

                    iLineCnt = iLineCnt + 1

                    '出力データ取得件数をカウントアップ
                    m_frmSyori.CountUp(1)
                    ' A cancel returns before Save, and btnExcel_Click has already deleted the old
                    ' file, so no workbook is left behind.
                    Application.DoEvents()          'メッセージポンプ
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End With

            Next

            ' Columns are fitted only after all rows are written, so the widths reflect the data
            ' as well as the headings.
            objSheet.Cells.AutoFitColumns()
            '保存
            objEP.Save()
            ' The saved file is opened straight away, which is why btnExcel_Click shows no
            ' completion message for Excel output.
            COM08_OpenFile(PI_FileNm)

            oDtSet.Dispose()
            oDtSet = Nothing

            MakeExcel_Direct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not oDtSet Is Nothing Then
                oDtSet.Dispose()
                oDtSet = Nothing
            End If
            ' The package is disposed on every path. After a cancel or an exception it is disposed
            ' without being saved.
            If Not objEP Is Nothing Then
                objEP.Dispose()
                objEP = Nothing
            End If
            'データ取得、出力用のフォームを閉じる
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


#End Region 'エクセルファイル出力


End Class
