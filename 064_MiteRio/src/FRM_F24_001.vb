' ----------------------------------------------------------------------------------------------------
'　プログラム概要：（画面）大臣仕訳作成
'
'  接頭語：F24
'  Written from its callers: MDL_Main creates it (DialogResult Abort = not shown) and JournalWorkModule
'  reads the conditions it sets (g_nOutKbn, g_nSyutuKjn, VoucherDateFrom/To, g_n*TenkiKbn, the four
'  compound flags and summary kinds, g_sSiwakeTxt_FullPath) before SiwakeProc.
' ----------------------------------------------------------------------------------------------------
Option Explicit On
Option Strict On

Public Class FRM_F24_001
    Inherits FRM_COM01_001

    ' メッセージタイトル用の、画面の名称
    Private Const C_GAMEN_NAME As String = "大臣仕訳作成"
    ' 仕訳テキストの既定ファイル名（後ろにサーバー日時を付ける）
    Private Const C_SIWAKETXT_FILETITLE As String = "大臣仕訳データ"

    ''' <summary>
    ''' Any failure here, whether a missing permission or an exception, sets DialogResult to Abort
    ''' in Finally after the message is shown, which tells the caller not to run the form.
    ''' </summary>
    Public Sub New()
        Dim strErrMsg As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try
            Me.Text = lblFrmTitle.Text

            ' 起動権限をチェックする
            If Not FK01.FK01_Kengen_CanExecute(-1) Then
                strErrMsg = "大臣仕訳作成の実行権限がありません。"
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_F24_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            ' DBへの更新系SQLを実行する前に必ず実行する
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                btnF5.Enabled = False
                Exit Sub
            End If

            ' 初期値：JournalWorkModule の既定値を画面に出す
            radOutKbn_Mi.Checked = (g_nOutKbn = genmOutKbn.Unissued)
            radOutKbn_Sumi.Checked = (g_nOutKbn = genmOutKbn.Sumi)
            radSyutuKjn_Den.Checked = (g_nSyutuKjn = genmSyutuKjn.Voucher)
            radSyutuKjn_Sime.Checked = (g_nSyutuKjn = genmSyutuKjn.Sime)
            ' The enum value is used directly as SelectedIndex, so the combo items must be listed
            ' in the same order as the genmTenkiKbn and genmTekiyou values.
            cboUriTenkiKbn.SelectedIndex = CInt(g_nUriTenkiKbn)
            cboNykTenkiKbn.SelectedIndex = CInt(g_nNykTenkiKbn)
            cboSirTenkiKbn.SelectedIndex = CInt(g_nSirTenkiKbn)
            cboShaTenkiKbn.SelectedIndex = CInt(g_nShaTenkiKbn)
            cboUriTekiyou.SelectedIndex = CInt(g_nUriTekiyou)
            cboNykTekiyou.SelectedIndex = CInt(DepositDescriptionMode)
            cboSirTekiyou.SelectedIndex = CInt(PurchaseRemark)
            cboShaTekiyou.SelectedIndex = CInt(PayableRemark)
            chkUriFukugou.Checked = g_bUriFukugou
            chkNykFukugou.Checked = ReceiptCombined
            chkSirFukugou.Checked = PurchaseCombined
            chkShaFukugou.Checked = PayableCombined

            ' Both ends of the period start as the server's date. SubMakeSiwakeTxt later compares
            ' these texts as strings.
            Dim sSvrYmd As String = FK01.gcnnMain.GetSvrTime(True)
            txtDenYmd_Fr.Text = sSvrYmd
            txtDenYmd_To.Text = sSvrYmd
            ' The server time is parsed as "yyyy/MM/dd HH:mm:ss" and reformatted as "yyMMdd_HHmm".
            ' Seconds are dropped, so two runs in the same minute get the same name. A server
            ' string in any other format throws and lands in Catch.
            txtFilePath.Text = IO.Path.Combine(FK01.gstrMyTmpDirNm, C_SIWAKETXT_FILETITLE & "_" &
                Date.ParseExact(FK01.gcnnMain.GetSvrTime(False), "yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture).ToString("yyMMdd_HHmm", Globalization.CultureInfo.InvariantCulture) & ".txt")

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 締日基準は開始日だけを使うので、終了日を隠す。
    ''' </summary>
    Private Sub radSyutuKjn_CheckedChanged(sender As Object, e As EventArgs) Handles radSyutuKjn_Den.CheckedChanged, radSyutuKjn_Sime.CheckedChanged
        ' Both radios share this handler, so it runs on every check and uncheck. Reading
        ' radSyutuKjn_Den directly gives the same result either way.
        lblKara.Visible = radSyutuKjn_Den.Checked
        txtDenYmd_To.Visible = radSyutuKjn_Den.Checked
    End Sub

    ''' <summary>
    ''' 「出力なし」の伝票種類は複合仕訳のチェックを外して隠す。
    ''' </summary>
    Private Sub cboTenkiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUriTenkiKbn.SelectedIndexChanged, cboNykTenkiKbn.SelectedIndexChanged, cboSirTenkiKbn.SelectedIndexChanged, cboShaTenkiKbn.SelectedIndexChanged
        For Each pair As Tuple(Of ComboBox, CheckBox) In New Tuple(Of ComboBox, CheckBox)() {
                Tuple.Create(cboUriTenkiKbn, chkUriFukugou), Tuple.Create(cboNykTenkiKbn, chkNykFukugou),
                Tuple.Create(cboSirTenkiKbn, chkSirFukugou), Tuple.Create(cboShaTenkiKbn, chkShaFukugou)}
            ' This also covers index -1. Unchecking before hiding means a hidden box can never
            ' carry True into the compound-flag globals.
            If pair.Item1.SelectedIndex <= CInt(genmTenkiKbn.None) Then
                pair.Item2.Checked = False
                pair.Item2.Visible = False
            Else
                pair.Item2.Visible = True
            End If
        Next
    End Sub

    ' F5：仕訳作成
    Protected Overrides Sub SubF5Syori()
        SubMakeSiwakeTxt()
    End Sub

    ''' <summary>
    ''' 画面の条件を JournalWorkModule に渡し、SiwakeProc で仕訳テキストを作成する。
    ''' </summary>
    Public Sub SubMakeSiwakeTxt()
        Dim strErrMsg As String = ""
        Dim ctl As Control = Nothing
        Try
            ' The form is disabled for the whole run and re-enabled in Finally, so every exit
            ' path, including Exit Try, restores it.
            Me.Enabled = False

            ' 条件チェック
            If txtDenYmd_Fr.Text = "" Then
                ctl = txtDenYmd_Fr
                strErrMsg = "出力期間を入力して下さい。"
                Exit Try
            End If
            If radSyutuKjn_Den.Checked Then
                If txtDenYmd_To.Text = "" Then
                    ctl = txtDenYmd_To
                    strErrMsg = "出力期間を入力して下さい。"
                    Exit Try
                ElseIf txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                    ctl = txtDenYmd_To
                    strErrMsg = "出力期間の範囲指定が不正です。"
                    Exit Try
                End If
            End If
            ' Index 0 and the no-selection index -1 both count as no output, so at least one of
            ' the four kinds must select an output type.
            If cboUriTenkiKbn.SelectedIndex <= 0 AndAlso cboNykTenkiKbn.SelectedIndex <= 0 _
                    AndAlso cboSirTenkiKbn.SelectedIndex <= 0 AndAlso cboShaTenkiKbn.SelectedIndex <= 0 Then
                ctl = cboUriTenkiKbn
                strErrMsg = "転記種類が全て「出力なし」になっています。"
                Exit Try
            End If
            If txtFilePath.Text.Trim = "" Then
                ctl = txtFilePath
                strErrMsg = "出力ファイルを入力して下さい。"
                Exit Try
            End If

            ' 条件を JournalWorkModule に渡す
            g_nOutKbn = If(radOutKbn_Sumi.Checked, genmOutKbn.Sumi, genmOutKbn.Unissued)
            g_nSyutuKjn = If(radSyutuKjn_Sime.Checked, genmSyutuKjn.Sime, genmSyutuKjn.Voucher)
            VoucherDateFrom = txtDenYmd_Fr.Text
            ' 締日基準は開始日だけを渡す
            VoucherDateTo = If(g_nSyutuKjn = genmSyutuKjn.Voucher, txtDenYmd_To.Text, "")
            ' Math.Max turns a missing selection (-1) into 0 before the cast, so the global never
            ' holds -1.
            g_nUriTenkiKbn = CType(Math.Max(cboUriTenkiKbn.SelectedIndex, 0), genmTenkiKbn)
            g_nNykTenkiKbn = CType(Math.Max(cboNykTenkiKbn.SelectedIndex, 0), genmTenkiKbn)
            g_nSirTenkiKbn = CType(Math.Max(cboSirTenkiKbn.SelectedIndex, 0), genmTenkiKbn)
            g_nShaTenkiKbn = CType(Math.Max(cboShaTenkiKbn.SelectedIndex, 0), genmTenkiKbn)
            g_bUriFukugou = chkUriFukugou.Checked
            ReceiptCombined = chkNykFukugou.Checked
            PurchaseCombined = chkSirFukugou.Checked
            PayableCombined = chkShaFukugou.Checked
            g_nUriTekiyou = CType(Math.Max(cboUriTekiyou.SelectedIndex, 0), genmTekiyou)
            DepositDescriptionMode = CType(Math.Max(cboNykTekiyou.SelectedIndex, 0), genmTekiyou)
            PurchaseRemark = CType(Math.Max(cboSirTekiyou.SelectedIndex, 0), genmTekiyou)
            PayableRemark = CType(Math.Max(cboShaTekiyou.SelectedIndex, 0), genmTekiyou)
            g_sSiwakeTxt_FullPath = txtFilePath.Text.Trim

            ' The log records the output class, the period and the four transfer kinds, with the
            ' kinds written as numeric values separated by slashes.
            FK01.FK01_WriteOpeLog("実行", "出力区分: " & CInt(g_nOutKbn) & ", 出力期間: " & VoucherDateFrom & " ～ " & VoucherDateTo &
                                  ", 転記種類: " & CInt(g_nUriTenkiKbn) & "/" & CInt(g_nNykTenkiKbn) & "/" & CInt(g_nSirTenkiKbn) & "/" & CInt(g_nShaTenkiKbn))

            ' A nonzero result leaves through Exit Try with SiwakeProc's message in strErrMsg, so
            ' the completion message is skipped and the error is shown instead.
            If SiwakeProc(Me, FK01.gcnnMain.GetSvrTime(False), strErrMsg) <> 0 Then
                Exit Try
            End If

            ' g_SiwakeByKessan は添字1から使うので、ファイル数は Length - 1
            MessageBox.Show("仕訳作成処理を完了しました。" & ControlChars.NewLine &
                            "（作成したファイルの数は " & CStr(g_SiwakeByKessan.Length - 1) & " です。）",
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            ' Focus is set after Me.Enabled is restored, because a control on a disabled form
            ' cannot take focus.
            If ctl IsNot Nothing Then ctl.Focus()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
