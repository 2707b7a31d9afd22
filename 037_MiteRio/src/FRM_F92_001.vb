' Sets up a WinForms screen that lists records in a spread grid and edits them there. The
' constructor stores permissions in MDL_F92_Main and prepares the spread, the data class and the
' two data lists. It then copies the saved search conditions in MDL_F92_001.m_Joken back into the
' radio buttons and text boxes, and builds the title menu. Load runs afterwards: it registers the
' active program, sets shortcuts, restores the saved window size and position, and shows the list
' panel. FormClosing asks for confirmation while btnF5 is enabled and saves window and screen
' state to the program's ini file, which Load reads next time. KeyDown turns F1 into a search.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

#Region "定数"
    '***********************************************************************************
    '*　スプレッドで使用する書式や計算式は、予め定数を設定する前提として下さい
    '***********************************************************************************
    Private Const C_STYLENAME_DELCHK As String = "styDelChk" '一覧のチェックスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"    'テキスト形式
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"    'テキスト形式（右寄せ）
    Private Const C_STYLENAME_INTEGER As String = "styNum"    '数字

#End Region
#Region "メンバー変数"
    'データ部のデータ
    Private m_tokskData As List(Of CLS_M32_Toksk.gtypToksk) '一覧に表示している10頭分のデータ
    ''' <summary>
    ''' Like m_tokskData, this list is created only after SetSpdDefine succeeds, so it stays Nothing
    ''' when the constructor aborts.
    ''' </summary>
    Private m_WRRenkeiData As List(Of MDL_F92_001.gtypWRRenkei)

    'スプレッド関係
    Private m_grpSyosaiHeight As Integer '詳細部の一覧のグループの高さ

    ''' <summary>
    ''' Saved to the ini under "SyokiGamen" on close, and checked by KeyDown so that F1 only
    ''' searches while this equals enmTaisyo.Itiran.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo '表示、編集対処
    'スプレッドの編集対処
    Private m_curRow As Integer         '現在行
    Private m_curCol As Integer         '現在列
    Private m_curEditor As Control      '一覧に表示されているEditorコントロール
    Private m_SpdMouseDownFlg As Boolean = False 'マウスダウンフラグ

    '一覧の列位置（固定列番号）
    Private m_chgCol As Integer     '更新のチェックボックス
    Private m_delCol As Integer     '削除のチェックボックス
    Private m_cdCol As Integer      '仔牛コード
    Private m_nmCol As Integer      '仔牛名
    Private m_rmCol As Integer      '仔牛略号
    Private m_trkCol As Integer     '登録日

    'モード
    Private m_mode As MyMode

    '数値変換比
    Private m_targetHjo As hjoCheck

    ''' <summary>
    ''' Created with the form rather than in the constructor, so it exists even when the constructor
    ''' aborts early.
    ''' </summary>
    Private m_BtoBCheckList As New List(Of BtoBSiyoChechk)

#End Region
#Region "変数定義"
#End Region

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents radRenkeiKbn_Sumi As Ctl_ColorRadio
    Friend WithEvents btnAllMiRenkei As Button
    Friend WithEvents btnAllRenkei As Button
    Friend WithEvents radRenkeiKbn_Nasi As Ctl_ColorRadio
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents pnlItiranHd As Panel
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents lblDataCnt As Label
    Friend WithEvents chkMail As CheckBox
    Friend WithEvents chkMailBccAri As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents btnMailTest As Button
    Friend WithEvents chkMailNashiJogai As CheckBox

    Public Sub New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' An empty sErrmsg means success; the Finally block reports and sets Abort only when a
        ' Catch has filled it.
        Dim sErrmsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False

            '権限
            MDL_F92_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_F92_Main.m_kengenUpd = FK01.FK01_Kengen_CanExecute(-1)

            '抽出条件の初期化
            MDL_F92_001.m_Joken.Initialize()
            ' The conditions are initialized and ReadIni runs before the restore block further
            ' down, which copies m_Joken into the controls.
            ReadIni()

            'パネルの配置
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnlItiranBd.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            'スプレッドの定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so the form is only marked Abort.
                ' The data class, the lists, the restored conditions and the title menu are all
                ' left unset.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Try
            End If

            ' The data class is built on the shared main connection FK01.gcnnMain and kept in
            ' MDL_F92_Main.
            MDL_F92_Main.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)
            m_WRRenkeiData = New List(Of MDL_F92_001.gtypWRRenkei)
            MakeSentakuList()

            '一覧のEditorコントロール
            cboItiranCombo.Visible = False
            txtItiranTokskRm.Visible = False
            txtItiranMailAddress.Visible = False
            txtItiranTokskRm.MaxLength = 20
            txtItiranMailAddress.MaxLength = 100

            '抽出条件の復元
            With MDL_F92_001.m_Joken
                ' RenkeiKbn 0, 1 and 2 select the Mi, Sumi and Nasi buttons; any other value, for
                ' example -1, selects All.
                Select Case .RenkeiKbn
                    Case 0
                        radRenkeiKbn_Mi.Checked = True
                    Case 1
                        radRenkeiKbn_Sumi.Checked = True
                    Case 2
                        radRenkeiKbn_Nasi.Checked = True
                    Case Else
                        radRenkeiKbn_All.Checked = True
                End Select
                txtTokskCd.Text = .TokskCd
                txtTokskCd.CdCheck()
                txtTokskNm.Text = .TokskNm
                txtTrkYmd_Fr.Text = .TrkYmdFr
                txtTrkYmd_To.Text = .TrkYmdTo
                ' WRSiyoKbn 0 selects Teisi and 1 selects Riyo; any other value selects All.
                Select Case .WRSiyoKbn
                    Case 0
                        radRiyoKbn_Teisi.Checked = True
                    Case 1
                        radRiyoKbn_Riyo.Checked = True
                    Case Else
                        radRiyoKbn_All.Checked = True
                End Select
                txtMailAddress_Main.Text = .MailAddress
                txtAccountNm.Text = .AccountNm
                txtTokskRm.Text = .TokskRm
                txtRenkeiYmd_Fr.Text = .RenkeiYmdFr
                txtRenkeiYmd_To.Text = .RenkeiYmdTo
                chkMailNashiJogai.Checked = .blnMailNashiJogai
            End With

            lblSetumei.Dock = DockStyle.Fill

            'タイトル下メニュー
            titleMenu.Visible = True
            ' The menu is built last, so it is missing whenever an earlier step fails or the
            ' spread definition aborts.
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that builds it, so the message adds this
            ' class's type and method name to the exception text.
            sErrmsg = ex.Message & vbCrLf & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Only a caught exception fills sErrmsg here; a failed spread definition was marked
            ' Abort above.
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '初期処理
    Private Sub FRM_F92_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sErrmsg As String = ""
        Dim sWork As String = ""
        Try
            '画面印刷開始時の更新処理
            '   デバッグ時はスタートページは0にしておくこと
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sErrmsg) < 0 Then
                Exit Try
            End If

            'ショートカットキー設定
            Dim objGcShortcut As GrapeCity.Win.Editors.GcShortcut = Me.GcShortcut1
            ' The three in-grid editor names are passed by name, and the shortcut object is
            ' assigned back afterwards.
            CtlDef.SetShortcuts(Me, objGcShortcut,
                                New String() {"cboItiranCombo", "txtItiranMailAddress", "txtItiranTokskRm"}, True)
            Me.GcShortcut1 = objGcShortcut

            'ウィンドウの表示位置の復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                  "WindowState", sWork) = 0 And sWork <> "" Then
                If sWork = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sWork <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                               "GamenWidth", sWork) = 0 And sWork <> "" Then
                        Me.Width = CInt(sWork)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                               "GamenHeight", sWork) = 0 And sWork <> "" Then
                        Me.Height = CInt(sWork)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                               "GamenTop", sWork) = 0 And sWork <> "" Then
                        Me.Top = CInt(sWork)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                               "GamenLeft", sWork) = 0 And sWork <> "" Then
                        Me.Left = CInt(sWork)
                    End If
                End If
            End If

            '画面初期表示
            ShowItiranPanel(True)

        Catch ex As Exception
            sErrmsg = ex.Message & vbCrLf & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面のタイトル下のメニューを構成する
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim sErrmsg As String = ""
        Try
            '標準のタイトル下メニューを構成する
            FK01.FK01_SetTitleMenu(Me.titleMenu)

            ' The extra menu goes after the standard items that FK01_SetTitleMenu added, so the
            ' loop below covers both.
            Dim menuItemEtc As New System.Windows.Forms.ToolStripMenuItem '「その他メニュー」
            menuItemEtc.Text = "その他(&O)"
            titleMenu.Items.Add(menuItemEtc)

            Dim menuItemPAD As New System.Windows.Forms.ToolStripMenuItem '「初期値設定」
            menuItemPAD.Text = "初期値設定(&D)"
            menuItemEtc.DropDownItems.Add(menuItemPAD)

            'イベントハンドラーの登録
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is System.Windows.Forms.ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), System.Windows.Forms.ToolStripMenuItem).Click,
                        AddressOf TitleMenuItem_Click
                    '２階層目
                    With CType(titleMenu.Items(i), System.Windows.Forms.ToolStripMenuItem)
                        For j As Integer = 0 To .DropDownItems.Count - 1
                            AddHandler .DropDownItems(j).Click,
                                AddressOf TitleMenuItem_Click
                        Next
                    End With
                End If
            Next

        Catch ex As Exception
            sErrmsg = ex.Message & vbCrLf & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                      New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' タイトル下のメニューがクリックされたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sErrmsg As String = ""
        Try
            Dim itemMenu As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)

            ' A Tag holds the program ID passed to FK01_OpenPg; items without a Tag, such as the
            ' two added in SetMyTitleMenu, fall to a Select with no acting case.
            If itemMenu.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CType(itemMenu.Tag, String))
                ' The wait cursor is kept for one second after FK01_OpenPg returns, then reset.
                Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case itemMenu.Text
                    Case Else
                        '処理なし
                End Select
            End If

        Catch ex As Exception
            sErrmsg = ex.Message & vbCrLf & vbCrLf &
                       New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '終了処理時の確認
    Private Sub FRM_F92_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only while btnF5 is enabled; answering No cancels the close and puts
        ' focus back on the grid editor instead of saving anything.
        If Me.btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？",
                               "WebReportアカウント追加",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                '入力中だった行にフォーカスを移す
                If m_curRow >= 0 Then
                    ShowEditor(m_curRow, m_curCol)
                Else
                    ShowEditor(0, 2)
                End If
                'e.Cancel=falseの場合は処理しない。（Formは閉じられる）
                Exit Sub
            End If
        End If
        ' These keys are the same ones Load reads, so the next start reopens with this size,
        ' position and state; WriteIni runs after them.
        FK01.FK01_WriteOpeLog("終了", "")
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        WriteIni()
    End Sub

    Private Sub FRM_F92_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The key is ignored while a custom control's drop-down list is open or the form is
        ' disabled, so F1 cannot search over an open list.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub   'コンボボックスのリストボックスがアクティブなら実行しない
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                ' F1 needs a non-zero KEIYAKU_SIYO_KBN and the list view; btnSearch_Click then
                ' receives Nothing for both sender and e, so it must not depend on them.
                If MDL_FK30_WebReport.m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN = 0 Then Exit Sub
                If m_curTaisyo <> enmTaisyo.Itiran Then Exit Sub
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Keys.Return
                Dim objAct As Control = Me.ActiveControl
                Select Case objAct.Name
                    Case Else
                        '処理なし
                End Select
            Case Else
                '処理なし
        End Select

    End Sub

End Class
