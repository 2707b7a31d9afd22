' Runs a voucher entry form that edits records through a small set of modes. The constructor
' builds the spread styles, reads permissions and creates the data classes. Load then works
' through a fixed sequence of master data, settings, numbering and ini reads, and picks the
' starting mode from the permissions and the caller's parameters. FormClosing writes the window
' and column layout back to the same ini keys that Load reads. Shared key, focus and change
' handlers route F4, Enter and full-width-space input for many controls to per-field handlers such
' as txtDenNo_KeyDown, which opens the voucher reference screen and moves to the second stage of
' Edit or Delete.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D33_001 : Inherits FRM_COM01_001

    ''' <summary>
    ''' When True, FormClosing joins the spd1 column widths into the "spdWidth" ini key, which Load
    ''' splits to restore them.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_bEventPass As Boolean = False
    ''' <summary>
    ''' FormClosing asks before discarding input only while this is False, so closing the form from
    ''' code with it set to True skips the Yes/No prompt.
    ''' </summary>
    Private m_bAutoUnload As Boolean = False
    ''' <summary>
    ''' Set from gstrAddParam(1) only on the quick-edit start path in Load; when nonzero,
    ''' FormClosing converts it to an IntPtr and passes it to FK01_FncToTopGamenEx.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' These control lists start empty; nothing in this file adds controls to them.
    ''' </summary>
    Private m_Ctrl_HinCdList As New List(Of Ctl_GcCdBox)
    Private m_Ctrl_HinNm1List As New List(Of Ctl_GcColorText)
    Private m_Ctrl_KikakuList As New List(Of Ctl_GcColorText)
    Private m_Ctrl_KinList As New List(Of Ctl_GcColorNum)
    Private m_Ctrl_KbnList As New List(Of Panel)
    Private m_Ctrl_RadioKanzeiList As New List(Of Ctl_ColorRadio)
    Private m_Ctrl_RadioSyokeihiList As New List(Of Ctl_ColorRadio)
    Private m_Ctrl_RadioSonotaList As New List(Of Ctl_ColorRadio)
    Private m_Ctrl_ZeiKinList As New List(Of Ctl_GcColorNum)
    Private m_Ctrl_KazeiKbnList As New List(Of Ctl_GcColorCombo)
    Private m_IsSkip_GenkakeFl As Boolean = False
    Private m_nKanzeiGokei As Decimal = 0
    Private m_nSyokeihiGokei As Decimal = 0
    Private m_nSonotaGokei As Decimal = 0
    Private m_nKeihiGokei As Decimal = 0
    Private m_nJurTotal As Decimal = 0
    Private m_nKinTotal As Decimal = 0
    Private m_nHaifuTotal_Kanzei As Decimal = 0
    Private m_nHaifuTotal_Keihi As Decimal = 0
    Private m_nHaifuTotal_Sonota As Decimal = 0
    Private m_nHaifuGap_Kanzei As Decimal = 0
    Private m_nHaifuGap_Keihi As Decimal = 0
    Private m_nHaifuGap_Sonota As Decimal = 0
    ''' <summary>
    ''' Filled in Load from gusrFK02_Hin.HIN_SYU_CD_SIR only when FK02_Search_Hin returns 0; on a
    ''' positive return it stays empty and loading goes on.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""
    ''' <summary>
    ''' Set to gstrInpJigyou only when gunyKNSK_INIT_JIGYOU equals LoginJigyou; otherwise it keeps
    ''' its empty initial value.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
    Private m_sKaisyuCd As String = ""

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' sMsg also acts as the error flag: any non-empty value at Finally shows a message box and
        ' sets DialogResult to Abort.
        Dim sMsg As String = ""
        Try
            ' タイトル設定
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            SetNrmCtlProperty()

            ' スプレッドのスタイル作成
            If SpdMakeNamedStyle(sMsg) <> 0 Then
                Exit Try
            End If
            If SetSpdInfo(sMsg) <> 0 Then
                Exit Try
            End If

            ' 権限取得
            With m_Kengen
                ' Each of the four permission queries is passed -1, and the resulting flags later
                ' decide the starting mode in Load.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            ' クラス生成
            m_clsSir = New CLS_D31_Sir(gcnnMain)
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            m_clsUri = New CLS_D11_Uri(gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, so the message names this
            ' class and its constructor rather than the frame where the exception was thrown.
            Dim stackFrame As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                   stackFrame.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_D33_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' Steps differ in what counts as fatal: most abort on any nonzero code, but
        ' FK01_UpdateActivePG, FK02_Search_Hin and FK07_SetKazeiLst abort only on a negative code.
        Dim nFncRc As Integer
        Dim sMsg As String = ""
        Dim sIniFile As String = ""
        ' Becomes True only after a starting mode is chosen; any earlier Exit Try or exception
        ' leaves it False, and Finally then switches to InitErr mode.
        Dim bLoadEnd As Boolean = False

        Try
            ' 更新可能なﾌｫｰﾑとして自身のﾊﾝﾄﾞﾙをﾒｲﾝﾒﾆｭｰに通知
            nFncRc = FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg)
            If nFncRc < 0 Then
                Exit Try
            End If

            'F1～F12キーの表示名をカスタマイズする(定型)
            nFncRc = SetShortcutsAll(sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            ' The ini value is a comma list applied by index, e.g. "60,120,,abc" sets column 0 to
            ' 60 and column 1 to 120 and leaves columns 2 and 3 as they are; entries beyond
            ' ColumnCount are ignored.
            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sIniFile)
            If nFncRc = 0 Then
                Dim strWidths As String() = sIniFile.Split(CChar(","))
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If i <= strWidths.Count - 1 AndAlso IsNumeric(strWidths(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(strWidths(i))
                    End If
                Next
            End If

            ' 課税区分情報を取得
            nFncRc = FK14_SetKazeiInfo(m_KazeiAll, sMsg)
            If nFncRc <> 0 Then
                ' Return code 15 has its message replaced with a fixed system-error text; other
                ' nonzero codes keep the message the function put in sMsg.
                If nFncRc = 15 Then
                    sMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            ' 伝区一覧プロパティを設定
            nFncRc = FK07_SetDenkuLst("1", m_DenkuSirAll, Nothing, sMsg, 1, "", False)
            If nFncRc <> 0 Then
                If nFncRc = 15 Then
                    sMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' 品目種類コード(仕入)を取得
            nFncRc = FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            ' Zero stores the code, negative aborts Load, and a positive code falls through with
            ' m_sHinSyuCd_Zei left empty.
            If nFncRc = 0 Then
                m_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD_SIR
            ElseIf nFncRc < 0 Then
                Exit Try
            End If

            ' 課税区分1コンボボックスをセット
            nFncRc = FK07_SetKazeiLst(FKDef.genmZeibun.Sir, m_KazeiSir, cboKazei, sMsg, False)
            ' The same m_KazeiSir list is passed for all three combos; only a negative code stops
            ' loading.
            If nFncRc < 0 Then
                Exit Try
            End If
            ' 課税区分2コンボボックスをセット
            nFncRc = FK07_SetKazeiLst(FKDef.genmZeibun.Sir, m_KazeiSir, cboKazei2, sMsg, False)
            If nFncRc < 0 Then
                Exit Try
            End If
            ' 課税区分3コンボボックスをセット
            nFncRc = FK07_SetKazeiLst(FKDef.genmZeibun.Sir, m_KazeiSir, cboKazei3, sMsg, False)
            If nFncRc < 0 Then
                Exit Try
            End If
            ' 課税区分コンボボックスの初期値設定
            cboKazei.SelectedIndex = FK07_GetKazeiIdx(m_KazeiSir, "Q2")
            cboKazei2.SelectedIndex = FK07_GetKazeiIdx(m_KazeiSir, "Q2")
            cboKazei3.SelectedIndex = FK07_GetKazeiIdx(m_KazeiSir, "Q2")

            'メインフォーム上部にある日付を取得
            With m_KjnDate
                .Initialize()
                ' The start-up date comes from the server clock, not the client PC, and the
                ' default voucher date copies it.
                .StartUpSysYmd = gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            ' 直前入力値初期化
            m_PreVal.Initialize()

            ' 画面操作権限構造体初期化
            m_GamenKyoka.Initialize()

            ' 創始事業所コードをセット
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            ' 採番機能
            With m_Saiban
                ' The fields of m_Saiban are passed as the numbering arguments, with the start-up
                ' server date; any nonzero result aborts loading.
                nFncRc = FK01_GetSaiban(False, "1", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, sMsg, .MIN_NO, .MAX_NO)
                If nFncRc <> 0 Then
                    Exit Try
                End If
            End With

            '伝票機能単位の表示設定
            nFncRc = DispSetting_By_DenpyoKinou(sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            ' 項目設定マスタを元にしたスキップ設定
            nFncRc = SkipSetting_By_C11_KOUMOKU(sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            ' 伝票ヘッダ予備初期化(Spread)
            spd1_Main.RowCount = 0

            ' 運用設定初期化
            g_Settei.Initialize()
            ' 運用設定を読む
            ReadUnyo_Settei()
            ' 運用設定フォントサイズを画面に反映させる
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '仕入先集計単位によってヘッダ項目を非表示にする
            nFncRc = ShrinkHeaderPanel(sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            '通常入力パネルを隠す
            grpHd.Visible = False
            grpBd.Visible = False

            ' スプレッド初期化
            nFncRc = SpdInitialize(sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            ' 現掛区分パネルの全コントロールを使用不可かつ非表示状態にする
            With pnlGenkakeFl
                ' The cash/credit panel starts disabled and hidden.
                .Enabled = False
                .Visible = False
            End With

            'ウィンドウの位置・大きさをiniファイルから読み込み
            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sIniFile)
            If nFncRc = 0 Then
                If IsNumeric(sIniFile) Then
                    Select Case CInt(sIniFile)
                        ' A stored Minimized value does nothing, so the form opens at its default
                        ' position instead of reopening minimized.
                        Case FormWindowState.Minimized
                        Case FormWindowState.Maximized
                            ' For Maximized only the state is restored; the saved position and
                            ' size are not read.
                            Me.WindowState = FormWindowState.Maximized
                        ' Any other state restores Left, Top, Width and Height one by one; a
                        ' missing or non-numeric value leaves just that property unchanged.
                        Case Else
                            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sIniFile)
                            If nFncRc = 0 Then
                                If IsNumeric(sIniFile) Then Me.Left = CInt(sIniFile)
                            End If
                            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sIniFile)
                            If nFncRc = 0 Then
                                If IsNumeric(sIniFile) Then Me.Top = CInt(sIniFile)
                            End If
                            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sIniFile)
                            If nFncRc = 0 Then
                                If IsNumeric(sIniFile) Then Me.Width = CInt(sIniFile)
                            End If
                            nFncRc = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sIniFile)
                            If nFncRc = 0 Then
                                If IsNumeric(sIniFile) Then Me.Height = CInt(sIniFile)
                            End If
                    End Select
                End If
            End If

            '操作権限の取得
            nFncRc = FK01_GetKengen(C_SIRMST_PGID, gstrInpMan, m_nKyokaKbn_SirMst, sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If
            nFncRc = FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If
            nFncRc = FK01_GetKengen(C_NYULST_PGID, gstrInpMan, m_nKyokaKbn_NhnLst, sMsg)
            If nFncRc <> 0 Then
                Exit Try
            End If

            ' 対象構造体初期化
            m_Target.Initialize()

            'コントロールの前回値をクリア
            txtDenNo.Text = ""
            txtSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Sihsk.Initialize(False)
            m_sKaisyuCd = ""
            txtSirskNm1.Text = ""
            txtSirskNm2.Text = ""
            ' Quick edit needs exactly four parameters: a numeric caller handle at 1, the literal
            ' "即時修正" at 2, a numeric value at 3 passed to SubModeQuickEdit_2, and Edit or Syokai
            ' permission.
            If gstrAddParam.Length = 4 AndAlso _
                IsNumeric(gstrAddParam(1)) AndAlso gstrAddParam(2) = "即時修正" AndAlso IsNumeric(gstrAddParam(3)) AndAlso _
                (m_Kengen.Edit Or m_Kengen.Syokai) Then
                '呼び出し元から呼び出し時
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
                SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.Edit_2)
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                sMsg = "この画面の操作権限がありません。"
                Exit Try
            End If

            bLoadEnd = True

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                   stackFrame.GetMethod().Name
        Finally
            If Not bLoadEnd Then
                SubChangeMode(MyMode.InitErr)
            End If
            If sMsg <> "" Then
                ' The form is shown first so it sits behind the message box while Load is still
                ' running.
                Me.Show()
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub FRM_D33_001_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' The cursor and the progress animation follow the Enabled state, so disabling the form
        ' during work shows the wait cursor and animation, and re-enabling clears them.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    Private Sub FRM_D33_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        '閉じようとしていること
        '1:入力中
        Select Case m_Mode
            ' The discard prompt appears only in the second-stage Add or Edit modes, while btnF5
            ' is enabled and the close was not requested from code; answering No cancels before
            ' anything is logged or saved.
            Case MyMode.Add_2, MyMode.Edit_2
                '閉じるボタンが使用可  かつ  自分で閉じようとしていない ： 入力中に閉じようとしている
                If btnF5.Enabled And m_bAutoUnload = False Then
                    '確認表示
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        'キャンセル
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' The empty Catch lets the form close even if a step fails, but every step after the
        ' failing one (ini writes, caller notification) is then skipped.
        Try

            '閉じようとしていることを記録し閉じる
            FK01_WriteOpeLog("終了", "")

            ' 参照画面終了
            FK03Sir.EndSansyo()

            'ウィンドウの位置・大きさをiniファイルへ書き込み
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            '列幅保存
            If m_saveSpdWidth Then
                ' Each width is followed by a comma, e.g. "60,120,"; the empty last entry from
                ' Load's split fails IsNumeric and is ignored.
                Dim sWidth As String = ""
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    sWidth &= CStr(spd1.ActiveSheet.Columns(i).Width) & ","
                Next
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sWidth)
            End If

            '呼び出し元にメッセージ
            If m_Yobidasimoto_Handle <> 0 Then
                ' Only a form started in quick-edit mode has a nonzero handle, so only then is the
                ' caller notified.
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ' ↓↓Normalコントロールのイベント使用用↓↓ -------------------------------------
    ' イベントはNormalコントロールのFRM編で使用されるもの以外
    ' 通常、追加、修正、削除の全てで定義する必要がある
    ' ------------------------------------------------------------------------------

    ' 日付欄以外でF4で一覧表示ができるようにする
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles _
        txtDenNo.DropDownOpening, txtSirskCd.DropDownOpening, txtTanCd.DropDownOpening, _
        txtTekiCd.DropDownOpening, txtSirDenNo.DropDownOpening

        '一覧の表示を禁止
        e.Cancel = True
        '上記の禁止をしないとF4キーでデータが入ります
        Dim WkKeyEventArg As New KeyEventArgs(Keys.F4)
        ' The drop-down is cancelled, and the field is matched by control Name to its own KeyDown
        ' handler with a made-up F4 event, so F4 opens that field's lookup instead of the editor's
        ' list.
        Select Case DirectCast(sender, Control).Name
            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, WkKeyEventArg)
            Case txtSirskCd.Name
                txtSirskCd_KeyDown(sender, WkKeyEventArg)
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, WkKeyEventArg)
            Case txtTekiCd.Name
                txtTekiCd_KeyDown(sender, WkKeyEventArg)
            Case txtSirDenNo.Name
                txtSirDenNo_KeyDown(sender, WkKeyEventArg)
        End Select
    End Sub

    'フォーカス時にイベントを発生させる
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtDenNo.GotFocus, txtDenYmd.GotFocus, txtSimeYmd.GotFocus, txtSirskCd.GotFocus, txtTanCd.GotFocus, _
        txtTekiCd.GotFocus, txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, btnMemo.GotFocus, chkKeijoFl.GotFocus, pnlGenkakeFl.Enter, _
        txtSirskNm2.GotFocus, txtSirskNm1.GotFocus, btnSaihaifu.GotFocus, txtZei.GotFocus, txtSirDenNo.GotFocus, txtZei2.GotFocus, _
        cboKazei.GotFocus, cboKazei2.GotFocus, cboKazei3.GotFocus, txtZei3.GotFocus, _
        txtKikaku_1.GotFocus, txtKikaku_2.GotFocus, txtKikaku_3.GotFocus, txtKikaku_4.GotFocus, txtKikaku_5.GotFocus, txtKikaku_6.GotFocus, txtKikaku_7.GotFocus, txtKikaku_8.GotFocus, _
        txtHinNm1_1.GotFocus, txtHinNm1_2.GotFocus, txtHinNm1_3.GotFocus, txtHinNm1_4.GotFocus, txtHinNm1_5.GotFocus, txtHinNm1_6.GotFocus, txtHinNm1_7.GotFocus, txtHinNm1_8.GotFocus, _
        txtKin_1.GotFocus, txtKin_2.GotFocus, txtKin_3.GotFocus, txtKin_4.GotFocus, txtKin_5.GotFocus, txtKin_6.GotFocus, txtKin_7.GotFocus, txtKin_8.GotFocus, _
        btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ' 部品メモ時に表示する説明文
        ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        ' TypeName matches the exact runtime class name; for a date control that has a value, it
        ' selects two characters starting at index 4.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim WKctl As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(WKctl.Value) Then
                WKctl.SelectionStart = 4
                WKctl.SelectionLength = 2
            End If
            WKctl = Nothing
        End If

    End Sub

    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtDenNo.ModifiedChanged, txtDenYmd.ModifiedChanged, txtSimeYmd.ModifiedChanged, txtSirskCd.ModifiedChanged, _
        txtTanCd.ModifiedChanged, txtTekiCd.ModifiedChanged, txtTekiNm1.ModifiedChanged, txtTekiNm2.ModifiedChanged, _
        txtSirskNm2.ModifiedChanged, txtSirskNm1.ModifiedChanged, txtZei.ModifiedChanged, txtSirDenNo.ModifiedChanged, txtZei2.ModifiedChanged, _
        cboKazei.ModifiedChanged, cboKazei2.ModifiedChanged, cboKazei3.ModifiedChanged, txtZei3.ModifiedChanged, _
        txtHinCd_1.ModifiedChanged, txtHinCd_2.ModifiedChanged, txtHinCd_3.ModifiedChanged, txtHinCd_4.ModifiedChanged, txtHinCd_5.ModifiedChanged, txtHinCd_6.ModifiedChanged, txtHinCd_7.ModifiedChanged, txtHinCd_8.ModifiedChanged, _
        txtKikaku_1.ModifiedChanged, txtKikaku_2.ModifiedChanged, txtKikaku_3.ModifiedChanged, txtKikaku_4.ModifiedChanged, txtKikaku_5.ModifiedChanged, txtKikaku_6.ModifiedChanged, txtKikaku_7.ModifiedChanged, txtKikaku_8.ModifiedChanged, _
        txtHinNm1_1.ModifiedChanged, txtHinNm1_2.ModifiedChanged, txtHinNm1_3.ModifiedChanged, txtHinNm1_4.ModifiedChanged, txtHinNm1_5.ModifiedChanged, txtHinNm1_6.ModifiedChanged, txtHinNm1_7.ModifiedChanged, txtHinNm1_8.ModifiedChanged, _
        txtKin_1.ModifiedChanged, txtKin_2.ModifiedChanged, txtKin_3.ModifiedChanged, txtKin_4.ModifiedChanged, txtKin_5.ModifiedChanged, txtKin_6.ModifiedChanged, txtKin_7.ModifiedChanged, txtKin_8.ModifiedChanged

        ' The event is raised when Modified turns False as well as True, so the update button is
        ' enabled only when Modified is True; a sender whose class name is not one of the five
        ' listed leaves changed False.
        Dim changed As Boolean = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                changed = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                changed = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                changed = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                changed = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                changed = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select
        If changed Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles txtDenYmd.KeyDown, txtSimeYmd.KeyDown, txtTekiNm1.KeyDown, txtTekiNm2.KeyDown, btnMemo.KeyDown, chkKeijoFl.KeyDown, _
        radGenkakeFl_Mae.KeyDown, radGenkakeFl_Cash.KeyDown, radGenkakeFl_Kake.KeyDown, _
        txtSirskNm2.KeyDown, txtSirskNm1.KeyDown, btnSaihaifu.KeyDown, _
        txtZei.KeyDown, txtZei2.KeyDown, cboKazei.KeyDown, cboKazei2.KeyDown, cboKazei3.KeyDown, txtZei3.KeyDown, _
        radKanzei_1.KeyDown, radKanzei_2.KeyDown, radKanzei_3.KeyDown, radKanzei_4.KeyDown, radKanzei_5.KeyDown, radKanzei_6.KeyDown, radKanzei_7.KeyDown, radKanzei_8.KeyDown, _
        radSyokeihi_1.KeyDown, radSyokeihi_2.KeyDown, radSyokeihi_3.KeyDown, radSyokeihi_4.KeyDown, radSyokeihi_5.KeyDown, radSyokeihi_6.KeyDown, radSyokeihi_7.KeyDown, radSyokeihi_8.KeyDown, _
        radSonota_1.KeyDown, radSonota_2.KeyDown, radSonota_3.KeyDown, radSonota_4.KeyDown, radSonota_5.KeyDown, radSonota_6.KeyDown, radSonota_7.KeyDown, radSonota_8.KeyDown, _
        txtKikaku_1.KeyDown, txtKikaku_2.KeyDown, txtKikaku_3.KeyDown, txtKikaku_4.KeyDown, txtKikaku_5.KeyDown, txtKikaku_6.KeyDown, txtKikaku_7.KeyDown, txtKikaku_8.KeyDown, _
        txtHinNm1_1.KeyDown, txtHinNm1_2.KeyDown, txtHinNm1_3.KeyDown, txtHinNm1_4.KeyDown, txtHinNm1_5.KeyDown, txtHinNm1_6.KeyDown, txtHinNm1_7.KeyDown, txtHinNm1_8.KeyDown, _
        txtKin_1.KeyDown, txtKin_2.KeyDown, txtKin_3.KeyDown, txtKin_4.KeyDown, txtKin_5.KeyDown, txtKin_6.KeyDown, txtKin_7.KeyDown, txtKin_8.KeyDown, _
        radHaifu_Uri.KeyDown, radHaifu_Sir.KeyDown

        ' CustomコンボボックスがDropdGrapedownしてるときENTER押下時にEnterキーが２回読まれるのでここで抑止する
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        ' Enter moves to the next control and Shift+Enter to the previous one, because Not e.Shift
        ' is passed as the direction.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' 処理開始 ----------------------------------------------------------------
                ' Enter キーで次のコントロールにフォーカス
                SetFocusToNextControl(Me, DirectCast(sender, Control), (Not e.Shift), _
                                      DirectCast(sender, Control).TabStop, True)
                ' 処理終了 ----------------------------------------------------------------
        End Select
    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
        Handles txtSirskCd.KeyPress, txtTanCd.KeyPress, txtTekiCd.KeyPress
        ' A full-width space is handled as a Space key press for these three code fields only,
        ' using each field's own KeyDown handler; txtDenNo is not included.
        If e.KeyChar = C_MARK_ZENKAKU_SPACE Then
            e.Handled = True
            ' スペースキー押下として取り扱う
            Dim WkKeyEventArg As New KeyEventArgs(Keys.Space)
            Select Case DirectCast(sender, Control).Name
                Case txtSirskCd.Name
                    txtSirskCd_KeyDown(sender, WkKeyEventArg)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, WkKeyEventArg)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, WkKeyEventArg)
            End Select
        End If
    End Sub

    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTekiNm1.Validating, txtTekiNm2.Validating, txtSirskNm2.Validating, txtSirskNm1.Validating, _
            txtKikaku_1.Validating, txtKikaku_2.Validating, txtKikaku_3.Validating, txtKikaku_4.Validating, txtKikaku_5.Validating, txtKikaku_6.Validating, txtKikaku_7.Validating, txtKikaku_8.Validating, _
            txtHinNm1_1.Validating, txtHinNm1_2.Validating, txtHinNm1_3.Validating, txtHinNm1_4.Validating, txtHinNm1_5.Validating, txtHinNm1_6.Validating, txtHinNm1_7.Validating, txtHinNm1_8.Validating

        ' Leading and trailing spaces are removed from these name, spec and item text fields when
        ' focus leaves them.
        Dim wkCtrl As GcTextBox = DirectCast(sender, GcTextBox)
        wkCtrl.Text = wkCtrl.Text.Trim
    End Sub

    '表示一覧とコード一覧の個数が異なる場合に
    '異なっていたコード一覧に含まれているコードが使用可能な一覧に含まれていなければ
    '先頭の空白項目を選択するコンボボックス用コントロール
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' CustomコンボボックスがDropdGrapedownしてるときENTER押下時にEnterキーが２回読まれるのでここで抑止する
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub
        ' Delete or Backspace resets the combo to its first entry and marks it Modified, but only
        ' when it is enabled, editable and not already on index 0.
        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                e.Handled = True
                Dim cbo As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
                If cbo.Enabled AndAlso Not cbo.ReadOnly AndAlso cbo.SelectedIndex <> 0 Then
                    cbo.SelectedIndex = 0
                    cbo.Modified = True
                End If
                cbo = Nothing
        End Select
    End Sub

    ' ↑↑Normalコントロールのイベント使用用↑↑ -------------------------------------

#Region "画面WorkControl"

    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles txtDenNo.KeyDown
        ' ShowSansyo fills this list, and only its first element is read after a 0 return.
        Dim list As New List(Of FK03Sir.gtypFK03Sir)
        Dim nRc As Integer

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                ' Space or F4 opens the voucher reference only while the field is editable;
                ' EndSansyo closes any open reference screen first.
                If Not txtDenNo.ReadOnly Then
                    e.Handled = True
                    FK03Sir.EndSansyo()
                    nRc = FK03Sir.ShowSansyo(Me, list, 130, 384, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                    'amemo:オートカット時にメインフォームがクライアント領域だとフォーカスが移るが、同期の参照を呼んだ時くらいしか該当シーンがない？
                    FK01_FncToTopGamen(Me.Handle, "")
                    ' A 0 return means a voucher was picked. In Edit_1 and Delete_1 the header
                    ' fields and m_Target are filled from it; in any other mode only the voucher
                    ' number is set.
                    If nRc = 0 Then
                        'メインコントロール
                        txtDenNo.Text = CStr(list(0).DEN_NO) : txtDenNo.Modified = False
                        'セットロード
                        If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                            'コントロールの再セット
                            With list(0)
                                txtSirskCd.Text = .SIRSK_CD : txtSirskCd.Modified = False
                                txtSirskNm1.Text = .SIRSK_NM1
                                txtSirskNm2.Text = .SIRSK_NM2
                                '伝種区分によるラジオボタンのセット
                                If .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                                    radHaifu_Sir.Checked = True
                                Else
                                    radHaifu_Uri.Checked = True
                                End If
                            End With
                            'その他もろもろを構造体にセット
                            With m_Target
                                .DATA_NO = list(0).DATA_NO
                                .GENKAKE_FL = list(0).GENKAKE_FL
                                .MEMO = list(0).MEMO
                                .SIR_DATA_NO = list(0).SIR_DATA_NO
                                .URI_DATA_NO = list(0).URI_DATA_NO
                            End With
                        End If

                        ' After a pick in a first-stage mode, the form moves to the matching
                        ' second stage; other modes stay where they are.
                        If m_Mode = MyMode.Edit_1 Then
                            SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            SubModeEdit_2(MyMode.Delete_2)
                        End If
                    End If
                End If
            ' In Edit_1 and Delete_1 the typed number is validated first (with Nothing for the
            ' cancel argument). A blank field opens the reference screen, and the form moves to
            ' the second stage only if the field is non-blank afterwards, so cancelling the
            ' reference leaves the mode unchanged.
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        ' 既存チェック後、ヘッダ画面を表示
                        e.Handled = True
                        ' ブランクの場合、参照画面に遷移
                        txtDenNo_Validating(sender, Nothing)
                        If Trim(txtDenNo.Text) = "" Then

                            FK03Sir.EndSansyo()
                            nRc = FK03Sir.ShowSansyo(Me, list, 130, 384, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                            'amemo:オートカット時にメインフォームがクライアント領域だとフォーカスが移るが、同期の参照を呼んだ時くらいしか該当シーンがない？
                            FK01_FncToTopGamen(Me.Handle, "")
                            If nRc = 0 Then
                                'メインコントロール
                                With list(0)
                                    txtDenNo.Text = CStr(.DEN_NO) : txtDenNo.Modified = False
                                    txtSirskCd.Text = .SIRSK_CD : txtSirskCd.Modified = False
                                    txtSirskNm1.Text = .SIRSK_NM1
                                    txtSirskNm2.Text = .SIRSK_NM2
                                    '伝種区分によるラジオボタンのセット
                                    If list(0).SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                                        radHaifu_Sir.Checked = True
                                    Else
                                        radHaifu_Uri.Checked = True
                                    End If
                                End With
                                'その他もろもろを構造体にセット
                                With m_Target
                                    .DATA_NO = list(0).DATA_NO
                                    .GENKAKE_FL = list(0).GENKAKE_FL
                                    .MEMO = list(0).MEMO
                                    .SIR_DATA_NO = list(0).SIR_DATA_NO
                                    .URI_DATA_NO = list(0).URI_DATA_NO
                                End With
                            End If
                        End If


                        If Trim(txtDenNo.Text) <> "" Then
                            'OK
                            If m_Mode = MyMode.Edit_1 Then
                                SubModeEdit_2(MyMode.Edit_2)
                            Else
                                SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If
                    ' In any other mode Enter only moves focus, the same as the shared Enter
                    ' handling in NrmCtl_KeyDown.
                    Case Else
                        ' 次のコントロールへフォーカス
                        e.Handled = True
                        ' 処理開始 ----------------------------------------------------------------
                        ' Enter キーで次のコントロールにフォーカス
                        SetFocusToNextControl(Me, DirectCast(sender, Control), (Not e.Shift), _
                                              DirectCast(sender, Control).TabStop, True)
                        ' 処理終了 ----------------------------------------------------------------

                End Select
        End Select

    End Sub

#End Region

End Class
