' Shows an accounts-payable balance list per supplier for a period, and prints or exports it. New
' restores window placement and options from the INI file and prepares the grid; a search
' validates input, copies the screen conditions into m_Joken, loads m_ds and fills one copied grid
' sheet per group. F10 has PrintCommon set the m_Design_* fields, then PrintData, KaiPage and
' PrintKeisen lay records into the VBReport template; F11 exports the grid through Com08.
' Double-clicking a row starts the supplier ledger program with that row's code and the current
' conditions. FormClosing writes placement and options back.
Option Explicit On
Imports System.Text
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport

''' <summary>
''' Overrides the base form's SubF5Syori to SubF11Syori key handlers. F5, F6, F8 and F9 have empty
''' bodies here, and SubChangeMode keeps F5 to F9 out of use in every mode.
''' </summary>
Public Class FRM_LS30_001
    Inherits FRM_COM01_001


    ' ============================================================================
    '　機能：買掛残高一覧表
    ' ============================================================================

    '==============================================================================
    '   変数定義
    '==============================================================================
    '画面処理モード
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is entered only from the Load handler's Finally when an error message exists. It
        ''' hides the input panel and leaves F5 to F11 unusable.
        ''' </summary>
        InitErr = 0               '初期処理エラー
        Init = 1                  '初期処理
        ''' <summary>
        ''' Hyoji is set after a grid has been filled. It is the only mode that makes F10 (print)
        ''' and F11 (Excel) usable.
        ''' </summary>
        Hyoji = 2                 '一覧表示中
    End Enum

    '列位置    ------普通
    Private Enum enmCol_N
        ''' <summary>
        ''' Column 0 always receives SIHSK_CD and is hidden by SetSpdDefine. The double-click
        ''' handler reads the code from here through m_colSirskCd, because the visible code column
        ''' may hold the kana reading instead.
        ''' </summary>
        SirskCd_NoDisp = 0          '仕入先コード(非表示)
        ''' <summary>
        ''' Holds SIRSK_KM or SIHSK_CD depending on the report type. ShowData_Normal switches the
        ''' header text to match.
        ''' </summary>
        SirskCd                     '仕入先コード
        SirskRm                     '仕入先略名
        Zan_Start                   '繰越残高

        Sir_Nuki                    '仕入額_仕入金額(税抜)
        Sir_Zei                     '仕入額_消費税
        Sir_Gokei                   '仕入額_合計

        ''' <summary>
        ''' Payment columns run from Sha_Genyokin to Sha_Gokei. SetSpdDefine colours their headers
        ''' light blue, and the display negates the stored values before writing them here.
        ''' </summary>
        Sha_Genyokin                '支払額_現金預金
        Sha_Tegata                  '支払額_手形
        Sha_Nebiki                  '支払額_値引
        Sha_Sousai                  '支払額_相殺
        Sha_Gokei                   '支払額_合計

        Zan_End                     '残高()
        ''' <summary>
        ''' Evaluates to 13 here, one past Zan_End (12).
        ''' </summary>
        ListEnd                     'この値で総列数が決まるので、常に最終列に記述のこと
    End Enum

    '列位置    ------詳細
    Private Enum enmCol_S
        ''' <summary>
        ''' Columns 0 to 3 mean the same as in enmCol_N, so m_colSirskCd is 0 in both layouts. After
        ''' them, purchases split into four kinds plus tax, and payments into six kinds. ListEnd
        ''' evaluates to 18.
        ''' </summary>
        SirskCd_NoDisp = 0          '仕入先コード(非表示)
        SirskCd                     '仕入先コード
        SirskRm                     '仕入先略名
        Zan_Start                   '繰越残高

        Sir_Siire                   '仕入額_仕入
        Sir_Henpin                  '仕入額_返品
        Sir_Nebiki                  '仕入額_値引
        Sir_Keihi                   '仕入額_諸経費
        Sir_Zei                     '仕入額_消費税
        Sir_Gokei                   '仕入額_合計

        Sha_Genyokin                '支払額_現金
        Sha_Kogitte                 '支払額_小切手
        Sha_Furikomi                '支払額_振込
        Sha_Gegata                  '支払額_手形
        Sha_Nebiki                  '支払額_値引
        Sha_Sosai                   '支払額_相殺
        Sha_Gokei                   '支払額_合計

        Zan_End                     '残高()
        ListEnd                     'この値で総列数が決まるので、常に最終列に記述のこと
    End Enum

    'シート位置
    Private Enum enmSht
        ''' <summary>
        ''' Both values index template sheets. ShowData_Normal and ShowData_Syosai copy one of them
        ''' for each group and append the copies from index 2 onward. Normal and Syosai themselves
        ''' stay hidden.
        ''' </summary>
        Normal                      '普通
        Syosai                      '伝区別詳細
    End Enum
    ''' <summary>
    ''' These style names are registered on spdMain by SetSpdDefine and then assigned to each new
    ''' grid row by the ShowData methods. Registration must succeed before a row can use them.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                        'テキスト用スタイル
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"             'テキスト右詰め用スタイル
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"       '通貨表示用スタイル
    Private Const C_COLWIDTH_GRPCD As Integer = 60
    Private Const C_COLWIDTH_GRPRM As Integer = 90
    Private Const C_COLWIDTH_SIRSKCD As Integer = 115

    ' 起動PGコード：仕入先元帳
    Private Const C_KAIDAI_PGID As String = "LS31"
    ' 起動PG実行ファイル名：仕入先元帳
    Private Const C_KAIDAI_EXENAME As String = "FkHb_LS31.exe"

    '帳票シート名
    Private Const C_XLS_SHEET_NM_NOR As String = "買掛残高一覧表"
    ''' <summary>
    ''' The normal sheet name above also serves as the VBReport report name, the preview title, the
    ''' Excel export name and the caption of each message box in this form. This detail name is used
    ''' only as the page sheet when DenkuSyosai is on.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SYO As String = "買掛残高一覧表_伝区別詳細"

    '帳票デザイン設定
    Private Const C_DSN_NOR_START_ROW As Integer = 9    '印刷デザイン開始行
    ''' <summary>
    ''' A record uses C_DSN_NOR_ROWS template rows. With start row 9 and page row 34, KaiPage breaks
    ''' when the counter reaches 25 (9 + 25 = 34), so a normal page holds 25 records, counters 0 to
    ''' 24.
    ''' </summary>
    Private Const C_DSN_NOR_ROWS As Integer = 1         '印刷明細行数
    Private Const C_DSN_NOR_COLS As Integer = 12        '印刷列数
    Private Const C_DSN_NOR_PAGEROW As Integer = 34     '1ページの行数
    ''' <summary>
    ''' A detail record takes two rows. With start row 10 and page row 42, KaiPage breaks at counter
    ''' 32 (10 + 32 = 42), so a detail page holds 16 records, at counters 0, 2, and so on up to 30.
    ''' </summary>
    Private Const C_DSN_SYO_START_ROW As Integer = 10   '印刷デザイン開始行
    Private Const C_DSN_SYO_ROWS As Integer = 2         '印刷明細行数
    Private Const C_DSN_SYO_COLS As Integer = 11        '印刷列数
    Private Const C_DSN_SYO_PAGEROW As Integer = 42     '1ページの行数

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '==============================================================================
    '   メンバー変数定義
    '==============================================================================
    Private m_mode As MyMode                                '画面モード 

    ''' <summary>
    ''' Holds the search result. Table 0 is read by both display methods and by PrintData.
    ''' GetZanItiranData disposes the previous DataSet and replaces it on each search.
    ''' </summary>
    Private m_ds As DataSet                                 'データセット

    ''' <summary>
    ''' Set to column 0 of the chosen layout just before display. Both layouts keep the hidden
    ''' supplier code there.
    ''' </summary>
    Private m_colSirskCd As Integer                         '行クリック時に仕入先コードの入っている列位置

    ''' <summary>
    ''' Read once in New for the ledger program ID. The double-click handler does nothing unless
    ''' FK01_Kengen_CanUse accepts this value.
    ''' </summary>
    Private m_nKyokaKbn_Kaidai As Integer                   '許可区分(仕入先元帳)
    Private m_exePath_Kaidai As String                      '実行ファイル名(仕入先元帳)

    ''' <summary>
    ''' Output condition text. SubF11Syori rebuilds it with one condition per line; PrintCommon
    ''' rebuilds it as a single line for the report header cell.
    ''' </summary>
    Private m_prtJoken As New StringBuilder
    ''' <summary>
    ''' KaiPage resets this counter to 0 on each page break, and PrintData adds m_Design_Rows after
    ''' each record. The value therefore is the row offset of the next record within the current
    ''' page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer                     'エクセル印刷実施時、現在の帳票シート上に何行出力したか。改シート要否判定に使用。

    ' 不具合修正対応
    Public m_ExcelTemplateNm As String

    '以下は実印刷、エクセル出力時に使用
    Private m_Design_StartRow As Integer                    '印刷デザイン開始行
    ''' <summary>
    ''' These fields are copied from the C_DSN_NOR_ or C_DSN_SYO_ constants by PrintCommon according
    ''' to m_Joken.DenkuSyosai. PrintData, KaiPage and PrintKeisen read them, so PrintCommon must
    ''' run first.
    ''' </summary>
    Private m_Design_Rows As Integer                        '印刷明細行数
    Private m_Design_Cols As Integer                        '印刷列数
    Private m_Design_PageRow As Integer                     '1ページの行数
    Private m_Design_ShtNm As String                        '使用シート名


    '==============================================================================
    '   初期処理
    '==============================================================================
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' sErrMsg collects any error raised during setup. Finally shows it once and sets
        ' DialogResult to Abort.
        Dim sErrMsg As String = ""
        Dim sIniData As String = ""

        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = lblFrmTitle.Text

            'パネルは初回表示前には見せない
            pnl1.Visible = False
            ' The panel stays hidden until the Load handler calls SubChangeMode(Init), which makes
            ' it visible.
            pnl1.Dock = DockStyle.Fill

            'ウインドウサイズ・位置は前回のまま復元
            If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sIniData) = 0 And sIniData <> "") Then
                ' WindowState is stored as the enum's integer. Maximized restores only the state;
                ' a stored Minimized restores nothing; any other value restores width, height, top
                ' and left, each from its own key and only when that key has a value.
                If sIniData = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sIniData <> CStr(FormWindowState.Minimized) Then
                    If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sIniData) = 0 And sIniData <> "") Then
                        Me.Width = CInt(sIniData)
                    End If
                    If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sIniData) = 0 And sIniData <> "") Then
                        Me.Height = CInt(sIniData)
                    End If
                    If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sIniData) = 0 And sIniData <> "") Then
                        Me.Top = CInt(sIniData)
                    End If
                    If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sIniData) = 0 And sIniData <> "") Then
                        Me.Left = CInt(sIniData)
                    End If
                End If
            End If
            ' Preview defaults to on. Only a stored "0" turns it off, so a missing key or a read
            ' failure gives preview.
            If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", sIniData) = 0 And sIniData = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' 不具合修正対応
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            ' Must run before ReadIni, which overwrites the reset values with the stored ones.
            ' Keys that ReadIni skips keep what Initialize set.
            m_Joken.Initialize()

            'Settingファイルから初期パラメータを読み込む
            ReadIni()

            'パネルのみ最背面に（ボタンは前面に配置）
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '罫線関連初期化
            '明細消去
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' On failure the rest of the setup is skipped. SetSpdDefine has already shown its own
            ' message, so the form is only marked Abort.
            If SetSpdDefine() <> 0 Then
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            '許可区分の取得  10/07/23 短縮PGの許可区分を表示する。
            If (FK01_GetKengen(C_KAIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Kaidai, sErrMsg) <> 0) Then
                ' A failed permission lookup skips the rest of the setup, including the default
                ' period and the combo choices. Finally shows an error and aborts only if the
                ' lookup filled sErrMsg.
                Exit Sub
            End If

            '実行ファイル取得
            Com05_PathBuild(FK01.gstrExeDirNm, C_KAIDAI_EXENAME, m_exePath_Kaidai)

            'コンボボックス初期設定（一覧）
            cboTyohyo.SelectedIndex = 0

            '期間デフォルト= 今月度
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The From value is today's year and month plus day 01, formatted with the invariant
            ' culture so the digits do not depend on the user's calendar settings. The To value
            ' takes those six digits with day 99 and passes them through Com06_99toDD.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            ' Each supplier code box is cleared and then given CdCheck, the same call
            ' txtSirskCdFr_Validated makes after it changes the To code.
            txtSihskCdFr.Text = ""
            txtSihskCdFr.CdCheck()
            txtSihskCdTo.Text = ""
            txtSihskCdTo.CdCheck()

            FK04_SetCombo_Jigyou(True, sErrMsg, cboJigyou)
            FK04_GetComboSelectIndex((cboJigyou), m_Joken.SirJigyouCd, (True), -1, 0)

            ' ZeiSyutuHou comes from ReadIni. A value of 0 selects the first entry and any other
            ' value selects the second. WriteIni later stores the combo's index back under the
            ' same key.
            If m_Joken.ZeiSyutuHou = 0 Then
                cboZeiSyutuHou.SelectedIndex = 0
            Else
                cboZeiSyutuHou.SelectedIndex = 1
            End If

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with this
            ' class and method name. The same pattern appears in each Catch below.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '==============================================================================
    '   フォームロード時、フォーム表示時
    '==============================================================================
    Private Sub FRM_LS30_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sIniData doubles as the error buffer. FK01_UpdateActivePG may fill it on cancel, and
        ' Finally shows any text and switches to InitErr.
        Dim sIniData As String = ""

        Try
            'アクティブPGの登録
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sIniData) < 0 Then
                'キャンセルされた
                Exit Sub
            End If

            'キーバインドの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'コマンドボタンの書式（位置、名称）を指定
            '共通処理
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sIniData = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sIniData <> "" Then
                MessageBox.Show(sIniData, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window state and, separately, size and position, even when maximized; New restores
    ''' size and position only for a state that is neither maximized nor minimized. Preview and the
    ''' search options follow, the latter through WriteIni.
    ''' </summary>
    Private Sub FRM_LS30_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'フォーム終了確認
        FK01_WriteOpeLog("終了", "")

        'ウインドウサイズ・位置の記録
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
        ' Stored as "1" or "0" to match the check in New, where only "0" disables preview.
        If chkPreview.Checked = True Then
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'Settingファイルへパラメータを書き出す
        WriteIni()
    End Sub

    '==============================================================================
    '   キー押下時の処理
    '==============================================================================
    Private Sub FRM_LS30_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'F1キー押下時の集計処理
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' While the active custom control has its dropdown open, F1 is left to that control
            ' and no search starts.
            Exit Sub
        End If
        ' Me.Enabled is False while a search or output is running, so F1 is ignored during that
        ' time.
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                ' The key is marked handled before the search runs, so F1 is not processed
                ' further. btnSearch_Click is called with Nothing for both sender and e.
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    '==============================================================================
    '　機能：スプレッドシートのコントロール設定
    '　引数：なし
    '　戻値：0=正常   -255=エラー
    '　備考：
    '==============================================================================
    Private Function SetSpdDefine() As Integer
        ' nRtn stays -255 unless every step completes. A failed style registration leaves through
        ' Exit Try, and Finally shows the message that SpdComm put in sErrMsg.
        Dim sErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            'シートのタブ位置
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'フォーカスインジケータ設定
            SpdComm.SetFocusIndicator(spdMain)

            'キーマップ変更
            SpdComm.ChangeInputmap(spdMain)

            '各シートの設定

            Dim intShNo As Integer

            ' Configures the two template sheets, Normal and Syosai, with R1C1 references, normal
            ' operation mode and no row header. The group sheets later copied from them carry
            ' these settings.
            For intShNo = 0 To 1
                With spdMain.Sheets(intShNo)
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    .RowHeader.Visible = False
                End With
            Next

            With spdMain
                ' 文字型スタイル
                If SpdComm.AddNamedStyle_Text(spdMain, _
                                    C_STYLENAME_TEXT, sErrMsg, 255, _
                                    True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                ' 文字型スタイル　右詰め
                If SpdComm.AddNamedStyle_Text(spdMain, _
                                    C_STYLENAME_TEXT_RIGHT, sErrMsg, 255, _
                                    True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                'スプレッドの設定 ----------------------------------------------------------
                ' 金額
                If SpdComm.AddNamedStyle_Currency(spdMain, _
                                    C_STYLENAME_CURRENCY, 0, _
                                    -99999999999999.0, 99999999999999.0, (True), _
                                    sErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                    FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    ' Reached when the currency style, limited to 14 nines on either side of zero,
                    ' cannot be registered.
                    Exit Try
                End If
            End With

            Dim nCol As Integer
            '列見出しの色設定（支払額）
            For nCol = enmCol_N.Sha_Genyokin To enmCol_N.Sha_Gokei
                ' Colours the payment headers on the template sheets from which group sheets are
                ' copied. The loop bounds come from the enums, so adding a payment column inside
                ' the range colours it too.
                spdMain.Sheets(enmSht.Normal).ColumnHeader.Columns(nCol).BackColor = gcolorLightBlue        '薄青
            Next
            For nCol = enmCol_S.Sha_Genyokin To enmCol_S.Sha_Gokei
                spdMain.Sheets(enmSht.Syosai).ColumnHeader.Columns(nCol).BackColor = gcolorLightBlue
            Next

            'Hidden設定
            spdMain.Sheets(0).Visible = False
            spdMain.Sheets(1).Visible = False
            spdMain.Sheets(0).Columns(0).Visible = False
            spdMain.Sheets(1).Columns(0).Visible = False

            nRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    '==============================================================================
    '   [F1]で検索されないコントローラがあるため、そのかわりに判定する。
    '   　対象：Ctl_GcColorTextのSubItem選択、
    '          Ctl_GcCombo, Ctl_GcDateのDropdown状態
    '==============================================================================
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        ' Matches on the runtime type name, so a subclass with another name returns False. Only
        ' the four listed custom controls are checked for an open dropdown; any other control
        ' returns False.
        Dim rtn As Boolean = False
        Dim sCtrlType As String

        sCtrlType = sender.GetType.Name
        Select Case sCtrlType
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown = True Then
                    rtn = True
                    Exit Select
                End If
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown = True Then
                    rtn = True
                    Exit Select
                End If
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown = True Then
                    rtn = True
                    Exit Select
                End If
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    rtn = True
                    Exit Select
                End If
        End Select

        Return rtn
    End Function

    '==============================================================================
    '　機能：集計条件詳細設定ボタン押下時の処理
    '　引数：なし
    '　戻値：なし
    '　備考：
    '==============================================================================
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim sErrMsg As String = ""
        ' Shows the detail-settings dialog modally and reruns the search only when it returns OK.
        ' The dialog is disposed in Finally whether it closed normally or an exception occurred.
        Dim frm As PayableBalanceDetailForm = Nothing

        Try

            frm = New PayableBalanceDetailForm

            ' 設定されたら再集計
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                btnSearch_Click(Nothing, Nothing)   '再集計
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
            ' Restores the form in case the exception came from the rerun search after it had
            ' disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

    '==============================================================================
    '　機能：集計処理
    '==============================================================================
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim sErrMsg As String = ""

        Try
            ' The form stays disabled until Finally, which restores Enabled and the cursor on
            ' every path. This includes the early Exit Sub paths, because Finally runs after Exit
            ' Sub inside Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            '入力チェック
            If (FncErrCheck() < 0) Then
                Exit Sub
            End If

            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                             ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            '明細消去
            spdMain.Visible = False

            'プログレスバー
            m_frmSyori = New FRM_COM09_001(Me, True, New String() _
                    {"ワーク１作成中", "ワーク２作成中", "データ取得中", "データ表示中"})

            ' The progress form has four stage labels. CountUp is later called with 2 in
            ' GetZanItiranData and with 3 here, after display.
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ作成（ワーク作成～Select）
            If GetZanItiranData() < 0 Then
                Exit Sub
            End If

            ' A result of one row or none is reported as zero results, and no sheet is built; the
            ' grid stays hidden from the earlier step.
            If m_ds.Tables(0).Rows.Count <= 1 Then
                'データがなかった
                sErrMsg = "集計結果は０件でした。"
                Exit Sub
            ElseIf m_ds.Tables(0).Rows.Count <> 0 Then

                '集計データ設定
                m_frmSyori.SetBarValue(1, 0, 0)

                ' DenkuSyosai comes from ReadIni and picks both the layout and m_colSirskCd. Both
                ' layouts put the hidden code in column 0.
                If m_Joken.DenkuSyosai = False Then
                    '普通出力
                    m_colSirskCd = enmCol_N.SirskCd_NoDisp

                    If ShowData_Normal() < 0 Then
                        Exit Sub
                    End If
                Else
                    '伝区別詳細出力
                    m_colSirskCd = enmCol_S.SirskCd_NoDisp

                    If ShowData_Syosai() < 0 Then
                        Exit Sub
                    End If
                End If

                '明細表示
                spdMain.Visible = True

                '進捗状況
                m_frmSyori.CountUp(3)
                Application.DoEvents()
                ' After CountUp, DoEvents lets the progress form process a cancel click. The grid
                ' is already filled and visible at this point; only the cell positioning and the
                ' mode change are skipped.
                If m_frmSyori.CancelClicked = True Then
                    '処理がキャンセルされた場合、表示処理を中止
                    sErrMsg = "処理を中止しました。"
                    Exit Sub
                End If

                ' The active sheet here is index 2, the first group sheet, set at the end of
                ' ShowData. Two SetActiveCell and ShowActiveCell passes end with row 0, column 0
                ' active.
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
            End If
            '前面へ
            FK01_FncToTopGamen(Me.Handle, sErrMsg)

            'プログレスバー終了
            m_frmSyori.Close()
            ' Set to Nothing so Finally does not close the progress form a second time.
            m_frmSyori = Nothing

            '  EnableをTrue、CursorをDefaultに
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'ボタンの状態
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Closes the progress form only when an early exit left it open. Errors while closing
            ' are swallowed so the form is still re-enabled and any message is shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    Dim sIniData As String = ""
                    FK01_FncToTopGamen(Me.Handle, sIniData)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing

                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '==============================================================================
    '　機能：入力チェック 
    '　引数：なし
    '　戻値：エラー時 -255
    '　備考：
    '==============================================================================
    Private Function FncErrCheck() As Integer
        Dim sErrMsg As String = ""
        ' Returns 0 or -255. Validation messages are shown here and sErrMsg is cleared afterwards,
        ' so Finally shows only exception text.
        Dim nRtn As Integer = -255

        Try

            'チェック
            '期間From
            If Trim(txtKikanFr.Text) = "" Then
                ActiveControl = txtKikanFr
                sErrMsg = "期間を指定してください"

                '期間To
            ElseIf Trim(txtKikanTo.Text) = "" Then
                ActiveControl = txtKikanTo
                sErrMsg = "期間を指定してください"

                '期間大小チェック From > To 不正
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ActiveControl = txtKikanTo
                sErrMsg = "期間の範囲指定が不正です"

                '仕入先コードFrom To大小チェック From > To 不正
            ElseIf Trim(txtSihskCdFr.Text) <> "" And Trim(txtSihskCdTo.Text) <> "" AndAlso txtSihskCdFr.Text > txtSihskCdTo.Text Then
                ActiveControl = txtSihskCdFr
                sErrMsg = "仕入先の範囲指定が不正です"

            Else
                'エラーなし
                nRtn = 0
                Exit Try
            End If

            'ボタン使用不可解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            sErrMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    '==============================================================================
    '　機能：データ取得処理
    '　戻値：0=正常   -255=エラー
    '==============================================================================
    Private Function GetZanItiranData() As Integer
        ' Copies the screen conditions into m_Joken, then runs work-table step 1, work-table step
        ' 2 and GetData in that order. Any step's failure stops the rest, and Finally shows its
        ' message.
        Dim sErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            '集計条件
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, TyohyoSyu)    '帳票種別
            m_Joken.KikanFr = Trim(txtKikanFr.Text)            '集計期間FROM
            m_Joken.KikanTo = Trim(txtKikanTo.Text)            '集計期間TO
            m_Joken.SihskCdFr = Trim(txtSihskCdFr.Text)        '仕入先コードFROM
            m_Joken.SihskCdTo = Trim(txtSihskCdTo.Text)        '仕入先コードTO
            ' The office code is the selected item's Tag. With no item selected this throws, and
            ' the Catch reports the error.
            m_Joken.SirJigyouCd = CStr(cboJigyou.SelectedItem.Tag)  '仕入事業所コード
            ' Like the report type, the tax method is the raw combo index, so the combo order must
            ' match FKDef.genmZeiSansyutu.
            m_Joken.ZeiSyutuHou = CType(cboZeiSyutuHou.SelectedIndex, FKDef.genmZeiSansyutu)  '税表示方法

            '１.買掛残高転記＆集計ワークの作成（FK_ZANTEN_SWK）
            If FncMakeWkTbl_1(sErrMsg) <> 0 Then
                Exit Try
            End If

            '２.印字ワーク（FK_INJI_WK）にインサートする。
            If FncMakeWkTbl_2(sErrMsg) <> 0 Then
                Exit Try
            End If

            'プログレス
            m_frmSyori.SetBarValue(1, 0, 0)

            ' データセットに買掛残高のデータを取得する 
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            If (GetData(m_ds, sErrMsg) < 0) Then
                Exit Try
            End If

            '進捗状況
            m_frmSyori.CountUp(2)
            Application.DoEvents()
            ' A cancel returns -255 and shows the abort message from Finally, so btnSearch_Click
            ' exits without displaying anything.
            If m_frmSyori.CancelClicked = True Then
                '処理がキャンセルされた場合、表示処理を中止
                sErrMsg = "処理を中止しました。"
                Exit Try
            End If

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    '==============================================================================
    '　機能：一覧表示（取得データ→一覧）
    '==============================================================================
    Private Function ShowData_Normal() As Integer
        ' Rebuilds the group sheets for the normal layout. It removes sheets from index 2 upward,
        ' then walks table 0 in order, copies the Normal template whenever a new group starts and
        ' appends one row per record to the newest sheet.
        Dim sErrMsg As String = ""
        Dim dt As DataTable
        Dim sCmpKey As String = ""
        Dim nWkRow As Integer = 0
        Dim nRtn As Integer = -255

        Try
            'シート設定
            If m_Joken.Tyohyo = TyohyoSyu.Cd Or m_Joken.Tyohyo = TyohyoSyu.Kana Then
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            End If
            spdMain.ActiveSheetIndex = enmSht.Normal
            spdMain.Sheets(enmSht.Syosai).Visible = False
            '過去の結果シート
            For i As Integer = spdMain.Sheets.Count - 1 To enmSht.Syosai + 1 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next


            '見出し
            With spdMain.Sheets(enmSht.Normal)
                ' The kana report types (Kana, Bnr1Kana and TantoKana) label the second column as
                ' kana. The same three types fill it with SIRSK_KM below.
                If (m_Joken.Tyohyo = TyohyoSyu.Kana) _
                    Or (m_Joken.Tyohyo = TyohyoSyu.Bnr1Kana) Or (m_Joken.Tyohyo = TyohyoSyu.TantoKana) Then
                    '仕入先カナ順
                    .ColumnHeader.Cells(0, enmCol_N.SirskCd).Text = "仕入先カナ"
                Else
                    '仕入先コード
                    .ColumnHeader.Cells(0, enmCol_N.SirskCd).Text = "仕入先コード"
                End If

            End With

            'データ
            dt = m_ds.Tables(0)
            For intWk As Integer = 0 To dt.Rows.Count - 1
                Dim shtWk As FarPoint.Win.Spread.SheetView

                ' A new sheet starts at row 0 and whenever GROUP_CD differs from the previous row,
                ' except on the last row, which always stays on the current sheet. With GROUP_CD
                ' values A, A, B, Z, rows 0 and 1 go to sheet A, row 2 opens sheet B, and row 3
                ' joins B.
                If intWk = 0 Or (intWk <> 0 And intWk <> dt.Rows.Count - 1 AndAlso _
                        sCmpKey <> dt.Rows(intWk).Item("GROUP_CD").ToString) Then
                    'キーが変わったので改シート
                    shtWk = Nothing

                    ' Copies the template by serialising it to XML and loading it back, which
                    ' gives a separate SheetView built from the template's settings. A Nothing
                    ' result stops the display with a message.
                    shtWk = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(enmSht.Normal), "CopySheetNormal"), "CopySheetNormal"), FarPoint.Win.Spread.SheetView)
                    If shtWk Is Nothing Then
                        sErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    ' The sheet is named from GROUP_RM through SpdComm.CheckSameSheetNm.
                    shtWk.SheetName = SpdComm.CheckSameSheetNm(spdMain, dt.Rows(intWk).Item("GROUP_RM").ToString, False, 0)
                    shtWk.Visible = True

                    '追加
                    spdMain.Sheets.Add(shtWk)

                    ' The new sheet becomes active, so the row-writing block below writes to the
                    ' newest group sheet.
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    ' The copy starts with no rows, so rows are appended from 0. One trailing row
                    ' is frozen, which keeps the sheet's last row pinned at the bottom.
                    spdMain.ActiveSheet.RowCount = 0
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1
                End If

                With spdMain.ActiveSheet
                    .AddRows(.RowCount, 1)
                    nWkRow = .RowCount - 1

                    'スタイル設定
                    .Cells(nWkRow, enmCol_N.SirskCd_NoDisp, nWkRow, enmCol_N.SirskRm).StyleName = C_STYLENAME_TEXT
                    ' Text style is applied from the hidden code through the name column, and the
                    ' currency style from the opening balance through the closing balance.
                    .Cells(nWkRow, enmCol_N.Zan_Start, nWkRow, enmCol_N.Zan_End).StyleName = C_STYLENAME_CURRENCY

                    ' Hidden column 0 always gets SIHSK_CD, even when the visible column shows the
                    ' kana, so a double-click passes the code.
                    .Cells(nWkRow, enmCol_N.SirskCd_NoDisp).Text = dt.Rows(intWk).Item("SIHSK_CD").ToString
                    If (m_Joken.Tyohyo = TyohyoSyu.Kana) _
                        Or (m_Joken.Tyohyo = TyohyoSyu.Bnr1Kana) Or (m_Joken.Tyohyo = TyohyoSyu.TantoKana) Then
                        .Cells(nWkRow, enmCol_N.SirskCd).Text = dt.Rows(intWk).Item("SIRSK_KM").ToString
                    Else
                        .Cells(nWkRow, enmCol_N.SirskCd).Text = dt.Rows(intWk).Item("SIHSK_CD").ToString
                    End If
                    .Cells(nWkRow, enmCol_N.SirskRm).Text = dt.Rows(intWk).Item("SIRSK_RM").ToString
                    .Cells(nWkRow, enmCol_N.Zan_Start).Text = dt.Rows(intWk).Item("ZEN_ZAN").ToString
                    .Cells(nWkRow, enmCol_N.Sir_Nuki).Text = dt.Rows(intWk).Item("SIR_NUKI").ToString
                    .Cells(nWkRow, enmCol_N.Sir_Zei).Text = dt.Rows(intWk).Item("SIR_ZEI").ToString
                    .Cells(nWkRow, enmCol_N.Sir_Gokei).Text = dt.Rows(intWk).Item("SIR_GOKEI").ToString
                    ' Payment amounts are negated for display, so a stored -5000 shows as 5000;
                    ' purchases and balances are shown as stored. CDec throws on a DBNull value,
                    ' and the Catch then reports the error and returns -255.
                    .Cells(nWkRow, enmCol_N.Sha_Genyokin).Text = (CDec(dt.Rows(intWk).Item("SHA_GENYOKIN")) * -1).ToString
                    .Cells(nWkRow, enmCol_N.Sha_Tegata).Text = (CDec(dt.Rows(intWk).Item("SHA_TEGATA")) * -1).ToString
                    .Cells(nWkRow, enmCol_N.Sha_Nebiki).Text = (CDec(dt.Rows(intWk).Item("SHA_NEBIKI")) * -1).ToString
                    .Cells(nWkRow, enmCol_N.Sha_Sousai).Text = (CDec(dt.Rows(intWk).Item("SHA_SOUSAI")) * -1).ToString
                    .Cells(nWkRow, enmCol_N.Sha_Gokei).Text = (CDec(dt.Rows(intWk).Item("SHA_GOKEI")) * -1).ToString
                    .Cells(nWkRow, enmCol_N.Zan_End).Text = dt.Rows(intWk).Item("KON_ZAN").ToString

                    Dim code As String = CStr(dt.Rows(intWk).Item("SIHSK_CD"))
                    sCmpKey = CStr(dt.Rows(intWk).Item("GROUP_CD"))  '取引先ｸﾞﾙｰﾌﾟｺｰﾄﾞ
                    '合計行
                    If CInt(dt.Rows(intWk).Item("SORT_KEY2")) <> 0 Then
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

                        If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana And CInt(dt.Rows(intWk).Item("SORT_KEY2")) = 10 Then
                            spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                        End If
                    End If

                End With

            Next

            ' Selects index 2, the first sheet copied in the loop.
            spdMain.ActiveSheetIndex = 2

            'ボタンの状態
            SubChangeMode(MyMode.Hyoji)

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn

    End Function

    '==============================================================================
    '　機能：一覧表示  伝票別詳細（取得データ→一覧）
    '==============================================================================
    Private Function ShowData_Syosai() As Integer
        ' Same flow as ShowData_Normal, with the Syosai template and enmCol_S columns. Cash
        ' payments come from SHA_GENKIN here, where the normal layout reads SHA_GENYOKIN.
        Dim sErrMsg As String = ""
        Dim dt As DataTable
        Dim sCmpKey As String = ""
        Dim nWkRow As Integer = 0
        Dim nRtn As Integer = -255

        Try
            'シート設定
            If m_Joken.Tyohyo = TyohyoSyu.Cd Or m_Joken.Tyohyo = TyohyoSyu.Kana Then
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            End If

            spdMain.ActiveSheetIndex = enmSht.Syosai
            spdMain.Sheets(enmSht.Normal).Visible = False
            '過去の結果シート
            For i As Integer = spdMain.Sheets.Count - 1 To enmSht.Syosai + 1 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next

            '見出し
            With spdMain.Sheets(enmSht.Syosai)
                If (m_Joken.Tyohyo = TyohyoSyu.Kana) _
                    Or (m_Joken.Tyohyo = TyohyoSyu.Bnr1Kana) Or (m_Joken.Tyohyo = TyohyoSyu.TantoKana) Then
                    '仕入先カナ順
                    .ColumnHeader.Cells(0, enmCol_S.SirskCd).Text = "仕入先カナ"
                Else
                    '仕入先コード
                    .ColumnHeader.Cells(0, enmCol_S.SirskCd).Text = "仕入先コード"
                End If
            End With


            'データ
            dt = m_ds.Tables(0)
            For intWk As Integer = 0 To dt.Rows.Count - 1
                Dim shtWk As FarPoint.Win.Spread.SheetView

                ' Same sheet-break rule as the normal layout. A new sheet starts on row 0 or on a
                ' GROUP_CD change, and the last row always stays on the current sheet.
                If intWk = 0 Or (intWk <> 0 And intWk <> dt.Rows.Count - 1 AndAlso _
                        sCmpKey <> dt.Rows(intWk).Item("GROUP_CD").ToString) Then
                    'キーが変わったので改シート
                    shtWk = Nothing
                    ' A separate serialisation name is used for the detail template copy; a
                    ' Nothing result stops the display with a message.
                    shtWk = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(enmSht.Syosai), "CopySheetSyosai"), "CopySheetSyosai"), FarPoint.Win.Spread.SheetView)
                    If shtWk Is Nothing Then
                        sErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    shtWk.SheetName = SpdComm.CheckSameSheetNm(spdMain, dt.Rows(intWk).Item("GROUP_RM").ToString, False, 0)
                    shtWk.Visible = True

                    '追加
                    spdMain.Sheets.Add(shtWk)

                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    spdMain.ActiveSheet.RowCount = 0
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1
                End If

                With spdMain.ActiveSheet
                    .AddRows(.RowCount, 1)
                    nWkRow = .RowCount - 1
                    'スタイル設定
                    .Cells(nWkRow, enmCol_S.SirskCd_NoDisp, nWkRow, enmCol_S.SirskRm).StyleName = C_STYLENAME_TEXT
                    .Cells(nWkRow, enmCol_S.Zan_Start, nWkRow, enmCol_S.Zan_End).StyleName = C_STYLENAME_CURRENCY

                    .Cells(nWkRow, enmCol_S.SirskCd_NoDisp).Text = dt.Rows(intWk).Item("SIHSK_CD").ToString
                    If (m_Joken.Tyohyo = TyohyoSyu.Kana) _
                        Or (m_Joken.Tyohyo = TyohyoSyu.Bnr1Kana) Or (m_Joken.Tyohyo = TyohyoSyu.TantoKana) Then
                        .Cells(nWkRow, enmCol_S.SirskCd).Text = dt.Rows(intWk).Item("SIRSK_KM").ToString
                    Else
                        .Cells(nWkRow, enmCol_S.SirskCd).Text = dt.Rows(intWk).Item("SIHSK_CD").ToString
                    End If
                    .Cells(nWkRow, enmCol_S.SirskRm).Text = dt.Rows(intWk).Item("SIRSK_RM").ToString
                    .Cells(nWkRow, enmCol_S.Zan_Start).Text = dt.Rows(intWk).Item("ZEN_ZAN").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Siire).Text = dt.Rows(intWk).Item("SIR_SIIRE").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Henpin).Text = dt.Rows(intWk).Item("SIR_HENPIN").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Nebiki).Text = dt.Rows(intWk).Item("SIR_NEBIKI").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Keihi).Text = dt.Rows(intWk).Item("SIR_KEIHI").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Zei).Text = dt.Rows(intWk).Item("SIR_ZEI").ToString
                    .Cells(nWkRow, enmCol_S.Sir_Gokei).Text = dt.Rows(intWk).Item("SIR_GOKEI").ToString
                    ' All six payment kinds are negated for display, as in the normal layout. A
                    ' DBNull value makes CDec throw, which the Catch reports.
                    .Cells(nWkRow, enmCol_S.Sha_Genyokin).Text = (CDec(dt.Rows(intWk).Item("SHA_GENKIN")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Kogitte).Text = (CDec(dt.Rows(intWk).Item("SHA_KOGITTE")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Furikomi).Text = (CDec(dt.Rows(intWk).Item("SHA_FURIKOMI")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Gegata).Text = (CDec(dt.Rows(intWk).Item("SHA_TEGATA")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Nebiki).Text = (CDec(dt.Rows(intWk).Item("SHA_NEBIKI")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Sosai).Text = (CDec(dt.Rows(intWk).Item("SHA_SOUSAI")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Sha_Gokei).Text = (CDec(dt.Rows(intWk).Item("SHA_GOKEI")) * -1).ToString
                    .Cells(nWkRow, enmCol_S.Zan_End).Text = dt.Rows(intWk).Item("KON_ZAN").ToString

                    Dim code As String = CStr(dt.Rows(intWk).Item("SIHSK_CD"))
                    sCmpKey = CStr(dt.Rows(intWk).Item("GROUP_CD"))  '取引先ｸﾞﾙｰﾌﾟｺｰﾄﾞ

                    ' As in the normal layout, a non-zero SORT_KEY2 gets the total colours. A
                    ' value of 10 outside the Cd and Kana report types freezes the last two rows.
                    If CInt(dt.Rows(intWk).Item("SORT_KEY2")) <> 0 Then
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

                        If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana And CInt(dt.Rows(intWk).Item("SORT_KEY2")) = 10 Then
                            spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                        End If
                    End If

                End With

            Next

            spdMain.ActiveSheetIndex = 2

            'ボタンの状態
            SubChangeMode(MyMode.Hyoji)

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function


    '==============================================================================
    '　機能：モード毎のボタンの状態設定
    '　引数：P1 - モード(画面変数)
    '　備考：
    '==============================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F5 to F9 are out of use in every mode, and only Hyoji enables F10 and F11. Init and
        ' InitErr differ only in whether the input panel is visible.
        Dim sErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    'ボタンの状態
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ' Hyoji also shows the grid and gives it focus, so ShowData and
                    ' btnSearch_Click end with the grid active.
                    spdMain.Visible = True
                    ActiveControl = spdMain

                ' An unknown mode is reported, yet m_mode is still set to it, because the
                ' assignment follows the Select.
                Case Else
                    sErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  " & "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    '　機能：一覧ダブルクリック時の処理（仕入先元帳を起動）
    '==============================================================================
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Launches the supplier ledger for the clicked row. In order it checks permission, reads
        ' the code from the hidden column, refuses if the ledger is already shown, registers the
        ' program ID, starts the executable, then polls until the new process has registered its
        ' window handle.
        Dim sErrMsg As String = ""
        Dim nRtn As Integer = -255
        Dim sParam As String

        Dim lwHandle As IntPtr                  '仕入先元帳の画面ハンドル
        Dim sPrcID As String
        Dim sGamenNM As String
        Dim sSirskCd As String
        Dim sSirJigyouCd As String

        Try
            '許可がない場合は処理しない
            If FK01_Kengen_CanUse(m_nKyokaKbn_Kaidai) = False Then
                Exit Try
            End If

            '仕入先コードセット
            sSirskCd = Trim(spdMain.ActiveSheet.Cells(e.Row, m_colSirskCd).Text)

            ' Rows whose hidden code is blank are ignored before the form is disabled, so nothing
            ' else changes.
            If sSirskCd = "" Then
                Exit Try
            End If

            'ボタン使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            sSirJigyouCd = ""
            ' An empty office code is sent as the word Blank. An empty value between two spaces
            ' would not form its own argument, and every later argument would move up one
            ' position.
            If m_Joken.SirJigyouCd = "" Then
                sSirJigyouCd = "Blank"
            Else
                sSirJigyouCd = m_Joken.SirJigyouCd
            End If
            ' Builds eleven space-separated arguments: company, operator, terminal, terminal name,
            ' a fixed 0, supplier code, period from, period to, target as integer, office code,
            ' and tax method as integer. Values must not contain spaces, because each space starts
            ' a new argument.
            sParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName _
                            & " " & "0" & " " & sSirskCd _
                            & " " & m_Joken.KikanFr & " " & m_Joken.KikanTo _
                            & " " & CInt(m_Joken.Taisyo) & " " & sSirJigyouCd & " " & CInt(m_Joken.ZeiSyutuHou)

            ' 仕入先元帳を呼び出す
            nRtn = FK01_FncCheckHyojiPG(C_KAIDAI_PGID, lwHandle, sErrMsg)
            ' A return of 15 means the ledger is already shown; a negative return is an error
            ' whose message Finally shows.
            If nRtn < 0 Then
                Exit Try
            ElseIf nRtn = 15 Then
                '仕入先元帳は表示中
                MessageBox.Show("仕入先元帳は表示中です。先に閉じてください", C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            'アクティブPGの登録（仕入先元帳を起動）
            sPrcID = ""
            sGamenNM = ""
            nRtn = FK01_FncEntry_PGID(C_KAIDAI_PGID, sPrcID, sGamenNM, sErrMsg, False)

            ' A positive return means another terminal runs the program named in sGamenNM. A
            ' negative return keeps the helper's own message.
            If nRtn <> 0 Then
                If nRtn > 0 Then
                    sErrMsg = "他の端末で 『" & sGamenNM & "』 が起動されているため、" & vbCrLf & _
                            "この端末で 『仕入先元帳』 を起動することはできません。"
                End If
                Exit Try
            End If

            '仕入先元帳を起動
            Dim prc As System.Diagnostics.Process = Process.Start(m_exePath_Kaidai, sParam)
            ' Process.Start returns Nothing when no new process was started. The message prefixes
            ' any text already in sErrMsg.
            If prc Is Nothing Then
                sErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & sErrMsg
                Exit Try
            End If

            ' Polls every 100 ms. ReadPgHandle returns 0 once the handle row exists and 15 while
            ' it does not. The loop gives up silently after 51 replies of 15, about five seconds.
            Dim nPosiCount As Integer = 0

            '待機
            Do While True
                System.Threading.Thread.Sleep(100)

                nRtn = ReadPgHandle(C_KAIDAI_PGID, sErrMsg)
                If nRtn = 0 Then
                    'ハンドルセット完了
                    Exit Do
                ElseIf nRtn = 15 Then
                    nPosiCount += 1

                    If nPosiCount > 50 Then
                        'ウェイト秒数が5秒をオーバーした場合は異常終了させる
                        Exit Do
                    End If
                Else
                    'SQLエラー発生
                    sErrMsg = ""
                    Exit Try
                End If
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'ボタン使用不可解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    '　機能：起動PGテーブルを読む
    '==============================================================================
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the query succeeds. It returns 15 when ExecuteAdapter reports
        ' Com01Err.Inv, which the caller treats as not yet registered, and -255 on an error, after
        ' showing its own message.
        Dim nRtn As Integer = -255

        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim SqlErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'SELECT
            strSql = ""
            strSql = strSql + "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql + " WHERE"
            strSql = strSql + "   HWND <> 0 AND "
            ' Single quotes in each value are doubled before the value is placed inside the SQL
            ' literal. Rows are limited to this program, this terminal and this company, with a
            ' non-zero handle.
            strSql = strSql + "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql + "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql + "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            '起動PGテーブル読み込み
            SqlErr = gcnnMain.ExecuteAdapter(strSql, ds, "")

            If SqlErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try

            ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                nRtn = 15
                Exit Try
            End If

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    '==============================================================================
    '　機能：[F5]キー押下時の処理（データ取込）
    '備考：ユーザー機能
    '==============================================================================
    Protected Overrides Sub SubF5Syori()
    End Sub

    '==============================================================================
    '　機能：[F6]キー押下時の処理(全クリア)
    '備考：ユーザー機能
    '==============================================================================
    Protected Overrides Sub SubF6Syori()
    End Sub

    '==============================================================================
    '　機能：[F8]キー押下時の処理(取消データ作成)
    '備考：ユーザー機能
    '==============================================================================
    Protected Overrides Sub SubF8Syori()
    End Sub

    '==============================================================================
    '　機能：[F9]キー押下時の処理(直接修正)
    '備考：ユーザー機能
    '==============================================================================
    Protected Overrides Sub SubF9Syori()
    End Sub

    '==============================================================================
    '　機能：[F10]キー押下時の処理(印刷)
    '　備考：
    '==============================================================================
    Protected Overrides Sub SubF10Syori()
        ' Chooses a printer, builds the report in XlsxReport1 through PrintCommon(False), then
        ' previews it or prints it directly. Finally resets the default printer to
        ' gstrDefaultPrinterNm on every path.
        Dim sErrMsg As String = ""

        Try

            '使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                             ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            '' ２）ワンショットプリンタの状態を取得する
            '' ＵＩ画面における「プリンタの選択」に表示する必要がある。 
            ''    Ａ）ワンショットプリンタが存在する場合 
            ''         ワンショットプリンタをデフォルトプリンタとする。 
            ''　   Ｂ）ワンショットプリンタが存在しない場合 
            ''         前回ログオン時に使用していたプリンタをデフォルトプリンタとする。

            Dim strPrinterName As String = ""
            ' Set by Com02_CheckWanPrinter but not read later in this method.
            Dim bolWanshot As Boolean = False

            Dim strWinPrinterName As String = ""

            '前回使用していたプリンタを取得する

            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinterName)

            Dim strDpName As String = ""
            '使用するプリンタを取得する（ワンショットプリンタ優先）
            strDpName = Com02_CheckWanPrinter(strPrinterName, strWinPrinterName, bolWanshot)

            ' With no one-shot printer found, the name falls back to strWinPrinterName. With
            ' preview on, an empty name is still allowed and the preview opens; only direct
            ' printing stops here.
            If strDpName = "" Then
                'ワンショットプリンタがなかったので前回使用のをだめもとで取得
                strDpName = strWinPrinterName

                If chkPreview.Checked = False And strDpName = "" Then
                    '直接印刷で印刷できるプリンタがない
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK)
                    ' This Exit Sub still passes through Finally, which resets the default printer
                    ' and re-enables the form.
                    Exit Sub
                End If
            End If

            'デフォルトプリンタの設定
            FK01_SetDefaultPrinter(strDpName)

            '疑似スプレッドに印刷データを作成する
            If PrintCommon(False, sErrMsg) < 0 Then
                ' PrintCommon returns its errors in sErrMsg without showing them, and Finally
                ' shows them. Errors raised inside PrintData are shown there and leave sErrMsg
                ' empty.
                Exit Sub
            End If

            'プレビュー表示
            Dim vwPre = New FRM_COM01_Preview(C_XLS_SHEET_NM_NOR, FK01.gstrMyTmpDirNm & "\買掛残高一覧表", strDpName)
            Try
                ' Fetches the document from XlsxReport1 by the report name that PrintData passed
                ' to Report.Start.
                vwPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_NOR))

                If chkPreview.Checked Then
                    vwPre.ShowDialog(Me)
                Else
                    vwPre.PrintDirect()

                End If
            Finally
                ' The preview form is disposed after either path, and when one throws. It is not
                ' reused.
                vwPre.Dispose()
                vwPre = Nothing
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'デフォルトプリンタを戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            'プログレスバー終了
            Try
                ' PrintCommon closes the progress form on success. This closes it when an error
                ' left it open.
                If m_frmSyori IsNot Nothing Then
                    Dim sIniData As String = ""
                    FK01_FncToTopGamen(Me.Handle, sIniData)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    '　機能：[F11]キー押下時の処理(エクセル出力)
    '　備考：
    '==============================================================================
    Protected Overrides Sub SubF11Syori()
        ' Exports the grid through Com08.SetExceDirectOut with a block of condition text. Unlike
        ' F10, it does not use the VBReport template.
        Dim sErrMsg As String = ""

        Try

            ' Checks only the active sheet. If that sheet has no rows, the export stops with a
            ' message and the form is never disabled.
            If spdMain.ActiveSheet.RowCount = 0 Then
                sErrMsg = "出力するデータがありません"
                Exit Try
            End If

            'ボタン使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                         ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            ' Rebuilt with AppendLine, one condition per line, unlike the single-line text that
            ' PrintCommon writes.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            ' Gyou is shown as 調整税, and any other tax method as 一括税.
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            'エクセル出力
            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM_NOR, spdMain, m_prtJoken, sErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'プログレスバー終了
            Try
                If m_frmSyori IsNot Nothing Then
                    Dim sIniData As String = ""
                    FK01_FncToTopGamen(Me.Handle, sIniData)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing

                End If
            Catch ex As Exception
            End Try
            'ボタン使用可
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    '　機能：共通印刷処理(疑似スプレッドに印刷データを作成する)
    '　引数：P1 - (I ) True=エクセル出力 False=印刷
    '　戻値：0=正常   -255=エラー
    '　備考：
    '==============================================================================
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Shows no messages itself; errors go back through PO_ErrMsg. It must run before
        ' PrintData, because it sets the m_Design_* fields and m_prtJoken that PrintData, KaiPage
        ' and PrintKeisen read.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Stops before the progress form is created when the template file is not found under
            ' gstrXlsDirNm.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'プログレスバー
            m_frmSyori = New FRM_COM09_001(Me, True, New String() _
                    {"データ出力中"})
            'プレビューなので、初期値０
            m_frmSyori.SetBarValue(1, 0, 0)

            '条件
            m_prtJoken.Length = 0

            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            ' The layout follows DenkuSyosai, as in the grid, so the printed columns match what
            ' btnSearch_Click displayed.
            If m_Joken.DenkuSyosai = False Then
                '普通出力
                m_Design_StartRow = C_DSN_NOR_START_ROW
                m_Design_Rows = C_DSN_NOR_ROWS
                m_Design_Cols = C_DSN_NOR_COLS
                m_Design_PageRow = C_DSN_NOR_PAGEROW
                m_Design_ShtNm = C_XLS_SHEET_NM_NOR
            Else
                '伝区別詳細出力
                m_Design_StartRow = C_DSN_SYO_START_ROW
                m_Design_Rows = C_DSN_SYO_ROWS
                m_Design_Cols = C_DSN_SYO_COLS
                m_Design_PageRow = C_DSN_SYO_PAGEROW
                m_Design_ShtNm = C_XLS_SHEET_NM_SYO
            End If

            'データ出力
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            '前面へ
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            'プログレスバー終了
            m_frmSyori.Close()
            ' On any earlier exit the progress form stays open, and SubF10Syori's Finally closes
            ' it.
            m_frmSyori = Nothing

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return nRtn
    End Function

    '==============================================================================
    '　機能：データ出力
    '　引数：P1 - (I ) True=エクセル出力 False=印刷
    '　戻値：0=正常   <>0=エラー
    '　備考：
    '==============================================================================
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes table 0 into the VBReport template. Before each record KaiPage may start a new
        ' page; the record is then written at offset m_xlsOutRowCount of the current page,
        ' bordered by PrintKeisen, and the counter advances by m_Design_Rows.
        Dim sErrMsg As String = ""
        Dim dt As DataTable
        Dim n As Integer
        ' Starts as a fixed 20-character string, so the first record prints its code unless that
        ' code equals this exact text.
        Dim sSirskCdBk As String = "12345678901234567890"
        ' Row 0 is never tested against this value, because the break test requires i <> 0.
        Dim sBnr3CdBk As String = ""
        Dim nRtn As Integer = -255

        Try
            dt = m_ds.Tables(0)

            With XlsxReport1
                'プログレスバー 1/2
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM_NOR)
                .Report.File()

                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                'FIXED項目
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The first page takes its group from row 0, and later pages take it from
                ' KaiPage's arguments. An empty table makes Rows(0) throw, and the Catch reports
                ' it.
                .Cell("**グループコード").Value = dt.Rows(0).Item("GROUP_CD")
                .Cell("**グループ略名").Value = dt.Rows(0).Item("GROUP_RM")
                If PI_ForExcel Then
                    .Cell("**エクセル出力時改シート名").Value = dt.Rows(0).Item("GROUP_RM")
                End If

                'データ出力
                m_xlsOutRowCount = 0
                For i As Integer = 0 To dt.Rows.Count - 1

                    ' Same break rule as the grid: a new page on a GROUP_CD change, except for row
                    ' 0 and the last row. Only these group breaks may rename the Excel sheet, and
                    ' only when PI_ForExcel is True. KaiPage can still break for a full page
                    ' without renaming.
                    If i <> 0 And i <> dt.Rows.Count - 1 AndAlso _
                        sBnr3CdBk <> CStr(dt.Rows(i).Item("GROUP_CD")) Then
                        'キーが変わったので改シート
                        KaiPage(dt.Rows(i).Item("GROUP_CD"), dt.Rows(i).Item("GROUP_RM"), True, PI_ForExcel)
                    Else
                        KaiPage(dt.Rows(i).Item("GROUP_CD"), dt.Rows(i).Item("GROUP_RM"), False, False)
                    End If


                    Dim nPageRowNo As Integer

                    'm_Design_StartRow：印字開始行
                    'm_Design_Rows:明細１レコードのデザイン上の行数
                    nPageRowNo = m_xlsOutRowCount

                    '共通書式設定
                    .Cell("**開始残高", 0, nPageRowNo).Attr.Format = "#,##0"
                    .Cell("**仕入_税抜", 0, nPageRowNo).Attr.Format = "#,##0"
                    .Cell("**仕入_消費税", 0, nPageRowNo).Attr.Format = "#,##0"
                    .Cell("**仕入税込_合計", 0, nPageRowNo).Attr.Format = "#,##0"

                    '金額系を書式設定
                    If m_Joken.DenkuSyosai = False Then
                        '普通出力
                        .Cell("**仕入_税抜", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入_消費税", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入税込_合計", 0, nPageRowNo).Attr.Format = "#,##0"

                        .Cell("**支払_現金_小切手_振込_振込料", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_手形", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_値引", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_相殺", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_合計", 0, nPageRowNo).Attr.Format = "#,##0"
                    Else
                        '伝区別詳細出力
                        .Cell("**仕入_仕入", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入_返品", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入_値引", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入_諸経費", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入_消費税", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**仕入税込_合計", 0, nPageRowNo).Attr.Format = "#,##0"

                        .Cell("**支払_現金", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_小切手", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_振込", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_振込料", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_手形", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_値引", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_相殺", 0, nPageRowNo).Attr.Format = "#,##0"
                        .Cell("**支払_合計", 0, nPageRowNo).Attr.Format = "#,##0"
                    End If
                    .Cell("**終了残高", 0, nPageRowNo).Attr.Format = "#,##0"

                    '明細の項目設定
                    If sSirskCdBk <> CStr(dt.Rows(i).Item("SIHSK_CD")) Then
                        .Cell("**仕入先コード", 0, nPageRowNo).Value = dt.Rows(i).Item("SIHSK_CD")
                    End If
                    .Cell("**仕入先略名", 0, nPageRowNo).Value = dt.Rows(i).Item("SIRSK_RM")
                    .Cell("**開始残高", 0, nPageRowNo).Value = dt.Rows(i).Item("ZEN_ZAN")

                    If m_Joken.DenkuSyosai = False Then
                        '普通出力
                        .Cell("**仕入_税抜", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_NUKI")
                        .Cell("**仕入_消費税", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_ZEI")
                        .Cell("**仕入税込_合計", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_GOKEI")

                        ' Payments are negated as in the grid, so a stored -5000 prints as 5000. A
                        ' DBNull value makes CDec throw, which the Catch reports.
                        .Cell("**支払_現金_小切手_振込_振込料", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_GENYOKIN")) * -1
                        .Cell("**支払_手形", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_TEGATA")) * -1
                        .Cell("**支払_値引", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_NEBIKI")) * -1
                        .Cell("**支払_相殺", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_SOUSAI")) * -1
                        .Cell("**支払_合計", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_GOKEI")) * -1
                    Else
                        '伝区別詳細出力
                        .Cell("**仕入_仕入", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_SIIRE")
                        .Cell("**仕入_返品", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_HENPIN")
                        .Cell("**仕入_値引", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_NEBIKI")
                        .Cell("**仕入_諸経費", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_KEIHI")
                        .Cell("**仕入_消費税", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_ZEI")
                        .Cell("**仕入税込_合計", 0, nPageRowNo).Value = dt.Rows(i).Item("SIR_GOKEI")

                        ' The detail layout reads SHA_GENKIN for cash, while the normal layout
                        ' reads SHA_GENYOKIN.
                        .Cell("**支払_現金", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_GENKIN")) * -1
                        .Cell("**支払_小切手", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_KOGITTE")) * -1
                        .Cell("**支払_振込", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_FURIKOMI")) * -1
                        .Cell("**支払_手形", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_TEGATA")) * -1
                        .Cell("**支払_値引", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_NEBIKI")) * -1
                        .Cell("**支払_相殺", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_SOUSAI")) * -1
                        .Cell("**支払_合計", 0, nPageRowNo).Value = CDec(dt.Rows(i).Item("SHA_GOKEI")) * -1
                    End If

                    .Cell("**終了残高", 0, nPageRowNo).Value = dt.Rows(i).Item("KON_ZAN")

                    ' A non-zero SORT_KEY2 makes the record bold across columns 1 to m_Design_Cols
                    ' and m_Design_Rows rows. Row n = start + counter - 1, so in the normal layout
                    ' at counter 3, n = 9 + 3 - 1 = 11.
                    If CInt(dt.Rows(i).Item("SORT_KEY2")) <> 0 Then
                        '合計系は太字設定
                        n = m_Design_StartRow + m_xlsOutRowCount - 1    '開始行の補正
                        .Pos(1, n, m_Design_Cols, n + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If

                    ' Advances after bolding and borders, since those use the current record's
                    ' offset. The next KaiPage call then tests whether another record fits.
                    m_xlsOutRowCount += m_Design_Rows

                    'プログレスバー
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        '処理がキャンセルされた場合、表示処理を中止
                        sErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    ' Both comparison values are taken at the end of the loop, so the next record
                    ' compares against this one.
                    sSirskCdBk = dt.Rows(i).Item("SIHSK_CD")
                    sBnr3CdBk = CStr(dt.Rows(i).Item("GROUP_CD"))
                Next

                ' Page.End and Report.End run again in Finally; any error from that second call is
                ' swallowed.
                .Page.End()
                .Report.End()
            End With

            nRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next record would not fit, rewrites the header
    ''' cells and resets m_xlsOutRowCount to 0. It returns True when it breaks.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                            ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim bBreakPage As Boolean = False

        Dim nOutRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        With XlsxReport1
            ' nOutRow is start row plus counter. In the detail layout, start 10, 2 rows, page 42:
            ' at counter 30 it is 40 and the record ends at 41, so it fits; at counter 32 it is
            ' 42, which reaches the page row and breaks.
            If (PI_MustKaiPage = True) Or (nOutRow >= m_Design_PageRow) Or _
                            ((nOutRow + (m_Design_Rows - 1)) > m_Design_PageRow) Then
                '改シートフラグがON指定（グループＣＤの切り替わりで改シート）、またはページの行数を超える場合

                .Page.Next(True)

                .Page.Repeat(1, m_Design_PageRow)
                'FIXED項目
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**グループコード").Value = PI_GroupCd
                .Cell("**グループ略名").Value = PI_GroupRm
                ' Only a forced group break passes True, so a page break for a full page keeps the
                ' current Excel sheet name.
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名").Value = PI_GroupRm
                End If

                '現在の印刷行数をクリア
                m_xlsOutRowCount = 0

                bBreakPage = True
            End If
        End With
        Return bBreakPage
    End Function

    ''' <summary>
    ''' Draws thin lines around the current record's block: a right line on the whole block, a top
    ''' line on its first row, a bottom line on its last row, a left line on column 1 and a right
    ''' line on the last column. The rows are start + counter - 1 through m_Design_Rows - 1 beyond
    ''' that; in detail at counter 2 they are 11 and 12.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim sErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            With XlsxReport1
                'プレーンの罫線
                '外枠
                .Pos(1, _
                        m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, _
                        m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)). _
                            Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.BiG)
                .Pos(1, _
                        m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, _
                        m_Design_StartRow + m_xlsOutRowCount - 1). _
                            Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.BiG)
                .Pos(1, _
                        m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), _
                        m_Design_Cols, _
                        m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)). _
                            Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.BiG)
                .Pos(1, _
                        m_Design_StartRow + m_xlsOutRowCount - 1, _
                        1, _
                        m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)). _
                            Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.BiG)

                .Pos(m_Design_Cols, _
                        m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, _
                        m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)). _
                            Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.BiG)
            End With

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        Return nRtn
    End Function

    '==============================================================================
    '　機能：エラー用ルーチン
    '　引数：なし
    '　戻値：なし 
    '　備考：
    '==============================================================================
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) _
        Handles XlsxReport1.Error
        ' VBReportエラー時の処理(共通部品)
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '==============================================================================
    '　機能：コントロールロストフォーカス
    '==============================================================================
    Private Sub txtSirskCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSihskCdFr.Validated
        ' Text comparison: when To sorts below From, To is set to From, so leaving From does not
        ' leave a reversed range. An empty To sorts below any non-empty From and is filled as
        ' well.
        If txtSihskCdTo.Text < txtSihskCdFr.Text Then
            txtSihskCdTo.Text = txtSihskCdFr.Text
            txtSihskCdTo.CdCheck()
        End If
    End Sub


    '==============================================================================
    '　機能：Settingファイルから初期パラメータを読み込む
    '　引数：なし
    '　戻値：0=正常   -255=エラー
    '　備考：
    '==============================================================================
    Private Function ReadIni() As Integer
        ' Loads saved options into m_Joken. Each Jogai flag and DenkuSyosai is True only for a
        ' stored "1", and a missing Jisya key gives JisyaSyuturyoku.Ari.
        Dim sErrMsg As String = ""
        Dim sIniData As String = ""
        Dim nRtn As Integer = -255

        Try

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", sIniData) = 0 Then
                ' A non-numeric stored value makes CInt throw. The Catch then skips the remaining
                ' keys, which keep their Initialize values, and shows the error.
                m_Joken.ZeiSyutuHou = CInt(sIniData)
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", sIniData) = 0 And sIniData = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", sIniData) = 0 And sIniData = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", sIniData) = 0 And sIniData = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", sIniData) = 0 And sIniData = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", sIniData) = 0 Then
                m_Joken.Jisya = CType(CInt(sIniData), JisyaSyuturyoku)   '自社出力
            Else
                m_Joken.Jisya = (JisyaSyuturyoku.Ari)            ' 自社出力
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", sIniData) = 0 And sIniData = "1" Then
                m_Joken.DenkuSyosai = True          '特殊処理(伝票区分別詳細で出力)
            Else
                m_Joken.DenkuSyosai = False
            End If

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

    '==============================================================================
    '　機能：Settingファイルへパラメータを書き出す
    '　引数：なし
    '　戻値：0=正常   -255=エラー
    '　備考：
    '==============================================================================
    Private Function WriteIni() As Integer
        ' Writes the same keys that ReadIni reads, with flags stored as 1 or 0. Jisya is stored as
        ' its integer value.
        Dim sErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            ' ZeiSyutuHou is written from the combo's index, not from m_Joken, so a choice changed
            ' on screen without a search is still saved.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", cboZeiSyutuHou.SelectedIndex.ToString)

            If m_Joken.Jogai_Hassei0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If


            If m_Joken.Jogai_StartZan0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If


            If m_Joken.Jogai_EndZan0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If


            If m_Joken.Jogai_All0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", CInt(m_Joken.Jisya).ToString)

            If m_Joken.DenkuSyosai Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "0")
            End If

            nRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRtn
    End Function

End Class
