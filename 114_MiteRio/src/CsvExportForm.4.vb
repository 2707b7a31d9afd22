' Builds the list of fields a user can pick for this form's CSV export and stores it in
' m_itemOption as csvItem objects. Seiqsyo_SetOptionList calls Seiqsyo_AddOption once per field in
' a fixed order. Seiqsyo_AddOption fills one csvItem with the Japanese label, the enum value and
' its name, the result column names it reads, and any select expressions it needs, then appends
' that item to m_itemOption. m_itemOption is the only shared state; neither method clears it.
' Success returns 0; an exception returns -255 and puts a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Public Class CsvExportForm
	Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' 項目オプションリストを取得する
        ''' </summary>
        ''' <param name="PO_ErrMsg"></param>
        ''' <returns></returns>
        Private Function Seiqsyo_SetOptionList(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every option is added, so any exception in the Try gives
        ' -255. Items added before the failure stay in m_itemOption.
        Dim wRet As Integer = -255

        ' The Try covers every AddOption call, so an exception at any field stops the run at that
        ' field. If m_itemOption has not been created, the first Add throws, nothing is appended,
        ' and the result is -255.
        Try
            ' The message is cleared first, so an empty PO_ErrMsg goes with a return value of 0.
            PO_ErrMsg = ""

            ' Entries are appended in call order, which fixes the order of the option list.
            ' Nothing removes earlier entries or checks for duplicates, so a repeated call adds a
            ' second item.
            Seiqsyo_AddOption("固定文字", enmFld_Seq.Kotei)
            ' Kotei, Renban_Seq and TodayYmd have no case of their own in Seiqsyo_AddOption. They
            ' fall to Case Else, so, for example, Renban_Seq reads a column named "Renban_Seq" and
            ' adds no select expression.
            Seiqsyo_AddOption("請求先別連番", enmFld_Seq.Renban_Seq)
            Seiqsyo_AddOption("システム日付", enmFld_Seq.TodayYmd)
            ' The two combined code-and-date entries map to the same two columns, SIME_YMD and
            ' SEQ_TOKSK_CD. Only their column order differs.
            Seiqsyo_AddOption("請求締日＋請求先コード", enmFld_Seq.SimeYmd_SeqskCd)
            Seiqsyo_AddOption("請求先コード＋請求締日", enmFld_Seq.SeqskCd_SimeYmd)
            Seiqsyo_AddOption("請求締日", enmFld_Seq.SimeYmd)

            ' Every SumSeq_ entry in this block takes the Case Else path in Seiqsyo_AddOption.
            ' Each one therefore gets a single column name equal to its enum member name, such as
            ' "SumSeq_KonZan", and no select expression.
            Seiqsyo_AddOption("(請求先集計)　前回請求残高", enmFld_Seq.SumSeq_Zenzan)
            Seiqsyo_AddOption("(請求先集計)　今回入金額", enmFld_Seq.SumSeq_KonNykin)
            Seiqsyo_AddOption("(請求先集計)　差引繰越額", enmFld_Seq.SumSeq_Sasihiki)
            Seiqsyo_AddOption("(請求先集計)　今回売上額_税抜", enmFld_Seq.SumSeq_KonUriZeioff)
            Seiqsyo_AddOption("(請求先集計)　今回消費税", enmFld_Seq.SumSeq_KonUriZei)
            Seiqsyo_AddOption("(請求先集計)　今回売上額_税込", enmFld_Seq.SumSeq_KonUriZeikomi)
            Seiqsyo_AddOption("(請求先集計)　今回請求額（差引）", enmFld_Seq.SumSeq_KonZan)
            Seiqsyo_AddOption("(請求先集計)　税抜額_10％", enmFld_Seq.SumSeq_Zeioff_10)
            Seiqsyo_AddOption("(請求先集計)　消費税_10％", enmFld_Seq.SumSeq_Zei_10)
            Seiqsyo_AddOption("(請求先集計)　税抜額_軽減8％", enmFld_Seq.SumSeq_Zeioff_8kei)
            Seiqsyo_AddOption("(請求先集計)　消費税_軽減8％", enmFld_Seq.SumSeq_Zei_8kei)
            Seiqsyo_AddOption("(請求先集計)　税抜額_0%", enmFld_Seq.SumSeq_Zeioff_0)

            ' The entries in this group add only SEQ_-prefixed column names and no select
            ' expressions. Their values therefore have to be in the result set without anything
            ' this item adds.
            Seiqsyo_AddOption("(請求先)　得意先コード（請求先コード）", enmFld_Seq.Seq_TokskCd)
            Seiqsyo_AddOption("(請求先)　名称１", enmFld_Seq.Seq_TokskNm1)
            Seiqsyo_AddOption("(請求先)　名称２", enmFld_Seq.Seq_TokskNm2)
            Seiqsyo_AddOption("(請求先)　名称１＋２", enmFld_Seq.Seq_TokskNm1_Seq_TokskNm2)
            Seiqsyo_AddOption("(請求先)　敬称", enmFld_Seq.Seq_KeisyoNm)
            Seiqsyo_AddOption("(請求先)　郵便番号", enmFld_Seq.Seq_Postno)
            Seiqsyo_AddOption("(請求先)　住所１", enmFld_Seq.Seq_Adr1)
            Seiqsyo_AddOption("(請求先)　住所２", enmFld_Seq.Seq_Adr2)
            Seiqsyo_AddOption("(請求先)　住所１＋２", enmFld_Seq.Seq_Adr1_Seq_Adr2)
            Seiqsyo_AddOption("(請求先)　電話番号", enmFld_Seq.Seq_Telno)
            Seiqsyo_AddOption("(請求先)　ＦＡＸ番号", enmFld_Seq.Seq_Faxno)
            Seiqsyo_AddOption("(請求先)　メールアドレス", enmFld_Seq.Seq_Mail)
            Seiqsyo_AddOption("(請求先)　営業担当者名", enmFld_Seq.Seq_EigTntNm)
            Seiqsyo_AddOption("(請求先)　先方担当者", enmFld_Seq.Seq_Gotantou)
            Seiqsyo_AddOption("(請求先)　備考", enmFld_Seq.Seq_Bikou1)
            Seiqsyo_AddOption("(請求先)　備考2", enmFld_Seq.Seq_Bikou2)
            Seiqsyo_AddOption("(請求先)　備考3", enmFld_Seq.Seq_Bikou3)
            Seiqsyo_AddOption("(請求先)　締日１の回収予定日", enmFld_Seq.Seq_KaisyuYmd)

            ' Each entry in this group adds a TOK.-qualified select expression aliased with a TOK_
            ' prefix, and reads back the alias. The two combined entries add two expressions and
            ' two names.
            Seiqsyo_AddOption("(得意先)　名称１", enmFld_Seq.Tok_TokskNm1)
            Seiqsyo_AddOption("(得意先)　名称２", enmFld_Seq.Tok_TokskNm2)
            Seiqsyo_AddOption("(得意先)　名称１＋２", enmFld_Seq.Tok_TokskNm1_Tok_TokskNm2)
            Seiqsyo_AddOption("(得意先)　敬称", enmFld_Seq.Tok_KeisyoNm)
            Seiqsyo_AddOption("(得意先)　郵便番号", enmFld_Seq.Tok_Postno)
            Seiqsyo_AddOption("(得意先)　住所１", enmFld_Seq.Tok_Adr1)
            Seiqsyo_AddOption("(得意先)　住所２", enmFld_Seq.Tok_Adr2)
            Seiqsyo_AddOption("(得意先)　住所１＋２", enmFld_Seq.Tok_Adr1_Tok_Adr2)
            Seiqsyo_AddOption("(得意先)　電話番号", enmFld_Seq.Tok_Telno)
            Seiqsyo_AddOption("(得意先)　ＦＡＸ番号", enmFld_Seq.Tok_Faxno)
            Seiqsyo_AddOption("(得意先)　メールアドレス", enmFld_Seq.Tok_Mail)
            Seiqsyo_AddOption("(得意先)　営業担当者名", enmFld_Seq.Tok_EigTntNm)
            Seiqsyo_AddOption("(得意先)　先方担当者", enmFld_Seq.Tok_Gotantou)
            Seiqsyo_AddOption("(得意先)　備考", enmFld_Seq.Tok_Bikou1)
            Seiqsyo_AddOption("(得意先)　備考2", enmFld_Seq.Tok_Bikou2)
            Seiqsyo_AddOption("(得意先)　備考3", enmFld_Seq.Tok_Bikou3)

            ' Most entries in this group select a UH.-qualified column without an alias, so the
            ' name read back is the bare column name, such as DEN_NO. UriHd_TanNm is the one
            ' aliased case, and UriHd_DenYmd adds no expression.
            Seiqsyo_AddOption("(売上伝票)　伝票日付（売上日）", enmFld_Seq.UriHd_DenYmd)
            Seiqsyo_AddOption("(売上伝票)　出庫日", enmFld_Seq.UriHd_HaitYmd)
            Seiqsyo_AddOption("(売上伝票)　伝票番号", enmFld_Seq.UriHd_DenNo)
            Seiqsyo_AddOption("(売上伝票)　得意先ｺｰﾄﾞ", enmFld_Seq.UriHd_TokskCd)
            Seiqsyo_AddOption("(売上伝票)　得意先名１", enmFld_Seq.UriHd_TokskNm1)
            Seiqsyo_AddOption("(売上伝票)　得意先名２", enmFld_Seq.UriHd_TokskNm2)
            Seiqsyo_AddOption("(売上伝票)　得意先名１＋２", enmFld_Seq.UriHd_TokskNm1_UriHd_TokskNm2)
            Seiqsyo_AddOption("(売上伝票)　先方担当者", enmFld_Seq.UriHd_Gotantou)
            Seiqsyo_AddOption("(売上伝票)　得意先注番", enmFld_Seq.UriHd_TokskTno)
            Seiqsyo_AddOption("(売上伝票)　売上担当者名", enmFld_Seq.UriHd_TanNm)
            Seiqsyo_AddOption("(売上伝票)　件名", enmFld_Seq.UriHd_Kenmei)
            Seiqsyo_AddOption("(売上伝票)　納入先コード", enmFld_Seq.UriHd_NounyuCd)
            Seiqsyo_AddOption("(売上伝票)　納入先名１", enmFld_Seq.UriHd_NounyuNm1)
            Seiqsyo_AddOption("(売上伝票)　納入先名２", enmFld_Seq.UriHd_NounyuNm2)
            Seiqsyo_AddOption("(売上伝票)　納入先名１＋２", enmFld_Seq.UriHd_NounyuNm1_UriHd_NounyuNm2)
            Seiqsyo_AddOption("(売上伝票)　納入先郵便番号", enmFld_Seq.UriHd_Postno)
            Seiqsyo_AddOption("(売上伝票)　納入先住所１", enmFld_Seq.UriHd_Adr1)
            Seiqsyo_AddOption("(売上伝票)　納入先住所２", enmFld_Seq.UriHd_Adr2)
            Seiqsyo_AddOption("(売上伝票)　納入先住所１＋２", enmFld_Seq.UriHd_Adr1_UriHd_Adr2)
            Seiqsyo_AddOption("(売上伝票)　摘要コード", enmFld_Seq.UriHd_TekiCd)
            Seiqsyo_AddOption("(売上伝票)　摘要１", enmFld_Seq.UriHd_TekiNm1)
            Seiqsyo_AddOption("(売上伝票)　摘要２", enmFld_Seq.UriHd_TekiNm2)
            Seiqsyo_AddOption("(売上伝票)　メモ", enmFld_Seq.UriHd_Memo)
            ''20220326追加↓
            Seiqsyo_AddOption("(売上明細)　商品コード", enmFld_Seq.UriBd_HinCd)
            ' The product name entry reads only HIN_NM1, aliased as MEI_HIN_NM1. No second product
            ' name column is offered.
            Seiqsyo_AddOption("(売上明細)　品名", enmFld_Seq.UriBd_HinNm)
            ' This label includes the current value of AppGlobals.gstrKIKAKU_TITLE, read when the
            ' list is built.
            Seiqsyo_AddOption("(売上明細)　" & FK01.gstrKIKAKU_TITLE, enmFld_Seq.UriBd_Kikaku)
            ' The tax category name is selected through UB_KAZ, while the tax rate at the next
            ' entry is selected through UB. The combined entry after it uses both sources.
            Seiqsyo_AddOption("(売上明細)　税区分", enmFld_Seq.UriBd_KazeiRm)
            Seiqsyo_AddOption("(売上明細)　消費税率", enmFld_Seq.UriBd_Zeirit)
            Seiqsyo_AddOption("(売上明細)　税区分名＋税率", enmFld_Seq.UriBd_KazeiRm_Zeirit)
            Seiqsyo_AddOption("(売上明細)　数量", enmFld_Seq.UriBd_Sur)
            Seiqsyo_AddOption("(売上明細)　単位", enmFld_Seq.UriBd_TaniNm)
            Seiqsyo_AddOption("(売上明細)　単価", enmFld_Seq.UriBd_Tanka)
            Seiqsyo_AddOption("(売上明細)　税抜金額", enmFld_Seq.UriBd_Zeioff)
            ' UriBd_ZeiKomi has no case in Seiqsyo_AddOption, so it falls to Case Else and reads a
            ' column named "UriBd_ZeiKomi". It is the only line-item field that does this.
            Seiqsyo_AddOption("(売上明細)　税込金額", enmFld_Seq.UriBd_ZeiKomi)
            Seiqsyo_AddOption("(売上明細)　備考", enmFld_Seq.UriBd_Bikou)
            Seiqsyo_AddOption("(売上明細)　マーク", enmFld_Seq.UriBd_CheckMk)
            ' This entry and the two after it share the MEI_ZEIOFF column with the plain 税抜金額
            ' entry above. A consumer that needs the tax-rate split has to tell them apart by
            ' fldEnmNo.
            Seiqsyo_AddOption("(売上明細)　税抜額_10％", enmFld_Seq.UriBd_Zeioff_10)
            Seiqsyo_AddOption("(売上明細)　税抜額_軽減8％", enmFld_Seq.UriBd_Zeioff_8kei)
            Seiqsyo_AddOption("(売上明細)　税抜額_非課税", enmFld_Seq.UriBd_Zeioff_0)

            ' This line runs only after all 91 AddOption calls have returned, so a successful run
            ' adds exactly 91 items to m_itemOption. Calling the method twice on an empty list
            ' gives 182.
            wRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, not the one that threw, so the message
            ' always names this form type and Seiqsyo_SetOptionList.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            ' The message has the exception text, a blank line, then the type name and method name
            ' on separate lines.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        End Try

        ' PO_ErrMsg is ByRef, so the caller's variable gets either an empty string and 0, or the
        ' composed message and -255. A caller can branch on the return value alone.
        Return wRet
    End Function
    ''' <summary>
    ''' 項目オプション追加
    ''' </summary>
    ''' <param name="PI_naiyouJpn"></param>
    ''' <param name="PI_fldEnmNo"></param>
    Private Sub Seiqsyo_AddOption(ByVal PI_naiyouJpn As String, ByVal PI_fldEnmNo As enmFld_Seq)
        ' Each call builds one csvItem. colNmSQL holds the result column names the field reads,
        ' and selectSQL holds the select expressions it adds.
        Dim wItem As csvItem = New csvItem
        ' Initialize runs before anything else touches the item. The three assignments below
        ' therefore take priority over any values it sets for those fields.
        Call wItem.Initialize()

        ' The label is stored exactly as passed, including any title text the caller built into
        ' it. Seiqsyo_AddOption does not check it for empty or repeated text.
        wItem.naiyouJpn = PI_naiyouJpn
        wItem.fldEnmNo = PI_fldEnmNo
        ' The enum member name is kept as text, e.g. "SimeYmd" for enmFld_Seq.SimeYmd.
        wItem.fldEnmNm = PI_fldEnmNo.ToString

        ' Every case adds one or two column names and up to two select expressions. Combined
        ' fields add two of each, or two names only, and Case Else adds exactly one name.
        Select Case PI_fldEnmNo

            Case enmFld_Seq.SimeYmd_SeqskCd,
                 enmFld_Seq.SeqskCd_SimeYmd
                ' The column order follows the label, so SimeYmd_SeqskCd lists SIME_YMD first and
                ' SeqskCd_SimeYmd lists SEQ_TOKSK_CD first. Keep the two in step if either is
                ' changed.
                If PI_fldEnmNo = enmFld_Seq.SimeYmd_SeqskCd Then
                    wItem.colNmSQL.Add("SIME_YMD")
                    wItem.colNmSQL.Add("SEQ_TOKSK_CD")
                Else
                    wItem.colNmSQL.Add("SEQ_TOKSK_CD")
                    wItem.colNmSQL.Add("SIME_YMD")
                End If

            Case enmFld_Seq.SimeYmd
                ' Only the single SIME_YMD column is added here, with no select expression, the
                ' same as in the two combined cases above.
                wItem.colNmSQL.Add("SIME_YMD")

            ' None of the Seq_ cases below adds a select expression. Each one names only a column
            ' that is expected to be in the result already.
            Case enmFld_Seq.Seq_TokskCd
                wItem.colNmSQL.Add("SEQ_TOKSK_CD")
            Case enmFld_Seq.Seq_TokskNm1
                wItem.colNmSQL.Add("SEQ_TOKSK_NM1")
            Case enmFld_Seq.Seq_TokskNm2
                wItem.colNmSQL.Add("SEQ_TOKSK_NM2")
            Case enmFld_Seq.Seq_TokskNm1_Seq_TokskNm2
                wItem.colNmSQL.Add("SEQ_TOKSK_NM1")
                wItem.colNmSQL.Add("SEQ_TOKSK_NM2")
            Case enmFld_Seq.Seq_KeisyoNm
                wItem.colNmSQL.Add("SEQ_KEISYO_NM")
            Case enmFld_Seq.Seq_Postno
                wItem.colNmSQL.Add("SEQ_POST_NO")
            Case enmFld_Seq.Seq_Adr1
                wItem.colNmSQL.Add("SEQ_ADR1")
            Case enmFld_Seq.Seq_Adr2
                wItem.colNmSQL.Add("SEQ_ADR2")
            Case enmFld_Seq.Seq_Adr1_Seq_Adr2
                wItem.colNmSQL.Add("SEQ_ADR1")
                wItem.colNmSQL.Add("SEQ_ADR2")
            Case enmFld_Seq.Seq_Telno
                wItem.colNmSQL.Add("SEQ_TELNO")
            Case enmFld_Seq.Seq_Faxno
                wItem.colNmSQL.Add("SEQ_FAXNO")
            Case enmFld_Seq.Seq_Mail
                wItem.colNmSQL.Add("SEQ_MAIL")
            Case enmFld_Seq.Seq_EigTntNm
                wItem.colNmSQL.Add("SEQ_EIG_TNT_NM")
            Case enmFld_Seq.Seq_Gotantou
                wItem.colNmSQL.Add("SEQ_GOTANTOU")
            Case enmFld_Seq.Seq_Bikou1
                wItem.colNmSQL.Add("SEQ_BIKOU")
            Case enmFld_Seq.Seq_Bikou2
                wItem.colNmSQL.Add("SEQ_BIKOU2")
            Case enmFld_Seq.Seq_Bikou3
                wItem.colNmSQL.Add("SEQ_BIKOU3")
            Case enmFld_Seq.Seq_KaisyuYmd
                ' This column name has no SEQ_ prefix, unlike the other Seq_ fields, even though
                ' the label puts it in the 請求先 group.
                wItem.colNmSQL.Add("KAISYU_YMD")

            Case enmFld_Seq.Tok_TokskNm1
                ' TOK columns get a TOK_ prefix because the slip header returns the same names
                ' unprefixed (UH.TOKSK_NM1 comes back as TOKSK_NM1). Without the alias the two
                ' would clash in one result row.
                wItem.selectSQL.Add("TOK.TOKSK_NM1 AS TOK_TOKSK_NM1")
                ' The colNmSQL entry repeats the alias text exactly. If the alias in selectSQL is
                ' renamed and this name is not, the field reads a column that the select does not
                ' produce.
                wItem.colNmSQL.Add("TOK_TOKSK_NM1")
            Case enmFld_Seq.Tok_TokskNm2
                wItem.selectSQL.Add("TOK.TOKSK_NM2 AS TOK_TOKSK_NM2")
                wItem.colNmSQL.Add("TOK_TOKSK_NM2")
            ' For the combined fields, selectSQL and colNmSQL list name 1 before name 2, the same
            ' order as the label.
            Case enmFld_Seq.Tok_TokskNm1_Tok_TokskNm2
                wItem.selectSQL.Add("TOK.TOKSK_NM1 AS TOK_TOKSK_NM1")
                wItem.selectSQL.Add("TOK.TOKSK_NM2 AS TOK_TOKSK_NM2")
                wItem.colNmSQL.Add("TOK_TOKSK_NM1")
                wItem.colNmSQL.Add("TOK_TOKSK_NM2")
            Case enmFld_Seq.Tok_KeisyoNm
                wItem.selectSQL.Add("TOK.KEISYO_NM AS TOK_KEISYO_NM")
                wItem.colNmSQL.Add("TOK_KEISYO_NM")
            Case enmFld_Seq.Tok_Postno
                wItem.selectSQL.Add("TOK.POST_NO AS TOK_POST_NO")
                wItem.colNmSQL.Add("TOK_POST_NO")
            Case enmFld_Seq.Tok_Adr1
                wItem.selectSQL.Add("TOK.ADR1 AS TOK_ADR1")
                wItem.colNmSQL.Add("TOK_ADR1")
            Case enmFld_Seq.Tok_Adr2
                wItem.selectSQL.Add("TOK.ADR2 AS TOK_ADR2")
                wItem.colNmSQL.Add("TOK_ADR2")
            Case enmFld_Seq.Tok_Adr1_Tok_Adr2
                wItem.selectSQL.Add("TOK.ADR1 AS TOK_ADR1")
                wItem.selectSQL.Add("TOK.ADR2 AS TOK_ADR2")
                wItem.colNmSQL.Add("TOK_ADR1")
                wItem.colNmSQL.Add("TOK_ADR2")
            Case enmFld_Seq.Tok_Telno
                wItem.selectSQL.Add("TOK.TELNO AS TOK_TELNO")
                wItem.colNmSQL.Add("TOK_TELNO")
            Case enmFld_Seq.Tok_Faxno
                wItem.selectSQL.Add("TOK.FAXNO AS TOK_FAXNO")
                wItem.colNmSQL.Add("TOK_FAXNO")
            Case enmFld_Seq.Tok_Mail
                wItem.selectSQL.Add("TOK.MAIL AS TOK_MAIL")
                wItem.colNmSQL.Add("TOK_MAIL")
            Case enmFld_Seq.Tok_EigTntNm
                ' The sales rep name here and on the slip both come from TAN_NM through different
                ' joins (TOK_TAN and UH_TAN). The distinct aliases TOK_EIG_TNT_NM and URI_TAN_NM
                ' keep the two values apart.
                wItem.selectSQL.Add("TOK_TAN.TAN_NM AS TOK_EIG_TNT_NM")
                ' Only this Tok_ field selects through TOK_TAN. Every other Tok_ case reads
                ' directly from TOK.
                wItem.colNmSQL.Add("TOK_EIG_TNT_NM")
            Case enmFld_Seq.Tok_Gotantou
                wItem.selectSQL.Add("TOK.GOTANTOU AS TOK_GOTANTOU")
                wItem.colNmSQL.Add("TOK_GOTANTOU")
            Case enmFld_Seq.Tok_Bikou1
                wItem.selectSQL.Add("TOK.BIKOU AS TOK_BIKOU")
                wItem.colNmSQL.Add("TOK_BIKOU")
            Case enmFld_Seq.Tok_Bikou2
                wItem.selectSQL.Add("TOK.BIKOU2 AS TOK_BIKOU2")
                wItem.colNmSQL.Add("TOK_BIKOU2")
            Case enmFld_Seq.Tok_Bikou3
                wItem.selectSQL.Add("TOK.BIKOU3 AS TOK_BIKOU3")
                wItem.colNmSQL.Add("TOK_BIKOU3")

            ' Only a column name is added here, with no select expression, and UriBd_Zeioff does
            ' the same.
            Case enmFld_Seq.UriHd_DenYmd
                wItem.colNmSQL.Add("DEN_YMD")
            Case enmFld_Seq.UriHd_HaitYmd
                ' Unaliased header columns come back under their bare names. For example,
                ' UH.HAIT_YMD is read as HAIT_YMD, so the name in colNmSQL is the column name
                ' without the UH. qualifier.
                wItem.selectSQL.Add("UH.HAIT_YMD")
                wItem.colNmSQL.Add("HAIT_YMD")
            Case enmFld_Seq.UriHd_DenNo
                wItem.selectSQL.Add("UH.DEN_NO")
                wItem.colNmSQL.Add("DEN_NO")
            Case enmFld_Seq.UriHd_TokskCd
                wItem.selectSQL.Add("UH.TOKSK_CD")
                wItem.colNmSQL.Add("TOKSK_CD")
            Case enmFld_Seq.UriHd_TokskNm1
                wItem.selectSQL.Add("UH.TOKSK_NM1")
                wItem.colNmSQL.Add("TOKSK_NM1")
            Case enmFld_Seq.UriHd_TokskNm2
                wItem.selectSQL.Add("UH.TOKSK_NM2")
                wItem.colNmSQL.Add("TOKSK_NM2")
            Case enmFld_Seq.UriHd_TokskNm1_UriHd_TokskNm2
                wItem.selectSQL.Add("UH.TOKSK_NM1")
                wItem.selectSQL.Add("UH.TOKSK_NM2")
                wItem.colNmSQL.Add("TOKSK_NM1")
                wItem.colNmSQL.Add("TOKSK_NM2")
            Case enmFld_Seq.UriHd_Gotantou
                wItem.selectSQL.Add("UH.GOTANTOU")
                wItem.colNmSQL.Add("GOTANTOU")
            Case enmFld_Seq.UriHd_TokskTno
                wItem.selectSQL.Add("UH.TOKSK_TNO")
                wItem.colNmSQL.Add("TOKSK_TNO")
            Case enmFld_Seq.UriHd_TanNm
                ' This is the only header field with an alias, URI_TAN_NM. It is needed because
                ' the column comes from UH_TAN.TAN_NM, and TAN_NM is also selected through TOK_TAN
                ' for Tok_EigTntNm.
                wItem.selectSQL.Add("UH_TAN.TAN_NM AS URI_TAN_NM")
                wItem.colNmSQL.Add("URI_TAN_NM")
            Case enmFld_Seq.UriHd_Kenmei
                wItem.selectSQL.Add("UH.KENMEI")
                wItem.colNmSQL.Add("KENMEI")
            Case enmFld_Seq.UriHd_NounyuCd
                wItem.selectSQL.Add("UH.NOUNYU_CD")
                wItem.colNmSQL.Add("NOUNYU_CD")
            Case enmFld_Seq.UriHd_NounyuNm1
                wItem.selectSQL.Add("UH.NOUNYU_NM1")
                wItem.colNmSQL.Add("NOUNYU_NM1")
            Case enmFld_Seq.UriHd_NounyuNm2
                wItem.selectSQL.Add("UH.NOUNYU_NM2")
                wItem.colNmSQL.Add("NOUNYU_NM2")
            Case enmFld_Seq.UriHd_NounyuNm1_UriHd_NounyuNm2
                wItem.selectSQL.Add("UH.NOUNYU_NM1")
                wItem.selectSQL.Add("UH.NOUNYU_NM2")
                wItem.colNmSQL.Add("NOUNYU_NM1")
                wItem.colNmSQL.Add("NOUNYU_NM2")
            Case enmFld_Seq.UriHd_Postno
                wItem.selectSQL.Add("UH.POST_NO")
                wItem.colNmSQL.Add("POST_NO")
            Case enmFld_Seq.UriHd_Adr1
                wItem.selectSQL.Add("UH.ADR1")
                wItem.colNmSQL.Add("ADR1")
            Case enmFld_Seq.UriHd_Adr2
                wItem.selectSQL.Add("UH.ADR2")
                wItem.colNmSQL.Add("ADR2")
            Case enmFld_Seq.UriHd_Adr1_UriHd_Adr2
                wItem.selectSQL.Add("UH.ADR1")
                wItem.selectSQL.Add("UH.ADR2")
                wItem.colNmSQL.Add("ADR1")
                wItem.colNmSQL.Add("ADR2")
            Case enmFld_Seq.UriHd_TekiCd
                wItem.selectSQL.Add("UH.TEKI_CD")
                wItem.colNmSQL.Add("TEKI_CD")
            Case enmFld_Seq.UriHd_TekiNm1
                wItem.selectSQL.Add("UH.TEKI_NM1")
                wItem.colNmSQL.Add("TEKI_NM1")
            Case enmFld_Seq.UriHd_TekiNm2
                wItem.selectSQL.Add("UH.TEKI_NM2")
                wItem.colNmSQL.Add("TEKI_NM2")
            Case enmFld_Seq.UriHd_Memo
                wItem.selectSQL.Add("UH.MEMO")
                wItem.colNmSQL.Add("MEMO")

            ''20220326追加↓
            Case enmFld_Seq.UriBd_HinCd
                ' Line-item columns get a MEI_ prefix so they stay apart from same-named header
                ' and customer columns such as BIKOU. The colNmSQL entry must match the alias
                ' exactly.
                wItem.selectSQL.Add("UB.HIN_CD AS MEI_HIN_CD")
                ' All line-item cases that add a select expression use a MEI_ alias, and their
                ' colNmSQL entry is that alias. For example, UB.HIN_CD is read back as MEI_HIN_CD.
                wItem.colNmSQL.Add("MEI_HIN_CD")
            Case enmFld_Seq.UriBd_HinNm
                wItem.selectSQL.Add("UB.HIN_NM1 AS MEI_HIN_NM1")
                wItem.colNmSQL.Add("MEI_HIN_NM1")
            Case enmFld_Seq.UriBd_Kikaku
                wItem.selectSQL.Add("UB.KIKAKU AS MEI_KIKAKU")
                wItem.colNmSQL.Add("MEI_KIKAKU")
            Case enmFld_Seq.UriBd_KazeiRm
                ' KAZEI_RM is selected through UB_KAZ here and in the combined case below. ZEIRIT
                ' is selected through UB.
                wItem.selectSQL.Add("UB_KAZ.KAZEI_RM AS MEI_KAZEI_RM")
                wItem.colNmSQL.Add("MEI_KAZEI_RM")
            Case enmFld_Seq.UriBd_Zeirit
                wItem.selectSQL.Add("UB.ZEIRIT AS MEI_ZEIRIT")
                wItem.colNmSQL.Add("MEI_ZEIRIT")
            Case enmFld_Seq.UriBd_KazeiRm_Zeirit
                ' The combined case lists the category name before the rate in both selectSQL and
                ' colNmSQL, matching the label 税区分名＋税率.
                wItem.selectSQL.Add("UB_KAZ.KAZEI_RM AS MEI_KAZEI_RM")
                wItem.selectSQL.Add("UB.ZEIRIT AS MEI_ZEIRIT")
                wItem.colNmSQL.Add("MEI_KAZEI_RM")
                wItem.colNmSQL.Add("MEI_ZEIRIT")
            Case enmFld_Seq.UriBd_Sur
                wItem.selectSQL.Add("UB.SUR AS MEI_SUR")
                wItem.colNmSQL.Add("MEI_SUR")
            Case enmFld_Seq.UriBd_TaniNm
                wItem.selectSQL.Add("UB.TANI_NM AS MEI_TANI_NM")
                wItem.colNmSQL.Add("MEI_TANI_NM")
            Case enmFld_Seq.UriBd_Tanka
                wItem.selectSQL.Add("UB.TANKA AS MEI_TANKA")
                wItem.colNmSQL.Add("MEI_TANKA")
            Case enmFld_Seq.UriBd_Zeioff
                wItem.colNmSQL.Add("MEI_ZEIOFF")
            Case enmFld_Seq.UriBd_Bikou
                wItem.selectSQL.Add("UB.BIKOU AS MEI_BIKOU")
                wItem.colNmSQL.Add("MEI_BIKOU")
            Case enmFld_Seq.UriBd_CheckMk
                wItem.selectSQL.Add("UB.CHECK_MK AS MEI_CHECK_MK")
                wItem.colNmSQL.Add("MEI_CHECK_MK")

            ' These three fields and UriBd_Zeioff all read the same column MEI_ZEIOFF, so only
            ' fldEnmNo tells them apart.
            Case enmFld_Seq.UriBd_Zeioff_10,
                 enmFld_Seq.UriBd_Zeioff_8kei,
                 enmFld_Seq.UriBd_Zeioff_0
                wItem.colNmSQL.Add("MEI_ZEIOFF")

            ' From the list built above, this branch receives Kotei, Renban_Seq, TodayYmd, the
            ' twelve SumSeq_ fields and UriBd_ZeiKomi.
            Case Else
                ' Any field without its own case uses its enum member name as the column name,
                ' e.g. SumSeq_Zenzan reads a column called "SumSeq_Zenzan"; adding a case above
                ' replaces that default.
                wItem.colNmSQL.Add(PI_fldEnmNo.ToString)

        End Select
        ' Every call appends exactly one item, including those resolved by Case Else. There is no
        ' duplicate check, so the list order is the call order.
        Me.m_itemOption.Add(wItem)

    End Sub

End Class
