' Shows the report types from the shared MDL_LU42_Main.m_tyohyoList in a grid and lets the user
' pick one. Before showing the form, the caller can set m_selectNo to preselect a row. On OK, the
' chosen number and name are written back to m_selectNo and m_selectNm, and DialogResult becomes
' OK. F5, Enter on the grid and double-clicking a row all go through btnOk_Click, and Escape goes
' through btnCancel_Click.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input.Interop

Public Class ReportTypeSelectForm

    ''' <summary>
    ''' Read on load to preselect a row, and overwritten with the chosen number only when OK is
    ''' confirmed.
    ''' </summary>
    Public m_selectNo As Integer
    Public m_selectNm As String

    ''' <summary>
    '''　フォームがロードされたときの処理
    ''' </summary>
    Private Sub ReportTypeSelectForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim errNO As String = ""
        ' Stays -1 when no row's number equals m_selectNo, so no row is scrolled to.
        Dim selectRowNo As Integer = -1

        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'シートタブを非表示にする
            ReportSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            SpdComm.SetFocusIndicator(ReportSpread)

            '全角半角切換え印字指定
            SpdComm.ChangeInputmap(ReportSpread)

            'コード入力の書式設定
            Dim cno As String = ""
            ' A nonzero result leaves the grid unfilled; errNO is still empty, so no message is
            ' shown.
            If SpdComm.AddNamedStyle_Text(ReportSpread, "styText", cno, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Sub
            End If

            ReportSpread.ActiveSheet.Columns(0).Visible = False

            With ReportSpread.ActiveSheet
                ' Setting the count to zero first clears any rows left from an earlier load before
                ' resizing.
                .RowCount = 0
                .RowCount = MDL_LU42_Main.m_tyohyoList.Count
                If .RowCount > 0 Then
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = "styText"
                End If

                For i As Integer = 0 To MDL_LU42_Main.m_tyohyoList.Count - 1
                    .Cells(i, 0).Text = MDL_LU42_Main.m_tyohyoList(i).No.ToString
                    .Cells(i, 1).Text = MDL_LU42_Main.m_tyohyoList(i).Nm.Trim
                    ' If several rows share the same number, the last match wins.
                    If m_selectNo = CInt(.Cells(i, 0).Text) Then
                        selectRowNo = i
                    End If
                Next
            End With
            If selectRowNo >= 0 Then
                ReportSpread.ActiveSheet.ActiveRowIndex = selectRowNo
                ReportSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            End If

            ' With no rows, OK is disabled so btnOk_Click never reads a cell from an empty sheet.
            If ReportSpread.ActiveSheet.RowCount = 0 Then
                btnOk.Enabled = False
                Me.ActiveControl = btnCancel
            Else
                Me.ActiveControl = ReportSpread
            End If

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame
            sf = trace.GetFrame(0)
            ' Frame 0 is this Load method, so the message names this form and method.
            errNO = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errNO <> "" Then
                MessageBox.Show(errNO, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that loading failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    Private Sub ReportTypeSelectForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Me.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                If btnOk.Enabled Then
                    btnOk_Click(Nothing, Nothing)
                End If
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)

            Case Keys.Enter
                ' Enter confirms only when the grid has focus and has rows; otherwise the key is
                ' left unhandled.
                If Me.ActiveControl Is ReportSpread AndAlso ReportSpread.ActiveSheet.Rows.Count > 0 Then
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
                End If

        End Select

    End Sub

    'OKボタンクリック処理
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        With ReportSpread.ActiveSheet
            ' The number is parsed back from the hidden column 0.
            m_selectNo = CInt(.Cells(.ActiveRowIndex, 0).Text)
            m_selectNm = .Cells(.ActiveRowIndex, 1).Text
        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub
    'キャンセルボタンクリック処理
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Closes without setting a result, so m_selectNo and m_selectNm keep their earlier values.
        Me.Close()

    End Sub
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles ReportSpread.CellDoubleClick
        ' Header double-clicks are ignored, as are double-clicks while OK is disabled.
        If e.ColumnHeader OrElse Not btnOk.Enabled Then
            Exit Sub
        End If
        btnOk_Click(Nothing, Nothing)
    End Sub
End Class
