' Main menu form that decides which program-launch controls are shown, starts the chosen program
' as a separate process, and manages two side panels that widen and narrow the window. On load it
' reads the program table (m_dsPg) through MDL_Main.ReadC12_PROGRAM, and then SetSyoriBtn and
' SetSyoriBtn_Saiki set each control's visibility from the Tag it holds as a program ID. Clicking
' any launch control sends its Tag to btnSyori_Click. That handler brings an already running copy
' to the front, or registers the ID with FK01_FncEntry_PGID and starts "FkHb_<ID>.exe".
' C_npnlDocWidth and C_npnlInfoWidth hold the panel widths that the toggle and information code
' add to or take from the form width, and mstrPgid records a registration that must be cleared if
' the launch fails.
Imports MiteRio.FK01
Imports System.Text

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "クラス数変数宣言"

    '未払オプション対象のプログラムID
    Private m_mihaPgID As New List(Of String) From {"LS33", "LS34", "F51"}
    'FB引落入金オプション対象のプログラムID
    Private m_fbHikiNyuOpPgID As New List(Of String) From {"D73", "C21", "F52"}
    'Web帳票オプション対象のプログラムID
    Private m_fbWebReportOpPgID As New List(Of String) From {"F92", "F93"}

#End Region

    ''' <summary>
    ''' Captures the designer widths of the two side panels before the Load handler sets them to 0.
    ''' btnUriDoc_Click and TsutiKousin later reopen the panels to exactly these widths and add the
    ''' same amounts to the form width.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        C_npnlDocWidth = pnlDoc.Width
        C_npnlInfoWidth = pnlInfoMain.Width
    End Sub

#Region "メニュー画面ロード処理"

    ''' <summary>
    ''' メニュー画面ロード
    ''' </summary>
    ''' <param name="sender">フォームオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub frmSysMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every early Exit Sub below leaves any message a callee wrote into this ByRef string, and
        ' the Finally block shows it. The callers therefore do not show errors themselves.
        Dim strErrMsg As String = ""

        ' The order matters: operation settings come first, then the permission-based button
        ' visibility, then the window sizing, and the information panel comes last, because it may
        ' widen the form again.
        Try

            '会計ソフト名称取得
            If FK01_GetUnyoInfoComm(strErrMsg) < 0 Then
                ' Returns before any button filtering, so the menu stays as the designer laid it
                ' out and the Finally block reports the message.
                Exit Sub
            End If

            '会計ソフト区分が「無し」のとき
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Nasi Then
                ' The accounting-software menu button is hidden only for the "none" setting. Which
                ' accounting program each button then targets is decided per button in
                ' SetSyoriBtn_Saiki.
                btnMenuKai.Visible = False
            End If

            '外国利用が無しのとき
            If gunyGAIKOKU_RIYO = genmGaikokuRiyo.Fuka Then
                btnMenuGai.Visible = False
                輸出入管理ToolStripMenuItem.Visible = False
            End If

            '処理ボタン表示制御
            If SetSyoriBtn(strErrMsg) < 0 Then
                ' SetSyoriBtn must run before the ToolStrip passes, because it loads m_dsPg, which
                ' every later visibility check reads.
                Exit Sub
            End If

            '帳票ToolStripMenuItem　処理ボタン表示制御
            If SetSyoriToolStrip(帳票ToolStripMenuItem) < 0 Then
                Exit Sub
            End If

            'その他S・マニュアル　処理ボタン表示制御
            If SetSyoriToolStrip_other(その他SToolStripMenuItem) < 0 Then
                Exit Sub
            End If
            ' The "other" and "manual" menus go through SetSyoriToolStrip_other instead of
            ' SetSyoriToolStrip.
            If SetSyoriToolStrip_other(マニュアルToolStripMenuItem) < 0 Then
                Exit Sub
            End If

            ' Runs after the tab and menu passes, so its settings for the option menu are the last
            ' ones applied.
            If Login_InitButton(strErrMsg) < 0 Then
                Exit Sub
            End If

            'タブの余白分だけ高さを調整
            Me.Height = Me.Height - (tabMenu.Size.Height - tabMenu.TabPages(0).Size.Height)
            ' Both side panels start closed; the toggle handlers test Visible (a hidden panel's
            ' width of 0 does not stay under Mono, whose window keeps its last size).
            pnlDoc.Width = 0
            ' Both panels are closed here, so the form width set next is the base width, Panel1
            ' plus a 15-pixel margin. TsutiKousin may then add C_npnlInfoWidth to it.
            pnlDoc.Visible = False
            pnlInfo.Width = 0
            pnlInfo.Visible = False
            Me.Width = Panel1.Width + 15
            'タイトル設定
            Me.Text = "メインメニュー" + "    " + gstrFormCaption
            'インフォメーションをクリア
            pnlInfoMain.Controls.Clear()
            '売上メニューボタンの色設定
            btnMenuUri.BackColor = Color.FromArgb(40, 74, 102)
            'タイトル色設定
            MDL_Menu_001.SetTitleColor_FromIni(Label1)

            'ローカルマシン名セット
            'Azureマネージドインスタンスの場合
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                ' The status bar text is built in three appends: the connection kind here, then
                ' the login code and name, then the check-file name without its ".txt" extension.
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : SQL Azure"
                'ローカルのSQLServerに接続しているが、Azureの操作を行う(デモ環境用及び設定連携の移送)
            ElseIf gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : SQL Azure(Self)"
            Else
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : LAN"
            End If
            stlblTanmatu.Text = stlblTanmatu.Text + "  /ﾛｸﾞｲﾝ ： " + gstrInpMan + " " + m_InpManNm
            ' Only the literal text ".txt" is removed, wherever it appears. For example, "abc.txt"
            ' becomes "abc".
            stlblTanmatu.Text = stlblTanmatu.Text + "  / " + m_VerChkFileNm.Replace(".txt", "")
            ' The notice appears only for a cloud connection whose database name begins with
            ' "Demo" or "demo" (IndexOf = 0). "DemoA" shows it, but "ADemo" gives 1 and does not,
            ' and a Self connection never shows it.
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud And (gcnnMain.DatabaseNm.IndexOf("Demo") = 0 Or gcnnMain.DatabaseNm.IndexOf("demo") = 0) Then
                lblCloudMsg.Visible = True
            Else
                lblCloudMsg.Visible = False
            End If

            ' The self-connection user ID label is shown only for the Self connection kind, and it
            ' is hidden in every other case.
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                lblSelfUserID.Text = "ユーザID: " + m_selfUserId
                lblSelfUserID.Visible = True
            Else
                lblSelfUserID.Visible = False
            End If

            'C01のパスを作っておく
            Com05.Com05_PathBuild(gstrExeDirNm, "FkHb_C01.exe", m_exePath__InsKaisya)

            'インフォメーション設定
            TsutiKousin()

        Catch ex As Exception
            ' A StackTrace created inside the Catch block has this method as frame 0, so the
            ' message names this class and method under the exception text.
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Return-code convention shared by the three setup functions: -255 is preset and replaced by 0
    ''' only on the last line of the Try block. Any early exit or exception therefore returns a
    ''' negative value, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function Login_InitButton(ByRef PO_ErrMsg As String) As Integer
        Login_InitButton = -255
        Try
            PO_ErrMsg = ""

            'Ｗｅｂ連携オプション契約をしている場合
            ToolStripMenuItem_OP_WebReport.Visible = (gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari)

            ' The whole option menu is visible only when the web-report option is contracted. The
            ' web-report item above follows the same test, so the two always agree.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                'オプションメニュー全体
                オプションToolStripMenuItem.Visible = True
            Else
                オプションToolStripMenuItem.Visible = False
            End If

            'オプション系の背景色のON/OFF
            If SetSyoriToolStrip(オプションToolStripMenuItem) < 0 Then
                ' The option menu is passed to SetSyoriToolStrip after its visibility is set. Its
                ' result decides whether this function reports success.
                Exit Function
            End If

            Login_InitButton = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Applies the program-permission rules to every launch control on both tab sets, to each
    ''' second-level item under the report menu, and to the operation-log menu item.
    ''' </summary>
    Private Function SetSyoriBtn(ByRef PO_ErrMsg As String) As Integer
        Dim objTabPage As TabPage = Nothing

        SetSyoriBtn = -255
        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------------------
            '   権限チェック
            '-------------------------------------------------------------------
            If MDL_Main.ReadC12_PROGRAM(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' Each tab page is handed to the recursive walker, which descends through nested
            ' panels and group boxes to reach the buttons.
            For intLOOP As Integer = 0 To tabMenu.TabPages.Count - 1
                objTabPage = tabMenu.TabPages(intLOOP)

                If SetSyoriBtn_Saiki(objTabPage, PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            Next

            For intLOOP As Integer = 0 To TabTyouhyou.TabPages.Count - 1
                objTabPage = TabTyouhyou.TabPages(intLOOP)

                If SetSyoriBtn_Saiki(objTabPage, PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            Next

            ' Each second-level menu item is a ToolStripItem, not a Control, so the walker cannot
            ' see it directly. Each one is copied into a temporary Control placed alone in a
            ' throwaway Panel, and the walker is run on that panel.
            For intLOOP As Integer = 0 To 帳票ToolStripMenuItem.DropDownItems.Count - 1
                Dim objDropDown As ToolStripMenuItem
                objDropDown = CType(帳票ToolStripMenuItem.DropDownItems(intLOOP), ToolStripMenuItem)

                Dim objPanel As Panel = New Panel

                For intLOOP2 As Integer = 0 To objDropDown.DropDownItems.Count - 1

                    ' The panel is cleared for each item, so the walker only ever sees the one
                    ' temporary control.
                    objPanel.Controls.Clear()

                    Dim objcon As New Control
                    objcon.Tag = objDropDown.DropDownItems(intLOOP2).Tag
                    objcon.Text = objDropDown.DropDownItems(intLOOP2).Text
                    objPanel.Controls.Add(objcon)

                    If SetSyoriBtn_Saiki(objPanel, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    ' Results are copied back. The Tag may have been rewritten to the program ID
                    ' that matches the accounting software, and Visible carries the permission
                    ' decision.
                    objDropDown.DropDownItems(intLOOP2).Tag = objcon.Tag
                    objDropDown.DropDownItems(intLOOP2).Visible = objcon.Visible

                Next
            Next

            ' The operation-log item uses the same permission columns as the buttons. Here they
            ' set Enabled, not Visible, and the item is hidden outright only when program "C16"
            ' has no row.
            Dim PO_dr As DataRow = m_dsPg.Tables(0).Rows.Find("C16")
            If Not PO_dr Is Nothing Then
                menuItemOpelog.Visible = True
                ' Login code "9999" is enabled without reading the permission columns.
                If gstrInpMan = "9999" Then
                    menuItemOpelog.Enabled = True
                ElseIf CType(PO_dr("KYOKA_KBN_Login"), Integer) = -1 Then
                    menuItemOpelog.Enabled = FK01_Kengen_CanUse(PO_dr("KYOKA_KBN"))
                Else
                    menuItemOpelog.Enabled = FK01_Kengen_CanUse(PO_dr("KYOKA_KBN_Login"))
                End If
            Else
                menuItemOpelog.Visible = False
            End If

            SetSyoriBtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Recursive walker. Panels and GroupBoxes are descended into, and every other child control is
    ''' treated as a launch control whose Tag holds a program ID. The ID may be remapped before its
    ''' m_dsPg row decides the control's visibility.
    ''' </summary>
    Private Function SetSyoriBtn_Saiki(ByRef PI_conteiner As Control, ByRef PO_ErrMsg As String) As Integer
        Dim objBtn As Control
        Dim strPgid As String
        Dim dr As DataRow

        SetSyoriBtn_Saiki = -255
        Try
            PO_ErrMsg = ""

            ' A child that fails in a nested call stops the walk at once, so controls after it
            ' keep their previous visibility.
            For intLOOP As Integer = 0 To PI_conteiner.Controls.Count - 1
                If TypeOf PI_conteiner.Controls(intLOOP) Is Panel OrElse
                   TypeOf PI_conteiner.Controls(intLOOP) Is GroupBox Then

                    If SetSyoriBtn_Saiki(PI_conteiner.Controls(intLOOP), PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                Else
                    objBtn = PI_conteiner.Controls(intLOOP)

                    ' An untagged control gives an empty ID, and its visibility then depends on
                    ' whether Rows.Find returns a row for that key.
                    strPgid = CStr(objBtn.Tag)
                    '会計ソフト設定のプログラムIDを会計ソフト区分に合わせる
                    If (strPgid = C_PGID_YAYOI_SETTEI Or strPgid = C_PGID_DAIJIN_SETTEI Or strPgid = C_PGID_BUGYO_I_SETTEI) Then
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SETTEI
                            objBtn.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SETTEI
                            objBtn.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SETTEI
                            objBtn.Tag = strPgid
                        Else
                            strPgid = "99999999"
                        End If
                    End If

                    '会計ソフトデータ作成のプログラムIDを会計ソフト区分に合わせる
                    If (strPgid = C_PGID_YAYOI_SAKUSEI Or strPgid = C_PGID_BUGYO_I_SAKUSEI Or strPgid = C_PGID_DAIJIN_SAKUSEI) Then
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SAKUSEI
                            objBtn.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SAKUSEI
                            objBtn.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SAKUSEI
                            objBtn.Tag = strPgid
                        Else
                            strPgid = "99999999"
                        End If
                    End If

                    ' If the unpaid option is not contracted, IDs in m_mihaPgID ("LS33", "LS34",
                    ' "F51") are swapped for "99999999". The permission lookup below is then done
                    ' for that ID instead of the real one.
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Nasi Then
                        If m_mihaPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' The FB withdrawal option works the same way for m_fbHikiNyuOpPgID ("D73",
                    ' "C21", "F52").
                    If gunyFB_HIKI_NYUKIN_OPTION = genmFBHikiNyukinOption.Nasi Then
                        If m_fbHikiNyuOpPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    'DBバックアップはクラウド接続時は表示しない
                    If strPgid = C_PGID_DB_BACKUP Then
                        ' The database backup program is treated the same way on both the Cloud
                        ' and the Self connection kinds.
                        If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud OrElse gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            strPgid = "99999999"
                        End If
                    End If

                    dr = m_dsPg.Tables(0).Rows.Find(strPgid)

                    If Not dr Is Nothing Then

                        ' The control is made visible first, and the branches below may hide it
                        ' again. Login "9999" keeps it visible and also forces Enabled.
                        objBtn.Visible = True
                        If gstrInpMan = "9999" Then
                            objBtn.Enabled = True
                        ElseIf CType(dr("KYOKA_KBN_Login"), Integer) = -1 Then
                            ' For ordinary logins the permission decides Visible, not Enabled, so
                            ' a control without the right disappears instead of being greyed out.
                            objBtn.Visible = FK01_Kengen_CanUse(dr("KYOKA_KBN"))
                        Else
                            objBtn.Visible = FK01_Kengen_CanUse(dr("KYOKA_KBN_Login"))
                        End If

                    Else
                        ' A control whose program ID has no row in m_dsPg is hidden.
                        objBtn.Visible = False
                    End If

                End If
            Next

            ' The four "management reports" toggle buttons are set visible at the end of every
            ' call, nested calls included. Whatever the loop above decided for them is overridden.
            btnUriDoc.Visible = True
            btnSirDoc.Visible = True
            btnGaiDoc.Visible = True
            btnZaiDoc.Visible = True

            SetSyoriBtn_Saiki = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally

        End Try
    End Function

#End Region

#Region "起動ボタン本体"

    ''' <summary>
    ''' 起動ボタン処理本体
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStrip_LU30.Click, ToolStrip_LU31.Click, ToolStrip_LU11.Click, ToolStrip_LU14.Click, ToolStrip_LU20.Click,
        ToolStrip_LU21.Click, ToolStrip_LU19.Click, ToolStrip_LU07.Click, ToolStrip_LU08.Click, ToolStrip_LU61.Click,
        ToolStrip_LU43.Click, ToolStrip_LU52.Click, ToolStrip_LU51.Click, ToolStrip_LU41.Click, ToolStrip_LU22.Click,
        ToolStrip_LU42.Click, LinkUriDoc21.Click, LinkUriDoc09.Click, LinkUriDoc20.Click, LinkUriDoc19.Click,
        LinkUriDoc18.Click, lblUriDoc_17.Click, lblUriDoc_16.Click, lblUriDoc_14.Click, lblUriDoc_13.Click,
        lblUriDoc_12.Click, lblUriDoc_11.Click, lblUriDoc_10.Click, lblUriDoc_8.Click, lblUriDoc_7.Click,
        lblUriDoc_6.Click, lblUriDoc_5.Click, lblUriDoc_4.Click, lblUriDoc_3.Click, lblUriDoc_2.Click,
        lblSirDoc_7.Click, lblSirDoc_8.Click, lblSirDoc_6.Click, lblSirDoc_5.Click, lblSirDoc_4.Click,
        lblSirDoc_3.Click, lblSirDoc_2.Click, lblSirDoc_1.Click, lblZaiDoc_5.Click, lblZaiDoc_4.Click,
        lblZaiDoc_3.Click, lblZaiDoc_2.Click, lblZaiDoc_1.Click, ToolStrip_LU03.Click, ToolStrip_LU06.Click,
        ToolStrip_LU01.Click, ToolStrip_LU02.Click, ToolStrip_LS01.Click, ToolStrip_LS03.Click, ToolStrip_LS04.Click,
        ToolStrip_LS21.Click, ToolStrip_LS30.Click, ToolStrip_LS31.Click, ToolStrip_LS33.Click, ToolStrip_LS34.Click,
        ToolStrip_LZ01.Click, ToolStrip_LZ11.Click, ToolStrip_LZ12.Click, ToolStrip_LZ21.Click, ToolStrip_LZ31.Click,
        ToolStrip_LZ14.Click, Button25.Click, Button8.Click, Button11.Click, Button14.Click,
        Button6.Click, Button10.Click, Button12.Click, Button7.Click, Button9.Click,
        Button18.Click, Button1.Click, Button19.Click, Button3.Click, Button4.Click,
        Button5.Click, Button13.Click, Button26.Click, Button15.Click, Button24.Click,
        Button27.Click, Button22.Click, Button45.Click, Button46.Click, Button38.Click,
        Button40.Click, Button41.Click, Button33.Click, Button34.Click, Button35.Click,
        Button36.Click, Button37.Click, Button32.Click, Button31.Click, Button30.Click,
        Button29.Click, Button28.Click, Button49.Click, Button50.Click, Button51.Click,
        Button52.Click, Button53.Click, Button54.Click, Button55.Click, Button56.Click,
        Button57.Click, Button58.Click, Button59.Click, Button60.Click, Button61.Click,
        Button62.Click, Button63.Click, Button64.Click, Button69.Click, Button70.Click,
        Button71.Click, Button72.Click, Button73.Click, Button74.Click, Button75.Click,
        Button76.Click, Button77.Click, Button2.Click, Button78.Click, Button79.Click,
        Button80.Click, Button81.Click, Button82.Click, Button83.Click, Button84.Click,
        Button85.Click, Button86.Click, Button87.Click, Button88.Click, Button89.Click,
        Button90.Click, ToolStrip_LU33.Click, ToolStrip_LS43.Click, ToolStrip_LS41.Click, ToolStrip_LZ62.Click,
        UriDocLink22.Click, SirDocLink10.Click, SirDocLink9.Click, ZaiDocLink6.Click, Button20.Click,
        Button21.Click, Button39.Click, Button23.Click, LinkLabel1.Click, LinkLabel2.Click,
        LinkLabel5.Click, LinkLabel4.Click, LinkLabel3.Click, Button42.Click, lblZaiDoc_7.Click,
        ToolStrip_LZ15.Click, lblGaiDoc_4.Click, Button44.Click, Button66.Click, Button68.Click,
        Button91.Click, Button67.Click, Button65.Click, Button48.Click, Button47.Click,
        lblGaiDoc_5.Click, ToolStrip_F92.Click, ToolStrip_F93.Click, LinkLabel6.Click, ToolStrip_LU54.Click,
        lblZaiDoc_8.Click, ToolStrip_LZ16.Click


        '同時起動の防止、ユーザーログ書込み
        Dim strErrMsg As String = ""
        ' Command line passed to every launched program: company code, login code, terminal code
        ' and terminal name, separated by single spaces.
        Dim sCmdParam As String

        Dim block As Boolean        '起動OKならFalse
        Dim strImsgID As String     '同時起動で制御できないプログラムID
        Dim strImsg As String       '同時起動で制御できないメッセージパラメータ

        Dim objdr As DataRow

        Dim strPgNm As String       'プログラム日本語名称
        Dim strPgExe As String      'プログラムexe物理名
        Dim strPgID As String       'プログラムID

        Dim strExePath As String    '起動exeパス
        Dim processID As IntPtr

        ' Set to True only after Process.Start succeeds. The Finally block uses it to decide
        ' whether to release the registration and whether to re-enable the form.
        Dim bExeMoyouActivate As Boolean        'プログラムを起動した


        Try

            strErrMsg = ""

            bExeMoyouActivate = False
            strImsgID = ""
            strImsg = ""
            ' mstrPgid is reset for each click, so the Finally block can only release an ID
            ' registered during this click.
            mstrPgid = ""

            '------------------------------------------------
            '　押されたボタンの情報を見つける
            '-----------------------------------------------
            Me.Enabled = False
            ' The menu is disabled and shows a wait cursor while a program is being located or
            ' started. Each exit path that does not launch restores this state, either here or in
            ' the Finally block.
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()


            'ToolStripMenuItem用(tag取得)
            If sender.GetType().Name = "ToolStripMenuItem" Then
                ' A ToolStripMenuItem is not a Control, so its Tag is read through its own type.
                ' Every other sender, whether a button, label or link label, is read as a Control.
                strPgID = CStr(CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            Else
                strPgID = CStr(CType(sender, System.Windows.Forms.Control).Tag)
            End If

            ' The Tag must be a key of m_dsPg. A control whose ID has no row produces the "program
            ' information not found" message and starts nothing.
            objdr = m_dsPg.Tables(0).Rows.Find(strPgID)
            If objdr Is Nothing Then
                strErrMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If

            strPgNm = Trim(CType(objdr.Item("PG_NM"), String))
            ' The executable name is built from the PG_ID column, not from the Tag. For example,
            ' PG_ID "LU30" gives "FkHb_LU30.exe".
            strPgExe = "FkHb_" & CType(objdr.Item("PG_ID"), String) & ".exe"

            'プログラムが起動中なら最前面にして終わり
            If FK01_FncCheckHyojiPG(strPgID, processID, strErrMsg) = 15 Then
                If FK01_FncToTopGamen(processID, strErrMsg) < 0 Then
                    ' If bringing the screen forward fails, its message is dropped. The Finally
                    ' block then re-enables the menu, because no launch took place.
                    strErrMsg = ""
                    Exit Sub
                End If
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

                strErrMsg = ""
                Exit Sub
            End If

            'プログラムのパスを作る
            strExePath = ""
            ' The full path is built under gstrExeDirNm and used both for the running-process
            ' match below and for Process.Start.
            Com05.Com05_PathBuild(gstrExeDirNm, strPgExe, strExePath)

            'パスで既にプロセス起動中か検索
            Try
                ' Processes are found by name without ".exe". Each one is then matched by its full
                ' main-module path, so a same-named program run from another folder is not
                ' activated.
                Dim pList As Process() = System.Diagnostics.Process.GetProcessesByName(strPgExe.Replace(".exe", ""))
                For Each objProcess As System.Diagnostics.Process In pList
                    Dim processPath As String
                    Try
                        'メインモジュールのパスを取得
                        processPath = objProcess.MainModule.FileName
                    Catch wine As System.ComponentModel.Win32Exception
                        'アクセス拒否の場合は空文字列にする
                        processPath = ""
                    End Try

                    ' A process whose module path cannot be read gets an empty path here, so it
                    ' never matches, and the search goes on to the next process.
                    If processPath = strExePath Then
                        FK01_WriteJikkoLog("プロセスからアクティブにしました " & strExePath)
                        AppActivate(objProcess.Id)

                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        Ani_ProgressRev1.EndDsp()

                        strErrMsg = ""
                        Exit Sub
                    End If

                Next
            Catch ex As Exception
            End Try

            '-------------------------------------------------------------------------
            '　ユーザーログ書込み(起動)
            '-------------------------------------------------------------------------
            sCmdParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName

            ' The "AS01" terminal skips the concurrent-launch registration and goes straight to
            ' starting the program.
            If Not (gstrTanmatu = "AS01") Then
                ' 0 means the ID was registered, and it is stored in mstrPgid so the Finally block
                ' can release it if the start then fails. A positive result means another screen
                ' prevents the start. Any negative result is an error whose text the callee leaves
                ' in strErrMsg.
                Select Case FK01_FncEntry_PGID(strPgID, strImsgID, strImsg, strErrMsg, block)
                    Case 0 'OK
                        mstrPgid = strPgID  '起動完了でmstrPgidを空にする
                    Case Is > 0 'メッセージ
                        ' block selects the wording. True says the conflicting screen is being
                        ' shown, and False says it has been started on another terminal.
                        If block = True Then
                            strErrMsg = "『" & strImsg & "』" & " が表示中のため、" & vbNewLine & _
                                        "『" & strPgNm & "』 を起動することはできません。"
                        Else
                            strErrMsg = "他の端末で" & " 『" & strImsg & "』" & " が起動されているため、" & vbNewLine & _
                                        "この端末で" & " 『" & strPgNm & "』 を起動することはできません。"
                        End If
                        Exit Sub

                    Case Else 'Err
                        Exit Sub
                End Select
            End If

            '-------------------------------------------------------------------------
            '　プログラム起動部分
            '-------------------------------------------------------------------------
            If Process.Start(strExePath, sCmdParam) Is Nothing Then
                ' Any text already in strErrMsg is appended below the failure line.
                strErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & strErrMsg
                Exit Sub
            Else
                bExeMoyouActivate = True
            End If

            ' After a successful start the menu stays disabled with the wait cursor and animation
            ' running. Nothing in this method restores them on that path.
            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The registration is released only when the program did not start and an ID was
            ' actually registered. A failed start therefore does not leave the ID held.
            If Not bExeMoyouActivate And (Not (Trim(mstrPgid) = "")) Then
                FK01_FncClear_PGID(mstrPgid, strErrMsg)
            End If

            ' Restores the menu on every path that did not launch a program, including the
            ' refusal, not-found and exception paths.
            If bExeMoyouActivate = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()

            End If

        End Try
    End Sub

#End Region

#Region " フォームロック処理"

    ''' <summary>
    ''' 終了ボタン処理
    ''' </summary>
    ''' <param name="sender">フォームオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Dim strErrMsg As String = ""
        Try
            ' Closing goes through frmSysMenu_FormClosing, which may cancel it. This handler only
            ' reports an exception raised by Close itself.
            Me.Close()

        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "をフォームクローズ ハンドラー"

    ''' <summary>
    '''  フォームクローズ ハンドラー
    ''' </summary>
    ''' <param name="sender">フォームオブジェクト</param>
    ''' <param name="e">
    '''  イベントに関するデータを含む System.Windows.Forms.FormClosingEventArgs
    ''' </param>
    Private Sub frmSysMenu_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while child screens are shown. Only when none are shown is the exit
        ' logged and the launch log deleted.
        Dim strErrMsg As String = ""
        Dim intRET As Integer
        Dim aP As IntPtr

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Called with an empty program ID. Its result codes are handled as follows: 15 means a
            ' screen is shown, 7 cancels the close, and a negative value is an error.
            intRET = FK01_FncCheckHyojiPG("", aP, strErrMsg)

            ' The error is shown, but closing still continues unless one of the codes below
            ' applies.
            If intRET < 0 Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                strErrMsg = ""
            End If

            ' The user is warned and the shown screen is brought forward. If that fails, the close
            ' is cancelled at once.
            If intRET = 15 Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf &
                                "メインメニュー終了の前に終了してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                If FK01_FncToTopGamen(aP, strErrMsg) < 0 Then
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    e.Cancel = True
                    Exit Sub
                End If
                ' Set to 7 so that the branch below also cancels the close after a successful
                ' bring-forward. Any result of 15 therefore ends with the menu still open.
                intRET = 7
            End If

            If intRET = 7 Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                e.Cancel = True
                Exit Sub
            End If

            ' Reached only when the close will go ahead, so the exit is logged exactly once, just
            ' before the form closes.
            FK01_WriteOpeLog("終了", "")

            '起動ログ削除
            MDL_Menu_001.OpeLog_Delete()


        Catch ex As Exception
            ' An exception does not set e.Cancel, so the form still closes after the message is
            ' shown.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Dim objStack As New StackTrace()
            strErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

#Region "書類パネルのアニメーション処理"

    ''' <summary>
    ''' 区分ボタンから書類パネルを開く処理
    ''' </summary>
    ''' <param name="sender">フォームオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks>
    ''' 　書類パネル表示のパネルアニメーション処理
    ''' </remarks>
    Private Sub btnUriDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUriDoc.Click, btnSirDoc.Click, btnZaiDoc.Click, btnGaiDoc.Click
        ' The double-buffering styles are set again on every click before the resize.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        '閉じている状態
        If Not pnlDoc.Visible Then
            ' Open and closed are decided from pnlDoc.Visible, not from its width. All four toggle
            ' buttons share one label: "《" while the panel is open and "》" while it is closed.
            Me.btnUriDoc.Text = "管理帳票　《"
            Me.btnSirDoc.Text = "管理帳票　《"
            Me.btnGaiDoc.Text = "管理帳票　《"
            Me.btnZaiDoc.Text = "管理帳票　《"
            'パネルサイズ変更
            pnlDoc.Width = C_npnlDocWidth
            ' The form grows and shrinks by exactly C_npnlDocWidth, so repeated toggling returns
            ' it to the width Load set. This holds only if nothing else changes the width between
            ' clicks.
            Me.Width = Me.Width + C_npnlDocWidth
            pnlDoc.Visible = True
        Else
            Me.btnUriDoc.Text = "管理帳票　》"
            Me.btnSirDoc.Text = "管理帳票　》"
            Me.btnGaiDoc.Text = "管理帳票　》"
            Me.btnZaiDoc.Text = "管理帳票　》"
            'パネルサイズ変更
            pnlDoc.Width = 0
            Me.Width = Me.Width - C_npnlDocWidth
            pnlDoc.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Hover highlight for the document links. It casts the sender to LinkLabel, so every control
    ''' wired here must be a LinkLabel.
    ''' </summary>
    Private Sub LabelMouseMove(sender As Object, e As EventArgs) Handles _
        LinkUriDoc21.MouseMove, LinkUriDoc09.MouseMove, LinkUriDoc20.MouseMove, LinkUriDoc19.MouseMove, LinkUriDoc18.MouseMove,
        lblUriDoc_17.MouseMove, lblUriDoc_16.MouseMove, lblUriDoc_14.MouseMove, lblUriDoc_13.MouseMove, lblUriDoc_12.MouseMove,
        lblUriDoc_11.MouseMove, lblUriDoc_10.MouseMove, lblUriDoc_8.MouseMove, lblUriDoc_7.MouseMove, lblUriDoc_6.MouseMove,
        lblUriDoc_5.MouseMove, lblUriDoc_4.MouseMove, lblUriDoc_3.MouseMove, lblUriDoc_2.MouseMove, lblSirDoc_7.MouseMove,
        lblSirDoc_8.MouseMove, lblSirDoc_6.MouseMove, lblSirDoc_5.MouseMove, lblSirDoc_4.MouseMove, lblSirDoc_3.MouseMove,
        lblSirDoc_2.MouseMove, lblSirDoc_1.MouseMove, lblZaiDoc_5.MouseMove, lblZaiDoc_4.MouseMove, lblZaiDoc_3.MouseMove,
        lblZaiDoc_2.MouseMove, lblZaiDoc_1.MouseMove, UriDocLink22.MouseMove, SirDocLink10.MouseMove, SirDocLink9.MouseMove,
        ZaiDocLink6.MouseMove, lblZaiDoc_7.MouseMove, lblZaiDoc_8.MouseMove
        CType(sender, LinkLabel).LinkColor = Color.FromArgb(209, 22, 112)
    End Sub

    ''' <summary>
    ''' Restores the normal link colour when the pointer leaves. The same LinkLabel cast applies.
    ''' </summary>
    Private Sub LabelMouseLeave(sender As Object, e As EventArgs) Handles _
        LinkUriDoc21.MouseLeave, LinkUriDoc09.MouseLeave, LinkUriDoc20.MouseLeave, LinkUriDoc19.MouseLeave, LinkUriDoc18.MouseLeave,
        lblUriDoc_17.MouseLeave, lblUriDoc_16.MouseLeave, lblUriDoc_14.MouseLeave, lblUriDoc_13.MouseLeave, lblUriDoc_12.MouseLeave,
        lblUriDoc_11.MouseLeave, lblUriDoc_10.MouseLeave, lblUriDoc_8.MouseLeave, lblUriDoc_7.MouseLeave, lblUriDoc_6.MouseLeave,
        lblUriDoc_5.MouseLeave, lblUriDoc_4.MouseLeave, lblUriDoc_3.MouseLeave, lblUriDoc_2.MouseLeave, lblSirDoc_7.MouseLeave,
        lblSirDoc_8.MouseLeave, lblSirDoc_6.MouseLeave, lblSirDoc_5.MouseLeave, lblSirDoc_4.MouseLeave, lblSirDoc_3.MouseLeave,
        lblSirDoc_2.MouseLeave, lblSirDoc_1.MouseLeave, lblZaiDoc_5.MouseLeave, lblZaiDoc_4.MouseLeave, lblZaiDoc_3.MouseLeave,
        lblZaiDoc_2.MouseLeave, lblZaiDoc_1.MouseLeave, UriDocLink22.MouseLeave, SirDocLink10.MouseLeave, SirDocLink9.MouseLeave,
        ZaiDocLink6.MouseLeave, LinkLabel1.MouseLeave, LinkLabel2.MouseLeave, LinkLabel5.MouseLeave, LinkLabel4.MouseLeave,
        LinkLabel3.MouseLeave, lblZaiDoc_7.MouseLeave, lblGaiDoc_4.MouseLeave, lblGaiDoc_5.MouseLeave, lblZaiDoc_8.MouseLeave
        CType(sender, LinkLabel).LinkColor = Color.MidnightBlue
    End Sub
#End Region

#Region "インフォメーションパネルのアニメーション処理"
    Const m_nHani As Integer = 185
    ''' <summary>
    ''' Width in pixels of each information label, also used as the wrap width when measuring its
    ''' text height.
    ''' </summary>
    Const StrDesdatete As Integer = 185

    ''' <summary>
    '''関数名 : SearchByte
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks>Shift_JISでのバイト数を返す</remarks>
    Private Function SearchByte(ByVal s As String) As Integer

        ' For example, "ab" gives 2 bytes and "aあ" gives 3, because a full-width character takes 2
        ' bytes in Shift_JIS.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(s)

    End Function
    ''' <summary>
    ''' Builds the information panel from Info.txt, one LinkLabel per line that is still current,
    ''' stacked from the top. The panel is opened only if at least one label was added.
    ''' </summary>
    Public Function TsutiKousin() As String
        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255
        Dim blnInfoExc As Boolean = False
        Dim InfoLinkLabel As LinkLabel      'リンクラベルオブジェクト

        Try
            ' Starting position of the first label. Each later label starts 10 pixels below the
            ' bottom of the previous one.
            Dim nbasepoint As New System.Drawing.Point(4, 8)

            ' Info.txt is read from gstrDirNm in code page 932. A missing file raises an exception
            ' that is caught below, and the panel then stays closed.
            Dim Infos() As String = System.IO.File.ReadAllLines(gstrDirNm & "\Info.txt", System.Text.Encoding.GetEncoding(932))

            ''ロードされたインフォメーションの処理
            Dim tmpstr() As String = Nothing

            For nloop As Integer = 0 To Infos.Length - 1  '1行ずつ処理する
                'タブ区切りで分割
                tmpstr = Infos(nloop).Split(vbTab)
                ' Only entries whose date is still later than the current time are shown. A line
                ' with fewer than five fields throws, and the exception ends the whole loop.
                If Com06.Com06_ToDate(tmpstr(2), Com06.DATESTR_TYPE.SLASH_YMD) > Now Then

                    'ラベルに設定する文字列を設定
                    InfoLinkLabel = New LinkLabel
                    InfoLinkLabel.Name = "LinkLabel" & nloop

                    ' The label text has three lines: "■" plus the heading, then fields 3 and 4.
                    InfoLinkLabel.Text = "■" & tmpstr(1) & vbNewLine & tmpstr(3) & vbNewLine & tmpstr(4)

                    InfoLinkLabel.AutoSize = False
                    ' With a non-blank field 5 the label acts as a link, and the click handler
                    ' opens its Tag.
                    If tmpstr.Length >= 6 AndAlso tmpstr(5).Trim <> "" Then    'URL等が指定されている場合
                        InfoLinkLabel.Tag = tmpstr(5)               'アドレスがセットされているはず
                        InfoLinkLabel.LinkBehavior = LinkBehavior.HoverUnderline 'Mouseオーバー時アンダーライン
                    Else
                        ' An empty LinkArea with black text makes an entry without a target look
                        ' like plain text. Its Tag stays Nothing.
                        InfoLinkLabel.LinkArea = New LinkArea(0, 0)
                        InfoLinkLabel.ForeColor = Color.Black
                        InfoLinkLabel.LinkBehavior = LinkBehavior.NeverUnderline
                    End If

                    ''ラベルサイズの設定
                    Dim JKakusizetmp As Integer = TextRenderer.MeasureText(InfoLinkLabel.Text, pnlInfoMain.Font, New Size(StrDesdatete, Integer.MaxValue), TextFormatFlags.WordBreak).Height
                    InfoLinkLabel.Size = New Size(StrDesdatete, JKakusizetmp)

                    ''ラベルに設定する場所(前回確定した次段の表示開始座標)
                    InfoLinkLabel.Location = nbasepoint
                    pnlInfoMain.Controls.Add(InfoLinkLabel)
                    blnInfoExc = True
                    '次回確定座標の算出(今回の位置＋サイズ＋適当なスペース)
                    nbasepoint = New Point(4, InfoLinkLabel.Location.Y + InfoLinkLabel.Size.Height + 10)
                    ''リンクラベルクリックデリゲート処理登録
                    AddHandler InfoLinkLabel.Click, AddressOf InfoLinkLabel_Click

                End If
            Next
            ' The form is widened by C_npnlInfoWidth only when at least one label was added. A
            ' file with no current entries leaves the panel closed at width 0.
            If blnInfoExc = True Then
                Me.pnlInfo.Width = Me.C_npnlInfoWidth
                Me.Width = Me.Width + C_npnlInfoWidth
                Me.pnlInfo.Visible = True
            End If

        Catch ex As Exception
            Dim objStack As New StackTrace()
            ' If a later line fails, the labels added before it stay in pnlInfoMain, but the
            ' panel-opening step above is skipped.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return TsutiKousin
    End Function

    '-----------------------------------------------
    '　関数名 : InfoLinkLabel_Click
    '　機能   : リンクラベルクリックに対応するクリックタグのURL呼出し
    '-----------------------------------------------
    ''' <summary>
    ''' 関数名 : InfoLinkLabel_Click
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>リンクラベルクリック時にtagに設定されたURLを開く</remarks>
    Private Sub InfoLinkLabel_Click(sender As Object, e As System.EventArgs)
        ' Handler that TsutiKousin attaches to each information label.
        Dim strErrMsg As String = ""

        Try

            Dim cLink As LinkLabel = CType(sender, LinkLabel)           ' リンクラベルオブジェクト
            ' CStr of a Nothing Tag gives an empty string, so labels without a target ignore the
            ' click.
            Dim sTagAdress As String = CStr(cLink.Tag) 'Web上等のアドレス

            ''タグがあればWebアドレスへ
            If sTagAdress <> "" Then
                ' The label is marked as visited before the target is opened, which changes its
                ' link colour.
                cLink.LinkVisited = True
                COM08_OpenFile(sTagAdress)
            End If

        Catch ex As Exception
            Dim objStack As New StackTrace()
            ' The message adds a line asking the user to contact the administrator, above the
            ' class and method names.
            strErrMsg = ex.Message & vbNewLine & "管理者に連絡してください" & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


End Class
