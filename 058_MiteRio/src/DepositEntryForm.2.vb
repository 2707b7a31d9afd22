' Drives a deposit entry form through its lifetime: shared event handlers, the constructor, Load,
' EnabledChanged and FormClosing. The shared handlers turn a dropdown click into the matching
' control's F4 handler, show help text on focus, enable the update button once a field is
' modified, and move focus on Enter. The constructor prepares spread styles, permissions and
' data-access objects on gcnnMain. Load then reads master lists, numbering and settings, restores
' the saved window geometry and picks the start mode from gstrAddParam and the permissions.
' Closing confirms unsaved input, logs, saves the geometry and brings the calling window back to
' the front.
Imports MiteRio.FK01
Imports MiteRio.MDL_FK25
Imports GrapeCity.Win.Editors
Imports MiteRio.MDL_Main

Partial Public Class DepositEntryForm

    Inherits FRM_COM01_001

#Region "書式変更処理で使用するコントロール(SetNrmCtlProperty)"
    'KeyDown
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtTokskCd.DropDownOpening, txtTanCd.DropDownOpening, txtTekiCd.DropDownOpening, txtDenNo.DropDownOpening
        ' Cancelling stops the list from opening. A synthetic F4 KeyEventArgs is then passed to
        ' the KeyDown handler chosen by the sender's Name, so clicking the drop button acts like
        ' pressing F4. A control with no matching Case simply stays closed.
        e.Cancel = True
        Dim e2 As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name : Call txtDenNo_KeyDown(sender, e2)
            Case txtTokskCd.Name : Call txtTokskCd_KeyDown(sender, e2)
            Case txtTanCd.Name : Call txtTanCd_KeyDown(sender, e2)
            Case txtTekiCd.Name : Call txtTekiCd_KeyDown(sender, e2)
        End Select
    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles txtDenNo.GotFocus, txtTokskCd.GotFocus, txtTanCd.GotFocus, txtTekiCd.GotFocus, txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, txtSimeYmd.GotFocus, txtDenYmd.GotFocus, btnYoteiItiran.GotFocus, btnUriDenSelect.GotFocus, txtRate.GotFocus, DepositTypePanel.Enter, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus, txtGaiTesuryo.GotFocus
        ' Hands the focused control's name to ShowSetumei, with both extra arguments at -1, so the
        ' help label follows focus for every control listed in Handles.
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)

        '日付型コントロールの場合、月の部分を選択する
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' Only runs when the control holds a value; an empty date keeps its default caret.
            ' Characters at offsets 4 and 5 are selected, so typing overwrites just those two
            ' digits.
            Dim datCtl As Ctl_GcColorDate = sender
            If Not IsNothing(datCtl.Value) Then
                datCtl.SelectionStart = 4
                datCtl.SelectionLength = 2
            End If
        End If
    End Sub

    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) Handles txtDenNo.ModifiedChanged, txtTokskCd.ModifiedChanged, txtTanCd.ModifiedChanged, txtTekiCd.ModifiedChanged, txtTekiNm1.ModifiedChanged, txtTekiNm2.ModifiedChanged, txtSimeYmd.ModifiedChanged, txtDenYmd.ModifiedChanged, txtRate.ModifiedChanged, txtGaiTesuryo.ModifiedChanged
        ' Starts False, so a sender whose TypeName is not one of the five listed never enables the
        ' update button.
        Dim Modified As Boolean = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText" : Modified = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum" : Modified = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate" : Modified = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo" : Modified = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox" : Modified = CType(sender, Ctl_GcCdBox).Modified
        End Select
        ' Only a transition to modified acts here; returning to unmodified does not disable the
        ' button again.
        If Modified Then
            Call ChangeKosinBtnStateToCanUse()
        End If
    End Sub
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRate.KeyDown, txtTekiNm1.KeyDown, txtTekiNm2.KeyDown, txtSimeYmd.KeyDown, txtDenYmd.KeyDown, btnYoteiItiran.KeyDown, btnUriDenSelect.KeyDown, txtGaiTesuryo.KeyDown
        ' While GetCustomControlIsDroppedDown reports an open list, keys are left to that control,
        ' so Enter does not also move focus.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Handled suppresses the default Enter processing. Passing e.Shift = False as the
                ' direction makes Shift+Enter move to the previous control, and the sender's
                ' TabStop is passed along with it.
                e.Handled = True
                Call SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)
        End Select
        Exit Sub
    End Sub

#End Region

#Region "定数"
    '------------------------------------------------------------
    '　定数                                                      
    '------------------------------------------------------------  
    '無駄定数(C_ColNoとか)はつけないこと！！

#End Region

    '★★★    フォームレベルの変数宣言    ★★★★

    '■セル選択トラブル防止■

    Private m_curRow As Integer = -1
    ''' <summary>
    ''' Together with m_curRow, -1 means no current spread cell has been recorded yet.
    ''' </summary>
    Private m_curCol As Integer = -1

    'SpdがMouseDownした時点で、CurCell変更を反映させる
    Private m_SpdMouseDownFlg As Boolean = False

    'コピー追加モード中？
    Private m_bCopyAddExMode As Boolean = False

    Private m_bAutoDenpyoBox As Boolean = False              '自動伝票発生時
    ''' <summary>
    ''' FormClosing reads this flag: when True, the DoujiSousai discard confirmation is skipped.
    ''' </summary>
    Private m_bAutoUnload As Boolean = False                'キーワード指定で自動的に閉じられたか

    '現在モード

    '前回のFocus位置
    Private m_LastGtLost_CtlName As String

    ''' <summary>
    ''' Window handle of the calling screen, taken from gstrAddParam(1) in Load. Zero means no
    ''' caller, so FormClosing only brings a caller to the front when this is non-zero.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0


#Region " フォームレベルの構造体定義 "

    Private m_FrmD50 As Windows.Forms.Form             '画面D_50

    ''' <summary>
    ''' Filled in the constructor. Load uses the four flags to pick the start mode and to gate the
    ''' two parameter-driven call paths.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure

#End Region

    ''' <summary>
    ''' Stays empty unless Load finds gunyKNSK_INIT_JIGYOU set to LoginJigyou, in which case it
    ''' takes gstrInpJigyou.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
    Private m_furikaeList As New List(Of ReceiptDataAccess.ReceiptHeader)

#Region "新イベント定義"

    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    ''' <summary>
    ''' Events can only be raised inside the declaring class, so these public wrappers let other
    ''' code trigger AfterBgwKousin and AfterBgwKick with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub
    Public Event AfterBgwKick As AfterBgwKickEventHandler
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

#End Region

#Region "Windows フォーム デザイナーで生成されたコード "

#End Region

    '■MDIコントロール用■
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        ' Each failing step leaves its text in strErrMsg and uses Exit Try to jump to Finally.
        ' That block alone decides, from whether the message is empty, whether to report the
        ' error.
        Try
            '-------------------------------------------------------
            '画面初期表示設定開始
            '-------------------------------------------------------
            '画面名設定
            Me.Text = Me.lblFrmTitle.Text
            '説明文設定
            Me.lblSetumei.Text = ""
            '画面デフォルト設定
            Call SetNrmCtlProperty()

            'セル型を設定
            If SpdMakeNamedStyle(strErrMsg) <> C_OK Then
                Exit Try
            End If

            '画面セル初期化
            If SetSpdInfo(strErrMsg) <> C_OK Then Exit Try

            '権限の設定確認
            With m_Kengen
                ' Every permission query passes -1; the results are fixed here for the form's
                ' lifetime.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With
            'モジュールNewDisposeパターン
            _depositData = New ReceiptDataAccess(gcnnMain)
            _paymentManager = New CLS_D81_Sha(gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            '●フォーム固有-----------------------------------------
            titleMenu.Visible = True
            'タイトルボタンの表示・非表示
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method now running, so the message ends with this
            ' class's type name and the constructor's method name.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg = "" Then
                'OK
            Else
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks a failed construction as a dialog result while the message box is
                ' shown.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '------------------------------------------------------------
    'フォーム LOAD                                               
    '------------------------------------------------------------
    Private Sub FRM_M21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-------------------------------------------------------
        'ローカル変数宣言
        '-------------------------------------------------------
        Dim nRet As Integer
        Dim strErrMsg As String = ""
        Dim strbuf As String = ""
        ' Set True only after the last step. Any Exit Try or exception leaves it False, and
        ' Finally then switches to InitErr mode.
        Dim bInitOK As Boolean = False
        '-------------------------------------------------------
        'メイン処理
        '-------------------------------------------------------
        Try

            'ActiveCheck
            nRet = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
            ' Only a negative return stops here; the later SetShortcutsAll check accepts nothing
            ' but C_OK.
            If nRet < C_OK Then Exit Try

            'スクッチカット設定(2012/01/17追加開始)
            nRet = SetShortcutsAll(strErrMsg)
            If nRet = C_OK Then
            Else
                Exit Try
            End If
            'スクッチカット設定(2012/01/17追加終了)

            '課税区分マスタ取得
            nRet = FK14_SetKazeiInfo(_taxCategories, strErrMsg)
            Select Case nRet
                Case C_OK
                ' A return of 15 gets its own message naming the empty master. Any other non-OK
                ' code exits with whatever message the callee left.
                Case 15
                    strErrMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '通貨マスタ取得
            nRet = FK25_SetTukaLst(CurrencyList, g_nTukaIdx_Jpy, strErrMsg, Nothing)
            Select Case nRet
                Case C_OK
                    ' The list loaded, but g_nTukaIdx_Jpy of -1 means no yen entry was found,
                    ' which is also treated as fatal.
                    If g_nTukaIdx_Jpy = -1 Then
                        strErrMsg = "システムエラーです。" & vbCrLf & "（通貨マスタの日本円のデータが削除されています。）"
                        Exit Try
                    End If
                Case 15
                    strErrMsg = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '伝区マスタ取得
            Const strDENKU_INP_CODE As String = "6"
            ' strDENKU_INP_CODE is used again in FK01_GetSaiban, so the list and the numbering are
            ' keyed by the same code.
            nRet = FK07_SetDenkuLst(strDENKU_INP_CODE, m_DenkuNykAll, Nothing, strErrMsg, 1, "", False)
            Select Case nRet
                Case C_OK
                Case 15
                    strErrMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '口座マスタ取得
            nRet = FK07_SetKozaLst(_bankAccounts, Me.cboEditor_Koza, strErrMsg, 1, "", True)
            ' As with FK01_UpdateActivePG, only a negative result aborts.
            If nRet < C_OK Then
                Exit Try
            End If

            'g_UriDenSelect宣言
            g_UriDenSelect.Initialize()

            '日付情報を初期化
            With m_KjnDate
                '起動時システム日付取得
                .Initialize()
                ' Uses the server clock rather than the local one; the default entry date starts
                ' equal to it.
                .StartUpSysYmd = gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd

            End With

            '権限情報の読み込み
            m_GamenKyoka.Initialize()

            'デフォルト事業設定
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If
            '★★採番★★----------------------------    ★★採番★★     ----------------------------
            With m_Saiban
                ' m_Saiban's fields are passed to FK01_GetSaiban together with the code and the
                ' server startup date; any non-OK result aborts initialisation.
                nRet = FK01_GetSaiban(False, strDENKU_INP_CODE, m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strErrMsg, .MIN_NO, .MAX_NO)
                If nRet <> C_OK Then
                    Exit Try
                End If
            End With
            '★★採番★★----------------------------    ★★採番★★     ----------------------------

            'ESCを使わない方式に対応する為、使わない項目は強制スキップさせる
            nRet = SkipSetting_By_C11_KOUMOKU(strErrMsg)
            If nRet <> C_OK Then Exit Try

            'スプレッド初期化
            spd1_Main.RowCount = 0

            '運用環境設定読み込み
            g_Settei.Initialize()
            ' g_Settei is reset first, then read, then applied to display and font size; applying
            ' before reading would use the reset values.
            Call ReadUnyo_Settei()
            Call ChangeFromSettei_Hyoji()
            Call ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '☆フォーム固有の初期化処理() nRet = 予期せぬエラー(Exit Sub無)
            nRet = ShrinkHeaderPanel(strErrMsg)
            If nRet <> C_OK Then Exit Try

            ' Both groups stay hidden after the header is shrunk; the mode entered below decides
            ' what is shown next.
            HeaderGroup.Visible = False
            BodyGroup.Visible = False

            nRet = SpdInitialize(strErrMsg)
            If nRet <> C_OK Then Exit Try

            'サイズ復元
            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strbuf)
            ' WindowState holds the enum's integer value. "2" (Maximized) only maximizes. "1"
            ' (Minimized) is ignored, so no geometry is restored. Any other number, such as "0",
            ' restores Left, Top, Width and Height one by one, and a missing or non-numeric key
            ' keeps that property's designer value.
            If nRet = C_OK Then
                If IsNumeric(strbuf) Then
                    Select Case CType(strbuf, Integer)
                        Case Windows.Forms.FormWindowState.Minimized
                            '通常ならMinimized保存は無し
                        Case Windows.Forms.FormWindowState.Maximized
                            Me.WindowState = Windows.Forms.FormWindowState.Maximized
                            '以下はWindowState.Normal時のみ
                        Case Else
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strbuf)
                            If nRet = C_OK Then
                                If IsNumeric(strbuf) Then
                                    Me.Left = CType(strbuf, Integer)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strbuf)
                            If nRet = C_OK Then
                                If IsNumeric(strbuf) Then
                                    Me.Top = CType(strbuf, Integer)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strbuf)
                            If nRet = C_OK Then
                                If IsNumeric(strbuf) Then
                                    Me.Width = CType(strbuf, Integer)
                                End If
                            End If
                            nRet = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strbuf)
                            If nRet = C_OK Then
                                If IsNumeric(strbuf) Then
                                    Me.Height = CType(strbuf, Integer)
                                End If
                            End If
                    End Select
                End If
            End If

            '得意先マスタの操作権
            nRet = FK01_GetKengen(C_TOKMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_TokMst, strErrMsg)
            ' Each of these three permission lookups must return C_OK, or initialisation stops.
            If nRet <> C_OK Then Exit Try
            '車輌入力の操作権
            nRet = FK01_GetKengen(C_SHAINP_PGID, FK01.gstrInpMan, _shaInpPermissionKind, strErrMsg)
            If nRet <> C_OK Then Exit Try
            '入金消込作業(概算)の操作権
            nRet = FK01_GetKengen(C_NYKKSI_PGID, FK01.gstrInpMan, _nykKsiPermissionKind, strErrMsg)
            If nRet <> C_OK Then Exit Try

            'スキップしたヘッダー項目の初期値設定(Clrで済むものは各SubMode‥、Setで済むものはここでセット)
            m_Target.Initialize()
            ' Cleared before the start mode is chosen, so each mode begins from an empty document
            ' number and customer.
            Me.txtDenNo.Text = ""
            Me.Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

            Me.txtTokskCd.Text = ""
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            Me.lblTokskNm.Text = ""
            '-----------------------------------------------------------------------------------------------
            '補正対象手形参照からの呼び出しは「FRM_D51_002:補正対象手形参照（呼出時キー押下による検索）」
            '-----------------------------------------------------------------------------------------------
            If gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) _
                                       AndAlso gstrAddParam(2) = "即時修正" _
                                       AndAlso IsNumeric(gstrAddParam(3)) _
                                       AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = gstrAddParam(1)
                Call SubModeQuickEdit_2(gstrAddParam(3), MyMode.EditMulti)

            ElseIf gstrAddParam.Length = 5 AndAlso IsNumeric(gstrAddParam(1)) _
                                       AndAlso gstrAddParam(2) = "支払同時入金相殺" _
                                       AndAlso IsNumeric(gstrAddParam(3)) _
                                       AndAlso gstrAddParam(4).Trim <> "" _
                                       AndAlso m_Kengen.Add Then

                m_Yobidasimoto_Handle = gstrAddParam(1)
                Call SubModeDoujiSousai(gstrAddParam(3), gstrAddParam(4).Trim())
            Else
                If m_Kengen.Add Then
                    Call EnterAddModeHeader()
                ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                    Call EnterEditModeHeader(MyMode.EditSingle)
                ElseIf m_Kengen.Delete Then
                    Call EnterEditModeHeader(MyMode.DeleteSingle)
                Else
                    ' With no permission at all, the message is set and Finally switches to
                    ' InitErr.
                    strErrMsg = "この画面の操作権限がありません。"
                    Exit Try
                End If
            End If

            bInitOK = True

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If bInitOK = False Then
                ' Runs before the message box, so the form is already in its error mode when the
                ' user sees the message.
                Call SubChangeMode(MyMode.InitErr)
            End If

            If strErrMsg = "" Then
            Else
                ' Show comes first so the message appears over a visible form while Load is still
                ' running.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_D06_001_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

        ' Disabling the form acts as the busy indicator: a wait cursor and the progress animation;
        ' enabling it ends both.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D06_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case m_Mode
            ' If btnF5 is disabled, closing goes ahead. If it is enabled, answering Yes exits the
            ' Select, while No falls through to e.Cancel and keeps the form open.
            Case MyMode.EditMulti, MyMode.DeleteMulti
                If Me.btnF5.Enabled = False Then
                    Exit Select
                Else
                    '以下入力内容破棄確認
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Exit Select
                    End If
                End If
                e.Cancel = True
                Exit Sub

            Case MyMode.DoujiSousai
                ' The prompt defaults to the second button, and any answer other than Yes cancels
                ' the close. An automatic unload, or a disabled btnF5, closes without asking.
                If Me.btnF5.Enabled = True And
                    m_bAutoUnload = False Then
                    If MessageBox.Show("このまま終了しますと、支払相殺に対応する入金相殺の" & vbCrLf & "データが登録されません。" & vbCrLf & "終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

            Case Else
                Exit Select

        End Select


        ' The empty Catch makes the logging, geometry saving and caller activation best-effort, so
        ' a failure in any of them never stops the form from closing.
        Try
            'OpeLogRec出力
            FK01_WriteOpeLog("終了", "")

            '参照クラスの終了(IF0である程度共通で考えて起きたい..個別で起きてるものを含め)
            FK03Nyk.EndSansyo()

            'サイズ記憶
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            '呼び出し元に戻る
            If m_Yobidasimoto_Handle <> 0 Then
                ' The stored handle becomes an IntPtr for FK01_FncToTopGamenEx; the message it
                ' returns is not used.
                Dim yobidasimoto_Handle As IntPtr = m_Yobidasimoto_Handle
                Dim strErrMsg As String = ""
                FK01_FncToTopGamenEx(yobidasimoto_Handle, strErrMsg)
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
