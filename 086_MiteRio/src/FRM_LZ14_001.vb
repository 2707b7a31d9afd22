Public Class FRM_LZ14_001
    '処理モード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Screen states passed to SubChangeMode. InitErr follows a failed load, Init is the state
        ''' before any search, and Hyoji follows a successful search, the only state in which F10
        ''' print and F11 Excel are enabled.
        ''' </summary>
        InitErr = 0
        Init = 1                 '初期表示
        Hyoji = 2                '表示
    End Enum

    'スプレッドの列key
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Zero-based column indexes of the ledger spread, the same on every product sheet because
        ''' each sheet is a copy of sheet 0. AddSpdRow, the AddRow helpers and the double-click
        ''' handler address cells only through these names, so inserting a member shifts every later
        ''' column.
        ''' </summary>
        Ymd = 0
        DenNo
        DenkuRm
        SakiRm
        Tanka
        Kin
        TankaFl
        InSur
        InJur
        OutSur
        OutJur
        ZanSur
        ZanJur
        Bikou
        ''' <summary>
        ''' DataType and DataNo hold a detail row's DATA_TYPE and DATA_NO and are hidden by
        ''' SetSpdDefine. Header, carry-over, total and blank rows write an empty type and 0, which
        ''' makes spdMain_CellDoubleClick ignore them.
        ''' </summary>
        DataType
        DataNo
        ListEnd
    End Enum

    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and applied per cell by AddSpdRow and the
    ''' header helpers. The four numeric styles differ only in their displayed decimals: 0 for
    ''' amounts, and the system-wide settings for unit price, quantity and weight.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    ''' <summary>
    ''' Spread rows per data record, copied into m_spdRows by ShowData. AddSpdRow grows the sheet by
    ''' this many rows, and FrozenTrailingRowCount pins this many rows at the bottom of each sheet.
    ''' </summary>
    Private Const C_SPD_ROWS As Integer = 1

    ''' <summary>
    ''' Program IDs and executables of the four entry programs a double-click can open: sales for
    ''' type 5, purchase for type 1, stock in/out for 711 and 712, and production for A10 and A11.
    ''' The IDs are used for the permission lookup, the already-open check, the launch entry and the
    ''' C14_ACTIVE_PG poll.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11"
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"
    Private Const C_NSKINP_PGID As String = "D41"
    Private Const C_NSKINP_EXENAME As String = "FkHb_D41.exe"
    Private Const C_PRDINP_PGID As String = "D61"
    Private Const C_PRDINP_EXENAME As String = "FkHb_D61.exe"

    '帳票サイズ
    Private Const C_XLS_SHEET_NM As String = "商品ロット別台帳"
    ''' <summary>
    ''' Report layout for the template: details start at design row 13, each record takes 1 row, 14
    ''' columns are ruled, and a page reaches row 57. KaiPage breaks the page once m_xlsOutRowCount
    ''' + 13 reaches 57, so with these values a page holds cursor values 0 to 43, that is 44 output
    ''' rows.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 13
    Private Const C_DSN_ROWS As Integer = 1 '(エクセル改ページ単位)。
    Private Const C_DSN_COLS As Integer = 14
    Private Const C_DSN_PAGEROW As Integer = 57
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"


    '画面モード
    Private m_mode As MyMode

    'データテーブル
    Dim m_ds As DataSet
    ''' <summary>
    ''' m_ds table 0 holds the movement rows of the period, and m_dsZan table 0 holds one balance
    ''' row per warehouse, product, lot number and lot serial. GetDaityoData replaces both on every
    ''' search; ShowData and PrintData drive their loops from m_dsZan and look movements up in m_ds.
    ''' </summary>
    Private m_dsZan As DataSet

    ''' <summary>
    ''' Running totals shared by the ShowData and PrintData helpers. m_lotKei collects one lot's
    ''' opening balance and movements, and m_hinKei collects the lot totals of the current warehouse
    ''' and product; both are reset through KeiStruct.Initialize.
    ''' </summary>
    Private m_hinKei As KeiStruct
    Private m_lotKei As KeiStruct

    '起動権限区分
    Private m_nKyokaKbn_UriInp As Integer
    Private m_nKyokaKbn_SirInp As Integer
    Private m_nKyokaKbn_NskInp As Integer
    Private m_nKyokaKbn_PrdInp As Integer

    '売上入力の実行ファイルパス名
    Private m_exePath_UriInp As String
    '仕入入力の実行ファイルパス名
    Private m_exePath_SirInp As String
    '入出庫入力の実行ファイルパス名
    Private m_exePath_NskInp As String
    '生産入力の実行ファイルパス名
    Private m_exePath_PrdInp As String

    '1データあたりのSPD行数
    Private m_spdRows As Integer

    '印字する条件項目用
    Private m_prtJoken As New System.Text.StringBuilder()

    'VBReport
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template workbook name, built in the constructor from gstrPgID and gstrPgNm. PrintCommon and
    ''' PrintData look it up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '帳票デザイン情報（寸法）
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' Layout values copied from the C_DSN constants by PrintCommon before PrintData runs. KaiPage,
    ''' PrintKeisen and PrintRowKei read only these fields, so they stay 0 until PrintCommon has
    ''' run.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer

    'デザインシート名
    Private m_Design_ShtNm As String


    '***************************************************
    '　画面共通-事前処理
    '***************************************************
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim nRtn As Integer
        Dim strErrMsg As String = ""
        Dim strValues As String = ""

        ' Restores the saved window layout, reads the preview flag and the exclusion flags,
        ' defines the spread, reads the permissions and executable paths of the entry programs,
        ' and sets default search values. A failing step leaves through Exit Sub, so later fields
        ' such as the executable paths stay unset. The Finally shows strErrMsg, if it is filled,
        ' and sets DialogResult to Abort.
        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '前回の画面表示を再現
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strValues) = 0 And strValues <> "" Then
                ' The saved WindowState is compared as text against the enum's numeric value.
                ' Maximized is restored directly, and a saved Minimized state changes nothing. Any
                ' other state restores width, height, top and left, each only when its own key was
                ' read and is non-empty.
                If strValues = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strValues <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValues) = 0 And strValues <> "" Then
                        Me.Width = CInt(strValues)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValues) = 0 And strValues <> "" Then
                        Me.Height = CInt(strValues)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strValues) = 0 And strValues <> "" Then
                        Me.Top = CInt(strValues)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValues) = 0 And strValues <> "" Then
                        Me.Left = CInt(strValues)
                    End If
                End If
            End If

            'Preview有無
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strValues) = 0 And strValues = "0" Then
                'プレビューしない
                chkPreview.Checked = False
            Else
                'プレビューする
                chkPreview.Checked = True
            End If


            ' The template name is FkHb_ListFmt, then the program ID, an underscore, the program
            ' name and .xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"


            '印刷条件構造体 を初期化します。
            m_Joken.Initialize()

            '設定値の保存値を取得
            Call ReadIni()

            '画面の表示を初期化
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The spread stays hidden until SubChangeMode(Hyoji) after a successful search, and
            ' btnSearch_Click hides it again before rebuilding.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'SPDを初期化
            '列定義
            nRtn = SetSpdDefine()
            ' SetSpdDefine shows its own messages in its Finally, so a nonzero result only stops
            ' construction here.
            If nRtn <> 0 Then
                Exit Sub
            End If

            '起動権限区分を取得
            nRtn = FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_UriInp, strErrMsg)
            ' The same lookup and path build is repeated for each of the four entry programs.
            ' spdMain_CellDoubleClick checks the permission levels again before a launch, and
            ' Process.Start runs the built paths.
            If nRtn <> 0 Then
                Exit Sub
            End If
            '実行ファイルパス名を生成
            Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            nRtn = FK01_GetKengen(C_SIRINP_PGID, gstrInpMan, m_nKyokaKbn_SirInp, strErrMsg)
            If nRtn <> 0 Then
                Exit Sub
            End If
            '実行ファイルパス名を生成
            Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)

            nRtn = FK01_GetKengen(C_NSKINP_PGID, gstrInpMan, m_nKyokaKbn_NskInp, strErrMsg)
            If nRtn <> 0 Then
                Exit Sub
            End If
            '実行ファイルパス名を生成
            Com05_PathBuild(gstrExeDirNm, C_NSKINP_EXENAME, m_exePath_NskInp)

            nRtn = FK01_GetKengen(C_PRDINP_PGID, gstrInpMan, m_nKyokaKbn_PrdInp, strErrMsg)
            If nRtn <> 0 Then
                Exit Sub
            End If
            '実行ファイルパス名を生成
            Com05_PathBuild(gstrExeDirNm, C_PRDINP_EXENAME, m_exePath_PrdInp)

            '画面初期値セット
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The period start defaults to the first day of the current month as yyyyMM01 text,
            ' formatted with the invariant culture so the digits do not depend on regional
            ' settings. The end is Com06_99toDD applied to the same yyyyMM followed by 99.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            '倉庫は、デフオルト設定を
            If FK02_Search_Souko("", False, FK02.FK02Siyokbn.SiyoOn, gstrInpJigyou, -1) = 0 Then
                ' When FK02_Search_Souko returns 0, the warehouse code it left in gusrFK02_Souko
                ' becomes the default; otherwise the field starts empty. CdCheck then runs on the
                ' code field either way.
                txtSoukoCd.Text = Trim(gusrFK02_Souko.SOUKO_CD)
            Else
                txtSoukoCd.Text = ""
            End If
            txtSoukoCd.CdCheck()

            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            txtLotNo.Text = ""

        Catch ex As Exception
            ' Error pattern used throughout: frame 0 of a new StackTrace is the current method, so
            ' the message names the exception, the declaring type and this method. The Finally
            ' shows the message once.
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' The Abort result marks the form as failed to construct.
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '***************************************************
    '　画面共通-事後処理
    '***************************************************
    Private Sub FRM_LZ14_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim nRtn As Integer

        Try
            'アクティブPG更新
            nRtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
            ' Only a negative result from registering this program as active stops the load.
            If nRtn < 0 Then
                Exit Sub
            End If

            Call SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' Nine launch arguments mean another program of the system opened this screen with
            ' search values. Index 2 is the warehouse, 3 the product, 4 the lot number, 5 and 6
            ' the period start and end, and 8 the business-unit code; the token Blank stands for
            ' an empty value. Indexes 0, 1 and 7 are not read here.
            If gstrAddParam.Length = 9 Then
                '============================================
                'この業務システムから呼び出された時（起動パラメータあり）

                If gstrAddParam(2) = "Blank" Then
                    txtSoukoCd.Text = ""
                Else
                    txtSoukoCd.Text = gstrAddParam(2)
                End If
                txtSoukoCd.CdCheck()

                txtHinCd.Text = gstrAddParam(3)
                txtHinCd.CdCheck()

                If gstrAddParam(4) = "Blank" Then
                    txtLotNo.Text = ""
                Else
                    txtLotNo.Text = gstrAddParam(4)
                End If

                txtKikanFr.Text = gstrAddParam(5)
                txtKikanTo.Text = gstrAddParam(6)

                If gstrAddParam(8) = "Blank" Then
                    '全社
                    m_Joken.SokJigyouCd = ""
                Else
                    m_Joken.SokJigyouCd = gstrAddParam(8)
                End If


                '初期表示モードに変更＆「集計」ボタン押下
                SubChangeMode(MyMode.Init)
                ' With launch arguments the search runs at once through a direct call of the
                ' button handler, so the screen opens already filled. On success btnSearch_Click
                ' moves the screen to Hyoji mode.
                btnSearch_Click(Nothing, Nothing)

            Else
                '============================================
                'この業務システム単体で起動された時

                '初期表示モードに変更
                SubChangeMode(MyMode.Init)

            End If

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any exception in the load leaves the screen in InitErr: condition panel hidden
                ' and every function key out of use.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the layout and preview choice that the constructor restores, then WriteIni stores the
    ''' exclusion flags. Size and position are saved as they are at close, even while maximized; the
    ''' constructor applies them only when the saved state is neither maximized nor minimized.
    ''' </summary>
    Private Sub FRM_LZ14_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '// 操作ログ出力
        Call FK01_WriteOpeLog("終了", "")

        'Me.STATEの取得
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        'Me.SIZEの取得
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        'Preview箇所を記録
        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call WriteIni()

    End Sub


    '***************************************************
    '処理名：SPD表示処理
    '機能　：該当範囲のデータを表示する
    '返り値：0:成功  0以外:失敗
    '
    '***************************************************
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim nRtn As Integer
        Dim Shain_Tbl As DataTable
        Dim Zandaka_Tbl As DataTable

        ' -255 remains the result on every early exit, and only the end of the work sets 0.
        ' btnSearch_Click treats any negative value as failure.
        ShowData = -255

        Try
            ' m_spdRows must be set before the first AddSpdRow, which grows the sheet by this
            ' amount.
            m_spdRows = C_SPD_ROWS  'SPD行数（設定値）

            Shain_Tbl = m_ds.Tables(0)
            Zandaka_Tbl = m_dsZan.Tables(0)

            ' An empty HinCd marks that no product is current yet. The first pass therefore takes
            ' the product-change branch on the first test, and OrElse never reads row rowZan - 1
            ' at index 0.
            m_hinKei.Initialize(Nothing)
            With spdMain.Sheets(0)
                ' Sheet 0 is the template copied for every product sheet, so its header alignment
                ' and emptied rows carry into each copy.
                .ColumnHeader.Cells(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .ColumnHeader.Cells(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .ColumnHeader.Cells(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .RowCount = 0
            End With
            With spdMain.ActiveSheet
            End With

            'ﾌﾟﾛｸﾞﾚｽﾊﾞｰ表示　スタート
            Call m_frmSyori.SetBarValue(Zandaka_Tbl.Rows.Count, 0, 0)

            ' One pass per balance row in m_dsZan. The progress bar is sized to the same count,
            ' and every pass, including skipped ones, counts up at MEISAI_SKIP.
            For rowZan As Integer = 0 To Zandaka_Tbl.Rows.Count - 1

                Dim row As DataRow = Zandaka_Tbl.Rows(rowZan)
                Dim rowsT() As DataRow

                'マッチするデータ取得
                rowsT = Nothing
                ' DataTable.Select picks this lot's movements by warehouse, product, lot number
                ' and lot serial, sorted by date, SORT_KEY, slip and line. Single quotes are
                ' doubled for the filter syntax, and LOT_RENBAN is compared as a number. rowsT
                ' then feeds the exclusion tests below: Jogai_StartZan0 drops the lot when
                ' START_ZAN_SUR is 0, Jogai_Hassei0 when rowsT is empty, Jogai_EndZan0 when
                ' END_ZAN_SUR is 0, and Jogai_All0 when all three hold.
                rowsT = m_ds.Tables(0).Select("SOUKO_CD = '" & Replace(CStr(row("SOUKO_CD")), "'", "''") & "' AND HIN_CD = '" & Replace(CStr(row("HIN_CD")), "'", "''") & "' AND LOT_NO = '" & Replace(CStr(row("LOT_NO")), "'", "''") & "' AND LOT_RENBAN = " & CStr(row("LOT_RENBAN")), "SOUKO_CD, HIN_CD, LOT_NO, LOT_RENBAN, YMD, SORT_KEY, DEN_NO, LINE_NO")

                ' A new product sheet starts when no product is current, or when warehouse or
                ' product differs from the previous balance row or from m_hinKei. Lot fields are
                ' not compared, so all lots of one product share a sheet. This test runs before
                ' the exclusion tests, so a product whose lots are all excluded still gets a sheet
                ' holding only its product total row.
                If m_hinKei.HinCd.Trim = "" OrElse
                    CStr(Zandaka_Tbl.Rows(rowZan - 1)("SOUKO_CD")).Trim <> CStr(row("SOUKO_CD")).Trim OrElse
                    CStr(Zandaka_Tbl.Rows(rowZan - 1)("HIN_CD")).Trim <> CStr(row("HIN_CD")).Trim OrElse
                    CStr(Zandaka_Tbl.Rows(rowZan - 1)("SOUKO_CD")).Trim <> CStr(row("SOUKO_CD")).Trim OrElse
                    m_hinKei.HinCd.Trim <> CStr(row("HIN_CD")).Trim Then

                    '商品が切り替わったので商品計を出力
                    If spdMain.ActiveSheetIndex > 0 Then
                        ' This runs before the new sheet is added, so the product total lands on
                        ' the still-active sheet of the previous product. The guard skips it while
                        ' template sheet 0 is still active, on the first product.
                        nRtn = AddRowHinKei(True, strErrMsg)
                        If nRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '商品累計を初期化＆ヘッダ部に商品名等を設定
                    m_hinKei.Initialize(row)

                    ' Initialize(row) loads this lot's opening balances into m_hinKei. They are
                    ' cleared because each lot total adds its own opening balance through
                    ' AddRowHinKei(False), and keeping them would count the first lot twice.
                    ' Example: lots opening at 10 and 5 must give a product opening of 15, not 25.
                    m_hinKei.StartZan = 0
                    m_hinKei.StartZanJur = 0

                    'スプレッドシートのコピー
                    Dim NewSheet As FarPoint.Win.Spread.SheetView = Nothing

                    'コピーしたシートをシートリストに追加
                    NewSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)

                    '正常にコピーされているか
                    If NewSheet Is Nothing Then
                        ' The template is duplicated by serializing sheet 0 to XML and loading it
                        ' back. This gives an independent sheet with the same columns, styles,
                        ' hidden columns and header cells. A Nothing result is reported and ends
                        ' ShowData with -255.
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Function
                    End If

                    'シート名を設定
                    NewSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_hinKei.SoukoRm & "_" & m_hinKei.HinRm, False, 0)

                    ' The copy is made visible explicitly because sheet 0 is hidden after a
                    ' completed search, and a copy would carry that over. Once added, it becomes
                    ' the active sheet that every AddRow helper writes to.
                    NewSheet.Visible = True

                    'シートの最後尾に追加
                    spdMain.Sheets.Add(NewSheet)

                    'アクティブシートを最後尾にする
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    '行数を0にする
                    spdMain.ActiveSheet.RowCount = 0

                    ' Header row 1 of each product sheet shows the warehouse short name, the
                    ' product code and the product name in its first three columns.
                    NewSheet.ColumnHeader.Cells(1, 0).Text = m_hinKei.SoukoRm
                    NewSheet.ColumnHeader.Cells(1, 1).Text = m_hinKei.HinCd
                    NewSheet.ColumnHeader.Cells(1, 2).Text = m_hinKei.HinNm

                End If

                '条件判定：------------------------------------------------

                '条件判定：期初が0で処理月内に異動がなければ出力なし
                If m_Joken.Jogai_StartZan0 And
                    CDec(row("START_ZAN_SUR")) = 0 Then
                    '対象外(次のデータ)
                    GoTo MEISAI_SKIP
                End If

                '条件判定：処理月内に異動がない場合出力なし
                If m_Joken.Jogai_Hassei0 AndAlso
                    (rowsT Is Nothing OrElse rowsT.Length = 0) Then
                    '対象外(次のデータ)
                    GoTo MEISAI_SKIP
                End If

                '条件判定：期末が0で処理月内に異動がない場合は出力なし
                If m_Joken.Jogai_EndZan0 And
                    CDec(row("END_ZAN_SUR")) = 0 Then
                    '対象外(次のデータ)
                    GoTo MEISAI_SKIP
                End If

                '条件判定：期初=0,期中の動き全てなし、期末=0の場合は出力なし
                If m_Joken.Jogai_All0 AndAlso
                    (rowsT Is Nothing OrElse rowsT.Length = 0) AndAlso
                    CDec(row("START_ZAN_SUR")) = 0 And
                    CDec(row("END_ZAN_SUR")) = 0 Then
                    '対象外(次のデータ)
                    GoTo MEISAI_SKIP
                End If

                '----------------------------------------------------------

                'LOT計累計を初期化
                m_lotKei.Initialize(row)

                'Lotブロック開始（空行挿入）
                If Not (spdMain.ActiveSheet.RowCount = 0) Then
                    '商品変更から2回目以降のLot累計出力の場合は、空白行を出力
                    nRtn = AddRowBlank(1, strErrMsg)
                    If nRtn < 0 Then
                        Exit Function
                    End If
                End If

                'Lotブロック開始（ヘッダー）
                nRtn = AddRowHead(strErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If

                'Lotブロック開始（繰越金額）
                nRtn = AddRowKurikosi(strErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If

                ' A lot that passed the exclusion tests still gets a header, a carry-over row and
                ' a lot total when it has no movements in the period.
                If Not (rowsT Is Nothing) AndAlso rowsT.Length <> 0 Then

                    ' The flags are written into the DataRows themselves, in columns added by
                    ' GetDaityoData, and must be set before AddRowMeisai reads them with CStr.
                    nRtn = SetHasseiFlg(rowsT, strErrMsg)
                    If nRtn < 0 Then
                        Exit Function
                    End If

                    '明細を出力して累計
                    For row_idx As Integer = 0 To rowsT.Length - 1
                        Dim rowT As DataRow = rowsT(row_idx)
                        'Lotブロック開始（明細）
                        nRtn = AddRowMeisai(rowT, strErrMsg)
                        If nRtn < 0 Then
                            Exit Function
                        End If

                        '累計処理
                        If Not IsDBNull(rowT("IN_SUR")) Then
                            ' Accumulation comes after AddRowMeisai on purpose: the running
                            ' balance there adds the current row to the totals of the earlier
                            ' rows, so adding it first would count it twice. DBNull quantities and
                            ' weights count as no movement.
                            m_lotKei.InSur += CDec(rowT("IN_SUR"))
                        End If
                        If Not IsDBNull(rowT("OUT_SUR")) Then
                            m_lotKei.OutSur += CDec(rowT("OUT_SUR"))
                        End If
                        If Not IsDBNull(rowT("IN_JUR")) Then
                            m_lotKei.InJur += CDec(rowT("IN_JUR"))
                        End If
                        If Not IsDBNull(rowT("OUT_JUR")) Then
                            m_lotKei.OutJur += CDec(rowT("OUT_JUR"))
                        End If

                    Next
                End If

                'LOT計終了
                nRtn = AddRowHinKei(False, strErrMsg)
                ' Writes the lot total and folds this lot into m_hinKei. Only lots that passed the
                ' exclusion tests reach this line.
                If nRtn < 0 Then
                    Exit Function
                End If

' Skipped lots jump here, so the progress count and the cancel check run for every balance row.
MEISAI_SKIP:

                'プログレスカウントアップ
                Call m_frmSyori.CountUp(1)

                ' DoEvents lets the progress form repaint and register a Cancel click during this
                ' long loop on the UI thread. A cancel ends ShowData with a message and the result
                ' -255.
                Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            '最終商品計
            If spdMain.ActiveSheetIndex > 0 Then
                ' The last product's total is written after the loop, because no later product
                ' change triggers it. Nothing is written when no product sheet was created.
                nRtn = AddRowHinKei(True, strErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If
            End If

            For spdIdx As Integer = 0 To spdMain.Sheets.Count - 1
                ' Pins the last m_spdRows rows of each sheet, the closing product total, at the
                ' bottom of the view. Template sheet 0 gets the same setting.
                spdMain.Sheets(spdIdx).FrozenTrailingRowCount = m_spdRows
            Next
            ' Template sheet 0 is hidden once the loop completes, and the first product sheet
            ' becomes active when one exists. btnSearch_Click shows sheet 0 again when the search
            ' produced no data.
            spdMain.Sheets(0).Visible = False
            If spdMain.Sheets.Count > 1 Then spdMain.ActiveSheetIndex = 1

            ShowData = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '***************************************************
    '処理名：SPD定義処理
    '機能　：スプレッドの初期化
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim nRtn As Integer

        ' Configures spdMain once, from the constructor. It sets the tab strip on top, the focus
        ' indicator, the input map, R1C1 references, normal operation and no row header on sheet
        ' 0, then registers seven named styles. Product sheets are copies of sheet 0, so these
        ' sheet settings reach every sheet. A failed registration jumps to ExitPoint with the
        ' result still -255.
        SetSpdDefine = -255

        Try

            'スプレッド行列設定（変更不可）

            'TabStripの設定
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'スプレッドのフォーカスの表示（行、セル）
            SpdComm.SetFocusIndicator(spdMain)

            'スプレット日本語入力可能対応
            SpdComm.ChangeInputmap(spdMain)

            'スプレッドの既定値設定（変更不可）
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            'スタイル設定（変更可）
            '--------------------------------------------------

            nRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            nRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            nRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            ' The amount style uses 0 decimals and the range plus or minus 99999999999999. The
            ' next three styles use the same range with the system decimal settings for unit
            ' price, quantity and weight.
            nRtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0#, 99999999999999.0#, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            nRtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -99999999999999.0#, 99999999999999.0#, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            nRtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0#, 99999999999999.0#, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            nRtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -99999999999999.0#, 99999999999999.0#, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nRtn <> 0 Then
                GoTo ExitPoint
            End If

            ' Hides the columns DataType through DataNo; their values stay in the cells for
            ' spdMain_CellDoubleClick to read.
            spdMain.Sheets(0).Columns(enmCol.DataType, enmCol.DataNo).Visible = False

            SetSpdDefine = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
' ExitPoint sits after End Try, so a GoTo from inside the Try runs the Finally first and shows any
' message SpdComm left in strErrMsg.
ExitPoint:
    End Function

    '**************************************************************************************************
    'スプレッドダブルクリック時
    '機能　：クリックされた行に応じ、即時修正を起動する
    '返り値：なし
    '**************************************************************************************************
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Opens the entry program that owns the double-clicked detail row. The handler checks
        ' permission for the row's type and requires a slip number other than empty or 0. It then
        ' disables the form, builds the arguments, and refuses when that program is already shown
        ' here or is running on another terminal. Finally it starts the executable and polls
        ' C14_ACTIVE_PG until the program registers. The Finally re-enables the form on every
        ' path.
        Dim nRtn As Integer
        Dim hProgram As IntPtr
        Dim strErrMsg As String = ""

        Try
            Dim SubWin As String         '同時起動判定用
            Dim ChidDirNm As String      '
            Dim ExeName As String        '

            Dim strParam As String

            Dim DataNo As String

            ' DataType selects both the permission check and the program to start. Header, total
            ' and blank rows carry an empty type and DataNo 0.
            Dim strDataType As String = spdMain.ActiveSheet.Cells(e.Row, enmCol.DataType).Text

            '実行権限INSERT or UPDATE
            Select Case strDataType
                Case "5"        '売上
                    ' A launch needs either edit or view permission for that program. Types
                    ' outside the four cases pass this check, but the second Select then starts
                    ' nothing.
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                        Exit Sub
                    End If
                Case "1"        '仕入
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        Exit Sub
                    End If
                Case "711", "712"       '入出庫
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_NskInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_NskInp)) Then
                        Exit Sub
                    End If
                Case "A10", "A11"       '生産
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_PrdInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_PrdInp)) Then
                        Exit Sub
                    End If
            End Select

            DataNo = spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text

            ' Rows without a slip number stop here, before the form is disabled.
            If DataNo = "" Or DataNo = "0" Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'パラメータ生成
            strParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 " & "即時修正" & " " & DataNo

            ' The arguments are space-separated: company, operator, terminal, terminal name, 0,
            ' the mode word 即時修正 and the slip number DataNo.
            Select Case spdMain.ActiveSheet.Cells(e.Row, enmCol.DataType).Text
                Case "5"        '売上
                    '即時修正起動
                    nRtn = FK01_FncCheckHyojiPG(C_URIINP_PGID, hProgram, strErrMsg)
                    ' A negative result stops with whatever FK01_FncCheckHyojiPG left in
                    ' strErrMsg. Com01Err.Inv means the entry screen is already shown, which is
                    ' refused with a message.
                    If nRtn < 0 Then
                        Exit Sub
                    ElseIf nRtn = Com01Def.Com01Err.Inv Then
                        MessageBox.Show("売上入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        'NOP
                    End If

                    SubWin = ""
                    ChidDirNm = ""
                    ' Any result other than Ok stops the launch. A positive result is turned into
                    ' a message naming ChidDirNm as running on another terminal.
                    nRtn = FK01_FncEntry_PGID(C_URIINP_PGID, SubWin, ChidDirNm, strErrMsg, False)
                    If nRtn <> Com01Def.Com01Err.Ok Then
                        If nRtn > 0 Then
                            strErrMsg = "他の端末で 『" & ChidDirNm & "』 が起動されているため、" & vbCrLf & "この端末で 『売上入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    '他プログラム起動
                    If Process.Start(m_exePath_UriInp, strParam) Is Nothing Then
                        ' Process.Start returns Nothing when no new process was started; any
                        ' earlier strErrMsg text is appended to the failure message.
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If
                    ' Waits for the started program to register in C14_ACTIVE_PG. Each pass sleeps
                    ' 100 ms (1000 \ 10) and calls ReadPgHandle: Ok ends the wait, Inv counts a
                    ' miss, and any other result leaves the handler. The loop gives up after the
                    ' 51st miss, about 5.1 seconds, with the form still disabled.
                    Dim SleepCnt As Integer = 0
                    Do
                        '100ミリ秒間プロセスを　一時停止する
                        System.Threading.Thread.Sleep(1000 \ 10)

                        nRtn = ReadPgHandle(C_URIINP_PGID, strErrMsg)
                        If nRtn = Com01Def.Com01Err.Ok Then
                            Exit Do
                        ElseIf nRtn = Com01Def.Com01Err.Inv Then
                            SleepCnt = SleepCnt + 1
                            If SleepCnt > 50 Then
                                Exit Do
                            End If
                        Else
                            Exit Sub
                        End If
                    Loop

                ' The purchase case repeats the sales sequence with the purchase program ID,
                ' message and executable path.
                Case "1"        '仕入
                    '即時修正起動
                    nRtn = FK01_FncCheckHyojiPG(C_SIRINP_PGID, hProgram, strErrMsg)
                    If nRtn < 0 Then
                        Exit Sub
                    ElseIf nRtn = Com01Def.Com01Err.Inv Then
                        MessageBox.Show("仕入入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        'NOP
                    End If

                    SubWin = ""
                    ChidDirNm = ""
                    nRtn = FK01_FncEntry_PGID(C_SIRINP_PGID, SubWin, ChidDirNm, strErrMsg, False)
                    If nRtn <> Com01Def.Com01Err.Ok Then
                        If nRtn > 0 Then
                            strErrMsg = "他の端末で 『" & ChidDirNm & "』 が起動されているため、" & vbCrLf & "この端末で 『仕入入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    '他プログラム起動
                    If Process.Start(m_exePath_SirInp, strParam) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If
                    Dim SleepCnt As Integer = 0
                    Do
                        '100ミリ秒間プロセスを　一時停止する
                        System.Threading.Thread.Sleep(1000 \ 10)

                        nRtn = ReadPgHandle(C_SIRINP_PGID, strErrMsg)
                        If nRtn = Com01Def.Com01Err.Ok Then
                            Exit Do
                        ElseIf nRtn = Com01Def.Com01Err.Inv Then
                            SleepCnt = SleepCnt + 1
                            If SleepCnt > 50 Then
                                Exit Do
                            End If
                        Else
                            Exit Sub
                        End If
                    Loop

                ' The stock in/out case repeats the same sequence for both of its data types.
                Case "711", "712"       '入出庫
                    '即時修正起動
                    nRtn = FK01_FncCheckHyojiPG(C_NSKINP_PGID, hProgram, strErrMsg)
                    If nRtn < 0 Then
                        Exit Sub
                    ElseIf nRtn = Com01Def.Com01Err.Inv Then
                        MessageBox.Show("入出庫入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        'NOP
                    End If

                    SubWin = ""
                    ChidDirNm = ""
                    nRtn = FK01_FncEntry_PGID(C_NSKINP_PGID, SubWin, ChidDirNm, strErrMsg, False)
                    If nRtn <> Com01Def.Com01Err.Ok Then
                        If nRtn > 0 Then
                            strErrMsg = "他の端末で 『" & ChidDirNm & "』 が起動されているため、" & vbCrLf & "この端末で 『入出庫入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    '他プログラム起動
                    If Process.Start(m_exePath_NskInp, strParam) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If
                    Dim SleepCnt As Integer = 0
                    Do
                        '100ミリ秒間プロセスを　一時停止する
                        System.Threading.Thread.Sleep(1000 \ 10)

                        nRtn = ReadPgHandle(C_NSKINP_PGID, strErrMsg)
                        If nRtn = Com01Def.Com01Err.Ok Then
                            Exit Do
                        ElseIf nRtn = Com01Def.Com01Err.Inv Then
                            SleepCnt = SleepCnt + 1
                            If SleepCnt > 50 Then
                                Exit Do
                            End If
                        Else
                            Exit Sub
                        End If
                    Loop

                ' The production case repeats the same sequence for both of its data types.
                Case "A10", "A11"       '生産
                    '即時修正起動
                    nRtn = FK01_FncCheckHyojiPG(C_PRDINP_PGID, hProgram, strErrMsg)
                    If nRtn < 0 Then
                        Exit Sub
                    ElseIf nRtn = Com01Def.Com01Err.Inv Then
                        MessageBox.Show("生産入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        'NOP
                    End If

                    SubWin = ""
                    ChidDirNm = ""
                    nRtn = FK01_FncEntry_PGID(C_PRDINP_PGID, SubWin, ChidDirNm, strErrMsg, False)
                    If nRtn <> Com01Def.Com01Err.Ok Then
                        If nRtn > 0 Then
                            strErrMsg = "他の端末で 『" & ChidDirNm & "』 が起動されているため、" & vbCrLf & "この端末で 『生産入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    '他プログラム起動
                    If Process.Start(m_exePath_PrdInp, strParam) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If
                    Dim SleepCnt As Integer = 0
                    Do
                        '100ミリ秒間プロセスを　一時停止する
                        System.Threading.Thread.Sleep(1000 \ 10)

                        nRtn = ReadPgHandle(C_PRDINP_PGID, strErrMsg)
                        If nRtn = Com01Def.Com01Err.Ok Then
                            Exit Do
                        ElseIf nRtn = Com01Def.Com01Err.Inv Then
                            SleepCnt = SleepCnt + 1
                            If SleepCnt > 50 Then
                                Exit Do
                            End If
                        Else
                            Exit Sub
                        End If
                    Loop


            End Select

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' Finally also runs for every early Exit Sub, so the form is always re-enabled and the
            ' cursor restored.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '**************************************************************************************************
    'ＰＧ起動有無判定
    '機能　：Ｃ１Ｗ用
    '返り値：0:起動済み  15:未起動  負:失敗
    '**************************************************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Reports whether PI_PgId has a row with a nonzero HWND in C14_ACTIVE_PG for this terminal
        ' and company. It returns 15 when gcnnMain.ExecuteAdapter returns Com01Err.Inv, 0 for any
        ' other non-negative result, and -255 on an empty ID or a read error. Errors are shown
        ' here and PO_ErrMsg is cleared afterwards, so the polling caller does not show the same
        ' message again.
        Dim strSQL As String
        Dim C14_ACTIVE_PG_TBL As System.Data.DataSet = Nothing

        ReadPgHandle = -255
        Try

            PO_ErrMsg = ""

            'ｐｇＩＤのエラーチェック
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' The ID is trimmed first, so an all-blank ID counts as empty.
            If PI_PgId = "" Then
                'エラーメッセージ出力
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo ExitPoint
            End If

            strSQL = ""
            ' The query is built as text; each value has its single quotes doubled so it stays
            ' inside its string literal.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            C14_ACTIVE_PG_TBL = New DataSet
            ' The Return statements inside the Try still run the Finally, which does nothing on
            ' those paths because PO_ErrMsg is empty.
            Select Case gcnnMain.ExecuteAdapter(strSQL, C14_ACTIVE_PG_TBL, "")
                Case Is < 0
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    GoTo ExitPoint
                Case Com01Def.Com01Err.Inv
                    '未起動
                    Return 15
            End Select

            '正常終了
            Return 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
' Error paths arrive here with the result still -255.
ExitPoint:

    End Function

    '***************************************************
    '処理名：スプレッドシートに1レコードの行を追加(内部共通処理)
    '機能　：1データのスプレッド行数だけスプレッド行を増やす。
    '    　: 行を増やしたあと增やした行のスタイルと罫線を設定
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        ' Appends m_spdRows rows to the active sheet and styles all new cells as text. It then
        ' gives the record's first row its per-column numeric and aligned styles and, through
        ' SpdWriteKeisen, a hairline top border. Example: with 10 rows and m_spdRows 1, row index
        ' 10 is added, leaving RowCount 11. Callers find the new row as RowCount - m_spdRows.
        ' Errors go back only through PO_ErrMsg.
        Dim nRtn As Integer
        Dim SheetRow As Integer
        Dim BeginSheetRow As Integer

        AddSpdRow = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With spdMain.ActiveSheet
                BeginSheetRow = .RowCount       'データ追加行の先頭行インデックス(基準0)
                .RowCount += m_spdRows

                .Cells(BeginSheetRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                SheetRow = .RowCount - m_spdRows  'データ先頭行

                .Cells(SheetRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(SheetRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
                .Cells(SheetRow, enmCol.Kin).StyleName = C_STYLENAME_CURRENCY
                .Cells(SheetRow, enmCol.TankaFl).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(SheetRow, enmCol.InSur).StyleName = C_STYLENAME_SUR
                .Cells(SheetRow, enmCol.InJur).StyleName = C_STYLENAME_JUR
                .Cells(SheetRow, enmCol.OutSur).StyleName = C_STYLENAME_SUR
                .Cells(SheetRow, enmCol.OutJur).StyleName = C_STYLENAME_JUR
                .Cells(SheetRow, enmCol.ZanSur).StyleName = C_STYLENAME_SUR
                .Cells(SheetRow, enmCol.ZanJur).StyleName = C_STYLENAME_JUR

                nRtn = SpdWriteKeisen(False, BeginSheetRow, 0, m_spdRows, .ColumnCount, True, False, False, False)
                If nRtn < 0 Then
                    Exit Function
                End If

            End With

            AddSpdRow = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：発生レコードフラグ設定
    '機能　：同一伝票、同一日付の最初・最後の行かをチェックする
    '       ：明細データ分繰り返し
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function SetHasseiFlg(ByRef PI_rows() As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Sets display flags on the sorted movement rows of one lot. YMD_FIRST_LINE and
        ' YMD_LAST_LINE mark the first and last row of each date, and DEN_FIRST_LINE marks the
        ' first row of each DATA_TYPE plus DATA_NO run. Every row gets 1 or empty, so later CStr
        ' reads never meet DBNull. Example: dates d1, d1, d2 with slips (5,10), (5,10), (1,3) give
        ' first-date flags 1, empty, 1; last-date flags empty, 1, 1; first-slip flags 1, empty, 1.
        Dim i As Integer

        SetHasseiFlg = -255

        Try
            PO_ErrMsg = ""

            If PI_rows.Length > 0 Then
                PI_rows(0)("YMD_FIRST_LINE") = "1"
                PI_rows(PI_rows.Length - 1)("YMD_LAST_LINE") = "1"
                PI_rows(0)("DEN_FIRST_LINE") = "1"
            End If

            For i = 1 To PI_rows.Length - 1
                ' Comparing each row with its predecessor sets both date flags at once. Equal
                ' dates clear this row's first flag and the predecessor's last flag; different
                ' dates set both.
                If CStr(PI_rows(i - 1)("YMD")) = CStr(PI_rows(i)("YMD")) Then
                    PI_rows(i)("YMD_FIRST_LINE") = ""
                    PI_rows(i - 1)("YMD_LAST_LINE") = ""
                Else
                    PI_rows(i)("YMD_FIRST_LINE") = "1"
                    PI_rows(i - 1)("YMD_LAST_LINE") = "1"
                End If

                ' A slip run is keyed by DATA_TYPE and DATA_NO together, the same pair the
                ' double-click uses, so one number under two data types starts two runs.
                If (CStr(PI_rows(i - 1)("DATA_TYPE")) = CStr(PI_rows(i)("DATA_TYPE"))) And (CStr(PI_rows(i - 1)("DATA_NO")) = CStr(PI_rows(i)("DATA_NO"))) Then
                    PI_rows(i)("DEN_FIRST_LINE") = ""
                Else
                    PI_rows(i)("DEN_FIRST_LINE") = "1"
                End If
            Next

            '正常終了
            SetHasseiFlg = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function

    '***************************************************
    '処理名：スプレッドシートに1レコードの行を追加
    '機能　：明細1行分を設定する
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Writes one movement row. The date appears only on the first row of its date and the slip
        ' number only on the first row of its slip, following SetHasseiFlg. The hidden DataType
        ' and DataNo are written on every row of the record.
        Dim nRtn As Integer
        Dim nSpr As Integer

        AddRowMeisai = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With spdMain.ActiveSheet

                nRtn = AddSpdRow(PO_ErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If

                nSpr = .RowCount - m_spdRows

                If CStr(PI_row("YMD_FIRST_LINE")) = "1" Then
                    .Cells(nSpr, enmCol.Ymd).Text = Com06_DayFmt(PI_row("YMD"))
                End If

                If CStr(PI_row("DEN_FIRST_LINE")) = "1" Then
                    .Cells(nSpr, enmCol.DenNo).Text = PI_row("DEN_NO")
                End If

                .Cells(nSpr, enmCol.DenkuRm).Text = PI_row("DENKU_RM")
                .Cells(nSpr, enmCol.SakiRm).Text = PI_row("SAKI_NM")
                .Cells(nSpr, enmCol.Tanka).Value = PI_row("TANKA")
                .Cells(nSpr, enmCol.Kin).Value = PI_row("KIN")
                .Cells(nSpr, enmCol.TankaFl).Value = PI_row("TANKA_FL")
                .Cells(nSpr, enmCol.InSur).Value = PI_row("IN_SUR")
                .Cells(nSpr, enmCol.InJur).Value = PI_row("IN_JUR")
                .Cells(nSpr, enmCol.OutSur).Value = PI_row("OUT_SUR")
                .Cells(nSpr, enmCol.OutJur).Value = PI_row("OUT_JUR")

                ' The balance appears only on the last row of each date. It is StartZan plus the
                ' lot's earlier movements plus this row's own, because ShowData adds the row into
                ' m_lotKei only after this call. Example: opening 100, earlier in 20 and out 5,
                ' and this row out 30 give 100 + 20 - 5 + 0 - 30 = 85. The weight column is
                ' computed the same way.
                If CStr(PI_row("YMD_LAST_LINE")) = "1" Then
                    Dim inSur As Decimal
                    Dim outSur As Decimal
                    inSur = 0
                    outSur = 0
                    If Not IsDBNull(PI_row("IN_SUR")) Then inSur = PI_row("IN_SUR")
                    If Not IsDBNull(PI_row("OUT_SUR")) Then outSur = PI_row("OUT_SUR")

                    .Cells(nSpr, enmCol.ZanSur).Value = m_lotKei.StartZan + m_lotKei.InSur - m_lotKei.OutSur + inSur - outSur

                    Dim inJur As Decimal
                    Dim outJur As Decimal
                    inJur = 0
                    outJur = 0
                    If Not IsDBNull(PI_row("IN_JUR")) Then inJur = PI_row("IN_JUR")
                    If Not IsDBNull(PI_row("OUT_JUR")) Then outJur = PI_row("OUT_JUR")

                    .Cells(nSpr, enmCol.ZanJur).Value = m_lotKei.StartZanJur + m_lotKei.InJur - m_lotKei.OutJur + inJur - outJur
                End If

                .Cells(nSpr, enmCol.Bikou).Text = PI_row("BIKOU")

                '行型
                For i As Integer = 0 To m_spdRows - 1
                    ' Every row of the record carries the keys, so a double-click on any of them
                    ' opens the same slip.
                    .Cells(nSpr + i, enmCol.DataType).Value = PI_row("DATA_TYPE")
                    .Cells(nSpr + i, enmCol.DataNo).Value = PI_row("DATA_NO")
                Next

            End With

            '正常終了
            AddRowMeisai = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：商品計行追加
    '機能　：商品計（またはLot計）の行を作る
    '***************************************************
    Private Function AddRowHinKei(ByVal PI_LastKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Appends a total row. PI_LastKei True writes the product total from m_hinKei in the
        ' shared total colours. False writes the lot total from m_lotKei in green, then adds the
        ' lot's movements and opening balances into m_hinKei. A product total must therefore
        ' follow all of its lot totals.
        Dim nRtn As Integer
        Dim nSpr As Integer

        AddRowHinKei = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With spdMain.ActiveSheet

                nRtn = AddSpdRow(PO_ErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If

                nSpr = .RowCount - m_spdRows

                If PI_LastKei = True Then
                    .Cells(nSpr, enmCol.Ymd, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    .Cells(nSpr, enmCol.Ymd, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                Else
                    .Cells(nSpr, enmCol.Ymd, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Green
                End If

                If PI_LastKei = True Then
                    .Cells(nSpr, enmCol.SakiRm).Value = "＊　" & m_hinKei.SoukoRm & " " & m_hinKei.HinRm & " 計　＊"
                    .Cells(nSpr, enmCol.InSur).Value = m_hinKei.InSur
                    .Cells(nSpr, enmCol.InJur).Value = m_hinKei.InJur
                    .Cells(nSpr, enmCol.OutSur).Value = m_hinKei.OutSur
                    .Cells(nSpr, enmCol.OutJur).Value = m_hinKei.OutJur
                    ' The product balance is the summed opening balances plus the summed ins minus
                    ' the summed outs. Example: lots opening at 10 and 5, with ins of 3 and 2 and
                    ' outs of 4 and 1, give 15 + 5 - 5 = 15.
                    .Cells(nSpr, enmCol.ZanSur).Value = m_hinKei.StartZan + m_hinKei.InSur - m_hinKei.OutSur
                    .Cells(nSpr, enmCol.ZanJur).Value = m_hinKei.StartZanJur + m_hinKei.InJur - m_hinKei.OutJur
                Else
                    .Cells(nSpr, enmCol.SakiRm).Value = "＊　" & m_lotKei.LotNo & " (" & m_lotKei.LotRenban & ") 計　＊"
                    .Cells(nSpr, enmCol.InSur).Value = m_lotKei.InSur
                    .Cells(nSpr, enmCol.InJur).Value = m_lotKei.InJur
                    .Cells(nSpr, enmCol.OutSur).Value = m_lotKei.OutSur
                    .Cells(nSpr, enmCol.OutJur).Value = m_lotKei.OutJur
                    .Cells(nSpr, enmCol.ZanSur).Value = m_lotKei.StartZan + m_lotKei.InSur - m_lotKei.OutSur

                    ' Folding happens only in the lot-total branch, so writing the same lot total
                    ' twice would add that lot twice to the product.
                    m_hinKei.InSur += m_lotKei.InSur
                    m_hinKei.OutSur += m_lotKei.OutSur
                    m_hinKei.StartZan += m_lotKei.StartZan

                    .Cells(nSpr, enmCol.ZanJur).Value = m_lotKei.StartZanJur + m_lotKei.InJur - m_lotKei.OutJur

                    m_hinKei.InJur += m_lotKei.InJur
                    m_hinKei.OutJur += m_lotKei.OutJur
                    m_hinKei.StartZanJur += m_lotKei.StartZanJur
                End If

                ' Total rows carry an empty type and DataNo 0, so double-clicking them opens
                ' nothing.
                .Cells(nSpr, enmCol.DataType).Value = ""
                .Cells(nSpr, enmCol.DataNo).Value = 0

            End With

            '正常終了
            AddRowHinKei = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：ブランク行追加
    '機能　：指定された行数分の空白行を底へ挿入する
    '***************************************************
    Private Function AddRowBlank(ByVal PI_BlankCount As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Appends PI_BlankCount separator rows at the bottom, each styled as text, with empty keys
        ' and a hairline top border; a count of 0 or less adds nothing. ShowData uses one row to
        ' separate consecutive lots on a sheet.
        Dim i As Integer
        Dim rowIdx As Integer

        AddRowBlank = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                For i = 1 To PI_BlankCount
                    .RowCount += 1

                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    rowIdx = .RowCount - 1
                    .Cells(rowIdx, enmCol.DataType).Value = ""
                    .Cells(rowIdx, enmCol.DataNo).Value = 0

                    If SpdWriteKeisen(False, rowIdx, 0, 1, .ColumnCount, True, False, False, False) < 0 Then
                        Exit Function
                    End If

                Next

            End With

            '正常終了
            AddRowBlank = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：見出し出力：倉庫、品名側
    '機能　：スプレッドのヘッダーと最終行に条件に入力された
    '　　　：倉庫、品名を出力する
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function AddRowHead_SoukoHin(ByRef PO_ErrMsg As String) As Integer
        ' Fills the sheet's column header and its last two existing rows from m_lotKei. It adds no
        ' rows, so the sheet must already hold at least two. The second-last row gets warehouse,
        ' product code, product name across three columns, and lot number with serial across two.
        ' The last row gets supplier, unit-price flag and price, purchase date, purchased quantity
        ' and weight, and best-before date.
        Dim rowIdx As Integer


        AddRowHead_SoukoHin = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                .ColumnHeader.Cells(1, enmCol.Ymd).Text = m_lotKei.SoukoRm
                .ColumnHeader.Cells(1, enmCol.DenNo).Text = m_lotKei.HinCd
                .ColumnHeader.Cells(1, enmCol.DenkuRm).Text = m_lotKei.HinNm

                rowIdx = .RowCount - 2
                .Cells(rowIdx, enmCol.Ymd).Text = m_lotKei.SoukoRm
                .Cells(rowIdx, enmCol.DenNo).Text = m_lotKei.HinCd
                .Cells(rowIdx, enmCol.DenkuRm).ColumnSpan = 3
                .Cells(rowIdx, enmCol.DenkuRm).Text = m_lotKei.HinNm

                .Cells(rowIdx, enmCol.Kin).Text = m_lotKei.LotNo & "　(" & m_lotKei.LotRenban & ")"
                .Cells(rowIdx, enmCol.Kin).ColumnSpan = 2

                .Cells(rowIdx, enmCol.DataType).Value = ""
                .Cells(rowIdx, enmCol.DataNo).Value = 0

                If SpdWriteKeisen(False, rowIdx, 0, 1, .ColumnCount, True, False, False, False) < 0 Then
                    Exit Function
                End If

                rowIdx = .RowCount - 1

                .Cells(rowIdx, enmCol.DenNo).Text = m_lotKei.SirskCd
                .Cells(rowIdx, enmCol.DenkuRm).ColumnSpan = 3
                .Cells(rowIdx, enmCol.DenkuRm).Text = m_lotKei.SirskNm1

                .Cells(rowIdx, enmCol.TankaFl).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(rowIdx, enmCol.TankaFl).Value = m_lotKei.GTankaFl

                .Cells(rowIdx, enmCol.InSur).StyleName = C_STYLENAME_TANKA
                .Cells(rowIdx, enmCol.InSur).Value = m_lotKei.GenTanka

                .Cells(rowIdx, enmCol.Kin).Text = Com06_DayFmt(m_lotKei.LotInYmd)

                .Cells(rowIdx, enmCol.OutSur).StyleName = C_STYLENAME_SUR
                .Cells(rowIdx, enmCol.OutSur).Value = m_lotKei.SirSur

                .Cells(rowIdx, enmCol.OutJur).StyleName = C_STYLENAME_JUR
                .Cells(rowIdx, enmCol.OutJur).Value = m_lotKei.SirJur

                .Cells(rowIdx, enmCol.Bikou).Text = Com06_DayFmt(m_lotKei.SellByYmd)

                .Cells(rowIdx, enmCol.DataType).Value = ""
                .Cells(rowIdx, enmCol.DataNo).Value = 0

                If SpdWriteKeisen(False, rowIdx, 0, 1, .ColumnCount, True, False, False, False) < 0 Then
                    Exit Function
                End If

                ' The colour range starts at rowIdx - 1, so both rows written here turn grey with
                ' blue text.
                .Cells(rowIdx - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.LightGray
                .Cells(rowIdx - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Blue

            End With

            '正常終了
            AddRowHead_SoukoHin = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：Ｌｏｔブロック：見出し出力
    '機能　：１行分のヘッダー情報を設定する
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function AddRowHead(ByRef PO_ErrMsg As String) As Integer
        ' Appends the lot header row from m_lotKei, which must already be initialized from the
        ' balance row. It holds the lot number and serial right-aligned, the supplier name across
        ' three columns, and the supplier code. Further cells hold the unit-price flag, the unit
        ' price in the InSur column, the purchase date, the purchased quantity and weight in the
        ' balance columns, and the best-before date. The row turns grey with blue text, and its
        ' empty keys make a double-click ignore it.
        Dim rowIdx As Integer

        AddRowHead = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                .RowCount = .RowCount + 1

                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                rowIdx = .RowCount - 1

                .Cells(rowIdx, enmCol.DataType).Value = ""
                .Cells(rowIdx, enmCol.DataNo).Value = 0

                .Cells(rowIdx, enmCol.Ymd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Cells(rowIdx, enmCol.Ymd).Text = m_lotKei.LotNo.Trim()

                .Cells(rowIdx, enmCol.DenNo).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Cells(rowIdx, enmCol.DenNo).Text = "(" & m_lotKei.LotRenban & ")"

                .Cells(rowIdx, enmCol.DenkuRm).ColumnSpan = 3
                .Cells(rowIdx, enmCol.DenkuRm).Text = m_lotKei.SirskNm1

                .Cells(rowIdx, enmCol.Kin).Text = m_lotKei.SirskCd

                .Cells(rowIdx, enmCol.TankaFl).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(rowIdx, enmCol.TankaFl).Value = m_lotKei.GTankaFl

                .Cells(rowIdx, enmCol.InSur).StyleName = C_STYLENAME_TANKA
                .Cells(rowIdx, enmCol.InSur).Value = m_lotKei.GenTanka

                .Cells(rowIdx, enmCol.InJur).Text = Com06_DayFmt(m_lotKei.LotInYmd)

                .Cells(rowIdx, enmCol.ZanSur).StyleName = C_STYLENAME_SUR
                .Cells(rowIdx, enmCol.ZanSur).Value = m_lotKei.SirSur

                .Cells(rowIdx, enmCol.ZanJur).StyleName = C_STYLENAME_JUR
                .Cells(rowIdx, enmCol.ZanJur).Value = m_lotKei.SirJur

                .Cells(rowIdx, enmCol.Bikou).Value = Com06_DayFmt(m_lotKei.SellByYmd)

                If SpdWriteKeisen(False, rowIdx, 0, 1, .ColumnCount, True, False, False, False) < 0 Then
                    Exit Function
                End If

                .Cells(rowIdx, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.LightGray
                .Cells(rowIdx, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Blue

            End With

            '正常終了
            AddRowHead = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    '***************************************************
    '処理名：Ｌｏｔブロック：繰越残高出力
    '機能　：繰越残高の出力
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        ' Appends the carry-over row that follows each lot header. It holds the label 【繰越】 and the
        ' lot's opening quantity and weight in the balance columns, the starting point for
        ' AddRowMeisai's running balances.
        Dim nRtn As Integer
        Dim nSpr As Integer


        AddRowKurikosi = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With spdMain.ActiveSheet

                '新しい行を端に追加
                nRtn = AddSpdRow(PO_ErrMsg)
                If nRtn < 0 Then
                    Exit Function
                End If

                nSpr = .RowCount - m_spdRows

                .Cells(nSpr, enmCol.SakiRm).Value = "【繰越】"
                .Cells(nSpr, enmCol.ZanSur).Value = m_lotKei.StartZan
                .Cells(nSpr, enmCol.ZanJur).Value = m_lotKei.StartZanJur

                .Cells(nSpr, enmCol.DataType).Value = ""
                .Cells(nSpr, enmCol.DataNo).Value = 0

            End With

            '正常終了
            AddRowKurikosi = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：スプレッドシートの罫線描画
    '機能　：PI_Kei=True罫線の範囲が太罫線になる
    '***************************************************
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer, ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean) As Integer
        ' Draws borders on the active sheet over a block of rows and columns. Each outline side is
        ' drawn only when its flag is True: the top is thick for PI_Kei and a hairline otherwise,
        ' the bottom thick or thin, and left and right thin. Inside lines always get only a left
        ' hairline. Every caller in this class passes PI_Kei False with only the top flag set,
        ' which puts a hairline above each row.
        Dim strErrMsg As String = ""
        Dim borderTop As FarPoint.Win.ComplexBorderSide = Nothing
        Dim borderLeft As FarPoint.Win.ComplexBorderSide = Nothing
        Dim borderRight As FarPoint.Win.ComplexBorderSide = Nothing
        Dim borderBottom As FarPoint.Win.ComplexBorderSide = Nothing
        Dim oCellRange As FarPoint.Win.Spread.Model.CellRange

        SpdWriteKeisen = -255

        Try
            With spdMain.ActiveSheet
                ' CellRange takes row, column, row count and column count, so PI_RowCount and
                ' PI_ColCoount are sizes, not end indexes.
                oCellRange = New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop = True Then
                    If PI_Kei Then
                        borderTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThickSolid)
                    Else
                        borderTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SolidHair)
                    End If
                End If

                If PI_LineLeft = True Then
                    borderLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinSolid)
                End If

                If PI_LineRight = True Then
                    borderRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinSolid)
                End If

                If PI_LineBottom = True Then
                    If PI_Kei Then
                        borderBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThickSolid)
                    Else
                        borderBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinSolid)
                    End If
                End If

                .SetOutlineBorder(oCellRange, New FarPoint.Win.ComplexBorder(borderLeft, borderTop, borderRight, borderBottom))

                Dim borderAll As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SolidHair)

                .SetInsideBorder(oCellRange, New FarPoint.Win.ComplexBorder(borderAll, Nothing, Nothing, Nothing))
            End With

            SpdWriteKeisen = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***************************************************
    '処理名：印刷処理
    '機能　：画面に表示されているデータを
    '　　　：プリンタに出力する
    '***************************************************
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Builds the printed ledger with VBReport from the loaded datasets. It opens the template
        ' and starts the design sheet, then walks m_dsZan like ShowData, with two differences:
        ' each balance row is filtered first, and a change of warehouse, product or LOT_RENBAN
        ' from the previous balance row starts a block. A block start prints the pending totals
        ' and forces a new page. Each printed lot then gets a header, a carry-over row and
        ' accumulated detail rows. PI_ForExcel also fills the Excel sheet-name field.
        Dim strErrMsg As String = ""
        Dim nRtn As Integer
        Dim Shain_Tbl As DataTable
        Dim Zandaka_Tbl As DataTable
        Dim KaiReplaceSheet As Integer

        PrintData = -255

        Try
            Shain_Tbl = m_ds.Tables(0)
            Zandaka_Tbl = m_dsZan.Tables(0)

            '商品累計行初期化
            m_hinKei.Initialize(Nothing)

            'エクセル処理
            With XlsxReport1

                'ﾌﾟﾛｸﾞﾚｽﾊﾞｰ表示　スタート
                Call m_frmSyori.SetBarValue(Zandaka_Tbl.Rows.Count, 0, 0)

                '印刷ファイル名を指定します。
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' The report is named after C_XLS_SHEET_NM; SubF10Syori later fetches the finished
                ' document by the same name.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)

                .Report.File()

                '改ページ幅を設定
                .Page.Start(m_Design_ShtNm, "1") '１ページ目の帳票種類 
                ' Page.Repeat is called with rows 1 to m_Design_PageRow here, and again after
                ' every Page.Next in KaiPage.
                .Page.Repeat(1, m_Design_PageRow)

                ' m_xlsOutRowCount is the zero-based output row on the current page. Each print
                ' helper writes at that offset and advances it by m_Design_Rows, and KaiPage
                ' resets it to 0.
                m_xlsOutRowCount = 0
                Call m_frmSyori.SetBarValue(Zandaka_Tbl.Rows.Count, 0, 0)

                ' KaiReplaceSheet counts block starts. Value 1 marks the first block, which fills
                ' the page header instead of printing totals; after the loop, any value above 0
                ' means a lot total and a product total are still pending.
                KaiReplaceSheet = 0
                For rowZan As Integer = 0 To Zandaka_Tbl.Rows.Count - 1

                    Dim row As DataRow = Zandaka_Tbl.Rows(rowZan)
                    Dim rowsT() As DataRow

                    'マッチするデータ取得
                    rowsT = Nothing
                    ' This is the same lookup and sort as in ShowData. Here the exclusion tests
                    ' run before the block-change test, so a skipped lot opens no block.
                    rowsT = m_ds.Tables(0).Select("SOUKO_CD = '" & Replace(CStr(row("SOUKO_CD")), "'", "''") & "' AND HIN_CD = '" & Replace(CStr(row("HIN_CD")), "'", "''") & "' AND LOT_NO = '" & Replace(CStr(row("LOT_NO")), "'", "''") & "' AND LOT_RENBAN = " & CStr(row("LOT_RENBAN")), "SOUKO_CD, HIN_CD, LOT_NO, LOT_RENBAN, YMD, SORT_KEY, DEN_NO, LINE_NO")

                    '条件判定：------------------------------------------------

                    '条件判定：期初が0で処理月内に異動がなければ出力なし
                    If m_Joken.Jogai_StartZan0 And
                        CDec(Zandaka_Tbl.Rows(rowZan)("START_ZAN_SUR")) = 0 Then
                        '対象外(次のデータ)
                        GoTo MEISAI_SKIP
                    End If

                    '条件判定：処理月内に異動がない場合出力なし
                    If m_Joken.Jogai_Hassei0 AndAlso
                        (rowsT Is Nothing OrElse rowsT.Length = 0) Then
                        '対象外(次のデータ)
                        GoTo MEISAI_SKIP
                    End If

                    '条件判定：期末が0で処理月内に異動がない場合は出力なし
                    If m_Joken.Jogai_EndZan0 And
                        CDec(Zandaka_Tbl.Rows(rowZan)("END_ZAN_SUR")) = 0 Then
                        '対象外(次のデータ)
                        GoTo MEISAI_SKIP
                    End If

                    '条件判定：期初=0,期中の動き全てなし、期末=0の場合は出力なし
                    If m_Joken.Jogai_All0 AndAlso
                        (rowsT Is Nothing OrElse rowsT.Length = 0) AndAlso
                        CDec(row("START_ZAN_SUR")) = 0 And
                        CDec(row("END_ZAN_SUR")) = 0 Then
                        '対象外(次のデータ)
                        GoTo MEISAI_SKIP
                    End If

                    '----------------------------------------------------------
                    If m_hinKei.HinCd.Trim = "" OrElse
                        CStr(Zandaka_Tbl.Rows(rowZan - 1)("SOUKO_CD")).Trim <> CStr(row("SOUKO_CD")).Trim OrElse
                        CStr(Zandaka_Tbl.Rows(rowZan - 1)("HIN_CD")).Trim <> CStr(row("HIN_CD")).Trim OrElse
                        CStr(Zandaka_Tbl.Rows(rowZan - 1)("LOT_RENBAN")).Trim <> CStr(row("LOT_RENBAN")).Trim Then

                        ' The block test compares warehouse, product and LOT_RENBAN with row
                        ' rowZan - 1, whether or not that row was printed; LOT_NO itself is not
                        ' compared. The first pass stops at the empty HinCd, so index -1 is never
                        ' read.
                        KaiReplaceSheet = KaiReplaceSheet + 1
                        If KaiReplaceSheet = 1 Then

                            ' The first block fills the page header fields: company code and short
                            ' name, condition text, and the creation date as yyyy/MM/dd followed
                            ' by 作成. It also starts the product totals. Later pages get the same
                            ' fields from KaiPage.
                            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                            .Cell("**条件", 0, 0).Value = m_prtJoken
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            '商品計を初期化＆ヘッダ部に商品名等を設定
                            '改シートの名称【倉庫名】 ＋「_」 ＋【品名略名】 ＋「(Lot連番)」

                            m_hinKei.Initialize(row)

                            ' Cleared for the same reason as in ShowData: PrintRowKei(False) adds
                            ' each lot's opening balance, so the product's must start at 0.
                            m_hinKei.StartZan = 0
                            m_hinKei.StartZanJur = 0

                            If PI_ForExcel Then
                                .Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & "_" & m_hinKei.HinRm & "(" & m_hinKei.LotRenban & ")"
                            End If

                        Else
                            ' On a product change the pending lot total prints, then the product
                            ' total, before m_hinKei restarts for the new product. A change of
                            ' LOT_RENBAN alone prints only the lot total. m_lotKei is then
                            ' reloaded, so the sheet name written by KaiPage(True, ...) carries
                            ' the new serial. That forced break also rewrites the header and
                            ' resets the cursor.
                            If CStr(Zandaka_Tbl.Rows(rowZan - 1)("SOUKO_CD")).Trim <> CStr(row("SOUKO_CD")).Trim OrElse
                                CStr(Zandaka_Tbl.Rows(rowZan - 1)("HIN_CD")).Trim <> CStr(row("HIN_CD")).Trim Then
                                '２商品目以降
                                '商品が切り替わったのでLot計を出力
                                nRtn = PrintRowKei(False, strErrMsg)
                                If nRtn < 0 Then
                                    GoTo ExitPoint
                                End If
                                '商品が切り替わったので商品計を出力
                                nRtn = PrintRowKei(True, strErrMsg)
                                If nRtn < 0 Then
                                    GoTo ExitPoint
                                End If


                                '商品累計行初期化
                                m_hinKei.Initialize(row)

                                m_hinKei.StartZan = 0
                                m_hinKei.StartZanJur = 0

                            Else
                                'Lotが切り替わったのでLot計を出力
                                nRtn = PrintRowKei(False, strErrMsg)
                                If nRtn < 0 Then
                                    GoTo ExitPoint
                                End If
                            End If

                            'LOT出力行初期化
                            m_lotKei.Initialize(row)

                            '改ページ判定
                            KaiPage(True, PI_ForExcel)

                        End If
                    End If

                    'Lot毎印刷処理


                    'LOT計累計を初期化
                    m_lotKei.Initialize(row)


                    'Lotブロック開始（ヘッダー）
                    nRtn = PrintRowHead(strErrMsg)
                    ' Every printed balance row reloads m_lotKei just above. PrintRowHead writes
                    ' its values into page-level header cells at offset 0, not at the row cursor,
                    ' so it uses up no detail row.
                    If nRtn < 0 Then
                        GoTo ExitPoint
                    End If

                    'Lotブロック開始（繰越金額）
                    nRtn = PrintRowKurikosi(strErrMsg)
                    If nRtn < 0 Then
                        GoTo ExitPoint
                    End If
                    If Not (rowsT Is Nothing) AndAlso rowsT.Length <> 0 Then

                        ' Flags are recomputed on the lot's own DataRows. A failure leaves through
                        ' Exit Function, and the Finally still ends the page and the report.
                        nRtn = SetHasseiFlg(rowsT, strErrMsg)
                        If nRtn < 0 Then
                            Exit Function
                        End If

                        '明細を印字して累計
                        For row_idx As Integer = 0 To rowsT.Length - 1
                            Dim rowT As DataRow = rowsT(row_idx)
                            'Lotブロック開始（明細）
                            nRtn = PrintRowMeisai(rowT, strErrMsg)
                            If nRtn < 0 Then
                                GoTo ExitPoint
                            End If

                            '累計処理
                            If Not IsDBNull(rowT("IN_SUR")) Then
                                m_lotKei.InSur += CDec(rowT("IN_SUR"))
                            End If
                            If Not IsDBNull(rowT("OUT_SUR")) Then
                                m_lotKei.OutSur += CDec(rowT("OUT_SUR"))
                            End If
                            If Not IsDBNull(rowT("IN_JUR")) Then
                                m_lotKei.InJur += CDec(rowT("IN_JUR"))
                            End If
                            If Not IsDBNull(rowT("OUT_JUR")) Then
                                m_lotKei.OutJur += CDec(rowT("OUT_JUR"))
                            End If

                        Next
                    End If

MEISAI_SKIP:
                    'プログレスカウントアップ
                    Call m_frmSyori.CountUp(0)

                    ' Keeps the progress form responsive and lets Cancel stop printing; the
                    ' Finally still ends the page and the report.
                    Application.DoEvents()

                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' The last block's totals print after the loop, lot first, so its values are
                ' folded into m_hinKei before the product total. Nothing prints when no block was
                ' started.
                If KaiReplaceSheet > 0 Then
                    '最後のLot計を出力
                    nRtn = PrintRowKei(False, strErrMsg)
                    If nRtn < 0 Then
                        GoTo ExitPoint
                    End If

                    '最後の商品計を出力
                    nRtn = PrintRowKei(True, strErrMsg)
                    If nRtn < 0 Then
                        GoTo ExitPoint
                    End If
                End If

                ' A normal run ends the page and report here. The Finally calls End again inside
                ' its own Try, which discards any exception from the repeated call.
                .Page.End()
                .Report.End()
            End With

            '正常終了
            PrintData = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch exx As Exception

            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitPoint:
    End Function

    '***************************************************
    '処理名：１明細行印字
    '機能　：１明細行分の印字を行う
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Prints one movement row at the cursor, after KaiPage starts a new page if the row would
        ' pass the page limit. Date and slip number follow the SetHasseiFlg first-row flags, and
        ' numeric cells get their system decimal formats before their values. The unit-price flag
        ' prints K or C as given and anything else as P, and the remarks lose their line breaks.
        ' PrintKeisen then rules the row, and the cursor advances by one record.
        Dim nRtn As Integer
        Dim nSpr As Integer

        PrintRowMeisai = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With XlsxReport1

                Call KaiPage(False, False)

                nSpr = m_xlsOutRowCount

                If CStr(PI_row("YMD_FIRST_LINE")) = "1" Then
                    .Cell("**伝票日付", 0, nSpr).Value = Com06_DayFmt(PI_row("YMD"))
                End If

                If CStr(PI_row("DEN_FIRST_LINE")) = "1" Then
                    .Cell("**伝票No", 0, nSpr).Value = PI_row("DEN_NO")
                End If

                .Cell("**伝区", 0, nSpr).Value = CStr(PI_row("DENKU_RM"))
                .Cell("**入出庫先", 0, nSpr).Value = CStr(PI_row("SAKI_NM"))
                .Cell("**単価", 0, nSpr).Attr.Format = gstrFmtTankaSyosuDisp
                .Cell("**単価", 0, nSpr).Value = PI_row("TANKA")
                .Cell("**金額", 0, nSpr).Attr.Format = "#,##0"
                .Cell("**金額", 0, nSpr).Value = PI_row("KIN")
                If CStr(PI_row("TANKA_FL")) = "K" Then
                    .Cell("**単価区分", 0, nSpr).Value = "K"
                ElseIf CStr(PI_row("TANKA_FL")) = "C" Then
                    .Cell("**単価区分", 0, nSpr).Value = "C"
                Else
                    .Cell("**単価区分", 0, nSpr).Value = "P"
                End If
                .Cell("**入庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**入庫数量", 0, nSpr).Value = PI_row("IN_SUR")
                .Cell("**入庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**入庫重量", 0, nSpr).Value = PI_row("IN_JUR")
                .Cell("**出庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**出庫数量", 0, nSpr).Value = PI_row("OUT_SUR")
                .Cell("**出庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**出庫重量", 0, nSpr).Value = PI_row("OUT_JUR")

                ' This is the same running balance as in AddRowMeisai: the opening balance, plus
                ' earlier movements, plus this row's own, since PrintData accumulates only after
                ' this call.
                If CStr(PI_row("YMD_LAST_LINE")) = "1" Then
                    Dim inSur As Decimal
                    Dim outSur As Decimal
                    inSur = 0
                    outSur = 0
                    If Not IsDBNull(PI_row("IN_SUR")) Then inSur = PI_row("IN_SUR")
                    If Not IsDBNull(PI_row("OUT_SUR")) Then outSur = PI_row("OUT_SUR")

                    .Cell("**残高数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, nSpr).Value = m_lotKei.StartZan + m_lotKei.InSur - m_lotKei.OutSur + inSur - outSur

                    Dim inJur As Decimal
                    Dim outJur As Decimal
                    inJur = 0
                    outJur = 0
                    If Not IsDBNull(PI_row("IN_JUR")) Then inJur = PI_row("IN_JUR")
                    If Not IsDBNull(PI_row("OUT_JUR")) Then outJur = PI_row("OUT_JUR")

                    .Cell("**残高重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**残高重量", 0, nSpr).Value = m_lotKei.StartZanJur + m_lotKei.InJur - m_lotKei.OutJur + inJur - outJur
                End If

                .Cell("**備考", 0, nSpr).Value = CStr(PI_row("BIKOU")).Replace(vbCrLf, "")

            End With

            nRtn = PrintKeisen()
            If nRtn < 0 Then
                Exit Function
            End If

            m_xlsOutRowCount += m_Design_Rows

            '正常終了
            PrintRowMeisai = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：商品計印字
    '機能　：商品計（またはLot計）行の印字を行う
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function PrintRowKei(ByVal PI_LastKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Prints a total row at the cursor, after a possible page break. PI_LastKei True prints
        ' the product total from m_hinKei; False prints the lot total from m_lotKei, then folds
        ' the lot into m_hinKei. The row is made bold and ruled, and the cursor advances by one
        ' record.
        Dim nRtn As Integer
        Dim nSpr As Integer
        Dim nStlRow As Integer

        PrintRowKei = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With XlsxReport1

                Call KaiPage(False, False)

                nSpr = m_xlsOutRowCount

                If PI_LastKei = True Then
                    .Cell("**入出庫先", 0, nSpr).Value = "＊　" & m_hinKei.SoukoRm & " " & m_hinKei.HinRm & " 計　＊"
                    .Cell("**入庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**入庫数量", 0, nSpr).Value = m_hinKei.InSur
                    .Cell("**入庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**入庫重量", 0, nSpr).Value = m_hinKei.InJur
                    .Cell("**出庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**出庫数量", 0, nSpr).Value = m_hinKei.OutSur
                    .Cell("**出庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**出庫重量", 0, nSpr).Value = m_hinKei.OutJur
                    .Cell("**残高数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, nSpr).Value = m_hinKei.StartZan + m_hinKei.InSur - m_hinKei.OutSur
                    .Cell("**残高重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**残高重量", 0, nSpr).Value = m_hinKei.StartZanJur + m_hinKei.InJur - m_hinKei.OutJur
                Else

                    .Cell("**入出庫先", 0, nSpr).Value = "＊　" & m_lotKei.LotNo & " (" & m_lotKei.LotRenban & ") 計　＊"
                    .Cell("**入庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**入庫数量", 0, nSpr).Value = m_lotKei.InSur
                    .Cell("**入庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**入庫重量", 0, nSpr).Value = m_lotKei.InJur
                    .Cell("**出庫数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**出庫数量", 0, nSpr).Value = m_lotKei.OutSur
                    .Cell("**出庫重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**出庫重量", 0, nSpr).Value = m_lotKei.OutJur
                    .Cell("**残高数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, nSpr).Value = m_lotKei.StartZan + m_lotKei.InSur - m_lotKei.OutSur
                    .Cell("**残高重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**残高重量", 0, nSpr).Value = m_lotKei.StartZanJur + m_lotKei.InJur - m_lotKei.OutJur

                    m_hinKei.InSur += m_lotKei.InSur
                    m_hinKei.OutSur += m_lotKei.OutSur
                    m_hinKei.StartZan += m_lotKei.StartZan
                    m_hinKei.InJur += m_lotKei.InJur
                    m_hinKei.OutJur += m_lotKei.OutJur
                    m_hinKei.StartZanJur += m_lotKei.StartZanJur
                End If

                ' This design row is shared with PrintKeisen. With start row 13 and cursor 0 it is
                ' 12, and the bold range spans columns 1 to m_Design_Cols.
                nStlRow = m_Design_StartRow + m_xlsOutRowCount - 1

                .Pos(1, nStlRow, m_Design_Cols, nStlRow + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

            End With

            nRtn = PrintKeisen()
            If nRtn < 0 Then
                Exit Function
            End If

            m_xlsOutRowCount += m_Design_Rows

            '正常終了
            PrintRowKei = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：見出し印字：倉庫、品名
    '機能　：ヘッダー部に倉庫、品名、Lot情報を印字する
    '***************************************************
    Private Function PrintRowHead(ByRef PO_ErrMsg As String) As Integer

        ' Writes the block header into page header cells at offset 0, so the next block overwrites
        ' it. The cost-price flag prints K only for K and P for anything else. The values come
        ' from m_lotKei, which must already be loaded from the balance row.
        PrintRowHead = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                .Cell("**倉庫略名", 0, 0).Value = m_lotKei.SoukoRm
                .Cell("**商品ｺｰﾄﾞ", 0, 0).Value = m_lotKei.HinCd
                .Cell("**商品名", 0, 0).Value = m_lotKei.HinNm

                .Cell("**LotNo", 0, 0).Value = m_lotKei.LotNo
                .Cell("**Lot連番", 0, 0).Value = m_lotKei.LotRenban
                .Cell("**仕入先ｺｰﾄﾞ", 0, 0).Value = m_lotKei.SirskCd
                .Cell("**仕入先名", 0, 0).Value = m_lotKei.SirskNm1
                If m_lotKei.GTankaFl = "K" Then
                    .Cell("**原単価区分", 0, 0).Value = "K"
                Else
                    .Cell("**原単価区分", 0, 0).Value = "P"
                End If
                .Cell("**原単価", 0, 0).Attr.Format = gstrFmtTankaSyosuDisp
                .Cell("**原単価", 0, 0).Value = m_lotKei.GenTanka
                .Cell("**仕入日", 0, 0).Value = Com06_DayFmt(m_lotKei.LotInYmd)
                .Cell("**仕入数量", 0, 0).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, 0).Value = m_lotKei.SirSur
                .Cell("**仕入重量", 0, 0).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**仕入重量", 0, 0).Value = m_lotKei.SirJur
                .Cell("**賞味期限", 0, 0).Value = Com06_DayFmt(m_lotKei.SellByYmd)
            End With

            '正常終了
            PrintRowHead = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function
    '***************************************************
    '処理名：Ｌｏｔブロック：繰越残高印字
    '機能　：繰越残高の印字
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer
        Dim nSpr As Integer

        ' Prints the carry-over row, holding the lot's opening quantity and weight, at the cursor
        ' and advances the cursor. It does not call KaiPage itself.
        PrintRowKurikosi = -255

        Try
            PO_ErrMsg = ""

            '貼り付け
            With XlsxReport1
                nSpr = m_xlsOutRowCount
                .Cell("**入出庫先", 0, nSpr).Value = "【繰越】"

                .Cell("**残高数量", 0, nSpr).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, nSpr).Value = m_lotKei.StartZan
                .Cell("**残高重量", 0, nSpr).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**残高重量", 0, nSpr).Value = m_lotKei.StartZanJur

                nRtn = PrintKeisen()
                If nRtn < 0 Then
                    Exit Function
                End If

                m_xlsOutRowCount += m_Design_Rows

            End With

            '正常終了
            PrintRowKurikosi = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************
    '処理名：改ページ処理
    '機能　：改ページが必要かを判断し、必要なら改ページする
    '***************************************************
    '返り値：True:改ページした  False:改ページなし
    '
    '***************************************************
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Decides whether the next record needs a new page. A break happens when forced, when the
        ' cursor position reaches the page row, or when the record would end past it. After
        ' Page.Next it repeats the template rows, rewrites the header fields and optionally the
        ' Excel sheet name, and resets the cursor to 0. Example with start row 13, one row per
        ' record and page row 57: cursor 43 gives 56 and no break, while cursor 44 gives 57 and a
        ' break.
        Dim bKaiPage As Boolean
        Dim nSpr As Integer

        bKaiPage = False
        nSpr = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1
            '改ページ判定　ページ行数を超えて印字されるときは改ページ
            If PI_MustKaiPage = True Or nSpr >= m_Design_PageRow Or nSpr + (m_Design_Rows - 1) > m_Design_PageRow Then
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                If PI_ReplaceKaiSheetNm Then
                    ' The name combines warehouse and product short names from m_hinKei with the
                    ' lot serial from m_lotKei. Only PrintData's forced block break can pass True
                    ' here; the row helpers pass False, so natural page breaks leave the name as
                    ' it is.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & "_" & m_hinKei.HinRm & "(" & m_lotKei.LotRenban & ")"
                End If

                m_xlsOutRowCount = 0


                bKaiPage = True

            End If
        End With

        KaiPage = bKaiPage

    End Function

    '***************************************************
    '処理名：罫線印刷処理
    '機能　：指定された行数分、罫線を印字する
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function PrintKeisen() As Integer
        ' Rules the current record's rectangle on the report with thin black lines. Top and bottom
        ' lines span columns 1 to m_Design_Cols, the left line sits on column 1, and the right
        ' line on the last column. It must run before the cursor advances, because the rows derive
        ' from m_xlsOutRowCount.
        Dim strErrMsg As String = ""

        PrintKeisen = -255

        Try
            With XlsxReport1
                ' Worked row bounds: start row 13, cursor 5 and one row per record give 13 + 5 - 1
                ' = 17 as both the top and the bottom row.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1 + m_Design_Cols - 1, (m_Design_StartRow + m_xlsOutRowCount - 1) + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1 + m_Design_Cols - 1, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, (m_Design_StartRow + m_xlsOutRowCount - 1) + (m_Design_Rows - 1), 1 + m_Design_Cols - 1, (m_Design_StartRow + m_xlsOutRowCount - 1) + (m_Design_Rows - 1)).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, (m_Design_StartRow + m_xlsOutRowCount - 1) + (m_Design_Rows - 1)).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1 + m_Design_Cols - 1, m_Design_StartRow + m_xlsOutRowCount - 1, 1 + m_Design_Cols - 1, (m_Design_StartRow + m_xlsOutRowCount - 1) + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            PrintKeisen = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    'Report1.Errorイベント
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        ' VBReport errors are handed to Com02_JudgeVBReportError together with the report object.
        Call Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub

    '***************************************************
    '処理名：チェック処理
    '機能　：入力エラーチェック
    '返り値：0:異常なし  0以外:エラーあり
    '***************************************************
    Private Function FncErrCheck() As Integer
        ' Validates the period before a search. Both ends are required, and the start must not
        ' come after the end by text comparison, which follows calendar order when both are
        ' eight-digit yyyyMMdd text. On failure it focuses the field, re-enables the form, shows
        ' the message and returns -255; success returns 0.
        Dim strErrMsg As String = ""

        Try
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErrMsg = "期間を指定してください"
                GoTo ExitPoint
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間を指定してください"
                GoTo ExitPoint
            ElseIf Trim(txtKikanFr.Text) <> "" And
              Trim(txtKikanTo.Text) <> "" Then
                If txtKikanFr.Text > txtKikanTo.Text Then
                    Me.ActiveControl = txtKikanTo
                    'メッセージ設定
                    strErrMsg = "期間の範囲指定が不正です"
                    GoTo ExitPoint
                End If
            End If


            FncErrCheck = 0
            Exit Function

' This block sits inside the Try, so the message is shown here and strErrMsg is cleared to keep
' the Finally from showing it again.
ExitPoint:
            Me.Enabled = True         '実行中
            Me.Cursor = Cursors.Default

            MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Reached only after a validation failure or an exception, because success leaves earlier
        ' through Exit Function.
        FncErrCheck = -255

    End Function

    '***************************************************
    '共通処理：KeyDownイベント
    '***************************************************
    Private Sub FRM_LZ14_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while a custom drop-down is open or while the form is disabled during
        ' processing. Enter on the preview check box moves focus to the next control, and F1 runs
        ' the search like the button.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Return
                Select Case Me.ActiveControl.Name
                    Case "chkPreview" '印刷プレビューなし
                        e.Handled = True
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                End Select
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    '****************************************************************************
    '詳細条件クリック
    '****************************************************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Opens the detail-condition dialog FRM_LZ14_002 modally and reruns the search only when
        ' it closes with OK. The dialog is disposed in the Finally on every path.
        Dim strErrMsg As String = ""

        Dim frm As FRM_LZ14_002 = Nothing

        Try
            frm = New FRM_LZ14_002

            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

            Me.Enabled = True         '実行中
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

    '****************************************************************************
    '集計ボタン押下
    '****************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Runs a search. It validates, clears sheet 0 and drops the product sheets, opens the
        ' progress form and logs the operation. It then loads the data, rebuilds the spread, moves
        ' to the first cell and switches to Hyoji mode. On failure the Finally closes the progress
        ' form and re-enables the form, and the mode stays unchanged.
        Dim strErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力エラーチェック
            If Me.FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message and re-enabled the form.
                Exit Sub
            End If

            spdMain.Visible = False

            'データをクリア
            spdMain.Sheets(0).RowCount = 0

            '余分なシートを削除
            For idx As Integer = 1 To spdMain.Sheets.Count - 1
                ' This always removes index 1: the loop bound is evaluated once, and each removal
                ' shifts the next sheet down. Example: 4 sheets give 3 passes, leaving only
                ' template sheet 0.
                spdMain.Sheets.RemoveAt(1)
            Next


            'ワーク設定
            Dim frm As Form = Me

            ' The progress form is held in m_frmSyori, which GetDaityoData and ShowData update and
            ' check for Cancel. It is closed and cleared below or in the Finally.
            m_frmSyori = New FRM_COM09_001(frm, True, New String() {"データ取得中", "データ表示中"})
            'ﾌﾟﾛｸﾞﾚｽﾊﾞｰ表示　スタート
            Call m_frmSyori.SetBarValue(1, 0, 0)

            '// 操作ログの書込み
            Call FK01_WriteOpeLog("集計", "LotNo:" & txtLotNo.Text & ", 倉庫コード: " & txtSoukoCd.Text)

            'データ取得
            If GetDaityoData() < 0 Then
                Exit Sub
            End If

            'SPDにデータを表示
            If ShowData() < 0 Then
                Exit Sub
            End If

            ' A populated product sheet scrolls to its top-left cell. Otherwise template sheet 0
            ' is made visible and active as the empty result.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                spdMain.ActiveSheet.SetActiveCell(0, 0)

                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            'リターン
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)

            'ワーク破棄
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '表示モードに変更
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' Closes the progress form if an exit path left it open. Errors while closing are
            ' discarded, so the form is still re-enabled.
            Try
                'リターン
                If Not (m_frmSyori Is Nothing) Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'ワーク破棄
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex2 As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '****************************************************************************
    'F5押下時の処理（この画面では未使用）
    '****************************************************************************
    Protected Overrides Sub SubF5Syori()
    End Sub

    '****************************************************************************
    'F6押下時の処理（この画面では未使用）
    '****************************************************************************
    Protected Overrides Sub SubF6Syori()
    End Sub

    '****************************************************************************
    'F8押下時の処理（この画面では未使用）
    '****************************************************************************
    Protected Overrides Sub SubF8Syori()
    End Sub

    '****************************************************************************
    'F9押下時の処理（この画面では未使用）
    '****************************************************************************
    Protected Overrides Sub SubF9Syori()
    End Sub

    '****************************************************************************
    'F10押下時の処理
    'ProtectedになっているのでOverrides必要（関数名は元クラスと同じ）
    '****************************************************************************
    Protected Overrides Sub SubF10Syori()
        ' Prints the ledger. It picks a printer, makes it the system default for the run, builds
        ' the report through PrintCommon, then either previews it or prints it directly, following
        ' chkPreview. The Finally restores gstrDefaultPrinterNm, closes a leftover progress form
        ' and re-enables the screen.
        Dim strErrMsg As String = ""

        Try

            '実行中状態にする
            Me.Enabled = False        '実行中
            Me.Cursor = Cursors.WaitCursor

            Dim wPreviousPrinter As String
            Dim bPathCurrent As Boolean
            Dim strDefaultName As String = ""

            wPreviousPrinter = ""
            bPathCurrent = False
            ' ZenkaiPrinterName holds the previously chosen printer. Com02_CheckWanPrinter returns
            ' the printer to use or empty, and fills strDefaultName through its ByRef argument.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", wPreviousPrinter)
            'プリンタの判定

            Dim strPrinter As String
            strPrinter = ""
            strPrinter = Com02_CheckWanPrinter(wPreviousPrinter, strDefaultName, bPathCurrent)

            If strPrinter = "" Then
                '既定のプリンタを使用
                strPrinter = strDefaultName

                ' With no printer at all, direct printing is refused; a preview still proceeds
                ' with an empty printer name.
                If chkPreview.Checked = False And strPrinter = "" Then
                    'プレビューせずに直接印刷と指定されている場合

                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください" _
                                    , C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'デフォルトプリンタの設定
            Call FK01_SetDefaultPrinter(strPrinter)

            '// 操作ログの書込み
            Call FK01_WriteOpeLog("印刷", "LotNo:" & txtLotNo.Text & ", 倉庫コード: " & txtSoukoCd.Text)


            ' PrintCommon shows no message for its own failures; the Finally here shows what it
            ' left in strErrMsg.
            If (PrintCommon(False, strErrMsg) < 0) Then
                Exit Sub
            End If

            Dim frm As FRM_COM01_Preview
            ' The preview form gets the ledger title, an output path under gstrMyTmpDirNm and the
            ' chosen printer, then the document built under C_XLS_SHEET_NM.
            frm = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\商品ロット別台帳", strPrinter)

            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            If chkPreview.Checked Then
                Call frm.ShowDialog(Me)
            Else
                Call frm.PrintDirect()
            End If

            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' The default printer is restored on every exit path, including the refusal for lack
            ' of a printer.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                'リターン
                If Not (m_frmSyori Is Nothing) Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'ワーク破棄
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex2 As Exception

            End Try

            Me.Enabled = True         '実行中
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************************************************
    'エクセル処理
    'ProtectedになっているのでOverrides必要（関数名は元クラスと同じ）
    '****************************************************************************
    Protected Overrides Sub SubF11Syori()
        ' Sends the displayed spread to Excel through SetExceDirectOut, with the period as
        ' condition text. It refuses when the active sheet has no rows, which covers the empty
        ' template shown after a search without data.
        Dim strErrMsg As String = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False        '実行中
            Me.Cursor = Cursors.WaitCursor

            '// 操作ログの書込み
            Call FK01_WriteOpeLog("エクセル", "LotNo:" & txtLotNo.Text & ", 倉庫コード: " & txtSoukoCd.Text)

            '印刷条件
            m_prtJoken.Length = 0
            ' m_prtJoken is cleared by setting Length to 0 and refilled with the period of the
            ' last search from m_Joken, not from the text boxes.
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")


            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErrMsg)
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Try
                'リターン
                If Not (m_frmSyori Is Nothing) Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'ワーク破棄
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex2 As Exception

            End Try

            Me.Enabled = True         '実行中
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '**************************************************************************************************
    '処理名：印刷処理
    '機能　：印刷処理を行います
    '返り値：0:成功  0以外:失敗
    '**************************************************************************************************
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Prepares and runs PrintData. It checks that the template file exists under gstrXlsDirNm,
        ' opens the progress form, rebuilds the condition text, copies the C_DSN layout into the
        ' m_Design fields and prints. Errors return through PO_ErrMsg. A progress form left open
        ' on failure is closed by the caller's Finally.
        PrintCommon = -255

        Try

            PO_ErrMsg = ""

            '設定ファイルがあるか判断する
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & _
                                vbCrLf & _
                                "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo ExitPoint
            End If

            'ワーク設定
            Dim frm As Form = Me

            m_frmSyori = New FRM_COM09_001(frm, True, New String() {"データ出力中"})
            'ﾌﾟﾛｸﾞﾚｽﾊﾞｰ表示　スタート
            Call m_frmSyori.SetBarValue(1, 0, 0)

            '印刷条件
            m_prtJoken.Length = 0
            m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")

            '帳票サイズ
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_ShtNm = C_XLS_SHEET_NM

            'データ印刷処理
            If PrintData(PI_ForExcel) < 0 Then
                GoTo ExitPoint
            End If

            'リターン
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            'ワーク破棄
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '正常終了
            PrintCommon = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
ExitPoint:

    End Function

    '***************************************************
    '処理名：モード別の画面表示制御
    '機能　：モード別の画面表示（ボタン、入力可否等）
    '***************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets the panel, function keys and spread for each mode. Every mode marks F5 to F9 out of
        ' use. InitErr hides the condition panel and Init shows it, both with F10 and F11 out of
        ' use. Hyoji enables F10 and F11, shows the spread and focuses it. An unknown value shows
        ' a message, but m_mode is still assigned.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    'ファンクションボタン状態設定 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    pnl1.Visible = True

                    'ファンクションボタン状態設定 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    'ファンクションボタン状態設定 
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True

                    Me.ActiveControl = spdMain

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode  '処理ﾓｰﾄﾞ

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************
    '処理名：画面設定項目の読み出し
    '***************************************************
    Private Function ReadIni() As Integer
        ' Loads the four exclusion flags from this form's ini section. A flag is True only when
        ' its key reads successfully with the text 1, so a missing key or any other value gives
        ' False.
        Dim strErrMsg As String = ""
        Dim strValues As String = ""
        ReadIni = -255

        Try

            '処理対象範囲（月次算出の条件)
            '発生の無い月は出力しない
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strValues) = 0 And strValues = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            '期初 = 0の月は出力しない
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strValues) = 0 And strValues = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If
            '期末 = 0なら出力しない
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strValues) = 0 And strValues = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            '発生=0 and 期初=0 and 期末=0なら出力しない
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strValues) = 0 And strValues = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If


            ReadIni = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '***************************************************
    '処理名：画面設定項目の書き込み
    '***************************************************
    Private Function WriteIni() As Integer
        ' Writes every flag explicitly as 1 or 0, so ReadIni's test for 1 restores exactly what
        ' was saved.
        Dim strErrMsg As String = ""
        WriteIni = -255

        Try

            '処理対象範囲（月次算出の条件)
            If m_Joken.Jogai_Hassei0 = True Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_StartZan0 = True Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            If m_Joken.Jogai_EndZan0 = True Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 = True Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    '***************************************************
    '処理名：データ取得
    '機能　：明細データと残高データを取得する
    '返り値：0:成功  0以外:失敗
    '***************************************************
    Private Function GetDaityoData() As Integer
        ' Copies the trimmed search fields into m_Joken, which later serves the report condition
        ' text. It then replaces m_ds through GetData and m_dsZan through GetZandaka, disposing
        ' the previous sets, with a progress step and a cancel check after each load.
        Dim strErrMsg As String = ""

        GetDaityoData = -255

        Try

            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.LotNo = Trim(txtLotNo.Text)

            ' The bar is sized for the two loads; ShowData resizes it to the number of balance
            ' rows.
            Call m_frmSyori.SetBarValue(2, 0, 0)

            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            If GetData(m_ds, strErrMsg) < 0 Then
                Exit Function
            End If

            Call m_frmSyori.CountUp(0)

            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If

            If Not (m_dsZan Is Nothing) Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If

            m_dsZan = New DataSet
            If GetZandaka(m_dsZan, strErrMsg) < 0 Then
                Exit Function
            End If

            Call m_frmSyori.CountUp(0)

            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If

            With m_ds.Tables(0)
                ' The three flag columns that SetHasseiFlg fills are added after both loads and
                ' before ShowData. m_ds is a new DataSet on every search, so adding them again
                ' does not collide with earlier columns.
                .Columns.Add(New System.Data.DataColumn("YMD_FIRST_LINE", System.Type.GetType("System.String")))
                .Columns.Add(New System.Data.DataColumn("YMD_LAST_LINE", System.Type.GetType("System.String")))
                .Columns.Add(New System.Data.DataColumn("DEN_FIRST_LINE", System.Type.GetType("System.String")))
            End With

            GetDaityoData = 0
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    Private Sub spdMain_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellClick

    End Sub

    ''' <summary>
    ''' Accumulator and lot description used for both the lot and the product totals. m_lotKei and
    ''' m_hinKei are fields of this structure type and are updated in place. Initialize clears every
    ''' member and, given a balance row, loads the lot and product description plus the opening
    ''' balances. InSur, InJur, OutSur and OutJur start at 0 and are added by the callers.
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String
        Public DataNo As Integer

        Public SoukoCd As String
        Public SoukoRm As String
        Public HinCd As String
        Public HinNm As String
        Public Kikaku As String
        Public HinRm As String
        Public LotInYmd As String
        Public SirskCd As String
        Public SirskNm1 As String
        Public GTankaFl As String


        Public GenTanka As Decimal
        Public SirSur As Decimal
        Public SirJur As Decimal

        Public LotNo As String

        Public LotRenban As Integer
        Public SellByYmd As String

        Public InSur As Decimal
        Public InJur As Decimal

        Public OutSur As Decimal
        Public OutJur As Decimal

        Public StartZan As Decimal
        Public StartZanJur As Decimal

        Public Sub Initialize(ByRef PI_DataRow As System.Data.DataRow)
            DataType = ""
            DataNo = 0
            SoukoCd = ""
            SoukoRm = ""
            HinCd = ""
            HinNm = ""
            Kikaku = ""
            HinRm = ""
            LotInYmd = ""
            SirskCd = ""
            SirskNm1 = ""
            ' The default unit-price flag P matches what the printed header shows for any flag
            ' other than K.
            GTankaFl = "P"
            GenTanka = 0
            SirSur = 0
            SirJur = 0
            LotNo = ""
            LotRenban = 0
            SellByYmd = ""
            InSur = 0
            InJur = 0
            OutSur = 0
            OutJur = 0
            StartZan = 0
            StartZanJur = 0

            ' With Nothing only the reset happens; ShowData and PrintData rely on the resulting
            ' empty HinCd to mean that no product is current.
            If Not (PI_DataRow Is Nothing) Then
                SoukoCd = Trim(PI_DataRow("SOUKO_CD"))
                SoukoRm = Trim(PI_DataRow("SOUKO_RM"))
                HinCd = Trim(PI_DataRow("HIN_CD"))
                HinNm = Trim(PI_DataRow("HIN_NM"))
                Kikaku = Trim(PI_DataRow("KIKAKU"))
                HinRm = Trim(PI_DataRow("HIN_RM"))
                LotInYmd = Trim(PI_DataRow("LOT_IN_YMD"))
                SirskCd = Trim(PI_DataRow("SIRSK_CD"))
                SirskNm1 = Trim(PI_DataRow("SIRSK_NM1"))
                GTankaFl = PI_DataRow("G_TANKA_FL")
                ' Flag K takes the weight-based cost price LOT_GENTANKA_JUR, and any other flag
                ' takes the quantity-based LOT_GENTANKA_SUR.
                If CStr(PI_DataRow("G_TANKA_FL")) = "K" Then
                    GenTanka = PI_DataRow("LOT_GENTANKA_JUR")

                Else
                    GenTanka = PI_DataRow("LOT_GENTANKA_SUR")
                End If

                SirSur = PI_DataRow("SIR_SUR")
                SirJur = PI_DataRow("SIR_JUR")
                LotNo = Trim(PI_DataRow("LOT_NO"))
                LotRenban = PI_DataRow("LOT_RENBAN")
                SellByYmd = Trim(PI_DataRow("SELL_BY_YMD"))

                ' Opening balances come from START_ZAN_SUR and START_ZAN_JUR; START_ZAN_SUR is
                ' also the column the Jogai_StartZan0 and Jogai_All0 tests read.
                StartZan = PI_DataRow("START_ZAN_SUR")
                StartZanJur = PI_DataRow("START_ZAN_JUR")

            End If

        End Sub
    End Structure


End Class
