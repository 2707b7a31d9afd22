' Looks up a production slip number and shows its update history in a spread grid. The constructor
' builds the grid's named cell styles and static settings. Load then registers the form, restores
' the window geometry saved in the program's ini file, and starts in one of two modes: quick
' display when a data number arrives as a launch argument, otherwise key entry. A slip is chosen
' either by typing in txtDenNo, which Validating resolves, or from the lookup list, opened by
' Enter on an empty box, Space, full-width space, F4 or the dropdown. Each path fills m_nDataNo
' and the product labels before SubModeRirekiDsp shows the history. Closing writes the geometry
' back to the same ini keys and brings the launching window forward when its handle was given.
Imports FarPoint.Win.Spread

Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents orderNoHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents maintenanceProgramIdLabel As System.Windows.Forms.Label
    Friend WithEvents maintenancePcNameLabel As System.Windows.Forms.Label

#Region "定数"

#End Region

#Region "変数"

    'スプレッドの色（上側）
    Private m_SpdRowBakcColor_Upper As Color = gcolorLightBlue
    'スプレッドの色（下側）
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    ''' <summary>
    ''' Set to True when a slip is taken from the lookup list and to False when the list returns
    ''' non-zero; the shown code only writes it.
    ''' </summary>
    Private m_bAutoDenpyoBox As Boolean = False
    '伝票情報検索からの画面遷移の場合の値保持
    Private m_nDataNo As Integer = 0
    ''' <summary>
    ''' Window handle of the launching screen, taken from the second launch argument; 0 means none
    ''' was given, and FormClosing then skips bringing a caller to the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    '履歴
    Private m_Rireki As New Generic.List(Of HeaderRecord)

    'フォント（ヘッダラベル用）

#End Region

    ''' <summary>
    ''' RaiseEvent can only be used inside the type that declares the event, so this public wrapper
    ''' lets other code fire AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitializeComponent()

        ' An empty strErrMsg means success; the Finally block below shows a message only when some
        ' step has filled it.
        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            SetNrmCtlProperty()
            ' A non-zero return skips SetSpdInfo, and the Finally block then reports the text the
            ' style helper left in strErrMsg.
            If SpdMakeNamedStyle(strErrMsg) <> 0 Then Exit Sub
            SetSpdInfo(strErrMsg)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' type and method name.
            Dim objSF As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objSF.GetMethod().ReflectedType.ToString & vbNewLine & objSF.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                Dim TitleStr = "生産更新履歴照会"
                System.Windows.Forms.MessageBox.Show(strErrMsg, TitleStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells a caller that opens the form modally that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub FRM_DR61_001_Load( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim str As String = ""
        ' Stays False if any step exits early or throws, which makes the Finally block switch the
        ' screen to InitErr mode.
        Dim blnLoadOK As Boolean = False
        Try
            'アクティブ情報設定
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub
            ' Each step returns 0 on success; any other value leaves the rest of Load undone,
            ' including the window restore and mode selection.
            If SetShortcutsAll(strErrMsg) <> 0 Then Exit Sub
            If DispSetting_By_DenpyoKinou(strErrMsg) <> 0 Then Exit Sub
            If ShrinkHeaderPanel(strErrMsg) <> 0 Then Exit Sub

            If Me.SpdInitialize(strErrMsg) <> 0 Then Exit Sub

            '前回画面状態復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", str) = 0 Then
                If IsNumeric(str) = True Then
                    ' FormWindowState values are Normal 0, Minimized 1 and Maximized 2. A saved
                    ' "1" does nothing, so the form never reopens minimized. A saved "2" maximizes
                    ' without touching position. Only "0" (or any other number) reads back Left,
                    ' Top, Width and Height.
                    Select Case CInt(str)
                        Case FormWindowState.Minimized
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            '位置・サイズの設定
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", str) = 0 Then
                                ' Each coordinate is applied only when its own key is present and
                                ' numeric, so a partly written ini still restores the valid keys.
                                If IsNumeric(str) = True Then Me.Left = CInt(str)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", str) = 0 Then
                                If IsNumeric(str) = True Then Me.Top = CInt(str)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", str) = 0 Then
                                If IsNumeric(str) = True Then Me.Width = CInt(str)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", str) = 0 Then
                                If IsNumeric(str) = True Then Me.Height = CInt(str)
                            End If
                    End Select

                End If
            End If

            '----------------------------------------------
            'グローバル変数定義宣言
            '----------------------------------------------
            m_fntBold = New Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style Or FontStyle.Bold)        'フォント設定（太字）
            m_fntUnBold = New Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style And Not FontStyle.Bold)     'フォント設定（ボールド解除）
            m_nDataNo = 0
            txtDenNo.Text = ""                              '伝票№
            lblKanseihinCd.Text = ""
            lblKanseihinNm.Text = ""

            ' The screen starts in key-entry mode.
            '起動元画面ハンドル（追加引数1）、追加引数2にデータNoがあれば伝票の参照から（FkHb_D61S.exe）クイック表示、なければ伝票Noの入力から
            If FK01.gstrAddParam.Length >= 2 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
            Else
                SubModeKeyInp()               'モードをキー入力可に
            End If

            blnLoadOK = True
        Catch ex As Exception
            Dim objSF As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objSF.GetMethod().ReflectedType.ToString & vbNewLine & objSF.GetMethod().Name
        Finally
            If blnLoadOK = False Then
                ' Runs for both early exits and exceptions, so a failed load leaves the screen in
                ' the error mode rather than half-initialized.
                SubChangeMode(MyMode.InitErr)         'モードをエラーにする。
            End If

            If strErrMsg <> "" Then
                ' Showing the form first makes the message box appear over the visible screen
                ' instead of before it.
                MyBase.Show()
                Dim TitleStr = "生産更新履歴照会"
                System.Windows.Forms.MessageBox.Show(strErrMsg, TitleStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 有効・無効状態が変わった時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub FRM_DR61_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' While the form is disabled it shows a wait cursor and the progress animation;
        ' re-enabling restores the cursor and stops the animation.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' キー入力
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub FRM_DR61_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Ctrl+Up, Ctrl+Left, Ctrl+Right and Ctrl+Down mirror the first, previous, next
                ' and last buttons. They act only while the matching button is enabled, and they
                ' move focus to it so the result matches a click.
                If e.Control = True And btnMoveFirst.Enabled = True Then
                    e.Handled = True
                    btnMoveFirst.Focus()                 '先頭ページへボタン
                    SubMoveBtnSyori(Me.btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control = True And btnMovePrevious.Enabled = True Then
                    e.Handled = True
                    btnMovePrevious.Focus()              '前ページへボタン
                    SubMoveBtnSyori(Me.btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control = True And btnMoveNext.Enabled = True Then
                    e.Handled = True
                    btnMoveNext.Focus()                  '次ページへボタン
                    SubMoveBtnSyori(Me.btnMoveNext)
                End If
            Case Keys.Down
                If e.Control = True And btnMoveLast.Enabled = True Then
                    e.Handled = True
                    btnMoveLast.Focus()                  '最終ページへボタン
                    SubMoveBtnSyori(Me.btnMoveLast)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub FRM_DR61_001_FormClosing( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles MyBase.FormClosing

        Try
            ' The whole body sits in a Try with an empty Catch, so a failure in logging, ini
            ' writing or window switching never blocks closing.
            Call FK01_WriteOpeLog("終了", "")           '操作ログに出力

            '照会画面起動中の場合、終了
            FK03Prd.EndSansyo()

            '画面状態保持
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            If m_Yobidasimoto_Handle <> 0 Then                 '呼出元画面をフロントに出す。
                FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, "")
            End If
        Catch ex As Exception
        End Try

    End Sub

#Region "ファンクションキー押下時処理"

    ''' <summary>
    ''' F5押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' F6押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        ' F6 returns the screen to its initial mode through SubModeInit.
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F7押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
    End Sub

    ''' <summary>
    ''' F8押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region "ドロップダウン表示禁止イベント"
    ''' <summary>
    ''' オートコンプリートリストを表示しようとする時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtDenNo.DropDownOpening
        ' Cancelling the dropdown stops the editor's own list, and the synthetic F4 routes the
        ' request to the lookup in txtDenNo_KeyDown, which also honours the read-only check.
        e.Cancel = True
        'F4押下と同じイベント処理
        Dim ev As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, ev)
        End Select
    End Sub

#End Region

#Region "ノーマルコントロールイベント"
    ''' <summary>
    ''' コントロールがフォーカスを受け取る時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtDenNo.GotFocus, _
            btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ' Passes -1 for both extra arguments, the same values spd1_GotFocus uses for the grid.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    ''' <summary>
    ''' キー入力ハンドリング関連ルーチン
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_KeyDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' キー押下時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtDenNo.KeyPress

        ' A full-width space from an IME arrives as a character, not a Space key code. It is
        ' swallowed here and forwarded as Keys.Space so it opens the lookup list like a normal
        ' space.
        If e.KeyChar = "　" Then        '全角スペースを押下した場合
            e.Handled = True            'イベント終了

            Dim ev As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtDenNo.Name
                    txtDenNo_KeyDown(sender, ev)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' 伝票Noキー押下
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown

        Dim objFK03Data As New List(Of FK03Prd.ProductionRecord)

        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                ' Validation runs first so a typed number is resolved, or cleared, before the code
                ' decides whether to open the list. Because Validating resets Modified, the later
                ' focus-leave Validating does nothing for the same text.
                Call txtDenNo_Validating(sender, Nothing)
                If Trim(txtDenNo.Text) = "" Then
                    '一覧へ

                    Dim intRet As Integer = FK03Prd.ShowSansyo(Me, objFK03Data, False, False, FK03Prd.genmFK03PrdInitialCond_LogData.Include, "", False)
                    ' Brings this form back to the front after the lookup window closes.
                    FK01_FncToTopGamen(Me.Handle, "")
                    If intRet = 0 Then

                        ' On success only the first returned row is used to fill the slip number,
                        ' data number and product labels.
                        With objFK03Data(0)
                            txtDenNo.Text = .DEN_NO             '伝票№
                            ' Clearing Modified stops Validating from looking up the number again
                            ' that was just filled from the list.
                            txtDenNo.Modified = False
                            m_nDataNo = .DATA_NO
                            lblKanseihinCd.Text = .KANSEIHIN_CD
                            lblKanseihinNm.Text = .KANSEIHIN_NM1 + " " + .KANSEIHIN_KIKAKU
                        End With
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
                ' History is shown for both a typed and a list-selected number; a box left empty
                ' shows nothing.
                If Trim(txtDenNo.Text) <> "" Then SubModeRirekiDsp()

            Case Keys.Space, _
            Keys.F4         'F4キー(一覧へ)
                'F4押下チェック
                If txtDenNo.ReadOnly = True Then Exit Sub
                e.Handled = True

                Dim intRet As Integer = FK03Prd.ShowSansyo(Me, objFK03Data, False, False, FK03Prd.genmFK03PrdInitialCond_LogData.Include, "", False)
                FK01_FncToTopGamen(Me.Handle, "")
                If intRet = 0 Then

                    With objFK03Data(0)
                        txtDenNo.Text = .DEN_NO             '伝票№
                        txtDenNo.Modified = False
                        m_nDataNo = .DATA_NO
                        lblKanseihinCd.Text = .KANSEIHIN_CD
                        lblKanseihinNm.Text = .KANSEIHIN_NM1 + " " + .KANSEIHIN_KIKAKU
                    End With
                    m_bAutoDenpyoBox = True
                    ' Unlike the Enter path, history here is shown only when a row was actually
                    ' chosen from the list.
                    SubModeRirekiDsp()

                Else
                    m_bAutoDenpyoBox = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' 伝票№バリデーション
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDenNo.Validating

        Dim strErrMsg As String = ""
        Dim intRet As Integer
        Dim objFK03Data As New List(Of FK03Prd.ProductionRecord)

        ' Does nothing unless the text changed since the last lookup, so repeated calls for the
        ' same text are cheap and silent.
        If txtDenNo.Modified = True Then
            If txtDenNo.Text <> "" Then
                intRet = FK03Prd.GetDenpyoLstWithLog(txtDenNo.Text, objFK03Data, strErrMsg)
                If intRet = 0 Then
                    Dim intPos As Integer = 0
                    ' With one match intPos stays 0. With several, ShowSansyoForDenNo is given the
                    ' list and intPos, and the row at intPos afterwards fills the fields.
                    If 1 < objFK03Data.Count Then
                        Call ShowSansyoForDenNo(objFK03Data, intPos)
                    End If
                    With objFK03Data(intPos)
                        ' The box is rewritten with the number as stored in the returned row,
                        ' replacing the typed text.
                        txtDenNo.Text = .DEN_NO             '伝票№
                        m_nDataNo = .DATA_NO
                        lblKanseihinCd.Text = .KANSEIHIN_CD
                        lblKanseihinNm.Text = .KANSEIHIN_NM1 + " " + .KANSEIHIN_KIKAKU
                    End With

                Else
                    ' Any non-zero lookup result clears the number, data number and labels, so no
                    ' stale product stays on screen.
                    txtDenNo.Text = ""
                    m_nDataNo = 0
                    lblKanseihinCd.Text = ""
                    lblKanseihinNm.Text = ""

                    ' Return code 15 clears the fields without a message; every other failure
                    ' shows the text GetDenpyoLstWithLog returned.
                    If intRet <> 15 Then
                        Dim TitleStr = "生産更新履歴照会"
                        System.Windows.Forms.MessageBox.Show(strErrMsg, _
                                                            TitleStr, _
                                                            MessageBoxButtons.OK, _
                                                            MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                txtDenNo.Text = ""
                m_nDataNo = 0
                lblKanseihinCd.Text = ""
                lblKanseihinNm.Text = ""
            End If

            ' Reset on every branch, so the same text is not validated twice.
            txtDenNo.Modified = False

        End If

    End Sub

#End Region

#Region "スプレッドイベント"
    ''' <summary>
    ''' 使用可・不可状態が変わった時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MainSpread.EnabledChanged

    End Sub

    ''' <summary>
    ''' スプレッドがフォーカスを受け取る時
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub spd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MainSpread.GotFocus

        ' Shows the grid's description line when it gains focus, the same way NrmCtl_GotFocus does
        ' for the slip box and function buttons.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

#End Region

#Region "移動ボタンイベント"
    Private Sub btnMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        ' All four navigation buttons share one handler. The Ctrl+arrow shortcuts in the form's
        ' KeyDown call the same SubMoveBtnSyori, so both paths behave alike.
        SubMoveBtnSyori(sender)
    End Sub
#End Region


#Region "コントロールの標準プロパティ設定処理"
    ''' <summary>
    ''' 各コントロールの標準的なプロパティ設定を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        ' The spec title text comes from a global, so every screen using gstrKIKAKU_TITLE shows
        ' the same caption.
        lblKikaku_Title.Text = gstrKIKAKU_TITLE
        ' The key, header and body groups are each passed to InitChildCtrlAllowDrop separately.
        InitChildCtrlAllowDrop(New Control() {grpKey})                  'キー項目行
        InitChildCtrlAllowDrop(New Control() {grpHd})                   'ヘッダー項目行
        InitChildCtrlAllowDrop(New Control() {grpBd})                   'ボディー項目行

    End Sub
#End Region

#Region "スプレッドコントロール関連処理"
    ''' <summary>
    ''' スプレッドのスタイル作成
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Starts as a failure code, so an early jump to SpdMakeNamedStyle_Err or an exception
        ' returns -255 and only a full run returns 0.
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Each helper returns 0 on success; the first non-zero result jumps past the remaining
            ' styles and leaves PO_ErrMsg as that helper set it.
            If AddNamedStyle_CheckBox(MainSpread, C_STYLENAME_CHK, PO_ErrMsg, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo SpdMakeNamedStyle_Err
            If AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo SpdMakeNamedStyle_Err
            If AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_DateTime(MainSpread, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo SpdMakeNamedStyle_Err

            ' The money style allows values from -99999999999 to 99999999999 and passes 0 as the
            ' third argument. The quantity and price styles below take that argument from globals
            ' instead.
            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo SpdMakeNamedStyle_Err

            ' Differs from the INTEGER style only in its eighth argument (False instead of True)
            ' and LeadingZero.No.
            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999, 999999999, False, PO_ErrMsg, False, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo SpdMakeNamedStyle_Err

            If AddNamedStyle_Currency(MainSpread, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo SpdMakeNamedStyle_Err

            RtnSts = 0

        Catch ex As Exception
            Dim objSF As StackFrame = New StackTrace().GetFrame(0)
            ' Exceptions do not reach the error label by GoTo; they fall through to it after the
            ' Catch, with RtnSts still at -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objSF.GetMethod().ReflectedType.ToString & vbNewLine & objSF.GetMethod().Name

        End Try

SpdMakeNamedStyle_Err:

        Return RtnSts

    End Function
#End Region

End Class
