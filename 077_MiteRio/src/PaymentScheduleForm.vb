' Collects a payment-schedule query (date range, payee code range, report order and business
' office) and fetches the result into the shared MDL_LS20_Main.SharedDataSet through
' PaymentSchedule.GetData. Each returned table is shown as a cloned sheet of spdMain. From that
' display the user can print through an Excel design template with the VBReport component (F10),
' export the grid (F11), or tick rows and generate payment slips through PaymentSlipGenerator
' (F5). Query conditions travel through MDL_LS20_Main.m_Joken and the progress window through
' MDL_LS20_Main.m_frmSyori, both shared with other modules. A search must run before F5, F10 or
' F11, because they read the sheets and DataSet it builds, and SubChangeMode keeps those keys out
' of use until then.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports System.Text


Public Class PaymentScheduleForm
    Inherits FRM_COM01_001

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '----------------------------------------------------------------------------------------------------------
    'Aspd画面の設定
    '----------------------------------------------------------------------------------------------------------
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Names of the cell styles that SetSpdDefine registers on spdMain and ShowData assigns per
    ''' cell. The checkbox style name also serves as a marker: btnAll_Click changes only cells
    ''' carrying C_STYLENAME_CHECK, so a cell with any other style is never ticked in bulk.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CHECK As String = "styCheck"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"

    '----------------------------------------------------------------------------------------------------------
    'Aspd画面の設定
    '----------------------------------------------------------------------------------------------------------
    Private Const C_COLWIDTH_YMD As Integer = 80
    Private Const C_COLWIDTH_SIHSKCD As Integer = 115
    Private Const C_COLWIDTH_KIN As Integer = 105
    '■スプレッドの定数宣言【抽出カラム】
    Private Enum enmCol
        ''' <summary>
        ''' Column indices of the result sheets. The two date columns fill the same role for
        ''' different orderings: ShowData hides KaisyuYmd2 for date-first reports and KaisyuYmd1 for
        ''' payee-first ones. The literal merge indices 2 to 5 in SetSpdDefine correspond to
        ''' KaisyuYmd1 through KaisyuYmd2.
        ''' </summary>
        EigTntCd = 0 '担当者コード
        EigTntRm = 1 '担当者略称
        KaisyuYmd1 = 2  '支払予定日
        SihskCd = 3  '支払先コード
        SihskRm = 4  '支払先略名
        KaisyuYmd2 = 5  '支払予定日
        ''' <summary>
        ''' Slip-creation column. Per row it holds either a completion text from SIHA_SUMI, an
        ''' unticked checkbox, or a blank locked cell, and SetSihaData reads both its Text and its
        ''' Value to select rows.
        ''' </summary>
        AddSihaDen = 6 '支払分作成
        ''' <summary>
        ''' KaisyuKin through Sonota are contiguous (7 to 13), which lets ShowData apply the
        ''' currency style with one range call from KaisyuKin to Sonota.
        ''' </summary>
        KaisyuKin = 7  '支払予定額
        Furikomi = 8  '　振込
        Genkin = 9  '　現金
        Tegata = 10  '　手形
        Kogitte = 11 '　小切手
        Koufuri = 12  '　口座振替
        Sonota = 13 '　その他
        SimeYmd = 14 '  支払締日
        ListEnd = 15  '(終端)
    End Enum


    '----------------------------------------------------------------------------------------------------------
    'EXCEL出力関連
    ' *EXCEL出力に使う帳票デザインエクセルファイルを変えた際は要チェック！
    '----------------------------------------------------------------------------------------------------------
    Private Const C_XLS_SHEET_NM1 As String = "支払予定表_予定日・コード順"
    ''' <summary>
    ''' PrintCommon chooses SHEET_NM1 for the four date-first report kinds and SHEET_NM2 for every
    ''' other kind. Both must exist as sheets in the design workbook named by m_ExcelTemplateNm.
    ''' </summary>
    Private Const C_XLS_SHEET_NM2 As String = "支払予定表_コード・予定日順"
    ''' <summary>
    ''' Layout of the design sheet, copied into the m_Design_* fields by PrintCommon. Data starts at
    ''' row 9 with one row per record and a page limit of 54. KaiPage breaks the page once the next
    ''' record's start row reaches 54, so a page normally carries 45 records (offsets 0 to 44, rows
    ''' 9 to 53).
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    ''' <summary>
    ''' The eleven columns, counted from column 1, bound both the box PrintKeisen draws around each
    ''' record and the bold range PrintData applies to total rows.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 11
    Private Const C_DSN_PAGEROW As Integer = 54

    '======================================================================================================
    'クラス内変数
    '======================================================================================================

    Private m_mode As MyMode
    ''' <summary>
    ''' Set once in the constructor from the D81 permission lookup. SubF5Syori refuses to create
    ''' slips while it is False.
    ''' </summary>
    Private m_Kengen_SihaAdd As Boolean



    ''' <summary>
    ''' Condition text written into the **条件 cell of every printed page header. PrintCommon builds
    ''' it on one line with Append and SubF11Syori builds it with AppendLine. Both first clear it by
    ''' setting Length to 0, so conditions from an earlier run never accumulate.
    ''' </summary>
    Private m_prtJoken As New StringBuilder
    ''' <summary>
    ''' Row offset inside the current page, in template rows. PrintData resets it at the start of
    ''' each table and advances it by m_Design_Rows per record, and KaiPage resets it to 0 when it
    ''' starts a new page. PrintKeisen and the bold total-row range derive their absolute row from
    ''' it.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    '=== 帳票テンプレートのデザインデータ変数 ===

    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' These fields are filled by PrintCommon from the C_DSN_* constants before every print and are
    ''' read by PrintData, KaiPage and PrintKeisen; before PrintCommon has run they hold no layout.
    ''' m_ExcelTemplateNm above is built in the constructor, and both F10 and PrintCommon check that
    ''' this file exists in FK01.gstrXlsDirNm.
    ''' </summary>
    Private m_Design_StartRow As Integer        '開始位置
    Private m_Design_Rows As Integer            '1データあたりの行数
    Private m_Design_Cols As Integer            '横長の表の場合の列数
    Private m_Design_PageRow As Integer         '最終行番号
    Private m_Design_ShtNm As String            'シート名

    '======================================================================================================
    'ユーザー定義
    '======================================================================================================

    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the condition panel, the grid and all function keys. Init shows only the
        ''' condition panel. Hyoji shows the grid and enables the output keys. SubChangeMode applies
        ''' each mode and records it in m_mode.
        ''' </summary>
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Performs the setup that needs no window handle: restores layout and options from the INI
    ''' file, reads the slip permission, prepares the grid and fills default conditions. Any message
    ''' collected in wMsg, whether from an exception or from a failed lookup, is shown in Finally
    ''' and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wMsg As String = ""
        Dim wWinstate As String = ""
        Dim wKengen As Integer
        Try

            Me.Text = lblFrmTitle.Text

            '画面クリア（フレーム・コントロール表示/使用不可制御）
            pnl1.Visible = False
            '確認画面は非表示
            pnl1.Dock = DockStyle.Fill


            ' Layout is restored only when the WindowState read returns 0 with a non-empty value.
            ' A saved Maximized state is reapplied as is. For a saved Minimized state nothing is
            ' restored, so the form keeps its default size and position. Any other state reapplies
            ' width, height, top and left, each only if its own key is present.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wWinstate) = 0 And wWinstate <> "" Then
                If wWinstate = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wWinstate <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wWinstate) = 0 And wWinstate <> "" Then
                        ' A non-numeric stored value makes CInt throw, which the Catch turns into
                        ' the Abort path.
                        Me.Width = CInt(wWinstate)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wWinstate) = 0 And wWinstate <> "" Then
                        Me.Height = CInt(wWinstate)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wWinstate) = 0 And wWinstate <> "" Then
                        Me.Top = CInt(wWinstate)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wWinstate) = 0 And wWinstate <> "" Then
                        Me.Left = CInt(wWinstate)
                    End If
                End If
            End If

            ' Both options default to checked: only an explicitly stored "0" turns them off, so a
            ' missing key keeps preview and the slip-creation column on. FormClosing writes them
            ' back as "1" or "0".
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wWinstate) = 0 And wWinstate = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowAddShaDen", wWinstate) = 0 And wWinstate = "0" Then
                chkShowAddShaDen.Checked = False
            Else
                chkShowAddShaDen.Checked = True
            End If


            '******************************************************************************
            '処理モードの決定
            '******************************************************************************
            ' 支払予定表_支払作成権限
            If FK01.FK01_GetKengen("D81", FK01.gstrInpMan, wKengen, wMsg) <> RTN_OK Then Exit Sub
            ' Reached only when the D81 lookup succeeded; on failure the line above exits and
            ' Finally reports whatever message the lookup left in wMsg. The permission level is
            ' reduced to a can-add flag that gates SubF5Syori.
            m_Kengen_SihaAdd = FK01.FK01_Kengen_CanAdd(wKengen)

            ' The template name combines the program ID and program name from FK01; for example,
            ' an ID of X and a name of Y give FkHb_ListFmtX_Y.xlsx. F10 and PrintCommon look for
            ' this file in FK01.gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            ' m_Joken is reset before ReadIni, because ReadIni overwrites Jogai_All0 only when its
            ' key exists. The office combo below also takes its initial selection from
            ' SirJigyouCd.
            MDL_LS20_Main.m_Joken.Initialize()
            'Iniファイル初期値セット
            ReadIni()

            'デザインにより幅が違うため、最初にフレームを奥へ！
            Me.pnl1.SendToBack()
            ' Docking is laid out from the back of the z-order forward. Sending these panels back
            ' before spdMain is docked Fill lets them take their edges first, and the grid gets
            ' the remaining space.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'デザインにより幅が違うため、最初に非表示
            Me.spdMain.Visible = False
            ' spdMain stays hidden until SubChangeMode(Hyoji) shows it, so the empty template
            ' sheet is never displayed on its own.
            Me.spdMain.Dock = DockStyle.Fill

            'スプレッドの設定
            If SetSpdDefine() <> RTN_OK Then Exit Sub

            '帳票選択
            cboTyohyo.SelectedIndex = 0

            '支払予定日
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The date range defaults to the current month. From is the yyyyMM prefix plus "01".
            ' To is the same prefix plus "99", passed through Com06_99toDD, the conversion
            ' SetSihaData also applies to the payee's closed-through date. InvariantInfo keeps the
            ' digits independent of the user's calendar settings.
            txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            '支払先コード
            txtSihskCdFr.Text = ""
            txtSihskCdFr.CdCheck()
            txtSihskCdTo.Text = ""
            txtSihskCdTo.CdCheck()

            '事業所
            FK04.FK04_SetCombo_Jigyou(True, wMsg, cboJigyou)
            ' FK04_SetCombo_Jigyou fills the office combo, and the selection is then taken from
            ' m_Joken.SirJigyouCd, which Initialize has just reset. GetKaisyuYoteiData later reads
            ' the selected item's Tag as the office code.
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LS20_Main.m_Joken.SirJigyouCd, True, -1, 0)

            'WRN_2019-1021 支払予定作成
            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                lblSihaKyoka1.Visible = False
                lblSihaKyoka2.Visible = False
            Else
                lblSihaKyoka1.Visible = True
                lblSihaKyoka2.Visible = True
            End If

        Catch ex As Exception
            ' StackTrace(0) frame 0 is the method executing the Catch, so the message carries the
            ' exception text followed by the declaring type and method name. Every handler in this
            ' form builds its error text the same way.
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '======================================================================================================
    'フォームロード
    '======================================================================================================
    Private Sub PaymentScheduleForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Load does the work that needs a window handle: it registers this form as the active
        ' program with FK01_UpdateActivePG, wires the shortcut keys and enters Init mode. A
        ' negative return leaves early. Any message set by that call or by an exception is shown
        ' in Finally and switches to InitErr.
        Dim wMsg As String = ""

        Try

            'ActiveMdiChild　isnothingのためここで使用中PG変更
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wMsg) < 0 Then Exit Sub
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub


    '======================================================================================================
    'フォーム閉じる
    '======================================================================================================
    Private Sub PaymentScheduleForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '終了ログ
        FK01.FK01_WriteOpeLog("終了", "")

        ' WindowState書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' 画面幅書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        ' 画面高さ書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        ' 画面Top書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        ' 画面left書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Preview and ShowAddShaDen are saved as "1" or "0" to match the constructor, which treats
        ' only "0" as off. Window state and geometry are saved in every state, but the constructor
        ' reapplies geometry only for a state that is neither minimized nor maximized.
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        If chkShowAddShaDen.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowAddShaDen", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowAddShaDen", "0")
        End If

        'Iniファイル出力書き込み
        WriteIni()

    End Sub

    '======================================================================================================
    'キー操作
    '======================================================================================================
    Private Sub PaymentScheduleForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F1 runs a search only when the active control has no open dropdown and the form is
        ' enabled. btnSearch_Click disables the form while it runs, so a repeated F1 cannot start
        ' a second search. e.Handled keeps the key from also reaching the focused control.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled Then
            'キー動作
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)

            End Select
        End If

    End Sub


    '======================================================================================================
    '各スプレッド設定
    '======================================================================================================
    Private Function SetSpdDefine() As Integer

        ' Returns RTN_NG unless every style registration succeeds; each AddNamedStyle failure
        ' exits at once with this default, and the constructor then abandons the rest of its
        ' setup. Only sheet 0, the template, is configured here. ShowData clones it once per
        ' result table, so every result sheet inherits these settings.
        SetSpdDefine = RTN_NG

        Dim wMsg As String = ""

        Try

            'SPD初期化
            With Me.spdMain
                'シートタブの位置
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

                'フォーカス位置表示グレー
                SpdComm.SetFocusIndicator(Me.spdMain)

                'セル移動を横方向に
                SpdComm.ChangeInputmap(Me.spdMain)

                'スタイル
                .Sheets(0).ReferenceStyle = Model.ReferenceStyle.R1C1
                ' Normal operation mode keeps cells editable, which the checkbox cells in the
                ' slip-creation column need.
                .Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal


                '行ヘッダは非表示
                .Sheets(0).RowHeader.Visible = False

                '入力用スタイル作成 styText
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, wMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> RTN_OK Then Exit Function
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, wMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> RTN_OK Then Exit Function
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_CENTER, wMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> RTN_OK Then Exit Function
                If SpdComm.AddNamedStyle_CheckBox(Me.spdMain, C_STYLENAME_CHECK, wMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> RTN_OK Then Exit Function
                ' Currency style with 0 decimal places, bounded to plus or minus
                ' 99,999,999,999,999. ShowData applies it to the amount columns KaisyuKin through
                ' Sonota.
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, wMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> RTN_OK Then Exit Function
            End With

            With Me.spdMain.Sheets(0)
                'マージ設定
                .SetColumnMerge(2, Model.MergePolicy.Always)
                .SetColumnMerge(3, Model.MergePolicy.Always)
                .SetColumnMerge(4, Model.MergePolicy.Always)
                .SetColumnMerge(5, Model.MergePolicy.Always)
            End With

            SetSpdDefine = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    '======================================================================================================
    '各画面ＯＣＸコントロールのドロップダウンの開閉状態を取得
    '======================================================================================================
    Private Function GetCustomControlIsDroppedDown(sender As Object) As Boolean

        ' Returns True only for the four custom editor types, matched by runtime type name, whose
        ' DroppedDown is set. Nothing and any other control give False. KeyDown uses the result so
        ' that F1 is not taken away from an open dropdown.
        GetCustomControlIsDroppedDown = False

        If sender Is Nothing Then Exit Function

        Select Case sender.GetType.Name
            Case "Ctl_ColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown Then GetCustomControlIsDroppedDown = True
            Case "Ctl_ColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown Then GetCustomControlIsDroppedDown = True
            Case "Ctl_ColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown Then GetCustomControlIsDroppedDown = True
            Case "Ctl_ColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown Then GetCustomControlIsDroppedDown = True
        End Select

    End Function

    '======================================================================================================
    '詳細設定ボタン押下
    '======================================================================================================
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        ' Opens the detail-settings dialog modally and reruns the search when it returns OK. The
        ' dialog is disposed in Finally on every path, including when ShowDialog throws.
        Dim wMsg As String = ""
        Dim Shosai As FRM_LS20_002 = Nothing

        Try

            'フォーム生成
            Shosai = New FRM_LS20_002
            'フォーム起動
            If Shosai.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                '集計
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not Shosai Is Nothing Then
                Shosai.Dispose()
                Shosai = Nothing
            End If
        End Try

    End Sub


    '======================================================================================================
    '集計ボタン押下
    '======================================================================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Search pipeline: enter Init (grid hidden, output keys off), validate, log, open the
        ' shared progress window, fetch into SharedDataSet, then build the sheets and switch to
        ' Hyoji. Every early exit, including the GoTo PROC_EXIT jumps, skips the normal cleanup,
        ' so Finally closes m_frmSyori if it is still open and re-enables the form.
        Dim errMSG As String = ""

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Entering Init first means that after a failed validation or fetch no earlier grid
            ' remains visible and F5, F10 and F11 cannot run against the old results.
            SubChangeMode(MyMode.Init)

            'エラーチェック
            If FncErrCheck() < RTN_OK Then Exit Sub

            'ログ出力 2019-12-09
            '２．操作ログの集計対象情報出力
            FK01.FK01_WriteOpeLog("集計", _
                            "支払予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " &
                            "支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text _
                           )

            '処理中画面
            Me.spdMain.Visible = False
            ' The progress window is stored in the shared MDL_LS20_Main.m_frmSyori so that
            ' GetKaisyuYoteiData can advance it and read CancelClicked.
            MDL_LS20_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            MDL_LS20_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetKaisyuYoteiData() < RTN_OK Then Exit Sub

            '存在チェック
            If MDL_LS20_Main.SharedDataSet.Tables.Count < 1 Then
                ' A result with no tables at all counts as zero results. The jump skips the normal
                ' close and the Hyoji switch, leaving the form in Init while Finally closes the
                ' progress window and shows the message.
                errMSG = "集計結果は０件でした。"
                GoTo PROC_EXIT
            End If

            ' Only a first table with rows triggers display. When it is empty, nothing is drawn,
            ' but control still falls through to the Hyoji switch below.
            If MDL_LS20_Main.SharedDataSet.Tables(0).Rows.Count <> 0 Then

                'データ表示
                MDL_LS20_Main.m_frmSyori.SetBarValue(1, 0, 0) 'データ表示中なのでサーバー処理が終わっている
                ' On failure ShowData has already shown its own message; the Exit Sub leaves the
                ' progress window for Finally to close.
                If ShowData() < RTN_OK Then Exit Sub

                '処理中画面
                Me.spdMain.Visible = True
                MDL_LS20_Main.m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                ' DoEvents lets the progress window process a pending Cancel click before
                ' CancelClicked is read.
                If MDL_LS20_Main.m_frmSyori.CancelClicked Then
                    errMSG = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

                'ここではグレー色で見にくいのでセル（１−２行目）をアクティブにする
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End If

            'Fromのバックグラウンドを閉じない（手動集計結果が上記メッセージで見づらい）
            FK01.FK01_FncToTopGamen(Me.Handle, errMSG)

            ' Normal completion closes the progress window here and sets the shared reference to
            ' Nothing, which keeps Finally from closing it a second time.
            MDL_LS20_Main.m_frmSyori.Close()
            MDL_LS20_Main.m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            SubChangeMode(MyMode.Hyoji)

PROC_EXIT:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' The close is guarded by its own empty Catch, so a failure while closing cannot
            ' replace the message shown next.
            Try
                'クローズされていなければクローズする
                If MDL_LS20_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS20_Main.m_frmSyori.Close()
                    MDL_LS20_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '======================================================================================================
    'エラーチェック処理
    '======================================================================================================
    Private Function FncErrCheck() As Integer

        ' Both ranges are compared as strings, and each range is checked only when both ends are
        ' filled; the date boxes hold yyyyMMdd digits, so string order matches date order. On a
        ' failure, focus moves to the From box, the form is re-enabled because btnSearch_Click
        ' disabled it, and the message is shown at PROC_EXIT. wErrMSG is then cleared, so Finally,
        ' which reports unexpected exceptions, does not show it a second time.
        FncErrCheck = RTN_NG
        Dim wErrMSG As String = ""

        Try
            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" Then
                If txtKikanFr.Text > txtKikanTo.Text Then
                    ActiveControl = txtKikanFr
                    wErrMSG = "支払予定日の範囲指定が不正です"
                    GoTo PROC_EXIT
                End If
            End If
            If Trim(txtSihskCdFr.Text) <> "" And Trim(txtSihskCdTo.Text) <> "" Then
                If txtSihskCdFr.Text > txtSihskCdTo.Text Then
                    ActiveControl = txtSihskCdFr
                    wErrMSG = "支払先の範囲指定が不正です"
                    GoTo PROC_EXIT
                End If
            End If

            FncErrCheck = RTN_OK
            Exit Function

PROC_EXIT:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(wErrMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            wErrMSG = ""

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wErrMSG <> "" Then
                MessageBox.Show(wErrMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '======================================================================================================
    'データ取得
    '======================================================================================================
    Private Function GetKaisyuYoteiData() As Integer

        ' Copies the screen conditions into the shared m_Joken; GetData receives only the DataSet
        ' and a message variable, so no conditions are passed to it as arguments. The report kind
        ' is the combo index cast to PaymentSchedule.ReportKind, so the combo's item order must
        ' match that enumeration.
        Dim errMSG As String = ""
        GetKaisyuYoteiData = RTN_NG

        Try

            '条件をグローバル変数に設定
            MDL_LS20_Main.m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, PaymentSchedule.ReportKind)
            MDL_LS20_Main.m_Joken.YoteiYmdFr = Trim(txtKikanFr.Text)
            MDL_LS20_Main.m_Joken.YoteiYmdTo = Trim(txtKikanTo.Text)
            MDL_LS20_Main.m_Joken.SihskCdFr = Trim(txtSihskCdFr.Text)
            MDL_LS20_Main.m_Joken.SihskCdTo = Trim(txtSihskCdTo.Text)
            MDL_LS20_Main.m_Joken.ShowAddShaDen = chkShowAddShaDen.Checked
            ' The office code is taken from the Tag of the selected combo item, not from its
            ' display text.
            MDL_LS20_Main.m_Joken.SirJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            '処理中画面
            MDL_LS20_Main.m_frmSyori.SetBarValue(1, 0, 0)   'データ取得中なのでサーバー処理が終わっていない

            ' The previous result set is disposed before a new one is created. ShowData, PrintData
            ' and SetSihaData all read SharedDataSet later.
            If MDL_LS20_Main.SharedDataSet IsNot Nothing Then
                MDL_LS20_Main.SharedDataSet.Dispose()
                MDL_LS20_Main.SharedDataSet = Nothing
            End If

            MDL_LS20_Main.SharedDataSet = New DataSet
            ' On failure GetData's message is shown in Finally and the function returns RTN_NG,
            ' which ends the search.
            If PaymentSchedule.GetData(MDL_LS20_Main.SharedDataSet, errMSG) < RTN_OK Then GoTo PROC_EXIT
            MDL_LS20_Main.m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If MDL_LS20_Main.m_frmSyori.CancelClicked Then
                errMSG = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            GetKaisyuYoteiData = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '======================================================================================================
    'データ表示
    '======================================================================================================
    Private Function ShowData() As Integer

        ' Rebuilds the result sheets. It deletes every sheet except the template at index 0, then
        ' clones the template for each DataTable through FarPoint's XML serializer so that styles,
        ' merges and columns carry over. Each clone is named after its table and filled with one
        ' grid row per data row, and the trailing total rows are formatted. The template is then
        ' hidden and sheet 1 made active, so sheet index i+1 corresponds to
        ' SharedDataSet.Tables(i).
        Dim wMsg As String = "" '画面表示用エラーメッセージ

        ShowData = RTN_NG

        Try

            '初期化（ 何回も抽出した場合（メニューバーより）を考慮 ）
            '2番目以降のシートをすべて削除
            For i As Integer = Me.spdMain.Sheets.Count - 1 To 1 Step -1
                Me.spdMain.Sheets.RemoveAt(i)
            Next

            For i As Integer = 0 To MDL_LS20_Main.SharedDataSet.Tables.Count - 1
                'シートオブジェクト
                Dim tmpSheet As SheetView = Nothing

                'シートクローン
                tmpSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(Me.spdMain.Sheets(0), "CopySheet"), "CopySheet"), SheetView)
                If tmpSheet Is Nothing Then
                    wMsg = "シートのコピーに失敗しました"
                    GoTo PROC_EXIT
                End If

                'シート名設定
                With tmpSheet
                    ' The sheet name comes from the DataTable's TableName, passed through
                    ' SpdComm.CheckSameSheetNm together with the sheets already present in
                    ' spdMain.
                    .SheetName = SpdComm.CheckSameSheetNm(Me.spdMain, MDL_LS20_Main.SharedDataSet.Tables(i).TableName, False, 0)
                    .Visible = True
                End With

                'スプレッドにシートを追加
                Me.spdMain.Sheets.Add(tmpSheet)

                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(Me.spdMain.Sheets.Count - 1)
                With Me.spdMain.ActiveSheet

                    '行クリア (シートクローンされた０行でなくなるため）
                    .RowCount = 0

                    .RowHeader.Visible = False
                    .Columns(enmCol.EigTntCd).Visible = False    '営業担当
                    .Columns(enmCol.EigTntRm).Visible = False    '営業担当

                    ' Exactly one of the two date columns stays visible: date-first kinds keep
                    ' KaisyuYmd1 and payee-first kinds keep KaisyuYmd2. For the kana orderings the
                    ' SihskCd header is relabelled 支払先カナ, while the cell still receives SIHSK_CD
                    ' with KEY_SIHSK_CD as its Tag.
                    Select Case MDL_LS20_Main.m_Joken.Tyohyo

                        Case PaymentSchedule.ReportKind.YoteiYmd_SihskCd,
                             PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskCd
                            '支払予定日・支払先コード順、主担当者別支払予定日・支払先コード順
                            .Columns(enmCol.KaisyuYmd2).Visible = False

                        Case PaymentSchedule.ReportKind.SihskCd_YoteiYmd,
                             PaymentSchedule.ReportKind.EigTanto_SihskCd_YoteiYmd
                            '支払先コード・支払予定日順、主担当者別支払先コード・支払予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False

                        Case PaymentSchedule.ReportKind.YoteiYmd_SihskKm,
                             PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskKm
                            '支払予定日・支払先カナ順、主担当者別支払予定日・支払先カナ順
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                            '支払先カナ
                            .ColumnHeader.Cells(0, enmCol.SihskCd).Text = "支払先カナ"

                        Case PaymentSchedule.ReportKind.SihskKm_YoteiYmd,
                             PaymentSchedule.ReportKind.EigTanto_SihskKm_YoteiYmd
                            '支払先カナ・支払予定日順、主担当者別支払先カナ・支払予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                            '支払先カナ
                            .ColumnHeader.Cells(0, enmCol.SihskCd).Text = "支払先カナ"

                    End Select

                    '支払作成欄の表示
                    If MDL_LS20_Main.m_Joken.ShowAddShaDen Then
                        .Columns(enmCol.AddSihaDen).Visible = True
                    Else
                        .Columns(enmCol.AddSihaDen).Visible = False
                    End If

                    Dim tblCur As DataTable = MDL_LS20_Main.SharedDataSet.Tables(i)

                    'データ表示のループ
                    Dim rowIndex As Integer = 0

                    For wI As Integer = 0 To tblCur.Rows.Count - 1
                        ' Rows are appended one at a time at the end of a sheet that starts empty,
                        ' so rowIndex always equals wI here.
                        .AddRows(.RowCount, 1)
                        rowIndex = .RowCount - 1

                        'スタイルを適用
                        .Cells(rowIndex, enmCol.KaisyuYmd1).StyleName = C_STYLENAME_TEXT
                        .Cells(rowIndex, enmCol.SihskCd).StyleName = C_STYLENAME_TEXT
                        .Cells(rowIndex, enmCol.SihskRm).StyleName = C_STYLENAME_TEXT
                        .Cells(rowIndex, enmCol.KaisyuYmd2).StyleName = C_STYLENAME_TEXT
                        .Cells(rowIndex, enmCol.SimeYmd).StyleName = C_STYLENAME_TEXT
                        '各金額
                        .Cells(rowIndex, enmCol.AddSihaDen).StyleName = C_STYLENAME_TEXT_CENTER
                        ' One range call styles KaisyuKin through Sonota (columns 7 to 13) as
                        ' currency.
                        .Cells(rowIndex, enmCol.KaisyuKin, rowIndex, enmCol.Sonota).StyleName = C_STYLENAME_CURRENCY

                        '値セット
                        '各カラム
                        .Cells(rowIndex, enmCol.KaisyuYmd1).Text = tblCur.Rows(wI)("KAISYU_YMD1").ToString
                        .Cells(rowIndex, enmCol.SihskCd).Text = tblCur.Rows(wI)("SIHSK_CD").ToString
                        ' The Tag keeps KEY_SIHSK_CD apart from the displayed SIHSK_CD.
                        ' SetSihaData uses this Tag, not the text, for the payee master lookup and
                        ' as the slip's payee code.
                        .Cells(rowIndex, enmCol.SihskCd).Tag = tblCur.Rows(wI)("KEY_SIHSK_CD").ToString
                        .Cells(rowIndex, enmCol.SihskRm).Text = tblCur.Rows(wI)("SIHSK_RM").ToString
                        .Cells(rowIndex, enmCol.KaisyuYmd2).Text = tblCur.Rows(wI)("KAISYU_YMD2").ToString
                        '支払伝票の対象かどうか  「済」or空ならチェックボックス　それ以外が入っていればテキスト
                        If tblCur.Rows(wI)("SIHA_SUMI").ToString.Trim <> "" Then
                            .Cells(rowIndex, enmCol.AddSihaDen).Text = tblCur.Rows(wI)("SIHA_SUMI").ToString
                            .Cells(rowIndex, enmCol.AddSihaDen).BackColor = CtlDef.lockedBackColor
                        Else
                            If CInt(tblCur.Rows(wI)("GAIKOKU_FL")) = 1 Then
                                '海外の仕入先は対象外
                                .Cells(rowIndex, enmCol.AddSihaDen).BackColor = CtlDef.lockedBackColor
                            Else
                                If CDec(tblCur.Rows(wI)("FURIKOMI")) <> 0 OrElse
                                CDec(tblCur.Rows(wI)("GENKIN")) <> 0 OrElse
                                CDec(tblCur.Rows(wI)("TEGATA")) <> 0 OrElse
                                CDec(tblCur.Rows(wI)("KOGITTE")) <> 0 OrElse
                                CDec(tblCur.Rows(wI)("KOUFURI")) <> 0 Then
                                    .Cells(rowIndex, enmCol.AddSihaDen).StyleName = C_STYLENAME_CHECK
                                    .Cells(rowIndex, enmCol.AddSihaDen).Value = False
                                Else
                                    .Cells(rowIndex, enmCol.AddSihaDen).BackColor = CtlDef.lockedBackColor
                                End If
                            End If

                        End If

                        ' Amounts are assigned as raw values so that the currency cell type
                        ' formats them. Dates and codes are assigned as text.
                        .Cells(rowIndex, enmCol.KaisyuKin).Value = tblCur.Rows(wI)("KAISYU_KIN")
                        .Cells(rowIndex, enmCol.Furikomi).Value = tblCur.Rows(wI)("FURIKOMI")
                        .Cells(rowIndex, enmCol.Genkin).Value = tblCur.Rows(wI)("GENKIN")
                        .Cells(rowIndex, enmCol.Tegata).Value = tblCur.Rows(wI)("TEGATA")
                        .Cells(rowIndex, enmCol.Kogitte).Value = tblCur.Rows(wI)("KOGITTE")
                        .Cells(rowIndex, enmCol.Koufuri).Value = tblCur.Rows(wI)("KOUFURI")
                        .Cells(rowIndex, enmCol.Sonota).Value = tblCur.Rows(wI)("SONOTA")

                        .Cells(rowIndex, enmCol.SimeYmd).Text = tblCur.Rows(wI)("SIME_YMD").ToString

                    Next

                    '営業担当別(明細都度計)の合計実施ならば
                    '固定する下の行は2行とする
                    If (MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskCd _
                        Or MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_SihskCd_YoteiYmd _
                        Or MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskKm _
                        Or MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_SihskKm_YoteiYmd) _
                        And i = MDL_LS20_Main.SharedDataSet.Tables.Count - 1 Then
                        '営業担当別、支払先事の表示
                        '合計行のフォーマット設定
                        .FrozenTrailingRowCount = 2
                        ' Total rows: for the four EigTanto kinds, and only on the last sheet, the
                        ' last two rows are frozen and coloured; every other sheet freezes and
                        ' colours one. For example, a last sheet of 40 rows for an EigTanto kind
                        ' freezes rows 38 and 39, while the same data for any other kind freezes
                        ' row 39 only.
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                    Else
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                    End If

                    'WRN_2019-0808 合計行の摘要欄で枠がずれる(訂正)
                    Dim rowStart As Integer = .RowCount - .FrozenTrailingRowCount
                    .Cells(rowStart, enmCol.AddSihaDen, .RowCount - 1, enmCol.AddSihaDen).StyleName = C_STYLENAME_TEXT_CENTER
                    .Cells(rowStart, enmCol.AddSihaDen, .RowCount - 1, enmCol.AddSihaDen).Text = ""
                    .Cells(rowStart, enmCol.AddSihaDen, .RowCount - 1, enmCol.AddSihaDen).BackColor = FK01.gcolorGokeiBack
                    .Cells(rowStart, enmCol.AddSihaDen, .RowCount - 1, enmCol.AddSihaDen).ForeColor = FK01.gcolorGokeiFore
                End With

            Next

            '元のシートを非表示に
            Me.spdMain.Sheets(0).Visible = False
            ' Sheet 1 is the first result sheet. ShowData switches to Hyoji itself, and
            ' btnSearch_Click switches again after it returns.
            Me.spdMain.ActiveSheetIndex = 1
            SubChangeMode(MyMode.Hyoji)

            ShowData = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '======================================================================================================
    'モード設定 ： Ｆ番号の制御等
    '======================================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Central UI state switch: sets panel and grid visibility and the F5 to F11 button states
        ' for the requested mode, then records the mode in m_mode. In Hyoji, F5 and the slip info
        ' panel are enabled only when the query asked for the slip-creation column, which ShowData
        ' hides otherwise. F10 and F11 are enabled only in Hyoji.
        Dim wMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    '確認情報部表示しない
                    pnlSihaDenInfo.Visible = False
                    Me.spdMain.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    '条件部表示
                    Me.pnl1.Visible = True
                    '確認情報部表示しない
                    pnlSihaDenInfo.Visible = False
                    Me.spdMain.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Hyoji
                    If MDL_LS20_Main.m_Joken.ShowAddShaDen Then
                        '確認情報部表示
                        pnlSihaDenInfo.Visible = True
                        ' Ｆ05支払作成の設定
                        btnF5.Text = "支払作成"
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        '確認情報部表示しない
                        pnlSihaDenInfo.Visible = False
                        ' Ｆ05支払作成の設定
                        btnF5.Text = ""
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain
                Case Else
                    wMsg = "入力パラメータが不正です。" & vbNewLine _
                        & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '======================================================================================================
    ' F5支払作成処理
    '======================================================================================================
    Protected Overrides Sub SubF5Syori()

        ' Creates payment slips from the ticked rows. It checks the creation permission, asks for
        ' confirmation, then converts the ticked rows into SihaDenInfo entries with SetSihaData,
        ' which also validates them and stops at the first invalid row. It logs each entry and
        ' passes the list to PaymentSlipGenerator.MakeSirhaDenpyo, which reports the number
        ' created through maked. On success the form returns to Init, hiding the grid, so another
        ' creation needs a new search.
        Dim errMSG As String = ""
        Dim sihaDenInfoList As New List(Of PaymentSlipGenerator.SihaDenInfo) '支払ﾃﾞｰﾀ情報
        Dim maked As Integer    '支払登録件数

        Try

            '支払作成権限チェック
            If m_Kengen_SihaAdd = False Then
                MessageBox.Show("支払伝票の作成権限がないため支払伝票を作成できません。支払入力の追加権限がある担当者で実行してください", "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If MessageBox.Show("支払伝票を作成します。" + vbNewLine + vbNewLine +
                                "　・【その他】に集計されている金額は作成されません。" + vbNewLine +
                                "　・支払方法が手形の場合、手形NO設定しません。" + vbNewLine +
                                "　　必要に応じ伝票自動作成後、手動にて手形情報を登録してください。" + vbNewLine + vbNewLine +
                                "このまま処理を続行しますか？ ",
                                "支払予定表", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.No Then Exit Sub


            ' The form stays disabled while slips are built. Every exit, including each Exit Sub,
            ' passes through Finally, which brings the form to the front, shows it and re-enables
            ' it.
            Me.Enabled = False

            '支払データ作成
            If SetSihaData(sihaDenInfoList, errMSG) < 0 Then Exit Sub

            ' When SetSihaData fails, its reason is left in errMSG for Finally to show. An empty
            ' list without an error means no row was both ticked and eligible.
            If sihaDenInfoList.Count = 0 Then
                MessageBox.Show("支払ﾃﾞｰﾀ作成対象の予定ﾃﾞｰﾀはありませんでした。", "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'ログ出力
            For i As Integer = 0 To sihaDenInfoList.Count - 1
                FK01.FK01_WriteOpeLog("作成", _
                                 "支払予定日: " & sihaDenInfoList(i).CollectionDate & ", " &
                                 "支払先コード: " & sihaDenInfoList(i).PayeeCode _
                                 )
            Next


            '支払伝票作成実行
            If PaymentSlipGenerator.MakeSirhaDenpyo(Me, sihaDenInfoList, maked, errMSG) <> RTN_OK Then Exit Sub

            '支払作成正常終了
            Me.Enabled = True

            'Fromのバックグラウンドを閉じない（手動集計結果が上記メッセージで見づらい）
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()
            SubChangeMode(MyMode.Init)

            ' maked can still be 0 after a successful call, in which case the no-target message is
            ' shown instead of a count.
            If maked = 0 Then
                MessageBox.Show("支払ﾃﾞｰﾀ作成対象の予定ﾃﾞｰﾀはありませんでした。", "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(CStr(maked) & "件の支払伝票を作成しました。", "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'Fromのバックグラウンドを閉じない（手動集計結果が上記メッセージで見づらい）
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()
            Me.Enabled = True
            If errMSG <> "" Then MessageBox.Show(errMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    '======================================================================================================
    'F10　印刷
    '======================================================================================================
    Protected Overrides Sub SubF10Syori()


        Dim wMsg As String = ""


        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エクセルデザインファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wMsg = "デザインファイルがありません" & vbNewLine _
                        & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo PROC_EXIT
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("印刷", _
                             cboTyohyo.Text & ", " &
                             "支払予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " &
                             "支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text _
                            )

            '印刷するプリンタ、プレビューあり宣言
            Dim Shopri As String = ""
            Dim Previewari As Boolean = False
            Dim Hubtt As String = ""

            '前回使用プリンタ
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", Shopri)

            '順番　１、前回使用プリンタ（ネットワーク含む）　２、基本使うプリンタ（ネットワーク含む）
            Dim prtNm As String = ""
            ' Com02_CheckWanPrinter is given the last-used printer name from the INI file and
            ' returns a name or an empty string; Hubtt, filled by that call, is the fallback. If
            ' both are empty, printing is cancelled unless preview is on. With preview on, an
            ' empty printer name is passed on and the preview still opens.
            prtNm = Com02.Com02_CheckWanPrinter(Shopri, Hubtt, Previewari)
            If prtNm = "" Then
                prtNm = Hubtt
                If chkPreview.Checked = False And prtNm = "" Then
                    '使うプリンタがない場合は印刷を中止し知らせる
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" + vbNewLine + "プリンタを設定してください", "支払予定表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            FK01.FK01_SetDefaultPrinter(prtNm)


            ' PrintCommon renders the report into XlsxReport1. It is called with False, so the
            ' per-group sheet-name cell is never written for printing. The preview form then takes
            ' the rendered document named 支払予定表 from XlsxReport1.
            If PrintCommon(False, wMsg) < 0 Then Exit Sub

            Dim oPriForm As New FRM_COM01_Preview("支払予定表", FK01.gstrMyTmpDirNm & "\" & "支払予定表", prtNm)
            oPriForm.SetDocument(XlsxReport1.GetDocument("支払予定表"))

            ' The chkPreview choice decides between a modal preview and printing straight to the
            ' printer selected above.
            If chkPreview.Checked = True Then
                oPriForm.ShowDialog(Me)
            Else
                oPriForm.PrintDirect()
            End If

            oPriForm.Dispose()
            oPriForm = Nothing

PROC_EXIT:

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'プリンタを標準プリンタに戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                'クローズされていなければクローズする
                If MDL_LS20_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS20_Main.m_frmSyori.Close()
                    MDL_LS20_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '======================================================================================================
    'F11　エクセル
    '======================================================================================================
    Protected Overrides Sub SubF11Syori()


        ' Exports the grid itself rather than the design template. It refuses when the active
        ' sheet has no rows, builds the condition text one item per line, and hands spdMain with
        ' that text to Com08.SetExceDirectOut.
        Dim wMsg As String = ""

        Try
            'データが無ければ処理なし
            If Me.spdMain.ActiveSheet.RowCount = 0 Then

                wMsg = "出力するデータがありません"
                GoTo PROC_EXIT
            End If


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ログ出力
            FK01.FK01_WriteOpeLog("エクセル", _
                             cboTyohyo.Text & ", " &
                             "支払予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " &
                             "支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text _
                            )

            m_prtJoken.Length = 0
            '帳票選択
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            Dim dtFr As String = ""
            Dim dtTo As String = ""
            If txtKikanFr.Text.Trim = "" Then
                dtFr = ""
            Else
                ' DisplayText is used for the printed range so the condition shows the box's
                ' formatted date, while a blank box yields an empty end of the range.
                dtFr = txtKikanFr.DisplayText
            End If

            If txtKikanTo.Text.Trim = "" Then
                dtTo = ""
            Else
                dtTo = txtKikanTo.DisplayText
            End If
            m_prtJoken.AppendLine("支払予定日: " & dtFr & "～" & dtTo & " ")

            '支払先
            m_prtJoken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)


            Com08.SetExceDirectOut(Me, "支払予定表", Me.spdMain, m_prtJoken, wMsg)

PROC_EXIT:
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                'クローズされていなければクローズする
                If MDL_LS20_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS20_Main.m_frmSyori.Close()
                    MDL_LS20_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '======================================================================================================
    '	印刷・Excel出力共通
    '   引数
    '     PI_ForExcel   :エクセル出力判定
    '======================================================================================================
    Protected Function PrintCommon(PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Shared setup before rendering: checks the template, opens the progress window, rebuilds
        ' m_prtJoken on one line, copies the C_DSN_* layout into the m_Design_* fields, picks the
        ' template sheet by report kind, then runs PrintData. Errors are returned in PO_ErrMsg
        ' instead of being shown. After a PrintData failure the progress window stays open for the
        ' caller's Finally to close.
        PrintCommon = RTN_NG

        Try
            PO_ErrMsg = ""

            'エクセルデザインファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine _
                        & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo PROC_EXIT
            End If

            '処理中画面
            MDL_LS20_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            MDL_LS20_Main.m_frmSyori.SetBarValue(1, 0, 0)   'データ出力中なのでサーバ処理が終わっていない

            '出力条件を画面から得る
            m_prtJoken.Length = 0
            '帳票選択
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            Dim dtFr As String = ""
            Dim dtTo As String = ""
            If txtKikanFr.Text.Trim = "" Then
                dtFr = ""
            Else
                dtFr = txtKikanFr.DisplayText
            End If

            If txtKikanTo.Text.Trim = "" Then
                dtTo = ""
            Else
                dtTo = txtKikanTo.DisplayText
            End If
            m_prtJoken.Append("支払予定日: " & dtFr & "～" & dtTo & " ")


            '支払先
            m_prtJoken.Append("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)

            '＊帳票作成共通な部分のデザイン情報
            '注）Excel出力に使う帳票デザインエクセルファイルを変えた際は要チェック！！！
            '開始行（ヘッダー下）
            m_Design_StartRow = C_DSN_START_ROW
            '1行あたりの行数（何行の繰り返し伝票か）
            m_Design_Rows = C_DSN_ROWS
            '横長の列数
            m_Design_Cols = C_DSN_COLS
            'ページ行数
            m_Design_PageRow = C_DSN_PAGEROW

            ' The four kinds whose ordering starts with the scheduled date use SHEET_NM1; every
            ' other kind uses SHEET_NM2.
            If MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.YoteiYmd_SihskCd Or
               MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.YoteiYmd_SihskKm Or
               MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskCd _
               Or MDL_LS20_Main.m_Joken.Tyohyo = PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskKm Then

                m_Design_ShtNm = C_XLS_SHEET_NM1
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM2
            End If

            If PrintData(PI_ForExcel) < RTN_OK Then Exit Function

            Dim wasHnd As IntPtr = Me.Handle
            FK01.FK01_FncToTopGamen(wasHnd, PO_ErrMsg)

            MDL_LS20_Main.m_frmSyori.Close()
            MDL_LS20_Main.m_frmSyori = Nothing

            PrintCommon = RTN_OK

PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '======================================================================================================
    'データ出力
    '======================================================================================================
    Private Function PrintData(PI_ForExcel As Boolean) As Integer

        ' Renders every table of SharedDataSet into XlsxReport1 on the design sheet. Each table
        ' after the first starts on a forced new page, and within a table KaiPage adds breaks as
        ' the page fills. Header placeholders are filled here for a table's first page and in
        ' KaiPage for later pages, so both must write the same set of cells. The progress bar
        ' counts rows across all tables, and Cancel stops the render with a message.
        Dim wErrMSG As String = ""
        Dim tbl As DataTable
        Dim rowIndex As Integer '出力行番号
        ' Both keys start at a fixed placeholder that the first row's payee code and date are
        ' compared against, so that row writes both cells. Afterwards they hold the previous row's
        ' values, and a row repeating the previous payee code or date leaves that cell blank. They
        ' return to the placeholder after an in-table page break, so the first row on a new page
        ' shows both again.
        Dim sihskCdKey As String = "12345678901234567890"
        Dim KaisyuYmdKey As String = "12345678901234567890"
        Dim keisyuYmd As String = ""
        PrintData = RTN_NG

        Try

            'データ表示Excel出力
            Dim ExcelOut As AdvanceSoftware.VBReport.CellReport = XlsxReport1

            '全体の件数を数える
            Dim prtAll As Integer = 0
            ' The total across all tables sizes the progress bar, which CountUp advances once per
            ' written row.
            For Dcount As Integer = 0 To MDL_LS20_Main.SharedDataSet.Tables.Count - 1
                prtAll = prtAll + MDL_LS20_Main.SharedDataSet.Tables(Dcount).Rows.Count
            Next

            '処理中画面
            MDL_LS20_Main.m_frmSyori.SetBarValue(prtAll, 0, 0)   'データ出力中なのでサーバ処理が終わっていない

            ExcelOut.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm       'デザインエクセル
            ExcelOut.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "支払予定表")
            ExcelOut.Report.File()

            ExcelOut.Page.Start(m_Design_ShtNm, "1")
            ExcelOut.Page.Repeat(1, m_Design_PageRow)

            'テーブル数分繰り返す
            For wJ As Integer = 0 To MDL_LS20_Main.SharedDataSet.Tables.Count - 1

                tbl = MDL_LS20_Main.SharedDataSet.Tables(wJ)

                '初回以外は改ページ
                If wJ <> 0 Then
                    ' Every table after the first forces a break (third argument True). For Excel
                    ' output the group name is also written into the **エクセル出力時改シート名 cell of the
                    ' new page.
                    KaiPage(CStr(tbl.Rows(0)("GRP_CD")), tbl.Rows(0)("GRP_RM").ToString, True, PI_ForExcel)
                End If

                ExcelOut.Cell("**会社コード").Value = FK01.gstrKaiCd
                ExcelOut.Cell("**会社略名").Value = FK01.gstrKaiRyk
                ExcelOut.Cell("**条件").Value = m_prtJoken
                ExcelOut.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ExcelOut.Cell("**グループコード").Value = tbl.Rows(0)("GRP_CD")
                ExcelOut.Cell("**グループ略名").Value = tbl.Rows(0)("GRP_RM")

                Select Case MDL_LS20_Main.m_Joken.Tyohyo
                    Case PaymentSchedule.ReportKind.YoteiYmd_SihskKm, _
                         PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskKm, _
                         PaymentSchedule.ReportKind.SihskKm_YoteiYmd, _
                         PaymentSchedule.ReportKind.EigTanto_SihskKm_YoteiYmd
                        '支払予定日・支払先カナ順、主担当者別支払予定日・支払先カナ順
                        '支払先カナ・支払予定日順、主担当者別支払先カナ・支払予定日順
                        'コードではなくカナ
                        ExcelOut.Cell("**支払先コードタイトル").Value = "支払先カナ"
                    Case Else
                        '支払先コード
                        ExcelOut.Cell("**支払先コードタイトル").Value = "支払先コード"
                End Select

                If PI_ForExcel Then
                    'EXCEL出力のための次のページシートの場合の改シート名
                    ExcelOut.Cell("**エクセル出力時改シート名").Value = tbl.Rows(0)("GRP_RM")
                End If

                'データ追加行（ページ内の行位置)
                m_xlsOutRowCount = 0

                'データ行数ループ
                For dNowC As Integer = 0 To tbl.Rows.Count - 1
                    '初回・最終行以外で改ページした場合はキーをリセット
                    If dNowC <> 0 _
                       And dNowC <> tbl.Rows.Count - 1 _
                       AndAlso KaiPage(CStr(tbl.Rows(dNowC)("GRP_CD")), tbl.Rows(dNowC)("GRP_RM").ToString, False, False) Then

                        ' The break check is skipped for a table's first row, which already sits
                        ' on a fresh page, and for its last row, which is always written to the
                        ' current page. KaiPage is called only when both position tests pass, and
                        ' when it breaks the two suppression keys are reset.
                        sihskCdKey = "12345678901234567890"
                        KaisyuYmdKey = "12345678901234567890"

                    End If

                    ' rowIndex is the offset relative to each named placeholder cell, so one value
                    ' positions every column of the record.
                    rowIndex = m_xlsOutRowCount

                    '金額項目の書式
                    ExcelOut.Cell("**支払予定額", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**振込", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**現金", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**手形", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**小切手", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**口振", 0, rowIndex).Attr.Format = "#,##0"
                    ExcelOut.Cell("**その他", 0, rowIndex).Attr.Format = "#,##0"

                    '同じヘッダーの場合は出力されないようにする
                    If sihskCdKey <> CStr(tbl.Rows(dNowC)("SIHSK_CD")) Then
                        ExcelOut.Cell("**支払先コード", 0, rowIndex).Value = tbl.Rows(dNowC)("SIHSK_CD")
                        ExcelOut.Cell("**支払先略名", 0, rowIndex).Value = tbl.Rows(dNowC)("SIHSK_RM")
                    End If

                    ' The printed date is KAISYU_YMD1, or KAISYU_YMD2 when KAISYU_YMD1 is blank.
                    ' SetSihaData applies the same fallback when it chooses the slip date.
                    If CStr(tbl.Rows(dNowC)("KAISYU_YMD1")).Trim = "" Then
                        keisyuYmd = CStr(tbl.Rows(dNowC)("KAISYU_YMD2"))
                    Else
                        keisyuYmd = CStr(tbl.Rows(dNowC)("KAISYU_YMD1"))
                    End If
                    If KaisyuYmdKey <> keisyuYmd Then
                        ExcelOut.Cell("**支払予定日", 0, rowIndex).Value = keisyuYmd
                    End If


                    ExcelOut.Cell("**支払予定額", 0, rowIndex).Value = tbl.Rows(dNowC)("KAISYU_KIN")
                    ExcelOut.Cell("**振込", 0, rowIndex).Value = tbl.Rows(dNowC)("FURIKOMI")
                    ExcelOut.Cell("**現金", 0, rowIndex).Value = tbl.Rows(dNowC)("GENKIN")
                    ExcelOut.Cell("**手形", 0, rowIndex).Value = tbl.Rows(dNowC)("TEGATA")
                    ExcelOut.Cell("**小切手", 0, rowIndex).Value = tbl.Rows(dNowC)("KOGITTE")
                    ExcelOut.Cell("**口振", 0, rowIndex).Value = tbl.Rows(dNowC)("KOUFURI")
                    ExcelOut.Cell("**その他", 0, rowIndex).Value = tbl.Rows(dNowC)("SONOTA")

                    ExcelOut.Cell("**支払締日", 0, rowIndex).Value = tbl.Rows(dNowC)("SIME_YMD")

                    '****計の行****
                    If CStr(tbl.Rows(dNowC)("SIHSK_CD")).LastIndexOf("計＊") <> -1 Then
                        '計の行は太字
                        Dim tmpCol As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        ' A row counts as a total when its SIHSK_CD contains 計＊ anywhere
                        ' (LastIndexOf not -1). Its row is derived as in PrintKeisen: with
                        ' m_xlsOutRowCount at 3 it is 9 + 3 - 1 = 11, and columns 1 to 11 of that
                        ' row are made bold.
                        ExcelOut.Pos(1, tmpCol, m_Design_Cols, tmpCol + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If
                    ' PrintKeisen boxes the record just written and reads m_xlsOutRowCount, so it
                    ' must run before the counter is advanced below.
                    If PrintKeisen() < RTN_OK Then Exit Function

                    m_xlsOutRowCount += m_Design_Rows

                    MDL_LS20_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LS20_Main.m_frmSyori.CancelClicked Then
                        wErrMSG = "処理を中止しました。"
                        GoTo PROC_EXIT
                    End If

                    ' The keys are updated only after the row is written, so the comparison above
                    ' always sees the previous row's payee code and date.
                    sihskCdKey = CStr(tbl.Rows(dNowC)("SIHSK_CD"))
                    KaisyuYmdKey = keisyuYmd


                Next
            Next

            ExcelOut.Page.End()
            ExcelOut.Report.End()
            ExcelOut = Nothing

            PrintData = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Page.End and Report.End run again inside a Try with an empty Catch, so the
                ' report is closed even when the loop ended early; any error from the repeated
                ' calls is absorbed.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If wErrMSG <> "" Then
                MessageBox.Show(wErrMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Starts a new page when forced, or when the record about to be written would start at or
    ''' beyond the page's last row, and returns True only then. firstRow is that record's absolute
    ''' start row: with m_xlsOutRowCount 44 it is 53 and no break happens; with 45 it is 54, which
    ''' meets m_Design_PageRow and breaks. A new page repeats the header cells, takes the group code
    ''' and name from the arguments, and resets m_xlsOutRowCount to 0.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                             ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        '//////////////////////////　改頁部分  ///////////////////////////////////////////////////////

        KaiPage = False
        Dim firstRow As Integer = m_xlsOutRowCount + m_Design_StartRow

        Dim ExcelOut As AdvanceSoftware.VBReport.CellReport = XlsxReport1

        If PI_MustKaiPage _
           Or firstRow >= m_Design_PageRow _
           Or firstRow + (m_Design_Rows - 1) > m_Design_PageRow Then

            ExcelOut.Page.Next(True)
            ExcelOut.Page.Repeat(1, m_Design_PageRow)

            ExcelOut.Cell("**会社コード").Value = FK01.gstrKaiCd
            ExcelOut.Cell("**会社略名").Value = FK01.gstrKaiRyk
            ExcelOut.Cell("**条件").Value = m_prtJoken
            ExcelOut.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ExcelOut.Cell("**グループコード").Value = PI_GroupCd
            ExcelOut.Cell("**グループ略名").Value = PI_GroupRm

            Select Case MDL_LS20_Main.m_Joken.Tyohyo
                Case PaymentSchedule.ReportKind.YoteiYmd_SihskKm, _
                     PaymentSchedule.ReportKind.EigTanto_YoteiYmd_SihskKm, _
                     PaymentSchedule.ReportKind.SihskKm_YoteiYmd, _
                     PaymentSchedule.ReportKind.EigTanto_SihskKm_YoteiYmd
                    '支払予定日・支払先カナ順、主担当者別支払予定日・支払先カナ順
                    '支払先カナ・支払予定日順、主担当者別支払先カナ・支払予定日順
                    'コードではなくカナ
                    ExcelOut.Cell("**支払先コードタイトル").Value = "支払先カナ"
                Case Else
                    '支払先コード
                    ExcelOut.Cell("**支払先コードタイトル").Value = "支払先コード"
            End Select

            ' Only the forced break between tables passes True here, and only for Excel output;
            ' breaks inside a table always pass False.
            If PI_ReplaceKaiSheetNm Then
                'EXCEL出力のための次のページシートの場合の改シート名
                ExcelOut.Cell("**エクセル出力時改シート名").Value = PI_GroupRm
            End If

            'データ追加行（ページ内の行位置)
            m_xlsOutRowCount = 0
            KaiPage = True
        End If

        ExcelOut = Nothing

    End Function

    ''' <summary>
    ''' Draws thin black lines around the record just written: columns 1 to m_Design_Cols (1 to 11),
    ''' over m_Design_Rows rows starting at m_Design_StartRow + m_xlsOutRowCount - 1. With
    ''' m_xlsOutRowCount at 0, that is row 8, columns 1 to 11. PrintData's bold range for total rows
    ''' uses the same minus-one offset.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim wErrMSG As String = ""
        PrintKeisen = RTN_NG

        Try
            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim sKaishiCol As Integer = 1
                Dim sKaishiRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim sSyuryoCol As Integer = sKaishiCol + m_Design_Cols - 1
                Dim sSyuryoRow As Integer = sKaishiRow + (m_Design_Rows - 1)

                '範囲の右線
                .Pos(sKaishiCol, sKaishiRow, sSyuryoCol, sSyuryoRow).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)

                '上線
                .Pos(sKaishiCol, sKaishiRow, sSyuryoCol, sKaishiRow).Attr.LineTop(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)

                '下線
                .Pos(sKaishiCol, sSyuryoRow, sSyuryoCol, sSyuryoRow).Attr.LineBottom(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)

                '左の線
                .Pos(sKaishiCol, sKaishiRow, sKaishiCol, sSyuryoRow).Attr.LineLeft(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)

                '右の線
                .Pos(sSyuryoCol, sKaishiRow, sSyuryoCol, sSyuryoRow).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            PrintKeisen = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wErrMSG <> "" Then
                MessageBox.Show(wErrMSG, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are passed to Com02.Com02_JudgeVBReportError
        ' together with the component.
        Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    '======================================================================================================
    '支払先コード「自」入力終了時
    '======================================================================================================
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSihskCdFr.Validated
        ' When the To code sorts before the From code as text, To and its name label are
        ' overwritten with From. An empty To always sorts before a filled From, so leaving To
        ' blank and entering 100 in From gives the range 100 to 100.
        If Me.txtSihskCdTo.Text < Me.txtSihskCdFr.Text Then
            Me.txtSihskCdTo.Text = Me.txtSihskCdFr.Text
            Me.lblSihskRmTo.Text = Me.lblSihskRmFr.Text
        End If
    End Sub

    '======================================================================================================
    'Iniファイルの読込み
    '======================================================================================================
    Private Function ReadIni() As Integer

        ' Restores only Jogai_All0 from the ZenkaiZeroJogai key. The exact text "True" sets it,
        ' which is what WriteIni produces, since CStr of a Boolean gives "True" or "False". A
        ' missing or empty key leaves the value from m_Joken.Initialize in place. Returns RTN_OK
        ' unless an exception occurs.
        Dim wMsg As String = ""
        Dim wIniDir As String = ""
        Dim wRtn As Integer = RTN_NG

        Try

            '前回全額ゼロ除外
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", wIniDir) >= 0 And wIniDir <> "" Then
                If wIniDir = "True" Then
                    MDL_LS20_Main.m_Joken.Jogai_All0 = True
                Else
                    MDL_LS20_Main.m_Joken.Jogai_All0 = False
                End If
            End If

            wRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wRtn

    End Function

    '======================================================================================================
    'Iniファイルへの出力
    '======================================================================================================
    Private Function WriteIni() As Integer

        ' Called from FormClosing after the window settings are saved. It stores Jogai_All0 as
        ' True/False text for ReadIni to read back at the next start.
        Dim wMsg As String = ""

        WriteIni = RTN_NG

        Try

            '前回全額ゼロ除外
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", CStr(MDL_LS20_Main.m_Joken.Jogai_All0))

            WriteIni = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '======================================================================================================
    '支払予定から支払伝票作成のためのデータへ変換
    '======================================================================================================
    Private Function SetSihaData(ByRef PO_sihaDenInfo As List(Of PaymentSlipGenerator.SihaDenInfo), _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Turns every ticked, eligible row of the result sheets into a
        ' PaymentSlipGenerator.SihaDenInfo, validating each row against the date limits and the
        ' payee master first. The first failing row sets PO_ErrMsg, naming that payee and date,
        ' and ends the run without RTN_OK. The numbering method is checked once up front, because
        ' slips cannot be created when numbering is manual.
        Dim saibanHyo As FK01.typSaiban
        Dim dataid As Integer                   '処理結果
        Dim tgtRows As DataRow()                '対象データ行
        Dim chkArgs As FK01.gtypSimeYmdChkArgs '締日取得関数の引数

        SetSihaData = RTN_NG

        Try

            PO_ErrMsg = ""

            '採番方法取得（Ｊ伝票区分='3'）
            dataid = FK01.FK01_GetSaiban(False, "3", Format(CDate(FK01.gcnnMain.GetSvrTime(False)), "yyyyMMdd"),
                    saibanHyo.SAIBANHOU, saibanHyo.DATA_NO, saibanHyo.DEN_NO, PO_ErrMsg, saibanHyo.MIN_NO, saibanHyo.MAX_NO)
            ' A non-zero result from the numbering lookup ends the run here, with that call's
            ' message in PO_ErrMsg.
            If dataid <> 0 Then GoTo PROC_EXIT
            If saibanHyo.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                PO_ErrMsg = "採番方法が手入力の場合は支払ﾃﾞｰﾀを作成できません"
                GoTo PROC_EXIT
            End If

            'シートごと　（0は元、1～が展開結果）
            For i As Integer = 1 To Me.spdMain.Sheets.Count - 1
                ' Sheets from index 1 onward are result sheets, one per DataTable; the hidden
                ' template at index 0 is skipped.
                With Me.spdMain.Sheets(i)

                    '作成済・未チェックの行は対象外
                    For j As Integer = 0 To .RowCount - 1
                        ' A row is taken only when its slip cell is not marked 済, 済※ or 締済 and its
                        ' Value is True. AndAlso evaluates the text tests first, so CBool is never
                        ' applied to a cell holding one of those texts. Locked blank cells have no
                        ' value, which CBool reads as False.
                        If .Cells(j, enmCol.AddSihaDen).Text <> "済" _
                            AndAlso .Cells(j, enmCol.AddSihaDen).Text <> "済※" _
                            AndAlso .Cells(j, enmCol.AddSihaDen).Text <> "締済" _
                            AndAlso CBool(.Cells(j, enmCol.AddSihaDen).Value) = True Then

                            Dim chgYmd As String = ""

                            '支払予定日
                            If .Cells(j, enmCol.KaisyuYmd1).Text.Trim <> "" Then
                                ' The slip date is the KAISYU_YMD1 text, or KAISYU_YMD2 when that
                                ' is blank, with slashes removed, so a yyyy/MM/dd cell becomes
                                ' yyyyMMdd. The digits are compared as text with the allowed input
                                ' range, and each bound applies only when it is set.
                                chgYmd = .Cells(j, enmCol.KaisyuYmd1).Text.Trim.Replace("/", "")
                            Else
                                chgYmd = .Cells(j, enmCol.KaisyuYmd2).Text.Trim.Replace("/", "")
                            End If

                            '入力可能年月日範囲外はエラー
                            If (Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso chgYmd < FK01.gunyINP_MIN_YMD) OrElse
                                (Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso chgYmd > FK01.gunyINP_MAX_YMD) Then

                                ' The date error names the payee, its code and the date, and stops
                                ' the whole run rather than skipping the row.
                                PO_ErrMsg = "支払予定日が入力可能年月日範囲外のデータがあるため、登録できません。" & vbCrLf &
                                    "(" & .Cells(j, enmCol.SihskRm).Text.Trim _
                                    & "、支払先ｺｰﾄﾞ= " & .Cells(j, enmCol.SihskCd).Text.Trim _
                                    & "、支払予定日＝" & Com06.Com06_DayFmt(chgYmd) & " )"
                                GoTo PROC_EXIT

                            End If

                            '支払先マスタ読込
                            FK02.FK02_Search_Sihsk(CStr(.Cells(j, enmCol.SihskCd).Tag).Trim, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)

                            '取引先がマスタ画面で使用不可にした場合　（2013-09-08）
                            If FK02.gusrFK02_Sihsk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then

                                ' FK02_Search_Sihsk has just loaded the payee identified by the
                                ' cell's Tag into the shared FK02.gusrFK02_Sihsk. All following
                                ' checks and the finished entry read that record. A payee marked
                                ' not-in-use stops the whole run.
                                PO_ErrMsg = "使用区分が「使用しない」のため支払伝票を登録できません" & vbCrLf &
                                    "(" & .Cells(j, enmCol.SihskRm).Text.Trim _
                                    & "、支払先ｺｰﾄﾞ= " & .Cells(j, enmCol.SihskCd).Text.Trim _
                                    & "、支払予定日＝" & Com06.Com06_DayFmt(chgYmd) & " )"
                                GoTo PROC_EXIT

                            End If

                            ' A fresh argument set per row, so closing settings from the previous
                            ' payee do not carry over.
                            chkArgs = New FK01.gtypSimeYmdChkArgs()

                            '支払締日算出
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Nasi AndAlso dataid = 0 Then
                                Dim chknewYMD As String = ""
                                chkArgs.Initialize()
                                chkArgs.SIME_TYPE = FK02.gusrFK02_Sihsk.SIME_TYPE
                                chkArgs.KAISYU_CD(0) = FK02.gusrFK02_Sihsk.KAISYU_CD_TUDO
                                chkArgs.SIME_YMD(1) = FK02.gusrFK02_Sihsk.SIME_YMD1.ToString.PadLeft(2, "0"c)
                                chkArgs.KAISYU_CD(1) = FK02.gusrFK02_Sihsk.KAISYU_CD1.Trim
                                chkArgs.SIME_YMD(2) = FK02.gusrFK02_Sihsk.SIME_YMD2.ToString.PadLeft(2, "0"c)
                                chkArgs.KAISYU_CD(2) = FK02.gusrFK02_Sihsk.KAISYU_CD2.Trim
                                chkArgs.SIME_YMD(3) = FK02.gusrFK02_Sihsk.SIME_YMD3.ToString.PadLeft(2, "0"c)
                                chkArgs.KAISYU_CD(3) = FK02.gusrFK02_Sihsk.KAISYU_CD3.Trim

                                ' FK01_CalcSimeYmd puts the closing date for the slip date,
                                ' derived from the payee's closing settings, into chknewYMD. It is
                                ' compared as text with the payee's closed-through date after
                                ' Com06_99toDD, and a result on or before that date blocks the
                                ' run.
                                dataid = FK01.FK01_CalcSimeYmd(chgYmd, chkArgs.SIME_TYPE, chkArgs.SIME_YMD, chkArgs.KET_MD, chknewYMD)

                                '締切済期間チェック
                                If FK02.gusrFK02_Sihsk.SHA_SIM_YMD <> "" Then
                                    Dim temp2 As String = Com06.Com06_99toDD(FK02.gusrFK02_Sihsk.SHA_SIM_YMD)
                                    If chknewYMD <= temp2 Then
                                        PO_ErrMsg = "支払予定日から算出した支払締日が締切済期間にあるため、支払伝票を登録できません" & vbCrLf &
                                            "(" & .Cells(j, enmCol.SihskRm).Text.Trim _
                                            & "、支払先ｺｰﾄﾞ= " & .Cells(j, enmCol.SihskCd).Text.Trim _
                                            & "、支払予定日＝" & Com06.Com06_DayFmt(chgYmd) & " )"
                                        GoTo PROC_EXIT
                                    End If
                                End If
                            End If

                            'FB作成する仕入先で振込金額がある場合は取引口座が必要
                            If FK02.gusrFK02_Sihsk.FB_FL = FKDef.genmFbFl.Suru AndAlso
                               CDec(.Cells(j, enmCol.Furikomi).Value) <> 0 AndAlso
                               FK02.gusrFK02_Sihsk.KOZA_CD.Trim = "" Then

                                ' For payees set to create bank-transfer data (FB_FL Suru), a
                                ' non-zero Furikomi amount needs a KOZA_CD account, and a blank
                                ' one stops the run.
                                PO_ErrMsg = "FBを作成する仕入先で振込金額がある場合、仕入先登録で取引口座を指定する必要があります。" & vbCrLf &
                                            "(" & .Cells(j, enmCol.SihskRm).Text.Trim _
                                            & "、支払先ｺｰﾄﾞ= " & .Cells(j, enmCol.SihskCd).Text.Trim _
                                            & "、支払予定日＝" & Com06.Com06_DayFmt(chgYmd) & " )"
                                GoTo PROC_EXIT
                            End If

                            ''データ(仮の集計データ)
                            Dim tmpData As New PaymentSlipGenerator.SihaDenInfo
                            ' The entry takes its payee code from the Tag and five amounts from
                            ' the grid cells. Sonota is not copied, consistent with the
                            ' confirmation text shown by SubF5Syori.
                            tmpData.Initialize()
                            tmpData.PayeeCode = CStr(.Cells(j, enmCol.SihskCd).Tag).Trim
                            tmpData.CollectionDate = chgYmd
                            '処理中スプレッド内の対象データ
                            tmpData.Furikomi = CDec(.Cells(j, enmCol.Furikomi).Value)
                            tmpData.Genkin = CDec(.Cells(j, enmCol.Genkin).Value)
                            tmpData.Tegata = CDec(.Cells(j, enmCol.Tegata).Value)
                            tmpData.Kogitte = CDec(.Cells(j, enmCol.Kogitte).Value)
                            tmpData.Koufuri = CDec(.Cells(j, enmCol.Koufuri).Value)
                            '処理済の額もコピーする
                            Dim keyCd As String = tmpData.PayeeCode.Replace("'", "''")
                            For k As Integer = 0 To MDL_LS20_Main.SharedDataSet.Tables.Count - 1
                                tgtRows = MDL_LS20_Main.SharedDataSet.Tables(k).Select("SIHSK_CD = '" & keyCd & "' " & _
                                                                " AND (KAISYU_YMD1 = '" & Com06.Com06_DayFmt(tmpData.CollectionDate) & "' or KAISYU_YMD2 = '" & Com06.Com06_DayFmt(tmpData.CollectionDate) & "')")
                                If tgtRows.Length <> 0 Then
                                    '処理済の額もコピーする
                                    tmpData.UTI_KAIK_FURIKOMI = CDec(tgtRows(0)("UTI_KAIK_FURIKOMI"))
                                    tmpData.UTI_KAIK_GENKIN = CDec(tgtRows(0)("UTI_KAIK_GENKIN"))
                                    tmpData.UTI_KAIK_TEGATA = CDec(tgtRows(0)("UTI_KAIK_TEGATA"))
                                    tmpData.UTI_KAIK_KOGITTE = CDec(tgtRows(0)("UTI_KAIK_KOGITTE"))
                                    tmpData.UTI_KAIK_KOUFURI = CDec(tgtRows(0)("UTI_KAIK_KOUFURI"))
                                    tmpData.UTI_MIHA_FURIKOMI = CDec(tgtRows(0)("UTI_MIHA_FURIKOMI"))
                                    tmpData.UTI_MIHA_GENKIN = CDec(tgtRows(0)("UTI_MIHA_GENKIN"))
                                    tmpData.UTI_MIHA_TEGATA = CDec(tgtRows(0)("UTI_MIHA_TEGATA"))
                                    tmpData.UTI_MIHA_KOGITTE = CDec(tgtRows(0)("UTI_MIHA_KOGITTE"))
                                    tmpData.UTI_MIHA_KOUFURI = CDec(tgtRows(0)("UTI_MIHA_KOUFURI"))
                                    Exit For
                                End If
                            Next


                            ' sihaRec receives the payee record currently held in
                            ' FK02.gusrFK02_Sihsk, which is the one loaded for this row.
                            tmpData.sihaRec = FK02.gusrFK02_Sihsk
                            PO_sihaDenInfo.Add(tmpData)

                        End If
                    Next
                End With
            Next

            SetSihaData = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try


    End Function

    '======================================================================================================
    '全て選択・選択解除ボタン押下時
    '======================================================================================================
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click, btnNone.Click

        ' Shared handler for btnAll and btnNone; the sender decides whether to tick or clear. Only
        ' cells styled C_STYLENAME_CHECK change, so completion marks, locked cells and total rows
        ' stay as ShowData left them. Every result sheet is covered, not just the visible one, and
        ' an exception switches to InitErr.
        Dim wMsg As String = ""
        Dim chk As Boolean

        Try

            If sender Is Me.btnAll Then
                chk = True
            Else
                chk = False
            End If

            For i As Integer = 1 To Me.spdMain.Sheets.Count - 1
                With Me.spdMain.Sheets(i)

                    For j As Integer = 0 To .RowCount - 1
                        If .Cells(j, enmCol.AddSihaDen).StyleName = C_STYLENAME_CHECK Then
                            .Cells(j, enmCol.AddSihaDen).Value = chk
                        End If
                    Next
                End With
            Next

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "支払予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

End Class
