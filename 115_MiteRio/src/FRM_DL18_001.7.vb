' Fills the XlsxReport1 invoice workbook one row at a time: sales detail rows, payment rows, tax
' rows, customer header and total rows, and a summary invoice page with one row per billing party.
' These methods share state in m_SeiqNow. That state holds the current row offset cy, the row
' count meisaiCnt, the last printed date and slip key (used to suppress repeats on consecutive
' rows), and the running customer totals that the total row clears. Each function starts its
' result at -255 and returns 0 only when it reaches its final Return. An exception is turned into
' a message box in Finally, built from the exception text plus the method's type and name.
' Print_GokeiSeq drives the summary: it opens each page through MakeNewPage_GokeiSeq, writes every
' party row, and closes the page. It then calls Print_OneSeqsk once per party, with a progress
' count and a cancel check between calls.
Partial Public Class FRM_DL18_001
    Inherits MiteRio.FRM_COM01_001

    '-----------------------------------------------------
    '合計請求書　明細セルカウント
    '-----------------------------------------------------

    ''' <summary>
    ''' 売上伝票の１行を出力(請求書）
    ''' </summary>
    ''' <param name="PI_dr">売上伝票データレコード</param>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    ''' <remarks></remarks>
    Private Function Print_MeisaiUriNormal(ByRef PI_dr As DataRow) As Integer
        ' WV_Msg stays empty unless the Catch fills it, and the Finally block shows a message only
        ' when it is non-empty, so a successful run shows nothing.
        Dim WV_Msg As String = ""
        Const THIS_METHOD_NAME As String = "Print_MeisaiUriNormal"
        ' Only the Return 0 at the end replaces this start value, so any exception leaves the
        ' caller with -255.
        Print_MeisaiUriNormal = -255
        Try

            ' Every cell of this row is written at row offset m_SeiqNow.cy, and this method never
            ' changes it, so the caller must move the row between calls or the next row overwrites
            ' this one.
            Dim WV_CY As Integer = m_SeiqNow.cy
            With XlsxReport1
                '日付(MM/DD)
                '----------------------------------
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr("DEN_YMD")).Trim() Then
                    ' The date is written only when it differs from m_SeiqNow.nowDenYmd, which the
                    ' payment and tax row methods also read and update, so consecutive rows of the
                    ' same date show it once.
                    .Cell("**明細_月日", 0, WV_CY).Value = Com06.ToYMDFormat(PI_dr("DEN_YMD").ToString, Com06.FORMAT_DATE_TYPE.DOT_MD)
                    ' The stored value is trimmed, matching the trimmed value compared above, so
                    ' trailing spaces in the field do not force a reprint.
                    m_SeiqNow.nowDenYmd = CStr(PI_dr("DEN_YMD")).Trim
                End If

                '伝区
                '----------------------------------
                If PI_dr("DENKU_CD").ToString() = "511" Or _
                   PI_dr("DENKU_CD").ToString() = "512" Or _
                   PI_dr("DENKU_CD").ToString() = "531" Or _
                   PI_dr("DENKU_CD").ToString() = "532" Then
                    ' Only the four listed category codes print their category remark; for any
                    ' other code this column stays blank.
                    .Cell("**明細_伝区", 0, WV_CY).Value = PI_dr("DENKU_RM").ToString()
                End If

                '伝票NO
                '----------------------------------
                If (m_SeiqNow.nowDataKbn <> CInt(PI_dr("DATA_KBN"))) Or _
                     (m_SeiqNow.nowDenNo <> CInt(PI_dr("DEN_NO"))) Then

                    ' The slip number prints when either DATA_KBN or DEN_NO differs from the last
                    ' printed pair, so an equal slip number under another data category still
                    ' prints.
                    .Cell("**明細_伝票NO", 0, WV_CY).Value = PI_dr("DEN_NO").ToString
                    ' Both halves of the key are updated together; updating only one would make
                    ' the next comparison use a mixed key.
                    m_SeiqNow.nowDataKbn = CInt(PI_dr("DATA_KBN"))
                    m_SeiqNow.nowDenNo = CInt(PI_dr("DEN_NO"))
                End If

                '商品コード
                '----------------------------------
                If m_Joken.injiHinCd Then
                    If CStr(PI_dr("OUTHIN_CD")).Trim = "" Then
                        ' This column is printed only when m_Joken.injiHinCd is set; a blank
                        ' OUTHIN_CD, after trimming, falls back to HIN_CD.
                        .Cell("**明細_商品コード", 0, WV_CY).Value = CStr(PI_dr("HIN_CD"))
                    Else
                        .Cell("**明細_商品コード", 0, WV_CY).Value = CStr(PI_dr("OUTHIN_CD"))
                    End If
                End If

                '品名１
                '----------------------------------
                If CStr(PI_dr("OUTHIN_NM1")).Trim() = "" Then
                    ' The name column is always printed, unlike the code and spec columns; a blank
                    ' trimmed OUTHIN_NM1 falls back to HIN_NM1.
                    .Cell("**明細_品名１", 0, WV_CY).Value = CStr(PI_dr("HIN_NM1"))
                Else
                    .Cell("**明細_品名１", 0, WV_CY).Value = CStr(PI_dr("OUTHIN_NM1"))
                End If

                '規格型番
                '----------------------------------
                If m_Joken.injiHinNm2 Then
                    If CStr(PI_dr("OUTHIN_NM2")).Trim = "" Then
                        ' The spec column follows m_Joken.injiHinNm2 and falls back to KIKAKU when
                        ' OUTHIN_NM2 is blank after trimming.
                        .Cell("**明細_規格型番", 0, WV_CY).Value = CStr(PI_dr("KIKAKU"))
                    Else
                        .Cell("**明細_規格型番", 0, WV_CY).Value = CStr(PI_dr("OUTHIN_NM2"))
                    End If
                End If

                '伝区が　ここから下は通常納品

                If CStr(PI_dr("DENKU_CD")) <> "590" Then

                    '数量、単位
                    '----------------------------------
                    If CStr(PI_dr("TANKA_FL")) = "P" Or CStr(PI_dr("TANKA_FL")) = "K" Then
                        ' Rows whose DENKU_CD is "590" stop after the name columns. For other rows
                        ' with TANKA_FL "P" or "K", the piece quantity SUR is printed only when it
                        ' is non-zero.
                        If CDec(PI_dr("SUR")) <> 0 Then
                            .Cell("**明細_数量", 0, WV_CY).Value = _
                                    DecimalFormatString(CDec(PI_dr("SUR")), _
                                                        gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                        End If

                    Else
                        ' For any other TANKA_FL, the case quantity is printed even when zero. The
                        ' breakdown cell then gets "(", the formatted SUR, TANI_NM and ")", so
                        ' CASE_SUR 2 with SUR 24 shows 2 beside "(24" plus the unit and ")".
                        .Cell("**明細_数量", 0, WV_CY).Value = _
                                        DecimalFormatString(CDec(PI_dr("CASE_SUR")), _
                                                            gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                        .Cell("**数量内訳", 0, WV_CY).Value = _
                                        "(" & _
                                        DecimalFormatString(CDec(PI_dr("SUR")), gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero) & _
                                        CStr(PI_dr("TANI_NM")) & ")"

                    End If

                    ' Weight is printed only when JUR is non-zero, and the weight-unit test below
                    ' uses the same condition, so both cells stay blank together.
                    If CDec(PI_dr("JUR")) <> 0 Then
                        .Cell("**明細_重量", 0, WV_CY).Value = _
                                DecimalFormatString(CDec(PI_dr("JUR")), _
                                                    gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                    End If

                    If CStr(PI_dr("TANKA_FL")) = "P" Or CStr(PI_dr("TANKA_FL")) = "K" Then
                        ' The unit follows the quantity choice above: the piece unit TANI_NM for
                        ' "P"/"K", and the case unit CASE_TANI_NM otherwise.
                        .Cell("**明細_単位", 0, WV_CY).Value = CStr(PI_dr("TANI_NM"))
                    Else
                        .Cell("**明細_単位", 0, WV_CY).Value = CStr(PI_dr("CASE_TANI_NM"))
                    End If

                    If CDec(PI_dr("JUR")) <> 0 Then
                        .Cell("**明細_重量単位", 0, WV_CY).Value = CStr(PI_dr("JUR_TANI_NM"))
                    End If

                    '単価
                    '----------------------------------
                    If CDec(PI_dr("TANKA")) <> 0 Then
                        ' A zero unit price leaves the price cell blank instead of printing 0.
                        .Cell("**明細_単価", 0, WV_CY).Value = _
                                DecimalFormatString(CDec(PI_dr("TANKA")), _
                                                    gKetaTANKA_SYOSU_DISP, m_Joken.TankaInjiDecZero)
                    End If

                    '課税＋税率
                    '----------------------------------
                    If CStr(PI_dr("KAZEI_CD")) <> "" Then
                        ' Select Case True runs the first Case whose condition holds; a negative
                        ' ZEIRIT matches none of them, so nothing is printed.
                        Select Case True

                            '１００％課税
                            '------------------------
                            Case CInt(PI_dr("ZEIRIT")) >= 100
                                ' Rates of 100 or more get no padding, the 10 to 99 case adds one
                                ' space and the 1 to 9 case adds two, so the text keeps one width:
                                ' remark R with 8 gives "(R  8%)" and with 10 gives "(R 10%)".
                                .Cell("**明細_課税+税率", 0, WV_CY).Value = _
                                        "(" & CStr(PI_dr("KAZEI_RM")) & CStr(CInt(PI_dr("ZEIRIT"))) & "%)"

                                '１０－９９％課税
                                '------------------------
                            Case 10 <= CInt(PI_dr("ZEIRIT")) And CInt(PI_dr("ZEIRIT")) < 100
                                .Cell("**明細_課税+税率", 0, WV_CY).Value = _
                                        "(" & CStr(PI_dr("KAZEI_RM")) & " " & CStr(CInt(PI_dr("ZEIRIT"))) & "%)"

                                '０－９％課税
                                '-------------------------
                            Case 0 <= CInt(PI_dr("ZEIRIT")) And CInt(PI_dr("ZEIRIT")) < 10
                                ' A rate of exactly 0 prints only the remark in parentheses, with
                                ' no percentage.
                                If CInt(PI_dr("ZEIRIT")) <> 0 Then
                                    .Cell("**明細_課税+税率", 0, WV_CY).Value = _
                                        "(" & CStr(PI_dr("KAZEI_RM")) & "  " & CStr(CInt(PI_dr("ZEIRIT"))) & "%)"

                                Else
                                    .Cell("**明細_課税+税率", 0, WV_CY).Value = _
                                        "(" & CStr(PI_dr("KAZEI_RM")) & ")"

                                End If
                        End Select

                    End If

                    '金額
                    '----------------------------------
                    If CDec(PI_dr("KIN")) <> 0 Then
                        ' The amount goes through Com06.ToCurrency and is omitted when KIN is
                        ' zero.
                        .Cell("**明細_金額", 0, WV_CY).Value = Com06.ToCurrency(PI_dr("KIN").ToString)
                    End If

                    '納入先名
                    '----------------------------------
                    If PI_dr("LINE_NO").ToString.Equals("1") Then
                        ' The delivery name is printed only when the text of LINE_NO equals "1"
                        ' exactly; a value such as "01" does not match.
                        .Cell("**明細_納入先名", 0, WV_CY).Value = PI_dr("NOUNYU_NM1").ToString
                    End If

                    '備考
                    '----------------------------------
                    .Cell("**明細_備考１", 0, WV_CY).Value = PI_dr("BIKOU").ToString
                    ' Both remark cells are always written, even when the text is empty.
                    .Cell("**明細_備考２", 0, WV_CY).Value = PI_dr("BIKOU2").ToString

                End If

            End With

            ' Finally still runs after this Return, but WV_Msg is empty, so no message appears.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the declaring type
            ' and this function's name to the exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                ' The caption is always C_XLS_SHEET_NM_SEI, whichever sheet is being printed.
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    ''' <summary>
    ''' 帳票出力用文字列編集
    ''' </summary>
    ''' <param name="PI_dec">編集前Decimal</param>
    ''' <param name="PI_syosuKeta">少数点桁数</param>
    ''' <param name="PI_zeroStyle">印字スタイル</param>
    ''' <returns>編集後文字列</returns>
    ''' <remarks></remarks>
    Private Function DecimalFormatString(ByVal PI_dec As Decimal, _
                                         ByVal PI_syosuKeta As Integer, _
                                         ByVal PI_zeroStyle As enmInjiDecimalZero) As String
        DecimalFormatString = ""

        ' The "F" format with PI_syosuKeta gives fixed-point text with exactly that many decimals,
        ' rounded, e.g. 3.456 with 2 gives "3.46" and 12 gives "12.00".
        Dim WV_suuchiStr As String = PI_dec.ToString("F" & PI_syosuKeta)
        ' With zero decimals the text has no separator or fraction, so it goes straight to
        ' ToCurrency and PI_zeroStyle is ignored.
        If PI_syosuKeta = 0 Then
            '少数点以下を０として出力しない
            DecimalFormatString = ToCurrency(WV_suuchiStr)

        Else
            '少数点以下を全て０で出力するか半角空白で出力するか
            Dim WV_syosuntenStr As String = _
                    WV_suuchiStr.Substring(WV_suuchiStr.Length - PI_syosuKeta, PI_syosuKeta)
            ' The fraction tested below is the last PI_syosuKeta characters of that text, e.g.
            ' "00" from "12.00".
            Select Case PI_zeroStyle

                '全て０で出力
                '----------------------------------------
                Case enmInjiDecimalZero.Zero
                    ' Zero style keeps the fraction as it is, so 12 with two decimals stays
                    ' "12.00" before ToCurrency.
                    DecimalFormatString = ToCurrency(WV_suuchiStr)

                    '（小数点以下が全て０の場合）少数点＋少数点以下の数字＝全て半角空白で出力
                    '------------------------------------------------------------
                Case enmInjiDecimalZero.Space
                    If CDec(WV_syosuntenStr) = 0 Then
                        ' When the fraction is all zeros, the integer part is cut off by dropping
                        ' the fraction plus one separator character and passed through ToCurrency
                        ' twice. PI_syosuKeta + 1 spaces are then appended, so "12.00" becomes the
                        ' formatted "12" plus three spaces and keeps its width.
                        DecimalFormatString = ToCurrency(ToCurrency(WV_suuchiStr.Substring(0, WV_suuchiStr.Length - (PI_syosuKeta + 1)))) & New String(" "c, PI_syosuKeta + 1)
                    Else
                        ' A non-zero fraction keeps all its digits, trailing zeros included, e.g.
                        ' "12.50".
                        DecimalFormatString = ToCurrency(WV_suuchiStr)
                    End If

                Case Else
                    ' Any other style drops an all-zero fraction without padding, so "12.00"
                    ' prints as the integer part alone and is narrower than "12.50".
                    If CDec(WV_syosuntenStr) = 0 Then
                        DecimalFormatString = ToCurrency(ToCurrency(WV_suuchiStr.Substring(0, WV_suuchiStr.Length - (PI_syosuKeta + 1))))
                    Else
                        DecimalFormatString = ToCurrency(WV_suuchiStr)
                    End If

            End Select
        End If
    End Function

    ''' <summary>
    ''' 売上伝票の入金行を出力
    ''' </summary>
    ''' <param name="PI_dr">売上伝票データレコード</param>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    ''' <remarks></remarks>
    Private Function Print_MeisaiNyukin(ByRef PI_dr As DataRow) As Integer
        Dim WV_Msg As String = ""
        Const THIS_METHOD_NAME As String = "Print_MeisaiNyukin"
        Print_MeisaiNyukin = -255
        Try

            ' The payment row uses the same row offset and the same shared last-date and last-slip
            ' state as the sales row, so a payment on the same date or slip as the row above
            ' leaves those cells blank.
            Dim WV_CY As Integer = m_SeiqNow.cy
            ' Unlike the sales row, the name column is the category remark and account name joined
            ' by a space, and the amount and first remark are written even when zero or empty.
            With XlsxReport1

                '日付(MM/DD)
                '----------------------------------
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr("DEN_YMD")).Trim() Then
                    .Cell("**明細_月日", 0, WV_CY).Value = Com06.ToYMDFormat(PI_dr("DEN_YMD").ToString, Com06.FORMAT_DATE_TYPE.DOT_MD)
                    m_SeiqNow.nowDenYmd = CStr(PI_dr("DEN_YMD")).Trim
                End If

                '伝票NO
                '----------------------------------
                If (m_SeiqNow.nowDataKbn <> CInt(PI_dr("DATA_KBN"))) Or _
                     (m_SeiqNow.nowDenNo <> CInt(PI_dr("DEN_NO"))) Then

                    ' The slip number follows the same two-part key rule as the sales row.
                    .Cell("**明細_伝票NO", 0, WV_CY).Value = PI_dr("DEN_NO").ToString
                    m_SeiqNow.nowDataKbn = CInt(PI_dr("DATA_KBN"))
                    m_SeiqNow.nowDenNo = CInt(PI_dr("DEN_NO"))
                End If

                '品名１
                '----------------------------------
                .Cell("**明細_品名１", 0, WV_CY).Value = CStr(PI_dr("DENKU_RM")) & " " & _
                                                        CStr(PI_dr("KOZA_NM"))

                '金額
                '----------------------------------
                .Cell("**明細_金額", 0, WV_CY).Value = ToCurrency(CStr(PI_dr("KIN")))

                '備考
                '----------------------------------
                .Cell("**明細_備考１", 0, WV_CY).Value = PI_dr("BIKOU").ToString

            End With

            ' The only path that returns 0; any exception keeps -255.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 売上伝票の得意先行を出力（請求書)
    ''' </summary>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    ''' <remarks></remarks>
    Private Function Print_MeisaiTokskTop() As Integer
        Dim WV_Msg As String = ""
        Const THIS_METHOD_NAME As String = "Print_MeisaiTokskTop"
        Print_MeisaiTokskTop = -255
        Try

            With XlsxReport1

                ' When meisaiCnt has reached 30, MakeNewPage is called before writing. A negative
                ' result jumps to ExitProc, skipping Return 0, so this method returns -255 and
                ' shows no message of its own because WV_Msg is still empty.
                If m_SeiqNow.meisaiCnt >= 30 Then If MakeNewPage() < 0 Then GoTo ExitProc

                ' The customer header spreads over the detail columns: the first name goes in the
                ' product code column, the second name in the name column, and the code in
                ' parentheses in the remark cell, e.g. code 123 prints "(123)".
                .Cell("**明細_商品コード", 0, m_SeiqNow.cy).Value = m_SeiqNow.denTokskNm1
                .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = m_SeiqNow.denTokskNm2
                .Cell("**明細_備考", 0, m_SeiqNow.cy).Value = "(" & m_SeiqNow.denTokskCd & ")"

                ' The row written here is counted through MeisaiCountUp, whose count the 30-row
                ' test above reads on the next call.
                m_SeiqNow.MeisaiCountUp()

            End With

            Return 0

' ExitProc follows Return 0, so only the GoTo reaches it, and control leaves the Try with the
' result still -255.
ExitProc:

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 売上伝票の得意先合計行を出力（請求書)
    ''' </summary>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    ''' <remarks></remarks>
    Private Function Print_MeisaiTokskGokei() As Integer
        Dim WV_Msg As String = ""
        Const THIS_METHOD_NAME As String = "Print_MeisaiTokskGokei"
        Print_MeisaiTokskGokei = -255
        Try

            With XlsxReport1

                ' Same 30-row page-break test and failure path as the customer header row.
                If m_SeiqNow.meisaiCnt >= 30 Then If MakeNewPage() < 0 Then GoTo ExitProc

                .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "売上合計"
                ' The printed total is the tax-excluded sum plus the tax held in m_SeiqNow, e.g.
                ' 10000 and 800 give 10800 before ToCurrency formats it.
                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = _
                    ToCurrency(m_SeiqNow.tokskKeiNuki + m_SeiqNow.tokskKeiZei)

                m_SeiqNow.MeisaiCountUp()
                ' Both running totals are cleared only after the total is printed; without this,
                ' one customer's sales would carry into the next customer's total.
                m_SeiqNow.tokskKeiNuki = 0
                m_SeiqNow.tokskKeiZei = 0

            End With

            Return 0

ExitProc:

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 売上伝票の消費税行を出力(請求書）
    ''' </summary>
    ''' <param name="PI_dr">売上伝票データレコード</param>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    Private Function Print_MeisaiUriTax(ByRef PI_dr As DataRow) As Integer
        Dim WV_Msg As String = ""
        Print_MeisaiUriTax = -255
        Try

            ' The tax row reads and updates the same last-date and last-slip state, so a tax row
            ' after lines of the same slip prints no date or slip number.
            Dim WV_CY As Integer = m_SeiqNow.cy
            With XlsxReport1
                '日付(MM/DD)
                '----------------------------------
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr("DEN_YMD")).Trim() Then
                    .Cell("**明細_月日", 0, WV_CY).Value = Com06.ToYMDFormat(PI_dr("DEN_YMD").ToString, Com06.FORMAT_DATE_TYPE.DOT_MD)
                    m_SeiqNow.nowDenYmd = CStr(PI_dr("DEN_YMD")).Trim
                End If

                '伝票NO
                '----------------------------------
                If (m_SeiqNow.nowDataKbn <> CInt(PI_dr("DATA_KBN"))) Or _
                     (m_SeiqNow.nowDenNo <> CInt(PI_dr("DEN_NO"))) Then
                    .Cell("**明細_伝票NO", 0, WV_CY).Value = PI_dr("DEN_NO").ToString
                    m_SeiqNow.nowDataKbn = CInt(PI_dr("DATA_KBN"))
                    m_SeiqNow.nowDenNo = CInt(PI_dr("DEN_NO"))
                End If

                '品名１（消費税行の名称）
                '----------------------------------
                .Cell("**明細_品名１", 0, WV_CY).Value = CStr(PI_dr("HIN_NM1"))

                '金額（消費税行の税額は IKKATUZEI）
                '----------------------------------
                If CDec(PI_dr("IKKATUZEI")) <> 0 Then
                    ' The tax amount comes from IKKATUZEI, not KIN, and a zero tax leaves the
                    ' amount blank; the HIN_NM1 name above is always written.
                    .Cell("**明細_金額", 0, WV_CY).Value = Com06.ToCurrency(CDec(PI_dr("IKKATUZEI")))
                End If
            End With

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 合計請求書の改ページ（ページ開始とヘッダー部の印字）
    ''' </summary>
    ''' <param name="PI_pageNo">ページ番号</param>
    ''' <param name="PI_dr">請求書データレコード配列（入金グループ）</param>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    Private Function MakeNewPage_GokeiSeq(ByVal PI_pageNo As Integer, _
                                          ByRef PI_dr() As DataRow) As Integer
        Dim WV_Msg As String = ""
        MakeNewPage_GokeiSeq = -255
        Try
            With XlsxReport1

                ' The sheet is C_XLS_SHEET_NM_GOKEI_HIKAE unless m_nowDocNm equals
                ' C_XLS_SHEET_NM_SEI, in which case C_XLS_SHEET_NM_GOKEI_SEI is used.
                Dim WV_SheetNm As String = C_XLS_SHEET_NM_GOKEI_HIKAE
                If m_nowDocNm = C_XLS_SHEET_NM_SEI Then WV_SheetNm = C_XLS_SHEET_NM_GOKEI_SEI

                '改ページ処理
                If PI_pageNo <> 1 Then .Page.End()
                ' Every page after page 1 ends the open page first; page 1 expects no page to be
                ' open.
                .Page.Start(WV_SheetNm, "1")

                'ヘッダー部（グループ先頭の請求先）
                Dim drWork() As DataRow = m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(PI_dr(0).Item("SEQSK_CD")) & "'", "")

                ' The header comes from the SeqInfo row whose SEQSK_CD matches the group's first
                ' record. If no row matches, drWork(0) throws, and the Catch shows the error and
                ' returns -255.
                .Cell("**自社名").Value = drWork(0).Item("KAISYA_NM").ToString
                ' The office name is trimmed, while the company name above is written untrimmed.
                .Cell("**事業所名", 0, 0).Value = CType(drWork(0).Item("JIGYOU_NM"), String).Trim()
                If m_Joken.injiHakkoYmd Then
                    ' The issue-date title and value are written only when m_Joken.injiHakkoYmd is
                    ' set; otherwise both cells are left untouched.
                    .Cell("**発行日タイトル").Value = "発行日"
                    .Cell("**発行日").Value = ToYMDFormat(m_Joken.HakkoYmd, FORMAT_DATE_TYPE.JP_YMD)
                End If
                ' When the result of Com06_DDto99 on the closing date ends in "99", the cell shows
                ' year and month followed by "末日"; otherwise it shows the full date.
                If Com06_DDto99(m_Joken.SimeYmd).EndsWith("99") Then
                    .Cell("**締日").Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YM) & "末日"
                Else
                    .Cell("**締日").Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YMD)
                End If
                ' The page number passed in by the caller is written as an integer.
                .Cell("**ページ番号").Value = PI_pageNo

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 請求先データを出力(合計請求書）
    ''' </summary>
    ''' <param name="PI_NyukinGrpKbn">入金グループ区分</param>
    ''' <param name="PI_dr">請求書データレコード配列</param>
    ''' <returns> 0:実行成功   0以外:実行失敗</returns>
    ''' <remarks></remarks>
    Private Function Print_GokeiSeq(ByVal PI_NyukinGrpKbn As String, _
                                    ByRef PI_dr() As DataRow) As Integer

        Dim WV_Msg As String = ""
        Const THIS_METHOD_NAME As String = "Print_GokeiSeq"
        Print_GokeiSeq = -255


        ' Row offset of the current summary row, copied from m_SeiqNow.cy before each row is
        ' written.
        Dim WV_SeqCY As Integer = 0
        Try
            With XlsxReport1

                ' State is reset for each call, and the billing code is taken from the first row.
                ' PI_dr must hold at least one row, because PI_dr(0) is read here and in
                ' MakeNewPage_GokeiSeq; an empty array throws and ends as -255 with a message.
                m_SeiqNow.Initialize()
                m_SeiqNow.SeqskCd = CStr(PI_dr(0).Item("SEQSK_CD"))

                '１枚目の請求先ヘッダー部を印字
                '---------------------------------------
                m_SeiqNow.meisaiCnt = 1
                ' The count and page number both start at 1 before the first page header is
                ' printed.
                m_SeiqNow.pageNo = 1
                If MakeNewPage_GokeiSeq(1, PI_dr) < 0 Then GoTo ExitProc

                '明細行を出力
                '----------------------------------
                For WV_PCNT As Integer = 0 To PI_dr.Length - 1

                    ' The page-full test runs before each row is written. Once meisaiCnt exceeds
                    ' C_DSN_MEISAI_CNT_GOKEI_SEQ, a new page is started, and then the count
                    ' returns to 1 and cy to 0, so the row lands at the top of the new page.
                    If m_SeiqNow.meisaiCnt > C_DSN_MEISAI_CNT_GOKEI_SEQ Then
                        m_SeiqNow.pageNo += 1
                        If MakeNewPage_GokeiSeq(m_SeiqNow.pageNo, PI_dr) < 0 Then GoTo ExitProc
                        m_SeiqNow.meisaiCnt = 1
                        m_SeiqNow.cy = 0
                    End If

                    '全体で使われている行を取得
                    WV_SeqCY = m_SeiqNow.cy

                    '請求先情報(コード＆名称)
                    '------------------------------
                    .Cell("**請求先コード", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("SEQSK_CD")
                    ' All cells of one party row use WV_SeqCY, which is read once per row, so the
                    ' row stays aligned even though m_SeiqNow.cy changes only at the count-up
                    ' below.
                    .Cell("**請求先名１", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("SEQSK_NM1")
                    .Cell("**請求先名２", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("SEQSK_NM2")

                    '前月、入金関連
                    '------------------------------
                    If m_Joken.gokeiUriOnly = False Then

                        '先月繰越金額
                        .Cell("**前回請求額", 0, WV_SeqCY).Attr.Format = "#,##0"
                        ' The four balance columns are written only when m_Joken.gokeiUriOnly is
                        ' False. Each cell gets "#,##0" before its value, giving thousands
                        ' separators and no decimals.
                        .Cell("**前回請求額", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("ZENZAN")

                        '入金
                        .Cell("**御入金額", 0, WV_SeqCY).Attr.Format = "#,##0"
                        ' Payment and adjustment go through CDec, while the previous balance and
                        ' carryover are written as the raw field values.
                        .Cell("**御入金額", 0, WV_SeqCY).Value = CDec(PI_dr(WV_PCNT).Item("NYU_KIN"))

                        '調整額
                        .Cell("**調整額", 0, WV_SeqCY).Attr.Format = "#,##0"
                        .Cell("**調整額", 0, WV_SeqCY).Value = CDec(PI_dr(WV_PCNT).Item("NYU_TYOSEI"))

                        .Cell("**差引繰越額", 0, WV_SeqCY).Attr.Format = "#,##0"
                        .Cell("**差引繰越額", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("KURIKOSI")
                    End If

                    '今回請求額
                    '------------------------------
                    .Cell("**税抜御買上額", 0, WV_SeqCY).Attr.Format = "#,##0"
                    ' The tax-excluded purchase is derived as URI_KIN minus IKKATUZEI, e.g. 11000
                    ' minus 1000 gives 10000, while the next cell shows URI_KIN itself.
                    .Cell("**税抜御買上額", 0, WV_SeqCY).Value = CDec(PI_dr(WV_PCNT).Item("URI_KIN")) - CDec(PI_dr(WV_PCNT).Item("IKKATUZEI"))
                    .Cell("**今回御買上額", 0, WV_SeqCY).Attr.Format = "#,##0"
                    .Cell("**今回御買上額", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("URI_KIN")
                    If CInt(PI_dr(WV_PCNT).Item("TAX_PROC_FL")) = 2 Then
                        ' When TAX_PROC_FL is 2, the tax is written as text in parentheses via
                        ' ToCurrency and carries no number format; any other flag writes the
                        ' number with "#,##0".
                        .Cell("**消費税", 0, WV_SeqCY).Value = "(" & ToCurrency(PI_dr(WV_PCNT).Item("IKKATUZEI")) & ")"
                    Else
                        .Cell("**消費税", 0, WV_SeqCY).Attr.Format = "#,##0"
                        .Cell("**消費税", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("IKKATUZEI")
                    End If

                    .Cell("**今回御請求額", 0, WV_SeqCY).Attr.Format = "#,##0"
                    ' KONZAN is written as stored; this method does not recompute it from the
                    ' columns above.
                    .Cell("**今回御請求額", 0, WV_SeqCY).Value = PI_dr(WV_PCNT).Item("KONZAN")

                    '行カウント＆改頁処理
                    '------------------------------
                    m_SeiqNow.MeisaiCountUp_GokeiSeiq()
                Next

                ' Closes the last summary page before any per-party output starts.
                .Page.End()

                '１得意先（請求先）ごとに明細印字
                '----------------------------------
                For WV_SeqCnt As Integer = 0 To PI_dr.Length - 1
                    ' m_drSeqsk is set to the current row immediately before the argument-less
                    ' Print_OneSeqsk call; after a successful call the same row gets Sumi = 1.
                    m_drSeqsk = PI_dr(WV_SeqCnt)

                    '請求先毎の明細・受領書出力
                    '------------------------------------------------
                    If Print_OneSeqsk() < 0 Then GoTo ExitProc

                    'カウントアップ
                    m_drSeqsk.Item("Sumi") = 1
                    ' The progress count and DoEvents let the progress form repaint and register a
                    ' cancel click before the check below.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()

                    '中止ボタン
                    '-----------------------------------------
                    If m_frmSyori.CancelClicked Then
                        ' On cancel the message is set, so Finally shows it, and the jump skips
                        ' Return 0, leaving -255; rows already processed keep Sumi = 1.
                        WV_Msg = "処理を中止しました。"
                        GoTo ExitProc
                    End If
                Next

            End With

            Return 0

' Reached only by GoTo: a failed page start, a failed Print_OneSeqsk, or a cancel.
ExitProc:

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            WV_Msg = ex.Message & vbCrLf & vbCrLf & _
                     st.GetMethod.ReflectedType.ToString & vbCrLf & _
                     st.GetMethod.Name
        Finally
            If WV_Msg <> "" Then
                ' As in the other methods, the caption is C_XLS_SHEET_NM_SEI for both errors and
                ' the cancel notice.
                MessageBox.Show(WV_Msg, C_XLS_SHEET_NM_SEI, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

End Class
