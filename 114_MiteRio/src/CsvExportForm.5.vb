' Registers the fields a user can pick for the delivery-slip CSV export. One function passes
' Nouhin_AddOption a sequence of display labels, each paired with a DeliveryField value. The
' labels are grouped by source: generated values, per-slip totals, billing party, customer, sales
' slip header and sales line. The function reports its outcome as an integer plus a message: 0
' with an empty message on success, or -255 with diagnostic text when any call throws. Every label
' is a fixed Japanese string except one, which reads a global title at call time.
Imports FarPoint.Win.Spread
Imports System.Reflection
Imports FarPoint.Win.Spread.CellType

Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 only after every option call has completed. PO_ErrMsg is ByRef, so the caller
    ''' receives the error text through it directly.
    ''' </summary>
    Private Function Nouhin_SetOptionList(ByRef PO_ErrMsg As String) As Integer

        ' Assigning to the function name sets the pending return value, so a throw at any later
        ' point leaves -255 in place. Only the final assignment after the last option changes the
        ' result to 0.
        Nouhin_SetOptionList = -255

        Try
            ' Cleared first so a successful run hands back an empty message, even if the caller
            ' passed in leftover text.
            PO_ErrMsg = ""


            ' Generated and composite-key choices come first. The composite labels combine slip
            ' date or sales slip number with customer code, in both orders, and each order has its
            ' own DeliveryField value.
            Nouhin_AddOption("固定文字", DeliveryField.Kotei)
            Nouhin_AddOption("伝票別連番", DeliveryField.Renban_Den)
            Nouhin_AddOption("システム日付", DeliveryField.TodayYmd)
            Nouhin_AddOption("伝票日付＋得意先コード", DeliveryField.DenYmd_TokskCd)
            Nouhin_AddOption("得意先コード＋伝票日付", DeliveryField.TokskCd_DenYmd)
            Nouhin_AddOption("売上伝票No＋得意先コード", DeliveryField.DenNo_TokskCd)
            Nouhin_AddOption("得意先コード＋売上伝票No", DeliveryField.TokskCd_DenNo)

            ' Per-slip totals start with pre-tax, tax and tax-inclusive amounts. The next group
            ' splits these by the 10%, reduced 8% and 0% rates, with no tax entry for 0%.
            Nouhin_AddOption("(伝票集計)　売上額_税抜", DeliveryField.SumDen_Zeioff)
            Nouhin_AddOption("(伝票集計)　消費税", DeliveryField.SumDen_Zei)
            Nouhin_AddOption("(伝票集計)　売上額_税込", DeliveryField.SumDen_ZeiKomi)

            Nouhin_AddOption("(伝票集計)　税抜額_10％", DeliveryField.SumDen_Zeioff_10)
            Nouhin_AddOption("(伝票集計)　消費税_10％", DeliveryField.SumDen_Zei_10)
            Nouhin_AddOption("(伝票集計)　税抜額_軽減8％", DeliveryField.SumDen_Zeioff_8kei)   'H28.04.27
            Nouhin_AddOption("(伝票集計)　消費税_軽減8％", DeliveryField.SumDen_Zei_8kei)       'H28.04.27
            Nouhin_AddOption("(伝票集計)　税抜額_0%", DeliveryField.SumDen_Zeioff_0)           'H27.4.28

            ' Billing-party fields. Each "１＋２" label maps to its own composite DeliveryField value
            ' rather than being built from two separate picks.
            Nouhin_AddOption("(請求先)　得意先コード（請求先コード）", DeliveryField.Seq_TokskCd)
            Nouhin_AddOption("(請求先)　名称１", DeliveryField.Seq_TokskNm1)
            Nouhin_AddOption("(請求先)　名称２", DeliveryField.Seq_TokskNm2)
            Nouhin_AddOption("(請求先)　名称１＋２", DeliveryField.Seq_TokskNm1_Seq_TokskNm2)
            Nouhin_AddOption("(請求先)　敬称", DeliveryField.Seq_KeisyoNm)
            Nouhin_AddOption("(請求先)　郵便番号", DeliveryField.Seq_Postno)
            Nouhin_AddOption("(請求先)　住所１", DeliveryField.Seq_Adr1)
            Nouhin_AddOption("(請求先)　住所２", DeliveryField.Seq_Adr2)
            Nouhin_AddOption("(請求先)　住所１＋２", DeliveryField.Seq_Adr1_Seq_Adr2)

            Nouhin_AddOption("(請求先)　電話番号", DeliveryField.Seq_Telno)
            Nouhin_AddOption("(請求先)　ＦＡＸ番号", DeliveryField.Seq_Faxno)
            Nouhin_AddOption("(請求先)　メールアドレス", DeliveryField.Seq_Mail)
            Nouhin_AddOption("(請求先)　営業担当者名", DeliveryField.Seq_EigTntNm)
            Nouhin_AddOption("(請求先)　先方担当者", DeliveryField.Seq_Gotantou)

            Nouhin_AddOption("(請求先)　備考", DeliveryField.Seq_Bikou1)
            Nouhin_AddOption("(請求先)　備考2", DeliveryField.Seq_Bikou2)
            Nouhin_AddOption("(請求先)　備考3", DeliveryField.Seq_Bikou3)

            ' The collection date for closing day 1 is offered only under the billing party. The
            ' customer group below has neither this entry nor a code entry.
            Nouhin_AddOption("(請求先)　締日１の回収予定日", DeliveryField.Seq_KaisyuYmd)

            ' Customer fields repeat the billing-party set of names, title, postal code,
            ' addresses, contact details, staff and three remarks.
            Nouhin_AddOption("(得意先)　名称１", DeliveryField.Tok_TokskNm1)
            Nouhin_AddOption("(得意先)　名称２", DeliveryField.Tok_TokskNm2)
            Nouhin_AddOption("(得意先)　名称１＋２", DeliveryField.Tok_TokskNm1_Tok_TokskNm2)
            Nouhin_AddOption("(得意先)　敬称", DeliveryField.Tok_KeisyoNm)

            Nouhin_AddOption("(得意先)　郵便番号", DeliveryField.Tok_Postno)
            Nouhin_AddOption("(得意先)　住所１", DeliveryField.Tok_Adr1)
            Nouhin_AddOption("(得意先)　住所２", DeliveryField.Tok_Adr2)
            Nouhin_AddOption("(得意先)　住所１＋２", DeliveryField.Tok_Adr1_Tok_Adr2)

            Nouhin_AddOption("(得意先)　電話番号", DeliveryField.Tok_Telno)
            Nouhin_AddOption("(得意先)　ＦＡＸ番号", DeliveryField.Tok_Faxno)
            Nouhin_AddOption("(得意先)　メールアドレス", DeliveryField.Tok_Mail)
            Nouhin_AddOption("(得意先)　営業担当者名", DeliveryField.Tok_EigTntNm)
            Nouhin_AddOption("(得意先)　先方担当者", DeliveryField.Tok_Gotantou)

            Nouhin_AddOption("(得意先)　備考", DeliveryField.Tok_Bikou1)
            Nouhin_AddOption("(得意先)　備考2", DeliveryField.Tok_Bikou2)
            Nouhin_AddOption("(得意先)　備考3", DeliveryField.Tok_Bikou3)


            ' Sales slip header fields cover dates, slip number, customer and order references,
            ' delivery destination, summary code and text, and the memo.
            Nouhin_AddOption("(売上伝票)　伝票日付（売上日）", DeliveryField.UriHd_DenYmd)
            Nouhin_AddOption("(売上伝票)　請求締日", DeliveryField.UriHd_SimeYmd)
            Nouhin_AddOption("(売上伝票)　出庫日", DeliveryField.UriHd_HaitYmd)
            Nouhin_AddOption("(売上伝票)　伝票番号", DeliveryField.UriHd_DenNo)
            Nouhin_AddOption("(売上伝票)　得意先ｺｰﾄﾞ", DeliveryField.UriHd_TokskCd)
            Nouhin_AddOption("(売上伝票)　得意先名１", DeliveryField.UriHd_TokskNm1)
            Nouhin_AddOption("(売上伝票)　得意先名２", DeliveryField.UriHd_TokskNm2)
            Nouhin_AddOption("(売上伝票)　得意先名１＋２", DeliveryField.UriHd_TokskNm1_UriHd_TokskNm2)
            Nouhin_AddOption("(売上伝票)　先方担当者", DeliveryField.UriHd_Gotantou)
            Nouhin_AddOption("(売上伝票)　得意先注番", DeliveryField.UriHd_TokskTno)
            Nouhin_AddOption("(売上伝票)　売上担当者名", DeliveryField.UriHd_TanNm)
            Nouhin_AddOption("(売上伝票)　件名", DeliveryField.UriHd_Kenmei)

            Nouhin_AddOption("(売上伝票)　納入先コード", DeliveryField.UriHd_NounyuCd)
            Nouhin_AddOption("(売上伝票)　納入先名１", DeliveryField.UriHd_NounyuNm1)
            Nouhin_AddOption("(売上伝票)　納入先名２", DeliveryField.UriHd_NounyuNm2)
            Nouhin_AddOption("(売上伝票)　納入先名１＋２", DeliveryField.UriHd_NounyuNm1_UriHd_NounyuNm2)
            Nouhin_AddOption("(売上伝票)　納入先郵便番号", DeliveryField.UriHd_Postno)
            Nouhin_AddOption("(売上伝票)　納入先住所１", DeliveryField.UriHd_Adr1)
            Nouhin_AddOption("(売上伝票)　納入先住所２", DeliveryField.UriHd_Adr2)
            Nouhin_AddOption("(売上伝票)　納入先住所１＋２", DeliveryField.UriHd_Adr1_UriHd_Adr2)
            Nouhin_AddOption("(売上伝票)　摘要コード", DeliveryField.UriHd_TekiCd)
            Nouhin_AddOption("(売上伝票)　摘要１", DeliveryField.UriHd_TekiNm1)
            Nouhin_AddOption("(売上伝票)　摘要２", DeliveryField.UriHd_TekiNm2)
            Nouhin_AddOption("(売上伝票)　メモ", DeliveryField.UriHd_Memo)     'H26.05.08
            ' Sales line fields follow directly after the header group, with no separating blank
            ' line.
            Nouhin_AddOption("(売上明細)　商品コード", DeliveryField.UriBd_HinCd)
            Nouhin_AddOption("(売上明細)　品名", DeliveryField.UriBd_HinNm)
            ' This label is built from gstrKIKAKU_TITLE, so its text follows whatever that global
            ' holds when this function runs.
            Nouhin_AddOption("(売上明細)　" & gstrKIKAKU_TITLE, DeliveryField.UriBd_Kikaku)
            Nouhin_AddOption("(売上明細)　税区分", DeliveryField.UriBd_KazeiRm)
            Nouhin_AddOption("(売上明細)　消費税率", DeliveryField.UriBd_Zeirit)
            Nouhin_AddOption("(売上明細)　税区分名＋税率", DeliveryField.UriBd_KazeiRm_Zeirit)
            Nouhin_AddOption("(売上明細)　数量", DeliveryField.UriBd_Sur)
            Nouhin_AddOption("(売上明細)　単位", DeliveryField.UriBd_TaniNm)
            Nouhin_AddOption("(売上明細)　単価", DeliveryField.UriBd_Tanka)
            Nouhin_AddOption("(売上明細)　税抜金額", DeliveryField.UriBd_Zeioff)
            Nouhin_AddOption("(売上明細)　税込金額", DeliveryField.UriBd_ZeiKomi)
            Nouhin_AddOption("(売上明細)　備考", DeliveryField.UriBd_Bikou)
            Nouhin_AddOption("(売上明細)　マーク", DeliveryField.UriBd_CheckMk)
            ' Line-level pre-tax splits by rate parallel the slip totals above, with the
            ' non-taxable amount following separately.
            Nouhin_AddOption("(売上明細)　税抜額_10％", DeliveryField.UriBd_Zeioff_10)      'H28.4.28
            Nouhin_AddOption("(売上明細)　税抜額_軽減8％", DeliveryField.UriBd_Zeioff_8kei)     'H28.4.28

            Nouhin_AddOption("(売上明細)　税抜額_非課税", DeliveryField.UriBd_Zeioff_0)

            Nouhin_SetOptionList = 0

        Catch ex As Exception
            ' Calls made before the throw are not reversed here. StackTrace(0) is created inside
            ' the Catch, so frame 0 is this function itself. The message joins the exception text,
            ' a blank line, the full name of the type the method was reflected from, and the
            ' method name.
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function


End Class
