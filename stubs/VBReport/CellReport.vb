' 帳票エンジンの代替 (stand-in): CellReport コンポーネント。
' FileName のテンプレート (.xlsx) を EPPlus で開き、デザインシートの "**名前" マークセルを探して
' 値・書式・罫線を書き込む。Page.Repeat の行範囲を 1 ページとし、ページごとにデザインの行範囲を
' 出力シートの下へ写して改ページを入れる。Report.End で出力シートだけのブックをドキュメントにし、
' GetDocument (プレビュー用) / Report.SavePdf / Report.SaveAs で使う。
' 座標: Cell(マーク, dx, dy) はマーク位置からの列・行のずれ、Pos(x1, y1, x2, y2) はページ先頭からの
' 0 始まりの列・行、Cell("B12") / Cell("B12:D12") はページ先頭からの A1 形式の番地。
Imports System.ComponentModel
Imports System.IO
Imports OfficeOpenXml

Namespace AdvanceSoftware.VBReport

    Public Delegate Sub ReportErrorEventHandler(sender As Object, e As ReportErrorEventArgs)

    ''' <summary>Error イベントの引数。</summary>
    Public Class ReportErrorEventArgs
        Inherits EventArgs

        Private ReadOnly m_errorNo As ErrorNo
        Private ReadOnly m_errorMessage As String

        Public Sub New(ByVal no As ErrorNo, ByVal message As String)
            m_errorNo = no
            m_errorMessage = message
        End Sub

        Public ReadOnly Property ErrorNo As ErrorNo
            Get
                Return m_errorNo
            End Get
        End Property

        Public ReadOnly Property ErrorMessage As String
            Get
                Return m_errorMessage
            End Get
        End Property
    End Class

    ''' <summary>PDF 出力の設定。</summary>
    Public Class PdfSetting
        ''' <summary>埋め込むフォント名。LibreOffice で変換する代替では記録だけする。</summary>
        Public Property EmbedFonts As String()
    End Class

    ''' <summary>帳票作成コンポーネント。</summary>
    <ToolboxItem(True)>
    Public Class CellReport
        Inherits Component

        Private m_report As ReportControl
        Private m_page As PageControl
        Private ReadOnly m_pdf As New PdfSetting()
        Private m_errorNo As ErrorNo = ErrorNo.None
        Private m_errorMessage As String = ""

        ' Report.Start から Report.End までの状態
        Friend m_state As ReportState
        ' Report.End で作ったドキュメント (名前 → ドキュメント) と最後のもの
        Private ReadOnly m_documents As New Dictionary(Of String, Document)(StringComparer.Ordinal)
        Friend m_lastDocument As Document

        Public Event [Error] As ReportErrorEventHandler

        Public Sub New()
            m_report = New ReportControl(Me)
            m_page = New PageControl(Me)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>テンプレートのファイル名。</summary>
        Public Property FileName As String = ""

        ''' <summary>作業フォルダ。代替は作業ファイルを OS の一時フォルダに置くので記録だけする。</summary>
        Public Property TemporaryPath As String

        ''' <summary>1 ページの帳票をページにぴったり合わせる指定。記録だけする。</summary>
        Public Property OverFit As Boolean

        Public ReadOnly Property Pdf As PdfSetting
            Get
                Return m_pdf
            End Get
        End Property

        Public ReadOnly Property Report As ReportControl
            Get
                Return m_report
            End Get
        End Property

        Public ReadOnly Property Page As PageControl
            Get
                Return m_page
            End Get
        End Property

        ''' <summary>最後に起きたエラーの番号。</summary>
        Public ReadOnly Property ErrorNo As ErrorNo
            Get
                Return m_errorNo
            End Get
        End Property

        ''' <summary>最後に起きたエラーの内容。</summary>
        Public ReadOnly Property ErrorMessage As String
            Get
                Return m_errorMessage
            End Get
        End Property

        ''' <summary>マークセル (相対位置 dx 列, dy 行。省いた位置は 0)。</summary>
        Public Function Cell(ByVal mark As String, Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0) As ReportCell
            Dim st As ReportState = RequirePage()
            Dim pos As MarkPosition = Nothing
            If Not st.Marks.TryGetValue(mark.Trim(), pos) Then
                ReportError(ErrorNo.NotExistsMarkCell, "マークセルがありません: " & mark & " (シート " & st.Design.Name & ")")
                Return New ReportCell(Me, Nothing)
            End If
            st.EnsurePage()
            Dim row As Integer = st.PageBase + (pos.Row + dy - st.BlockStart) + 1
            Dim col As Integer = pos.Column + dx
            Return RangeAt(st, row, col, row, col)
        End Function

        ''' <summary>マークセル ("**名前") 、またはページ内の A1 形式の番地 ("B12", "B12:D12")。</summary>
        Public Function Cell(ByVal markOrAddress As String) As ReportCell
            Dim st As ReportState = RequirePage()
            If st.Marks.ContainsKey(markOrAddress.Trim()) OrElse markOrAddress.TrimStart().StartsWith("**") Then
                Return Cell(markOrAddress, 0, 0)
            End If
            Dim addr As ExcelAddressBase
            Try
                addr = New ExcelAddressBase(markOrAddress)
            Catch ex As Exception
                ReportError(ErrorNo.CellOutOfRange, "セル番地が正しくありません: " & markOrAddress)
                Return New ReportCell(Me, Nothing)
            End Try
            st.EnsurePage()
            Return RangeAt(st, st.PageBase + addr.Start.Row, addr.Start.Column, st.PageBase + addr.End.Row, addr.End.Column)
        End Function

        ''' <summary>ページ先頭からの 0 始まりの列 x・行 y で囲む範囲。</summary>
        Public Function Pos(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As ReportCell
            Dim st As ReportState = RequirePage()
            st.EnsurePage()
            Return RangeAt(st, st.PageBase + Math.Min(y1, y2) + 1, Math.Min(x1, x2) + 1,
                           st.PageBase + Math.Max(y1, y2) + 1, Math.Max(x1, x2) + 1)
        End Function

        ''' <summary>デザインシートの行 (1 始まり) を現在ページの行 (1 始まり) へ写す。</summary>
        Public Sub RowCopy(ByVal designRow As Integer, ByVal pageRow As Integer)
            Dim st As ReportState = RequirePage()
            st.EnsurePage()
            st.CopyDesignRows(designRow, designRow, st.PageBase + pageRow)
        End Sub

        ''' <summary>現在ページの行 (1 始まり) を削除して下の行を詰める。</summary>
        Public Sub RowDelete(ByVal pageRow As Integer)
            Dim st As ReportState = RequirePage()
            st.EnsurePage()
            st.DeleteOutputRow(st.PageBase + pageRow)
        End Sub

        ''' <summary>Report.End で作った名前 name のドキュメント。</summary>
        Public Function GetDocument(ByVal name As String) As Document
            Dim doc As Document = Nothing
            If name IsNot Nothing AndAlso m_documents.TryGetValue(name, doc) Then Return doc
            If m_lastDocument IsNot Nothing Then Return m_lastDocument
            Throw New InvalidOperationException("帳票ドキュメントがありません (Report.End が済んでいません): " & name)
        End Function

        Friend Sub AddDocument(ByVal doc As Document)
            m_documents(doc.Title) = doc
            m_lastDocument = doc
        End Sub

        Friend Function RequireReport() As ReportState
            If m_state Is Nothing Then Throw New InvalidOperationException("Report.Start が呼ばれていません")
            Return m_state
        End Function

        Friend Function RequirePage() As ReportState
            Dim st As ReportState = RequireReport()
            If st.Design Is Nothing Then Throw New InvalidOperationException("Page.Start が呼ばれていません")
            Return st
        End Function

        Private Function RangeAt(ByVal st As ReportState, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As ReportCell
            If r1 < 1 OrElse c1 < 1 OrElse r2 > ExcelPackage.MaxRows OrElse c2 > ExcelPackage.MaxColumns Then
                ReportError(ErrorNo.CellOutOfRange, "セル位置が範囲外です: 行 " & r1 & ", 列 " & c1)
                Return New ReportCell(Me, Nothing)
            End If
            Return New ReportCell(Me, st.Output.Cells(r1, c1, r2, c2))
        End Function

        ''' <summary>エラーを記録して Error イベントを起こす。受け手がなければ例外にする。</summary>
        Friend Sub ReportError(ByVal no As ErrorNo, ByVal message As String)
            m_errorNo = no
            m_errorMessage = message
            If Not RaiseReportError(no, message) Then
                Throw New InvalidOperationException(message)
            End If
        End Sub

        ''' <summary>Error イベントを起こす。受け手がいれば True。</summary>
        Protected Overridable Function RaiseReportError(ByVal no As ErrorNo, ByVal message As String) As Boolean
            If ErrorEvent Is Nothing Then Return False
            RaiseEvent [Error](Me, New ReportErrorEventArgs(no, message))
            Return True
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_state IsNot Nothing Then
                m_state.Dispose()
                m_state = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>CellReport.Report: 帳票の開始・終了と保存。</summary>
    Public Class ReportControl
        Private ReadOnly m_owner As CellReport

        Friend Sub New(ByVal owner As CellReport)
            m_owner = owner
        End Sub

        ''' <summary>帳票を開始する。title は GetDocument で引く名前。</summary>
        Public Sub Start(ByVal mode As ReportMode, ByVal title As String)
            If m_owner.m_state IsNot Nothing Then m_owner.m_state.Dispose()
            m_owner.m_state = New ReportState(m_owner, title)
        End Sub

        Public Sub Start(ByVal title As String)
            Start(ReportMode.Speed, title)
        End Sub

        ''' <summary>FileName のテンプレートを開く。</summary>
        Public Sub File()
            Dim st As ReportState = m_owner.RequireReport()
            Dim path As String = Files.Normalize(m_owner.FileName)
            If path = "" OrElse Not IO.File.Exists(path) Then
                Throw New FileNotFoundException("帳票テンプレートがありません: " & m_owner.FileName, path)
            End If
            st.Open(path)
        End Sub

        ''' <summary>帳票を終えてドキュメントを作る。開始していなければ何もしない。</summary>
        Public Sub [End]()
            Dim st As ReportState = m_owner.m_state
            If st Is Nothing Then Exit Sub
            m_owner.m_state = Nothing
            Try
                If st.IsOpen Then m_owner.AddDocument(st.Finish())
            Finally
                st.Dispose()
            End Try
        End Sub

        ''' <summary>最後に終えた帳票を PDF に保存する。</summary>
        Public Sub SavePdf(ByVal fileName As String)
            LastDocument().SavePdf(fileName)
        End Sub

        ''' <summary>最後に終えた帳票を Excel ブックに保存する。</summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal version As ExcelVersion)
            LastDocument().SaveExcel(fileName)
        End Sub

        Private Function LastDocument() As Document
            If m_owner.m_lastDocument Is Nothing Then
                Throw New InvalidOperationException("保存する帳票がありません (Report.End が済んでいません)")
            End If
            Return m_owner.m_lastDocument
        End Function
    End Class

    ''' <summary>CellReport.Page: ページの開始・繰返し・改ページ・終了。</summary>
    Public Class PageControl
        Private ReadOnly m_owner As CellReport

        Friend Sub New(ByVal owner As CellReport)
            m_owner = owner
        End Sub

        ''' <summary>デザインシート sheetName でページを始める。</summary>
        Public Sub Start(ByVal sheetName As String, ByVal pageName As String)
            m_owner.RequireReport().StartPage(sheetName)
        End Sub

        ''' <summary>デザインシートの startRow 行から endRow 行 (省略時は最終行) を 1 ページとする。</summary>
        Public Sub Repeat(ByVal startRow As Integer, Optional ByVal endRow As Integer = 0)
            m_owner.RequirePage().SetBlock(startRow, endRow)
        End Sub

        ''' <summary>次のページへ改ページする。</summary>
        Public Sub [Next](Optional ByVal newPage As Boolean = True)
            Dim st As ReportState = m_owner.RequirePage()
            st.EnsurePage()
            st.PagePending = True
        End Sub

        ''' <summary>ページを終える。始まっていなければ何もしない。</summary>
        Public Sub [End]()
            Dim st As ReportState = m_owner.m_state
            If st Is Nothing OrElse st.Design Is Nothing Then Exit Sub
            st.EndPage()
        End Sub
    End Class

End Namespace
