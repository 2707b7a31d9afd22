' Drives a form for running a closing process over a filtered set of records: the user enters a
' closing date, an optional provisional date, a monthly or weekly type and code-range filters,
' searches, then runs the closing on the result. The constructor checks execution rights and
' configures the grid. Load runs a chain of status-returning setup steps, restores window geometry
' and column widths from the program's ini file, and fills the conditions. SubChangeMode switches
' between condition entry, result display and a locked error state, and that choice decides which
' function keys work. FormClosing writes the geometry, column widths and closing date back to the
' same ini keys that Load and InitJoken read.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LS10_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Used as the caption of every message box this form shows.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "支払締切処理"

    ''' <summary>
    ''' Height of grpJoken2 while the detailed conditions are expanded; DispJoken2 swaps it with the
    ''' collapsed height on the next field.
    ''' </summary>
    Private m_nGrpJoken2Height_Disp As Integer = 128
    Private m_nGrpJoken2Height_Hide As Integer = 20
    ''' <summary>
    ''' Whether the detailed condition panel is expanded. F8 and btnSyousai flip it through
    ''' DispJoken2, and Load applies its initial False, so the panel opens collapsed.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = False

    ''' <summary>
    ''' InitErr hides every group after a failed setup, Joken allows editing the conditions, and
    ''' Kekka shows results while the condition controls stay visible but locked.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Joken
        Kekka
    End Enum

    Private m_SelLst As New List(Of typResult)

    ''' <summary>
    ''' Closing type. InitJoken resets it to Tuki and radSimeType_Click changes it; only Tuki shows
    ''' the provisional closing date field.
    ''' </summary>
    Private m_nSimeType As FKDef.genmSimeType = FKDef.genmSimeType.Tuki

    ''' <summary>
    ''' Set in Load from the lookup result when FK02_Search_Hin returns 0; stays empty when that
    ''' lookup returns a positive value.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""


    '-------------------------------------------------------------------------------
    ' 機能：コンストラクタ
    ' 引数：なし
    '戻値：なし
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""

        ' Errors are gathered in sErrMsg and reported once in Finally, so every early exit still
        ' reaches the message and the Abort result.
        Try
            'フォーム名
            Me.Text = lblFrmTitle.Text
            ' Starts blank; ShowSetumei fills it whenever a listed control gets focus.
            lblSetumei.Text = ""

            'フォームが開けないケース

            '実行権チェック
            If FK01_Kengen_CanExecute(-1) = False Then
                ' Exit Sub inside Try still runs Finally, which shows this text and sets
                ' DialogResult to Abort, so the caller can tell the form did not open.
                sErrMsg = "支払締切処理の実行権限がありません。"
                Exit Sub
            End If


            ' Spread。プロパティ 
            spd1.TabStripPolicy = TabStripPolicy.Always
            ' The grid fills its container, so its size follows the form when Load restores the
            ' window size.
            spd1.Dock = DockStyle.Fill
            SetFocusIndicator(spd1)
            ChangeInputmap(spd1)

            With spd1_Main

                'ヘッダのダブルクリックによる列幅自動調整を許可する
                .Columns(-1).Resizable = True
                ' In this grid API an index of -1 addresses every column or row, so these settings
                ' apply to the whole sheet.
                .RowHeader.Columns(-1).Resizable = False

                'デフォルト行の高さ
                .Rows.Default.Height = 20

                'デフォルト行の行ヘッダ表示で行の大きさ変更不可
                .Rows(-1).Resizable = False

                '列ヘッダの行の大きさ変更不可
                .ColumnHeader.Rows(-1).Resizable = False

                'セルブロック選択可能の設定
                spd1.SelectionBlockOptions = SelectionBlockOptions.Columns

                '行選択
                .OperationMode = OperationMode.ExtendedSelect

                'コード体系は使用しない
                .AutoGenerateColumns = False

                '自動セル型付与は無効にする
                .DataAutoCellTypes = False
                '自動列幅調整は無効にする
                .DataAutoSizeColumns = False

                ' The count must equal the number of colIdx members. RestoreColWidth and
                ' SaveColWidth loop from SIHSK_CD to SHA_SIM_YMD by index.
                .ColumnCount = 5

                ' The grid starts unbound with no rows and stays empty until a search fills it.
                .DataSource = Nothing
                .RowCount = 0

            End With

            '--- クラス ----------------------------------------------------------------------------------

            m_clsSir = New CLS_D31_Sir(FK01.gcnnMain)
            ' Both helper objects share the main connection.
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
            '----------------------------------------------------------------------------------------------

        Catch ex As Exception
            ' The message adds the reflected type and method name of the current stack frame to
            ' the exception text.
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)

                ' Only reached when sErrMsg is non-empty, that is on a rights failure or an
                ' exception.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：Load時処理
    ' 引数：sender　：イベントの発生元
    '       e       ：イベントの引数
    '戻値：なし
    Private Sub FRM_LS10_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim nRtn As Integer
        Dim sErrMsg As String = ""
        Dim sIniValue As String = ""
        Dim bInitOK As Boolean = False

        ' Each step returns a status. On failure Exit Try skips the rest, bInitOK stays False, and
        ' Finally puts the form into InitErr mode.
        Try

            '---------------------------------------------------------------------------------
            '操作ログ書込み
            '---------------------------------------------------------------------------------
            nRtn = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sErrMsg)
            ' A negative return from the active-program update stops setup before any control is
            ' touched.
            If nRtn < 0 Then Exit Try

            '---------------------------------------------------------------------------------
            'ユーザコントロールプロパティセット
            '---------------------------------------------------------------------------------
            SetNrmCtlProperty()

            '---------------------------------------------------------------------------------
            'キーボードショートカットの設定
            '---------------------------------------------------------------------------------
            nRtn = SetShortcutsAll(sErrMsg)
            ' SetShortcutsAll returns 0 only when every step succeeded; it returns -255 otherwise.
            If nRtn <> 0 Then
                Exit Try
            End If

            '消費税品名CDの取得
            nRtn = FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            ' 0 means the item was found and its code is kept. A negative value stops setup, and
            ' because this call takes no error-message argument, sErrMsg stays empty and only the
            ' InitErr mode signals the failure. A positive value lets setup continue.
            If nRtn = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_SIR
            ElseIf nRtn < 0 Then
                Exit Try
            End If
            '---------------------------------------------------------------------------------
            '事業所コンボ初期化
            '---------------------------------------------------------------------------------
            nRtn = FK04_SetCombo_Jigyou(True, sErrMsg, cboJigyou)
            ' Fills the business-site combo; InitJoken later picks its starting entry.
            If nRtn < 0 Then Exit Try

            '----------------------------------------------------------------------------------------------------------------------
            '仕切り区分ラベルセット
            '----------------------------------------------------------------------------------------------------------------------
            lblSirskKbn1.Text = FK01.gstrSIRSK_KBN1
            ' The five filter labels take their captions from global settings, so they match the
            ' corresponding text boxes.
            lblSirskKbn2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbn3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbn4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbn5.Text = FK01.gstrSIRSK_KBN5

            '----------------------------------------------------------------------------------------------------------------------
            'ウィンドウ状態＆位置と大きさ復元
            '----------------------------------------------------------------------------------------------------------------------
            nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sIniValue)
            ' The state is stored as the enum's number. For example, "2" is Maximized and only
            ' maximizes the window, while "0" (Normal) also restores the four position and size
            ' values. "1" (Minimized) is ignored, so the form never reopens minimized.
            If nRtn = 0 AndAlso IsNumeric(sIniValue) Then
                Select Case CInt(sIniValue)
                    Case FormWindowState.Minimized

                    Case FormWindowState.Maximized
                        '画面最大化して復元
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        '通常サイズで復元する処理は、位置、大きさの復元を行う
                        '前回終了時の位置、大きさ取得復元
                        nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sIniValue)
                        ' Each coordinate is restored on its own; a missing or non-numeric value
                        ' leaves that one at its designer default.
                        If nRtn = 0 AndAlso IsNumeric(sIniValue) Then
                            Me.Left = CInt(sIniValue)
                        End If
                        nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sIniValue)
                        If nRtn = 0 AndAlso IsNumeric(sIniValue) Then
                            Me.Top = CInt(sIniValue)
                        End If
                        nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sIniValue)
                        If nRtn = 0 AndAlso IsNumeric(sIniValue) Then
                            Me.Width = CInt(sIniValue)
                        End If
                        nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sIniValue)
                        If nRtn = 0 AndAlso IsNumeric(sIniValue) Then
                            Me.Height = CInt(sIniValue)
                        End If
                End Select
            End If

            '列幅復元
            RestoreColWidth()

            'JokenWork → コントロール
            nRtn = InitJoken(sErrMsg)
            If nRtn <> 0 Then Exit Try

            ' Applies the stored flag so the panel, the group height and the button caption agree
            ' from the start.
            DispJoken2(m_IsDispJoken2)

            'モードセット
            SubChangeMode(MyMode.Joken)

            ' Reached only when every step above succeeded.
            bInitOK = True
        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Any failure, whether from a status or an exception, leaves all groups hidden and F5
            ' through F11 out of use.
            If bInitOK = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If sErrMsg <> "" Then
                ' The form is shown first so the message box appears over a visible window.
                MyBase.Show()
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '---------------------------------------------------------------------------------
    ' 機能：背景色更新処理
    '
    ' 引数：なし
    '
    'その他：なし
    '---------------------------------------------------------------------------------
    Private Sub FRM_LS10_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Disabling the form is used as the busy signal: it shows a wait cursor and starts the
        ' progress animation, and re-enabling the form stops both.
        If Me.Enabled = True Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

        End If
    End Sub

    ''' <summary>
    ''' F1 and F8 act only while their buttons are enabled, so the key cannot bypass the mode rules
    ''' set in SubChangeMode. Focus moves to the button first, so the control being left runs its
    ''' validation events, such as the code-range copy, before the action.
    ''' </summary>
    Private Sub FRM_LS10_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled = True Then
                    e.Handled = True
                    btnSearch.Focus()
                    SubSearchData()
                End If

            Case Keys.F8
                If btnSyousai.Enabled = True Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed so saving state can never block closing.
    ''' </summary>
    Private Sub FRM_LS10_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            FK01_WriteOpeLog("終了", "")
            'ウィンドウ状態＆位置と大きさ一時保存
            SaveColWidth()
            ' CStr on the enum gives its number, for example "2" for Maximized, which passes
            ' Load's IsNumeric check.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            '通常サイズでの終了時の位置、大きさ一時保存
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            '締切日
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd", Me.txtSimeYmd.Text)


        Catch ex As Exception
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    ' 機能：フォーカス取得処理
    '
    ' 引数：sender　：イベントの発生元
    '       e       ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles spd1.GotFocus,
            btnAll.GotFocus, btnNone.GotFocus,
            txtSimeYmd.GotFocus, txtKariSimeYmd.GotFocus,
            radSimeType_Tuki.GotFocus, radSimeType_Syuu.GotFocus,
            txtSihskCd_Fr.GotFocus, txtSihskCd_To.GotFocus,
            cboJigyou.GotFocus, txtSirskBnr.GotFocus, txtTanCd.GotFocus,
            txtSirskKbn1.GotFocus, txtSirskKbn2.GotFocus, txtSirskKbn3.GotFocus, txtSirskKbn4.GotFocus, txtSirskKbn5.GotFocus,
            chkKaisyuOnly.GotFocus, chkNotRecalc_IkkatuZei.GotFocus,
            btnSearch.GotFocus, btnSyousai.GotFocus, btnSankou.GotFocus,
            btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ' The help label is driven by the control's name.
        ShowSetumei(DirectCast(sender, Control).Name)
        ' The runtime type name is compared as text. For a date control that holds a value, two
        ' characters starting at offset 4 of its text are preselected.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：キー入力処理（コンボ）
    '
    ' 引数：sender　：イベントの発生元
    '       e       ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown
        'ドロップ中なら処理しない
        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If
        Select Case e.KeyCode
            ' Back and Delete reset the combo to its first entry and mark it modified. This
            ' happens only when the combo is enabled, editable and not already on that entry.
            ' e.Handled is set in every case, so the key never reaches the default handling.
            Case Keys.Back, Keys.Delete
                e.Handled = True
                With DirectCast(sender, Ctl_GcColorCombo)
                    If .Enabled = True Then
                        If .ReadOnly = False Then
                            If .SelectedIndex <> 0 Then
                                .SelectedIndex = 0
                                .Modified = True
                            End If
                        End If
                    End If
                End With
        End Select
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub radSimeType_Click(sender As Object, e As EventArgs) Handles radSimeType_Syuu.Click, radSimeType_Tuki.Click
        ' The type is chosen by the sender's name: radSimeType_Syuu gives Syu, and any other
        ' sender gives Tuki.
        Dim sCtlName As String = DirectCast(sender, Control).Name

        If sCtlName = "radSimeType_Syuu" Then
            m_nSimeType = FKDef.genmSimeType.Syu
        Else
            m_nSimeType = FKDef.genmSimeType.Tuki
        End If

        ' Only Tuki uses the provisional date. Other types clear, disable and hide it, so a
        ' leftover value cannot remain in a hidden field.
        Select Case m_nSimeType
            Case FKDef.genmSimeType.Tuki
                lblKariSimeYmd_Title.Visible = True
                With txtKariSimeYmd
                    .Enabled = True
                    .Visible = True
                End With
            Case Else
                lblKariSimeYmd_Title.Visible = False
                With txtKariSimeYmd
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：入力チェック検証時処理
    '       仕入先コードFR>TO時TOに自動コピー
    ' 引数：sender　：イベントの発生元
    '       e       ：イベントの引数
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub txtSihskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtSihskCd_Fr.Validated
        ' Acts only after the user has edited the From code. The codes are compared as trimmed
        ' strings, not as numbers. For example, From "200" against To "150" copies "200" into To,
        ' and an empty To is always overwritten by a non-empty From.
        With txtSihskCd_Fr
            If .Modified = True Then
                If Trim(txtSihskCd_Fr.Text) > Trim(txtSihskCd_To.Text) Then
                    txtSihskCd_To.Text = txtSihskCd_Fr.Text
                    ' Clearing To's flag stops its own validation from treating the copied text as
                    ' a user edit; the name label is copied along with the code.
                    txtSihskCd_To.Modified = False
                    lblSihskRm_To.Text = lblSihskRm_Fr.Text

                End If
                ' Resetting the flag keeps a later validation without a new edit from copying
                ' again.
                .Modified = False
            End If
        End With
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SubSearchData()
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
        ' Same toggle as F8 in the form's KeyDown handler.
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：キー押下時処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub chkKaisyuOnly_KeyDown(sender As Object, e As KeyEventArgs) Handles chkKaisyuOnly.KeyDown
        'ドロップ中なら処理しない
        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        ' Enter on this checkbox jumps straight to the search button, and Shift+Enter moves back
        ' one control. The checkbox is excluded from the general shortcut table in
        ' SetShortcutsAll.
        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True

                If e.Shift = True Then
                    Me.SelectNextControl(sender, False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub btnSankou_Click(sender As Object, e As EventArgs) Handles btnSankou.Click
        ShowSankou()
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
        ' After all rows are selected, the button state is recomputed from the selection rather
        ' than simply enabled.
        btnSankou.Enabled = GetSankouBtnEnabled(0)
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：クリック処理
    '
    ' 引数：sender　　：イベントの発生元
    '       e         ：イベントの引数
    '
    '戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
        ' With no rows selected, the button is disabled directly.
        btnSankou.Enabled = False
    End Sub

    ''' <summary>
    ''' Checks every column in each changed range. Hidden columns are skipped, so they can keep a
    ''' zero width.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        With spd1_Main
            For Each wkC As ColumnWidthChangeExtents In e.ColumnList
                For nIdx As Integer = wkC.FirstColumn To wkC.LastColumn
                    With .Columns(nIdx)
                        If .Visible = True Then
                            'SpreadColumn Width は0以外の場合5未満は受け付けないので5に補正
                            If .Width < 5 Then .Width = 5
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles spd1.SelectionChanged
        ' Recomputed on every selection change, so the button follows keyboard and mouse selection
        ' as well as the All and None buttons.
        btnSankou.Enabled = GetSankouBtnEnabled(0)
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：Overrides
    ' 引数：なし
    ' 戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        ' F5 runs the closing. SubChangeMode makes it usable only in Kekka mode.
        SubSimeSyori()
    End Sub

    Protected Overrides Sub SubF6Syori()
        ' Returns to condition entry, then moves focus to the next tab stop after pnlJoken1. The
        ' search includes nested controls and wraps around.
        SubChangeMode(MyMode.Joken)
        SelectNextControl(pnlJoken1, True, True, True, True)

    End Sub

    ''' <summary>
    ''' F7 through F11 do nothing on this form, and SubChangeMode keeps them out of use in every
    ''' mode.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    'フォームのプロパティは MainMould　デザイナコードの上書き
#Region "フォームのプロパティ"

    ''' <summary>
    ''' Both date fields accept only dates between the two limits set here.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtKariSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub
#End Region

#Region "キーボードショートカットテーブルの設定"
    '---------------------------------------------------------------------------------
    ' 機能：キーボードショートカットの設定をする

    ' 引数：PO_ErrMsg　：エラーの場合メッセージを格納
    '
    '戻り値：0  ：正常
    '       0以外：エラー
    '
    '備考：チェックボックスなどキーボードショートカットを定義する場合使用する
    '---------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned unless every step completes.
        Dim nRtn As Integer = -255
        Dim lstKeyExcept As New List(Of String)

        Try
            PO_ErrMsg = ""

            'ショートカットを効かなくする場所の定義
            'ここに定義が無いコントロールにもショートカットは利く
            'チェックボットックス,ラジオボックス,リストボックス,コンボボックスでのカーソル操作に使っている矢印キーを無効にする
            'ソースコードからコントロールを扱う時にショートカットが無効になるメソッドもある関係でここに定義
            '画面デザイナでコントロールの[KeyPreView]がTrueでもデフォルトで効かないようになっているキー
            'TAB,Shift+Tab,カーソル方向キー(左右上下)、PF13(Shift+F1)~PF24(Shift+F12),Escape,Enter(Multiline=TrueのTextBox上)は無効なのでここには記述しない
            lstKeyExcept.Clear()

            ' Names in this list are skipped by SetShortcuts, so the checkbox keeps only the
            ' separate setup on the next call.
            lstKeyExcept.Add(chkKaisyuOnly.Name)

            SetShortcuts_Control(chkKaisyuOnly, GcShortcut1, Nothing, False)


            'キーボードショートカット設定
            SetShortcuts(Me, GcShortcut1, lstKeyExcept.ToArray, True)

            ' Success is reported only after the general table has been applied.
            nRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        End Try

        Return nRtn

    End Function
#End Region
#Region "列幅、ウィンドウサイズ復元保存"
    ''' <summary>
    ''' Restores each visible column from the key "ColWidth_" plus the enum member name. Values
    ''' under 5 are ignored, matching the minimum enforced in spd1_ColumnWidthChanged; for example,
    ''' a stored "3" leaves the designer width.
    ''' </summary>
    Private Sub RestoreColWidth()
        Dim sErrMsg As String = ""
        Dim sIniValue As String = ""

        Try

            ' Walks the enum range by integer. CType back to colIdx turns each index into its
            ' member name for the ini key.
            For Idx As Integer = colIdx.SIHSK_CD To colIdx.SHA_SIM_YMD
                With spd1_Main.Columns(Idx)
                    If .Visible = True Then
                        '同一PGの前回起動時に一時保存した列幅を復元
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(Idx, colIdx).ToString, sIniValue) = 0 _
                            AndAlso IsNumeric(sIniValue) = True Then

                            If CInt(sIniValue) >= 5 Then .Width = CInt(sIniValue)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Writes every column in the range, hidden ones included, using the same key names
    ''' RestoreColWidth reads.
    ''' </summary>
    Private Sub SaveColWidth()

        For Idx As Integer = colIdx.SIHSK_CD To colIdx.SHA_SIM_YMD
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(Idx, colIdx).ToString, spd1_Main.Columns(Idx).Width)
        Next

    End Sub
    ''' <summary>
    ''' Disabling the panel along with hiding it takes its controls out of the tab order. The group
    ''' height switches between 128 and 20, and the button caption shows whether the next press
    ''' expands or collapses.
    ''' </summary>
    Private Sub DispJoken2(PI_IsDisp As Boolean)

        If PI_IsDisp = True Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub

    '支払締切処理
    Private Function InitJoken(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned unless every reset completes.
        Dim nRtn As Integer = -255
        Dim sIniValue As String = ""

        Try

            PO_ErrMsg = ""

            ' The type is set directly because assigning Checked in code does not raise the Click
            ' handler that normally updates it.
            m_nSimeType = FKDef.genmSimeType.Tuki
            radSimeType_Tuki.Checked = True

            '締切日
            '前回起動時の値
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd", sIniValue) = 0 _
                And sIniValue <> "" Then
                txtSimeYmd.Text = sIniValue
            Else
                ' The default is the current year and month with the day part "99", passed to
                ' Com06_99toDD. The format uses the invariant culture, so it does not depend on
                ' regional settings.
                txtSimeYmd.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            txtKariSimeYmd.Text = ""

            With txtSihskCd_Fr
                .Text = ""
                .CdCheck()
            End With

            With txtSihskCd_To
                .Text = ""
                .CdCheck()
            End With


            With txtSirskBnr
                .Text = ""
                .CdCheck()
            End With

            ' A global setting picks the starting business site: either the login site is looked
            ' up in the combo, or the first entry is selected.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else    '全てにする
                cboJigyou.SelectedIndex = 0
            End If

            '担当者
            With txtTanCd
                .Text = ""    '担当者名称クリア
                .CdCheck()
            End With

            txtSirskKbn1.Text = ""
            txtSirskKbn2.Text = ""
            txtSirskKbn3.Text = ""
            txtSirskKbn4.Text = ""
            txtSirskKbn5.Text = ""

            chkNotRecalc_IkkatuZei.Checked = False

            chkKaisyuOnly.Checked = False

            nRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' Applies a mode by showing or hiding the three groups and setting F5 through F11 accordingly.
    ''' The requested mode is stored in m_Mode even when it is not recognized.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim sErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' After a failed setup nothing is visible or usable, including F5 and F6.
                Case MyMode.InitErr
                    With grpJoken1
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpJoken2
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With

                    'ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)              'F5ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)              'F6ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)              'F7ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)              'F8ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)              'F9ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)             'F10ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)             'F11ボタン使用不可

                ' The condition controls are editable and the result group is hidden, so F5 cannot
                ' run a closing before a search.
                Case MyMode.Joken
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlJoken1, True)
                    End With
                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlJoken2, True)
                    End With
                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With

                    'ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)              'F5ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)              'F6ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)              'F7ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)              'F8ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)              'F9ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)             'F10ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)             'F11ボタン使用不可

                ' The condition groups stay visible, but SetChildCtrlEnabled locks their children,
                ' so the shown results cannot drift from the conditions. F5 runs the closing and
                ' F6 returns to editing.
                Case MyMode.Kekka
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlJoken1, False)
                    End With

                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlJoken2, False)
                    End With

                    With grpKekka
                        .Enabled = True
                        .Visible = True
                    End With
                    'ボタン
                    '明細表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)                'F5ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)                'F6ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)              'F7ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)              'F8ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)              'F9ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)             'F10ボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)             'F11ボタン使用不可

                ' Reached only when a value outside MyMode is passed.
                Case Else
                    sErrMsg = "入力パラメータが不正です。" & vbCrLf &
                              "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            m_Mode = PI_Mode
        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


End Class
