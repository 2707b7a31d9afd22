' Drives a form for looking up the update history of a quote (見積) by quote number. The constructor
' sets up the controls and the spreadsheet styles. Load then fetches the currency list, prepares
' the display, restores the window position from the INI file, clears the key fields, and enters
' either quick-display mode or key-input mode, depending on the launch parameters. In the
' quote-number box, Enter validates the typed number and Space, F4 or the drop-down button opens
' the search dialog; each path fills the customer and tax labels and m_nDataNo before the history
' view is shown. Closing saves the window geometry and brings the calling window back to the
' front.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Data.SqlClient

Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001

    Private m_SpdRowBakcColor_Upper As Color = FK01.gcolorLightBlue '奇数行背景色
    Private m_SpdRowBakcColor_Lower As Color = Color.White          '偶数行背景色
    ''' <summary>
    ''' Set True when a quote was picked from the search dialog and False when that dialog returns
    ''' without a pick; typing a number and validating it leaves this flag unchanged.
    ''' </summary>
    Private m_bAutoDenpyoBox As Boolean = False '伝票入力ボックスでの入力により起動か

    ''' <summary>
    ''' Holds MDATA_NO of the quote now shown in txtMitNo; 0 means none, and it is reset to 0 on
    ''' Load and whenever validation clears the box.
    ''' </summary>
    Private m_nDataNo As Integer = 0                    '見積データ№
    ''' <summary>
    ''' Taken from the second launch parameter; any nonzero value makes FormClosing bring that
    ''' window to the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0        '呼出元フォームハンドル

    ''' <summary>
    ''' Filled during Load by FK25_SetTukaLst; a return code of 15 from that call means the currency
    ''' master is empty.
    ''' </summary>
    Private m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)      '通貨リスト
    Private m_Rireki As New List(Of typHd)

#Region "フォームロード・クローズ処理"
    ''' <summary>
    ''' Any failure message is left in strMsg and shown in Finally, which also sets DialogResult to
    ''' Abort; m_clsToksk is created only when both spreadsheet setup steps return 0.
    ''' </summary>
    Public Sub New()


        ' Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Try
            ' フォームにタイトルを反映
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            SetNrmCtlProperty()

            ' Exit Sub inside Try still runs Finally, so the helper's message in strMsg is shown
            ' before construction ends.
            If SpdMakeNamedStyle(strMsg) <> 0 Then Exit Sub

            If SetSpdInfo(strMsg) <> 0 Then Exit Sub

            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the class
            ' and method where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each setup step returns nonzero on failure and exits; because bMode is then still False,
    ''' Finally switches to InitErr mode and shows any message, even on those early exits.
    ''' </summary>
    Private Sub FRM_DR01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intRet As Integer
        Dim strMsg As String = ""
        Dim strTmp As String = ""
        Dim bMode As Boolean = False

        Try
            'アクティブページ更新
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg)
            ' Only a negative result stops the load here, while the other steps stop on any
            ' nonzero value.
            If intRet < 0 Then Exit Sub

            intRet = SetShortcutsAll(strMsg)
            ' A nonzero Integer converts to True, so any error code from SetShortcutsAll ends the
            ' load.
            If intRet Then Exit Sub

            '通貨リスト取得
            intRet = MDL_FK25.FK25_SetTukaLst(m_TukaLst, 0, strMsg, Nothing)
            If intRet Then
                ' Code 15 replaces the helper's message with a fixed one saying the currency
                ' master has no rows; other codes keep the helper's message.
                If intRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            '伝票入力機能名を設定
            intRet = DispSetting_By_DenpyoKinou(strMsg)
            If intRet <> 0 Then Exit Sub

            '明細を縮小表示
            intRet = ShrinkHeaderPanel(strMsg)
            If intRet <> 0 Then Exit Sub

            intRet = SpdInitialize(strMsg)
            If intRet <> 0 Then Exit Sub

            'スクリーンサイズを設定
            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp)
            If intRet = 0 Then
                If IsNumeric(strTmp) Then
                    Select Case CInt(strTmp)
                        Case FormWindowState.Minimized
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            'ノーマルの場合、（親）フォームの位置とサイズを設定
                            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp)
                            If intRet = 0 Then
                                If IsNumeric(strTmp) Then
                                    Me.Left = CInt(strTmp)
                                End If
                            End If
                            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp)
                            If intRet = 0 Then
                                If IsNumeric(strTmp) Then
                                    Me.Top = CInt(strTmp)
                                End If
                            End If
                            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp)
                            If intRet = 0 Then
                                If IsNumeric(strTmp) Then
                                    Me.Width = CInt(strTmp)
                                End If
                            End If
                            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp)
                            If intRet = 0 Then
                                If IsNumeric(strTmp) Then
                                    Me.Height = CInt(strTmp)
                                End If
                            End If
                    End Select
                End If
            End If

            '(ボールド/非ボールド)フォントを準備
            m_fntBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            ' And Not clears the bold bit of the button font, so this font is non-bold whether
            ' the button font is bold or regular.
            m_fntUnBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not FontStyle.Bold)

            ' The key fields and labels are cleared before the mode is chosen, so both modes start
            ' from an empty quote selection.
            m_nDataNo = 0
            txtMitNo.Text = ""
            txtMitNo.Modified = False

            lblJyuRelayFl.Visible = False

            lblTokskCd.Text = ""
            m_Toksk.Initialize(False)
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""

            lblZeiKbn.Text = ""

            '起動元画面ハンドル（追加引数1）、追加引数2にデータNoがあれば伝票の参照から（FkHb_D01S.exe）クイック表示、なければ見積Noの入力から
            If FK01.gstrAddParam.Length >= 2 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
            Else
                SubModeKeyInp()
            End If

            '初期化完了
            bMode = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If Not bMode Then
                ' This runs on every early Exit Sub as well as on exceptions, because bMode
                ' becomes True only after the last step.
                SubChangeMode(MyMode.InitErr)
            End If

            If strMsg <> "" Then
                ' The form is shown first so the message box appears over a visible window while
                ' Load is still running.
                Me.Show()
                MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Code that disables the form during long work gets the wait cursor and the progress
    ''' animation; re-enabling the form removes both.
    ''' </summary>
    Private Sub FRM_DR01_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            'フォームがアクティブになったらプログレスバーを非表示
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            'フォームが無効になったらプログレスバーを表示
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+Up, Left, Right and Down map to the first, previous, next and last buttons. They act
    ''' only when the button is enabled, move focus to it, and then run the same routine as a click.
    ''' </summary>
    Private Sub FRM_DR01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If e.Control Then
                    If btnMoveFirst.Enabled Then
                        e.Handled = True
                        btnMoveFirst.Focus()
                        SubMoveBtnSyori(btnMoveFirst)
                    End If
                End If
            Case Keys.Left
                If e.Control Then
                    If btnMovePrevious.Enabled Then
                        e.Handled = True
                        btnMovePrevious.Focus()
                        SubMoveBtnSyori(btnMovePrevious)
                    End If
                End If
            Case Keys.Right
                If e.Control Then
                    If btnMoveNext.Enabled Then
                        e.Handled = True
                        btnMoveNext.Focus()
                        SubMoveBtnSyori(btnMoveNext)
                    End If
                End If
            Case Keys.Down
                If e.Control Then
                    If btnMoveLast.Enabled Then
                        e.Handled = True
                        btnMoveLast.Focus()
                        SubMoveBtnSyori(btnMoveLast)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Logs the exit, ends the search helper and saves the geometry. Any exception is swallowed so
    ''' that closing is never blocked.
    ''' </summary>
    Private Sub FRM_DR01_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            FK01.FK01_WriteOpeLog("終了", "")
            FK03Mit.EndSansyo()

            'フォームの位置とサイズを記録
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' Any nonzero handle counts as True here; the handle is converted to an IntPtr to
            ' raise the caller's window.
            If m_Yobidasimoto_Handle Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "コントロールイベント処理"
    ''' <summary>
    ''' The built-in drop-down is cancelled and replaced by a synthetic F4 key, so the drop-down
    ''' button opens the same search dialog as F4.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtMitNo.DropDownOpening
        e.Cancel = True

        Dim evtKey As New KeyEventArgs(Keys.F4)

        If CType(sender, Control).Name = txtMitNo.Name Then
            txtMitNo_KeyDown(sender, evtKey)
        End If
    End Sub
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles txtMitNo.GotFocus, _
                                                                            btnF5.GotFocus, _
                                                                            btnF6.GotFocus, _
                                                                            btnF7.GotFocus, _
                                                                            btnF8.GotFocus, _
                                                                            btnF9.GotFocus, _
                                                                            btnF10.GotFocus, _
                                                                            btnF11.GotFocus, _
                                                                            btnF12.GotFocus, _
                                                                            btnMoveFirst.GotFocus, _
                                                                            btnMovePrevious.GotFocus, _
                                                                            btnMoveLast.GotFocus, _
                                                                            btnMoveNext.GotFocus, _
                                                                            btnMemo.GotFocus
        ' This one shared handler lets each listed control show its help text, keyed by the
        ' control's name.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub
    ''' <summary>
    ''' Enter on the memo button moves focus forward, or backward with Shift, instead of clicking.
    ''' This is skipped while a custom drop-down is open, so the key goes to the drop-down.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles btnMemo.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
        End Select
    End Sub
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMitNo.KeyPress
        Dim evtKey As KeyEventArgs

        ' A full-width space (U+3000) typed from the IME is swallowed and handled as the Space
        ' key, so it opens the search dialog just as a half-width space does.
        If e.KeyChar = "　" Then
            e.Handled = True
            evtKey = New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtMitNo.Name Then
                txtMitNo_KeyDown(sender, evtKey)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter runs validation and, if needed, the search dialog; Space and F4 open the search dialog
    ''' directly. Either way, a chosen quote fills the labels and then opens the history view.
    ''' </summary>
    Private Sub txtMitNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMitNo.KeyDown
        Dim typList As New List(Of FK03Mit.gtypFK03Mit) '見積レコードリスト
        Dim intRet As Integer

        Select Case e.KeyCode
            Case Keys.Return
                GoTo L_Validate
            Case Keys.Space, Keys.F4
                If txtMitNo.ReadOnly = False Then
                    e.Handled = True
                    ' A return of 0 means a quote was chosen, and that quote is typList(0).
                    intRet = FK03Mit.ShowSansyo(Me, typList, FK03Mit.genmFK03MitStateBit.Any, FK03Mit.genmFK03InitialCond_JyuRelayFl.Any, False, False, FK03Mit.genmFK03MitInitialCond_LogData.Include)
                    ' Brings this form back to the front after the search dialog closes.
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If intRet = 0 Then  '見積が存在
                        txtMitNo.Text = typList.Item(0).MIT_NO
                        txtMitNo.Modified = False

                        m_nDataNo = typList.Item(0).MDATA_NO

                        With typList.Item(0)
                            lblJyuRelayFl.Visible = .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari

                            lblTokskCd.Text = .TOKSK_CD
                            lblTokskNm1.Text = .TOKSK_NM1
                            lblTokskNm2.Text = .TOKSK_NM2

                            Call SetZeiKbnText(.TAX_PROC_FL)
                        End With

                        m_bAutoDenpyoBox = True

                        Call SubModeRirekiDsp()
                    Else    '見積が存在しない
                        m_bAutoDenpyoBox = False
                    End If
                    Exit Sub
                End If
        End Select

        ' Keys other than Enter, Space and F4 pass through, and so do Space and F4 when the box is
        ' read-only.
        Exit Sub
L_Validate:
        e.Handled = True
        ' Calls the Validating logic directly with Nothing; the handler does not read its
        ' arguments, so it looks up the typed number only when the text was modified.
        txtMitNo_Validating(sender, Nothing)

        ' If the box is still empty after validation, either because it was blank or because the
        ' lookup failed, the search dialog is offered instead.
        If Trim(txtMitNo.Text) = "" Then
            intRet = FK03Mit.ShowSansyo(Me, typList, FK03Mit.genmFK03MitStateBit.Any, FK03Mit.genmFK03InitialCond_JyuRelayFl.Any, False, False, FK03Mit.genmFK03MitInitialCond_LogData.Include)
            FK01.FK01_FncToTopGamen(Me.Handle, "")
            If intRet = 0 Then
                With typList.Item(0)
                    txtMitNo.Text = .MIT_NO
                    txtMitNo.Modified = False

                    m_nDataNo = .MDATA_NO

                    lblJyuRelayFl.Visible = .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari

                    lblTokskCd.Text = .TOKSK_CD
                    lblTokskNm1.Text = .TOKSK_NM1
                    lblTokskNm2.Text = .TOKSK_NM2

                    SetZeiKbnText(.TAX_PROC_FL)

                End With
                m_bAutoDenpyoBox = True
            Else
                m_bAutoDenpyoBox = False
            End If
        End If

        ' The history view opens only if a quote number ended up in the box; otherwise Enter does
        ' nothing more.
        If Trim(txtMitNo.Text) = "" Then
        Else
            e.Handled = True
            Call SubModeRirekiDsp()
        End If
    End Sub
    Private Sub txtMitNo_Validating(sender As Object, e As CancelEventArgs) Handles txtMitNo.Validating
        Dim strMsg As String = ""
        Dim typList As New List(Of FK03Mit.gtypFK03Mit) '見積レコードリスト
        Dim intRet As Integer

        ' Only edited text is looked up, so leaving the box unchanged does not repeat the database
        ' query.
        If txtMitNo.Modified Then
            If txtMitNo.Text <> "" Then
                ' Fetches the records for the typed number, including log data.
                intRet = FK03Mit.GetDenpyoLstWithLog(txtMitNo.Text, typList, strMsg)

                '成功か？
                If intRet = 0 Then
                    ' The index starts at 0, so with one match the first record is used; with
                    ' several, ShowSansyoForMitNo is given the list and the index to choose with.
                    Dim lngNdx As Integer = 0
                    If typList.Count > 1 Then
                        ShowSansyoForMitNo(typList, lngNdx)
                    End If

                    With typList.Item(lngNdx)
                        ' The box is rewritten with the stored MIT_NO, so the displayed number
                        ' matches the record exactly.
                        txtMitNo.Text = .MIT_NO
                        txtMitNo.Modified = False
                        m_nDataNo = .MDATA_NO

                        lblJyuRelayFl.Visible = .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari

                        lblTokskCd.Text = .TOKSK_CD
                        lblTokskNm1.Text = .TOKSK_NM1
                        lblTokskNm2.Text = .TOKSK_NM2

                        SetZeiKbnText(.TAX_PROC_FL)

                    End With

                Else
                    ' On any lookup failure, every key field is cleared and m_nDataNo returns to
                    ' 0, leaving no stale quote selected.
                    txtMitNo.Text = ""
                    m_nDataNo = 0

                    lblJyuRelayFl.Visible = False

                    lblTokskCd.Text = ""
                    lblTokskNm1.Text = ""
                    lblTokskNm2.Text = ""

                    lblZeiKbn.Text = ""

                    ' Code 15 is not reported; any other failure code shows the helper's message.
                    If intRet <> 15 Then
                        '0件の場合はそもそも起きえないが
                        MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                End If
            Else
                txtMitNo.Text = ""
                m_nDataNo = 0

                lblJyuRelayFl.Visible = False

                lblTokskCd.Text = ""
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""

                lblZeiKbn.Text = ""

            End If
            ' Resetting Modified stops the next Validating event from querying the same text
            ' again.
            txtMitNo.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the memo dialog modally, disposes it, and moves focus to the next control.
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click
        Dim strMsg As String = ""
        Dim wfrmMemo As FRM_DR01_002 = Nothing    'メモ
        Try
            wfrmMemo = New FRM_DR01_002()
            wfrmMemo.ShowDialog(Me)
            wfrmMemo.Dispose()
            wfrmMemo = Nothing
            Me.SelectNextControl(btnMemo, True, True, True, True)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' The form is non-Nothing here only if an exception occurred before it was released.
            ' The nested Try keeps a failed Dispose from replacing the original message.
            If Not (wfrmMemo Is Nothing) Then
                Try
                    wfrmMemo.Dispose()
                    wfrmMemo = Nothing
                Catch ex As Exception
                End Try
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same modal show, dispose and refocus pattern as btnMemo_Click, using the
    ''' shipping-style dialog.
    ''' </summary>
    Private Sub btnShipVia_Click(sender As Object, e As EventArgs) Handles btnShipVia.Click
        Dim strMsg As String = ""
        Dim wfrmShipVia As FRM_DR01_003 = Nothing   '荷姿情報
        Try
            wfrmShipVia = New FRM_DR01_003()
            wfrmShipVia.ShowDialog(Me)
            wfrmShipVia.Dispose()
            wfrmShipVia = Nothing
            Me.SelectNextControl(btnShipVia, True, True, True, True)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If Not (wfrmShipVia Is Nothing) Then
                Try
                    wfrmShipVia.Dispose()
                    wfrmShipVia = Nothing
                Catch ex As Exception
                End Try
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same modal show, dispose and refocus pattern as btnMemo_Click, using the vessel
    ''' dialog.
    ''' </summary>
    Private Sub btnVessel_Click(sender As Object, e As EventArgs) Handles btnVessel.Click
        Dim strMsg As String = ""
        Dim wfrmVessel As FRM_DR01_004 = Nothing  '船便情報
        Try
            wfrmVessel = New FRM_DR01_004()
            wfrmVessel.ShowDialog(Me)
            wfrmVessel.Dispose()
            wfrmVessel = Nothing
            Me.SelectNextControl(btnVessel, True, True, True, True)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If Not (wfrmVessel Is Nothing) Then
                Try
                    wfrmVessel.Dispose()
                    wfrmVessel = Nothing
                Catch ex As Exception
                End Try
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged

    End Sub
    Private Sub spd1_GotFocus(sender As Object, e As EventArgs) Handles spd1.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub
    ''' <summary>
    ''' All four navigation buttons share SubMoveBtnSyori, the same routine the Ctrl+arrow shortcuts
    ''' call.
    ''' </summary>
    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles btnMoveFirst.Click,
                                                                        btnMovePrevious.Click,
                                                                        btnMoveNext.Click,
                                                                        btnMoveLast.Click
        SubMoveBtnSyori(CType(sender, Button))
    End Sub

#End Region
#Region "オーバーライドメソッド"
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' F6 returns the screen to its initial state.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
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
#End Region
#Region "ローカルメソッド"
    ''' <summary>
    ''' Applies the shared document-number format and IME mode to the quote box, limits it to 9
    ''' characters, and then enables drag-and-drop on the drop-downs inside grpKey.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtMitNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        Call InitChildCtrlAllowDrop(grpKey)

    End Sub
    ''' <summary>
    ''' Walks each given container recursively. A Ctl_GcColorText whose first side button is visible
    ''' gets AllowDrop on its drop-down, and Panels and GroupBoxes that have children are searched
    ''' in turn. Other container types are not descended into.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        For ii As Integer = 0 To PI_Container.Length - 1
            For Each subCtrl As Control In PI_Container(ii).Controls
                Select Case True
                    Case TypeOf subCtrl Is Ctl_GcColorText
                        With CType(subCtrl, Ctl_GcColorText)
                            If .SideButtons.Count > 0 Then
                                ' The Boolean Visible is compared with 0; True converts to a
                                ' nonzero value, so this test means the first side button is
                                ' visible.
                                If .SideButtons(0).Visible <> 0 Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With

                    Case TypeOf subCtrl Is Panel, TypeOf subCtrl Is GroupBox
                        If subCtrl.HasChildren Then
                            Call InitChildCtrlAllowDrop(subCtrl)
                        End If
                End Select
            Next
        Next

    End Sub

#End Region


End Class
