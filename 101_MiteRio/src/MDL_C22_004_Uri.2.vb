' Reads delimited text lines for an import into a new DataTable, one row per non-blank line, and
' adds the table to m_ds_ImpUri once every line has been read. Before any row is built, the whole
' array is checked for embedded line breaks and unbalanced quotes (KaigyoChk) and then by
' KoumokuChk. Each row is split, unquoted, filled field by field from m_Koumoku.Koumoku_Uri,
' defaulted and then validated. Rows with validation errors are still added, and their IMP_KEY is
' also queued in m_ImpDataErrLst_Den. Progress is shown per line, and the user may cancel.
Partial Module MDL_C22_004_Uri

#Region "    [ImportDataToList]"
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001,
                                      ByRef PO_sLineArray() As String,
                                      ByVal PI_Separator As Char,
                                      ByVal PI_FullPath As String,
                                      ByVal PI_IsIncludeHeader As Boolean,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255, so every GoTo ExitProc before the success line returns -255. Cancel
        ' returns 100, and success returns 0.
        Dim rtn As Integer = -255
        Dim idxReadStart As Integer = 0
        Dim ColValArray() As String
        Dim nrw As DataRow
        Dim bImpErrFlg As Boolean = False
        Dim typImpData As SlipImportHelpers.typImpErr_Den = Nothing
        Dim preImpKey As String = ""
        Dim koumoku As SlipImportHelpers.KoumokuDef = Nothing
        Dim impKey_Uri As String = ""

        Try
            '変数初期化
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""

            '取り込みデータの開始行を設定する
            If PI_IsIncludeHeader Then
                idxReadStart = 1
            Else
                idxReadStart = 0
            End If

            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            '新しいデータテーブルを作成して取り込む
            _importTable = New DataTable("UriImp")
            ' A fresh table replaces any earlier _importTable on each call.
            If SetData_DataTable(g_labelList_Uri, _importTable, PO_ErrMsg) <> 0 Then GoTo ExitProc

            ' For example, with a header and a one-line array, Length 1 <= 1 leaves nothing to
            ' import.
            If PO_sLineArray.Length <= idxReadStart Then
                '取込可能なデータがありません。
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo ExitProc
            Else

                If KaigyoChk(PO_sLineArray, PI_Separator, idxReadStart, PO_ErrMsg) <> 0 Then
                    '改行コードチェックエラー
                    PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" + vbNewLine +
                                "または「""」が前後どちらか一方にしかついていないため、インポートできません。" + vbNewLine +
                                "エラー原因を取り除いて再度取込して下さい。"
                    GoTo ExitProc
                End If

                If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, idxReadStart, PO_ErrMsg) <> 0 Then GoTo ExitProc
                'データのループ読込
                For rowIdx As Integer = idxReadStart To PO_sLineArray.Length - 1

                    ' Blank lines produce no row, but the progress count still advances past them.
                    If PO_sLineArray(rowIdx).Trim <> "" Then

                        nrw = _importTable.NewRow

                        bImpErrFlg = False
                        impKey_Uri = ""

                        ColValArray = Nothing
                        ColValArray = Split(PO_sLineArray(rowIdx), PI_Separator)

                        ' A failure here only marks the row as in error. The row is still built
                        ' and added.
                        If DeleteKakomi(ColValArray, m_ImpErrLst, rowIdx, PO_ErrMsg) <> 0 Then
                            bImpErrFlg = True
                        End If

                        nrw("RowIdxInTxtFile") = rowIdx + 1

                        ' Field definitions are matched to split values by position, so field cnt
                        ' reads column cnt.
                        For cnt As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1

                            koumoku.Initialize()
                            koumoku = m_Koumoku.Koumoku_Uri.Item(cnt)

                            ' A non-zero return aborts the whole import rather than just this row.
                            ' impKey_Uri is reset to empty for each row, so the key written to
                            ' IMP_KEY comes from these calls.
                            If ReadImportDataToNewRow_Uri(koumoku,
                                                            nrw,
                                                            ColValArray(cnt).Trim,
                                                            m_ImpErrLst,
                                                            rowIdx,
                                                            bImpErrFlg,
                                                            impKey_Uri,
                                                            PO_ErrMsg) <> 0 Then GoTo ExitProc
                        Next

                        ' Defaults are applied before ImportDataErrChk_Uri, so that check sees the
                        ' defaulted values.
                        If SetImportDataDefault(nrw, m_ImpErrLst, rowIdx, bImpErrFlg, PO_ErrMsg) <> 0 Then GoTo ExitProc

                        If ImportDataErrChk_Uri(nrw, m_ImpErrLst, rowIdx, bImpErrFlg, PO_ErrMsg) <> 0 Then GoTo ExitProc

                        nrw("IMP_KEY") = impKey_Uri

                        If preImpKey <> nrw("IMP_KEY").ToString Then
                            preImpKey = nrw("IMP_KEY").ToString
                        End If

                        'インポートエラーしていた場合には、エラー一覧に表示するために、Listに追加(キーの順を考慮)

                        If bImpErrFlg Then
                            ' Only Imp_Key is set on the reused typImpData before it is added to
                            ' the list.
                            typImpData.Imp_Key = nrw("IMP_KEY").ToString
                            m_ImpDataErrLst_Den.Add(typImpData)
                        End If

                        _importTable.Rows.Add(nrw)

                    End If

                    '処理状況の表示・キャンセル処理
                    PI_frmSyori.ShowProgress(0, rowIdx + 1, PO_sLineArray.Length)
                    ' DoEvents lets the cancel click on the progress form be processed during the
                    ' loop.
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        ' On cancel, the partly filled table is never added to m_ds_ImpUri.
                        rtn = 100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo ExitProc
                    End If

                Next
                'インポートし終わったら、DataSetへ追加する

                m_ds_ImpUri.Tables.Add(_importTable)

            End If

            rtn = 0

        Catch ex As Exception
            'エラーMsgをセット
            Dim sTrace = New StackTrace()
            Dim frame = sTrace.GetFrame(0)
            ' Frame 0 of a new StackTrace is this function, so the message names this module and
            ' method.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frame.GetMethod.ReflectedType.ToString + vbCrLf + frame.GetMethod.Name
        End Try

ExitProc:

        Return rtn

    End Function

#End Region

End Module
