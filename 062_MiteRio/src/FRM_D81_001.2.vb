' Sets up and tears down an entry screen built on FRM_COM01_001. The constructor prepares
' controls, the spread and the permissions for this program, and creates the data-access objects
' on the main connection. The Load handler then loads the master lists and numbering, applies
' display settings, restores the saved window bounds and picks a start mode from the launch
' parameters and the permissions. Each setup step reports failure by writing a message into a
' shared string and leaving through Exit Try, and a Finally block shows that message. FormClosing
' can ask for confirmation, then saves the window bounds under the same ini keys that Load reads.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "グローバル変数"

    ''--- GRID用外部参照変数 ---
    'SpreadOperator
    Private m_curRow As Integer = -1                            '処理行 -1はdefaultScreen
    Private m_curCol As Integer = -1                            '処理列
    '--------------------------

    'モード
    Private m_SpdMouseDownFlg As Boolean = False 'スプレットフォーカスしているかどうか?
    Private m_bCopyAddExMode As Boolean = False     '複写登録から移行してきたか
    Private m_bAutoDenpyoBox As Boolean = False 'ＳＱ伝票ボックス印刷を自動的に行うか（起動パラメーター）
    ''' <summary>
    ''' When True, FormClosing skips the confirmation it otherwise shows in DoujiSousai mode.
    ''' </summary>
    Private m_bAutoUnload As Boolean = False 'Ｕnloadを自動的に行うか（起動パラメーター）
    ''' <summary>
    ''' Set in Load from the second launch parameter. A nonzero value makes FormClosing bring that
    ''' window to the front, and 0 means there is no caller to return to.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0 '呼び出し元のフォームハンドル

    Private m_nSiharaiYotei As Decimal = 0D      '20120427
    Private m_nTougetuSiharai As Decimal = 0D    '20120427

    '画面共通部


    Private m_SirDenSelect As gtypSirDenSelect      '荷造明細書選択情報。
    ''' <summary>
    ''' Gets the login input code only when the startup setting equals LoginJigyou; otherwise it
    ''' stays empty.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""           '部門選択に使う。
    ''' <summary>
    ''' Filled in Load from the ADDMODE_DENKU_CD setting and trimmed. A return code of 15 leaves it
    ''' empty instead of failing the load.
    ''' </summary>
    Private m_sAddModeDenkuCdParam As String = ""        '伝区コードセッティングデータの値初期値
    Private m_WRFileChangeFl As Boolean = False             'チェンジ状態
    Private m_WRFileClearFl As Boolean = False              'チェンジ状態
#End Region

    ''' <summary>
    ''' In VB, RaiseEvent works only inside the declaring class, so these public wrappers let other
    ''' code raise AfterBgwKousin and AfterBgwKick with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

#Region "初期処理"

    '   機能　：コンストラクタ

    Public Sub New()

        InitializeComponent()

        ' Each helper writes its error text into strTmp. After the Try, a non-empty strTmp alone
        ' decides whether a message is shown and the dialog result becomes Abort.
        Dim strTmp As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            Call SetNrmCtlProperty()

            ' Exit Try skips all remaining setup, so the data-access objects and title menu below
            ' are only created when every earlier step returns RTN_OK.
            If SpdMakeNamedStyle(strTmp) <> RTN_OK Then
                Exit Try
            End If

            If SetSpdInfo(strTmp) <> RTN_OK Then
                Exit Try
            End If

            If MDL_FK30_WebReport.GetC12Program("D81", strTmp) <> RTN_OK Then
                Exit Try
            End If

            ' All four permission flags are read with the same -1 argument. Load uses them later
            ' to choose the start mode.
            With m_Kengen
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With

            ' Every data-access object is built on the same FK01.gcnnMain connection.
            m_clsSha = New CLS_D81_Sha(FK01.gcnnMain)
            m_clsNyk = New ReceiptDataAccess(FK01.gcnnMain)
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
            m_clsKoza = New CLS_M24_Koza(FK01.gcnnMain)

            titleMenu.Visible = True
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running now, so the message ends with this
            ' class name and the constructor's name.
            With New StackTrace().GetFrame(0)
                strTmp = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strTmp <> "" Then
                MessageBox.Show(strTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets a caller that shows this form as a dialog see that construction
                ' failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '   機能　：ロード時

    Private Sub FRM_D81_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strTmp As String = ""
        Dim strIniValue As String = ""
        Dim blnSuccess As Boolean = False
        Dim nRet As Integer
        Try
            ' Only a negative result counts as failure here, while most later steps require
            ' exactly RTN_OK.
            nRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strTmp)
            If nRet < 0 Then
                Exit Try
            End If

            nRet = SetShortcutsAll(strTmp)
            If nRet <> RTN_OK Then
                Exit Try
            End If

            nRet = MDL_FK14.FK14_SetKazeiInfo(m_Kazei, strTmp)
            If nRet <> RTN_OK Then
                ' Return code 15 swaps the helper's text for a specific empty-master message. Any
                ' other failure keeps whatever the helper wrote.
                If nRet = 15 Then
                    strTmp = "システムエラーです。" & vbCrLf &
                        "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            nRet = MDL_FK25.FK25_SetTukaLst(MDL_Main.g_TukaLst, MDL_Main.g_nTukaIdx_Jpy, strTmp, Nothing)
            If nRet = RTN_OK Then
                ' A successful currency load can still fail the start when no yen index was found,
                ' which is signalled by -1.
                If MDL_Main.g_nTukaIdx_Jpy = -1 Then
                    strTmp = "システムエラーです。" & vbCrLf &
                        "（通貨マスタの日本円のデータが削除されています。）"
                    Exit Try
                End If
            Else
                If nRet = 15 Then
                    strTmp = "システムエラーです。" & vbCrLf &
                        "（通貨マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '20120604
            '売上データに対する伝区
            '３－入金（売掛）伝区
            nRet = FK07.FK07_SetDenkuLst("3", m_DenkuSha, cboEditor_Denku, strTmp, 1, "", False)
            If nRet <> RTN_OK Then
                If nRet = 15 Then
                    strTmp = "システムエラーです。" & vbCrLf &
                        "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            '伝区コード 車種の設定を取得
            nRet = FK01.FK01_GetUnyoInfoOne("D81",
                "",
                "ADDMODE_DENKU_CD",
                m_sAddModeDenkuCdParam,
                strTmp,
                "", "", "")
            ' Three outcomes: on success the value is trimmed, 15 leaves it empty and the load
            ' continues, and anything else aborts the load.
            Select Case nRet
                Case RTN_OK
                    m_sAddModeDenkuCdParam = m_sAddModeDenkuCdParam.Trim
                Case 15
                    m_sAddModeDenkuCdParam = ""
                Case Else
                    Exit Try
            End Select

            ' As with the first call, only a negative result stops the load.
            nRet = FK07.FK07_SetKozaLst(m_Koza, cboEditor_Koza, strTmp, 1, "", True)
            If nRet < 0 Then
                Exit Try
            End If

            '--- 選択された荷造明細書情報クリア ---
            g_SirDenSelect.Initialize()

            '機能　：変数初期化

            With m_KjnDate
                .Initialize()
                ' The startup date comes from the server time, not the local clock, and the
                ' default slip date starts equal to it.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            m_GamenKyoka.Initialize()

            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            ' Numbering for kind "3" is fetched once at startup for the startup date and kept in
            ' m_Saiban.
            nRet = FK01.FK01_GetSaiban(False, "3", m_KjnDate.StartUpSysYmd,
                              m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strTmp, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            If nRet <> RTN_OK Then
                Exit Try
            End If

            '✨部門,得意先スキップ設定
            nRet = SkipSetting_By_C11_KOUMOKU(strTmp)
            If nRet <> RTN_OK Then
                Exit Try
            End If

            ' The grid is emptied before the settings and font are applied. ReadUnyo_Settei must
            ' run before the two ChangeFromSettei calls that use g_Settei.
            spd1_Main.RowCount = 0

            '---設定読込---
            g_Settei.Initialize()
            Call ReadUnyo_Settei()
            ChangeFromSettei_Hyoji()
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            pnlHdLine_SirDen.Visible = False

            '入力欄チラつき防止
            nRet = ShrinkHeaderPanel(strTmp)
            If nRet <> RTN_OK Then
                Exit Try
            End If

            grpHd.Visible = False

            grpBd.Visible = False

            '---Spd初期化---
            nRet = SpdInitialize(strTmp)
            If nRet <> RTN_OK Then
                Exit Try
            End If

            ' 20120110 画面位置、サイズiniの読込は、画面サイズに依存しない処理をコンストラクタ以降に移動
            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniValue)
            ' Window restore works only from a numeric WindowState value. Maximized restores that
            ' state alone, and Minimized is ignored so the form opens normally. Any other value,
            ' for example "0" (Normal), reads the four bound keys, and each numeric one is applied
            ' on its own.
            If nRet = RTN_OK Then
                If IsNumeric(strIniValue) = True Then
                    Select Case CInt(strIniValue)
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case FormWindowState.Minimized
                        Case Else
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniValue)
                            If nRet = RTN_OK Then
                                If IsNumeric(strIniValue) = True Then
                                    Me.Left = CInt(strIniValue)
                                Else
                                End If
                            Else
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniValue)
                            If nRet = RTN_OK Then
                                If IsNumeric(strIniValue) = True Then
                                    Me.Top = CInt(strIniValue)
                                Else
                                End If
                            Else
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniValue)
                            If nRet = RTN_OK Then
                                If IsNumeric(strIniValue) = True Then
                                    Me.Width = CInt(strIniValue)
                                Else
                                End If
                            Else
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniValue)
                            If nRet = RTN_OK Then
                                If IsNumeric(strIniValue) = True Then
                                    Me.Height = CInt(strIniValue)
                                Else
                                End If
                            Else
                            End If
                    End Select
                Else
                End If
            Else
            End If

            '仕入先マスタの権限を取得する
            nRet = FK01.FK01_GetKengen(C_SIRMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_SirMst, strTmp)
            If nRet <> RTN_OK Then
                Exit Try
            End If


            nRet = FK01.FK01_GetKengen(C_NYKINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_NykInp, strTmp) ' ADD 20150311 権限マスタ反映
            If nRet <> RTN_OK Then
                Exit Try
            End If

            nRet = FK01.FK01_GetKengen(C_SHAKSI_PGID, FK01.gstrInpMan, m_nKyokaKbn_ShaKsi, strTmp) ' ADD 20150320 車両売上検収書出力権限
            If nRet <> RTN_OK Then
                Exit Try
            End If


            'ターゲット情報変数初期化
            m_Target.Initialize()

            '伝票番号テキストボックスを初期化
            txtDenNo.Text = ""

            'バックアップ伝票区分フラグ変数を初期化
            Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)

            'ターゲットの仕入先コード初期化
            txtSirskCd.Text = ""

            '仕入先情報変数の初期化
            m_Sirsk.Initialize(False)

            '仕入先締め日チェック
            m_SimeYmdChkArgs.Initialize()

            'ターゲットの仕入先名を削除
            lblSirskNm.Text = ""

            '売上入力画面に移動してから処理を行う
            If FK01.gstrAddParam.Length = 4 AndAlso
                    IsNumeric(FK01.gstrAddParam(1)) AndAlso
                    FK01.gstrAddParam(2) = "即時修正" AndAlso
                    IsNumeric(FK01.gstrAddParam(3)) AndAlso
                    (m_Kengen.Edit Or m_Kengen.Syokai) Then

                ' Reached when the parameters have exactly four elements, a numeric second
                ' element, "即時修正" as the third, a numeric fourth, and edit or view permission. The
                ' second element is the caller's handle and the fourth goes to SubModeQuickEdit_2.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), MyMode.Edit_2)

            ElseIf FK01.gstrAddParam.Length = 5 AndAlso
                    IsNumeric(FK01.gstrAddParam(1)) AndAlso
                    FK01.gstrAddParam(2) = "入金同時支払相殺" AndAlso
                    IsNumeric(FK01.gstrAddParam(3)) AndAlso
                    FK01.gstrAddParam(4).Trim <> "" AndAlso
                    m_Kengen.Add Then
                ' Five elements, "入金同時支払相殺" as the third and a non-blank fifth, with add
                ' permission. The fourth and the trimmed fifth element go to SubModeDoujiSousai.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SubModeDoujiSousai(CInt(FK01.gstrAddParam(3)), FK01.gstrAddParam(4).Trim)

            ElseIf m_Kengen.Add Then

                ' Without matching parameters, the first granted right in the order add, edit or
                ' view, then delete picks the mode. A user with only delete permission lands in
                ' Delete_1.
                Call SubModeAdd_1()

            ElseIf (m_Kengen.Edit Or m_Kengen.Syokai) Then

                Call SubModeEdit_1(MyMode.Edit_1)

            ElseIf m_Kengen.Delete Then

                'データ削除モード移行
                Call SubModeEdit_1(MyMode.Delete_1)

            Else

                ' With no rights, blnSuccess stays False, so Finally switches to InitErr and shows
                ' this text.
                strTmp = "この画面の操作権限がありません。"
                Exit Try

            End If

            ' Set only after a start mode has been entered, so any Exit Try or exception above
            ' leaves the form in InitErr.
            blnSuccess = True
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strTmp = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            If blnSuccess = False Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strTmp <> "" Then
                ' The form is shown first so the message box appears over a visible screen.
                MyBase.Show()
                MessageBox.Show(strTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


    '   機能　：ビジー時のカーソル表示

    Private Sub FRM_D81_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Disabling the form doubles as the busy indicator: it shows the wait cursor and starts
        ' the progress animation, and re-enabling reverses both.
        If Me.Enabled = True Then
            'ビジー終了（カーソルをデフォルトに）
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            'ビジー中（カーソルを砂時計に）
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    '   機能　：フォームクロース

    Private Sub FRM_D81_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An enabled btnF5 is treated as unsaved input. Only Edit_2, Delete_2 and DoujiSousai ask
        ' before closing, and the DoujiSousai prompt defaults to No.
        Select Case m_Mode
            Case MyMode.Edit_2, MyMode.Delete_2
                If btnF5.Enabled = True Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                        ' Cancelling leaves through Exit Sub, so neither the exit log nor the
                        ' window bounds are written.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Case MyMode.DoujiSousai
                ' 20111027
                If btnF5.Enabled = True And m_bAutoUnload = False Then
                    If MessageBox.Show("このまま終了しますと、入金相殺に対応する支払相殺の" & vbCrLf &
                                       "データが登録されません。" & vbCrLf &
                                       "終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select
        ' Any exception during this cleanup is swallowed, so logging, the ini writes or the focus
        ' return can never block the close.
        Try
            Call FK01.FK01_WriteOpeLog("終了", "")
            FK03Sha.EndSansyo()

            ' These five keys are the ones Load reads. Left, Top, Width and Height are saved even
            ' when maximized, but Load ignores them in that case.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            ' The handle taken from the launch parameters is turned back into an IntPtr to bring
            ' the calling screen to the front.
            If m_Yobidasimoto_Handle <> 0 Then
                Call FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
            ' 無視
        End Try
    End Sub

    ''' <summary>
    ''' F4で呼び出す時用。
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As System.Object, ByVal e As DropDownOpeningEventArgs) Handles _
txtDenNo.DropDownOpening, txtSirskCd.DropDownOpening, txtTanCd.DropDownOpening, txtTekiCd.DropDownOpening

        ' The built-in drop-down is cancelled, and a synthetic F4 KeyEventArgs sends the request
        ' to each box's own KeyDown handler. The drop-down button and the F4 key therefore share
        ' one lookup path.
        e.Cancel = True

        Dim fakeArgs As New KeyEventArgs(Keys.F4)
        ' The sender is matched by control Name, so a box added to the Handles list without a Case
        ' here does nothing.
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                Call txtDenNo_KeyDown(sender, fakeArgs)
            Case txtSirskCd.Name
                Call txtSirskCd_KeyDown(sender, fakeArgs)
            Case txtTanCd.Name
                Call txtTanCd_KeyDown(sender, fakeArgs)
            Case txtTekiCd.Name
                Call txtTekiCd_KeyDown(sender, fakeArgs)
        End Select
    End Sub

End Class
