Partial Public Class CLS_M32_Toksk

    ''-----------------------------------------------------------------------------------------
    '' 得意先マスタ
    ''-----------------------------------------------------------------------------------------
    Structure gtypToksk
        ''' <summary>
        ''' Structures have no constructor, so every String field here is Nothing until Initialize
        ''' runs; callers should call Initialize before reading or writing the record.
        ''' </summary>
        Dim CD As String
        Dim KM As String
        Dim NM1 As String
        Dim NM2 As String
        Dim KEISYO_NM As String
        Dim RM As String
        Dim YAYOI_HJO As String
        Dim BUGYO_TORISK As String
        Dim DAIJIN_HJO As String
        Dim TIKU_CD As String
        Dim TIKU_NM As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim ADR3 As String
        Dim ADR4 As String
        Dim TELNO As String
        Dim FAXNO As String
        Dim MAIL As String
        Dim URL As String
        Dim GOTANTOU As String
        Dim SIME_TYPE As FKDef.genmSimeType
        Dim KAISYU_CD_TUDO As String
        Dim KAISYU_NM_TUDO As String
        ''' <summary>
        ''' The three closing-day fields are Integer here but String in gtypSeqskZan; Initialize
        ''' sets the first to 99 and the other two to 0, so code reading them compares against those
        ''' literals.
        ''' </summary>
        Dim SIME_YMD1 As Integer
        Dim KAISYU_CD1 As String
        Dim KAISYU_NM1 As String
        Dim SIME_YMD2 As Integer
        Dim KAISYU_CD2 As String
        Dim KAISYU_NM2 As String
        Dim SIME_YMD3 As Integer
        Dim KAISYU_CD3 As String
        Dim KAISYU_NM3 As String
        Dim CHUKET_MD As String
        Dim CHUKET_KAISYU_CD As String
        Dim CHUKET_KAISYU_NM As String
        Dim HONKET_MD As String
        Dim HONKET_KAISYU_CD As String
        Dim HONKET_KAISYU_NM As String
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TESUURYO_FL As FKDef.genmTesuuryoFl
        Dim TEGATA_SITE As Integer
        Dim MIT_PRN_FL As FKDef.genmMitPrnFl
        Dim NHN_PRN_FL As FKDef.genmNhnPrnFl
        Dim GAI_JYU_PRN_FL As FKDef.genmGaiJyuPrnFl
        Dim UNSOU_CD As String
        Dim UNSOU_NM As String
        Dim SOUFU_CD As String
        Dim SOUFU_RM As String
        Dim SEK_PRN_FL As FKDef.genmSekPrnFl
        Dim TOKSK_SYUBETU As FKDef.genmTokskSyubetu
        Dim TOKSK_KBN1 As String
        Dim TOKSK_KBN2 As String
        Dim TOKSK_KBN3 As String
        Dim TOKSK_KBN4 As String
        Dim TOKSK_KBN5 As String
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim EIG_TNT_CD As String
        Dim EIG_TNT_RM As String
        Dim GAIKOKU_FL As FKDef.genmGaikokuFl
        Dim TOKSK_BNR_CD1 As String
        Dim TOKSK_BNR_NM1 As String
        Dim TOKSK_BNR_CD2 As String
        Dim TOKSK_BNR_NM2 As String
        Dim TOKSK_BNR_CD3 As String
        Dim TOKSK_BNR_NM3 As String
        Dim TOKSK_BNR_CD4 As String
        Dim TOKSK_BNR_NM4 As String
        Dim TOKSK_BNR_CD5 As String
        Dim TOKSK_BNR_NM5 As String
        Dim OYA_FL As FKDef.genmOyaFl
        Dim SEQSK_CD As String
        Dim SEQSK_RM As String
        Dim NYUKIN_GRP_KBN As String
        Dim TKA_SYURUI As FKDef.genmTokskTkaSyurui
        ''' <summary>
        ''' Initialize sets this to 100, not 0, so a freshly initialised record never carries a zero
        ''' rate.
        ''' </summary>
        Dim TKA_KAKE_RATE As Integer
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl
        Dim KOZA_CD As String
        Dim KOZA_NM As String
        Dim KOZA_SYU As FKDef.genmKozaSyu
        Dim SOUSAI_SIRSK_CD As String
        Dim SOUSAI_SIRSK_RM As String
        Dim IRAININ_NM As String
        Dim JIDO_HIKI_YOUHI As Integer
        Dim JIDO_HIKI_KOZA_FL As Integer
        Dim JIDO_BANK_CD As String
        Dim JIDO_BANK_NM As String
        Dim JIDO_SITEN_CD As String
        Dim JIDO_SITEN_NM As String
        Dim JIDO_KOZA_SYU As FKDef.genmKozaSyu
        Dim JIDO_KOZA_NO As String
        Dim JIDO_MEIGI As String
        Dim TUKA_CD As String
        Dim TUKA_NM As String
        Dim YSN_T_DAY As String
        Dim YSN_T_GAK As Decimal
        Dim YSN_R_DAY As String
        Dim YSN_R_GAK As Decimal
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim BIKOU3 As String
        Dim WR_USER_NAME As String
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim SEIQ_SIM_YMD As String
        Dim SIME_TIME As String
        Dim SEIQ_KAKUTEI_YMD As String
        Dim KAKUTEI_TIME As String
        Dim SEIQ_FL As Integer
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Every Initialize in this file sets CNTER to -1 rather than leaving the Integer default
        ''' 0.
        ''' </summary>
        Dim CNTER As Integer
        Dim INPMAN_NM As String
        ''' <summary>
        ''' Uses MstDef.defKousin (Del -1, Skip 0, Add 1, Upd 2); Initialize sets Skip, which is
        ''' also the Integer default of 0.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin

        ''' <summary> 初期値セット </summary>
        ''' <param name="PI_UserMstDef">True:ユーザーマスタデフォルトセット</param>
        Public Sub Initialize(Optional PI_UserMstDef As Boolean = False)
            ' Every field is reassigned, so calling Initialize on a filled record wipes all of it;
            ' enum fields get named members rather than their zero defaults.
            CD = ""
            KM = ""
            NM1 = ""
            NM2 = ""
            KEISYO_NM = ""
            RM = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            DAIJIN_HJO = ""
            TIKU_CD = ""
            TIKU_NM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            MAIL = ""
            URL = ""
            GOTANTOU = ""
            ' Monthly closing (Tuki) is the default here, while gtypSeqskZan.Initialize defaults
            ' the same field to Tudo.
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            KAISYU_NM_TUDO = ""
            SIME_YMD1 = 99
            KAISYU_CD1 = ""
            KAISYU_NM1 = ""
            SIME_YMD2 = 0
            KAISYU_CD2 = ""
            KAISYU_NM2 = ""
            SIME_YMD3 = 0
            KAISYU_CD3 = ""
            KAISYU_NM3 = ""
            CHUKET_MD = ""
            CHUKET_KAISYU_CD = ""
            CHUKET_KAISYU_NM = ""
            HONKET_MD = ""
            HONKET_KAISYU_CD = ""
            HONKET_KAISYU_NM = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou
            TEGATA_SITE = 0
            MIT_PRN_FL = FKDef.genmMitPrnFl.Common
            NHN_PRN_FL = FKDef.genmNhnPrnFl.Common
            GAI_JYU_PRN_FL = FKDef.genmGaiJyuPrnFl.OrderConfirmation
            UNSOU_CD = ""
            UNSOU_NM = ""
            SOUFU_CD = ""
            SOUFU_RM = ""
            SEK_PRN_FL = FKDef.genmSekPrnFl.Common
            TOKSK_SYUBETU = FKDef.genmTokskSyubetu.Common
            TOKSK_KBN1 = ""
            TOKSK_KBN2 = ""
            TOKSK_KBN3 = ""
            TOKSK_KBN4 = ""
            TOKSK_KBN5 = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            EIG_TNT_CD = ""
            EIG_TNT_RM = ""
            GAIKOKU_FL = FKDef.genmGaikokuFl.Uti
            TOKSK_BNR_CD1 = ""
            TOKSK_BNR_NM1 = ""
            TOKSK_BNR_CD2 = ""
            TOKSK_BNR_NM2 = ""
            TOKSK_BNR_CD3 = ""
            TOKSK_BNR_NM3 = ""
            TOKSK_BNR_CD4 = ""
            TOKSK_BNR_NM4 = ""
            TOKSK_BNR_CD5 = ""
            TOKSK_BNR_NM5 = ""
            OYA_FL = FKDef.genmOyaFl.Oya
            SEQSK_CD = ""
            SEQSK_RM = ""
            NYUKIN_GRP_KBN = ""
            TKA_SYURUI = FKDef.genmTokskTkaSyurui.HyojunUri
            TKA_KAKE_RATE = 100
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            KOZA_CD = ""
            KOZA_NM = ""
            KOZA_SYU = 0
            SOUSAI_SIRSK_CD = ""
            SOUSAI_SIRSK_RM = ""
            IRAININ_NM = ""
            JIDO_HIKI_YOUHI = 0
            ' JIDO_HIKI_KOZA_FL starts at 1 while JIDO_HIKI_YOUHI starts at 0.
            JIDO_HIKI_KOZA_FL = 1
            JIDO_BANK_CD = ""
            JIDO_BANK_NM = ""
            JIDO_SITEN_CD = ""
            JIDO_SITEN_NM = ""
            JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu
            JIDO_KOZA_NO = ""
            JIDO_MEIGI = ""
            TUKA_CD = ""
            TUKA_NM = ""
            YSN_T_DAY = ""
            YSN_T_GAK = 0
            YSN_R_DAY = ""
            YSN_R_GAK = 0
            BIKOU = ""
            BIKOU2 = ""
            BIKOU3 = ""
            WR_USER_NAME = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            SEIQ_SIM_YMD = ""
            SIME_TIME = ""
            SEIQ_KAKUTEI_YMD = ""
            KAKUTEI_TIME = ""
            SEIQ_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            INPMAN_NM = ""
            KousinSiji = MstDef.defKousin.Skip

            '汎用マスタ_U_慣用コードからデフォルト値をセット
            If PI_UserMstDef = True Then
                Dim wkDt = New CLS_M32_Toksk.gtypTokskDef
                ' A new CLS_M32_Toksk is built on FK01.gcnnMain on every call, so Initialize(True)
                ' costs an object creation and a GetUserDefData call each time.
                Dim wrk = New CLS_M32_Toksk(FK01.gcnnMain)
                Call wrk.GetUserDefData(wkDt)
                ' Only KEISYO_NM, TAX_PROC_FL, TAX_HSU_FL and KNG_HSU_FL are copied from wkDt
                ' after GetUserDefData returns; any other member wkDt holds is ignored.
                KEISYO_NM = wkDt.KEISYO_NM
                TAX_PROC_FL = wkDt.TAX_PROC_FL
                TAX_HSU_FL = wkDt.TAX_HSU_FL
                KNG_HSU_FL = wkDt.KNG_HSU_FL
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' Shares CD, NM1, NM2, RM and SIME_TYPE with gtypToksk, but keeps the closing days as strings
    ''' and adds the ST_ balance fields.
    ''' </summary>
    Structure gtypSeqskZan
        Dim CD As String    ''得意先CD 0000 - 9999
        Dim NM1 As String    ''得意先名 氏名　全角（半角）20文字
        Dim NM2 As String    ''得意先名 氏名　全角（半角）20文字
        Dim RM As String    ''得意先略称　全角（半角）10文字
        Dim SIME_TYPE As FKDef.genmSimeType   ''締区分 1:月極,2:週極,4:都度(毎日・隔週・4週極)
        Dim SIME_YMD1 As String    ''締日１ 1:日から31:日,31:都度
        Dim SIME_YMD2 As String   ''締日２ 1:日から31:日,31:都度
        Dim SIME_YMD3 As String   ''締日３ 1:日から31:日,31:都度

        ''' <summary>
        ''' The ST_ fields come in three YMD/KIN pairs; each date is an 8-character YYYYMMDD string
        ''' and its amount a Decimal, and Initialize clears each pair to "" and 0.
        ''' </summary>
        Dim ST_URZN_YMD As String     ''上期請求締年月日   YYYYMMDD形式
        Dim ST_URZN_KIN As Decimal    ''上期売掛残金
        Dim ST_MAZN_YMD As String    ''上期入金年月日　    YYYYMMDD形式
        Dim ST_MAZN_KIN As Decimal    ''上期入金総額
        Dim ST_SEZN_YMD As String    ''上期調整年月日　　  YYYYMMDD形式
        Dim ST_SEZN_KIN As Decimal    ''上期調整総額
        Dim CNTER As Integer
        Public Sub Initialize()

            CD = ""
            NM1 = ""
            NM2 = ""
            RM = ""
            ' Defaults to Tudo, unlike gtypToksk.Initialize which uses Tuki; the closing days
            ' become empty strings, not numbers.
            SIME_TYPE = FKDef.genmSimeType.Tudo
            SIME_YMD1 = ""
            SIME_YMD2 = ""
            SIME_YMD3 = ""
            ST_URZN_YMD = ""
            ST_URZN_KIN = 0
            ST_MAZN_YMD = ""
            ST_MAZN_KIN = 0
            ST_SEZN_YMD = ""
            ST_SEZN_KIN = 0
            CNTER = -1
        End Sub
    End Structure

    ''-----------------------------------------------------------------------------------------
    ''検索入力条件
    ''-----------------------------------------------------------------------------------------
    Structure gtypSearch
        ''' <summary>
        ''' Text criteria default to "" in Initialize; Cd1/Cd2, TrkDate1/TrkDate2 and
        ''' MntDate1/MntDate2 are kept as string pairs.
        ''' </summary>
        Dim Cd1 As String
        Dim Cd2 As String
        Dim Cd_Not As String
        Dim Cd_Like As String
        Dim Km_Like As String
        Dim Nm_Like As String
        Dim Rm_Like As String
        Dim YayoiHjo As String
        Dim BugyoTorisk As String
        Dim DaijinHjo As String
        Dim TikuCd As String
        Dim PostNo As String
        Dim Adr_Like As String
        Dim TelNo As String
        Dim FaxNo As String
        Dim MailNo As String
        Dim Url As String
        Dim Gotantou As String
        ''' <summary>
        ''' SimeType and TaxProcKbn are plain Integers, not enums; their named values
        ''' (enmFindSimeType 1, 2, 4 and enmFindTaxProcKbn 1, 2, 4, 8) are distinct bits, so a sum
        ''' such as 5 = Tuki 1 + Tudo 4 is unambiguous, and Initialize's 0 contains no bit.
        ''' </summary>
        Dim SimeType As Integer
        Dim SimeYmd_Any As String
        Dim ChuKetMd As String
        Dim HonKetMd As String
        ''' <summary>
        ''' Flag criteria use the enmFind* enums declared below, each with an extra All = -1 member
        ''' beside the real values.
        ''' </summary>
        Dim GenKakeFl As enmFindGenKakeFl
        Dim TesuuryoFl As enmFindTesuuryoFl
        Dim TegataSite As String
        Dim NhnPrnFl As enmFindNhnPrnFl
        Dim UnsouCd As String
        Dim SoufuCd As String
        Dim SekPrnFl As enmFindSekPrnFl
        Dim TokskSyubetu As enmFindTokskSyubetu
        Dim TokskKbn1 As String
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String
        Dim KngHsuFl As enmFindKngHsuFl
        Dim JigyouCd As String
        Dim EigTntCd As String
        Dim GaikokuFl As enmFindGaikokuFl
        Dim TokskBnrCd1 As String
        Dim TokskBnrCd2 As String
        Dim TokskBnrCd3 As String
        Dim TokskBnrCd4 As String
        Dim TokskBnrCd5 As String
        Dim OyaFl As enmFindOyaFl
        Dim SeqskCd As String
        Dim NyukinGrpKbn As String
        Dim Simebi As String
        Dim TkaSyurui As enmFindTkaSyurui
        Dim TkaKakeRate As String
        Dim TaxProcKbn As Integer
        Dim TaxHsuKbn As enmFindTaxHsuKbn
        Dim KozaCd As String
        Dim SousaiSirskCd As String
        Dim IraininNm As String
        Dim TukaCd As String
        Dim Ysn_t_day As String
        Dim Ysn_t_gak As Decimal
        Dim Ysn_r_day As String
        Dim Ysn_r_gak As Decimal
        Dim Bikou As String
        Dim Bikou2 As String
        Dim Bikou3 As String
        ''' <summary>
        ''' Comes from MstDef.defFindSiyoKbn, which adds All = -1 to the usage values 0 to 2.
        ''' </summary>
        Dim SiyoKbn As MstDef.defFindSiyoKbn
        Dim SeiqSimYmd As String
        Dim SeiqFl As String
        Dim TrkDate1 As String
        Dim TrkDate2 As String
        Dim MntDate1 As String
        Dim MntDate2 As String
        Dim Inpman As String
        Dim Cnter As Integer
        Dim Junjo As Integer

        ''' <summary>
        ''' Text criteria reset to "", enum criteria to All, the bit-style Integers to 0, Cnter to
        ''' -1 and Junjo to 0; Nm_Like and Km_Like are reset in the reverse of their declared order,
        ''' which has no effect.
        ''' </summary>
        Public Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            YayoiHjo = ""
            BugyoTorisk = ""
            DaijinHjo = ""
            TikuCd = ""
            PostNo = ""
            Adr_Like = ""
            TelNo = ""
            FaxNo = ""
            MailNo = ""
            Url = ""
            Gotantou = ""
            SimeType = 0
            SimeYmd_Any = ""
            ChuKetMd = ""
            HonKetMd = ""
            GenKakeFl = enmFindGenKakeFl.All
            TesuuryoFl = enmFindTesuuryoFl.All
            TegataSite = ""
            NhnPrnFl = enmFindNhnPrnFl.All
            UnsouCd = ""
            SoufuCd = ""
            SekPrnFl = enmFindSekPrnFl.All
            TokskSyubetu = enmFindTokskSyubetu.All
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            KngHsuFl = enmFindKngHsuFl.All
            JigyouCd = ""
            EigTntCd = ""
            GaikokuFl = enmFindGaikokuFl.All
            TokskBnrCd1 = ""
            TokskBnrCd2 = ""
            TokskBnrCd3 = ""
            TokskBnrCd4 = ""
            TokskBnrCd5 = ""
            OyaFl = enmFindOyaFl.All
            SeqskCd = ""
            NyukinGrpKbn = ""
            Simebi = ""
            TkaSyurui = enmFindTkaSyurui.All
            TkaKakeRate = ""
            TaxProcKbn = 0
            TaxHsuKbn = enmFindTaxHsuKbn.All
            KozaCd = ""
            SousaiSirskCd = ""
            IraininNm = ""
            TukaCd = ""
            Ysn_t_day = ""
            Ysn_t_gak = 0
            Ysn_r_day = ""
            Ysn_r_gak = 0
            Bikou = ""
            Bikou2 = ""
            Bikou3 = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
            SeiqSimYmd = ""
            SeiqFl = ""
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Private to the class; SetValue fills the table name, its Japanese display name and a column
    ''' name in one call, so the three always move together.
    ''' </summary>
    Private Structure typDelCheck
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Public Sub SetValue(PI_tblNm As String, PI_JpnNm As String, PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure

    ''' <summary>
    ''' Each enmFind* enum numbers its real members from 0 upward and reserves -1 for All, so no
    ''' real value can equal All.
    ''' </summary>
    Public Enum enmFindGenKakeFl
        All = -1
        Kake = 0
        Cash = 1
        Kari = 2
    End Enum

    Public Enum enmFindTesuuryoFl
        All = -1
        Touhou = 0
        Senpou = 1
    End Enum

    Public Enum enmFindNhnPrnFl
        All = -1
        Nasi = 0
        Common = 1
    End Enum

    Public Enum enmFindSekPrnFl
        All = -1
        Nasi = 0
        Common = 1
    End Enum

    Public Enum enmFindTokskSyubetu
        All = -1
        Common = 0
        Jisya = 1
    End Enum

    ''' <summary>
    ''' enmFindKngHsuFl and enmFindTaxHsuKbn use the same numbering: Down 0, Up 1, UpDown 2.
    ''' </summary>
    Public Enum enmFindKngHsuFl
        All = -1
        Down = 0
        Up = 1
        UpDown = 2
    End Enum

    Public Enum enmFindGaikokuFl
        All = -1
        Uti = 0
        Soto = 1
    End Enum

    Public Enum enmFindOyaFl
        All = -1
        Ko = 0
        Oya = 1
    End Enum

    ''' <summary>
    ''' Seven real price kinds, 0 to 6, plus All = -1.
    ''' </summary>
    Public Enum enmFindTkaSyurui
        All = -1
        HyojunUri = 0
        UriTka1 = 1
        UriTka2 = 2
        UriTka3 = 3
        UriTka4 = 4
        UriGenTka = 5
        SaisyuUriTka = 6
    End Enum

    Public Enum enmFindTaxHsuKbn
        All = -1
        Down = 0
        Up = 1
        UpDown = 2
    End Enum

    ''' <summary>
    ''' Only All is given a value; the others follow implicitly, so OnlySeqsk = 1 and OnlyToksk = 2.
    ''' </summary>
    Public Enum enmTokskType
        All = 0
        OnlySeqsk
        OnlyToksk
    End Enum

    ''' <summary>
    ''' Implicit numbering again: All 0, Kake 1, Mae 2, Seiq 3.
    ''' </summary>
    Public Enum enmUpdKeisiki
        All = 0
        Kake
        Mae
        Seiq
    End Enum

    'Param Control Define -------------------------------------------------------------------------------------------------
    Public Enum enmFindSimeType
        ''' <summary>
        ''' Values skip 3 so each is a single bit.
        ''' </summary>
        Tuki = 1
        Syu = 2
        Tudo = 4
    End Enum

    Public Enum enmFindTaxProcKbn
        ''' <summary>
        ''' Four single-bit values; any combination sums to 1 through 15 without overlap, for
        ''' example SeiqSoto 1 + DenUti 4 = 5.
        ''' </summary>
        SeiqSoto = 1
        DenSoto = 2
        DenUti = 4
        Nasi = 8
    End Enum

End Class

''-----------------------------------------------------------------------------------------
'マスタ共通定義
''-----------------------------------------------------------------------------------------
Public Module MstDef

    ''-----------------------------------------------------------------------------------------
    'CS_Master構造体
    ''-----------------------------------------------------------------------------------------
    Public Structure gtypBnr
        ''' <summary>
        ''' The trailing comments give each field's column type and width; a three-digit CD such as
        ''' "007" keeps its leading zeros because it is a String.
        ''' </summary>
        Dim KBN As String               'Char(1)
        Dim CD As String                'Char(3) - Notation{000-999}
        Dim NM As String                'VarChar(40)
        Dim NM2 As String               'VarChar(40)
        Dim TRK_YMD As String           'Char(8) - YYYYMMDD
        Dim MNT_YMD As String           'Char(8) - YYYYMMDD
        Dim INPMAN As String            'Char(8) - xxx999
        Dim INPMAN_RM As String         'VarChar(20)

        Dim CNTER As Integer
        Dim KousinSiji As MstDef.defKousin
        ''' <summary>
        ''' Clears every string to "" and sets CNTER -1 and KousinSiji Skip, the same defaults
        ''' gtypToksk uses for those two fields.
        ''' </summary>
        Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""

            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    'MenuForm_CodeMaster内リストコード名称 ------------------------------------------------------------------------------------
    Public Structure gtypValList
        ''' <summary>
        ''' Lookups compare value as a string, so "5" and "05" are different keys.
        ''' </summary>
        Dim value As String     'リストボックスValue値
        Dim nm As String        'リスト表示名称
    End Structure


    Public Structure gtypMstListKoumoku
        ''' <summary>
        ''' One row of an output column list: Japanese caption, SQL column name, Excel format,
        ''' decimal places, format string and a checked state.
        ''' </summary>
        Dim JpnColNm As String              '日本語項目名
        Dim SqlColNm As String              'SQLデータ項目名
        Dim XlsDataType As defMstListExcelFormat        'Excel出力書式
        Dim SyosuKeta As Integer            '小数桁数
        Dim FormatStr As String             '書式文字列
        Dim checked As Boolean              'チェック状態
        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            ' xlGeneral is 1 in defMstListExcelFormat, not the enum's zero default, so an
            ' uninitialised item carries a value outside the enum.
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False
        End Sub
    End Structure

    Public Structure gtypMstErrCheck
        Dim Koumoku As String       '項目名
        Dim ErrMsg As String        'エラーメッセージ
        ''' <summary>
        ''' Sets the item name and error message together.
        ''' </summary>
        Public Sub SetValue(PI_Koumoku As String, PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure

    ''' <summary>
    ''' No explicit values, so Add 0, UpdBefore 1, UpdAfter 2, Del 3.
    ''' </summary>
    Public Enum defLogFl
        Add
        UpdBefore
        UpdAfter
        Del
    End Enum

    Public Enum defMstListExcelFormat
        xlGeneral = 1
        xlText = 2
    End Enum

    '在庫管理の要否(M52_HIN.ZAIKO_YOUHI)
    Public Enum defZaikoYouhi
        ''' <summary>
        ''' Only the 1 value is named; any other stored value has no member here.
        ''' </summary>
        Youhi = 1
    End Enum

    '7桁の数量の上限
    Public Const C_Max7digitNum As Integer = 9999999

    ''' <summary>
    ''' Implicit values: Excel 0, Text 1.
    ''' </summary>
    Public Enum defMstOutListType
        Excel
        Text
    End Enum

    'データ比較用
    Public Enum defKousin
        ''' <summary>
        ''' Add and Upd are positive, Del negative and Skip zero, so the sign alone separates
        ''' deletions, no change and writes.
        ''' </summary>
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    Public Enum defFindSiyoKbn
        ''' <summary>
        ''' All = -1 is only a search choice; the three usage states are 0 to 2.
        ''' </summary>
        All = -1
        SiyoOff = 0
        SiyoOn = 1
        SiyoOnTeisi = 2
    End Enum

    ''' <summary>
    ''' Scans from index 0 and stops at the first equal value, so with duplicate values the earliest
    ''' name wins; returns "" when nothing matches, which looks the same as a matching entry whose
    ''' name is empty. A Nothing list throws on Count.
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), PI_Val As String) As String
        Dim wkStr = ""
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                wkStr = PI_List(ii).nm
                Exit For
            End If
        Next ii
        Return wkStr
    End Function

    ''' <summary>
    ''' The Integer is turned into text with CStr before comparing, so 5 matches a stored "5" but
    ''' not "05" or " 5".
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), PI_Val As Integer) As String
        Dim wkStr = ""
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = CStr(PI_Val) Then
                wkStr = PI_List(ii).nm
                Exit For
            End If
        Next ii
        Return wkStr
    End Function

    ''' <summary>
    ''' Only the argument is trimmed, not the stored values: " 3 " finds an entry "3", but an entry
    ''' stored as " 3" is never found. Returns -1 when there is no match.
    ''' </summary>
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), PI_Val As String) As Integer
        Dim wkInt = -1
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = Trim(PI_Val) Then
                wkInt = ii
                Exit For
            End If
        Next ii
        Return wkInt
    End Function

    ''' <summary>
    ''' When nothing matches, the result is the default structure with value and nm both Nothing,
    ''' not a list entry.
    ''' </summary>
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), PI_Val As String) As gtypValList
        Dim wkItm As gtypValList = Nothing
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                wkItm = PI_List(ii)
                Exit For
            End If
        Next ii
        Return wkItm
    End Function

    ''' <summary>
    ''' Treats the combo's SelectedIndex as an index into PI_List, so both must hold the same items
    ''' in the same order. The empty branches leave "" for a missing combo, no selection (-1) or an
    ''' index past the list end; for example, index 2 with a two-entry list returns "".
    ''' </summary>
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String
        Dim wkVal = ""
        If PI_Combo Is Nothing Then
        ElseIf PI_Combo.SelectedIndex = -1 Then
        ElseIf PI_Combo.SelectedIndex >= PI_List.Count Then
        Else
            wkVal = PI_List(PI_Combo.SelectedIndex).value
        End If
        Return wkVal
    End Function

End Module
