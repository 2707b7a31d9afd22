' Excel の遅延バインド用の代替 (stand-in): ProgId "Excel.Application" のクラス。
' 呼出し側 (Com08 の COM08_RunMacro / COM08_RunMacro2) が InvokeMember で使うメンバーだけを持つ:
' Workbooks.Open, Run, Workbook.Close, Quit。ブックは EPPlus で開く。
' マクロは動かせないので、呼出し側が実行するマクロ (gSubMst_MakeExoprt, gSubConvert_FromVBReport)
' の結果を Macros モジュールが EPPlus で作る。それ以外のマクロ名はエラーにする。
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application"), ClassInterface(ClassInterfaceType.AutoDispatch)>
    Public Class Application

        Private ReadOnly m_workbooks As Workbooks

        Public Sub New()
            m_workbooks = New Workbooks()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return m_workbooks
            End Get
        End Property

        ''' <summary>開いているブックのマクロ ("ブック名!マクロ名") を実行する。Sub のマクロは Empty (Nothing) を返す。</summary>
        Public Function Run(ByVal macro As Object) As Object
            ' Excel's Run takes up to 30 arguments after the macro name, but this stub has
            ' overloads only for none, one or three. It also returns Nothing even where Excel
            ' would return a function macro's result.
            Return RunMacro(CStr(macro), New String() {})
        End Function

        Public Function Run(ByVal macro As Object, ByVal arg1 As Object) As Object
            Return RunMacro(CStr(macro), New String() {CStr(arg1)})
        End Function

        Public Function Run(ByVal macro As Object, ByVal arg1 As Object, ByVal arg2 As Object, ByVal arg3 As Object) As Object
            Return RunMacro(CStr(macro), New String() {CStr(arg1), CStr(arg2), CStr(arg3)})
        End Function

        ''' <summary>開いているブックをすべて閉じる。</summary>
        Public Sub Quit()
            m_workbooks.CloseAll()
        End Sub

        Private Function RunMacro(ByVal reference As String, ByVal args As String()) As Object
            Dim bookName As String = ""
            Dim macroName As String = reference
            Dim bang As Integer = reference.LastIndexOf("!"c)
            If bang >= 0 Then
                bookName = reference.Substring(0, bang).Trim("'"c)
                macroName = reference.Substring(bang + 1)
            End If
            If bookName <> "" AndAlso m_workbooks.Find(bookName) Is Nothing Then
                Throw New COMException("マクロ '" & reference & "' を実行できません。ブック '" & bookName & "' が開かれていません。")
            End If
            ' Excel runs any macro in an open book, but here only these two names do anything.
            ' Every other name raises a COMException.
            Select Case macroName
                Case "gSubMst_MakeExoprt"
                    RequireArgs(reference, args, 1)
                    Macros.MakeMasterListExport(args(0))
                Case "gSubConvert_FromVBReport"
                    RequireArgs(reference, args, 3)
                    Macros.ConvertFromReport(args(0), CInt(args(1)), CInt(args(2)))
                Case Else
                    Throw New COMException("マクロ '" & reference & "' を実行できません。このブックでマクロが使用できないか、またはすべてのマクロが無効になっています。")
            End Select
            Return Nothing
        End Function

        Private Shared Sub RequireArgs(ByVal reference As String, ByVal args As String(), ByVal count As Integer)
            If args.Length <> count Then
                Throw New COMException("マクロ '" & reference & "' の引数の数が違います (" & count & " 個必要)。")
            End If
        End Sub

    End Class

    ''' <summary>開いているブックの一覧。</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.AutoDispatch)>
    Public Class Workbooks
        Private ReadOnly m_books As New List(Of Workbook)

        ''' <summary>ブックを開く (EPPlus で読み込む)。</summary>
        Public Function Open(ByVal fileName As String) As Workbook
            Dim path As String = Files.Normalize(fileName)
            If Not File.Exists(path) Then
                Throw New COMException("'" & fileName & "' が見つかりません。")
            End If
            Dim book As New Workbook(Me, path)
            m_books.Add(book)
            Return book
        End Function

        Friend Function Find(ByVal name As String) As Workbook
            For Each b As Workbook In m_books
                If String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase) Then Return b
            Next
            Return Nothing
        End Function

        Friend Sub Remove(ByVal book As Workbook)
            m_books.Remove(book)
        End Sub

        Friend Sub CloseAll()
            For Each b As Workbook In m_books.ToArray()
                b.Close()
            Next
        End Sub
    End Class

    ''' <summary>開いているブック。</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.AutoDispatch)>
    Public Class Workbook
        Private ReadOnly m_owner As Workbooks
        Private m_package As ExcelPackage
        ''' <summary>
        ''' Name is Friend here, so late-bound callers cannot read it, unlike Excel's public
        ''' Workbook.Name.
        ''' </summary>
        Friend ReadOnly Name As String

        Friend Sub New(ByVal owner As Workbooks, ByVal path As String)
            m_owner = owner
            Name = IO.Path.GetFileName(path)
            m_package = New ExcelPackage(New MemoryStream(File.ReadAllBytes(path)))
        End Sub

        ''' <summary>ブックを閉じる (保存しない)。</summary>
        Public Sub Close()
            If m_package IsNot Nothing Then
                m_package.Dispose()
                m_package = Nothing
            End If
            m_owner.Remove(Me)
        End Sub
    End Class

    ''' <summary>パスの区切り: コードの "\" を Mono (Linux) では "/" にする。</summary>
    Friend Module Files
        Friend Function Normalize(ByVal path As String) As String
            If path Is Nothing Then Return ""
            If IO.Path.DirectorySeparatorChar = "/"c Then Return path.Replace("\"c, "/"c)
            Return path
        End Function
    End Module

End Namespace
