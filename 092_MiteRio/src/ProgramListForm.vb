''' <summary>
''' 同時稼動制御　一覧
''' 同時稼動禁止テーブル(C13_KINSI_PG)の全件を、プログラムごとに一覧表示する。
''' </summary>
Public Class ProgramListForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lvwList As ListView
    Friend WithEvents btnClose As Button

    ''' <summary>
    ''' Builds the controls in code. The list's four anchors make it grow with the window, while the
    ''' close button stays pinned to the bottom-right corner.
    ''' </summary>
    Public Sub New()
        Me.Text = "同時稼動制御　一覧"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(640, 480)
        Me.MinimizeBox = False

        lvwList = New ListView With {.View = View.Details, .FullRowSelect = True, .GridLines = True,
                                     .Location = New Point(8, 8), .Size = New Size(624, 420),
                                     .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        ' The four column widths add up to 600, which fits inside the 624-wide list, so no
        ' horizontal scroll bar shows at the starting size.
        lvwList.Columns.Add("PGID", 70)
        lvwList.Columns.Add("プログラム名", 220)
        lvwList.Columns.Add("禁止PGID", 70)
        lvwList.Columns.Add("同時稼動禁止プログラム名", 240)
        btnClose = New Button With {.Text = "閉じる", .Location = New Point(544, 438), .Size = New Size(88, 32),
                                    .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        Me.Controls.AddRange(New Control() {lvwList, btnClose})
        ' Setting CancelButton lets Esc close the form through the same button.
        Me.CancelButton = btnClose
    End Sub

    Private Sub ProgramListForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim strErrMsg As String = ""
        ' On a read failure the message is shown and the list is left empty, but the form stays
        ' open.
        If Read_C13_KINSI_PG_All(ds, strErrMsg) <> 0 Then
            MessageBox.Show(strErrMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Each row of the first table becomes one list line: the program's ID and name, then the
        ' forbidden program's ID and name, each trimmed.
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim itm As New ListViewItem(CStr(dr("PG_ID")).Trim)
            itm.SubItems.Add(CStr(dr("PG_NM")).Trim)
            itm.SubItems.Add(CStr(dr("KINSI_PGID")).Trim)
            itm.SubItems.Add(CStr(dr("KINSI_PG_NM")).Trim)
            lvwList.Items.Add(itm)
        Next
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
