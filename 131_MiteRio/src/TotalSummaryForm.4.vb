' Builds Excel workbooks from aggregation results with EPPlus, starting from a template workbook,
' saving to the given path and then opening the saved file. MakeExcelDirect_Gokei writes one sheet
' row per row of the first table of the passed DataSet into copies of the LU42_GOKEI_FMT sheet. It
' calls SetExcelTitleLine_Gokei on each new sheet so that header row 3 lists the same code, name
' and item columns that the data rows fill. MakeExcelDirect_Cross instead lays out a cross table
' on the LU42_CROSS_FMT sheet from the form's _dataSet tables, with a block of item rows per
' level-1 code and then grand-total rows. Both take their layout settings from m_joken and write
' numbers through SetExcel_Value with each item's digit setting. Both return 0 on success, or -255
' with PO_ErrMsg set.
Imports System.IO
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001


#Region "この画面のデータを一覧Excel(yyyyMMdd-hhmmss.xlsx)ファイル出力"
    '************************************************************************************************
    '* 処理概要  ：この画面のデータをExcel(yyyyMMdd_hhnnss.xlsx)ファイル出力
    '*     引数  ：PI_ds ... 出力データセット
    '*           ：PI_FileNm ... 出力ファイル名
    '*           ：PO_ErrMsg ...C エラーメッセージ(処理中止した時にセットされる)
    '* 返り値    ：0     ： 終了
    '*           ：0以外 ： エラー
    '************************************************************************************************
    Private Function MakeExcelDirect_Gokei( _
                  ByRef PI_ds As System.Data.DataSet, _
                  ByRef PI_FileNm As String, _
                  ByRef PO_ErrMsg As String _
               ) As Integer

        ' Stays -255 on every early return, on cancel and on any exception; it becomes 0 only
        ' after the workbook has been saved and opened.
        Dim wRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim EXCEL_MAXROW As Integer
            Dim EXCEL_MAXCOL As Integer

            Dim sheet As ExcelWorksheet

            Dim iExcelRow As Integer
            Dim iExcelCol As Integer


            ' Any existing file at the output path is removed first, so SaveAs writes a fresh
            ' file.
            Dim xlsFile As FileInfo = New FileInfo(PI_FileNm)

            If xlsFile.Exists Then
                xlsFile.Delete()
            End If

            '------------------------------------------------------
            '  進捗バー初期化
            '------------------------------------------------------
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count - 1, 0, 0)

            Dim xlsTmpFile As FileInfo
            xlsTmpFile = New FileInfo(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)

            Using XlsPkg As New ExcelPackage(xlsTmpFile)
                Dim iCntr As Integer
                iCntr = 1
                ' Deletes every sheet except the format sheet. Delete shifts later sheets down one
                ' position, so the index only advances when a sheet is kept; otherwise the sheet
                ' now at the same index is checked next.
                While iCntr <= XlsPkg.Workbook.Worksheets.Count
                    If XlsPkg.Workbook.Worksheets(iCntr).Name <> "LU42_GOKEI_FMT" Then
                        XlsPkg.Workbook.Worksheets.Delete(iCntr)
                    Else
                        iCntr = iCntr + 1
                    End If
                End While

                ' The format sheet stays untouched as the master, and each output sheet is a copy
                ' named sheet1.
                XlsPkg.Workbook.Worksheets.Copy( _
                                                "LU42_GOKEI_FMT", _
                                                "sheet1" _
                                            )
                sheet = XlsPkg.Workbook.Worksheets("sheet1")

                ' Excelの指定シートへの書き込み行
                iExcelRow = 4

                Dim wdr As System.Data.DataRow
                Dim wdr_p As System.Data.DataRow

                ' Each pass writes one DataRow to one sheet row. wdr_p holds the previous DataRow
                ' so that repeated codes can be blanked and sheet breaks detected.
                For i As Integer = 0 To PI_ds.Tables(0).Rows.Count - 1

                    wdr = PI_ds.Tables(0).Rows(i)
                    wdr_p = Nothing

                    If i <> 0 Then
                        wdr_p = PI_ds.Tables(0).Rows(i - 1)
                    End If

                    ' Per-sheet mode: when the trimmed SYUKEI_CD1 differs from the previous row,
                    ' the current sheet is finished with the same border, autofit and cursor steps
                    ' used after the loop, and a new copy of the format sheet is started.
                    If m_joken.KaiSheetOn AndAlso
                       wdr_p IsNot Nothing AndAlso
                       CStr(wdr_p("SYUKEI_CD1")).Trim <> CStr(wdr("SYUKEI_CD1")).Trim Then

                        ' After each row, EXCEL_MAXROW and EXCEL_MAXCOL hold one past the last
                        ' written row and column, so they are stepped back to the last used cell.
                        ' Example: data written to rows 4 through 10 leaves EXCEL_MAXROW at 11,
                        ' giving a range down to row 10.
                        EXCEL_MAXROW = EXCEL_MAXROW - 1
                        EXCEL_MAXCOL = EXCEL_MAXCOL - 1

                        ' Setting the border on a range styles each cell in it, so every data cell
                        ' gets bottom, left and right lines, and top edges come from the row
                        ' above.
                        With sheet.Cells(4, 2, EXCEL_MAXROW, EXCEL_MAXCOL) '枠線の指定
                            .Style.Border.Bottom.Style = ExcelBorderStyle.Thin
                            .Style.Border.Left.Style = ExcelBorderStyle.Thin
                            .Style.Border.Right.Style = ExcelBorderStyle.Thin
                        End With

                        ' Autofit starts at column C, so column B keeps the width it has on the
                        ' format sheet.
                        For j As Integer = 3 To EXCEL_MAXCOL
                            sheet.Column(j).AutoFit()
                        Next j

                        '一番上のカーソルを合わせる
                        sheet.View.ActiveCell = "A1"

                        ' The finished sheet was renamed at its first data row, so the name sheet1
                        ' is free again for this copy.
                        XlsPkg.Workbook.Worksheets.Copy( _
                                                        "LU42_GOKEI_FMT", _
                                                        "sheet1" _
                                                        )

                        sheet = XlsPkg.Workbook.Worksheets("sheet1")

                        iExcelRow = 4

                        ' Clearing the previous row makes the first row of the new sheet print its
                        ' codes and names instead of blanking repeats carried over from the
                        ' previous sheet.
                        wdr_p = Nothing

                    End If


                    ' Row 4 marks a fresh sheet: it is named and gets its title and header rows
                    ' before its first data row is written.
                    If iExcelRow = 4 Then

                        If m_joken.KaiSheetOn Then
                            ' A blank code cannot serve as a sheet name, so a fixed label is used
                            ' instead.
                            If CStr(wdr("SYUKEI_CD1")).Trim = "" Then
                                sheet.Name = "（ｺｰﾄﾞなし）"
                            Else
                                sheet.Name = CStr(wdr("SYUKEI_CD1")).Trim
                            End If
                        Else
                            ' Without per-sheet mode only one sheet is produced, and it is named
                            ' after the condition name entered on the form.
                            sheet.Name = txtJokenNm.Text
                        End If

                        '------------------------------------------------------
                        '  Excelタイトル行の設定
                        '------------------------------------------------------
                        If SetExcelTitleLine_Gokei( _
                                    sheet, _
                                    PO_ErrMsg _
                        ) < 0 Then
                            ' PO_ErrMsg was already filled by SetExcelTitleLine_Gokei, and nothing
                            ' is saved.
                            Return wRtn
                        End If
                        '------------------------------------------------------

                    End If



                    '------------------------------------------------------
                    '  Excelデータ行の設定
                    '------------------------------------------------------


                    '集計コード・名称の出力 レフトから出力 左端列番号
                    iExcelCol = 2

                    ' Both keys are declared outside the level loop and keep growing: each enabled
                    ' level j appends the codes SYUKEI_CD1 through SYUKEI_CD(j+1), so the
                    ' comparison at level j covers every level up to j. A level's code and name
                    ' are printed only when some code at that level or above differs from the
                    ' previous row; otherwise the cells stay empty, giving a grouped look. With no
                    ' previous row the values are printed unless every code up to that level is
                    ' blank.
                    Dim preSyuCd As String = ""
                    Dim nowSyuCd As String = ""

                    ' There are up to four aggregation levels. A level whose label in SyukeiCdStr
                    ' is blank is not output and takes no column.
                    For j As Integer = 0 To 3

                        If m_joken.SyukeiCdStr(j).Trim <> "" Then
                            If wdr_p IsNot Nothing Then

                                For n As Integer = 0 To j
                                    preSyuCd = preSyuCd & CStr(wdr_p("SYUKEI_CD" & n + 1)).Trim & "　"
                                Next
                            End If

                            For n As Integer = 0 To j
                                nowSyuCd = nowSyuCd & CStr(wdr("SYUKEI_CD" & n + 1)).Trim & "　"
                            Next

                            ' Normal format gives an optional code column (when CodeOn) followed
                            ' by a name column; any other format gives a single code column.
                            ' SetExcelTitleLine_Gokei applies the same rules, so headers and data
                            ' line up.
                            If m_joken.SyukeiCdFmt(j) = enmCdFormat.Normal Then
                                If m_joken.CodeOn(j) Then

                                    If preSyuCd.Trim <> nowSyuCd.Trim Then
                                        sheet.Cells(iExcelRow, iExcelCol).Value = CStr(wdr("SYUKEI_CD" & j + 1)).Trim
                                    Else
                                        sheet.Cells(iExcelRow, iExcelCol).Value = ""
                                    End If

                                    iExcelCol = iExcelCol + 1
                                End If

                                If preSyuCd.Trim <> nowSyuCd.Trim Then
                                    sheet.Cells(iExcelRow, iExcelCol).Value = CStr(wdr("SYUKEI_NM" & j + 1)).Trim
                                Else
                                    sheet.Cells(iExcelRow, iExcelCol).Value = ""
                                End If
                            Else
                                If preSyuCd.Trim <> nowSyuCd.Trim Then
                                    ' This column is written untrimmed, unlike the enmCdFormat.Normal branch.
                                    sheet.Cells(iExcelRow, iExcelCol).Value = CStr(wdr("SYUKEI_CD" & j + 1))
                                Else
                                    sheet.Cells(iExcelRow, iExcelCol).Value = ""
                                End If
                            End If
                            ' Moves past the name column in Normal format, or past the single code
                            ' column otherwise.
                            iExcelCol = iExcelCol + 1

                        End If
                    Next

                    Dim wItemNm As String = ""
                    Dim wKeta As String = ""

                    '項目を出力（数値フォーマットあり）
                    For k As Integer = 0 To m_joken.OutputItem.Count - 1
                        wItemNm = m_joken.OutputItem(k)
                        wKeta = m_joken.OutputItemKeta(k)
                        ' Each output item's field is converted to Decimal and written with its
                        ' digit setting from OutputItemKeta. A DBNull or non-numeric value throws
                        ' and ends the export through the Catch block.
                        SetExcel_Value(wItemNm, iExcelRow, iExcelCol, CType(wdr(wItemNm), Decimal), wKeta, sheet)
                        iExcelCol = iExcelCol + 1
                        ' Updated after every item, so it ends one past the last item column of
                        ' the latest row.
                        EXCEL_MAXCOL = iExcelCol

                    Next
                    '------------------------------------------------------

                    iExcelRow = iExcelRow + 1
                    EXCEL_MAXROW = iExcelRow

                    '------------------------------------------------------
                    '  進捗表示
                    '------------------------------------------------------
                    m_frmSyori.CountUp(2)
                    ' Lets the form process pending messages, so the progress display updates and
                    ' a cancel click is seen during the loop.
                    System.Windows.Forms.Application.DoEvents()

                    '処理が中止された場合
                    If m_frmSyori.CancelClicked = True Then
                        ' On cancel the workbook is discarded without saving and -255 is returned.
                        PO_ErrMsg = "処理を中止しました。"

                        Return wRtn
                    End If


                Next
                ' Finishes the last, or only, sheet the same way as at each sheet break.
                EXCEL_MAXROW = EXCEL_MAXROW - 1
                EXCEL_MAXCOL = EXCEL_MAXCOL - 1

                With sheet.Cells(4, 2, EXCEL_MAXROW, EXCEL_MAXCOL) '枠線の指定
                    .Style.Border.Bottom.Style = ExcelBorderStyle.Thin
                    .Style.Border.Left.Style = ExcelBorderStyle.Thin
                    .Style.Border.Right.Style = ExcelBorderStyle.Thin
                End With

                For j As Integer = 3 To EXCEL_MAXCOL
                    sheet.Column(j).AutoFit()
                Next j

                '一番上のカーソルを合わせる
                sheet.View.ActiveCell = "A1"

                ' The master format sheet is removed, so only the generated sheets are saved.
                XlsPkg.Workbook.Worksheets.Delete("LU42_GOKEI_FMT")
                XlsPkg.SaveAs(New FileInfo(PI_FileNm))

                COM08_OpenFile(PI_FileNm)

                wRtn = 0
            End Using

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message carries the exception text
            ' followed by this class and method name.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                         sf.GetMethod.Name
        End Try

        Return wRtn
    End Function
#End Region

    ''' <summary>
    ''' Builds an Excel number format with thousands separators from a decimal-place count given as
    ''' text. Example: an empty string or 0 gives #,##0, and 2 gives #,##0.00. A non-numeric count
    ''' makes CInt throw, and a negative count makes the String constructor throw.
    ''' </summary>
    Private Function MakeNumberFormat(ByVal PI_syosuKeta As String) As String
        MakeNumberFormat = ""
        If PI_syosuKeta = "" OrElse CInt(PI_syosuKeta) = 0 Then
            MakeNumberFormat = "#,##0"
        Else
            MakeNumberFormat = "#,##0." & New String("0"c, CInt(PI_syosuKeta))
        End If
    End Function

#Region "ＥｘｃｅｌのＦ１行目にタイトルを設定します"
    '************************************************************************************************
    '* 処理概要  ：Excelのタイトル行をセット（ワークシート１に対してセット）
    '* 　 　引数  ：PO_sheet ............ I/O Excelオブジェクト
    '*           ：PO_ErrMsg .......エラーメッセージ(処理中止した時にセットされる)
    '* 返り値   　：0  正常終了
    '*           ：<0  エラー
    '************************************************************************************************
    Private Function SetExcelTitleLine_Gokei( _
            ByRef PO_sheet As ExcelWorksheet, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        ' Returns 0 after writing title rows 1 and 2 and header row 3, or -255 with PO_ErrMsg set
        ' when anything throws.
        Dim wRtn As Integer = -255

        Dim iExcelCol As Integer

        Try
            PO_ErrMsg = ""

            PO_sheet.Cells("B1").Value = txtJokenNm.Text

            Dim DenYmdFr As String = m_joken.DenYmdFr
            Dim DenYmdTo As String = m_joken.DenYmdTo

            ' Dates are expected as yyyyMMdd text and shown as yyyy年MM月dd日, built from characters
            ' 0–3, 4–5 and 6–7. A shorter non-empty value makes Substring throw. An empty bound
            ' stays empty, so only the other side of ～ is shown.
            If DenYmdFr <> "" Then
                DenYmdFr = DenYmdFr.Substring(0, 4) & "年" & DenYmdFr.Substring(4, 2) & "月" & DenYmdFr.Substring(6, 2) & "日"
            End If


            If DenYmdTo <> "" Then
                DenYmdTo = DenYmdTo.Substring(0, 4) & "年" & DenYmdTo.Substring(4, 2) & "月" & DenYmdTo.Substring(6, 2) & "日"
            End If

            ' The creation date is formatted with the invariant culture, so the Gregorian calendar
            ' is used whatever the user's regional settings are.
            PO_sheet.Cells("B2").Value = "伝票日付：" _
                                            & DenYmdFr _
                                            & "～" _
                                            & DenYmdTo _
                                            & " 作成日：" _
                                            & Now.ToString("yyyy年MM月dd日", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            iExcelCol = 2


            ' Mirrors the data layout of MakeExcelDirect_Gokei. For each enabled level it writes
            ' code and name headers (Normal format, with the code only when CodeOn) or a single
            ' code header, then one header per output item.
            For i As Integer = 0 To 3
                If m_joken.SyukeiCdStr(i).Trim <> "" Then
                    If m_joken.SyukeiCdFmt(i) = enmCdFormat.Normal Then
                        If m_joken.CodeOn(i) Then

                            ' Columns B and C come already styled from the format sheet. From
                            ' column D on, cell C3 is copied first so that each added header takes
                            ' its formatting before its text is replaced.
                            If iExcelCol > 3 Then
                                PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, iExcelCol))
                            End If

                            PO_sheet.Cells(3, iExcelCol).Value = m_joken.SyukeiCdStr(i)
                            iExcelCol = iExcelCol + 1
                        End If

                        If iExcelCol > 3 Then
                            PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, iExcelCol))
                        End If

                        PO_sheet.Cells(3, iExcelCol).Value = m_joken.SyukeiNmStr(i)
                    Else
                        If iExcelCol > 3 Then
                            PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, iExcelCol))
                        End If

                        PO_sheet.Cells(3, iExcelCol).Value = m_joken.SyukeiCdStr(i)
                    End If
                    iExcelCol = iExcelCol + 1
                End If
            Next

            ' Item headers use the names from OutputItem, in the same order as the item values in
            ' the data rows.
            For i As Integer = 0 To m_joken.OutputItem.Count - 1

                If iExcelCol > 3 Then
                    PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, iExcelCol))
                End If

                PO_sheet.Cells(3, iExcelCol).Value = m_joken.OutputItem(i)
                iExcelCol = iExcelCol + 1
            Next

            wRtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                         sf.GetMethod.Name
        End Try

        Return wRtn
    End Function
#End Region


#Region "この画面のデータを一覧Excel(yyyyMMdd-hhmmss.xlsx)ファイル出力"
    '************************************************************************************************
    '* 処理概要  ：この画面のデータをExcel(yyyyMMdd_hhnnss.xlsx)ファイル出力
    '*     引数  ：PI_ds ... 出力データセット
    '*           ：PI_FileNm ... 出力ファイル名
    '*           ：PO_ErrMsg ...C エラーメッセージ(処理中止した時にセットされる)
    '* 返り値    ：0     ： 終了
    '*           ：0以外 ： エラー
    '************************************************************************************************
    Private Function MakeExcelDirect_Cross(ByRef PI_ds As System.Data.DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Reads the form's _dataSet rather than PI_ds. Meisai rows are looked up by SYUKEI_CD1;
        ' syu1_Kei gives one subtotal row per level-1 code; syu2_Kei gives one row per level-2
        ' column; kaisyaKei row 0 holds the overall total.
        Dim wRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim wTbl As System.Data.DataTable = _dataSet.Tables("Meisai")
            Dim wTbl_syu1 As System.Data.DataTable = _dataSet.Tables("syu1_Kei")
            Dim wTbl_syu2 As System.Data.DataTable = _dataSet.Tables("syu2_Kei")
            ' More than 1000 level-2 rows only triggers a confirmation; answering No cancels with
            ' -255.
            If wTbl_syu2.Rows.Count > 1000 Then
                If MessageBox.Show("集計項目横の出力列数が1000を超えますがそのまま出力しますか？", "合計集計表", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    PO_ErrMsg = "処理を中止しました"
                    Return wRtn
                End If
            End If


            Dim EXCEL_MAXROW As Integer
            Dim EXCEL_MAXCOL As Integer
            ' Rows needed are one per level-1 code and output item, plus one grand-total row per
            ' item, plus 4. Example: 100 codes and 3 items give 300 + 3 + 4 = 307, which is
            ' checked against C_XLS_MAX_ROW.
            If (wTbl_syu1.Rows.Count * m_joken.OutputItem.Count) + m_joken.OutputItem.Count + 4 > C_XLS_MAX_ROW Then

                MessageBox.Show("出力行数上限の" & C_XLS_MAX_ROW & _
                    "を超えるので出力できません" & vbCrLf & _
                    "条件を指定して出力行数を調整してください" & vbCrLf & _
                    "（※非表示のシステム使用項目があるため出力行数＝集計項目縦の項目数ではありません）", "合計集計表", MessageBoxButtons.OK)
                Return wRtn
            End If

            ' Each level-2 code can take two columns (a blank code column and a value column) plus
            ' 7 further columns. Example: 500 level-2 rows give 1000 + 7 = 1007, which is checked
            ' against C_XLS_MAX_COL.
            If wTbl_syu2.Rows.Count * 2 + 4 + 1 + 2 > C_XLS_MAX_COL Then

                MessageBox.Show("出力列数上限の" & C_XLS_MAX_COL & _
                    "を超えるので出力できません" & vbCrLf & _
                    "条件を指定して出力行数を調整してください" & vbCrLf & _
                    "（※非表示のシステム使用項目があるため出力列数＝集計項目横の項目数ではありません）", "合計集計表", MessageBoxButtons.OK)

                Return wRtn
            End If

            Dim sheet As ExcelWorksheet

            Dim iExcelRow As Integer
            Dim iExcelCol As Integer


            Dim xlsFile As FileInfo = New FileInfo(PI_FileNm)

            If xlsFile.Exists Then
                xlsFile.Delete()
            End If

            '------------------------------------------------------
            '  進捗バー初期化
            '------------------------------------------------------
            m_frmSyori.SetBarValue((wTbl_syu1.Rows.Count * m_joken.OutputItem.Count) + m_joken.OutputItem.Count, 0, 0)

            Dim xlsTmpFile As FileInfo
            xlsTmpFile = New FileInfo(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)

            Using XlsPkg As New ExcelPackage(xlsTmpFile)
                Dim iCntr As Integer
                iCntr = 1
                ' Same removal loop as in the Gokei export, here keeping only LU42_CROSS_FMT. That
                ' sheet is written to directly and saved under its own name.
                While iCntr <= XlsPkg.Workbook.Worksheets.Count
                    If XlsPkg.Workbook.Worksheets(iCntr).Name <> "LU42_CROSS_FMT" Then
                        XlsPkg.Workbook.Worksheets.Delete(iCntr)
                    Else
                        iCntr = iCntr + 1
                    End If
                End While

                sheet = XlsPkg.Workbook.Worksheets("LU42_CROSS_FMT")

                ' A negative result from SetExcelTitleLine_Cross ends the export with the message
                ' it set.
                If SetExcelTitleLine_Cross(wTbl_syu2, sheet, PO_ErrMsg) < 0 Then
                    Return wRtn
                End If


                ' Excelの指定シートへの書き込み行
                iExcelRow = 5
                ' Data starts at row 5, one row lower than in the Gokei layout.
                Dim syu1_Cd As String
                Dim syu1_Nm As String
                Dim wItemNm As String
                Dim wKeta As String
                Dim wMeisaiDr() As System.Data.DataRow
                ' Each level-1 code produces a block of rows, one per output item. The code and
                ' name appear only on the block's first row; later rows keep those cells empty.
                For i As Integer = 0 To wTbl_syu1.Rows.Count - 1
                    syu1_Cd = CStr(wTbl_syu1.Rows(i)("SYUKEI_CD1")).Trim
                    syu1_Nm = CStr(wTbl_syu1.Rows(i)("SYUKEI_NM1")).Trim
                    ' Single quotes in the code are doubled so the DataTable.Select filter literal
                    ' stays valid. The matching rows are sorted by SYUKEI_CD2 in the direction
                    ' held in SortType(1).
                    wMeisaiDr = wTbl.Select(String.Format("SYUKEI_CD1 = '{0}'", syu1_Cd.Replace("'", "''")), "SYUKEI_CD2 " & m_joken.SortType(1))
                    For j As Integer = 0 To m_joken.OutputItem.Count - 1
                        wItemNm = m_joken.OutputItem(j)
                        wKeta = m_joken.OutputItemKeta(j)

                        ' Column B restarts for each item row.
                        iExcelCol = 2
                        If j = 0 Then
                            '集計項目①の出力
                            If m_joken.SyukeiCdFmt(0) = enmCdFormat.Normal Then
                                If m_joken.CodeOn(0) Then
                                    sheet.Cells(iExcelRow, iExcelCol).Value = syu1_Cd

                                    iExcelCol = iExcelCol + 1
                                End If
                                sheet.Cells(iExcelRow, iExcelCol).Value = syu1_Nm

                                iExcelCol = iExcelCol + 1
                            Else

                                sheet.Cells(iExcelRow, iExcelCol).Value = syu1_Cd

                                iExcelCol = iExcelCol + 1
                            End If
                        Else
                            If m_joken.SyukeiCdFmt(0) = enmCdFormat.Normal Then
                                If m_joken.CodeOn(0) Then
                                    sheet.Cells(iExcelRow, iExcelCol).Value = ""

                                    iExcelCol = iExcelCol + 1
                                End If
                                sheet.Cells(iExcelRow, iExcelCol).Value = ""

                                iExcelCol = iExcelCol + 1
                            Else

                                sheet.Cells(iExcelRow, iExcelCol).Value = ""

                                iExcelCol = iExcelCol + 1
                            End If
                        End If
                        ' The item name column follows the level-1 columns, so each row shows
                        ' which item its values belong to.
                        sheet.Cells(iExcelRow, iExcelCol).Value = wItemNm

                        iExcelCol = iExcelCol + 1

                        '各集計項目２の出力
                        For sub_i As Integer = 0 To wMeisaiDr.Length - 1

                            ' When CodeOn(1) is set, an empty cell is left before each value,
                            ' giving two columns per level-2 code.
                            If m_joken.CodeOn(1) Then
                                sheet.Cells(iExcelRow, iExcelCol).Value = ""

                                iExcelCol = iExcelCol + 1
                            End If
                            ' Values are placed by position only. They line up with the level-2
                            ' totals in the grand-total rows only if each code's Meisai rows match
                            ' syu2_Kei one for one and in the same order.
                            SetExcel_Value(wItemNm, iExcelRow, iExcelCol, CDec(wMeisaiDr(sub_i)(wItemNm)), wKeta, sheet)

                            iExcelCol = iExcelCol + 1
                        Next

                        '項目を出力（数値フォーマットあり）
                        '------------------------------------------------------
                        '  小計行
                        '------------------------------------------------------

                        SetExcel_Value(wItemNm, iExcelRow, iExcelCol, CDec(wTbl_syu1.Rows(i)(wItemNm)), wKeta, sheet)
                        ' The column after the level-2 values holds the level-1 subtotal taken
                        ' from the syu1_Kei row.
                        iExcelCol = iExcelCol + 1

                        iExcelRow = iExcelRow + 1
                    Next
                Next
                ' Grand-total block: one row per output item, labelled 合計 on its first row in the
                ' name column, or in the code column when the format is not Normal.
                For j As Integer = 0 To m_joken.OutputItem.Count - 1
                    wItemNm = m_joken.OutputItem(j)
                    wKeta = m_joken.OutputItemKeta(j)

                    iExcelCol = 2
                    '集計項目１の出力(総合計行のため、白紙出力)
                    If m_joken.SyukeiCdFmt(0) = enmCdFormat.Normal Then
                        If m_joken.CodeOn(0) Then
                            sheet.Cells(iExcelRow, iExcelCol).Value = ""

                            iExcelCol = iExcelCol + 1
                        End If
                        If j = 0 Then
                            sheet.Cells(iExcelRow, iExcelCol).Value = "合計"
                        Else
                            sheet.Cells(iExcelRow, iExcelCol).Value = ""
                        End If
                        iExcelCol = iExcelCol + 1
                    Else
                        If j = 0 Then
                            sheet.Cells(iExcelRow, iExcelCol).Value = "合計"
                        Else
                            sheet.Cells(iExcelRow, iExcelCol).Value = ""
                        End If
                        iExcelCol = iExcelCol + 1
                    End If
                    sheet.Cells(iExcelRow, iExcelCol).Value = wItemNm

                    iExcelCol = iExcelCol + 1
                    '項目データの出力（集計項目２）
                    For i As Integer = 0 To wTbl_syu2.Rows.Count - 1
                        If m_joken.CodeOn(1) Then
                            sheet.Cells(iExcelRow, iExcelCol).Value = ""

                            iExcelCol = iExcelCol + 1
                        End If

                        ' Each level-2 column total comes from syu2_Kei, in that table's row
                        ' order.
                        SetExcel_Value(wItemNm, iExcelRow, iExcelCol, CDec(wTbl_syu2.Rows(i)(wItemNm)), wKeta, sheet)
                        iExcelCol = iExcelCol + 1
                    Next

                    ' The final column holds the overall total from row 0 of kaisyaKei.
                    SetExcel_Value(wItemNm, iExcelRow, iExcelCol, CDec(_dataSet.Tables("kaisyaKei").Rows(0)(wItemNm)), wKeta, sheet)
                    iExcelCol = iExcelCol + 1
                    iExcelRow = iExcelRow + 1
                Next

                ' iExcelCol still holds the position after the last grand-total row, so the border
                ' range reaches the final total column. The range starts at row 5, leaving the
                ' title area without these borders.
                EXCEL_MAXROW = iExcelRow - 1
                EXCEL_MAXCOL = iExcelCol - 1
                With sheet.Cells(5, 2, EXCEL_MAXROW, EXCEL_MAXCOL) '枠線の指定
                    .Style.Border.Bottom.Style = ExcelBorderStyle.Thin
                    .Style.Border.Left.Style = ExcelBorderStyle.Thin
                    .Style.Border.Right.Style = ExcelBorderStyle.Thin
                End With

                For j As Integer = 3 To EXCEL_MAXCOL
                    sheet.Column(j).AutoFit()
                Next j

                '一番上のカーソルを合わせる
                sheet.View.ActiveCell = "A1"

                ' Unlike the Gokei export, the format sheet is not deleted, because it is the
                ' output sheet itself.
                XlsPkg.SaveAs(New FileInfo(PI_FileNm))

                COM08_OpenFile(PI_FileNm)
                wRtn = 0
            End Using

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                         sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                         sf.GetMethod.Name
        End Try

        Return wRtn
    End Function
#End Region
End Class
