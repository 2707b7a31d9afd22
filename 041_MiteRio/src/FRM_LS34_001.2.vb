' Restores the window placement and the preview choice from this program's INI section, then
' prepares the spread, permission lookups for the two programs it can launch, a default period and
' the code-range controls. On Load it either stays in initial mode or, when started with seven
' extra parameters, copies them into the conditions and runs the search at once. On closing it
' writes the same INI keys back, so the key names read in the constructor and written in
' FormClosing must match. Errors in the constructor and Load are gathered into msg and shown in
' each Finally block.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic
Imports System.Text

Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    ''//**************************************************************************
    ''// ID

#Region "	フォーム定数／変数定義	"
    ''//**************************************************************************
    ''// 呼び出すプログラムの権限
    ''// 呼び出すプログラムの起動パス
    Private m_prtJoken As New StringBuilder

#End Region

#Region "	初期処理	"
    ''//**************************************************************************
    ''// 機能      : フォームロード処理
    ''// 返り値    : なし
    ''// 機能説明  :
    ''//**************************************************************************
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        'InitializeComponent() は、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim msg As String = ""
        Dim IniAns As String = ""

        Try
            ' コントロール共通の初期化
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Placement is used only when WindowState was read and is not empty. Maximized
            ' restores just the state. A saved Minimized restores nothing, so the form opens at
            ' its designer size. Any other state applies each of the four saved sizes separately,
            ' and a missing key is skipped. A non-numeric value makes CInt throw, which the Catch
            ' turns into a message and an aborted form.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", IniAns) = 0 And IniAns <> "" Then
                If IniAns = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf IniAns <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", IniAns) = 0 And IniAns <> "" Then Me.Width = CInt(IniAns)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", IniAns) = 0 And IniAns <> "" Then Me.Height = CInt(IniAns)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", IniAns) = 0 And IniAns <> "" Then Me.Top = CInt(IniAns)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", IniAns) = 0 And IniAns <> "" Then Me.Left = CInt(IniAns)
                End If
            End If

            ' Preview defaults to on, and only an explicit "0" turns it off, matching the "1"/"0"
            ' written in FormClosing.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", IniAns) = 0 And IniAns = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' 様式修正する為、テンプレートファイル名取得
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '***********************
            '***条件変数初期化
            '***********************
            Call m_Joken.Initialize()

            ' 画面レイアウトの設定値読込処理
            ReadIni()

            ' コントロールをあるべき画面サイズに調整
            Me.pnl1.SendToBack()
            ' The order of these SendToBack calls sets the z-order, which WinForms uses when it
            ' lays out the docked panels, so reordering them changes the layout.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            ' スプレッドの初期設定
            If SetSpdDefine() <> 0 Then
                ' The form is flagged Abort and the rest of the setup is skipped; msg is still
                ' empty here, so Finally shows no message.
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            ' 権限取得＆プログラムの起動パス取得
            If FK01.FK01_GetKengen(C_SIRINP_PGID, gstrInpMan, m_nKyokaKbn_SirInp, msg) <> 0 Then
                ' Exiting leaves the remaining setup undone; if the lookup put text in msg,
                ' Finally shows it and aborts the form.
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)
            If FK01.FK01_GetKengen(C_SHAINP_PGID, gstrInpMan, m_nKyokaKbn_ShaInp, msg) <> 0 Then
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SHAINP_EXENAME, m_exePath_ShaInp)

            ' Uses the first day of the current month in yyyyMMdd with invariant formatting, e.g.
            ' in March 2024 this gives "20240301".
            txtKikanFr.Text = Now().ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The period end is made from the same month with day "99", e.g. "20240399", and
            ' passed to Com06_99toDD.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            txtSihskCdFr.Text = ""
            ' CdCheck runs after each clear so anything it derives from the code is refreshed for
            ' the empty value.
            txtSihskCdFr.CdCheck()
            txtSihskCdTo.Text = ""
            txtSihskCdTo.CdCheck()
            txtSihskCdFr.m_SeqSansyoGamen = True
            txtSihskCdTo.m_SeqSansyoGamen = True

            txtSirskCdFr.Text = ""
            txtSirskCdFr.CdCheck()
            txtSirskCdTo.Text = ""
            txtSirskCdTo.CdCheck()

            ' The payee range is enabled either way; only the supplier range depends on the saved
            ' flag, and when the flag is off that range is made read-only and its codes and names
            ' are cleared.
            If m_Joken.chkSirsk_Out = True Then
                chkSirsk_Out.Checked = True
                txtSihskCdFr.Enabled = True
                txtSihskCdTo.Enabled = True

                txtSirskCdFr.ReadOnly = False
                txtSirskCdTo.ReadOnly = False
            Else
                chkSirsk_Out.Checked = False
                txtSihskCdFr.Enabled = True
                txtSihskCdTo.Enabled = True

                txtSirskCdFr.ReadOnly = True
                txtSirskCdFr.Text = ""
                lblSirskRmFr.Text = ""

                txtSirskCdTo.ReadOnly = True
                txtSirskCdTo.Text = ""
                lblSirskRmTo.Text = ""
            End If

            ' コンボセット
            FK04_SetCombo_Jigyou(True, msg, cboSirJigyou)
            ' Selects the business entry that matches the saved SirJigyouCd.
            FK04_GetComboSelectIndex(cboSirJigyou, m_Joken.SirJigyouCd, True, -1, 0)

            ' Seven parameters means the form was started from another program; element 6 chooses
            ' the tax method ("0" gives index 0, the same index used for Denpyo below), and Load
            ' maps the same element into m_Joken.
            If gstrAddParam.Length = 7 Then
                If gstrAddParam(6) = "0" Then
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If

            ElseIf m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                cboZeiSyutuHou.SelectedIndex = 0
            Else
                cboZeiSyutuHou.SelectedIndex = 1
            End If

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and method.
            Dim st As New System.Diagnostics.StackTrace()

            msg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                ' Any collected error is shown and the form is flagged Abort so the caller can
                ' close it.
                MessageBox.Show(msg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_LS34_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String = ""

        Try
            ' アクティブプログラム更新
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, msg) < 0 Then
                ' A negative result stops Load before shortcuts and mode are set; msg, if filled,
                ' is shown in Finally.
                Exit Sub
            End If

            '************ｼｮｰﾄｶｯﾄｷｰ設定
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 外部から起動された場合
            If gstrAddParam.Length = 7 Then
                ' Element 2 goes into both ends of the payee range, limiting the search to that
                ' single payee; elements 3 and 4 give the period.
                txtSihskCdFr.Text = gstrAddParam(2)
                txtSihskCdFr.CdCheck()
                txtSihskCdTo.Text = gstrAddParam(2)
                txtSihskCdTo.CdCheck()

                txtKikanFr.Text = gstrAddParam(3)
                txtKikanTo.Text = gstrAddParam(4)

                ' The word "Blank" stands for an empty business code, since it is given as a
                ' parameter.
                If gstrAddParam(5) = "Blank" Then
                    m_Joken.SirJigyouCd = ""
                Else
                    m_Joken.SirJigyouCd = gstrAddParam(5)
                End If

                If gstrAddParam(6) = "0" Then
                    m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo
                Else
                    m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou
                End If

                ' Init mode is set first so the search starts from the initial state;
                ' btnSearch_Click gets Nothing for both arguments, so it must not rely on them.
                SubChangeMode(MyMode.Init)
                btnSearch_Click(Nothing, Nothing)

            Else
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()

            msg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetFrame(0).GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failed Load leaves the form in InitErr mode.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

#End Region

#Region "終了処理	"
    ''//**************************************************************************
    ''// 機能      : フォーム終了処理
    ''// 返り値    :
    ''// 機能説明  :
    ''//**************************************************************************
    Private Sub FRM_LS34_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' 操作履歴
        FK01_WriteOpeLog("終了", "")

        ' フォーム位置・サイズを保存する
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' These sizes are saved in every state, but the constructor reads them back only when the
        ' saved state is neither Maximized nor Minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' PG固有のフォーム定義保存
        Call WriteIni()
    End Sub
#End Region


    Private Sub FRM_LS34_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a drop-down list is open or the form is disabled, so a search cannot
        ' start in the middle of another action.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' F1 runs the same handler as the search button.
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
End Class
