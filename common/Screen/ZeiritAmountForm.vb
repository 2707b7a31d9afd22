' Builds an editable table from caller-supplied callbacks rather than from its own data. On load
' it asks PI_Count for the number of rows and fills each one from PI_Row; the first three columns
' are read-only and only the last one can be edited. OK first checks every edited cell, and if any
' fails it reports it and stays open without writing anything. Only when all rows pass does it
' hand each value to PI_Set in row order and close with OK. PI_Count is called again on OK, so the
' caller's row count must not change while the dialog is open.
Option Explicit On

''' <summary>
''' 税率別の金額入力ダイアログ（伝票税額設定／値引設定）。伝票入力の消費税・値引欄の Space/F4 から
''' 各部の FRM_Dxx_005 / 006 / 010（この型を継ぐ）で開かれる。どこにも定義がなかったため、
''' 各部の呼出元から書いた形を一つにしたもの。
''' 税区分・税率ごとの合計（部の g_TotalByZeirit）を一覧にし、最後の列（消費税額または値引額）だけを入力させる。
''' OK のとき全行が数値なら、PI_Set で各行にその値を書き戻し、DialogResult.OK で閉じる。
''' 呼出元はその後その項目を合計して伝票の消費税・値引とする。
''' </summary>
Public Class ZeiritAmountForm
    Inherits Form

    Private ReadOnly m_Count As Func(Of Integer)
    ''' <summary>
    ''' Must return four values per row in the column order KAZEI_RM, ZEIRIT, KIN, EDIT, since
    ''' Rows.Add places them by position.
    ''' </summary>
    Private ReadOnly m_Row As Func(Of Integer, Object())
    Private ReadOnly m_Set As Action(Of Integer, Decimal)
    Private ReadOnly m_EditHeader As String

    Private lblTaxProcFl As New Label
    Private WithEvents grdZeirit As New DataGridView
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <param name="PI_Count">税率別集計の行数</param>
    ''' <param name="PI_Title">画面タイトル</param>
    ''' <param name="PI_TaxProcText">上に出す税処理区分の表示（"" なら出さない）</param>
    ''' <param name="PI_KinHeader">金額列の見出し</param>
    ''' <param name="PI_EditHeader">入力列の見出し（消費税額／値引額）</param>
    ''' <param name="PI_Row">i 行目の表示値：課税区分名, 税率, 金額, 入力列の今の値</param>
    ''' <param name="PI_Set">i 行目に入力された値を書き戻す</param>
    Public Sub New(ByVal PI_Count As Func(Of Integer), ByVal PI_Title As String, ByVal PI_TaxProcText As String,
                   ByVal PI_KinHeader As String, ByVal PI_EditHeader As String,
                   ByVal PI_Row As Func(Of Integer, Object()), ByVal PI_Set As Action(Of Integer, Decimal))
        m_Count = PI_Count
        m_Row = PI_Row
        m_Set = PI_Set
        m_EditHeader = PI_EditHeader

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = PI_Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        ' With a tax label, nTop is 32, giving a client height of 250 and buttons at y 212.
        ' Without one, nTop is 12, giving 230 and buttons at y 192.
        Dim nTop As Integer = 12
        If PI_TaxProcText <> "" Then
            lblTaxProcFl.Text = PI_TaxProcText
            lblTaxProcFl.Location = New Point(12, 9)
            lblTaxProcFl.Size = New Size(400, 20)
            Me.Controls.Add(lblTaxProcFl)
            nTop = 32
        End If
        Me.ClientSize = New Size(520, nTop + 218)

        grdZeirit.Location = New Point(12, nTop)
        grdZeirit.Size = New Size(496, 170)
        grdZeirit.AllowUserToAddRows = False
        grdZeirit.AllowUserToDeleteRows = False
        grdZeirit.RowHeadersVisible = False
        grdZeirit.Columns.Add("KAZEI_RM", "課税区分")
        grdZeirit.Columns.Add("ZEIRIT", "税率")
        grdZeirit.Columns.Add("KIN", PI_KinHeader)
        grdZeirit.Columns.Add("EDIT", PI_EditHeader)
        ' Columns 0 to 2 (category, rate, amount) are locked; only EDIT accepts input.
        For i As Integer = 0 To 2
            grdZeirit.Columns(i).ReadOnly = True
        Next

        btnOk.Text = "OK"
        btnOk.Location = New Point(352, nTop + 180)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(433, nTop + 180)

        Me.Controls.AddRange(New Control() {grdZeirit, btnOk, btnCancel})
        ' Esc clicks btnCancel, which closes with DialogResult.Cancel.
        Me.CancelButton = btnCancel
    End Sub

    Private Sub ZeiritAmountForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        For i As Integer = 0 To m_Count() - 1
            grdZeirit.Rows.Add(m_Row(i))
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Commits a cell still being edited, so the text just typed is in Value before parsing;
        ' without this the last edit could be checked as its old value.
        grdZeirit.EndEdit()
        '全行を確かめてから書き戻す（途中で止めたとき一覧を半端に変えない）
        Dim vals As New List(Of Decimal)
        For i As Integer = 0 To m_Count() - 1
            Dim dec As Decimal
            ' Parsing uses the current culture and allows thousands separators, so "1,200" gives
            ' 1200. An empty cell or non-numeric text does not parse and stops the whole OK.
            If Not Decimal.TryParse(CStr(grdZeirit.Rows(i).Cells("EDIT").Value), dec) Then
                MessageBox.Show(m_EditHeader & "を数値で入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            vals.Add(dec)
        Next
        ' The value index equals the grid row index, so PI_Set(i, …) writes back to the same row
        ' PI_Row(i) supplied.
        For i As Integer = 0 To vals.Count - 1
            m_Set(i, vals(i))
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
