' A two-panel editing form: a list panel (spdMaster and its inline editors) and an individual
' detail panel, with a title menu, search criteria and accounting-software-specific fields. The
' constructor prepares everything in one fixed sequence and marks the dialog Abort when setup
' fails. Load records the form as the active program, restores window state and size from the
' program's ini file, and picks the starting panel. FormClosing asks for confirmation while btnF5
' is enabled, then writes the current panel and window geometry back to the same ini keys Load
' reads. KeyDown adds Enter and F1 handling, reading the shared m_curTaisyo.
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Every setup step runs inside one Try, so an exception anywhere skips the remaining steps and
    ''' lands in Finally. Finally shows any text in strMsg and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        Dim strMsg As String = ""

        Try
            '------------------------------
            'タイトル设定
            '------------------------------
            Me.Text = CStr(Me.lblFrmTitle.Text)
            Me.lblSetumei.Text = ""

            '------------------------------
            'ポインタ初期State
            '------------------------------
            m_curEditor = Nothing

            '------------------------------
            '権限取得
            '------------------------------
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' All four permission lookups pass the same argument, -1, and store their answers in
            ' the m_kengen fields for the rest of the form to read.
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            '会計ソフト別使用フラグ
            m_canUseYayoi = False
            ' At most one flag can become True because a single setting is compared in an
            ' If/ElseIf chain. If the setting matches none of the three values, all stay False and
            ' every accounting-specific field is hidden further down.
            m_canUseBugyo_i = False
            m_canUseDaijin = False
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                m_canUseYayoi = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                m_canUseBugyo_i = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                m_canUseDaijin = True
            End If

            '------------------------------
            '画面部品設定
            '------------------------------
            Me.pnlKobetu.SendToBack()
            ' WinForms docks controls from the back of the z-order forward. pnlTitle is sent back
            ' last, so it docks first and takes its edge before pnlFoot, pnlSetumei, pnl1 and
            ' pnlKobetu.
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' Fill docking takes only the space left over by the edge-docked panels above.
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            '------------------------------
            'Spread定义设定
            '------------------------------
            Dim intRtn As Integer
            intRtn = SetSpdDefine()
            ' A non-zero result aborts the form here, so none of the later setup runs: the
            ' data classes, the combos, the search defaults and the title menu. No message is
            ' shown unless strMsg was already filled.
            If intRtn <> 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            '------------------------------
            'Class生成
            '------------------------------
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            ' Both data classes are built on the same FK01.gcnnMain connection.
            m_clsSirskBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)
            'データモデル生成
            m_sirskData = New List(Of CLS_M42_Sirsk.gtypSirsk)

            '------------------------------
            'cbo设定
            '------------------------------
            '選択リスト生成
            MakeSentakuList()

            '一览选択Combo表示OFF
            Me.cboItiranCombo.Visible = False
            Me.cboItiranKeisyoNm.Visible = False

            '一览入力项目非表示
            Me.txtItiranMstCd.Visible = False
            ' The list's inline editors and both list combos start hidden. m_curEditor was set to
            ' Nothing above, so no editor is current at start.
            Me.txtItiranNum.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtItiranDate.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranBugyoTorisk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            '詳细画面の文字数制限
            Me.txtNm1.MaxLength = 100
            Me.txtNm2.MaxLength = 100
            Me.txtRm.MaxLength = 20
            Me.txtKm.MaxLength = 100
            Me.txtKeisyoNm.MaxLength = 4
            Me.txtPostNo.MaxLength = 8
            Me.txtAdr1.MaxLength = 100
            Me.txtAdr2.MaxLength = 100
            Me.txtAdr3.MaxLength = 100
            Me.txtAdr4.MaxLength = 100
            Me.txtTelno.MaxLength = 20
            Me.txtFaxno.MaxLength = 20
            Me.txtMail.MaxLength = 50
            Me.txtUrl.MaxLength = 50
            Me.txtBikou.MaxLength = 100
            Me.txtBikou2.MaxLength = 100
            Me.txtBikou3.MaxLength = 100
            Me.txtGotantou.MaxLength = 100

            '弥生補助
            Me.txtYayoiHjo.MaxLength = 24
            ' Each list-side editor gets the same limit as its detail field, so a value typed in
            ' either place is capped at the same length: 24, 13 and 4 characters.
            Me.txtItiranYayoiHjo.MaxLength = 24
            '奉行取引先
            Me.txtBugyoTorisk.MaxLength = 13
            Me.txtItiranBugyoTorisk.MaxLength = 13
            '大臣補助
            Me.txtDaijinHjo.MaxLength = 4
            Me.txtItiranDaijinHjo.MaxLength = 4

            '振込先口座詳细に文字数制限设定
            Me.txtFbBankCd.MaxLength = 4
            Me.txtFbBankNm.MaxLength = 30
            Me.txtFbBankkn.MaxLength = 15
            Me.txtFbSitenCd.MaxLength = 3
            Me.txtFbSitenNm.MaxLength = 30
            Me.txtFbSitenKn.MaxLength = 15
            Me.txtFbKozaNo.MaxLength = 7
            Me.txtFbKozaKn.MaxLength = 30

            '弥生補助 書式设定
            Me.txtYayoiHjo.Format = "Ｍ"
            ' Both Yayoi fields get the same format string, so input rules match between list and
            ' detail.
            Me.txtItiranYayoiHjo.Format = "Ｍ"

            '事业Combo设定
            FK04.FK04_SetCombo_Jigyou(True, strMsg,
                                      Me.cboItiranJigyou, Me.cboJigyou)
            '敬称Combo设定
            FK04.FK04_SetCombo_Keisyo(True, strMsg,
                                      Me.cboItiranKeisyoNm, Me.cboKeisyoNm)
            '仕入先种别Combo设定
            SetComboItem(m_listSirskSyubetu, Me.cboSirskSyubetu)

            '税処理区分Combo设定
            SetComboItem(m_listTaxProcFl, Me.cboTaxProcFl)

            '端数処理区分Combo设定
            SetComboItem(m_listTaxHsuFl, Me.cboTaxHsuFl)

            '金额端数Combo设定
            SetComboItem(m_listKngHsuFL, Me.cboKngHsuFl)

            '对価种类Combo设定
            SetComboItem(m_listTkaSyurui, Me.cboTkaSyurui)

            '手数料Combo设定
            SetComboItem(m_listTesuuryoFl, Me.cboTesuuryoFl)

            '使用区分Combo设定
            SetComboItem(m_listSiyoKbn, Me.cboSiyoKbn)

            '振込先Combo设定
            SetComboItem(m_listFbTakoFl, Me.cboFbTakoFl)
            SetComboItem(m_listFbKozaSyu, Me.cboFbKozaSyu)
            SetComboItem(m_listFbTesuryoFl, Me.cboFbTesuryoFl)
            SetComboItem(m_listFbFuriHouFl, Me.cboFbFuriHouFl)

            '個別パネル本体
            Me.pnlKobetuBody.Dock = DockStyle.Fill

            '------------------------------
            '一览检索項目设定
            '------------------------------
            '一览コード入力項目の属性を詳細コードに合わせる

            With Me.txtItiranCd
                ' txtItiranCd copies txtCd's length, IME mode and format, so changing txtCd in the
                ' designer carries over to list code entry.
                .MaxLength = Me.txtCd.MaxLength
                .ImeMode = Me.txtCd.ImeMode
                .Format = Me.txtCd.Format
            End With

            '------------------------------
            '検索条件(详细)の高さ
            '------------------------------
            m_grpSyosaiHeight = grpJokenSyosai.Height

            '検索条件(詳細)初期表示
            btnJokenSyosai_Click(Nothing, Nothing)

            '締日区分
            chkFindSimeSyu.Checked = True

            '締月区分
            chkFindSimeTuki.Checked = True

            '締度
            chkFindSimeTudo.Checked = True

            '税処理区分
            chkFindTaxProcSoto.Checked = True
            ' All category checkboxes start checked, and the text criteria below start empty.
            chkFindTaxProcUti.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcNasi.Checked = True

            chkFindGakikokuUti.Checked = True
            chkFindGakikokuSoto.Checked = True

            '支払先コード
            txtFindSihskCd.Text = ""

            '締日
            txtFindSimebi.Text = ""

            '住所
            txtFindAdr.Text = ""

            '仕入先分类
            txtFindSirskBnrCd1.Text = ""
            txtFindSirskBnrCd2.Text = ""
            txtFindSirskBnrCd3.Text = ""
            txtFindSirskBnrCd4.Text = ""
            txtFindSirskBnrCd5.Text = ""

            '地区
            txtFindTikuCd.Text = ""

            '仕入先区分名称
            lblSirskKbn1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbn2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbn3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbn4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbn5.Text = FK01.gstrSIRSK_KBN5
            ' Each label is checked on its own after Trim, so a name that is blank or only spaces
            ' shows the placeholder text.
            If Trim(lblSirskKbn1.Text) = "" Then
                lblSirskKbn1.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn2.Text) = "" Then
                lblSirskKbn2.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn3.Text) = "" Then
                lblSirskKbn3.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn4.Text) = "" Then
                lblSirskKbn4.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn5.Text) = "" Then
                lblSirskKbn5.Text = "名称未設定"
            End If

            ' The list's business combo is synced to gstrInpJigyou only under this setting.
            ' Otherwise it keeps whatever FK04_SetCombo_Jigyou selected.
            If (gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou) Then
                '事业CdとCombo選択一致させる
                FK04.FK04_GetComboSelectIndex(Me.cboItiranJigyou, gstrInpJigyou, True, 0, 0)
            End If

            '标准仕入先分类取得
            Dim listbnr As New List(Of MstDef.gtypBnr)
            m_DefaultSirskBnrCd = ""
            ' A return of 0 takes the first entry's CD as the default. A negative return leaves
            ' the constructor, skipping the accounting-field visibility and the title menu; Abort
            ' is set only if strMsg holds text. A positive return, for example 1, leaves
            ' m_DefaultSirskBnrCd as "" and setup continues.
            intRtn = m_clsSirskBnr.GetSirskBnr("1", listbnr, strMsg)
            If intRtn = 0 Then
                m_DefaultSirskBnrCd = listbnr(0).CD
            ElseIf intRtn < 0 Then
                Exit Sub
            End If


            '------------------------------
            '相殺得意先コード
            '------------------------------
            txtSousaiTokskCd.m_SeqSansyoGamen = True

            '------------------------------
            '会計ソフト別項目の表示
            '------------------------------
            Me.lblYayoiHjo.Visible = m_canUseYayoi
            ' Each label and textbox pair follows the flag set from gunyKAIKEI_SOFT above.
            Me.txtYayoiHjo.Visible = m_canUseYayoi
            Me.lblBugyoTorisk.Visible = m_canUseBugyo_i
            Me.txtBugyoTorisk.Visible = m_canUseBugyo_i
            Me.lblDaijinHjo.Visible = m_canUseDaijin
            Me.txtDaijinHjo.Visible = m_canUseDaijin

            '------------------------------
            'lblSetumei,titleMenu
            '------------------------------
            Me.lblSetumei.Dock = DockStyle.Fill
            Me.titleMenu.Visible = True
            ' The menu is made visible first and then filled by SetMyTitleMenu.
            SetMyTitleMenu()

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            ' The StackTrace is created inside the Catch, so frame 0 names this method and its
            ' class, not the place that threw.
            strMsg = ex.Message & vbNewLine & vbNewLine & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & objStackFrame.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    'タイトルメニュー初期化
    Private Sub SetMyTitleMenu()
        ' The common menu is added first, then the extra その他 menu with its one item. Click
        ' handlers are attached only after all items exist, so the new items are covered.
        Dim strMsg As String = ""

        Try

            '共通のタイトルメニュー追加
            FK01.FK01_SetTitleMenu(Me.titleMenu)

            '独自にその他メニュー追加
            Dim mySonotaMenu As New ToolStripMenuItem()
            mySonotaMenu.Text = "その他(&O)"

            titleMenu.Items.Add(mySonotaMenu)

            '初期値设定
            Dim myInitValSetMenu As New ToolStripMenuItem()
            myInitValSetMenu.Text = "初期値設定(&D)"
            mySonotaMenu.DropDownItems.Add(myInitValSetMenu)

            ' The handler goes on every top-level ToolStripMenuItem and on its direct drop-down
            ' items, one level deep only. The その他 parent also gets it; with no Tag and a Text
            ' matching no Case, its click does nothing.
            For i As Integer = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf Me.titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler DirectCast(Me.titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    Dim m As ToolStripMenuItem = DirectCast(Me.titleMenu.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To m.DropDownItems.Count - 1
                        AddHandler m.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & objStackFrame.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    'タイトルメニュークリック処理
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A menu item with a Tag opens the program the Tag names. An item without one is
        ' dispatched on its exact Text, so renaming an item in SetMyTitleMenu requires the same
        ' change in the Case here.
        Dim strMsg As String = ""

        Try

            Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If Not m.Tag Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                Call FK01.FK01_OpenPg(m.Tag)
                ' Sleep blocks the UI thread for 1000 ms, so the wait cursor stays up for a second
                ' after launch.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case m.Text
                    Case "初期値設定(&D)"
                        Dim frmInitVal As FRM_M42_005
                        frmInitVal = New FRM_M42_005
                        ' The dialog is modal, with this form as owner. A form shown by ShowDialog
                        ' is not disposed on close, so it is disposed explicitly.
                        frmInitVal.ShowDialog(Me)
                        frmInitVal.Dispose()
                End Select
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & objStackFrame.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub FRM_M42_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sMsg As String = "", sWk As String = ""
        Dim rtn As Integer

        Try

            'アクティブPGに加える
            rtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sMsg)
            ' A negative return leaves Load early. No size is restored and no panel is chosen, and
            ' a message appears only if sMsg was filled.
            If rtn < 0 Then Exit Sub

            '------------------------------
            '一览，详细ショートカット设定
            '　※　文字列入力のときCapsLockはOFFとする
            '------------------------------
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1,
                        {Me.txtItiranDaijinHjo.Name,
                         Me.txtItiranBugyoTorisk.Name,
                         Me.txtItiranCd.Name,
                         Me.txtItiranDate.Name,
                         Me.txtItiranKm.Name,
                         Me.txtItiranKm.Name,
                         Me.txtItiranMstCd.Name,
                         Me.txtItiranNum.Name,
                         Me.txtItiranStr.Name,
                         Me.txtItiranYayoiHjo.Name,
                         Me.cboItiranCombo.Name,
                         Me.cboItiranKeisyoNm.Name,
                         Me.txtCd.Name,
                         Me.txtEigTntCd.Name,
                         Me.txtSihskCd.Name,
                         Me.txtKaisyuCdTudo.Name,
                         Me.txtKaisyuCd1.Name,
                         Me.txtKaisyuCd2.Name,
                         Me.txtKaisyuCd3.Name,
                         Me.txtTikuCd.Name}, True)

            '------------------------------
            '画面サイズ复元
            '------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sWk) = 0 And sWk <> "" Then
                ' The value is CInt(WindowState) as saved in FormClosing, where 2 is Maximized, 1
                ' is Minimized and 0 is Normal. Maximized restores only the state, Minimized
                ' restores nothing, and Normal ("0") goes on to restore size and position.
                If sWk = CStr(2) Then
                    Me.WindowState = FormWindowState.Maximized

                    '最小化以外ならWindowSize复元
                ElseIf sWk <> CStr(1) Then
                    ' Each key is read on its own, so a missing or empty key keeps the designer
                    ' value. A non-numeric value makes CInt throw, and the Catch reports it.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sWk) = 0 And sWk <> "" Then
                        Me.Width = CInt(sWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sWk) = 0 And sWk <> "" Then
                        Me.Height = CInt(sWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sWk) = 0 And sWk <> "" Then
                        Me.Top = CInt(sWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sWk) = 0 And sWk <> "" Then
                        Me.Left = CInt(sWk)
                    End If
                End If
            End If

            '初期表示する画面
            If FK01.gstrAddParam.Length > 2 Then
                ' A third startup parameter takes priority and is passed to ShowKobetuPanel.
                ' Without one, a saved SyokiGamen of "0" opens the list panel. Anything else,
                ' including a missing key, opens the detail panel with "".
                If ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then Exit Sub
            ElseIf Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", sWk) = 0 And sWk <> "" AndAlso sWk = CStr(0) Then
                If ShowItiranPanel() < 0 Then Exit Sub
            Else
                Call ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & objStackFrame.GetMethod.Name
        Finally
            If sMsg <> "" Then MessageBox.Show(sMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub FRM_M42_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Confirmation is asked only while btnF5 is enabled. Answering No cancels the close and
        ' puts the user back where they were. In list mode the editor reopens at the current cell,
        ' or at row 0, column 2 when m_curRow is negative. In detail mode txtNm1 gets focus.
        ' Logging and saving are skipped.
        If Me.btnF5.Enabled = True Then
            If System.Windows.Forms.MessageBox.Show("終了してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo,
                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow < 0 Then
                            Call ShowEditor(0, 2)
                        Else
                            Call ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = Me.txtNm1
                End Select
                Exit Sub
            End If

        End If

        'ログ出力
        Call FK01.FK01_WriteOpeLog("終了", "")

        '画面サイズ保存
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", m_curTaisyo)

        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))

        ' Width, height and position are saved in every window state. Load reads them only when
        ' the saved state is Normal, so bounds saved while maximized or minimized go unused.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

    End Sub

    Private Sub FRM_M42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' While a custom control's dropdown is open, its keys are left to it.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            'ドロップダウン中は処理しない
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    ' Enter on txtTikuCd jumps to txtNm1, and Handled stops further processing.
                    ' Enter on any other control is not touched here.
                    Case "txtTikuCd"
                        Me.ActiveControl = Me.txtNm1
                        e.Handled = True
                End Select

            Case Keys.F1
                ' F1 runs the display action only in list mode. In detail mode F1 is not handled
                ' by this form.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing)
                End If
        End Select
    End Sub

End Class
