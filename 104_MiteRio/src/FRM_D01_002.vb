''' <summary>
''' Memo-editing dialog that loads its text from MDL_D01_001.g_sMemo and writes the edited text back
''' there only on OK. It reports OK or Cancel through DialogResult, so the caller reads the shared
''' field afterwards.
''' </summary>
Public Class FRM_D01_002

    Private Sub FRM_D06_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.TopLeft

        ' メモ欄に呼出元の値をセット
        Me.txtMemo.Text = MDL_D01_001.g_sMemo


    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        MDL_D01_001.g_sMemo = Me.txtMemo.Text       'メモ
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
