' Defines the shared limits, widths and code values that the rest of the program reads by name. It
' holds numeric range bounds with their digit counts, fixed widths for a few common fields, two
' value-type tally records for totals kept per tax rate, one Integer enum per record type giving
' the width of each column, and enums naming the stored code values. The module keeps no state,
' and its only routines are the two Initialize methods, so callers just read these values. Many
' widths are written more than once, as a loose constant and as enum members, and changing one
' copy leaves the others as they were.
Option Strict Off
Option Explicit On
''' <summary>
''' Module members are shared and promoted to the enclosing namespace, so callers write
''' GC_LINE_NO_MAX or gbytHin.HIN_CD without the FKDef prefix. A same-named member added to another
''' module makes those unqualified uses ambiguous. Because Option Strict is Off in this file, an
''' Integer here may be assigned to one of these enum types without CType.
''' </summary>
Public Module FKDef

    '-------------------------------
    '定数定義
    '-------------------------------
    'データNo
    Public Const GC_DATA_NO_MAX As Integer = 999999999
    ''' <summary>
    ''' The range 1 to 999999999 has at most 9 digits, which is what GC_DATA_NO_KETA_MAX states.
    ''' 999999999 stays below Integer's limit of 2147483647, so an Integer data number cannot
    ''' overflow at this maximum. Zero and negative numbers fall outside the range.
    ''' </summary>
    Public Const GC_DATA_NO_MIN As Integer = 1
    ''' <summary>
    ''' The digit count and the maximum are separate values and neither is derived from the other.
    ''' Raising the count to 10 alone keeps the old ceiling, and a 10-digit ceiling of 9999999999
    ''' would no longer fit in Integer. The 9-wide JYU_NO, MIT_NO and HTU_NO members below match
    ''' this count.
    ''' </summary>
    Public Const GC_DATA_NO_KETA_MAX As Integer = 9

    '行No
    Public Const GC_LINE_NO_MAX As Integer = 200
    ''' <summary>
    ''' Line numbers run from 1 to 200. 200 needs 3 digits, which is GC_LINE_NO_KETA_MAX, so the
    ''' count still covers a maximum raised as far as 999 but not beyond.
    ''' </summary>
    Public Const GC_LINE_NO_MIN As Integer = 1
    Public Const GC_LINE_NO_KETA_MAX As Integer = 3

    '依頼額差額
    Public Const GC_IRI_SUR_MAX As Integer = 999999
    ''' <summary>
    ''' The bounds are symmetric around zero, -999999 to 999999. The count of 6 is for the magnitude
    ''' only: -999999 is 6 digits plus a sign, 7 characters in all.
    ''' </summary>
    Public Const GC_IRI_SUR_MIN As Integer = -999999
    Public Const GC_IRI_SUR_KETA_MAX As Integer = 6

    '行数差額
    Public Const GC_CASE_SUR_MAX As Integer = 99999
    ''' <summary>
    ''' Same pattern as the pair above with one digit fewer: -99999 to 99999, that is 5 digits of
    ''' magnitude plus an optional sign.
    ''' </summary>
    Public Const GC_CASE_SUR_MIN As Integer = -99999
    Public Const GC_CASE_SUR_KETA_MAX As Integer = 5


    '数量
    Public Const GC_SUR_MAX As Decimal = 9999999
    ''' <summary>
    ''' The quantity bounds are Decimal, not Integer, but hold whole values. The 7 in
    ''' GC_SUR_KETA_MAX counts the digits of 9999999, and the negative bound has the same magnitude.
    ''' </summary>
    Public Const GC_SUR_MIN As Decimal = -9999999
    Public Const GC_SUR_KETA_MAX As Integer = 7

    '重量
    Public Const GC_JUR_MAX As Decimal = 9999999
    ''' <summary>
    ''' Weight has the same bounds and digit count as quantity. These are separate constants, so a
    ''' change to one group does not reach the other.
    ''' </summary>
    Public Const GC_JUR_MIN As Decimal = -9999999
    Public Const GC_JUR_KETA_MAX As Integer = 7

    '単価
    Public Const GC_TANKA_MAX As Decimal = 999999999
    ''' <summary>
    ''' Unit price runs to 999999999, which is 9 integer digits. It is Decimal here although the
    ''' same magnitude fits in Integer for the data number above.
    ''' </summary>
    Public Const GC_TANKA_MIN As Decimal = -999999999
    Public Const GC_TANKA_KETA_MAX As Integer = 9

    '金額
    Public Const GC_KIN_MAX As Decimal = 99999999999D
    ''' <summary>
    ''' 99999999999 is 11 digits and above Integer's maximum of 2147483647. That is why these bounds
    ''' are Decimal and written with the D suffix, which makes the literal a Decimal directly.
    ''' </summary>
    Public Const GC_KIN_MIN As Decimal = -99999999999D
    Public Const GC_KIN_KETA_MAX As Integer = 11

    '掛率
    Public Const GC_RATE_MAX As Decimal = 9999.9999D
    ''' <summary>
    ''' The rate is the only range here whose lower bound is 0 and not a negative mirror of the
    ''' maximum, so a negative rate is outside it.
    ''' </summary>
    Public Const GC_RATE_MIN As Decimal = 0D
    ''' <summary>
    ''' 9999.9999 has 4 digits before the point, counted by GC_RATE_KETA_MAX, and 4 after, counted
    ''' by GC_RATE_KETA_SYOSU_MAX, giving 8 digits in all. A check built from these two counts
    ''' admits 9999.9999 but not 10000 or 0.00001.
    ''' </summary>
    Public Const GC_RATE_KETA_MAX As Integer = 4
    Public Const GC_RATE_KETA_SYOSU_MAX As Integer = 4

    '伝票区分コード
    Public Const GC_BYTE_DEN_BNR_CD As Integer = 1

    '伝票種類コード
    Public Const GC_BYTE_DENKU_CD As Integer = 3

    'PG_ID
    Public Const GC_BYTE_PGID As Integer = 10

    '課税区分
    Public Const GC_BYTE_KAZEI As Integer = 3

    '件名
    Public Const GC_BYTE_KENMEI As Integer = 40

    '御担当
    Public Const GC_BYTE_GOTANTO As Integer = 100

    '得意先/仕入先注文番号
    Public Const GC_BYTE_TOKSKTNO As Integer = 60

    '手形No
    Public Const GC_BYTE_TEGNO As Integer = 10

    'ロットNo
    Public Const GC_LOT_NO As Integer = 12

    '-------------------------------
    '共通構造体定義文
    '-------------------------------
    '   （ＤＢ項目「課税区分」の値の数だけ必要）

    Public Structure gtypTotalByZeirit
        ''' <summary>
        ''' Fields declared with Dim inside a Structure are Public. Because this is a value type,
        ''' assigning one of these records to another variable copies every field, so adding into
        ''' the copy leaves the original total unchanged. ZEIRIT is an Integer and cannot hold a
        ''' fractional rate.
        ''' </summary>
        Dim ZEIRIT As Integer               '税率
        ''' <summary>
        ''' A code stored here would need the same width as the 3-wide KAZEI_CD members in the enums
        ''' below and GC_BYTE_KAZEI.
        ''' </summary>
        Dim KAZEI_CD As String              '課税区分コード
        Dim KAZEI_RM As String              '課税区分略名
        ''' <summary>
        ''' In a new structure that has not been through Initialize, the Decimal and Integer fields
        ''' already start at 0, but KAZEI_CD and KAZEI_RM start as Nothing.
        ''' </summary>
        Dim KIN As Decimal                  '金額
        Dim ZEIOFF As Decimal               '相手工税額
        Dim ZEI As Decimal                  '自社工税額
        Dim IKKATUZEI As Decimal            '一括計算税額
        Dim HasuuZei As Decimal             '端数税額
        ''' <summary>
        ''' Initialize resets the record so it can be reused for the next tally. Its effect beyond
        ''' the default is on the two Strings, which become "" instead of Nothing, so reading
        ''' KAZEI_CD.Length afterwards does not throw. It must be called on the variable itself:
        ''' called on an element read through a List(Of ...) indexer, it resets only a temporary
        ''' copy.
        ''' </summary>
        Public Sub Initialize()
            ' Each of the 8 assignments matches one of the 8 fields above. A field added to the
            ' structure and left out here would keep its previous value across a reset.
            ZEIRIT = 0          '税率
            KAZEI_CD = ""       '課税区分コード
            KAZEI_RM = ""       '課税区分略名
            KIN = 0             '金額
            ZEIOFF = 0          '相手工税額
            ZEI = 0             '自社工税額
            IKKATUZEI = 0       '一括計算税額
            HasuuZei = 0        '端数税額
        End Sub
    End Structure

    '　売上・仕入別の加算用
    Public Structure gtypTotalByZeirit_Sir
        ''' <summary>
        ''' Carries the same 8 fields as gtypTotalByZeirit plus two more groups, Kake_ and
        ''' Syokeihi_, each holding a line count and the same five amounts. It is a separate type,
        ''' so one record cannot be assigned to the other; values must be copied field by field.
        ''' </summary>
        Dim ZEIRIT As Integer               '税率
        Dim KAZEI_CD As String              '課税区分コード
        Dim KAZEI_RM As String              '課税区分略名
        Dim KIN As Decimal                  '金額
        Dim ZEIOFF As Decimal               '相手工税額
        Dim ZEI As Decimal                  '自社工税額
        Dim IKKATUZEI As Decimal            '一括計算税額
        Dim HasuuZei As Decimal             '端数税額
        '売掛行数
        Dim Kake_LineCnt As Integer
        '売掛明細金額
        Dim Kake_KIN As Decimal             '金額
        ''' <summary>
        ''' The Kake_ amounts mirror KIN, ZEIOFF, ZEI, IKKATUZEI and HasuuZei by name. Nothing in
        ''' the structure ties their sum to the top-level fields; any such relation has to be kept
        ''' by whoever adds into them.
        ''' </summary>
        Dim Kake_ZEIOFF As Decimal          '相手工税額
        Dim Kake_ZEI As Decimal             '自社工税額
        Dim Kake_IKKATUZEI As Decimal       '一括計算税額
        Dim Kake_HasuuZei As Decimal        '端数税額
        '諸経費行数
        Dim Syokeihi_LineCnt As Integer
        '諸経費明細金額
        Dim Syokeihi_KIN As Decimal         '金額
        ''' <summary>
        ''' The Syokeihi_ group repeats the Kake_ layout one for one. A field added to one group has
        ''' to be added to the other, and to Initialize, to keep them parallel.
        ''' </summary>
        Dim Syokeihi_ZEIOFF As Decimal      '相手工税額
        Dim Syokeihi_ZEI As Decimal         '自社工税額
        Dim Syokeihi_IKKATUZEI As Decimal   '一括計算税額
        Dim Syokeihi_HasuuZei As Decimal    '端数税額
        ''' <summary>
        ''' Resets all 20 fields: the 8 shared with gtypTotalByZeirit, then 6 Kake_ fields and 6
        ''' Syokeihi_ fields. The line counts return to 0 along with the amounts.
        ''' </summary>
        Public Sub Initialize()
            ZEIRIT = 0          '税率
            KAZEI_CD = ""       '課税区分コード
            KAZEI_RM = ""       '課税区分略名
            KIN = 0             '金額
            ZEIOFF = 0          '相手工税額
            ZEI = 0             '自社工税額
            IKKATUZEI = 0       '一括計算税額
            HasuuZei = 0        '端数税額
            ' The Kake_ and Syokeihi_ groups have no String fields, so the two "" assignments at
            ' the top are the only ones that differ from a freshly declared structure.
            Kake_LineCnt = 0
            Kake_KIN = 0
            Kake_ZEIOFF = 0
            Kake_ZEI = 0
            Kake_IKKATUZEI = 0
            Kake_HasuuZei = 0
            Syokeihi_LineCnt = 0
            Syokeihi_KIN = 0
            Syokeihi_ZEIOFF = 0
            Syokeihi_ZEI = 0
            Syokeihi_IKKATUZEI = 0
            Syokeihi_HasuuZei = 0
        End Sub
    End Structure

    '-------------------------------
    'DB項目の桁数 by Case_No(10以降)
    '-------------------------------
#Region "１０　備考マスタ桁数"
    ''' <summary>
    ''' The members of these width enums are lengths, not codes, and several share a value:
    ''' KAISYA_CD and BIKOU_CD are both 4. Converting a width back to a name with ToString or
    ''' [Enum].GetName can therefore return either name. Every member has an explicit value, so
    ''' reordering members changes no number.
    ''' </summary>
    Public Enum gbytBikou As Integer
        KAISYA_CD = 4                           '会社コード
        BIKOU_CD = 4                            '備考コード
        BIKOU_NM = 20                           '備考名
        BIKOU_NM2 = 20                          'no
    End Enum
#End Region

#Region "１２　部課マスタ桁数"
    ''' <summary>
    ''' The three parallel department widths are 24, 4 and 4, under names that also appear in
    ''' genmKaikeiSoft. The same 24-4-4 split recurs in gbytHin and gbytKoza; gbytSirsk and
    ''' gbytToksk use 24, 13 and 4.
    ''' </summary>
    Public Enum gbytBuka As Integer
        KAISYA_CD = 4                           '会社コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        BUKA_NM = 20                            '部課名
        BUKA_RM = 10                            '部課略名
        YAYOI_BMN = 24                          '部課　部門
        BUGYO_BMN = 4                           '部課　部門
        DAIJIN_BMN = 4                          '部課　部門
    End Enum
#End Region

#Region "１４　部署マスタ桁数"
    ''' <summary>
    ''' BUSYO_CD is 7 wide, wider than the 4-wide BUKA_CD. The name and kana widths are both 60.
    ''' </summary>
    Public Enum gbytBusyo As Integer
        KAISYA_CD = 4                           '会社コード
        BUSYO_CD = 7                            '部署コード
        BUSYO_NM = 60                           '部署名
        BUSYO_KM = 60                           '部署KANA名
    End Enum
#End Region

#Region "１７　直送先マスタ桁数"
    ''' <summary>
    ''' The 8/100/100/100/100/20/20 address block seen here (POST_NO, ADR1-ADR4, TELNO, FAXNO)
    ''' recurs in gbytHtuHd, gbytJyuHd, gbytMitHd, gbytNounyu, gbytSirHd, gbytSirsk, gbytToksk and
    ''' gbytUriHd. gbytKaisya uses 30 and 14, and gbytSoufu and gbytSouko use 40 and 15, so a
    ''' 100-wide address does not fit those.
    ''' </summary>
    Public Enum gbytChokuso As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        CHOKUSO_CD = 14                         '直送その他コード
        CHOKUSO_KM = 100                        '直送その他名KANA
        CHOKUSO_NM1 = 100                       '直送その他名1
        CHOKUSO_NM2 = 100                       '直送その他名2
        KEISYO_NM = 4                           '敬称名
        CHOKUSO_RM = 20                         '直送その他略名
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        MAIL = 50                               'メールアドレス
        URL = 50                                'URL
        ''' <summary>
        ''' UNSOU_CD is 14 wide, matching gbytUnsou.UNSOU_CD and the other UNSOU_CD members in
        ''' gbytNounyu, gbytToksk and gbytUriHd.
        ''' </summary>
        UNSOU_CD = 14                           ' 運送会社コード
        JIGYOU_CD = 2                           '事業所コード
        BIKOU = 40                              '備考
    End Enum
#End Region

#Region "１９　品マスタ桁数"
    ''' <summary>
    ''' HIN_CD is 14 wide, the same as every HIN_CD and KANSEIHIN_CD member in this module, so one
    ''' change here has to be repeated in each of those enums.
    ''' </summary>
    Public Enum gbytHin As Integer
        KAISYA_CD = 4                           '会社コード
        HIN_CD = 14                             '品コード
        HIN_KM = 40                             '品名KANA
        HIN_NM = 40                             '品名
        HIN_NM2 = 40                            '品名2
        HIN_RM = 20                             '品略名
        MEKAHIN = 15                            'メーカー品番
        JIGYOU_CD = 2                           '事業所コード
        SOUKO_CD = 4                            '倉庫コード
        ''' <summary>
        ''' The six classification codes are each 4 wide, matching gbytHinBnr.HIN_BNR_CD.
        ''' </summary>
        HIN_BNR_CD1 = 4                         '品分類コード1
        HIN_BNR_CD2 = 4                         '品分類コード2
        HIN_BNR_CD3 = 4                         '品分類コード3
        HIN_BNR_CD4 = 4                         '品分類コード4
        HIN_BNR_CD5 = 4                         '品分類コード5
        HIN_BNR_CD6 = 4                         '品分類コード6
        TUKA_CD = 3                             '通貨コード
        BUGYO_KARI_KMK = 4                      '部課　品目科目コード
        BUGYO_KARI_HJO = 4                      '部課　品目補助科目コード
        YAYOI_KARI_KMK = 24                     '部課　品目科目コード
        YAYOI_KARI_HJO = 24                     '部課　品目補助科目コード
        DAIJIN_KARI_KMK = 4                     '部課　品目科目コード
        DAIJIN_KARI_HJO = 4                     '部課　品目補助科目コード
        ''' <summary>
        ''' Eight per-slip item-kind codes, each 3 wide, matching gbytHinSyu.HIN_SYU_CD and the
        ''' HIN_SYU_CD members in the detail enums.
        ''' </summary>
        HIN_SYU_CD_HTU = 3                      '品種区分コード_発注
        HIN_SYU_CD_SIR = 3                      '品種区分コード_仕入
        HIN_SYU_CD_JYU = 3                      '品種区分コード_受注
        HIN_SYU_CD_URI = 3                      '品種区分コード_売上
        HIN_SYU_CD_NSK = 3                      '品種区分コード_納品書
        HIN_SYU_CD_HEN = 3                      '品種区分コード_返品書
        HIN_SYU_CD_PRD = 3                      '品種区分コード_製造日報
        HIN_SYU_CD_AZK = 3                      '品種区分コード_預り証
        HIN_KBN1 = 1                            '品区分1
        HIN_KBN2 = 1                            '品区分2
        HIN_KBN3 = 1                            '品区分3
        HIN_KBN4 = 1                            '品区分4
        HIN_KBN5 = 1                            '品区分5
        ''' <summary>
        ''' Both tax-class codes are 3 wide, like KAZEI_CD elsewhere and GC_BYTE_KAZEI.
        ''' </summary>
        KAZEI_URICD = 3                         '課税区分コード_売上
        KAZEI_SIRCD = 3                         '課税区分コード_仕入
        TANI_NM = 4                             '単位名
        TOKSK_CD = 14                           'N:特定得意先コード
        SIRSK_CD = 14                           'N:特定仕入先コード
        JUR_TANI_NM = 4                         '重量単位名
        ''' <summary>
        ''' The remark fields here are 100 wide, while the BIKOU members of the detail enums are 20.
        ''' </summary>
        BIKOU = 100                             '備考
        BIKOU2 = 100                            '備考2
        BIKOU3 = 100                            '備考3
    End Enum
#End Region

#Region "２０　品分類マスタ桁数"
    ''' <summary>
    ''' HIN_BNR_CD is 4 wide; the other classification name widths, HIN_BNR_NM, SIRSK_BNR_NM and
    ''' TOKSK_BNR_NM, are 20, while SOUKO_BNR_NM is 10.
    ''' </summary>
    Public Enum gbytHinBnr As Integer
        KAISYA_CD = 4                           '会社コード
        HIN_BNR_CD = 4                          '品分類コード
        HIN_BNR_NM = 20                         '品分類名
    End Enum
#End Region

#Region "２１　品種別マスタ桁数"
    ''' <summary>
    ''' DEN_BNR_CD is 1 wide, equal to GC_BYTE_DEN_BNR_CD and to the DEN_BNR_CD members in gbytSeiq,
    ''' gbytSirsha, gbytSha, gbytSoukoHin and gbytUrinyukn.
    ''' </summary>
    Public Enum gbytHinSyu As Integer
        KAISYA_CD = 4                           '会社コード
        DEN_BNR_CD = 1                          '伝票区分コード
        HIN_SYU_CD = 3                          '品種区分コード
        HIN_SYU_NM = 20                         '品種区分名
        HIN_SYU_RM = 4                          '品種区分略名
    End Enum
#End Region

#Region "２４　発注伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' HTU_NO and JYU_NO are 9 wide, in line with GC_DATA_NO_KETA_MAX, so the largest number
    ''' 999999999 fills them exactly.
    ''' </summary>
    Public Enum gbytHtuHd As Integer
        KAISYA_CD = 4                           '会社コード
        HTU_NO = 9                              '発注番号
        JYU_NO = 9                              '受注番号
        TOKSK_CD = 14                           '得意先コード
        SETL_YMD = 8                            '清算日付
        DEN_YMD = 8                             '伝票日付
        NOUKI_YMD = 8                           '納期日付
        TIKU_CD = 4                             '地区コード
        SIRSK_CD = 14                           '仕入先コード
        SIRSK_NM1 = 100                         '仕入先名1
        SIRSK_NM2 = 100                         '仕入先名2
        GOTANTOU = 100                          '御担当
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        PROJ_CD = 7                             'プロジェクトコード
        KENMEI = 40                             '件名
        CHOKUSO_CD = 14                         '直送先コード
        CHOKUSO_NM1 = 100                       '直送先名1
        CHOKUSO_NM2 = 100                       '直送先名2
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        ''' <summary>
        ''' The 7/20/20 description-code block is the same as gbytTekiyou and as every header enum
        ''' that carries TEKI_CD.
        ''' </summary>
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        '追加 ST--------------------------------------------------------------------------------
        TUKA_CD = 3                             '通貨コード
        SHIP_VIA = 20                           '出荷方法
        MEMO = 200                              'メモ
        '追加 ED--------------------------------------------------------------------------------
    End Enum
#End Region

#Region "２５　発注伝票マスタ（明細）桁数"
    ''' <summary>
    ''' DENKU_CD is 3 wide, equal to GC_BYTE_DENKU_CD and to the DENKU_CD member of each enum that
    ''' has one.
    ''' </summary>
    Public Enum gbytHtuBd As Integer
        KAISYA_CD = 4                           '会社コード
        HTU_NO = 9                              '発注番号
        JYU_NO = 9                              '受注番号
        DENKU_CD = 3                            '伝票種類コード
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
        NOUKI_YMD = 8                           '納期日付
        ''' <summary>
        ''' BIKOU and BIKOU2 are 20 wide here, as in the other detail enums.
        ''' </summary>
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
    End Enum
#End Region

#Region "２６　事業所マスタ桁数"
    ''' <summary>
    ''' The five PRINT_MOJI members are each 50 wide. JIGYOU_CD is 2 wide in this enum and in every
    ''' other enum that carries it.
    ''' </summary>
    Public Enum gbytJigyou As Integer
        KAISYA_CD = 4                           '会社コード
        JIGYOU_CD = 2                           '事業所コード
        JIGYOU_NM = 20                          '事業所名
        JIGYOU_RM = 10                          '事業所略名

        PRINT_MOJI1 = 50
        PRINT_MOJI2 = 50
        PRINT_MOJI3 = 50
        PRINT_MOJI4 = 50
        PRINT_MOJI5 = 50
    End Enum
#End Region

#Region "２７　受注伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' TOKSK_TNO at 60, GOTANTOU at 100 and KENMEI at 40 repeat GC_BYTE_TOKSKTNO, GC_BYTE_GOTANTO
    ''' and GC_BYTE_KENMEI. Each is defined twice, and the two copies are not linked.
    ''' </summary>
    Public Enum gbytJyuHd As Integer
        KAISYA_CD = 4                           '会社コード
        JYU_NO = 9                              '受注番号      UPDATE 20220608
        MIT_NO = 9                              '見積番号      UPDATE 20220609
        SETL_YMD = 8                            '清算日付
        DEN_YMD = 8                             '伝票日付
        NOUKI_YMD = 8                           '納期日付
        TIKU_CD = 4                             '地区コード
        TOKSK_TNO = 60                          '得意先/仕入先注文番号   追加 20180225
        TOKSK_CD = 14                           '得意先コード
        TOKSK_NM1 = 100                         '得意先名1
        TOKSK_NM2 = 100                         '得意先名2
        GOTANTOU = 100                          '御担当
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        PROJ_CD = 7                             'プロジェクトコード
        KENMEI = 40                             '件名
        NOUNYU_CD = 14                          '納入先コード
        NOUNYU_NM1 = 100                        '納入先名1
        NOUNYU_NM2 = 100                        '納入先名2
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        NOUNYU_GOTANTOU = 100                   '納入先御担当
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        '追加 ST--------------------------------------------------------------------------------
        TUKA_CD = 3                             '通貨コード
        SHIP_VIA = 20                           '出荷方法
        ''' <summary>
        ''' VESSEL_NAME_TITLE and VESSEL_NAME are each 20 wide, the same in gbytMitHd and gbytUriHd.
        ''' </summary>
        VESSEL_NAME_TITLE = 20                  '船名(title)
        VESSEL_NAME = 20                        '船名
        MEMO = 200                              'メモ
        '追加 ED--------------------------------------------------------------------------------
    End Enum
#End Region

#Region "２８　受注伝票マスタ（明細）桁数"
    ''' <summary>
    ''' Unlike gbytHtuBd, this detail enum also carries SIRSK_CD at 14 and HTU_NO at 9.
    ''' </summary>
    Public Enum gbytJyuBd As Integer
        KAISYA_CD = 4                           '会社コード
        JYU_NO = 9                              '受注番号      UPDATE 20220608
        MIT_NO = 9                              '見積番号      UPDATE 20220609
        DENKU_CD = 3                            '伝票種類コード
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
        NOUKI_YMD = 8                           '納期日付
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
        SIRSK_CD = 14                           '仕入先コード
        HTU_NO = 9                              '発注番号
    End Enum
#End Region

#Region "２９　会社マスタ桁数"
    ''' <summary>
    ''' The address and phone widths here (30 and 14) are narrower than the 100 and 20 used by the
    ''' trading-partner enums.
    ''' </summary>
    Public Enum gbytKaisya As Integer
        KAISYA_CD = 4                           '会社コード
        KAISYA_KM = 40                          '会社名KANA
        KAISYA_NM = 40                          '会社名
        KAISYA_RM = 10                          '会社略名
        POST_NO = 8                             '郵便番号
        ADR1 = 30                               '住所1
        ADR2 = 30                               '住所2
        TELNO = 14                              '電話番号
        FAXNO = 14                              'FAX番号
        MAIL = 50                               'ﾒｰﾙｱﾄﾞﾚｽ       追加 2015/05/18
        URL = 50                                'URL            追加 2015/05/18
        ''' <summary>
        ''' KOZA_CD is 7 wide, matching gbytKoza.KOZA_CD and the KOZA_CD members of gbytNyuknBd,
        ''' gbytShaBd, gbytSirsk and gbytToksk.
        ''' </summary>
        TAXINVOICE_NO = 20                      '適格請求書発行事業者登録番号    ADD 20220412
        'UPD 20220404 ST-------------------------------------------------------------
        KOZA_CD = 7                             '口座コード
        'UPD 20220404 ED-------------------------------------------------------------
    End Enum
#End Region

#Region "回収条件マスタ桁数"
    ''' <summary>
    ''' KAISYU_CD is 4 wide, as are KAISYU_CD_TUDO, KAISYU_CD1 to KAISYU_CD3, CHUKET_KAISYU_CD and
    ''' HONKET_KAISYU_CD in gbytSirsk and gbytToksk.
    ''' </summary>
    Public Enum gbytKaisyu As Integer
        KAISYA_CD = 4                           '会社コード
        KAISYU_CD = 4                           '回収条件コード
        KAISYU_NM = 100                         '回収条件名
    End Enum
#End Region

#Region "敬称マスタ桁数"
    ''' <summary>
    ''' KEISYO_NM is 4 wide here and in gbytChokuso, gbytNounyu, gbytSirsk, gbytSoufu and gbytToksk.
    ''' </summary>
    Public Enum gbytKeisyo As Integer
        KAISYA_CD = 4                           '会社コード
        KEISYO_CD = 3                           '敬称コード
        KEISYO_NM = 4                           '敬称名
    End Enum
#End Region

#Region "権限マスタ桁数"
    ''' <summary>
    ''' PG_ID is 10 wide, equal to GC_BYTE_PGID.
    ''' </summary>
    Public Enum gbytKengen As Integer
        KAISYA_CD = 4                           '会社コード
        TAN_CD = 4                              '担当者コード
        PG_ID = 10                              'PG_ID
    End Enum
#End Region

#Region "構成マスタ（明細）桁数"
    ''' <summary>
    ''' The detail key adds HIN_CD to the header key of KAISYA_CD and KANSEIHIN_CD; all the code
    ''' widths are 14.
    ''' </summary>
    Public Enum gbytKouseiBd As Integer
        KAISYA_CD = 4                           '会社コード
        KANSEIHIN_CD = 14                       '完成品コード
        HIN_CD = 14                             '品コード
    End Enum
#End Region

#Region "構成マスタ（ヘッダー）桁数"
    Public Enum gbytKouseiHd As Integer
        KAISYA_CD = 4                           '会社コード
        KANSEIHIN_CD = 14                       '完成品コード
    End Enum
#End Region

#Region "口座マスタ桁数"
    ''' <summary>
    ''' BANK_CD, SITEN_CD and KOZA_NO at 4, 3 and 7 match FB_BANK_CD, FB_SITEN_CD and FB_KOZA_NO in
    ''' gbytSirsk, and JIDO_BANK_CD, JIDO_SITEN_CD and JIDO_KOZA_NO in gbytToksk.
    ''' </summary>
    Public Enum gbytKoza As Integer
        KAISYA_CD = 4                           '会社コード
        KOZA_CD = 7                             '口座コード
        BANK_CD = 4                             '銀行コード
        SITEN_CD = 3                            '支店コード
        KOZA_NO = 7                             '口座番号
        KOZA_NM = 30                            '口座名
        BANK_KM = 15                            '銀行名KANA
        SITEN_KM = 15                           '支店名KANA
        KANAMEIGI = 20                          'カナ名義
        FB_IRAI_CD = 10                         'FB依頼人コード
        ITAKU_CD = 10                           '委託者コード
        ITAKU_NM = 40                           '委託者名
        HIKI_FILE_NM = 20                       '引落ファイル名
        YAYOI_HJO = 24                          '補助科目
        BUGYO_HJO = 4                           '補助科目
        DAIJIN_HJO = 4                          '補助科目
    End Enum
#End Region

#Region "見積伝票マスタ（明細）桁数"
    ''' <summary>
    ''' The estimate detail has no NOUKI_YMD member, unlike the order detail enums.
    ''' </summary>
    Public Enum gbytMitBd As Integer
        KAISYA_CD = 4                           '会社コード
        MIT_NO = 9                              '見積番号
        DENKU_CD = 3                            '伝票種類コード
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
        SIRSK_CD = 14                           '仕入先コード
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
    End Enum
#End Region

#Region "見積伝票マスタ（ヘッダー）桁数"
    Public Enum gbytMitHd As Integer
        KAISYA_CD = 4                           '会社コード
        MIT_NO = 9                              '見積番号
        DEN_YMD = 8                             '伝票日付
        TIKU_CD = 4                             '地区コード
        TOKSK_CD = 14                           '得意先コード
        TOKSK_NM1 = 100                         '得意先名1
        TOKSK_NM2 = 100                         '得意先名2
        GOTANTOU = 100                          '御担当
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        KENMEI = 40                             '件名
        NOUNYU_CD = 14                          '納入先コード
        NOUNYU_NM1 = 100                        '納入先名1
        NOUNYU_NM2 = 100                        '納入先名2
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        NOUNYU_GOTANTOU = 100                   '納入先御担当
        ''' <summary>
        ''' The four code-and-name pairs below are 3 and 32 wide, the same widths as MITTEKI_CD and
        ''' MITTEKI_NM in gbytMitTekiyo.
        ''' </summary>
        JYU_KAKUDO = 4                          '受注確度
        NOUNYUKIGEN_CD = 3                      '納入期限コード
        NOUNYUKIGEN_NM = 32                     '納入期限名
        NOUNYUBASYO_CD = 3                      '納入場所コード
        NOUNYUBASYO_NM = 32                     '納入場所名
        TORIHIKI_CD = 3                         '取引方法コード
        TORIHIKI_NM = 32                        '取引方法名
        YUKOKIGEN_CD = 3                        '有効期限コード
        YUKOKIGEN_NM = 32                       '有効期限名
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        TUKA_CD = 3                             '通貨コード
        SHIP_VIA = 20                           '出荷方法
        VESSEL_NAME_TITLE = 20                  '船名(title)
        VESSEL_NAME = 20                        '船名
        MEMO = 200                              'メモ
    End Enum
#End Region

#Region "見積摘要マスタ桁数"
    Public Enum gbytMitTekiyo As Integer
        KAISYA_CD = 4                           '会社コード
        MITTEKI_CD = 3                          '見積摘要コード
        MITTEKI_NM = 32                         '見積摘要名
    End Enum
#End Region

#Region "納入先マスタ桁数"
    ''' <summary>
    ''' Keyed by TOKSK_CD and NOUNYU_CD, both 14 wide.
    ''' </summary>
    Public Enum gbytNounyu As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        NOUNYU_CD = 14                          '納入先コード
        NOUNYU_KM = 100                         '納入先名KANA
        NOUNYU_NM1 = 100                        '納入先名1
        NOUNYU_NM2 = 100                        '納入先名2
        KEISYO_NM = 4                           '敬称名
        NOUNYU_RM = 20                          '納入先略名
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        MAIL = 50                               'メールアドレス
        URL = 50                                'URL
        GOTANTOU = 100                          '御担当
        UNSOU_CD = 14                           '運送会社コード
        JIGYOU_CD = 2                           '事業所コード
        BIKOU = 40                              '備考
    End Enum
#End Region

#Region "入金伝票マスタ（明細）桁数"
    ''' <summary>
    ''' Has the same members with the same widths as gbytShaBd. TEG_NO is 10 wide, equal to
    ''' GC_BYTE_TEGNO.
    ''' </summary>
    Public Enum gbytNyuknBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        KAZEI_CD = 3                            '課税区分コード
        TEG_NO = 10                             '手形No
        TEG_YMD = 8                             '手形日付
        KOZA_CD = 7                             '口座コード
        BIKOU = 20                              '備考
    End Enum
#End Region

#Region "入金伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' Mirrors gbytShaHd member for member, with TOKSK_CD here in place of SIRSK_CD; both are 14
    ''' wide.
    ''' </summary>
    Public Enum gbytNyuknHd As Integer
        KAISYA_CD = 4                           '会社コード
        ''' <summary>
        ''' Every member in this module whose name ends in YMD is 8 wide; gbytRate.YM is 6.
        ''' </summary>
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        TOKSK_CD = 14                           '得意先コード
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        SIME_YMD = 8                            '締日付
        KAISYU_YMD = 8                          '回収日付
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        TUKA_CD = 3                             '通貨コード
    End Enum
#End Region

#Region "入出庫伝票マスタ（明細）桁数"
    ''' <summary>
    ''' LOT_NO is 12 wide, equal to GC_LOT_NO and to LOT_NO in gbytPrdBd, gbytPrdHd, gbytSirBd,
    ''' gbytSoukoHin and gbytUriBd.
    ''' </summary>
    Public Enum gbytNyusyuBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        SOUKO_CD = 4                            '倉庫コード
        JYU_NO = 9                              '受注番号
        HIN_CD = 14                             '品コード
        LOT_NO = 12                             'ロットNo
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
    End Enum
#End Region

#Region "入出庫伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' The three warehouse codes are each 4 wide, like SOUKO_CD elsewhere.
    ''' </summary>
    Public Enum gbytNyusyuHd As Integer
        KAISYA_CD = 4                           '会社コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        JYU_NO = 9                              '受注番号
        DEN_YMD = 8                             '伝票日付
        OUT_YMD = 8                             '出庫日付
        IN_YMD = 8                              '入庫日付
        DENKU_CD = 3                            '伝票種類コード
        SYUSOUKO_CD = 4                         '出庫倉庫コード
        NYUSOUKO_CD = 4                         '入庫倉庫コード
        IDOSOUKO_CD = 4                         '移動倉庫コード
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        MEMO = 200                              'メモ
    End Enum
#End Region

#Region "製造伝票マスタ（明細）桁数"
    ''' <summary>
    ''' This enum has the same widths as the other detail enums for the fields they share.
    ''' </summary>
    Public Enum gbytPrdBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        JYU_NO = 9                              '受注番号
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        LOT_NO = 12                             'ロットNo
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
    End Enum
#End Region

#Region "製造伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' MEMO is 500 wide here, while every other MEMO member is 200.
    ''' </summary>
    Public Enum gbytPrdHd As Integer
        KAISYA_CD = 4                           '会社コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        JYU_NO = 9                              '受注番号
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        KANSEIHIN_CD = 14                       '完成品コード
        LOT_NO = 12                             'ロットNo
        SOUKO_CD = 4                            '倉庫コード
        YOTEI_YMD = 8                           '予定日付
        START_YMD = 8                           '開始日付
        END_YMD = 8                             '終了日付
        KIKAKU = 40                             '規格
        BIKOU = 20                              '備考
        MEMO = 500                              'メモ
    End Enum
#End Region

#Region "レートマスタ桁数"
    ''' <summary>
    ''' YM is 6 wide rather than the 8 used by the YMD members.
    ''' </summary>
    Public Enum gbytRate As Integer
        KAISYA_CD = 4                           '会社コード
        TUKA_CD = 3                             '通貨コード
        YM = 6                                  '年月
    End Enum
#End Region

#Region "３０　請求データ桁数"
    ''' <summary>
    ''' Carries both DEN_BNR_CD at 1 and DENKU_CD at 3, as gbytSirsha, gbytSha and gbytUrinyukn do.
    ''' </summary>
    Public Enum gbytSeiq As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        SEIQ_YMD = 8                            '請求日付
        KAISYU_YMD = 8                          '回収日付
        JIGYOU_CD = 2                           '事業所コード
        DEN_BNR_CD = 1                          '伝票区分コード
        DENKU_CD = 3                            '伝票種類コード
    End Enum
#End Region



#Region "３１　仕入支払データ桁数"
    ''' <summary>
    ''' Same shape as gbytUrinyukn, with SIRSK_CD in place of TOKSK_CD.
    ''' </summary>
    Public Enum gbytSirsha As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        JIGYOU_CD = 2                           '事業所コード
        DEN_BNR_CD = 1                          '伝票区分コード
        DENKU_CD = 3                            '伝票種類コード
    End Enum
#End Region


#Region "３２　支払データ桁数"
    ''' <summary>
    ''' SIH_SIMYMD and KET_YMD follow the 8-wide rule for date members.
    ''' </summary>
    Public Enum gbytSha As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        SIH_SIMYMD = 8                          '支払締め日付
        KET_YMD = 8                             '結日付
        JIGYOU_CD = 2                           '事業所コード
        DEN_BNR_CD = 1                          '伝票区分コード
        DENKU_CD = 3                            '伝票種類コード
    End Enum
#End Region

#Region "３３　支払伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' TUKA_CD is 3 wide, matching gbytTuka.TUKA_CD.
    ''' </summary>
    Public Enum gbytShaHd As Integer
        KAISYA_CD = 4                           '会社コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        SIRSK_CD = 14                           '仕入先コード
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        SIME_YMD = 8                            '締日付
        KAISYU_YMD = 8                          '回収日付
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
        TUKA_CD = 3                             '通貨コード      追加 2018/07/11
    End Enum
#End Region

#Region "３４　支払伝票マスタ（明細）桁数"
    ''' <summary>
    ''' Identical in members and widths to gbytNyuknBd.
    ''' </summary>
    Public Enum gbytShaBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        KAZEI_CD = 3                            '課税区分コード
        TEG_NO = 10                             '手形No
        TEG_YMD = 8                             '手形日付
        KOZA_CD = 7                             '口座コード
        BIKOU = 20                              '備考
    End Enum
#End Region

#Region "３５　仕入伝票マスタ（明細）桁数"
    ''' <summary>
    ''' KESI_YMD is 8 wide here, as in gbytSirHd, gbytUriHd and gbytUriBd.
    ''' </summary>
    Public Enum gbytSirBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        JYU_NO = 9                              '受注番号
        HTU_NO = 9                              '発注番号
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        LOT_NO = 12                             'ロットNo
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名

        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
        KESI_YMD = 8                            '消去日付       追加 2015/02/15

    End Enum
#End Region

#Region "３６　仕入伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' Carries both JYU_NO and HTU_NO at 9 wide, alongside TOKSK_CD and SIRSK_CD at 14.
    ''' </summary>
    Public Enum gbytSirHd As Integer
        KAISYA_CD = 4                           '会社コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        TIKU_CD = 4                             '地区コード
        SIRSK_CD = 14                           '仕入先コード
        SIRSK_NM1 = 100                         '仕入先名1
        SIRSK_NM2 = 100                         '仕入先名2
        GOTANTOU = 100                          '御担当
        JYU_NO = 9                              '受注番号
        TOKSK_CD = 14                           '得意先コード
        HTU_NO = 9                              '発注番号
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        PROJ_CD = 7                             'プロジェクトコード
        KENMEI = 40                             '件名
        CHOKUSO_CD = 14                         '直送先コード
        CHOKUSO_NM1 = 100                       '直送先名1
        CHOKUSO_NM2 = 100                       '直送先名2
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        SIME_YMD = 8                              '伝票締日付　20170613 Add
        KAISYU_YMD = 8                            '回収日付　20170613 Add
        TEKI_CD = 7                            '摘要コード　20170613 Add
        TEKI_NM1 = 20                            '摘要名1　20170613 Add
        TEKI_NM2 = 20                            '摘要名2　20170613 Add

        '追加 ST--------------------------------------------------------------------------------
        TUKA_CD = 3                             '通貨コード
        SHIP_VIA = 20                           '出荷方法
        KESI_YMD = 8                            '消去日付       追加 2015/02/15
        MEMO = 200                              'メモ
        '追加 ED--------------------------------------------------------------------------------
    End Enum
#End Region

#Region "３７　仕入先マスタ桁数"
    ''' <summary>
    ''' BUGYO_TORISK is 13 wide here and in gbytToksk, while the other two parallel codes are 24 and
    ''' 4.
    ''' </summary>
    Public Enum gbytSirsk As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        SIRSK_KM = 100                          '仕入先名KANA
        SIRSK_NM1 = 100                         '仕入先名1
        SIRSK_NM2 = 100                         '仕入先名2
        KEISYO_NM = 4                           '敬称名
        SIRSK_RM = 20                           '仕入先略名
        'UPD 20220322 ST-------------------------------------------------------------
        YAYOI_HJO = 24                          '部課　部門
        BUGYO_TORISK = 13                       '部課　部門
        DAIJIN_HJO = 4                          '部課　部門
        'UPD 20220322 ED-------------------------------------------------------------
        TIKU_CD = 4                             '地区コード
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        MAIL = 50                               'メールアドレス         追加 2015/05/20
        URL = 50                                'URL                    追加 2015/05/20
        GOTANTOU = 100                          '御担当
        KAISYU_CD_TUDO = 4                      '回収条件コード_都度
        KAISYU_CD1 = 4                          '回収条件コード1
        KAISYU_CD2 = 4                          '回収条件コード2
        KAISYU_CD3 = 4                          '回収条件コード3
        SIRSK_KBN1 = 1                          '仕入先区分1
        SIRSK_KBN2 = 1                          '仕入先区分2
        SIRSK_KBN3 = 1                          '仕入先区分3
        SIRSK_KBN4 = 1                          '仕入先区分4
        SIRSK_KBN5 = 1                          '仕入先区分5
        JIGYOU_CD = 2                           '事業所コード
        EIG_TNT_CD = 4                          '営業担当コード
        SIRSK_BNR_CD = 4                        '仕入先分類コード
        SIHSK_CD = 14                           '支払先コード
        'UPD 20220322 ST-------------------------------------------------------------
        KOZA_CD = 7                             '口座コード
        'UPD 20220322 ED-------------------------------------------------------------
        SOUSAI_TOKSK_CD = 14                    '相殺得意先コード
        '追加 ST--------------------------------------------------------------------------------
        TUKA_CD = 3                             '通貨コード
        '追加 ED--------------------------------------------------------------------------------
        BIKOU = 100                             '備考
        BIKOU2 = 100                            'NO     UPD 20200326
        BIKOU3 = 100                            'NO     UPD 20200326
        SHA_SIM_YMD = 8                         '支払月締日付    ADD 2020/11/07
        ''' <summary>
        ''' The FB bank, branch and account widths below are 4, 3 and 7 for the codes and number,
        ''' and 30 or 15 for the names.
        ''' </summary>
        FB_BANK_CD = 4                          'FB銀行コード
        FB_BANK_NM = 30                         'FB銀行名
        FB_BANK_KN = 15                         'FB銀行名KANA
        FB_SITEN_CD = 3                         'FB支店コード
        FB_SITEN_NM = 30                        'FB支店名
        FB_SITEN_KN = 15                        'FB支店名KANA
        FB_KOZA_NO = 7                          'FB口座番号
        FB_KOZA_KN = 30                         'FB口座名義KANA
    End Enum
#End Region

#Region "仕入先分類マスタ桁数"
    ''' <summary>
    ''' SIRSK_BNR_CD is 4 wide, matching the SIRSK_BNR_CD member of gbytSirsk.
    ''' </summary>
    Public Enum gbytSirskBnr As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_BNR_CD = 4                        '仕入先分類コード
        SIRSK_BNR_NM = 20                       '仕入先分類名
    End Enum
#End Region

#Region "仕入先マスタ（品単価）桁数"
    Public Enum gbytSirskHinTnk As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        HIN_CD = 14                             '品コード
    End Enum
#End Region

#Region "仕入先品番マスタ桁数"
    ''' <summary>
    ''' OUTHIN_CD is 20 wide, the same as in gbytTokskOuthinCd, which has the same shape keyed by
    ''' TOKSK_CD.
    ''' </summary>
    Public Enum gbytSirskOuthinCd As Integer
        KAISYA_CD = 4                           '会社コード
        SIRSK_CD = 14                           '仕入先コード
        HIN_CD = 14                             '品コード
        OUTHIN_CD = 20                          '仕入先品番
        HIN_NM = 40                             '品名
        HIN_NM2 = 40                            '品名2
    End Enum
#End Region

#Region "送付先マスタ桁数"
    ''' <summary>
    ''' Names are 40 wide and addresses 40 here, narrower than the 100 used in gbytToksk and
    ''' gbytNounyu.
    ''' </summary>
    Public Enum gbytSoufu As Integer
        KAISYA_CD = 4                           '会社コード
        SOUFU_CD = 14                           '送付先コード
        SOUFU_KM = 30                           '送付先名KANA
        SOUFU_NM1 = 40                          '送付先名1
        SOUFU_NM2 = 40                          '送付先名2
        KEISYO_NM = 4                           '敬称名
        SOUFU_RM = 20                           '送付先略名
        POST_NO = 8                             '郵便番号
        ADR1 = 40                               '住所1
        ADR2 = 40                               '住所2
        TELNO = 15                              '電話番号
        FAXNO = 15                              'FAX番号
        MAIL = 50                               'メールアドレス
        URL = 50                                'URL
    End Enum
#End Region

#Region "倉庫マスタ桁数"
    ''' <summary>
    ''' The address and phone widths of 40 and 15 match gbytSoufu.
    ''' </summary>
    Public Enum gbytSouko As Integer
        KAISYA_CD = 4                           '会社コード
        SOUKO_CD = 4                            '倉庫コード
        SOUKO_KM = 30                           '倉庫名KANA
        SOUKO_NM = 30                           '倉庫名
        SOUKO_RM = 10                           '倉庫略名
        POST_NO = 8                             '郵便番号
        ADR1 = 40                               '住所1
        ADR2 = 40                               '住所2
        TELNO = 15                              '電話番号
        FAXNO = 15                              'FAX番号
        MAIL = 50                               'メールアドレス
        SOUKO_BNR_CD = 4                        '倉庫分類コード
        JIGYOU_CD = 2                           '事業所コード
        EIG_TNT_CD = 4                          '営業担当コード
    End Enum
#End Region

#Region "倉庫分類マスタ桁数"
    ''' <summary>
    ''' SOUKO_BNR_NM is 10 wide, half the 20 used by the other classification names.
    ''' </summary>
    Public Enum gbytSoukoBnr As Integer
        KAISYA_CD = 4                           '会社コード
        SOUKO_BNR_CD = 4                        '倉庫分類コード
        SOUKO_BNR_NM = 10                       '倉庫分類名
    End Enum
#End Region

#Region "倉庫品マスタ桁数"
    ''' <summary>
    ''' The key widths are 4 for SOUKO_CD, 14 for HIN_CD and 12 for LOT_NO, the same as in the slip
    ''' detail enums.
    ''' </summary>
    Public Enum gbytSoukoHin As Integer
        KAISYA_CD = 4                           '会社コード
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        LOT_NO = 12                             'ロットNo
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        INOUT_YMD = 8                           '入出庫日付
        DEN_BNR_CD = 1                          '伝票区分コード
        DENKU_CD = 3                            '伝票種類コード
        LOT_IN_YMD = 8                          'ロット入庫日付
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
    End Enum
#End Region


#Region "３８　得意先マスタ（品単価）桁数"
    ''' <summary>
    ''' The item price key for a customer is TOKSK_CD plus HIN_CD, both 14 wide.
    ''' </summary>
    Public Enum gbytTokskHinTnk As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        HIN_CD = 14                             '品コード
    End Enum
#End Region

#Region "３９　得意先納入先マスタ（品数量単価）桁数"
    ''' <summary>
    ''' The key adds NOUNYU_CD to TOKSK_CD and HIN_CD, each 14 wide.
    ''' </summary>
    Public Enum gbytTNHinSurTnk As Integer
        KAISYA_CD = 4                           '会社コード
        'UPD 20220518 ST-------------------------------------------------------------
        TOKSK_CD = 14                           '得意先コード
        'UPD 20220518 ED-------------------------------------------------------------
        NOUNYU_CD = 14                          '納入先コード
        HIN_CD = 14                             '品コード
    End Enum
#End Region

#Region "４０　単位マスタ桁数"
    ''' <summary>
    ''' TANI_NM is 4 wide, the same as every TANI_NM and JUR_TANI_NM member.
    ''' </summary>
    Public Enum gbytTani As Integer
        KAISYA_CD = 4                           '会社コード
        TANI_CD = 3                             '単位コード
        TANI_NM = 4                             '単位名
    End Enum
#End Region

#Region "４２　担当者マスタ桁数"
    ''' <summary>
    ''' TAN_CD is 4 wide, matching the TAN_CD members of the header enums and gbytKengen.
    ''' </summary>
    Public Enum gbytTanto As Integer
        KAISYA_CD = 4                           '会社コード
        TAN_CD = 4                              '担当者コード
        TAN_NM = 20                             '担当者名
        TAN_RM = 10                             '担当者略名
        ALPHA_NM = 40                           '英文名
        GAZO_FILE_NM = 40                       '画像FILE名
        BUKA_CD = 4                             '部課コード
        PASS = 8                                'Pass
        MAIL = 50                               'メールアドレス     追加 2015/05/18
        MAIL_ACCOUNT = 50
        MAIL_PASS = 100


    End Enum
#End Region

#Region "４３　摘要マスタ桁数"
    ''' <summary>
    ''' TEKI_CD, TEKI_NM1 and TEKI_NM2 at 7, 20 and 20 are copied into each header enum with the
    ''' same widths.
    ''' </summary>
    Public Enum gbytTekiyou As Integer
        KAISYA_CD = 4                           '会社コード
        TEKI_CD = 7                             '摘要コード
        TEKI_NM1 = 20                           '摘要名1
        TEKI_NM2 = 20                           '摘要名2
    End Enum
#End Region

#Region "４４　地区マスタ桁数"
    ''' <summary>
    ''' TIKU_CD is 4 wide, matching TIKU_CD in the header and partner enums.
    ''' </summary>
    Public Enum gbytTiku As Integer
        KAISYA_CD = 4                           '会社コード
        TIKU_CD = 4                             '地区コード
        TIKU_NM = 10                            '地区名
    End Enum
#End Region

#Region "４５　得意先マスタ桁数"
    ''' <summary>
    ''' This enum carries more members than any other width enum here; it holds the customer-side
    ''' counterparts of several gbytSirsk members, such as SOUSAI_SIRSK_CD against SOUSAI_TOKSK_CD.
    ''' </summary>
    Public Enum gbytToksk As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        TOKSK_KM = 100                          '得意先名KANA
        TOKSK_NM1 = 100                         '得意先名1
        TOKSK_NM2 = 100                         '得意先名2
        KEISYO_NM = 4                           '敬称名
        TOKSK_RM = 20                           '得意先略名
        'UPD 20220322 ST-------------------------------------------------------------
        YAYOI_HJO = 24                          '部課　部門
        BUGYO_TORISK = 13                       '部課　部門
        DAIJIN_HJO = 4                          '部課　部門
        'UPD 20220322 ED-------------------------------------------------------------
        TIKU_CD = 4                             '地区コード
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        MAIL = 50                               'メールアドレス　 追加 20150219
        URL = 50                                'URL 追加 20150219
        GOTANTOU = 100                          '御担当
        KAISYU_CD_TUDO = 4                      '回収条件コード_都度
        KAISYU_CD1 = 4                          '回収条件コード1
        KAISYU_CD2 = 4                          '回収条件コード2
        KAISYU_CD3 = 4                          '回収条件コード3
        CHUKET_MD = 4                           '締日__中間
        CHUKET_KAISYU_CD = 4                    '回収条件コード_中間
        HONKET_MD = 4                           '締日__本決算
        HONKET_KAISYU_CD = 4                    '回収条件コード_本決算
        UNSOU_CD = 14                           '運送会社コード
        SOUFU_CD = 14                           '送付先コード
        TOKSK_KBN1 = 1                          '得意先区分1
        TOKSK_KBN2 = 1                          '得意先区分2
        TOKSK_KBN3 = 1                          '得意先区分3
        TOKSK_KBN4 = 1                          '得意先区分4
        TOKSK_KBN5 = 1                          '得意先区分5
        JIGYOU_CD = 2                           '事業所コード
        EIG_TNT_CD = 4                          '営業担当コード
        TOKSK_BNR_CD = 4                        '得意先分類コード
        SEIQ_CD = 14                            '請求先コード
        'UPD 20220322 ST-------------------------------------------------------------
        NYUKIN_GRP_KBN = 10                     '入金区分
        KOZA_CD = 7                             '口座コード
        'UPD 20220322 ED-------------------------------------------------------------
        SOUSAI_SIRSK_CD = 14                    '相殺仕入先コード
        ''' <summary>
        ''' IRAININ_NM is 48 wide. The JIDO_ bank block uses 4, 3 and 7 for the codes and number,
        ''' like gbytKoza.
        ''' </summary>
        IRAININ_NM = 48                         '依頼人名
        JIDO_BANK_CD = 4                        '自動引落銀行コード
        JIDO_BANK_NM = 15                       '自動引落銀行名
        JIDO_SITEN_CD = 3                       '自動引落支店コード
        JIDO_SITEN_NM = 15                      '自動引落支店名
        JIDO_KOZA_NO = 7                        '自動引落口座番号
        JIDO_MEIGI = 30                         '自動引落名義人
        YSN_T_DAY = 8                           '請求毎月体系日
        YSN_R_DAY = 8                           '請求毎月換算日
        '追加********************************
        TUKA_CD = 3                            '通貨コード
        BIKOU = 100                             '備考
        BIKOU2 = 100                            'NO     UPD 20200326
        BIKOU3 = 100                            'NO     UPD 20200326
        SEIQ_SIM_YMD = 8                           '請求時月締日付    ADD 2020/11/07
        '*************************************
    End Enum
#End Region

#Region "得意先分類マスタ桁数"
    ''' <summary>
    ''' TOKSK_BNR_CD is 4 wide, matching gbytToksk.TOKSK_BNR_CD.
    ''' </summary>
    Public Enum gbytTokskBnr As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_BNR_CD = 4                        '得意先分類コード
        TOKSK_BNR_NM = 20                       '得意先分類名
    End Enum
#End Region

#Region "４６　得意先品番マスタ桁数"
    Public Enum gbytTokskOuthinCd As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        HIN_CD = 14                             '品コード
        OUTHIN_CD = 20                          '得意先品番
        HIN_NM = 40                             '品名
        HIN_NM2 = 40                            '品名2
    End Enum
#End Region

#Region "４８　通貨マスタ桁数"
    ''' <summary>
    ''' TUKA_CD is 3 wide here and in every enum that carries it.
    ''' </summary>
    Public Enum gbytTuka As Integer
        KAISYA_CD = 4                           '会社コード
        TUKA_CD = 3                             '通貨コード
        TUKA_NM = 10                            '通貨名
        TUKA_KIGO = 4                           '通貨記号
    End Enum
#End Region

#Region "４９　運送会社マスタ桁数"
    ''' <summary>
    ''' UNSOU_CD is 14 wide, the same as in gbytChokuso, gbytNounyu, gbytToksk and gbytUriHd.
    ''' </summary>
    Public Enum gbytUnsou As Integer
        KAISYA_CD = 4                           '会社コード
        UNSOU_CD = 14                           '運送会社コード
        UNSOU_NM = 20                           '運送会社名
    End Enum
#End Region

#Region "５１　売上伝票マスタ（ヘッダー）桁数"
    ''' <summary>
    ''' Adds HAIT_YMD, UNSOU_CD and SOUFU_CD to the fields it shares with gbytJyuHd.
    ''' </summary>
    Public Enum gbytUriHd As Integer
        KAISYA_CD = 4                           '会社コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        HAIT_YMD = 8                            '配達日付
        NOUKI_YMD = 8                           '納期日付
        TIKU_CD = 4                             '地区コード
        TOKSK_CD = 14                           '得意先コード
        TOKSK_NM1 = 100                         '得意先名1
        TOKSK_NM2 = 100                         '得意先名2
        UNSOU_CD = 14                           '運送会社コード
        SOUFU_CD = 14                           '送付先コード
        GOTANTOU = 100                          '御担当
        JYU_NO = 9                              '受注番号
        TOKSK_TNO = 60                          '得意先/仕入先注文番号
        TAN_CD = 4                              '担当者コード
        BUKA_CD = 4                             '部課コード
        JIGYOU_CD = 2                           '事業所コード
        PROJ_CD = 7                             'プロジェクトコード
        KENMEI = 40                             '件名
        NOUNYU_CD = 14                          '納入先コード
        NOUNYU_NM1 = 100                        '納入先名1
        NOUNYU_NM2 = 100                        '納入先名2
        POST_NO = 8                             '郵便番号
        ADR1 = 100                              '住所1
        ADR2 = 100                              '住所2
        ADR3 = 100                              '住所3
        ADR4 = 100                              '住所4
        TELNO = 20                              '電話番号
        FAXNO = 20                              'FAX番号
        NOUNYU_GOTANTOU = 100                   '納入先御担当
        SIME_YMD = 8                            '伝票締日付　20170613 Add
        TEKI_CD = 7                             '摘要コード　20170613 Add
        TEKI_NM1 = 20                           '摘要名1　20170613 Add
        TEKI_NM2 = 20                           '摘要名2　20170613 Add
        '追加 ST--------------------------------------------------------------------------------
        TUKA_CD = 3                             '通貨コード
        SHIP_VIA = 20                           '出荷方法
        VESSEL_NAME_TITLE = 20                  '船名(title)
        VESSEL_NAME = 20                        '船名
        MEMO = 200                              'メモ
        KESI_YMD = 8                            '消去日付       追加 2015/02/15
        '追加 ED--------------------------------------------------------------------------------
    End Enum
#End Region

#Region "５２　売上伝票マスタ（明細）桁数"
    ''' <summary>
    ''' SIRSK_CD and KESI_YMD are the two members that set this detail apart from gbytPrdBd and
    ''' gbytNyusyuBd.
    ''' </summary>
    Public Enum gbytUriBd As Integer
        KAISYA_CD = 4                           '会社コード
        DENKU_CD = 3                            '伝票種類コード
        JYU_NO = 9                              '受注番号
        SOUKO_CD = 4                            '倉庫コード
        HIN_CD = 14                             '品コード
        LOT_NO = 12                             'ロットNo
        HIN_NM1 = 40                            '品名1
        KIKAKU = 40                             '規格
        HIN_SYU_CD = 3                          '品種区分コード
        KAZEI_CD = 3                            '課税区分コード
        TANI_NM = 4                             '単位名
        NOUKI_YMD = 8                           '納期日付
        BIKOU = 20                              '備考
        BIKOU2 = 20                             'NO
        SIRSK_CD = 14                           '仕入先コード       追加 2015/01/09
        KESI_YMD = 8                            '消去日付           追加 2015/02/15
    End Enum
#End Region

#Region "５３　売上入金伝票マスタ桁数"
    ''' <summary>
    ''' Same shape as gbytSirsha, with TOKSK_CD in place of SIRSK_CD.
    ''' </summary>
    Public Enum gbytUrinyukn As Integer
        KAISYA_CD = 4                           '会社コード
        TOKSK_CD = 14                           '得意先コード
        SETL_YMD = 8                            '清算日付
        MON_SIMYMD = 8                          '月締日付
        DEN_YMD = 8                             '伝票日付
        JIGYOU_CD = 2                           '事業所コード
        DEN_BNR_CD = 1                          '伝票区分コード
        DENKU_CD = 3                            '伝票種類コード
    End Enum
#End Region

#Region "５７　拡張用科目マスタ桁数"
    ''' <summary>
    ''' gbytYayoi is the only width enum here without a KAISYA_CD member. YAYOI_CD and FUKUROU_CD
    ''' are 20 wide.
    ''' </summary>
    Public Enum gbytYayoi As Integer
        TOKSK_CD = 14                           '得意先コード
        SIRSK_CD = 14                           '仕入先コード
        HIN_CD = 14                             '品コード
        TAN_CD = 3                              '担当者コード
        SOUKO_CD = 4                            '倉庫コード
        NOUNYU_CD = 4                           '納入先コード
        YAYOI_CD = 20                           '弥生科目コード
        FUKUROU_CD = 20                         '福朗科目コード
    End Enum
#End Region

#Region "DB項目の値の列挙体"

    '-----------------------------------------------------------------
    'マスタ　及び 伝票テーブル　各項目の値の意味を定義
    '-----------------------------------------------------------------
    Public Enum genmAkakuroTenkiKbn As Integer
        ''' <summary>
        ''' From here on the enum values are stored codes, not widths. A new field or variable of an
        ''' enum type starts at 0, so for enums with a 0 member such as Nasi, Mi or NotNeed, an
        ''' unset value reads as that member.
        ''' </summary>
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Values run from 0 to 3; None at 0 is also what an unset variable holds.
    ''' </summary>
    Public Enum genmBubyoIToriskKbn As Integer
        None = 0
        Toksk = 1
        Sirsk = 2
        JyuToksk = 3
    End Enum

    Public Enum genmCalcLastSirTnk As Integer
        InpTnk = 0
        CalcTnk = 1
    End Enum

    ''' <summary>
    ''' The three levels are ordered 0, 1, 2, so a comparison such as &gt;= Warning takes in Err as
    ''' well.
    ''' </summary>
    Public Enum genmCheck3Type As Integer
        Nasi = 0
        Warning = 1
        Err = 2
    End Enum

    Public Enum genmChuPrnFL As Integer
        Nasi = 0
        Common = 1
    End Enum

    ''' <summary>
    ''' FTP is 0, so an unset protocol value reads as FTP.
    ''' </summary>
    Public Enum genmDownloadProtocol As Integer
        FTP = 0
        HTTP = 1
    End Enum

    Public Enum genmFbFl As Integer
        Sinai = 0
        Suru = 1
    End Enum

    Public Enum genmFbFuriHouFl As Integer
        Densin = 0
        Bunsyo = 1
    End Enum

    Public Enum genmFbNyukinFormat As Integer
        nyusyu = 0
        nyufuri = 1
    End Enum

    Public Enum genmFbNyukinSearch As Integer
        irainin = 0
        koza = 1
    End Enum

    ''' <summary>
    ''' The three values 0, 1 and 2 have no member above Tako, so a stored 3 would have no name.
    ''' </summary>
    Public Enum genmFbTakoFl As Integer
        DokoDoten = 0
        DokoTaten = 1
        Tako = 2
    End Enum

    Public Enum genmFbTesuryoFl As Integer
        Jido = 0
        Kotei = 1
    End Enum

    ''' <summary>
    ''' The values are the signs themselves: Plus is 1, Minus is -1 and Nasi is 0, so a value
    ''' converted to Integer is already +1, -1 or 0. genmKasanFugo uses the same three numbers.
    ''' </summary>
    Public Enum genmFugoHenkan As Integer
        Nasi = 0
        Plus = 1
        Minus = -1
    End Enum

    ''' <summary>
    ''' Values are 0 to 2, with Nasi at 0.
    ''' </summary>
    Public Enum genmGaiJyuPrnFl As Integer
        Nasi = 0
        OrderConfirmation = 1
        ProformaInvoice = 2
    End Enum

    Public Enum genmGaikokuFl As Integer
        Uti = 0
        Soto = 1
    End Enum

    ''' <summary>
    ''' None at 0 is kept apart from the three kinds, 1 to 3.
    ''' </summary>
    Public Enum genmGenKakeFl As Integer
        None = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

    ''' <summary>
    ''' Values are not consecutive: 0, 1, 12, 13 and 21. A range check of 0 to 4 would reject valid
    ''' codes. genmTanaHou uses the same five numbers and adds ZaikoTnk at 3.
    ''' </summary>
    Public Enum genmGenkaHou As Integer
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 12
        MonthAvg = 13
        Lot = 21
    End Enum

    ''' <summary>
    ''' No member is 0, so an unset variable of this type holds a value with no name. Checks like
    ''' [Enum].IsDefined return False for it.
    ''' </summary>
    Public Enum genmGyomuFl As Integer
        Uri = 1
        Nyukn = 2
        Sir = 3
        Sha = 4
        Zaiko = 5
    End Enum

    ''' <summary>
    ''' Nasi is 0; Over and Ritu follow at 1 and 2.
    ''' </summary>
    Public Enum genmHaibunHouFl As Integer
        Nasi = 0
        Over = 1
        Ritu = 2
    End Enum

    ''' <summary>
    ''' Values are 1, 2, 3 and 9 with no 0, so an unset value has no name, and 4 to 8 are not
    ''' defined.
    ''' </summary>
    Public Enum genmHinSyuBnr As Integer
        Zaiko = 1
        Hattyu = 2
        Seisan = 3
        Sonota = 9
    End Enum

    Public Enum genmHaifuSumiFl As Integer
        Mi = 0
        Sumi = 1
    End Enum

    Public Enum genmHinSyuSiyo As Integer
        SiyoOff = 0
        SiyoOn = 1
    End Enum

    ''' <summary>
    ''' Sittyu at 0 and Mitumori at 1 have the same numbers in genmMitState, but Hattyu at 2 exists
    ''' only here.
    ''' </summary>
    Public Enum genmHtuState As Integer
        Sittyu = 0
        Mitumori = 1
        Hattyu = 2
    End Enum

    Public Enum genmHukbn As Integer
        Common = 0
        Karibarai = 1
        Kariuke = 2
    End Enum

    Public Enum genmInpTanKbn As Integer
        Master = 0
        Login = 1
    End Enum

    Public Enum genmJurHissuFl As Integer
        NotNeed = 0
        Need = 1
    End Enum

    Public Enum genmJyuRelayFl As Integer
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Taisyogai is 9, not 2, so a test such as &lt; 2 for the first two states leaves it out.
    ''' </summary>
    Public Enum genmJyuSumiFl As Integer
        MitumoriZan = 0
        JyutyuZumi = 1
        Taisyogai = 9
    End Enum

    ''' <summary>
    ''' Values run from 0 to 4 with Nasi at 0.
    ''' </summary>
    Public Enum genmKaikeiSoft As Integer
        Nasi = 0
        Yayoi = 1
        NEC_AIDEE = 2
        Bugyo_i = 3
        Daijin = 4
    End Enum

    ''' <summary>
    ''' Values are 0 to 5, with Nasi at 0 for an unset value.
    ''' </summary>
    Public Enum genmKaisyuSyuFl As Integer
        Nasi = 0
        Furikomi = 1
        Genkin = 2
        Tegata = 3
        Kogitte = 4
        Koufuri = 5
    End Enum

    Public Enum genmKakerituYouhi As Integer
        NotNeed = 0
        Need = 1
    End Enum

    ''' <summary>
    ''' Same numbers as genmFugoHenkan: 1, -1 and 0 are the sign values.
    ''' </summary>
    Public Enum genmKasanFugo As Integer
        Nasi = 0
        Plus = 1
        Minus = -1
    End Enum

    Public Enum genmKeijoFl As Integer
        Mi = 0
        Sumi = 1
    End Enum

    ''' <summary>
    ''' Itibu is 1 and All is 2 here, while genmNyuukaFl and genmSyukkaFl put All at 1 and Itibu at
    ''' 2. Converting a value between these types by number therefore swaps the names.
    ''' </summary>
    Public Enum genmKesiFl As Integer
        Mi = 0
        Itibu = 1
        All = 2
    End Enum

    ''' <summary>
    ''' Over is 0, so an unset value reads as Over, not Zengaku.
    ''' </summary>
    Public Enum genmKijynWake As Integer
        Over = 0
        Zengaku = 1
    End Enum

    ''' <summary>
    ''' Down, Up and UpDown take 0, 1 and 2, as in genmTaxHsuFl, while Up_2dan and UpDown_2dan sit
    ''' at 11 and 12. A range check of 0 to 2 would reject the last two.
    ''' </summary>
    Public Enum genmKngHsuFl As Integer
        Down = 0
        Up = 1
        UpDown = 2
        Up_2dan = 11
        UpDown_2dan = 12
    End Enum

    Public Enum genmKnskInitJigyou As Integer
        Nasi = 0
        LoginJigyou = 1
    End Enum

    ''' <summary>
    ''' The Nasi, TanJigyou and Sirsk values 0, 1 and 2 match genmKnskInitSirHin, and the
    ''' genmKnskInitUri enums use the same numbers with Toksk at 2.
    ''' </summary>
    Public Enum genmKnskInitSirChokuso As Integer
        Nasi = 0
        TanJigyou = 1
        Sirsk = 2
    End Enum

    Public Enum genmKnskInitSirHin As Integer
        Nasi = 0
        TanJigyou = 1
        Sirsk = 2
    End Enum

    Public Enum genmKnskInitUriHin As Integer
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum

    Public Enum genmKnskInitUriNounyu As Integer
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum

    ''' <summary>
    ''' Nasi is 0, and the two item kinds follow at 1 and 2.
    ''' </summary>
    Public Enum genmKouseiFl As Integer
        Nasi = 0
        KanseiHin = 1
        SetHin = 2
    End Enum

    ''' <summary>
    ''' Futu is 1 and Toza is 2 with no 0, so an unset account-type value has no name.
    ''' </summary>
    Public Enum genmKozaSyu As Integer
        Futu = 1
        Toza = 2
    End Enum

    Public Enum genmKyokaKbn As Integer
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Values are 1, 3 and 4 with no 2; Cur (0) marks the current data, which is no log row. A new
    ''' member must not take a number already in use.
    ''' </summary>
    Public Enum genmLogKbn As Integer
        Cur = 0
        Insert = 1
        Update = 3
        Delete = 4
    End Enum

    ''' <summary>
    ''' Normal is 0, so an unset flag reads as Normal.
    ''' </summary>
    Public Enum genmLotFl As Integer
        Normal = 0
        Lot = 1
    End Enum

    Public Enum genmMailKbn As Integer
        Syanai = 0
        Toksk = 1
        Sirsk = 2
    End Enum

    ''' <summary>
    ''' StartTLS is 0, so an unset value selects it.
    ''' </summary>
    Public Enum genmMailSecurity As Integer
        StartTLS = 0
        SSL = 1
    End Enum

    Public Enum genmMiharaiOption As Integer
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Taisyogai is 9, as in genmJyuSumiFl, leaving 2 to 8 undefined.
    ''' </summary>
    Public Enum genmMitLossFl As Integer
        NotSittyu = 0
        Sittyu = 1
        Taisyogai = 9
    End Enum

    Public Enum genmMitPrnFl As Integer
        Nasi = 0
        Common = 1
    End Enum

    ''' <summary>
    ''' Declared out of numeric order, with KariMitumori at 10, Mitumori at 1 and Sittyu at 0.
    ''' Ordering or range tests on these values follow the numbers, not the declaration order.
    ''' </summary>
    Public Enum genmMitState As Integer
        KariMitumori = 10
        Mitumori = 1
        Sittyu = 0
    End Enum

    Public Enum genmNhnPrnFl As Integer
        Nasi = 0
        Common = 1
    End Enum

    ''' <summary>
    ''' Values 0 to 2 in lower-case names, with none at 0.
    ''' </summary>
    Public Enum genmNyuImportFl As Integer
        none = 0
        den_import = 1
        fb_import = 2
    End Enum

    Public Enum genmNyuShaDenSyuFl As Integer
        Normal = 0
        Maeuke = 1
        MaeFuri = 2
    End Enum

    ''' <summary>
    ''' All is 1 and Itibu is 2, the reverse of genmKesiFl.
    ''' </summary>
    Public Enum genmNyuukaFl As Integer
        Mi = 0
        All = 1
        Itibu = 2
    End Enum

    Public Enum genmOyaFl As Integer
        Ko = 0
        Oya = 1
    End Enum

    ''' <summary>
    ''' Values 0 to 2 step through Mi, Start and Finish in increasing order.
    ''' </summary>
    Public Enum genmPrdState As Integer
        Mi = 0
        Start = 1
        Finish = 2
    End Enum

    Public Enum genmRirekiKbn As Integer
        No = 0
        Yes = 1
    End Enum

    ''' <summary>
    ''' Values 1 to 4 with no 0, so an unset value has no name.
    ''' </summary>
    Public Enum genmSaibanHou As Integer
        Nyuryoku = 1
        Tuki = 2
        Nen = 3
        EikyuRenban = 4
    End Enum

    Public Enum genmSeiqFl As Integer
        Mi = 0
        Sumi = 1
    End Enum

    Public Enum genmSekPrnFl As Integer
        Nasi = 0
        Common = 1
    End Enum

    Public Enum genmShaFl As Integer
        Mi = 0
        Sumi = 1
    End Enum

    ''' <summary>
    ''' Tuki is 0, so an unset closing type reads as Tuki.
    ''' </summary>
    Public Enum genmSimeType As Integer
        Tuki = 0
        Syu = 1
        Tudo = 2
    End Enum

    ''' <summary>
    ''' Normal is 0, and the two cost kinds are 1 and 2.
    ''' </summary>
    Public Enum genmSirDenTypeFl As Integer
        Normal = 0
        ImportCost = 1
        ExportCost = 2
    End Enum

    Public Enum genmSirhinTankaKbn As Integer
        NoUse = 0
        SirHin = 1
    End Enum

    Public Enum genmSirskSyubetu As Integer
        Common = 0
        Jisya = 1
    End Enum

    ''' <summary>
    ''' HyojunUri is 0 here and in genmTokskTkaSyurui, but the numbers above 0 name different things
    ''' in the two enums.
    ''' </summary>
    Public Enum genmSirskTkaSyurui As Integer
        HyojunUri = 0
        HyojunSir = 1
        HyojunGenka = 2
    End Enum

    Public Enum genmSiwakeBmn As Integer
        Nasi = 0
        Ari = 1
    End Enum

    Public Enum genmSiwakeFl As Integer
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Shares 0 and 1 with genmHinSyuSiyo and adds SiyoTeisi at 2, which that enum does not define.
    ''' </summary>
    Public Enum genmSiyoKbn As Integer
        SiyoOff = 0
        SiyoOn = 1
        SiyoTeisi = 2
    End Enum

    Public Enum genmSoukoKbn As Integer
        ZaikoNotNeed = 0
        Jisya = 1
        Azuke = 2
        Ido = 3
    End Enum

    Public Enum genmSyukkaFl As Integer
        Mi = 0
        All = 1
        Itibu = 2
    End Enum

    ''' <summary>
    ''' Shares 0, 1, 12, 13 and 21 with genmGenkaHou and adds ZaikoTnk at 3. A value of 3 converted
    ''' to genmGenkaHou has no name.
    ''' </summary>
    Public Enum genmTanaHou As Integer
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 12
        MonthAvg = 13
        Lot = 21
        ZaikoTnk = 3
    End Enum

    ''' <summary>
    ''' Values run from 0 to 3 with Nasi at 0.
    ''' </summary>
    Public Enum genmTanaSurKbn As Integer
        Nasi = 0
        Sur = 1
        Jur = 2
        Nagasa = 3
    End Enum

    Public Enum genmTankaUpdFl As Integer
        Nasi = 0
        Kousin = 1
    End Enum

    ''' <summary>
    ''' Toksk is 0, so an unset target reads as Toksk rather than as no target.
    ''' </summary>
    Public Enum genmTargetFl As Integer
        Toksk = 0
        Sirsk = 1
        Tan = 2
        Hin = 3
        Souko = 4
        Nounyu = 5
    End Enum

    ''' <summary>
    ''' Same three numbers as the first three members of genmKngHsuFl.
    ''' </summary>
    Public Enum genmTaxHsuFl As Integer
        Down = 0
        Up = 1
        UpDown = 2
    End Enum

    ''' <summary>
    ''' DenMeisaiSoto at 3 and Nasi at 9 match genmZeiKeisan, but 0 to 2 differ. DenSoto is 1 and
    ''' DenUti is 2 here, while genmZeiKeisan has DenpyoUti at 1 and DenpyoSoto at 2, so converting
    ''' by number swaps the inner and outer kinds.
    ''' </summary>
    Public Enum genmTaxProcFl As Integer
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        DenMeisaiSoto = 3
        Nasi = 9
    End Enum

    ''' <summary>
    ''' Henko is 2, after Mi at 0 and Sumi at 1.
    ''' </summary>
    Public Enum genmTensoFl As Integer
        Mi = 0
        Sumi = 1
        Henko = 2
    End Enum

    Public Enum genmTesuuryoFl As Integer
        Touhou = 0
        Senpou = 1
    End Enum

    ''' <summary>
    ''' NoUse is 0, with the two price kinds at 1 and 2.
    ''' </summary>
    Public Enum genmTokhinTankaKbn As Integer
        NoUse = 0
        TokHin = 1
        TokNouHin = 2
    End Enum

    Public Enum genmTokskSyubetu As Integer
        Common = 0
        Jisya = 1
    End Enum

    Public Enum genmTokskTkaSyurui As Integer
        HyojunUri = 0
        UriTka1 = 1
        UriTka2 = 2
        UriTka3 = 3
        UriTka4 = 4
    End Enum

    ''' <summary>
    ''' None is 0, and the three cost kinds take 1 to 3.
    ''' </summary>
    Public Enum genmTradeCostFl As Integer
        None = 0
        Kanzei = 1
        Syokeihi = 2
        Sonota = 3
    End Enum

    ''' <summary>
    ''' Both is 3, which equals Kasi plus Kari (1 + 2), so the values could be combined as bits. The
    ''' enum carries no Flags attribute, so ToString of 3 gives Both, not a list.
    ''' </summary>
    Public Enum genmUtiwakeFl As Integer
        Nasi = 0
        Kasi = 1
        Kari = 2
        Both = 3
    End Enum

    ''' <summary>
    ''' All at 2 follows the two real states, so it can be passed where a filter covers both;
    ''' genmWRStatus and genmWRRiyoKbn use the same layout.
    ''' </summary>
    Public Enum genmWRKokaiKbn As Integer
        Hikokai = 0
        Kokai = 1
        All = 2
    End Enum

    ''' <summary>
    ''' All is 3 here, not 2, because three states come before it.
    ''' </summary>
    Public Enum genmWRRenkeiKbn As Integer
        Mi = 0
        Sumi = 1
        Nasi = 2
        All = 3
    End Enum

    Public Enum genmWRRiyoKbn As Integer
        Teisi = 0
        Riyou = 1
        All = 2
    End Enum

    Public Enum genmWRStatus As Integer
        Muko = 0
        Yuko = 1
        All = 2
    End Enum

    ''' <summary>
    ''' Values are 0, 1 and 9, leaving 2 to 8 undefined.
    ''' </summary>
    Public Enum genmWRUserRoleKbn As Integer
        Toksk = 0
        Keiyakusya = 1
        Lornefen = 9
    End Enum

    Public Enum genmWebReportOption As Integer
        Nasi = 0
        Ari = 1
    End Enum

    Public Enum genmYukoZaikoKbn As Integer
        No = 0
        Yes = 1
    End Enum

    ''' <summary>
    ''' DenYmd is 0, so an unset setting reads as DenYmd.
    ''' </summary>
    Public Enum genmZaikoKjn As Integer
        DenYmd = 0
        HaitYmd = 1
    End Enum

    Public Enum genmZaikoYouhi As Integer
        NotNeed = 0
        Need = 1
    End Enum

    ''' <summary>
    ''' Ikkatu is 0, the value an unset field holds; Nasi at 9 leaves 4 to 8 undefined. See
    ''' genmTaxProcFl for how 1 and 2 differ.
    ''' </summary>
    Public Enum genmZeiKeisan As Integer
        Ikkatu = 0
        DenpyoUti = 1
        DenpyoSoto = 2
        DenMeisaiSoto = 3
        Nasi = 9
    End Enum

    ''' <summary>
    ''' Common is 0, so an unset rate class reads as Common.
    ''' </summary>
    Public Enum genmZeiRitKbn As Integer
        Common = 0
        Keigen = 1
    End Enum

    Public Enum genmZeiSansyutu As Integer
        Denpyo = 0
        Gyou = 1
    End Enum

    ''' <summary>
    ''' Values are 1 to 4 and 9 with no 0, so an unset value has no name.
    ''' </summary>
    Public Enum genmZeibun As Integer
        Uri = 1
        Sir = 2
        YukaSyoken = 3
        Kasidaore = 4
        Sonota = 9
    End Enum

    ''' <summary>
    ''' NrmLine is 0, so an unset line reads as a normal line, not a tax line.
    ''' </summary>
    Public Enum genmZeidenFl As Integer
        NrmLine = 0
        ZeiLine = 1
    End Enum
#End Region

End Module
