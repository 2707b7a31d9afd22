''' <summary>
''' 構成品登録　出力
''' 完成品コード(空欄なら全件)の構成品マスタ(M59_KOUSEI_HD/BD)をCSVファイルに出力する。
''' </summary>
Public Class BomExportSettingsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblKanseiHin As Label
    Friend WithEvents txtKanseiHinCd As Ctl_GcCdBox
    Friend WithEvents lblHinNm As Label
    Friend WithEvents btnOutput As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>
    ''' Builds the dialog in code: a product code box with a name label beside it, an output button,
    ''' and a close button that Esc also triggers through CancelButton.
    ''' </summary>
    Public Sub New()
        Me.Text = "構成品登録　出力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(440, 110)

        lblKanseiHin = New Label With {.Text = "完成品", .Location = New Point(12, 18), .Size = New Size(70, 20)}
        lblHinNm = New Label With {.Location = New Point(225, 18), .Size = New Size(205, 20)}
        txtKanseiHinCd = New Ctl_GcCdBox With {.Location = New Point(90, 15), .Size = New Size(128, 19), .MaxLength = 14,
                                              .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin,
                                              .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll,
                                              .orgLabelNm1 = lblHinNm, .orgInvalidCdClear = True,
                                              .orgNeedKeyDownSansyo = True, .orgNeedValidCheck = True}
        btnOutput = New Button With {.Text = "出力", .Location = New Point(244, 65), .Size = New Size(88, 30)}
        btnCancel = New Button With {.Text = "閉じる", .Location = New Point(342, 65), .Size = New Size(88, 30)}
        Me.Controls.AddRange(New Control() {lblKanseiHin, txtKanseiHinCd, lblHinNm, btnOutput, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Reads the composition rows for the trimmed code, asks for a file name, writes the rows as
    ''' Shift_JIS CSV and logs the output. Every exit passes through Finally, which disposes the
    ''' dataset and shows msg only if it is not empty, so cancelling the save dialog ends silently.
    ''' </summary>
    Private Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click
        Dim msg As String = ""
        Dim ds As New DataSet
        Try
            Dim rtn As Integer = m_clsKousei.GetKouseiHin(Trim(txtKanseiHinCd.Text), ds, "Kousei", msg)
            ' A negative result ends here. Any text GetKouseiHin placed in msg is shown by
            ' Finally.
            If rtn < 0 Then Exit Try
            ' The not-found code and an empty table both count as no data.
            If rtn = KouseiDefinitions.cRTN_NOTFOUND OrElse ds.Tables("Kousei").Rows.Count = 0 Then
                msg = "出力するデータがありません"
                Exit Try
            End If

            Dim path As String
            Using dlg As New SaveFileDialog With {.Filter = "CSVファイル(*.csv)|*.csv", .FileName = "構成品マスタ.csv"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Try
                path = dlg.FileName
            End Using

            Dim tbl As DataTable = ds.Tables("Kousei")
            ' False overwrites an existing file instead of appending to it.
            Using sw As New IO.StreamWriter(path, False, System.Text.Encoding.GetEncoding("shift_jis"))
                ' The header row writes the column names as they are, without quotes.
                sw.WriteLine(String.Join(",", tbl.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each dr As DataRow In tbl.Rows
                    ' Each value is trimmed, DBNull becomes empty, embedded quotes are doubled and
                    ' the whole value is quoted. For example, ab"c becomes "ab""c".
                    sw.WriteLine(String.Join(",", dr.ItemArray.Select(Function(v) """" & Replace(Trim(CStr(If(IsDBNull(v), "", v))), """", """""") & """")))
                Next
            End Using
            ' Logged only after the file has been fully written and closed.
            FK01.FK01_WriteOpeLog("出力", "完成品コード: " & Trim(txtKanseiHinCd.Text))
            MessageBox.Show("出力しました", "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ds.Dispose()
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
