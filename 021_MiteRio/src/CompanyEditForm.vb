''' <summary>
''' Edits one company record: the user enters or picks a code in txtCd, and leaving that box looks
''' the code up through m_clsKaisya.GetOneKaisya. The form then opens the detail panel either empty
''' for a new company or filled for an existing one. SubChangeMode keeps the F5–F11 button row in
''' line with the current step and the m_kengenExec permission. F5 checks the input and, for a new
''' code, asks for a first sales year through NewCompanyYearForm. It then hands the save to
''' bgWorkerKousin, whose DoWork reads the controls through Invoke and writes the company and
''' sales-year rows in one transaction. RunWorkerCompleted reloads the saved code, and FormClosing
''' stores the window state and bounds in the INI file that Load reads back.
''' </summary>
Public Class CompanyEditForm

    Inherits FRM_COM01_001

    'メンバ変数宣言
    Dim MC_RIREKI_SU As Integer = 5
    ''' <summary>
    ''' Holds the last mode passed to SubChangeMode; it is written only after the Select has run
    ''' without an exception.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Screen steps that SubChangeMode accepts; the numeric values appear in its error text when an
    ''' unknown value is passed.
    ''' </summary>
    Private Enum MyMode As Integer
        Init = 0            '初期表示時
        InitErr = 1
        KobetuAdd = 2       '個別追加モード
        KobetuEdit = 3      '個別修正モード
        KobetuEditChanged = 4
    End Enum

    '---------------------------------------------------------------
    '機能      :コンストラクタ
    '         
    '
    '戻り値    :
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' Any failure here is collected into strMsg and shown once in Finally, and the dialog
        ' result is then set to Abort.
        Try

            ' Sending the frame panels to the back keeps them behind the controls placed over
            ' them; the detail panel stays hidden until a code has been looked up.
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnlKobetuBody.Visible = False

            '権限取得
            m_kengenExec = FK01_Kengen_CanExecute(-1)
            ' Both permission flags are read once here; only m_kengenExec decides whether F5 can
            ' be used in SubChangeMode.
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)

            '各クラスインスタンス生成
            m_clsKaisya = New CompanyRepository(gcnnMain)
            ' Both helpers share gcnnMain, and KaisyaWriteList relies on this when it inserts the
            ' sales year inside the transaction begun through m_clsKaisya.Database.
            m_clsHanbNdo = New CLS_C02_HanbNdo(gcnnMain)

            ' These limits also drive the help texts in txtCd_Enter; for example, txtNm's 40 is
            ' shown as 20 full-width or 40 half-width characters.
            txtCd.MaxLength = 4
            txtNm.MaxLength = 40
            txtRm.MaxLength = 10
            txtKm.MaxLength = 40
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 30
            txtAdr2.MaxLength = 30
            txtTelno.MaxLength = 14
            txtFaxno.MaxLength = 14
            txtMail.MaxLength = 50
            txtUrl.MaxLength = 50
            txtTaxInvoiceNo.MaxLength = 20
            txtKozaCd.MaxLength = 7

            '前回開いていた会社コードを初期表示する
            txtCd.Text = gstrKaiCd

            'IMEセットアップ
            ImeComp.SetReadingStringOutput(txtNm, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm))

        Catch ex As Exception
            ' The message names the type and method taken from the current stack frame; the same
            ' pattern recurs in every Catch in this class.
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that construction failed; the form is not closed here.
                Me.DialogResult = Windows.Forms.DialogResult.Abort   '標準イベントを実行しない
            End If
        End Try
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能：初期処理を行うプロシージャ
    '引数：なし
    '戻値：なし

    '備考：
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CompanyEditForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' strMsg may also be filled by FK01_UpdateActivePG, so a failed status update is still
        ' shown by the Finally block.
        Dim strMsg As String = ""
        ' Reused as the output buffer for every INI read below, so each read is checked for a zero
        ' return and non-empty text right before the value is used.
        Dim BefoIniJyotai As String = ""

        Try

            'フォームロードログ書込
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                ' When the active-program update fails, the rest of the setup (shortcuts, window
                ' restore, option layout, focus) is skipped.
                Exit Sub  'アクティブプログラムの状態更新に失敗した時の処理
            End If

            'ショートカットキー設定
            SetShortcuts(Me, GcShortcut1, {NameOf(txtCd)}, True)

            'INIファイルより前回起動時のフォーム状態を取得
            Dim intIni_WinState As Integer = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", BefoIniJyotai)
            ' FormClosing writes WindowState as its integer text, so Normal is "0", Minimized "1"
            ' and Maximized "2"; these are compared with CStr of the enum values.
            If intIni_WinState = 0 And BefoIniJyotai <> "" Then
                ' Maximized needs no saved bounds; a saved Minimized state restores neither bounds
                ' nor state, so the form opens at its designer size.
                If BefoIniJyotai = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized

                    '通常画面
                ElseIf BefoIniJyotai <> CStr(FormWindowState.Minimized) Then

                    'INIファイルよりフォームサイズを取得し設定する
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", BefoIniJyotai) = 0 And BefoIniJyotai <> "" Then
                        ' CInt throws on non-numeric text, which is caught below and puts the form
                        ' into InitErr mode.
                        Me.Width = CInt(BefoIniJyotai)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", BefoIniJyotai) = 0 And BefoIniJyotai <> "" Then
                        Me.Height = CInt(BefoIniJyotai)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", BefoIniJyotai) = 0 And BefoIniJyotai <> "" Then
                        Me.Top = CInt(BefoIniJyotai)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", BefoIniJyotai) = 0 And BefoIniJyotai <> "" Then
                        Me.Left = CInt(BefoIniJyotai)
                    End If

                End If
            End If

            'オプションの仕様によって画面を設定する
            If gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                '紐付け入金なし
                lbltKozaCd_Title.Visible = False
                ' Without the FB withdrawal/deposit option, the transfer-account label, box and
                ' name are hidden, but KousinKaisya still saves whatever text txtKozaCd holds.
                txtKozaCd.Visible = False
                lblKozaNm.Visible = False
            End If

            '最初のコントロールへフォーカス
            Me.ActiveControl = txtCd
            ' Focus moves forward from txtCd along the tab order, wrapping and entering nested
            ' containers.
            Me.SelectNextControl(txtCd, True, True, True, True)

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name
            ' InitErr hides pnl1 and turns off F5–F11 so nothing can be saved from a
            ' half-initialised form.
            Call SubChangeMode(MyMode.InitErr) '初期化エラー

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '---------------------------------------------------------------
    '機能      :フォームクローズ処理(画面サイズの保持)
    '
    'パラメータ:sender [I/ ] -  ,e [I/ ] - 
    '
    '戻り値    :
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub CompanyEditForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The close is logged, then the current state and bounds are saved under the form's name
        ' for the next Load.
        FK01_WriteOpeLog("終了", "")

        'INIファイル書き込み
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    '---------------------------------------------------------------
    '機能      :キーダウン時
    '
    'パラメータ:sender [I/ ] - キーダウンイベント ,e [I/ ] - キー情報
    '
    '戻り値    :
    '
    '機能説明  :販売年度情報を表示
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub CompanyEditForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 is ignored while a drop-down is open on the active control or while the form is
        ' disabled during a lookup or save.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled Then
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        btnHanbNdo_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能：画面遷移のサブルーチン
    '詳細：
    '
    '
    '
    '　　　　■遷移一覧
    '　　　　　１．初期表示                      (0)
    '　　　　　２．初期表示エラー                (1)   
    '　　　　　３．個別追加                      (2)
    '　　　　　４．個別修正                      (3)
    '　　　　　５．個別修正の変更後              (4)
    '
    '
    '引数：PI_Mode (I)  遷移先モード
    '備考：
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try
            '対象モードのボタンコントロール可視設定
            Select Case PI_Mode
                ' InitErr and Init disable F5–F11 alike; only InitErr also hides pnl1.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    'ボタン行の設定
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '更新
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '取消
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)      '-

                Case MyMode.Init
                    'ボタン行の設定
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '更新
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '取消
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '-

                Case MyMode.KobetuAdd
                    ' For a new company, saving is allowed only with execute permission; all other
                    ' buttons stay off.
                    If m_kengenExec = True Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)     '更新
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '取消
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '-

                ' Edit mode sets the same buttons as add mode, because F5 handles both through
                ' lblMode.Text.
                Case MyMode.KobetuEdit
                    If m_kengenExec = True Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)     '更新
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '取消
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '-
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '-

                Case MyMode.KobetuEditChanged
                    '個別修正の変更後
                    If btnF5.Enabled = False AndAlso m_kengenExec Then
                        ' Only F5 is touched here, and only when it is disabled and permission
                        ' holds, so repeated edits leave the row as it is.
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)     '更新

                    End If
                Case Else
                    ' An unknown mode only builds a message; m_mode is still overwritten below,
                    ' and the Finally shows the message.
                    strMsg = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "項目の説明欄を表示するイベント"

    ''' <summary>
    ''' One handler for every input box: the Name of the focused control selects the help text shown
    ''' in lblSetumei.
    ''' </summary>
    Private Sub txtCd_Enter(sender As System.Object, e As System.EventArgs) _
    Handles txtCd.Enter, txtNm.Enter, txtRm.Enter, txtKm.Enter, txtPostNo.Enter, txtTaxInvoiceNo.Enter _
        , txtAdr1.Enter, txtAdr2.Enter, txtTelno.Enter, txtFaxno.Enter, txtMail.Enter, txtUrl.Enter, txtKozaCd.Enter

        Select Case DirectCast(sender, Control).Name
            Case "txtCd"
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" + CStr(txtCd.MaxLength) + "文字まで指定できます。登録後の変更はできません"
            Case "txtNm"
                ' MaxLength / 2 is a Double, so CStr gives "20" for 40 and "5" for 10; an odd
                ' limit would show a fraction.
                lblSetumei.Text = "【会社名】必須入力です。全角" + CStr(txtNm.MaxLength / 2) + "文字、半角" + CStr(txtNm.MaxLength) + "文字まで指定できます"
            Case "txtRm"
                lblSetumei.Text = "【会社略名】必須入力です。全角" + CStr(txtRm.MaxLength / 2) + "文字、半角" + CStr(txtRm.MaxLength) + "文字まで指定できます"
            Case "txtKm"
                lblSetumei.Text = "【会社カナ】全角" + CStr(txtKm.MaxLength / 2) + "文字、半角" + CStr(txtKm.MaxLength) + "文字まで指定できます"
            Case "txtPostNo"
                lblSetumei.Text = "【郵便番号】数字と記号を" + CStr(txtPostNo.MaxLength) + "文字まで指定できます"
            Case "txtTaxInvoiceNo"
                lblSetumei.Text = "【(適格請求書)登録番号】半角英数字を" + CStr(txtTaxInvoiceNo.MaxLength) + "文字まで指定できます"
            Case "txtAdr1"
                lblSetumei.Text = "【住所１】全角" + CStr(txtAdr1.MaxLength / 2) + "文字、半角" + CStr(txtAdr1.MaxLength) + "文字まで指定できます"
            Case "txtAdr2"
                lblSetumei.Text = "【住所２】全角" + CStr(txtAdr2.MaxLength / 2) + "文字、半角" + CStr(txtAdr2.MaxLength) + "文字まで指定できます"
            Case "txtTelno"
                lblSetumei.Text = "【電話番号】数字と記号を" + CStr(txtTelno.MaxLength) + "文字まで指定できます"
            Case "txtFaxno"
                lblSetumei.Text = "【FAX】数字と記号を" + CStr(txtFaxno.MaxLength) + "文字まで指定できます"
            Case "txtMail"
                lblSetumei.Text = "【メール】半角英数字記号を" + CStr(txtMail.MaxLength) + "文字まで指定できます"
            Case "txtUrl"
                lblSetumei.Text = "【URL】半角英数字記号を" + CStr(txtUrl.MaxLength) + "文字まで指定できます"
            Case "txtKozaCd"
                lblSetumei.Text = "【振替依頼口座】FB引落・入金オプション利用時に使用します。FB振替依頼作成で作成するFBデータの会社口座を指定します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    '説明文　表示イベント
    Private Sub btnF5_Enter(sender As System.Object, e As System.EventArgs) _
 Handles btnF5.Enter, btnF6.Enter, btnF9.Enter, btnF12.Enter, btnF7.Enter, btnF8.Enter, btnF10.Enter, btnF11.Enter

        ' Matched on the sender's Name; the Handles clause lists only btnF5–btnF12, and any name
        ' without a case clears the help text.
        Select Case DirectCast(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の会社を削除します"
            Case "btnF10"
                lblSetumei.Text = ""
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

    '***************************************************************** 
    '機能：「更新」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「更新」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF5Syori()
        ' Saving runs in two parts: checks and the new-year dialog here on the screen thread, then
        ' the write in bgWorkerKousin.
        Dim strMsg As String = ""
        ' Set to True only once the worker has started, so the Finally knows whether
        ' RunWorkerCompleted will restore the form.
        Dim blnSaiKenKa As Boolean = False

        Try
            lblSetumei.Text = "" '項目説明欄クリア

            'プログレスバー表示
            Me.Enabled = False
            ' The form stays disabled with a wait cursor and animation until the worker finishes,
            ' which blocks a second F5 during the save.
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' FncErrCheck shows its own message, so a negative result just leaves; the Finally
            ' then re-enables the form.
            Dim ret As Integer = FncErrCheck()
            If ret < 0 Then
                Exit Sub
            End If

            ' lblMode.Text is the only marker of a new record; KousinKaisya and KaisyaWriteList
            ' read it again to choose insert over update.
            If lblMode.Text = "新規" Then
                FK01_WriteOpeLog("追加", "会社コード: " & txtCd.Text & ", 会社名: " & txtNm.Text)
                ret = InputNewKaisyaNendo()
                If ret < 0 Then
                    Exit Sub
                End If
            Else
                FK01_WriteOpeLog("修正", "会社コード: " & txtCd.Text & ", 会社名: " & txtNm.Text)
            End If

            ' The flag is set before RunWorkerAsync, so the Finally leaves the form disabled and
            ' the progress shown for the worker.
            blnSaiKenKa = True
            ' No argument is passed; KousinKaisya reads the screen values itself through Invoke.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'プログレスバー非表示
            If blnSaiKenKa = False Then '非同期再検課以外は本処理で後処理する。
                ' Restores the form on every path that did not start the worker, including
                ' validation failure and a cancelled year dialog.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    '***************************************************************** 
    '機能：「取消」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：入力および表示クリア
    '***************************************************************** 
    Protected Overrides Sub SubF6Syori()
        ' Clears the screen back to the code-entry step; confirmation is asked only while F5 is
        ' usable, meaning unsaved input may exist.
        Dim strMsg As String = ""
        Try

            ' Answering No returns focus to the company name and keeps the input; the Finally
            ' still re-enables the form.
            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？", "会社登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    Me.ActiveControl = txtNm
                    Exit Sub
                End If
            End If

            ' InitContorl empties the panel and unlocks txtCd, and Init mode then turns the button
            ' row off again.
            InitContorl()
            Me.ActiveControl = txtCd

            '遷移
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' These run on every path, also undoing any wait state left by an earlier step.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************** 
    '機能：「xxx」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「xxx」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF7Syori()

    End Sub

    '***************************************************************** 
    '機能：「xxx」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「xxx」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF8Syori()

    End Sub

    '***************************************************************** 
    '機能：「削除」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「削除」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF9Syori()

        ' Deletes the shown company at once through m_clsKaisya.FncDelete, with no transaction
        ' opened by this form.
        Dim strMsg As String = ""
        Try

            ' The warning says the company's other data stays behind; No returns focus to the name
            ' box and changes nothing.
            If MessageBox.Show("削除するとこの会社は使えません。この会社のデータは残るので今後同じコードで登録した場合、不具合が起こる可能性があります削除してもよろしいですか？", "会社登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm
                Exit Sub
            End If

            ' The log entry is written before the delete, so it also appears when the delete then
            ' fails.
            FK01_WriteOpeLog("削除", "会社コード: " & txtCd.Text & ", 会社名: " & txtNm.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' On failure, FncDelete's message lands in strMsg and is shown by the Finally, and the
            ' screen keeps the record.
            If m_clsKaisya.FncDelete(txtCd.Text, True, strMsg) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' After a successful delete the form goes back to the empty code-entry step.
            InitContorl()
            Me.ActiveControl = txtCd
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' These run on every path, so an early Exit Sub from a failed delete still leaves the
            ' form usable.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************** 
    '機能：「xxx」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「xxx」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF10Syori()

    End Sub

    '***************************************************************** 
    '機能：「xxx」実行時処理 
    '引数：なし 
    '戻値：なし 
    '機能説明：初期表示のボタン行に存在する「xxx」実行時の処理を定義します。 
    '***************************************************************** 
    Protected Overrides Sub SubF11Syori()

    End Sub

#Region "コードが変更された時の挙動"

    'ドロップダウン表示時は会社一覧を表示する
    Private Sub txtCd_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtCd.DropDownOpening
        ' The built-in drop-down is always cancelled; when the code is still editable, the list
        ' dialog is opened instead by simulating F4.
        If txtCd.ReadOnly = False Then

            Dim ke As System.Windows.Forms.KeyEventArgs
            ke = New System.Windows.Forms.KeyEventArgs(Keys.F4)

            ' A synthetic KeyEventArgs for F4 sends the drop-down button through the same
            ' list-dialog path as the keyboard.
            Call txtCd_KeyDown(txtCd, ke)
            e.Cancel = True

        Else
            ' Once a record is loaded, txtCd is read-only, so the drop-down does nothing.
            e.Cancel = True

        End If
    End Sub

    'コード入力時のキー操作(Enter/Space/F4で会社一覧を表示する)
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown

        ' Key handling applies only before a record is loaded; a read-only code box ignores these
        ' keys.
        If txtCd.ReadOnly = False Then


            Dim frmIchiran2 As CompanyListForm


            ' Enter with text only moves focus, and txtCd_Validated then looks the code up; Enter
            ' on an empty box opens the list first.
            Select Case e.KeyCode
                Case Keys.Enter

                    ' Exit Select skips the list dialog, so a typed code is never overwritten by a
                    ' selection.
                    If txtCd.Text <> "" Then
                        Me.SelectNextControl(txtCd, True, True, True, True)
                        Exit Select
                    End If

                    '一覧表示

                    'ガイド起動

                    frmIchiran2 = New CompanyListForm

                    Dim xret As System.Windows.Forms.DialogResult
                    ' The list runs modally; on OK its m_SelCd is copied into txtCd before the
                    ' dialog is disposed.
                    xret = frmIchiran2.ShowDialog(Me)
                    If xret = Windows.Forms.DialogResult.OK Then
                        '選択されたデータをテキストボックスに反映
                        txtCd.Text = frmIchiran2.m_SelCd
                    End If
                    frmIchiran2.Dispose()
                    frmIchiran2 = Nothing

                    ' On cancel focus stays in txtCd; on OK focus moves on, which triggers the
                    ' lookup of the chosen code.
                    If xret <> Windows.Forms.DialogResult.OK Then
                        Exit Select
                    End If

                    Me.SelectNextControl(txtCd, True, True, True, True)



                ' Space and F4 always open the list, even when txtCd already holds text.
                Case Keys.Space, Keys.F4

                    '一覧表示

                    'ガイド起動
                    frmIchiran2 = New CompanyListForm

                    Dim xret As System.Windows.Forms.DialogResult
                    xret = frmIchiran2.ShowDialog(Me)
                    If xret = Windows.Forms.DialogResult.OK Then
                        '選択されたデータをテキストボックスに反映
                        txtCd.Text = frmIchiran2.m_SelCd
                    End If
                    frmIchiran2.Dispose()
                    frmIchiran2 = Nothing

                    If xret <> Windows.Forms.DialogResult.OK Then
                        Exit Select
                    End If

                    Me.SelectNextControl(txtCd, True, True, True, True)


            End Select
        End If

    End Sub

    'コード確定時、会社情報を取得して画面に表示する
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        ' Looks the entered code up and switches the panel into add or edit mode; the Finally
        ' always re-enables the form.
        Dim strMsg As String = ""
        Try

            ' An empty code does nothing, so tabbing through an empty box opens no panel.
            If txtCd.Text = "" Then
                Exit Sub
            End If

            ' A read-only code means a record is already shown; focus just goes to the name
            ' without another lookup.
            If txtCd.ReadOnly = True Then
                Me.ActiveControl = txtNm
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '編集不可の場合、フォーカス設定へ
            If txtCd.ReadOnly = True Then
                Exit Sub
            End If

            '会社情報取得
            Dim ret As Integer
            Dim soukai As New CompanyRepository.CompanyRecord()
            ' GetOneKaisya fills soukai; a negative result is a failure reported through strMsg,
            ' 15 means not found, and any other value is treated as an existing company.
            ret = m_clsKaisya.GetOneKaisya(txtCd.Text, soukai, strMsg)
            ' On failure the Finally shows strMsg and re-enables the form, while txtCd stays
            ' editable.
            If ret < 0 Then
                Exit Sub
            ElseIf ret = 15 Then
                '新規の場合

                lblMode.Visible = True
                ' Locking the code prevents a new company's key from being changed after the
                ' lookup; FncErrCheck then skips its duplicate check.
                txtCd.ReadOnly = True
                btnHanbNdo.Enabled = False  '販売年度情報ボタン非活性化
                pnlKobetuBody.Enabled = True '個別オブジェクト活性化

                Me.Enabled = True
                Me.Cursor = Cursors.Default
                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm                    'ロードしたデータの先頭へ
                SubChangeMode(MyMode.KobetuAdd)


            Else
                '編集の場合
                pnlKobetuBody.Visible = True
                btnHanbNdo.Enabled = True  '販売年度情報ボタン活性化

                ' Edit mode: lblMode.Text becomes "修正", which makes F5 update and lets
                ' txtCd_ModifiedChanged react to edits.
                lblMode.Text = "修正"
                lblMode.BackColor = gcolorModeEdt
                lblMode.Visible = True
                txtCd.ReadOnly = True
                txtNm.Text = Trim(soukai.Name)
                txtRm.Text = Trim(soukai.ShortName)
                txtKm.Text = Trim(soukai.Kana)
                txtPostNo.Text = Trim(soukai.POST_NO)
                txtAdr1.Text = Trim(soukai.ADR1)
                txtAdr2.Text = Trim(soukai.ADR2)
                txtTelno.Text = Trim(soukai.TELNO)
                txtFaxno.Text = Trim(soukai.FAXNO)
                txtMail.Text = Trim(soukai.MAIL)
                txtUrl.Text = Trim(soukai.URL)
                txtTaxInvoiceNo.Text = Trim(soukai.TAXINVOICE_NO)
                txtKozaCd.Text = Trim(soukai.KOZA_CD)
                ' CdCheck is run after setting the account code so txtKozaCd can refresh whatever
                ' depends on the loaded code.
                txtKozaCd.CdCheck()

                lblMntYmd.Text = soukai.MNT_YMD
                lblInpman.Text = soukai.INPMAN
                ' The counter is shown with the suffix "回", e.g. 3 becomes "3回"; KousinKaisya
                ' strips the suffix and sends the number back on update.
                lblCnter.Text = CStr(soukai.CNTER) & "回"

                '再取得後Modify系を初期化
                Call InitModified()

                Me.Enabled = True
                Me.Cursor = Cursors.Default
                pnlKobetuBody.Visible = True
                ' Focus moves to the name before the mode switch, so the user can start editing
                ' the loaded values.
                Me.ActiveControl = txtNm
                SubChangeMode(MyMode.KobetuEdit)

            End If

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    '---------------------------------------------------------------
    '機能      :その他関数
    '
    'パラメータ:なし
    '
    '戻り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
#Region "その他関数"

    '---------------------------------------------------------------
    '機能      :変更フラグ初期化
    '
    'パラメータ:なし
    '
    '戻り値    :なし
    '
    '機能説明  :個別入力欄の各項目の変更フラグを初期化する
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub InitModified()

        ' Clears Modified on each Gc editor directly inside pnlKobetuBody, so values set by code
        ' don't count as user changes; controls in nested containers are not visited.
        For Each objcontrol As Control In pnlKobetuBody.Controls

            Select Case True
                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcTextBox
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcTextBox).Modified = False

                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcNumber
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcNumber).Modified = False

                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcDateTime
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcDateTime).Modified = False

                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcComboBox
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcComboBox).Modified = False

                Case Else

            End Select

        Next
    End Sub

    '---------------------------------------------------------------
    '機能      :入力値チェック関数
    '
    'パラメータ:なし
    '
    '戻り値    :状態(0:正常 -255:Exception)
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Function FncErrCheck() As Integer

        ' Returns 0 when the input can be saved; otherwise it shows the reason, focuses the
        ' offending box and returns -255.
        Dim strMsg As String = ""
        ' Preset to -255 so every Exit Function and every exception reports failure; only the
        ' final Return gives 0.
        FncErrCheck = -255

        Dim ret As Integer
        Dim typData As New CompanyRepository.CompanyRecord
        Try

            ' The duplicate check runs only while txtCd is editable; both lookup branches in
            ' txtCd_Validated lock the code, so it is skipped after a lookup.
            If txtCd.ReadOnly = False Then

                'ReadOnly = Falseは新規の場合
                '一意キー項目チェック
                ret = m_clsKaisya.GetOneKaisya(txtCd.Text, typData, strMsg)
                ' A lookup result of 0 means the code already exists in the table; the message
                ' suggests reopening the screen in case another terminal added it.
                If ret < 0 Then
                    Exit Function
                ElseIf ret = 0 Then
                    strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine _
                           & "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine _
                           & "画面に同じｺｰﾄﾞの会社が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine _
                           & "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    Exit Function
                End If
            End If

            '会社名チェック
            If Trim(txtNm.Text) = "" Then
                strMsg = "会社名を入力して下さい。"
                Me.ActiveControl = txtNm
                Exit Function
            End If
            ' Name and short name are both required; kana, address and the other fields may be
            ' empty.
            If Trim(txtRm.Text) = "" Then
                strMsg = "会社略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Function
            End If

            ' Return inside Try still passes through Finally, but strMsg is empty here, so no
            ' message is shown.
            Return 0

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' The form is re-enabled before the message box, so the dialog appears over a usable
            ' form.
            If strMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '---------------------------------------------------------------
    '機能      :会社情報更新関数
    '
    'パラメータ:なし
    '
    '戻り値    :状態(0:正常 -255:Exception)
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Function KousinKaisya() As Integer

        ' Runs on the background worker and returns 0 on success or -255 on any failure, which
        ' RunWorkerCompleted uses to choose its path.
        Dim strMsg As String = ""
        Dim ret As Integer
        Dim writeList As New List(Of CompanyRepository.CompanyRecord)
        Dim typData As New CompanyRepository.CompanyRecord
        ' Preset to -255; only a successful KaisyaWriteList sets it to 0.
        KousinKaisya = -255

        Try

            ' Initialize is run before the controls are read, so any field not assigned below
            ' keeps its initialised value.
            typData.Initialize()
            ' This runs on the worker thread, so the controls are read on the screen's thread.
            Me.Invoke(New MethodInvoker(Sub()
            ' Invoke blocks until the lambda has run on the screen thread, and the lambda writes
            ' to the captured typData, so the values are ready on the next line.
            If lblMode.Text = "新規" Then
                typData.KousinSiji = MstDef.defKousin.Add
            Else
                typData.KousinSiji = MstDef.defKousin.Upd
            End If
            typData.Code = txtCd.Text
            typData.Name = Trim(txtNm.Text)
            typData.ShortName = Trim(txtRm.Text)
            typData.Kana = Trim(txtKm.Text)
            typData.POST_NO = Trim(txtPostNo.Text)
            typData.ADR1 = Trim(txtAdr1.Text)
            typData.ADR2 = Trim(txtAdr2.Text)
            typData.TELNO = Trim(txtTelno.Text)
            typData.FAXNO = Trim(txtFaxno.Text)
            typData.MAIL = Trim(txtMail.Text)
            typData.URL = Trim(txtUrl.Text)
            typData.TAXINVOICE_NO = Trim(txtTaxInvoiceNo.Text)
            typData.KOZA_CD = Trim(txtKozaCd.Text)
            typData.INPMAN = gstrInpMan
            ' The counter label is parsed back to a number; a fresh screen shows "0回", which gives
            ' 0 for a new company.
            typData.CNTER = CInt(Replace(lblCnter.Text, "回", ""))
                                        End Sub))

            ' The list holds a single record here, but KaisyaWriteList accepts any mix of add,
            ' update and delete entries.
            writeList.Add(typData)

            ' On failure PO_ErrMsg fills strMsg, which the Finally shows.
            ret = KaisyaWriteList(writeList, strMsg)
            If ret < 0 Then
                Exit Function
            End If
            KousinKaisya = 0

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                ' The message box is marshalled to the screen thread because this function runs on
                ' the worker.
                Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
            End If
        End Try
    End Function

    '---------------------------------------------------------------
    '機能      :書込み処理
    '
    'パラメータ:PI_WriteData [I/ ] - 登録データ ,PO_ErrMsg [ /O] - エラーメッセージ
    '
    '戻り値    :状態(0:正常 -255:Exception)
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Function KaisyaWriteList(ByRef PI_WriteData As List(Of CompanyRepository.CompanyRecord) _
                                        , ByRef PO_ErrMsg As String) As Integer

        ' Tells the Finally whether a transaction is open and must be rolled back.
        Dim blnTrans As Boolean
        Dim i As Integer
        Dim ret As Integer                                          '戻値
        Dim typData As CompanyRepository.CompanyRecord

        ' Preset to -255 so every Exit Function inside the Try ends with a rollback in the
        ' Finally.
        KaisyaWriteList = -255
        Try

            PO_ErrMsg = ""

            ' Nothing or an empty list counts as success and starts no transaction.
            If PI_WriteData Is Nothing Then Return 0
            If PI_WriteData.Count = 0 Then Return 0

            'トランザクションの開始
            If m_clsKaisya.Database.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnTrans = True

            'テーブルコントロールの更新
            For i = 0 To PI_WriteData.Count - 1
                ' Each record is handled by its KousinSiji; values other than Del, Add and Upd are
                ' skipped without error.
                typData = PI_WriteData(i)
                ' The False argument goes to each repository call made inside this transaction;
                ' any non-zero result stops the loop and leads to a rollback.
                Select Case typData.KousinSiji
                    Case MstDef.defKousin.Del
                        ret = m_clsKaisya.FncDelete(typData.Code, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        ret = m_clsKaisya.FncInsert(typData, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        ret = m_clsKaisya.FncUpdate(typData, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            '新規の場合は標準の販売年度を登録する（画面の値は画面のスレッドで読む）
            Dim blnNew As Boolean
            Dim strCd As String = ""
            ' Screen values are read through Invoke because this runs on the worker thread;
            ' lblMode cannot change meanwhile since the form is disabled.
            Me.Invoke(New MethodInvoker(Sub()
                                            blnNew = (lblMode.Text = "新規")
                                            strCd = txtCd.Text
                                        End Sub))
            If blnNew Then
                ' m_usrHanb is reset by InputNewKaisyaNendo just before NewCompanyYearForm is
                ' shown, and is inserted under the new company code in the same transaction.
                ret = m_clsHanbNdo.FncInsert(m_usrHanb, False, PO_ErrMsg, strCd)
                If ret < 0 Then
                    Exit Function
                End If
            End If

            '終了
            m_clsKaisya.Database.Commit()
            ' Clearing the flag after the commit keeps the Finally from rolling back committed
            ' work.
            blnTrans = False
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                      & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                      & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' The function result is still -255 on every failure path, so any open transaction is
            ' rolled back there, exceptions included.
            If KaisyaWriteList <> 0 And blnTrans = True Then
                m_clsKaisya.Database.RollBack()
                blnTrans = False
            End If
        End Try
    End Function

    '---------------------------------------------------------------
    '機能      :初期化処理
    '
    'パラメータ:なし
    '
    '戻り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub InitContorl()

        ' Resets to the new-record state: lblMode.Text "新規" is what later makes F5 insert rather
        ' than update.
        lblMode.Text = "新規"
        lblMode.BackColor = gcolorModeNew
        lblMode.Visible = False

        pnlKobetuBody.Visible = False
        ' Empties each Gc editor directly inside pnlKobetuBody: text is blanked, numbers set to
        ' zero, and combo boxes moved to their first item or to no selection when empty.
        For Each objcontrol As Control In pnlKobetuBody.Controls

            Select Case True
                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcTextBox
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcTextBox).Text = ""

                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcNumber
                    DirectCast(objcontrol, GrapeCity.Win.Editors.GcNumber).Value = Decimal.Zero

                Case TypeOf objcontrol Is GrapeCity.Win.Editors.GcComboBox

                    If DirectCast(objcontrol, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                        DirectCast(objcontrol, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                    Else
                        DirectCast(objcontrol, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                    End If

            End Select

        Next

        ' The code box is cleared and unlocked so a new lookup can start.
        txtCd.Text = ""
        txtCd.ReadOnly = False

        lblMntYmd.Text = ""
        lblInpman.Text = ""
        ' "0回" keeps the counter parse in KousinKaisya valid, giving 0 for a new company.
        lblCnter.Text = "0回"


        '再取得後Modify系を初期化
        Call InitModified()

    End Sub

#End Region

    '---------------------------------------------------------------
    '機能      :入力項目が変更された時の挙動
    '
    'パラメータ:sender [I/ ] -  ,e [I/ ] - 
    '
    '戻り値    :
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles txtNm.ModifiedChanged, txtRm.ModifiedChanged, txtKm.ModifiedChanged, txtPostNo.ModifiedChanged _
        , txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtTelno.ModifiedChanged, txtFaxno.ModifiedChanged, txtMail.ModifiedChanged, txtUrl.ModifiedChanged _
        , txtTaxInvoiceNo.ModifiedChanged, txtKozaCd.ModifiedChanged

        ' Only edit mode reacts; in add mode F5 is already usable and edits don't change the
        ' button row.
        If lblMode.Text = "修正" Then

            Select Case True
                Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                    If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)

                Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                    If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)

                Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                    If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)

                Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                    If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)

            End Select

        End If
    End Sub

    '---------------------------------------------------------------
    '機能      :非同期処理
    '
    'パラメータ:sender [I/ ] - DoWorkイベント ,e [I/ ] - Argument(登録データ)
    '
    '戻り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' Wraps KousinKaisya for the worker and passes its result back through e.Result.
        Try

            ' Set before the call so any exception, which is swallowed below, still reports -255
            ' to RunWorkerCompleted.
            e.Result = -255

            Dim ret As Integer = -255     '戻値

            ' All control access inside KousinKaisya goes through Invoke, which is why it can be
            ' called from this thread.
            ret = KousinKaisya()
            e.Result = ret

        Catch ex As Exception

        End Try

    End Sub

    '---------------------------------------------------------------
    '機能      :ＢＧWorker経過報告
    '
    'パラメータ:sender [I/ ] - DoWorkイベント, e [I/ ] - 経過パラメータ(仕掛カウンタ)
    '
    '戻り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    '---------------------------------------------------------------
    '機能      :非同期完了後
    '
    'パラメータ:sender [I/ ] - RunWorkerCompletedイベント, e [I/ ] - 処理結果
    '
    '戻り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '---------------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        ' Runs on the screen thread after the worker ends, whether the save succeeded or not.
        Dim strMsg As String = ""
        Try

            ' A -255 result means the save failed; the form handle goes to FK01_FncToTopGamenEx.
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, strMsg)
            Else

                ' On success the wait state is lifted and the modified flags are cleared before
                ' reloading.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

                '再取得後Modify系を初期化
                Call InitModified()

                ' Init turns off the buttons first; the reload below then switches into edit mode
                ' again if the lookup succeeds.
                Call SubChangeMode(MyMode.Init)
                txtCd.ReadOnly = False
                Me.ActiveControl = txtCd
                ' Unlocking txtCd and calling its Validated handler re-reads the same code, so the
                ' screen shows the stored values and the new counter.
                txtCd_Validated(Nothing, Nothing)


            End If


        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' Runs on both paths, so the form is never left disabled after the worker ends.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Copies the company name into the short name when the short name is empty, so the short-name
    ''' check in FncErrCheck usually passes.
    ''' </summary>
    Private Sub txtNm_Validated(sender As System.Object, e As System.EventArgs) Handles txtNm.Validated
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm.Text
        End If
    End Sub

    ''' <summary>
    ''' Opens SalesYearForm modally for the code in txtCd, after writing an operation log entry.
    ''' </summary>
    Private Sub btnHanbNdo_Click(sender As System.Object, e As System.EventArgs) Handles btnHanbNdo.Click

        Me.Cursor = Cursors.WaitCursor

        'FKログ
        FK01_WriteOpeLog("表示", "販売年度情報, 会社コード: " & txtCd.Text)

        Dim frm As New SalesYearForm
        ' m_frm002disp stays True only while the sales-year dialog is open and is reset when it
        ' closes.
        m_frm002disp = True
        frm.m_kaisyaCd = txtCd.Text
        frm.ShowDialog(Me)
        m_frm002disp = False
        frm.Dispose()
        Me.Cursor = Cursors.Default

    End Sub

    '新会社の初期販売年度を登録する
    Private Function InputNewKaisyaNendo() As Integer

        ' Returns 0 when the user confirms the first sales year, -100 on cancel and -255 on an
        ' exception; SubF5Syori stops the save on any negative value.
        Dim frm As NewCompanyYearForm = Nothing
        Dim strMsg As String = ""
        ' Preset to -255 so an exception before the dialog returns reports failure.
        InputNewKaisyaNendo = -255
        Try

            '編集画面表示
            frm = New NewCompanyYearForm
            ' m_usrHanb is reset before the dialog opens; KaisyaWriteList later inserts it for a
            ' new company.
            m_usrHanb.Initialize()


            ' Any result other than OK, including closing the dialog, counts as cancel.
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                InputNewKaisyaNendo = 0
            Else
                InputNewKaisyaNendo = -100
            End If

            Exit Function

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                   & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "会社登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

End Class
