' A dialog for looking up purchase orders. The constructor builds the condition panel and a grid
' with fixed columns, applies the caller's initial conditions, and test-builds the search SQL,
' setting Abort if that fails. The first search runs when the form is shown. Each search copies
' the screen into FK03Htu.m_JokenFk03Htu, builds the SQL with MakeSqlRead_FK03Htu and binds the
' result. Selecting rows replaces FK03Htu.m_SansyoInfo with records converted by SetToStruct, in
' grid order.
Option Explicit On

''' <summary>
''' 発注一覧参照。HtuLookup.ShowSansyo が New HtuSearchForm(初期条件) で作って ShowDialog する。
''' 条件を HtuLookup.m_JokenFk03Htu に入れて MakeSqlRead_FK03Htu の SQL で発注書を一覧し、
''' 選ばれた行を SetToStruct で HtuLookup.m_SansyoInfo.SelectedItems に入れて IsSelected を True にする。
''' 検索 SQL が作れないときは作った直後の DialogResult が Abort になる。
''' </summary>
Public Class HtuSearchForm
    Inherits Form

    Private Const C_MSGBOX_TITLE As String = "発注一覧参照"

    Private ReadOnly m_InitialCond As FK03Htu.gtypFK03HtuInitialCond
    ''' <summary>
    ''' Stays Nothing until a search succeeds. Shown uses this to run only the first search.
    ''' </summary>
    Private m_dt As DataTable

    Private txtHtuNoFr As New TextBox
    Private txtHtuNoTo As New TextBox
    Private txtDenYmdFr As New TextBox
    Private txtDenYmdTo As New TextBox
    Private txtSirskCd As New TextBox
    Private txtSirskNm As New TextBox
    Private rdoNyuukaMi As New RadioButton
    Private rdoNyuukaSumi As New RadioButton
    Private rdoNyuukaAll As New RadioButton
    Private chkLogData As New CheckBox
    Private WithEvents btnSearch As New Button
    Private WithEvents grdList As New DataGridView
    Private WithEvents btnSelect As New Button
    Private WithEvents btnClose As New Button

    ''' <summary>一覧の列（colIdx_FK03Htu の表示列の順）と見出し</summary>
    Private Shared ReadOnly C_COLS As String(,) = {
        {"LOG_FL", "履歴"}, {"HTU_NO", "発注No"}, {"JYU_NO", "受注No"}, {"DEN_YMD", "発注日"},
        {"NOUKI_YMD", "納期"}, {"SIRSK_CD", "仕入先ｺｰﾄﾞ"}, {"SIRSK_NM1", "仕入先名"}, {"KENMEI", "件名"},
        {"CHOKUSO_NM1", "直送先名"}, {"TAN_RM", "担当者"}, {"TEKI_NM1", "摘要"}, {"LINE_CNT", "行数"},
        {"TOTAL_KIN", "合計金額"}, {"INPMAN_RM", "入力者"}, {"CHG_YMD", "変更日"}}

    Public Sub New(ByVal PI_InitialCond As FK03Htu.gtypFK03HtuInitialCond)
        m_InitialCond = PI_InitialCond

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = C_MSGBOX_TITLE
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(900, 560)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False

        Dim pnlCond As New Panel With {.Dock = DockStyle.Top, .Height = 96}
        ' AddField lays out a range from x and w. With x = 10 and w = 100, the "from" box is at
        ' 90, the "～" label at 195 and the "to" box at 220.
        AddField(pnlCond, "発注No", 10, 10, txtHtuNoFr, txtHtuNoTo, 100)
        AddField(pnlCond, "発注日", 10, 38, txtDenYmdFr, txtDenYmdTo, 100)
        ' Only the length of the dates is limited here. The format is not checked by this form.
        txtDenYmdFr.MaxLength = 8
        txtDenYmdTo.MaxLength = 8
        pnlCond.Controls.Add(New Label With {.Text = "(yyyyMMdd)", .AutoSize = True, .Location = New Point(330, 42)})
        pnlCond.Controls.Add(New Label With {.Text = "仕入先", .AutoSize = True, .Location = New Point(10, 70)})
        txtSirskCd.SetBounds(90, 66, 100, 22)
        txtSirskNm.SetBounds(200, 66, 220, 22)
        pnlCond.Controls.Add(txtSirskCd)
        pnlCond.Controls.Add(txtSirskNm)

        Dim grpNyuuka As New GroupBox With {.Text = "入荷状態", .Bounds = New Rectangle(440, 4, 250, 48)}
        rdoNyuukaMi.Text = "未入荷"
        rdoNyuukaMi.SetBounds(10, 18, 70, 22)
        rdoNyuukaSumi.Text = "入荷済"
        rdoNyuukaSumi.SetBounds(85, 18, 70, 22)
        rdoNyuukaAll.Text = "全て"
        rdoNyuukaAll.SetBounds(165, 18, 70, 22)
        grpNyuuka.Controls.AddRange(New Control() {rdoNyuukaMi, rdoNyuukaSumi, rdoNyuukaAll})
        pnlCond.Controls.Add(grpNyuuka)

        chkLogData.Text = "履歴を含む"
        chkLogData.SetBounds(440, 62, 120, 22)
        pnlCond.Controls.Add(chkLogData)

        btnSearch.Text = "検索"
        btnSearch.SetBounds(780, 56, 100, 30)
        pnlCond.Controls.Add(btnSearch)

        With grdList
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' When the caller disallows multiple selection, at most one record can be returned.
            .MultiSelect = PI_InitialCond.CanMultiSelect
            .RowHeadersVisible = False
            ' Only the C_COLS columns are shown, bound by DataPropertyName. Other result columns
            ' stay in the DataRow for SetToStruct.
            .AutoGenerateColumns = False
        End With
        For i As Integer = 0 To C_COLS.GetUpperBound(0)
            grdList.Columns.Add(New DataGridViewTextBoxColumn With {
                .DataPropertyName = C_COLS(i, 0), .HeaderText = C_COLS(i, 1),
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells})
        Next

        Dim pnlFoot As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnSelect.Text = "選択"
        btnSelect.SetBounds(680, 6, 100, 28)
        btnClose.Text = "閉じる"
        btnClose.SetBounds(790, 6, 100, 28)
        pnlFoot.Controls.Add(btnSelect)
        pnlFoot.Controls.Add(btnClose)

        ' The grid is added first so it docks last and fills the space between the top and bottom
        ' panels.
        Me.Controls.Add(grdList)
        Me.Controls.Add(pnlCond)
        Me.Controls.Add(pnlFoot)
        Me.CancelButton = btnClose

        ' 初期条件
        Select Case PI_InitialCond.Default_NyuukaFl
            Case FK03Htu.genmFK03InitialCond_NyuukaFl.Mi
                rdoNyuukaMi.Checked = True
            Case FK03Htu.genmFK03InitialCond_NyuukaFl.All
                rdoNyuukaSumi.Checked = True
            Case Else
                rdoNyuukaAll.Checked = True
        End Select
        ' When the option is OutOfUse the box is hidden, and SetJoken then sends LogData_Include
        ' as False whatever Checked holds.
        chkLogData.Visible = (PI_InitialCond.Default_LogData <> FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
        chkLogData.Checked = (PI_InitialCond.Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.Include)

        ' 検索 SQL が作れるか確かめる
        Dim strSql As String = ""
        Dim strErrMsg As String = ""
        ' Conditions are set and the SQL is built once here, only to test it. The caller can check
        ' DialogResult as soon as the constructor returns.
        SetJoken()
        If FK03Htu.MakeSqlRead_FK03Htu(strSql, strErrMsg) <> 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.Abort
        End If
    End Sub

    Private Shared Sub AddField(ByVal pnl As Panel, ByVal caption As String, ByVal x As Integer, ByVal y As Integer,
                                ByVal txtFr As TextBox, ByVal txtTo As TextBox, ByVal w As Integer)
        pnl.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Location = New Point(x, y + 4)})
        txtFr.SetBounds(x + 80, y, w, 22)
        pnl.Controls.Add(New Label With {.Text = "～", .AutoSize = True, .Location = New Point(x + 85 + w, y + 4)})
        txtTo.SetBounds(x + 110 + w, y, w, 22)
        pnl.Controls.Add(txtFr)
        pnl.Controls.Add(txtTo)
    End Sub

    ''' <summary>画面の条件を m_JokenFk03Htu に入れる</summary>
    Private Sub SetJoken()
        With FK03Htu.m_JokenFk03Htu
            .Initialize()
            .HTU_NO_from = txtHtuNoFr.Text
            .HTU_NO_to = txtHtuNoTo.Text
            .DEN_YMD_from = txtDenYmdFr.Text
            .DEN_YMD_to = txtDenYmdTo.Text
            .SIRSK_CD = txtSirskCd.Text
            .SIRSK_NM_like = txtSirskNm.Text
            ' "全て" sets both flags, "未入荷" sets only NYUUKA_FL_mi and "入荷済" sets only
            ' NYUUKA_FL_all.
            .NYUUKA_FL_mi = rdoNyuukaMi.Checked OrElse rdoNyuukaAll.Checked
            .NYUUKA_FL_all = rdoNyuukaSumi.Checked OrElse rdoNyuukaAll.Checked
            .LogData_Include = chkLogData.Visible AndAlso chkLogData.Checked
        End With
    End Sub

    Private Sub HtuSearchForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' If no search has succeeded yet, one runs when the form is shown.
        If m_dt Is Nothing Then Search()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub Search()
        Dim strSql As String = ""
        Dim strErrMsg As String = ""
        SetJoken()
        If FK03Htu.MakeSqlRead_FK03Htu(strSql, strErrMsg) <> 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim ds As New DataSet
        ' On failure the grid keeps whatever it showed before.
        If FK01.gcnnMain.ExecuteAdapter(strSql, ds, "") < 0 Then
            MessageBox.Show("発注データの読み込みに失敗しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' A result with no tables becomes an empty table, so the grid clears and m_dt is no longer
        ' Nothing.
        m_dt = If(ds.Tables.Count > 0, ds.Tables(0), New DataTable)
        grdList.DataSource = m_dt
    End Sub

    Private Sub SelectAndClose()
        If grdList.SelectedRows.Count = 0 Then Exit Sub
        Dim rows As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In grdList.SelectedRows
            rows.Add(r)
        Next
        ' SelectedRows follows the order rows were selected, not their position. Sorting by row
        ' index returns records top to bottom.
        rows.Sort(Function(a, b) a.Index.CompareTo(b.Index))

        ' Any earlier selection is cleared before the new records are added.
        FK03Htu.m_SansyoInfo.Initialize()
        For Each r As DataGridViewRow In rows
            Dim rec As FK03Htu.HtuRecord
            ' The grid is bound to a DataTable, so each bound item is a DataRowView, and
            ' SetToStruct reads its whole DataRow.
            FK03Htu.SetToStruct(CType(r.DataBoundItem, DataRowView).Row, rec)
            FK03Htu.m_SansyoInfo.SelectedItems.Add(rec)
        Next
        FK03Htu.m_SansyoInfo.IsSelected = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectAndClose()
    End Sub

    Private Sub grdList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
        ' RowIndex is -1 for the header row, so a double-click there is ignored.
        If e.RowIndex >= 0 Then SelectAndClose()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' FK03Htu.m_SansyoInfo is not changed on close.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
