' Converts the lines of a delimited text file into rows of a new order-import DataTable.
' Whole-file checks run first: KaigyoChk rejects fields with line breaks or one-sided quotes, then
' KoumokuChk runs. Each non-blank line is then split, unquoted, mapped field by field, defaulted
' and error-checked. Lines with errors are still kept, and their import keys go to the per-slip
' error list. The return is 0 on success, 100 on cancel and -255 otherwise, with the reason in
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module OrderImportModule

    '取込データ格納用

    '汎用データセット

    '汎用クラス変数

    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray As String(), ByVal PI_Separator As Char, ByVal PI_FullPath As String, ByVal PI_IsIncludeHeader As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Every early Exit Try keeps -255; only finishing all lines sets 0.
        Dim retCode As Integer = -255
        Dim startIdx As Integer = 0
        Dim items() As String
        Dim hasError As Boolean = False
        Dim errDen As SlipImportHelpers.typImpErr_Den
        Dim prevKey As String = ""
        Dim koumoku As SlipImportHelpers.KoumokuDef
        Dim impKey As String = ""

        Try
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""

            If PI_IsIncludeHeader Then
                startIdx = 1
            Else
                startIdx = 0
            End If

            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            ' The table is rebuilt on each call, with columns taken from g_labelList_Jyu.
            _importTable = New DataTable("JyuImp")
            If SlipImportHelpers.SetData_DataTable(SlipImportHelpers.g_labelList_Jyu, _importTable, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If PO_sLineArray.Length <= startIdx Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                Exit Try
            End If

            If SlipImportHelpers.KaigyoChk(PO_sLineArray, PI_Separator, startIdx, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & "エラー原因を取り除いて再度取込して下さい。"
                Exit Try
            End If

            If SlipImportHelpers.KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, startIdx, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For i As Integer = startIdx To PO_sLineArray.Length - 1
                If PO_sLineArray(i).Trim() <> "" Then
                    Dim newRow As DataRow = _importTable.NewRow()
                    hasError = False
                    impKey = ""
                    items = Nothing
                    ' Split ignores quoting, so surrounding quotes are stripped afterwards by
                    ' DeleteKakomi.
                    items = Split(PO_sLineArray(i), CStr(PI_Separator))

                    ' A failure here only marks the row as bad; the row is still built and added.
                    If SlipImportHelpers.DeleteKakomi(items, m_ImpErrLst, i, PO_ErrMsg) <> 0 Then
                        hasError = True
                    End If

                    newRow("RowIdxInTxtFile") = i + 1

                    For j As Integer = 0 To SlipImportHelpers.m_Koumoku.Koumoku_Jyu.Count - 1
                        koumoku.Initialize()
                        koumoku = SlipImportHelpers.m_Koumoku.Koumoku_Jyu(j)
                        ' A nonzero return aborts the whole import, unlike field errors, which
                        ' only set hasError; impKey is built through the ByRef argument.
                        If ReadImportDataToNewRow_Jyu(koumoku, newRow, items(j).Trim(), m_ImpErrLst, i, hasError, impKey, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                    Next

                    If SetImportDataDefault(newRow, m_ImpErrLst, i, hasError, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    If ImportDataErrChk_Jyu(newRow, m_ImpErrLst, i, hasError, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    newRow("IMP_KEY") = impKey

                    If prevKey <> newRow("IMP_KEY").ToString() Then
                        prevKey = newRow("IMP_KEY").ToString()
                    End If

                    ' errDen is reused, and only Imp_Key is set before each add.
                    If hasError Then
                        errDen.Imp_Key = newRow("IMP_KEY").ToString()
                        m_ImpDataErrLst_Den.Add(errDen)
                    End If

                    _importTable.Rows.Add(newRow)
                End If

                ' Progress advances for blank lines too, and DoEvents lets the cancel click
                ' register.
                PI_frmSyori.ShowProgress(0, i + 1, PO_sLineArray.Length)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    retCode = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' The table joins the shared dataset only after every line is processed.
            _importDataSet.Tables.Add(_importTable)
            retCode = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this module and this method.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString() & vbCrLf & frame.GetMethod().Name
        End Try

        Return retCode
    End Function

End Module
