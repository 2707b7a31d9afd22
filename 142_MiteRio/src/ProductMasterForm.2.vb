' Builds and runs a product master maintenance form that has a list view and an individual view.
' The constructor lays out the panels and reads four permission results. It then creates the data
' objects on the shared FK01.gcnnMain connection, fills the combos and input limits, resets the
' search conditions and builds the title menu. Any error text it collects is shown, and the form
' is marked Abort. Load calls FK01_UpdateActivePG, restores the window from the ini file and opens
' one view, chosen by a start parameter or by the SyokiGamen value that FormClosing saved.
' FormClosing and KeyDown both act on m_curTaisyo, and FormClosing writes the same ini keys that
' Load reads.
Option Strict On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "コンストラクタ"

    Public Sub New()
        ' Cleared before InitializeComponent, so the flag is already false while the designer code
        ' runs.
        m_SpdMouseDownFlg = False
        InitializeComponent()       '<-- 宣言に対して実際の定義内容が変わっている（画面デザイン変更時などは要注意）
        'ここに初期化処理を追加
        Dim strErrMsgRtn As String = ""
        ' Every exception below ends up in Catch. Finally then shows whatever text strErrMsgRtn
        ' holds, and any non-empty text also sets DialogResult to Abort.
        Try
            '------------------------------------------------------------------------------------------------------------
            Me.Text = lblFrmTitle.Text
            '------------------------------------------------------------------------------------------------------------
            lblSetumei.Text = ""
            m_curEditor = Nothing

            ' Both panels start hidden. Load later calls either ShowKobetuPanel or ShowItiranPanel
            ' to open a view.
            pnl1.Visible = False
            _detailPanel.Visible = False

            '------------------------------------------------------------------------------------------------------------
            'ローカルテーブル Kengen より権限取得
            'フォーム変数に各種権限を退避
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            '------------------------------------------------------------------------------------------------------------
            _detailPanel.SendToBack()
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '------------------------------------------------------------------------------------------------------------
            '一覧領域のサイズ調整
            pnlItiran.Dock = DockStyle.Fill
            ' pnlItiran and spdMaster both fill, so the list gets whatever space the panels docked
            ' behind them leave free.
            spdMaster.Dock = DockStyle.Fill

            '------------------------------------------------------------------------------------------------------------
            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then Exit Sub

            '------------------------------------------------------------------------------------------------------------
            'クラス変数にオブジェクトを設定する

            '商品マスタを操作するためのオブジェクト
            _product = New CLS_M52_Hin(FK01.gcnnMain)
            '課税区分を操作するためのオブジェクト
            _taxRate = New CLS_M01_Kazei(FK01.gcnnMain)
            '倉庫マスタを操作するためのオブジェクト
            m_clsSouko = New CLS_M50_Souko(FK01.gcnnMain)
            '品番枝番マスタを操作するためのオブジェクト
            _productBanner = New ProductClassRepository(FK01.gcnnMain)

            '------------------------------------------------------------------------------------------------------------
            '商品マスタ全一覧格納用（通信毎に都度設定）
            m_hinData = New List(Of CLS_M52_Hin.gtypHin)


            '------------------------------------------------------------------------------------------------------------
            'BODY部の選択リストの項目設定
            MakeSentakuList()

            '------------------------------------------------------------------------------------------------------------
            lblKikakuTitle.Text = FK01.gstrKIKAKU_TITLE
            ' Column 5 is one of the columns set up by SetSpdDefine above. This line must stay
            ' after that call and match its layout.
            spdMaster.ActiveSheet.ColumnHeader.Cells(0, 5).Text = FK01.gstrKIKAKU_TITLE

            '------------------------------------------------------------------------------------------------------------
            'GCエディタ関係
            cboItiranCombo.Visible = False '画面デザイン  'コンボボックス
            ' Like cboItiranCombo, each list editor starts hidden. Most of these names also appear
            ' as strings in the SetShortcuts array in Load, so renaming one means changing both
            ' places.
            cboItiranTaniNm.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranBugyoKmk.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranDaijinKmk.Visible = False
            txtItiranDaijinHjo.Visible = False
            cboItiranTankaFlNm.Visible = False
            cboItiranGTankaFlNm.Visible = False
            cboItiranZaiTankaFlNm.Visible = False

            '------------------------------------------------------------------------------------------------------------
            '各入力欄の入力文字数指定
            txtNm1.MaxLength = 40
            txtNm2.MaxLength = 40
            txtRm.MaxLength = 20
            KanaNameText.MaxLength = 40
            txtTaniNm.MaxLength = 4
            txtBikou.MaxLength = 100
            txtBikou2.MaxLength = 100
            txtBikou3.MaxLength = 100
            ' 6 * 4 gives 24 characters.
            txtYayoiKariKmk.MaxLength = 6 * 4
            txtYayoiKariHjo.MaxLength = 6 * 4
            ' The Bugyo and Daijin pairs allow 4 characters, against the 24 of the Yayoi pair
            ' above.
            txtBugyoKariKmk.MaxLength = 4
            txtBugyoKariHjo.MaxLength = 4
            txtDaijinKariKmk.MaxLength = 4
            txtDaijinKariHjo.MaxLength = 4

            '------------------------------------------------------------------------------------------------------------
            txtYayoiKariKmk.Format = "Ｍ"
            txtYayoiKariHjo.Format = "Ｍ"

            '------------------------------------------------------------------------------------------------------------
            'コンボボックス設定
            FK04_SetCombo_Jigyou(True, strErrMsgRtn, cboItiranJigyou, cboJigyou)
            FK04_SetCombo_Tani(True, strErrMsgRtn, cboItiranTaniNm, cboTaniNm, cboJurTaniNm, cboCaseTaniNm)

            '各処理区分コンボ初期設定
            With cboTankaFl                                   '画面デザイン  'コンボボックス
                ' Item values 0 to 2 equal the list positions, and SelectedIndex 0 makes P the
                ' default. cboItiranTankaFlNm below is given the same three items in the same
                ' order, so a value means the same mode in the detail and list editors.
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("C:ケース×単価", 1)
                .AddList("K:重量×単価", 2)
                .SelectedIndex = 0
            End With
            With cboItiranTankaFlNm
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("C:ケース×単価", 1)
                .AddList("K:重量×単価", 2)
                .SelectedIndex = 0
            End With
            ' This combo and its list twin hold only P and K, so K is index 1 here while it is
            ' index 2 in cboTankaFl. The same letter does not map to the same index across the
            ' three price modes.
            With cboGenTankaFl
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 1)
                .SelectedIndex = 0
            End With
            ' This list combo repeats cboGenTankaFl item for item, and the two Zai combos below
            ' repeat the same two-item P/K pair.
            With cboItiranGTankaFlNm
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 1)
                .SelectedIndex = 0
            End With
            With cboZaiTankaFl
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 1)
                .SelectedIndex = 0
            End With
            With cboItiranZaiTankaFlNm
                .Items.Clear()
                .AddList("P:数量×単価", 0)
                .AddList("K:重量×単価", 1)
                .SelectedIndex = 0
            End With

            '各リスト初期設定（M_FUGE_KBN）
            SetComboItem(MDL_M52_Main.m_listKngHsuFl, cboKngHsuFl)                   '管理項目繁宜区分（原価数量 ごとの単価管理区分）
            SetComboItem(MDL_M52_Main.m_listKakerituYouhi, cboKakerituYouhi)         '掛率有効区分（掛率 有効・無効）
            SetComboItem(MDL_M52_Main.m_listZaikoYouhi, cboZaikoYouhi)               '在庫管理繁否区分（在庫管理 要・不要）
            SetComboItem(MDL_M52_Main.m_listTanaHou, cboTanaHou)                     '棚卸評価方法区分
            SetComboItem(MDL_M52_Main.m_listGenkaHou, cboGenkaHou)                   '原価差額処理方法区分（原価差額繁廃区分）
            SetComboItem(MDL_M52_Main.m_listKazeiUri, cboKazeiUricd)                 '売上課税区分（課税・非課税・対象外区分 売）
            SetComboItem(MDL_M52_Main.m_listKazeiSir, cboKazeiSircd)                 '仕入課税区分（課税・非課税・対象外区分 仕）


            '------------------------------------------------------------------------------------------------------------
            '商品名下段付近のボタン周りを隠すサイズ変更
            pnlKobetuBody.Dock = DockStyle.Fill

            '------------------------------------------------------------------------------------------------------------
            '一覧コード入力補助入力欄設定
            With txtItiranCd
                ' Copies txtCd's settings at run time, so a designer change to txtCd carries over
                ' to the list code editor.
                .MaxLength = txtCd.MaxLength
                ' ImeMode and Format are copied along with MaxLength, so the list code editor
                ' takes input under the same settings as txtCd.
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            '------------------------------------------------------------------------------------------------------------
            '詳細条件フレームの位置調整
            m_grpSyosaiHeight = grpJokenSyosai.Height

            '------------------------------------------------------------------------------------------------------------
            lblItiranHinBnr1.Text = FK01.gstrHIN_BNR1
            lblItiranHinBnr2.Text = FK01.gstrHIN_BNR2
            lblItiranHinBnr3.Text = FK01.gstrHIN_BNR3
            lblItiranHinBnr4.Text = FK01.gstrHIN_BNR4
            lblItiranHinBnr5.Text = FK01.gstrHIN_BNR5
            lblItiranHinBnr6.Text = FK01.gstrHIN_BNR6
            '------------------------------------------------------------------------------------------------------------
            btnJokenSyosai_Click(Nothing, Nothing)
            '------------------------------------------------------------------------------------------------------------
            '検索条件のクリア
            txtFindHinBnrCd1.Text = ""
            txtFindHinBnrCd2.Text = ""
            txtFindHinBnrCd3.Text = ""
            txtFindHinBnrCd4.Text = ""
            txtFindHinBnrCd5.Text = ""
            txtFindHinBnrCd6.Text = ""
            txtFindSirskCd.Text = ""
            txtFindSoukoCd.Text = ""
            chkFindZaikoYou.Checked = True
            chkFindZaikoHi.Checked = True
            chkFindKoseiIppan.Checked = True
            chkFindKoseiKansei.Checked = True
            chkFindSiyoOn.Checked = True
            chkFindSiyoOff.Checked = True
            chkFindLotFl_Lot.Checked = True
            chkFindLotFl_Normal.Checked = True

            '------------------------------------------------------------------------------------------------------------
            lblHinKbn1.Text = FK01.gstrHIN_KBN1
            lblHinKbn2.Text = FK01.gstrHIN_KBN2
            lblHinKbn3.Text = FK01.gstrHIN_KBN3
            lblHinKbn4.Text = FK01.gstrHIN_KBN4
            lblHinKbn5.Text = FK01.gstrHIN_KBN5
            ' Trim makes a blank or space-only name fall back to the placeholder.
            If Trim(lblHinKbn1.Text) = "" Then lblHinKbn1.Text = "名称未設定"
            If Trim(lblHinKbn2.Text) = "" Then lblHinKbn2.Text = "名称未設定"
            If Trim(lblHinKbn3.Text) = "" Then lblHinKbn3.Text = "名称未設定"
            If Trim(lblHinKbn4.Text) = "" Then lblHinKbn4.Text = "名称未設定"
            If Trim(lblHinKbn5.Text) = "" Then lblHinKbn5.Text = "名称未設定"

            '------------------------------------------------------------------------------------------------------------
            SetMaxMinValueKeta()

            '------------------------------------------------------------------------------------------------------------
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Only when gunyKNSK_INIT_JIGYOU equals LoginJigyou does cboItiranJigyou get a
                ' selection from FK04_GetComboSelectIndex. The control is passed through the
                ' Object-typed local cbo.
                Dim cbo As Object = cboItiranJigyou
                FK04_GetComboSelectIndex(cbo, "", True, 0, 0)
            End If

            ' The menu is built last. SetMyTitleMenu reports its own errors, so a menu failure
            ' shows a message but leaves DialogResult unchanged.
            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' GetFrame(0) is the frame of this method, not the frame that threw, so the message
            ' shows ex.Message followed by this form type and ".ctor".
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsgRtn = ex.Message & vbCrLf & vbCrLf _
                         & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                         & stFrame.GetMethod.Name
        Finally
            If strErrMsgRtn <> "" Then
                MessageBox.Show(strErrMsgRtn, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The caller can read Abort after New returns and skip showing the form.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

#Region "titleMenu操作"
    'フロント画面（AppFramework）以外のタイトルメニューの生成
    Private Sub SetMyTitleMenu()
        Dim strErrMsgRtn As String = ""
        ' Errors use the same message layout as the constructor, but here they never set
        ' DialogResult.
        Try
            ' The framework items come first, so その他 is added after them at the end of the menu.
            Call FK01.FK01_SetTitleMenu(titleMenu)

            'その他
            Dim titleMenu_Sonota As New ToolStripMenuItem '----- その他
            titleMenu_Sonota.Text = "その他(&O)"
            titleMenu.Items.Add(titleMenu_Sonota)

            'その他の初期値設定
            Dim tmni_Syokiti = New ToolStripMenuItem
            tmni_Syokiti.Text = "初期値設定(&D)"
            titleMenu_Sonota.DropDownItems.Add(tmni_Syokiti)
            'その他の一覧表示項目設定
            Dim tmni_Itiran = New ToolStripMenuItem
            tmni_Itiran.Text = "一覧表示項目設定(&I)"
            titleMenu_Sonota.DropDownItems.Add(tmni_Itiran)

            'すべてのmenuItemのイベントに共通処理を追加
            For i1 = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i1) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i1), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    '下位メニューにも追加
                    Dim tmi = CType(titleMenu.Items(i1), ToolStripMenuItem)
                    For i2 = 0 To tmi.DropDownItems.Count - 1
                        '全く同じことを行う
                        AddHandler tmi.DropDownItems(i2).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsgRtn = ex.Message & vbCrLf & vbCrLf _
                         & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                         & stFrame.GetMethod.Name
        Finally
            If strErrMsgRtn <> "" Then
                MessageBox.Show(strErrMsgRtn, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    'SetMyTitleMenu で追加した AppFramework 用ではない処理（その他メニュー）
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim strErrMsgRtn As String = ""
        Try
            ' Every item wired in SetMyTitleMenu arrives here. A sender that is not a
            ' ToolStripMenuItem makes CType throw, and the Catch reports it.
            Dim tmi = CType(sender, ToolStripMenuItem)
            ' A Tag means a program to open through the framework. Untagged items are told apart
            ' by Text, so the texts below must match those set in SetMyTitleMenu exactly, "(&D)"
            ' and "(&I)" included.
            If tmi.Tag IsNot Nothing Then
                ' The wait cursor stays on through FK01_OpenPg and the sleep below, and is reset
                ' only after both.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(tmi.Tag))
                ' This blocks the UI thread for one second with the wait cursor still showing.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = System.Windows.Forms.Cursors.Default

            Else
                ' Any other text falls through with no action. The top-level その他(&O) item, which
                ' has no Tag, is one such case.
                Select Case tmi.Text

                    Case "初期値設定(&D)"
                        ' Using disposes the dialog on every path, Exit Sub included. After OK,
                        ' nothing more is done here.
                        Using clsFrm As New MasterDefaultsForm
                            If clsFrm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                        End Using

                    Case "一覧表示項目設定(&I)"
                        Using clsFrm As New FRM_M52_ItiranCol

                            ' Loads m_itiranColSelect from the settings file first if it is not yet
                            ' loaded.
                            If m_itiranColSelect Is Nothing Then
                                Call ReadSetteiFile()
                            End If

                            ' On Cancel nothing is written and the columns stay as they are. On OK the
                            ' choice is saved and then applied to the list.
                            If clsFrm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                            'ファイル書出し
                            Call WriteSetteiFile()

                            '一覧列表示の切り替え
                            SetColumnHyoji_Itiran()
                        End Using

                End Select

            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            strErrMsgRtn = ex.Message & vbCrLf & vbCrLf _
                         & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                         & stFrame.GetMethod.Name
        Finally
            If strErrMsgRtn <> "" Then
                MessageBox.Show(strErrMsgRtn, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

#Region "フォームイベント"

    '----------------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub FRM_M52_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strErrMsgRtn As String = ""
        ' iniVal is reused for every ini read in this method. Each read is checked for a zero
        ' result and a non-empty value before it is used.
        Dim iniVal As String = ""
        Try

            '------------------------------------------------------------------------------------------------------------------------------
            'アクティブなPG情報としてローカルテーブルKanriへ登録(Load)
            If Not FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsgRtn) >= 0 Then
                ' Reached when FK01_UpdateActivePG returns a negative value. No view is opened.
                ' strErrMsgRtn was passed in, so any text the call left there is shown by Finally.
                Exit Sub
            End If

            '操作履歴書き込み　※AppFramework.FK01_UpdateActivePG　内で実行

            '------------------------------------------------------------------------------------------------------------------------------
            'ショートカット設定（初期表示）
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranDate", "txtItiranKm", "txtItiranMstCd", "txtItiranNum", "txtItiranStr", "cboItiranCombo", "cboItiranTaniNm", "txtCd", "txtHsirTnkKomi", "txtHsirCaseTnkKomi", "txtSoukoCd", "txtItiranBugyoKmk", "txtItiranBugyoHjo", "txtItiranYayoiHjo", "txtItiranDaijinKmk", "txtItiranDaijinHjo", "cboItiranTankaFlNm", "cboItiranGTankaFlNm", "cboItiranZaiTankaFlNm"}, True)

            '------------------------------------------------------------------------------------------------------------------------------
            '前回の状態を復元
            '前回ウインドウステートの状態
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", iniVal) = 0 And iniVal <> "" Then
                ' The value is the enum's number as text, because FormClosing wrote it with
                ' CType(Me.WindowState, String). For example, "2" (Maximized) maximizes the form,
                ' "0" (Normal) goes on to restore the saved bounds, and "1" (Minimized) does
                ' neither, so the form keeps its current bounds.
                If iniVal = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf iniVal <> CStr(FormWindowState.Minimized) Then
                    '前回画面幅
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniVal) = 0 And iniVal <> "" Then
                        ' CInt throws on a non-numeric value. The Catch then shows the message and
                        ' skips the rest of the restore and the panel display.
                        Me.Width = CInt(iniVal)
                    End If
                    '前回画面高さ
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniVal) = 0 And iniVal <> "" Then
                        ' Each bound is applied only if its own key reads back non-empty, so a
                        ' missing key leaves just that one dimension as it was.
                        Me.Height = CInt(iniVal)
                    End If
                    '前回画面位置（上）
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", iniVal) = 0 And iniVal <> "" Then
                        Me.Top = CInt(iniVal)
                    End If
                    '前回画面位置（左）
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniVal) = 0 And iniVal <> "" Then
                        Me.Left = CInt(iniVal)
                    End If
                End If
            End If

            ' A third start parameter (index 2) opens that item in the individual view and wins
            ' over the saved view. The length check keeps index 2 in range.
            If FK01.gstrAddParam.Length > 2 Then
                ' In this branch SyokiGamen is never read, so the saved view is ignored for this
                ' start. A negative result from ShowKobetuPanel ends Load.
                If ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then Exit Sub
            ElseIf Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", iniVal) = 0 And iniVal <> "" AndAlso iniVal = CStr(enmTaisyo.Itiran) Then
                '前回が一覧画面の場合
                If ShowItiranPanel() < 0 Then Exit Sub
            Else
                ' With no parameter and no saved list view, the individual view opens with an
                ' empty code.
                ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsgRtn = ex.Message & vbCrLf & vbCrLf _
                         & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                         & stFrame.GetMethod.Name
        Finally
            If strErrMsgRtn <> "" Then
                MessageBox.Show(strErrMsgRtn, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Confirmation is asked only while btnF5 is enabled. With it disabled, the form closes at once
    ''' and still logs and saves its state.
    ''' </summary>
    Private Sub FRM_M52_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '-------------------------------------------------------------------------------------------------------------------
        If btnF5.Enabled = True Then
            ' Button2 makes No the default, so pressing Enter alone cancels the close.
            If MessageBox.Show("終了してよろしいですか？", "商品登録",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then

                '終了処理を中止する
                e.Cancel = True

                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        ' With no current list row, focus goes to row 0, column 3.
                        If m_curRow < 0 Then
                            ShowEditor(0, 3)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Individual
                        ' In the individual view, focus goes to txtNm1, the same field that
                        ' KeyDown wraps to.
                        Me.ActiveControl = txtNm1

                End Select


                ' Exit Sub skips the log, the ini writes and WriteSetteiFile, so a cancelled close
                ' writes nothing.
                Exit Sub

            End If
        End If

        '操作履歴書き込み
        FK01.FK01_WriteOpeLog("終了", "")

        '終了時の状態を保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CType(m_curTaisyo, String))
        ' Bounds are written even when the form is maximized or minimized. Load ignores them in
        ' those states.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        ' Each bound is saved as number text, the same form Load turns back into numbers with
        ' CInt.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

        '-------------------------------------------------------------------------------------------------------------------
        Call WriteSetteiFile()


    End Sub

    Private Sub FRM_M52_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a drop-down is open, keys are left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        '--------------------------------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.Enter
                ' Cases match ActiveControl.Name as text, so renaming one of these controls
                ' quietly drops its Enter handling.
                Select Case Me.ActiveControl.Name
                    Case "radSearchCd", "radSearchNm", "radSearchKm", "radSiyoOn", "radSiyoOff"
                        ' SelectNextControl moves forward in tab order, only to tab stops, into
                        ' nested controls, and wraps at the end. Handled keeps the Enter from
                        ' going on to the radio button.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                    ' Enter moves on only while txtHgenCaseTnkNuki is visible; otherwise focus
                    ' wraps back to txtNm1.
                    Case "txtZaikoTnkNuki"
                        e.Handled = True
                        If txtHgenCaseTnkNuki.Visible Then
                            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Else
                            Me.ActiveControl = txtNm1
                        End If


                    ' Here Enter wraps to txtNm1 without setting Handled, unlike the radio button
                    ' and txtZaikoTnkNuki cases.
                    Case "txtZaikoCaseTnkNuki"
                        Me.ActiveControl = txtNm1


                    Case Else
                        '特になし
                End Select
            Case Keys.F1
                ' F1 runs the list display only in the list view.
                If m_curTaisyo = enmTaisyo.Itiran Then

                    e.Handled = True
                    ' btnHyoji_Click gets Nothing for sender and e, so it must work without them,
                    ' as btnJokenSyosai_Click must in the constructor.
                    btnHyoji_Click(Nothing, Nothing)
                End If


        End Select
    End Sub

#End Region

End Class
