' Runs the setup and teardown of the 得意先元帳 screen. The constructor first restores the window
' state, size, position and preview flag from the program's INI file. It then initializes m_Joken,
' calls ReadIni, builds the spread and checks permissions for the two programs whose exe paths it
' stores, and only after that fills the period, customer-range, department and tax-method controls
' from m_Joken. On Load, an 8-element gstrAddParam overrides those conditions and a search runs at
' once. FormClosing writes the geometry, the preview flag and the conditions back, so the next
' launch reopens the same way.
Imports MiteRio.CND
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports VBReport.Document
Imports VBReport.Shared
Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

    '---------------------------------------------------------------------------------

    Dim m_prtJoken As New System.Text.StringBuilder()

    '---------------------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' Holds any error text. A permission check or the Catch can fill it, and the Finally block
        ' shows it and marks the form Abort.
        Dim strRtn As String = ""
        ' Reused as the read buffer for every INI key, not only WindowState.
        Dim strWindowState As String = ""

        InitializeComponent()

        Try

            'ヘッダタイトル 
            Me.Text = lblFrmTitle.Text

            '-------------------------------------------------------------
            'パネル位置指定
            '-------------------------------------------------------------
            pnl1.Visible = False

            pnl1.Dock = DockStyle.Fill


            '-------------------------------------------------------------
            'ステート設定
            '-------------------------------------------------------------
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState) = 0 And strWindowState <> "" Then

                ' The INI holds the numeric enum value written in FormClosing, and VB converts it
                ' when comparing. "2" maximizes, "0" restores the saved size and position, and "1"
                ' (minimized) restores nothing.
                If strWindowState = System.Windows.Forms.FormWindowState.Maximized Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strWindowState <> System.Windows.Forms.FormWindowState.Minimized Then

                    ' Each geometry key is applied only when its read returns 0 and the value is
                    ' non-empty. The string is converted implicitly to an integer.
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Width = strWindowState
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Height = strWindowState
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Top = strWindowState
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Left = strWindowState
                    End If

                End If

            End If

            'プレビューチェック
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWindowState) = 0 And strWindowState = "0" Then
                ' Only an explicit "0" unchecks preview. A missing key or any other value leaves
                ' it checked.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルテンプレート名
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            ' Initialize and ReadIni run before any control below is seeded from m_Joken, so this
            ' order must stay.
            m_Joken.Initialize()

            '初期情報読込 
            Call ReadIni()

            'パネル・フッダー最背面化 
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'SPREAD
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill


            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so the form is only marked Abort.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                ' Returns right after SetSpdDefine fails, so the permission checks and default
                ' values below are skipped.
                Exit Sub
            End If


            '-------------------------------------------------------------
            '権限チェック 
            '-------------------------------------------------------------
            If FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strRtn) <> 0 Then
                ' A failed permission lookup ends the constructor early, leaving the later
                ' defaults unset. Any text it put in strRtn is shown by Finally.
                Exit Sub
            End If
            ' The sales-input exe path is built only after its permission level has been read.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)
            If FK01.FK01_GetKengen(C_NYKINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_NykInp, strRtn) <> 0 Then
                ' Same early exit for the deposit-input permission check.
                Exit Sub
            End If
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NYKINP_EXENAME, m_exePath_NykInp)



            '期間初期表示
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            ' From is the first day of the current month. To passes the same yyyyMM plus "99" to
            ' Com06_99toDD.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) + "99")

            '売掛前受現金チェック初期値
            chkUriKake.Checked = m_Joken.UrikakeUri
            chkMaeUke.Checked = m_Joken.MaeukeUri
            chkGenkin.Checked = m_Joken.GenkinUri
            txtSeqskCdFr.Text = ""
            ' CdCheck runs on each code box right after it is cleared.
            txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = ""
            txtSeqskCdTo.CdCheck()
            txtSeqskCdFr.m_SeqSansyoGamen = True
            txtSeqskCdTo.m_SeqSansyoGamen = True
            txtTokskCdFr.Text = ""
            txtTokskCdFr.CdCheck()
            txtTokskCdTo.Text = ""
            txtTokskCdTo.CdCheck()

            '得意先
            If m_Joken.chkToksk_Out = True Then
                chkToksk_Out.Checked = True
                txtSeqskCdFr.Enabled = True
                txtSeqskCdTo.Enabled = True
                txtTokskCdFr.ReadOnly = False
                txtTokskCdTo.ReadOnly = False
            Else
                chkToksk_Out.Checked = False
                txtSeqskCdFr.Enabled = True
                txtSeqskCdTo.Enabled = True
                txtTokskCdFr.ReadOnly = True
                txtTokskCdFr.Text = ""
                lblTokskRmFr.Text = ""
                txtTokskCdTo.ReadOnly = True
                txtTokskCdTo.Text = ""
                lblTokskRmTo.Text = ""
            End If

            Call FK04_SetCombo_Jigyou(True, strRtn, cboTokJigyou)
            ' The combo is filled first and then selected by the saved department code.
            Call FK04_GetComboSelectIndex(cboTokJigyou, m_Joken.TokJigyouCd)

            ' A length of 8 marks a launch with parameters, and element 7 chooses the tax method.
            ' "0" selects index 0, anything else selects index 1. Otherwise, Denpyo in m_Joken
            ' maps to index 0.
            If gstrAddParam.Length = 8 Then
                If gstrAddParam(7) = "0" Then
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If
            Else
                If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' constructor.
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                     sf.GetMethod().Name
            ' Leaves the Catch. Finally still runs and shows the message.
            Exit Try

        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller see that setup failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub
    '---------------------------------------------------------------------------------
    ''' <summary>
    ''' 画面 Load処理
    ''' </summary>
    Private Sub FRM_LU31_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strRtn As String = ""

        Try
            'アクティブPGを更新 
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, strRtn) < 0 Then Exit Sub

            'アクセラレータ設定
            Call SetShortcuts(Me, GcShortcut1)

            ' Parameter layout: 2 is one customer code used for both ends of the range, 3 and 4
            ' are the period, 5 picks the payment types, 6 is the department and 7 is the tax
            ' method.
            If gstrAddParam.Length = 8 Then
                txtSeqskCdFr.Text = gstrAddParam(2)
                txtSeqskCdFr.CdCheck()
                txtSeqskCdTo.Text = gstrAddParam(2)
                txtSeqskCdTo.CdCheck()
                txtKikanFr.Text = gstrAddParam(3)
                txtKikanTo.Text = gstrAddParam(4)

                ' "1" keeps only 売掛 and "0" keeps only 前受. Any other value checks all three boxes.
                If gstrAddParam(5) = "1" Then
                    chkUriKake.Checked = True
                    chkMaeUke.Checked = False
                    chkGenkin.Checked = False
                ElseIf gstrAddParam(5) = "0" Then
                    chkMaeUke.Checked = True
                    chkUriKake.Checked = False
                    chkGenkin.Checked = False
                Else
                    chkUriKake.Checked = True
                    chkMaeUke.Checked = True
                    chkGenkin.Checked = True
                End If

                If gstrAddParam(6) = "Blank" Then
                    ' The literal "Blank" stands for an empty department code. The combo was
                    ' already selected from m_Joken in the constructor, before this assignment.
                    m_Joken.TokJigyouCd = ""
                Else
                    m_Joken.TokJigyouCd = gstrAddParam(6)
                End If

                '課税区分取得
                If gstrAddParam(7) = "0" Then
                    m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo
                Else
                    m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou
                End If

                ' The mode is set to Init before the automatic search, so the search starts from
                ' the initial screen state.
                SubChangeMode(MyMode.Init)

                ' Runs the search at once with the parameter conditions. The handler is called
                ' with Nothing for sender and e.
                btnSearch_Click(Nothing, Nothing)
            Else
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                     sf.GetMethod().Name
            Exit Try

        Finally

            If strRtn <> "" Then
                MessageBox.Show(strRtn, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any error, the screen moves to InitErr instead of the normal mode.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub
    '---------------------------------------------------------------------------------
    ''' <summary>
    ''' 画面 FormClosing処理
    ''' </summary>
    Private Sub FRM_LU31_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '履歴書き込み 
        FK01.FK01_WriteOpeLog("終了", "")

        'ステート書込 
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' Saved as numbers that the constructor reads back and converts.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        'プレビューチェック
        If chkPreview.Checked Then
            ' "1" and "0" match the constructor's test, where only "0" unchecks preview.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Saves the search conditions after the window state has been written.
        WriteIni()

    End Sub
    '---------------------------------------------------------------------------------
    ''' <summary>
    ''' KeyDown処理
    ''' </summary>
    Private Sub FRM_LU31_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'コンボボックスがドロップダウン状態なら何もしない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' Keys are ignored while a dropdown is open, so F1 and similar keys go to the list.
            Exit Sub
        End If

        If Me.Enabled = False Then
            ' A disabled form ignores shortcuts, for example while a search has it locked.
            Exit Sub

        End If

        Select Case e.KeyCode

            Case Keys.F1
                '　検索ボタン
                e.Handled = True
                ' F1 runs the same path as the search button and marks the key as handled.
                btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub
    '---------------------------------------------------------------------------------
    ''' <summary>
    ''' 詳細条件　ボタン押下処理
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim frmSyosai As FRM_LU31_002 = Nothing
        Dim strRtn As String = ""

        Try

            ' The detail-condition dialog is created new on each click.
            frmSyosai = New FRM_LU31_002

            ' Only OK reruns the search. Cancel or close leaves the current result as it is.
            If frmSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            Call Me.btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                     sf.GetMethod().Name

            ' Restores Enabled and the cursor in case the exception left the form in a busy state.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Try

        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is disposed in Finally, so this happens on success, on cancel and after
            ' an error.
            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If

        End Try

    End Sub

End Class
