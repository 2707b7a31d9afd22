' Writes the payment detail sheet (支払明細表) into an Excel template through XlsxReport1.
' PrintDataGokei opens the report, fills the header cells and walks the rows of the first table of
' _dataSet, passing each row to PrintRowGoukei. Before writing, PrintRowGoukei asks KaiPageGoukei
' whether the page is full; if so, KaiPageGoukei starts a new page, rewrites the header and resets
' m_xlsOutRowCount. m_xlsOutRowCount is the shared row offset on the current page, and
' PrintRowHyo_Keisen also derives its border rows from it. The Integer methods return 0 on success
' or -255 after a failure that has already been shown in a message box.
Option Strict On
Option Explicit On
Option Infer Off

Imports AdvanceSoftware.VBReport

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    'Xlsx一覧の行数カウンタ 

#Region "支払明細表"
    ''' <summary>
    ''' 罫線制御
    ''' </summary>
    ''' <returns>0:成功/-1:失敗</returns>
    ''' <remarks></remarks>
    Private Function PrintRowHyo_Keisen() As Integer
        Dim strMsg As String = ""
        ' Starts at the failure value and becomes 0 only after every border call succeeds, so any
        ' exception returns -255.
        Dim iRtn As Integer = -255

        Try
            With Me.XlsxReport1
                Dim lngStyle As BorderStyle
                Dim lngStyleOut As BorderStyle
                lngStyle = BorderStyle.Thin
                lngStyleOut = BorderStyle.Hair

                Dim intClT As Integer
                Dim intClB As Integer
                Dim intClL As Integer
                Dim intClR As Integer

                intClL = 1
                ' For example, DataStartLine 5 and m_xlsOutRowCount 3 give top row 7.
                intClT = MDL_LS04_Main.m_Joken.DataStartLine + m_xlsOutRowCount - 1 '一覧開始時の行
                ' The width follows Hyoji_1.Count; for example, 4 items span columns 1 to 4.
                intClR = intClL + MDL_LS04_Main.m_Joken.Hyoji_1.Count - 1
                ' When LineCount is 2, each record occupies two sheet rows, so the box is two rows
                ' tall.
                If MDL_LS04_Main.m_Joken.LineCount = 2 Then
                    intClB = intClT + 1
                Else
                    intClB = intClT
                End If

                ' A hair right line on every column draws the inner separators. It must come
                ' before the thin right edge below so that the thin line wins on the last column.
                .Pos(intClL, intClT, intClR, intClB).Attr.LineRight(lngStyleOut)

                ' These four calls draw a thin outline around the record block.
                .Pos(intClL, intClT, intClR, intClT).Attr.LineTop(lngStyle)
                .Pos(intClL, intClB, intClR, intClB).Attr.LineBottom(lngStyle)
                .Pos(intClL, intClT, intClL, intClB).Attr.LineLeft(lngStyle)
                .Pos(intClR, intClT, intClR, intClB).Attr.LineRight(lngStyle)

            End With
            iRtn = 0
        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names the class and
            ' method that failed.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf &
                                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                                    objStackFrame.GetMethod().Name
        Finally
            ' Text exists only when Catch filled it, so the message box appears only on failure.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function

    '' <summary>
    '' 一括印刷（Excel明細データ一覧）
    '' </summary>
    '' <remarks></remarks>
    Private Function PrintDataGokei() As Integer
        Dim strMsg As String = ""
        Dim dt As DataTable
        Dim strBef_Key1 As String = ""
        Dim strBef_Key2 As String = ""
        Dim blnPrint_Key1 As Boolean
        Dim blnPrint_Key2 As Boolean

        Dim iRtn As Integer = -255

        Try
            '現在設定されている小計、中計、大計をクリアします。
            Call _subtotalGroups(0).Initialize()
            Call _subtotalGroups(0).Initialize()

            'データ抽出実行
            dt = Me._dataSet.Tables(0)
            With Me.XlsxReport1
                '進捗状況表示（件数設定）
                MDL_LS04_Main.m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                'テンプレートセット
                .FileName = FK01.gstrXlsDirNm & "\" & MDL_LS04_Main.m_ExcelTemplateNm

                ' The report must be started, the file opened and the page started before any Cell
                ' write.
                .Report.Start(ReportMode.Speed, "支払明細表")
                .Report.File()
                'シート開始
                .Page.Start(MDL_LS04_Main.m_Joken.DesignSheetNm, "1") '<--- RptPageID
                ' KaiPageGoukei makes this same Repeat call after each page break, so the two must
                ' stay in step.
                .Page.Repeat(1, MDL_LS04_Main.m_Joken.PageRowCount)

                ' The first record is written at row offset 0.
                m_xlsOutRowCount = 0

                ' The same header cells are written again in KaiPageGoukei for every new page.
                .Cell("**会社コード", 0).Value = CStr(FK01.gstrKaiCd)
                .Cell("**会社略名", 0).Value = CStr(FK01.gstrKaiRyk)
                .Cell("**条件", 0).Value = m_prtJoken.ToString
                .Cell("**並べ替え１タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(3)
                .Cell("**作成日", 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' These sentinels never match a real key, so the first row prints both key
                ' columns.
                strBef_Key1 = "変更感知のためありえないKEY名を設定しています"
                strBef_Key2 = "変更感知のためありえないKEY名を設定しています"

                For i As Integer = 0 To dt.Rows.Count - 1
                    '印字するタイミングの確認
                    If strBef_Key1 <> CStr(dt.Rows(i).Item("KEY1_CD")) Then
                        blnPrint_Key1 = True
                    Else
                        blnPrint_Key1 = False
                    End If
                    ' Key 2 is reprinted whenever key 1 changes, even if key 2 is the same. For
                    ' rows (A,X),(A,X),(B,X), the third row prints B and X.
                    If strBef_Key1 <> CStr(dt.Rows(i).Item("KEY1_CD")) Or
                                strBef_Key2 <> CStr(dt.Rows(i).Item("KEY2_CD")) Then
                        blnPrint_Key2 = True
                    Else
                        blnPrint_Key2 = False
                    End If

                    ' PrintRowGoukei has already shown its own message, so strMsg stays empty and
                    ' only the -255 result reports the failure.
                    If PrintRowGoukei(dt.Rows(i), blnPrint_Key1, blnPrint_Key2) < 0 Then
                        GoTo PrintDataIkkatu_ERR
                    End If

                    strBef_Key1 = CStr(dt.Rows(i).Item("KEY1_CD"))
                    strBef_Key2 = CStr(dt.Rows(i).Item("KEY2_CD"))

                    '進捗状況表示メソッド（繰り返し行数分指定）
                    MDL_LS04_Main.m_frmSyori.CountUp(0)
                    ' Lets the progress form repaint and process a Cancel click before the check
                    ' below.
                    Application.DoEvents()
                    '処理中止ボタンチェック
                    If MDL_LS04_Main.m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        GoTo PrintDataIkkatu_ERR
                    End If
                Next

                ''テーブル終了行のセット
                Dim intRow As Integer = MDL_LS04_Main.m_Joken.DataStartLine + m_xlsOutRowCount - 1
                ' Clears all four borders on columns 1 to 11, from DataStartLine + rows written on
                ' the last page minus 1 down to PageRowCount. For example, DataStartLine 6 with 10
                ' rows clears from row 15.
                .Pos(1, intRow, 11, MDL_LS04_Main.m_Joken.PageRowCount).Attr.LineBottom(BorderStyle.None)
                .Pos(1, intRow, 11, MDL_LS04_Main.m_Joken.PageRowCount).Attr.LineTop(BorderStyle.None)
                .Pos(1, intRow, 11, MDL_LS04_Main.m_Joken.PageRowCount).Attr.LineLeft(BorderStyle.None)
                .Pos(1, intRow, 11, MDL_LS04_Main.m_Joken.PageRowCount).Attr.LineRight(BorderStyle.None)

                'シート終了
                .Page.End()
                .Report.End()

            End With

            iRtn = 0
            ' Exit Function still runs the Finally block.
            Exit Function
' Both GoTo jumps land here at the end of Try, so control goes straight to Finally with iRtn still
' -255.
PrintDataIkkatu_ERR:
        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf &
                                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                                    objStackFrame.GetMethod().Name
        Finally
            ' Page and report are ended on every exit, including success, where they were already
            ' ended. Exceptions here are ignored so that cleanup cannot replace the original
            ' message.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                ' Pass
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Excelの１ページに収まる行数以上の場合（１レコードと小計・中計が入るギリギリまで）に改ページ処理
    ''' </summary>
    ''' <returns>真：改ページあり･･･新規タイトル等の表示が必要</returns>
    ''' <remarks></remarks>
    Private Function KaiPageGoukei() As Boolean

        Dim blnRtn As Boolean = False
        ' Absolute sheet row that the next record would occupy.
        Dim iRowNo As Integer = m_xlsOutRowCount + MDL_LS04_Main.m_Joken.DataStartLine

        With Me.XlsxReport1

            '１ページに収まる行数（MDL_LS04_Main.m_Joken.PageRowCount）以上の場合に改ページ処理
            If iRowNo >= MDL_LS04_Main.m_Joken.PageRowCount _
                    Or iRowNo + 1 > MDL_LS04_Main.m_Joken.PageRowCount Then
                ' Moves to a new page and repeats the setup and header writes from PrintDataGokei.
                .Page.Next(True)
                'テーブル項目表示
                .Page.Repeat(1, MDL_LS04_Main.m_Joken.PageRowCount)

                .Cell("**会社コード", 0).Value = CStr(FK01.gstrKaiCd)
                .Cell("**会社略名", 0).Value = CStr(FK01.gstrKaiRyk)
                .Cell("**条件", 0).Value = m_prtJoken.ToString
                .Cell("**並べ替え１タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0).Value = MDL_LS04_Main.m_Joken.Key(3)
                .Cell("**作成日", 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The next record on the new page is written at offset 0, and True tells the
                ' caller to reprint the keys.
                m_xlsOutRowCount = 0
                blnRtn = True
            End If

        End With

        Return blnRtn
    End Function

    '' <summary>
    '' 印字内容作成
    '' </summary>
    '' <param name="PI_row">該当行の取引先情報</param>
    '' <remarks></remarks>
    Private Function PrintRowGoukei(ByRef PI_row As DataRow,
                                    ByVal PI_PrintKey1 As Boolean, ByVal PI_PrintKey2 As Boolean) As Integer
        Dim strMsg As String = ""
        Dim intWk_lndRow As Integer
        Dim iRtn As Integer = -255

        Try
            With Me.XlsxReport1
                ' The page break check runs before writing, so the offset read below is already
                ' valid for the current page.
                Dim blnKaiPage As Boolean = KaiPageGoukei()

                intWk_lndRow = m_xlsOutRowCount
                ' After a page break, keys 1 and 2 are printed even if unchanged, so each page
                ' starts with complete keys.
                If blnKaiPage Or PI_PrintKey1 = True Then
                    .Cell("**並べ替え１コード", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY1_CD"))
                    .Cell("**並べ替え１名称", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY1_NM"))
                ElseIf CStr(PI_row.Item("KEY1_NM")) = "計" Then
                    .Cell("**並べ替え１名称", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY1_NM"))
                End If
                If blnKaiPage Or PI_PrintKey2 = True Then
                    .Cell("**並べ替え２コード", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY2_CD"))
                    .Cell("**並べ替え２名称", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY2_NM"))
                ElseIf CStr(PI_row.Item("KEY2_NM")) = "計" Then
                    .Cell("**並べ替え２名称", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY2_NM"))
                End If
                ' Key 3 is written on every row.
                .Cell("**並べ替え３コード", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY3_CD"))
                .Cell("**並べ替え３名称", 0, intWk_lndRow).Value = CStr(PI_row.Item("KEY3_NM"))
                .Cell("**金額", 0, intWk_lndRow).Attr.Format = "#,##0"
                .Cell("**金額", 0, intWk_lndRow).Value = PI_row.Item("TARGET_KIN")
                ' Amounts on total rows for key 1 or key 2 are set in bold.
                If CStr(PI_row.Item("KEY1_NM")) = "計" Or
                        CStr(PI_row.Item("KEY2_NM")) = "計" Then
                    .Cell("**金額", 0, intWk_lndRow).Attr.FontStyle = FontStyle.Bold
                End If
            End With

            ' The offset advances only after a successful write. KaiPageGoukei reads it on the
            ' next call.
            m_xlsOutRowCount += 1

            iRtn = 0

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf &
                                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                                    objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function
#End Region

    ''' <summary>
    ''' Xlsxエラー処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Passes the report and event arguments to Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

End Class
