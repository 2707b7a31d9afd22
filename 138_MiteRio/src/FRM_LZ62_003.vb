''' <summary>
''' 出力項目選択。生産明細表の出力項目（ProductionDetailReport.MakeCellDef の項目ID）から
''' 一つを選ばせ、m_koumokuID / m_koumokuNm に返す。ID "" はスペース（空き列）。
''' </summary>
Public Class FRM_LZ62_003
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The value changes only on OK. "" is also a valid choice (the spacer), so callers must check
    ''' DialogResult to tell a cancel from a pick.
    ''' </summary>
    Public m_koumokuID As String = ""
    Public m_koumokuNm As String = ""

    ' MakeCellDef が定義する項目ID（並びも同じ。別名の「倉庫」「重単」は除く）
    Private Shared ReadOnly C_KOUMOKU As String() = {
        "伝票No", "受注No", "伝票日付", "出庫日", "入庫日", "受注No-行No", "受注数量", "受注単価", "受注金額", "受注納期",
        "完成品ｺｰﾄﾞ", "完成品品名", "完成品規格", "完成品略名", "担当者ｺｰﾄﾞ", "担当者名", "完成品倉庫", "重量", "数量", "完成品LotNo",
        "完成品Lot連番", "完成品賞味期限", "受入単価", "受入金額", "備考", "メモ", "行No", "伝区", "材料ｺｰﾄﾞ", "材料品名", "材料略名",
        "材料規格", "材料倉庫", "構成数量", "材料LotNo", "材料Lot連番", "材料賞味期限", "原区", "所要数量", "所要重量", "単位", "重量単位",
        "払出単価", "種別", "払出金額", "材料備考１", "材料備考２", "ﾏｰｸ", "更新日", "商品分類１", "商品分類２", "商品分類３", "商品分類４",
        "商品分類５", "商品分類６", ""}

    Private WithEvents lstKoumoku As New ListBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "出力項目選択"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(260, 400)

        lstKoumoku.SetBounds(8, 8, 244, 348)
        For Each id As String In C_KOUMOKU
            ' Rows are added in C_KOUMOKU order, so SelectedIndex is also the array index used in
            ' btnOk_Click. The "" ID gets a display label but is stored as "".
            lstKoumoku.Items.Add(If(id = "", "（スペース）", id))
        Next
        ' Preselecting row 0 means OK works at once and returns the first ID.
        lstKoumoku.SelectedIndex = 0

        btnOk.Text = "OK"
        btnOk.SetBounds(96, 364, 75, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(177, 364, 75, 28)
        btnCancel.DialogResult = DialogResult.Cancel

        Me.Controls.AddRange(New Control() {lstKoumoku, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' The handler also runs on a list double-click, so double-clicking a row confirms it; the
    ''' index guard covers a double-click with no row selected.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, lstKoumoku.DoubleClick
        If lstKoumoku.SelectedIndex < 0 Then Exit Sub
        m_koumokuID = C_KOUMOKU(lstKoumoku.SelectedIndex)
        m_koumokuNm = ProductionDetailReport.MakeCellDef(m_koumokuID).JpnNm
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
