' Builds a receivables balance list per billing customer and group, then shows, prints or exports
' it. The constructor restores window and INI settings into MDL_LU30_Main.m_Joken and prepares
' hidden template sheets 0 (summary) and 1 (detailed) in spdMain. btnSearch_Click validates the
' inputs, GetZanItiranData fills m_Joken and m_ds, and ShowData_Normal or ShowData_Syosai clones
' the matching template once per GROUP_CD. SubF10Syori walks the same m_ds through PrintCommon,
' PrintData, KaiPage and PrintKeisen into an xlsx report, SubF11Syori passes spdMain to Excel
' output, and a double-click launches the ledger executable. SubChangeMode(Hyoji) enables F10 and
' F11 once data is drawn.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.DrawingSpace
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports System.IO
Imports System.Text

''' <summary>
''' Builds on the common screen frame FRM_COM01_001: the F5 to F11 hooks overridden below and
''' SyoriBtnChg, which SubChangeMode drives, come from it.
''' </summary>
Public Class FRM_LU30_001
    Inherits MiteRio.FRM_COM01_001

    '**********************************************************************************
    '処 理 名：売掛残高一覧表
    '**********************************************************************************

#Region "宣言部"

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr hides the input panel after a failed Load,
    ''' Init shows it with F5 to F11 out of use, and Hyoji, set once a search has filled spdMain,
    ''' enables F10 and F11 and shows the spreadsheet.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    '列インデックス(非詳細)
    Private Enum enmCol_N As Integer
        ''' <summary>
        ''' Ordinal values are column indexes on sheet 0, the summary layout. TokskCd_NoDisp (0) is
        ''' hidden and receives SEQSK_CD on every row, even when TokskCd shows the kana name, so the
        ''' double-click handler reads the code from here through m_colTokskCd. Nyu_Genyokin (7) to
        ''' Nyu_Gokei (11) get the light blue header and Zan_Start (3) to Zan_End (12) the currency
        ''' style, so new amount columns must keep those ranges contiguous.
        ''' </summary>
        TokskCd_NoDisp      '請求先コード(非表示)
        TokskCd             '請求先コード
        TokskRm             '請求先略名
        Zan_Start           '繰越残高
        Uri_Nuki            '売上　税抜
        Uri_Zei             '売上　消費税
        Uri_Gokei           '売上　合計
        Nyu_Genyokin        '入金　現金・小切手・振込・振込料
        Nyu_Tegata          '入金　手形
        Nyu_Nebiki          '入金　値引
        Nyu_Sousai          '入金　相殺
        Nyu_Gokei           '入金　合計
        Zan_End             '残高
        ListEnd
    End Enum

    ''' <summary>
    ''' Column indexes for sheet 1, the detailed layout, which splits sales into four kinds and
    ''' receipts into seven. Nyk_Genyokin (10) to Nyk_Gokei (17) get the light blue header and
    ''' Zan_Start (3) to Zan_End (18) the currency style, so an inserted column must keep those
    ''' ranges contiguous; index 0 is again the hidden code column.
    ''' </summary>
    Private Enum enmCol_S As Integer
        TokskCd_NoDisp      '請求先コード(非表示)
        TokskCd             '請求先コード
        TokskRm             '請求先略名
        Zan_Start           '繰越残高
        Uri_Uriage          '売上　売上
        Uri_Henpin          '売上　返品
        Uri_Nebiki          '売上　値引
        Uri_Keihi           '売上　諸経費
        Uri_Zei             '売上　消費税
        Uri_Gokei           '売上　合計
        Nyk_Genyokin        '入金　現金
        Nyk_Kogitte         '入金　小切手
        Nyk_Furikomi        '入金　振込
        Nyk_Tesuuryo        '入金　振込料
        Nyk_Gegata          '入金　手形
        Nyk_Nebiki          '入金　値引
        Nyk_Sosai           '入金　相殺
        Nyk_Gokei           '入金　合計
        Zan_End             '残高
        ListEnd
    End Enum

    'スプレッドスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names registered on spdMain by SetSpdDefine; ShowData_Normal and ShowData_Syosai apply
    ''' them by name to each new row, the text style from column 0 to TokskRm and the currency style
    ''' from Zan_Start to Zan_End.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    Private Const C_COLWIDTH_GRPCD As Integer = 60      'グループコード列幅
    Private Const C_COLWIDTH_GRPRM As Integer = 90      'グループ略名列幅
    Private Const C_COLWIDTH_TOKSKCD As Integer = 115    '請求先コード列幅

    ''' <summary>
    ''' Program ID of the ledger screen opened on double-click: it keys the view-permission check in
    ''' the constructor, the already-shown check, the entry registration and the C14_ACTIVE_PG
    ''' lookup in ReadPgHandle; the constructor joins C_URIDAI_EXENAME to the executable folder to
    ''' form m_exePath_Uridai.
    ''' </summary>
    Private Const C_URIDAI_PGID As String = "LU31"                          '得意先元帳
    Private Const C_URIDAI_EXENAME As String = "FkHb_LU31.exe"              '得意先元帳

    ''' <summary>
    ''' C_XLS_SHEET_NM_NOR doubles as the caption of this form's message boxes, the report name
    ''' given to Report.Start and GetDocument, and the template sheet of the summary layout;
    ''' C_XLS_SHEET_NM_SYO is the template sheet of the detailed layout.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_NOR As String = "売掛残高一覧表"              'シート名
    Private Const C_XLS_SHEET_NM_SYO As String = "売掛残高一覧表_伝区別詳細"   'シート名

    '帳票デザイン
    Private Const C_DSN_NOR_START_ROW As Integer = 9    '最初のページの1行目(ヘッダー部除く)
    ''' <summary>
    ''' Summary template geometry: data starts at template row 9, each record takes 1 row across 12
    ''' columns, and 34 (9 + 25) is the limit KaiPage tests, so records at m_xlsOutRowCount 0 to 24
    ''' fit and the 26th record opens a new page.
    ''' </summary>
    Private Const C_DSN_NOR_ROWS As Integer = 1         'デザインの行数
    Private Const C_DSN_NOR_COLS As Integer = 12        'デザインの列数
    Private Const C_DSN_NOR_PAGEROW As Integer = C_DSN_NOR_START_ROW + 25     '1ページの行数

    ''' <summary>
    ''' Detailed template: start row 10, 2 rows and 11 columns per record, limit 42 (10 + 32); the
    ''' offset advances by 2, so start rows 10, 12 up to 40 hold 16 records and the 17th, at start
    ''' row 42, triggers a page break in KaiPage.
    ''' </summary>
    Private Const C_DSN_SYO_START_ROW As Integer = 10    '最初のページの1行目(ヘッダー部除く)
    Private Const C_DSN_SYO_ROWS As Integer = 2         'デザインの行数
    Private Const C_DSN_SYO_COLS As Integer = 11        'デザインの列数
    Private Const C_DSN_SYO_PAGEROW As Integer = C_DSN_SYO_START_ROW + 32     '1ページの行数


    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"


    'フォームのモード
    Private m_mode As MyMode

    '作業用データセット
    Private m_ds As DataSet

    '請求先コードの列インデックス
    Private m_colTokskCd As Integer

    '売上帳の閲覧権限
    Private m_nKyokaKbn_Uridai As Integer
    '売上帳EXEパス
    Private m_exePath_Uridai As String

    ''' <summary>
    ''' Condition text placed in the **条件 header cell of each report page by PrintData and KaiPage;
    ''' PrintCommon and SubF11Syori each reset Length to 0 and rebuild it, the first as one
    ''' space-separated line, the second with line breaks, so it holds whatever the last of them
    ''' built.
    ''' </summary>
    Private m_prtJoken As New StringBuilder

    'エクセルテンプレートファイル名
    Public m_ExcelTemplateNm As String

    'レイアウトの寸法
    Private m_xlsOutRowCount As Integer 'データの行数
    ''' <summary>
    ''' Layout dimensions copied by PrintCommon from the C_DSN_NOR_* or C_DSN_SYO_* constants
    ''' according to m_Joken.DenkuSyosai and read by PrintData, KaiPage and PrintKeisen, so those
    ''' three rely on PrintCommon running first. m_xlsOutRowCount above is the row offset of the
    ''' next record on the current page, advanced by m_Design_Rows per record and reset to 0 on each
    ''' page break.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#End Region

#Region "フォームイベント"

    ''' <summary>
    ''' Runs before Load. Order matters: m_Joken.Initialize must precede ReadIni, which overwrites
    ''' its fields from the INI file, and ReadIni must precede the tax combo setup at the end, which
    ''' reads m_Joken.ZeiSyutuHou. Exceptions become a message, and a non-empty strFuncError sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strFuncError As String = ""
        Dim strReadTemp As String = ""

        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' FormClosing saves WindowState as its number, so the text read here is compared with
            ' the enum by implicit conversion: Maximized reopens maximized, Minimized keeps the
            ' designer's state without restoring size, and any other value restores width, height,
            ' top and left, each only when its key reads back with result 0 and non-empty text.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strReadTemp) = 0 And strReadTemp <> "" Then
                If strReadTemp = Me.WindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strReadTemp = Me.WindowState.Minimized Then
                    '最小化して終了した場合は表示しない
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strReadTemp) = 0 And strReadTemp <> "" Then
                        ' CInt throws on text that cannot be converted to a number; the Catch
                        ' turns that into a message, the form gets DialogResult Abort, and the
                        ' setup after this point is skipped.
                        Me.Width = CInt(strReadTemp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strReadTemp) = 0 And strReadTemp <> "" Then
                        Me.Height = CInt(strReadTemp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strReadTemp) = 0 And strReadTemp <> "" Then
                        Me.Top = CInt(strReadTemp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strReadTemp) = 0 And strReadTemp <> "" Then
                        Me.Left = CInt(strReadTemp)
                    End If
                End If
            End If

            ' Preview stays on unless the key reads back exactly "0"; a missing key or any other
            ' value checks it, matching the "1" or "0" written in FormClosing.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strReadTemp) = 0 And strReadTemp = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルテンプレートファイル名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Must come before ReadIni, which fills the fields of this same condition object from
            ' the INI file.
            MDL_LU30_Main.m_Joken.Initialize()   '条件クラス作成
            ReadIni()

            ' Windows Forms docks sibling controls in reverse z-order, so sending pnl1, then
            ' pnlFoot, then pnlTitle to the back makes pnlTitle dock first and pnlFoot second,
            ' leaving the Fill-docked pnl1 whatever space remains.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'spdMainは後で表示
            spdMain.Visible = False
            ' Hidden until a search has rows to show; btnSearch_Click and SubChangeMode(Hyoji)
            ' make it visible.
            spdMain.Dock = DockStyle.Fill

            'スプレッドの項目定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own message on failure; strFuncError is still empty here,
                ' so the constructor stops without setting Abort and the permission, path and
                ' default inputs below are not set up.
                Exit Sub
            End If

            '売上帳の閲覧権限
            If FK01.FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uridai, strFuncError) <> 0 Then
                ' Loads the view permission for the ledger program into m_nKyokaKbn_Uridai, which
                ' the double-click handler checks; on failure Finally shows whatever message the
                ' call left in strFuncError and sets Abort.
                Exit Sub
            End If
            '売上帳コマンドパス
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Uridai)

            ' GetZanItiranData later copies this index into m_Joken.Tyohyo, which the display code
            ' compares with MDL_LU30_001.TyohyoSyu members.
            cboTyohyo.SelectedIndex = 0
            ' Start date is the first day of the current month as yyyyMMdd text; InvariantInfo
            ' keeps the year in Gregorian digits whatever the current culture, which FncErrCheck
            ' relies on when it compares the two dates as text.
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end date is the start's yyyyMM followed by "99", passed through Com06_99toDD;
            ' the result is what FncErrCheck compares with the start and what GetZanItiranData
            ' stores as KikanTo.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            txtSeqskCdFr.Text = ""
            txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = ""
            txtSeqskCdTo.CdCheck()
            FK04.FK04_SetCombo_Jigyou(True, strFuncError, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LU30_Main.m_Joken.TokJigyouCd, True, -1, 0)
            ' Any ZeiSyutuHou other than Denpyo, including one restored by ReadIni, selects index
            ' 1.
            If MDL_LU30_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                cboZeiSyutuHou.SelectedIndex = 0
            Else
                cboZeiSyutuHou.SelectedIndex = 1
            End If


        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is the method running this Catch, so the message names
            ' this class and method (.ctor here) rather than where the exception was raised; the
            ' handlers below build their messages the same way.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                ' After the message, Abort tells the code that created the form that setup failed.
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this window handle as the active program, installs the shortcut keys, then enters
    ''' Init mode; a negative registration result exits before Init, and Finally switches to InitErr
    ''' when a message was produced.
    ''' </summary>
    Private Sub FRM_LU30_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strFuncError As String = ""

        Try

            'アクティブPG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strFuncError) < 0 Then
                Exit Sub
            End If

            'ショートカットキー定義
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '初期表示
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides pnl1 and keeps F5 to F11 out of use, leaving no input after a
                ' failed start.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Logs the close, saves window state, geometry and the preview flag, then the search
    ''' conditions through WriteIni; the constructor and ReadIni read these keys back on the next
    ''' start. Geometry is saved even when maximized or minimized, but the constructor restores it
    ''' only for other states.
    ''' </summary>
    Private Sub FRM_LU30_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'コントロール保存

        FK01.FK01_WriteOpeLog("終了", "")

        ' CStr of the enum writes its number, Normal 0, Minimized 1, Maximized 2, which the
        ' constructor compares back against the enum.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Runs last so the combo index and m_Joken flags current at closing are what the next
        ' ReadIni sees.
        WriteIni()
    End Sub

    Private Sub FRM_LU30_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Me.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        ' Long operations set Me.Enabled to False, so this keeps F1 from starting a second search
        ' while one is running.
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                Dim strCtlName As String = Me.ActiveControl.Name
                Select Case strCtlName
                    Case "chkPreview"
                        'Enterで印刷ボタン
                        e.Handled = True
                        ' Handled keeps the check box from reacting to Enter; the forward,
                        ' tab-stop-only, nested, wrapping move sends focus to the next control in
                        ' tab order.
                        Me.SelectNextControl(chkPreview, True, True, True, True)


                End Select

            Case System.Windows.Forms.Keys.F1
                '集計
                e.Handled = True
                ' btnSearch_Click ignores both arguments, so passing Nothing runs the same search
                ' as a button click.
                btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region "内部関数"

    ''' <summary>
    ''' Prepares sheets 0 and 1, the templates ShowData_Normal and ShowData_Syosai copy for each
    ''' group sheet, so anything set here is inherited by the displayed sheets. Returns C_OK, or
    ''' -255 when a style cannot be registered or an exception occurs; it expects spdMain to hold at
    ''' least two sheets.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strFuncError As String = ""

        Dim intI As Integer

        SetSpdDefine = -255

        Try

            'ボタンを左に寄せる
            spdMain.TabStripPlacement = TabStripPlacement.Left

            'フォーカス設定
            SpdComm.SetFocusIndicator(spdMain)
            '横スクロール不可
            SpdComm.ChangeInputmap(spdMain)
            'デフォルトでシートタブとスクロールバー等を表示しない
            For intI = 0 To 1
                ' R1C1 references, normal operation and a hidden row header are set on both
                ' templates and therefore carried into each copied sheet.
                spdMain.Sheets(intI).ReferenceStyle = ReferenceStyle.R1C1
                spdMain.Sheets(intI).OperationMode = OperationMode.Normal
                spdMain.Sheets(intI).RowHeader.Visible = False
            Next

            '共通スタイル
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strFuncError, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Bottom) <> C_OK Then GoTo JUMP_END
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strFuncError, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Bottom) <> C_OK Then GoTo JUMP_END
            ' Amounts are limited to -99999999999999 through 99999999999999, fourteen digits
            ' either side of zero, and shown right-aligned at the bottom of the cell.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, _
                                                0, -99999999999999.0, 99999999999999.0,
                                                True, strFuncError, True, True, True,
                                                CellHorizontalAlignment.Right, CellVerticalAlignment.Bottom, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> C_OK Then GoTo JUMP_END

            '列毎

            '列タイトルの背景色：水色
            For intI = enmCol_N.Nyu_Genyokin To enmCol_N.Nyu_Gokei
                ' Receipt columns get a light blue header: indexes 7 to 11 on sheet 0 and 10 to 17
                ' on sheet 1.
                spdMain.Sheets(0).ColumnHeader.Columns(intI).BackColor = FK01.gcolorLightBlue
            Next

            For intI = enmCol_S.Nyk_Genyokin To enmCol_S.Nyk_Gokei
                spdMain.Sheets(1).ColumnHeader.Columns(intI).BackColor = FK01.gcolorLightBlue
            Next

            'デフォルトグループ非表示
            spdMain.Sheets(0).Visible = False
            spdMain.Sheets(1).Visible = False

            ' Hiding the code column keeps SEQSK_CD in each row for the double-click handler while
            ' the visible TokskCd column may hold a kana name.
            spdMain.Sheets(0).Columns(enmCol_N.TokskCd_NoDisp).Visible = False
            spdMain.Sheets(1).Columns(enmCol_S.TokskCd_NoDisp).Visible = False

            Return C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
JUMP_END:

    End Function

    Private Function GetCustomControlIsDroppedDown(sender As Object) As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Opens FRM_LU30_002 modally; only an OK result triggers a new search, which reads m_Joken
    ''' afresh, and Finally disposes the dialog whatever the outcome.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim strFuncError As String = ""
        Dim frmOption As FRM_LU30_002 = Nothing

        Try

            'フォーム初期処理
            frmOption = New FRM_LU30_002()
            If frmOption.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmOption IsNot Nothing Then
                frmOption.Dispose()
                frmOption = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole search: disable the form, validate with FncErrCheck, log, create the
    ''' four-step progress form, fetch through GetZanItiranData, then draw with ShowData_Normal or
    ''' ShowData_Syosai chosen by m_Joken.DenkuSyosai. Each early Exit Sub passes through Finally,
    ''' which closes an open progress form, re-enables the form and shows strFuncError.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim strFuncError As String = ""

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'チェック処理
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The log records the raw text box contents, before GetZanItiranData trims them.
            FK01.FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                           ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' Hidden while the sheets are rebuilt so partly filled sheets are not seen.
            spdMain.Visible = False

            'フォームのオブジェクト変数を生成します。
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ワーク１作成中", "ワーク２作成中", "データ取得中", "データ表示中"})
            ' The four labels are the progress steps; the later CountUp(2) in GetZanItiranData and
            ' CountUp(3) here match positions 2 and 3 of this array, the fetch and display steps.
            m_frmSyori.SetBarValue(1, 0, 0)

            '集計データ取得
            If GetZanItiranData() < 0 Then
                Exit Sub
            End If

            ' Zero or one row is reported as zero results, so at least two rows are needed before
            ' anything is drawn; spdMain stays hidden from the line above.
            If m_ds.Tables(0).Rows.Count <= 1 Then
                strFuncError = "集計結果は０件でした。"
                Exit Sub
            End If

            'データ件数がゼロ以外
            If m_ds.Tables(0).Rows.Count <> 0 Then
                m_frmSyori.SetBarValue(1, 0, 0)

                If MDL_LU30_Main.m_Joken.DenkuSyosai = False Then
                    ' Both enums put the hidden code column at index 0, so m_colTokskCd is 0
                    ' either way; it tells the double-click handler where SEQSK_CD sits.
                    m_colTokskCd = enmCol_N.TokskCd_NoDisp
                    If ShowData_Normal() < 0 Then
                        Exit Sub
                    End If
                Else
                    m_colTokskCd = enmCol_S.TokskCd_NoDisp
                    If ShowData_Syosai() < 0 Then
                        Exit Sub
                    End If
                End If
                'スプレッドの表示
                spdMain.Visible = True
                ' DoEvents lets the progress form process a Cancel click; cancelling at this point
                ' leaves the sheets built and spdMain visible while still reporting that
                ' processing was stopped.
                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strFuncError = "処理を中止しました。"
                    Exit Sub
                End If

                'カーソル位置
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            '自前で起動したフォーカスを最前面に表示する
            Call FK01_FncToTopGamen(Me.Handle, strFuncError)

            'フォームの表示を消します。
            m_frmSyori.Close()
            ' Cleared so Finally does not close it a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '初期表示
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            Try
                ' Reached after early exits too: closes the progress form if still open and
                ' swallows any exception from doing so, so re-enabling the form and showing
                ' strFuncError below run in every case.
                If Not m_frmSyori Is Nothing Then
                    '自前で起動したフォーカスを最前面に表示する
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    'フォームの表示を消します。
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs, returning C_OK, or -255 after showing a message and focusing the
    ''' offending box. Both period boxes must be filled with start not after end; the customer range
    ''' is checked only when both ends are filled.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strFuncError As String = ""

        FncErrCheck = -255

        Try

            '条件チェック
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strFuncError = "期間を指定してください"
                GoTo JUMP_MSGOUT
            End If
            If Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strFuncError = "期間を指定してください"
                GoTo JUMP_MSGOUT
            End If
            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" Then
                ' Dates are compared as text, which orders them by date because both are
                ' eight-digit yyyyMMdd strings.
                If txtKikanFr.Text > txtKikanTo.Text Then
                    Me.ActiveControl = txtKikanTo
                    strFuncError = "期間の範囲指定が不正です"
                    GoTo JUMP_MSGOUT
                End If
            End If
            If Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" Then
                ' Codes are compared as text, not as numbers: "9" > "10" is True, so From "9" with
                ' To "10" is rejected while From "10" with To "9" passes.
                If txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                    Me.ActiveControl = txtSeqskCdFr
                    strFuncError = "得意先の範囲指定が不正です"
                    GoTo JUMP_MSGOUT
                End If
            End If

            Return C_OK

JUMP_MSGOUT:

            ' Form and cursor are restored before the message box so the user can correct the
            ' field; btnSearch_Click's Finally restores them again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Cleared after showing so Finally does not show the same message a second time.
            strFuncError = ""

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the trimmed inputs into MDL_LU30_Main.m_Joken, builds the two work tables with
    ''' MDL_LU30_001, then replaces m_ds with a new DataSet filled by GetData. Needs m_frmSyori to
    ''' exist, since it updates and polls it. Returns C_OK, or -255 on failure or cancel, with any
    ''' message shown in Finally.
    ''' </summary>
    Private Function GetZanItiranData() As Integer
        Dim strFuncError As String = ""

        GetZanItiranData = -255

        Try

            ' Tyohyo stores the combo index as is, and the display code compares it with
            ' MDL_LU30_001.TyohyoSyu members, so the item order of cboTyohyo has to line up with
            ' those values.
            MDL_LU30_Main.m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            MDL_LU30_Main.m_Joken.KikanFr = Trim(txtKikanFr.Text)
            MDL_LU30_Main.m_Joken.KikanTo = Trim(txtKikanTo.Text)
            MDL_LU30_Main.m_Joken.SeqskCdFr = Trim(txtSeqskCdFr.Text)
            MDL_LU30_Main.m_Joken.SeqskCdTo = Trim(txtSeqskCdTo.Text)
            ' Stores the Tag of the selected cboJigyou item; an empty value is later passed to the
            ' ledger program as "Blank".
            MDL_LU30_Main.m_Joken.TokJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            ' ZeiSyutuHou stores the combo index as is. The constructor maps only
            ' genmZeiSansyutu.Denpyo (一括税) to index 0, so that enum value has to be 0 and the item
            ' order 一括税, 調整税 must not change.
            MDL_LU30_Main.m_Joken.ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex

            'ワークテーブル作成
            If MDL_LU30_001.FncMakeWkTbl_1(strFuncError) <> C_OK Then
                ' GoTo skips the Return, so the function reports -255; Finally shows any message
                ' the work-table helpers left in strFuncError.
                GoTo JUMP_END
            End If
            If MDL_LU30_001.FncMakeWkTbl_2(strFuncError) <> C_OK Then
                GoTo JUMP_END
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '作業用データセットクリア
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            'データテーブル作成（SELECT文発行）
            If MDL_LU30_001.GetData(m_ds, strFuncError) < 0 Then
                GoTo JUMP_END
            End If

            '中止
            m_frmSyori.CountUp(2)

            ' DoEvents lets the progress form register a Cancel click before the check below.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strFuncError = "処理を中止しました。"
                GoTo JUMP_END
            End If

            Return C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
JUMP_END:

    End Function

    ''' <summary>表示処理・非詳細</summary>
    ''' <returns>0 = 成功、-1 = 失敗</returns>
    ''' <remarks></remarks>
    Private Function ShowData_Normal() As Integer
        ' Fills the summary layout: the tab strip is always shown for the Cd and Kana report types
        ' and only as needed for others, sheets beyond the two templates are removed, and the dt
        ' rows are written to copies of sheet 0, one per group, with total rows coloured. Returns
        ' C_OK or -255, switching to Hyoji mode on success.
        Dim strFuncError As String = ""

        Dim dt As DataTable
        Dim intCount As Integer

        Dim strGroupCd As String = ""

        Dim objSheet As SheetView
        Dim intRowIdx As Integer

        ShowData_Normal = -255

        Try

            '複数グループがいる場合は、タブが出現して隠れてしまう対策
            If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Cd Or MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Then
                'グループコード順が選択されている場合
                spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                '上記でない場合
                spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If

            '初期シートへ
            spdMain.ActiveSheetIndex = 0
            'デフォルトシートの非表示
            spdMain.Sheets(1).Visible = False
            ' Removes sheets from the last down to index 2, so removing one never shifts an index
            ' still to be removed; with five sheets it removes 4, 3 and 2 and keeps both
            ' templates.
            For intCount = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCount)
            Next

            'タイトル列
            If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Or _
                MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Bnr1Kana Or _
                MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.TantoKana Then
                ' Header cell (0,1) belongs to the TokskCd column; it reads kana for the three
                ' kana report types, matching the TOKSK_KM text written below.
                spdMain.Sheets(0).ColumnHeader.Cells(0, 1).Text = "請求先カナ"
            Else
                spdMain.Sheets(0).ColumnHeader.Cells(0, 1).Text = "請求先コード"
            End If

            ' The same first table that PrintData later walks for the printed report.
            dt = m_ds.Tables(0)


            intRowIdx = 0
            For intCount = 0 To dt.Rows.Count - 1

                ' A new sheet starts at row 0 and at each later GROUP_CD change, except on the
                ' last row, which stays on the current sheet. Example: GROUP_CD A, A, B, B, Z
                ' gives sheets for A and B, and the final Z row is appended to B's sheet.
                If intCount = 0 Or (intCount <> 0 And intCount <> dt.Rows.Count - 1 AndAlso strGroupCd <> dt.Rows(intCount).Item("GROUP_CD").ToString) Then
                    '最初のシート、途中のグループ変わり、でシート作成

                    'デフォルトシートのコピー
                    objSheet = Nothing
                    ' Serializing sheet 0 to XML and loading it back gives an independent copy
                    ' with the styles, header colours and hidden column from SetSpdDefine; a
                    ' Nothing result is reported as a copy failure.
                    objSheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheetNormal"), "CopySheetNormal")
                    If objSheet Is Nothing Then
                        strFuncError = "シートのコピーに失敗しました"
                        GoTo EXIT_END
                    End If

                    'シート名称変更
                    objSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, dt.Rows(intCount).Item("GROUP_RM").ToString, False, 0)
                    'シート追加
                    objSheet.Visible = True
                    ' The copy is appended and made active, its rows are cleared, and one trailing
                    ' row is frozen so the sheet's last row stays in view while scrolling.
                    spdMain.Sheets.Add(objSheet)
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    spdMain.ActiveSheet.RowCount = 0
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1

                End If

                With spdMain.ActiveSheet

                    '行追加
                    .AddRows(.RowCount, 1)
                    ' AddRows at RowCount appends, so intRowIdx is the index of the row just
                    ' added.
                    intRowIdx = .RowCount - 1

                    '表示スタイル設定
                    .Cells(intRowIdx, 0, intRowIdx, enmCol_N.TokskRm).StyleName = C_STYLENAME_TEXT
                    .Cells(intRowIdx, enmCol_N.Zan_Start, intRowIdx, enmCol_N.Zan_End).StyleName = C_STYLENAME_CURRENCY

                    ' The hidden column gets SEQSK_CD on every row, total rows included; a blank
                    ' value there makes the double-click handler do nothing.
                    .Cells(intRowIdx, enmCol_N.TokskCd_NoDisp).Text = dt.Rows(intCount).Item("SEQSK_CD").ToString

                    If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Or _
                        MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Bnr1Kana Or _
                        MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.TantoKana Then
                        .Cells(intRowIdx, enmCol_N.TokskCd).Text = dt.Rows(intCount).Item("TOKSK_KM").ToString
                    Else
                        .Cells(intRowIdx, enmCol_N.TokskCd).Text = dt.Rows(intCount).Item("SEQSK_CD").ToString
                    End If

                    .Cells(intRowIdx, enmCol_N.TokskRm).Text = dt.Rows(intCount).Item("TOKSK_RM").ToString

                    .Cells(intRowIdx, enmCol_N.Zan_Start).Text = dt.Rows(intCount).Item("ZEN_ZAN").ToString
                    .Cells(intRowIdx, enmCol_N.Uri_Nuki).Text = dt.Rows(intCount).Item("URI_NUKI").ToString
                    .Cells(intRowIdx, enmCol_N.Uri_Zei).Text = dt.Rows(intCount).Item("URI_ZEI").ToString
                    .Cells(intRowIdx, enmCol_N.Uri_Gokei).Text = dt.Rows(intCount).Item("URI_GOKEI").ToString

                    ' Receipt amounts are shown with their sign flipped, so a stored -50000
                    ' appears as 50000; CDec throws on DBNull, which ends the method through the
                    ' Catch.
                    .Cells(intRowIdx, enmCol_N.Nyu_Genyokin).Text = (CDec(dt.Rows(intCount).Item("NYK_GENYOKIN")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_N.Nyu_Tegata).Text = (CDec(dt.Rows(intCount).Item("NYK_TEGATA")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_N.Nyu_Nebiki).Text = (CDec(dt.Rows(intCount).Item("NYK_NEBIKI")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_N.Nyu_Sousai).Text = (CDec(dt.Rows(intCount).Item("NYK_SOUSAI")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_N.Nyu_Gokei).Text = (CDec(dt.Rows(intCount).Item("NYK_GOKEI")) * (-1)).ToString

                    .Cells(intRowIdx, enmCol_N.Zan_End).Text = dt.Rows(intCount).Item("KON_ZAN").ToString

                    Dim strName As String = CStr(dt.Rows(intCount).Item("SEQSK_CD"))
                    ' Remembered after each row so the next row's GROUP_CD can be compared with it
                    ' at the top of the loop.
                    strGroupCd = CStr(dt.Rows(intCount).Item("GROUP_CD"))

                    ' A nonzero SORT_KEY2 marks a total row, coloured across all columns; when
                    ' SORT_KEY2 is 10 and the report type is neither Cd nor Kana, two trailing
                    ' rows are frozen instead of one, so the sheet's last two rows stay pinned.
                    If CInt(dt.Rows(intCount).Item("SORT_KEY2")) <> 0 Then
                        '合計行
                        Me.spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        Me.spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                        'カナ優先以外の場合
                        If MDL_LU30_Main.m_Joken.Tyohyo <> MDL_LU30_001.TyohyoSyu.Cd And MDL_LU30_Main.m_Joken.Tyohyo <> MDL_LU30_001.TyohyoSyu.Kana And CInt(dt.Rows(intCount).Item("SORT_KEY2")) = 10 Then
                            '１ページの行数+1そして固定
                            Me.spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                        End If
                    End If

                End With

            Next

            ' Index 2 is the first copied sheet, since 0 and 1 are the hidden templates.
            spdMain.ActiveSheetIndex = 2

            '初期表示
            SubChangeMode(MyMode.Hyoji)

            ShowData_Normal = C_OK
            Return ShowData_Normal

' Reached by GoTo when a sheet copy fails; control leaves the Try through Finally, which shows the
' message, and the function returns -255.
EXIT_END:

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ShowData_Normal

    End Function

    ''' <summary>表示処理・詳細</summary>
    ''' <returns>0 = 成功、-1 = 失敗</returns>
    ''' <remarks></remarks>
    Private Function ShowData_Syosai() As Integer
        ' Same flow as ShowData_Normal for the detailed layout: sheet 1 is copied for each group,
        ' sheet 0 is hidden, columns follow enmCol_S, and sales and receipts are split into their
        ' individual kinds. Group-change, total-row and frozen-row rules are the same, and it also
        ' returns C_OK or -255.
        Dim strFuncError As String = ""

        Dim dt As DataTable
        Dim intCount As Integer

        Dim strGroupCd As String = ""

        Dim objSheet As SheetView
        Dim intRowIdx As Integer


        ShowData_Syosai = -255

        Try

            '複数グループがいる場合は、タブが出現して隠れてしまう対策
            If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Cd Or MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Then
                'グループコード順が選択されている場合
                spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                '上記でない場合
                spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If

            '初期シートへ
            spdMain.ActiveSheetIndex = 1
            'デフォルトシートの非表示
            spdMain.Sheets(0).Visible = False
            ' Keeps both templates; removal again runs from the last sheet down to index 2.
            For intCount = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCount)
            Next

            'タイトル列
            If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Or _
                MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Bnr1Kana Or _
                MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.TantoKana Then
                ' This layout's header reads 得意先 where the summary layout reads 請求先; the cell
                ' still receives SEQSK_CD or TOKSK_KM as below.
                spdMain.Sheets(1).ColumnHeader.Cells(0, 1).Text = "得意先カナ"
            Else
                spdMain.Sheets(1).ColumnHeader.Cells(0, 1).Text = "得意先コード"
            End If

            dt = m_ds.Tables(0)


            intRowIdx = 0
            For intCount = 0 To dt.Rows.Count - 1

                ' Same sheet-start rule as the summary layout: row 0 and later GROUP_CD changes,
                ' with the last row kept on the current sheet.
                If intCount = 0 Or (intCount <> 0 And intCount <> dt.Rows.Count - 1 AndAlso strGroupCd <> dt.Rows(intCount).Item("GROUP_CD").ToString) Then
                    '最初のシート、途中のグループ変わり、でシート作成

                    'デフォルトシートのコピー
                    objSheet = Nothing
                    ' The copy comes from sheet 1, so it carries the enmCol_S header colours and
                    ' hidden column 0.
                    objSheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(1), "CopySheetSyosai"), "CopySheetSyosai")
                    If objSheet Is Nothing Then
                        strFuncError = "シートのコピーに失敗しました"
                        GoTo EXIT_END
                    End If

                    'シート名称変更
                    objSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, dt.Rows(intCount).Item("GROUP_RM").ToString, False, 0)
                    'シート追加
                    objSheet.Visible = True
                    spdMain.Sheets.Add(objSheet)
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    spdMain.ActiveSheet.RowCount = 0
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1

                End If

                With spdMain.ActiveSheet

                    '行追加
                    .AddRows(.RowCount, 1)
                    intRowIdx = .RowCount - 1

                    '表示スタイル設定
                    .Cells(intRowIdx, 0, intRowIdx, enmCol_S.TokskRm).StyleName = C_STYLENAME_TEXT
                    .Cells(intRowIdx, enmCol_S.Zan_Start, intRowIdx, enmCol_S.Zan_End).StyleName = C_STYLENAME_CURRENCY

                    .Cells(intRowIdx, enmCol_S.TokskCd_NoDisp).Text = dt.Rows(intCount).Item("SEQSK_CD").ToString

                    If MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Kana Or _
                        MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.Bnr1Kana Or _
                        MDL_LU30_Main.m_Joken.Tyohyo = MDL_LU30_001.TyohyoSyu.TantoKana Then
                        .Cells(intRowIdx, enmCol_S.TokskCd).Text = dt.Rows(intCount).Item("TOKSK_KM").ToString
                    Else
                        .Cells(intRowIdx, enmCol_S.TokskCd).Text = dt.Rows(intCount).Item("SEQSK_CD").ToString
                    End If
                    .Cells(intRowIdx, enmCol_S.TokskRm).Text = dt.Rows(intCount).Item("TOKSK_RM").ToString

                    .Cells(intRowIdx, enmCol_S.Zan_Start).Text = dt.Rows(intCount).Item("ZEN_ZAN").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Uriage).Text = dt.Rows(intCount).Item("URI_URIAGE").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Henpin).Text = dt.Rows(intCount).Item("URI_HENPIN").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Nebiki).Text = dt.Rows(intCount).Item("URI_NEBIKI").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Keihi).Text = dt.Rows(intCount).Item("URI_KEIHI").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Zei).Text = dt.Rows(intCount).Item("URI_ZEI").ToString
                    .Cells(intRowIdx, enmCol_S.Uri_Gokei).Text = dt.Rows(intCount).Item("URI_GOKEI").ToString

                    ' The detailed layout reads NYK_GENKIN where the summary layout reads
                    ' NYK_GENYOKIN and, like the other receipt columns, shows it with its sign
                    ' flipped.
                    .Cells(intRowIdx, enmCol_S.Nyk_Genyokin).Text = (CDec(dt.Rows(intCount).Item("NYK_GENKIN")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Kogitte).Text = (CDec(dt.Rows(intCount).Item("NYK_KOGITTE")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Furikomi).Text = (CDec(dt.Rows(intCount).Item("NYK_FURIKOMI")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Tesuuryo).Text = (CDec(dt.Rows(intCount).Item("NYK_TESUURYOU")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Gegata).Text = (CDec(dt.Rows(intCount).Item("NYK_TEGATA")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Nebiki).Text = (CDec(dt.Rows(intCount).Item("NYK_NEBIKI")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Sosai).Text = (CDec(dt.Rows(intCount).Item("NYK_SOUSAI")) * (-1)).ToString
                    .Cells(intRowIdx, enmCol_S.Nyk_Gokei).Text = (CDec(dt.Rows(intCount).Item("NYK_GOKEI")) * (-1)).ToString

                    .Cells(intRowIdx, enmCol_S.Zan_End).Text = dt.Rows(intCount).Item("KON_ZAN").ToString

                    Dim strName As String = CStr(dt.Rows(intCount).Item("SEQSK_CD"))
                    strGroupCd = CStr(dt.Rows(intCount).Item("GROUP_CD"))
                    ' Total-row colouring and the SORT_KEY2 = 10 two-row freeze match
                    ' ShowData_Normal.
                    If CInt(dt.Rows(intCount).Item("SORT_KEY2")) <> 0 Then
                        '合計行
                        Me.spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        Me.spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                        'カナ優先以外の場合
                        If MDL_LU30_Main.m_Joken.Tyohyo <> MDL_LU30_001.TyohyoSyu.Cd And MDL_LU30_Main.m_Joken.Tyohyo <> MDL_LU30_001.TyohyoSyu.Kana And CInt(dt.Rows(intCount).Item("SORT_KEY2")) = 10 Then
                            '１ページの行数+1そして固定
                            Me.spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                        End If
                    End If

                End With

            Next

            ' Sheet 2 is the first group sheet created above.
            spdMain.ActiveSheetIndex = 2

            '初期表示
            SubChangeMode(MyMode.Hyoji)

            ShowData_Syosai = C_OK
            Return ShowData_Syosai
EXIT_END:
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ShowData_Syosai

    End Function

    ''' <summary>
    ''' Applies a screen state: InitErr and Init differ only in whether pnl1 is visible, both
    ''' keeping F5 to F11 out of use; Hyoji enables F10 and F11, shows spdMain and focuses it. An
    ''' unknown value reports a parameter error, yet m_mode is still assigned after the Select.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strFuncError As String = ""


        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    '初期表示

                    'パネル
                    pnl1.Visible = False

                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期表示

                    'パネル
                    pnl1.Visible = True

                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    '取得表示

                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' Print and Excel output become usable once data has been drawn.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    'パネル
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    strFuncError = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

            Exit Sub

        Finally
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "フォームのイベント"
    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKikanFr.KeyDown, txtKikanTo.KeyDown
        Call Me.GetCustomControlIsDroppedDown(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Opens the ledger program for the double-clicked row: checks permission, reads SEQSK_CD from
    ''' the hidden column, builds a space-separated command line from the last search's conditions,
    ''' refuses to start when the ledger is on screen or registered elsewhere, starts the executable
    ''' and waits for it to register a window handle. The form stays disabled meanwhile and is
    ''' re-enabled in Finally.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim ptrHwnd As IntPtr = IntPtr.Zero

        Dim strFuncError As String = ""

        Dim intRtn As Integer

        Try

            ' Without view permission for C_URIDAI_PGID the double-click does nothing and shows no
            ' message.
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Uridai) = False Then Exit Sub

            Dim strTokskCd As String
            Dim strUriage_CmdLine As String

            ' Reads column m_colTokskCd (0, hidden) of the active sheet, so a double-click
            ' anywhere on the row works; rows with no code there are ignored.
            strTokskCd = Trim(Me.spdMain.ActiveSheet.Cells(e.Row, m_colTokskCd).Text)
            If strTokskCd = "" Then          'カーソルが得意先コードのセルにあるかチェック
                Exit Sub
            End If

            '処理不能とする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '売上帳パラメータ
            Dim strJigyouCd As String = ""
            ' Arguments are separated by spaces, so an empty TokJigyouCd would vanish and shift
            ' every later argument; the literal "Blank" keeps its position filled.
            If MDL_LU30_Main.m_Joken.TokJigyouCd = "" Then
                strJigyouCd = "Blank"
            Else
                strJigyouCd = MDL_LU30_Main.m_Joken.TokJigyouCd
            End If
            ' Argument order: FK01.gstrKaiCd, gstrInpMan, gstrTanmatu, gstrTanmatuName, a fixed 0,
            ' the customer code, KikanFr, KikanTo, Taisyo, the Jigyou value and ZeiSyutuHou,
            ' eleven tokens in all; period and tax come from m_Joken as set by the last search,
            ' not from the current text boxes.
            strUriage_CmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " &
                                "0 " & strTokskCd & " " & MDL_LU30_Main.m_Joken.KikanFr & " " & MDL_LU30_Main.m_Joken.KikanTo & " " &
                                CStr(MDL_LU30_Main.m_Joken.Taisyo) & " " & strJigyouCd & " " &
                                CStr(MDL_LU30_Main.m_Joken.ZeiSyutuHou)


            '得意先元帳
            intRtn = FK01_FncCheckHyojiPG(C_URIDAI_PGID, ptrHwnd, strFuncError)
            ' A negative result ends the handler, showing whatever message the call left in
            ' strFuncError; 15 means the ledger is on screen, and the user is asked to close it
            ' first.
            If intRtn < 0 Then
                Exit Sub
            ElseIf intRtn = 15 Then
                MessageBox.Show("得意先元帳は表示中です。先に閉じてください", C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim pProc As System.Diagnostics.Process = Nothing
            Dim strOtherTanmatu As String = ""
            Dim strOtherProgNm As String = ""

            ' A positive result means the program is running on another terminal, and the message
            ' names it from strOtherProgNm; a negative result exits with whatever message the call
            ' produced.
            intRtn = FK01_FncEntry_PGID(C_URIDAI_PGID, strOtherTanmatu, strOtherProgNm, strFuncError, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strFuncError = "他の端末で 『" & strOtherProgNm & "』 が起動されているため、" & vbCrLf &
                                    "この端末で 『得意先元帳』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start can return Nothing when no new process is started, which is reported
            ' as a launch failure.
            pProc = System.Diagnostics.Process.Start(m_exePath_Uridai, strUriage_CmdLine)

            If pProc Is Nothing Then
                strFuncError = "プログラムの起動に失敗しました。" & vbCrLf & strFuncError
                Exit Sub
            End If

            ' Polls every 100 ms until ReadPgHandle returns 0, giving up without a message after
            ' 51 misses, about 5.1 seconds; any other result ends the handler. The form stays
            ' disabled for the whole wait.
            Dim intLoopCnt As Integer = 0
            Do

                System.Threading.Thread.Sleep(100)

                intRtn = ReadPgHandle(C_URIDAI_PGID, strFuncError)

                Select Case intRtn
                    Case 0
                        '検出した。抜ける
                        Exit Do
                    Case 15
                        '検出できなかった
                        intLoopCnt += 1
                        If intLoopCnt > 50 Then
                            '5秒経過しても検出できない異常時も抜ける
                            Exit Do
                        End If
                    Case Else
                        Exit Sub

                End Select
            Loop


        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Looks up C14_ACTIVE_PG for a row with a nonzero HWND for the given program ID,
    ''' FK01.gstrTanmatu and FK01.gstrKaiCd. Returns 15 when ExecuteAdapter gives Com01Err.Inv, -255
    ''' on an empty ID, a negative result or an exception, and C_OK otherwise. Messages are shown
    ''' here and PO_ErrMsg is cleared afterwards, so the caller's strFuncError comes back empty.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim emErr As Com01Def.Com01Err

        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo JUMP_END
            End If

            'クエリ文字列作成
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "   'ハンドル <> 0
            ' Single quotes in each value are doubled so they stay inside the SQL string literals.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            emErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If emErr < 0 Then
                'エラー
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo JUMP_END
            End If

            ' Inv is returned as 15, which the double-click polling loop treats as not registered
            ' yet and retries.
            If emErr = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                GoTo JUMP_END
            End If

            ReadPgHandle = C_OK
            Return ReadPgHandle

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If

        End Try
JUMP_END:

    End Function
    '未使用ボタン
    Protected Overrides Sub SubF5Syori()
        '処理なし
    End Sub
    ''' <summary>
    ''' F6, F8 and F9, like F5 above, have empty overrides; SubChangeMode keeps their buttons out of
    ''' use as well.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '処理なし
    End Sub

    Protected Overrides Sub SubF8Syori()
        '処理なし
    End Sub
    Protected Overrides Sub SubF9Syori()
        '処理なし
    End Sub

    ''' <summary>
    ''' Prints the report: picks a printer, makes it the default, builds the report with
    ''' PrintCommon, then previews it or prints directly according to chkPreview. Finally restores
    ''' FK01.gstrDefaultPrinterNm as default, disposes the preview form, closes any progress form
    ''' PrintCommon left open and re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        '印刷
        Dim strFuncError As String = ""

        Dim frmPreview As FRM_COM01_Preview = Nothing

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                           ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            'デフォルトポートを設定
            Dim strPrinterNm As String = ""
            Dim blnExcludeVpr As Boolean = False            'FK01_CheckWanPrinter で 引数として使用
            Dim strMsg As String = ""
            ' Starts from the printer saved under the ZenkaiPrinterName key.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinterNm)

            Dim strPrinterNmTemp As String = ""
            ' When the check returns no name, whatever it left in strMsg becomes the printer name;
            ' printing stops only when that is empty too and preview is off, so with preview on it
            ' continues with an empty name.
            strPrinterNmTemp = Com02.Com02_CheckWanPrinter(strPrinterNm, strMsg, blnExcludeVpr)
            If strPrinterNmTemp = "" Then
                strPrinterNmTemp = strMsg
                If chkPreview.Checked = False And strPrinterNmTemp = "" Then

                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK)
                    '(使えるプリンタなし)印刷時にメッセージボックス表示しプレビューなし場合終了
                    Exit Sub
                End If
            End If

            ' Temporarily replaces the default printer; Finally restores FK01.gstrDefaultPrinterNm
            ' on every path, failures included.
            FK01.FK01_SetDefaultPrinter(strPrinterNmTemp)

            ' False means printing, so the **エクセル出力時改シート名 cell is left unfilled; a failure message
            ' comes back in strFuncError for Finally to show.
            If PrintCommon(False, strFuncError) < 0 Then
                Exit Sub
            End If

            'プレビュー処理
            frmPreview = New FRM_COM01_Preview(C_XLS_SHEET_NM_NOR, FK01.gstrMyTmpDirNm & "\売掛残高一覧表", strPrinterNmTemp)
            ' The document is fetched by the report name C_XLS_SHEET_NM_NOR, the name PrintData
            ' gives Report.Start for both layouts.
            frmPreview.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_NOR))
            If chkPreview.Checked Then
                ' --- ダイアログ表示
                frmPreview.ShowDialog(Me)
            Else
                ' --- 直接印刷
                '印刷ボタン押下後キャンセルした場合エラーとしない
                frmPreview.PrintDirect()
            End If


            ' Set to Nothing after disposing so Finally does not dispose it again.
            frmPreview.Dispose()
            frmPreview = Nothing

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            'プログラムの既定のプリンタへ戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            If frmPreview IsNot Nothing Then
                frmPreview.Dispose()
                frmPreview = Nothing
            End If

            ' PrintCommon closes the progress form only on success, so after a failure it is
            ' closed here; exceptions from closing are ignored.
            Try
                '自前で起動したフォーカスを最前面に表示する
                If Not m_frmSyori Is Nothing Then
                    '自前で起動したフォーカスを最前面に表示する
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    'フォームの表示を消します。
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Excel output: requires rows on the active sheet, builds the condition text with line breaks
    ''' and passes it with spdMain to Com08.SetExceDirectOut.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        'エクセル出力
        Dim strFuncError As String = ""

        Try

            ' Checks only the active sheet, which after a search is the first group sheet unless
            ' the user has switched tabs.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strFuncError = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                  ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' Length = 0 empties the shared buffer that PrintCommon also fills; here each part
            ' ends with a line break.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            ' The period comes from m_Joken as set by the last search, while the code range and
            ' names come from the current boxes, so edits made after searching appear only in the
            ' code range.
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)
            ' Only Gyou prints 調整税; every other value prints 一括税.
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM_NOR, spdMain, m_prtJoken, strFuncError)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            Try
                '自前で起動したフォーカスを最前面に表示する
                If Not m_frmSyori Is Nothing Then
                    '自前で起動したフォーカスを最前面に表示する
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    'フォームの表示を消します。
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "印刷処理"

    ''' <summary>
    ''' Checks that the xlsx template exists, creates a one-step progress form, rebuilds m_prtJoken
    ''' as one line, chooses the layout dimensions from m_Joken.DenkuSyosai and runs PrintData.
    ''' Returns C_OK, or -255 with any reason in PO_ErrMsg for the caller to show; the progress form
    ''' is closed here only on success.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            ' A nonzero result means the template is absent; the message includes the full path
            ' that was checked.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo JUMP_END
            End If

            'フォームのオブジェクト変数を生成します。
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Same parts as the SubF11Syori version, joined with spaces on a single line for the
            ' report header.
            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            '帳票レイアウトの寸法
            If m_Joken.DenkuSyosai = False Then
                ' The detailed layout also switches the template sheet to C_XLS_SHEET_NM_SYO;
                ' these values feed PrintData, KaiPage and PrintKeisen.
                m_Design_StartRow = C_DSN_NOR_START_ROW
                m_Design_Rows = C_DSN_NOR_ROWS
                m_Design_Cols = C_DSN_NOR_COLS
                m_Design_PageRow = C_DSN_NOR_PAGEROW
                m_Design_ShtNm = C_XLS_SHEET_NM_NOR
            Else
                m_Design_StartRow = C_DSN_SYO_START_ROW
                m_Design_Rows = C_DSN_SYO_ROWS
                m_Design_Cols = C_DSN_SYO_COLS
                m_Design_PageRow = C_DSN_SYO_PAGEROW
                m_Design_ShtNm = C_XLS_SHEET_NM_SYO
            End If

            ' PrintData shows its own messages, so a failure here leaves PO_ErrMsg empty and the
            ' caller shows nothing more.
            If PrintData(PI_ForExcel) < 0 Then
                GoTo JUMP_END
            End If

            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            'エラーフラグオフ
            PrintCommon = C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        End Try

JUMP_END:

    End Function

    ''' <summary>
    ''' Writes each row of m_ds.Tables(0) into the xlsx template: starts the report and first page,
    ''' fills the header from row 0, then per row asks KaiPage about a page break, sets formats and
    ''' values at offset m_xlsOutRowCount, bolds total rows, draws borders with PrintKeisen and
    ''' advances the offset. Returns C_OK or -255; Finally ends page and report again, ignoring
    ''' errors, so they are closed on failure paths too.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strFuncError As String = ""

        Dim dt As DataTable
        Dim intCount As Integer

        ' Starting value for the previous-code comparison; the first row prints its code unless
        ' its SEQSK_CD equals this text.
        Dim strPrevTokskCd As String = "12345678901234567890"
        Dim strPrevGroupCd As String = ""

        PrintData = -255

        Try

            dt = m_ds.Tables(0)

            With XlsxReport1
                'フォームのオブジェクト変数を生成します。
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                ' --- テンプレートファイルを設定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' --- レポート生成開始
                .Report.Start(ReportMode.ViewFile, C_XLS_SHEET_NM_NOR)
                ' The report is named C_XLS_SHEET_NM_NOR for both layouts, the name SubF10Syori
                ' uses to fetch the document; Page.Start then picks the layout's template sheet
                ' from m_Design_ShtNm.
                .Report.File() ' --- 既定のファイル名を使用
                ' --- ページ生成開始
                .Page.Start(m_Design_ShtNm, "1")
                ' KaiPage calls this with the same range on each new page.
                .Page.Repeat(1, m_Design_PageRow)

                'ヘッダー設定
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd                        '会社コード
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk                        '会社略名
                .Cell("**条件", 0, 0).Value = m_prtJoken                           '条件
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"      '作成日

                ' The first page's group header comes from row 0; later pages get theirs from
                ' KaiPage.
                .Cell("**グループコード", 0, 0).Value = dt.Rows(0).Item("GROUP_CD")      'グループコード
                .Cell("**グループ略名", 0, 0).Value = dt.Rows(0).Item("GROUP_RM")        'グループ略名
                If PI_ForExcel = True Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = dt.Rows(0).Item("GROUP_RM")
                End If

                ' Offset 0 is the first record row under each marker cell on the current page.
                m_xlsOutRowCount = 0

                ' Page-break rule mirrors the sheet rule in ShowData: a GROUP_CD change forces a
                ' new page except on row 0 and the last row. Other rows call KaiPage unforced, and
                ' it still breaks when the page is full, in which case the sheet-name cell is not
                ' refilled.
                For intCount = 0 To dt.Rows.Count - 1
                    'グループ変わり判定
                    If intCount <> 0 And intCount <> dt.Rows.Count - 1 AndAlso strPrevGroupCd <> CStr(dt.Rows(intCount).Item("GROUP_CD")) Then
                        '最初でなく最後でもない時にグループコード変わり
                        KaiPage(dt.Rows(intCount).Item("GROUP_CD"), dt.Rows(intCount).Item("GROUP_RM"), True, PI_ForExcel)
                    Else
                        '最初、最後、またはグループコード同じ時
                        KaiPage(dt.Rows(intCount).Item("GROUP_CD"), dt.Rows(intCount).Item("GROUP_RM"), False, False)
                    End If

                    Dim intRow As Integer
                    intRow = m_xlsOutRowCount

                    ' Formats are set on the same offset just before the values, so amounts stay
                    ' numeric and print with thousands separators, e.g. 1234567 as 1,234,567.
                    .Cell("**開始残高", 0, intRow).Attr.Format = "#,##0"
                    If MDL_LU30_Main.m_Joken.DenkuSyosai = False Then
                        .Cell("**売上_税抜", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上_消費税", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上税込_合計", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_現金_小切手_振込_振込料", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_手形", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_値引", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_相殺", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_合計", 0, intRow).Attr.Format = "#,##0"
                    Else
                        .Cell("**売上_売上", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上_返品", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上_値引", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上_諸経費", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上_消費税", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**売上税込_合計", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_現金", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_小切手", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_振込", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_振込料", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_手形", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_値引", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_相殺", 0, intRow).Attr.Format = "#,##0"
                        .Cell("**入金_合計", 0, intRow).Attr.Format = "#,##0"
                    End If
                    .Cell("**終了残高", 0, intRow).Attr.Format = "#,##0"

                    ' Consecutive rows with the same SEQSK_CD print the code once; KaiPage does
                    ' not reset strPrevTokskCd, so this carries across page breaks.
                    If strPrevTokskCd <> CStr(dt.Rows(intCount).Item("SEQSK_CD")) Then
                        '同じ得意先コードは印字しない
                        .Cell("**得意先コード", 0, intRow).Value = dt.Rows(intCount).Item("SEQSK_CD")
                    End If
                    .Cell("**得意先略名", 0, intRow).Value = dt.Rows(intCount).Item("TOKSK_RM")
                    .Cell("**開始残高", 0, intRow).Value = dt.Rows(intCount).Item("ZEN_ZAN")
                    If MDL_LU30_Main.m_Joken.DenkuSyosai = False Then
                        .Cell("**売上_税抜", 0, intRow).Value = dt.Rows(intCount).Item("URI_NUKI")
                        .Cell("**売上_消費税", 0, intRow).Value = dt.Rows(intCount).Item("URI_ZEI")
                        .Cell("**売上税込_合計", 0, intRow).Value = dt.Rows(intCount).Item("URI_GOKEI")
                        ' Receipt amounts are printed with their sign flipped, as on screen.
                        .Cell("**入金_現金_小切手_振込_振込料", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_GENYOKIN")) * (-1)
                        .Cell("**入金_手形", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_TEGATA")) * (-1)
                        .Cell("**入金_値引", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_NEBIKI")) * (-1)
                        .Cell("**入金_相殺", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_SOUSAI")) * (-1)
                        .Cell("**入金_合計", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_GOKEI")) * (-1)
                    Else
                        .Cell("**売上_売上", 0, intRow).Value = dt.Rows(intCount).Item("URI_URIAGE")
                        .Cell("**売上_返品", 0, intRow).Value = dt.Rows(intCount).Item("URI_HENPIN")
                        .Cell("**売上_値引", 0, intRow).Value = dt.Rows(intCount).Item("URI_NEBIKI")
                        .Cell("**売上_諸経費", 0, intRow).Value = dt.Rows(intCount).Item("URI_KEIHI")
                        .Cell("**売上_消費税", 0, intRow).Value = dt.Rows(intCount).Item("URI_ZEI")
                        .Cell("**売上税込_合計", 0, intRow).Value = dt.Rows(intCount).Item("URI_GOKEI")
                        .Cell("**入金_現金", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_GENKIN")) * (-1)
                        .Cell("**入金_小切手", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_KOGITTE")) * (-1)
                        .Cell("**入金_振込", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_FURIKOMI")) * (-1)
                        .Cell("**入金_振込料", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_TESUURYOU")) * (-1)
                        .Cell("**入金_手形", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_TEGATA")) * (-1)
                        .Cell("**入金_値引", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_NEBIKI")) * (-1)
                        .Cell("**入金_相殺", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_SOUSAI")) * (-1)
                        .Cell("**入金_合計", 0, intRow).Value = CDec(dt.Rows(intCount).Item("NYK_GOKEI")) * (-1)
                    End If
                    .Cell("**終了残高", 0, intRow).Value = dt.Rows(intCount).Item("KON_ZAN")
                    If CInt(dt.Rows(intCount).Item("SORT_KEY2")) <> 0 Then
                        '合計行
                        Dim intTempRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        ' Bolds the record's block for total rows: columns 1 to m_Design_Cols,
                        ' rows from StartRow + offset - 1 over m_Design_Rows rows. For the first
                        ' record that is row 8, columns 1 to 12 in the summary layout, and rows 9
                        ' to 10, columns 1 to 11 in the detailed one.
                        .Pos(1, intTempRow, m_Design_Cols, intTempRow + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then
                        GoTo JUMP_END
                    End If

                    ' Advances by 1 in the summary layout and 2 in the detailed one; KaiPage tests
                    ' the new value on the next row.
                    m_xlsOutRowCount += m_Design_Rows

                    'COUNT UP
                    m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    ' A Cancel click between rows stops the report with a message and a -255
                    ' result.
                    If m_frmSyori.CancelClicked = True Then
                        strFuncError = "処理を中止しました。"
                        GoTo JUMP_END
                    End If

                    ' Updated last so the comparisons at the top of the next row see this row's
                    ' values.
                    strPrevTokskCd = CStr(dt.Rows(intCount).Item("SEQSK_CD"))
                    strPrevGroupCd = CStr(dt.Rows(intCount).Item("GROUP_CD"))

                Next

                ' --- ページ生成終了
                .Page.End()
                ' --- レポート生成終了
                .Report.End()

            End With

            '終了
            PrintData = C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
JUMP_END:
    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next record would not fit: the start row is
    ''' m_xlsOutRowCount + m_Design_StartRow and the record's last row is start + m_Design_Rows - 1,
    ''' both tested against m_Design_PageRow. On a break it rewrites the header, sets the group
    ''' cells and optionally the sheet-name cell, resets the offset and returns True; otherwise it
    ''' returns False.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                            ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim blnRtn As Boolean = False

        Dim intTemp_CurStartRow As Integer          '次行の開始行

        intTemp_CurStartRow = m_xlsOutRowCount + m_Design_StartRow

        'ポイント１
        With XlsxReport1
            ' Summary layout at offset 25: start row 9 + 25 = 34 reaches the limit 34 and breaks.
            ' Detailed layout at offset 30: start 40, last row 41, below 42, so the record fits;
            ' at offset 32 the start row 42 breaks.
            If PI_MustKaiPage = True Or intTemp_CurStartRow >= m_Design_PageRow Or (intTemp_CurStartRow + (m_Design_Rows - 1)) > m_Design_PageRow Then

                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)

                'ヘッダー部分を設定
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd                        '会社コード
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk                        '会社略名
                .Cell("**条件", 0, 0).Value = m_prtJoken                           '条件
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"       '作成日
                .Cell("**グループコード", 0, 0).Value = PI_GroupCd                             'グループコード
                .Cell("**グループ略名", 0, 0).Value = PI_GroupRm                               'グループ略名
                If PI_ReplaceKaiSheetNm = True Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
                End If

                ' Reset so the next record lands on the first data row of the new page.
                m_xlsOutRowCount = 0        '出力した行数
                blnRtn = True
            End If

        End With

        Return blnRtn

    End Function

    ''' <summary>
    ''' Draws thin borders around the current record's block: the right edge of each cell in it,
    ''' then top, bottom, left and right outlines. Rows run from StartRow + offset - 1 over
    ''' m_Design_Rows rows, columns from 1 to m_Design_Cols; summary offset 3 gives row 11, columns
    ''' 1 to 12. Returns C_OK or -255 after showing any exception.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strFuncError As String = ""

        PrintKeisen = -255

        Try

            'データ印字域罫線
            With XlsxReport1
                Dim BS As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim intColPos1 As Integer = 1
                Dim intTemp_CurStartRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim intColPos2 As Integer = intColPos1 + m_Design_Cols - 1
                Dim intTemp_CurEndRow As Integer = intTemp_CurStartRow + (m_Design_Rows - 1)


                ' LineRight over the whole block draws a vertical line after every column, not
                ' only at the outer edge.
                .Pos(intColPos1, intTemp_CurStartRow, intColPos2, intTemp_CurEndRow).Attr.LineRight(BS, xlColor.Automatic)  'データ終了列

                .Pos(intColPos1, intTemp_CurStartRow, intColPos2, intTemp_CurStartRow).Attr.LineTop(BS, xlColor.Automatic)  '上枠線
                .Pos(intColPos1, intTemp_CurEndRow, intColPos2, intTemp_CurEndRow).Attr.LineBottom(BS, xlColor.Automatic)  '下枠線
                .Pos(intColPos1, intTemp_CurStartRow, intColPos1, intTemp_CurEndRow).Attr.LineLeft(BS, xlColor.Automatic)  '左枠線
                .Pos(intColPos2, intTemp_CurStartRow, intColPos2, intTemp_CurEndRow).Attr.LineRight(BS, xlColor.Automatic)  '右枠線
            End With


            '終了
            PrintKeisen = C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Errors raised by XlsxReport1 are handed to Com02_JudgeVBReportError together with the report
    ''' object.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

    ''' <summary>
    ''' After the From code is validated, a To code that sorts before it as text is replaced with
    ''' the From code and its name; an empty To sorts before any code, so it is filled in too. E.g.
    ''' From "100" with To "" or "099" sets To to "100".
    ''' </summary>
    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSeqskRmTo.Text = lblSeqskRmFr.Text
        End If
    End Sub

#Region "INIファイル書き込み"

    Private Enum enmSht As Integer
        Normal
        Syosai
    End Enum

    ''' <summary>
    ''' Restores saved conditions into m_Joken: ZeiSyutuHou as a number, the four Jogai flags and
    ''' DenkuSyosai as True only for "1", and Jisya as a number, or MDL_LU30_001.JisyaSyuturyoku.Ari
    ''' when reading fails. Returns C_OK, or -255 after showing any exception.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strFuncError As String = ""
        Dim strReadTemp As String = ""

        ReadIni = -255

        Try

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", strReadTemp) = 0 Then
                ' CInt throws on text that is not a number; the Catch shows the error and the
                ' fields after this one keep the values they had before ReadIni.
                m_Joken.ZeiSyutuHou = CInt(strReadTemp)
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strReadTemp) = 0 And strReadTemp = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strReadTemp) = 0 And strReadTemp = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strReadTemp) = 0 And strReadTemp = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strReadTemp) = 0 And strReadTemp = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", strReadTemp) = 0 Then
                m_Joken.Jisya = CInt(strReadTemp)
            Else
                m_Joken.Jisya = MDL_LU30_001.JisyaSyuturyoku.Ari
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", strReadTemp) = 0 And strReadTemp = "1" Then
                m_Joken.DenkuSyosai = True
            Else
                m_Joken.DenkuSyosai = False
            End If

            Return C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Saves the conditions under the keys ReadIni reads: the tax combo index, each Jogai flag and
    ''' DenkuSyosai as "1" or "0", and Jisya as its number. Returns C_OK, or -255 after showing any
    ''' exception.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strFuncError As String = ""


        WriteIni = -255

        Try

            ' The combo's current index is saved rather than m_Joken.ZeiSyutuHou, so a change made
            ' without searching is still kept; ReadIni turns it back into m_Joken.ZeiSyutuHou and
            ' the constructor into the combo selection.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", CStr(cboZeiSyutuHou.SelectedIndex))
            If m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_StartZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            If m_Joken.Jogai_EndZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            ' CInt then CStr writes Jisya as its numeric value, the form ReadIni converts back
            ' with CInt.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", CStr(CInt(m_Joken.Jisya)))

            If m_Joken.DenkuSyosai = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "0")
            End If

            Return C_OK

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strFuncError = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            If strFuncError <> "" Then
                MessageBox.Show(strFuncError, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function
#End Region

    Private Sub spdMain_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdMain.CellClick

    End Sub
End Class
