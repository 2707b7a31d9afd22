' Code-behind for a customer entry form that has a list (spreadsheet) view and a per-record detail
' view. The constructor prepares controls, permission flags, data-access objects and search
' defaults in the shared MDL_M32_Main module, then builds the title menu. Load restores the saved
' window geometry and opens either the list or the detail view. FormClosing writes the current
' view and geometry back to the same ini section, and the next Load reads them. Each handler
' collects errors into strMSG and shows them in Finally under the "得意先登録" caption.
Option Explicit On

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' スプレッドのマウス状態
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Builds the form's fixed state in a set order. The spreadsheet must be defined before the
    ''' data-access objects are created, and the title menu is built last. strMSG starts empty; if
    ''' it is non-empty when Finally runs, the message is shown and DialogResult is set to Abort.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMSG As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text  'タスクバーに表示される名称

            Me.lblSetumei.Text = ""
            ' No in-grid editor is active when the form starts; the hidden txtItiran and cboItiran
            ' editors below match this.
            m_curEditor = Nothing

            Me.pnl1.Visible = False
            Me._detailPanel.Visible = False

            ' The four permission results are stored in shared module fields rather than form
            ' fields, so other code reading MDL_M32_Main sees the same values.
            MDL_M32_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_M32_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M32_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M32_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' All three flags are reset first, and then at most one is set from gunyKAIKEI_SOFT.
            ' Any other value leaves all three False, which hides every accounting-specific field
            ' at the end of the constructor.
            MDL_M32_Main.m_canUseYayoi = False
            MDL_M32_Main.m_canUseBugyo_i = False
            MDL_M32_Main.m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                MDL_M32_Main.m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                MDL_M32_Main.m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                MDL_M32_Main.m_canUseDaijin = True
            End If


            ' SendToBack puts a panel behind all its siblings, so after these five calls the order
            ' from back to front is pnlTitle, pnlFoot, pnlSetumei, pnl1, _detailPanel. WinForms
            ' lays out docked siblings starting from the back, so this order decides which panel
            ' claims edge space first.
            Me._detailPanel.SendToBack()
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            ' A non-zero result leaves the constructor through Finally before the data-access
            ' objects, the lists and the menu are created. No message is shown unless strMSG was
            ' set.
            If SetSpdDefine() <> 0 Then
                Return
            End If

            ' All three data-access objects share the main connection from FK01 and are stored in
            ' the shared module.
            MDL_M32_Main.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            MDL_M32_Main.m_clsTokskBnr = New CLS_M31_TokskBnr(FK01.gcnnMain)
            MDL_M32_Main.m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)

            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)

            MakeSentakuList()  '選択リスト作成

            ' The list-grid editor controls start hidden.
            Me.cboItiranCombo.Visible = False
            Me.cboItiranKeisyoNm.Visible = False
            Me.cboItiranNyukinGrpKbn.Visible = False
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtItiranDate.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranBugyoTorisk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            ' Each list-grid editor gets the same limit as its detail counterpart: 24 for both
            ' Yayoi boxes, 13 for both Bugyo boxes and 4 for both Daijin boxes. A change to one
            ' side needs the same change on the other.
            Me.txtNm1.MaxLength = 100
            Me.txtNm2.MaxLength = 100
            Me.txtRm.MaxLength = 20
            Me._kanaTextBox.MaxLength = 100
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
            Me.cboNyukinGrpKbn.MaxLength = 10
            Me.txtIraininNm.MaxLength = 48
            Me.txtJidoBankCd.MaxLength = 4
            Me.txtJidoBankNm.MaxLength = 15
            Me.txtJidoSitenCd.MaxLength = 3
            Me.txtJidoSitenNm.MaxLength = 15
            Me.txtJidoKozaNo.MaxLength = 7
            Me.txtJidoMeigi.MaxLength = 30
            Me.AccountingRemarkBox.MaxLength = 24
            Me.txtItiranYayoiHjo.MaxLength = 24
            Me.txtBugyoTorisk.MaxLength = 13
            Me.txtItiranBugyoTorisk.MaxLength = 13
            Me.ProxyRemarkBox.MaxLength = 4
            Me.txtItiranDaijinHjo.MaxLength = 4

            Me.AccountingRemarkBox.Format = "Ｍ"
            Me.txtItiranYayoiHjo.Format = "Ｍ"

            ' The list's business combo is filled with True and the detail combo with False, so
            ' the two can hold different item sets.
            FK04.FK04_SetCombo_Jigyou(True, strMSG, Me.cboItiranJigyou)
            FK04.FK04_SetCombo_Jigyou(False, strMSG, Me.BusinessCombo)
            FK04.FK04_SetCombo_Keisyo(True, strMSG, Me.cboItiranKeisyoNm, Me.cboKeisyoNm)

            SetComboItem(MDL_M32_Main.m_listTokskSyubetu, Me.cboTokskSyubetu)
            SetComboItem(MDL_M32_Main.m_listTaxProcFl, Me.cboTaxProcFl)
            SetComboItem(MDL_M32_Main.m_listTaxHsuFl, Me.TaxRoundingFlagCombo)
            SetComboItem(MDL_M32_Main.m_listKngHsuFl, Me.AmountRoundingFlagCombo)
            SetComboItem(MDL_M32_Main.m_listTkaSyurui, Me.cboTkaSyurui)
            SetComboItem(MDL_M32_Main.m_listNhnPrnFl, Me.DeliveryPrintFlagCombo)
            SetComboItem(MDL_M32_Main.m_listSekPrnFl, Me.ClaimPrintFlagCombo)
            SetComboItem(MDL_M32_Main.m_listGaiJyuPrnFl, Me.ForeignReceiptPrintFlagCombo)
            SetComboItem(MDL_M32_Main.m_listTesuuryoFl, Me.cboTesuuryoFl)
            SetComboItem(MDL_M32_Main.m_listSiyoKbn, Me.UsageTypeCombo)

            Me.pnlKobetuBody.Dock = DockStyle.Fill

            ' The list code editor copies txtCd's length, IME mode and format so codes typed in
            ' the grid follow the detail field's input rules. The copy is made once, here, so
            ' later changes to txtCd are not carried over.
            With Me.txtItiranCd
                .MaxLength = Me.txtCd.MaxLength
                .ImeMode = Me.txtCd.ImeMode
                .Format = Me.txtCd.Format
            End With

            ' The group's full height is captured before the toggle handler runs, so the expanded
            ' height is still known after the first toggle. The handler is called with Nothing for
            ' both arguments.
            m_grpSyosaiHeight = Me.grpJokenSyosai.Height
            btnJokenSyosai_Click(Nothing, Nothing)

            '初期条件
            Me.chkFindSimeSyu.Checked = True
            ' Initial search conditions: every find checkbox starts checked and every find text
            ' box starts empty.
            Me.chkFindSimeTuki.Checked = True
            Me.chkFindSimeTudo.Checked = True
            Me.chkFindTaxProcSoto.Checked = True
            Me.chkFindTaxProcUti.Checked = True
            Me.chkFindTaxProcIkkatu.Checked = True
            Me.chkFindTaxProcNasi.Checked = True
            Me.chkFindGakikokuUti.Checked = True
            Me.chkFindGakikokuSoto.Checked = True
            Me.txtFindSeqskCd.Text = ""
            Me.txtFindSimebi.Text = ""
            Me.txtFindAdr.Text = ""
            Me.txtFindTokskBnrCd1.Text = ""
            Me.txtFindTokskBnrCd2.Text = ""
            Me.txtFindTokskBnrCd3.Text = ""
            Me.txtFindTokskBnrCd4.Text = ""
            Me.txtFindTokskBnrCd5.Text = ""
            Me.txtFindTikuCd.Text = ""
            ' The combo is cleared and refilled, then both Text and SelectedIndex are reset so
            ' that no deposit group is preselected after filling.
            Me.cboFindNyukinGrpKbn.Items.Clear()
            FK04.FK04_SetCombo_NyukinGrp(True, strMSG, Me.cboFindNyukinGrpKbn)
            Me.cboFindNyukinGrpKbn.Text = ""  'コンボボックス作成後にインデックスにてセット
            Me.cboFindNyukinGrpKbn.SelectedIndex = -1

            Me.lblTokskKbn1.Text = FK01.gstrTOKSK_KBN1
            Me.lblTokskKbn2.Text = FK01.gstrTOKSK_KBN2
            Me.lblTokskKbn3.Text = FK01.gstrTOKSK_KBN3
            Me.lblTokskKbn4.Text = FK01.gstrTOKSK_KBN4
            Me.lblTokskKbn5.Text = FK01.gstrTOKSK_KBN5

            ' Trim makes a label that holds only spaces count as unset, so it falls back to
            ' "名称未設定".
            If Trim(Me.lblTokskKbn1.Text) = "" Then
                Me.lblTokskKbn1.Text = "名称未設定"
            End If
            If Trim(Me.lblTokskKbn2.Text) = "" Then
                Me.lblTokskKbn2.Text = "名称未設定"
            End If
            If Trim(Me.lblTokskKbn3.Text) = "" Then
                Me.lblTokskKbn3.Text = "名称未設定"
            End If
            If Trim(Me.lblTokskKbn4.Text) = "" Then
                Me.lblTokskKbn4.Text = "名称未設定"
            End If
            If Trim(Me.lblTokskKbn5.Text) = "" Then
                Me.lblTokskKbn5.Text = "名称未設定"
            End If

            Dim intKengen As Integer

            ' The flag defaults to False, and only a positive permission value sets it. With zero
            ' or less, the label, code box and name label for this feature are all hidden. The
            ' next block repeats the same pattern for its own controls.
            MDL_M32_Main.m_canUseUnsou = False
            FK01.FK01_GetKengen("M35", "9999", intKengen, strMSG)
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseUnsou = True
            Else
                Me.lblUnsou.Visible = False
                Me.txtUnsouCd.Visible = False
                Me.lblUnsouRm.Visible = False
            End If

            MDL_M32_Main.m_canUseSoufu = False
            FK01.FK01_GetKengen("M36", "9999", intKengen, strMSG)
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseSoufu = True
            Else
                Me.lblSoufu.Visible = False
                Me.txtSoufuCd.Visible = False
                Me.lblSoufuRm.Visible = False
            End If

            '事業選択の初期表示
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The list's business combo starts on the login business only when that
                ' initial-selection setting is chosen. Otherwise the combo keeps the selection it
                ' had after filling.
                FK04.FK04_GetComboSelectIndex(Me.cboItiranJigyou, FK01.gstrInpJigyou, True, 0, 0)
            End If

            Me.txtSousaiSirskCd.m_SeqSansyoGamen = True

            ' Visibility follows the single accounting-software flag set above, so at most one of
            ' the three label and box pairs is shown.
            Me.AuxiliaryVoucherLabel.Visible = MDL_M32_Main.m_canUseYayoi
            Me.AccountingRemarkBox.Visible = MDL_M32_Main.m_canUseYayoi
            Me.lblBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            Me.txtBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            Me.lblDaijinHjo.Visible = MDL_M32_Main.m_canUseDaijin
            Me.ProxyRemarkBox.Visible = MDL_M32_Main.m_canUseDaijin

            Me.lblSetumei.Dock = DockStyle.Fill

            Me.titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMSG = ex.Message + vbNewLine + vbNewLine + _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + _
                     st.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends an "その他" menu with an "初期値設定" child to the menu FK01 builds. It then wires
    ''' TitleMenuItem_Click to every top-level ToolStripMenuItem and to each of its direct drop-down
    ''' items. Items nested deeper are not wired.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strMSG As String = ""

        Try

            Dim myItem As ToolStripMenuItem

            FK01.FK01_SetTitleMenu(Me.titleMenu)

            ' The menu text must match the Case string in TitleMenuItem_Click exactly, including
            ' the access-key marker, or the click does nothing.
            myItem = New ToolStripMenuItem
            myItem.Text = "その他(&O)"
            Me.titleMenu.Items.Add(myItem)

            Dim myFncItem As ToolStripMenuItem

            myFncItem = New ToolStripMenuItem
            myFncItem.Text = "初期値設定(&D)"
            myItem.DropDownItems.Add(myFncItem)

            ' Handlers are added rather than replaced, so running this loop a second time would
            ' make each click run the handler twice. The constructor is the only caller shown.
            For ii As Integer = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf Me.titleMenu.Items.Item(ii) Is ToolStripMenuItem Then
                    AddHandler CType(Me.titleMenu.Items.Item(ii), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim asMenu As ToolStripMenuItem = CType(Me.titleMenu.Items.Item(ii), ToolStripMenuItem)
                    For jj As Integer = 0 To asMenu.DropDownItems.Count - 1
                        AddHandler asMenu.DropDownItems.Item(jj).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMSG = ex.Message + vbNewLine + vbNewLine + _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + _
                     st.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Routes every title-menu click in one of two ways. An item with a Tag is opened as a program
    ''' through FK01_OpenPg. An item without a Tag is matched by its text. Unmatched items, such as
    ''' the top-level "その他" entry, fall into Case Else and do nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMSG As String = ""

        Try
            'クリックしたメニューを取得する
            Dim itemMenu As ToolStripMenuItem
            itemMenu = CType(sender, ToolStripMenuItem)

            If Not itemMenu.Tag Is Nothing Then
                ' The wait cursor stays on for one extra second after the launch call, because
                ' Sleep blocks the UI thread, and is then restored.
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(itemMenu.Tag))
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Dim myText As String = itemMenu.Text
                Select Case myText
                    Case "初期値設定(&D)"
                        ' The defaults form is shown modally with this form as its owner, and
                        ' Using disposes it when the dialog closes.
                        Using frmDefault As MasterDefaultsForm = New MasterDefaultsForm()
                            Call frmDefault.ShowDialog(Me)
                        End Using
                    Case Else
                End Select

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMSG = ex.Message + vbNewLine + vbNewLine + _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + _
                     st.GetFrame(0).GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the form as the active program, sets shortcuts, restores the saved window geometry
    ''' and chooses the first view. If the registration call returns a negative value, Exit Try
    ''' skips all of these steps.
    ''' </summary>
    Private Sub FRM_M32_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strMSG As String = ""
        Dim strSetting As String = ""

        Try

            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMSG) < 0 Then
                Exit Try
            End If

            ' The names passed here are the grid editors and the code-entry boxes of the detail
            ' view.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1,
                                          New String() {Me.txtItiranDaijinHjo.Name,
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
                                          Me.cboItiranNyukinGrpKbn.Name,
                                          Me.cboItiranKeisyoNm.Name,
                                          Me.txtCd.Name,
                                          Me.txtEigTntCd.Name,
                                          Me.SequenceCodeBox.Name,
                                          Me.AllCollectorCodeBox.Name,
                                          Me.txtKaisyuCd1.Name,
                                          Me.txtKaisyuCd2.Name,
                                          Me.txtKaisyuCd3.Name,
                                          Me.txtChuketKaisyuCd.Name,
                                          Me.txtHonketKaisyuCd.Name,
                                          Me.txtTikuCd.Name},
                                          True)

            'サイズ位置復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strSetting) = 0 And strSetting <> "" Then
                ' WindowState is stored as the enum's integer text by FormClosing. For example,
                ' "2" (Maximized) maximizes the window, "1" (Minimized) skips geometry entirely,
                ' and "0" (Normal) restores the four values below. Each value is applied only when
                ' its read returns 0 and the text is non-empty. Non-numeric text makes CInt throw,
                ' and the Catch block reports it.
                If strSetting = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strSetting <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strSetting) = 0 And strSetting <> "" Then
                        Me.Width = CInt(strSetting)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strSetting) = 0 And strSetting <> "" Then
                        Me.Height = CInt(strSetting)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strSetting) = 0 And strSetting <> "" Then
                        Me.Top = CInt(strSetting)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSetting) = 0 And strSetting <> "" Then
                        Me.Left = CInt(strSetting)
                    End If
                End If
            End If


            ' When the program is started with at least three parameters, the third one (index 2)
            ' is treated as a customer code, and the form opens straight into the detail view for
            ' that code. The saved start view is ignored in this case.
            If FK01.gstrAddParam.Length > 2 Then '得意先コード渡しで起動された時
                If Me.ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then
                    Exit Try
                End If
            Else
                '初期表示前回一覧だったら一覧表示 設定が無い場合は個別
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strSetting) = 0 And strSetting <> "" Then
                    ' SyokiGamen holds the view that was open at the last close. Any value other
                    ' than the list value, including the detail value, opens an empty detail view.
                    ' The result of that call is not checked.
                    If strSetting = CStr(enmTaisyo.Itiran) Then
                        If Me.ShowItiranPanel() < 0 Then
                            Exit Try
                        End If
                    Else
                        Me.ShowKobetuPanel("")
                    End If
                Else
                    Me.ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMSG = ex.Message + vbNewLine + vbNewLine + _
                     st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + _
                     st.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation only while btnF5 is enabled. Answering No cancels the close and puts
    ''' focus back where editing was. Otherwise the method logs the exit and saves the view and
    ''' window settings that Load reads.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        ' With no current row, m_curRow is below zero, so the editor is reopened
                        ' at row 0, column 2 instead of at an invalid cell.
                        If m_curRow < 0 Then
                            ShowEditor(0, 2)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.DetailTarget
                        Me.ActiveControl = Me.txtNm1
                    Case Else
                End Select
                Exit Sub
            End If
        End If

        FK01.FK01_WriteOpeLog("終了", "")

        ' The enum is saved as its integer text, so Load must compare it with CStr of the same
        ' enum member.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(CType(m_curTaisyo, Integer)))

        ' Size and position are written even when the window is maximized or minimized. Load
        ' ignores them in those cases and applies them only when the saved state is Normal.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CType(Me.WindowState, Integer)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    ''' <summary>
    ''' キーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M32_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom control's drop-down is open, so the drop-down keeps
        ' handling them. They are also ignored while the form is disabled. Keys pressed in child
        ' controls arrive here only if the form's KeyPreview is set.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                ' In the list view only, F1 runs the same action as the display button and is
                ' marked handled.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Me.btnHyoji_Click(Nothing, Nothing)
                End If
            Case Keys.Return
                'アクティブコントロールの名前を取得する
                Dim ctlName As String = Me.ActiveControl.Name
                Select Case ctlName
                    ' Enter in the area code box, which is the last field handled here, moves
                    ' focus back to the first name box instead of letting the key through.
                    Case "txtTikuCd"
                        'エンターキーでフォーカス移動
                        Me.ActiveControl = Me.txtNm1
                        e.Handled = True
                End Select

        End Select


    End Sub
End Class
