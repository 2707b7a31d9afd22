' Writes the rows of the first table of _dataSet into an Excel report built from a template
' workbook, one sheet row per data row, with header cells refilled on every page and the first two
' key columns printed only when their group changes. PrintDataGokei opens the report, fills the
' header and walks the rows. For each row it calls PrintRowGoukei, which first calls KaiPageGoukei
' to start a new page if needed and then writes the row. The three methods share XlsxReport1 and
' m_xlsOutRowCount, the row offset on the current page. Failures are shown in a message box and
' reported as -255.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework

Imports MiteRio.FK01
Imports MiteRio.MDL_LS03_Main
Imports MiteRio.CellDefinitions
Imports MiteRio.MDL_LS03_XLS


Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

#Region "XLS仕入明細表を出力"

    ''' <summary>
    ''' Returns 0 only when every row was written and the report was closed. A failed row or a
    ''' cancel from the progress form leaves the preset -255. Rows are expected to arrive sorted by
    ''' KEY1_CD and KEY2_CD, since group changes are found by comparing each row with the one
    ''' before.
    ''' </summary>
    Private Function PrintDataGokei() As Integer

        Dim RtnStr As String = ""
        Dim dt As DataTable
        Dim PrintKey1 As Boolean
        Dim PrintKey2 As Boolean

        '前レコードキー項目
        Dim bK1_CODE As String = ""
        Dim bK2_CODE As String = ""

        ' Any Exit Function or caught exception leaves this value as the result.
        PrintDataGokei = -255
        Try

            'インスタンス変数に設定
            Call _subtotalGroups(0).Initialize()
            Call _subtotalGroups(0).Initialize()

            dt = _dataSet.Tables(0)

            With XlsxReport1

                '進捗の表示
                Call m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                ' The report is built from this template, and m_Joken.DesignSheetNm names the
                ' sheet used as the page design.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "仕入明細表")
                .Report.File()
                .Page.Start(m_Joken.DesignSheetNm, "1")
                ' Repeats the design from row 1 to PageRowCount for each page; KaiPageGoukei calls
                ' Page.Next and repeats the same range.
                .Page.Repeat(1, m_Joken.PageRowCount)

                'インスタンス変数の初期化
                m_xlsOutRowCount = 0

                ' Each "**" name is a named cell in the template, and the offset 0, 0 writes to
                ' the cell itself. KaiPageGoukei writes the same header cells on every later page.
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd                                 '会社コード
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk                                  '会社略名
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString                             '条件
                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)                    '並べ替え１タイトル
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)                    '並べ替え２タイトル
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)                    '並べ替え３タイトル
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", _
                          System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                          "作成"                                                        '作成日

                ' These starting values can never equal a real code, so both keys compare as
                ' changed on the first row and print there.
                bK1_CODE = "変更感知のためありえないKEY名を設定しています"
                bK2_CODE = "変更感知のためありえないKEY名を設定しています"

                For i As Integer = 0 To dt.Rows.Count - 1

                    If bK1_CODE <> CStr(dt.Rows(i).Item("KEY1_CD")) Then
                        PrintKey1 = True
                    Else
                        PrintKey1 = False
                    End If

                    ' The second key is also treated as changed when only the first key changes. A
                    ' new first-key group therefore always shows its second key again, even if its
                    ' code matches the previous row's.
                    If bK1_CODE <> CStr(dt.Rows(i).Item("KEY1_CD")) Or _
                       bK2_CODE <> CStr(dt.Rows(i).Item("KEY2_CD")) Then
                        PrintKey2 = True
                    Else
                        PrintKey2 = False
                    End If

                    If PrintRowGoukei(dt.Rows(i), PrintKey1, PrintKey2) < 0 Then
                        Exit Function
                    End If

                    'KEYの記録
                    bK1_CODE = CStr(dt.Rows(i).Item("KEY1_CD"))
                    bK2_CODE = CStr(dt.Rows(i).Item("KEY2_CD"))

                    Call m_frmSyori.CountUp(0)                      '進捗のカウントアップ
                    ' DoEvents lets the progress form repaint and register a click on its cancel
                    ' button before CancelClicked is checked.
                    Application.DoEvents()                          '画面の再表示
                    If m_frmSyori.CancelClicked = True Then
                        ' The message is set here so that the Finally block shows it; the function
                        ' then returns -255.
                        RtnStr = "処理を中止しました。"
                        Exit Function
                    End If

                Next
                '罫線印刷
                Dim BorderBottomLine As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                .Pos(1, BorderBottomLine, 11, m_Joken.PageRowCount).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, BorderBottomLine, 11, m_Joken.PageRowCount).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, BorderBottomLine, 11, m_Joken.PageRowCount).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, BorderBottomLine, 11, m_Joken.PageRowCount).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                ' Closing the page and the report completes the output; the Finally block repeats
                ' both calls inside its own Try, which throws away any error.
                .Page.End()
                .Report.End()
            End With

            PrintDataGokei = 0

        Catch ex As Exception
            ' Builds the message from the exception text and the type and name of the current
            ' method; the Finally block displays it.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            RtnStr = ex.Message & vbCrLf & vbCrLf &
                         st.GetMethod.ReflectedType.ToString & vbCrLf &
                         st.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            '終了
            If RtnStr <> "" Then
                MessageBox.Show(RtnStr, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when it has started a new page; PrintRowGoukei then reprints both group keys at
    ''' the top of that page. It must run before the caller reads m_xlsOutRowCount, because it
    ''' resets that count.
    ''' </summary>
    Private Function KaiPageGoukei() As Boolean

        Dim procline As Integer

        KaiPageGoukei = False

        ' Sheet row the next data row would occupy. For example, with DataStartLine 6 and
        ' PageRowCount 50, the page breaks once 44 rows have been written (6 + 44 = 50).
        procline = m_xlsOutRowCount + m_Joken.DataStartLine

        With XlsxReport1
            '最終行まで印字した場合改ページ
            If procline >= m_Joken.PageRowCount Or procline + 1 > m_Joken.PageRowCount Then

                ' The new page receives fresh copies of the template header cells, which are
                ' refilled below with the same values as on the first page.
                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd                                 '会社コード
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk                                  '会社略名
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString                             '条件
                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)                    '並べ替え１タイトル
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)                    '並べ替え２タイトル
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)                    '並べ替え３タイトル

                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", _
                          System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                          "作成"

                ' The next row is written at offset 0, the first data row of the new page.
                m_xlsOutRowCount = 0

                KaiPageGoukei = True

            End If
        End With


    End Function


    ''' <summary>
    ''' Writes one data row at offset m_xlsOutRowCount below each named template cell and returns 0.
    ''' On an exception, including CStr of a DBNull column, it shows the message and returns -255,
    ''' which stops the caller's loop.
    ''' </summary>
    Private Function PrintRowGoukei(ByRef PI_row As DataRow, _
                                 PI_PrintKey1 As Boolean, _
                                 PI_PrintKey2 As Boolean) As Integer

        Dim RtnStr As String = ""
        Dim iNum As Integer

        PrintRowGoukei = -255
        Try

            With XlsxReport1
                Dim bKaiPage As Boolean = KaiPageGoukei()
                iNum = m_xlsOutRowCount
                If bKaiPage Or PI_PrintKey1 Then
                    .Cell("**並べ替え１コード", 0, iNum).Value = CStr(PI_row("KEY1_CD")).Trim
                    .Cell("**並べ替え１名称", 0, iNum).Value = CStr(PI_row("KEY1_NM")).Trim
                Else
                    ' When the group is unchanged, the code and name stay blank, except that a
                    ' name equal to "計" is still printed. The comparison is made on the untrimmed
                    ' value.
                    If CStr(PI_row("KEY1_NM")) = "計" Then
                        .Cell("**並べ替え１名称", 0, iNum).Value = CStr(PI_row("KEY1_NM")).Trim
                    End If
                End If
                If bKaiPage Or PI_PrintKey2 Then
                    .Cell("**並べ替え２コード", 0, iNum).Value = CStr(PI_row("KEY2_CD")).Trim
                    .Cell("**並べ替え２名称", 0, iNum).Value = CStr(PI_row("KEY2_NM")).Trim
                Else
                    If CStr(PI_row("KEY2_NM")) = "計" Then
                        .Cell("**並べ替え２名称", 0, iNum).Value = CStr(PI_row("KEY2_NM")).Trim
                    End If
                End If

                ' The third key is printed on every row, with no group suppression.
                .Cell("**並べ替え３コード", 0, iNum).Value = CStr(PI_row("KEY3_CD")).Trim
                .Cell("**並べ替え３名称", 0, iNum).Value = CStr(PI_row("KEY3_NM")).Trim

                ' The quantity format comes from gstrFmtSurSyosuDisp; the amount and tax columns
                ' use a fixed thousands-separator format.
                .Cell("**数量", 0, iNum).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**数量", 0, iNum).Value = PI_row("SUR")

                .Cell("**金額", 0, iNum).Attr.Format = "#,##0"
                .Cell("**金額", 0, iNum).Value = PI_row("TARGET_KIN")

                ' The tax column is filled only in the gokei_zei summary mode; otherwise its
                ' template cell stays as it is.
                If m_Joken.SyukeiGokei = SummaryMode.gokei_zei Then
                    .Cell("**消費税", 0, iNum).Attr.Format = "#,##0"
                    .Cell("**消費税", 0, iNum).Value = PI_row("TARGET_ZEI")
                End If

                ' Rows whose first or second key name is "計" are shown with bold numbers.
                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    .Cell("**数量", 0, iNum).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    .Cell("**金額", 0, iNum).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    If m_Joken.SyukeiGokei = SummaryMode.gokei_zei Then
                        .Cell("**消費税", 0, iNum).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If
                End If
            End With

            'XLS行数のカウントアップ
            m_xlsOutRowCount += 1

            PrintRowGoukei = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            RtnStr = ex.Message & vbCrLf & vbCrLf &
                         st.GetMethod.ReflectedType.ToString & vbCrLf &
                         st.GetMethod.Name
        Finally
            '終了
            If RtnStr <> "" Then
                MessageBox.Show(RtnStr, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are handed to Com02_JudgeVBReportError together with
        ' the report object.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

End Class
