' Fills sales header and detail structures from DataRow results, and applies a batch of sales
' documents to the database as adds, updates or deletes. SetToStructHd copies one row into a
' freshly initialised header. SetToStructBd builds one detail from a row, appends it to that
' header's Bd list and tracks the highest MEI_SEQ, so a header is filled before its detail rows
' are appended. WriteFromList walks a list of headers, can wrap the whole batch in one transaction
' on m_Com01, and hands each document to the matching single-document insert, update or delete
' routine. The first failing document stops the batch, and a transaction begun there is rolled
' back.
Option Strict On
Option Explicit On

Partial Public Class CLS_D11_Uri
    '売上データ共通関数を集めたクラス　　2008.09.29
    'CLS_D11UriCommonクラスをベースに作成

#Region "内部処理"
    '================== 内部処理 ===================

    Private Sub SetToStructHd(ByRef PI_dr As DataRow,
                               ByRef PO_Struct As gtypUriHd)
        '***************************************************************
        '機能：DataRowから売上Headの構造体へデータを設定する
        '引数：PI_dr－読込元DataRow
        '　　：PO_Struct－移送先構造体
        '復帰：
        '備考：羅列関数なので、単純な代入関数　内部処理用
        '***************************************************************
        PO_Struct.Initialize()

        '売上データ
        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
        ' Every column read here goes through CType or CDate. Each column must therefore exist in
        ' the row and hold a non-null value convertible to its target type, or the conversion
        ' throws and the exception reaches the caller.
        PO_Struct.DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
        PO_Struct.SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim
        PO_Struct.MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
        PO_Struct.HAIT_YMD = CType(PI_dr.Item("HAIT_YMD"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr.Item("TIKU_CD"), String).Trim
        PO_Struct.DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)
        PO_Struct.SEQSK_CD = CType(PI_dr.Item("SEQSK_CD"), String).Trim
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim
        PO_Struct.TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim
        PO_Struct.TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr.Item("GOTANTOU"), String).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.JDATA_NO = CType(PI_dr.Item("JDATA_NO"), Integer)
        PO_Struct.JYU_NO = CType(PI_dr.Item("JYU_NO"), String).Trim
        PO_Struct.TOKSK_TNO = CType(PI_dr.Item("TOKSK_TNO"), String).Trim
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr.Item("KENMEI"), String).Trim
        PO_Struct.NOUNYU_CD = CType(PI_dr.Item("NOUNYU_CD"), String).Trim
        PO_Struct.NOUNYU_NM1 = CType(PI_dr.Item("NOUNYU_NM1"), String).Trim
        PO_Struct.NOUNYU_NM2 = CType(PI_dr.Item("NOUNYU_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr.Item("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr.Item("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr.Item("ADR2"), String).Trim
        PO_Struct.ADR3 = CType(PI_dr.Item("ADR3"), String).Trim
        PO_Struct.ADR4 = CType(PI_dr.Item("ADR4"), String).Trim
        PO_Struct.TELNO = CType(PI_dr.Item("TELNO"), String).Trim
        PO_Struct.FAXNO = CType(PI_dr.Item("FAXNO"), String).Trim
        PO_Struct.NOUNYU_GOTANTOU = CType(PI_dr.Item("NOUNYU_GOTANTOU"), String).Trim
        PO_Struct.SIME_YMD = CType(PI_dr.Item("SIME_YMD"), String).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr.Item("KEIJO_FL"), genmKeijoFl)
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)
        PO_Struct.SHIP_VIA = CType(PI_dr.Item("SHIP_VIA"), String).Trim
        PO_Struct.VESSEL_NAME_TITLE = CType(PI_dr.Item("VESSEL_NAME_TITLE"), String).Trim
        PO_Struct.VESSEL_NAME = CType(PI_dr.Item("VESSEL_NAME"), String).Trim
        PO_Struct.HAIFU_SUMI_FL = CType(PI_dr.Item("HAIFU_SUMI_FL"), Integer)
        PO_Struct.MEMO = CType(PI_dr.Item("MEMO"), String).Trim
        PO_Struct.CHECK_FL = CType(PI_dr.Item("CHECK_FL"), Integer)
        PO_Struct.DEN_FL = CType(PI_dr.Item("DEN_FL"), Integer)
        PO_Struct.PACKLIST_FL = CType(PI_dr.Item("PACKLIST_FL"), Integer)
        PO_Struct.INVOICE_FL = CType(PI_dr.Item("INVOICE_FL"), Integer)
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), genmTensoFl)
        PO_Struct.SEIQ_FL = CType(PI_dr.Item("SEIQ_FL"), Integer)
        PO_Struct.IMPORT_FL = CType(PI_dr.Item("IMPORT_FL"), Integer)
        ' Timestamps are rendered as text with the invariant culture and a fixed pattern, so the
        ' stored string does not depend on the machine's regional settings. A value that is not
        ' date-convertible makes CDate throw.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        '内部項目
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)
        PO_Struct.CNTER_Jyu = CType(PI_dr.Item("CNTER_Jyu"), Integer)
        PO_Struct.KNG_HSU_FL = CType(PI_dr.Item("KNG_HSU_FL"), genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr.Item("TAX_HSU_FL"), genmTaxHsuFl)
        PO_Struct.CNTER_Tok = CType(PI_dr.Item("CNTER_Tok"), Integer)

        '取引先 名称追加
        PO_Struct.TIKU_NM = CType(PI_dr.Item("TIKU_NM"), String).Trim
        ' These name columns sit beside the codes in the same row, so the query feeding this
        ' method must supply the joined names as well as the base sales columns.
        PO_Struct.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim

    End Sub
    ''' <summary>
    ''' Unlike SetToStructHd, this does not reset PO_Struct. It builds a separate detail value,
    ''' appends it to PO_Struct.Bd and may raise PO_Struct.Max_MEI_SEQ. Calling it once per detail
    ''' row after SetToStructHd therefore gathers every detail under the same header, and
    ''' PO_Struct.Bd must already exist.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow,
                               ByRef PO_Struct As gtypUriHd)
        '***************************************************************
        '機能：DataRowから売上明細の構造体へデータを設定する
        '引数：PI_dr－読込元DataRow
        '　　：PO_Struct－移送先構造体
        '復帰：
        '備考：羅列関数なので、単純な代入関数　内部処理用
        '***************************************************************
        Dim WW_Bd_Struct As gtypUriBd = Nothing
        ' The detail starts from its own Initialize defaults. Fields left unset below, such as the
        ' SyukkaXxx_Other values when SyukkaCnt is zero, keep those defaults.
        WW_Bd_Struct.Initialize()

        '売上データ
        WW_Bd_Struct.MEI_SEQ = CType(PI_dr.Item("MEI_SEQ"), Integer)
        WW_Bd_Struct.LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)
        WW_Bd_Struct.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim
        ' Detail columns whose names clash with header columns are read under a Bd_ prefix, so the
        ' row carries both sets, e.g. JDATA_NO for the header and Bd_JDATA_NO for this detail.
        WW_Bd_Struct.JDATA_NO = CType(PI_dr.Item("Bd_JDATA_NO"), Integer)
        WW_Bd_Struct.JYU_NO = CType(PI_dr.Item("Bd_JYU_NO"), String).Trim
        WW_Bd_Struct.CNTER_Jyu = CType(PI_dr.Item("Bd_CNTER_Jyu"), Integer)
        WW_Bd_Struct.JMEI_SEQ = CType(PI_dr.Item("JMEI_SEQ"), Integer)
        WW_Bd_Struct.JLINE_NO = CType(PI_dr.Item("JLINE_NO"), Integer)
        WW_Bd_Struct.SOUKO_CD = CType(PI_dr.Item("SOUKO_CD"), String).Trim
        WW_Bd_Struct.HIN_CD = CType(PI_dr.Item("HIN_CD"), String).Trim
        WW_Bd_Struct.LOT_RENBAN = CType(PI_dr.Item("LOT_RENBAN"), Integer)
        WW_Bd_Struct.LOT_NO = CType(PI_dr.Item("LOT_NO"), String).Trim
        WW_Bd_Struct.SELL_BY_YMD = CType(PI_dr.Item("SELL_BY_YMD"), String).Trim
        ' HIN_NM1 and KIKAKU are not trimmed, and neither are G_TANKA_FL, TANKA_FL, BIKOU, BIKOU2
        ' and LOT_IN_YMD, so leading or trailing spaces in the stored text are kept.
        WW_Bd_Struct.HIN_NM1 = CType(PI_dr.Item("HIN_NM1"), String)
        WW_Bd_Struct.KIKAKU = CType(PI_dr.Item("KIKAKU"), String)
        WW_Bd_Struct.HIN_SYU_CD = CType(PI_dr.Item("HIN_SYU_CD"), String).Trim
        WW_Bd_Struct.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim
        WW_Bd_Struct.ZEIRIT = CType(PI_dr.Item("ZEIRIT"), Integer)
        WW_Bd_Struct.G_TANKA_FL = CType(PI_dr.Item("G_TANKA_FL"), String)
        WW_Bd_Struct.TANKA_FL = CType(PI_dr.Item("TANKA_FL"), String)
        WW_Bd_Struct.IRI_SUR = CType(PI_dr.Item("IRI_SUR"), Decimal)
        WW_Bd_Struct.CASE_SUR = CType(PI_dr.Item("CASE_SUR"), Decimal)
        WW_Bd_Struct.TANI_JUR = CType(PI_dr.Item("TANI_JUR"), Decimal)
        WW_Bd_Struct.SUR = CType(PI_dr.Item("SUR"), Decimal)
        WW_Bd_Struct.TANI_NM = CType(PI_dr.Item("TANI_NM"), String).Trim
        WW_Bd_Struct.JUR = CType(PI_dr.Item("JUR"), Decimal)
        WW_Bd_Struct.TANKA = CType(PI_dr.Item("TANKA"), Decimal)
        WW_Bd_Struct.KIN = CType(PI_dr.Item("KIN"), Decimal)
        WW_Bd_Struct.ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)
        WW_Bd_Struct.ZEI = CType(PI_dr.Item("ZEI"), Decimal)
        WW_Bd_Struct.IKKATUZEI = CType(PI_dr.Item("IKKATUZEI"), Decimal)
        WW_Bd_Struct.GENTANKA = CType(PI_dr.Item("GENTANKA"), Decimal)
        WW_Bd_Struct.GEN_ZEIOFF_MOTO = CType(PI_dr.Item("GEN_ZEIOFF_MOTO"), Decimal)
        WW_Bd_Struct.GEN_ZEIOFF = CType(PI_dr.Item("GEN_ZEIOFF"), Decimal)
        WW_Bd_Struct.HAIFU_KIN = CType(PI_dr.Item("HAIFU_KIN"), Decimal)
        WW_Bd_Struct.GAI_TANKA = CType(PI_dr.Item("GAI_TANKA"), Decimal)
        WW_Bd_Struct.GAI_KIN = CType(PI_dr.Item("GAI_KIN"), Decimal)
        WW_Bd_Struct.BIKOU = CType(PI_dr.Item("BIKOU"), String)
        WW_Bd_Struct.BIKOU2 = CType(PI_dr.Item("BIKOU2"), String)
        WW_Bd_Struct.CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)
        WW_Bd_Struct.UGSF_FL = CType(PI_dr.Item("UGSF_FL"), Integer)
        WW_Bd_Struct.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WW_Bd_Struct.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WW_Bd_Struct.CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        '内部項目
        WW_Bd_Struct.INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim
        WW_Bd_Struct.CNTER = CType(PI_dr.Item("Bd_CNTER"), Integer)

        '受注残データより、取得
        WW_Bd_Struct.JyuSur = CType(PI_dr.Item("JyuSur"), Decimal)
        WW_Bd_Struct.JyuJur = CType(PI_dr.Item("JyuJur"), Decimal)
        WW_Bd_Struct.JyuKin = CType(PI_dr.Item("JyuKin"), Decimal)

        '出荷情報より取得
        WW_Bd_Struct.SYUKKA_FL = CType(PI_dr.Item("SYUKKA_FL"), genmSyukkaFl)

        'その他出荷情報より取得
        If CType(PI_dr.Item("SyukkaCnt"), Decimal) <> 0 Then
            WW_Bd_Struct.SyukkaCnt_Other = CType(PI_dr.Item("SyukkaCnt"), Integer) - 1
            WW_Bd_Struct.SyukkaSur_Other = CType(PI_dr.Item("SyukkaSur"), Decimal) - CType(PI_dr.Item("SUR"), Decimal)
            WW_Bd_Struct.SyukkaJur_Other = CType(PI_dr.Item("SyukkaJur"), Decimal) - CType(PI_dr.Item("JUR"), Decimal)
            WW_Bd_Struct.SyukkaKin_Other = CType(PI_dr.Item("SyukkaKin"), Decimal) - CType(PI_dr.Item("KIN"), Decimal)
        End If

        '在庫情報より取得
        WW_Bd_Struct.LOT_IN_YMD = CType(PI_dr.Item("LOT_IN_YMD"), String)

        WW_Bd_Struct.TANKA_UPD_FL = CType(PI_dr.Item("TANKA_UPD_FL"), genmTankaUpdFl)


        '摘要・倉庫・品種項目名称 名称追加
        WW_Bd_Struct.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim
        WW_Bd_Struct.SOUKO_RM = CType(PI_dr.Item("SOUKO_RM"), String).Trim
        WW_Bd_Struct.Sou_JIGYOU_CD = CType(PI_dr.Item("Sou_JIGYOU_CD"), String).Trim
        WW_Bd_Struct.HIN_SYU_RM = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim
        WW_Bd_Struct.HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), genmHinSyuBnr)
        WW_Bd_Struct.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim

        '売上中継明細の仕入明細単位丸め用件数
        WW_Bd_Struct.UriRelaySirMeiCnt = CType(PI_dr.Item("UriRelaySirMeiCnt"), Integer)
        '受注中継明細の発注明細単位丸め用件数
        WW_Bd_Struct.JyuRelayHtuMeiCnt = CType(PI_dr.Item("JyuRelayHtuMeiCnt"), Integer)
        '受注中継明細の仕入明細単位丸め用件数
        WW_Bd_Struct.JyuRelaySirMeiCnt = CType(PI_dr.Item("JyuRelaySirMeiCnt"), Integer)

        WW_Bd_Struct.Hin_JIGYOU_CD = CType(PI_dr.Item("Hin_JIGYOU_CD"), String).Trim
        WW_Bd_Struct.Hin_LOT_FL = CType(PI_dr.Item("Hin_LOT_FL"), genmLotFl)
        '品種マスタの税区分
        WW_Bd_Struct.Hin_KAZEI_URICD = CType(PI_dr.Item("Hin_KAZEI_URICD"), String).Trim
        WW_Bd_Struct.Hin_KAZEI_SIRCD = CType(PI_dr.Item("Hin_KAZEI_SIRCD"), String).Trim
        '品種マスタの現金、在庫の原価方法
        WW_Bd_Struct.Hin_HGEN_TNK_NUKI = CType(PI_dr.Item("Hin_HGEN_TNK_NUKI"), Decimal)
        WW_Bd_Struct.Hin_ZAIKO_TNK_NUKI = CType(PI_dr.Item("Hin_ZAIKO_TNK_NUKI"), Decimal)
        WW_Bd_Struct.Hin_ZAIKO_JUR_TNK_NUKI = CType(PI_dr.Item("Hin_ZAIKO_JUR_TNK_NUKI"), Decimal)
        WW_Bd_Struct.Hin_TANI_JUR = CType(PI_dr.Item("Hin_TANI_JUR"), Decimal)
        WW_Bd_Struct.Hin_JUR_TANI_NM = CType(PI_dr.Item("Hin_JUR_TANI_NM"), String).Trim
        WW_Bd_Struct.Hin_HIRI_SUR = CType(PI_dr.Item("Hin_HIRI_SUR"), Decimal)
        '品種マスタのロット＆在庫管理方法・更新方法マスターの在庫要否、在庫原価方法
        WW_Bd_Struct.Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)
        WW_Bd_Struct.Hin_GENKA_HOU = CType(PI_dr.Item("Hin_GENKA_HOU"), genmGenkaHou)

        ' Max_MEI_SEQ keeps the largest detail sequence seen so far; for details with MEI_SEQ 1, 3
        ' and 2 it ends at 3. Its starting value comes from the header's Initialize, not from this
        ' method.
        If PO_Struct.Max_MEI_SEQ < WW_Bd_Struct.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = WW_Bd_Struct.MEI_SEQ
        End If

        ' Details are appended in call order, so Bd follows the order in which the caller passes
        ' the rows.
        PO_Struct.Bd.Add(WW_Bd_Struct)

    End Sub

#End Region


#Region "パブリック処理 複数伝票向け"
    ''' <summary>
    ''' Applies the headers in PI_HdList in list order and stops at the first document that fails.
    ''' Returns 0 when the list is Nothing, empty or fully processed, and -150 or -100 when an
    ''' update or delete reports that code. Any other failure returns -255, including a failed
    ''' BeginTrans, a failed insert or an exception. With PI_CanCommit False no transaction is
    ''' begun, committed or rolled back here, so documents already written stay with the caller's
    ''' transaction.
    ''' </summary>
    Public Function WriteFromList(ByRef PI_HdList As System.Collections.Generic.List(Of gtypUriHd),
        ByVal PI_MntYmd As String,
        ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String, Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer
        '***************************************************************
        '機能：複数伝票更新
        '引数：PI_HdList－売上伝票のリスト
        '　　：PI_MntYmd－処理日付
        '　　：PI_CanCommit－コミット可能フラグ
        ' 　　：PO_ErrMsg   ：エラーメッセージ
        ' 　<<10/04/08 以下を追加>>
        ' 　　：PI_AutoUpdate_JyuSyukkaFl：受注フラグ/出荷フラグを出荷更新時に自動更新するか否か
        '復帰：０：正常
        ' 　  ：-100：障害発生
        '備考：
        '***************************************************************

        Dim WW_Ret As Integer = -255        '戻り値格納用ワーク
        Dim WW_ErrNo As Integer
        ' WW_Commit is True only while a transaction begun here is still open. The Finally block
        ' uses it to roll back on every exit that did not reach Commit.
        Dim WW_Commit As Boolean = False

        Try

            PO_ErrMsg = ""

            ' A Nothing or empty list returns 0 before any transaction is opened.
            If PI_HdList Is Nothing Then
                WW_Ret = 0
                Exit Try
            ElseIf PI_HdList.Count = 0 Then
                WW_Ret = 0
                Exit Try
            End If

            If PI_CanCommit = True Then
                ' BeginTrans reports success as 0. Any other result leaves WW_Ret at -255 with a
                ' message, and nothing needs rolling back.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    WW_Commit = True
                End If
            End If

            ' Headers whose KousinSiji is not Add, Upd or Del match no Case and are skipped
            ' without error.
            For iLoop As Integer = 0 To PI_HdList.Count - 1

                '更新指示を取得　更新指示に応じて、処理を変更
                Select Case PI_HdList.Item(iLoop).KousinSiji
                    Case enmKouSiji.Add
                        ' DEN_NO 999999999 sends the document to the _IkkatuZei routines; any
                        ' other number goes to the ordinary routine. The _IkkatuZei routines are
                        ' not passed PI_AutoUpdate_JyuSyukkaFl.
                        If PI_HdList.Item(iLoop).DEN_NO = 999999999 Then
                            WW_ErrNo = InsertOneDenpyo_IkkatuZei(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                            If (WW_ErrNo = 0) Then Continue For
                            ' A failed insert exits with WW_Ret still -255, whatever code the
                            ' insert returned. PO_ErrMsg and PO_SaiWrnMsg keep whatever the insert
                            ' wrote into them.
                            Exit Try
                        Else
                            WW_ErrNo = InsertOneDenpyo(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, "", PI_AutoUpdate_JyuSyukkaFl)
                            If (WW_ErrNo = 0) Then Continue For
                            Exit Try
                        End If

                    Case enmKouSiji.Upd
                        If PI_HdList.Item(iLoop).DEN_NO = 999999999 Then
                            WW_ErrNo = UpdateOneDenpyo_IkkatuZei(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, True)
                            If (WW_ErrNo = 0) Then Continue For
                            ' For updates and deletes, -150 and -100 are passed back unchanged so
                            ' the caller can tell them apart; any other nonzero code ends as -255.
                            If (WW_ErrNo = -150 OrElse WW_ErrNo = -100) Then
                                WW_Ret = WW_ErrNo
                                Exit Try
                            Else
                                Exit Try
                            End If
                        Else
                            WW_ErrNo = UpdateOneDenpyo(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl, True)
                            If (WW_ErrNo = 0) Then Continue For
                            If (WW_ErrNo = -150 OrElse WW_ErrNo = -100) Then
                                WW_Ret = WW_ErrNo
                                Exit Try
                            Else
                                Exit Try
                            End If
                        End If

                    Case enmKouSiji.Del
                        If PI_HdList.Item(iLoop).DEN_NO = 999999999 Then
                            WW_ErrNo = DeleteOneDenpyo_IkkatuZei(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, True)
                            If (WW_ErrNo = 0) Then Continue For
                            If (WW_ErrNo = -150 OrElse WW_ErrNo = -100) Then
                                WW_Ret = WW_ErrNo
                                Exit Try
                            Else
                                Exit Try
                            End If
                        Else
                            WW_ErrNo = DeleteOneDenpyo(PI_HdList.Item(iLoop), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl)
                            If (WW_ErrNo = 0) Then Continue For
                            If (WW_ErrNo = -150 OrElse WW_ErrNo = -100) Then
                                WW_Ret = WW_ErrNo
                                Exit Try
                            Else
                                Exit Try
                            End If
                        End If

                End Select
            Next

            ' Commit runs only after every document succeeded. Clearing WW_Commit afterwards stops
            ' the Finally block from rolling back committed work.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                WW_Commit = False
            End If

            ' If Commit throws, this assignment is never reached and the method returns -255.
            WW_Ret = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method itself, so the message holds the
            ' exception text followed by this class and method name. WW_Ret stays -255.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + "" + SF.GetMethod().ReflectedType.ToString + vbCrLf + SF.GetMethod().Name
        Finally
            ' Runs on every exit, including Exit Try and exceptions, and rolls back the batch
            ' transaction when it was begun here but not committed.
            If PI_CanCommit = True Then
                If WW_Commit Then
                    m_Com01.RollBack()
                    WW_Commit = False
                End If
            End If
        End Try

        Return WW_Ret

    End Function

#End Region

End Class
