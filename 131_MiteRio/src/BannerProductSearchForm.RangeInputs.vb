' Handles the from/to range inputs on the banner product search form. Pressing F4 or Space in a
' number box opens a lookup dialog and copies the chosen record's number into that box, and the
' slip-number dropdown is redirected to the same lookup. Validated handlers tidy the entered text
' and raise the upper bound to the lower bound when it falls below it. Lookup errors are caught
' and shown in a message box instead of being passed up.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class BannerProductSearchForm
    Inherits System.Windows.Forms.Form

    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNoFr.KeyDown, txtHtuNoTo.KeyDown

        Dim msg As String = ""
        Try
            Dim sndr = CType(sender, Ctl_GcColorText)

            ' Read-only boxes get no lookup, so a locked range cannot be changed through the
            ' dialog.
            If sndr.ReadOnly = True Then Exit Sub

            Dim instList As New List(Of FK03Htu.HtuRecord)
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    e.Handled = True
                    ' A return of 0 is treated as a selection, and only the first record in
                    ' instList is copied into the box.
                    If FK03Htu.ShowSansyo(Me, instList, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse) = 0 Then
                        sndr.Text = instList(0).HTU_NO
                    End If
            End Select
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            ' Frame 0 is this handler, so the message names the class and method where the error
            ' was caught, not where it was thrown.
            msg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub txtHtuNoFr_Validated(sender As Object, e As EventArgs) Handles txtHtuNoFr.Validated
        txtHtuNoFr.Text = Trim(txtHtuNoFr.Text)
        ' Right-aligns to width 9 with leading spaces, so "123" becomes six spaces plus "123".
        ' Once both boxes are padded, the text comparison below ranks "99" under "123".
        txtHtuNoFr.Text = String.Format("{0, " & 9 & "}", txtHtuNoFr.Text)
        If txtHtuNoTo.Text < txtHtuNoFr.Text Then
            txtHtuNoTo.Text = txtHtuNoFr.Text
        End If
    End Sub

    Private Sub txtHtuNoTo_Validated(sender As Object, e As EventArgs) Handles txtHtuNoTo.Validated
        txtHtuNoTo.Text = Trim(txtHtuNoTo.Text)
        txtHtuNoTo.Text = String.Format("{0, " & 9 & "}", txtHtuNoTo.Text)
    End Sub

    '伝票№用のインクリメンタル検索ボックスドロップオープン処理
    Private Sub txtDenNo_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) _
        Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening

        ' Cancelling the native dropdown and sending a synthetic F4 makes the dropdown button open
        ' the same lookup dialog as the keyboard.
        CType(e, CancelEventArgs).Cancel = True
        txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    '伝票№インクリメンタル検索渡し
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown

        Dim lastMsg As String = ""
        Try
            Dim sndr = CType(sender, Ctl_GcColorText)

            If sndr.ReadOnly = True Then Exit Sub

            ' A TaisyoDen of 0 selects the sales slip lookup, and any other value uses the
            ' purchase slip lookup.
            If m_joken.TaisyoDen = 0 Then '売上
                'インクリメンタル検索渡し--------------------------------------------------------------START
                Dim instList As New List(Of FK03Uri.gtypFK03Uri)
                Select Case e.KeyCode
                    Case Keys.F4, Keys.Space
                        e.Handled = True
                        If FK03Uri.ShowSansyo(Me, instList, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                            sndr.Text = instList(0).DEN_NO
                        End If
                End Select
                'インクリメンタル検索渡し--------------------------------------------------------------END
            Else    '仕入
                'インクリメンタル検索渡し--------------------------------------------------------------START
                Dim instList As New List(Of FK03Sir.gtypFK03Sir)
                Select Case e.KeyCode
                    Case Keys.F4, Keys.Space
                        e.Handled = True
                        If FK03Sir.ShowSansyo(Me, instList, 3, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse) = 0 Then
                            sndr.Text = instList(0).DEN_NO
                        End If
                End Select
                'インクリメンタル検索渡し--------------------------------------------------------------END
            End If

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            lastMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally
            If lastMsg <> "" Then
                MessageBox.Show(lastMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        Dim denFr As Integer = 0
        Dim denTo As Integer = 0

        If txtDenNoFr.Text <> "" Then
            ' These bounds are compared as integers, and an empty box counts as 0. For example,
            ' with Fr "500" and To empty, 0 < 500, so To becomes "500".
            denFr = CInt(txtDenNoFr.Text)
        End If
        If txtDenNoTo.Text <> "" Then
            denTo = CInt(txtDenNoTo.Text)
        End If
        If denTo < denFr Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub

    Private Sub txtTanCdFr_Validated(sender As Object, e As EventArgs) Handles txtTanCdFr.Validated
        Dim txtFr As Ctl_GcCdBox = Nothing
        Dim txtTo As Ctl_GcCdBox = Nothing
        Dim lblFr As Label = Nothing
        Dim lblTo As Label = Nothing

        ' The handler is wired only to txtTanCdFr, so this branch pairs it with its upper code box
        ' and both name labels.
        If sender Is txtTanCdFr Then
            txtFr = txtTanCdFr
            txtTo = txtTanCdTo
            lblFr = lblTanRmFr
            lblTo = lblTanRmTo
        End If
        If txtTo.Text < txtFr.Text Then
            txtTo.Text = txtFr.Text
            ' The name label is copied along with the code, so the upper bound's displayed name
            ' stays in step with its code.
            lblTo.Text = lblFr.Text
        End If
    End Sub

End Class
