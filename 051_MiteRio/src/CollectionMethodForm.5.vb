' Runs the payment-method update on the bgWorkerKousin background worker and, when it completes,
' calls either FK01_FncToTopGamenEx or FncShowItiran depending on the result code. Exceptions in
' either stage become a message box that shows the exception text and the reporting method. Two
' code/label lists are filled here: payment kinds (transfer, cash, bill, cheque, account transfer)
' and allocation methods. SetComboItem copies such a list into a combo box. A fixed list of export
' columns drives MakeExcel_Direct, which reads the data through m_clsKaisyu, writes it to a new
' xlsx workbook with EPPlus, saves it and opens it.
Partial Public Class CollectionMethodForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。

    '------------------------------------------------------------------------
    '   バックグラウンドワーカークラス 更新処理
    '------------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' An empty wkMsg means no error occurred; the Finally block shows a message only when the
        ' Catch has filled it.
        Dim wkMsg As String = ""

        Try

            ' Result is preset to -255 so that if KousinKaisyu throws, the completion handler
            ' still receives -255 and takes the same branch as a failed update.
            e.Result = -255

            '更新処理
            Dim iRtnCd As Integer = -255
            iRtnCd = KousinKaisyu()
            e.Result = iRtnCd
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this handler itself, so the message names
            ' bgWorkerKousin_DoWork and not the method where the exception arose.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If (wkMsg <> "") Then
                ' This box is shown from the worker thread inside DoWork, and RunWorkerCompleted
                ' is not raised until DoWork returns, so the completion step waits until the user
                ' closes it.
                MessageBox.Show(wkMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------
    '   バックグラウンドワーカークラス プログレス
    '------------------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    '------------------------------------------------------------------------
    '   バックグラウンドワーカークラス 更新完了
    '------------------------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim wkMsg As String = ""

        Try

            'スレッドの処理結果を取得
            If CInt(e.Result) = -255 Then
                ' Only exactly -255 goes here; that covers both an exception in DoWork and
                ' KousinKaisyu returning -255. Any other value, including other negative codes,
                ' falls through to FncShowItiran.
                FK01_FncToTopGamenEx(Me.Handle, wkMsg)
            Else
                FncShowItiran()
            End If
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' As in DoWork, the method named is this completion handler, taken from frame 0 of a
            ' new stack trace.
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            '変更を元に戻す
            ' This sits in Finally, so the form is re-enabled, the cursor reset and the progress
            ' animation ended even when the reload throws; while the reload's worker runs, its
            ' completion does this instead.
            If Not bgWorkerHyoji.IsBusy Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
            End If

            ' This runs after the form state is restored, so the message box appears over a form
            ' that is already re-enabled.
            If (wkMsg <> "") Then
                MessageBox.Show(wkMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------
    '   検索条件 選択リスト作成
    '------------------------------------------------------------------------
    Private Sub MakeSentakuList()

        Dim wkList As List(Of gtypValList)
        Dim wkItem As gtypValList

        'フラグ
        wkList = m_listKaisyuSyuFl
        ' wkList refers to the same List object as m_listKaisyuSyuFl, so Clear and Add change the
        ' field itself; calling this method again rebuilds the list instead of appending
        ' duplicates.
        wkList.Clear()

        ' The "-" entry with value 0 comes first, so it is index 0 of each list and the first item
        ' of any combo filled from it.
        wkItem.value = 0
        wkItem.nm = "-"
        wkList.Add(wkItem)

        wkItem.value = 1
        wkItem.nm = "振込"
        wkList.Add(wkItem)

        wkItem.value = 2
        wkItem.nm = "現金"
        wkList.Add(wkItem)

        wkItem.value = 3
        wkItem.nm = "手形"
        wkList.Add(wkItem)

        wkItem.value = 4
        wkItem.nm = "小切手"
        wkList.Add(wkItem)

        wkItem.value = 5
        wkItem.nm = "口振"
        wkList.Add(wkItem)

        'フラグ
        wkList = m_listHaibunHouFl
        ' The same rebuild applies to m_listHaibunHouFl, which gets three entries with values 0 to
        ' 2.
        wkList.Clear()

        wkItem.value = 0
        wkItem.nm = "-"
        wkList.Add(wkItem)

        wkItem.value = 1
        wkItem.nm = "超過分"
        wkList.Add(wkItem)

        wkItem.value = 2
        wkItem.nm = "率指定"
        wkList.Add(wkItem)

    End Sub

    '------------------------------------------------------------------------
    '   コンボボックスをセット
    '------------------------------------------------------------------------
    Private Sub SetComboItem(ByRef PI_List As List(Of gtypValList),
                             ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim i As Integer
        ' The combo is cleared first, so a refill shows each entry once, in the order of PI_List,
        ' with nm as the text and value as the data.
        PO_Cbo.Items.Clear()
        For i = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next i

    End Sub

    '-------------------------------------------------------------------------------
    'スプレッドItiranでEnter処理 （説明文表示）
    '-------------------------------------------------------------------------------
    Private Sub spdItiran_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdItiran.Enter
        ' Enter carries no cell information, so the active row and column of the active sheet are
        ' read to pick the description to show.
        ShowSetumei_Itiran(spdItiran.ActiveSheet.ActiveRowIndex, spdItiran.ActiveSheet.ActiveColumnIndex)
    End Sub

    '------------------------------------------------------------------------------*
    'スプレッドItiranEnterCell処理
    '------------------------------------------------------------------------------*
    Private Sub spdItiran_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdItiran.EnterCell
        ' The active cell indices are read again here instead of the event arguments, so both
        ' handlers pass ShowSetumei_Itiran the same kind of position.
        ShowSetumei_Itiran(spdItiran.ActiveSheet.ActiveRowIndex, spdItiran.ActiveSheet.ActiveColumnIndex)
    End Sub

    '------------------------------------------------------------------------------*
    'スプレッドItiranでCellDoubleClick処理
    '------------------------------------------------------------------------------*
    Private Sub spdItiran_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdItiran.CellDoubleClick
        ' A double-click follows the current state of the F8 button, so it does nothing whenever
        ' F8 is disabled.
        If btnF8.Enabled Then
            Call SubF8Syori()
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   CSV出力項目リスト作成
    '-------------------------------------------------------------------------------
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))
        Dim wkKoumoku As gtypMstListKoumoku = Nothing
        With PO_KoumokuList

            ' The list is cleared so it holds exactly the 17 entries below. Their order becomes
            ' the column order of the export, and each SqlColNm must name a column of the table
            ' that GetKaisyu returns.
            .Clear()

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法コード"
            wkKoumoku.SqlColNm = "KAISYU_CD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法名"
            wkKoumoku.SqlColNm = "KAISYU_NM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "行No"
            wkKoumoku.SqlColNm = "LINE_NO"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "上限額"
            wkKoumoku.SqlColNm = "MAX_KIN"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法1_回収加算月"
            wkKoumoku.SqlColNm = "KAISYU_MON_1_RM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法1_回収日"
            wkKoumoku.SqlColNm = "KAISYU_DAY_1"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法1_回収種別"
            ' The _NM column is used here, so the export shows the kind's name instead of its
            ' numeric flag.
            wkKoumoku.SqlColNm = "KAISYU_SYU_FL_1_NM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "配分方法"
            wkKoumoku.SqlColNm = "HAIBUN_HOU_FL_NM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "基準額"
            wkKoumoku.SqlColNm = "KIJUN_KIN"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "配分率"
            wkKoumoku.SqlColNm = "HAIBUN_RITU"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法2_回収加算月"
            wkKoumoku.SqlColNm = "KAISYU_MON_2_RM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法2_回収日"
            wkKoumoku.SqlColNm = "KAISYU_DAY_2"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "回収方法2_回収種別"
            wkKoumoku.SqlColNm = "KAISYU_SYU_FL_2_NM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "登録日時"
            wkKoumoku.SqlColNm = "TRK_YMD"
            ' TRK_YMD, MNT_YMD and CNTER are the only xlGeneral entries. This method sets no
            ' FormatStr, so MakeExcel_Direct treats them as numbers only if Initialize leaves a
            ' non-empty FormatStr; otherwise they are written as text like the rest.
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "更新日時"
            wkKoumoku.SqlColNm = "MNT_YMD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "入力担当者"
            wkKoumoku.SqlColNm = "INPMAN_RM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "更新回数"
            wkKoumoku.SqlColNm = "CNTER"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral
            wkKoumoku.checked = False
            .Add(wkKoumoku)


        End With
    End Sub

    '-------------------------------------------------------------------------------
    '   指定された項目リストから直接EXCELに出力する
    '-------------------------------------------------------------------------------
    'Arguments:PI_OutList      : (INPUT)出力項目Listオブジェクト
    '           PI_FileNm       : (INPUT)出力ファイル名
    '           PO_ErrMsg       : (OUTPUT)エラーメッセージ
    'Return:    0               :   正常
    '           0以外           :   エラー
    '-------------------------------------------------------------------------------
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnDs As DataSet = Nothing
        Dim iRtn As Integer
        Dim iRow As Integer

        Dim MS_FileInfo As System.IO.FileInfo
        Dim MS_ExcelPackage As OfficeOpenXml.ExcelPackage = Nothing
        Dim MS_ExcelWorksheet As OfficeOpenXml.ExcelWorksheet
        Dim i As Int32
        Dim j As Int32
        Dim DataKoumokuNM As String

        '---------------------------------------------------------------------------
        '   戻り値初期化
        MakeExcel_Direct = -255


        ' The return value was preset to -255, so every Exit Try taken before the final assignment
        ' reports failure.
        Try

            ' On the iRtn < 0 path, PO_ErrMsg keeps whatever GetKaisyu wrote into it; only code 15
            ' gets its message from this method.
            PO_ErrMsg = ""

            'DataSetインスタンス生成
            RtnDs = New DataSet

            Dim clskaisyu As CLS_M23_Kaisyu = m_clsKaisyu    'クラス
            Dim wkstr As String = ""

            iRtn = clskaisyu.GetKaisyu(RtnDs, wkstr, PO_ErrMsg, "", 0)

            ' Negative codes and 15 stop the export. Example: iRtn = 15 returns -255 with
            ' "出力するデータがありません". Any other non-negative code continues to writing the file.
            If iRtn < 0 Then
                Exit Try
            ElseIf iRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            'ファイルの存在チェック　＆　既存ファイルの削除
            MS_FileInfo = New System.IO.FileInfo(PI_FileNm)
            ' An existing file is deleted because ExcelPackage opened on an existing file loads
            ' that workbook, and adding "Sheet1" again would fail on the duplicate name. A fresh
            ' FileInfo is then made so the package does not rely on the cached state of the
            ' deleted file.
            If MS_FileInfo.Exists = True Then
                MS_FileInfo.Delete()
                MS_FileInfo = New System.IO.FileInfo(PI_FileNm)
            End If

            'ブックの新規追加
            MS_ExcelPackage = New OfficeOpenXml.ExcelPackage(MS_FileInfo)
            MS_ExcelWorksheet = MS_ExcelPackage.Workbook.Worksheets.Add("Sheet1")

            'タイトル出力
            iRow = 1 'タイトル行

            ' Row 1 holds the titles; EPPlus cells are 1-based, so list index j goes to column j +
            ' 1. Example: j = 0 puts "回収方法コード" in A1.
            For j = 0 To PI_OutList.Count - 1 Step 1
                MS_ExcelWorksheet.Cells(iRow, j + 1).Value = PI_OutList(j).JpnColNm  'タイトル
                'セルスタイル
                MS_ExcelWorksheet.Column(j + 1).Style.Font.Name = "Meiryo UI"
                '書式設定
                If PI_OutList(j).XlsDataType = defMstListExcelFormat.xlGeneral AndAlso PI_OutList(j).FormatStr <> "" Then
                    ' A column gets a number format only when it is xlGeneral and has a FormatStr.
                    ' Every other column gets "@", the text format, so codes keep their leading
                    ' zeros.
                    MS_ExcelWorksheet.Column(j + 1).Style.Numberformat.Format = PI_OutList(j).FormatStr
                Else
                    MS_ExcelWorksheet.Column(j + 1).Style.Numberformat.Format = "@"
                End If
            Next j
            iRow = iRow + 1

            ' Data starts on row 2, one sheet row per row of the first table in RtnDs.
            For i = 0 To RtnDs.Tables(0).Rows.Count - 1 Step 1
                With RtnDs.Tables(0).Rows(i)

                    For j = 0 To PI_OutList.Count - 1 Step 1

                        DataKoumokuNM = PI_OutList(j).SqlColNm   'デ－タ項目名称
                        wkstr = PI_OutList(j).JpnColNm
                        '数値はそのまま文字列編集なし書込
                        If PI_OutList(j).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                            If Not .IsNull(DataKoumokuNM) Then
                                ' This uses the same condition as the header loop. A non-null
                                ' value is written as Decimal so Excel stores a number, and a null
                                ' is written as 0 instead of leaving the cell empty.
                                MS_ExcelWorksheet.Cells(iRow, j + 1).Value = CDec(.Item(DataKoumokuNM))
                            Else
                                MS_ExcelWorksheet.Cells(iRow, j + 1).Value = 0
                            End If
                        Else
                            '文字列はニューライン除去
                            If Not .IsNull(DataKoumokuNM) Then
                                ' Text is trimmed and then each CR+LF pair becomes a space, so a
                                ' record stays on one line. Example: " a\r\nb " becomes "a b". A
                                ' null becomes an empty string.
                                MS_ExcelWorksheet.Cells(iRow, j + 1).Value = Replace(CStr(.Item(DataKoumokuNM)).Trim(), vbCrLf, " ")
                            Else
                                MS_ExcelWorksheet.Cells(iRow, j + 1).Value = ""
                            End If
                        End If

                    Next
                End With
                ' The row counter advances only after all columns of a record are written, so
                ' record i lands on row i + 2.
                iRow = iRow + 1
            Next
            '列幅自動調整
            MS_ExcelWorksheet.Cells.AutoFitColumns()

            ':   ﾌｧｲﾙ出力
            MS_ExcelPackage.Save()

            'ブックを開く
            COM08_OpenFile(PI_FileNm)


            'DataSet解放
            RtnDs.Dispose()
            ' RtnDs is cleared after disposing so the Finally block does not dispose it a second
            ' time.
            RtnDs = Nothing

            '戻り値設定
            MakeExcel_Direct = 0
            ' If COM08_OpenFile throws, the file has already been saved, but the function still
            ' returns -255 with that exception's message.
            Exit Try

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The method named in the message is MakeExcel_Direct itself, taken from frame 0,
            ' whatever call inside it threw.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
            Exit Try

        Finally

            'DataSet解放
            If RtnDs Is Nothing = False Then
                RtnDs.Dispose()
                RtnDs = Nothing
            End If

            'ブック解放
            If MS_ExcelPackage Is Nothing = False Then
                ' The package is disposed on every path, including after Save and COM08_OpenFile.
                ' Setting it to Nothing keeps the check above from disposing it twice.
                MS_ExcelPackage.Dispose()
                MS_ExcelPackage = Nothing
            End If


        End Try

    End Function

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only when disposing is True, that is on an explicit Dispose call
        ' and not from finalization, and the base form is always disposed afterwards.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
