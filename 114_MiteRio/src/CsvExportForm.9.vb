' Writes invoice CSV files from a DataSet and supplies the lookups the export needs. A csvFormat
' holds an ordered list of csvItem entries. Seiqsyo_MakeCSVFile walks the rows of the seiqUriMei
' table and, for each item, picks the output text by matching fldEnmNo against enmFld_Seq, reading
' columns through getDrStr and getDrDec. Read_M23_KAISYU loads collection-method master rows into
' m_dtM23_KAISYU, which CalcKaisyuYmd then searches, so the load must run before any due-date
' calculation. Progress and cancellation go through the shared m_frmSyori form, and failures come
' back as a nonzero code plus a message in the ByRef error string.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Collections.Generic
Imports System.Globalization
Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nouhin is 0 and Seiqsyo takes 1 by implicit numbering.
    ''' </summary>
    Public Enum genmFK31_target
        Nouhin = 0
        Seiqsyo
    End Enum

    ''' <summary>
    ''' CSV出力項目の定義
    ''' </summary>
    Private Structure csvItem
        ''' <summary>
        ''' CSV出力項目の見出し
        ''' </summary>
        Dim koumokuNm As String

        ''' <summary>
        ''' CSV出力項目の内容
        ''' </summary>
        ''' <remarks>画面上で選択された項目名を格納する</remarks>
        Dim naiyouJpn As String

        ''' <summary>
        ''' CSV出力項目の設定文字
        ''' </summary>
        Dim koteiMoji As String

        ''' <summary>
        ''' フィールドの列挙型の名称
        ''' </summary>
        Dim fldEnmNm As String

        ''' <summary>
        ''' フィールドの列挙型の値
        ''' </summary>
        Dim fldEnmNo As Integer

        ''' <summary>
        ''' CSV出力項目を取得するためのSELECT句
        ''' </summary>
        Dim selectSQL As List(Of String)

        ''' <summary>
        ''' SELECT句の１つ目サブクエリに含まれるフィールドの別名、２つ目サブクエリに含まれる別名
        ''' </summary>
        Dim colNmSQL As List(Of String)

        ''' <summary>
        ''' Visual Basic structures cannot declare a parameterless constructor, so both List fields
        ''' stay Nothing until Initialize runs; call it before adding SQL fragments or column names.
        ''' The value -1 for fldEnmNo matches no enum member.
        ''' </summary>
        Public Sub Initialize()
            Me.koumokuNm = ""
            Me.naiyouJpn = ""
            Me.koteiMoji = ""
            Me.fldEnmNm = ""
            Me.fldEnmNo = -1
            Me.selectSQL = New List(Of String)
            Me.colNmSQL = New List(Of String)
        End Sub
    End Structure

    ''' <summary>
    ''' CSV書式の定義
    ''' </summary>
    Private Structure csvFormat
        ''' <summary>
        ''' CSV書式の名称
        ''' </summary>
        Dim formatNm As String

        ''' <summary>
        ''' CSV先頭行を出力する場合はTrue
        ''' </summary>
        Dim outKoumokuTitle As Boolean

        ''' <summary>
        ''' CSVファイルに書き出す項目リスト
        ''' </summary>
        ''' <remarks>List(Of csvItem)</remarks>
        Dim itemList As List(Of csvItem)

        ''' <summary>
        ''' Like csvItem, itemList is Nothing until this runs; outKoumokuTitle starts True, so a
        ''' header line is written unless it is switched off.
        ''' </summary>
        Public Sub Initialize()
            Me.formatNm = ""
            Me.outKoumokuTitle = True
            Me.itemList = New List(Of csvItem)
        End Sub
    End Structure

    ''' <summary>
    ''' 納品書CSVの出力項目
    ''' </summary>
    Private Enum DeliveryField As Integer
        ''' <summary>
        ''' The same item name can carry a different number here than in enmFld_Seq, e.g.
        ''' Seq_TokskCd is 15 here and 18 there, so a stored fldEnmNo must be read against the enum
        ''' of its document type.
        ''' </summary>
        Kotei = 0
        Renban_Den = 1
        TodayYmd = 2
        DenYmd_TokskCd = 3
        TokskCd_DenYmd = 4
        DenNo_TokskCd = 5
        TokskCd_DenNo = 6
        SumDen_Zeioff = 7
        SumDen_Zei = 8
        SumDen_ZeiKomi = 9
        SumDen_Zeioff_10 = 10
        SumDen_Zei_10 = 11
        SumDen_Zeioff_8kei = 12
        SumDen_Zei_8kei = 13
        SumDen_Zeioff_0 = 14
        Seq_TokskCd = 15
        Seq_TokskNm1 = 16
        Seq_TokskNm2 = 17
        Seq_TokskNm1_Seq_TokskNm2 = 18
        Seq_KeisyoNm = 19
        Seq_Postno = 20
        Seq_Adr1 = 21
        Seq_Adr2 = 22
        Seq_Adr1_Seq_Adr2 = 23
        Seq_Telno = 24
        Seq_Faxno = 25
        Seq_Mail = 26
        Seq_EigTntNm = 27
        Seq_Gotantou = 28
        Seq_Bikou1 = 29
        Seq_Bikou2 = 30
        Seq_Bikou3 = 31
        Seq_KaisyuYmd = 32
        Tok_TokskNm1 = 33
        Tok_TokskNm2 = 34
        Tok_TokskNm1_Tok_TokskNm2 = 35
        Tok_KeisyoNm = 36
        Tok_Postno = 37
        Tok_Adr1 = 38
        Tok_Adr2 = 39
        Tok_Adr1_Tok_Adr2 = 40
        Tok_Telno = 41
        Tok_Faxno = 42
        Tok_Mail = 43
        Tok_EigTntNm = 44
        Tok_Gotantou = 45
        Tok_Bikou1 = 46
        Tok_Bikou2 = 47
        Tok_Bikou3 = 48
        UriHd_DenYmd = 49
        UriHd_SimeYmd = 50
        UriHd_HaitYmd = 51
        UriHd_DenNo = 52
        UriHd_TokskCd = 53
        UriHd_TokskNm1 = 54
        UriHd_TokskNm2 = 55
        UriHd_TokskNm1_UriHd_TokskNm2 = 56
        UriHd_Gotantou = 57
        UriHd_TokskTno = 58
        UriHd_TanNm = 59
        UriHd_Kenmei = 60
        UriHd_NounyuCd = 61
        UriHd_NounyuNm1 = 62
        UriHd_NounyuNm2 = 63
        UriHd_NounyuNm1_UriHd_NounyuNm2 = 64
        UriHd_Postno = 65
        UriHd_Adr1 = 66
        UriHd_Adr2 = 67
        UriHd_Adr1_UriHd_Adr2 = 68
        UriHd_TekiCd = 69
        UriHd_TekiNm1 = 70
        UriHd_TekiNm2 = 71
        UriHd_Memo = 72
        UriBd_HinCd = 73
        UriBd_HinNm = 74
        UriBd_Kikaku = 75
        UriBd_KazeiRm = 76
        UriBd_Zeirit = 77
        UriBd_KazeiRm_Zeirit = 78
        UriBd_Sur = 79
        UriBd_TaniNm = 80
        UriBd_Tanka = 81
        UriBd_Zeioff = 82
        UriBd_ZeiKomi = 83
        UriBd_Bikou = 84
        UriBd_CheckMk = 85
        UriBd_Zeioff_10 = 86
        UriBd_Zeioff_8kei = 87
        UriBd_Zeioff_0 = 88
    End Enum

    ''' <summary>
    ''' 請求書CSVの出力項目
    ''' </summary>
    Private Enum enmFld_Seq As Integer
        ''' <summary>
        ''' Seiqsyo_MakeCSVFile matches fldEnmNo against these values; Renban_Seq and UriBd_ZeiKomi
        ''' are also used by their names as DataRow column names, so renaming those members changes
        ''' which column is read.
        ''' </summary>
        Kotei = 0
        Renban_Seq = 1
        TodayYmd = 2
        SimeYmd_SeqskCd = 3
        SeqskCd_SimeYmd = 4
        SimeYmd = 5
        SumSeq_Zenzan = 6
        SumSeq_KonNykin = 7
        SumSeq_Sasihiki = 8
        SumSeq_KonUriZeioff = 9
        SumSeq_KonUriZei = 10
        SumSeq_KonUriZeikomi = 11
        SumSeq_KonZan = 12
        SumSeq_Zeioff_10 = 13
        SumSeq_Zei_10 = 14
        SumSeq_Zeioff_8kei = 15
        SumSeq_Zei_8kei = 16
        SumSeq_Zeioff_0 = 17
        Seq_TokskCd = 18
        Seq_TokskNm1 = 19
        Seq_TokskNm2 = 20
        Seq_TokskNm1_Seq_TokskNm2 = 21
        Seq_KeisyoNm = 22
        Seq_Postno = 23
        Seq_Adr1 = 24
        Seq_Adr2 = 25
        Seq_Adr1_Seq_Adr2 = 26
        Seq_Telno = 27
        Seq_Faxno = 28
        Seq_Mail = 29
        Seq_EigTntNm = 30
        Seq_Gotantou = 31
        Seq_Bikou1 = 32
        Seq_Bikou2 = 33
        Seq_Bikou3 = 34
        Seq_KaisyuYmd = 35
        Tok_TokskNm1 = 36
        Tok_TokskNm2 = 37
        Tok_TokskNm1_Tok_TokskNm2 = 38
        Tok_KeisyoNm = 39
        Tok_Postno = 40
        Tok_Adr1 = 41
        Tok_Adr2 = 42
        Tok_Adr1_Tok_Adr2 = 43
        Tok_Telno = 44
        Tok_Faxno = 45
        Tok_Mail = 46
        Tok_EigTntNm = 47
        Tok_Gotantou = 48
        Tok_Bikou1 = 49
        Tok_Bikou2 = 50
        Tok_Bikou3 = 51
        UriHd_DenYmd = 52
        UriHd_HaitYmd = 53
        UriHd_DenNo = 54
        UriHd_TokskCd = 55
        UriHd_TokskNm1 = 56
        UriHd_TokskNm2 = 57
        UriHd_TokskNm1_UriHd_TokskNm2 = 58
        UriHd_Gotantou = 59
        UriHd_TokskTno = 60
        UriHd_TanNm = 61
        UriHd_Kenmei = 62
        UriHd_NounyuCd = 63
        UriHd_NounyuNm1 = 64
        UriHd_NounyuNm2 = 65
        UriHd_NounyuNm1_UriHd_NounyuNm2 = 66
        UriHd_Postno = 67
        UriHd_Adr1 = 68
        UriHd_Adr2 = 69
        UriHd_Adr1_UriHd_Adr2 = 70
        UriHd_TekiCd = 71
        UriHd_TekiNm1 = 72
        UriHd_TekiNm2 = 73
        UriHd_Memo = 74
        UriBd_HinCd = 75
        UriBd_HinNm = 76
        UriBd_Kikaku = 77
        UriBd_KazeiRm = 78
        UriBd_Zeirit = 79
        UriBd_KazeiRm_Zeirit = 80
        UriBd_Sur = 81
        UriBd_TaniNm = 82
        UriBd_Tanka = 83
        UriBd_Zeioff = 84
        UriBd_ZeiKomi = 85
        UriBd_Bikou = 86
        UriBd_CheckMk = 87
        UriBd_Zeioff_10 = 88
        UriBd_Zeioff_8kei = 89
        UriBd_Zeioff_0 = 90
    End Enum

    ''' <summary>
    ''' スプレッドの列
    ''' </summary>
    Private Enum enmSpdCol As Integer
        ''' <summary>
        ''' Column indexes 0 to 2 of the spread grid.
        ''' </summary>
        KoumokuNm = 0
        Naiyou = 1
        Koteimoji = 2
    End Enum


    ''' <summary>
    ''' 請求書CSVデータを出力する
    ''' </summary>
    ''' <param name="PI_format">CSV出力書式</param>
    ''' <param name="PO_ds">出力対象のデータ</param>
    ''' <param name="PI_FilePath">CSV出力先のパスとファイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納用</param>
    ''' <returns>0:成功 その他：失敗</returns>
    Private Function Seiqsyo_MakeCSVFile( _
                    ByRef PI_format As csvFormat _
                    , ByRef PO_ds As DataSet _
                    , ByVal PI_FilePath As String _
                    , ByRef PO_ErrMsg As String) As Integer

        Dim aryWkStr As String
        Dim row As DataRow

        ' Stays -255 unless the row loop finishes, so both an exception and a cancel return it.
        Dim intRtn As Integer = -255
        Dim wkStr As String = ""

        Try
            PO_ErrMsg = ""

            ' The DataSet must contain a table named seiqUriMei; each of its rows becomes one CSV
            ' line.
            Dim dt As DataTable = PO_ds.Tables("seiqUriMei")
            ' The progress display is sized by the row count, matching the CountUp(1) done after
            ' each written line.
            m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)


            ' False overwrites any existing file, written in Shift_JIS. The Using block closes the
            ' writer even when Exit Try or an exception leaves early, so lines already written
            ' stay in the file.
            Using fs As New System.IO.StreamWriter( _
                        PI_FilePath _
                        , False _
                        , System.Text.Encoding.GetEncoding("shift_jis"))

                '2016/12/26 CSV出力内容にタイトルを含めるかどうかを追加する

                If PI_format.outKoumokuTitle = True Then
                    'ヘッダー部
                    For i As Integer = 0 To PI_format.itemList.Count - 1
                        ' The header joins each item's koumokuNm with commas, in the same order as
                        ' the detail fields.
                        Dim itemData As csvItem = PI_format.itemList(i)
                        If i <> 0 Then
                            wkStr = wkStr & ","
                        End If
                        wkStr = wkStr & itemData.koumokuNm
                    Next
                    fs.WriteLine(wkStr)
                End If

                '明細部
                For rowCnt As Integer = 0 To dt.Rows.Count - 1

                    row = dt.Rows(rowCnt)
                    ' Reset for every row; the header text has already been written.
                    wkStr = ""

                    For i As Integer = 0 To PI_format.itemList.Count - 1
                        Dim itemData As csvItem = PI_format.itemList(i)
                        ' A comma goes before every field except the first, so a format with N
                        ' items yields N-1 commas per line.
                        If i <> 0 Then
                            wkStr = wkStr & ","
                        End If

                        Select Case itemData.fldEnmNo
                            Case enmFld_Seq.Kotei
                                ' Fixed items emit koteiMoji as entered, without reading the row.
                                wkStr = wkStr & itemData.koteiMoji

                            Case enmFld_Seq.Renban_Seq
                                ' The enum member name "Renban_Seq" is itself the column name read
                                ' from the row.
                                wkStr = wkStr & getDrStr(enmFld_Seq.Renban_Seq.ToString, row)

                            Case enmFld_Seq.TodayYmd
                                ' Every row gets the current date of the export run, formatted
                                ' with the invariant culture so the separators are slashes
                                ' whatever the regional settings.
                                wkStr = wkStr & Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) 'データの書き出し日からシステム日付(today)

                            Case enmFld_Seq.SimeYmd_SeqskCd, enmFld_Seq.SeqskCd_SimeYmd
                                ' Both orders share this branch; the order comes from colNmSQL,
                                ' and the two trimmed values are joined with no separator. CStr
                                ' fails on DBNull, so both columns must be non-null here.
                                wkStr = wkStr & _
                                        CStr(row(itemData.colNmSQL(0))).Trim & _
                                        CStr(row(itemData.colNmSQL(1))).Trim

                            Case enmFld_Seq.UriBd_ZeiKomi
                                wkStr = wkStr & getDrStr(enmFld_Seq.UriBd_ZeiKomi.ToString, row)

                            Case enmFld_Seq.UriBd_Zeioff_10
                                ' The amount goes into this column only when the line's rate is
                                ' 10; a line at rate 8 writes "0" here and its amount under
                                ' UriBd_Zeioff_8kei if KAZEI_CD is "A3".
                                If getDrDec("MEI_ZEIRIT", row) = 10 Then
                                    wkStr = wkStr & getDrStr(itemData.colNmSQL(0), row)
                                Else
                                    wkStr = wkStr & "0"
                                End If

                            Case enmFld_Seq.UriBd_Zeioff_8kei
                                ' Both conditions must hold; a rate-8 line with any other KAZEI_CD
                                ' writes "0".
                                If getDrDec("MEI_ZEIRIT", row) = 8 AndAlso getDrStr("KAZEI_CD", row) = "A3" Then
                                    wkStr = wkStr & getDrStr(itemData.colNmSQL(0), row)
                                Else
                                    wkStr = wkStr & "0"
                                End If

                            Case enmFld_Seq.UriBd_Zeioff_0
                                ' A null MEI_ZEIRIT reads as 0 through getDrDec, so such a row
                                ' lands in the zero-rate column.
                                If getDrDec("MEI_ZEIRIT", row) = 0 Then
                                    wkStr = wkStr & getDrStr(itemData.colNmSQL(0), row)
                                Else
                                    wkStr = wkStr & "0"
                                End If

                            Case enmFld_Seq.UriBd_KazeiRm_Zeirit
                                ' A null or empty KAZEI_CD (getDrStr maps DBNull to "") leaves the
                                ' field empty; otherwise the two columns are joined by one space.
                                If getDrStr("KAZEI_CD", row) = "" Then
                                    wkStr = wkStr & ""
                                Else
                                    wkStr = wkStr & getDrStr(itemData.colNmSQL(0), row) & " " & getDrStr(itemData.colNmSQL(1), row)
                                End If

                            Case Else
                                ' Line breaks are removed so a multi-line text value cannot split
                                ' one CSV record across lines.
                                aryWkStr = getDrStr(itemData.colNmSQL(0), row).Replace(vbCrLf, "")
                                Select Case itemData.colNmSQL(0)
                                    ' Eight-digit YYYYMMDD values become YYYY/MM/DD; a blank value
                                    ' is left as is, while a non-blank value shorter than eight
                                    ' characters throws in Substring and ends the export through
                                    ' the Catch.
                                    Case "DEN_YMD", "HAIT_YMD", "KAISYU_YMD", "SIME_YMD"
                                        If aryWkStr.Trim() <> "" Then
                                            aryWkStr = aryWkStr.Substring(0, 4) & "/" & aryWkStr.Substring(4, 2) & "/" & aryWkStr.Substring(6, 2)
                                        End If
                                End Select

                                ' One column gives the value alone; two or more give the first and
                                ' second separated by a space, and entries past index 1 are not
                                ' read.
                                Select Case itemData.colNmSQL.Count()
                                    Case 1
                                        wkStr = wkStr & aryWkStr
                                    Case Else
                                        Dim wkStr1 As String
                                        wkStr1 = getDrStr(itemData.colNmSQL(1), row).Replace(vbCrLf, "")
                                        If wkStr1.Trim() <> "" Then
                                            Select Case itemData.colNmSQL(1)
                                                Case "DEN_YMD", "HAIT_YMD"
                                                    wkStr1 = wkStr1.Substring(0, 4) & "/" & wkStr1.Substring(4, 2) & "/" & wkStr1.Substring(6, 2)
                                                Case "SIME_YMD"
                                                    ' For SIME_YMD the value passes through
                                                    ' Com06.Com06_99toDD before slicing, which DEN_YMD
                                                    ' and HAIT_YMD skip.
                                                    wkStr1 = Com06.Com06_99toDD(wkStr1)
                                                    wkStr1 = wkStr1.Substring(0, 4) & "/" & wkStr1.Substring(4, 2) & "/" & wkStr1.Substring(6, 2)
                                            End Select
                                        End If

                                        wkStr = wkStr & aryWkStr & " " & wkStr1
                                End Select
                        End Select
                    Next
                    fs.WriteLine(wkStr)

                    m_frmSyori.CountUp(1)

                    ' DoEvents lets the progress form repaint and register a cancel click between
                    ' rows.
                    System.Windows.Forms.Application.DoEvents()

                    ' A cancel stops after the current line is written; Exit Try skips intRtn = 0,
                    ' so the caller gets -255 together with this message.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

            End Using

            intRtn = 0


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' function after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = _
                    ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' データロウから値を取得する
    ''' </summary>
    ''' <param name="PI_KoumokuNm">取得対象項目名</param>
    ''' <param name="PI_dr">データロウ</param>
    Private Function getDrStr(ByVal PI_KoumokuNm As String, ByRef PI_dr As DataRow) As String
        ' DBNull gives an empty string and other values are trimmed; a column name absent from the
        ' row's table throws.
        getDrStr = ""
        If Not IsDBNull(PI_dr(PI_KoumokuNm)) Then
            getDrStr = CStr(PI_dr(PI_KoumokuNm)).Trim
        End If
    End Function

    ''' <summary>
    ''' データロウから数値を取得する
    ''' </summary>
    ''' <param name="PI_KoumokuNm">取得対象項目名</param>
    ''' <param name="PI_dr">データロウ</param>
    Private Function getDrDec(ByVal PI_KoumokuNm As String, ByRef PI_dr As DataRow) As Decimal

        ' DBNull reads as 0; a value CDec cannot convert throws.
        getDrDec = 0D
        If Not IsDBNull(PI_dr(PI_KoumokuNm)) Then
            getDrDec = CDec(PI_dr(PI_KoumokuNm))
        End If
    End Function


    ''' <summary>
    ''' M23_KAISYU(主キー:CODE)の読込を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納用</param>
    ''' <returns>0:成功 その他：失敗</returns>
    Private Function Read_M23_KAISYU(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim sql As New System.Text.StringBuilder
        Dim kotei_list As New List(Of String)

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            ' Only rows with LINE_NO 1 are loaded, so the lookup works from the _1 settings of
            ' each method code.
            sql.AppendLine("SELECT ")
            sql.AppendLine(" KAISYU_CD ")       '回収支払方法CD：CODE
            sql.AppendLine(" , KAISYU_NM ")     '回収支払方法名
            sql.AppendLine(" , KAISYU_MON_1 ")  '回収日
            sql.AppendLine(" , KAISYU_DAY_1 ")
            sql.AppendLine(" , KAISYU_SYU_FL_1 ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" M23_KAISYU AS M23 ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" M23.LINE_NO = 1 ")
            ' Single quotes in the company code are doubled so it stays one SQL string literal.
            sql.AppendLine(" AND M23.KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "' ")
            sql.AppendLine(" ORDER BY ")
            sql.AppendLine(" M23.KAISYU_CD ASC ")

            Dim ds As New DataSet
            ' A negative result from ExecuteAdapter counts as failure and leaves m_dtM23_KAISYU as
            ' it was.
            If FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "") < 0 Then
                PO_ErrMsg = "回収・支払方法マスタの読み込みに失敗しました"
                Exit Try
            End If
            ' CalcKaisyuYmd searches this table, so this load has to succeed before due dates are
            ' calculated.
            m_dtM23_KAISYU = ds.Tables(0)
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = _
                    ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 回収・支払方法コードと締日から回収・支払日を求める
    ''' </summary>
    ''' <param name="PI_SimeYmd">締日</param>
    ''' <param name="PI_KaisyuCd">回収支払方法CD</param>
    ''' <returns>回収支払方法CD進月加算後回収支払日</returns>
    Private Function CalcKaisyuYmd(ByVal PI_SimeYmd As String, ByVal PI_KaisyuCd As String) As String

        CalcKaisyuYmd = ""
        Dim dtRows() As DataRow
        Dim dd As DateTime
        Dim wYmd As String

        ' Quotes are doubled for the DataTable filter expression; if several rows match, only the
        ' first is used.
        dtRows = m_dtM23_KAISYU.Select("KAISYU_CD = '" & PI_KaisyuCd.Trim().Replace("'", "''") & "'")
        ' An unknown method code or a blank closing date returns the empty string set above.
        If dtRows.Length = 0 Then
            Exit Function
        End If

        If PI_SimeYmd.Trim() = "" Then
            Exit Function
        End If

        '締日を日付に変換
        dd = Com06.Com06_ToDate(Com06.Com06_99toDD(PI_SimeYmd), Com06.DATESTR_TYPE.YMD)
        ' 支払（回収）日取得し、YYYYMMで取得
        dd = dd.AddMonths(CInt(dtRows(0).Item("KAISYU_MON_1")))

        ' Example: KAISYU_MON_1 = 2 with KAISYU_DAY_1 = 0 gives the yyyyMM two months after
        ' closing followed by characters 7 to 8 of the raw PI_SimeYmd; with KAISYU_DAY_1 = 5 it
        ' gives that yyyyMM followed by "05".
        If CInt(dtRows(0).Item("KAISYU_DAY_1")) = 0 Then
            '支払日算出
            wYmd = dd.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & _
            PI_SimeYmd.Substring(6, 2)
        Else
            wYmd = dd.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & _
            CInt(dtRows(0).Item("KAISYU_DAY_1")).ToString("00")
        End If
        ' The assembled yyyyMMdd passes through Com06.Com06_99toDD before it is returned.
        CalcKaisyuYmd = Com06.Com06_99toDD(wYmd)

    End Function

End Class
