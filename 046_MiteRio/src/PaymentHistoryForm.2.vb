' Builds a form that looks up and shows the update history for a slip number entered by hand or
' picked from a search dialog. The constructor builds the spread styles and columns. Load then
' restores the window placement from the ini file and reads the startup parameters to choose quick
' display or key-input mode. The slip textbox, its dropdown, Space, full-width space, F4 and Enter
' all lead to the same search or validation path. That path fills m_nDataNo and the two lblSirsk
' labels before the history is displayed. Ctrl+arrow keys and the four move buttons share
' SubMoveBtnSyori, and closing saves the window placement for the next Load.
Imports CALBETOR_FKCOM.FKCOM_CLS
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel

Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 1セル目（見た目上）の日付列の背景色
    ''' </summary>
    Private m_SpdRowBakcColor_Upper As Color = gcolorLightBlue

    ''' <summary>
    ''' 2セル目（見た目上）の日付列の背景色
    ''' </summary>
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    ''' <summary>
    ''' 伝票番号入力後に自動的に伝票検索ボックスを起動するか否か
    ''' </summary>
    Private m_bAutoDenpyoBox As Boolean = False

    ''' <summary>
    ''' 現在表示している請求先の履歴の内、何行目を示しているか
    ''' </summary>
    Private m_nDataNo As Integer = 0

    ''' <summary>
    ''' JS0R011からの呼び出し元ハンドル値
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

#Region "スタイル名定数"
    ''************************************************************************************************
    '' 機能      : スタイル名定数
    '' 返り値    : なし
    '' 機能説明  : スタイル名定数
    '' 備考      :
    ''************************************************************************************************
#End Region


    ''' <summary>
    ''' Each setup step reports through strErr_Msg and leaves the Try on failure. Finally then shows
    ''' whatever message was collected and sets the dialog result to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErr_Msg As String = ""                                       'エラーMSG

        Try

            ' Copies the title label into the caption so the window bar and the on-form title
            ' match.
            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""

            '初期処理
            'ノーマルコントロールプロパティ設定
            SetNrmCtlProperty()

            'スプレッドの名前付きスタイル生成
            '------------エラー処理------------
            If SpdMakeNamedStyle(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            'スプレッドプロパティ情報作成
            '------------エラー処理------------
            If SetSpdInfo(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                ' Hides the spread column whose position SetSpdInfo stored for field index 8, so
                ' it must run after SetSpdInfo has filled m_SpdInfo. When FK01.gunyMIHARAI_OPTION
                ' is Ari, the column keeps its default visibility.
                spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = False
            End If

            ' Created only after every earlier step succeeded, because a failed step leaves the
            ' Try before this line.
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method under the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErr_Msg <> "" Then
                MessageBox.Show(strErr_Msg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller of the constructor see that the form could not be set up.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 表示されている伝票の履歴
    ''' </summary>
    Private m_Rireki As New List(Of PaymentHeader)

    ''' <summary>
    ''' Public entry point that lets code outside the class raise AfterBgwKick, passing this form as
    ''' the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' Runs the startup steps in order, and any step not returning RTN_OK stops the sequence. In
    ''' that case bCompleted stays False, and Finally switches to MyMode.InitErr before showing the
    ''' message.
    ''' </summary>
    Private Sub FRM_DR81_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErr_Msg As String = ""                                       'エラーMSG
        Dim strWork As String = ""                                          'WORK
        Dim bCompleted As Boolean = False

        Try

            'アクティブ画面のGamenNoをチェック（起動していれば起動している画面をアクティブにする）
            '------------エラー処理------------
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr_Msg) < RTN_OK Then
                ' This check stops only on a result below RTN_OK, whereas the later steps stop on
                ' any result other than RTN_OK.
                Exit Try
            End If
            '------------エラー処理------------

            'ショートカットキー設定
            If SetShortcutsAll(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If

            If DispSetting_By_DenpyoKinou(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If

            '伝票情報パネルを折りたたむ
            If ShrinkHeaderPanel(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If

            'スプレッド初期化
            '------------エラー処理------------
            If SpdInitialize(strErr_Msg) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '画面の位置とサイズを復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = RTN_OK _
                    AndAlso IsNumeric(strWork) Then

                ' FormClosing stores CInt(WindowState), so the value traces as follows. A form
                ' closed as Normal saves 0 and reaches Case Else, which restores the saved bounds.
                ' A saved 1 keeps the designer bounds, and a saved 2 maximizes.
                Select Case CInt(strWork)
                    Case 1  'Normal
                    Case 2  'Maximum
                        Me.WindowState = FormWindowState.Maximized
                    Case Else

                        ' Each bound is read on its own, so a missing or non-numeric key leaves
                        ' only that one value at its default.
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = RTN_OK _
                                AndAlso IsNumeric(strWork) Then

                            Me.Left = CInt(strWork)

                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = RTN_OK _
                                AndAlso IsNumeric(strWork) Then

                            Me.Top = CInt(strWork)

                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = RTN_OK _
                                AndAlso IsNumeric(strWork) Then

                            Me.Width = CInt(strWork)

                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = RTN_OK _
                                AndAlso IsNumeric(strWork) Then

                            Me.Height = CInt(strWork)

                        End If

                End Select

            End If

            ' Bold and non-bold copies of the first-move button's font are kept in fields, keeping
            ' its family and size.
            m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)

            m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not FontStyle.Bold)

            ' Clears the slip number, data number and the lblSirsk display before the start mode
            ' is chosen.
            m_nDataNo = 0
            txtDenNo.Text = ""
            lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            lblSirskNm.Text = ""

            '起動元画面ハンドル（追加引数1）、追加引数2にデータNoがあれば伝票の参照から（FkHb_D81S.exe）クイック表示、なければ支払Noの入力から
            If FK01.gstrAddParam.Length >= 2 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            ' The startup parameters are read by position. A numeric value at index 1 becomes the
            ' caller handle used by FormClosing. A numeric value at index 2 starts quick display
            ' for that data number: for example "1234" there calls SubModeQuickDsp(1234).
            ' Otherwise the form waits for key input.
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
            Else
                SubModeKeyInp()
            End If

            ' Set only after every step passed, so any early Exit Try or exception leaves it
            ' False.
            bCompleted = True
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If bCompleted = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If strErr_Msg <> "" Then
                ' Shows the form first so the error box appears over a visible window even when
                ' loading failed.
                MyBase.Show()
                MessageBox.Show(strErr_Msg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form doubles as a busy indicator, switching on the wait cursor and the
    ''' progress animation; re-enabling turns both off.
    ''' </summary>
    Private Sub FRM_DR81_001_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            'フォーム上の全コントロールの操作が可能
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            'フォーム上の全コントロールの操作が無効
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Up, Ctrl+Left, Ctrl+Right and Ctrl+Down act as the first, previous, next and last
    ''' buttons, but only while that button is enabled. Focus moves to the button before
    ''' SubMoveBtnSyori runs, so the result matches a click.
    ''' </summary>
    Private Sub FRM_DR81_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                '上部移動
                If e.Control And btnMoveFirst.Enabled Then

                    ' Marks the key as consumed once a shortcut is taken.
                    e.Handled = True

                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)

                End If

            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then

                    e.Handled = True

                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)

                End If

            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then

                    e.Handled = True

                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)

                End If

            Case Keys.Down
                '下部移動
                If e.Control And btnMoveLast.Enabled Then

                    e.Handled = True

                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Logs the end, closes the search child and writes the placement that Load reads back. It then
    ''' brings the caller window to the front when a handle was given. Any exception is swallowed so
    ''' the form still closes.
    ''' </summary>
    Private Sub FRM_DR81_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            FK01.FK01_WriteOpeLog("終了", "")

            ' 参照子画面終了
            FK03Sha.EndSansyo()

            ' The state and bounds are saved as they are at closing, including the bounds of a
            ' maximized window.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))

            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' A zero handle means no caller was passed at startup, so no window is brought
            ' forward.
            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the real dropdown and replays it as an F4 key, so the dropdown button opens the same
    ''' search dialog as F4.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening

        e.Cancel = True

        Dim eKeyDwnArgs = New KeyEventArgs(Keys.F4)

        If CType(sender, Control).Name = txtDenNo.Name Then
            '伝票検索
            txtDenNo_KeyDown(sender, eKeyDwnArgs)
        End If

    End Sub

    ''' <summary>
    ''' Every listed control shows its explanation text by control name; -1, -1 passes no cell
    ''' position.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
            txtDenNo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus,
            btnMoveLast.GotFocus, btnMoveNext.GotFocus,
            btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus,
            btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where attached by AddHandler. It does nothing while a
    ''' custom dropdown is open, so Enter can pick an item. Otherwise Enter moves focus forward, and
    ''' Shift+Enter moves it back, wrapping and entering nested controls.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs)
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            'ドロップダウン中は何もしない
            Exit Sub
        End If

        '選択イベント
        Select Case e.KeyCode
            Case Keys.Enter
                'エンター   
                e.Handled = True
                Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
            Case Else

        End Select

    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNo.KeyPress

        ' A full-width space is not typed into the box. It is replayed as the Space key, which
        ' opens the search dialog.
        If CStr(e.KeyChar) = "　" Then

            e.Handled = True

            Dim eKeyDwnArgs = New KeyEventArgs(Keys.Space)

            If CType(sender, Control).Name = txtDenNo.Name Then
                '伝票検索
                txtDenNo_KeyDown(sender, eKeyDwnArgs)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter first runs validation to resolve a typed number. An empty box then opens the search
    ''' dialog, and the history is shown when a number is present. F4 and Space open the dialog
    ''' unless the box is read-only, and on a pick they show the history directly.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown

        Dim arrStMst As New List(Of FK03Sha.PaymentSlipRow)
        Dim intRet As Integer

        '選択イベント
        Select Case e.KeyCode
            Case Keys.Enter
                'エンター  
                e.Handled = True

                'フォーカスが外れたときのイベントを呼び出す
                txtDenNo_Validating(sender, Nothing)

                '伝票番号が空であれば、伝票検索を呼び出す
                If Trim(txtDenNo.Text) = "" Then

                    'マスタ呼び出し
                    intRet = FK03Sha.ShowSansyo(Me, arrStMst, False, False, FK03Sha.genmFK03ShaInitialCond_LogData.Include)
                    '最前面画面を再設定
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If intRet = RTN_OK Then
                        ' Only the first returned row is used to fill the slip number, data
                        ' number, code and name.
                        With arrStMst(0)
                            txtDenNo.Text = CStr(.SlipNo)
                            ' Clearing Modified stops the next Validating from looking the number
                            ' up again and overwriting m_nDataNo.
                            txtDenNo.Modified = False

                            Me.m_nDataNo = .DATA_NO

                            lblSirskCd.Text = .SIRSK_CD
                            ' The name is shown as its two parts joined by one space.
                            lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                        End With

                        ' Records whether the last search dialog produced a row.
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If

                End If

                ' Also reached after Validating resolved a typed number; if validation cleared the
                ' box, no history is shown.
                If Trim(txtDenNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If

            Case Keys.F4, Keys.Space
                If Not txtDenNo.ReadOnly Then

                    e.Handled = True

                    intRet = FK03Sha.ShowSansyo(Me, arrStMst, False, False, FK03Sha.genmFK03ShaInitialCond_LogData.Include)
                    '最前面画面を再設定
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If intRet = RTN_OK Then
                        txtDenNo.Text = CStr(arrStMst(0).SlipNo)
                        txtDenNo.Modified = False

                        Me.m_nDataNo = arrStMst(0).DATA_NO

                        With arrStMst(0)
                            lblSirskCd.Text = .SIRSK_CD
                            lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                        End With

                        m_bAutoDenpyoBox = True
                        SubModeRirekiDsp()
                    Else
                        m_bAutoDenpyoBox = False
                    End If

                End If
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Works only when the text was edited. A typed number is looked up; when several rows match,
    ''' ShowSansyoForDenNo receives the list and index, and the row at index fills the fields. On
    ''' failure, every field is cleared, and a message box appears unless the result is 15.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As CancelEventArgs) Handles txtDenNo.Validating

        Dim strErr_Msg As String = ""
        Dim intRet As Integer
        Dim SyaDataList As New List(Of FK03Sha.PaymentSlipRow)

        If txtDenNo.Modified = True Then
            '伝票番号に変更があれば

            If txtDenNo.Text <> "" Then
                '入力あり

                intRet = FK03Sha.GetDenpyoLstWithLog(CInt(txtDenNo.Text), SyaDataList, strErr_Msg)

                If intRet = RTN_OK Then
                    ' Starts at the first row, which is used directly when exactly one row comes
                    ' back.
                    Dim index As Integer = 0

                    'データが複数あった
                    If SyaDataList.Count > 1 Then
                        ShowSansyoForDenNo(SyaDataList, index)
                    End If

                    With SyaDataList(index)
                        '通常入力モード

                        txtDenNo.Text = CStr(.SlipNo)

                        m_nDataNo = .DATA_NO

                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2

                    End With

                Else

                    ' A failed lookup clears the number, data number and both labels, so no stale
                    ' history can be opened.
                    txtDenNo.Text = ""

                    m_nDataNo = 0
                    lblSirskCd.Text = ""
                    lblSirskNm.Text = ""

                    If intRet <> 15 Then
                        MessageBox.Show(strErr_Msg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                End If

            Else
                '入力なし
                txtDenNo.Text = ""

                m_nDataNo = 0
                lblSirskCd.Text = ""
                lblSirskNm.Text = ""

            End If

            ' Reset even after a failure, so leaving the box again without an edit skips the
            ' lookup.
            txtDenNo.Modified = False

        End If

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where attached by AddHandler; it shows the
    ''' explanation text by control name like the other controls.
    ''' </summary>
    Private Sub spd1_GotFocus(sender As Object, e As EventArgs)

        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    ''' <summary>
    ''' The four buttons share the same movement routine as the Ctrl+arrow shortcuts.
    ''' </summary>
    Private Sub btnMove_Click(sender As Object, e As EventArgs) _
            Handles btnMoveFirst.Click, btnMovePrevious.Click,
            btnMoveLast.Click, btnMoveNext.Click

        SubMoveBtnSyori(CType(sender, Button))

    End Sub

    ''' <summary>
    ''' This override and those for F7 to F11 are empty, so those keys do nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' F6 resets the whole screen through SubModeInit.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        'すべてクリア
        SubModeInit()

    End Sub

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

    ''' <summary>
    ''' Sets up drop handling for the child controls of the three group boxes grpKey, grpHd and
    ''' grpBd.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        '初期処理
        'ノーマルコントロールにドロップイベントを設定
        InitChildCtrlAllowDrop(grpKey)
        InitChildCtrlAllowDrop(grpHd)
        InitChildCtrlAllowDrop(grpBd)

    End Sub

    ''' <summary>
    ''' スプレッド用の名前付きスタイルを作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ取得用</param>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 unless every style is added, and the first failing helper leaves its
        ' message in PO_ErrMsg. The amount style allows plus or minus 99999999999 with 0 decimals,
        ' and the integer style plus or minus 999999999. The three remaining number styles take
        ' their decimal digits from global settings.
        SpdMakeNamedStyle = -255
        Try

            PO_ErrMsg = ""

            '------------エラー処理------------
            If AddNamedStyle_CheckBox(Spreadsheet, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Text(Spreadsheet, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Text(Spreadsheet, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Text(Spreadsheet, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_DateTime(Spreadsheet, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Currency(Spreadsheet, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Currency(Spreadsheet, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Currency(Spreadsheet, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Currency(Spreadsheet, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            '------------エラー処理------------
            If AddNamedStyle_Currency(Spreadsheet, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> RTN_OK Then
                Exit Try
            End If
            '------------エラー処理------------

            SpdMakeNamedStyle = RTN_OK

        Catch ex As Exception
            ' Builds the same message format as the constructor and Load: the exception text, then
            ' this class and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

End Class
