' Excel の遅延バインド用の代替 (stand-in): 呼出し側が Run で実行するマクロの結果を EPPlus で作る。
' ・gSubMst_MakeExoprt (FkHb_ListFmtMst.xlsm): 一覧出力。呼出し側が書いた作業テキストから Excel ブックを作る。
' ・gSubConvert_FromVBReport (FkHb_HenkanMacro.xlsm): 帳票エンジンが保存したブックを一覧の形に直す。
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports OfficeOpenXml

Namespace Excel

    Friend Module Macros

        ' 作業テキストの項目型 (MstDef.defMstListExcelFormat の値)
        Private Const C_TYPE_TEXT As String = "2"

        ''' <summary>
        ''' gSubMst_MakeExoprt: 書式テキスト (Shift_JIS) を読み、データテキストの内容で出力ブックを作る。
        ''' 書式テキスト: 1 行目 データテキストのパス / 2 行目 出力ブックのパス / 3 行目 項目数 /
        ''' 4 行目 項目型 (タブ区切り、1:標準 2:文字列) / 5 行目 小数点以下桁数 (タブ区切り、空は 0)。
        ''' データテキスト: タブ区切り、1 行目が見出し、2 行目から明細。
        ''' 見出しを 1 行目に、明細を 2 行目から書く。文字列型は文字列 (表示形式 "@")、標準型は数値に
        ''' なるものを数値で書き、小数点以下桁数か桁区切りがあればその表示形式にする。
        ''' </summary>
        Friend Sub MakeMasterListExport(ByVal fmtTextPath As String)
            Dim sjis As Encoding = Encoding.GetEncoding("shift_jis")
            Dim fmt As String() = File.ReadAllLines(Files.Normalize(fmtTextPath), sjis)
            If fmt.Length < 3 Then Throw New InvalidDataException("一覧出力の書式テキストが正しくありません: " & fmtTextPath)
            Dim dataPath As String = Files.Normalize(fmt(0))
            Dim outPath As String = Files.Normalize(fmt(1))
            Dim count As Integer = CInt(fmt(2))
            Dim types As String() = If(fmt.Length > 3, fmt(3).Split(ControlChars.Tab), New String() {})
            Dim digits As String() = If(fmt.Length > 4, fmt(4).Split(ControlChars.Tab), New String() {})
            Dim lines As String() = File.ReadAllLines(dataPath, sjis)

            Using pkg As New ExcelPackage()
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets.Add("Sheet1")
                For i As Integer = 0 To lines.Length - 1
                    Dim fields As String() = lines(i).Split(ControlChars.Tab)
                    For j As Integer = 0 To Math.Min(count, fields.Length) - 1
                        Dim cell As ExcelRange = ws.Cells(i + 1, j + 1)
                        Dim text As String = fields(j)
                        If i = 0 Then
                            cell.Value = text
                        ElseIf j < types.Length AndAlso types(j).Trim() = C_TYPE_TEXT Then
                            cell.Style.Numberformat.Format = "@"
                            cell.Value = text
                        Else
                            WriteGeneral(cell, text, If(j < digits.Length, digits(j).Trim(), ""))
                        End If
                    Next
                Next
                Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(outPath))
                If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
                pkg.SaveAs(New FileInfo(outPath))
            End Using
        End Sub

        Private Sub WriteGeneral(ByVal cell As ExcelRange, ByVal text As String, ByVal digitText As String)
            Dim number As Decimal
            If text.Trim() <> "" AndAlso Decimal.TryParse(text.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, number) Then
                Dim d As Integer = 0
                Integer.TryParse(digitText, d)
                If d > 0 Then
                    cell.Style.Numberformat.Format = "#,##0." & New String("0"c, d)
                ElseIf text.Contains(",") Then
                    cell.Style.Numberformat.Format = "#,##0"
                End If
                cell.Value = number
            ElseIf text <> "" Then
                cell.Value = text
            End If
        End Sub

        ''' <summary>
        ''' gSubConvert_FromVBReport: 帳票エンジンが保存したブック (各シートに pageRow 行のページが縦に
        ''' 並ぶ) で、2 ページ目以降の見出し行 (各ページの 1 ～ startRow - 1 行目) と改ページを除き、
        ''' 明細が続いた一覧にして同じファイルへ保存する。
        ''' </summary>
        Friend Sub ConvertFromReport(ByVal xlsPath As String, ByVal pageRow As Integer, ByVal startRow As Integer)
            Dim path As String = Files.Normalize(xlsPath)
            If pageRow <= 0 Then Throw New ArgumentException("ページの行数が正しくありません: " & pageRow)
            Using pkg As New ExcelPackage(New MemoryStream(File.ReadAllBytes(path)))
                For Each ws As ExcelWorksheet In pkg.Workbook.Worksheets
                    If ws.Dimension Is Nothing Then Continue For
                    Dim lastRow As Integer = ws.Dimension.End.Row
                    Dim pages As Integer = (lastRow + pageRow - 1) \ pageRow
                    For r As Integer = 1 To lastRow
                        If ws.Row(r).PageBreak Then ws.Row(r).PageBreak = False
                    Next
                    If startRow > 1 Then
                        ' 後ろのページから消して、前のページの行番号がずれないようにする
                        For k As Integer = pages - 1 To 1 Step -1
                            ws.DeleteRow(k * pageRow + 1, startRow - 1)
                        Next
                    End If
                Next
                File.WriteAllBytes(path, pkg.GetAsByteArray())
            End Using
        End Sub

    End Module

End Namespace
