' Tests the LOT stock import against one LOT product, ZL01. Import writes a Shift-JIS file with
' the heading line three times and then the data rows. It invokes the form's private SubF5Syori
' directly rather than pressing a key, and Lines reads back the ZL01 body rows. Cleanup first
' deletes headers, logs and lot rows by the DATA_NO of the ZL body rows, then the body rows and
' product tables, because the first group can only be found through those body rows. The
' constructor also points the log directory at the test directory so the error file can be found,
' and Cleanup restores it.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' 085 LOT在庫登録（F03）：タブ区切りの取込ファイル（1～3 行目は見出し、4 行目から 伝票日付・入庫日・入庫倉庫・商品・LOTNO・賞味期限・
''' 備考・備考2・数量・重量・原単価区分・単価）を取込（F5）すると、LOT 商品の入庫伝票を書き、ファイルを &lt;名前&gt;_bak.txt に変える。
''' LOT 商品で LOTNO が無い行は取り込まない。
''' 画面は Main と同じく New FRM_F03_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999 で、商品はコード ZL で始まる行を作り、書いた入出庫伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class F03Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Read by the field initializer, before the constructor overwrites the global.
    ''' </summary>
    Private ReadOnly m_savedLogDir As String = FK01.gstrMyLogDirNm

    Public Sub New()
        MyBase.New("F03", C_KAI)
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrMyLogDirNm = m_dir
        ' LOT_FL 1 makes ZL01 a LOT product, so an import row for it needs a LOTNO.
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,ZAIKO_YOUHI,LOT_FL,SOUKO_CD,CNTER,TRK_YMD,MNT_YMD", "ZL01", "品ZL01", "ZL01", 1, 1, "0001", 0, Date.Now, Date.Now)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' @p0 is always the company code; the values become @p1, @p2 and so on in the order of
        ' PI_Cols, so the two counts must match.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' For example, three columns with three values give VALUES (@p0,@p1,@p2,@p3), where @p0
        ' fills KAISYA_CD.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        '基底のコンストラクタから呼ばれる 1 回目はまだ保存前
        If m_savedLogDir IsNot Nothing Then FK01.gstrMyLogDirNm = m_savedLogDir
        Dim kai As New SqlParameter("@kai", C_KAI)
        For Each tbl As String In New String() {"D41_NYUSYU_HD", "DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG", "R33_LOT"}
            ' These tables are found through the DATA_NO of ZL body rows, so they must be deleted
            ' while D42_NYUSYU_BD still holds those rows.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN (SELECT DATA_NO FROM D42_NYUSYU_BD WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZL%')", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"D42_NYUSYU_BD", "R31_SOUKO_HIN", "M52_HIN", "M53_SOUKO_HIN"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZL%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>見出し 3 行とデータ行のファイルを書いて取込（F5）する</summary>
    Private Function Import(ByVal ParamArray PI_Rows() As String) As List(Of String)
        Dim path As String = IO.Path.Combine(m_dir, "lot.txt")
        Dim head As String = String.Join(vbTab, "伝票日付", "入庫日", "入庫倉庫", "商品", "LOTNO", "賞味期限", "備考", "備考2", "数量", "重量", "原単価区分", "単価")
        ' Three heading lines come before the data rows, and every line, the last included, ends
        ' in CRLF.
        File.WriteAllText(path, head & vbCrLf & head & vbCrLf & head & vbCrLf & String.Join(vbCrLf, PI_Rows) & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Using f As New FRM_F03_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtFilePath").Text = path
            ' The private F5 routine is invoked directly; messages are collected while it runs.
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents())
        End Using
    End Function

    Private Shared Function Lines() As DataTable
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT LOT_NO, SELL_BY_YMD, SUR, TANKA, KIN FROM D42_NYUSYU_BD WHERE KAISYA_CD = @kai AND HIN_CD = 'ZL01'", ds, "D42",
                                     New SqlParameter("@kai", C_KAI))
        Return ds.Tables("D42")
    End Function

    <Fact>
    Public Sub F5_ImportsTheLotStockAsAnInSlip()
        Dim msgs As List(Of String) = Import(String.Join(vbTab, "20261210", "20261210", "0001", "ZL01", "ZLOT-A", "20270630", "", "", "12", "0", "P", "150"))
        ' The match is exact, including the CRLF inside the message.
        Assert.Contains("1件中1件を取込み、" & vbCrLf & "1伝票作成しました。", msgs)
        Dim d42 As DataTable = Lines()
        Assert.Equal(1, d42.Rows.Count)
        Dim r As DataRow = d42.Rows(0)
        Assert.Equal({"ZLOT-A", "20270630"}, {r("LOT_NO").ToString.Trim, r("SELL_BY_YMD").ToString.Trim})
        ' KIN is SUR × TANKA: 12 × 150 = 1800.
        Assert.Equal({12D, 150D, 1800D}, {CDec(r("SUR")), CDec(r("TANKA")), CDec(r("KIN"))})
        ' 取り込んだファイルは名前を変える（2 重取込を防ぐ）
        Assert.True(File.Exists(Path.Combine(m_dir, "lot_bak.txt")))
        Assert.False(File.Exists(Path.Combine(m_dir, "lot.txt")))
    End Sub

    <Fact>
    Public Sub F5_LotProductWithoutLotNo_IsNotImported()
        Dim msgs As List(Of String) = Import(String.Join(vbTab, "20261210", "20261210", "0001", "ZL01", "", "20270630", "", "", "12", "0", "P", "150"))
        ' The null check skips entries without text before StartsWith is called.
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("取込データにエラーがありました。"))
        ' Single fails if there is no error file or more than one that matches the pattern.
        Dim log As String = File.ReadAllText(Directory.GetFiles(m_dir, "LOT在庫登録エラー_*.txt").Single(), Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("商品コード「ZL01」はLOT商品です。LOTNOを指定してください", log)
        ' The rejected row wrote no body line.
        Assert.Equal(0, Lines().Rows.Count)
    End Sub
End Class
