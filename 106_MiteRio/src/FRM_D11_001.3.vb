' Builds and tears down a slip entry form that inherits FRM_COM01_001, and forwards
' dropdown-button clicks to F4 key handling. The constructor prepares combos, grid styles, grid
' info, screen permissions and the data classes, all sharing FK01.gcnnMain. The Load handler
' restores the saved grid column widths and window placement from the program's ini file, loads
' master lists, dates, numbering and display settings, then picks the starting mode from launch
' parameters and permissions. FormClosing writes the same ini keys back, so the key names in both
' handlers must match. Each setup step reports failure through a return code plus strMsg, leaves
' the Try early, and the Finally block shows the message.
Imports MiteRio.MDL_Main
Imports MiteRio.MDL_Common
Imports MiteRio.MDL_FK10
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports System.Data.SqlClient
Imports MiteRio.MDL_FK14
Imports MiteRio.FKCom.ReceHacchu_
Imports FKCom.FKClass

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Both events pass this form as their only argument; code outside the class raises them
    ''' through the public wrappers below, because Visual Basic allows RaiseEvent only inside the
    ''' declaring class.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler '発注金額再計算処理で使用
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler '複数発注が1つのデータとして連携された場合に更新する処理の発火トリガー

    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' デフォルトのﾌｫｰﾑｻｲｽﾞを保存するか否か
    ''' </summary>
    ''' <remarks></remarks>
    Private m_saveSpdWidth As Boolean = True

    Private m_coNounyuGotantou As Color
    Private m_coNounyuGotantouBk As Color

    'Dtl
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False

    Private m_bCopyAddExMode As Boolean = False 'True:複写処理から新規処理になった時

    Private m_bAutoDenpyoBox As Boolean = False   '内部で伝票番号を変更する場合にTrue

    '即時修正からの遷移の場合
    Private m_Yobidasimoto_Handle As Integer = 0 '即時修正元の画面のウィンドウ・ハンドル

    '原掛区分Fl 
    Private m_IsSkip_GenkakeFl As Boolean = False

    '画面上の通貨行に載せられている通貨のリストを保持
    Private m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)

    ''' <summary>
    ''' 複写された原データ・シートのヘッダー部分
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CopySrcSht_Hd As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' 複写された原データ・シートの明細部分
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CopySrcSht_Dtl As FarPoint.Win.Spread.SheetView

    ''' <summary>
    ''' 明細部の行削除時に記録する、消費税行の以前の値リスト
    ''' （伝票行IDと、消費税額が格納されています）
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_TaxLineOldData As New List(Of CLS_D11_Uri.gtypUriBd)
    ''' <summary>
    ''' 明細部の行削除時に記録する、値引行の以前の値リスト
    ''' （伝票行IDと、値引き額が格納されています）
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_NebikiLineOldData As New List(Of CLS_D11_Uri.gtypUriBd)

    '貼付時に100%割引が有効かどうかのフラグ
    Public m_IsWaribikiTeigaku_IPPAN As Boolean

    '全伝票区分にて、SPREAD上で制御されている項目が、
    '指定の伝票区分では使用されないときのエラー用メッセージを格納している変数
    Private m_sOutTypeCom As String
    '指定の伝票区分では、SPREAD上の全ての列が制御されている（使用）されている
    '判定用フラグ
    Private m_bAllCom As Boolean

    Private m_sZaikoSurFormat As String = ""
    ''' <summary>
    ''' Filled in Load from the item found by FK02_Search_Hin for FK01.gunyZEI_CD; stays empty when
    ''' that search returns a positive code.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""
    ''' <summary>
    ''' Set in Load only when FK01.gunyKNSK_INIT_JIGYOU selects the login option; otherwise it keeps
    ''' its empty initial value.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
    ''' <summary>
    ''' Reset to an empty string in Load together with the other customer-related state.
    ''' </summary>
    Private m_sKaisyuCd As String = ""
    Private m_grpHdHeight As Integer = 0

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' Each setup call returns 0 on success; any other value leaves the Try with strMsg already
        ' filled, and Finally shows it and sets DialogResult to Abort.
        Try

            '--- フォームの設定
            Me.Text = lblFrmTitle.Text
            Me.lblSetumei.Text = "" '説明文クリア
            Call SetNrmCtlProperty()


            If Me.SetStaticCombo(strMsg) <> 0 Then Exit Try
            If Me.SpdMakeNamedStyle(strMsg) <> 0 Then Exit Try
            If Me.SetSpdInfo(strMsg) <> 0 Then Exit Try

            '画面の権限のセット
            With m_Kengen
                ' All four permission flags are read with the same -1 argument, and the Load
                ' handler checks them to decide which mode the form starts in.
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With

            'クラスの初期化
            Me.m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            ' Every data class is built on the same FK01.gcnnMain connection, so they all work
            ' against one database session.
            Me.m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            Me.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            Me.m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)

            Me.titleMenu.Visible = True
            SetMyTitleMenu()
        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method as frame 0, so the
            ' message names the constructor and its class along with the exception text.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Try
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_D11_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim nRet As Integer
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        Dim blnFirstAdd As Boolean = False
        Dim nZeiCd As Integer
        Try

            '--- アクティブPG更新
            nRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg)
            ' Only a negative result stops loading here, while most later steps stop on any
            ' non-zero code.
            If nRet < 0 Then
                Exit Try
            End If
            '--- ショートカットキーの設定
            nRet = Me.SetShortcutsAll(strMsg)
            If nRet <> 0 Then Exit Try

            '画面サイズをIniから取得
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", strBuf)
            If nRet = 0 Then
                ' The stored value is a comma-separated width list. For "120,80,,x" column 0 gets
                ' 120 and column 1 gets 80, while columns 2 and 3 keep their designer widths
                ' because their entries are not numeric.
                Dim arrWidth() = strBuf.Split(","c)
                For lngIdx As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    ' The bounds check lets a grid with more columns than saved entries keep the
                    ' defaults for the extra columns. The trailing comma written on close produces
                    ' an empty last element, which IsNumeric rejects.
                    If lngIdx <= arrWidth.Count - 1 AndAlso IsNumeric(arrWidth(lngIdx)) Then
                        spd1.ActiveSheet.Columns(lngIdx).Width = CInt(arrWidth(lngIdx))
                    End If
                Next
            End If

            '課税区分設定
            nRet = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, strMsg)
            If nRet <> 0 Then
                ' Return code 15 from a master-list loader replaces strMsg with a fixed message
                ' about missing master data. Other non-zero codes keep the message the loader
                ' wrote.
                If nRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '通貨設定
            nRet = MDL_FK25.FK25_SetTukaLst(m_TukaLst, nZeiCd, strMsg, Me.cboTuka)
            If nRet <> 0 Then
                If nRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                End If
                Exit Try
            ElseIf nZeiCd = -1 Then
                strMsg = "システムエラーです。" & vbCrLf & "（通貨マスタの日本円のデータが削除されています。）"
                Exit Try
            End If

            '伝区の設定
            nRet = FK07.FK07_SetDenkuLst("5", m_DenkuUriAll, Nothing, strMsg)
            If nRet <> 0 Then
                If nRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            '消費税品目コードの取得
            nRet = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "")
            ' A result of 0 stores the item's category code, a negative result aborts, and a
            ' positive result carries on with m_sHinSyuCd_Zei left empty.
            If nRet = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_URI
            ElseIf nRet < 0 Then
                Exit Try
            End If

            '品種設定
            nRet = FK07.FK07_SetHinsyuLst("5", m_Hinsyu, Me.cboEditor_Hinsyu, strMsg)
            ' For the item-category, unit, note and tax lists only negative results abort, so
            ' positive codes let loading continue.
            If nRet < 0 Then
                Exit Try
            End If
            '単位設定
            nRet = FK07.FK07_SetTaniLst(m_Tani, Me.cboEditor_Tani, strMsg)
            If nRet < 0 Then
                Exit Try
            End If
            '備考設定
            nRet = FK07.FK07_SetBikouLst(m_Bikou, Me.cboEditor_Bikou, strMsg)
            If nRet < 0 Then
                Exit Try
            End If

            '課税設定
            nRet = FK07.FK07_SetKazeiLst(genmZeibun.Uri, m_KazeiUri, Me.cboEditor_Kazei, strMsg)
            If nRet < 0 Then
                Exit Try
            End If

            '日付を初期化する
            With m_KjnDate
                .Initialize()
                ' The startup date comes from the server clock rather than the local PC, and the
                ' default slip date is copied from it.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd '伝票日付初期値
            End With

            Call m_PreVal.Initialize()
            Call m_GamenKyoka.Initialize()

            '初期処理時事業所設定
            If FK01.gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                'ログインの事業所
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou

            End If

            '採番取得
            With m_Saiban
                ' Numbering is fetched for type "5" at the server startup date, and the results
                ' are stored in m_Saiban's fields.
                nRet = FK01.FK01_GetSaiban(False, "5", m_KjnDate.StartUpSysYmd,
                                                                            .SAIBANHOU, .DATA_NO, .DEN_NO, strMsg, .MIN_NO, .MAX_NO)
                If nRet <> 0 Then
                    Exit Try
                End If
            End With

            '伝票機能別の表示切り替え処理
            nRet = DispSetting_By_DenpyoKinou(strMsg)
            If nRet <> 0 Then Exit Try

            '設定項目によるスキップ切り替え処理
            nRet = SkipSetting_By_C11_KOUMOKU(strMsg) ' DispSetting_By_DenpyoKinou の後で
            If nRet <> 0 Then Exit Try

            ' The main grid is emptied before the operational settings are read and applied to the
            ' display and font size.
            spd1_Main.RowCount = 0

            g_Settei.Initialize()
            ReadUnyo_Settei() '伝票操作について設定をした部分を表示させる

            ChangeFromSettei_Hyoji()

            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '2022.08.12 制御変更　-------------->
            nRet = ShrinkHeaderPanel(strMsg)
            ' The header panel is shrunk before both groups are hidden, and the grid is
            ' initialized only after that.
            If nRet <> 0 Then Exit Try
            grpHd.Visible = False
            grpBd.Visible = False
            '<-------------2022.08.12 制御変更

            nRet = SpdInitialize(strMsg)
            If nRet <> 0 Then Exit Try

            ' The panel is both hidden and disabled, so its controls cannot take focus or input.
            lblGenkakeFl_Title.Visible = False
            With Me.pnlGenkakeFl
                .Enabled = False
                .Visible = False
            End With

            'GamenWidth
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf)
            If nRet = 0 Then
                If IsNumeric(strBuf) Then
                    ' A stored Minimized value restores nothing, so the form opens in its designer
                    ' state. Maximized sets only the window state. Any other number restores left,
                    ' top, width and height, each only if its own key holds a number.
                    Select Case CInt(strBuf)
                        Case CInt(FormWindowState.Minimized)
                        Case CInt(FormWindowState.Maximized) : Me.WindowState = FormWindowState.Maximized
                        Case Else
                            '通常の時は位置を復元

                            '--- 画面の左位置取得
                            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf)
                            '--- 前回保存の値が取得できた時
                            If nRet = 0 AndAlso IsNumeric(strBuf) Then
                                Me.Left = CInt(strBuf)
                            End If
                            '--- 画面位置：上 取得
                            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf)
                            '--- 前回保存の値が取得できた時
                            If nRet = 0 AndAlso IsNumeric(strBuf) Then
                                Me.Top = CInt(strBuf)
                            End If
                            '--- 画面の幅 取得
                            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf)
                            '--- 前回保存の値が取得できた時
                            If nRet = 0 AndAlso IsNumeric(strBuf) Then
                                Me.Width = CInt(strBuf)
                            End If
                            '--- 前回終了時の画面の高さ 取得
                            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf)
                            '--- 前回保存の値が取得できた時
                            If nRet = 0 AndAlso IsNumeric(strBuf) Then
                                Me.Height = CInt(strBuf)
                            End If
                    End Select
                End If

            End If

            '--- 登録や読込権限がそれぞれ編集権限が無いと登録や読込できない
            '------ 得意先マスタ
            nRet = FK01.FK01_GetKengen(C_TOKMST_PGID, gstrInpMan, m_nKyokaKbn_TokMst, strMsg)
            If nRet <> 0 Then Exit Try
            '------ 品目マスタ
            nRet = FK01.FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, strMsg)
            If nRet <> 0 Then Exit Try
            '------ 入金リスト
            nRet = FK01.FK01_GetKengen(C_NHNLST_PGID, gstrInpMan, m_nKyokaKbn_NhnLst, strMsg)
            If nRet <> 0 Then Exit Try
            '------ 外部リストウリ
            nRet = FK01.FK01_GetKengen(C_GAILST_URI_PGID, gstrInpMan, m_nKyokaKbn_GaiLstUri, strMsg)
            If nRet <> 0 Then Exit Try
            '------ 受注登録
            nRet = FK01.FK01_GetKengen(C_JYUDSP_PGID, gstrInpMan, m_nKyokaKbn_JyuDsp, strMsg)
            If nRet <> 0 Then Exit Try


            '変数の初期化
            m_Target.Initialize()
            txtDenNo.Text = ""
            txtTokskCd.Text = ""
            txtJyuNo.Text = ""
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)
            m_sKaisyuCd = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto) '消費税処理区分

            '伝票修正（即時修正から来た時の状態）
            If FK01.gstrAddParam.Length = 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) _
                AndAlso FK01.gstrAddParam(2) = "即時修正" _
                AndAlso IsNumeric(FK01.gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                ' The caller's handle is kept so FormClosing can bring that window back to the
                ' front.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), MyMode.Edit_2)

                '通常の新規
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()

                '伝票修正
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                strMsg = "この画面の操作権限がありません。" : Exit Try
            End If

            ' This flag is set only after a mode has been entered, so every earlier exit leaves it
            ' False.
            blnFirstAdd = True


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Try
        Finally
            ' Any failed or skipped start-up step puts the form into InitErr mode.
            If blnFirstAdd = False Then
                SubChangeMode(FRM_D11_001.MyMode.InitErr)

            End If
            If strMsg <> "" Then
                ' The form is shown before the message box so the box appears over a visible form.
                MyBase.Show()
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '処理中表示
    Private Sub FRM_D11_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Turning the form's Enabled off shows the wait cursor and the progress animation, and
        ' turning it back on removes them. Long operations can therefore signal busy simply by
        ' disabling the form.
        If MyBase.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Confirmation is asked only in Add_2 or Edit_2 while btnF5 is enabled. Answering No
        ' cancels the close before any settings are saved.
        If (m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Edit_2) AndAlso btnF5.Enabled = True Then
            If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' The empty Catch lets the form close even when logging or ini writing throws, but the
        ' writes after the failing call are then skipped.
        Try

            FK01.FK01_WriteOpeLog("終了")

            Call FK03Uri.EndSansyo()

            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            ' Each width is followed by a comma, so three columns of 120, 80 and 60 are saved as
            ' "120,80,60,", which Load splits back per column.
            If m_saveSpdWidth Then
                'リスト列幅保存
                Dim tmpWidth As String = ""
                For lngIdx As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    tmpWidth += spd1.ActiveSheet.Columns(lngIdx).Width & ","
                Next
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", tmpWidth)
            End If

            ' A non-zero handle exists only after a quick-edit launch.
            If m_Yobidasimoto_Handle <> 0 Then

                'この画面が閉じる時、即時修正元の画面（即時修正ボタンから呼ばれた場合）に戻す
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")

            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Dropdown buttons on these controls never open a native list. Each one cancels the dropdown
    ''' and calls the control's own KeyDown handler with a new F4 KeyEventArgs, so clicking the
    ''' button acts like pressing F4.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
        Handles _
        txtDenNo.DropDownOpening, _
        txtJyuNo.DropDownOpening, txtTokskCd.DropDownOpening, _
        txtTanCd.DropDownOpening, _
        txtNounyuCd.DropDownOpening, txtTekiCd.DropDownOpening, _
        txtZeiSum.DropDownOpening, txtNebiki.DropDownOpening

        e.Cancel = True
        Dim args As New KeyEventArgs(Keys.F4)

        ' The sender's Name picks the handler, and a sender not listed in the Select Case only has
        ' its dropdown cancelled.
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name : txtDenNo_KeyDown(sender, args)
            Case txtJyuNo.Name : txtJyuNo_KeyDown(sender, args)
            Case txtTokskCd.Name : txtTokskCd_KeyDown(sender, args)
            Case txtTanCd.Name : txtTanCd_KeyDown(sender, args)
            Case txtNounyuCd.Name : txtNounyuCd_KeyDown(sender, args)
            Case txtTekiCd.Name : txtTekiCd_KeyDown(sender, args)
            Case txtZeiSum.Name : txtZeiSum_KeyDown(sender, args)
            Case txtNebiki.Name : txtNebiki_KeyDown(sender, args)
        End Select

    End Sub


End Class
