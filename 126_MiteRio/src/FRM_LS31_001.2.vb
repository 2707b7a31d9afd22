' Shows the supplier ledger screen. The constructor restores window placement and the preview flag
' from the ini file, initializes m_Joken, calls ReadIni, defines the spreadsheet, reads permission
' levels and executable paths for three related input programs, and then copies m_Joken values and
' default period dates into the controls. Load registers the active program and, when exactly
' eight launch parameters are present, overwrites the search conditions with them and runs the
' search at once. Closing writes the window placement and preview choice back to the ini file and
' calls WriteIni. F1 starts the same search as the search button.
Option Explicit On
Option Strict On

Imports System
Imports System.Windows.Forms
Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.FK03
Imports MiteRio.FK04
Imports MiteRio.FKDef
Imports MiteRio.MDL_LS31_Main
Imports MiteRio.MDL_LS31_Spd
Imports MiteRio.MyMessage
Imports MiteRio.Com06

Imports VBReport.Document.Utilities

''' <summary>
'''仕入先元帳画面
''' </summary>
''' <remarks></remarks>
Partial Public Class FRM_LS31_001
    Inherits MiteRio.FRM_COM01_001


    Private m_prtJoken As StringBuilder = New StringBuilder

    ' Excelテンプレートファイル名

    Public Sub New()


        MyBase.New()

        ' この呼び出しは、Windows フォーム開発時に必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strWindowState As String = ""

        Try

            'タイトル設定
            Me.Text = lblFrmTitle.Text

            '画面を隠す
            pnl1.Visible = False

            'フォームをコントロールいっぱいに広げる
            pnl1.Dock = DockStyle.Fill

            ' A setting is applied only when Com05_IniGet returns 0 and gives a non-empty value.
            ' strWindowState is reused as the buffer for every key, so each read overwrites the
            ' last. The state is stored as the enum's number, so Maximized is compared as "2".
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState) = 0 And strWindowState <> "" Then

                If strWindowState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWindowState <> CStr(FormWindowState.Minimized) Then
                    '通常時のサイズ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState) = 0 And strWindowState <> "" Then
                        ' CInt throws on a non-numeric ini value. The Catch turns that into the
                        ' message and the Abort result.
                        Me.Width = CInt(strWindowState)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Height = CInt(strWindowState)
                    End If
                    ' The stored size and position are read only for a normal window, because
                    ' FormClosing saves Width and Height even while the form is maximized.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Top = CInt(strWindowState)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Left = CInt(strWindowState)
                    End If

                End If
            End If


            ' Preview stays on unless the ini value is exactly "0", which matches the "1"/"0" pair
            ' that FormClosing writes.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWindowState) = 0 And strWindowState = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'Excelテンプレート名
            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"


            m_Joken.Initialize()

            'iniからパラメータ読み込み
            ReadIni()

            ' The order of these three calls sets the z-order, leaving pnlTitle furthest back and
            ' pnl1 nearest the front of the three. Docked controls are laid out starting from the
            ' back.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'Browse用スプレッドを非表示にする
            spdMain.Visible = False


            'フォームをコントロールいっぱいに広げる
            spdMain.Dock = DockStyle.Fill

            'スプレッド定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so the form is only marked Abort.
                Me.DialogResult = DialogResult.Abort
                ' Returning from inside Try still runs Finally. Because strMsg is empty there, no
                ' second message is shown.
                Return
            End If

            '許可区分(仕入先入力)取得
            If FK01_GetKengen(C_SIRINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_SirInp, strMsg) <> 0 Then
                ' When the lookup fails, Return leaves through Finally, which shows strMsg if the
                ' call filled it and sets Abort. The remaining permission lookups are skipped.
                Return
            End If
            'フルパス取得
            Com05_PathBuild(FK01.gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)

            '許可区分(工事入力)取得
            If FK01_GetKengen(C_KEIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_KeiInp, strMsg) <> 0 Then
                Return
            End If
            'フルパス取得
            Com05_PathBuild(FK01.gstrExeDirNm, C_KEIINP_EXENAME, m_exePath_KeiInp)

            '許可区分(社員マスタ)取得
            If FK01_GetKengen(C_SHAINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_ShaInp, strMsg) <> 0 Then
                Return
            End If
            'フルパス取得
            Com05_PathBuild(FK01.gstrExeDirNm, C_SHAINP_EXENAME, m_exePath_ShaInp)

            ' The start date is the first day of the current month in yyyyMMdd form. The invariant
            ' culture keeps the digits independent of the user's calendar settings.
            txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            ' The year and month of the start date plus "99" are passed to Com06_99toDD, and its
            ' result becomes the end date.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) + "99")



            'Ｆｒ
            txtSihskCdFr.Text = ""
            txtSihskCdFr.CdCheck()
            'Ｔｏ
            txtSihskCdTo.Text = ""
            txtSihskCdTo.CdCheck()

            'コントロール間連携
            txtSihskCdFr.m_SeqSansyoGamen = True
            txtSihskCdTo.m_SeqSansyoGamen = True

            txtSirskCdFr.Text = ""
            txtSirskCdFr.CdCheck()
            'Ｔｏ
            txtSirskCdTo.Text = ""
            txtSirskCdTo.CdCheck()

            chkGenKin.Checked = m_Joken.GenkinSir
            chkKaiKake.Checked = m_Joken.KaikakeSir
            chkMaeHarai.Checked = m_Joken.MaeHaraiSir

            ' Both branches leave the Sihsk range enabled. Only the Sirsk range switches between
            ' editable and read-only, and its codes and name labels are cleared when it is turned
            ' off.
            If m_Joken.chkSirsk_Out = True Then
                chkSirsk_Out.Checked = True
                '仕入先コントロール使用可
                txtSihskCdFr.Enabled = True
                txtSihskCdTo.Enabled = True
                txtSirskCdFr.ReadOnly = False
                txtSirskCdTo.ReadOnly = False
            Else
                chkSirsk_Out.Checked = False
                '仕入先コントロール使用不可
                txtSihskCdFr.Enabled = True
                txtSihskCdTo.Enabled = True
                txtSirskCdFr.ReadOnly = True
                txtSirskCdFr.Text = ""
                lblSirskRmFr.Text = ""
                txtSirskCdTo.ReadOnly = True
                txtSirskCdTo.Text = ""
                lblSirskRmTo.Text = ""
            End If
            '事業所
            FK04_SetCombo_Jigyou(True, strMsg, cboSirJigyou)
            ' The combo must be filled before the saved office code can be matched to an entry.
            FK04_GetComboSelectIndex(
                CObj(cboSirJigyou),
                m_Joken.SirJigyouCd)
            '出力方法
            If gstrAddParam.Length = 8 Then
                ' Eight launch parameters mean the screen was opened by another program. Index 7
                ' "0" picks entry 0 (Denpyo), and any other value picks entry 1. Without
                ' parameters, the value comes from m_Joken in the same way.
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
            ' Frame 0 of a new StackTrace is the running method, so the message ends with this
            ' class and method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is only recorded as the form's result here and does not close the form.
                Me.DialogResult = DialogResult.Abort

            End If
        End Try

    End Sub

    Private Sub FRM_LS31_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            'ログ（アクティブになったPG)
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Return
            End If
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1)


            ' Index 2 fills both ends of the supplier range, so the search covers that one
            ' supplier. Indexes 3 and 4 give the period.
            If gstrAddParam.Length = 8 Then
                'Ｆｒ
                txtSihskCdFr.Text = gstrAddParam(2)
                txtSihskCdFr.CdCheck()
                'Ｔｏ
                txtSihskCdTo.Text = gstrAddParam(2)
                txtSihskCdTo.CdCheck()
                '期間
                txtKikanFr.Text = gstrAddParam(3)
                txtKikanTo.Text = gstrAddParam(4)
                '支払区分
                If gstrAddParam(5) = "1" Then
                    chkKaiKake.Checked = True
                    chkMaeHarai.Checked = False
                    chkGenKin.Checked = False
                ElseIf gstrAddParam(5) = "0" Then
                    chkMaeHarai.Checked = True
                    chkKaiKake.Checked = False
                    chkGenKin.Checked = False
                Else
                    chkGenKin.Checked = True
                    chkKaiKake.Checked = False
                    chkMaeHarai.Checked = False

                End If

                ' The literal "Blank" stands for an empty office code. These m_Joken updates come
                ' after the constructor has already set the combos from m_Joken.
                If gstrAddParam(6) = "Blank" Then
                    m_Joken.SirJigyouCd = ""
                Else
                    m_Joken.SirJigyouCd = gstrAddParam(6)
                End If

                If gstrAddParam(7) = "0" Then
                    m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo
                Else
                    m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou
                End If

                '画面モード設定（初期）
                SubChangeMode(MyMode.Init)

                'F1ボタン押下（検索）
                btnSearch_Click(Nothing, Nothing)

            Else
                '画面モード設定（初期）
                SubChangeMode(MyMode.Init)

            End If


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '画面モード設定（初期表示エラー時）
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub


    Private Sub FRM_LS31_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        ' CStr stores the WindowState enum as its number, which is the format the constructor
        ' compares against.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call WriteIni()

    End Sub

    ''' <summary>
    ''' キーイベント(KeyDown)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_LS31_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ''コンボボックス表示中の場合は、処理を行わない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            '使用可の場合以外は何もしない
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                ' Handled stops F1 from being processed further once it has started the search.
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub


End Class
