' Works out every date and month label a report needs from the date typed in txtKikan, and writes
' them into fields of the form rather than returning them. FK01_CalcKessanYmd runs first and fills
' FK01.gstrSetlYmd, the fiscal year-end date from which the year range, the budget query and the
' month labels are all derived. The focused month's first and last day, the previous month and the
' same month a year earlier are then built as yyyyMMdd strings. Twelve "yy年MM月" labels for the
' fiscal year and twelve for the year before come last. It returns 0 with an empty message, or
' -255 with a message.
Option Explicit On

Partial Public Class FiscalPeriodForm
    Inherits FRM_COM01_001

    '************************************************************************************************
    '* メソッド名     SetNengetu
    '* 
    '* 処理概要       帳票出力に当たって各種データに対する年月の取得を行う
    '* 
    '* 戻り値         0:正常 0以外:異常
    '************************************************************************************************
    Protected Overloads Function SetNengetu(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so that every early Exit Function and the Catch branch return failure;
        ' only the last line of the Try sets 0.
        SetNengetu = -255
        Try
            PO_ErrMsg = ""

            'FK01_CalcKessanYmd関数にフォーカスの入っている月を渡して、その月の決算年月日を求める
            If FK01.FK01_CalcKessanYmd(Me.txtKikan.Text, FK01.gstrSetlYmd) <> 0 Then
                ' Any message left by FK01_CalcKessanYmd is replaced by this fixed text, and
                ' nothing after this point is computed.
                PO_ErrMsg = "基準日は最古の決算年月日以後を指定してください。"
                Exit Function
            End If

            strToYmd = Com06.Com06_99toDD(FK01.gstrSetlYmd)
            Dim Wfd As Date = Com06.Com06_ToDate(Com06.Com06_99toDD(FK01.gstrSetlYmd), Com06.DATESTR_TYPE.YMD)
            ' Going forward a day and back a year turns the year-end date into the year-start
            ' date, e.g. 20240331 to 20240401 to 20230401.
            Wfd = DateAdd(DateInterval.Day, 1, Wfd)   ' 決算日の翌日にするため一日足す
            ' A year-start date of 29 February has no match a year earlier, so DateAdd clamps it:
            ' a year-end of 20240228 gives 20240229 and then 20230228.
            Wfd = DateAdd(DateInterval.Year, -1, Wfd) ' 一年減らすことで年度開始年月日を取得
            ' InvariantInfo keeps the Gregorian calendar and ASCII digits, so the yyyyMMdd string
            ' does not depend on the user's culture settings.
            strFromYmd = Wfd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            'フォーカスの入っている月を設定
            strGessyo = Me.txtKikan.Text.Substring(0, 6) & "01"
            ' A txtKikan.Text shorter than six characters makes the Substring above throw, which
            ' is caught below and returns -255. The month end is built by giving the month a day
            ' of 99 and passing it through Com06_99toDD, the same conversion applied to the
            ' settlement date.
            strGetumatu = Com06.Com06_99toDD(strGessyo.Substring(0, 6) & "99")

            ' strGessyo always has day 01, so going back one month never needs clamping: 20240501
            ' gives 20240401.
            strZengetuGessyo = DateAdd(DateInterval.Month, -1, CDate(Com06.Com06_DayFmt(strGessyo))).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            strZengetuGetumatu = Com06.Com06_99toDD(strZengetuGessyo.Substring(0, 6) & "99")

            'フォーカスの入っている月の1年前の月を設定
            strZenGessyo = DateAdd(DateInterval.Year, -1, CDate(Com06.Com06_DayFmt(strGessyo))).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Same month a year back: for a strGessyo of 20240501 this uses 20230599 as its input.
            strZenGetumatu = Com06.Com06_99toDD(strZenGessyo.Substring(0, 6) & "99")

            'フォーカスの入っている月の1年前の月を設定
            strZenYmd = DateAdd(DateInterval.Year, -1, CDate(Com06.Com06_DayFmt(txtKikan.Text))).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' 該当の年度の月次予算データを各項目1か月単位で全月分（12か月）を取得する。
            If BudgetQueries.GenHANB_NDO(FK01.gstrSetlYmd, strGetumatu, MonthTuki, PO_ErrMsg) <> 0 Then
                ' This replaces whatever message GenHANB_NDO wrote. The query receives the fiscal
                ' year-end date and the focused month's end, and fills MonthTuki.
                PO_ErrMsg = "月次予算ﾃﾞｰﾀに取得に失敗しました"
                Exit Function
            End If

            '年度開始月の取得
            strTuki1 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ' Wfd still holds the fiscal year start here, so the first label is that month:
            ' 20230401 gives "23年04月", and its prior-year partner gives "22年04月".
            Dim ZenWfd As Date = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki1 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            ' Wfd itself moves forward from here on, which is why strFromYmd had to be formatted
            ' before this point. Each step adds one month, and DateAdd clamps to the month's end
            ' rather than spilling into the next month. The labels therefore stay consecutive even
            ' from a day-31 start: Jan 31 goes to Feb 28, then Mar 28.
            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki2 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki2 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki3 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki3 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki4 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki4 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki5 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki5 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki6 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki6 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki7 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki7 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki8 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki8 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki9 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki9 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki10 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki10 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            strTuki11 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki11 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"

            Wfd = DateAdd(DateInterval.Month, 1, Wfd)
            ' The twelfth step is eleven months after the start: from 20230401 this gives
            ' "24年03月", and strZenTuki12 gives "23年03月".
            strTuki12 = Wfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & Wfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ZenWfd = DateAdd(DateInterval.Year, -1, Wfd)
            strZenTuki12 = ZenWfd.ToString("yy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & ZenWfd.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月"
            ' Success is reported only after all date fields and labels have been set.
            SetNengetu = 0

        Catch ex As Exception
            ' The StackTrace is built inside the Catch, so frame 0 is this method's own frame. The
            ' message therefore names this class and SetNengetu, whichever call actually threw,
            ' and the return value stays -255.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackTrace.GetFrame(0).GetMethod.Name
        End Try
    End Function

End Class
