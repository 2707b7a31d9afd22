' Shows the condition names the user can pick. The default names come first, then the saved names
' from FK12_Joken.ReadJokenNm, with any name already listed skipped. The current name is
' preselected. Clicking the select button or double-clicking a row puts the name in m_SelectedNm
' and closes with OK. Cancel leaves m_SelectedNm as "".
Option Explicit On

''' <summary>
''' 検索条件の選択。明細表の条件コンボ（cboJoken）の DropDownOpening が
''' New FRM_FK12_002(今の条件名, 既定の条件名) で開く。
''' 一覧は既定の条件のあとに FK12_Joken.ReadJokenNm の保存条件を並べる。
''' 選ばれたら m_SelectedNm にその名前を入れて DialogResult.OK で閉じる。
''' </summary>
Public Class FRM_FK12_002
    Inherits Form

    Private Const C_MSGBOX_TITLE As String = "条件選択"

    ''' <summary>選ばれた条件名</summary>
    Public m_SelectedNm As String = ""

    ''' <summary>
    ''' m_CurrentNm is used only in Load, to preselect a row. m_DefaultJoken may be Nothing, in
    ''' which case no default names are listed.
    ''' </summary>
    Private ReadOnly m_CurrentNm As String
    Private ReadOnly m_DefaultJoken As List(Of String)

    Private WithEvents lstJoken As New ListBox
    Private WithEvents btnSelect As New Button
    Private WithEvents btnClose As New Button

    Public Sub New(ByVal PI_CurrentNm As String, ByVal PI_DefaultJoken As List(Of String))
        m_CurrentNm = PI_CurrentNm
        m_DefaultJoken = PI_DefaultJoken

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = C_MSGBOX_TITLE
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 360)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        lstJoken.Dock = DockStyle.Fill
        lstJoken.IntegralHeight = False

        Dim pnlFoot As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnSelect.Text = "選択"
        btnSelect.SetBounds(140, 6, 100, 28)
        btnClose.Text = "キャンセル"
        btnClose.SetBounds(250, 6, 100, 28)
        btnClose.DialogResult = DialogResult.Cancel
        pnlFoot.Controls.Add(btnSelect)
        pnlFoot.Controls.Add(btnClose)

        ' The Fill list is added before the bottom-docked panel, so WinForms docks the panel first
        ' and the list gets the space that remains.
        Me.Controls.Add(lstJoken)
        Me.Controls.Add(pnlFoot)
        Me.AcceptButton = btnSelect
        Me.CancelButton = btnClose
    End Sub

    Private Sub FRM_FK12_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim userJoken As New List(Of String)
        Dim strErrMsg As String = ""

        lstJoken.Items.Clear()
        If m_DefaultJoken IsNot Nothing Then
            For Each nm As String In m_DefaultJoken
                lstJoken.Items.Add(nm)
            Next
        End If

        ' A read failure only warns. The default names still appear, along with whatever userJoken
        ' holds.
        If FK12_Joken.ReadJokenNm(userJoken, strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        For Each nm As String In userJoken
            ' A saved name equal to a default name appears only once, at the default's position.
            If Not lstJoken.Items.Contains(nm) Then lstJoken.Items.Add(nm)
        Next

        ' 今の条件に合わせる
        Dim idx As Integer = lstJoken.Items.IndexOf(m_CurrentNm)
        ' If the current name is not in the list, the first row is selected. An empty list keeps
        ' -1.
        If idx < 0 AndAlso lstJoken.Items.Count > 0 Then idx = 0
        lstJoken.SelectedIndex = idx
    End Sub

    Private Sub SelectAndClose()
        ' With no row selected, including a double-click on an empty list, the dialog stays open.
        If lstJoken.SelectedIndex < 0 Then Exit Sub
        m_SelectedNm = CStr(lstJoken.SelectedItem)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectAndClose()
    End Sub

    Private Sub lstJoken_DoubleClick(sender As Object, e As EventArgs) Handles lstJoken.DoubleClick
        SelectAndClose()
    End Sub

End Class
