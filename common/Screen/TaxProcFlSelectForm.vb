' Shows a fixed-size dialog with one drop-down list of the tax processing kinds the caller hands
' in. The form load fills the list from the names and preselects the kind the getter returns. OK
' passes the chosen kind to the setter and closes with DialogResult.OK. Cancel closes with
' DialogResult.Cancel and never calls the setter. Items and names are matched only by position, so
' both arrays must be in the same order.
Option Explicit On

''' <summary>
''' 伝票入力の税処理区分変更ダイアログ。どこにも定義がないため各部（見積入力・売上入力）の呼出元から書いた形。
''' 各部の FRM_Dxx_009 がこれを継承し、選べる区分とその名称（各部の税処理区分コンボと同じ順）、
''' 受け渡し先の g_nTaxProcFl を読む・書く手続きを渡す。OK のときだけ選んだ区分を書き戻す。
''' </summary>
Public Class TaxProcFlSelectForm
    Inherits Form

    ''' <summary>
    ''' The combo's selected index is used directly as an index into this array, so it must have at
    ''' least as many entries as m_Names.
    ''' </summary>
    Private ReadOnly m_Items() As FKDef.genmTaxProcFl
    Private ReadOnly m_Names() As String
    Private ReadOnly m_GetValue As Func(Of FKDef.genmTaxProcFl)
    Private ReadOnly m_SetValue As Action(Of FKDef.genmTaxProcFl)

    Private cboTaxProcFl As New ComboBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <param name="PI_Items">選べる税処理区分（一覧の順）</param>
    ''' <param name="PI_Names">その名称</param>
    ''' <param name="PI_GetValue">開いたとき選んでおく区分（呼出元の受け渡し変数）を返す</param>
    ''' <param name="PI_SetValue">OK のとき選んだ区分を呼出元の受け渡し変数に戻す</param>
    Public Sub New(ByVal PI_Items() As FKDef.genmTaxProcFl, ByVal PI_Names() As String,
                   ByVal PI_GetValue As Func(Of FKDef.genmTaxProcFl), ByVal PI_SetValue As Action(Of FKDef.genmTaxProcFl))
        m_Items = PI_Items
        m_Names = PI_Names
        m_GetValue = PI_GetValue
        m_SetValue = PI_SetValue

        Me.SuspendLayout()
        cboTaxProcFl.DropDownStyle = ComboBoxStyle.DropDownList
        cboTaxProcFl.Location = New Point(12, 12)
        cboTaxProcFl.Size = New Size(200, 24)
        cboTaxProcFl.TabIndex = 0
        btnOk.Location = New Point(36, 48)
        btnOk.Size = New Size(85, 28)
        btnOk.TabIndex = 1
        btnOk.Text = "OK"
        ' Giving the Cancel button a DialogResult closes the modal dialog without a handler; OK
        ' has none, so btnOk_Click sets the result after writing back.
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(127, 48)
        btnCancel.Size = New Size(85, 28)
        btnCancel.TabIndex = 2
        btnCancel.Text = "キャンセル"
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(224, 88)
        Me.Controls.AddRange(New Control() {cboTaxProcFl, btnOk, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "税処理区分変更"
        Me.ResumeLayout(False)
    End Sub

    Private Sub TaxProcFlSelectForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboTaxProcFl.Items.AddRange(m_Names)
        ' A value missing from m_Items gives IndexOf -1, which Math.Max turns into 0. For items
        ' {A, B, C}, a getter returning B selects index 1, while an unknown value selects A. At
        ' least one name is needed, since index 0 is set even when nothing matches.
        cboTaxProcFl.SelectedIndex = Math.Max(0, Array.IndexOf(m_Items, m_GetValue()))
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' DropDownList style plus the selection made on load keep SelectedIndex at 0 or above
        ' here.
        m_SetValue(m_Items(cboTaxProcFl.SelectedIndex))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
