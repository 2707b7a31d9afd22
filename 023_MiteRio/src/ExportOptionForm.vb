''' <summary>
''' Exports the operation log held in MDL_C16_Main.m_dtOpeLog either as an Excel workbook or as a
''' delimited text file. Both export buttons share one click handler. It checks for the template
''' workbook, lets MasterOutputForm choose the output path and columns from the list
''' CreateKoumokuList builds, deletes any existing output file, and then calls MakeExcelWkTxt or
''' MakeTxt. The Excel path writes two Shift_JIS work files and then runs a macro in the template
''' that takes the format file's path as its argument, while the text path writes the output file
''' directly. Each step reports failure through a ByRef message string that the handler's Finally
''' block shows, and m_frmSyori holds a progress form only for the length of one export call.
''' </summary>
Public Class ExportOptionForm

    ''' <summary>
    ''' Template workbook, appended to FK01.gstrXlsDirNm; it must exist before either kind of export
    ''' starts, and it contains the macro named in C_LST_EXP_MACRO_NM.
    ''' </summary>
    Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    ''' <summary>
    ''' Format work file under FK01.gstrMyTmpDirNm; its full path is the one argument passed to the
    ''' macro.
    ''' </summary>
    Const C_WK_TXTFILE_NM As String = "\wk_操作ログ.txt"
    ''' <summary>
    ''' Data work file; its full path is written as the first line of the format file so that the
    ''' macro can find it.
    ''' </summary>
    Const C_WK_EXP_TXTFILE_NM As String = "\wk_操作ログExp.txt"
    Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set on load and used only to decide whether the Excel button is enabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress dialog, created at the start of each Make function and closed in that function's
    ''' Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Any exception is turned into a message that Finally shows, so the form still opens when the
    ''' Excel check throws.
    ''' </summary>
    Private Sub FRM_C16_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try

            'Excelの実在を確認してから初期値を設定する
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            ' Type.GetType returns Nothing when the Excel class cannot be found. In that case only
            ' the text export is offered.
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            Me.ActiveControl = btnExcel
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "操作ログ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves focus only for controls whose Tag contains the marker text; InStr returns 0 both
    ''' when the marker is absent and when Tag is empty.
    ''' </summary>
    Private Sub FRM_C16_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                'リターンキーが押されて、かつ前のコントロールがタグにEnter移動すると記されていた時のみ
                'エンタージャンプ動作を実行する
                If InStr(Me.ActiveControl.Tag, "Enter移動する") <> 0 Then
                    e.Handled = True
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            ' Escape closes the form through the OK handler; the Nothing arguments are harmless
            ' because btnOK_Click ignores them.
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub SetJoken()


    End Sub

    ''' <summary>
    ''' Handles both btnExcel and btnText, and every Exit Sub still runs Finally, which disposes the
    ''' dialog and shows any message left in strErrMsg.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strErrMsg As String = ""
        Dim frmOutListSel As MasterOutputForm = Nothing
        Try

            ' A nonzero result means the template is missing; the check runs for text output as
            ' well, so a text export also fails without the template.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' The branch depends on the control name, so renaming btnExcel would send Excel clicks
            ' down the text path.
            If CType(sender, Button).Name = "btnExcel" Then
                frmOutListSel = New MasterOutputForm(MstDef.defMstOutListType.Excel, "操作ログ")
            Else
                frmOutListSel = New MasterOutputForm(MstDef.defMstOutListType.Text, "操作ログ")
            End If

            ' The column list is filled before ShowDialog so that the dialog offers exactly these
            ' columns and returns the user's selection in m_SelCol.
            CreateKoumokuList(frmOutListSel.m_List)

            ' Cancel disposes the dialog here and sets the variable to Nothing, so Finally does
            ' not dispose it a second time.
            If frmOutListSel.ShowDialog() <> DialogResult.OK Then
                frmOutListSel.Dispose()
                frmOutListSel = Nothing
                Exit Sub
            End If

            Try

                ' File.Delete raises no error for a file that does not exist; removing the old
                ' file first means a failed or cancelled export cannot leave an older result under
                ' the chosen name.
                System.IO.File.Delete(frmOutListSel.m_FileName)

            Catch ex As Exception
                strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            If CType(sender, Button).Name = "btnExcel" Then

                FK01.FK01_WriteOpeLog("エクセル", "")
                Dim strWkTxtFileNm As String = FK01.gstrMyTmpDirNm & C_WK_TXTFILE_NM

                ' A negative return covers both errors and cancellation; in either case strErrMsg
                ' has already been filled for Finally to show.
                If MakeExcelWkTxt(MDL_C16_Main.m_dtOpeLog, frmOutListSel.m_SelCol, strWkTxtFileNm, frmOutListSel.m_FileName, strErrMsg) < 0 Then
                    Exit Sub
                End If

                ' The macro receives the output file name and the path of the format work file; a
                ' nonzero return ends the handler, and whatever is in strErrMsg is then shown.
                If Com08.COM08_RunMacro(FK01.gstrXlsDirNm, C_LST_FMT_FILENM, C_LST_EXP_MACRO_NM, frmOutListSel.m_FileName, strErrMsg, New String() {strWkTxtFileNm}) <> 0 Then
                    Exit Sub
                End If

            Else

                FK01.FK01_WriteOpeLog("テキスト", "")
                If MakeTxt(MDL_C16_Main.m_dtOpeLog, frmOutListSel.m_SelCol, frmOutListSel.m_FileName, frmOutListSel.m_ColTitle, frmOutListSel.Delimiter, frmOutListSel.m_Kakomi, strErrMsg) < 0 Then
                    Exit Sub
                End If
                MessageBox.Show("出力しました", "操作ログ", MessageBoxButtons.OK)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs after success, error, cancel and early exit alike, so the dialog is always
            ' released.
            If frmOutListSel IsNot Nothing Then
                frmOutListSel.Dispose()
                frmOutListSel = Nothing
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "操作ログ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the fixed set of eleven log columns. Each SqlColNm must match a column name in the
    ''' DataTable passed to the Make functions, because rows are read by that name, and JpnColNm
    ''' becomes the header text.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))

        ' One instance is reused; Initialize resets it before each column's fields are set.
        Dim KoumokuInfo As New MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "操作日時"
            KoumokuInfo.SqlColNm = "OPE_DATE"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "ﾛｸﾞｲﾝ担当者ｺｰﾄﾞ"
            KoumokuInfo.SqlColNm = "TAN_CD"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "担当者名"
            KoumokuInfo.SqlColNm = "TAN_RM"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "メニュー名"
            KoumokuInfo.SqlColNm = "MENU_NM"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "操作区分"
            KoumokuInfo.SqlColNm = "OPE_KBN"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "内容"
            KoumokuInfo.SqlColNm = "OPE_DETAIL"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "クライアント名"
            KoumokuInfo.SqlColNm = "CLIENT_NAME"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "コンピュータ名"
            KoumokuInfo.SqlColNm = "COMPUTER_NAME"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "ﾛｸﾞｲﾝ会社ｺｰﾄﾞ"
            KoumokuInfo.SqlColNm = "KAISYA_CD"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "PG_ID"
            KoumokuInfo.SqlColNm = "PG_ID"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

            KoumokuInfo.Initialize()
            KoumokuInfo.JpnColNm = "ﾗｲｾﾝｽID"
            KoumokuInfo.SqlColNm = "TANID"
            KoumokuInfo.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuInfo.checked = False
            .Add(KoumokuInfo)

        End With
    End Sub

    ''' <summary>
    ''' Returns -255 on error or cancel and 0 on success, with PO_ErrMsg set on failure. It writes
    ''' the format file first, then the data file, each as Shift_JIS.
    ''' </summary>
    Private Function MakeExcelWkTxt(ByRef PI_DT As DataTable, ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FmtTxtFileNm As String, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim strOutMsg As String = ""
        Dim DT As DataTable = Nothing
        MakeExcelWkTxt = -255
        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            ' The empty check uses the row count of the owner's grid, not PI_DT, and the CType
            ' cast requires the owner to be an OperationLogForm; any other owner throws and the
            ' exception is reported through PO_ErrMsg.
            If CType(Me.Owner, OperationLogForm).spdBody.ActiveSheet.RowCount = 0 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If


            DT = PI_DT
            ' Stage 0 of the progress bar has a maximum of 1 and is counted up once before any
            ' file is written.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '表（フォーマット）テキスト作成
            Using sw As New IO.StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                ' Format file layout is five lines: the data file path, the output file path, the
                ' column count, the tab-joined XlsDataType values, and the tab-joined decimal
                ' digit counts.
                sw.WriteLine(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM)
                sw.WriteLine(PI_FileNm)
                sw.WriteLine(PI_OutList.Count)

                Dim i As Integer, j As Integer
                Dim strColType As String = ""
                Dim strColSyousuu As String = ""
                For i = 0 To PI_OutList.Count - 1
                    If i <> 0 Then
                        strColType = strColType & vbTab
                        strColSyousuu = strColSyousuu & vbTab
                    End If
                    ' Concatenating the enum appends its underlying numeric value, not its name.
                    strColType = strColType & PI_OutList(i).XlsDataType
                    ' A zero digit count leaves its slot empty; with three columns whose SyosuKeta
                    ' values are 0, 2 and 0, this line becomes an empty field, a tab, 2, a tab,
                    ' and another empty field.
                    If PI_OutList(i).SyosuKeta = 0 Then
                        strColSyousuu = strColSyousuu & ""
                    Else
                        strColSyousuu = strColSyousuu & PI_OutList(i).SyosuKeta
                    End If
                Next i

                sw.WriteLine(strColType)
                sw.WriteLine(strColSyousuu)
            End Using

            'データテキスト作成
            Using sw As New IO.StreamWriter(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM, False, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim i As Integer, j As Integer
                Dim strData As String
                Dim strCol As String
                Dim strJpn As String
                Dim strWk As String

                strData = ""
                ' The first line of the data file is always the header, built from JpnColNm joined
                ' by tabs.
                For i = 0 To PI_OutList.Count - 1
                    If i <> 0 Then
                        strData = strData & vbTab
                    End If
                    strData = strData & PI_OutList(i).JpnColNm
                Next i
                sw.WriteLine(strData)

                With DT
                    ' Stage 1's maximum is the row count, and each written row counts it up by
                    ' one.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    For j = 0 To .Rows.Count - 1
                        strData = ""
                        For i = 0 To PI_OutList.Count - 1
                            If i <> 0 Then
                                strData = strData & vbTab
                            End If
                            strCol = PI_OutList(i).SqlColNm
                            strJpn = PI_OutList(i).JpnColNm
                            ' Only xlGeneral columns with a format string are formatted; a null
                            ' value is formatted as 0, so a "#,##0" format writes 0 rather than an
                            ' empty field.
                            If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(i).FormatStr <> "" Then
                                If Not .Rows(j).IsNull(strCol) Then
                                    strData = strData & Format(.Rows(j).Item(strCol), PI_OutList(i).FormatStr)
                                Else
                                    strData = strData & Format(0, PI_OutList(i).FormatStr)
                                End If
                            Else
                                If Not .Rows(j).IsNull(strCol) Then
                                    strWk = .Rows(j).Item(strCol)
                                    ' CRLF must be removed before lone LF characters are replaced;
                                    ' in the other order every CRLF would leave a CR followed by a
                                    ' space. Either way each record stays on one line.
                                    strWk = Replace(strWk, vbCrLf, "")
                                    strWk = Replace(strWk, vbLf, " ")
                                    strData = strData & strWk
                                Else
                                    strData = strData & ""
                                End If
                            End If
                        Next i
                        sw.WriteLine(strData)

                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' Cancellation is checked after every row, so a cancel leaves the rows
                        ' written so far in the work file and returns -255.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    Next j
                End With
            End Using
            DT.Dispose()
            DT = Nothing

            MakeExcelWkTxt = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If DT IsNot Nothing Then
                DT.Dispose()
                DT = Nothing
            End If


            ' Close errors are swallowed so that they cannot replace the export's own message or
            ' result.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes the output file directly, joining fields with PI_Kugiri and wrapping text fields in
    ''' PI_Kakomi; the header line is written only when PI_ColTitle is True. Return values and
    ''' messages follow the same rules as MakeExcelWkTxt.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_DT As DataTable, ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer
        Dim strOutMsg As String = ""
        Dim DT As DataTable = Nothing
        MakeTxt = -255
        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            If CType(Me.Owner, OperationLogForm).spdBody.ActiveSheet.RowCount = 0 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If

            DT = PI_DT
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            Using sw As New IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim i As Integer, j As Integer
                Dim strData As String
                Dim strCol As String
                Dim strJpn As String
                ' The header is joined with PI_Kugiri, the same as the data lines.
                If PI_ColTitle Then
                    strData = ""
                    For i = 0 To PI_OutList.Count - 1
                        If i <> 0 Then
                            strData = strData & PI_Kugiri
                        End If
                        strData = strData & PI_OutList(i).JpnColNm
                    Next i
                    sw.WriteLine(strData)
                End If


                With DT
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    For j = 0 To .Rows.Count - 1
                        strData = ""
                        For i = 0 To PI_OutList.Count - 1
                            If i <> 0 Then
                                strData = strData & PI_Kugiri
                            End If
                            strCol = PI_OutList(i).SqlColNm
                            strJpn = PI_OutList(i).JpnColNm
                            ' Unlike the Excel path, xlGeneral values are formatted even when
                            ' FormatStr is empty, and they are never enclosed. Every column
                            ' CreateKoumokuList adds is xlText, so those columns take the
                            ' enclosure branch.
                            If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                If Not .Rows(j).IsNull(strCol) Then
                                    strData = strData & Format(.Rows(j).Item(strCol), PI_OutList(i).FormatStr)
                                Else
                                    strData = strData & Format(0, PI_OutList(i).FormatStr)
                                End If
                            Else
                                If Not .Rows(j).IsNull(strCol) Then
                                    ' A text value is trimmed, each CRLF becomes a space, and each
                                    ' enclosure character is doubled before the value is wrapped;
                                    ' with a quote as the enclosure, the value ab"c is written as
                                    ' "ab""c".
                                    strData = strData & PI_Kakomi & Replace(Replace(Trim(.Rows(j).Item(strCol)), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                Else
                                    ' A null text value is written as an empty enclosed field, for
                                    ' example two quotes when a quote is the enclosure, so the
                                    ' field count of the line stays the same.
                                    strData = strData & PI_Kakomi & PI_Kakomi
                                End If
                            End If
                        Next i
                        sw.WriteLine(strData)

                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' Cancellation is checked after every row, as in MakeExcelWkTxt, so the
                        ' output file keeps the rows written before the cancel.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If

                    Next j
                End With
            End Using
            DT.Dispose()
            DT = Nothing

            MakeTxt = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If DT IsNot Nothing Then
                DT.Dispose()
                DT = Nothing
            End If


            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
End Class
