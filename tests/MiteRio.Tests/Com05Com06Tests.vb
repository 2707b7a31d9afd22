' Checks Com05's INI read and write, including the not-found code 15, case-insensitive lookup and
' the exact Shift-JIS file layout. It also checks Com06's conversions: SQL quoting, day-99
' month-end dates, date display, date checks and byte-counted string cuts. The INI test uses a
' unique temp file and deletes it in Finally.
Option Explicit On

Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' Com05（INI ファイル）と Com06（日付・SQL 文字列）の変換。
''' </summary>
Public Class Com05Com06Tests

    <Fact>
    Public Sub IniSet_WritesBack_IniGet_ReadsIt_MissingGivesEmpty()
        Dim ini As String = Path.Combine(Path.GetTempPath(), "Com05Tests_" & Guid.NewGuid.ToString("N") & ".ini")
        Try
            ' The value starts as "x" so the empty result proves IniGet overwrote it.
            Dim v As String = "x"
            ' ファイルがなければ 15（該当なし）と空文字
            Assert.Equal(15, Com05.Com05_IniGet(ini, "FRM_D11_001", "WindowState", v))
            Assert.Equal("", v)

            Assert.Equal(0, Com05.Com05_IniSet(ini, "FRM_D11_001", "WindowState", "2"))
            Assert.Equal(0, Com05.Com05_IniSet(ini, "FRM_D11_001", "ZenkaiPrinterName", "プリンタ1"))
            Assert.Equal(0, Com05.Com05_IniSet(ini, "KAISYA", "CODE", "0001"))
            ' Writing WindowState again replaces its line in place, so it stays first in its
            ' section.
            Assert.Equal(0, Com05.Com05_IniSet(ini, "FRM_D11_001", "WindowState", "0"))

            ' Section and key are matched without regard to case.
            Assert.Equal(0, Com05.Com05_IniGet(ini, "frm_d11_001", "windowstate", v))
            Assert.Equal("0", v)
            Com05.Com05_IniGet(ini, "FRM_D11_001", "ZenkaiPrinterName", v)
            Assert.Equal("プリンタ1", v)
            Assert.Equal(15, Com05.Com05_IniGet(ini, "FRM_D11_001", "GamenWidth", v))
            Assert.Equal("", v)
            ' Sections keep their first-write order and keys their insertion order, with a blank
            ' line before the second section. The file is read as code page 932.
            Assert.Equal({"[FRM_D11_001]", "WindowState=0", "ZenkaiPrinterName=プリンタ1", "", "[KAISYA]", "CODE=0001"},
                         File.ReadAllLines(ini, Encoding.GetEncoding(932)))
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub ForSql_DoublesQuotes()
        Assert.Equal("O''Brien", Com06.Com06_ForSql("O'Brien", False))
        Assert.Equal("", Com06.Com06_ForSql(Nothing, False))
    End Sub

    <Fact>
    Public Sub MonthEndClosingDate_99_RoundTrips()
        ' A day of 99 stands for the month end, so 99toDD resolves it to 29 for a leap-year
        ' February. DDto99 turns a real month-end day, slashes allowed, back to 99, while a
        ' non-end day such as 28 stays as plain digits.
        Assert.Equal("20240229", Com06.Com06_99toDD("20240299"))
        Assert.Equal("20240299", Com06.Com06_DDto99("2024/02/29"))
        Assert.Equal("20240228", Com06.Com06_DDto99("20240228"))
        Assert.Equal("", Com06.Com06_99toDD(""))
    End Sub

    <Fact>
    Public Sub DateTexts_ForDisplayAndChecks()
        Assert.Equal("2024/05/01", Com06.Com06_DayFmt("20240501"))
        Assert.Equal("2024/05", Com06.Com06_DayFmt("202405"))
        Assert.Equal("2024年04月16日", Com06.Com06_DayFmt2("20240416"))
        ' ToYMDFormat resolves the 99 day before formatting.
        Assert.Equal("2024/02/29", Com06.ToYMDFormat("20240299", Com06.FORMAT_DATE_TYPE.SLASH_YMD))
        Assert.Equal("2024年02月", Com06.ToYMDFormat("20240299", Com06.FORMAT_DATE_TYPE.JP_YM))
        Assert.Equal(New Date(2024, 3, 1), Com06.Com06_ToDate("20240301", Com06.DATESTR_TYPE.YMD))
        Assert.Equal(0, Com06.Com06_CheckYmd("20240229"))
        ' A 29th in a non-leap February is rejected with a negative code.
        Assert.True(Com06.Com06_CheckYmd("20230229") < 0)
        Assert.Equal("(金)", Com06.GetWeekDay(New Date(2024, 3, 1)))
    End Sub

    <Fact>
    Public Sub StrCut_CountsShiftJisBytes_AndPadsFixedLength()
        ' Widths count Shift-JIS bytes. Half-width kana take 1 byte each, so three fill 3 of 5 and
        ' the True flag pads two spaces. Full-width characters take 2 each, so a third would reach
        ' 6 and only two fit.
        Assert.Equal("ｱｲｳ  ", Com06.Com06_StrCut("ｱｲｳ", 5, Com06.CONST_STR_KUGIRI_LEFT, True))
        Assert.Equal("商品", Com06.Com06_StrCut("商品名", 5, Com06.CONST_STR_KUGIRI_LEFT, False))
        Assert.Equal(6, Com06.GetByteLength("商品名"))
        ' Start and length count bytes too, so 2 bytes from the first is just the full-width
        ' asterisk.
        Assert.Equal("＊", Com06.Com06_SubStr("＊合計", 1, 2))
    End Sub
End Class
