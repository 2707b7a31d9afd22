' ----------------------------------------------------------------------------------------------------
'　プログラム概要：（画面）弥生仕訳作成
'
'  接頭語：F21
' ----------------------------------------------------------------------------------------------------
Option Explicit On

''' <summary>
''' Journal-creation screen for the Yayoi import text. It takes the conditions that
''' JournalExportModule reads (output kind, date basis, period, posting kind, compound flag and
''' description per slip kind, the file to write) and runs SiwakeProc on F5.
''' </summary>
Public Class FRM_F21_001
    Inherits FRM_COM01_001

    ' メッセージタイトル用の画面名称
    Private Const C_GAMEN_NAME As String = C_MSGBOX_TITLE
    ' 既定の仕訳テキストファイル名
    Private Const C_SIWAKETXT_FILENAME As String = "siwake.txt"

    ''' <summary>
    ''' The permission check runs with -1; a missing permission or an exception is reported and the
    ''' dialog result is set to Abort.
    ''' </summary>
    Public Sub New()
        Dim strErrMsg As String = ""

        InitializeComponent()

        Try
            Me.Text = lblFrmTitle.Text
            ' 起動権限をチェックする
            If Not FK01.FK01_Kengen_CanExecute(-1) Then
                strErrMsg = C_GAMEN_NAME & "の実行権限がありません。"
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
        End Try
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = DialogResult.Abort
        End If
    End Sub

    Private Sub FRM_F21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strPath As String = ""

        ' If the active program cannot be registered, the form closes before any control is
        ' initialised.
        If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        ' 実行（F5）と終了（F12）のほかは使わない
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            ' Only F5 (run) and F12 (close) stay usable.
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next

        ' 初期値：未転記分、伝票日付、全伝票種類を伝票転記、摘要はデータNo
        radOutKbn_Mi.Checked = True
        ' The handlers listen to Click, not CheckedChanged, so setting Checked alone would not
        ' update the globals; each handler is called directly after setting the radio.
        radOutKbn_Click(radOutKbn_Mi, EventArgs.Empty)
        radSyutuKjn_Den.Checked = True
        radSyutuKjn_Click(radSyutuKjn_Den, EventArgs.Empty)
        For Each rad As Ctl_ColorRadio In New Ctl_ColorRadio() {radUriTenkiKbn_Denpyo, radNykTenkiKbn_Denpyo, radSirTenkiKbn_Denpyo, radShaTenkiKbn_Denpyo}
            rad.Checked = True
            radTenkiKbn_Click(rad, EventArgs.Empty)
        Next
        ' All four slip kinds start with the data-No description; sales is kept in a global, the
        ' other three in properties.
        g_nUriTekiyou = genmTekiyou.DataNo
        ReceiptDescription = genmTekiyou.DataNo
        PurchaseDescription = genmTekiyou.DataNo
        PaymentDescription = genmTekiyou.DataNo

        ' The default destination is siwake.txt in the user's temporary directory, as built by
        ' Com05_PathBuild.
        Com05.Com05_PathBuild(FK01.gstrMyTmpDirNm, C_SIWAKETXT_FILENAME, strPath)
        txtFullPath.Text = strPath
    End Sub

    Private Sub radOutKbn_Click(sender As Object, e As EventArgs) Handles radOutKbn_Mi.Click, radOutKbn_Sumi.Click
        ' Any sender other than the 済 radio selects 未.
        If sender Is radOutKbn_Sumi Then
            g_nOutKbn = genmOutKbn.Sumi
        Else
            g_nOutKbn = genmOutKbn.Mi
        End If
    End Sub

    ''' <summary>
    ''' The closing-date basis uses only the From date, so the To field is hidden.
    ''' </summary>
    Private Sub radSyutuKjn_Click(sender As Object, e As EventArgs) Handles radSyutuKjn_Den.Click, radSyutuKjn_Sime.Click
        ' With the closing-date basis only the From date is entered; SubMakeSiwakeTxt later copies
        ' it into To before validation.
        If sender Is radSyutuKjn_Sime Then
            g_nSyutuKjn = genmSyutuKjn.Sime
        Else
            g_nSyutuKjn = genmSyutuKjn.Den
        End If
        lblKikan_Kara.Visible = (g_nSyutuKjn = genmSyutuKjn.Den)
        txtDenYmd_To.Visible = (g_nSyutuKjn = genmSyutuKjn.Den)
    End Sub

    Private Sub chkFukugou_CheckedChanged(sender As Object, e As EventArgs) Handles chkUriFukugou.CheckedChanged, chkNykFukugou.CheckedChanged, chkSirFukugou.CheckedChanged, chkShaFukugou.CheckedChanged
        ' Every change reads all four boxes, so the four compound flags always match the screen,
        ' including when radTenkiKbn_Click clears a box.
        g_bUriFukugou = chkUriFukugou.Checked
        ReceiptCombined = chkNykFukugou.Checked
        PurchaseCombined = chkSirFukugou.Checked
        PaymentCombined = chkShaFukugou.Checked
    End Sub

    ''' <summary>
    ''' The radio's name ends in the posting kind. The description button is usable only for
    ''' slip-by-slip posting, and no output clears and hides the compound check.
    ''' </summary>
    Private Sub radTenkiKbn_Click(sender As Object, e As EventArgs) Handles _
            radUriTenkiKbn_Denpyo.Click, radUriTenkiKbn_DayGrp.Click, radUriTenkiKbn_ToriskGrp.Click, radUriTenkiKbn_Gokei.Click, radUriTenkiKbn_None.Click,
            radNykTenkiKbn_Denpyo.Click, radNykTenkiKbn_DayGrp.Click, radNykTenkiKbn_ToriskGrp.Click, radNykTenkiKbn_Gokei.Click, radNykTenkiKbn_None.Click,
            radSirTenkiKbn_Denpyo.Click, radSirTenkiKbn_DayGrp.Click, radSirTenkiKbn_ToriskGrp.Click, radSirTenkiKbn_Gokei.Click, radSirTenkiKbn_None.Click,
            radShaTenkiKbn_Denpyo.Click, radShaTenkiKbn_DayGrp.Click, radShaTenkiKbn_ToriskGrp.Click, radShaTenkiKbn_Gokei.Click, radShaTenkiKbn_None.Click
        Dim sName As String = CType(sender, Control).Name
        ' The posting kind is the text after the first "_", e.g. "radNykTenkiKbn_DayGrp" →
        ' "DayGrp" → genmTenkiKbn.DayGrp; Enum.Parse throws if the suffix is not an enum name.
        Dim nKbn As genmTenkiKbn = CType([Enum].Parse(GetType(genmTenkiKbn), sName.Substring(sName.IndexOf("_") + 1)), genmTenkiKbn)
        Dim btn As Button
        Dim chk As Ctl_ColorCheck

        ' Characters 3–5 of the name pick the slip kind ("rad" + "Uri" …); anything other than
        ' Uri, Nyk or Sir is treated as Sha.
        Select Case sName.Substring(3, 3)
            Case "Uri"
                g_nUriTenkiKbn = nKbn : btn = btnUriTekiyou : chk = chkUriFukugou
            Case "Nyk"
                g_nNykTenkiKbn = nKbn : btn = btnNykTekiyou : chk = chkNykFukugou
            Case "Sir"
                g_nSirTenkiKbn = nKbn : btn = btnSirTekiyou : chk = chkSirFukugou
            Case Else
                g_nShaTenkiKbn = nKbn : btn = btnShaTekiyou : chk = chkShaFukugou
        End Select
        btn.Enabled = (nKbn = genmTenkiKbn.Denpyo)
        ' Unchecking raises chkFukugou_CheckedChanged, which clears the matching compound flag as
        ' well as hiding the box.
        If nKbn = genmTenkiKbn.None Then chk.Checked = False
        chk.Visible = (nKbn <> genmTenkiKbn.None)
    End Sub

    ''' <summary>
    ''' TekiyouSettingsForm reads the slip kind's name and current value from g_sDenBnrNm and
    ''' g_nTekiyou; the chosen value is copied back only on OK.
    ''' </summary>
    Private Sub btnTekiyou_Click(sender As Object, e As EventArgs) Handles btnUriTekiyou.Click, btnNykTekiyou.Click, btnSirTekiyou.Click, btnShaTekiyou.Click
        ' Select Case True runs the first Case whose condition is true, i.e. the button that was
        ' clicked.
        Select Case True
            Case sender Is btnUriTekiyou : g_sDenBnrNm = "売上" : g_nTekiyou = g_nUriTekiyou
            Case sender Is btnNykTekiyou : g_sDenBnrNm = "入金" : g_nTekiyou = ReceiptDescription
            Case sender Is btnSirTekiyou : g_sDenBnrNm = "仕入" : g_nTekiyou = PurchaseDescription
            Case Else : g_sDenBnrNm = "支払" : g_nTekiyou = PaymentDescription
        End Select
        Using f As New TekiyouSettingsForm
            ' Exit Sub inside Using still disposes the dialog; on any result other than OK the
            ' slip kind's description keeps its old value.
            If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End Using
        Select Case True
            Case sender Is btnUriTekiyou : g_nUriTekiyou = g_nTekiyou
            Case sender Is btnNykTekiyou : ReceiptDescription = g_nTekiyou
            Case sender Is btnSirTekiyou : PurchaseDescription = g_nTekiyou
            Case Else : PaymentDescription = g_nTekiyou
        End Select
    End Sub

    Protected Overrides Sub SubF5Syori()
        SubMakeSiwakeTxt()
    End Sub

    ''' <summary>
    ''' F5: checks the conditions, shows the destination and comment (FRM_F21_004), then writes
    ''' the journal file(s) through SiwakeProc.
    ''' </summary>
    Private Sub SubMakeSiwakeTxt()
        Dim strErrMsg As String = ""
        Dim ctl As Control = Nothing
        Dim nRet As Integer

        Try
            ' Copying From into To for the closing-date basis lets the To and range checks below
            ' pass for the single date.
            If g_nSyutuKjn = genmSyutuKjn.Sime Then
                txtDenYmd_To.Text = txtDenYmd_Fr.Text
            End If
            ' On failure ErrCheck_Joken fills ctl and strErrMsg; Exit Sub still runs the Finally,
            ' which focuses ctl and shows the message.
            If ErrCheck_Joken(ctl, strErrMsg) <> 0 Then
                Exit Sub
            End If

            g_sSiwakeTxt_FullPath = txtFullPath.Text.Trim()
            ' Cancelling the destination and comment dialog stops here, before any file is
            ' written.
            Using f As New FRM_F21_004
                f.txtFullPath.Text = g_sSiwakeTxt_FullPath
                If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            End Using

            VoucherDateFrom = txtDenYmd_Fr.Text
            ' For the closing-date basis the To date is passed as empty.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                VoucherDateTo = txtDenYmd_To.Text
            Else
                VoucherDateTo = ""
            End If
            ' The import file starts with the header line that carries the comment.
            g_bNeedTxtHeader = True

            FK01.FK01_WriteOpeLog("実行", VoucherDateFrom & " ～ " & VoucherDateTo & " " & g_sSiwakeTxt_FullPath)

            ' The form is disabled while SiwakeProc runs; the Finally re-enables it even after an
            ' exception.
            Me.Enabled = False
            ' SiwakeProc gets the server time; a non-zero result ends here, and the Finally shows
            ' any message it left in strErrMsg.
            nRet = SiwakeProc(Me, FK01.gcnnMain.GetSvrTime(False), strErrMsg)
            Me.Enabled = True
            If nRet <> 0 Then
                Exit Sub
            End If

            ' Split files are reported when the array length exceeds 2, and the count shown is
            ' Length − 1, e.g. a length of 4 reports 3 files.
            If g_SiwakeByKessan.Length > 2 Then
                MessageBox.Show("仕訳作成処理を完了しました。" & ControlChars.NewLine &
                                "（決算期が異なる仕訳が混在したため、ファイルを分けて作成しました。" & ControlChars.NewLine &
                                "　作成したファイルの総数は " & CStr(g_SiwakeByKessan.Length - 1) & " です。）",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("仕訳作成処理を完了しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            Me.Enabled = True
            If ctl IsNot Nothing Then ctl.Focus()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 条件のエラーチェック（0=正常）
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Checks run in order and the first failure sets the control to focus and the message; 0
        ' means all passed, -1 means one failed.
        PO_FocusCtl = Nothing
        PO_ErrMsg = ""
        If txtDenYmd_Fr.Value Is Nothing Then
            PO_FocusCtl = txtDenYmd_Fr
            PO_ErrMsg = "出力期間を入力して下さい。"
        ElseIf txtDenYmd_To.Value Is Nothing Then
            PO_FocusCtl = txtDenYmd_To
            PO_ErrMsg = "出力期間を入力して下さい。"
        ElseIf txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
            PO_FocusCtl = txtDenYmd_To
            PO_ErrMsg = "出力期間の範囲指定が不正です。"
        ElseIf g_nUriTenkiKbn = genmTenkiKbn.None AndAlso g_nNykTenkiKbn = genmTenkiKbn.None AndAlso
               g_nSirTenkiKbn = genmTenkiKbn.None AndAlso g_nShaTenkiKbn = genmTenkiKbn.None Then
            ' When all four are 出力なし, focus goes to the sales 出力なし radio.
            PO_FocusCtl = radUriTenkiKbn_None
            PO_ErrMsg = "転記種類が全て「出力なし」になっています。"
        ElseIf txtFullPath.Text.Trim() = "" Then
            PO_FocusCtl = txtFullPath
            PO_ErrMsg = "作成先を入力して下さい。"
        Else
            Return 0
        End If
        Return -1
    End Function

End Class
