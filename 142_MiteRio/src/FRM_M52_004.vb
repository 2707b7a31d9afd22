' Asks for the code of a new product. F5 reaches the form through KeyPreview and calls the same
' handler as the OK button. The handler keeps the typed text, lets the code box's CdCheck run (it
' clears a code that is not registered), treats any text that is left as a duplicate, then puts
' the typed text back and closes with OK. Cancel closes through the button's DialogResult.
Option Explicit On

' 複写先の商品コード指定（FRM_M52_004）：どこにも無かった画面を、呼び出し元（ProductMasterForm.10.vb の複写 F11）から書いたもの。
' 呼び出し元は txtNewHinCd に今の商品コードを入れて開き、OK なら txtNewHinCd.Text を新規の商品コードにする。
' OK(F5) はコードが空でなく、まだ登録されていない時だけ閉じる。

Public Class FRM_M52_004
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As Label
    Friend WithEvents txtNewHinCd As Ctl_GcCdBox
    Friend WithEvents lblSetumei As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Me.Label1 = New Label()
        Me.txtNewHinCd = New Ctl_GcCdBox()
        Me.lblSetumei = New Label()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "新規登録する商品コードを指定してください"
        Me.txtNewHinCd.Location = New Point(19, 30)
        Me.txtNewHinCd.Name = "txtNewHinCd"
        Me.txtNewHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtNewHinCd.orgNeedValidCheck = False
        Me.txtNewHinCd.Size = New Size(140, 21)
        Me.txtNewHinCd.TabIndex = 0
        Me.lblSetumei.AutoSize = True
        ' The label starts empty, and only a rejected OK puts text in it.
        Me.lblSetumei.ForeColor = Color.Crimson
        Me.lblSetumei.Location = New Point(16, 58)
        Me.lblSetumei.Name = "lblSetumei"
        Me.btnOk.Location = New Point(156, 80)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New Size(78, 26)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK(F5)"
        ' OK has no DialogResult, so the form closes with OK only through btnOk_Click.
        Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(240, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New Size(78, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(336, 115)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.txtNewHinCd, Me.lblSetumei, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        ' KeyPreview lets F5 reach the form even while the code box has focus.
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M52_004"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "商品コード指定"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub FRM_M52_004_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim cd As String = txtNewHinCd.Text
        ' Trim is used only for this check; the untrimmed text in cd is what is put back at the
        ' end.
        If cd.Trim = "" Then
            lblSetumei.Text = "商品コードを指定してください。"
            Exit Sub
        End If
        '同じコードの商品があるか（CdCheck は無いコードを消す：消えたら未登録）
        txtNewHinCd.CdCheck()
        ' Text that is still present after CdCheck means the code was found, so it is rejected as
        ' already registered.
        If txtNewHinCd.Text <> "" Then
            lblSetumei.Text = "この商品コードは既に登録されています。"
            Exit Sub
        End If
        ' CdCheck emptied the box for an unregistered code, so the typed code is restored for the
        ' caller to read.
        txtNewHinCd.Text = cd
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
