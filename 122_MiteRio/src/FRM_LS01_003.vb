' Builds a fixed-size dialog that lists item display names and returns the chosen item ID and name
' through two public fields. The constructor fills the list box and m_Ids in the same order, so a
' list index maps straight to an ID, with index 0 kept for the empty choice. The Select button and
' a double-click both go through SelectAndClose, which sets the fields and closes with OK.
Option Explicit On

''' <summary>
''' 出力項目の選択（発注明細表）。条件画面の「出力項目」ボタンが New FRM_LS01_003 で開き、
''' 選ばれた項目の ID（MakeCellDef の項目 ID）を m_koumokuID に、表示名を m_koumokuNm に入れて OK で閉じる。
''' 「（なし）」を選ぶと m_koumokuID は空になり、呼び出し元はその列を空にする。
''' </summary>
Public Class FRM_LS01_003
    Inherits Form

    ''' <summary>選ばれた項目 ID</summary>
    Public m_koumokuID As String = ""
    ''' <summary>選ばれた項目の表示名</summary>
    Public m_koumokuNm As String = ""

    ''' <summary>MakeCellDef が知っている項目 ID</summary>
    Private Shared ReadOnly C_KOUMOKU_ID As String() = {
        "発注No", "発注日", "納期", "現掛区分", "仕入先ｺｰﾄﾞ", "仕入先略名",
        "仕入先名１", "仕入先名２", "担当者ｺｰﾄﾞ", "担当者名", "直送先名１", "直送先名２",
        "直送先〒", "直送先住所１", "直送先住所２", "直送先住所３", "直送先住所４", "直送先TEL",
        "直送先FAX", "地区名", "先方担当者", "摘要１", "摘要２", "件名",
        "メモ", "ファイル", "インポート", "行No", "入荷", "伝区",
        "商品ｺｰﾄﾞ", "品名", "型番・規格", "明細納期", "原区", "入数",
        "ケース", "倉庫", "数量", "重量", "重単", "単位",
        "単価", "種別", "金額", "仕入先", "備考１", "備考２",
        "ﾏｰｸ", "受注No-行No", "発注残", "更新日", "支払先ｺｰﾄﾞ", "支払先略名",
        "支払先名１", "支払先名２", "商品分類１", "商品分類２", "商品分類３", "商品分類４",
        "商品分類５", "商品分類６", "仕入先分類１", "仕入先分類２", "仕入先分類３", "仕入先分類４",
        "仕入先分類５", "税区分", "Ship Via", "通貨", "レート", "国内/海外",
        "外貨単価", "外貨金額"}

    Private WithEvents lstKoumoku As New ListBox
    Private WithEvents btnSelect As New Button
    Private WithEvents btnClose As New Button
    ''' <summary>
    ''' Entry i holds the ID shown at list index i, so items must always be added to both lists
    ''' together.
    ''' </summary>
    Private ReadOnly m_Ids As New List(Of String)

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "出力項目選択"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 440)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        lstKoumoku.Dock = DockStyle.Fill
        lstKoumoku.IntegralHeight = False

        Dim pnlFoot As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnSelect.Text = "選択"
        btnSelect.SetBounds(80, 6, 100, 28)
        btnClose.Text = "キャンセル"
        btnClose.SetBounds(190, 6, 100, 28)
        ' Cancel or Escape closes without touching m_koumokuID or m_koumokuNm, so they keep their
        ' earlier values, empty on a new form.
        btnClose.DialogResult = DialogResult.Cancel
        pnlFoot.Controls.Add(btnSelect)
        pnlFoot.Controls.Add(btnClose)

        Me.Controls.Add(lstKoumoku)
        Me.Controls.Add(pnlFoot)
        Me.AcceptButton = btnSelect
        Me.CancelButton = btnClose

        ' Index 0 pairs an empty ID with the none label, keeping both lists aligned for the loop
        ' below.
        m_Ids.Add("")
        lstKoumoku.Items.Add("（なし）")
        For Each id As String In C_KOUMOKU_ID
            m_Ids.Add(id)
            lstKoumoku.Items.Add(MakeCellDef(id).JpnNm)
        Next
        ' Enter triggers Select at once, returning the empty choice unless the user moves.
        lstKoumoku.SelectedIndex = 0
    End Sub

    Private Sub SelectAndClose()
        ' With nothing selected the dialog stays open and the fields are unchanged.
        If lstKoumoku.SelectedIndex < 0 Then Exit Sub
        m_koumokuID = m_Ids(lstKoumoku.SelectedIndex)
        ' For example, index 1 gives ID 発注No and, as name, its MakeCellDef display text.
        m_koumokuNm = If(m_koumokuID = "", "", CStr(lstKoumoku.SelectedItem))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectAndClose()
    End Sub

    Private Sub lstKoumoku_DoubleClick(sender As Object, e As EventArgs) Handles lstKoumoku.DoubleClick
        SelectAndClose()
    End Sub

End Class
