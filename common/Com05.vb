' Reads and writes private-profile INI files and builds, splits and checks file and folder paths.
' The INI functions share ReadIniLines, which detects a BOM and returns the encoding it found, and
' UnQuote, which strips one pair of quotes on reading. Every public function clears the shared
' m_errCom05 on entry and fills it on failure, so a caller must read it straight after the call,
' before any other Com05 call. Com05_CheckFileExist calls Com05_PathSeparate to tell a missing
' folder apart from a missing file.
Option Explicit On

Imports System.IO
Imports System.Text

''' <summary>
''' ファイル・フォルダ・INI ファイル操作の共通処理
''' INI ファイルは Windows のプライベートプロファイル形式（[セクション] と キー=値）。
''' 文字コードは BOM があればそれに従い、なければ Shift-JIS で読み書きする。
''' </summary>
Public Module Com05

    ''' <summary>INI に保存するウィンドウ状態（FormWindowState と同じ値）</summary>
    Public Enum enmWindowState
        Minimum = 1
        Maximum = 2
    End Enum

    ''' <summary>最後のエラーメッセージ</summary>
    Public m_errCom05 As String = ""

    ''' <summary>INI ファイルの既定の文字コード（Shift-JIS、使えなければ UTF-8）</summary>
    Private ReadOnly Property IniEncoding() As Encoding
        Get
            ' Falls back to UTF-8 without a BOM when the runtime cannot supply code page 932.
            Try
                Return Encoding.GetEncoding(932)
            Catch ex As Exception
                Return New UTF8Encoding(False)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' INI ファイルから値を読む。ファイル・セクション・キーがなければ空文字を返す。
    ''' 呼び出し側は 0 のときだけ読んだ値を使うので、キーがないときは 15（該当なし）を返す。
    ''' </summary>
    ''' <returns>0=正常、15=ファイル・キーなし（空文字）、負数=読み込み失敗（m_errCom05 に内容）</returns>
    Public Function Com05_IniGet(ByVal PI_FileNm As String, ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_Value As String) As Integer
        PO_Value = ""
        m_errCom05 = ""
        Try
            ' A missing file returns 15, the same as a missing key, so callers cannot tell the two
            ' apart.
            If PI_FileNm Is Nothing OrElse PI_FileNm = "" OrElse Not File.Exists(PI_FileNm) Then
                Return 15
            End If
            Dim enc As Encoding = Nothing
            Dim lines As List(Of String) = ReadIniLines(PI_FileNm, enc)
            Dim inSection As Boolean = False
            For Each line As String In lines
                Dim t As String = line.Trim
                ' Section header parse: "[Sec]" gives "Sec", and a header with no "]" takes the
                ' rest of the line. Lines before the first header are never matched, because
                ' inSection starts False.
                If t.StartsWith("[") Then
                    Dim p As Integer = t.IndexOf("]"c)
                    Dim nm As String = If(p > 0, t.Substring(1, p - 1), t.Substring(1)).Trim
                    inSection = String.Equals(nm, PI_Section.Trim, StringComparison.OrdinalIgnoreCase)
                ElseIf inSection Then
                    ' q > 0 skips lines without "=" and lines that begin with "=". The first
                    ' matching key in the section wins, compared without regard to case.
                    Dim q As Integer = t.IndexOf("="c)
                    If q > 0 AndAlso String.Equals(t.Substring(0, q).Trim, PI_Key.Trim, StringComparison.OrdinalIgnoreCase) Then
                        PO_Value = UnQuote(t.Substring(q + 1).Trim)
                        Return 0
                    End If
                End If
            Next
            Return 15
        Catch ex As Exception
            m_errCom05 = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' INI ファイルに値を書く。ファイル・セクション・キーがなければ作る。
    ''' </summary>
    ''' <returns>0=正常、負数=書き込み失敗（m_errCom05 に内容）</returns>
    Public Function Com05_IniSet(ByVal PI_FileNm As String, ByVal PI_Section As String, ByVal PI_Key As String, ByVal PI_Value As String) As Integer
        m_errCom05 = ""
        Try
            ' This default is only used for a new file. ReadIniLines overwrites enc with the
            ' encoding it detected, so an existing file is written back in that encoding.
            Dim enc As Encoding = IniEncoding
            Dim lines As New List(Of String)
            If File.Exists(PI_FileNm) Then lines = ReadIniLines(PI_FileNm, enc)

            Dim sec As String = PI_Section.Trim
            Dim key As String = PI_Key.Trim
            ' The value is written as given, without quoting. Because Com05_IniGet trims and
            ' unquotes on reading, a value such as 'a' comes back as a.
            Dim newLine As String = key & "=" & If(PI_Value, "")
            Dim secIdx As Integer = -1      'セクション見出しの行
            Dim lastIdx As Integer = -1     'セクション内の最後の値の行
            Dim done As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim
                If t.StartsWith("[") Then
                    ' Reaching the next header after the matched section ends the search. Only the
                    ' first section with that name is used, and later duplicates are ignored.
                    If secIdx >= 0 Then Exit For
                    Dim p As Integer = t.IndexOf("]"c)
                    Dim nm As String = If(p > 0, t.Substring(1, p - 1), t.Substring(1)).Trim
                    If String.Equals(nm, sec, StringComparison.OrdinalIgnoreCase) Then
                        secIdx = i
                        lastIdx = i
                    End If
                ElseIf secIdx >= 0 Then
                    Dim q As Integer = t.IndexOf("="c)
                    If q > 0 AndAlso String.Equals(t.Substring(0, q).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = newLine
                        done = True
                        Exit For
                    End If
                    ' lastIdx follows the last non-blank line of the section, so a new key goes
                    ' before any blank separator lines. With ["[A]","x=1","","[B]"] it stays at 1,
                    ' and the key is inserted at index 2.
                    If t <> "" Then lastIdx = i
                End If
            Next
            If Not done Then
                If secIdx < 0 Then
                    ' A blank line separates the new section from existing content, unless the
                    ' file already ends with a blank line.
                    If lines.Count > 0 AndAlso lines(lines.Count - 1).Trim <> "" Then lines.Add("")
                    lines.Add("[" & sec & "]")
                    lines.Add(newLine)
                Else
                    lines.Insert(lastIdx + 1, newLine)
                End If
            End If

            Dim sb As New StringBuilder
            For Each l As String In lines
                sb.Append(l).Append(vbCrLf)
            Next
            ' The whole file is rewritten, and every line, including the last, ends in CRLF.
            File.WriteAllText(PI_FileNm, sb.ToString, enc)
            Return 0
        Catch ex As Exception
            m_errCom05 = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>INI ファイルを行の一覧で読む（enc に文字コードを返す）</summary>
    Private Function ReadIniLines(ByVal path As String, ByRef enc As Encoding) As List(Of String)
        Dim result As New List(Of String)
        ' The third argument turns on BOM detection. Without a BOM, IniEncoding is used.
        Using sr As New StreamReader(path, IniEncoding, True)
            Dim line As String = sr.ReadLine()
            Do While line IsNot Nothing
                result.Add(line)
                line = sr.ReadLine()
            Loop
            ' CurrentEncoding is read only after the reads, because it shows the BOM-detected
            ' encoding only once reading has begun.
            enc = sr.CurrentEncoding
        End Using
        Return result
    End Function

    Private Function UnQuote(ByVal v As String) As String
        ' Strips one matching pair of double or single quotes. A lone quote character (length 1)
        ' and mismatched quotes are left as they are.
        If v.Length >= 2 AndAlso ((v.StartsWith("""") AndAlso v.EndsWith("""")) OrElse (v.StartsWith("'") AndAlso v.EndsWith("'"))) Then
            Return v.Substring(1, v.Length - 2)
        End If
        Return v
    End Function

    ''' <summary>
    ''' フォルダ名とファイル名からフルパスを作る
    ''' </summary>
    ''' <returns>0=正常、負数=異常</returns>
    Public Function Com05_PathBuild(ByVal PI_DirNm As String, ByVal PI_FileNm As String, ByRef PO_FullPath As String) As Integer
        m_errCom05 = ""
        PO_FullPath = ""
        Try
            Dim d As String = If(PI_DirNm, "").Trim
            Dim f As String = If(PI_FileNm, "").Trim
            If d = "" AndAlso f = "" Then
                m_errCom05 = "フォルダ名とファイル名が指定されていません。"
                Return -1
            End If
            If d = "" Then
                PO_FullPath = f
            ElseIf f = "" Then
                PO_FullPath = d
            Else
                ' Exactly one separator is kept at the join. "C:\data\" with "\a.txt" drops one of
                ' them, "C:\data" with "a.txt" inserts DirectorySeparatorChar, and "\" and "/" are
                ' treated alike.
                Dim dEnd As Boolean = d.EndsWith("\") OrElse d.EndsWith("/")
                Dim fTop As Boolean = f.StartsWith("\") OrElse f.StartsWith("/")
                If dEnd AndAlso fTop Then
                    PO_FullPath = d & f.Substring(1)
                ElseIf dEnd OrElse fTop Then
                    PO_FullPath = d & f
                Else
                    PO_FullPath = d & Path.DirectorySeparatorChar & f
                End If
            End If
            Return 0
        Catch ex As Exception
            m_errCom05 = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' フルパスをフォルダ名とファイル名に分ける（フォルダ名の末尾に区切り文字は付けない）
    ''' </summary>
    ''' <returns>0=正常、負数=異常</returns>
    Public Function Com05_PathSeparate(ByVal PI_FullPath As String, ByRef PO_DirNm As String, ByRef PO_FileNm As String) As Integer
        m_errCom05 = ""
        PO_DirNm = ""
        PO_FileNm = ""
        Try
            Dim s As String = If(PI_FullPath, "").Trim
            If s = "" Then
                m_errCom05 = "パスが指定されていません。"
                Return -1
            End If
            ' The last "\" or "/" splits the path. "C:\data\a.txt" gives "C:\data" and "a.txt",
            ' and a trailing separator gives an empty file name.
            Dim p As Integer = Math.Max(s.LastIndexOf("\"c), s.LastIndexOf("/"c))
            If p < 0 Then
                PO_FileNm = s
            Else
                ' When the separator is at the root, e.g. "C:\a.txt" (p = 2, "C:") or "/a.txt" (p
                ' = 0, ""), the separator is kept so that the folder still names the root.
                PO_DirNm = s.Substring(0, p)
                ' ルート（"C:\" や "/"）は区切り文字ごと残す
                If PO_DirNm = "" OrElse PO_DirNm.EndsWith(":") Then PO_DirNm = s.Substring(0, p + 1)
                PO_FileNm = s.Substring(p + 1)
            End If
            Return 0
        Catch ex As Exception
            m_errCom05 = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ファイルの存在チェック
    ''' </summary>
    ''' <param name="PI_MsgFl">呼び出し側は常に False（結果の内容は m_errCom05 に返す）</param>
    ''' <returns>0=フォルダ・ファイル有り、-1=フォルダ無し、-2=フォルダ有りファイル無し、-9=それ以外</returns>
    Public Function Com05_CheckFileExist(ByVal PI_FullPath As String, Optional ByVal PI_MsgFl As Boolean = False) As Integer
        m_errCom05 = ""
        Dim rtn As Integer = -9
        Try
            ' Blank input leaves rtn at -9, with only a message.
            If PI_FullPath Is Nothing OrElse PI_FullPath.Trim = "" Then
                m_errCom05 = "ファイル名が指定されていません。"
            ElseIf File.Exists(PI_FullPath) Then
                rtn = 0
            Else
                Dim dirNm As String = ""
                Dim fileNm As String = ""
                ' The message is set after this call, because Com05_PathSeparate clears m_errCom05
                ' on entry.
                Com05_PathSeparate(PI_FullPath, dirNm, fileNm)
                ' A bare file name has no folder part, so dirNm is "" and the result is -2 (file
                ' missing), not -1.
                If dirNm <> "" AndAlso Not Directory.Exists(dirNm) Then
                    rtn = -1
                    m_errCom05 = "フォルダがありません。(" & dirNm & ")"
                Else
                    rtn = -2
                    m_errCom05 = "ファイルがありません。(" & PI_FullPath & ")"
                End If
            End If
        Catch ex As Exception
            m_errCom05 = ex.Message
            rtn = -9
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' フォルダの存在チェック
    ''' </summary>
    ''' <param name="PI_MsgFl">呼び出し側は常に False（結果の内容は m_errCom05 に返す）</param>
    ''' <returns>0=フォルダ有り、-1=フォルダ無し、-9=それ以外（m_errCom05 に内容）</returns>
    Public Function Com05_CheckFolderExist(ByVal PI_DirNm As String, Optional ByVal PI_MsgFl As Boolean = False) As Integer
        m_errCom05 = ""
        Dim rtn As Integer = -9
        Try
            If PI_DirNm Is Nothing OrElse PI_DirNm.Trim = "" Then
                m_errCom05 = "フォルダ名が指定されていません。"
            ElseIf Directory.Exists(PI_DirNm) Then
                rtn = 0
            Else
                rtn = -1
                m_errCom05 = "フォルダがありません。(" & PI_DirNm & ")"
            End If
        Catch ex As Exception
            m_errCom05 = ex.Message
            rtn = -9
        End Try
        Return rtn
    End Function
End Module
