' Stand-in for the WinForms chart control (Mono's implementation throws NotImplementedException):
' the Chart control. It binds its series to the DataSource (DataTable / DataView) by XValueMember /
' YValueMembers, and draws titles, a legend, and either columns and lines on a primary and a
' secondary Y axis, or a pie; it raises GetToolTipText over data points and saves itself as an image.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Globalization

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ' 既定の配色（系列・扇形に順に割り当てる）
        Private Shared ReadOnly s_palette As Color() = {
            Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105),
            Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75),
            Color.FromArgb(0, 92, 219), Color.FromArgb(243, 210, 136), Color.FromArgb(80, 99, 129),
            Color.FromArgb(241, 185, 168), Color.FromArgb(224, 131, 10), Color.FromArgb(120, 147, 190)}

        Private ReadOnly m_chartAreas As ChartAreaCollection
        Private ReadOnly m_legends As LegendCollection
        Private ReadOnly m_series As SeriesCollection
        Private ReadOnly m_titles As TitleCollection
        Private ReadOnly m_borderSkin As New BorderSkin()
        Private m_dataSource As Object
        Private m_bound As Boolean = True

        ' 描いたデータ点の領域（ツールチップの当たり判定用）
        Private ReadOnly m_hits As New List(Of HitRegion)
        Private ReadOnly m_toolTip As New ToolTip()
        Private m_lastTip As String = ""

        Private Class HitRegion
            Public Path As GraphicsPath
            Public Series As Charting.Series
            Public PointIndex As Integer
        End Class

        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Public Sub New()
            m_chartAreas = New ChartAreaCollection(Me)
            m_legends = New LegendCollection(Me)
            m_series = New SeriesCollection(Me)
            m_titles = New TitleCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Size = New Size(300, 300)
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
            Get
                Return m_chartAreas
            End Get
        End Property

        Public ReadOnly Property Legends As LegendCollection
            Get
                Return m_legends
            End Get
        End Property

        Public ReadOnly Property Series As SeriesCollection
            Get
                Return m_series
            End Get
        End Property

        Public ReadOnly Property Titles As TitleCollection
            Get
                Return m_titles
            End Get
        End Property

        Public ReadOnly Property BorderSkin As BorderSkin
            Get
                Return m_borderSkin
            End Get
        End Property

        ''' <summary>系列の値を読むデータソース（DataTable または DataView）。描く前に結び付ける。</summary>
        Public Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(value As Object)
                m_dataSource = value
                m_bound = False
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Empty here; only EndInit repaints. The real Chart control uses the BeginInit/EndInit
        ''' pair to defer its layout until initialization ends.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Friend Sub ElementsChanged()
            m_bound = False
            Invalidate()
        End Sub

        ''' <summary>今の大きさで描いた絵をファイルに保存する。</summary>
        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Dim w As Integer = If(Width > 0, Width, 300)
            Dim h As Integer = If(Height > 0, Height, 300)
            Using bmp As New Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(bmp)
                    DrawChart(g, New Rectangle(0, 0, w, h))
                End Using
                ' Through a managed stream, so that the file lands where the name says as the program's
                ' other file access reaches it (MONO_IOMAP maps its backslashes; GDI+'s own open does not).
                Dim ms As New IO.MemoryStream()
                bmp.Save(ms, ImageFormat.Jpeg)
                Dim jpg = ms.ToArray()
                ' libgdiplus leaves the JFIF density undefined (read back as 0 dpi, on which EPPlus's AddPicture
                ' never ends); write the screen's 96 dpi as Windows does: units 1 (dpi), X and Y density 96.
                If jpg.Length > 18 AndAlso jpg(3) = &HE0 AndAlso jpg(13) = 0 Then jpg(13) = 1 : jpg(15) = 96 : jpg(17) = 96 : jpg(14) = 0 : jpg(16) = 0
                IO.File.WriteAllBytes(imageFileName, jpg)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawChart(e.Graphics, ClientRectangle)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim result As New HitTestResult(ChartElementType.[Nothing], Nothing, -1)
            For i As Integer = m_hits.Count - 1 To 0 Step -1
                If m_hits(i).Path.IsVisible(e.X, e.Y) Then
                    result = New HitTestResult(ChartElementType.DataPoint, m_hits(i).Series, m_hits(i).PointIndex)
                    Exit For
                End If
            Next
            Dim args As New ToolTipEventArgs(e.X, e.Y, result)
            RaiseEvent GetToolTipText(Me, args)
            Dim text As String = If(args.Text, "")
            If text <> m_lastTip Then
                m_lastTip = text
                If text = "" Then
                    m_toolTip.Hide(Me)
                Else
                    m_toolTip.Show(text, Me, e.X + 12, e.Y + 18)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_lastTip = ""
            m_toolTip.Hide(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                ClearHits()
                m_toolTip.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        '------------------------------------------------------------------
        ' データの結び付け
        '------------------------------------------------------------------
        Private Sub EnsureBound()
            If m_bound Then Return
            m_bound = True
            Dim view As DataView = Nothing
            If TypeOf m_dataSource Is DataView Then
                view = DirectCast(m_dataSource, DataView)
            ElseIf TypeOf m_dataSource Is DataTable Then
                view = DirectCast(m_dataSource, DataTable).DefaultView
            ElseIf m_dataSource IsNot Nothing Then
                ' Only DataTable and DataView are accepted here, and any other source throws. The
                ' real Chart also binds other sources, such as IEnumerable collections, data
                ' readers and DataSets.
                Throw New NotSupportedException("Chart data source must be a DataTable or a DataView.")
            End If
            If view Is Nothing Then Return

            For Each s As Charting.Series In m_series
                If String.IsNullOrEmpty(s.YValueMembers) Then Continue For
                Dim yMembers As String() = s.YValueMembers.Split(","c)
                s.Points.Clear()
                Dim index As Integer = 0
                For Each row As DataRowView In view
                    index += 1
                    Dim p As New DataPoint()
                    p.XValue = index
                    If s.XValueMember <> "" Then
                        Dim x As Object = row(s.XValueMember)
                        p.AxisLabel = If(x Is Nothing OrElse IsDBNull(x), "", Convert.ToString(x, CultureInfo.CurrentCulture))
                    End If
                    Dim ys(yMembers.Length - 1) As Double
                    For k As Integer = 0 To yMembers.Length - 1
                        Dim y As Object = row(yMembers(k).Trim())
                        If y Is Nothing OrElse IsDBNull(y) OrElse (TypeOf y Is String AndAlso CStr(y).Trim() = "") Then
                            p.IsEmpty = True
                        Else
                            ys(k) = Convert.ToDouble(y, CultureInfo.InvariantCulture)
                        End If
                    Next
                    p.YValues = ys
                    s.Points.Add(p)
                Next
            Next
        End Sub

        '------------------------------------------------------------------
        ' 描画
        '------------------------------------------------------------------
        Private Sub ClearHits()
            For Each h As HitRegion In m_hits
                h.Path.Dispose()
            Next
            m_hits.Clear()
        End Sub

        Private Sub AddHit(path As GraphicsPath, s As Charting.Series, pointIndex As Integer)
            m_hits.Add(New HitRegion With {.Path = path, .Series = s, .PointIndex = pointIndex})
        End Sub

        Private Function SeriesColor(index As Integer) As Color
            Dim c As Color = m_series(index).Color
            If c.IsEmpty Then c = s_palette(index Mod s_palette.Length)
            Return c
        End Function

        Private Sub DrawChart(g As Graphics, bounds As Rectangle)
            EnsureBound()
            ClearHits()
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.Clear(BackColor)
            If bounds.Width < 20 OrElse bounds.Height < 20 Then Return

            Dim area As Rectangle = bounds
            If m_borderSkin.SkinStyle = BorderSkinStyle.Emboss Then
                Using frame As New SolidBrush(Color.FromArgb(235, 235, 235))
                    g.FillRectangle(frame, bounds)
                End Using
                ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.Raised)
                area = Rectangle.Inflate(bounds, -6, -6)
                g.FillRectangle(Brushes.White, area)
                ControlPaint.DrawBorder3D(g, area, Border3DStyle.SunkenOuter)
            End If
            area = Rectangle.Inflate(area, -4, -4)

            ' タイトル（上に中央寄せ）
            For Each t As Title In m_titles
                If String.IsNullOrEmpty(t.Text) Then Continue For
                Dim sz As SizeF = g.MeasureString(t.Text, t.Font, area.Width)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(area.X, area.Y, area.Width, sz.Height), sf)
                End Using
                Dim dy As Integer = CInt(Math.Ceiling(sz.Height)) + 4
                area = New Rectangle(area.X, area.Y + dy, area.Width, Math.Max(0, area.Height - dy))
            Next

            If m_series.Count = 0 OrElse m_chartAreas.Count = 0 Then Return
            Dim pieIndex As Integer = -1
            For i As Integer = 0 To m_series.Count - 1
                If m_series(i).ChartType = SeriesChartType.Pie Then pieIndex = i : Exit For
            Next

            ' 凡例（右端）：円グラフは点ごと、その他は系列ごと
            If m_legends.Count > 0 AndAlso m_legends(0).Enabled Then
                Dim names As New List(Of String)
                Dim colors As New List(Of Color)
                If pieIndex >= 0 Then
                    Dim ps As Charting.Series = m_series(pieIndex)
                    For k As Integer = 0 To ps.Points.Count - 1
                        names.Add(ps.Points(k).AxisLabel)
                        colors.Add(PieColor(ps, k))
                    Next
                Else
                    For i As Integer = 0 To m_series.Count - 1
                        names.Add(m_series(i).Name)
                        colors.Add(SeriesColor(i))
                    Next
                End If
                area = DrawLegend(g, area, names, colors)
            End If

            If area.Width < 20 OrElse area.Height < 20 Then Return
            If pieIndex >= 0 Then
                DrawPie(g, area, m_series(pieIndex))
            Else
                ' Only the first chart area is drawn, and all non-pie series go into it. The real
                ' Chart lays out and draws every ChartArea and places each series in the area it
                ' names.
                DrawColumnsAndLines(g, area, m_chartAreas(0))
            End If
        End Sub

        Private Function DrawLegend(g As Graphics, area As Rectangle, names As List(Of String), colors As List(Of Color)) As Rectangle
            If names.Count = 0 Then Return area
            Dim lineH As Integer = Font.Height + 2
            Dim textW As Single = 0
            For Each n As String In names
                textW = Math.Max(textW, g.MeasureString(n, Font).Width)
            Next
            Dim boxW As Integer = Math.Min(CInt(Math.Ceiling(textW)) + 26, area.Width \ 3)
            Dim boxH As Integer = Math.Min(lineH * names.Count + 6, area.Height)
            Dim box As New Rectangle(area.Right - boxW, area.Y + (area.Height - boxH) \ 2, boxW, boxH)
            Dim y As Integer = box.Y + 3
            For i As Integer = 0 To names.Count - 1
                If y + lineH > box.Bottom Then Exit For
                Using b As New SolidBrush(colors(i))
                    g.FillRectangle(b, box.X + 4, y + (lineH - 10) \ 2, 14, 10)
                End Using
                g.DrawString(names(i), Font, Brushes.Black, New RectangleF(box.X + 22, y, box.Width - 22, lineH))
                y += lineH
            Next
            Return New Rectangle(area.X, area.Y, Math.Max(0, area.Width - boxW - 6), area.Height)
        End Function

        Private Function PieColor(s As Charting.Series, index As Integer) As Color
            Dim c As Color = s_palette(index Mod s_palette.Length)
            If Not s.Color.IsEmpty Then c = Color.FromArgb(s.Color.A, c)
            Return c
        End Function

        Private Function PointLabel(s As Charting.Series, p As DataPoint) As String
            If String.IsNullOrEmpty(s.Label) Then Return ""
            ' Only the keywords #VALX and #VALY are replaced, and #VALY always uses the default
            ' number format. Other label keywords, such as #PERCENT or a format suffix like
            ' #VALY{N0}, remain as literal text here, whereas the real Chart expands them.
            Return s.Label.Replace("#VALX", p.AxisLabel).Replace("#VALY", p.YValues(0).ToString(CultureInfo.CurrentCulture))
        End Function

        Private Sub DrawPie(g As Graphics, area As Rectangle, s As Charting.Series)
            Dim total As Double = 0
            For Each p As DataPoint In s.Points
                If Not p.IsEmpty AndAlso p.YValues(0) > 0 Then total += p.YValues(0)
            Next
            If total <= 0 Then Return
            Dim outside As Boolean = String.Equals(s("PieLabelStyle"), "Outside", StringComparison.OrdinalIgnoreCase)
            Dim d As Single = Math.Min(area.Width, area.Height) * If(outside, 0.6!, 0.9!)
            Dim cx As Single = area.X + area.Width / 2.0!
            Dim cy As Single = area.Y + area.Height / 2.0!
            Dim rect As New RectangleF(cx - d / 2, cy - d / 2, d, d)
            Dim angle As Single = -90
            For k As Integer = 0 To s.Points.Count - 1
                Dim p As DataPoint = s.Points(k)
                If p.IsEmpty OrElse p.YValues(0) <= 0 Then Continue For
                Dim sweep As Single = CSng(p.YValues(0) / total * 360)
                Using b As New SolidBrush(PieColor(s, k))
                    g.FillPie(b, rect.X, rect.Y, rect.Width, rect.Height, angle, sweep)
                End Using
                g.DrawPie(Pens.White, rect.X, rect.Y, rect.Width, rect.Height, angle, sweep)
                Dim path As New GraphicsPath()
                path.AddPie(rect.X, rect.Y, rect.Width, rect.Height, angle, sweep)
                AddHit(path, s, k)

                Dim text As String = PointLabel(s, p)
                If text <> "" Then
                    Dim mid As Double = (angle + sweep / 2) * Math.PI / 180
                    Dim r As Single = d / 2
                    Dim dirX As Single = CSng(Math.Cos(mid))
                    Dim dirY As Single = CSng(Math.Sin(mid))
                    Dim sz As SizeF = g.MeasureString(text, Font)
                    Dim lx, ly As Single
                    If outside Then
                        g.DrawLine(Pens.Gray, cx + dirX * r, cy + dirY * r, cx + dirX * r * 1.15!, cy + dirY * r * 1.15!)
                        lx = cx + dirX * r * 1.18!
                        ly = cy + dirY * r * 1.18! - sz.Height / 2
                        If dirX < 0 Then lx -= sz.Width
                    Else
                        lx = cx + dirX * r * 0.6! - sz.Width / 2
                        ly = cy + dirY * r * 0.6! - sz.Height / 2
                    End If
                    g.DrawString(text, Font, Brushes.Black, lx, ly)
                End If
                angle += sweep
            Next
        End Sub

        Private Shared Sub NiceScale(minV As Double, maxV As Double, ByRef lo As Double, ByRef hi As Double, ByRef stp As Double)
            lo = Math.Min(0, minV)
            hi = Math.Max(0, maxV)
            If hi - lo <= 0 Then hi = lo + 1
            Dim raw As Double = (hi - lo) / 5
            Dim mag As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim n As Double = raw / mag
            stp = If(n <= 1, 1, If(n <= 2, 2, If(n <= 5, 5, 10))) * mag
            lo = Math.Floor(lo / stp) * stp
            hi = Math.Ceiling(hi / stp) * stp
        End Sub

        Private Shared Function FormatValue(v As Double, format As String) As String
            If String.IsNullOrEmpty(format) Then Return v.ToString(CultureInfo.CurrentCulture)
            Try
                Return v.ToString(format, CultureInfo.CurrentCulture)
            Catch ex As FormatException
                Return v.ToString("#,##0", CultureInfo.CurrentCulture)
            End Try
        End Function

        Private Shared Function MakePen(c As Color, dash As ChartDashStyle) As Pen
            Dim p As New Pen(c)
            ' Only Dash is honoured; Dot, DashDot and DashDotDot are drawn as solid lines here,
            ' unlike the real Chart, which draws each of those styles.
            If dash = ChartDashStyle.Dash Then p.DashStyle = DashStyle.Dash
            Return p
        End Function

        Private Sub DrawColumnsAndLines(g As Graphics, area As Rectangle, ca As ChartArea)
            ' 軸ごとの値の範囲
            Dim min1 As Double = 0, max1 As Double = 0, min2 As Double = 0, max2 As Double = 0
            Dim hasSecondary As Boolean = False
            Dim count As Integer = 0
            Dim labels As New List(Of String)
            For Each s As Charting.Series In m_series
                count = Math.Max(count, s.Points.Count)
                For k As Integer = 0 To s.Points.Count - 1
                    If k >= labels.Count Then labels.Add(s.Points(k).AxisLabel)
                    If s.Points(k).IsEmpty Then Continue For
                    Dim v As Double = s.Points(k).YValues(0)
                    If s.YAxisType = AxisType.Secondary Then
                        min2 = Math.Min(min2, v) : max2 = Math.Max(max2, v)
                    Else
                        min1 = Math.Min(min1, v) : max1 = Math.Max(max1, v)
                    End If
                Next
                If s.YAxisType = AxisType.Secondary Then hasSecondary = True
            Next

            Dim lo1, hi1, st1, lo2, hi2, st2 As Double
            NiceScale(min1, max1, lo1, hi1, st1)
            NiceScale(min2, max2, lo2, hi2, st2)

            ' 余白（目盛ラベルの幅・X ラベル 2 行分）
            Dim lineH As Integer = Font.Height
            Dim leftW As Single = 0, rightW As Single = 0
            For v As Double = lo1 To hi1 + st1 / 2 Step st1
                leftW = Math.Max(leftW, g.MeasureString(FormatValue(v, ca.AxisY.LabelStyle.Format), Font).Width)
            Next
            If hasSecondary Then
                For v As Double = lo2 To hi2 + st2 / 2 Step st2
                    rightW = Math.Max(rightW, g.MeasureString(FormatValue(v, ca.AxisY2.LabelStyle.Format), Font).Width)
                Next
            End If
            Dim plot As New RectangleF(area.X + leftW + 6, area.Y + lineH \ 2,
                                       area.Width - leftW - 6 - If(hasSecondary, rightW + 6, lineH),
                                       area.Height - lineH \ 2 - lineH * 2 - 6)
            If plot.Width < 10 OrElse plot.Height < 10 Then Return

            Dim toY1 As Func(Of Double, Single) = Function(v As Double) CSng(plot.Bottom - (v - lo1) / (hi1 - lo1) * plot.Height)
            Dim toY2 As Func(Of Double, Single) = Function(v As Double) CSng(plot.Bottom - (v - lo2) / (hi2 - lo2) * plot.Height)

            ' 目盛・グリッド
            Using gridPen As Pen = MakePen(ca.AxisY.MajorGrid.LineColor, ca.AxisY.MajorGrid.LineDashStyle),
                  textBrush As New SolidBrush(ca.AxisY.LabelStyle.ForeColor),
                  sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For v As Double = lo1 To hi1 + st1 / 2 Step st1
                    Dim y As Single = toY1(v)
                    g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    g.DrawString(FormatValue(v, ca.AxisY.LabelStyle.Format), Font, textBrush, New RectangleF(area.X, y - lineH, leftW + 2, lineH * 2), sf)
                Next
            End Using
            If hasSecondary Then
                Using gridPen As Pen = MakePen(ca.AxisY2.MajorGrid.LineColor, ca.AxisY2.MajorGrid.LineDashStyle),
                      textBrush As New SolidBrush(ca.AxisY2.LabelStyle.ForeColor),
                      sf As New StringFormat With {.LineAlignment = StringAlignment.Center}
                    For v As Double = lo2 To hi2 + st2 / 2 Step st2
                        Dim y As Single = toY2(v)
                        g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                        g.DrawString(FormatValue(v, ca.AxisY2.LabelStyle.Format), Font, textBrush, New RectangleF(plot.Right + 4, y - lineH, rightW + 4, lineH * 2), sf)
                    Next
                End Using
            End If

            If count > 0 Then
                Dim slot As Single = plot.Width / count

                ' 棒（同じ項目の棒を横に並べる）
                Dim columns As New List(Of Integer)
                For i As Integer = 0 To m_series.Count - 1
                    ' Only Column and Line series are drawn, plus the first Pie series in
                    ' DrawChart. Other chart types, such as Bar, Area or StackedColumn, draw
                    ' nothing here, while the real Chart renders them.
                    If m_series(i).ChartType = SeriesChartType.Column Then columns.Add(i)
                Next
                If columns.Count > 0 Then
                    Dim barW As Single = slot * 0.8! / columns.Count
                    For c As Integer = 0 To columns.Count - 1
                        Dim s As Charting.Series = m_series(columns(c))
                        Dim toY As Func(Of Double, Single) = If(s.YAxisType = AxisType.Secondary, toY2, toY1)
                        Dim zero As Single = toY(0)
                        Using b As New SolidBrush(SeriesColor(columns(c)))
                            For k As Integer = 0 To s.Points.Count - 1
                                If s.Points(k).IsEmpty Then Continue For
                                Dim y As Single = toY(s.Points(k).YValues(0))
                                Dim r As New RectangleF(plot.Left + slot * k + slot * 0.1! + barW * c, Math.Min(y, zero), barW, Math.Max(Math.Abs(zero - y), 1))
                                g.FillRectangle(b, r)
                                Dim path As New GraphicsPath()
                                path.AddRectangle(r)
                                AddHit(path, s, k)
                            Next
                        End Using
                    Next
                End If

                ' 折れ線（項目の中央を結ぶ）
                For i As Integer = 0 To m_series.Count - 1
                    Dim s As Charting.Series = m_series(i)
                    If s.ChartType <> SeriesChartType.Line Then Continue For
                    Dim toY As Func(Of Double, Single) = If(s.YAxisType = AxisType.Secondary, toY2, toY1)
                    Dim pts As New List(Of PointF)
                    Using pen As New Pen(SeriesColor(i), 2)
                        For k As Integer = 0 To s.Points.Count - 1
                            If s.Points(k).IsEmpty Then
                                If pts.Count > 1 Then g.DrawLines(pen, pts.ToArray())
                                pts.Clear()
                                Continue For
                            End If
                            Dim pt As New PointF(plot.Left + slot * (k + 0.5!), toY(s.Points(k).YValues(0)))
                            pts.Add(pt)
                            Dim path As New GraphicsPath()
                            path.AddEllipse(pt.X - 5, pt.Y - 5, 10, 10)
                            AddHit(path, s, k)
                        Next
                        If pts.Count > 1 Then g.DrawLines(pen, pts.ToArray())
                    End Using
                Next

                ' X ラベル（Interval 0 は重ならない間隔）
                Dim stepX As Integer = CInt(ca.AxisX.Interval)
                If stepX <= 0 Then
                    Dim widest As Single = 1
                    For Each t As String In labels
                        widest = Math.Max(widest, g.MeasureString(t, Font).Width)
                    Next
                    stepX = Math.Max(1, CInt(Math.Ceiling((widest + 4) / slot)))
                End If
                Using textBrush As New SolidBrush(ca.AxisX.LabelStyle.ForeColor),
                      sf As New StringFormat With {.Alignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                    For k As Integer = 0 To labels.Count - 1 Step stepX
                        Dim w As Single = slot * stepX
                        g.DrawString(labels(k), Font, textBrush, New RectangleF(plot.Left + slot * (k + 0.5!) - w / 2, plot.Bottom + 3, w, lineH * 2 + 2), sf)
                    Next
                End Using
            End If

            ' 軸線
            Using penY As Pen = MakePen(ca.AxisY.LineColor, ca.AxisY.LineDashStyle),
                  penX As Pen = MakePen(ca.AxisX.LineColor, ca.AxisX.LineDashStyle)
                g.DrawLine(penY, plot.Left, plot.Top, plot.Left, plot.Bottom)
                g.DrawLine(penX, plot.Left, toY1(0), plot.Right, toY1(0))
            End Using
            If hasSecondary Then
                Using penY2 As Pen = MakePen(ca.AxisY2.LineColor, ca.AxisY2.LineDashStyle)
                    g.DrawLine(penY2, plot.Right, plot.Top, plot.Right, plot.Bottom)
                End Using
            End If
        End Sub

    End Class

End Namespace
