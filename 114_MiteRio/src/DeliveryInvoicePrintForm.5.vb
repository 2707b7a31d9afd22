' Fills the delivery note, invoice and three-part sheet templates from the detail rows of one
' slip, page by page, and computes the slip totals. PrintDenpyo selects the rows for one data
' number and walks them in line order. It calls MakeNewPage for the first row and whenever the
' current page's detail slots are full. MakeNewPage ends the previous page, chooses the sheet from
' m_nowDocNm, sets m_meisaiCnt (which the page-break test reads) and writes the header fields.
' DecimalFormatString turns weights, quantities and unit prices into text, with the decimal part
' shown, blanked or dropped according to the print conditions.
Imports System.Reflection
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VB
Imports GrapeCity.Win.Editors

Imports System.Runtime.InteropServices 'DllImportを行うため必要

Imports FarPoint.Win.Spread.Model
Imports System.Type
Imports System.Convert



Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

    'レポート種類
    '  納品書
    '  請求書
    '  納品書(控)

    '帳票の設定値

    '******************************************************
    '処理名：伝票帳票印字処理
    '
    '機能：伝票帳票印字処理
    '
    '備考:
    '
    '******************************************************
    Private Function PrintDenpyo(ByVal PI_DataNo As Integer) As Integer

        ' Counts every row taken from the slip. Rows at or above the tax-line threshold undo their
        ' own increment, so only printed rows move it toward the page-break point.
        Dim WR_LineCnt As Integer
        ' Row offset passed to each "**" cell. Each printed detail takes two template rows, so it
        ' steps by 2 and goes back to 0 on a new page.
        Dim WR_Ret As Integer
        Dim WR_errmsg As String = ""
        Dim WR_PageCnt As Integer
        Dim WR_GoukeiKin As Decimal
        Dim WR_ZeinukiKin As Decimal
        Dim WR_ZeiKin As Decimal

        ' Stays -255 unless every step up to the final page end succeeds; the Catch never changes
        ' it.
        PrintDenpyo = -255

        Try
            With XlsxReport1
                'データ取得
                Dim WR_RotArray() As DataRow = m_dtMeisai.Select("DATA_NO =" & PI_DataNo, "LINE_NO ASC")
                '新しいページを作成する
                WR_PageCnt = 1
                ' Runs before the loop so that m_meisaiCnt is set before the first page-break
                ' test. With no matching rows, reading element 0 raises an exception, and the
                ' Catch reports it as a -255 return.
                Call MakeNewPage(WR_PageCnt, WR_RotArray(0))

                '合計の初期化
                WR_GoukeiKin = 0
                WR_ZeinukiKin = 0
                WR_ZeiKin = 0
                '行№の初期化
                WR_LineCnt = 1
                '御買上額初期化
                m_WRUploadKin = 0
                ' Reset before printing and set only after the loop, so on a failure the upload
                ' amount stays 0 and the company name stays blank.
                m_WRUploadKaiNm = ""
                'データセット
                For i As Integer = 0 To WR_RotArray.Length - 1
                    Dim WR_Row As DataRow = WR_RotArray(i)
                    If i <> 0 Then
                        ' Breaks when the row counter passes a full page. With m_meisaiCnt = 5,
                        ' rows 1–5 fill page 1 at offsets 0, 2, 4, 6 and 8. Row 6 equals 5*1+1 and
                        ' starts page 2 at offset 0, and row 11 starts page 3. Tax-line rows never
                        ' trigger a break.
                        If WR_LineCnt = (m_meisaiCnt * WR_PageCnt + 1) AndAlso CInt(WR_Row.Item("LINE_NO")) < FK01.gunyTAX_LAST_LINE_NO Then
                            '新しいページを作成する
                            WR_PageCnt += 1
                            Call MakeNewPage(WR_PageCnt, WR_RotArray(i))
                            WR_Ret = 0
                        Else
                            WR_Ret += 2
                        End If
                    End If
                    ' Tax-line rows are not printed. Taking the counter and offset back by one
                    ' slot lets the next printed row reuse the slot, while their amounts still
                    ' reach the totals below.
                    If CInt(WR_Row.Item("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                        WR_LineCnt -= 1
                        WR_Ret -= 2
                    Else
                        '商品コードの印字区分がONの時にセット
                        If m_Joken.InjiHinCd Then
                            ' The output product code or name is printed when it is non-blank;
                            ' otherwise the master's HIN_CD, HIN_NM1 or KIKAKU is used.
                            If CStr(WR_Row.Item("OUTHIN_CD")).Trim = "" Then
                                .Cell("**商品コード", 0, WR_Ret).Value = CStr(WR_Row.Item("HIN_CD"))
                            Else
                                .Cell("**商品コード", 0, WR_Ret).Value = CStr(WR_Row.Item("OUTHIN_CD"))
                            End If
                        End If

                        If CStr(WR_Row.Item("OUTHIN_NM1")).Trim = "" Then
                            .Cell("**品名１", 0, WR_Ret).Value = CStr(WR_Row.Item("HIN_NM1"))
                        Else
                            .Cell("**品名１", 0, WR_Ret).Value = CStr(WR_Row.Item("OUTHIN_NM1"))
                        End If
                        '品名２の印字区分がONの時にセット
                        If m_Joken.InjiHinNm2 Then
                            If CStr(WR_Row.Item("OUTHIN_NM2")).Trim = "" Then
                                .Cell("**品名２", 0, WR_Ret).Value = CStr(WR_Row.Item("KIKAKU"))
                            Else
                                .Cell("**品名２", 0, WR_Ret).Value = CStr(WR_Row.Item("OUTHIN_NM2"))
                            End If
                        End If
                        ' Only these six slip-type codes print the slip-type remark on the line.
                        If CStr(WR_Row.Item("DENKU_CD")) = "512" Or CStr(WR_Row.Item("DENKU_CD")) = "522" Or
                           CStr(WR_Row.Item("DENKU_CD")) = "532" Or CStr(WR_Row.Item("DENKU_CD")) = "511" Or
                           CStr(WR_Row.Item("DENKU_CD")) = "521" Or CStr(WR_Row.Item("DENKU_CD")) = "531" Then

                            .Cell("**伝区", 0, WR_Ret).Value = CStr(WR_Row.Item("DENKU_RM"))
                        End If
                        ' Type 590 lines skip units, weight, quantity, tax label, unit price and
                        ' amount; the remarks below are still printed.
                        If CStr(WR_Row.Item("DENKU_CD")) <> "590" Then
                            '数量
                            If CStr(WR_Row.Item("TANKA_FL")) = "P" Or CStr(WR_Row.Item("TANKA_FL")) = "K" Then
                                ' P and K price flags count in single units (TANI_NM); any other
                                ' flag counts in cases (CASE_TANI_NM).
                                .Cell("**数単位", 0, WR_Ret).Value = CStr(WR_Row.Item("TANI_NM"))
                            Else
                                .Cell("**数単位", 0, WR_Ret).Value = CStr(WR_Row.Item("CASE_TANI_NM"))
                            End If
                            ' 重量
                            If CDec(WR_Row.Item("JUR")) <> 0 Then
                                ' A zero weight, quantity, unit price or amount leaves its cell
                                ' empty instead of printing 0.
                                .Cell("**重量", 0, WR_Ret).Value = DecimalFormatString(CDec(WR_Row.Item("JUR")), _
                                                                                     FK01.gKetaJUR_SYOSU_DISP, _
                                                                                     m_Joken.JurInjiDecZero)
                            End If
                            If CDec(WR_Row.Item("SUR")) <> 0 Then
                                If CStr(WR_Row.Item("TANKA_FL")) = "P" Or CStr(WR_Row.Item("TANKA_FL")) = "K" Then
                                    .Cell("**数量", 0, WR_Ret).Value = DecimalFormatString(CDec(WR_Row.Item("SUR")), _
                                                                                         FK01.gKetaSUR_SYOSU_DISP, _
                                                                                         m_Joken.SurInjiDecZero)
                                    .Cell("**数量内訳", 0, WR_Ret).Value = ""
                                Else
                                    ' Case pricing prints the case count with no decimals,
                                    ' followed by the unit quantity in brackets. For example, 3
                                    ' cases with SUR 36 and TANI_NM "個" print "3" and "(36個)".
                                    .Cell("**数量", 0, WR_Ret).Value = DecimalFormatString(CDec(WR_Row.Item("CASE_SUR")), _
                                                                                         0, _
                                                                                         SalesPrintData.enmInjiDecimalZero.Nasi)

                                    .Cell("**数量内訳", 0, WR_Ret).Value = "(" & DecimalFormatString(CDec(WR_Row.Item("SUR")), _
                                                                                                     FK01.gKetaSUR_SYOSU_DISP, _
                                                                                                     m_Joken.SurInjiDecZero) & CStr(WR_Row.Item("TANI_NM")) & ")"
                                End If
                            End If

                            If m_Joken.printKin Then
                                '課税区分の表示
                                '税抜きで印字の場合、課税の場合は課税区分を表示する
                                If CStr(WR_Row.Item("KAZEI_CD")) <> "" Then
                                    ' Pads the rate to a fixed width: 3 digits take no space, 2
                                    ' digits one space and 1 digit two spaces. With KAZEI_RM "課",
                                    ' rate 10 gives "(課 10%)" and rate 8 gives "(課  8%)". Rate 0
                                    ' gives "(課)", and a negative rate matches no case, so nothing
                                    ' is written.
                                    Select Case CInt(WR_Row.Item("ZEIRIT_KBN"))
                                        Case 1
                                            '課税（10%)を選択こと
                                            Select Case CInt(WR_Row.Item("ZEIRIT"))
                                                Case Is >= 100
                                                    .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                        "(" & CStr(WR_Row.Item("KAZEI_RM")) & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                Case 10 To 99
                                                    .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                        "(" & CStr(WR_Row.Item("KAZEI_RM")) & " " & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                Case 0 To 9
                                                    If CInt(WR_Row.Item("ZEIRIT")) = 0 Then
                                                        .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                            "(" & CStr(WR_Row.Item("KAZEI_RM")) & ")"
                                                    Else
                                                        .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                            "(" & CStr(WR_Row.Item("KAZEI_RM")) & "  " & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                    End If
                                            End Select

                                        Case Else
                                            '課税（8%)を選択こと
                                            Select Case CInt(WR_Row.Item("ZEIRIT"))
                                                Case Is >= 100
                                                    .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                        "(" & CStr(WR_Row.Item("KAZEI_RM")) & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                Case 10 To 99
                                                    .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                        "(" & CStr(WR_Row.Item("KAZEI_RM")) & " " & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                Case 0 To 9
                                                    If CInt(WR_Row.Item("ZEIRIT")) = 0 Then
                                                        .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                            "(" & CStr(WR_Row.Item("KAZEI_RM")) & ")"
                                                    Else
                                                        .Cell("**明細_課税+税率", 0, WR_Ret).Value = _
                                                            "(" & CStr(WR_Row.Item("KAZEI_RM")) & "  " & CInt(WR_Row.Item("ZEIRIT")) & "%)"
                                                    End If
                                            End Select
                                    End Select
                                End If
                            End If
                            If m_Joken.printKin Then
                                ' 重単位 単価 金額 
                                If CDec(WR_Row.Item("JUR")) <> 0 Then
                                    .Cell("**重単位", 0, WR_Ret).Value = CStr(WR_Row.Item("JUR_TANI_NM"))
                                End If
                                If CDec(WR_Row.Item("TANKA")) <> 0 Then
                                    .Cell("**単価", 0, WR_Ret).Value = DecimalFormatString(CDec(WR_Row.Item("TANKA")), _
                                                                                         FK01.gKetaTANKA_SYOSU_DISP, _
                                                                                         m_Joken.TankaInjiDecZero)
                                End If
                                If CDec(WR_Row.Item("KIN")) <> 0 Then
                                    ' The number format is set on the cell before the raw value is
                                    ' assigned, so the report renders the amount with thousands
                                    ' separators.
                                    .Cell("**金額", 0, WR_Ret).Attr.Format = "#,##0"
                                    .Cell("**金額", 0, WR_Ret).Value = WR_Row.Item("KIN")
                                End If
                            End If
                        End If
                        ' Remarks are written for every printed line, including type 590 lines.
                        .Cell("**備考１", 0, WR_Ret).Value = WR_Row.Item("BIKOU")
                        .Cell("**備考２", 0, WR_Ret).Value = WR_Row.Item("BIKOU2")
                    End If
                    '御買上額計算
                    If (CInt(WR_RotArray(0).Item("TAX_PROC_FL")) = 2) Then
                        ' TAX_PROC_FL is read from the first row only and applies to the whole
                        ' slip. When it is 2, the total takes KIN alone; otherwise it adds the
                        ' lump-sum tax to each line.
                        WR_GoukeiKin += CDec(WR_RotArray(i).Item("KIN"))
                    Else
                        WR_GoukeiKin += (CDec(WR_RotArray(i).Item("KIN")) + CDec(WR_RotArray(i).Item("IKKATUZEI")))
                    End If
                    ' These sums include the tax-line rows that were not printed.
                    WR_ZeinukiKin += CDec(WR_RotArray(i).Item("ZEIOFF"))
                    WR_ZeiKin += CDec(WR_RotArray(i).Item("IKKATUZEI"))
                    WR_LineCnt += 1
                Next

                ' Moves the offset to the slot after the last printed line, which is the position
                ' handed to Print_ZeiritGokei.
                WR_Ret += 2
                If m_Joken.printKin Then
                    If m_Joken.injiKubunKisai Then
                        Call Print_ZeiritGokei(WR_RotArray, _
                                                WR_Ret, _
                                                WR_PageCnt)
                    End If

                    ' Footer cells use offset 0 because they sit on the last page's fixed area.
                    .Cell("**税抜額", 0, 0).Attr.Format = "#,##0"
                    .Cell("**税抜額", 0, 0).Value = WR_ZeinukiKin
                    '消費税（内消費)
                    If WR_ZeiKin <> 0 Then
                        ' Under flag 2 the tax is shown as text in brackets, which also formats it
                        ' itself, since it is already included in the total.
                        If CInt(WR_RotArray(0).Item("TAX_PROC_FL")) = 2 Then
                            .Cell("**消費税額", 0, 0).Value = "(" & WR_ZeiKin.ToString("#,##0") & ")"     '1.0.2022.0追加
                        Else
                            .Cell("**消費税額", 0, 0).Attr.Format = "#,##0"
                            .Cell("**消費税額", 0, 0).Value = WR_ZeiKin
                        End If
                    End If
                    .Cell("**合計金額", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額", 0, 0).Value = WR_GoukeiKin
                End If
                ' Stored whether or not amounts are printed, so the upload total does not depend
                ' on printKin.
                m_WRUploadKin = WR_GoukeiKin
                m_WRUploadKaiNm = CStr(WR_RotArray(0).Item("KAISYA_NM")).Trim

                ' Closes the last page; earlier pages are closed by MakeNewPage when the next one
                ' starts.
                Call .Page.End()
            End With

            PrintDenpyo = 0

        Catch ex As Exception
            Dim sMsg As String

            'トレース情報の取得　         下記取得情報はサンプルです
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)  '現在のスタックフレームを作成

            'エラー内容の設定
            sMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString _
                             & vbCrLf & stFrame.GetMethod.Name
            ' GetFrame(0) is this method's own frame, so the message names this class and
            ' PrintDenpyo.
            WR_errmsg = sMsg

        Finally
            'エラーの場合はエラーメッセージを表示する
            If WR_errmsg <> "" Then
                ' Runs in Finally, so the message box appears only when the Catch has filled the
                ' message.
                MessageBox.Show(WR_errmsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '******************************************************
    '処理名：新しいページを作成する
    '機能　：新しいページを作成する
    '
    '
    'PI_PageNo   (I/)   :ページ数
    'PI_dr       (I/)   :データ行
    '
    '備考:
    '
    '******************************************************
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean

        ' Nothing sets it to True, so the result is always False, and the callers discard it
        ' through Call.
        MakeNewPage = False

        With XlsxReport1

            ' Page 1 has no earlier page to end; later calls close the previous page before
            ' opening the next.
            If PI_PageNo <> 1 Then
                'ページの終了
                Call .Page.End()
            End If

            Dim WR_sheetNm As String = ""
            Dim WR_pageRow As Integer = 0
            ' Picks the template sheet, repeat range and detail capacity from the current document
            ' name. The three-part form holds 5 lines per page, and any other name falls back to
            ' the delivery note.
            Select Case m_nowDocNm
                Case "納品書(控)"
                    WR_sheetNm = C_XLS_SHEET_NM_NOHIN_HIKAE     '納品書(控)
                    WR_pageRow = C_DSN_PAGEROW
                    m_meisaiCnt = C_DSN_MEISAI_CNT
                Case C_XLS_SHEET_NM_SEIKYU
                    WR_sheetNm = C_XLS_SHEET_NM_SEIKYU     '請求書
                    WR_pageRow = C_DSN_PAGEROW
                    m_meisaiCnt = C_DSN_MEISAI_CNT
                Case C_XLS_SHEET_NM_3REN
                    WR_sheetNm = C_XLS_SHEET_NM_3REN      '３連形式
                    WR_pageRow = C_DSN_PAGEROW_3REN
                    m_meisaiCnt = 5
                Case Else
                    WR_sheetNm = C_XLS_SHEET_NM_NOHIN       '納品書
                    WR_pageRow = C_DSN_PAGEROW
                    m_meisaiCnt = C_DSN_MEISAI_CNT
            End Select

            'ページの開始
            Call .Page.Start(WR_sheetNm, "1")
            ' Repeat uses the form-specific row count chosen above.
            Call .Page.Repeat(1, WR_pageRow)

            .Cell("**自社名", 0, 0).Value = CStr(PI_dr.Item("KAISYA_NM")).Trim
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr.Item("JIGYOU_NM")).Trim

            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI1"))
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI2"))
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI3"))
            .Cell("**Page", 0, 0).Value = PI_PageNo
            ' Zero-pads the slip number to nine digits; DEN_NO 123 prints "000000123".
            .Cell("**売上No", 0, 0).Value = CInt(PI_dr.Item("DEN_NO")).ToString("000000000")
            .Cell("**伝票担当者", 0, 0).Value = CStr(PI_dr.Item("TAN_NM"))

            If m_Joken.injiTaxInvoiceNo Then
                ' This cell is addressed by name only, with no row or column offset.
                .Cell("**自社_登録番号").Value = "登録番号：" & CStr(PI_dr.Item("TAXINVOICE_NO"))
            End If

            If m_Joken.printDenYmd Then
                .Cell("**売上日", 0, 0).Value = Com06.ToYMDFormat(CStr(PI_dr.Item("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)
            End If

            '得意先名１が無ければ納品先名１を置き換える
            If m_Joken.printAtesaki AndAlso CStr(PI_dr.Item("NOUNYU_NM1")).Trim <> "" Then
                ' The delivery address is used only when printing of the addressee is on and
                ' NOUNYU_NM1 is non-blank; otherwise the customer address is used.
                .Cell("**郵便番号", 0, 0).Value = "〒" & CStr(PI_dr.Item("NOUNYU_POST_NO"))
                .Cell("**得意先住所１", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR1"))
                .Cell("**得意先住所２", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR2"))
                '納品先名２が無ければ納品先名１と納品先名２をくっつける
                If CStr(PI_dr.Item("NOUNYU_NM2")).Trim = "" Then
                    ' With a blank second name, the honorific follows name 1; otherwise it follows
                    ' name 2.
                    .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_NM1")) & " " & _
                                                      CStr(PI_dr.Item("NOUNYU_KEISYO_NM"))
                Else
                    .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_NM1"))

                    .Cell("**得意先名２", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_NM2")) & " " & _
                                                      CStr(PI_dr.Item("NOUNYU_KEISYO_NM"))
                End If
            Else
                .Cell("**郵便番号", 0, 0).Value = "〒" & CStr(PI_dr.Item("TOKSK_POST_NO"))

                .Cell("**得意先住所１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR1"))
                .Cell("**得意先住所２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR2"))
                '得意先名２が無ければ得意先名１と得意先名２をくっつける
                If CStr(PI_dr.Item("TOKSK_NM2")).Trim = "" Then
                    .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1")) & " " & _
                                                      CStr(PI_dr.Item("TOKSK_KEISYO_NM"))
                Else
                    .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1"))

                    .Cell("**得意先名２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM2")) & " " & _
                                                      CStr(PI_dr.Item("TOKSK_KEISYO_NM"))
                End If
            End If

            ' Filled only while the code is empty, so the first slip printed fixes the customer
            ' code and names for the upload.
            If m_WRUploadTorihikiskCd = "" Then
                m_WRUploadTorihikiskCd = CStr(PI_dr.Item("TOKSK_CD"))
                m_WRUploadTorihikiskNm1 = CStr(PI_dr.Item("TOKSK_NM1"))
                m_WRUploadTorihikiskNm2 = CStr(PI_dr.Item("TOKSK_NM2"))
            End If

            ' The contact line is printed only when GOTANTOU is non-blank.
            If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
                .Cell("**ご担当者名", 0, 0).Value = "ご担当者: " & _
                                                    CStr(PI_dr.Item("GOTANTOU")) & _
                                                    " 様"
            End If
            .Cell("**件名", 0, 0).Value = CStr(PI_dr.Item("KENMEI")).Trim
            .Cell("**摘要１＋２", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM1")).Trim & _
                                              CStr(PI_dr.Item("TEKI_NM2")).Trim
            .Cell("**ご注文No", 0, 0).Value = CStr(PI_dr.Item("TOKSK_TNO"))

            If CStr(PI_dr.Item("KOZA_NM_1")).Trim <> "" Then
                ' The account type code 2 prints "当座"; any other value prints "普通".
                Dim WR_kouza As String = "振込先：" & CStr(PI_dr.Item("KOZA_NM_1")).Trim
                '口座区分
                WR_kouza &= " " & If(CInt(PI_dr.Item("KOZA_SYU_1")) = 2, "当座", "普通")
                WR_kouza &= "  口座番号 " & CStr(PI_dr.Item("KOZA_NO_1")).Trim
                .Cell("**印字口座１", 0, 0).Value = WR_kouza
            End If
        End With
    End Function
    ''' <summary>
    ''' Returns the value as fixed-point text with PI_syosuKeta decimals, passed through
    ''' Com06.ToCurrency.
    ''' </summary>
    Private Function DecimalFormatString(ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As SalesPrintData.enmInjiDecimalZero) As String

        Dim WR_strFormat As String = ""

        ' The "F" format rounds to the requested number of decimals.
        Dim wk = PI_dec.ToString("F" & PI_syosuKeta)

        If PI_syosuKeta = 0 Then     '小数点以下の桁数が0なら小数点セットしない
            WR_strFormat = Com06.ToCurrency(wk)
        Else
            ' Takes the last PI_syosuKeta characters, which are the fraction digits; with 2
            ' decimals, "12.50" yields "50".
            Dim sikisu As String = wk.Substring(wk.Length - PI_syosuKeta, PI_syosuKeta)
            Select Case PI_zeroStyle
                Case SalesPrintData.enmInjiDecimalZero.Zero
                    WR_strFormat = Com06.ToCurrency(wk)
                ' An all-zero fraction is cut off together with its separator and replaced by
                ' PI_syosuKeta+1 spaces, which keeps the width. With 2 decimals, 12 becomes "12"
                ' plus three spaces, while 12.5 stays "12.50".
                Case SalesPrintData.enmInjiDecimalZero.Space
                    If CDec(sikisu) = 0 Then
                        WR_strFormat = Com06.ToCurrency(Com06.ToCurrency(wk.Substring(0, wk.Length - (PI_syosuKeta + 1)))) & New String(" "c, PI_syosuKeta + 1)
                    Else
                        WR_strFormat = Com06.ToCurrency(wk)
                    End If
                ' Any other style, such as Nasi, cuts off an all-zero fraction with no padding, so
                ' 12 with 2 decimals gives "12".
                Case Else
                    If CDec(sikisu) = 0 Then
                        WR_strFormat = Com06.ToCurrency(Com06.ToCurrency(wk.Substring(0, wk.Length - (PI_syosuKeta + 1))))
                    Else
                        WR_strFormat = Com06.ToCurrency(wk)
                    End If
            End Select
        End If

        Return WR_strFormat

    End Function

End Class
