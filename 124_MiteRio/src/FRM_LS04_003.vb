''' <summary>
''' 出力項目選択。支払明細表の出力項目（PaymentDetailModule.MakeCellDef の項目ID）から
''' 一つを選ばせ、m_koumokuID / m_koumokuNm に返す。ID "" はスペース（空き列）。
''' </summary>
Public Class FRM_LS04_003
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Remains "" until OK or a double-click sets it. After Cancel the caller also sees "", the
    ''' same value as the space item's ID, so only DialogResult tells the two apart.
    ''' </summary>
    Public m_koumokuID As String = ""
    Public m_koumokuNm As String = ""

    ' MakeCellDef が定義する項目ID（並びも同じ）
    Private Shared ReadOnly C_KOUMOKU As String() = {
        "伝票No", "支払伝区", "支払日", "支払締日", "支払先ｺｰﾄﾞ", "支払先略名", "支払先名１", "支払先名２",
        "担当者ｺｰﾄﾞ", "担当者名", "摘要１", "摘要２", "行No", "伝区", "手形No", "振出日", "手形期日",
        "取引口座", "口座種別", "支払額", "内未払額", "相殺得意先", "備考", "ﾏｰｸ", "更新日",
        "FB銀行ｺｰﾄﾞ", "FB銀行ｶﾅ", "FB支店ｺｰﾄﾞ", "FB支店ｶﾅ", "FB口座番号", "FB口座名義", "FB口座種別",
        "自社口座関係", "通貨", "レート", "ファイル", "国内/海外", "FB作成区分", ""}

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
        ' Rows are added in array order, so SelectedIndex maps straight back into C_KOUMOKU in
        ' btnOk_Click. The display text （スペース） is never read back.
        For Each id As String In C_KOUMOKU
            lstKoumoku.Items.Add(If(id = "", "（スペース）", id))
        Next
        ' Row 0 is preselected, so pressing OK without picking returns 伝票No.
        lstKoumoku.SelectedIndex = 0

        btnOk.Text = "OK"
        btnOk.SetBounds(96, 364, 75, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(177, 364, 75, 28)
        ' Cancel closes the dialog through its DialogResult. OK has none, so the dialog closes
        ' only when btnOk_Click sets DialogResult.
        btnCancel.DialogResult = DialogResult.Cancel

        Me.Controls.AddRange(New Control() {lstKoumoku, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' A double-click on a row takes the same path as OK.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, lstKoumoku.DoubleClick
        ' With no row selected, nothing is returned and the dialog stays open.
        If lstKoumoku.SelectedIndex < 0 Then Exit Sub
        m_koumokuID = C_KOUMOKU(lstKoumoku.SelectedIndex)
        m_koumokuNm = PaymentDetailModule.MakeCellDef(m_koumokuID).JpnNm
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
