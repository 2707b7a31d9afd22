' Sets up a data-entry form and loads everything it needs before it opens. The constructor sets
' the title, static combos, spread styles and permission flags, then creates data-access objects
' on the shared main connection. Load then activates the program and restores column widths and
' window placement from the program's ini file. It also loads lookup lists, numbering data and
' user settings, and picks a starting mode from the added parameters and the permissions. Each
' step reports failure through a return code plus sErrMsg, and the Finally blocks show that
' message. EnabledChanged ties the wait cursor and the progress animation to the form's Enabled
' state.
Option Strict On
Option Explicit On

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' VB allows RaiseEvent only inside the declaring class, so this public wrapper lets outside
    ''' code raise AfterBgwKousin with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' Public wrapper that raises AfterBgwKick for callers outside the class.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' Each setup step returns nonzero on failure and leaves text in sErrMsg. Exit Sub inside Try
    ''' still runs Finally, so the message is shown there. The data-access objects are created only
    ''' after every earlier step succeeds.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim sErrMsg As String = ""
        Try

            '画面タイトルのセット
            Me.Text = Me.lblFrmTitle.Text

            '説明テキストのクリア
            Me.lblSetumei.Text = ""

            '平常時コントロールのプロパティ設定
            SetNrmCtlProperty()

            'スタティックコンボボックスの設定
            If SetStaticCombo(sErrMsg) <> 0 Then Exit Sub

            '名前付きスタイルの設定
            If SpdMakeNamedStyle(sErrMsg) <> 0 Then Exit Sub

            'スプレッド情報の設定
            If SetSpdInfo(sErrMsg) <> 0 Then Exit Sub

            'Web請求書発行のプログラムID設定
            If GetC12Program("D06", sErrMsg) <> 0 Then Exit Sub

            '権限チェック
            With m_Kengen
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            'ｸﾗｽｲﾝｽﾀﾝｽの生成
            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)

            'タイトルバーメニュー初期設定
            Me.titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class name
            ' and the method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Finally runs after both Exit Sub and exceptions, and an empty sErrMsg means every
            ' step succeeded.
            If sErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#Region " フォーム関連イベント "

    ''' <summary>
    ''' Runs the startup steps in order, and any Exit Sub leaves bLoadFlg False. That makes Finally
    ''' switch the form to InitErr mode and show any collected message.
    ''' </summary>
    Private Sub FRM_D06_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nRet As Integer
        Dim sErrMsg As String = ""
        Dim sGetValue As String = ""
        Dim bLoadFlg As Boolean = False

        Try
            '*** C01関連 ***
            'このPGのアクティブ化
            nRet = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sErrMsg)
            ' Only a negative result aborts here, while most later steps treat any nonzero value
            ' as failure.
            If nRet < 0 Then Exit Sub

            '画面共通ショートカットキーのセット
            nRet = SetShortcutsAll(sErrMsg)
            If nRet <> 0 Then Exit Sub

            'スプレッド幅のセット
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", sGetValue)
            ' The value is a comma-separated width list by column index. For "80,120,x", column 0
            ' gets 80 and column 1 gets 120, column 2 keeps its width because "x" is not numeric,
            ' and extra entries beyond ColumnCount are ignored.
            If nRet = 0 Then
                Dim sWidth As String() = sGetValue.Split(","c)
                For i As Int32 = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If i <= sWidth.Count - 1 AndAlso IsNumeric(sWidth(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(sWidth(i))
                    End If
                Next i
            End If

            '*** 課税区分リストの取得 ***
            nRet = FK14_SetKazeiInfo(m_KazeiAll, sErrMsg)
            ' A result of 15 replaces the message with one saying the tax master is empty, and any
            ' other nonzero value keeps the function's own message.
            If nRet <> 0 Then
                If nRet = 15 Then sErrMsg = "システムエラーです。" & vbCrLf & _
                                            "（課税区分マスタのデータが空です。）"
                Exit Sub
            End If

            '*** 通貨リストの取得 ***
            Dim nNihonEnIndex As Integer
            nRet = FK25_SetTukaLst(m_TukaLst, nNihonEnIndex, sErrMsg, Me.cboTuka)
            If nRet = 0 Then
                ' The call can succeed but return index -1, and that is still treated as fatal,
                ' with a message that the yen entry is gone.
                If nNihonEnIndex = -1 Then
                    sErrMsg = "システムエラーです。" & vbCrLf & _
                              "（通貨マスタの日本円のデータが削除されています。）"
                    Exit Sub
                End If
            ElseIf nRet = 15 Then
                sErrMsg = "システムエラーです。" & vbCrLf & _
                          "（通貨マスタのデータが空です。）"
                Exit Sub
            Else
                Exit Sub
            End If

            '*** 売上伝区の取得 ***
            nRet = FK07_SetDenkuLst("4", m_DenkuUriAll, Nothing, sErrMsg, 1, "", False)
            If nRet <> 0 Then
                If nRet = 15 Then sErrMsg = "システムエラーです。" & vbCrLf & _
                                            "（伝区マスタのデータが不足しています。）"
                Exit Sub
            End If

            '標準の税のインボイス区分を取得する
            nRet = FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            ' Only 0 stores the tax item's sales class, and negative aborts. A positive result
            ' does neither, so m_sHinSyuCd_Zei keeps whatever value it had.
            If nRet = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_URI
            ElseIf nRet < 0 Then
                Exit Sub
            End If

            '*** 品種コンボデータの取得 ***
            nRet = FK07_SetHinsyuLst("4", m_Hinsyu, Me.cboEditor_Hinsyu, sErrMsg, "", True)
            ' For the three combo loads below, only negative results abort.
            If nRet < 0 Then Exit Sub
            '*** 単位コンボデータの取得 ***
            nRet = FK07_SetTaniLst(m_Tani, Me.cboEditor_Tani, sErrMsg, "", True)
            If nRet < 0 Then Exit Sub
            '*** 備考コンボデータの取得 ***
            nRet = FK07_SetBikouLst(m_Bikou, Me.cboEditor_Bikou, sErrMsg, "", True)
            If nRet < 0 Then Exit Sub

            '*** 課税コンボデータの取得 ***
            nRet = FK07_SetKazeiLst(FKDef.genmZeibun.Uri, m_KazeiUri, Me.cboEditor_Kazei, sErrMsg, False)
            If nRet < 0 Then Exit Sub

            '*** 前処理 ***
            With m_KjnDate
                ' The server time fetched here becomes both the startup date and the default slip
                ' date, and the numbering lookup below uses it.
                .Initialize()
                '現在日付の取得
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                '初期表示日付の設定（取得後の処理で使用）
                .DefaultDenYmd = .StartUpSysYmd
            End With

            m_PreVal.Initialize()
            m_GamenKyoka.Initialize()

            'リソースの指定CDをグローバル変数にセット
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The code is set only when the setting says to use the login business unit, and
                ' otherwise m_sKnskInitJigyouCd is left as it was.
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            '採番マスタから採番情報を取得
            With m_Saiban
                nRet = FK01.FK01_GetSaiban(False, "4", m_KjnDate.StartUpSysYmd, _
                                            .SAIBANHOU, .DATA_NO, .DEN_NO, sErrMsg, _
                                            .MIN_NO, .MAX_NO)
            End With

            If nRet <> 0 Then Exit Sub

            '*** 伝票プログラム時の項目表示設定 ***
            nRet = DispSetting_By_DenpyoKinou(sErrMsg)
            If nRet <> 0 Then Exit Sub

            '*** 請求書種類選択時のコントロール制御 ***
            nRet = SkipSetting_By_C11_KOUMOKU(sErrMsg)
            If nRet <> 0 Then Exit Sub

            ' The main sheet is emptied before the settings and the spread initialization run.
            Me.spd1_Main.RowCount = 0

            'ユーザ設定の値を取得
            MDL_Main.g_Settei.Initialize()
            ' Settings are reset, then read, then applied to the display and the font size, in
            ' that order, because each step uses the previous one's result.
            ReadUnyo_Settei()

            'ユーザ設定の値を元に表示する
            ChangeFromSettei_Hyoji()

            'ユーザ設定の値を元にフォントサイズを変更
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '初期表示は基本情報折りたたみ
            nRet = ShrinkHeaderPanel(sErrMsg)
            If nRet <> 0 Then Exit Sub

            '描画を停止する
            Me.grpHd.Visible = False
            Me.grpBd.Visible = False

            'スプレッド初期化
            nRet = SpdInitialize(sErrMsg)
            If nRet <> 0 Then Exit Sub

            '原価掛のコントロールは使用しない
            Me.lblGenkakeFl_Title.Visible = False
            With Me.pnlGenkakeFl
                .Enabled = False
                .Visible = False
            End With

            '前回終了時のWindow状態を復元
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sGetValue)
            ' Saved values are FormWindowState numbers. "1" (Minimized) is skipped so the form
            ' never reopens minimized, and "2" maximizes without reading the bounds. Any other
            ' number restores Left, Top, Width and Height one by one, each skipped if missing or
            ' not numeric.
            If nRet = 0 AndAlso IsNumeric(sGetValue) Then
                Select Case CInt(sGetValue)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sGetValue)
                        If nRet = 0 AndAlso IsNumeric(sGetValue) Then Me.Left = CInt(sGetValue)
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sGetValue)
                        If nRet = 0 AndAlso IsNumeric(sGetValue) Then Me.Top = CInt(sGetValue)
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sGetValue)
                        If nRet = 0 AndAlso IsNumeric(sGetValue) Then Me.Width = CInt(sGetValue)
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sGetValue)
                        If nRet = 0 AndAlso IsNumeric(sGetValue) Then Me.Height = CInt(sGetValue)
                End Select
            End If

            '当画面で直接修正系の権限をそれぞれ取得
            nRet = FK01_GetKengen(C_HTUINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_HtuInp, sErrMsg)
            If nRet <> 0 Then Exit Sub
            nRet = FK01_GetKengen(C_TOKMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_TokMst, sErrMsg)
            If nRet <> 0 Then Exit Sub
            nRet = FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_HinMst, sErrMsg)
            If nRet <> 0 Then Exit Sub

            nRet = FK01_GetKengen(C_JYULST_PGID, FK01.gstrInpMan, m_nKyokaKbn_JyuLst, sErrMsg)
            If nRet <> 0 Then Exit Sub
            nRet = FK01_GetKengen(C_GAILST_JYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_GaiLstJyu, sErrMsg)
            If nRet <> 0 Then Exit Sub
            nRet = FK01_GetKengen(C_MITDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_MitDsp, sErrMsg)
            If nRet <> 0 Then Exit Sub

            ' Target and customer state are cleared before a mode is chosen, so every mode starts
            ' from empty fields.
            m_Target.Initialize()
            Me.txtJyuNo.Text = ""
            Me.txtMitNo.Text = ""
            Me.txtTokskCd.Text = ""

            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)
            Me.txtTokskNm1.Text = ""
            Me.txtTokskNm2.Text = ""

            Me.SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' Quick edit needs exactly four parameters: a numeric handle at index 1, the literal
            ' "即時修正" at index 2 and a numeric value at index 3, plus Edit or Syokai rights.
            ' Without it, the mode is chosen by priority. A user with both Add and Edit rights
            ' starts in Add mode.
            If FK01.gstrAddParam.Length = 4 AndAlso
               IsNumeric(FK01.gstrAddParam(1)) AndAlso
               FK01.gstrAddParam(2) = "即時修正" AndAlso
               IsNumeric(FK01.gstrAddParam(3)) AndAlso
               (m_Kengen.Edit Or m_Kengen.Syokai) Then

                ' The caller's handle is kept as an integer taken from parameter 1.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))

                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), MyMode.Edit_2)

            ElseIf m_Kengen.Add Then
                '新規登録モードの実行
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                '照会/訂正/削除モードの実行
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                '削除モードの実行
                SubModeEdit_1(MyMode.Delete_1)
            Else
                '権限なし
                sErrMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            ' Reached only when every step succeeded, and this is the one place bLoadFlg becomes
            ' True.
            bLoadFlg = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If bLoadFlg = False Then
                'ロードに失敗した場合は閉じるボタンのみ有効
                SubChangeMode(MyMode.InitErr)
            End If

            If sErrMsg <> "" Then
                ' Show is called first so the message box appears over a form that is already
                ' displayed, even during Load.
                Me.Show()
                System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation, and re-enabling
    ''' reverses both. Toggling Enabled therefore drives the busy indicator.
    ''' </summary>
    Private Sub FRM_D06_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

#End Region

End Class
