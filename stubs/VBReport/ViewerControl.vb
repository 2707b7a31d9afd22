' 帳票エンジンの代替 (stand-in): プレビュー用のビューア コントロール。
' Document (出力シートの .xlsx とページ) を 1 ページずつセルの表として表示し、ページ移動・拡大縮小・
' 印刷 (代替の印刷装置: 一時フォルダへページ画像) ・保存 (Excel / PDF) を行う。
' メンバーはプレビュー画面 (FRM_COM01_Preview) と帳票画面のデザイナが使うものだけ。
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports OfficeOpenXml

Namespace AdvanceSoftware.VBReport

    <ToolboxItem(True)>
    Public Class ViewerControl
        Inherits UserControl

        Private ReadOnly m_tool As New ToolStrip()
        Private ReadOnly m_btnFirst As New ToolStripButton("|<")
        Private ReadOnly m_btnPrev As New ToolStripButton("<")
        Private ReadOnly m_lblPage As New ToolStripLabel("")
        Private ReadOnly m_btnNext As New ToolStripButton(">")
        Private ReadOnly m_btnLast As New ToolStripButton(">|")
        Private ReadOnly m_btnZoomOut As New ToolStripButton("縮小")
        Private ReadOnly m_btnZoomIn As New ToolStripButton("拡大")
        Private ReadOnly m_lblZoom As New ToolStripLabel("")
        Private ReadOnly m_btnAll As New ToolStripButton("全体")
        Private ReadOnly m_btnLengthwise As New ToolStripButton("縦に合わせる")
        Private ReadOnly m_btnAside As New ToolStripButton("横に合わせる")
        Private ReadOnly m_btnPrint As New ToolStripButton("印刷")
        Private ReadOnly m_btnSave As New ToolStripButton("保存")
        Private ReadOnly m_view As New PagePanel()

        Private m_document As Document
        Private m_package As ExcelPackage
        Private m_pageIndex As Integer
        Private m_viewZoom As Integer = 100
        Private m_fit As FitMode = FitMode.None
        Private m_printerName As String = ""
        Private m_reportFrame As ReportFrame = ReportFrame.Default

        Private Enum FitMode
            None
            Page
            Height
            Width
        End Enum

        Public Sub New()
            m_tool.GripStyle = ToolStripGripStyle.Hidden
            m_tool.Items.AddRange(New ToolStripItem() {m_btnFirst, m_btnPrev, m_lblPage, m_btnNext, m_btnLast,
                                  New ToolStripSeparator(), m_btnZoomOut, m_lblZoom, m_btnZoomIn, m_btnAll, m_btnLengthwise, m_btnAside,
                                  New ToolStripSeparator(), m_btnPrint, m_btnSave})
            m_view.Dock = DockStyle.Fill
            m_view.AutoScroll = True
            m_view.BackColor = Color.Gray
            Controls.Add(m_view)
            Controls.Add(m_tool)
            m_tool.Dock = DockStyle.Top

            AddHandler m_btnFirst.Click, Sub() ShowPage(0)
            AddHandler m_btnPrev.Click, Sub() ShowPage(m_pageIndex - 1)
            AddHandler m_btnNext.Click, Sub() ShowPage(m_pageIndex + 1)
            AddHandler m_btnLast.Click, Sub() ShowPage(PageCount - 1)
            AddHandler m_btnZoomIn.Click, Sub() SetZoom(Math.Min(CurrentZoom() + 25, 400))
            AddHandler m_btnZoomOut.Click, Sub() SetZoom(Math.Max(CurrentZoom() - 25, 10))
            AddHandler m_btnAll.Click, Sub() SetFit(FitMode.Page)
            AddHandler m_btnLengthwise.Click, Sub() SetFit(FitMode.Height)
            AddHandler m_btnAside.Click, Sub() SetFit(FitMode.Width)
            AddHandler m_btnPrint.Click, AddressOf PrintButton_Click
            AddHandler m_btnSave.Click, AddressOf SaveButton_Click
            AddHandler m_view.Paint, AddressOf View_Paint
            AddHandler m_view.Resize, Sub() UpdateLayout()
            UpdateLayout()
        End Sub

#Region "プロパティ"
        ''' <summary>True なら全体表示 (ページ全体を枠に合わせる)。</summary>
        Public Property OverFit As Boolean
            Get
                Return m_fit = FitMode.Page
            End Get
            Set(ByVal v As Boolean)
                SetFit(If(v, FitMode.Page, FitMode.None))
            End Set
        End Property

        ''' <summary>表示倍率 (%)。-1 なら全体表示。</summary>
        Public Property ViewZoom As Integer
            Get
                If m_fit <> FitMode.None Then Return -1
                Return m_viewZoom
            End Get
            Set(ByVal v As Integer)
                If v <= 0 Then
                    SetFit(FitMode.Page)
                Else
                    SetZoom(v)
                End If
            End Set
        End Property

        ''' <summary>保存の前に出す確認メッセージ。空なら確認しない。</summary>
        Public Property SaveMessage As String = ""

        ''' <summary>保存するファイル名。</summary>
        Public Property SaveFileName As String = ""

        ''' <summary>Excel での印刷を選べるようにするか。代替では Excel を使わないので記録だけする。</summary>
        Public Property ShowUseExcelPrint As Boolean

        ''' <summary>処理中の進捗ダイアログを出すか。代替では出さないので記録だけする。</summary>
        Public Property ShowProgressDialog As Boolean = True

        Public Property ShowZoomButton As Boolean
            Get
                Return m_btnZoomIn.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnZoomIn.Visible = v
                m_btnZoomOut.Visible = v
                m_lblZoom.Visible = v
            End Set
        End Property

        Public Property ShowPrintButton As Boolean
            Get
                Return m_btnPrint.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnPrint.Visible = v
            End Set
        End Property

        Public Property ShowPrevButton As Boolean
            Get
                Return m_btnPrev.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnPrev.Visible = v
                m_btnFirst.Visible = v
            End Set
        End Property

        Public Property ShowNextButton As Boolean
            Get
                Return m_btnNext.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnNext.Visible = v
            End Set
        End Property

        Public Property ShowLastButton As Boolean
            Get
                Return m_btnLast.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnLast.Visible = v
            End Set
        End Property

        Public Property ShowAllButton As Boolean
            Get
                Return m_btnAll.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnAll.Visible = v
            End Set
        End Property

        Public Property ShowLengthwiseButton As Boolean
            Get
                Return m_btnLengthwise.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnLengthwise.Visible = v
            End Set
        End Property

        Public Property ShowAsideButton As Boolean
            Get
                Return m_btnAside.Visible
            End Get
            Set(ByVal v As Boolean)
                m_btnAside.Visible = v
            End Set
        End Property

        ''' <summary>ページの周りに枠を描くか。</summary>
        Public Property ShowReportFrame As ReportFrame
            Get
                Return m_reportFrame
            End Get
            Set(ByVal v As ReportFrame)
                m_reportFrame = v
                m_view.Invalidate()
            End Set
        End Property

        ''' <summary>表示する帳票。</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Document As Document
            Get
                Return m_document
            End Get
            Set(ByVal v As Document)
                CloseDocument()
                m_document = v
                If v IsNot Nothing Then m_package = v.OpenPackage()
                m_pageIndex = 0
                UpdateLayout()
            End Set
        End Property
#End Region

#Region "メソッド"
        ''' <summary>印刷先のプリンタ名を指定する。showDialog は代替では使わない。</summary>
        Public Sub SetPrinter(ByVal showDialog As Boolean, ByVal printerName As String)
            m_printerName = If(printerName, "")
        End Sub

        ''' <summary>表示中の帳票を外す。</summary>
        Public Sub Clear()
            CloseDocument()
            m_pageIndex = 0
            UpdateLayout()
        End Sub

        ''' <summary>全ページを指定のプリンタ (代替の印刷装置) へ出す。書き出したファイルを返す。</summary>
        Public Function PrintOut() As String()
            If m_document Is Nothing Then Throw New InvalidOperationException("印刷する帳票がありません")
            Return PrinterDevice.Print(m_document, m_printerName).ToArray()
        End Function

        ''' <summary>帳票を Excel ブックに保存する。</summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal version As ExcelVersion)
            If m_document Is Nothing Then Throw New InvalidOperationException("保存する帳票がありません")
            m_document.SaveExcel(fileName)
        End Sub
#End Region

        Private ReadOnly Property PageCount As Integer
            Get
                If m_document Is Nothing Then Return 0
                Return m_document.Pages.Count
            End Get
        End Property

        Private Sub CloseDocument()
            If m_package IsNot Nothing Then
                m_package.Dispose()
                m_package = Nothing
            End If
            m_document = Nothing
        End Sub

        Private Sub ShowPage(ByVal index As Integer)
            If PageCount = 0 Then Exit Sub
            m_pageIndex = Math.Max(0, Math.Min(index, PageCount - 1))
            UpdateLayout()
        End Sub

        Private Sub SetZoom(ByVal percent As Integer)
            m_fit = FitMode.None
            m_viewZoom = percent
            UpdateLayout()
        End Sub

        Private Sub SetFit(ByVal mode As FitMode)
            m_fit = mode
            UpdateLayout()
        End Sub

        Private Function CurrentPageSheet(ByRef pg As PageInfo) As ExcelWorksheet
            If m_package Is Nothing OrElse PageCount = 0 Then Return Nothing
            pg = m_document.Pages(m_pageIndex)
            Return m_package.Workbook.Worksheets(pg.SheetName)
        End Function

        ''' <summary>表示倍率 (%)。合わせる指定のときは枠から計算する。</summary>
        Private Function CurrentZoom() As Integer
            Dim pg As PageInfo = Nothing
            Dim ws As ExcelWorksheet = CurrentPageSheet(pg)
            If ws Is Nothing OrElse m_fit = FitMode.None Then Return m_viewZoom
            Dim sz As Size = PageRenderer.PageSize(ws, pg)
            Dim availW As Double = Math.Max(m_view.ClientSize.Width - 20, 10)
            Dim availH As Double = Math.Max(m_view.ClientSize.Height - 20, 10)
            Dim zw As Double = availW / sz.Width, zh As Double = availH / sz.Height
            Dim z As Double
            Select Case m_fit
                Case FitMode.Width
                    z = zw
                Case FitMode.Height
                    z = zh
                Case Else
                    z = Math.Min(zw, zh)
            End Select
            Return Math.Max(CInt(z * 100), 5)
        End Function

        Private Sub UpdateLayout()
            Dim pg As PageInfo = Nothing
            Dim ws As ExcelWorksheet = CurrentPageSheet(pg)
            Dim enabled As Boolean = ws IsNot Nothing
            m_btnFirst.Enabled = enabled AndAlso m_pageIndex > 0
            m_btnPrev.Enabled = m_btnFirst.Enabled
            m_btnNext.Enabled = enabled AndAlso m_pageIndex < PageCount - 1
            m_btnLast.Enabled = m_btnNext.Enabled
            m_btnPrint.Enabled = enabled
            m_btnSave.Enabled = enabled
            If enabled Then
                m_lblPage.Text = (m_pageIndex + 1) & " / " & PageCount
                Dim zoom As Integer = CurrentZoom()
                m_lblZoom.Text = zoom & "%"
                Dim sz As Size = PageRenderer.PageSize(ws, pg)
                m_view.AutoScrollMinSize = New Size(CInt(sz.Width * zoom / 100.0) + 20, CInt(sz.Height * zoom / 100.0) + 20)
            Else
                m_lblPage.Text = ""
                m_lblZoom.Text = ""
                m_view.AutoScrollMinSize = Size.Empty
            End If
            m_view.Invalidate()
        End Sub

        Private Sub View_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim pg As PageInfo = Nothing
            Dim ws As ExcelWorksheet = CurrentPageSheet(pg)
            If ws Is Nothing Then Exit Sub
            Dim scale As Single = CSng(CurrentZoom() / 100.0)
            Dim sz As Size = PageRenderer.PageSize(ws, pg)
            Dim g As Graphics = e.Graphics
            g.TranslateTransform(m_view.AutoScrollPosition.X + 10, m_view.AutoScrollPosition.Y + 10)
            g.ScaleTransform(scale, scale)
            g.FillRectangle(Brushes.White, 0, 0, sz.Width, sz.Height)
            PageRenderer.Draw(g, ws, pg)
            If m_reportFrame <> ReportFrame.None Then g.DrawRectangle(Pens.DimGray, 0, 0, sz.Width, sz.Height)
        End Sub

        Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim files As String() = PrintOut()
                MessageBox.Show("印刷しました (プリンタ: " & m_printerName & ")" & vbCrLf & String.Join(vbCrLf, files),
                                "印刷", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If m_document Is Nothing Then Exit Sub
                If SaveMessage <> "" AndAlso
                   MessageBox.Show(SaveMessage, "保存", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
                Using dlg As New SaveFileDialog()
                    dlg.Filter = "Excel ブック (*.xlsx)|*.xlsx|PDF (*.pdf)|*.pdf"
                    Dim name As String = Files.Normalize(SaveFileName)
                    If name <> "" Then
                        dlg.FileName = IO.Path.GetFileName(name)
                        Dim dir As String = IO.Path.GetDirectoryName(name)
                        If Not String.IsNullOrEmpty(dir) AndAlso IO.Directory.Exists(dir) Then dlg.InitialDirectory = dir
                    End If
                    If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    If dlg.FilterIndex = 2 OrElse dlg.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                        m_document.SavePdf(dlg.FileName)
                    Else
                        m_document.SaveExcel(dlg.FileName)
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message, "保存", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then CloseDocument()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>ちらつかないように二重バッファで描くパネル。</summary>
        Private Class PagePanel
            Inherits Panel

            Public Sub New()
                DoubleBuffered = True
                ResizeRedraw = True
            End Sub

            Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
                MyBase.OnScroll(se)
                Invalidate()
            End Sub
        End Class

    End Class

End Namespace
