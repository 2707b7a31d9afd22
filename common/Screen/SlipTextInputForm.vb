' Text input dialog built in code whose value lives with the caller: a getter supplies the text
' shown when the form loads, and a setter receives the edited text on OK. Cancel, Esc or the close
' box never call the setter.
Option Explicit On

''' <summary>
''' 伝票入力の一行値入力ダイアログ（Ship Via・Vessel・メモ）。どこにも定義がないため各部の呼出元から書いた形。
''' 各部の FRM_Dxx_ShipVia / FRM_Dxx_007 などがこれを継承し、タイトルと受け渡し先の g_… を読む・書く手続きを渡す。
''' 開いたとき値を表示し、OK のときだけ入力内容を書き戻す（キャンセルでは何も変えない）。
''' </summary>
Public Class SlipTextInputForm
    Inherits Form

    ''' <summary>
    ''' Caller-supplied accessors; the form keeps no copy of the value between Load and OK.
    ''' </summary>
    Private ReadOnly m_GetValue As Func(Of String)
    Private ReadOnly m_SetValue As Action(Of String)

    Private txtValue As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <param name="PI_Title">ウィンドウタイトル</param>
    ''' <param name="PI_GetValue">表示する値（呼出元の受け渡し変数）を返す</param>
    ''' <param name="PI_SetValue">OK のとき入力内容を呼出元の受け渡し変数に戻す</param>
    Public Sub New(ByVal PI_Title As String, ByVal PI_GetValue As Func(Of String), ByVal PI_SetValue As Action(Of String))
        m_GetValue = PI_GetValue
        m_SetValue = PI_SetValue

        Me.SuspendLayout()
        ' Multiline, so Enter inserts a line break; no AcceptButton is set, so OK must be clicked.
        txtValue.Multiline = True
        txtValue.ScrollBars = ScrollBars.Vertical
        txtValue.Location = New Point(12, 12)
        txtValue.Size = New Size(460, 80)
        txtValue.TabIndex = 0
        btnOk.Text = "OK"
        btnOk.Location = New Point(296, 104)
        btnOk.Size = New Size(85, 28)
        btnOk.TabIndex = 1
        btnCancel.Text = "キャンセル"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(387, 104)
        btnCancel.Size = New Size(85, 28)
        btnCancel.TabIndex = 2

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(484, 144)
        Me.Controls.AddRange(New Control() {txtValue, btnOk, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = PI_Title
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub SlipTextInputForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The getter is called on every Load, so reopening shows the caller's current value.
        txtValue.Text = m_GetValue()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' The text goes back unchanged, line breaks and surrounding spaces included.
        m_SetValue(txtValue.Text)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
