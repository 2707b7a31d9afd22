' A read-only dialog built by hand in its constructor, with no designer file. A white bordered
' label shows the module-level g_sMemo, which is read on Load, and one close button returns
' Cancel.
Imports System.Windows.Forms

''' <summary>
''' 発注更新履歴照会－メモ：表示中の履歴のメモ（g_sMemo）を表示するだけの画面。
''' FRM_DR21_001 の btnMemo から ShowDialog で開かれる。
''' </summary>
Public Class FRM_DR21_002
    Inherits System.Windows.Forms.Form

    Private WithEvents btnCancel As Button
    Private lblMemo As Label

    Public Sub New()
        btnCancel = New Button()
        lblMemo = New Label()
        SuspendLayout()

        lblMemo.BackColor = System.Drawing.Color.White
        lblMemo.BorderStyle = BorderStyle.FixedSingle
        lblMemo.Location = New System.Drawing.Point(5, 5)
        lblMemo.Size = New System.Drawing.Size(360, 60)
        ' With UseMnemonic off, an & in the memo is shown as text instead of turning the next
        ' character into an underlined access key.
        lblMemo.UseMnemonic = False

        btnCancel.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        btnCancel.ForeColor = System.Drawing.Color.White
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New System.Drawing.Point(248, 96)
        btnCancel.Size = New System.Drawing.Size(117, 27)
        btnCancel.Text = "閉じる(Esc)"
        btnCancel.UseVisualStyleBackColor = False

        AutoScaleMode = AutoScaleMode.Font
        BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        ' CancelButton maps Esc to this button, which is why its caption shows (Esc).
        CancelButton = btnCancel
        ClientSize = New System.Drawing.Size(369, 130)
        Controls.Add(lblMemo)
        Controls.Add(btnCancel)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "発注更新履歴照会－メモ"
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The memo is read in Load rather than the constructor, so the label gets the value that
    ''' g_sMemo holds when the form is shown.
    ''' </summary>
    Private Sub FRM_DR21_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '表示中の履歴の値を表示する
        lblMemo.Text = g_sMemo
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' This gives the same result as pressing Esc through CancelButton.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
