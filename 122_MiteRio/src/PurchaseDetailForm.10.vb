' Builds the purchase detail form's Excel export and handles its condition selection.
' Export_ExcelDirect writes the first table of a DataSet to a new workbook through the
' OfficeOpenXml package, taking headers and number formats from gusrFK12_ColSelect. It reports
' progress and checks for cancellation through m_frmSyori, then opens the saved file. Choosing a
' condition runs a modal dialog, saves the grid's column widths to the ini file, clears the grid,
' resets the mode and loads the chosen condition. If a user condition fails to load, the first
' default condition is loaded instead.
Imports FarPoint.Win.Spread

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 only when the workbook is saved and opened. Any exception or a cancel leaves -255,
    ''' with the reason in PO_ErrMsg. On cancel, Exit Try skips Save, but any earlier file at that
    ''' path has already been deleted.
    ''' </summary>
    Private Function Export_ExcelDirect(ByRef PI_ds As DataSet,
                                        ByRef PI_FileNm As String,
                                        ByRef PO_ErrMsg As String) As Integer
        Export_ExcelDirect = -255

        Dim xlWork As OfficeOpenXml.ExcelPackage = Nothing

        Try
            Dim xlCounter As Integer
            Dim strWrite As String
            Dim FldNo As Integer
            Dim ColNo As Integer
            Dim i As Integer

            PO_ErrMsg = ""

            Dim fiNewFile As System.IO.FileInfo
            fiNewFile = New System.IO.FileInfo(PI_FileNm)

            ' FileInfo caches whether the file exists, so after the delete a new instance is made
            ' to give the package a fresh, nonexistent target.
            If fiNewFile.Exists Then
                fiNewFile.Delete()
                fiNewFile = New System.IO.FileInfo(PI_FileNm)
            End If

            ' Sets up the progress form with the row count, which is matched by one CountUp call
            ' per exported row below.
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count, 0, 0)

            xlWork = New OfficeOpenXml.ExcelPackage(fiNewFile)
            Dim xlSheet As OfficeOpenXml.ExcelWorksheet = xlWork.Workbook.Worksheets.Add("Sheet1")

            xlCounter = 1

            ' Row 1 holds one header per selected column. xlGeneral columns get a
            ' thousands-separated format with SyosuKeta decimals: SyosuKeta 2 gives "#,##0.00" and
            ' 0 gives "#,##0". Every other type is formatted as text "@".
            For FldNo = 0 To UBound(gusrFK12_ColSelect)
                xlSheet.Cells(xlCounter, FldNo + 1).Value = gusrFK12_ColSelect(FldNo).JpnColNm

                With gusrFK12_ColSelect(FldNo)
                    Select Case .XlsDataType
                        Case enmExpExcelFormat.xlGeneral
                            If gusrFK12_ColSelect(FldNo).SyosuKeta = 0 Then
                                xlSheet.Column(FldNo + 1).Style.Numberformat.Format = "#,##0"
                            Else
                                xlSheet.Column(FldNo + 1).Style.Numberformat.Format = "#,##0." & New String("0"c, gusrFK12_ColSelect(FldNo).SyosuKeta)
                            End If

                        Case Else
                            xlSheet.Column(FldNo + 1).Style.Numberformat.Format = "@"
                    End Select
                End With
            Next

            xlCounter = xlCounter + 1

            For i = 0 To PI_ds.Tables(0).Rows.Count - 1
                With PI_ds.Tables(0).Rows(i)
                    For FldNo = 0 To UBound(gusrFK12_ColSelect)
                        ' Table columns are offset by two: entry 0 reads column 2, so the first
                        ' two table columns are never exported.
                        ColNo = FldNo + 2

                        ''固定長の少数点の場合、直接値を代入する。
                        If (gusrFK12_ColSelect(FldNo).XlsDataType = enmExpExcelFormat.xlGeneral) And
                           (gusrFK12_ColSelect(FldNo).FormatStr <> "") Then
                            ' A numeric column with a FormatStr keeps the raw value so the
                            ' column's number format applies. Null is written as 0 here, whereas
                            ' in the other branch a null leaves the cell blank.
                            If Not .IsNull(ColNo) Then
                                xlSheet.Cells(xlCounter, FldNo + 1).Value = .Item(ColNo)
                            Else
                                xlSheet.Cells(xlCounter, FldNo + 1).Value = 0
                            End If
                        Else
                            If Not .IsNull(ColNo) Then
                                ' Every other column, including xlGeneral with an empty FormatStr,
                                ' is written as a string, with CRLF replaced by a space so each
                                ' value stays on one line.
                                strWrite = Replace(CType(.Item(ColNo), String), vbCrLf, " ")

                                With gusrFK12_ColSelect(FldNo)
                                    Select Case .XlsDataType
                                        Case enmExpExcelFormat.xlYmd,
                                               enmExpExcelFormat.xlYm
                                            xlSheet.Cells(xlCounter, FldNo + 1).Value = Com06.Com06_DayFmt(strWrite)

                                        Case enmExpExcelFormat.xl99ToDD
                                            ' xl99ToDD values are first converted by Com06_99toDD
                                            ' and then passed through the same date formatting as
                                            ' xlYmd and xlYm.
                                            xlSheet.Cells(xlCounter, FldNo + 1).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(strWrite))

                                        Case Else
                                            xlSheet.Cells(xlCounter, FldNo + 1).Value = strWrite

                                    End Select
                                End With

                            End If

                        End If

                    Next
                End With

                xlCounter = xlCounter + 1
                m_frmSyori.CountUp(1)
                ' Lets the progress form handle a click on its cancel button before CancelClicked
                ' is checked.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If


            Next

            ' Column widths are fitted once, after every row has been written.
            xlSheet.Cells.AutoFitColumns()

            xlWork.Save()

            '作成したエクセルファイルを開く
            COM08_OpenFile(PI_FileNm)

            Export_ExcelDirect = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs on success, cancel and error alike. The progress form is closed and cleared, so
            ' each export needs a new one, and cleanup errors are swallowed so they cannot replace
            ' the result.
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

                If xlWork IsNot Nothing Then xlWork.Dispose()

            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Skips saving when SyukeiGokei is set. Otherwise it stores the widths of grid columns 1 to
    ''' ColumnCount-1 under the section "発注明細表_&lt;JokenNm&gt;_幅". Keys start at 0, so key "0" holds
    ''' grid column 1, and column 0 is never saved.
    ''' </summary>
    Private Sub SaveColumnWidth()
        Dim strErr As String = ""

        Try
            strErr = ""

            If m_Joken.SyukeiGokei Then
                Exit Try
            End If

            For i As Integer = 1 To spdMain.ActiveSheet.ColumnCount - 1
                Com05.Com05_IniSet(gstrMyPgIniFullPath, "発注明細表_" & m_Joken.JokenNm & "_幅", CStr(i - 1), spdMain.ActiveSheet.Columns(i).Width.ToString)
            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the code range in order using a trimmed string comparison. From "B100" with To "A"
    ''' sets To to "B100". An empty To is also filled, since "" sorts below any non-empty code. The
    ''' copied tooltip uses From's m_Rm.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        Me.ToolTip1.SetToolTip(Me.txtHinCdFr, Me.txtHinCdFr.Text & " " & Me.txtHinCdFr.m_Rm)

        '品名自動設定
        If Trim(Me.txtHinCdTo.Text) < Trim(Me.txtHinCdFr.Text) Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.ToolTip1.SetToolTip(Me.txtHinCdTo, Me.txtHinCdFr.Text & " " & Me.txtHinCdFr.m_Rm)
        End If
    End Sub
    Private Sub txtHinCdTo_Validated(sender As Object, e As EventArgs) Handles txtHinCdTo.Validated
        Me.ToolTip1.SetToolTip(Me.txtHinCdTo, Me.txtHinCdTo.Text & " " & Me.txtHinCdTo.m_Rm)
    End Sub

    ''' <summary>
    ''' Cancelling the event means the drop-down list never opens, and the selection dialog is shown
    ''' in its place. Widths are saved only while the grid is visible, before the rows are cleared
    ''' and the mode returns to Init.
    ''' </summary>
    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim strErr As String = ""
        Dim frmSelect As FRM_FK12_002

        Dim strTargetJokenCd As String

        frmSelect = Nothing

        Try
            e.Cancel = True

            strTargetJokenCd = Me.cboJoken.Text

            frmSelect = New FRM_FK12_002(strTargetJokenCd, m_defaultJoken)

            If frmSelect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                If Me.spdMain.Visible Then SaveColumnWidth()
                Me.spdMain.ActiveSheet.RowCount = 0

                Call SubChangeMode(MyMode.Init)

                Call JokenSelectChanged(frmSelect.m_SelectedNm)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If frmSelect IsNot Nothing Then
                frmSelect.Dispose()
                frmSelect = Nothing
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo with the chosen name as its only item. If a default condition fails, it
    ''' stops without SetCtrlFromJoken. If a user condition fails, it calls itself with
    ''' m_defaultJoken(0), and this call's Finally still shows any message that SetUserJoken set.
    ''' </summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim strErr As String = ""

        Try
            Me.cboJoken.Items.Clear()
            Me.cboJoken.AddList(PI_JokenNm, "")
            Me.cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(Me.cboJoken.SelectedItem.Text, m_defaultJoken) Then
                If CellDefinitions.SetDefaultJoken(Me.cboJoken.SelectedItem.Text, strErr) < 0 Then
                    Exit Try
                End If
            ElseIf CellDefinitions.SetUserJoken(Me.cboJoken.SelectedItem.Text, strErr) < 0 Then
                Call JokenSelectChanged(m_defaultJoken(0))
                Exit Try
            End If

            Call SetCtrlFromJoken()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Values run 0 to 9 in declaration order, so ListEnd equals the number of members before it.
    ''' </summary>
    Public Enum enmGokei
        KeyKeiFl = 0
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Sur
        Kin
        ListEnd
    End Enum

    Public Enum enmSht
        Hyo = 0
        Sum = 1
    End Enum

    ''' <summary>
    ''' Holds five Decimal totals. Initialize sets each back to zero, so an instance can be cleared
    ''' in place.
    ''' </summary>
    Public Structure KeiStruct
        Public Sur As Decimal
        Public Jur As Decimal
        Public Kin As Decimal
        Public ZanSur As Decimal
        Public GaiKin As Decimal
        Public Sub Initialize()
            Me.Sur = 0
            Me.Jur = 0
            Me.Kin = 0
            Me.ZanSur = 0
            Me.GaiKin = 0
        End Sub
    End Structure


End Class
