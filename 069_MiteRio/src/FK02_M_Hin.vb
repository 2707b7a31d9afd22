' Defines record structures that each hold one row of a master table (items, descriptions, bank
' accounts, staff, warehouses, classifications, offices, departments, currencies), plus enums for
' lookup modes and filter parameters. Each structure has an Initialize method that puts the record
' into a blank state. This matters because a freshly declared structure leaves its String fields
' as Nothing. After Initialize, callers can compare or concatenate those fields without null
' checks. Option Strict Off permits the implicit conversions, such as assigning 0 to fields whose
' types are not shown here.
Option Strict Off
Option Explicit On

Partial Public Module FK02
    Partial Public Structure gtypHin_Rec

        ''' <summary>
        ''' Resets the item record before it is reused or filled from a row. Code and name fields
        ''' become empty strings, and quantities and prices become 0. The flag fields LOT_FL,
        ''' KOUSEI_FL, TANA_HOU and GENKA_HOU get named enum members rather than 0, so their blank
        ''' value depends on those members' definitions.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            HIN_KM = ""
            HIN_NM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            MEKAHIN = ""
            JIGYOU_CD = ""
            SOUKO_CD = ""
            ' LOT_FL, KOUSEI_FL, TANA_HOU and GENKA_HOU start from explicit members of the shared
            ' definitions, not from the enum's numeric zero.
            LOT_FL = FKDef.genmLotFl.Normal
            HIN_BNR_CD1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_CD4 = ""
            HIN_BNR_CD5 = ""
            HIN_BNR_CD6 = ""
            TUKA_CD = ""
            SYOKEIHI_FL = 0
            BUGYO_KARI_KMK = ""
            BUGYO_KARI_HJO_FL = 0
            BUGYO_KARI_HJO = ""
            YAYOI_KARI_KMK = ""
            YAYOI_KARI_HJO_FL = 0
            YAYOI_KARI_HJO = ""
            ZAIKO_YOUHI = 0
            KAKERITU_YOUHI = 0
            HIN_SYU_CD_HTU = ""
            HIN_SYU_CD_SIR = ""
            HIN_SYU_CD_JYU = ""
            HIN_SYU_CD_URI = ""
            HIN_SYU_CD_NSK = ""
            HIN_SYU_CD_PRD = ""
            HIN_SYU_CD_AZK = ""
            KOUSEI_FL = FKDef.genmKouseiFl.Nasi
            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""
            KAZEI_URICD = ""
            KAZEI_SIRCD = ""
            TANA_HOU = FKDef.genmTanaHou.StandardCost
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            ' The price fields come in _NUKI/_KOMI pairs for each price kind. Both halves of each
            ' pair are zeroed, so no stale value survives in either one.
            HGEN_TNK_NUKI = 0
            HGEN_JUR_TNK_NUKI = 0
            HSIR_JUR_TNK_NUKI = 0
            HSIR_JUR_TNK_KOMI = 0
            HURI_JUR_TNK_NUKI = 0
            HURI_JUR_TNK_KOMI = 0
            URI_JUR_TNK1_NUKI = 0
            URI_JUR_TNK1_KOMI = 0
            URI_JUR_TNK2_NUKI = 0
            URI_JUR_TNK2_KOMI = 0
            URI_JUR_TNK3_NUKI = 0
            URI_JUR_TNK3_KOMI = 0
            URI_JUR_TNK4_NUKI = 0
            URI_JUR_TNK4_KOMI = 0
            HSIR_TNK_NUKI = 0
            HSIR_TNK_KOMI = 0
            HURI_TNK_NUKI = 0
            HURI_TNK_KOMI = 0
            HURI_CASE_TNK_NUKI = 0
            HURI_CASE_TNK_KOMI = 0
            URI_TNK1_NUKI = 0
            URI_TNK1_KOMI = 0
            URI_TNK2_NUKI = 0
            URI_TNK2_KOMI = 0
            URI_TNK3_NUKI = 0
            URI_TNK3_KOMI = 0
            URI_TNK4_NUKI = 0
            URI_TNK4_KOMI = 0
            URI_CASE_TNK1_NUKI = 0
            URI_CASE_TNK1_KOMI = 0
            URI_CASE_TNK2_NUKI = 0
            URI_CASE_TNK2_KOMI = 0
            URI_CASE_TNK3_NUKI = 0
            URI_CASE_TNK3_KOMI = 0
            URI_CASE_TNK4_NUKI = 0
            URI_CASE_TNK4_KOMI = 0
            ZAIKO_TNK_NUKI = 0
            ZAIKO_TNK_KOMI = 0
            ZAIKO_CASE_TNK_NUKI = 0
            ZAIKO_CASE_TNK_KOMI = 0
            ZAIKO_JUR_TNK_NUKI = 0
            ZAIKO_JUR_TNK_KOMI = 0
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            HATU_LOTTO = 0
            LEAD_TIME = 0
            ' The three price flags start as "P" rather than empty. A blank record therefore
            ' already carries that flag value until a loaded row overwrites it.
            TANKA_FL = "P"
            G_TANKA_FL = "P"
            ZAI_TANKA_FL = "P"
            HIRI_SUR = 0
            TANI_JUR = 0
            JUR_TANI_NM = ""
            CASE_TANI_NM = ""
            KNG_HSU_FL = 0
            SIYO_KBN = 0
            HINDO = ""
            M50_SOUKO_RM = ""
            M50_JIGYOU_CD = ""
            M09_HIN_NM = ""
            M09_HIN_NM2 = ""
            M10_HIN_NM = ""
            M10_HIN_NM2 = ""
            ' KOSEI_FL, SYOKEIHI_FL and LOT_FL each have a CheckOn/LockOn pair. All six are
            ' cleared to 0 together, so no check or lock state carries over from a previous
            ' record.
            KOSEI_FL_CheckOn = 0
            KOSEI_FL_LockOn = 0
            SYOKEIHI_FL_CheckOn = 0
            SYOKEIHI_FL_LockOn = 0
            LOT_FL_CheckOn = 0
            LOT_FL_LockOn = 0
        End Sub
    End Structure

    Public Structure gtypTekiyou_Rec '摘要
        Dim TEKI_CD As String '摘要コード
        Dim TEKI_NM1 As String '摘要名１
        Dim TEKI_NM2 As String '摘要名２
        ''' <summary>
        ''' Blanks the three code and name strings so the record can be reused.
        ''' </summary>
        Public Sub Initialize()
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
        End Sub
    End Structure

    Public Structure gtypKoza_Rec '銀行口座
        Dim KOZA_CD As String '銀行口座コード
        Dim BANK_CD As String '銀行コード
        Dim SITEN_CD As String '銀行支店コード
        Dim KOZA_SYU As FKDef.genmKozaSyu '口座種別
        Dim KOZA_SYU_NM As String '口座種類名
        Dim KOZA_NO As String '口座番号
        Dim KOZA_NM As String '口座名義
        Dim BANK_KM As String '銀行名
        Dim SITEN_KM As String '支店名
        Dim KANAMEIGI As String '金融機関名カナ名義
        Dim YAYOI_HJO As String '弥生出力用補助科目
        Dim BUGYO_HJO As String '部課仮払金用補助科目
        Dim DAIJIN_HJO As String '代人払用補助科目
        ''' <summary>
        ''' The account type and its display name are reset as a matching pair. KOZA_SYU becomes
        ''' Toza and KOZA_SYU_NM gets the matching text. If only one of them were changed, a blank
        ''' record would show a type name that disagrees with its code.
        ''' </summary>
        Public Sub Initialize()
            KOZA_CD = ""
            BANK_CD = ""
            SITEN_CD = ""
            KOZA_SYU = FKDef.genmKozaSyu.Toza
            KOZA_SYU_NM = "当座"
            KOZA_NO = ""
            KOZA_NM = ""
            BANK_KM = ""
            SITEN_KM = ""
            KANAMEIGI = ""
            YAYOI_HJO = ""
            BUGYO_HJO = ""
            DAIJIN_HJO = ""
        End Sub
    End Structure

    Public Structure gtypTanto_Rec '担当者マスタ
        Dim TAN_CD As String '担当者コード
        Dim TAN_NM As String '担当者名
        Dim TAN_RM As String '担当者略名
        Dim BUKA_CD As String '部課コード
        Dim BUKA_RM As String '部課略名
        Dim JIGYOU_CD As String '事業所コード
        Dim JIGYOU_NM As String '事業所名
        Dim JIGYOU_RM As String '事業所略号
        Dim PASS As String 'パスワード
        Dim MAIL As String 'メールアドレス
        Dim MAIL_ACCOUNT As String '送信元メールアドレス
        Dim MAIL_PASS As String '送信元メールパスワード
        Dim SIYO_KBN As FKDef.genmSiyoKbn '使用区分
        ''' <summary>
        ''' Clears every string, including the password and mail credential fields, so a reused
        ''' record carries none of the previous person's values. SIYO_KBN defaults to SiyoOn rather
        ''' than to the enum's zero.
        ''' </summary>
        Public Sub Initialize()
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            BUKA_CD = ""
            BUKA_RM = ""
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
            PASS = ""
            MAIL = ""
            MAIL_ACCOUNT = ""
            MAIL_PASS = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure
    Public Structure gtypSouko_Rec '倉庫マスタレコード
        Dim SOUKO_CD As String '倉庫コード
        Dim SOUKO_NM As String '倉庫名
        Dim SOUKO_RM As String '倉庫略名
        Dim JIGYOU_CD As String '事業所コード
        Dim SOUKO_BNR_CD As String '倉庫分類コード
        Dim EIG_TNT_CD As String '営業担当コード
        Dim SOUKO_KBN As String '倉庫区分
        Dim MAIL As String 'メールアドレス
        Dim SIYO_KBN As FKDef.genmSiyoKbn '使用区分
        ''' <summary>
        ''' Same pattern as the staff record: all strings are emptied and SIYO_KBN is set to SiyoOn.
        ''' </summary>
        Public Sub Initialize()
            SOUKO_CD = ""
            SOUKO_NM = ""
            SOUKO_RM = ""
            JIGYOU_CD = ""
            SOUKO_BNR_CD = ""
            EIG_TNT_CD = ""
            SOUKO_KBN = ""
            MAIL = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    Public Structure gtypBnr_Rec '分類マスタレコード
        Dim BNR_KBN As String '分類区分
        Dim BNR_CD As String '分類コード
        Dim BNR_NM As String '分類名
        ''' <summary>
        ''' BNR_KBN is a String, so an empty value here means "no kind selected", not a numeric 0.
        ''' </summary>
        Public Sub Initialize()
            BNR_KBN = ""
            BNR_CD = ""
            BNR_NM = ""
        End Sub
    End Structure

    Public Structure gtypJigyou_Rec  '事業所マスタ
        Dim JIGYOU_CD As String '事業所コード
        Dim JIGYOU_NM As String '事業所名
        Dim JIGYOU_RM As String '事業所略号
        Public Sub Initialize()
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
        End Sub
    End Structure

    Public Structure gtypBuka_Rec  '部課マスタ
        Dim BUKA_CD As String '部課コード
        Dim BUKA_NM As String '部課名
        Dim BUKA_RM As String '部課名略名
        Dim JIGYOU_CD As String '事業所コード
        ''' <summary>
        ''' All four fields are reset; the order of the assignments has no effect.
        ''' </summary>
        Public Sub Initialize()
            BUKA_CD = ""
            BUKA_RM = ""
            BUKA_NM = ""
            JIGYOU_CD = ""
        End Sub
    End Structure

    Public Structure gtypTuka_Rec '通貨マスタレコード
        Dim TUKA_CD As String '通貨コード
        Dim TUKA_NM As String '通過名
        Dim TUKA_KIGO As String '通貨記号
        Dim TANKA_KETA As Integer '単価桁
        Dim KIN_KETA As Integer '金額桁
        Dim RATE As Decimal '為替レート
        ''' <summary>
        ''' RATE resets to 0, so any amount multiplied by an uninitialized rate comes out as 0.
        ''' TANKA_KETA and KIN_KETA also reset to 0 digits.
        ''' </summary>
        Public Sub Initialize()
            TUKA_CD = ""
            TUKA_NM = ""
            TUKA_KIGO = ""
            TANKA_KETA = 0
            KIN_KETA = 0
            RATE = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Uti is 1 and Soto takes 2 implicitly; no member has the value 0.
    ''' </summary>
    Public Enum FK02GaikokuParam
        Uti = 1 '国内のみ
        Soto
    End Enum
    ''' <summary>
    ''' Normal is 1 and Lot is 2. These are separate from FKDef.genmLotFl, which the item record
    ''' uses for LOT_FL.
    ''' </summary>
    Public Enum FK02Hin_LotParam
        Normal = 1
        Lot
    End Enum
    ''' <summary>
    ''' Normal is 1 and Syokeihi is 2, following the same 1-based pattern as the lot parameter.
    ''' </summary>
    Public Enum FK02Hin_SyokeihiParam
        Normal = 1
        Syokeihi
    End Enum
    ''' <summary>
    ''' The values are 1, 2 and 4. KanseiHin takes 2 implicitly, SetHin is set to 4 explicitly, and
    ''' 3 is left unassigned.
    ''' </summary>
    Public Enum FK02Hin_TaisyoParam
        IppanHin = 1 '一般品
        KanseiHin '完成品
        SetHin = 4 'セット
    End Enum
    ''' <summary>
    ''' SiyoAll is 0, SiyoOn 1, SiyoOff 2 and SiyoOnTeisi 3. This enum is distinct from
    ''' FKDef.genmSiyoKbn, which the staff and warehouse records use.
    ''' </summary>
    Public Enum FK02Siyokbn
        SiyoAll = 0
        SiyoOn
        SiyoOff
        SiyoOnTeisi
    End Enum

    ''' <summary>
    ''' Values run implicitly from Toksk = 0: Hin is 9, HinBnr1 is 27 and Hin_Multi is 38. Inserting
    ''' a member anywhere but the end shifts every later value, which breaks any code that stores or
    ''' compares these as numbers.
    ''' </summary>
    Public Enum FK02Mode
        Toksk = 0 '得意先
        Toksk_2 '請求先
        Seqsk '請求先順序マスタ-得意先
        Sirsk '仕入先
        Sihsk '支払先
        Nounyu '納入先マスタ
        Chokuso '直送先マスタ
        Unsou
        Soufu
        Hin '品名
        Tekiyou
        Koza
        Tanto
        Buka '部課コード
        Jigyou '事業所コード
        Souko
        Tiku
        ''' <summary>
        ''' The five TokskBnr members (17 to 21) are consecutive, as are the five SirskBnr members
        ''' (22 to 26) and the six HinBnr members (27 to 32). This lets code reach a particular one
        ''' by adding an offset to the first member.
        ''' </summary>
        TokskBnr1
        TokskBnr2
        TokskBnr3
        TokskBnr4
        TokskBnr5
        SirskBnr1
        SirskBnr2
        SirskBnr3
        SirskBnr4
        SirskBnr5
        HinBnr1
        HinBnr2
        HinBnr3
        HinBnr4
        HinBnr5
        HinBnr6
        SoukoBnr
        Kaisyu
        Tuka
        Busyo '部署コード
        MitTekiyo
        Hin_Multi
    End Enum
End Module
