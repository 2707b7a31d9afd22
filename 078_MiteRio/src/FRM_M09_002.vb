' Exports print product code records, fetched by the customer or supplier code and the two product
' code boxes on the form, to a delimited text file or an Excel workbook. The Load handler sets
' labels, lookup master and encoding options from the mode flag on m_clsHinInsatu. One click
' handler serves both output buttons: it checks that the template workbook exists, lets
' MasterOutputForm pick columns and a file name from the list CreateKoumokuList builds, deletes
' any old file, logs the operation, then calls MakeTxt or MakeExcel_Direct. Both writers fetch
' through GetHinInsatu and drive the progress form in m_frmSyori, which each creates and closes
' within its own call.
Imports OfficeOpenXml
Imports GrapeCity.Win.Editors

Public Class FRM_M09_002
    ''' <summary>
    ''' Path suffix appended to gstrXlsDirNm; export is refused when this workbook is absent, though
    ''' neither writer opens it.
    ''' </summary>
    Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Const C_WK_TXTFILE_NM As String = "\wk_印刷用商品コード.txt"
    Const C_WK_EXP_TXTFILE_NM As String = "\wk_印刷用商品コードExp.txt"
    Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Read only in Load, where it decides whether the Excel button stays enabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing       'Excel型

    ''' <summary>
    ''' Progress dialog shared by MakeTxt and MakeExcel_Direct; each writer creates it at the start
    ''' and closes it in its Finally, so it is Nothing between exports.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Any exception here is turned into a message naming this method, and the form still opens
    ''' with whatever setup was reached.
    ''' </summary>
    Private Sub FRM_M09_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wkErrMsg As String = ""
        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
            'フォームの表示
            btnPreview.Visible = False      'プレビューは非表示
            btnPrint.Visible = False
            ' Type.GetType returns Nothing when the Excel stand-in is absent, and Excel output is
            ' then disabled.
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            '区分にしたがって、文字の設定
            If m_clsHinInsatu.orgIsToksk Then
                ' In customer mode the code box looks up the customer master; otherwise it looks
                ' up the supplier master, and the label follows the same choice.
                lblToksk.Text = "得意先"
                txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            Else
                lblToksk.Text = "仕入先"
                txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            End If

            ' Shift-JIS is the default, and when the encoding panel is hidden below it cannot be
            ' changed, so text export then always uses Shift-JIS.
            radShift_JIS.Checked = True

            If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            'フォーカスの設定
            Me.ActiveControl = txtCd1
        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method, so the message ends with this form's
            ' type and this handler's name.
            Dim wkST As New StackTrace()
            Dim wkSF As StackFrame = wkST.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & wkSF.GetMethod.ReflectedType.ToString & vbCrLf & wkSF.GetMethod.Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the form through the OK handler; Handled stops the key from reaching the
    ''' focused control.
    ''' </summary>
    Private Sub FRM_M09_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both output buttons land here and are told apart by the sender's Name, so the sender must be
    ''' a Control; calling this with Nothing would fail.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnText.Click, btnExcel.Click
        Dim wkErrMsg As String = ""
        Dim wkFrm As MasterOutputForm = Nothing
        Dim wkRet As Integer

        Try
            ' A nonzero result means the template was not found; Exit Try skips to Finally, which
            ' shows the message.
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                wkErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If

            ' The output type passed to MasterOutputForm decides which options its dialog offers,
            ' such as delimiter and enclosure for text.
            If CType(sender, Control).Name = "btnExcel" Then
                wkFrm = New MasterOutputForm(MstDef.defMstOutListType.Excel, "印刷用商品コード")
            Else
                wkFrm = New MasterOutputForm(MstDef.defMstOutListType.Text, "印刷用商品コード")
            End If

            '出力項目を作成
            Call CreateKoumokuList(wkFrm.m_List)                       '初期項目

            '出力設定画面を表示する
            If wkFrm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                wkFrm.Dispose()
                wkFrm = Nothing
                '出力しない
                Exit Try
            End If

            ' File.Delete does nothing when the file is absent, so this only fails on a locked or
            ' protected file.
            Try
                '既存ファイルがあればファイルを削除する
                Call IO.File.Delete(wkFrm.m_FileName)
            Catch ex As Exception
                wkErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                ' Return still runs Finally, so the dialog is disposed and the deletion error is
                ' shown.
                Return
            End Try

            ' The operation log records the mode label, the customer or supplier code and both
            ' product codes before the file is written.
            If CType(sender, Control).Name = "btnExcel" Then
                '操作ログ
                FK01_WriteOpeLog("エクセル", lblToksk.Text & ": " & txtTokskCd.Text & ", 商品コード: " & txtCd1.Text & "  " & txtCd2.Text)        '操作ログ出力

                wkRet = MakeExcel_Direct(wkFrm.m_SelCol, wkFrm.m_FileName, wkErrMsg)
                If wkRet < 0 Then Exit Try
            Else
                '操作ログ
                FK01_WriteOpeLog("テキスト", lblToksk.Text & ": " & txtTokskCd.Text & ", 商品コード: " & txtCd1.Text & "  " & txtCd2.Text)        '操作ログ出力
                ' A negative result carries its reason in wkErrMsg, including a cancel or an empty
                ' result, and Finally displays it.
                wkRet = Me.MakeTxt(wkFrm.m_SelCol, wkFrm.m_FileName, wkFrm.m_ColTitle, wkFrm.Delimiter, wkFrm.m_Kakomi, wkErrMsg)
                If wkRet < 0 Then Exit Try


                ' Only text export shows this notice; the Excel path opens the finished workbook
                ' instead.
                MessageBox.Show("出力しました", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Dim wkST As New StackTrace()
            Dim wkSF As StackFrame = wkST.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & wkSF.GetMethod.ReflectedType.ToString & vbCrLf & wkSF.GetMethod.Name
        Finally
            ' Finally disposes the dialog on every path, including cancel, errors and the early
            ' Return.
            If wkFrm IsNot Nothing Then
                wkFrm.Dispose()
                wkFrm = Nothing
            End If
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the eight candidate columns offered in the output dialog, in display order; Clear
    ''' first means repeated calls never duplicate items.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim wkItem As MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()
            wkItem.Initialize()
            If m_clsHinInsatu.orgIsToksk Then
                wkItem.JpnColNm = "得意先コード"
            Else
                wkItem.JpnColNm = "仕入先コード"
            End If
            ' The SQL column is TOKSK_CD in both modes; only the Japanese heading switches between
            ' customer and supplier wording.
            wkItem.SqlColNm = "TOKSK_CD"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)


            wkItem.Initialize()
            If m_clsHinInsatu.orgIsToksk Then
                wkItem.JpnColNm = "得意先略名"
            Else
                wkItem.JpnColNm = "仕入先略名"
            End If
            wkItem.SqlColNm = "TOKSK_RM"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            wkItem.JpnColNm = "商品コード"
            wkItem.SqlColNm = "HIN_CD"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            wkItem.JpnColNm = "品名"
            wkItem.SqlColNm = "M52_HIN_NM"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            wkItem.JpnColNm = gstrKIKAKU_TITLE
            wkItem.SqlColNm = "M52_HIN_NM2"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            wkItem.JpnColNm = "印刷用商品コード"
            wkItem.SqlColNm = "OUTHIN_CD"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            If m_clsHinInsatu.orgIsToksk Then
                wkItem.JpnColNm = "得意先専用品名"
            Else
                wkItem.JpnColNm = "仕入先専用品名"
            End If
            wkItem.SqlColNm = "HIN_NM"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)

            wkItem.Initialize()
            If m_clsHinInsatu.orgIsToksk Then
                wkItem.JpnColNm = "得意先専用" & gstrKIKAKU_TITLE
            Else
                wkItem.JpnColNm = "仕入先専用" & gstrKIKAKU_TITLE
            End If
            wkItem.SqlColNm = "HIN_NM2"
            wkItem.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wkItem.checked = False
            .Add(wkItem)
        End With
    End Sub

    ''' <summary>
    ''' Writes one line per fetched row, fields joined by PI_Kugiri. Text fields are wrapped in
    ''' PI_Kakomi, while xlGeneral fields are formatted with FormatStr and left unwrapped. Returns 0
    ''' on success and -255 otherwise, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String,
                             ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String,
                             ByRef PO_ErrMsg As String) As Integer
        Dim wkRec As String = ""
        Dim wkDs As DataSet = Nothing
        Dim wkColName As String
        Dim wkRet As Integer
        Dim wkENC As System.Text.Encoding

        Const FNavi As Integer = 1          '固定項目行
        Dim I1 As Integer

        ' Every early Exit Try leaves this -255 as the result, so callers treat any negative value
        ' as failure.
        MakeTxt = -255
        Try
            PO_ErrMsg = ""
            ' Two progress stages: stage 0 advances once after the fetch, stage 1 once per written
            ' row.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"}) : m_frmSyori.SetBarValue(FNavi, 0, 0)
            wkDs = New DataSet

            'データを取得する
            wkRet = m_clsHinInsatu.GetHinInsatu(False, txtTokskCd.Text.Trim, txtCd1.Text.Trim, txtCd2.Text.Trim, wkDs, PO_ErrMsg, CLS_M09_HinInsatu.enmSort.HinCd)
            If wkRet < 0 Then Exit Try
            ' The code treats a return of 15 from GetHinInsatu as an empty result and reports that
            ' there is nothing to output.
            If wkRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            'データを取得する
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process the cancel button click before CancelClicked
            ' is checked.
            Application.DoEvents()              '強制終了のために必要
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The encoding applies to the whole file, header included.
            If radShift_JIS.Checked = True Then
                'shift_jisで出力
                wkENC = System.Text.Encoding.GetEncoding("shift_jis")   'Shift-JIS
            Else
                'utf－8で出力
                wkENC = System.Text.Encoding.GetEncoding("utf-8")       'utf－8
            End If
            ' Append is False, so an existing file is overwritten; leaving the Using on cancel
            ' still closes the writer, leaving a partial file.
            Using sw As New IO.StreamWriter(PI_FileNm, False, wkENC)

                If PI_ColTitle Then
                    'タイトル行を出力
                    wkRec = ""

                    ' The header uses the same PI_Kugiri and PI_Kakomi as the data rows.
                    For I2 As Integer = 0 To PI_OutList.Count - 1
                        ' With delimiter "," and enclosure a double quote, headings 商品コード and 品名
                        ' give the line "商品コード","品名".
                        If I2 <> 0 Then wkRec &= PI_Kugiri
                        wkRec = wkRec & PI_Kakomi & PI_OutList(I2).JpnColNm & PI_Kakomi
                    Next
                    sw.WriteLine(wkRec)
                End If
                Dim wkDt As DataTable = wkDs.Tables(0)
                m_frmSyori.SetBarValue(wkDt.Rows.Count, 0, 0)
                For I1 = 0 To wkDt.Rows.Count - 1
                    wkRec = ""
                    For I2 As Integer = 0 To PI_OutList.Count - 1
                        If I2 <> 0 Then wkRec = wkRec & PI_Kugiri
                        wkColName = PI_OutList(I2).SqlColNm
                        Dim wkJpnColName = PI_OutList(I2).JpnColNm
                        ' xlGeneral columns are numeric: a null becomes Format(0, FormatStr) and
                        ' no enclosure is added. The items CreateKoumokuList builds are all
                        ' xlText, so they take the quoted branch.
                        If PI_OutList(I2).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                            If Not wkDt.Rows(I1).IsNull(wkColName) Then
                                wkRec = wkRec & Format(wkDt.Rows(I1).Item(wkColName), PI_OutList(I2).FormatStr)
                            Else
                                wkRec = wkRec & Format(0, PI_OutList(I2).FormatStr)
                            End If
                        Else
                            If Not wkDt.Rows(I1).IsNull(wkColName) Then
                                ' The value is trimmed, CRLF becomes a space, and the enclosure is
                                ' doubled: ab"c with a double-quote enclosure is written as
                                ' "ab""c".
                                wkRec = wkRec & PI_Kakomi & Replace(Replace(Trim(wkDt.Rows(I1).Item(wkColName)), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                            Else
                                wkRec = wkRec & PI_Kakomi & PI_Kakomi
                            End If
                        End If
                    Next
                    'データを１行出力する
                    sw.WriteLine(wkRec)

                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()              '強制終了のために必要
                    ' Cancel is checked after each row has been written, so the rows already
                    ' written stay in the file.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                wkDt = Nothing
            End Using
            wkDs.Dispose()
            wkDs = Nothing

            ' Reached only after every row is written without cancel.
            Return 0

        Catch ex As Exception
            Dim wkST As New StackTrace()
            Dim wkSF As StackFrame = wkST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wkSF.GetMethod.ReflectedType.ToString & vbCrLf & wkSF.GetMethod.Name
        Finally
            ' Covers the paths that left through Exit Try or an exception before the success path
            ' disposed the DataSet.
            If wkDs IsNot Nothing Then
                wkDs.Dispose()
                wkDs = Nothing
            End If

            ' Closing the progress form is wrapped separately so a failure there cannot replace
            ' the result or the message already set.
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
    ''' Fetches the same data as MakeTxt and writes it with EPPlus to a new workbook: headings in
    ''' row 1, one data row per record from row 2, then saves and opens the file. Returns 0 on
    ''' success and -255 otherwise, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String,
        ByRef PO_ErrMsg As String) As Integer
        Dim wkDs As DataSet = Nothing

        Dim wkRet As Integer
        Dim exFile As IO.FileInfo
        Dim exPackage As ExcelPackage = Nothing
        Dim exSheet As ExcelWorksheet
        Dim wkRow As Integer
        Dim wkColName As String

        Const FNavi As Integer = 1          '固定項目行
        Dim I1 As Integer

        MakeExcel_Direct = -255
        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"}) : m_frmSyori.SetBarValue(FNavi, 0, 0)
            wkDs = New DataSet

            'データを取得する
            wkRet = m_clsHinInsatu.GetHinInsatu(False, txtTokskCd.Text.Trim, txtCd1.Text.Trim, txtCd2.Text.Trim, wkDs, PO_ErrMsg, CLS_M09_HinInsatu.enmSort.HinCd)
            If wkRet < 0 Then Exit Try
            If wkRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            'データを取得する
            m_frmSyori.CountUp(0)
            Application.DoEvents()              '強制終了のために必要
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' An existing file is deleted and a fresh FileInfo taken, so ExcelPackage starts from
            ' an empty workbook instead of loading the old one.
            exFile = New IO.FileInfo(PI_FileNm)
            If exFile.Exists Then
                exFile.Delete()
                exFile = New IO.FileInfo(PI_FileNm)
            End If
            exPackage = New ExcelPackage(exFile)
            exSheet = exPackage.Workbook.Worksheets.Add("Sheet1")  'シート追加
            ' Each column gets its font and number format before data is written; "@" marks the
            ' column as text so codes keep leading zeros.
            wkRow = 1
            For J As Integer = 0 To PI_OutList.Count - 1
                exSheet.Cells(wkRow, J + 1).Value = PI_OutList(J).JpnColNm
                exSheet.Column(J + 1).Style.Font.Name = "Meiryo UI"
                ' A column is numeric only when it is xlGeneral and has a FormatStr; an xlGeneral
                ' column with an empty FormatStr is treated as text.
                If PI_OutList(J).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(J).FormatStr <> "" Then
                    exSheet.Column(J + 1).Style.Numberformat.Format = PI_OutList(J).FormatStr
                Else
                    exSheet.Column(J + 1).Style.Numberformat.Format = "@"
                End If
            Next
            wkRow += 1


            For I1 = 0 To wkDs.Tables(0).Rows.Count - 1
                With wkDs.Tables(0).Rows(I1)
                    For I2 As Integer = 0 To PI_OutList.Count - 1
                        wkColName = PI_OutList(I2).SqlColNm
                        Dim wkJpnColName = PI_OutList(I2).JpnColNm
                        ' Numeric cells get a Decimal, with 0 for null; CDec fails on a
                        ' non-numeric value, and the Catch turns that into the error message.
                        If PI_OutList(I2).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(I2).FormatStr <> "" Then
                            If Not .IsNull(wkColName) Then
                                exSheet.Cells(wkRow, I2 + 1).Value = CDec(.Item(wkColName))
                            Else
                                exSheet.Cells(wkRow, I2 + 1).Value = 0
                            End If
                        Else
                            If Not .IsNull(wkColName) Then
                                ' Text cells are trimmed, with CRLF replaced by a space; unlike
                                ' the text export, no enclosure or quote doubling applies.
                                exSheet.Cells(wkRow, I2 + 1).Value = Replace(CStr(.Item(wkColName)).Trim, vbCrLf, " ")
                            Else
                                exSheet.Cells(wkRow, I2 + 1).Value = ""
                            End If
                        End If
                    Next
                End With
                wkRow += 1

                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()              '強制終了のために必要
                ' On cancel, Save is skipped and the package is disposed in Finally, so the
                ' deleted file is not recreated.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' Column widths are fitted once after all rows are in, then the workbook is saved and
            ' opened.
            exSheet.Cells.AutoFitColumns()
            exPackage.Save()
            COM08_OpenFile(PI_FileNm)

            wkDs.Dispose()
            wkDs = Nothing

            Return 0

        Catch ex As Exception
            Dim wkST As New StackTrace()
            Dim wkSF As StackFrame = wkST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wkSF.GetMethod.ReflectedType.ToString & vbCrLf & wkSF.GetMethod.Name
        Finally
            If wkDs IsNot Nothing Then
                wkDs.Dispose()
                wkDs = Nothing
            End If
            ' Disposing the package releases it on every path, including cancel and exceptions.
            If exPackage IsNot Nothing Then
                exPackage.Dispose()
                exPackage = Nothing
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
