''' <summary>
''' 売上実績表　詳細設定
''' 2段集計の帳票を集計1ごとに改シートするか(m_Joken.KaiSheet)と印刷先プリンタを選ぶ。
''' プリンタは画面(SalesPerformanceForm)の節の ZenkaiPrinterName に保存する。
''' </summary>
Public Class DetailForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label, combo, check box and buttons are created and placed in code in the constructor;
    ''' the form has no designer layout.
    ''' </summary>
    Friend WithEvents lblPrinter As Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents chkKaiSheet As CheckBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    '前回プリンタを保存するINIの節(一覧画面のフォーム名)
    Private Const C_INI_SECTION As String = "SalesPerformanceForm"

    ''' <summary>
    ''' On any exception the message shows the error text plus the reflected type and method name of
    ''' the current frame, and DialogResult is set to Abort to signal the failure.
    ''' </summary>
    Public Sub New()
        Dim ErrMsg As String = ""
        Try
            Me.Text = "売上実績表　詳細設定"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(420, 110)

            lblPrinter = New Label With {.Text = "プリンタ", .Location = New Point(12, 18), .Size = New Size(70, 20)}
            cboPrinter = New Ctl_GcColorCombo With {.Location = New Point(90, 15), .Size = New Size(315, 22)}
            btnOk = New Button With {.Text = "OK", .Location = New Point(224, 65), .Size = New Size(88, 30)}
            btnCancel = New Button With {.Text = "ｷｬﾝｾﾙ", .Location = New Point(317, 65), .Size = New Size(88, 30)}
            ' The box starts from the current m_Joken.KaiSheet, so reopening shows the last
            ' confirmed choice; only btnOk_Click writes the value back.
            chkKaiSheet = New CheckBox With {.Text = "集計1ごとに改シートする", .Location = New Point(90, 45), .Size = New Size(315, 20),
                                             .Checked = MDL_LU43_Main.m_Joken.KaiSheet}
            Me.Controls.AddRange(New Control() {lblPrinter, cboPrinter, chkKaiSheet, btnOk, btnCancel})
            Me.AcceptButton = btnOk
            Me.CancelButton = btnCancel

            Dim MyPrinter As String = ""
            Dim strMyPrinter As String = ""
            Dim strDefPrinter As String = ""
            ' The saved name is used only when the INI read returns 0 and the value is non-empty;
            ' otherwise strMyPrinter stays empty and selection goes to the default-printer branch.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, C_INI_SECTION, "ZenkaiPrinterName", MyPrinter) = 0 And MyPrinter <> "" Then
                strMyPrinter = Trim(MyPrinter)
            End If
            ' The saved name goes through Com02_CheckWanPrinter before it is matched; an empty
            ' result also sends selection to the fallback branch.
            Dim strWanPrinter As String = Com02.Com02_CheckWanPrinter(strMyPrinter, "", False)

            ' strDefPrinter is passed in here and read afterwards as the default-printer fallback.
            Dim strPrinters() As String = FK04.FK04_GetPrinter(strDefPrinter)
            For i As Integer = 0 To strPrinters.Length - 1
                ' Each printer is added with its name as both text and value, so the name saved by
                ' btnOk_Click is exactly the listed name.
                cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next

            '前回のプリンタ、無ければ既定のプリンタ、無ければ先頭
            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                ' Only this branch forces index 0 when no match is found; the saved-printer branch
                ' has no such fallback.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, MDL_LU43_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' With nothing selected the INI entry is left as it was, but KaiSheet is still stored and
        ' OK is returned.
        If cboPrinter.SelectedIndex >= 0 Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, C_INI_SECTION, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
        End If
        MDL_LU43_Main.m_Joken.KaiSheet = chkKaiSheet.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel, also reached with Esc through CancelButton, leaves both the INI entry and m_Joken
    ''' unchanged.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
