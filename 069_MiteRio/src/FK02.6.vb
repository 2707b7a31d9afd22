' Defines value records for trading-partner, supplier, delivery, direct-ship, carrier, send-to and
' product master data, plus four lookups over the collection-method, currency, department and
' estimate-remark master tables. Each lookup builds a SELECT scoped to the company code in
' FK01.gstrKaiCd and then takes one of two paths. With PI_ShowDisp False it runs the query and
' copies the first row into a module-level result record such as gusrFK02_Kaisyu. With PI_ShowDisp
' True it passes the SQL and a mode value to a modal list dialog through module-level variables,
' then reads gblnFK02_Select afterwards. The result record is cleared at the start of each call,
' so callers must read it before the next lookup of the same kind. Return codes are 0 for a hit or
' selection, 15 when the query reports no data, 100 when the dialog closes without a choice, and
' -255 for any other failure, which is also shown in a message box.
Option Strict Off
Option Explicit On

Partial Public Module FK02

    '取引先
    Public Structure gtypToksk_Rec
        ''' <summary>
        ''' Trading-partner record. Most fields are plain strings; the close-day fields are Integers
        ''' and the budget amounts are Decimals, so Initialize resets those to 0 rather than to an
        ''' empty string.
        ''' </summary>
        Public TOKSK_CD As String '取_取引先CD
        Public TOKSK_NM1 As String '取_名称1
        Public TOKSK_NM2 As String '取_名称2
        Public TOKSK_RM As String '取_略称
        Public JIGYOU_CD As String '取_事業所CD
        Public EIG_TNT_CD As String '取_営業担当CD
        Public TOKSK_SYUBETU As String '取_取引先種別
        Public SEQSK_CD As String '取_請求先CD
        Public SEQSK_NM1 As String '取_請求名称1
        Public SEQSK_NM2 As String '取_請求名称2
        Public SEQSK_RM As String '取_請求略称
        ''' <summary>
        ''' Holds an FKDef enum value rather than a string; Initialize starts it at
        ''' genmSimeType.Tuki.
        ''' </summary>
        Public SIME_TYPE As FKDef.genmSimeType '取_請求締日種別
        Public KAISYU_CD_TUDO As String '取_請求回収CD
        ''' <summary>
        ''' SIME_YMD1 to SIME_YMD3 are paired with KAISYU_CD1 to KAISYU_CD3 by number, giving up to
        ''' three close-day and collection-code pairs.
        ''' </summary>
        Public SIME_YMD1 As Integer  '取_請求締日
        Public KAISYU_CD1 As String '取_請求回収CD1
        Public SIME_YMD2 As Integer  '取_請求締日
        Public KAISYU_CD2 As String  '取_請求回収CD2
        Public SIME_YMD3 As Integer  '取_請求締日
        Public SEIQ_KAKUTEI_YMD As String '取_請求確定年月日
        Public KAISYU_CD3 As String  '取_請求回収CD3
        Public CHUKET_MD As String  '取_中決算月度
        Public CHUKET_KAISYU_CD As String  '取_中決算回収CD
        Public HONKET_MD As String '取_本決算月度
        Public HONKET_KAISYU_CD As String '取_本決算回収CD
        Public YAYOI_HJO As String '取_弥生補助
        Public BUGYO_TORISK As String '取_部課取引先
        Public DAIJIN_HJO As String '取_台帳補助
        Public YSN_T_DAY As String '取_予算登録日
        Public YSN_T_GAK As Decimal '取_予算登録額
        Public YSN_R_DAY As String '取_予算解除日
        Public YSN_R_GAK As Decimal '取_予算解除額
        Public SOUSAI_SIRSK_CD As String '取_相殺仕入先CD
        Public SOUSAI_SIRSK_RM As String '取_相殺仕入先略称
        ''' <summary>
        ''' GAIKOKU_FL_CheckOn and GAIKOKU_FL_LockOn are Integer flags, not Booleans, and both start
        ''' at 0 after Initialize.
        ''' </summary>
        Public GAIKOKU_FL_CheckOn As Integer '取_外国取引先選択
        Public GAIKOKU_FL_LockOn As Integer  '取_外国取引先不可

        ''' <summary>
        ''' A new Structure leaves its String fields as Nothing, so callers run this first to get
        ''' empty strings and zeros. That way later Trim, comparison or concatenation code does not
        ''' meet Nothing.
        ''' </summary>
        Public Sub Initialize()
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.TOKSK_RM = ""
            Me.JIGYOU_CD = ""
            Me.EIG_TNT_CD = ""
            Me.TOKSK_SYUBETU = ""
            Me.SEQSK_CD = ""
            Me.SEQSK_NM1 = ""
            Me.SEQSK_NM2 = ""
            Me.SEQSK_RM = ""
            Me.SEIQ_KAKUTEI_YMD = ""
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki
            Me.KAISYU_CD_TUDO = ""
            Me.SIME_YMD1 = 0
            Me.KAISYU_CD1 = ""
            Me.SIME_YMD2 = 0
            Me.KAISYU_CD2 = ""
            Me.SIME_YMD3 = 0
            Me.KAISYU_CD3 = ""
            Me.CHUKET_MD = ""
            Me.CHUKET_KAISYU_CD = ""
            Me.HONKET_MD = ""
            Me.HONKET_KAISYU_CD = ""
            Me.YAYOI_HJO = ""
            Me.BUGYO_TORISK = ""
            Me.DAIJIN_HJO = ""
            Me.YSN_T_DAY = ""
            Me.YSN_T_GAK = 0D
            Me.YSN_R_DAY = ""
            Me.YSN_R_GAK = 0D
            Me.SOUSAI_SIRSK_CD = ""
            Me.SOUSAI_SIRSK_RM = ""
            Me.GAIKOKU_FL_CheckOn = 0
            Me.GAIKOKU_FL_LockOn = 0

        End Sub

    End Structure

    '仕入先
    Public Structure gtypSirsk_Rec
        ''' <summary>
        ''' Supplier record. Besides the basic and payee fields, it carries tax handling,
        ''' payment-site and FB transfer settings, most of them typed as FKDef enums.
        ''' </summary>
        Public SIRSK_CD As String '仕入先CD
        Public SIRSK_NM1 As String '仕入先名称1
        Public SIRSK_NM2 As String '仕入先名称2
        Public SIRSK_RM As String '仕入先略称
        Public JIGYOU_CD As String '仕_事業所CD
        Public EIG_TNT_CD As String '仕_営業担当CD
        Public SIRSK_SYUBETU As String '仕_仕入先種別'
        Public SIHSK_CD As String '仕_支払先CD
        Public SIHSK_NM1 As String '仕_支払名称1
        Public SIHSK_NM2 As String '仕_支払名称2
        Public SIHSK_RM As String '仕_支払略称
        Public SIME_TYPE As FKDef.genmSimeType '仕_支払締日種別
        Public KAISYU_CD_TUDO As String '仕_支払回収CD
        Public SIME_YMD1 As Integer '仕_支払締日
        Public KAISYU_CD1 As String '仕_支払回収CD
        Public SIME_YMD2 As Integer '仕_支払締日
        Public KAISYU_CD2 As String '仕_支払回収CD
        Public SIME_YMD3 As Integer '仕_支払締日
        Public KAISYU_CD3 As String '仕_支払回収CD
        Public YAYOI_HJO As String '仕_弥生補助
        Public BUGYO_TORISK As String '仕_部課取引先
        Public DAIJIN_HJO As String '仕_台帳補助
        Public SOUSAI_TOKSK_CD As String '仕_相殺取引先CD
        Public SOUSAI_TOKSK_RM As String '仕_相殺取引先略称
        ''' <summary>
        ''' TAX_PROC_FL and TAX_HSU_FL start at SeiqSoto and Down in Initialize, so an unfilled
        ''' record still carries defined enum values.
        ''' </summary>
        Public TAX_PROC_FL As FKDef.genmTaxProcFl '消費税処理
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl '消費税端数
        ''' <summary>
        ''' Integer payment site; Initialize sets it to 0.
        ''' </summary>
        Public TEGATA_SITE As Integer '支払サイト
        Public KOZA_CD As String '支払_口座ＣＤ
        Public TESUURYO_FL As FKDef.genmTesuuryoFl '支払_手数料負担
        ''' <summary>
        ''' FB_FL starts at Sinai. The FB_ bank, branch and account fields below it start as empty
        ''' strings or fixed enum values regardless of this flag.
        ''' </summary>
        Public FB_FL As FKDef.genmFbFl 'FB振込フラグ
        Public FB_BANK_CD As String 'FB_銀行CD
        Public FB_BANK_NM As String 'FB_銀行名　半角カナ
        Public FB_BANK_KN As String 'FB_銀行名　全角カナ
        Public FB_SITEN_CD As String 'FB_支店CD
        Public FB_SITEN_NM As String 'FB_支店名　半角カナ
        Public FB_SITEN_KN As String 'FB_支店名　全角カナ
        Public FB_KOZA_NO As String 'FB_口座番号
        Public FB_KOZA_SYU As FKDef.genmKozaSyu 'FB_預金種別
        Public FB_KOZA_KN As String 'FB_口座名　半角カナ
        Public FB_TAKO_FL As FKDef.genmFbTakoFl 'FB_振込手数区分
        Public FB_TESURYO_FL As FKDef.genmFbTesuryoFl 'FB_手数料区分
        ''' <summary>
        ''' Decimal fee amount kept alongside the FB_TESURYO_FL enum; Initialize sets it to 0D.
        ''' </summary>
        Public FB_TESURYO As Decimal 'FB_手数料区分
        Public FB_FURI_HOU_FL As FKDef.genmFbFuriHouFl 'FB_振フラ方法区分
        Public SIYO_KBN As FKDef.genmSiyoKbn '仕_仕入先_使用区分
        ''' <summary>
        ''' Stored as an eight-character yyyyMMdd string rather than a Date; Initialize sets it to
        ''' an empty string.
        ''' </summary>
        Public SHA_SIM_YMD As String '仕_支払締処理日(yyyyMMdd)
        Public GAIKOKU_FL_CheckOn As Integer '外国仕入先選択
        Public GAIKOKU_FL_LockOn As Integer '外国仕入先不可

        ''' <summary>
        ''' Resets each field; the enum fields get fixed starting members instead of their numeric
        ''' zero. Those members are SeiqSoto, Down, Senpou, Sinai, Toza, Tako, Jido, Densin and
        ''' SiyoOn.
        ''' </summary>
        Public Sub Initialize()
            Me.SIRSK_CD = ""
            Me.SHA_SIM_YMD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.JIGYOU_CD = ""
            Me.EIG_TNT_CD = ""
            Me.SIRSK_SYUBETU = ""
            Me.SIHSK_CD = ""
            Me.SIHSK_NM1 = ""
            Me.SIHSK_NM2 = ""
            Me.SIHSK_RM = ""
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki
            Me.KAISYU_CD_TUDO = ""
            Me.SIME_YMD1 = 0
            Me.KAISYU_CD1 = ""
            Me.SIME_YMD2 = 0
            Me.KAISYU_CD2 = ""
            Me.SIME_YMD3 = 0
            Me.KAISYU_CD3 = ""
            Me.YAYOI_HJO = ""
            Me.BUGYO_TORISK = ""
            Me.DAIJIN_HJO = ""
            Me.SOUSAI_TOKSK_CD = ""
            Me.SOUSAI_TOKSK_RM = ""
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.TEGATA_SITE = 0
            Me.KOZA_CD = ""
            Me.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou
            Me.FB_FL = FKDef.genmFbFl.Sinai
            Me.FB_BANK_CD = ""
            Me.FB_BANK_NM = ""
            Me.FB_BANK_KN = ""
            Me.FB_SITEN_CD = ""
            Me.FB_SITEN_NM = ""
            Me.FB_SITEN_KN = ""
            Me.FB_KOZA_NO = ""
            Me.FB_KOZA_SYU = FKDef.genmKozaSyu.Toza
            Me.FB_KOZA_KN = ""
            Me.FB_TAKO_FL = FKDef.genmFbTakoFl.Tako
            Me.FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Jido
            Me.FB_TESURYO = 0D
            Me.FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Densin
            Me.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            Me.GAIKOKU_FL_CheckOn = 0
            Me.GAIKOKU_FL_LockOn = 0

        End Sub
    End Structure

    '納入先
    Public Structure gtypNounyu_Rec
        ''' <summary>
        ''' Delivery-destination record keyed under a trading-partner code (TOKSK_CD) plus its own
        ''' NOUNYU_CD.
        ''' </summary>
        Public TOKSK_CD As String '納_取引先CD
        Public NOUNYU_CD As String '納入先CD
        Public NOUNYU_NM1 As String '納入先名称1
        Public NOUNYU_NM2 As String '納入先名称2
        Public NOUNYU_RM As String '納入先略称
        Public POST_NO As String '郵便番号
        Public ADR1 As String '住所1
        Public ADR2 As String '住所2
        Public ADR3 As String '住所3
        Public ADR4 As String '住所4
        Public TELNO As String '電話番号
        Public FAXNO As String 'ＦＡＸ番号
        Public JIGYOU_CD As String '事業所CD
        Public GOTANTOU As String '日報担当者名
        Public SIYO_KBN As FKDef.genmSiyoKbn '使用区分

        ''' <summary>
        ''' Clears every string and starts SIYO_KBN at SiyoOn, so a fresh record counts as in use.
        ''' </summary>
        Public Sub Initialize()
            Me.TOKSK_CD = ""
            Me.NOUNYU_CD = ""
            Me.NOUNYU_NM1 = ""
            Me.NOUNYU_NM2 = ""
            Me.NOUNYU_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.JIGYOU_CD = ""
            Me.GOTANTOU = ""
            Me.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    '直送先
    Public Structure gtypChokuso_Rec
        ''' <summary>
        ''' Direct-ship destination record keyed under a supplier code (SIRSK_CD) plus CHOKUSO_CD.
        ''' Its layout mirrors the delivery-destination record but has no GOTANTOU field.
        ''' </summary>
        Public SIRSK_CD As String '直_仕入先CD
        Public CHOKUSO_CD As String '直送先CD
        Public CHOKUSO_NM1 As String '直送先名称1
        Public CHOKUSO_NM2 As String '直送先名称2
        Public CHOKUSO_RM As String '直送先略称
        Public POST_NO As String '郵便番号
        Public ADR1 As String '住所1
        Public ADR2 As String '住所2
        Public ADR3 As String '住所3
        Public ADR4 As String '住所4
        Public TELNO As String '電話番号
        Public FAXNO As String 'ＦＡＸ番号
        Public JIGYOU_CD As String '事業所CD
        Public SIYO_KBN As FKDef.genmSiyoKbn '使用区分
        ''' <summary>
        ''' Same reset as the delivery-destination record: empty strings and SIYO_KBN set to SiyoOn.
        ''' </summary>
        Public Sub Initialize()
            Me.SIRSK_CD = ""
            Me.CHOKUSO_CD = ""
            Me.CHOKUSO_NM1 = ""
            Me.CHOKUSO_NM2 = ""
            Me.CHOKUSO_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.JIGYOU_CD = ""
            Me.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure


    '運送会社
    Public Structure gtypUnsou_Rec
        ''' <summary>
        ''' Two-field record; Initialize blanks both fields.
        ''' </summary>
        Public UNSOU_CD As String '運送会社CD
        Public UNSOU_NM As String '運送会社名
        Public Sub Initialize()
            Me.UNSOU_CD = ""
            Me.UNSOU_NM = ""
        End Sub
    End Structure

    '送付先
    Public Structure gtypSoufu_Rec
        ''' <summary>
        ''' Send-to record with only two address lines, unlike the four-line delivery and
        ''' direct-ship records.
        ''' </summary>
        Public SOUFU_CD As String '送付先CD
        Public SOUFU_NM1 As String '送付名称1
        Public SOUFU_NM2 As String '送付名称2
        Public SOUFU_RM As String '送付略称
        Public POST_NO As String '郵便番号
        Public ADR1 As String '住所1
        Public ADR2 As String '住所2
        Public TELNO As String '電話番号
        Public Sub Initialize()
            Me.SOUFU_CD = ""
            Me.SOUFU_NM1 = ""
            Me.SOUFU_NM2 = ""
            Me.SOUFU_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
        End Sub
    End Structure

    '商品
    Partial Public Structure gtypHin_Rec
        ''' <summary>
        ''' Product record. It is declared Partial, so other partial declarations of gtypHin_Rec can
        ''' add members to this type.
        ''' </summary>
        Public HIN_CD As String     '品_商品CD
        Public HIN_KM As String     '品_商品名カナ
        Public HIN_NM As String     '品_商品名1
        Public HIN_RM As String     '品_商品略称
        Public HIN_NM2 As String    '品_商品名2

        Public MEKAHIN As String    '品_メーカー品番
        Public JIGYOU_CD As String   '品_事業所CD
        Public SOUKO_CD As String  '品_倉庫CD
        Public LOT_FL As FKDef.genmLotFl '品_ロットＦ
        ''' <summary>
        ''' Six classification codes and five product-class strings follow as numbered field sets.
        ''' </summary>
        Public HIN_BNR_CD1 As String    '品_品目分類CD1
        Public HIN_BNR_CD2 As String    '品_品目分類CD2
        Public HIN_BNR_CD3 As String    '品_品目分類CD3
        Public HIN_BNR_CD4 As String    '品_品目分類CD4
        Public HIN_BNR_CD5 As String    '品_品目分類CD5
        Public HIN_BNR_CD6 As String    '品_品目分類CD6
        Public TUKA_CD As String '品_通貨ＣＤ
        ''' <summary>
        ''' Stored as an Integer flag. SYOKEIHI_FL_CheckOn and SYOKEIHI_FL_LockOn further down are
        ''' separate Integer fields beside it.
        ''' </summary>
        Public SYOKEIHI_FL As Integer  '品_消費税非課税F
        Public BUGYO_KARI_KMK As String     '品_部課科目
        Public BUGYO_KARI_HJO_FL As Integer   '品_部課補助フラグ
        Public BUGYO_KARI_HJO As String     '品_部課補助
        Public YAYOI_KARI_KMK As String 'マスタ未該当の場合、項目名はＮＵＬＬ
        Public YAYOI_KARI_HJO_FL As Integer
        Public YAYOI_KARI_HJO As String
        Public ZAIKO_YOUHI As Integer  '品_在庫要否
        Public KAKERITU_YOUHI As Integer   '品_掛率要否
        Public HIN_SYU_CD_HTU As String     '品目集計CD_発注
        Public HIN_SYU_CD_SIR As String     '品目集計CD_仕入
        Public HIN_SYU_CD_JYU As String     '品目集計CD_受注
        Public HIN_SYU_CD_URI As String     '品目集計CD_売上
        Public HIN_SYU_CD_NSK As String     '品目集計CD_値引
        Public HIN_SYU_CD_PRD As String     '品目集計CD_P&D
        Public HIN_SYU_CD_AZK As String     '品目集計CD_預り
        Public KOUSEI_FL As FKDef.genmKouseiFl    '構成品１
        Public HIN_KBN1 As String     '品_商品区分1
        Public HIN_KBN2 As String     '品_商品区分2
        Public HIN_KBN3 As String     '品_商品区分3
        Public HIN_KBN4 As String     '品_商品区分4
        Public HIN_KBN5 As String     '品_商品区分5
        Public KAZEI_URICD As String    '品_課税売上区分CD
        Public KAZEI_SIRCD As String    '品_課税仕入区分CD
        Public TANA_HOU As FKDef.genmTanaHou  '品_棚卸方法
        Public GENKA_HOU As FKDef.genmGenkaHou   '品_売上原価計算方法
        '原単価
        Public HGEN_TNK_NUKI As Decimal '品_原単価_抜
        Public HGEN_JUR_TNK_NUKI As Decimal '品_原重量単価_抜
        '発注・仕入単価
        Public HSIR_JUR_TNK_NUKI As Decimal '品_発注仕入重量単価_抜
        Public HSIR_JUR_TNK_KOMI As Decimal '品_発注仕入重量単価_込

        '振替_重量単価
        Public HURI_JUR_TNK_NUKI As Decimal '品_振替重量単価_抜
        Public HURI_JUR_TNK_KOMI As Decimal '品_振替重量単価_込

        '売上重量単価
        Public URI_JUR_TNK1_NUKI As Decimal '品_売上重量単価1_抜
        Public URI_JUR_TNK1_KOMI As Decimal '品_売上重量単価1_込
        Public URI_JUR_TNK2_NUKI As Decimal '品_売上重量単価2_抜
        Public URI_JUR_TNK2_KOMI As Decimal '品_売上重量単価2_込
        Public URI_JUR_TNK3_NUKI As Decimal '品_売上重量単価3_抜
        Public URI_JUR_TNK3_KOMI As Decimal '品_売上重量単価3_込
        Public URI_JUR_TNK4_NUKI As Decimal '品_売上重量単価4_抜
        Public URI_JUR_TNK4_KOMI As Decimal '品_売上重量単価4_込
        '---2021/01--------
        '発注・仕入単価
        Public HSIR_TNK_NUKI As Decimal '品_発注仕入単価1_抜
        Public HSIR_TNK_KOMI As Decimal '品_発注仕入単価1_込


        '振替_単価
        Public HURI_TNK_NUKI As Decimal '品_振替単価_抜
        Public HURI_TNK_KOMI As Decimal '品_振替単価_込

        Public HURI_CASE_TNK_NUKI As Decimal '品_振替Case単価_抜
        Public HURI_CASE_TNK_KOMI As Decimal '品_振替Case単価_込

        '--2021/01---
        '売上単価
        Public URI_TNK1_NUKI As Decimal '品_売上単価1_抜
        Public URI_TNK1_KOMI As Decimal '品_売上単価1_込
        Public URI_TNK2_NUKI As Decimal '品_売上単価2_抜
        Public URI_TNK2_KOMI As Decimal '品_売上単価2_込
        Public URI_TNK3_NUKI As Decimal '品_売上単価3_抜
        Public URI_TNK3_KOMI As Decimal '品_売上単価3_込
        Public URI_TNK4_NUKI As Decimal '品_売上単価4_抜
        Public URI_TNK4_KOMI As Decimal '品_売上単価4_込
        Public URI_CASE_TNK1_NUKI As Decimal '品_売上Case単価1_抜
        Public URI_CASE_TNK1_KOMI As Decimal '品_売上Case単価1_込
        Public URI_CASE_TNK2_NUKI As Decimal '品_売上Case単価2_抜
        Public URI_CASE_TNK2_KOMI As Decimal '品_売上Case単価2_込
        Public URI_CASE_TNK3_NUKI As Decimal '品_売上Case単価3_抜
        Public URI_CASE_TNK3_KOMI As Decimal '品_売上Case単価3_込
        Public URI_CASE_TNK4_NUKI As Decimal '品_売上Case単価4_抜
        Public URI_CASE_TNK4_KOMI As Decimal '品_売上Case単価4_込

        '仮単価
        Public ZAIKO_TNK_NUKI As Decimal '品_在庫単価_抜
        Public ZAIKO_TNK_KOMI As Decimal '品_在庫単価_込
        Public ZAIKO_CASE_TNK_NUKI As Decimal '品_在庫Case単価_抜
        Public ZAIKO_CASE_TNK_KOMI As Decimal '品_在庫Case単価_込
        Public ZAIKO_JUR_TNK_NUKI As Decimal '品_在庫重量単価_抜
        Public ZAIKO_JUR_TNK_KOMI As Decimal '品_在庫重量単価_込
        Public TANI_NM As String    '品_単位名
        Public TOKSK_CD As String   '品_主要取引先CD
        Public TOKSK_RM As String   '品_主要取引先略称
        Public SIRSK_CD As String   '品_主要仕入先CD
        Public SIRSK_RM As String   '品_主要仕入先略称
        ''' <summary>
        ''' Decimal order lot quantity; LEAD_TIME below is an Integer.
        ''' </summary>
        Public HATU_LOTTO As Decimal '品_発注ロット数
        Public LEAD_TIME As Integer '品_リードタイム
        ''' <summary>
        ''' TANKA_FL, G_TANKA_FL and ZAI_TANKA_FL are strings, not enums, unlike most flag fields in
        ''' the supplier record.
        ''' </summary>
        Public TANKA_FL As String    '品A_単価区分
        Public G_TANKA_FL As String   '品G_単価区分
        Public ZAI_TANKA_FL As String  '品Z_単価区分

        ''' <summary>
        ''' Decimal specific gravity and unit weight sit next to the weight-unit and case-unit name
        ''' strings.
        ''' </summary>
        Public HIRI_SUR As Decimal   '品_比重数
        Public TANI_JUR As Decimal   '品_単位重量
        Public JUR_TANI_NM As String    '品_重量単位名
        Public CASE_TANI_NM As String    '品_ケース単位名
        Public KNG_HSU_FL As Integer   '品_金額桁数F
        ''' <summary>
        ''' Integer here, whereas the delivery and direct-ship records type SIYO_KBN as
        ''' FKDef.genmSiyoKbn.
        ''' </summary>
        Public SIYO_KBN As Integer  '品_使用区分
        '-----画面表示用--------
        Public HINDO As String     '品_品度
        ''' <summary>
        ''' Fields from here to the end of the record are filled for screen display. The M50, M09
        ''' and M10 prefixes follow the column references in their comments.
        ''' </summary>
        Public M50_SOUKO_RM As String		'M50.SOUKO_RM
        Public M50_JIGYOU_CD As String		'M50.JIGYOU_CD
        Public M09_HIN_NM As String		'M09.HIN_NM
        Public M09_HIN_NM2 As String		'M09.HIN_NM2
        Public M10_HIN_NM As String		'M10.HIN_NM
        Public M10_HIN_NM2 As String		'M10.HIN_NM2

        ''' <summary>
        ''' Each CheckOn and LockOn pair is two Integers tied to one option, here KOUSEI_FL; the
        ''' same pattern repeats for SYOKEIHI_FL and LOT_FL.
        ''' </summary>
        Public KOSEI_FL_CheckOn As Integer '構成品１選択
        Public KOSEI_FL_LockOn As Integer '構成品１不可

        Public SYOKEIHI_FL_CheckOn As Integer '消費税非課税選択
        Public SYOKEIHI_FL_LockOn As Integer '消費税非課税不可

        Public LOT_FL_CheckOn As Integer '品_ロットＦ選択
        Public LOT_FL_LockOn As Integer '品_ロットＦ不可

    End Structure

#Region "回収方法の検索処理"
    ' ************************************************************************************************
    ' 機能      : 回収方法の検索処理
    '
    ' 返り値    : 正常／0  該当データなし／15  未選択／100  エラー／-255
    '
    ' 機能説明  : 回収方法マスタから該当するレコードを検索し、取得した結果をパラメータで返す。
    '
    ' 備考      : 
    ' ************************************************************************************************
    Public Function FK02_Search_Kaisyu( _
            ByVal PI_KaisyuCd As String, _
            ByVal PI_ShowDisp As Boolean _
            ) As Integer

        ' Receives the result of ExecuteAdapter. Zero means success, Com01Err.Inv means no data,
        ' and any other value is a read failure.
        Dim p_ComErr As Com01Def.Com01Err   '関数の戻り値
        Dim strSQL As String    'SELECT文格納用

        ' The dataset and the dialog are declared outside the Try and start as Nothing. That lets
        ' the Finally block test them and dispose only what was actually created.
        Dim p_DS As DataSet = Nothing
        Dim FK02 As FRM_FK02_002 = Nothing

        ' Acts as the error signal for the Finally block. Any non-empty text is shown in a message
        ' box, and an empty string means nothing is shown.
        Dim strMSG As String = "" 'エラーメッセージ格納用

        ' The return value starts at -255, so any exit that does not assign one returns -255. That
        ' covers an exception or a read error other than Inv.
        FK02_Search_Kaisyu = -255

        Try
            ' The code is trimmed before use, so " 01 " is searched as "01".
            PI_KaisyuCd = Trim(PI_KaisyuCd)
            ' Clears the shared result record before any query. A failed or cancelled lookup then
            ' leaves blank values instead of the previous call's data.
            gusrFK02_Kaisyu.Initialize()


            strSQL = ""

            'SELECT文の編集
            strSQL = strSQL & "SELECT "
            ' The columns are aliased to BNR_CD and BNR_NM, and the direct path below reads those
            ' alias names.
            strSQL = strSQL & " KAISYU_CD AS BNR_CD, "
            strSQL = strSQL & " KAISYU_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M23_KAISYU "
            strSQL = strSQL & "WHERE"
            ' The code filter is added only for a direct lookup. In list mode the query covers all
            ' rows for the company, and the typed code is passed separately as the starting code.
            If PI_ShowDisp = False Then
                ' Single quotes in the code are doubled, so O'K becomes O''K and stays inside the
                ' string literal.
                strSQL = strSQL & " KAISYU_CD = '" & Replace(PI_KaisyuCd, "'", "''") & "' AND"
            End If
            ' Only rows with LINE_NO 1 are read. The direct path uses just the first returned row
            ' either way.
            strSQL = strSQL & " LINE_NO = 1 AND "
            ' Every query is limited to the company code held in FK01.gstrKaiCd.
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                '一覧検索画面展開

                genmFK02_Mode = FK02Mode.Kaisyu
                ' The mode, SQL and starting code go into module-level variables before the dialog
                ' is created. gblnFK02_Select is reset first, so only a True set while the dialog
                ' is open counts as a selection.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gblnFK02_initCd = PI_KaisyuCd

                ' ShowDialog blocks until the form closes. The form is then disposed explicitly
                ' and set to Nothing, so the Finally block does not dispose it a second time.
                FK02 = New FRM_FK02_002
                FK02.ShowDialog()
                FK02.Dispose()
                FK02 = Nothing

                ' True maps to 0 and False to 100, so closing the list without a choice returns
                ' 100.
                If gblnFK02_Select = True Then
                    FK02_Search_Kaisyu = 0
                Else
                    FK02_Search_Kaisyu = 100
                End If

            Else

                p_DS = New DataSet

                'SELECT文の実行
                p_ComErr = FK01.gcnnMain.ExecuteAdapter(strSQL, p_DS, "")
                ' Any nonzero code is a failure. Com01Err.Inv returns 15 with no message, while
                ' any other code sets a message and leaves the return value at -255.
                If p_ComErr <> 0 Then

                    If p_ComErr = Com01Def.Com01Err.Inv Then
                        'データが存在しない場合
                        FK02_Search_Kaisyu = 15
                        Exit Function
                    End If
                    ' Exit Function still runs the Finally block, which shows this message; the
                    ' function then returns -255.
                    strMSG = "回収方法マスタの読み込みに失敗しました。"
                    Exit Function
                End If

                '取得データをデータセットから取り出して、パラメータにセットする
                With gusrFK02_Kaisyu
                    ' Only the first row is read. An empty table makes Rows(0) throw, and CStr on
                    ' a DBNull value throws too; both are caught below and return -255 with a
                    ' message.
                    .BNR_CD = CStr(p_DS.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(p_DS.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                End With
                ' The dataset is disposed and set to Nothing here, so the Finally block skips it
                ' on the success path.
                p_DS.Dispose()
                p_DS = Nothing

                FK02_Search_Kaisyu = 0

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function itself. The message therefore ends with
            ' the declaring module type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The form is still set here only if an exception occurred between its creation and
            ' the normal dispose. Errors during this cleanup are swallowed so they cannot replace
            ' the original outcome.
            Try
                '画面が開かれている場合には閉じる
                If FK02 IsNot Nothing Then
                    FK02.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                'データセットが割り当てられていればこれを廃棄する
                If p_DS IsNot Nothing Then
                    p_DS.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' The message box uses C_MODULE_NAME as its caption. It appears both for read failures
            ' and for caught exceptions.
            If Not strMSG = "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "通貨の検索処理"
    ' ************************************************************************************************
    ' 機能      : 通貨の検索処理
    '
    ' 返り値    : 正常／0  該当データなし／15  未選択／100  エラー／-255
    '
    ' 機能説明  : 通貨マスタから該当するレコードを検索し、取得した結果をパラメータで返す。
    '
    ' 備考      : 
    ' ************************************************************************************************
    Public Function FK02_Search_Tuka( _
            ByVal PI_TukaCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_Ym As String = "" _
            ) As Integer

        ' Same code layout as the collection-method lookup, with an optional year-month that
        ' selects which exchange-rate row is joined.
        Dim p_ComErr As Com01Def.Com01Err   '関数の戻り値
        Dim strSQL As String    'SELECT文格納用

        Dim p_DS As DataSet = Nothing
        Dim FK02 As FRM_FK02_002 = Nothing

        Dim strMSG As String = "" 'エラーメッセージ格納用

        FK02_Search_Tuka = -255

        Try
            PI_TukaCd = Trim(PI_TukaCd)
            ' The year-month is trimmed too, and quotes are doubled before it goes into the join
            ' condition.
            PI_Ym = Trim(PI_Ym)

            ' Clears the currency result record before the query, as in the other lookups.
            gusrFK02_Tuka.Initialize()


            strSQL = ""

            'SELECT文の編集
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " A.TUKA_CD, "
            strSQL = strSQL & " A.TUKA_NM, "
            strSQL = strSQL & " A.TUKA_KIGO, "
            strSQL = strSQL & " A.TANKA_KETA, "
            strSQL = strSQL & " A.KIN_KETA, "
            ' The LEFT JOIN keeps currencies that have no rate row for the given month and
            ' company. IsNull turns the missing rate into 1, so such a currency converts
            ' one-to-one.
            strSQL = strSQL & " IsNull(B.RATE, 1) AS RATE "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M65_TUKA AS A "
            strSQL = strSQL & " LEFT JOIN M66_RATE AS B ON "
            ' The month and company filters for M66_RATE sit in the ON clause rather than in
            ' WHERE. A missing rate row therefore drops only the rate, never the currency row
            ' itself.
            strSQL = strSQL & " B.TUKA_CD = A.TUKA_CD AND B.YM = '" & Replace(PI_Ym, "'", "''") & "' AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' As in the other lookups, the currency-code filter is applied only for a direct
                ' lookup.
                strSQL = strSQL & " A.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                '一覧検索画面展開

                genmFK02_Mode = FK02Mode.Tuka
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' Gives the list dialog the trimmed currency code as its starting code.
                gblnFK02_initCd = PI_TukaCd

                FK02 = New FRM_FK02_002
                FK02.ShowDialog()
                FK02.Dispose()
                FK02 = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_Tuka = 0
                Else
                    FK02_Search_Tuka = 100
                End If

            Else

                p_DS = New DataSet

                'SELECT文の実行
                p_ComErr = FK01.gcnnMain.ExecuteAdapter(strSQL, p_DS, "")
                If p_ComErr <> 0 Then

                    If p_ComErr = Com01Def.Com01Err.Inv Then
                        'データが存在しない場合
                        FK02_Search_Tuka = 15
                        Exit Function
                    End If
                    strMSG = "通貨マスタの読み込みに失敗しました。"
                    Exit Function
                End If

                '取得データをデータセットから取り出して、パラメータにセットする
                With gusrFK02_Tuka
                    ' The text columns are read with CStr and Trim, the digit counts with CInt,
                    ' and the rate with CDec. A null in any of them throws and ends as -255 with a
                    ' message.
                    .TUKA_CD = CStr(p_DS.Tables(0).Rows(0).Item("TUKA_CD")).Trim()
                    .TUKA_NM = CStr(p_DS.Tables(0).Rows(0).Item("TUKA_NM")).Trim()
                    .TUKA_KIGO = CStr(p_DS.Tables(0).Rows(0).Item("TUKA_KIGO")).Trim()
                    .TANKA_KETA = CInt(p_DS.Tables(0).Rows(0).Item("TANKA_KETA"))
                    .KIN_KETA = CInt(p_DS.Tables(0).Rows(0).Item("KIN_KETA"))
                    .RATE = CDec(p_DS.Tables(0).Rows(0).Item("RATE"))
                End With
                p_DS.Dispose()
                p_DS = Nothing

                FK02_Search_Tuka = 0

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                '画面が開かれている場合には閉じる
                If FK02 IsNot Nothing Then
                    FK02.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                'データセットが割り当てられていればこれを廃棄する
                If p_DS IsNot Nothing Then
                    p_DS.Dispose()
                End If
            Catch ex As Exception
            End Try

            If Not strMSG = "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "部署の検索処理"
    ' ************************************************************************************************
    ' 機能      : 部署の検索処理
    '
    ' 返り値    : 正常／0  該当データなし／15  未選択／100  エラー／-255
    '
    ' 機能説明  : 部署マスタから該当するレコードを検索し、取得した結果をパラメータで返す。
    '
    ' 備考      : 
    ' ************************************************************************************************
    Public Function FK02_Search_Busyo( _
            ByVal PI_BusyoCd As String, _
            ByVal PI_ShowDisp As Boolean _
            ) As Integer

        ' Same pattern as the other lookups, but list mode opens FRM_FK02_001 instead of
        ' FRM_FK02_002.
        Dim p_ComErr As Com01Def.Com01Err   '関数の戻り値
        Dim strSQL As String    'SELECT文格納用

        Dim p_DS As DataSet = Nothing
        Dim FK02 As FRM_FK02_001 = Nothing

        Dim strMSG As String = "" 'エラーメッセージ格納用

        FK02_Search_Busyo = -255

        Try
            PI_BusyoCd = Trim(PI_BusyoCd)
            gusrFK02_Busyo.Initialize()

            strSQL = ""

            'SELECT文の編集
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT "
            End If
            strSQL = strSQL & " BS.BUSYO_CD, "
            strSQL = strSQL & " BS.BUSYO_NM, "
            ' BUSYO_KM is selected, but the direct path below reads only BUSYO_CD and BUSYO_NM.
            strSQL = strSQL & " BS.BUSYO_KM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M81_BUSYO AS BS "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " BS.BUSYO_CD = '" & Replace(PI_BusyoCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " BS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                '一覧検索画面展開

                genmFK02_Mode = FK02Mode.Busyo
                gblnFK02_Select = False
                ' Unlike the other lookups, this path sets no starting code; only the mode, the
                ' selection flag and the SQL are assigned before the dialog opens.
                gstrFK02_Sql = strSQL

                FK02 = New FRM_FK02_001
                FK02.ShowDialog()
                FK02.Dispose()
                FK02 = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_Busyo = 0
                Else
                    FK02_Search_Busyo = 100
                End If

            Else

                p_DS = New DataSet

                'SELECT文の実行
                p_ComErr = FK01.gcnnMain.ExecuteAdapter(strSQL, p_DS, "")
                If p_ComErr <> 0 Then

                    If p_ComErr = Com01Def.Com01Err.Inv Then
                        'データが存在しない場合
                        FK02_Search_Busyo = 15
                        Exit Function
                    End If
                    strMSG = "部署マスタの読み込みに失敗しました。"
                    Exit Function
                End If

                '取得データをデータセットから取り出して、パラメータにセットする
                With gusrFK02_Busyo
                    ' The department columns are copied into the shared BNR_CD and BNR_NM fields,
                    ' so callers read the same field names as for the other code-and-name lookups.
                    .BNR_CD = CStr(p_DS.Tables(0).Rows(0).Item("BUSYO_CD")).Trim()
                    .BNR_NM = CStr(p_DS.Tables(0).Rows(0).Item("BUSYO_NM")).Trim()
                End With
                p_DS.Dispose()
                p_DS = Nothing

                FK02_Search_Busyo = 0

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                '画面が開かれている場合には閉じる
                If FK02 IsNot Nothing Then
                    FK02.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                'データセットが割り当てられていればこれを廃棄する
                If p_DS IsNot Nothing Then
                    p_DS.Dispose()
                End If
            Catch ex As Exception
            End Try

            If Not strMSG = "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "見積摘要の検索処理"
    ' ************************************************************************************************
    ' 機能      : 見積摘要の検索処理
    '
    ' 返り値    : 正常／0  該当データなし／15  未選択／100  エラー／-255
    '
    ' 機能説明  : 見積摘要マスタから該当するレコードを検索し、取得した結果をパラメータで返す。
    '
    ' 備考      : 
    ' ************************************************************************************************
    Public Function FK02_Search_MitTekiyo( _
            ByVal PI_MitTekiCd As String, _
            ByVal PI_ShowDisp As Boolean _
            ) As Integer

        Dim p_ComErr As Com01Def.Com01Err   '関数の戻り値
        Dim strSQL As String    'SELECT文格納用

        Dim p_DS As DataSet = Nothing
        Dim FK02 As FRM_FK02_002 = Nothing

        Dim strMSG As String = "" 'エラーメッセージ格納用

        ' Same flow as the collection-method lookup: -255 by default, 15 for no data, 100 for a
        ' cancelled list and 0 for a hit.
        FK02_Search_MitTekiyo = -255

        Try
            PI_MitTekiCd = Trim(PI_MitTekiCd)
            gusrFK02_MitTekiyo.Initialize()


            strSQL = ""

            'SELECT文の編集
            strSQL = strSQL & "SELECT"
            ' Aliased to BNR_CD and BNR_NM like the collection-method query, and read by those
            ' aliases below. Unlike that query, there is no LINE_NO condition.
            strSQL = strSQL & " MITTEKI_CD AS BNR_CD, "
            strSQL = strSQL & " MITTEKI_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M07_MIT_TEKIYO  "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " MITTEKI_CD = '" & Replace(PI_MitTekiCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                '一覧検索画面展開

                genmFK02_Mode = FK02Mode.MitTekiyo
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The trimmed remark code becomes the dialog's starting code.
                gblnFK02_initCd = PI_MitTekiCd

                FK02 = New FRM_FK02_002
                FK02.ShowDialog()
                FK02.Dispose()
                FK02 = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_MitTekiyo = 0
                Else
                    FK02_Search_MitTekiyo = 100
                End If

            Else

                p_DS = New DataSet

                'SELECT文の実行
                p_ComErr = FK01.gcnnMain.ExecuteAdapter(strSQL, p_DS, "")
                If p_ComErr <> 0 Then

                    If p_ComErr = Com01Def.Com01Err.Inv Then
                        'データが存在しない場合
                        FK02_Search_MitTekiyo = 15
                        Exit Function
                    End If
                    strMSG = "見積摘要マスタの読み込みに失敗しました。"
                    Exit Function
                End If

                '取得データをデータセットから取り出して、パラメータにセットする
                With gusrFK02_MitTekiyo
                    ' Copies only the first returned row into gusrFK02_MitTekiyo; a null or
                    ' missing row throws and is handled by the Catch block.
                    .BNR_CD = CStr(p_DS.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(p_DS.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                End With
                p_DS.Dispose()
                p_DS = Nothing

                FK02_Search_MitTekiyo = 0

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                '画面が開かれている場合には閉じる
                If FK02 IsNot Nothing Then
                    FK02.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                'データセットが割り当てられていればこれを廃棄する
                If p_DS IsNot Nothing Then
                    p_DS.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Whether the failure came from the read result or from an exception, the text is
            ' shown once here, after the cleanup above.
            If Not strMSG = "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

End Module
