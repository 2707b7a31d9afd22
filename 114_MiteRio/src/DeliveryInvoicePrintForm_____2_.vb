' Builds per-rate tax totals for delivery slips, stores the form's print options in an ini file,
' keeps date and slip-number ranges in order, and uploads each rendered slip to WebReport as a
' PDF. Print_ZeiritGokei passes each taxed row to AddToTotalByZeirit, which merges amounts by rate
' and tax code. It then writes one total line per entry into XlsxReport1 at row PO_cy, calling
' MakeNewPage when m_meisaiCnt lines are used. ReadIni and WriteIni read and write the same keys
' in the form's section. Upload_WR_Denpyo first connects to WebReport and loads contract and
' storage information; then, for each enabled document of four, it walks the slips sorted by
' customer and, per slip, opens a transaction on gcnnWReport, renders with PrintDenpyo, saves and
' uploads a PDF, and marks the slip issued before committing, rolling back on any failure.
' XlsxReport1, m_frmSyori, gcnnWReport and the m_WRUpload fields are shared across these passes.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports System.Runtime.InteropServices.ComTypes
Imports MiteRio.FK99
Imports System.Globalization

Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

    'WebReport

    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    Private Enum enmCol
        DenYmd
        DenNo
        TokskNm1
        NounyuNm1
        HinNm
        TanNm
        InpmanRm
        ''' <summary>
        ''' ListEnd comes right after the last listed column, so with DenYmd at 0 and InpmanRm at 6
        ''' its value is 7, the count of columns before it.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' Sums a line into the entry keyed by the pair (ZEIRIT, KAZEI_CD); a new pair appends an
    ''' entry. Example: two lines at rate 10 with one tax code and KIN 1000 and 500 give one entry
    ''' with KIN 1500.
    ''' </summary>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, ByVal PI_KazeiUriRm As String, ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal,
                              ByVal PI_Zeioff As Decimal, ByVal PI_LineZei As Decimal, ByVal PI_IkkatuZei As Decimal, ByRef PO_totalByZeirit As List(Of gtypTotalByZeirit))
        Dim WW_ERR_SW As String = ""
        ' Stays -1 until an entry with the same rate and tax code is found, and -1 then selects
        ' the append branch below.
        Dim WW_Index As Integer = -1

        Try
            If PO_totalByZeirit.Count > 0 Then
                For i As Integer = 0 To PO_totalByZeirit.Count - 1
                    ' Both keys must match, so two lines at rate 10 with different KAZEI_CD values
                    ' give two entries; an existing entry keeps the KAZEI_RM of the line that
                    ' created it.
                    If PO_totalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso
                        PO_totalByZeirit(i).KAZEI_CD = PI_KazeiUriCd Then
                        WW_Index = i
                        Exit For
                    End If
                Next
            End If

            ' A fresh value is made on every call; in the update branch it is overwritten by the
            ' stored entry before any field is changed.
            Dim W_totalByZeirit As New gtypTotalByZeirit
            '既存データに無い場合は行追加
            If WW_Index = -1 Then
                ' Initialize is called before the fields are set, so the assignments below take
                ' precedence over anything it sets.
                W_totalByZeirit.Initialize()
                W_totalByZeirit.ZEIRIT = PI_Zeirit
                W_totalByZeirit.KAZEI_CD = PI_KazeiUriCd
                W_totalByZeirit.KAZEI_RM = PI_KazeiUriRm
                W_totalByZeirit.KIN = PI_Kin
                W_totalByZeirit.ZEIOFF = PI_Zeioff
                W_totalByZeirit.ZEI = PI_LineZei
                W_totalByZeirit.IKKATUZEI = PI_IkkatuZei
                ' New pairs go to the end, so entries keep the order in which each pair first
                ' appears, and Print_ZeiritGokei prints them in that order.
                PO_totalByZeirit.Add(W_totalByZeirit)
            Else
                ' The entry is read by index, summed and stored back; without the assignment on
                ' the write-back line the list would keep the old totals.
                W_totalByZeirit = PO_totalByZeirit(WW_Index)
                W_totalByZeirit.KIN += PI_Kin
                W_totalByZeirit.ZEIOFF += PI_Zeioff
                W_totalByZeirit.ZEI += PI_LineZei
                W_totalByZeirit.IKKATUZEI += PI_IkkatuZei
                PO_totalByZeirit(WW_Index) = W_totalByZeirit
            End If

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' AddToTotalByZeirit.
            Dim errTrace = New StackTrace(0)
            '     →今の関数名（逆にスタックの末尾にあMainがい）
            WW_ERR_SW = ex.Message & vbNewLine & vbNewLine & errTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & errTrace.GetFrame(0).GetMethod.Name
        Finally
            ' Errors are only shown to the user; the caller gets no signal and the list may be
            ' partly updated.
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '***************************************************************************************
    '* 関数名     Print_ZeiritGokei
    '* 機能       ワークシート原紙に税率ごとの合計金額、消費税額を出力する
    '* 引数       In PI_dr():印刷データ
    '*            In/Out PO_cy:出力先の行位置
    '*            In/Out PO_pageNo:ページ番号
    '* 戻り値     0:正常 -255:異常
    '* 備考
    '*  2018-11-07：改ページ対応
    '*  2019-09-27：軽減税率対応
    '***************************************************************************************
    Private Function Print_ZeiritGokei(ByVal PI_dr() As DataRow,
                                       ByRef PO_cy As Integer, ByRef PO_pageNo As Integer) As Integer
        Dim WW_ERR_SW As String
        ' Stays -255 unless the Try block reaches its Return 0, so only an exception leads to the
        ' final return.
        Dim WW_RtnSW As Integer = -255

        Dim wkDr As DataRow

        Try
            WW_ERR_SW = ""

            ' A new list is made per call, so each call totals only the rows in PI_dr.
            Dim totalByZeirit = New List(Of gtypTotalByZeirit)

            '-----------------------------------------------------------------------------------------------
            ' 税率ごとの合計金額を取得
            '-----------------------------------------------------------------------------------------------
            For i As Integer = 0 To PI_dr.Length - 1
                wkDr = PI_dr(i)

                ' Rows with a blank KAZEI_CD add nothing to any rate total.
                If Trim(wkDr("KAZEI_CD")) <> "" Then
                    ' The line-tax argument is fixed at 0, so the ZEI sum of every entry stays 0
                    ' and only KIN, ZEIOFF and IKKATUZEI carry amounts. With Option Strict Off the
                    ' row values are converted at run time, so a value that cannot convert throws
                    ' and is reported by the Catch below.
                    AddToTotalByZeirit(wkDr("KAZEI_CD"),
                                       wkDr("KAZEI_RM"),
                                       wkDr("ZEIRIT"),
                                       wkDr("KIN"),
                                       wkDr("ZEIOFF"),
                                       0,
                                       wkDr("IKKATUZEI"),
                                       totalByZeirit)
                End If
            Next

            With XlsxReport1

                ' When no row carries a tax code, nothing is written and PO_cy and PO_pageNo come
                ' back unchanged; this also keeps PI_dr(0) from being read when PI_dr is empty.
                If totalByZeirit.Count > 0 Then
                    '----------------------------------------------------------------
                    ' 税率ごとの金額出力
                    '----------------------------------------------------------------
                    '改行（明細1行分とする）
                    If PO_cy / 2 >= m_meisaiCnt Then
                        ' Page is full when PO_cy / 2 reaches m_meisaiCnt, because each detail
                        ' line takes two rows; with m_meisaiCnt = 10, PO_cy = 20 starts a new page
                        ' at row 0 without the blank line.
                        PO_pageNo += 1
                        '改ページしたので、改行は不要だがここでは何もしない
                        Call MakeNewPage(PO_pageNo, PI_dr(0))
                        PO_cy = 0
                    Else
                        ' Leave one detail line (two rows) blank before the first total.
                        PO_cy += 2
                    End If

                    '内消費税額の表示
                    For j As Integer = 0 To totalByZeirit.Count - 1
                        ' The same page check runs before every total, so several rates can span a
                        ' page break; PO_cy counts rows, at two per printed line.
                        If PO_cy / 2 >= m_meisaiCnt Then
                            PO_pageNo += 1
                            Call MakeNewPage(PO_pageNo, PI_dr(0))
                            PO_cy = 0
                        End If
                        '---------------------------------
                        '合計額 ***は3でも5でも一緒
                        '---------------------------------
                        Dim utizei As String = ""

                        '消費税が０は税率を表示しないよう修正
                        If totalByZeirit(j).ZEIRIT <> 0 Then
                            ' For KAZEI_RM "X" and ZEIRIT 8 the label part becomes "X 8%"; a zero
                            ' rate shows the tax-code name alone.
                            utizei = totalByZeirit(j).KAZEI_RM & " " & totalByZeirit(j).ZEIRIT & "%"
                        Else
                            utizei = totalByZeirit(j).KAZEI_RM
                        End If
                        ' Cell names address template cells, with column offset 0 and row offset
                        ' PO_cy, so each total lands on the current line.
                        .Cell("**品名１", 0, PO_cy).Value = "＊　合計金額　(" & utizei & ") ＊"
                        ' The tax handling of the first row decides the layout for every rate
                        ' total, so all rows passed in are taken to share it.
                        Select Case CType(PI_dr(0)("TAX_PROC_FL"), genmTaxProcFl)
                            ' Tax added on the slip: the tax and the amount before tax are shown
                            ' as two separate figures.
                            Case genmTaxProcFl.DenSoto
                                .Cell("**重量単価", 0, PO_cy).Value = "消費税"
                                .Cell("**明細_課税+税率", 0, PO_cy).Value = ToCurrency(totalByZeirit(j).IKKATUZEI)
                                .Cell("**単価", 0, PO_cy).Value = "税抜金額"
                                .Cell("**金額", 0, PO_cy).Value = ToCurrency(totalByZeirit(j).ZEIOFF)
                            Case genmTaxProcFl.DenUti
                                .Cell("**重量単価", 0, PO_cy).Value = "内消費税"
                                .Cell("**明細_課税+税率", 0, PO_cy).Value = "(" & ToCurrency(totalByZeirit(j).IKKATUZEI) & ")"
                                .Cell("**単価", 0, PO_cy).Value = "税込金額"
                                ' Tax-inclusive amount is ZEIOFF plus IKKATUZEI, e.g. 1000 + 100
                                ' prints 1,100 with (100) as the included tax.
                                .Cell("**金額", 0, PO_cy).Value = ToCurrency(totalByZeirit(j).ZEIOFF + totalByZeirit(j).IKKATUZEI)
                            ' Any other tax handling prints only the amount before tax and leaves
                            ' the tax cells empty.
                            Case Else
                                .Cell("**単価", 0, PO_cy).Value = "税抜金額"
                                .Cell("**金額", 0, PO_cy).Value = ToCurrency(totalByZeirit(j).ZEIOFF)
                        End Select

                        '改行（明細1行分とする）
                        PO_cy += 2
                    Next
                End If

            End With

            ' Returning inside Try still runs Finally, where WW_ERR_SW is empty, so no message
            ' appears.
            Return 0

        Catch ex As Exception
            Dim errTrace = New StackTrace(0)
            '     →今の関数名（逆にスタックの末尾にあMainがいる）
            WW_ERR_SW = ex.Message & vbNewLine & vbNewLine & errTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & errTrace.GetFrame(0).GetMethod.Name
        Finally
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Reached only after an exception was caught and shown, giving the caller -255.
        Return WW_RtnSW
    End Function

    '***************************************************************************************
    '* 処理名     レポートエラーイベント
    '***************************************************************************************
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' All report errors are passed to the shared handler together with the report object.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
    '***************************************************************************************
    '* 処理名     iniファイルの読込み
    '***************************************************************************************
    Private Function ReadIni() As Integer
        Dim WW_ERR_SW As String
        ' Stays -255 unless every key is read; after a caught exception the message is shown and
        ' this value is returned.
        Dim WW_RtnSW As Integer = -255
        Dim WW_VALUE As String

        Try
            WW_ERR_SW = ""

            WW_VALUE = ""

            ' Keys are stored in the program's own ini file, in a section named after the form.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", WW_VALUE)
            ' Only "1" turns customer-code sorting on; a missing key leaves it off.
            If WW_VALUE = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If

            WW_VALUE = ""
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", WW_VALUE)
            ' Only "0" turns preview off; a missing or other value leaves it on.
            If WW_VALUE = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            ' m_chkInsatuOn and m_iniKeyInsatuOn must both hold at least four entries.
            For i As Integer = 0 To 3
                Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), WW_VALUE)
                ' Surrounding spaces are ignored, so " 1 " counts as checked.
                If WW_VALUE.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                ElseIf WW_VALUE.Trim = "1" Then
                    m_chkInsatuOn(i).Checked = True
                Else
                    ' With no valid stored value, only the first print option is checked.
                    If i = 0 Then
                        m_chkInsatuOn(i).Checked = True
                    Else
                        m_chkInsatuOn(i).Checked = False
                    End If
                End If
            Next

            Return 0

        Catch ex As Exception
            Dim errTrace = New StackTrace(0)
            '     →今の関数名（逆にスタックの末尾にあMainがいる）
            WW_ERR_SW = ex.Message & vbNewLine & vbNewLine & errTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & errTrace.GetFrame(0).GetMethod.Name
        Finally
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return WW_RtnSW
    End Function

    '***************************************************************************************
    '* 処理名     iniファイルへの書き出し
    '***************************************************************************************
    Private Function WriteIni() As Integer
        Dim WW_ERR_SW As String
        Dim WW_RtnSW As Integer = -255

        Try
            WW_ERR_SW = ""

            ' Writes "1" or "0", the values ReadIni reads back.
            If m_Joken.SortTokskCd Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If

            If m_Joken.SokudenPreviewOn Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            ' Writes the same four keys that ReadIni reads, one per print-option checkbox, so both
            ' methods need m_chkInsatuOn and m_iniKeyInsatuOn to line up index by index.
            For i As Integer = 0 To 3
                If m_chkInsatuOn(i).Checked Then
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next

            ' Return 0 only after all six keys are written; if an exception occurs part way, the
            ' keys already written stay in place.
            Return 0

        Catch ex As Exception
            Dim errTrace = New StackTrace(0)
            '     →今の関数名（逆にスタックの末尾にあMainがいる）
            WW_ERR_SW = ex.Message & vbNewLine & vbNewLine & errTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & errTrace.GetFrame(0).GetMethod.Name
        Finally
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return WW_RtnSW
    End Function

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row, columns 0 to 5.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 6)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' Removes every selection from the sheet's selection model, including the range added by
        ' the select-all button.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        'チェックが変わって発行済チェック時、発行日開始に１か月前の日付セット
        If rdoHakkoAlready.Checked AndAlso ChangeDateFromBox.Text.Trim = "" Then
            ' Invariant culture keeps the text in Gregorian yyyyMMdd whatever calendar the system
            ' culture uses; an already entered start date is not replaced.
            ChangeDateFromBox.Text = Now.AddMonths(-1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
        End If
    End Sub
    ''' <summary>
    ''' Shared by two date-range pairs, with the sender deciding which pair is checked; any sender
    ''' other than ChangeDateFromBox is treated as the delivery-slip pair.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles ChangeDateFromBox.Validated, txtDenYmdFr.Validated
        Dim tbFr As Ctl_GcColorDate
        Dim tbTo As Ctl_GcColorDate
        If sender Is ChangeDateFromBox Then
            tbFr = ChangeDateFromBox
            tbTo = ChangeDateToBox
        Else    '納品書印刷
            tbFr = txtDenYmdFr
            tbTo = txtDenYmdTo
        End If

        'txtYmdTo.Text < txtYmdFr.Textの時、txtYmdToへtxtYmdFr.Textをセットする
        If tbTo.Text.Trim <> "" AndAlso tbTo.Text < Trim(tbFr.Text) Then
            ' Only the end date moves; the start date the user entered is kept.
            tbTo.Text = tbFr.Text
        End If
    End Sub

    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated

        ' Example: From 120 and To 100 set To to 120, and From 120 with an empty To copies 120; an
        ' empty From leaves To as it is.
        If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
            ' Both texts must parse as integers or CInt throws.
            If CInt(txtDenNoTo.Text) < CInt(txtDenNoFr.Text) Then
                txtDenNoTo.Text = txtDenNoFr.Text
            End If
        ElseIf Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) = "" Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub


    ''' <summary>
    ''' 前処理（請求データアップロード用）
    ''' </summary>
    ''' <param name="PO_UploadFl">（出力）発行日フラグ（０：未発行）</param>
    ''' <param name="PO_ErrMsg">（出力）エラーメッセージ</param>
    ''' <remarks>0：正常終了／-255：異常終了</remarks>
    Public Function Upload_WR_Denpyo(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim WW_RtnSw As Integer
        Dim WW_ERR_SW As String = ""
        Dim WW_PDFFileNm As String = ""
        Dim WW_CurrentTime As String = ""
        Dim WW_PDFSaveFilePath As String = ""
        ' Set to 1 when a step for the current slip fails; NEXT_DATA rolls back the slip and
        ' clears it.
        Dim WW_TrSw As Integer = 0
        ' 0 means a report may have been started, so Finally ends the page and report; each early
        ' return sets it to 1.
        Dim WW_CancelFl As Integer = 0

        Try

            ' Starts empty; helpers, the Catch and a cancel may fill it for the caller.
            PO_ErrMsg = ""

            'WebReportDB接続
            WW_RtnSw = ConnectToWebReportDB(PO_ErrMsg)
            ' The three setup steps run in order, and any failure ends the upload before a
            ' document is processed.
            If WW_RtnSw <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf _
                                        & "アップロード処理を終了します。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                ' WW_CancelFl = 1 tells Finally not to end a report that was never started. These
                ' early exits return 0 with PO_UploadFl = 0, not -255.
                WW_CancelFl = 1
                Return 0
            End If

            'WebReport：契約者情報を取得
            WW_RtnSw = GetWRKeiyakuInfo(PO_ErrMsg)
            If WW_RtnSw <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf _
                                    & "アップロード処理を終了します。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                WW_CancelFl = 1
                Return 0
            End If

            'WebReport：ストレージ接続情報を取得
            WW_RtnSw = GetWRAzureInfo(PO_ErrMsg)
            If WW_RtnSw <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf _
                                    & "アップロード処理を終了します。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                WW_CancelFl = 1
                Return 0
            End If

            'Print Data to Array Sort by TOKSK_CD,DEN_YMD,DATA_NO
            Dim WR_DrSeg() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")


            '***********************************************
            '債務者マスタに登録チェック（WebReport登録済の得意先が１件も無ければエラー終了とする）
            '***********************************************
            If m_sokuden = False Then
                ' This check runs only when m_sokuden is False; with m_sokuden True the slips go
                ' on to the document loop without it.
                Dim WR_cnt As Integer = 0
                For i As Integer = 0 To WR_DrSeg.Length - 1
                    '債務者マスタに登録チェック
                    WW_RtnSw = GetWRUser(WR_DrSeg(i)("WR_USER_NAME"), PO_ErrMsg)
                    ' Return value 15 counts as not registered; any other non-negative value means
                    ' at least one customer can be uploaded, which is enough to continue.
                    If WW_RtnSw <> 15 AndAlso WW_RtnSw >= 0 Then
                        ' One hit is enough, so the loop stops at the first customer that passes
                        ' the test.
                        WR_cnt = 1
                        Exit For
                    End If
                Next
                If WR_cnt = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf _
                                   & "アップロード処理を終了します。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    PO_UploadFl = 0
                    WW_CancelFl = 1
                    Return 0
                End If
            End If

            '***********************************************
            '帳票数分ループ(納品,納品控,請求,三連)
            '***********************************************
            For i As Integer = 0 To 3

                '納品書（即）の場合、
                If m_sokuden Then
                    '会社設定でアップロード対象外の帳票であれば、次の帳票へ
                    If i = 0 AndAlso m_Joken.WrOn_Nouhin_Sd = False OrElse
                        i = 1 AndAlso m_Joken.WrOn_NouhinHikae_Sd = False OrElse
                        i = 2 AndAlso m_Joken.WrOn_Seikyu_Sd = False Then
                        ' AndAlso binds tighter than OrElse, so each index is paired only with its
                        ' own flag; index 3 is tested in the ElseIf with the same effect.
                        Continue For
                    ElseIf i = 3 AndAlso m_Joken.WrOn_3ren_Sd = False Then
                        Continue For
                    End If
                Else
                    '納品書（即）で無い場合
                    '会社設定でアップロード対象外の帳票であれば、次の帳票へ
                    If i = 0 AndAlso m_Joken.WrOn_Nouhin = False OrElse
                        i = 1 AndAlso m_Joken.WrOn_NouhinHikae = False OrElse
                        i = 2 AndAlso m_Joken.WrOn_Seikyu = False OrElse
                        i = 3 AndAlso m_Joken.WrOn_3ren = False Then
                        ' Here all four indexes are tested in one condition, using the settings
                        ' without the _Sd suffix.
                        Continue For
                    End If
                End If


                ' m_docNm gives the document name for index i; PG_NM then goes into the history
                ' record, the PDF file name and the upload data.
                m_nowDocNm = m_docNm(i)
                m_PgTableInfo.PG_NM = m_nowDocNm

                ' A new progress form is opened per document and closed after its slip loop, so
                ' the bar restarts for each document.
                m_frmSyori = New FRM_COM09_001(Me, True, "アップロード中　　" & m_nowDocNm)
                ' Bar maximum is the row count of m_dtPrintOn; it advances once per row of
                ' WR_DrSeg.
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

                With XlsxReport1
                    ' Every document pass loads the same template file from the Excel directory.
                    .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    ' The tick count makes each report name unique per document pass; Str puts a
                    ' leading space before a positive number, so the name contains it.
                    WW_CurrentTime = Str(DateTime.Now.Ticks)

                    '埋込フォントの設定
                    .Pdf.EmbedFonts = {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

                    '用紙に入り切るだけ縮小する。拡大はしない
                    .OverFit = True

                    '***********************************************
                    'データ件数分ループ
                    '***********************************************
                    Dim WW_TranStart As Boolean = False
                    ' A row whose trimmed DATA_NO equals the previous row's belongs to the same
                    ' slip and shares its transaction; the sort keeps such rows adjacent when they
                    ' also share TOKSK_CD and DEN_YMD.
                    For WW_DataCount As Integer = 0 To WR_DrSeg.Length - 1

                        '******************************************************************************
                        '電表毎にトランザクション開始
                        '******************************************************************************
                        If WW_DataCount = 0 OrElse
                           (WW_DataCount <> 0 AndAlso CStr(WR_DrSeg(WW_DataCount - 1)("DATA_NO")).Trim <> CStr(WR_DrSeg(WW_DataCount)("DATA_NO")).Trim) Then
                            '-------------------------------------------------------
                            'トランザクション開始
                            '-------------------------------------------------------
                            If gcnnWReport.BeginTrans() <> 0 Then
                                ' When a transaction cannot start, WW_TranStart stays False, so no
                                ' rollback is tried for this row.
                                MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                WW_TrSw = 1
                                GoTo NEXT_DATA
                            End If
                            ' From here on, a failure must pass through NEXT_DATA so the open
                            ' transaction is rolled back.
                            WW_TranStart = True

                            '-------------------------------------------------------
                            '書き込み対象の請求先(得意先）
                            '-------------------------------------------------------
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""
                            ' WW_PDFFileNm is cleared and passed to GetWRNmFromFKToksk; whatever
                            ' it holds afterwards is the name given to GetWRUser, ChoboRecordCheck
                            ' and WRUploadProcess.
                            WW_PDFFileNm = ""
                            WW_RtnSw = GetWRNmFromFKToksk(WR_DrSeg(WW_DataCount)("TOKSK_CD"), WW_PDFFileNm, PO_ErrMsg)
                            ' On failure the helper's message is shown only when one was returned.
                            If WW_RtnSw <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                WW_TrSw = 1
                                GoTo NEXT_DATA
                            End If

                            '-------------------------------------------------------
                            '書き込み対象の債務者
                            '-------------------------------------------------------
                            WW_RtnSw = GetWRUser(WW_PDFFileNm, PO_ErrMsg)
                            ' Here any non-zero return skips the slip, which is stricter than the
                            ' earlier check, where only 15 meant not registered.
                            If WW_RtnSw <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                WW_TrSw = 1
                                GoTo NEXT_DATA
                            End If

                            '-------------------------------------------------------
                            '帳票更新履歴
                            '-------------------------------------------------------
                            WW_RtnSw = ChoboRecordCheck(
                                "tk", WW_PDFFileNm, m_PgTableInfo.PG_ID,
                                WR_DrSeg(WW_DataCount)("DATA_NO"), m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                            ' No message is shown here; any message from ChoboRecordCheck stays in
                            ' PO_ErrMsg.
                            If WW_RtnSw <> 0 Then
                                WW_TrSw = 1
                                GoTo NEXT_DATA
                            End If
                        End If

                        ' A report is started for every row and named from the sheet constant,
                        ' DATA_NO and this pass's tick text, so each row of a slip starts its own
                        ' report.
                        .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM_NOHIN & WR_DrSeg(WW_DataCount)("DATA_NO") & WW_CurrentTime)
                        .Report.File()

                        ' A negative result marks the slip as failed; zero or a positive value
                        ' counts as printed.
                        WW_RtnSw = PrintDenpyo(WR_DrSeg(WW_DataCount)("DATA_NO"))
                        If WW_RtnSw < 0 Then
                            WW_TrSw = 1
                        Else
                            ' The report is ended only when PrintDenpyo succeeds; a failed slip is
                            ' rolled back at NEXT_DATA.
                            .Report.End()

                            '***********************************************
                            '出力したPDFをWebReportへアップロード
                            '***********************************************
                            If WW_DataCount = WR_DrSeg.Length - 1 OrElse
                                (WW_DataCount <> WR_DrSeg.Length - 1 AndAlso CStr(WR_DrSeg(WW_DataCount)("DATA_NO")).Trim <> CStr(WR_DrSeg(WW_DataCount + 1)("DATA_NO")).Trim) Then

                                ' The file name joins the customer code, document name, slip date,
                                ' amount and the m_WRUploadKaiNm value with double underscores,
                                ' inside the temporary folder given by the caller.
                                WW_PDFSaveFilePath = ""
                                WW_PDFSaveFilePath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & m_PgTableInfo.PG_NM & "__" &
                                                     CStr(WR_DrSeg(WW_DataCount)("DEN_YMD")).Trim & "__" & m_WRUploadKin & "__" & m_WRUploadKaiNm & ".pdf"
                                ' The PDF is saved only at the last row of a slip, after the
                                ' report for that row has been ended.
                                .Report.SavePdf(WW_PDFSaveFilePath)

                                'アップロード履歴に登録するデータを設定
                                Dim WW_gtypWRUploadData = New gtypWRUploadData
                                ' The upload record is filled from the slip's last row and from
                                ' this pass's customer fields.
                                WW_gtypWRUploadData.initialize()
                                WW_gtypWRUploadData.TKbn = "tk"                                             '元データ区分
                                WW_gtypWRUploadData.DataNo = WR_DrSeg(WW_DataCount)("DATA_NO")              'データＮｏ
                                WW_gtypWRUploadData.DenNo = CStr(WR_DrSeg(WW_DataCount)("DEN_NO")).Trim     '電票№
                                WW_gtypWRUploadData.DenYmd = WR_DrSeg(WW_DataCount)("DEN_YMD")              '電票日付
                                WW_gtypWRUploadData.TorihikiskCd = m_WRUploadTorihikiskCd.Trim              '得意先コード
                                WW_gtypWRUploadData.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim            '得意先名１
                                WW_gtypWRUploadData.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim            '得意先名２
                                WW_gtypWRUploadData.FilePath = WW_PDFSaveFilePath                           'ファイルパス
                                WW_gtypWRUploadData.PgId = m_PgTableInfo.PG_ID                              'プログラムID
                                WW_gtypWRUploadData.PgNm = m_PgTableInfo.PG_NM                              'プログラム名
                                WW_gtypWRUploadData.GokeiKin = m_WRUploadKin                                '合計金額
                                WW_gtypWRUploadData.Inpman = gstrInpMan                                     '社員コード

                                'アップロード
                                WW_RtnSw = WRUploadProcess(WW_gtypWRUploadData, 0, WW_PDFFileNm, PO_ErrMsg, 0)
                                If WW_RtnSw <> 0 Then
                                    WW_TrSw = 1
                                Else
                                    ' The issued-flag update comes before the commit; when
                                    ' UpdateFl_DEN_FL_WRUpload fails, the archive record is
                                    ' rolled back at NEXT_DATA.
                                    'DL11テーブル発行済区分更新
                                    WW_RtnSw = UpdateFl_DEN_FL_WRUpload(WR_DrSeg(WW_DataCount), PO_ErrMsg)
                                    If WW_RtnSw <> 0 Then
                                        WW_TrSw = 1
                                    Else
                                        ' The commit covers the database work done since
                                        ' BeginTrans for this slip.
                                        gcnnWReport.Commit()
                                        WW_TranStart = False
                                        ' Set to 1 once any slip of any document has been committed.
                                        PO_UploadFl = 1
                                        ' Cleared so the next slip cannot reuse this customer's
                                        ' fields.
                                        m_WRUploadTorihikiskCd = ""
                                        m_WRUploadTorihikiskNm1 = ""
                                        m_WRUploadTorihikiskNm2 = ""
                                    End If
                                End If

                            End If

                        End If

' Reached after every row, either by GoTo on a setup failure or by falling through; a rollback
' happens only when a transaction is open and the failure flag is set.
NEXT_DATA:
                        '******************************************************************************
                        'トランザクションのロールバック  
                        '******************************************************************************
                        If WW_TranStart And WW_TrSw = 1 Then
                            '-------------------------------------------------------
                            'トランザクションロールバック  
                            '-------------------------------------------------------
                            gcnnWReport.RollBack()
                            ' Cleared so the next slip starts with no open transaction and no
                            ' failure flag.
                            WW_TranStart = False
                            WW_TrSw = 0
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""
                        End If

                        ' Advances one step per row of WR_DrSeg, whether the row succeeded, failed
                        ' or was skipped.
                        m_frmSyori.CountUp(0)
                        ' Lets the progress form handle the cancel button between rows.
                        Application.DoEvents()

                        '中止ボタン押下時、処理を抜ける
                        If m_frmSyori.CancelClicked Then
                            ' Exit Try leaves both loops at once and goes straight to Finally.
                            PO_ErrMsg = "処理を中止しました。"
                            ' Cancelling skips the temporary folder delete and ends with the -255
                            ' return; Finally still ends the report and closes the connection.
                            Exit Try
                        End If

                    Next
                    ' Page and report may already be ended, so errors here are ignored.
                    If WW_CancelFl = 0 Then
                        ' Runs once per document after its slips, so the page and report from this
                        ' document are ended before the next document starts.
                        Try
                            XlsxReport1.Page.End()
                        Catch ex As Exception
                        End Try
                        Try
                            XlsxReport1.Report.End()
                        Catch ex As Exception
                        End Try
                    End If

                    ' Closing here lets the next document open its own progress form; Finally
                    ' checks for Nothing so the form is not closed twice.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                    End If

                End With

            Next

            'テンポラリフォルダを削除する
            If IO.Directory.Exists(PI_WRTempDirectory) Then
                ' Deletes the folder with every PDF written for all four documents.
                IO.Directory.Delete(PI_WRTempDirectory, True)
            End If

            ' 0 means the run finished, not that every slip succeeded; failed slips were rolled
            ' back and skipped.
            Return 0


        Catch ex As Exception
            ' Unlike the other methods, the error goes into PO_ErrMsg and no message box is shown
            ' here.
            Dim errTrace = New StackTrace(0)
            '     →今の関数名（逆にスタックの末尾にあMainがいる）
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & errTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & errTrace.GetFrame(0).GetMethod.Name
        Finally
            ' Runs after a normal pass too; the empty Catch blocks let the calls through when the
            ' page or report was already ended in the loop.
            If WW_CancelFl = 0 Then
                Try
                    XlsxReport1.Page.End()
                Catch ex As Exception
                End Try
                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' The connection is closed and disposed on every exit, including the early returns.
            Try
                gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try

        End Try

        ' Reached only after an exception or a cancel; PO_ErrMsg then holds the reason.
        Return -255

    End Function


End Class
