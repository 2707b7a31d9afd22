' 帳票エンジンの代替 (stand-in): Report.Start から Report.End までの作業状態。
' テンプレートのブックを読み込み、デザインシートを写した出力シートにページを縦に積んでいく。
' Report.End では デザインシートを消し、出力シートにデザインシートの名前を付けてドキュメントにする。
Imports System.IO
Imports OfficeOpenXml

Namespace AdvanceSoftware.VBReport

    ''' <summary>デザインシート上のマークセルの位置 (1 始まり)。</summary>
    Friend Class MarkPosition
        Friend ReadOnly Text As String
        Friend ReadOnly Row As Integer
        Friend ReadOnly Column As Integer

        Friend Sub New(ByVal text As String, ByVal row As Integer, ByVal column As Integer)
            Me.Text = text
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    ''' <summary>ドキュメントの 1 ページ: シート名と行範囲 (1 始まり)。</summary>
    Friend Class PageInfo
        Friend SheetName As String
        Friend FirstRow As Integer
        Friend LastRow As Integer

        Friend Sub New(ByVal sheetName As String, ByVal firstRow As Integer, ByVal lastRow As Integer)
            Me.SheetName = sheetName
            Me.FirstRow = firstRow
            Me.LastRow = lastRow
        End Sub
    End Class

    ''' <summary>1 つのデザインシートから作る出力シートとそのページ。</summary>
    Friend Class OutputSheet
        Friend ReadOnly Sheet As ExcelWorksheet
        Friend ReadOnly DesignName As String
        Friend ReadOnly Pages As New List(Of PageInfo)

        Friend Sub New(ByVal sheet As ExcelWorksheet, ByVal designName As String)
            Me.Sheet = sheet
            Me.DesignName = designName
        End Sub

        Friend ReadOnly Property NextBase As Integer
            Get
                If Pages.Count = 0 Then Return 0
                Return Pages(Pages.Count - 1).LastRow
            End Get
        End Property
    End Class

    Friend Class ReportState
        Implements IDisposable

        Private ReadOnly m_owner As CellReport
        Friend ReadOnly Title As String
        Friend Package As ExcelPackage
        Private ReadOnly m_designNames As New List(Of String)
        Private ReadOnly m_outputs As New List(Of OutputSheet)

        ' 現在のページ
        Friend Design As ExcelWorksheet
        Friend Marks As New Dictionary(Of String, MarkPosition)(StringComparer.Ordinal)
        Private m_allMarks As New List(Of MarkPosition)
        Friend BlockStart As Integer
        Friend BlockEnd As Integer
        Friend PageBase As Integer
        Friend PagePending As Boolean
        Friend Output As ExcelWorksheet
        Private m_current As OutputSheet

        Friend Sub New(ByVal owner As CellReport, ByVal title As String)
            m_owner = owner
            Me.Title = If(title, "")
        End Sub

        Friend ReadOnly Property IsOpen As Boolean
            Get
                Return Package IsNot Nothing
            End Get
        End Property

        ''' <summary>テンプレートを読み込む (元のファイルは書き換えない)。</summary>
        Friend Sub Open(ByVal path As String)
            If Package IsNot Nothing Then Package.Dispose()
            Package = New ExcelPackage(New MemoryStream(File.ReadAllBytes(path)))
            m_designNames.Clear()
            For Each ws As ExcelWorksheet In Package.Workbook.Worksheets
                m_designNames.Add(ws.Name)
            Next
        End Sub

        Friend Sub StartPage(ByVal sheetName As String)
            If Package Is Nothing Then Throw New InvalidOperationException("Report.File が呼ばれていません")
            If Design IsNot Nothing Then EndPage()
            Dim ws As ExcelWorksheet = Nothing
            If m_designNames.Contains(sheetName) Then ws = Package.Workbook.Worksheets(sheetName)
            If ws Is Nothing Then
                Throw New ArgumentException("テンプレートにデザインシートがありません: " & sheetName)
            End If
            Design = ws
            LoadMarks()
            BlockStart = 1
            BlockEnd = LastRow(ws)
            Output = Nothing
            m_current = Nothing
            PageBase = 0
            PagePending = True
        End Sub

        ''' <summary>1 ページとするデザインシートの行範囲。次に作るページから使う。</summary>
        Friend Sub SetBlock(ByVal startRow As Integer, ByVal endRow As Integer)
            If endRow <= 0 Then endRow = LastRow(Design)
            If startRow < 1 Then startRow = 1
            If endRow < startRow Then endRow = startRow
            BlockStart = startRow
            BlockEnd = endRow
        End Sub

        ''' <summary>書き込み先のページがまだなければ作る。</summary>
        Friend Sub EnsurePage()
            If Not PagePending Then Exit Sub
            Dim height As Integer = BlockEnd - BlockStart + 1
            If Output Is Nothing Then
                ' 最初のページ: デザインシートを丸ごと写し (列幅・印刷設定ごと)、ページ外の行を除く
                Output = Package.Workbook.Worksheets.Add("~vbr" & (m_outputs.Count + 1), Design)
                Dim last As Integer = LastRow(Output)
                If last > BlockEnd Then Output.DeleteRow(BlockEnd + 1, last - BlockEnd)
                If BlockStart > 1 Then Output.DeleteRow(1, BlockStart - 1)
                m_current = New OutputSheet(Output, Design.Name)
                m_outputs.Add(m_current)
                PageBase = 0
                ClearMarks(BlockStart, BlockEnd, 1)
            Else
                ' 次のページ: デザインの行範囲を前のページの下へ写し、その境で改ページする
                PageBase = m_current.NextBase
                CopyDesignRows(BlockStart, BlockEnd, PageBase + 1)
                If PageBase > 0 Then Output.Row(PageBase).PageBreak = True
            End If
            m_current.Pages.Add(New PageInfo(Nothing, PageBase + 1, PageBase + height))
            PagePending = False
        End Sub

        ''' <summary>デザインシートの行 r1～r2 を出力シートの destRow 行から写す (値・書式・結合・行の高さ)。</summary>
        Friend Sub CopyDesignRows(ByVal r1 As Integer, ByVal r2 As Integer, ByVal destRow As Integer)
            Dim lastCol As Integer = 1
            If Design.Dimension IsNot Nothing Then lastCol = Design.Dimension.End.Column
            Design.Cells(r1, 1, r2, lastCol).Copy(Output.Cells(destRow, 1))
            For r As Integer = r1 To r2
                If Design.Row(r).CustomHeight Then Output.Row(destRow + r - r1).Height = Design.Row(r).Height
                If Design.Row(r).Hidden Then Output.Row(destRow + r - r1).Hidden = True
            Next
            ClearMarks(r1, r2, destRow)
        End Sub

        ''' <summary>写したデザイン行 r1～r2 (出力では destRow 行から) に残るマーク文字を消す。</summary>
        Private Sub ClearMarks(ByVal r1 As Integer, ByVal r2 As Integer, ByVal destRow As Integer)
            For Each m As MarkPosition In m_allMarks
                If m.Row >= r1 AndAlso m.Row <= r2 Then
                    Dim c As ExcelRange = Output.Cells(destRow + m.Row - r1, m.Column)
                    If TypeOf c.Value Is String AndAlso CStr(c.Value) = m.Text Then c.Value = Nothing
                End If
            Next
        End Sub

        ''' <summary>出力シートの行を削除し、そのページの行範囲を詰める。</summary>
        Friend Sub DeleteOutputRow(ByVal row As Integer)
            Output.DeleteRow(row)
            Dim pg As PageInfo = m_current.Pages(m_current.Pages.Count - 1)
            If row >= pg.FirstRow AndAlso row <= pg.LastRow AndAlso pg.LastRow > pg.FirstRow Then pg.LastRow -= 1
        End Sub

        Friend Sub EndPage()
            EnsurePage()
            Design = Nothing
            Output = Nothing
            m_current = Nothing
        End Sub

        ''' <summary>出力シートだけを残したブックをドキュメントにする。</summary>
        Friend Function Finish() As Document
            If Design IsNot Nothing Then EndPage()
            For Each name As String In m_designNames
                Package.Workbook.Worksheets.Delete(name)
            Next
            ' ページを出さなかった帳票はページのないドキュメントになる（表示・印刷するものがない。ブックには空のシートを 1 枚置く）
            If m_outputs.Count = 0 Then
                Package.Workbook.Worksheets.Add("Sheet1")
                Return New Document(Title, Package.GetAsByteArray(), New List(Of PageInfo))
            End If
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim pages As New List(Of PageInfo)
            For Each o As OutputSheet In m_outputs
                Dim name As String = o.DesignName
                Dim k As Integer = 2
                While used.Contains(name)
                    name = o.DesignName & " (" & k & ")"
                    k += 1
                End While
                used.Add(name)
                ' デザインの印刷範囲は 1 ページ分なので、同じ列で全ページの行に広げる
                Dim area As ExcelRangeBase = o.Sheet.PrinterSettings.PrintArea
                If area IsNot Nothing AndAlso o.Pages.Count > 0 Then
                    o.Sheet.PrinterSettings.PrintArea = o.Sheet.Cells(1, area.Start.Column, o.Pages(o.Pages.Count - 1).LastRow, area.End.Column)
                End If
                o.Sheet.Name = name
                o.Sheet.View.TabSelected = (pages.Count = 0)
                For Each pg As PageInfo In o.Pages
                    pages.Add(New PageInfo(name, pg.FirstRow, pg.LastRow))
                Next
            Next
            Package.Workbook.View.ActiveTab = 0
            Return New Document(Title, Package.GetAsByteArray(), pages)
        End Function

        ''' <summary>デザインシートの "**" で始まる文字列セルをマークとして集める。</summary>
        Private Sub LoadMarks()
            Marks = New Dictionary(Of String, MarkPosition)(StringComparer.Ordinal)
            m_allMarks = New List(Of MarkPosition)
            If Design.Dimension Is Nothing Then Exit Sub
            For Each c As ExcelRangeBase In Design.Cells(Design.Dimension.Address)
                Dim s As String = TryCast(c.Value, String)
                If s IsNot Nothing AndAlso s.Trim().StartsWith("**") Then
                    Dim m As New MarkPosition(s, c.Start.Row, c.Start.Column)
                    m_allMarks.Add(m)
                    If Not Marks.ContainsKey(s.Trim()) Then Marks.Add(s.Trim(), m)
                End If
            Next
        End Sub

        Private Shared Function LastRow(ByVal ws As ExcelWorksheet) As Integer
            If ws.Dimension Is Nothing Then Return 1
            Return ws.Dimension.End.Row
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Package IsNot Nothing Then
                Package.Dispose()
                Package = Nothing
            End If
        End Sub
    End Class

End Namespace
