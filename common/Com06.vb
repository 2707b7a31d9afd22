' Converts between the stored eight-digit date, its month-end "99" form and display forms. It also
' escapes text for SQL literals, formats amounts, and measures or cuts strings by Shift-JIS byte
' count. DigitsOf first normalises slashed or dashed input to plain digits, and Com06_99toDD turns
' a "99" day into the real last day, so ToYMDFormat and Com06_AlphaDayFmt accept all of these
' forms. The formatting helpers check with IsAllDigits or TryParseExact and return non-date text
' unchanged, while Com06_ToDate throws instead. Parsing and formatting go through the invariant
' culture in m_inv, and byte counts go through SjisEncoding.
Option Explicit On

Imports System.Globalization
Imports System.Text

''' <summary>
''' 日付・文字列・SQL 文字列の共通処理
''' 日付は業務データの形 "yyyyMMdd"（締日の末日は日を 99 にした "yyyyMM99"）と
''' 表示の形 "yyyy/MM/dd" の間で変換する。バイト数は Shift-JIS で数える。
''' </summary>
Public Module Com06

    ''' <summary>Com06_StrCut の切り出し方向：左から（左詰め）</summary>
    Public Const CONST_STR_KUGIRI_LEFT As String = "L"

    ''' <summary>ToYMDFormat の出力形式</summary>
    Public Enum FORMAT_DATE_TYPE As Integer
        ''' <summary>yyyy/MM/dd</summary>
        SLASH_YMD = 0
        ''' <summary>yyyy/M/d（ゼロ埋めなし）</summary>
        SLASH_YMD_N = 1
        ''' <summary>yyyy年MM月dd日</summary>
        JP_YMD = 2
        ''' <summary>yyyy年MM月</summary>
        JP_YM = 3
        ''' <summary>MM月dd日</summary>
        JP_MD = 4
        ''' <summary>MM.dd</summary>
        DOT_MD = 5
    End Enum

    ''' <summary>Com06_ToDate に渡す文字列の形式</summary>
    Public Enum DATESTR_TYPE As Integer
        ''' <summary>yyyyMMdd</summary>
        YMD = 0
        ''' <summary>yyyy/MM/dd</summary>
        SLASH_YMD = 1
        ''' <summary>どちらでも</summary>
        ALL = 2
    End Enum

    ''' <summary>
    ''' With the invariant culture, "/" in a format is a literal slash and "MMM" gives English month
    ''' abbreviations, whatever the OS culture is.
    ''' </summary>
    Private ReadOnly m_inv As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>Shift-JIS（使えなければ UTF-8）</summary>
    Private ReadOnly Property SjisEncoding() As Encoding
        Get
            Try
                ' With the UTF-8 fallback, each Japanese character counts as 3 bytes instead of 2,
                ' so byte lengths and cuts change.
                Return Encoding.GetEncoding(932)
            Catch ex As Exception
                Return Encoding.UTF8
            End Try
        End Get
    End Property

    ''' <summary>
    ''' SQL の文字列リテラル '…' の中に入れる値にする（' を '' にする）。
    ''' PI_Like=True のときは LIKE のワイルドカード文字 [ % _ も文字として扱うようにする。
    ''' </summary>
    Public Function Com06_ForSql(ByVal PI_Str As String, Optional ByVal PI_Like As Boolean = False) As String
        If PI_Str Is Nothing Then Return ""
        ' Doubling each quote keeps the value inside one literal; for example, a'b becomes a''b.
        Dim s As String = PI_Str.Replace("'", "''")
        If PI_Like Then
            ' "[" is escaped first, so the brackets added for "%" and "_" are not escaped again:
            ' "5%_a[" becomes "5[%][_]a[[]".
            s = s.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        End If
        Return s
    End Function

    ''' <summary>数字だけを取り出す（"yyyy/MM/dd" → "yyyyMMdd"）</summary>
    Private Function DigitsOf(ByVal PI_Str As String) As String
        If PI_Str Is Nothing Then Return ""
        Dim t As String = PI_Str.Trim
        ' Each part after the first is padded to two digits, so "yyyy/1/5" gives "yyyy0105" and
        ' "yyyy/M" gives "yyyyMM". Other text only loses its outer spaces, and callers check the
        ' result with IsAllDigits.
        If t.Contains("/") OrElse t.Contains("-") Then
            Dim parts() As String = t.Split(New Char() {"/"c, "-"c})
            If parts.Length >= 2 Then
                Dim sb As New StringBuilder(parts(0).Trim)
                For i As Integer = 1 To parts.Length - 1
                    sb.Append(parts(i).Trim.PadLeft(2, "0"c))
                Next
                Return sb.ToString
            End If
        End If
        Return t
    End Function

    ''' <summary>
    ''' "yyyyMMdd" を "yyyy/MM/dd"、"yyyyMM" を "yyyy/MM" にする。
    ''' 既に区切りのある値や、それ以外の値はそのまま返す。
    ''' </summary>
    Public Function Com06_DayFmt(ByVal PI_Ymd As String) As String
        If PI_Ymd Is Nothing Then Return ""
        Dim t As String = PI_Ymd.Trim
        ' DigitsOf is not used here, so input that already has separators fails the digit check
        ' and comes back as it is.
        If Not IsAllDigits(t) Then Return t
        Select Case t.Length
            Case 8
                Return t.Substring(0, 4) & "/" & t.Substring(4, 2) & "/" & t.Substring(6, 2)
            Case 6
                Return t.Substring(0, 4) & "/" & t.Substring(4, 2)
            Case Else
                Return t
        End Select
    End Function

    ''' <summary>
    ''' "yyyyMMdd" を "yyyy年MM月dd日"、"yyyyMM" を "yyyy年MM月" にする（区切りのある値も可）。
    ''' </summary>
    Public Function Com06_DayFmt2(ByVal PI_Ymd As String) As String
        ' Unlike Com06_DayFmt, slashed input is normalised first. Anything that is not 6 or 8
        ' digits falls back to the trimmed original.
        Dim t As String = DigitsOf(PI_Ymd)
        If Not IsAllDigits(t) Then Return If(PI_Ymd, "").Trim
        Select Case t.Length
            Case 8
                Return t.Substring(0, 4) & "年" & t.Substring(4, 2) & "月" & t.Substring(6, 2) & "日"
            Case 6
                Return t.Substring(0, 4) & "年" & t.Substring(4, 2) & "月"
            Case Else
                Return If(PI_Ymd, "").Trim
        End Select
    End Function

    ''' <summary>
    ''' 日が 99（末日締め）の "yyyyMM99" をその月の末日 "yyyyMMdd" にする。
    ''' それ以外の日付は "yyyyMMdd" にして返す。空なら空。
    ''' </summary>
    Public Function Com06_99toDD(ByVal PI_Ymd As String) As String
        Dim t As String = DigitsOf(PI_Ymd)
        If t.Length <> 8 OrElse Not IsAllDigits(t) Then Return t
        ' Only a "99" day is rewritten. For a February, Date.DaysInMonth gives "28" or "29"
        ' according to the leap year.
        If t.Substring(6, 2) = "99" Then
            Dim y As Integer = CInt(t.Substring(0, 4))
            Dim m As Integer = CInt(t.Substring(4, 2))
            ' Date.DaysInMonth throws for a year below 1 or a month outside 1 to 12, so such
            ' values are returned unconverted.
            If y < 1 OrElse m < 1 OrElse m > 12 Then Return t
            Return t.Substring(0, 6) & Date.DaysInMonth(y, m).ToString("00")
        End If
        Return t
    End Function

    ''' <summary>
    ''' 月の末日の日付を "yyyyMM99" にする。それ以外の日付は "yyyyMMdd" にして返す。空なら空。
    ''' </summary>
    Public Function Com06_DDto99(ByVal PI_Ymd As String) As String
        Dim t As String = DigitsOf(PI_Ymd)
        If t.Length <> 8 OrElse Not IsAllDigits(t) Then Return t
        Dim y As Integer = CInt(t.Substring(0, 4))
        Dim m As Integer = CInt(t.Substring(4, 2))
        Dim d As Integer = CInt(t.Substring(6, 2))
        If y < 1 OrElse m < 1 OrElse m > 12 Then Return t
        ' This is the inverse of Com06_99toDD. "yyyy0430" becomes "yyyy0499", while "yyyy0429"
        ' stays as it is.
        If d = Date.DaysInMonth(y, m) Then Return t.Substring(0, 6) & "99"
        Return t
    End Function

    ''' <summary>
    ''' 日付文字列を Date にする。形式が合わなければ例外。
    ''' </summary>
    Public Function Com06_ToDate(ByVal PI_Ymd As String, ByVal PI_Type As DATESTR_TYPE) As Date
        Dim t As String = If(PI_Ymd, "").Trim
        Select Case PI_Type
            ' Each case throws FormatException when no listed pattern fits. Only the ALL case
            ' keeps a time of day.
            Case DATESTR_TYPE.YMD
                ' 021 の販売年度追加は yyyyMMdd を "yyyy/MM/dd" に組み直して渡す
                Return Date.ParseExact(t, New String() {"yyyyMMdd", "yyyy/MM/dd"}, m_inv, DateTimeStyles.None)
            Case DATESTR_TYPE.SLASH_YMD
                Return Date.ParseExact(t, New String() {"yyyy/MM/dd", "yyyy/M/d"}, m_inv, DateTimeStyles.None)
            Case Else
                ' a date and time ("yyyy/MM/dd HH:mm:ss" from GetSvrTime) keeps its time
                Dim dtTime As Date
                ' The date-time patterns are tried first so that a time is kept. Otherwise the
                ' digits-only date is parsed, and its time is midnight.
                If Date.TryParseExact(t, New String() {"yyyy/MM/dd HH:mm:ss", "yyyyMMddHHmmss"}, m_inv, DateTimeStyles.None, dtTime) Then Return dtTime
                Return Date.ParseExact(DigitsOf(t), "yyyyMMdd", m_inv)
        End Select
    End Function

    ''' <summary>
    ''' "yyyyMMdd" が正しい日付かどうか
    ''' </summary>
    ''' <returns>0=正しい、-1=正しくない</returns>
    Public Function Com06_CheckYmd(ByVal PI_Ymd As String) As Integer
        Dim t As String = If(PI_Ymd, "").Trim
        Dim dt As Date
        ' The length and digit checks come first, so inputs such as " 1234567" or signed numbers
        ' never reach the parser.
        If t.Length = 8 AndAlso IsAllDigits(t) AndAlso
           Date.TryParseExact(t, "yyyyMMdd", m_inv, DateTimeStyles.None, dt) Then
            Return 0
        End If
        Return -1
    End Function

    ''' <summary>
    ''' 日付文字列（"yyyyMMdd"、"yyyy/MM/dd"、日が 99 の末日締めも可）を指定の形式にする。
    ''' 日付でない値はそのまま返す。
    ''' </summary>
    Public Function ToYMDFormat(ByVal PI_Ymd As String, ByVal PI_Type As FORMAT_DATE_TYPE) As String
        ' Going through Com06_99toDD lets "yyyyMM99" format as the actual last day. An unknown
        ' PI_Type falls to the slash form.
        Dim t As String = Com06_99toDD(PI_Ymd)
        Dim dt As Date
        If Not Date.TryParseExact(t, "yyyyMMdd", m_inv, DateTimeStyles.None, dt) Then
            Return If(PI_Ymd, "").Trim
        End If
        Select Case PI_Type
            Case FORMAT_DATE_TYPE.SLASH_YMD_N
                Return dt.ToString("yyyy/M/d", m_inv)
            Case FORMAT_DATE_TYPE.JP_YMD
                Return dt.ToString("yyyy年MM月dd日", m_inv)
            Case FORMAT_DATE_TYPE.JP_YM
                Return dt.ToString("yyyy年MM月", m_inv)
            Case FORMAT_DATE_TYPE.JP_MD
                Return dt.ToString("MM月dd日", m_inv)
            Case FORMAT_DATE_TYPE.DOT_MD
                Return dt.ToString("MM.dd", m_inv)
            Case Else
                Return dt.ToString("yyyy/MM/dd", m_inv)
        End Select
    End Function

    ''' <summary>
    ''' 英語表記の日付（例 "May 27, 2011"）。PI_Format を渡せばその書式。空・日付でない値はそのまま。
    ''' </summary>
    Public Function Com06_AlphaDayFmt(ByVal PI_Ymd As String, Optional ByVal PI_Format As String = Nothing) As String
        Dim t As String = Com06_99toDD(PI_Ymd)
        Dim dt As Date
        If Not Date.TryParseExact(t, "yyyyMMdd", m_inv, DateTimeStyles.None, dt) Then
            Return If(PI_Ymd, "").Trim
        End If
        ' The default pattern gives, e.g., "May 27, 2011". A caller's format is also applied with
        ' the invariant culture.
        Return dt.ToString(If(String.IsNullOrEmpty(PI_Format), "MMM dd, yyyy", PI_Format), m_inv)
    End Function

    ''' <summary>曜日を "(月)" の形で返す</summary>
    Public Function GetWeekDay(ByVal PI_Date As Date) As String
        Dim names() As String = {"(日)", "(月)", "(火)", "(水)", "(木)", "(金)", "(土)"}
        ' DayOfWeek numbers Sunday as 0, which matches the order of the array.
        Return names(CInt(PI_Date.DayOfWeek))
    End Function

    ''' <summary>金額を 3 桁区切りの文字列にする（例 70000 → "70,000"）</summary>
    Public Function ToCurrency(ByVal PI_Kin As Decimal) As String
        ' The format shows no decimals, so the fraction is rounded to a whole number.
        Return PI_Kin.ToString("#,##0", m_inv)
    End Function

    ''' <summary>数字の文字列を 3 桁区切りにする。小数部は書かれた桁のまま（例 "1234.50" → "1,234.50"）</summary>
    Public Function ToCurrency(ByVal PI_Kin As String) As String
        ' Trace for "-1234.50": sign is "-", s is "1234.50", p is 4, and "01234" formats as
        ' "1,234", giving "-1,234.50". The "0" prefix lets ".5" become "0.5". Text that is not a
        ' number makes Decimal.Parse throw.
        Dim s As String = If(PI_Kin, "").Replace(",", "").Trim
        Dim sign As String = If(s.StartsWith("-"), "-", "")
        s = s.TrimStart("-"c)
        Dim p As Integer = If(s.IndexOf("."c) < 0, s.Length, s.IndexOf("."c))
        Return sign & ToCurrency(Decimal.Parse("0" & s.Substring(0, p), m_inv)) & s.Substring(p)
    End Function

    ''' <summary>Shift-JIS でのバイト数</summary>
    Public Function GetByteLength(ByVal PI_Str As String) As Integer
        If PI_Str Is Nothing Then Return 0
        Return SjisEncoding.GetByteCount(PI_Str)
    End Function

    ''' <summary>
    ''' 文字列を Shift-JIS のバイト数 PI_Len で左から切る。全角文字の途中では切らない。
    ''' PI_Pad=True のときは足りない分を半角スペースで埋めて PI_Len バイトにする（固定長レコード用）。
    ''' </summary>
    ''' <param name="PI_Kugiri">切り出し方向（CONST_STR_KUGIRI_LEFT）</param>
    Public Function Com06_StrCut(ByVal PI_Str As String, ByVal PI_Len As Integer, ByVal PI_Kugiri As String, Optional ByVal PI_Pad As Boolean = False) As String
        Dim s As String = If(PI_Str, "")
        Dim enc As Encoding = SjisEncoding
        Dim sb As New StringBuilder
        Dim bytes As Integer = 0
        ' Each character is measured on its own. The loop stops at the first character that would
        ' pass PI_Len, even if later characters are narrower. With PI_Len 5, "ab" and two-byte
        ' characters stop at 4 bytes, and padding then adds one space.
        For Each ch As Char In s
            Dim n As Integer = enc.GetByteCount(ch.ToString)
            If bytes + n > PI_Len Then Exit For
            sb.Append(ch)
            bytes += n
        Next
        ' With PI_Len of 0 or less, the result is "" and no padding is added.
        If PI_Pad AndAlso bytes < PI_Len Then sb.Append(" "c, PI_Len - bytes)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Shift-JIS のバイト位置で部分文字列を取り出す（開始位置は 1 から、長さはバイト数）。
    ''' 全角文字の途中にかかる文字は含めない。
    ''' </summary>
    Public Function Com06_SubStr(ByVal PI_Str As String, ByVal PI_Start As Integer, ByVal PI_Len As Integer) As String
        Dim s As String = If(PI_Str, "")
        Dim enc As Encoding = SjisEncoding
        Dim sb As New StringBuilder
        Dim pos As Integer = 1
        ' pos is the 1-based byte position of the current character, and last is the final byte
        ' that may be included.
        Dim last As Integer = PI_Start + PI_Len - 1
        For Each ch As Char In s
            Dim n As Integer = enc.GetByteCount(ch.ToString)
            If pos > last Then Exit For
            ' A character is kept only if all of its bytes lie in the range. For "aあb" with start
            ' 3 and length 2, "あ" spans bytes 2 to 3 and is dropped, so only "b" at byte 4 is
            ' returned.
            If pos >= PI_Start AndAlso pos + n - 1 <= last Then sb.Append(ch)
            pos += n
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' 全銀フォーマットで使える文字だけかどうか
    ''' （半角の 0-9 A-Z、半角カナ（小書きを除く）、ﾞ ﾟ、スペース、( ) - . / \ , ｢ ｣）
    ''' </summary>
    Public Function Com06_IsZenginString(ByVal PI_Str As String) As Boolean
        ' Nothing and "" count as valid. Lower-case letters and full-width characters fail.
        If PI_Str Is Nothing Then Return True
        Const C_KANA As String = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿﾀﾁﾂﾃﾄﾅﾆﾇﾈﾉﾊﾋﾌﾍﾎﾏﾐﾑﾒﾓﾔﾕﾖﾗﾘﾙﾚﾛﾜｦﾝﾞﾟ"
        Const C_SIGN As String = " ()-./\,｢｣"
        For Each ch As Char In PI_Str
            If ch >= "0"c AndAlso ch <= "9"c Then Continue For
            If ch >= "A"c AndAlso ch <= "Z"c Then Continue For
            If C_KANA.IndexOf(ch) >= 0 OrElse C_SIGN.IndexOf(ch) >= 0 Then Continue For
            Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' コードに使える文字だけかどうか（a～z、A～Z、0～9 と半角記号 + - $ % \ , .）
    ''' </summary>
    Public Function Com06_IsCdVal(ByVal PI_Str As String) As Boolean
        ' Nothing and "" count as valid. A space or any full-width character fails.
        If PI_Str Is Nothing Then Return True
        Const C_SIGN As String = "+-$%\,."
        For Each ch As Char In PI_Str
            If (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "A"c AndAlso ch <= "Z"c) OrElse (ch >= "0"c AndAlso ch <= "9"c) Then Continue For
            If C_SIGN.IndexOf(ch) >= 0 Then Continue For
            Return False
        Next
        Return True
    End Function

    Private Function IsAllDigits(ByVal s As String) As Boolean
        ' An empty string is not a number, so blank date input never passes the date conversions.
        If s Is Nothing OrElse s = "" Then Return False
        For Each ch As Char In s
            If ch < "0"c OrElse ch > "9"c Then Return False
        Next
        Return True
    End Function
End Module
