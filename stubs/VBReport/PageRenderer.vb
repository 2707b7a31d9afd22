' 帳票エンジンの代替 (stand-in): 出力シートの 1 ページ (行範囲) をセルの表として描く。
' ビューアの表示と代替の印刷装置の画像出力が共に使う。列幅・行の高さ・塗り・文字 (表示形式を
' 通した文字列)・文字位置・太字などと罫線、セル結合を描き、画像や図形は描かない。
' 数値の桁が列幅に収まらないときも "###" にせず、そのまま描く。
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Namespace AdvanceSoftware.VBReport

    Friend NotInheritable Class PageRenderer

        Private Sub New()
        End Sub

        ''' <summary>ページの大きさ (100% のピクセル)。</summary>
        Friend Shared Function PageSize(ByVal ws As ExcelWorksheet, ByVal pg As PageInfo) As Size
            Dim xs As Integer() = ColumnEdges(ws)
            Dim ys As Integer() = RowEdges(ws, pg)
            Return New Size(Math.Max(xs(xs.Length - 1), 1), Math.Max(ys(ys.Length - 1), 1))
        End Function

        Friend Shared Function RenderBitmap(ByVal ws As ExcelWorksheet, ByVal pg As PageInfo, ByVal scale As Single) As Bitmap
            Dim sz As Size = PageSize(ws, pg)
            Dim bmp As New Bitmap(CInt(Math.Ceiling(sz.Width * scale)) + 1, CInt(Math.Ceiling(sz.Height * scale)) + 1)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.ScaleTransform(scale, scale)
                Draw(g, ws, pg)
            End Using
            Return bmp
        End Function

        ''' <summary>描く最終列: 印刷範囲があればその右端、なければ使用範囲の右端。</summary>
        Private Shared Function LastColumn(ByVal ws As ExcelWorksheet) As Integer
            Dim area As ExcelRangeBase = ws.PrinterSettings.PrintArea
            If area IsNot Nothing Then Return area.End.Column
            If ws.Dimension Is Nothing Then Return 1
            Return ws.Dimension.End.Column
        End Function

        ' 列 c の左端は xs(c - 1)、右端は xs(c)
        Private Shared Function ColumnEdges(ByVal ws As ExcelWorksheet) As Integer()
            Dim n As Integer = LastColumn(ws)
            Dim xs(n) As Integer
            For c As Integer = 1 To n
                Dim col As ExcelColumn = ws.Column(c)
                Dim w As Integer = If(col.Hidden, 0, CInt(Math.Truncate(col.Width * 7 + 5)))
                xs(c) = xs(c - 1) + w
            Next
            Return xs
        End Function

        ' ページの i 行目 (行 FirstRow + i) の上端は ys(i)、下端は ys(i + 1)
        Private Shared Function RowEdges(ByVal ws As ExcelWorksheet, ByVal pg As PageInfo) As Integer()
            Dim n As Integer = pg.LastRow - pg.FirstRow + 1
            Dim ys(n) As Integer
            For i As Integer = 0 To n - 1
                Dim r As ExcelRow = ws.Row(pg.FirstRow + i)
                Dim h As Integer = If(r.Hidden, 0, CInt(Math.Round(r.Height * 96.0 / 72.0)))
                ys(i + 1) = ys(i) + h
            Next
            Return ys
        End Function

        ''' <summary>ページを (0, 0) から描く。</summary>
        Friend Shared Sub Draw(ByVal g As Graphics, ByVal ws As ExcelWorksheet, ByVal pg As PageInfo)
            Dim xs As Integer() = ColumnEdges(ws)
            Dim ys As Integer() = RowEdges(ws, pg)
            Dim lastCol As Integer = xs.Length - 1

            ' 結合セル: 左上のセル → 結合範囲、その他のセル → 描かない
            Dim mergeTopLeft As New Dictionary(Of Long, ExcelAddressBase)
            Dim mergedInner As New HashSet(Of Long)
            For Each a As String In ws.MergedCells
                If a Is Nothing Then Continue For
                Dim addr As New ExcelAddressBase(a)
                If addr.End.Row < pg.FirstRow OrElse addr.Start.Row > pg.LastRow Then Continue For
                mergeTopLeft(Key(addr.Start.Row, addr.Start.Column)) = addr
                For r As Integer = addr.Start.Row To addr.End.Row
                    For c As Integer = addr.Start.Column To addr.End.Column
                        If r <> addr.Start.Row OrElse c <> addr.Start.Column Then mergedInner.Add(Key(r, c))
                    Next
                Next
            Next

            Dim cellRect = Function(r As Integer, c As Integer) As Rectangle
                               Dim addr As ExcelAddressBase = Nothing
                               Dim r2 As Integer = r, c2 As Integer = c
                               If mergeTopLeft.TryGetValue(Key(r, c), addr) Then
                                   r2 = Math.Min(addr.End.Row, pg.LastRow)
                                   c2 = Math.Min(addr.End.Column, lastCol)
                               End If
                               Return Rectangle.FromLTRB(xs(c - 1), ys(r - pg.FirstRow), xs(c2), ys(r2 - pg.FirstRow + 1))
                           End Function

            Dim page As ExcelRange = ws.Cells(pg.FirstRow, 1, pg.LastRow, lastCol)

            ' 塗り
            For r As Integer = pg.FirstRow To pg.LastRow
                For c As Integer = 1 To lastCol
                    If mergedInner.Contains(Key(r, c)) Then Continue For
                    Dim fill As ExcelFill = ws.Cells(r, c).Style.Fill
                    If fill.PatternType = ExcelFillStyle.Solid Then
                        Dim col As Color = CellAttr.ColorFromArgb(fill.BackgroundColor.Rgb)
                        If Not col.IsEmpty Then
                            Using b As New SolidBrush(col)
                                g.FillRectangle(b, cellRect(r, c))
                            End Using
                        End If
                    End If
                Next
            Next

            ' 文字
            For Each cell As ExcelRangeBase In page
                Dim r As Integer = cell.Start.Row, c As Integer = cell.Start.Column
                If mergedInner.Contains(Key(r, c)) Then Continue For
                Dim text As String = cell.Text
                If String.IsNullOrEmpty(text) Then Continue For
                Dim rect As Rectangle = cellRect(r, c)
                Dim st As ExcelStyle = cell.Style
                Dim isNumber As Boolean = IsNumeric(cell.Value) AndAlso Not TypeOf cell.Value Is String
                Dim sf As New StringFormat()
                Select Case st.HorizontalAlignment
                    Case ExcelHorizontalAlignment.Center, ExcelHorizontalAlignment.CenterContinuous
                        sf.Alignment = StringAlignment.Center
                    Case ExcelHorizontalAlignment.Right
                        sf.Alignment = StringAlignment.Far
                    Case ExcelHorizontalAlignment.General
                        sf.Alignment = If(isNumber, StringAlignment.Far, StringAlignment.Near)
                    Case Else
                        sf.Alignment = StringAlignment.Near
                End Select
                Select Case st.VerticalAlignment
                    Case ExcelVerticalAlignment.Top
                        sf.LineAlignment = StringAlignment.Near
                    Case ExcelVerticalAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                    Case Else
                        sf.LineAlignment = StringAlignment.Far
                End Select
                If Not st.WrapText Then
                    ' 折り返さない文字は、Excel の画面と同じくセルからはみ出して表示する
                    sf.FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip
                End If
                Dim fs As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
                If st.Font.Bold Then fs = fs Or System.Drawing.FontStyle.Bold
                If st.Font.Italic Then fs = fs Or System.Drawing.FontStyle.Italic
                If st.Font.UnderLine Then fs = fs Or System.Drawing.FontStyle.Underline
                Dim size As Single = If(st.Font.Size > 0, st.Font.Size, 11.0F)
                Dim textColor As Color = CellAttr.ColorFromArgb(st.Font.Color.Rgb)
                If textColor.IsEmpty Then textColor = Color.Black
                Using f As New Font(If(String.IsNullOrEmpty(st.Font.Name), "Sans Serif", st.Font.Name), size, fs, GraphicsUnit.Point),
                      b As New SolidBrush(textColor)
                    Dim inner As RectangleF = New RectangleF(rect.Left + 2, rect.Top, Math.Max(rect.Width - 4, 1), rect.Height)
                    g.DrawString(text, f, b, inner, sf)
                End Using
                sf.Dispose()
            Next

            ' 罫線
            For r As Integer = pg.FirstRow To pg.LastRow
                For c As Integer = 1 To lastCol
                    Dim bd As Border = ws.Cells(r, c).Style.Border
                    Dim x1 As Integer = xs(c - 1), x2 As Integer = xs(c)
                    Dim y1 As Integer = ys(r - pg.FirstRow), y2 As Integer = ys(r - pg.FirstRow + 1)
                    DrawEdge(g, bd.Top, x1, y1, x2, y1)
                    DrawEdge(g, bd.Bottom, x1, y2, x2, y2)
                    DrawEdge(g, bd.Left, x1, y1, x1, y2)
                    DrawEdge(g, bd.Right, x2, y1, x2, y2)
                Next
            Next
        End Sub

        Private Shared Sub DrawEdge(ByVal g As Graphics, ByVal item As ExcelBorderItem, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            If item.Style = ExcelBorderStyle.None Then Exit Sub
            Dim col As Color = CellAttr.ColorFromArgb(item.Color.Rgb)
            If col.IsEmpty Then col = Color.Black
            Dim width As Single = 1.0F
            Select Case item.Style
                Case ExcelBorderStyle.Medium, ExcelBorderStyle.MediumDashed, ExcelBorderStyle.MediumDashDot, ExcelBorderStyle.MediumDashDotDot
                    width = 2.0F
                Case ExcelBorderStyle.Thick, ExcelBorderStyle.Double
                    width = 3.0F
            End Select
            Using p As New Pen(col, width)
                Select Case item.Style
                    Case ExcelBorderStyle.Hair, ExcelBorderStyle.Dotted
                        p.DashStyle = DashStyle.Dot
                    Case ExcelBorderStyle.Dashed, ExcelBorderStyle.MediumDashed
                        p.DashStyle = DashStyle.Dash
                    Case ExcelBorderStyle.DashDot, ExcelBorderStyle.MediumDashDot
                        p.DashStyle = DashStyle.DashDot
                    Case ExcelBorderStyle.DashDotDot, ExcelBorderStyle.MediumDashDotDot
                        p.DashStyle = DashStyle.DashDotDot
                End Select
                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub

        Private Shared Function Key(ByVal r As Integer, ByVal c As Integer) As Long
            Return CLng(r) * 100000L + c
        End Function

    End Class

End Namespace
