' A partial Windows Forms screen that shows account items in a spreadsheet control, tracks the
' active cell, and opens a selection screen from an editor button. The constructor sets input
' limits, spread styles and user permissions. The Load handler then registers the window, fills
' combos, copies the sheets, restores the saved window position from an INI file and switches to
' key-input mode. Closing asks for confirmation while data-input mode has btnF5 enabled, writes
' the position back to the same INI keys, and brings the calling window forward if its handle is
' nonzero. m_curRow and m_curCol are shared by the focus, click and sheet-change handlers.
Imports GrapeCity.Win.Editors

Partial Public Class AccountItemForm
    Inherits FRM_COM01_001

    Friend WithEvents accountGroup As System.Windows.Forms.GroupBox
    Friend WithEvents spreadContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents accountPanel As System.Windows.Forms.Panel
    Friend WithEvents departmentUsageLabel As System.Windows.Forms.Label

    '=========================================================================================
    '   定数定義
    '=========================================================================================
    'フォーム

    '=========================================================================================
    '   変数定義
    '=========================================================================================
    'スプレッド

    '現在の行とカラム
    Private m_curRow As Integer = -1 '現在の行
    ''' <summary>
    ''' Starts at -1 like m_curRow, the same value NrmCtl_GotFocus passes to ShowSetumei for
    ''' controls outside the grid; both are reloaded from the active sheet in
    ''' spd1_ActiveSheetChanged and read by the editor button handlers.
    ''' </summary>
    Private m_curCol As Integer = -1 '現在のカラム
    Private m_SpdMouseDownFlg As Boolean = False 'スプレッドでのマウスダウンフラグ

    '''<summary>呼び出し元のフォームのウィンドウハンドル（0の場合呼び出し元なし）</summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    'デバッグ

    Private _updateList As New List(Of CLS_C84_Daijin.DaijinAccountItem)



#Region "イベント"

    ''' <summary>
    ''' Lets code outside the form raise AfterBgwKousin, since Visual Basic allows RaiseEvent only
    ''' inside the declaring class; the form itself is passed as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' Same pattern as RaiseEvent_AfterBgwKousin, for the AfterBgwKick event.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

#Region "初期化処理"
    ''' <summary>
    ''' Errors are collected in strErrmsg rather than rethrown. A step that returns something other
    ''' than RTN_OK exits early, and the Finally shows whatever message that step wrote, then sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim strErrmsg As String = ""

        Try

            'タイトル
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""

            '入力項目の最大文字数を設定
            Call SetNrmCtlMaxLength()

            '入力項目の文字設定
            Call SetNrmCtlCharSetting()

            'スプレッド初期設定
            If SpdMakeNamedStyle(strErrmsg) <> RTN_OK Then Exit Sub
            If SetSpdInfo(strErrmsg) <> RTN_OK Then Exit Sub

            '利用者の権限を取得
            With m_Kengen
                .CanView = FK01_Kengen_CanSyokai(-1)
                .Excute = FK01_Kengen_CanExecute(-1)
            End With

            'デバッグ
            m_clsDaijin = New CLS_C84_Daijin(FK01.gcnnMain)

        Catch ex As Exception
            ' Frame 0 is this method, so the warning names the class and method where the
            ' exception was caught.
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' blnNomalComplete becomes True only after every step succeeds, so any early exit or exception
    ''' leaves it False and the Finally switches the form into InitErr mode.
    ''' </summary>
    Private Sub FRM_C84_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrmsg As String = ""
        Dim buf As String = ""
        Dim blnNomalComplete As Boolean = False

        Try

            'パブリックプロパティ（呼び出し元のフォームのウィンドウハンドル）をフォームのハンドルで更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrmsg) < 0 Then
                ' A negative result means registration failed; leaving here still reaches the
                ' Finally, which sets InitErr mode and shows strErrmsg if it was filled.
                Exit Sub
            End If

            'デフォルトボタン設定
            If SetShortcutsAll(strErrmsg) <> RTN_OK Then Exit Sub

            'Combo初期化
            If SetStaticCombo(strErrmsg) <> RTN_OK Then Exit Sub

            m_GamenKyoka.Initialize()

            'スプレッドシート初期化
            If SpdInitialize(strErrmsg) <> RTN_OK Then Exit Sub

            'スプレッドシート初期設定（利用者情報等を反映させながらコピー）
            If SpdCopySheet(strErrmsg) <> RTN_OK Then Exit Sub

            'フォームの位置の復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", buf) = 0 Then
                ' Minimized is ignored so the form does not reopen minimized, maximized is
                ' reapplied, and only the normal state restores left, top, width and height. Each
                ' key is applied only if its read returns 0 and the text is numeric. Example:
                ' WindowState 0 (Normal) with GamenLeft 120 moves the form to x=120.
                If IsNumeric(buf) Then
                    Select Case CInt(buf)
                        Case FormWindowState.Minimized
                            '最小化の場合は復元しない
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf) = 0 Then
                                If IsNumeric(buf) Then
                                    Me.Left = CInt(buf)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", buf) = 0 Then
                                If IsNumeric(buf) Then
                                    Me.Top = CInt(buf)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf) = 0 Then
                                If IsNumeric(buf) Then
                                    Me.Width = CInt(buf)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf) = 0 Then
                                If IsNumeric(buf) Then
                                    Me.Height = CInt(buf)
                                End If
                            End If
                    End Select
                End If
            End If

            '会計の状態を表示する。
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                Me.lblBmnSiyo.Text = "有り"
            Else
                Me.lblBmnSiyo.Text = "無し"
            End If

            '転記区分を初期化する
            g_nTenkiKbn = genmTenkiKbn.Denpyo
            ' The enum value is used directly as a list index, so its order must match the items
            ' SetStaticCombo put into cboTenkiKbn above. Setting SelectedIndex also fires
            ' SelectedIndexChanged, which writes the same value back to g_nTenkiKbn.
            Me.cboTenkiKbn.SelectedIndex = g_nTenkiKbn

            '基本操作モード（データ入力)へ変更
            Call SubModeKeyInp()

            blnNomalComplete = True

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally

            ' Runs on every failed path, including the early Exit Sub branches, because they pass
            ' through Finally.
            If blnNomalComplete = False Then Call SubChangeMode(MyMode.InitErr)

            If strErrmsg <> "" Then
                ' The form is shown before the warning box so the message appears with the screen
                ' visible.
                Me.Show()
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

#Region "イベントでコントロールからの呼出し"

    ''' <summary>
    ''' 画面の有効・無効が変わった時の処理
    ''' </summary>
    Private Sub FRM_C84_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Disabling the form shows a wait cursor and starts the progress animation; enabling it
        ' again restores the default cursor and stops the animation.
        If Me.Enabled = True Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()
        End If
    End Sub

#End Region

#Region "終了処理"
    Private Sub FRM_C84_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '異常終了検知用
        Select Case m_Mode
            Case MyMode.DataInp

                ' In data-input mode an enabled btnF5 is taken to mean there is input to discard.
                ' Cancelling keeps the form open and also skips the log write and position save
                ' below.
                If (btnF5.Enabled = True) Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME,
                         MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

        End Select

        'オペレーションログ書込も兼ねる
        Call FK01.FK01_WriteOpeLog("終了", "")

        'フォームの位置の保存
        Try

            ' These are the five keys Load reads back. WindowState is stored as its enum number,
            ' so a minimized state is saved but ignored on the next load. Exceptions here are
            ' swallowed so closing always proceeds.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            ' Zero means there is no calling window, so only a recorded handle is brought to the
            ' top.
            If m_Yobidasimoto_Handle <> 0 Then
                Call FK01.FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, "")
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' コントロール→GotFocus：説明表示
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
        cboTenkiKbn.GotFocus,
        btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus,
        btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus,
        btnF11.GotFocus, btnF12.GotFocus

        ' Non-grid controls pass their own name and -1 for row and column, so the description
        ' comes from the control rather than a cell.
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' For a Ctl_GcColorDate that holds a value, two characters starting at position 4 are
        ' preselected.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim pCtrlDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(pCtrlDate.Value) Then
                pCtrlDate.SelectionStart = 4
                pCtrlDate.SelectionLength = 2
            End If
            pCtrlDate = Nothing
        End If

    End Sub

    Private Sub cboTenkiKbn_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTenkiKbn.KeyDown
        ' Enter is acted on only while the list is closed, so it does not fire while choosing an
        ' item; it then moves to data-input mode.
        If GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Call SubModeDataInp()
            End Select
        End If

    End Sub

    Private Sub cboTenkiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTenkiKbn.SelectedIndexChanged
        ' Keeps g_nTenkiKbn in step with the user's choice.
        g_nTenkiKbn = cboTenkiKbn.SelectedIndex
    End Sub

    ''' <summary>
    ''' コントロール→GotFocus：説明表示
    ''' </summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles btnEditor.GotFocus

        ' Unlike NrmCtl_GotFocus, the editor button describes the current cell, using m_curRow and
        ' m_curCol with no control name.
        Call ShowSetumei("", m_curRow, m_curCol)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim pCtrlDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(pCtrlDate.Value) Then
                pCtrlDate.SelectionStart = 4
                pCtrlDate.SelectionLength = 2
            End If
            pCtrlDate = Nothing
        End If
    End Sub

    ''' <summary>
    ''' コントロール→KeyDown
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles btnEditor.KeyDown

        ' Keys are ignored while a dropdown is open or once another handler marked them handled;
        ' the rest go to FncItiranKeyDown for list navigation.
        If GetCustomControlIsDroppedDown(sender) = True Then Exit Sub
        If e.Handled = True Then Exit Sub
        Call FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' コントロール→Click
    ''' </summary>
    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        ' Maps the current cell to a field index, opens the matching selection screen, and enables
        ' the update buttons only if that screen returns RTN_OK.
        Dim strErrmsg As String = ""
        Dim intFldIdx As Integer

        Try
            'F3展開できるセルか？
            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, 0, intFldIdx)
            '個別画面を開き、選択してきた値を設定する
            If ShowKobetuGamen(intFldIdx, strErrmsg) <> RTN_OK Then Exit Sub
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

#Region "スプレッドイベント"

    ''' <summary>
    ''' The editor is hidden before the cell indices change. g_nDenBnrIdx takes the new sheet index
    ''' cast to DenBnrIdx, and the editor is shown again at that sheet's active cell.
    ''' </summary>
    Private Sub spd1_ActiveSheetChanged(sender As Object, e As EventArgs) Handles SpreadControl.ActiveSheetChanged
        'エディタを一旦隠す
        Call HideEditor(True)

        g_nDenBnrIdx = CType(SpreadControl.ActiveSheetIndex, DenBnrIdx)
        With SpreadControl.ActiveSheet
            m_curRow = .ActiveRowIndex
            m_curCol = .ActiveColumnIndex
        End With
        Call ShowEditor(m_curRow, m_curCol, True)
    End Sub

#End Region

End Class
