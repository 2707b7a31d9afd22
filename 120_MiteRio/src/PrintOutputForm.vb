' Exports opening stock to a tab-separated Shift-JIS text file, filtered by the item and warehouse
' boxes. btnOutput_Click swaps its own conditions into the shared MDL_F02_Main.m_Joken and reads
' the rows through StockDataAccess.ReadZaikoData. It then writes a header line and one line per
' row of the last table. It puts the saved conditions back in Finally on every path.
Imports System.IO
Imports System.Text

''' <summary>
''' 出力（開始在庫登録 F10）
''' 指定した商品・倉庫の開始在庫を、インポート（StockImportForm）と同じ形式のテキスト
''' （タブ区切り、Shift-JIS、1行目は項目名：倉庫コード・商品コード・開始数量・開始重量・開始金額）に出力する。
''' 商品・倉庫が空の時は全件。登録済みの開始在庫（R31）がある組合せだけを出力する。
''' </summary>
Public Class PrintOutputForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Private lblHin As System.Windows.Forms.Label
    Private lblSouko As System.Windows.Forms.Label
    Private lblHinRm As System.Windows.Forms.Label
    Private lblSoukoNm As System.Windows.Forms.Label
    Private WithEvents btnOutput As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        txtHinCd = New Ctl_GcCdBox(components)
        txtSoukoCd = New Ctl_GcCdBox(components)
        lblHin = New System.Windows.Forms.Label()
        lblSouko = New System.Windows.Forms.Label()
        lblHinRm = New System.Windows.Forms.Label()
        lblSoukoNm = New System.Windows.Forms.Label()
        btnOutput = New System.Windows.Forms.Button()
        btnCancel = New System.Windows.Forms.Button()

        lblHin.Text = "商品"
        lblHin.Location = New System.Drawing.Point(12, 18)
        lblHin.Size = New System.Drawing.Size(60, 23)
        txtHinCd.Location = New System.Drawing.Point(78, 16)
        txtHinCd.Size = New System.Drawing.Size(147, 23)
        txtHinCd.MaxLength = 14
        txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        txtHinCd.Name = "txtHinCd"
        txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        txtHinCd.orgNeedValidCheck = True
        txtHinCd.orgNeedKeyDownSansyo = True
        txtHinCd.orgLabelRm = lblHinRm
        lblHinRm.Location = New System.Drawing.Point(232, 18)
        lblHinRm.Size = New System.Drawing.Size(200, 23)

        lblSouko.Text = "倉庫"
        lblSouko.Location = New System.Drawing.Point(12, 50)
        lblSouko.Size = New System.Drawing.Size(60, 23)
        txtSoukoCd.Location = New System.Drawing.Point(78, 48)
        txtSoukoCd.Size = New System.Drawing.Size(63, 23)
        txtSoukoCd.MaxLength = 4
        txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        txtSoukoCd.Name = "txtSoukoCd"
        txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        txtSoukoCd.orgNeedValidCheck = True
        txtSoukoCd.orgNeedKeyDownSansyo = True
        txtSoukoCd.orgLabelNm1 = lblSoukoNm
        lblSoukoNm.Location = New System.Drawing.Point(148, 50)
        lblSoukoNm.Size = New System.Drawing.Size(284, 23)

        btnOutput.Text = "出力"
        btnOutput.Location = New System.Drawing.Point(256, 88)
        btnOutput.Size = New System.Drawing.Size(84, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New System.Drawing.Point(348, 88)
        btnCancel.Size = New System.Drawing.Size(84, 28)
        btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Text = "出力"
        Me.ClientSize = New System.Drawing.Size(444, 128)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblHin, txtHinCd, lblHinRm, lblSouko, txtSoukoCd, lblSoukoNm, btnOutput, btnCancel})
    End Sub

    Private Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click
        Dim errMsg As String = ""
        ' Taken before any change, so Finally can restore the caller's conditions after success, a
        ' user cancel or an exception.
        Dim saveJoken As StockDataAccess.Joken = MDL_F02_Main.m_Joken
        Try
            Dim ds As New DataSet
            '開始在庫の読み込み（画面の条件は出力後に戻す）
            MDL_F02_Main.m_Joken.Initialize()
            MDL_F02_Main.m_Joken.HinCd = txtHinCd.Text
            MDL_F02_Main.m_Joken.SoukoCd = txtSoukoCd.Text
            MDL_F02_Main.m_Joken.OnlyDataAri = True
            Dim rtn As Integer = StockDataAccess.ReadZaikoData(ds, errMsg)
            ' A return of 15 is reported as no data. Any other nonzero return exits with whatever
            ' errMsg ReadZaikoData filled in.
            If rtn = 15 Then
                errMsg = "出力するデータがありません"
                Exit Try
            ElseIf rtn <> 0 Then
                Exit Try
            End If

            Using dlg As New SaveFileDialog
                dlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                dlg.FileName = "開始在庫.txt"
                ' Cancelling the save dialog leaves the form open with no message.
                If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Try

                FK01_WriteOpeLog("出力", "商品コード: " & txtHinCd.Text & ", 倉庫コード: " & txtSoukoCd.Text)
                Using w As New StreamWriter(dlg.FileName, False, Encoding.GetEncoding("shift_jis"))
                    w.WriteLine(String.Join(vbTab, {"倉庫コード", "商品コード", "開始数量", "開始重量", "開始金額"}))
                    ' Only the last table in the DataSet is written. A DBNull in SUR, JUR or
                    ' ZEIOFF makes CDec throw, and the Catch shows that message.
                    For Each dr As DataRow In ds.Tables(ds.Tables.Count - 1).Rows
                        w.WriteLine(String.Join(vbTab, {CStr(dr("SOUKO_CD")), CStr(dr("HIN_CD")),
                                                        CDec(dr("SUR")).ToString(), CDec(dr("JUR")).ToString(), CDec(dr("ZEIOFF")).ToString()}))
                    Next
                End Using
            End Using
            ' OK is set only after the writer is disposed, so a write failure never closes the
            ' form as a success.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            errMsg = ex.Message
        Finally
            MDL_F02_Main.m_Joken = saveJoken
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
End Class
