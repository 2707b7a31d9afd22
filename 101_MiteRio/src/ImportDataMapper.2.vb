' Turns already-read lines of a delimited import file into rows of a new DataTable named "SirImp",
' which joins the shared import DataSet only after every line has been processed. The code first
' skips an optional header line and runs whole-file checks for broken line breaks and item
' lengths. It then splits each non-blank line, strips quote characters, maps it item by item,
' fills defaults and validates it, and errors go to module-level lists. After each line it updates
' the progress form and checks its cancel flag, which stops the loop with code 100; any other
' failure returns -255 with a message in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Module ImportDataMapper

    ''' <summary>
    ''' テキストファイルの内容を読んでDataTableに書き込む
    ''' (データ取込対象のテキストファイル読込)
    ''' </summary>
    ''' <param name="PI_frmSyori">処理中ボタンの制御をするフォーム</param>
    ''' <param name="PO_sLineArray">読み込んだ内容(String型の配列)</param>
    ''' <param name="PI_Separator">取込ファイルのセパレータ想定文字（カンマ固定）</param>
    ''' <param name="PI_FullPath">取込ファイルのフルパス</param>
    ''' <param name="PI_IsIncludeHeader">項目名の行を含む場合はTrue</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納用</param>
    ''' <returns>0=正常、100=キャンセル、-255=異常</returns>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001,
                                   ByRef PO_sLineArray() As String,
                                   ByVal PI_Separator As Char,
                                   ByVal PI_FullPath As String,
                                   ByVal PI_IsIncludeHeader As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer
        '### 1.変数定義 ###############################################################

        Dim RtCode As Integer = -255 '戻り値
        Dim Sp() As String '分割後の文字列
        Dim ReadRowStartNo As Integer = 0
        Dim C_RN As Integer = 0
        Dim ImpDataRow As DataRow
        Dim ErrFlg As Boolean = False
        Dim ErrImpDataErr As SlipImportHelpers.typImpErr_Den = Nothing
        Dim sBeforeImpKey As String = ""
        Dim typKoumoku As SlipImportHelpers.KoumokuDef = Nothing
        Dim impKey As String = ""

        '### 2.初期処理 ###############################################################

#Disable Warning BC42105 ' 関数から値が返らない可能性があります
        Try
#Enable Warning BC42105 ' 関数から値が返らない可能性があります
            ' The per-import error lists are emptied so errors from an earlier import do not carry
            ' over into this one.
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""

            ' With a header, array index 0 holds the item names, so reading starts at index 1.
            If PI_IsIncludeHeader = True Then
                ReadRowStartNo = 1
            Else
                ReadRowStartNo = 0
            End If

            '### 3.テキストファイル内容読込・データセット ###################################
            '進捗表示


            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            ' A fresh table is built on every call, and SetData_DataTable defines its columns from
            ' g_labelList_Sir.
            _importDataTable = New DataTable("SirImp")
            If SetData_DataTable(g_labelList_Sir, _importDataTable, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            '破損ファイルチェック
            If PO_sLineArray.Length <= ReadRowStartNo Then
                ' With a header, a one-line array gives Length 1 <= 1, so it counts as having no
                ' data.
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                Exit Try
            End If

            '改行コードのチェック
            If KaigyoChk(PO_sLineArray, PI_Separator, ReadRowStartNo, PO_ErrMsg) <> 0 Then
                ' Any message set by KaigyoChk is replaced by this fixed text.
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf &
                    "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf &
                    "エラー原因を取り除いて再度取込して下さい。"
                Exit Try
            End If

            '項目長チェック
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, ReadRowStartNo, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For C_RN = ReadRowStartNo To PO_sLineArray.Length - 1
                '行の値が無かったときは行データを作成しない
                If PO_sLineArray(C_RN).Trim <> "" Then

                    '行データを作成する
                    ImpDataRow = _importDataTable.NewRow

                    ' The error flag and key are reset for each row, because the helper calls
                    ' below accumulate into them ByRef.
                    ErrFlg = False
                    impKey = ""

                    'Split
                    Sp = Nothing
                    ' DeleteKakomi then removes the enclosing quote characters from each piece.
                    Sp = Split(PO_sLineArray(C_RN), PI_Separator)

                    '囲み文字を除去
                    If DeleteKakomi(Sp, m_ImpErrLst, C_RN, PO_ErrMsg) <> 0 Then
                        ' A quoting error only marks the row; the row is still mapped and added.
                        ErrFlg = True
                    End If

                    '行番号を記録
                    ImpDataRow.Item("RowIdxInTxtFile") = C_RN + 1

                    '各項目にデータ挿入
                    For Idx As Integer = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                        ' If a line has fewer fields than Koumoku_Sir has items, Sp(Idx) throws,
                        ' and the Catch returns -255.
                        typKoumoku.Initialize()
                        typKoumoku = m_Koumoku.Koumoku_Sir.Item(Idx)
                        ' A nonzero return aborts the whole import. Data problems are reported
                        ' through ErrFlg instead.
                        If ReadImportDataToNewRow_Sir(typKoumoku, ImpDataRow, Sp(Idx).Trim, m_ImpErrLst, C_RN, ErrFlg, impKey, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                    Next

                    '既定値をセット
                    If SetImportDataDefault(ImpDataRow, m_ImpErrLst, C_RN, ErrFlg, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '各項目のデータエラーチェック
                    If ImportDataErrChk_Sir(ImpDataRow, m_ImpErrLst, C_RN, ErrFlg, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    ' impKey was built ByRef by ReadImportDataToNewRow_Sir from this row's items.
                    ImpDataRow("IMP_KEY") = impKey
                    '直前のImpKeyを保持する
                    If Not sBeforeImpKey = ImpDataRow("IMP_KEY").ToString Then
                        sBeforeImpKey = ImpDataRow("IMP_KEY").ToString
                    End If

                    ' Rows in error are recorded by key in m_ImpDataErrLst_Den, yet they are still
                    ' added to the table below.
                    If ErrFlg = True Then
                        ErrImpDataErr.Imp_Key = ImpDataRow("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(ErrImpDataErr)
                    End If

                    _importDataTable.Rows.Add(ImpDataRow)
                End If

                '進捗表示
                PI_frmSyori.ShowProgress(0, C_RN + 1, PO_sLineArray.Length)
                ' DoEvents lets the form repaint and handle a Cancel click before the flag is
                ' checked.
                Application.DoEvents()

                'キャンセルボタン押下時は処理終了
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel the partly filled table is never added to _importDataSet.
                    RtCode = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' The table is added to the DataSet only when the loop completes.
            _importDataSet.Tables.Add(_importDataTable)
            RtCode = 0
#Disable Warning BC42105 ' 関数から値が返らない可能性があります
        Catch ex As Exception
#Enable Warning BC42105 ' 関数から値が返らない可能性があります
            ' Frame 0 is this method's own frame, so the message names this function, not where
            ' the exception arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                        ControlChars.CrLf &
                        ControlChars.CrLf &
                        sf.GetMethod.ReflectedType.ToString &
                        ControlChars.CrLf &
                        sf.GetMethod.Name
        End Try
        ' Every path returns here: -255 unless success (0) or cancel (100) set RtCode.
        Return RtCode

    End Function
End Module
