' Builds and edits the delivery-note CSV layout shown in the item grid. Nouhin_AddOption registers
' each selectable field in m_itemOption, along with the SQL select expressions and result column
' names it needs. GetFmt_User reads user-defined formats through Read_C15_UNYO into m_fmtList,
' grouping rows by key name. ShowData fills the grid from the format picked in cboFormat, and the
' double-click handler lets the user swap a row's content through a picker dialog fed from
' m_itemOption. m_itemOption must be filled before the dialog opens, and m_fmtList before ShowData
' runs, since both are read by lookup or index without guards.
Imports Microsoft.VisualBasic.FileIO

Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

#Region "納品項目選択処理"
    ''' <summary>
    ''' 納品：項目選択で選択できる項目のうち、Seql/Headerの情報が必要な項目のオプションを追加する
    ''' </summary>
    ''' <param name="PI_naiyouJpn">項目名</param>
    ''' <param name="PI_fldEnmNo">項目Enum番号</param>
    Private Sub Nouhin_AddOption(ByVal PI_naiyouJpn As String, ByVal PI_fldEnmNo As DeliveryField)
        ' A fresh csvItem is built on each call. fldEnmNm keeps the enum member's name as text,
        ' and the double-click handler later tests it for emptiness to tell a registered option
        ' from an unknown one.
        Dim wkItem As csvItem = Nothing
        wkItem.Initialize()
        wkItem.naiyouJpn = PI_naiyouJpn
        wkItem.fldEnmNo = PI_fldEnmNo
        wkItem.fldEnmNm = PI_fldEnmNo.ToString

        ' Fields with no Case here, such as Kotei, are still added below, with both lists empty.
        Select Case PI_fldEnmNo
            ' Both combined options select the same two header columns. Only the order of colNmSQL
            ' differs, and that order is what tells them apart: TokskCd_DenYmd yields TOKSK_CD
            ' then DEN_YMD, while DenYmd_TokskCd yields the reverse.
            Case DeliveryField.DenYmd_TokskCd, DeliveryField.TokskCd_DenYmd '伝票日付／得意先コード・得意先コード／伝票日付
                wkItem.selectSQL.Add("UH.DEN_YMD")
                wkItem.selectSQL.Add("UH.TOKSK_CD")

                If PI_fldEnmNo = DeliveryField.DenYmd_TokskCd Then
                    wkItem.colNmSQL.Add("DEN_YMD")
                    wkItem.colNmSQL.Add("TOKSK_CD")
                Else
                    wkItem.colNmSQL.Add("TOKSK_CD")
                    wkItem.colNmSQL.Add("DEN_YMD")
                End If

            ' selectSQL here gets only UH.TOKSK_CD, while colNmSQL lists two names in the order
            ' set by the chosen variant, as in the date pair above.
            Case DeliveryField.DenNo_TokskCd, DeliveryField.TokskCd_DenNo '伝票No／得意先コード・得意先コード／伝票No
                wkItem.selectSQL.Add("UH.TOKSK_CD")

                If PI_fldEnmNo = DeliveryField.DenNo_TokskCd Then
                    wkItem.colNmSQL.Add("DEN_NO")
                    wkItem.colNmSQL.Add("TOKSK_CD")
                Else
                    wkItem.colNmSQL.Add("TOKSK_CD")
                    wkItem.colNmSQL.Add("DEN_NO")
                End If

            ' The slip totals add a column name only, with no select expression. The name is the
            ' enum member's own text, so renaming one of these enum members changes the column
            ' name expected for it.
            Case DeliveryField.SumDen_Zeioff '伝票：金額(税抜)
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zeioff.ToString)
            Case DeliveryField.SumDen_Zei '伝票：内消費税
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zei.ToString)
            Case DeliveryField.SumDen_ZeiKomi '伝票：金額(税込)
                wkItem.colNmSQL.Add(DeliveryField.SumDen_ZeiKomi.ToString)
            Case DeliveryField.SumDen_Zeioff_10 '伝票：消費税１０％対象額（税抜）
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zeioff_10.ToString)
            Case DeliveryField.SumDen_Zei_10 '伝票：消費税１０％対象額（消費税）
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zei_10.ToString)
            Case DeliveryField.SumDen_Zeioff_8kei '伝票:消費税８％軽減対象額（税抜）
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zeioff_8kei.ToString)
            Case DeliveryField.SumDen_Zei_8kei '伝票:消費税８％軽減対象額（消費税）
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zei_8kei.ToString)
            Case DeliveryField.SumDen_Zeioff_0 '伝票:非課税額税（非課税）
                wkItem.colNmSQL.Add(DeliveryField.SumDen_Zeioff_0.ToString)

            ' Seq fields alias each column with a SEQ_ prefix so it cannot collide with the same
            ' column from the TOK and UH sources. For example, SEQ.TOKSK_NM1 becomes
            ' SEQ_TOKSK_NM1, alongside TOK_TOKSK_NM1 and the bare TOKSK_NM1.
            Case DeliveryField.Seq_TokskCd 'Seq：得意先コード
                wkItem.selectSQL.Add("SEQ.TOKSK_CD AS SEQ_TOKSK_CD")
                wkItem.colNmSQL.Add("SEQ_TOKSK_CD")
            Case DeliveryField.Seq_TokskNm1 'Seq：得意先名１
                wkItem.selectSQL.Add("SEQ.TOKSK_NM1 AS SEQ_TOKSK_NM1")
                wkItem.colNmSQL.Add("SEQ_TOKSK_NM1")
            Case DeliveryField.Seq_TokskNm2 'Seq：得意先名２
                wkItem.selectSQL.Add("SEQ.TOKSK_NM2 AS SEQ_TOKSK_NM2")
                wkItem.colNmSQL.Add("SEQ_TOKSK_NM2")
            ' Combined options add two select expressions and two column names, in matching order,
            ' reusing the exact text of the single-field options.
            Case DeliveryField.Seq_TokskNm1_Seq_TokskNm2 'Seq：得意先名１得意先名２
                wkItem.selectSQL.Add("SEQ.TOKSK_NM1 AS SEQ_TOKSK_NM1")
                wkItem.selectSQL.Add("SEQ.TOKSK_NM2 AS SEQ_TOKSK_NM2")
                wkItem.colNmSQL.Add("SEQ_TOKSK_NM1")
                wkItem.colNmSQL.Add("SEQ_TOKSK_NM2")
            Case DeliveryField.Seq_KeisyoNm 'Seq：敬称
                wkItem.selectSQL.Add("SEQ.KEISYO_NM AS SEQ_KEISYO_NM")
                wkItem.colNmSQL.Add("SEQ_KEISYO_NM")
            Case DeliveryField.Seq_Postno 'Seq：郵便番号
                wkItem.selectSQL.Add("SEQ.POST_NO AS SEQ_POST_NO")
                wkItem.colNmSQL.Add("SEQ_POST_NO")
            Case DeliveryField.Seq_Adr1 'Seq：住所１
                wkItem.selectSQL.Add("SEQ.ADR1 AS SEQ_ADR1")
                wkItem.colNmSQL.Add("SEQ_ADR1")
            Case DeliveryField.Seq_Adr2 'Seq：住所２
                wkItem.selectSQL.Add("SEQ.ADR2 AS SEQ_ADR2")
                wkItem.colNmSQL.Add("SEQ_ADR2")
            Case DeliveryField.Seq_Adr1_Seq_Adr2 'Seq：住所1住所２
                wkItem.selectSQL.Add("SEQ.ADR1 AS SEQ_ADR1")
                wkItem.selectSQL.Add("SEQ.ADR2 AS SEQ_ADR2")
                wkItem.colNmSQL.Add("SEQ_ADR1")
                wkItem.colNmSQL.Add("SEQ_ADR2")
            Case DeliveryField.Seq_Telno 'Seq：TEL番号
                wkItem.selectSQL.Add("SEQ.TELNO AS SEQ_TELNO")
                wkItem.colNmSQL.Add("SEQ_TELNO")
            Case DeliveryField.Seq_Faxno 'Seq：FAX番号
                wkItem.selectSQL.Add("SEQ.FAXNO AS SEQ_FAXNO")
                wkItem.colNmSQL.Add("SEQ_FAXNO")
            Case DeliveryField.Seq_Mail 'Seq：メール
                wkItem.selectSQL.Add("SEQ.MAIL AS SEQ_MAIL")
                wkItem.colNmSQL.Add("SEQ_MAIL")
            ' The sales representative comes from a source aliased SEQ_TAN, not SEQ, and is
            ' renamed SEQ_EIG_TNT_NM.
            Case DeliveryField.Seq_EigTntNm 'Seq：営業担当者
                wkItem.selectSQL.Add("SEQ_TAN.TAN_NM AS SEQ_EIG_TNT_NM")
                wkItem.colNmSQL.Add("SEQ_EIG_TNT_NM")
            Case DeliveryField.Seq_Gotantou 'Seq：御担当
                wkItem.selectSQL.Add("SEQ.GOTANTOU AS SEQ_GOTANTOU")
                wkItem.colNmSQL.Add("SEQ_GOTANTOU")
            Case DeliveryField.Seq_Bikou1 'Seq：備考１
                wkItem.selectSQL.Add("SEQ.BIKOU AS SEQ_BIKOU")
                wkItem.colNmSQL.Add("SEQ_BIKOU")
            Case DeliveryField.Seq_Bikou2 'Seq：備考２
                wkItem.selectSQL.Add("SEQ.BIKOU2 AS SEQ_BIKOU2")
                wkItem.colNmSQL.Add("SEQ_BIKOU2")
            Case DeliveryField.Seq_Bikou3 'Seq：備考３
                wkItem.selectSQL.Add("SEQ.BIKOU3 AS SEQ_BIKOU3")
                wkItem.colNmSQL.Add("SEQ_BIKOU3")
            ' Like the slip totals, the collection date contributes only a column name,
            ' KAISYU_YMD, with no select expression.
            Case DeliveryField.Seq_KaisyuYmd 'Seq：回収入金予定日
                wkItem.colNmSQL.Add("KAISYU_YMD")

            ' Customer fields repeat the Seq pattern with a TOK source and a TOK_ prefix on every
            ' alias.
            Case DeliveryField.Tok_TokskNm1 '得意先：得意先名１
                wkItem.selectSQL.Add("TOK.TOKSK_NM1 AS TOK_TOKSK_NM1")
                wkItem.colNmSQL.Add("TOK_TOKSK_NM1")
            Case DeliveryField.Tok_TokskNm2 '得意先：得意先名２
                wkItem.selectSQL.Add("TOK.TOKSK_NM2 AS TOK_TOKSK_NM2")
                wkItem.colNmSQL.Add("TOK_TOKSK_NM2")
            Case DeliveryField.Tok_TokskNm1_Tok_TokskNm2 '得意先：得意先名１／得意先名２
                wkItem.selectSQL.Add("TOK.TOKSK_NM1 AS TOK_TOKSK_NM1")
                wkItem.selectSQL.Add("TOK.TOKSK_NM2 AS TOK_TOKSK_NM2")
                wkItem.colNmSQL.Add("TOK_TOKSK_NM1")
                wkItem.colNmSQL.Add("TOK_TOKSK_NM2")
            Case DeliveryField.Tok_KeisyoNm '得意先：敬称
                wkItem.selectSQL.Add("TOK.KEISYO_NM AS TOK_KEISYO_NM")
                wkItem.colNmSQL.Add("TOK_KEISYO_NM")
            Case DeliveryField.Tok_Postno '得意先：郵便番号
                wkItem.selectSQL.Add("TOK.POST_NO AS TOK_POST_NO")
                wkItem.colNmSQL.Add("TOK_POST_NO")
            Case DeliveryField.Tok_Adr1 '得意先：住所１
                wkItem.selectSQL.Add("TOK.ADR1 AS TOK_ADR1")
                wkItem.colNmSQL.Add("TOK_ADR1")
            Case DeliveryField.Tok_Adr2 '得意先：住所２
                wkItem.selectSQL.Add("TOK.ADR2 AS TOK_ADR2")
                wkItem.colNmSQL.Add("TOK_ADR2")
            Case DeliveryField.Tok_Adr1_Tok_Adr2 '得意先：住所１住所２
                wkItem.selectSQL.Add("TOK.ADR1 AS TOK_ADR1")
                wkItem.selectSQL.Add("TOK.ADR2 AS TOK_ADR2")
                wkItem.colNmSQL.Add("TOK_ADR1")
                wkItem.colNmSQL.Add("TOK_ADR2")
            Case DeliveryField.Tok_Telno '得意先：ＴＥＬ番号
                wkItem.selectSQL.Add("TOK.TELNO AS TOK_TELNO")
                wkItem.colNmSQL.Add("TOK_TELNO")
            Case DeliveryField.Tok_Faxno '得意先：ＦＡＸ番号
                wkItem.selectSQL.Add("TOK.FAXNO AS TOK_FAXNO")
                wkItem.colNmSQL.Add("TOK_FAXNO")
            Case DeliveryField.Tok_Mail 'メール
                wkItem.selectSQL.Add("TOK.MAIL AS TOK_MAIL")
                wkItem.colNmSQL.Add("TOK_MAIL")
            Case DeliveryField.Tok_EigTntNm '得意先：営業担当者
                wkItem.selectSQL.Add("TOK_TAN.TAN_NM AS TOK_EIG_TNT_NM")
                wkItem.colNmSQL.Add("TOK_EIG_TNT_NM")
            Case DeliveryField.Tok_Gotantou '得意先：御担当
                wkItem.selectSQL.Add("TOK.GOTANTOU AS TOK_GOTANTOU")
                wkItem.colNmSQL.Add("TOK_GOTANTOU")
            Case DeliveryField.Tok_Bikou1 '得意先：備考１
                wkItem.selectSQL.Add("TOK.BIKOU AS TOK_BIKOU")
                wkItem.colNmSQL.Add("TOK_BIKOU")
            Case DeliveryField.Tok_Bikou2 '得意先：備考２
                wkItem.selectSQL.Add("TOK.BIKOU2 AS TOK_BIKOU2")
                wkItem.colNmSQL.Add("TOK_BIKOU2")
            Case DeliveryField.Tok_Bikou3 '得意先：備考３
                wkItem.selectSQL.Add("TOK.BIKOU3 AS TOK_BIKOU3")
                wkItem.colNmSQL.Add("TOK_BIKOU3")

            ' Header fields select UH columns without aliases, so their column names are the bare
            ' names. DEN_YMD and TOKSK_CD here match the names the combined options above use.
            Case DeliveryField.UriHd_DenYmd '伝票：伝票日付
                wkItem.selectSQL.Add("UH.DEN_YMD")
                wkItem.colNmSQL.Add("DEN_YMD")
            ' The closing date, like the totals, names a column without selecting one.
            Case DeliveryField.UriHd_SimeYmd '伝票：締日
                wkItem.colNmSQL.Add("SIME_YMD")
            Case DeliveryField.UriHd_HaitYmd '伝票：配達日
                wkItem.selectSQL.Add("UH.HAIT_YMD")
                wkItem.colNmSQL.Add("HAIT_YMD")
            Case DeliveryField.UriHd_DenNo '伝票：伝票番号
                wkItem.selectSQL.Add("UH.DEN_NO")
                wkItem.colNmSQL.Add("DEN_NO")
            Case DeliveryField.UriHd_TokskCd '伝票：得意先コード
                wkItem.selectSQL.Add("UH.TOKSK_CD")
                wkItem.colNmSQL.Add("TOKSK_CD")
            Case DeliveryField.UriHd_TokskNm1 '伝票：得意先名１
                wkItem.selectSQL.Add("UH.TOKSK_NM1")
                wkItem.colNmSQL.Add("TOKSK_NM1")
            Case DeliveryField.UriHd_TokskNm2 '伝票：得意先名２
                wkItem.selectSQL.Add("UH.TOKSK_NM2")
                wkItem.colNmSQL.Add("TOKSK_NM2")
            Case DeliveryField.UriHd_TokskNm1_UriHd_TokskNm2 '伝票：得意先名１得意先名２
                wkItem.selectSQL.Add("UH.TOKSK_NM1")
                wkItem.selectSQL.Add("UH.TOKSK_NM2")
                wkItem.colNmSQL.Add("TOKSK_NM1")
                wkItem.colNmSQL.Add("TOKSK_NM2")
            Case DeliveryField.UriHd_Gotantou '伝票：御担当
                wkItem.selectSQL.Add("UH.GOTANTOU")
                wkItem.colNmSQL.Add("GOTANTOU")
            Case DeliveryField.UriHd_TokskTno '伝票：得意先TEL
                wkItem.selectSQL.Add("UH.TOKSK_TNO")
                wkItem.colNmSQL.Add("TOKSK_TNO")
            Case DeliveryField.UriHd_TanNm '伝票：営業担当者
                wkItem.selectSQL.Add("UH_TAN.TAN_NM AS URI_TAN_NM")
                wkItem.colNmSQL.Add("URI_TAN_NM")
            Case DeliveryField.UriHd_Kenmei '伝票：件名
                wkItem.selectSQL.Add("UH.KENMEI")
                wkItem.colNmSQL.Add("KENMEI")
            Case DeliveryField.UriHd_NounyuCd '伝票：納入コード
                wkItem.selectSQL.Add("UH.NOUNYU_CD")
                wkItem.colNmSQL.Add("NOUNYU_CD")
            Case DeliveryField.UriHd_NounyuNm1 '伝票：納入名１
                wkItem.selectSQL.Add("UH.NOUNYU_NM1")
                wkItem.colNmSQL.Add("NOUNYU_NM1")
            Case DeliveryField.UriHd_NounyuNm2 '伝票：納入名２
                wkItem.selectSQL.Add("UH.NOUNYU_NM2")
                wkItem.colNmSQL.Add("NOUNYU_NM2")
            Case DeliveryField.UriHd_NounyuNm1_UriHd_NounyuNm2 '伝票：納入名１納入名２
                wkItem.selectSQL.Add("UH.NOUNYU_NM1")
                wkItem.selectSQL.Add("UH.NOUNYU_NM2")
                wkItem.colNmSQL.Add("NOUNYU_NM1")
                wkItem.colNmSQL.Add("NOUNYU_NM2")
            Case DeliveryField.UriHd_Postno '伝票：郵便番号
                wkItem.selectSQL.Add("UH.POST_NO")
                wkItem.colNmSQL.Add("POST_NO")
            Case DeliveryField.UriHd_Adr1 '伝票：住所１
                wkItem.selectSQL.Add("UH.ADR1")
                wkItem.colNmSQL.Add("ADR1")
            Case DeliveryField.UriHd_Adr2 '伝票：住所２
                wkItem.selectSQL.Add("UH.ADR2")
                wkItem.colNmSQL.Add("ADR2")
            Case DeliveryField.UriHd_Adr1_UriHd_Adr2 '伝票：住所１住所２
                wkItem.selectSQL.Add("UH.ADR1")
                wkItem.selectSQL.Add("UH.ADR2")
                wkItem.colNmSQL.Add("ADR1")
                wkItem.colNmSQL.Add("ADR2")
            Case DeliveryField.UriHd_TekiCd '伝票：摘要コード
                wkItem.selectSQL.Add("UH.TEKI_CD")
                wkItem.colNmSQL.Add("TEKI_CD")
            Case DeliveryField.UriHd_TekiNm1 '伝票：摘要名１
                wkItem.selectSQL.Add("UH.TEKI_NM1")
                wkItem.colNmSQL.Add("TEKI_NM1")
            Case DeliveryField.UriHd_TekiNm2 '伝票：摘要名２
                wkItem.selectSQL.Add("UH.TEKI_NM2")
                wkItem.colNmSQL.Add("TEKI_NM2")
            Case DeliveryField.UriHd_Memo '伝票：メモ
                wkItem.selectSQL.Add("UH.MEMO")
                wkItem.colNmSQL.Add("MEMO")

            ' Detail fields alias with a MEI_ prefix so they stay apart from same-named columns
            ' elsewhere. For example, UB.BIKOU becomes MEI_BIKOU, next to TOK_BIKOU and SEQ_BIKOU.
            Case DeliveryField.UriBd_HinCd '明細：品目コード
                wkItem.selectSQL.Add("UB.HIN_CD AS MEI_HIN_CD")
                wkItem.colNmSQL.Add("MEI_HIN_CD")
            Case DeliveryField.UriBd_HinNm '明細：品名
                wkItem.selectSQL.Add("UB.HIN_NM1 AS MEI_HIN_NM1")
                wkItem.colNmSQL.Add("MEI_HIN_NM1")
            Case DeliveryField.UriBd_Kikaku '明細：規格
                wkItem.selectSQL.Add("UB.KIKAKU AS MEI_KIKAKU")
                wkItem.colNmSQL.Add("MEI_KIKAKU")
            Case DeliveryField.UriBd_KazeiRm '明細：課税区分名
                wkItem.selectSQL.Add("UB_KAZ.KAZEI_RM AS MEI_KAZEI_RM")
                wkItem.colNmSQL.Add("MEI_KAZEI_RM")
            Case DeliveryField.UriBd_Zeirit '明細：税率
                wkItem.selectSQL.Add("UB.ZEIRIT AS MEI_ZEIRIT")
                wkItem.colNmSQL.Add("MEI_ZEIRIT")
            Case DeliveryField.UriBd_KazeiRm_Zeirit '明細：課税区分/明細：税率
                wkItem.selectSQL.Add("UB_KAZ.KAZEI_RM AS MEI_KAZEI_RM")
                wkItem.selectSQL.Add("UB.ZEIRIT AS MEI_ZEIRIT")
                wkItem.colNmSQL.Add("MEI_KAZEI_RM")
                wkItem.colNmSQL.Add("MEI_ZEIRIT")
            Case DeliveryField.UriBd_Sur '明細：数量
                wkItem.selectSQL.Add("UB.SUR AS MEI_SUR")
                wkItem.colNmSQL.Add("MEI_SUR")
            Case DeliveryField.UriBd_TaniNm '明細：単位名
                wkItem.selectSQL.Add("UB.TANI_NM AS MEI_TANI_NM")
                wkItem.colNmSQL.Add("MEI_TANI_NM")
            Case DeliveryField.UriBd_Tanka '明細：単価
                wkItem.selectSQL.Add("UB.TANKA AS MEI_TANKA")
                wkItem.colNmSQL.Add("MEI_TANKA")
            ' The detail net amount names MEI_ZEIOFF without a select expression.
            Case DeliveryField.UriBd_Zeioff '明細：金額（税抜）
                wkItem.colNmSQL.Add("MEI_ZEIOFF")

            Case DeliveryField.UriBd_Bikou '明細：備考
                wkItem.selectSQL.Add("UB.BIKOU AS MEI_BIKOU")
                wkItem.colNmSQL.Add("MEI_BIKOU")
            Case DeliveryField.UriBd_CheckMk '明細：社名（チェックマーク）
                wkItem.selectSQL.Add("UB.CHECK_MK AS MEI_CHECK_MK")
                wkItem.colNmSQL.Add("MEI_CHECK_MK")
            ' The three per-rate detail amounts all map to the same MEI_ZEIOFF column, so they
            ' differ only in fldEnmNo and fldEnmNm.
            Case DeliveryField.UriBd_Zeioff_10, DeliveryField.UriBd_Zeioff_8kei, DeliveryField.UriBd_Zeioff_0 '明細：金額（税抜）税率別対象額
                wkItem.colNmSQL.Add("MEI_ZEIOFF")

        End Select

        ' Each call appends, with no check for an entry already present. If the same label is
        ' registered twice, the double-click lookup uses the first one.
        m_itemOption.Add(wkItem)
    End Sub

    ''' <summary>
    ''' Returns 0 once the grid is filled. On any exception it returns -255 and puts the message,
    ''' class and method name in PO_ErrMsg.
    ''' </summary>
    Private Function ShowData(ByRef PO_ErrMsg As String) As Integer
        ShowData = -255
        Try
            Dim wkFmt As csvFormat = Nothing
            ' The combo's SelectedIndex is used directly as the list index, so the combo entries
            ' must be in m_fmtList order. With nothing selected the index is -1, the access
            ' throws, and the catch below handles it.
            wkFmt = m_fmtList(cboFormat.SelectedIndex)

            ' Setting RowCount to 0 first drops the previous format's rows before the new count is
            ' applied.
            Me.spd1_Sheet1.RowCount = 0
            Me.spd1_Sheet1.RowCount = wkFmt.itemList.Count
            Me.spd1_Sheet1.Columns(1).Locked = True									'複数の設定から選択肢がくらいにする
            Me.spd1_Sheet1.Columns(1).BackColor = CtlDef.lockedBackColor

            Me.spd1_Sheet1.Columns(2).Locked = True									'項目名設定[HBまたは固定]の列は基本ロック
            Me.spd1_Sheet1.Columns(2).BackColor = CtlDef.lockedBackColor

            ' Each grid row mirrors one csvItem in list order: column 0 holds the caption, column
            ' 1 the content label, and column 2 the fixed text.
            For wkRow As Integer = 0 To wkFmt.itemList.Count - 1
                Me.spd1_Sheet1.Cells(wkRow, 0).Text = wkFmt.itemList(wkRow).koumokuNm			'項目名
                Me.spd1_Sheet1.Cells(wkRow, 1).Text = wkFmt.itemList(wkRow).naiyouJpn			'内容選択
                Me.spd1_Sheet1.Cells(wkRow, 2).Text = wkFmt.itemList(wkRow).koteiMoji			'項目名設定[HBまたは固定]
                ' Here a zero fldEnmNo unlocks the caption cell. The double-click handler checks
                ' DeliveryField.Kotei instead, so both tests must pick out the same rows.
                If wkFmt.itemList(wkRow).fldEnmNo = 0 Then
                    Me.spd1_Sheet1.Cells(wkRow, 2).Locked = False							'[内容選択]が"固定文字"の場合のみ[項目名設定[HBまたは固定]]をアクティブにする
                    Me.spd1_Sheet1.Cells(wkRow, 2).BackColor = Color.White					'変換ファイルの固定文字を開いた時はゴミが入っている。
                End If
            Next

            '列幅設定
            For i As Integer = 0 To Me.ItemSpread.ActiveSheet.Columns.Count - 1
                ' Widths only grow. A column narrower than its preferred width is widened, and a
                ' wider one keeps its width, so it can stay wide from an earlier format.
                If Me.spd1_Sheet1.Columns(i).Width < Me.spd1_Sheet1.GetPreferredColumnWidth(i, False) Then
                    Me.spd1_Sheet1.Columns(i).Width = Me.spd1_Sheet1.GetPreferredColumnWidth(i, False)
                End If
            Next

            ' The title-row checkbox follows the selected format's own setting.
            Me.chkOutKoumokuTitle.Checked = wkFmt.outKoumokuTitle

            ' The add-row and delete-row enable checks run after the grid has its new row count.
            SetEnabled_AddRow()
            SetEnabled_DelRow()

            ShowData = 0
        Catch ex As Exception
            ' Frame 0 of a stack trace built here is ShowData itself, so the message names this
            ' method rather than the one that raised the exception.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' A double-click on the content column lets the user pick a new option, then applies its lock
    ''' rule to the caption cell. Any error text ends in a warning and closes the form.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles ItemSpread.CellDoubleClick

        Dim errMsg As String = ""
        Try
            ' Clicks on the row header are ignored, and so are clicks on a row other than the
            ' active one.
            If e.RowHeader = True Then Return
            If Me.ItemSpread.ActiveSheet.ActiveRowIndex <> e.Row Then Return
            Select Case e.Column
                Case enmSpdCol.Naiyou
                    Using fm As New FRM_FK31_002
                        'フォームで選択できる項目及び内容を渡す
                        fm.m_naiyouJpnList = New List(Of String)
                        ' The dialog receives every registered label in m_itemOption order, plus
                        ' the cell's current text as the initial choice.
                        For wkrow As Integer = 0 To m_itemOption.Count - 1
                            fm.m_naiyouJpnList.Add(m_itemOption(wkrow).naiyouJpn)
                        Next
                        '初期選択を取得し設定
                        fm.m_initText = Me.spd1_Sheet1.Cells(e.Row, e.Column).Text

                        '選択
                        If fm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim wkItem As csvItem = Nothing
                            wkItem.Initialize()
                            ' The lookup is by label, and the first match wins. If nothing
                            ' matches, findOp(0) throws, and the catch passes the message on to
                            ' the Finally, which closes the form.
                            Dim findOp As IEnumerable(Of csvItem) = m_itemOption.Where(Function(v) v.naiyouJpn = fm.m_selectText)
                            ' An option with an empty fldEnmNm sets errMsg. wkItem then keeps its
                            ' initialized values, which are still written to the cell before the
                            ' Finally shows the message and closes the form.
                            If findOp(0).fldEnmNm <> "" Then
                                wkItem = findOp(0)
                            Else
                                errMsg = "システムエラー：選択項目に用意されていない値が指定されました(" & fm.m_selectText & ")"
                            End If

                            ' The caption cell is unlocked only for the fixed-text option on a
                            ' Seiqsyo or Nouhin target. Any other choice, or any other target,
                            ' clears and locks it, so switching away from fixed text discards the
                            ' typed caption.
                            Me.spd1_Sheet1.Cells(e.Row, e.Column).Text = wkItem.naiyouJpn
                            '納品書(請求書)の場合　「固定文字」を選択した場合、項目名は入力可能とする
                            '納品書(請求書)の場合  それ以外を選択した場合、項目名はクリアし入力不可能にする 
                            If (m_targetData = genmFK31_target.Seiqsyo AndAlso wkItem.fldEnmNo = DeliveryField.Kotei) Or
                               (m_targetData = genmFK31_target.Nouhin AndAlso wkItem.fldEnmNo = DeliveryField.Kotei) Then
                                Me.spd1_Sheet1.Cells(e.Row, 2).Locked = False						'[内容選択]が"固定文字"の場合のみ[項目名設定[HBまたは固定]]をアクティブにする
                                Me.spd1_Sheet1.Cells(e.Row, 2).BackColor = Color.White				'変換ファイルの固定文字を開いた時はゴミが入っている。
                            Else
                                Me.spd1_Sheet1.Cells(e.Row, 2).Text = ""						'「固定文字」以外が選択されたら、項目名はクリア
                                Me.spd1_Sheet1.Cells(e.Row, 2).Locked = True
                                Me.spd1_Sheet1.Cells(e.Row, 2).BackColor = CtlDef.lockedBackColor
                            End If
                        End If
                    End Using
            End Select

        Catch ex As Exception
            ' Frame 0 here is this handler, so the message names it. Passing True also gathers
            ' file and line data when it is available.
            Dim st As New StackTrace(True)
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            ' Finally runs on both paths, so the unknown-option branch and a caught exception end
            ' the same way: a warning, then the whole form closes.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' 利用者により作成された納品書形式を読み込む
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常／それ以外：異常</returns>
    Public Function GetFmt_User(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 after loading, or -255 when the read fails or an exception escapes the loop.
        GetFmt_User = -255
        Try
            PO_ErrMsg = ""
            Dim ds_IW31_111 As New DataSet
            ' A negative read result returns -255 with PO_ErrMsg as Read_C15_UNYO left it.
            If Read_C15_UNYO("", ds_IW31_111, PO_ErrMsg) < 0 Then
                Return -255
            End If

            '1.ファイル読込み
            Dim wkFmt As csvFormat = Nothing
            wkFmt.Initialize()
            Dim wkTable As DataTable = ds_IW31_111.Tables(0)
            For rowIndex As Integer = 0 To wkTable.Rows.Count - 1
                Dim dataRow As DataRow = wkTable.Rows(rowIndex)
                ' Rows are grouped by consecutive KEY_NM. For keys A, A, B, the change at the
                ' third row stores format A with two items, and B is stored after the loop. Keys
                ' A, B, A give three formats, two of them named A, so the rows need to arrive
                ' sorted by key.
                If rowIndex <> 0 AndAlso wkTable.Rows(rowIndex - 1)("KEY_NM").ToString.Trim <> dataRow("KEY_NM").ToString.Trim Then
                    ' m_fmtList is appended to and never cleared in this method, so each call adds
                    ' its formats after any already loaded.
                    m_fmtList.Add(wkFmt)
                    ' Resetting to Nothing and calling Initialize again starts the next format
                    ' empty before its first row is read.
                    wkFmt = Nothing
                    wkFmt.Initialize()
                End If
                ' The format name comes from the first row of each group, and later rows of the
                ' group leave it unchanged.
                If wkFmt.formatNm = "" Then wkFmt.formatNm = dataRow("KEY_NM").ToString.Trim
                Dim koutem As String = dataRow("CAPTION").ToString.Trim
                Dim naiyo As String = dataRow("UNYO_VAL").ToString.Trim
                Dim biko As String = dataRow("BIKOU_1").ToString.Trim
                ' A failing row only shows an information message naming the format and the
                ' caption, then is skipped. The rest of the format still loads, and the method can
                ' still return 0.
                Try
                    'CSVフィールド情報を追加
                    AddItemList(koutem, naiyo, biko, wkFmt)
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "出力形式 [" & wkFmt.formatNm & "]、項目名 [" & koutem & "]　この項目は出力項目に表示できません" & vbCrLf & vbCrLf & PO_ErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try

            Next

            ' The last group is stored here. On an empty table formatNm stays empty, so nothing is
            ' added.
            If wkFmt.formatNm <> "" Then
                m_fmtList.Add(wkFmt)
            End If

            GetFmt_User = 0
        Catch ex As Exception
            ' Frame 0 is GetFmt_User itself, so the message names this method rather than the one
            ' that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try
    End Function

End Class
