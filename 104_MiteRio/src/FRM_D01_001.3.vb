' Runs the form's startup, shutdown and the event handlers that many of its input controls share.
' Load goes through a fixed sequence: it registers the program, loads master data into member
' fields and combo lists, reads settings and the saved layout from the ini, fetches permissions,
' and then picks a start mode from the call parameters and permissions. If any step fails it exits
' early, and the Finally block switches the form to InitErr and shows the collected message.
' FormClosing writes the same ini keys that Load reads (WindowState, GamenLeft/Top/Width/Height,
' spdWidth), so the two formats must stay in step. The shared handlers route drop-down clicks and
' full-width space presses to each control's own KeyDown handler, move focus on Enter, trim text
' on Validating and enable the update button when a control becomes modified.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "コントロール"
#End Region

#Region "定数"

#End Region

#Region "変数"
    '-- 初期処理 --

    ' 表示中のSpreadの幅を保存するか否か

    '-- データ関連 --

    '-- マスタデータ --

    '-- スプレッド --

    '-- 汎用 --

    '前回確定時の値保存用

    '-- その他定数的なもの --

    '起動時にカーソルがある処理日程に対応する事業CD

    'データグリッド関連
    '今データグリッドの行追加・行挿入時にスクロール位置を変えたときスクロールがモタつくので、それをキャンセルするための関連。

#End Region

#Region "開始処理"

    ''' <summary>
    ''' 画面ロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D01_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' rtn receives each step's return code, sMsg collects the text shown in Finally, and
        ' OK_Flg is set to True only after the last step, so any Exit Sub before that leaves it
        ' False.
        Dim rtn As Integer
        Dim sMsg As String = ""
        Dim strSetString As String = ""
        Dim OK_Flg As Boolean = False

        ' Every Exit Sub inside this Try still runs the Finally block, so each early return ends
        ' with the InitErr mode and the message that sMsg holds at that point.
        Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (1)起動時確認、各プログラムIDの設定
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg)
            ' Only a negative result stops the load here; a positive return code from this call is
            ' allowed through.
            If rtn < 0 Then Exit Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (2)F1コマンドボタン等表示、ショートカットキー設定等
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = SetShortcutsAll(sMsg)
            If rtn <> 0 Then Exit Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (2.5)前回のセルの幅をiniから復元する
            '                           ※(3)で読み込んだiniではないことに注意。
            '                               将来(3)に移動して再度読み込む可能性あり。
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", strSetString)
            If rtn = 0 Then
                ' The saved value has one entry per column followed by a comma, as FormClosing
                ' writes it. For example "120,80," splits into "120", "80" and an empty entry,
                ' which fails IsNumeric and is skipped.
                Dim vAryWidth() As String = strSetString.Split(",")
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    ' Columns past the end of the saved list, and entries that are not numeric,
                    ' keep their current width. This is why a saved list shorter than the current
                    ' column count does no harm.
                    If i <= vAryWidth.Count - 1 AndAlso IsNumeric(vAryWidth(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(vAryWidth(i))
                    End If
                Next
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (2.6)消費税マスタ情報を取得し、格納
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = FK14_SetKazeiInfo(m_KazeiAll, sMsg)
            If rtn <> 0 Then
                ' Only return code 15 replaces the message. Any other nonzero code exits with sMsg
                ' as the call left it.
                If rtn = 15 Then
                    sMsg = "システムエラーです。" + vbNewLine _
                    + "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (2.7)使える通貨をセットする
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim intInit As Integer
            rtn = FK25_SetTukaLst(m_TukaLst, intInit, sMsg, cboTuka)
            If rtn = 0 Then
                ' A successful call is still fatal when intInit comes back as -1.
                If intInit = -1 Then
                    sMsg = "システムエラーです。" + vbNewLine _
                    + "（通貨マスタの日本円のデータが削除されています。）"
                    Exit Sub
                End If
            Else
                If rtn = 15 Then
                    sMsg = "システムエラーです。" + vbNewLine _
                    + "（通貨マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (2.8)各コンボボックスのプルリストをセット
            '             ・調整マスタのDBのレコードはメモリに
            '             ・伝区マスタのDBのレコードは全てメモリに格納(見積の)
            '             ・品種はcombo_用(メモリ) １：実行 ２：実行残 ４:見積 をセット
            '             ・単位はCombo_用(メモリ)をセット
            '             ・消費税マスタのDBレコードはメモリに格納(売上・仕入の計３レコード)
            '             ・備考マスタのDBレコードはメモリに格納
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = FK02.FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll)
            ' Unlike the later searches, a positive nonzero result is not fatal here; it only
            ' leaves m_sHinSyuCd_Zei unset. Only a negative result aborts.
            If rtn = 0 Then
                m_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD_JYU
            ElseIf rtn < 0 Then
                Exit Sub
            End If
            ' On success the whole gusrFK02_Tanto record is copied into m_InpMan. Any nonzero
            ' result aborts, and 15 gets its own message.
            rtn = FK02.FK02_Search_Tanto(gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll)
            If rtn = 0 Then
                m_InpMan = gusrFK02_Tanto
            Else
                If rtn = 15 Then
                    sMsg = "システムエラーです。" + vbNewLine _
                    + "（入力担当者の担当者マスタのレコードがありません。）"
                End If
                Exit Sub
            End If
            rtn = FK07.FK07_SetDenkuLst("C", m_DenkuMit, cboEditor_Denku, sMsg, 1)
            If rtn <> 0 Then
                If rtn = 15 Then
                    sMsg = "システムエラーです。" + vbNewLine _
                    + "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If
            ' Looks up the index of the "C10" entry in the list that was just loaded, so this line
            ' must stay after FK07_SetDenkuLst.
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuMit, "C10")
            rtn = FK07.FK07_SetHinsyuLst("4", m_Hinsyu, cboEditor_Hinsyu, sMsg)
            ' These four list loaders stop the load only on a negative result; a positive return
            ' leaves the combo as the call left it.
            If rtn < 0 Then Exit Sub

            rtn = FK07.FK07_SetTaniLst(m_Tani, cboEditor_Tani, sMsg)
            If rtn < 0 Then Exit Sub

            rtn = FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, sMsg)
            If rtn < 0 Then Exit Sub

            rtn = FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Uri, m_KazeiUri, cboEditor_Kazei, sMsg)
            If rtn < 0 Then Exit Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (3)初期処理
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' システム日付をDB問い合わせで取得。これは起動中変化させないが念のためロード時点で取得
            ' 取得は初期１回のみで、以後日付のダウンはさせないが
            ' 日跨り最初の起動まではアップさせる必要があるため、次画面への移行時に
            ' 日付確認行い始業日が変わっていたらアップするif文を入れる必要あり
            m_KjnDate.Initialize()
            ' The server time is read only once, here, and also becomes the default slip date. It
            ' must be set before FK01_GetSaiban below, which receives StartUpSysYmd.
            m_KjnDate.StartUpSysYmd = gcnnMain.GetSvrTime(True)
            m_KjnDate.DefaultDenYmd = m_KjnDate.StartUpSysYmd     '登録ボタン押下直後のデフォルト伝票日付＝システム日付

            m_PreVal.Initialize()

            ' ガード＆初期表示変数初期化
            m_GamenKyoka.Initialize()

            ' m_sKnskInitJigyouCd is filled from the login value only for this setting; for any
            ' other setting it keeps whatever value it already has.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then m_sKnskInitJigyouCd = gstrInpJigyou

            'private変数に現在の採番保存
            rtn = FK01_GetSaiban(False, "C", m_KjnDate.StartUpSysYmd, _
                                 m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, _
                                 sMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Stores the current numbering state for "C" on the startup date in m_Saiban, and any
            ' nonzero result aborts.
            If rtn <> 0 Then Exit Sub

            ' 電算請求で使う項目についてグレーアウトを設定します
            rtn = DispSetting_By_DenpyoKinou(sMsg)
            If rtn <> 0 Then Exit Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (4)実行区分、伝票種類による後処理
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 電算請求で使う項目についてグレーアウトを設定します
            rtn = SkipSetting_By_C11_KOUMOKU(sMsg)
            If rtn <> 0 Then Exit Sub


            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' (4.5)iniより各種設定読込
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''

            ' 初期化
            spd1_Main.RowCount = 0
            ' The settings are reset before ReadUnyo_Settei, so the display change and font size
            ' that follow use values read during this load.
            g_Settei.Initialize()

            ReadUnyo_Settei()
            ChangeFromSettei_Hyoji()
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '(5) 起動時の見た目設定
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = ShrinkHeaderPanel(sMsg)
            If rtn <> 0 Then Exit Sub
            ' Both groups start hidden. pnlHd_Enter restores grpHd's height only while grpHd is
            ' visible, so entering the panel does nothing until some later step shows it.
            grpHd.Visible = False
            grpBd.Visible = False
            ' 各スプレッドの初期設定
            rtn = SpdInitialize(sMsg)
            If rtn <> 0 Then Exit Sub
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '(6) iniより前回の最大化状況取得、コントロールへのセット
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' ローカルiniにフォームの状態をセット
            rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strSetString)
            ' WindowState is stored as the integer value of the enum (Normal 0, Minimized 1,
            ' Maximized 2). A saved 1 applies nothing, and a saved 2 maximizes the form without
            ' restoring the position. Any other number restores left, top, width and height, each
            ' one separately, and only if its own entry is numeric.
            If rtn = 0 AndAlso IsNumeric(strSetString) Then
                Select Case CInt(strSetString)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        '左
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSetString)
                        If rtn = 0 AndAlso IsNumeric(strSetString) Then Me.Left = CInt(strSetString)
                        '上
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strSetString)
                        If rtn = 0 AndAlso IsNumeric(strSetString) Then Me.Top = CInt(strSetString)
                        '横
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strSetString)
                        If rtn = 0 AndAlso IsNumeric(strSetString) Then Me.Width = CInt(strSetString)
                        '縦
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strSetString)
                        If rtn = 0 AndAlso IsNumeric(strSetString) Then Me.Height = CInt(strSetString)
                End Select
            End If

            'モード判定
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '  (7)各マスタへのアクセス権を後の処理のためにPrivate域に格納
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rtn = FK01_GetKengen(C_TOKMST_PGID, gstrInpMan, m_nKyokaKbn_TokMst, sMsg)
            ' Each of the four permission lookups stores its result in its own m_nKyokaKbn_ field
            ' for later use, and any failure aborts the load.
            If rtn <> 0 Then Exit Sub
            rtn = FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sMsg)
            If rtn <> 0 Then Exit Sub
            rtn = FK01_GetKengen(C_MITLST_PGID, gstrInpMan, m_nKyokaKbn_MitLst, sMsg)
            If rtn <> 0 Then Exit Sub
            rtn = FK01_GetKengen(C_GAILST_MIT_PGID, gstrInpMan, m_nKyokaKbn_GaiLstMit, sMsg)
            If rtn <> 0 Then Exit Sub

            m_Target.Initialize()
            txtMitNo.Text = ""

            ' ラベルの初期化
            lblJyuRelayFl.Visible = False

            'グリッド以外の初期化
            '画面右上
            '見積番号取得ボタンの厳密な使用可能・不能の決定は顧客コード欄にフォーカスがあるか、で
            'それにより使用不能にしたが必要な際可能にすると思われる
            txtTokskCd.Text = ""
            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            ' The tax processing combo is set to SeiqSoto before the mode is chosen.
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' The quick-edit call needs exactly four parameters. Element 1 must be numeric (the
            ' caller's window handle), element 2 must be the literal marker, and element 3 must be
            ' numeric (the number to open). The form must also have Edit or Syokai permission.
            ' Element 0 is not checked.
            If gstrAddParam.Length = 4 AndAlso _
                IsNumeric(gstrAddParam(1)) AndAlso _
                gstrAddParam(2) = "即時修正" AndAlso _
                IsNumeric(gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                ' 来た操作が「見積一覧画面からの即時修正」なら 
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
                '多言語対応のために番号指定で編集モードへ
                SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.Edit_2)
            ElseIf m_Kengen.Add = True Then
                ' The mode is chosen in a fixed order: quick edit first, then Add, then Edit or
                ' Syokai, then Delete. A user who has both Add and Edit permission therefore
                ' starts in Add mode.
                SubModeAdd_1()
            ElseIf m_Kengen.Edit = True _
                    Or m_Kengen.Syokai = True Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete = True Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                ' With no matching permission, OK_Flg stays False, so Finally switches to InitErr
                ' and shows this message.
                sMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            OK_Flg = True

        Catch ex As Exception
            ' The new StackTrace is taken here, so frame 0 is this Load method and not the frame
            ' that threw. The message therefore always names this form's class and Load.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Dim strFncName As String = objStackFrame.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + objStackFrame.GetMethod().Name
            sMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine _
                                + strFncName
        Finally
            ' The mode changes only when the load did not reach its last step, whether it exited
            ' early or threw.
            If OK_Flg = False Then
                ' モードを初期化エラー（すべてのコントロールを操作不能にする）にする
                SubChangeMode(MyMode.InitErr)
            End If
            If sMsg <> "" Then
                ' The form is shown first so that the warning appears over a visible window while
                ' Load is still running.
                MyBase.Show()
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 有効状態の変化に応じてカーソルと進捗表示を切り替える
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub FRM_D01_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' Any code that disables the form gets the wait cursor and the progress animation, and
        ' re-enabling it restores both, so callers only need to toggle Enabled.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' 閉じるボタンによるクローズ時、確認メッセージを表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D01_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' [閉じるボタン]が押下された場合、Canvelプロパティに停止フラグを設定
        If m_Mode = MyMode.Add_2 _
            OrElse m_Mode = MyMode.Edit_2 Then
            ' The discard prompt appears only in Add_2 or Edit_2 while btnF5 is enabled. Answering
            ' No cancels the close and also skips the logging, ini saving and caller activation
            ' below.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The Catch is empty, so a failure in any step below is ignored and the form still closes.
        ' The steps after the failing one are not run.
        Try
            ' 操作ログ出力
            Call FK01_WriteOpeLog("終了", "")

            ' 一覧画面再検索
            FK03Mit.EndSansyo()

            ' 現在のウィンドウの状態をiniへ保存
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            ' Left, top, width and height are saved even when the form is maximized or minimized,
            ' but Load reads them back only when the saved state is Normal.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            'Spreadのカラム幅保存が必要であれば保存する
            If m_saveSpdWidth = True Then
                ' A comma follows every width, for example "120,80," for two columns of 120 and
                ' 80. Load's parser skips the empty last element this leaves.
                Dim vSetString As String = ""
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    vSetString = vSetString + CStr(spd1.ActiveSheet.Columns(i).Width) + ","
                Next
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", vSetString)
            End If

            ' Set only by Load's quick-edit path; for any other start it stays zero and no window
            ' is activated.
            If m_Yobidasimoto_Handle <> 0 Then
                Dim hwnd As IntPtr = CType(m_Yobidasimoto_Handle, IntPtr)
                Dim sMsg2 As String = ""
                Call FK01_FncToTopGamenEx(hwnd, sMsg2)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "イベント制御相互呼び出し用"
    'イベントが設定されている操作対象が多く、一気に全部設定する手が無い場合や
    '特殊な処理を必要としない一部項目の場合の基本的に基礎となる処理

    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
                                                                    Handles txtMitNo.DropDownOpening, txtTokskCd.DropDownOpening, txtTanCd.DropDownOpening, _
                                                                            txtTekiCd.DropDownOpening, txtZeiSum.DropDownOpening, _
                                                                            txtYukoKigenCd.DropDownOpening, txtTorihikiCd.DropDownOpening, txtNounyuBasyoCd.DropDownOpening, _
                                                                            txtNounyuKigenCd.DropDownOpening, txtNounyuCd.DropDownOpening, txtNebiki.DropDownOpening
        ' The drop-down is cancelled and the control's own KeyDown handler is called with a
        ' made-up F4 key, so clicking the drop button does the same thing as pressing F4.
        e.Cancel = True 'Dropdown自体の表示は行わない

        Dim keyargs As New KeyEventArgs(Keys.F4)

        ' Dispatches on the control's Name. A sender that is not listed falls through and nothing
        ' happens, so a control added to the Handles list also needs a Case here.
        Select Case CType(sender, Control).Name
            Case txtMitNo.Name : txtMitNo_KeyDown(sender, keyargs)
            Case txtTokskCd.Name : txtTokskCd_KeyDown(sender, keyargs)
            Case txtTanCd.Name : txtTanCd_KeyDown(sender, keyargs)
            Case txtNounyuCd.Name : txtNounyuCd_KeyDown(sender, keyargs)
            Case txtNounyuKigenCd.Name : txtNounyuKigenCd_KeyDown(sender, keyargs)
            Case txtNounyuBasyoCd.Name : txtNounyuBasyoCd_KeyDown(sender, keyargs)
            Case txtTorihikiCd.Name : txtTorihikiCd_KeyDown(sender, keyargs)
            Case txtYukoKigenCd.Name : txtYukoKigenCd_KeyDown(sender, keyargs)
            Case txtTekiCd.Name : txtTekiCd_KeyDown(sender, keyargs)
            Case txtZeiSum.Name : txtZeiSum_KeyDown(sender, keyargs)

            Case txtNebiki.Name : txtNebiki_KeyDown(sender, keyargs)

        End Select

    End Sub

    '通常コントロールのGotFocus
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
                                                    Handles _
                                                    txtMitNo.GotFocus, _
                                                    txtDenYmd.GotFocus, _
                                                    txtTokskCd.GotFocus, _
                                                    txtTanCd.GotFocus, _
                                                    txtNounyuCd.GotFocus, _
                                                    txtNounyuNm1.GotFocus, _
                                                    txtAdr2.GotFocus, txtAdr1.GotFocus, txtAdr3.GotFocus, _
                                                    txtNounyuNm2.GotFocus, _
                                                    txtPostNo.GotFocus, _
                                                    txtTelNo.GotFocus, _
                                                    txtTekiCd.GotFocus, _
                                                    txtTekiNm1.GotFocus, _
                                                    txtTekiNm2.GotFocus, _
                                                     btnMemo.GotFocus, _
                                                    txtZeiSum.GotFocus, _
                                                    txtKenmei.GotFocus, _
                                                    pnlMitState.Enter, _
                                                    txtJyuKakudo.GotFocus, _
                                                    cboTaxProcFl.GotFocus, _
                                                    txtFaxNo.GotFocus, _
                                                            txtTokskNm2.GotFocus, _
                                                            txtTokskNm1.GotFocus, _
                                                            txtYukoKigenNm.GotFocus, txtYukoKigenCd.GotFocus, _
                                                            txtTorihikiNm.GotFocus, txtTorihikiCd.GotFocus, _
                                                            txtNounyuBasyoNm.GotFocus, txtNounyuBasyoCd.GotFocus, _
                                                            txtNounyuKigenNm.GotFocus, txtNounyuKigenCd.GotFocus, _
                                                            txtGotantou.GotFocus, txtNounyuGotantou.GotFocus, _
                                                            chkSokuden_Mit.GotFocus, txtNebiki.GotFocus, _
                                                            txtTikuCd.GotFocus, _
                                                            btnVessel.GotFocus, btnShipVia.GotFocus, _
                                                            cboVesselNameTitle.GotFocus, _
                                                            cboTuka.GotFocus, _
                                                                            txtRate.GotFocus, txtAdr4.GotFocus, _
                                                            btnF5.GotFocus, _
                                                            btnF6.GotFocus, _
                                                            btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, _
                                                            btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ' ShowSetumei is called with the focused control's name and -1 for both of its other
        ' arguments.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' TypeName compares the exact runtime class name, so a class derived from Ctl_GcColorDate
        ' would not get this selection.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim dateC As Ctl_GcColorDate = sender
            ' When a value is present, the two characters that start at position 4 are selected;
            ' an empty date keeps its default selection.
            If Not IsNothing(dateC.Value) Then
                '日付コントロールは中の日時をPG
                dateC.SelectionStart = 4
                dateC.SelectionLength = 2
            End If
            dateC = Nothing
        End If

    End Sub


    ''' <summary>
    ''' pnlHdクリック時に見積一覧からの伝票が開いていたらそれに伴い収納されていたRecordHeaderを開く
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlHd_Enter(sender As Object, e As EventArgs) Handles pnlHd.Enter
        ' A height of 0 is taken to mean the header group was collapsed, and it is restored to the
        ' height saved in m_grpHdHeight. A group that is hidden or already open is left as it is.
        If grpHd.Visible = True AndAlso grpHd.Height = 0 Then
            grpHd.Height = m_grpHdHeight
        End If
    End Sub

    '個別属性を使わない通常のコントロールの、属性がModifiedChangedの場合
    '更新ボタンの使用可能を決定する
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) _
                                        Handles _
                                        txtMitNo.ModifiedChanged, _
                                        txtDenYmd.ModifiedChanged, _
                                        txtTokskCd.ModifiedChanged, _
                                        txtTanCd.ModifiedChanged, _
                                        txtNounyuCd.ModifiedChanged, _
                                        txtNounyuNm1.ModifiedChanged, _
                                        txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr3.ModifiedChanged, _
                                        txtNounyuNm2.ModifiedChanged, _
                                        txtPostNo.ModifiedChanged, _
                                        txtTelNo.ModifiedChanged, _
                                        txtTekiCd.ModifiedChanged, _
                                        txtTekiNm1.ModifiedChanged, _
                                        txtTekiNm2.ModifiedChanged, _
                                        txtZeiSum.ModifiedChanged, _
                                        txtKenmei.ModifiedChanged, _
                                        txtJyuKakudo.ModifiedChanged, _
                                        cboTaxProcFl.ModifiedChanged, _
                                        txtFaxNo.ModifiedChanged, _
                                                    txtTokskNm2.ModifiedChanged, _
                                                    txtTokskNm1.ModifiedChanged, _
                                                    txtYukoKigenNm.ModifiedChanged, txtYukoKigenCd.ModifiedChanged, _
                                                    txtTorihikiNm.ModifiedChanged, txtTorihikiCd.ModifiedChanged, _
                                                    txtNounyuBasyoNm.ModifiedChanged, txtNounyuBasyoCd.ModifiedChanged, _
                                                    txtNounyuKigenNm.ModifiedChanged, txtNounyuKigenCd.ModifiedChanged, _
                                                    txtGotantou.ModifiedChanged, txtNounyuGotantou.ModifiedChanged, _
                                                    txtNebiki.ModifiedChanged, _
                                                    txtTikuCd.ModifiedChanged, _
                                                    cboVesselNameTitle.ModifiedChanged, _
                                                    cboTuka.ModifiedChanged, _
                                                            txtRate.ModifiedChanged, txtAdr4.ModifiedChanged
        ' Modified stays False for any sender type not listed below, so such a control can never
        ' enable the update button through this handler.
        Dim Modified As Boolean = False

        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                Modified = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                Modified = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                Modified = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                Modified = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                Modified = CType(sender, Ctl_GcCdBox).Modified
        End Select

        ' This handler only enables the update button. A control that goes back to unmodified does
        ' not disable it again.
        If Modified = True Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    '通常のコントロールのKeyDown
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) _
                                            Handles _
                                            txtDenYmd.KeyDown, _
                                            txtNounyuNm1.KeyDown, _
                                            txtAdr2.KeyDown, txtAdr1.KeyDown, txtAdr3.KeyDown, _
                                            txtNounyuNm2.KeyDown, _
                                            txtPostNo.KeyDown, _
                                            txtTelNo.KeyDown, _
                                            txtTekiNm1.KeyDown, _
                                            txtTekiNm2.KeyDown, _
                                            btnMemo.KeyDown, _
                                            txtZeiSum.KeyDown, _
                                            txtKenmei.KeyDown, _
                                            radMitState_Sit.KeyDown, radMitState_Mit.KeyDown, _
                                                            radMitState_Kari.KeyDown, _
                                            txtJyuKakudo.KeyDown, _
                                            txtFaxNo.KeyDown, _
                                                    txtTokskNm2.KeyDown, _
                                                    txtTokskNm1.KeyDown, _
                                                    txtYukoKigenNm.KeyDown, _
                                                    txtTorihikiNm.KeyDown, _
                                                    txtNounyuBasyoNm.KeyDown, _
                                                    txtNounyuKigenNm.KeyDown, txtNounyuGotantou.KeyDown, _
                                                    txtGotantou.KeyDown, _
                                                    chkSokuden_Mit.KeyDown, _
                                                    txtNebiki.KeyDown, _
                                                    txtTikuCd.KeyDown, _
                                                    btnVessel.KeyDown, btnShipVia.KeyDown, _
                                                    cboVesselNameTitle.KeyDown, _
                                                    cboTuka.KeyDown, _
                                                            txtRate.KeyDown, txtAdr4.KeyDown
        ' While a drop-down is open, Enter is left to the drop-down instead of moving focus.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Enter moves forward and Shift+Enter moves back. Handled is set so the key is not
                ' also processed by the control.
                Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>
    ''' キープレス、全角スペース対策
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
	Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
														Handles _
														txtMitNo.KeyPress, txtTokskCd.KeyPress, _
														txtTanCd.KeyPress, txtNounyuCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress, _
														txtYukoKigenCd.KeyPress, txtTorihikiCd.KeyPress, _
														txtNounyuBasyoCd.KeyPress, txtNounyuKigenCd.KeyPress, txtNebiki.KeyPress

        ' Catches the full-width (ideographic) space typed through the IME. It suppresses the
        ' character and forwards a Space KeyDown to the same handlers as the drop-down routing
        ' above, so both space widths behave the same.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim keyargs As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, control).Name
                Case txtMitNo.Name : txtMitNo_KeyDown(sender, keyargs)
                Case txtTokskCd.Name : txtTokskCd_KeyDown(sender, keyargs)
                Case txtTanCd.Name : txtTanCd_KeyDown(sender, keyargs)
                Case txtNounyuCd.Name : txtNounyuCd_KeyDown(sender, keyargs)
                Case txtNounyuKigenCd.Name : txtNounyuKigenCd_KeyDown(sender, keyargs)
                Case txtNounyuBasyoCd.Name : txtNounyuBasyoCd_KeyDown(sender, keyargs)
                Case txtTorihikiCd.Name : txtTorihikiCd_KeyDown(sender, keyargs)
                Case txtYukoKigenCd.Name : txtYukoKigenCd_KeyDown(sender, keyargs)
                Case txtTekiCd.Name : txtTekiCd_KeyDown(sender, keyargs)
                Case txtZeiSum.Name : txtZeiSum_KeyDown(sender, keyargs)
                Case txtNebiki.Name : txtNebiki_KeyDown(sender, keyargs)
            End Select
        End If
    End Sub

    '前後の空白を除去
    Private Sub txtNrmCtl_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
            txtNounyuNm1.Validating, txtAdr2.Validating, txtAdr1.Validating, txtAdr3.Validating, _
            txtNounyuNm2.Validating, _
            txtPostNo.Validating, _
            txtTelNo.Validating, _
            txtTekiNm1.Validating, _
            txtTekiNm2.Validating, _
            txtKenmei.Validating, _
            txtJyuKakudo.Validating, _
            txtFaxNo.Validating, _
                    txtTokskNm2.Validating, _
                    txtTokskNm1.Validating, _
                    txtYukoKigenNm.Validating, txtTorihikiNm.Validating, _
                    txtNounyuBasyoNm.Validating, txtNounyuKigenNm.Validating, txtNounyuGotantou.Validating, _
                    txtGotantou.Validating, _
                    txtAdr4.Validating

        ' String.Trim removes Unicode white space, so leading and trailing full-width spaces are
        ' removed as well as ASCII ones. This runs each time focus leaves one of these boxes.
        CType(sender, GcTextBox).Text = CType(sender, GcTextBox).Text.Trim
    End Sub

    ''' <summary>
    ''' 選択解除が選択時ブランクイベントのキー操作バックスペースとデリートに行われた際、その挙動を抑制する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Hinsyu.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return

        Select Case e.KeyCode
            ' Back and Delete are always consumed on this combo, even when it is disabled or
            ' read-only, so they never change the text directly.
            Case Keys.Back, Keys.Delete
                e.Handled = True                'なにもしない
                Dim combo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                ' Resets to index 0 only when the combo can be edited and is not already at index
                ' 0. Modified is set explicitly so the reset counts as an edit.
                If combo.Enabled = True AndAlso combo.ReadOnly = False AndAlso combo.SelectedIndex <> 0 Then
                    '操作可能 かつ 値がブランクでない いずれにおいても
                    'もし値がブランクでなければflashbackを発動する
                    combo.SelectedIndex = 0                   'グレーにあるデフォルト項目のインデックスに設定
                    combo.Modified = True
                End If
                combo = Nothing
        End Select
    End Sub

#End Region

End Class
