' Sets up a search-and-print form, keeps its window layout and preview choice in the per-program
' ini file, and maps F1 to search. The constructor restores size, position and preview from the
' ini file, then ReadIni runs, then it defines the spreadsheet, fills the combo boxes and sets
' defaults for dates, sort and filters. FormClosing writes the same ini keys back. Errors in the
' constructor and in Load are collected into one message and shown in Finally.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Imports CASTCommon
Imports CASTCommon.Lightning
Imports FKCommon
Imports FKCommon.ClsComFunc
Imports FKDatabase
Imports FKReport

Partial Public Class FRM_DL18_001
    Inherits MiteRio.FRM_COM01_001

#Region "List定義"

#End Region

#Region "宣言"

    ''' <summary>
    ''' Two slots for the print-on checkboxes: index 0 is chkInsatuOn_Sei and index 1 is
    ''' chkInsatuOn_Hikae, assigned in the constructor so both can be handled in a loop.
    ''' </summary>
    Dim m_chkInsatuOn(1) As Ctl_ColorCheck

    ''' <summary>
    ''' These start as empty strings rather than Nothing, so they can be compared and concatenated
    ''' without null checks.
    ''' </summary>
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""

#End Region

    '******************************************************************************
    '機能：フォームロード前
    '
    '返り：なし
    '
    '機能：
    '
    '備考：
    '
    '******************************************************************************
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' 「請求書」　クラス初期化
        Dim strMsg As String = ""
        ' Reused as the output buffer for each Com05_IniGet call, so each read is trusted only
        ' when it returns 0 and the value is non-empty.
        Dim strTmp As String = ""

        ' Failures are turned into strMsg. Finally then shows the message and sets DialogResult to
        ' Abort, which also happens after an early Exit Sub.
        Try

            Me.Text = Me.lblFrmTitle.Text

            '大枠を隠しておいて起動中の姿まで表示させない

            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' FormClosing stores the window state as CInt of FormWindowState, so a maximized
            ' window reads back as "2" and is compared here through CStr.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 _
                And strTmp <> "" Then
                If strTmp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strTmp = CStr(FormWindowState.Minimized) Then
                Else
                    ' Size and position are restored only for the Normal state. A saved Minimized
                    ' state restores nothing, so the form does not open minimized.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 _
                        And strTmp <> "" Then
                        ' The ini string is converted to an Integer implicitly. A non-numeric
                        ' value throws and is reported through Catch.
                        Me.Width = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 _
                        And strTmp <> "" Then
                        Me.Height = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 _
                        And strTmp <> "" Then
                        Me.Top = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 _
                        And strTmp <> "" Then
                        Me.Left = strTmp
                    End If
                End If
            End If


            ' Preview defaults to on, and only an explicit "0" turns it off. This matches the
            ' "1"/"0" values that FormClosing writes.
            chkPreview.Checked = True
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTmp)
            If strTmp = "0" Then
                chkPreview.Checked = False
            End If

            'Excelテンプレート名称
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            m_chkInsatuOn(0) = chkInsatuOn_Sei
            m_chkInsatuOn(1) = chkInsatuOn_Hikae

            ' The shared conditions are reset before ReadIni runs, so stored settings are applied
            ' on top of fresh defaults.
            MDL_DL18_Main.m_Joken.Initialize()

            Call ReadIni()

            '自動起動設定
            If GetC12Program("DL18", strMsg) <> 0 Then
                ' Exit Sub inside Try still runs Finally, so a message set by GetC12Program is
                ' shown and the form is aborted.
                Exit Sub
            End If

            'FarPointの表示設定の関係上ちらつきの防止を行う
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            ' The spreadsheet stays hidden while it is being defined, to avoid flicker.
            Me.spdBody.Visible = False
            Me.spdBody.Dock = DockStyle.Fill

            'スプレッドシートの定義
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            Call FK04.FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            ' Selects the entry that matches gstrInpJigyou in the combo box just filled.
            Call FK04.FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, -1, 0)

            '締日付

            If Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", strTmp) = 0 _
            And strTmp <> "" Then
                ' The closing date is read from the FRM_LU10_001 section, so it is shared with
                ' that form. When it is missing, "yyyyMM" followed by "99" is passed to
                ' Com06_99toDD to get the month end.
                Me.txtSimeDate.Text = strTmp
            Else
                'iniファイルから取れなかった場合は月末を入れる
                Me.txtSimeDate.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            Me.chkOnlyPreSimeToksk.Checked = True
            Me.rdoHakkoYet.Checked = True

            ' The invariant culture keeps the date in Gregorian yyyyMMdd digits whatever the
            ' user's locale.
            Me.txtHakkoYmd.Text = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

            With Me.cboSort
                .Items.Clear()
                ' Each item carries an enmSort value, so the chosen sort is read by value rather
                ' than by list position.
                .AddList("請求先コード順", MDL_DL18_001.enmSort.SeqskCd)
                .AddList("請求先カナ順", MDL_DL18_001.enmSort.SeqskKm)
                .SelectedIndex = 0
            End With

            Me.txtSeqskCdFr.Text = ""
            Call Me.txtSeqskCdFr.CdCheck()

            ' 入金G
            Me.cboNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, strMsg, Me.cboNyukinGrpKbn)
            ' Setting SelectedIndex to 0 assumes the fill added at least one item. An empty list
            ' throws, and the error is reported through Catch.
            Me.cboNyukinGrpKbn.SelectedIndex = 0

            '***START 2015/05/28***
            'ウェブレポートのオプションがついている時のみ見える状態にしておく
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' With the web-report option, the link checkbox appears unchecked and F7 becomes
                ' the upload button.
                Me.chkWRRenkei.Visible = True
                Me.chkWRRenkei.Enabled = True
                Me.chkWRRenkei.Checked = False

                Me.btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                Me.btnF7.Enabled = True
            Else
                Me.chkWRRenkei.Visible = False
                Me.chkWRRenkei.Enabled = False
                Me.chkWRRenkei.Checked = False

                ' Without the option, F7 has no caption and is disabled.
                Me.btnF7.Text = ""
                Me.btnF7.Enabled = False
            End If
            '***END 2015/05/28***

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stCurrent As StackFrame = st.GetFrame(0)
            ' Frame 0 is the method building this message, so the text names that method rather
            ' than the exact line that threw.
            strMsg = ex.Message & vbNewLine & vbNewLine & stCurrent.GetMethod().ReflectedType.ToString & vbNewLine & stCurrent.GetMethod.Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    '******************************************************************************
    '機能：画面ロード
    '
    '返り：なし
    '
    '機能：
    '
    '備考：
    '
    '******************************************************************************
    Private Sub FRM_DL18_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""

        ' Initial mode is set only after the active program is registered; if registration fails,
        ' the method stops before shortcuts and mode are set.
        Try

            'フォーム初期処理
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                'エラー表示は内部でされています。
                Exit Sub
            End If

            'ショートカットキー設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stCurrent As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & stCurrent.GetMethod().ReflectedType.ToString & vbNewLine & stCurrent.GetMethod.Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' After any error, the screen switches to the error mode instead of the normal
                ' initial mode.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    Private Sub FRM_DL18_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Call FK01_WriteOpeLog("終了", "")

        ' The same key names are read back by the constructor, so the two places must use matching
        ' names.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Counterpart to the ReadIni call in the constructor.
        Call WriteIni()

    End Sub

    Private Sub FRM_DL18_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F1 is ignored while a custom drop-down is open, so the key does not start a search from
        ' an open list.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.F1
                    ' The search handler is called with Nothing for both arguments, so it must not
                    ' depend on sender or e.
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)
            End Select
        End If

    End Sub

End Class
