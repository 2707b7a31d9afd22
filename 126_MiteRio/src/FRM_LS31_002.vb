''' <summary>
''' 仕入先元帳 詳細設定。FRM_LS31_001 の詳細設定から開き、OK で MDL_LS31_Main.m_Joken の
''' 除外項目・伝票計選択・備考の上・自社出力・行出力を書き換えて OK を返す。キャンセルは何も変えない。
''' </summary>
Public Class FRM_LS31_002
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four exclusion flags are independent check boxes, and All0 is stored as a separate flag
    ''' that the code does not link to the other three.
    ''' </summary>
    Private ReadOnly chkJogai_Hassei0 As New CheckBox()
    Private ReadOnly chkJogai_StartZan0 As New CheckBox()
    Private ReadOnly chkJogai_EndZan0 As New CheckBox()
    Private ReadOnly chkJogai_All0 As New CheckBox()
    ''' <summary>
    ''' Each panel is its own container, so WinForms makes only the radio buttons within one panel
    ''' mutually exclusive; the three choice rows do not clear each other.
    ''' </summary>
    Private ReadOnly pnlDenKei As New Panel()
    Private ReadOnly radDenkeiBoth As New RadioButton()
    Private ReadOnly radDenKeiMeisai As New RadioButton()
    Private ReadOnly radDenkeiDenpyo As New RadioButton()
    Private ReadOnly pnlBikou As New Panel()
    Private ReadOnly radCyokusosaki As New RadioButton()
    Private ReadOnly radSirsk_CdNm As New RadioButton()
    Private ReadOnly pnlJisya As New Panel()
    Private ReadOnly radJisyaKomi As New RadioButton()
    Private ReadOnly radJisyaNasi As New RadioButton()
    Private ReadOnly radJisyaNomi As New RadioButton()
    Private ReadOnly chkGyo_Tekiyo As New CheckBox()
    Private ReadOnly chkGyo_Memo As New CheckBox()
    Private ReadOnly btnOk As New Button()
    Private ReadOnly btnCancel As New Button()

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' All controls are placed at fixed pixel positions inside this 560x250 client area, so
        ' moving one means checking its neighbours by hand.
        Me.ClientSize = New Size(560, 250)
        Me.Text = "仕入先元帳　詳細設定"
        ' KeyPreview lets the form's KeyDown see F5 before the focused control does, so F5 works
        ' from any field.
        Me.KeyPreview = True

        AddLabel("除外項目", 10, 14)
        Place(Me, chkJogai_Hassei0, "発生０円除外", 110, 12)
        Place(Me, chkJogai_StartZan0, "開始残高０円除外", 230, 12)
        Place(Me, chkJogai_EndZan0, "終了残高０円除外", 380, 12)
        Place(Me, chkJogai_All0, "同時に全て０除外", 110, 38)

        AddLabel("伝票計選択", 10, 72)
        AddGroup(pnlDenKei, 110, 66)
        Place(pnlDenKei, radDenkeiBoth, "明細＋伝票合計", 0, 2)
        Place(pnlDenKei, radDenKeiMeisai, "明細のみ", 140, 2)
        Place(pnlDenKei, radDenkeiDenpyo, "伝票合計のみ", 240, 2)

        AddLabel("備考の上", 10, 104)
        AddGroup(pnlBikou, 110, 98)
        Place(pnlBikou, radCyokusosaki, "直送先名1", 0, 2)
        Place(pnlBikou, radSirsk_CdNm, "仕入先コード+仕入先略名", 140, 2)

        AddLabel("自社出力", 10, 136)
        AddGroup(pnlJisya, 110, 130)
        Place(pnlJisya, radJisyaKomi, "込み", 0, 2)
        Place(pnlJisya, radJisyaNasi, "なし", 140, 2)
        Place(pnlJisya, radJisyaNomi, "のみ", 240, 2)

        AddLabel("行出力", 10, 168)
        Place(Me, chkGyo_Tekiyo, "摘要", 110, 166)
        Place(Me, chkGyo_Memo, "メモ", 250, 166)

        btnOk.Text = "OK(F5)"
        btnOk.SetBounds(340, 205, 100, 32)
        btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        btnCancel.SetBounds(450, 205, 100, 32)
        ' Cancel closes a modal dialog with DialogResult.Cancel without touching m_Joken, and
        ' CancelButton also maps Esc to it.
        btnCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = btnCancel
        Me.Controls.Add(btnOk)
        Me.Controls.Add(btnCancel)
        ' btnOk has no DialogResult of its own, so the dialog returns OK only after btnOk_Click
        ' has written every setting.
        AddHandler btnOk.Click, AddressOf btnOk_Click
        AddHandler Me.KeyDown, AddressOf FRM_LS31_002_KeyDown

        '現在の条件を表示
        With MDL_LS31_Main.m_Joken
            chkJogai_Hassei0.Checked = .Jogai_Hassei0
            chkJogai_StartZan0.Checked = .Jogai_StartZan0
            chkJogai_EndZan0.Checked = .Jogai_EndZan0
            chkJogai_All0.Checked = .Jogai_All0
            ' Any DenKei value other than Both or Meisai shows as 伝票合計のみ, and OK saves it back as
            ' Denpyo; Jisya and Bikou_Up fall back the same way, to Nomi and Sirsk.
            Select Case .DenKei
                Case MDL_LS31_001.DenpyoKei.Both : radDenkeiBoth.Checked = True
                Case MDL_LS31_001.DenpyoKei.Meisai : radDenKeiMeisai.Checked = True
                Case Else : radDenkeiDenpyo.Checked = True
            End Select
            If .Bikou_Up = MDL_LS31_001.Bikou_Up_Hyo.Cyokusosaki Then
                radCyokusosaki.Checked = True
            Else
                radSirsk_CdNm.Checked = True
            End If
            Select Case .Jisya
                Case MDL_LS31_001.JisyaSyuturyoku.Ari : radJisyaKomi.Checked = True
                Case MDL_LS31_001.JisyaSyuturyoku.Nasi : radJisyaNasi.Checked = True
                Case Else : radJisyaNomi.Checked = True
            End Select
            chkGyo_Tekiyo.Checked = .Gyo_Tekiyo
            chkGyo_Memo.Checked = .Gyo_Memo
        End With
    End Sub

    ''' <summary>
    ''' Labels are added straight to the form, never to a panel, so they are not part of any radio
    ''' group.
    ''' </summary>
    Private Sub AddLabel(ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        Dim lbl As New Label()
        lbl.Text = text
        lbl.AutoSize = True
        lbl.Location = New Point(x, y)
        Me.Controls.Add(lbl)
    End Sub

    Private Sub AddGroup(ByVal pnl As Panel, ByVal x As Integer, ByVal y As Integer)
        ' Every group panel is 440 wide and 26 high, which fits radio buttons placed at x 0, 140
        ' and 240 on one line.
        pnl.SetBounds(x, y, 440, 26)
        Me.Controls.Add(pnl)
    End Sub

    ''' <summary>
    ''' ButtonBase covers both CheckBox and RadioButton, so one helper sets the text, auto-size,
    ''' position and parent for either.
    ''' </summary>
    Private Sub Place(ByVal parent As Control, ByVal ctl As ButtonBase, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        ctl.Text = text
        ctl.AutoSize = True
        ctl.Location = New Point(x, y)
        parent.Controls.Add(ctl)
    End Sub

    Private Sub FRM_LS31_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            ' The handler is called directly with Nothing for both arguments, which is harmless
            ' because btnOk_Click never reads them.
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs)
        With MDL_LS31_Main.m_Joken
            .Jogai_Hassei0 = chkJogai_Hassei0.Checked
            .Jogai_StartZan0 = chkJogai_StartZan0.Checked
            .Jogai_EndZan0 = chkJogai_EndZan0.Checked
            .Jogai_All0 = chkJogai_All0.Checked
            ' The constructor always checks one button per panel, so reaching Else means the last
            ' button of that row is selected.
            If radDenkeiBoth.Checked Then
                .DenKei = MDL_LS31_001.DenpyoKei.Both
            ElseIf radDenKeiMeisai.Checked Then
                .DenKei = MDL_LS31_001.DenpyoKei.Meisai
            Else
                .DenKei = MDL_LS31_001.DenpyoKei.Denpyo
            End If
            If radCyokusosaki.Checked Then
                .Bikou_Up = MDL_LS31_001.Bikou_Up_Hyo.Cyokusosaki
            Else
                .Bikou_Up = MDL_LS31_001.Bikou_Up_Hyo.Sirsk
            End If
            If radJisyaKomi.Checked Then
                .Jisya = MDL_LS31_001.JisyaSyuturyoku.Ari
            ElseIf radJisyaNasi.Checked Then
                .Jisya = MDL_LS31_001.JisyaSyuturyoku.Nasi
            Else
                .Jisya = MDL_LS31_001.JisyaSyuturyoku.Nomi
            End If
            .Gyo_Tekiyo = chkGyo_Tekiyo.Checked
            .Gyo_Memo = chkGyo_Memo.Checked
        End With
        ' Setting DialogResult on a modal form already closes it; Close also closes the form when
        ' it is shown modeless.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
