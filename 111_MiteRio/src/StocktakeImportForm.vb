' Builds a small import dialog entirely in code and loads a count file into this terminal's
' stocktake work table. The user supplies a warehouse, a stocktake date and a file. The import
' button, or F5, validates them in that order and parses and checks every line before touching the
' work table. It then sets m_Joken and calls FncMakeWk_All, FncUpdateWK for each line, and
' GetTanaWK to show the result. Once any import has succeeded, closing through the close button
' returns OK.
Imports System.IO
Imports System.Text

''' <summary>
''' 棚卸インポート (defined nowhere; written from its caller StocktakeEntryForm.SubF11Syori and the
''' pieces beside it that no other file uses: MDL_Main.m_Joken and the work-table functions of
''' StockTakeData). Takes a warehouse, a stocktake date and a count file, rebuilds this terminal's
''' stocktake work table WD15_TANA for that warehouse and date (FncMakeWk_All: one row per book
''' item/lot), adds one counted row per file line (FncUpdateWK) and shows the imported content per
''' item/lot in its detail part (GetTanaWK). A product the product master lacks is refused. The caller
''' passes nothing in; closed after an import the dialog returns OK, and the caller takes the counts
''' from the work table (GetTanaWK) into its own detail lines.
''' Count file: one count per line, comma separated, Shift_JIS:
''' 品番,数量[,重量[,ロットNo[,ロット連番]]] (the arguments of FncUpdateWK in their order).
''' </summary>
Public Class StocktakeImportForm
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "棚卸インポート"

    ''' <summary>計算済区分：取り込んだ数は金額未計算</summary>
    Private Const C_CALC_FL_MI As String = "0"

    ''' <summary>
    ''' A three-column layout panel holds a label, an input and a side control per row, filled by
    ''' AddRow.
    ''' </summary>
    Private ReadOnly tbl As New TableLayoutPanel
    Private ReadOnly txtSoukoCd As New Ctl_GcColorText
    Private ReadOnly lblSoukoRm As New Label
    Private ReadOnly txtDenYmd As New Ctl_GcColorDate
    Private ReadOnly txtFile As New TextBox
    Private WithEvents btnRef As New Button
    Private WithEvents btnImport As New Button
    Private WithEvents btnClose As New Button
    Private ReadOnly dgvMeisai As New DataGridView
    ''' <summary>取り込みが済んだか（閉じる時に OK を返し、呼び出し元が明細に入れる）</summary>
    Private m_Imported As Boolean = False

    Public Sub New()
        Dim strMsg As String = ""
        Try
            Me.Name = "StocktakeImportForm"
            Me.Text = C_GAMEN_NAME
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.KeyPreview = True
            Me.Size = New Size(700, 500)

            tbl.Dock = DockStyle.Top
            tbl.AutoSize = True
            tbl.ColumnCount = 3
            tbl.Padding = New Padding(8)
            txtSoukoCd.MaxLength = 4
            txtSoukoCd.Width = 60
            lblSoukoRm.AutoSize = True
            lblSoukoRm.Anchor = AnchorStyles.Left
            txtDenYmd.Width = 100
            txtFile.Width = 400
            btnRef.Text = "参照"
            btnImport.Text = "インポート(F5)"
            btnClose.Text = "閉じる"
            For Each b As Button In New Button() {btnRef, btnImport, btnClose}
                b.AutoSize = True
            Next

            ' Rows are added top to bottom. The last row has no label and places the import and
            ' close buttons side by side.
            AddRow("倉庫", txtSoukoCd, lblSoukoRm)
            AddRow("棚卸日", txtDenYmd, Nothing)
            AddRow("取込ファイル", txtFile, btnRef)
            AddRow("", btnImport, btnClose)

            dgvMeisai.Dock = DockStyle.Fill
            dgvMeisai.ReadOnly = True
            dgvMeisai.AllowUserToAddRows = False
            dgvMeisai.AllowUserToDeleteRows = False

            ' The grid is added before the layout panel so the Top-docked panel claims its space
            ' first and the Fill grid takes the rest.
            Me.Controls.Add(dgvMeisai)
            Me.Controls.Add(tbl)
            ' Esc triggers btnClose, so closing by key also goes through btnClose_Click and its
            ' dialog result.
            Me.CancelButton = btnClose

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' A layout failure is reported at once and sets the dialog result to Abort.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub AddRow(ByVal PI_Label As String, ByVal PI_Ctl1 As Control, ByVal PI_Ctl2 As Control)
        ' Each call appends one row. An empty label or Nothing leaves that cell empty.
        Dim r As Integer = tbl.RowCount
        tbl.RowCount = r + 1
        If PI_Label <> "" Then tbl.Controls.Add(New Label With {.Text = PI_Label, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, r)
        If PI_Ctl1 IsNot Nothing Then tbl.Controls.Add(PI_Ctl1, 1, r)
        If PI_Ctl2 IsNot Nothing Then tbl.Controls.Add(PI_Ctl2, 2, r)
    End Sub

    Private Sub StocktakeImportForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets F5 reach the form from any focused control, and PerformClick runs the
        ' same handler as the button.
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnImport.PerformClick()
        End If
    End Sub

    Private Sub btnRef_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRef.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "CSVファイル (*.csv;*.txt)|*.csv;*.txt|すべてのファイル (*.*)|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtFile.Text = dlg.FileName
            End If
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' After an import the caller takes the counts from the work table into its detail lines.
        Me.DialogResult = If(m_Imported, DialogResult.OK, DialogResult.Cancel)
        Me.Close()
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        Dim strMsg As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' On success the message is cleared and m_Imported is set. The flag is never reset, so
            ' a later failed import still closes with OK.
            If FncImport(strMsg) = 0 Then
                strMsg = ""
                m_Imported = True
                MessageBox.Show("インポートしました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 取込ファイルを棚卸ワークへ入れ、明細部に表示する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    Private Function FncImport(ByRef PO_ErrMsg As String) As Integer
        ' iRtn starts at -255 and becomes 0 only at the end. Each Exit Try jumps to the return
        ' with the message already set.
        Dim iRtn As Integer = -255
        Dim lstHinCd As New List(Of String)
        Dim lstSur As New List(Of Decimal)
        Dim lstJur As New List(Of Decimal)
        Dim lstLotNo As New List(Of String)
        Dim lstLotRenban As New List(Of Integer)
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '倉庫
            If Trim(txtSoukoCd.Text) = "" Then
                PO_ErrMsg = "倉庫を入力して下さい。"
                txtSoukoCd.Focus()
                Exit Try
            End If
            ' 0 means found and 15 means no such warehouse. The found record is read back from
            ' FK02.gusrFK02_Souko.
            Select Case FK02.FK02_Search_Souko(Trim(txtSoukoCd.Text), False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                Case 0
                Case 15
                    PO_ErrMsg = "入力された倉庫コードは存在しません。"
                    txtSoukoCd.Focus()
                    Exit Try
                Case Else
                    PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                    Exit Try
            End Select
            lblSoukoRm.Text = FK02.gusrFK02_Souko.SOUKO_RM

            '棚卸日
            If Not txtDenYmd.Value.HasValue Then
                PO_ErrMsg = "棚卸日を入力して下さい。"
                txtDenYmd.Focus()
                Exit Try
            End If

            '取込ファイル（全行を読んでから棚卸ワークを作り直す）
            If Not File.Exists(txtFile.Text) Then
                PO_ErrMsg = "取込ファイルが見つかりません。"
                txtFile.Focus()
                Exit Try
            End If
            ' Code page 932 is Shift_JIS, and the whole file is read at once.
            Dim lines() As String = File.ReadAllLines(txtFile.Text, Encoding.GetEncoding(932))
            ' Blank lines are skipped but still counted, so error messages give the line number as
            ' it appears in the file.
            For i As Integer = 0 To lines.Length - 1
                If Trim(lines(i)) = "" Then Continue For
                Dim f() As String = lines(i).Split(","c)
                Dim sur As Decimal = 0D, jur As Decimal = 0D, renban As Integer = 0
                ' Item code and quantity are required. Weight and lot serial may be blank and then
                ' stay 0, and fields past the fifth are ignored. For example, "A01,10,,L1" gives
                ' quantity 10, weight 0, lot "L1" and serial 0.
                If Trim(f(0)) = "" OrElse f.Length < 2 OrElse Not Decimal.TryParse(Trim(f(1)), sur) OrElse
                   (f.Length > 2 AndAlso Trim(f(2)) <> "" AndAlso Not Decimal.TryParse(Trim(f(2)), jur)) OrElse
                   (f.Length > 4 AndAlso Trim(f(4)) <> "" AndAlso Not Integer.TryParse(Trim(f(4)), renban)) Then
                    PO_ErrMsg = "取込ファイルの" & (i + 1) & "行目が正しくありません。" & vbCrLf & "（品番,数量,重量,ロットNo,ロット連番）"
                    Exit Try
                End If
                ' Each item must be found in the product master. The first missing one stops the
                ' import before the work table is changed.
                If FK02.FK02_Search_Hin(Trim(f(0)), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) <> 0 Then
                    PO_ErrMsg = "取込ファイルの" & (i + 1) & "行目の商品コード[" & Trim(f(0)) & "]は存在しません。"
                    Exit Try
                End If
                lstHinCd.Add(Trim(f(0)))
                lstSur.Add(sur)
                lstJur.Add(jur)
                lstLotNo.Add(If(f.Length > 3, Trim(f(3)), ""))
                lstLotRenban.Add(renban)
            Next

            '棚卸ワークの条件
            m_Joken.Initialize()
            ' The condition takes the warehouse code from the master record and the date as the
            ' control's text.
            m_Joken.SoukoCd = FK02.gusrFK02_Souko.SOUKO_CD
            m_Joken.DenYmd = txtDenYmd.Text

            '帳簿在庫のワーク作成、取り込んだ数の追加
            If FncMakeWk_All(PO_ErrMsg) <> 0 Then Exit Try
            For i As Integer = 0 To lstHinCd.Count - 1
                If FncUpdateWK(C_CALC_FL_MI, lstHinCd(i), lstSur(i), lstJur(i), lstLotNo(i), lstLotRenban(i), PO_ErrMsg) <> 0 Then Exit Try
            Next

            '明細部にインポートした内容を表示
            If GetTanaWK(ds, PO_ErrMsg) <> 0 Then Exit Try
            ' If GetTanaWK gives no DataSet, the grid is cleared.
            dgvMeisai.DataSource = If(ds Is Nothing, Nothing, ds.Tables(0))

            iRtn = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function

End Class
