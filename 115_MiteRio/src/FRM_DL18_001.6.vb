' Builds the invoice pages for one billing customer in a VBReport CellReport workbook.
' Print_OneSeqsk picks that customer's slips, sorts them, and opens the first page through
' MakeNewPage. It then hands each slip to Print_OneDenpyo_Uri for sales or Print_OneDenpyo_Nyk for
' payments, adding customer header and subtotal rows and page breaks when the customer changes.
' All of these share m_SeiqNow, which holds the page number, the row counter, the current slip and
' the running totals. Each function returns 0 on success or -255 on failure; on failure it has
' already shown a message box, so callers just Exit Try and stay at -255.
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports MiteRio.MDL_DL18_001
Imports MiteRio.COM_DL18

Imports System.Linq
Imports System.Xml.Serialization
Imports Microsoft.WindowsAzure.Storage.Core.Util
Imports System.Diagnostics
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    '/*==========================================================================
    '	CLASS MEMBER
    '==========================================================================*/
    '印字用

#Region "帳票系関数・構造体等"

    ' 請求情報構造体

    '(一括Excel用変数)

    Private Function Print_OneSeqsk() As Integer
        ' strMsg stays empty unless Catch fills it, and Finally shows a message only when it is
        ' non-empty; the result starts at -255 and becomes 0 only on the last Try line, so any
        ' Exit Try or exception returns -255.
        Dim strMsg As String = ""
        Print_OneSeqsk = -255

        Try
            Dim xls As CellReport = XlsxReport1

            '-------------------------------------------------------------------------------------------------
            ' 請求先毎初期処理
            m_SeiqNow.Initialize()
            ' The billing customer code must be set before MakeNewPage, which looks up the SeqInfo
            ' header row by m_SeiqNow.SeqskCd.
            m_SeiqNow.SeqskCd = CType(m_drSeqsk.Item("SEQSK_CD"), String)       'from 先頭追加
            If m_Joken.koSort = MDL_DL18_001.enmKoSort.TokskYmd Then        '小計表示順＝得意先＆日付順
                ' TokskYmd sorts by customer first, so each customer's slips are adjacent and can
                ' get one subtotal; the other order sorts by date first, so one customer's slips
                ' may be spread out.
                m_SeiqNow.drDen = m_dtSeqskDen.Select("SEQSK_CD = '" & CType(m_drSeqsk.Item("SEQSK_CD"), String) & "'", "TOKSK_CD ASC, DEN_YMD ASC, DEN_NO ASC")
            Else                                                            'それ以外
                m_SeiqNow.drDen = m_dtSeqskDen.Select("SEQSK_CD = '" & CType(m_drSeqsk.Item("SEQSK_CD"), String) & "'", "DEN_YMD ASC, TOKSK_CD ASC, DEN_NO ASC")
            End If

            '得意先毎に小計処理を行うタイプの時は小計処理が必要かチェックする
            For i As Integer = 1 To m_SeiqNow.drDen.Length - 1
                ' koAri becomes True when any two adjacent rows have different TOKSK_CD. For codes
                ' A, A, B, rows 0 and 1 match but rows 1 and 2 differ, so koAri is True. With zero
                ' or one row the loop never runs and koAri keeps its value from Initialize.
                If CType(m_SeiqNow.drDen(i - 1).Item("TOKSK_CD"), String) <> CType(m_SeiqNow.drDen(i).Item("TOKSK_CD"), String) Then
                    m_SeiqNow.koAri = True
                    Exit For
                End If
            Next

            '請求先最初の改ページ処理
            If MakeNewPage() < 0 Then
                ' MakeNewPage has already reported its error, so this only skips the success
                ' assignment.
                Exit Try
            End If

            m_SeiqNow.meisaiCnt = 1

            'データを１レコード(得意先単位)ずつ、処理する
            For denIdx As Integer = 0 To m_SeiqNow.drDen.Length - 1
                ' The current slip's keys and names are copied into m_SeiqNow so the row printers
                ' read them from shared state instead of parameters.
                m_SeiqNow.denIdx = denIdx
                m_SeiqNow.denDataNo = CType(m_SeiqNow.drDen(denIdx).Item("DATA_NO"), Integer)
                m_SeiqNow.denTokskCd = CType(m_SeiqNow.drDen(denIdx).Item("TOKSK_CD"), String)        'from 先頭追加
                m_SeiqNow.denTokskNm1 = CType(m_SeiqNow.drDen(denIdx).Item("TOKSK_NM1"), String)      'from 先頭追加
                m_SeiqNow.denTokskNm2 = CType(m_SeiqNow.drDen(denIdx).Item("TOKSK_NM2"), String)      'from 先頭追加

                'はじめの１回
                If denIdx = 0 Then
                    '小計ありの時は先頭行の得意先表示行
                    If m_SeiqNow.koAri Then
                        ' A customer heading row goes before the first slip only when the billing
                        ' customer has more than one customer.
                        If Print_MeisaiTokskTop() < 0 Then
                            Exit Try
                        End If
                    End If
                Else

                    '前の行と得意先が変わっている場合は小計行の出力を行う
                    If CType(m_SeiqNow.drDen(denIdx - 1).Item("TOKSK_CD"), String) <> CType(m_SeiqNow.drDen(denIdx).Item("TOKSK_CD"), String) Then
                        '小計処理を行うタイプの時は小計出力
                        If m_Joken.koSort = MDL_DL18_001.enmKoSort.TokskYmd Then
                            ' The previous customer's subtotal is printed before any page break,
                            ' so it stays on that customer's last page. In date order no subtotal
                            ' is printed here, but a new heading is still printed at every
                            ' customer change.
                            If Print_MeisaiTokskGokei() < 0 Then
                                Exit Try
                            End If
                        End If

                        '得意先毎に改ページの設定ならば改ページ
                        If m_Joken.tokuisakiBetu Then
                            ' With tokuisakiBetu, each new customer starts on a fresh page, and
                            ' MakeNewPage resets the row counter to 1.
                            If MakeNewPage() < 0 Then
                                Exit Try
                            End If
                        End If

                        '前行と得意先が変わった後に得意先第１行を出力する
                        If Print_MeisaiTokskTop() < 0 Then
                            Exit Try
                        End If
                    End If
                End If

                ' DATA_KBN equal to enmDataKbn.Uriage means sales detail; every other value is
                ' printed as a payment.
                Select Case CType(m_SeiqNow.drDen(denIdx).Item("DATA_KBN"), Integer)
                    Case enmDataKbn.Uriage        '売上明細
                        If Print_OneDenpyo_Uri() < 0 Then
                            Exit Try
                        End If
                    Case Else                       '入金明細
                        If Print_OneDenpyo_Nyk() < 0 Then
                            Exit Try
                        End If
                End Select
            Next

            '得意先毎に小計処理を行うタイプの時は最終小計出力
            If m_SeiqNow.koAri And m_Joken.koSort = MDL_DL18_001.enmKoSort.TokskYmd Then
                ' The loop prints a subtotal only when the customer changes, so the last customer
                ' group's subtotal is printed here.
                If Print_MeisaiTokskGokei() < 0 Then
                    Exit Try
                End If
            End If

            '売上小計
            If m_Joken.injiUriGokei Then
                ' The return value is not checked, so a failure here still lets the page close and
                ' the function return 0.
                Print_MeisaiUriGokei()
            End If

            ' Closes the page still open; MakeNewPage closes earlier pages itself before it starts
            ' a new one.
            xls.Page.End()

            xls = Nothing

            Print_OneSeqsk = 0

        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                ' Frame 0 is this method, so the message holds the exception text, the declaring
                ' type and the method name.
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Prints every sales line of slip m_SeiqNow.denDataNo in LINE_NO order and adds each line's
    ''' amounts to the customer and billing totals.
    ''' </summary>
    Private Function Print_OneDenpyo_Uri() As Integer
        Dim strMsg As String = ""
        Print_OneDenpyo_Uri = -255

        Try
            ' DATA_NO is an integer, so the filter compares numbers without quotes.
            Dim drDetail() As DataRow = m_dsSeq.Tables("SeqUriage").Select("DATA_NO = " & CType(m_SeiqNow.denDataNo, String) & "", "LINE_NO ASC")

            For i As Integer = 0 To drDetail.Length - 1


                '改ページが必要ならする
                If m_SeiqNow.meisaiCnt <> 1 Then
                    ' The page breaks only when the counter equals exactly 30. The payment version
                    ' uses >= 30 instead.
                    If m_SeiqNow.meisaiCnt = 30 Then  'check for new page
                        If MakeNewPage() < 0 Then
                            Exit Try
                        End If
                    End If
                End If

                '通常行（消費税行以外）なのかチェック
                If CType(drDetail(i).Item("LINE_NO"), Integer) < FK01.gunyTAX_LAST_LINE_NO Then

                    If Print_MeisaiUriNormal(drDetail(i)) < 0 Then
                        Exit Try
                    End If

                Else '//////消費税行の場合//////

                    If Print_MeisaiUriTax(drDetail(i)) < 0 Then
                        Exit Try
                    End If

                End If

                '得意先小計（税抜売上計、消費税計、売上計）
                m_SeiqNow.tokskKeiNuki += CType(drDetail(i).Item("ZEIOFF"), Decimal)       '税抜金額
                m_SeiqNow.tokskKeiZei += CType(drDetail(i).Item("IKKATUZEI"), Decimal)

                '請求先合計（税抜売上計、消費税計、売上計）
                m_SeiqNow.seqskKeiNuki += CType(drDetail(i).Item("ZEIOFF"), Decimal)       '税抜金額
                m_SeiqNow.seqskKeiZei += CType(drDetail(i).Item("IKKATUZEI"), Decimal)

                ' This runs after each printed line; the page-break check reads meisaiCnt, and
                ' only MakeNewPage sets it back to 1.
                m_SeiqNow.MeisaiCountUp()

            Next

            Print_OneDenpyo_Uri = 0

        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Works like the sales version but reads SeqNyukin, prints every line with Print_MeisaiNyukin
    ''' and adds nothing to the totals.
    ''' </summary>
    Private Function Print_OneDenpyo_Nyk() As Integer

        Dim strMsg As String = ""
        Print_OneDenpyo_Nyk = -255

        Try

            Dim drDetail() As DataRow = m_dsSeq.Tables("SeqNyukin").Select("DATA_NO = " & CType(m_SeiqNow.denDataNo, String) & "", "LINE_NO ASC")

            For i As Integer = 0 To drDetail.Length - 1

                '改ページが必要ならする
                If m_SeiqNow.meisaiCnt <> 1 Then
                    ' A counter that has passed 30 also forces a break here.
                    If m_SeiqNow.meisaiCnt >= 30 Then  'check for new page
                        If MakeNewPage() < 0 Then
                            Exit Try
                        End If
                    End If
                End If

                If Print_MeisaiNyukin(drDetail(i)) < 0 Then
                    Exit Try
                End If

                m_SeiqNow.MeisaiCountUp()

            Next

            Print_OneDenpyo_Nyk = 0

        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '
    '   機能      : 請求書フォームレイアウト
    '
    '   返り値    :  0:終了
    '             -255:異常終了
    '
    '   機能説明  : 新しいページを作成する
    '
    '   備考      :
    '
    Private Function MakeNewPage() As Integer
        ' Starts a new page for the current billing customer. It fills the header from the SeqInfo
        ' row and, on page 1 only, the amount summary from m_drSeqsk.
        Dim strMsg As String = ""
        MakeNewPage = -255

        Try
            Dim xls As CellReport = XlsxReport1

            ' pageNo = 1 means the first page of this billing customer, so it starts without
            ' calling End. Later pages first End the open page. m_nowDocNm picks the invoice sheet
            ' C_XLS_SHEET_NM_SEI; any other value uses C_XLS_SHEET_NM_HIKAE.
            m_SeiqNow.pageNo += 1

            '改行位置（先頭）
            m_SeiqNow.cy = 0
            ' cy and meisaiCnt go back to the top of the page, and the detail printers count rows
            ' up to 30 from here.
            m_SeiqNow.meisaiCnt = 1
            ' The code after this reads drWork(0), so it needs at least one SeqInfo row for the
            ' code. With none, the exception is caught and the function returns -255.
            Dim drWork() As DataRow = m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & m_SeiqNow.SeqskCd & "'", "")


            '改ページ処理
            If m_SeiqNow.pageNo = 1 Then
                Select Case m_nowDocNm
                    Case C_XLS_SHEET_NM_SEI
                        xls.Page.Start(C_XLS_SHEET_NM_SEI, "1")
                    Case Else
                        xls.Page.Start(C_XLS_SHEET_NM_HIKAE, "1")
                End Select
            Else
                xls.Page.End()
                Select Case m_nowDocNm
                    Case C_XLS_SHEET_NM_SEI
                        xls.Page.Start(C_XLS_SHEET_NM_SEI, "1")
                    Case Else
                        xls.Page.Start(C_XLS_SHEET_NM_HIKAE, "1")
                End Select
            End If

            ' Repeats the template rows 1 to C_DSN_PAGEROW as this page's layout.
            xls.Page.Repeat(1, C_DSN_PAGEROW)


            ' 区画ヘッダー情報
            If m_Joken.injiSeqskAdr Then
                ' The postal code and address are printed only when the injiSeqskAdr option is on.
                xls.Cell("**請求先_郵便番号").Value = "〒" & drWork(0).Item("SEQSK_POST_NO").ToString()
                xls.Cell("**請求先_住所１").Value = "" & drWork(0).Item("SEQSK_ADR1").ToString()
                xls.Cell("**請求先_住所２").Value = "" & drWork(0).Item("SEQSK_ADR2").ToString()
            End If

            '-- 請求先名称(1行目) 
            If CType(drWork(0).Item("SEQSK_NM2"), String).Trim() = "" Then
                xls.Cell("**請求先_名称１").Value = drWork(0).Item("SEQSK_NM1").ToString & " " & drWork(0).Item("SEQSK_KEISYO_NM").ToString
            Else
                '-- 請求先名称(1行目)
                xls.Cell("**請求先_名称１").Value = drWork(0).Item("SEQSK_NM1").ToString
                '-- 請求先名称(2行目)
                xls.Cell("**請求先_名称２").Value = drWork(0).Item("SEQSK_NM2").ToString & " " & drWork(0).Item("SEQSK_KEISYO_NM").ToString
            End If

            '-- 請求先コード
            xls.Cell("**請求先コード").Value = drWork(0).Item("SEQSK_CD").ToString

            '(一括Excel用変数)
            If m_WRUploadTorihikiskCd = "" Then
                ' These are set only while m_WRUploadTorihikiskCd is empty, so the first billing
                ' customer printed after it was cleared is the one kept.
                m_WRUploadTorihikiskCd = drWork(0).Item("SEQSK_CD").ToString
                m_WRUploadTorihikiskNm1 = drWork(0).Item("SEQSK_NM1").ToString
                m_WRUploadTorihikiskNm2 = drWork(0).Item("SEQSK_NM2").ToString
            End If

            '-- 自社名

            xls.Cell("**自社名").Value = drWork(0).Item("KAISYA_NM").ToString

            xls.Cell("**事業所名", 0, 0).Value = CType(drWork(0).Item("JIGYOU_NM"), String).Trim()

            '-- 印字文字１
            xls.Cell("**印字文字１", 0, 0).Value = CType(drWork(0).Item("PRINT_MOJI1"), String)
            '-- 印字文字２
            xls.Cell("**印字文字２", 0, 0).Value = CType(drWork(0).Item("PRINT_MOJI2"), String)
            '-- 印字文字３
            xls.Cell("**印字文字３", 0, 0).Value = CType(drWork(0).Item("PRINT_MOJI3"), String)

            '-- 担当者
            If drWork(0).Item("TAN_NM").ToString.Trim <> "" Then
                ' The staff label is printed only for a non-blank name, so that cell otherwise
                ' keeps its template content.
                xls.Cell("**自社_担当者名").Value = "担当者: " & drWork(0).Item("TAN_NM").ToString.Trim
            End If
            If m_Joken.injiTaxInvoiceNm Then
                xls.Cell("**自社_登録番号").Value = "登録番号：" & CType(drWork(0).Item("KAISYA_TAXINVOICE_NO"), String)
            End If
            '-- 口座名１～４
            '-- 口座種別１～４
            '-- 口座番号１～４
            For i As Integer = 1 To 4
                ' Accounts 1 to 4 are read from KOZA_NM_n, KOZA_SYU_n and KOZA_NO_n. A blank name
                ' leaves that account's cells untouched. A type equal to Com07_KOZA_SYU.ToTouza
                ' prints 当座, and any other type prints 普通.
                If CType(drWork(0).Item("KOZA_NM_" & i), String).Trim <> "" Then
                    xls.Cell("**口座名" & i, 0, 0).Value = CType(drWork(0).Item("KOZA_NM_" & i), String).Trim
                    If CType(drWork(0).Item("KOZA_SYU_" & i), Integer) = Com07.Com07_KOZA_SYU.ToTouza Then
                        xls.Cell("**口座種別" & i, 0, 0).Value = "当座"
                    Else
                        xls.Cell("**口座種別" & i, 0, 0).Value = "普通"
                    End If
                    xls.Cell("**口座番号" & i, 0, 0).Value = CType(drWork(0).Item("KOZA_NO_" & i), String).Trim
                End If
            Next


            '-- 発行日
            If m_Joken.injiHakkoYmd Then
                xls.Cell("**発行日タイトル").Value = "発行日"
                xls.Cell("**発行日").Value = ToYMDFormat(m_Joken.HakkoYmd, FORMAT_DATE_TYPE.JP_YMD)
            End If

            '-- 締日
            If Com06_DDto99(m_Joken.SimeYmd).EndsWith("99") Then
                ' When Com06_DDto99 of the closing date ends in "99", only the year and month are
                ' printed, followed by 末日; otherwise the full date is printed.
                xls.Cell("**締日").Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YM) & "末日"
            Else
                xls.Cell("**締日").Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YMD)
            End If


            '-- 規格名称
            xls.Cell("**明細ヘッダ_規格型番").Value = FK01.gstrKIKAKU_TITLE

            '-- ページ番号
            xls.Cell("**ページ番号").Value = m_SeiqNow.pageNo

            '-- 伝票枚数
            xls.Cell("**伝票枚数").Value = CType(m_drSeqsk.Item("URI_MAISU"), Decimal).ToString("#,0")

            '-- お支払い予定日
            xls.Cell("**お支払予定日").Value = m_SeiqNow.kaisyuYmd

            '-- 前回繰越額（前回請求額－御入金額－調整額）
            '-- 御入金額
            '-- 調整額

            If m_SeiqNow.pageNo = 1 Then
                '前回参照系の項目（「売上小計のみ」ではない時）
                If Not m_Joken.gokeiUriOnly Then
                    ' The balance items (previous bill, payment, adjustment, carry-over) appear
                    ' only on page 1, and are skipped when gokeiUriOnly is set.
                    xls.Cell("**前回請求額").Attr.Format = "#,##0"
                    xls.Cell("**前回請求額").Value = m_drSeqsk.Item("ZENZAN")
                    xls.Cell("**御入金額").Attr.Format = "#,##0"
                    xls.Cell("**御入金額").Value = CType(m_drSeqsk.Item("NYU_KIN"), Decimal)
                    xls.Cell("**調整額").Attr.Format = "#,##0"
                    xls.Cell("**調整額").Value = CType(m_drSeqsk.Item("NYU_TYOSEI"), Decimal)
                    xls.Cell("**差引繰越額").Attr.Format = "#,##0"
                    xls.Cell("**差引繰越額").Value = m_drSeqsk.Item("KURIKOSI")
                End If

                xls.Cell("**税抜御買上額").Attr.Format = "#,##0"
                ' The tax-exclusive amount is URI_KIN minus IKKATUZEI; for example 11000 − 1000
                ' prints 10,000.
                xls.Cell("**税抜御買上額").Value = CType(m_drSeqsk.Item("URI_KIN"), Decimal) - CType(m_drSeqsk.Item("IKKATUZEI"), Decimal)
                xls.Cell("**今月御買上額").Attr.Format = "#,##0"
                xls.Cell("**今月御買上額").Value = m_drSeqsk.Item("URI_KIN")

                ' When TAX_PROC_FL equals DenUti, the tax is printed as text in parentheses using
                ' ToCurrency; otherwise it is a formatted number.
                If CType(m_drSeqsk.Item("TAX_PROC_FL"), Integer) = FKDef.genmTaxProcFl.DenUti Then
                    xls.Cell("**消費税").Value = "(" & ToCurrency(m_drSeqsk.Item("IKKATUZEI")) & ")"
                Else
                    xls.Cell("**消費税").Attr.Format = "#,##0"
                    xls.Cell("**消費税").Value = m_drSeqsk.Item("IKKATUZEI")
                End If

                If m_Joken.gokeiUriOnly Then
                    ' The label changes with gokeiUriOnly, but the amount below is always KONZAN.
                    xls.Cell("**ヘッダ_今回請求合計額").Value = "今回請求額"
                Else
                    xls.Cell("**ヘッダ_今回請求合計額").Value = "今回請求合計額"
                End If
                xls.Cell("**今回請求合計額").Attr.Format = "#,##0"
                xls.Cell("**今回請求合計額").Value = m_drSeqsk.Item("KONZAN")
            End If

            xls = Nothing

            MakeNewPage = 0

        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

End Class
