' 帳票エンジンの代替 (stand-in): 出来上がった帳票 (ドキュメント)。
' 中身は出力シートだけの .xlsx (EPPlus で作ったもの) とページの行範囲。
' Excel 保存はそのまま書き出し、PDF は LibreOffice (libreoffice --headless --convert-to pdf) で変換する。
' 印刷は代替の印刷装置 (PrinterDevice) が各ページを一時フォルダに画像で書き出す。
Imports System.IO
Imports OfficeOpenXml

Namespace AdvanceSoftware.VBReport

    Public Class Document
        Private ReadOnly m_title As String
        Private ReadOnly m_bytes As Byte()
        Private ReadOnly m_pages As List(Of PageInfo)

        Friend Sub New(ByVal title As String, ByVal bytes As Byte(), ByVal pages As List(Of PageInfo))
            m_title = title
            m_bytes = bytes
            m_pages = pages
        End Sub

        ''' <summary>PDF の文書タイトル。空なら帳票名を使う。</summary>
        Public Property PdfTitle As String = ""

        Friend ReadOnly Property Title As String
            Get
                Return m_title
            End Get
        End Property

        Friend ReadOnly Property Pages As List(Of PageInfo)
            Get
                Return m_pages
            End Get
        End Property

        Friend Function OpenPackage() As ExcelPackage
            Return New ExcelPackage(New MemoryStream(m_bytes))
        End Function

        ''' <summary>Excel ブック (.xlsx) に保存する。拡張子がなければ .xlsx を付ける。</summary>
        Friend Function SaveExcel(ByVal fileName As String) As String
            Dim path As String = Files.Normalize(fileName)
            If IO.Path.GetExtension(path) = "" Then path &= ".xlsx"
            Dim dir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllBytes(path, m_bytes)
            Return path
        End Function

        ''' <summary>PDF に保存する (LibreOffice で変換)。</summary>
        Friend Sub SavePdf(ByVal fileName As String)
            Dim path As String = Files.Normalize(fileName)
            Dim bytes As Byte()
            Using pkg As ExcelPackage = OpenPackage()
                pkg.Workbook.Properties.Title = If(String.IsNullOrEmpty(PdfTitle), m_title, PdfTitle)
                bytes = pkg.GetAsByteArray()
            End Using
            PdfConverter.Convert(bytes, path)
        End Sub
    End Class

    ''' <summary>.xlsx を LibreOffice のヘッドレス変換で PDF にする。</summary>
    Friend Module PdfConverter
        Friend Sub Convert(ByVal xlsx As Byte(), ByVal pdfPath As String)
            ' PDF output in this stub needs an external `libreoffice` or `soffice` executable on
            ' PATH; the real engine writes the PDF itself. To find one, the stub checks each PATH
            ' directory for the bare name and then for name.exe. If neither executable is found,
            ' it throws InvalidOperationException before writing any file.
            Dim exe As String = FindOnPath("libreoffice")
            If exe Is Nothing Then exe = FindOnPath("soffice")
            If exe Is Nothing Then
                Throw New InvalidOperationException("PDF 出力には LibreOffice が必要です (libreoffice が見つかりません)。" &
                                                    "Debian では apt-get install libreoffice-calc-nogui で入ります。")
            End If
            Dim work As String = Path.Combine(Path.GetTempPath(), "vbreport_pdf_" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(work)
            Try
                Dim src As String = Path.Combine(work, "report.xlsx")
                File.WriteAllBytes(src, xlsx)
                Dim psi As New ProcessStartInfo(exe)
                psi.Arguments = "--headless ""-env:UserInstallation=file://" & Path.Combine(work, "profile") & """" &
                                " --convert-to pdf --outdir """ & work & """ """ & src & """"
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                psi.RedirectStandardError = True
                psi.CreateNoWindow = True
                Dim errText As String
                Using p As Process = Process.Start(psi)
                    Dim outTask = p.StandardOutput.ReadToEndAsync()
                    errText = p.StandardError.ReadToEnd()
                    ' A conversion that runs longer than 180000 ms (three minutes) is killed and
                    ' raises TimeoutException, a failure this stub adds because it depends on the
                    ' external LibreOffice process.
                    If Not p.WaitForExit(180000) Then
                        p.Kill()
                        Throw New TimeoutException("LibreOffice の PDF 変換が終わりません")
                    End If
                    outTask.Wait()
                End Using
                Dim made As String = Path.Combine(work, "report.pdf")
                If Not File.Exists(made) Then
                    Throw New InvalidOperationException("LibreOffice の PDF 変換に失敗しました: " & errText)
                End If
                Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(pdfPath))
                If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
                File.Copy(made, pdfPath, True)
            Finally
                Try
                    Directory.Delete(work, True)
                Catch ex As Exception
                End Try
            End Try
        End Sub

        Private Function FindOnPath(ByVal name As String) As String
            Dim pathVar As String = Environment.GetEnvironmentVariable("PATH")
            If pathVar Is Nothing Then Return Nothing
            For Each d As String In pathVar.Split(Path.PathSeparator)
                If d = "" Then Continue For
                For Each candidate As String In {Path.Combine(d, name), Path.Combine(d, name & ".exe")}
                    If File.Exists(candidate) Then Return candidate
                Next
            Next
            Return Nothing
        End Function
    End Module

    ''' <summary>
    ''' 代替の印刷装置: プログラムが指定したプリンタ名ごとに、一時フォルダの VBReportPrinter\プリンタ名\ へ
    ''' 各ページを PNG 画像 (帳票名_日時_pページ番号.png) で書き出す。
    ''' </summary>
    Friend Module PrinterDevice
        Friend Function Print(ByVal doc As Document, ByVal printerName As String) As List(Of String)
            Dim dir As String = Path.Combine(Path.GetTempPath(), "VBReportPrinter", SafeName(If(printerName, "")))
            Directory.CreateDirectory(dir)
            Dim stamp As String = DateTime.Now.ToString("yyyyMMddHHmmssfff")
            Dim written As New List(Of String)
            Using pkg As ExcelPackage = doc.OpenPackage()
                For i As Integer = 0 To doc.Pages.Count - 1
                    Dim pg As PageInfo = doc.Pages(i)
                    Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(pg.SheetName)
                    Dim file As String = Path.Combine(dir, SafeName(doc.Title) & "_" & stamp & "_p" & (i + 1) & ".png")
                    Using bmp As System.Drawing.Bitmap = PageRenderer.RenderBitmap(ws, pg, 1.0F)
                        bmp.Save(file, System.Drawing.Imaging.ImageFormat.Png)
                    End Using
                    written.Add(file)
                Next
            End Using
            Return written
        End Function

        Private Function SafeName(ByVal s As String) As String
            If s.Trim() = "" Then Return "default"
            Dim chars As Char() = s.ToCharArray()
            Dim bad As New HashSet(Of Char)(Path.GetInvalidFileNameChars())
            bad.Add("\"c) : bad.Add("/"c) : bad.Add(":"c)
            For i As Integer = 0 To chars.Length - 1
                If bad.Contains(chars(i)) Then chars(i) = "_"c
            Next
            Return New String(chars)
        End Function
    End Module

End Namespace
