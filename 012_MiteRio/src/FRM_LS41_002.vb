''' <summary>
''' 仕入分析表 詳細設定。FRM_LS41_001 の詳細設定(S)から開き、OK で MDL_LS41_Main.m_Joken の
''' 順位用条件（並び順・自社出力・トップ件数・計上0除外）または推移用条件（仕入先担当者・自社出力・
''' 全月0除外）を書き換える。どちらを出すかは m_Joken.Tyohyo による。
''' </summary>
Public Class FRM_LS41_002
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls for the ranking options. The constructor builds both groups and all their controls
    ''' in code, but only one group is added to the form.
    ''' </summary>
    Private ReadOnly grpJuni As New GroupBox()
    Private ReadOnly radJuni_JuniBest As New RadioButton()
    Private ReadOnly radJuni_JuniWorst As New RadioButton()
    Private ReadOnly radJuni_JuniCd As New RadioButton()
    ''' <summary>
    ''' The own-company radios sit in their own panel, so they form a separate exclusive pair from
    ''' the three sort-order radios in the same group box.
    ''' </summary>
    Private ReadOnly pnlJuni_Jisya As New Panel()
    Private ReadOnly radJuni_JisyaAri As New RadioButton()
    Private ReadOnly radJuni_JisyaNasi As New RadioButton()
    Private ReadOnly txtJuni_Kensu As New NumericUpDown()
    Private ReadOnly chkJuni_Zero As New CheckBox()

    ''' <summary>
    ''' Controls for the trend options. They are laid out in the same bounds as grpJuni because the
    ''' two groups are never shown together.
    ''' </summary>
    Private ReadOnly grpSuii As New GroupBox()
    Private ReadOnly txtSuii_SirTanCd As New TextBox()
    Private ReadOnly pnlSuii_Jisya As New Panel()
    Private ReadOnly radSuii_JisyaAri As New RadioButton()
    Private ReadOnly radSuii_JisyaNasi As New RadioButton()
    Private ReadOnly chkSuii_AllZero As New CheckBox()

    Private ReadOnly btnOk As New Button()
    Private ReadOnly btnCancel As New Button()

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(400, 220)

        ' The group to show is fixed at construction from m_Joken.Tyohyo, so the report type must
        ' be set before this dialog is created.
        Dim juni As Boolean = (MDL_LS41_Main.m_Joken.Tyohyo = MDL_LS41_001.TyohyoSyu.Juni)
        Me.Text = MDL_LS41_Main.C_MSGBOX_TITLE & " 詳細設定（" & If(juni, "順位表", "推移表") & "）"

        '順位表
        grpJuni.Text = "順位表"
        grpJuni.SetBounds(10, 10, 380, 160)
        AddLabel(grpJuni, "並び順", 10, 22)
        Place(grpJuni, radJuni_JuniBest, "多い順", 110, 20)
        Place(grpJuni, radJuni_JuniWorst, "少ない順", 200, 20)
        Place(grpJuni, radJuni_JuniCd, "コード順", 290, 20)
        AddLabel(grpJuni, "自社出力", 10, 52)
        pnlJuni_Jisya.SetBounds(110, 48, 260, 26)
        Place(pnlJuni_Jisya, radJuni_JisyaAri, "する", 0, 2)
        Place(pnlJuni_Jisya, radJuni_JisyaNasi, "しない", 90, 2)
        grpJuni.Controls.Add(pnlJuni_Jisya)
        AddLabel(grpJuni, "トップ件数", 10, 84)
        txtJuni_Kensu.SetBounds(110, 80, 80, 22)
        ' Minimum stays at the NumericUpDown default of 0, so the allowed range is 0 to 99999.
        txtJuni_Kensu.Maximum = 99999
        grpJuni.Controls.Add(txtJuni_Kensu)
        AddLabel(grpJuni, "(0:全件)", 200, 84)
        Place(grpJuni, chkJuni_Zero, "計上データが0のものは除外する", 10, 116)
        chkJuni_Zero.Width = 300

        '推移表
        grpSuii.Text = "推移表"
        grpSuii.SetBounds(10, 10, 380, 160)
        AddLabel(grpSuii, "仕入先担当者", 10, 24)
        txtSuii_SirTanCd.SetBounds(110, 20, 100, 22)
        grpSuii.Controls.Add(txtSuii_SirTanCd)
        AddLabel(grpSuii, "自社出力", 10, 56)
        pnlSuii_Jisya.SetBounds(110, 52, 260, 26)
        Place(pnlSuii_Jisya, radSuii_JisyaAri, "する", 0, 2)
        Place(pnlSuii_Jisya, radSuii_JisyaNasi, "しない", 90, 2)
        grpSuii.Controls.Add(pnlSuii_Jisya)
        Place(grpSuii, chkSuii_AllZero, "全ての月で計上が無ければ除外する", 10, 90)
        chkSuii_AllZero.Width = 300

        btnOk.Text = "OK(F5)"
        btnOk.SetBounds(200, 180, 90, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(300, 180, 90, 30)
        ' Cancel closes the dialog with DialogResult.Cancel and, as CancelButton, also responds to
        ' Esc. In both cases m_Joken is left unchanged.
        btnCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = btnCancel
        ' KeyPreview lets the form see F5 before the focused control does.
        Me.KeyPreview = True

        ' Only the group that matches the report type is added; the other group is still built and
        ' filled but never shown.
        Me.Controls.Add(If(juni, grpJuni, grpSuii))
        Me.Controls.Add(btnOk)
        Me.Controls.Add(btnCancel)
        AddHandler btnOk.Click, AddressOf btnOk_Click
        AddHandler Me.KeyDown, AddressOf FRM_LS41_002_KeyDown

        '現在の条件を表示
        With MDL_LS41_Main.m_Joken
            ' Both sections are loaded from m_Joken whichever one is shown. Any sort code other
            ' than Best or Worst shows as code order.
            Select Case .SubJokenJuni.SortCd
                Case MDL_LS41_001.JuniSort.Best : radJuni_JuniBest.Checked = True
                Case MDL_LS41_001.JuniSort.Worst : radJuni_JuniWorst.Checked = True
                Case Else : radJuni_JuniCd.Checked = True
            End Select
            ' Any Jisya value other than Ari selects しない.
            radJuni_JisyaAri.Checked = (.SubJokenJuni.Jisya = MDL_LS41_001.JisyaSyuturyoku.Ari)
            radJuni_JisyaNasi.Checked = Not radJuni_JisyaAri.Checked
            ' Setting Value outside Minimum..Maximum throws, so the stored TopKensu is clamped
            ' first: 120000 shows as 99999 and -5 as 0.
            txtJuni_Kensu.Value = Math.Max(0, Math.Min(txtJuni_Kensu.Maximum, .SubJokenJuni.TopKensu))
            chkJuni_Zero.Checked = .SubJokenJuni.Jogai_0

            txtSuii_SirTanCd.Text = .SubJokenSuii.SirTanCd
            radSuii_JisyaAri.Checked = (.SubJokenSuii.Jisya = MDL_LS41_001.JisyaSyuturyoku.Ari)
            radSuii_JisyaNasi.Checked = Not radSuii_JisyaAri.Checked
            chkSuii_AllZero.Checked = .SubJokenSuii.Jogai_All0
        End With
    End Sub

    Private Sub AddLabel(ByVal parent As Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        Dim lbl As New Label()
        lbl.Text = text
        lbl.AutoSize = True
        lbl.Location = New Point(x, y)
        parent.Controls.Add(lbl)
    End Sub

    ''' <summary>
    ''' ButtonBase covers both kinds of control placed with this helper, RadioButton and CheckBox.
    ''' </summary>
    Private Sub Place(ByVal parent As Control, ByVal ctl As ButtonBase, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        ctl.Text = text
        ctl.AutoSize = True
        ctl.Location = New Point(x, y)
        parent.Controls.Add(ctl)
    End Sub

    Private Sub FRM_LS41_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            ' btnOk_Click does not use its arguments, so F5 can call it directly with Nothing.
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs)
        With MDL_LS41_Main.m_Joken
            ' Only the section for the current report type is written back; the other section
            ' keeps its earlier values.
            If .Tyohyo = MDL_LS41_001.TyohyoSyu.Juni Then
                If radJuni_JuniBest.Checked Then
                    .SubJokenJuni.SortCd = MDL_LS41_001.JuniSort.Best
                ElseIf radJuni_JuniWorst.Checked Then
                    .SubJokenJuni.SortCd = MDL_LS41_001.JuniSort.Worst
                Else
                    .SubJokenJuni.SortCd = MDL_LS41_001.JuniSort.Cd
                End If
                .SubJokenJuni.Jisya = If(radJuni_JisyaAri.Checked, MDL_LS41_001.JisyaSyuturyoku.Ari, MDL_LS41_001.JisyaSyuturyoku.Nasi)
                ' The control's Decimal value is converted with CInt, and the 0 to 99999 range set
                ' above keeps it within Integer.
                .SubJokenJuni.TopKensu = CInt(txtJuni_Kensu.Value)
                .SubJokenJuni.Jogai_0 = chkJuni_Zero.Checked
            Else
                ' The staff code is trimmed, so a blank entry is stored as an empty string.
                .SubJokenSuii.SirTanCd = txtSuii_SirTanCd.Text.Trim()
                .SubJokenSuii.Jisya = If(radSuii_JisyaAri.Checked, MDL_LS41_001.JisyaSyuturyoku.Ari, MDL_LS41_001.JisyaSyuturyoku.Nasi)
                .SubJokenSuii.Jogai_All0 = chkSuii_AllZero.Checked
            End If
        End With
        ' The caller sees OK only on this path; Cancel and Esc leave the dialog with Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
