' Defines the data shapes that CLS_M52_Hin works with: a record for one row of the table commented
' T_商品, the user-defined defaults that seed it, the search criteria, a warehouse-per-item record,
' a private table/column descriptor, and the enums used as search filters. Each public structure
' has an Initialize that sets every field explicitly. A structure declared with Dim alone has
' Nothing in its String and List fields until Initialize runs. gtypHin.Initialize can also create
' a CLS_M52_Hin on FK01.gcnnMain, fetch a gtypHinDef through GetUserDefData and overlay those
' eight defaults on its own baseline. In the search structure, each enum filter starts at its All
' member (-1), and the counters in gtypHin, gtypSearch and gtypSoukoHin start at -1.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Framework.InputMan

Partial Public Class CLS_M52_Hin

    ''' <summary>
    ''' Holds the user-configurable starting values that gtypHin.Initialize(True) copies into a new
    ''' record. The names do not line up one to one: SUR_TANI_NM feeds TANI_NM, SUR_KANRI_KBN feeds
    ''' ZAI_TANKA_FL, TANKA_KBN feeds TANKA_FL and G_TANKA_KBN feeds G_TANKA_FL.
    ''' </summary>
    Public Structure gtypHinDef               '商品単位:初期値
        Dim SUR_TANI_NM As String                   '数量単位名称
        Dim SUR_KANRI_KBN As String                 '商品単位区分
        Dim TANKA_KBN As String                     '単価区分
        Dim G_TANKA_KBN As String                   '原単価区分
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl        '換算方法

        '棚管理方法、原価方法、lot採番
        Dim TANA_HOU As FKDef.genmTanaHou     '棚管理方法
        Dim GENKA_HOU As FKDef.genmGenkaHou     '原価方法
        Dim LOT_FL As FKDef.genmLotFl           'LOT採番

        ''' <summary>
        ''' ユーザ定義のデフォルト値を設定
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' These fallbacks equal the values gtypHin.Initialize sets on its own ("" unit name,
            ' "P" for the three flags, Down, StandardCost twice, Normal). Copying an Initialize'd
            ' gtypHinDef therefore leaves a record unchanged from the plain Initialize() result.
            SUR_TANI_NM = ""                            '全て空白
            SUR_KANRI_KBN = "P"
            TANKA_KBN = "P"
            G_TANKA_KBN = "P"
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TANA_HOU = FKDef.genmTanaHou.StandardCost   '標準原価方式 
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost '標準原価方式 
            LOT_FL = FKDef.genmLotFl.Normal

        End Sub
    End Structure
    ''' <summary>
    ''' T_商品
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypHin

        ''' <summary>
        ''' Each price below comes as a NUKI/KOMI pair of separate Decimal fields. Nothing in this
        ''' file derives one from the other, so code that changes one of the pair must set its
        ''' partner itself.
        ''' </summary>
        Dim CD As String
        Dim KM As String
        Dim NM1 As String
        Dim NM2 As String
        Dim RM As String

        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String

        ''' <summary>
        ''' Stored as FKDef.genmLotFl, not enmFindLotFl. The search enum adds All = -1, which is a
        ''' filter value only and has no place in a stored record.
        ''' </summary>
        Dim LOT_FL As FKDef.genmLotFl

        Dim HIN_BNR_CD1 As String                    '品番区分1
        Dim HIN_BNR_NM1 As String
        Dim HIN_BNR_CD2 As String
        Dim HIN_BNR_NM2 As String
        Dim HIN_BNR_CD3 As String
        Dim HIN_BNR_NM3 As String
        Dim HIN_BNR_CD4 As String
        Dim HIN_BNR_NM4 As String
        Dim HIN_BNR_CD5 As String
        Dim HIN_BNR_NM5 As String
        Dim HIN_BNR_CD6 As String                    '品番区分6
        Dim HIN_BNR_NM6 As String

        Dim TUKA_CD As String

        Dim SYOKEIHI_FL As Integer

        Dim BUGYO_KARI_KMK As String
        Dim BUGYO_KARI_HJO_FL As Integer
        Dim BUGYO_KARI_HJO As String

        Dim YAYOI_KARI_KMK As String
        Dim YAYOI_KARI_HJO_FL As Integer
        Dim YAYOI_KARI_HJO As String

        Dim DAIJIN_KARI_KMK As String
        Dim DAIJIN_KARI_HJO_FL As Integer
        Dim DAIJIN_KARI_HJO As String

        Dim ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Dim KAKERITU_YOUHI As FKDef.genmKakerituYouhi

        Dim HIN_SYU_CD_HTU As String
        Dim HIN_SYU_RM_HTU As String

        Dim HIN_SYU_CD_SIR As String
        Dim HIN_SYU_RM_SIR As String

        Dim HIN_SYU_CD_JYU As String
        Dim HIN_SYU_RM_JYU As String

        Dim HIN_SYU_CD_URI As String
        Dim HIN_SYU_RM_URI As String

        Dim HIN_SYU_CD_NSK As String
        Dim HIN_SYU_RM_NSK As String

        Dim HIN_SYU_CD_PRD As String
        Dim HIN_SYU_RM_PRD As String


        Dim KOUSEI_FL As FKDef.genmKouseiFl

        Dim HIN_KBN1 As String
        Dim HIN_KBN2 As String
        Dim HIN_KBN3 As String
        Dim HIN_KBN4 As String
        Dim HIN_KBN5 As String


        Dim KAZEI_URICD As String
        Dim KAZEI_URIRM As String
        Dim KAZEI_SIRCD As String
        Dim KAZEI_SIRRM As String

        Dim TANA_HOU As FKDef.genmTanaHou
        Dim GENKA_HOU As FKDef.genmGenkaHou

        Dim HGEN_TNK_NUKI As Decimal
        Dim HGEN_JUR_TNK_NUKI As Decimal

        Dim HSIR_TNK_NUKI As Decimal
        Dim HSIR_TNK_KOMI As Decimal

        Dim HSIR_JUR_TNK_NUKI As Decimal
        Dim HSIR_JUR_TNK_KOMI As Decimal

        Dim ZAIKO_TNK_NUKI As Decimal
        Dim ZAIKO_TNK_KOMI As Decimal

        Dim ZAIKO_CASE_TNK_NUKI As Decimal
        Dim ZAIKO_CASE_TNK_KOMI As Decimal

        Dim ZAIKO_JUR_TNK_NUKI As Decimal
        Dim ZAIKO_JUR_TNK_KOMI As Decimal

        Dim HURI_TNK_NUKI As Decimal
        Dim HURI_TNK_KOMI As Decimal

        Dim HURI_CASE_TNK_NUKI As Decimal
        Dim HURI_CASE_TNK_KOMI As Decimal

        Dim HURI_JUR_TNK_NUKI As Decimal
        Dim HURI_JUR_TNK_KOMI As Decimal

        Dim URI_TNK1_NUKI As Decimal
        Dim URI_TNK1_KOMI As Decimal
        Dim URI_TNK2_NUKI As Decimal
        Dim URI_TNK2_KOMI As Decimal
        Dim URI_TNK3_NUKI As Decimal
        Dim URI_TNK3_KOMI As Decimal
        Dim URI_TNK4_NUKI As Decimal
        Dim URI_TNK4_KOMI As Decimal

        Dim URI_CASE_TNK1_NUKI As Decimal
        Dim URI_CASE_TNK1_KOMI As Decimal
        Dim URI_CASE_TNK2_NUKI As Decimal
        Dim URI_CASE_TNK2_KOMI As Decimal
        Dim URI_CASE_TNK3_NUKI As Decimal
        Dim URI_CASE_TNK3_KOMI As Decimal
        Dim URI_CASE_TNK4_NUKI As Decimal
        Dim URI_CASE_TNK4_KOMI As Decimal

        Dim URI_JUR_TNK1_NUKI As Decimal
        Dim URI_JUR_TNK1_KOMI As Decimal
        Dim URI_JUR_TNK2_NUKI As Decimal
        Dim URI_JUR_TNK2_KOMI As Decimal
        Dim URI_JUR_TNK3_NUKI As Decimal
        Dim URI_JUR_TNK3_KOMI As Decimal
        Dim URI_JUR_TNK4_NUKI As Decimal
        Dim URI_JUR_TNK4_KOMI As Decimal

        Dim TANI_NM As String
        Dim TOKSK_CD As String
        Dim TOKSK_RM As String
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String


        Dim HATU_LOTTO As Decimal
        Dim LEAD_TIME As Integer


        Dim TANKA_FL As String
        Dim G_TANKA_FL As String
        Dim ZAI_TANKA_FL As String

        Dim HIRI_SUR As Decimal

        Dim TANI_JUR As Decimal
        Dim JUR_TANI_NM As String
        Dim CASE_TANI_NM As String
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl

        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim BIKOU3 As String

        Dim SIYO_KBN As FKDef.genmSiyoKbn

        Dim HINDO As String

        '-------------------------------------------------------------------------
        'FindShijiで使用・・・登録時の倉庫コードの集合  2016/11/04
        Dim TrkSoukoCd As List(Of String)               '登録時の倉庫コードの集合   
        ''' <summary>
        ''' TrkSoukoCd and TrkSoukoRm are reference-type Lists inside a value type. Copying a
        ''' gtypHin copies only the references, so both copies add to and read the same lists.
        ''' </summary>
        Dim TrkSoukoRm As List(Of String)               '登録時の倉庫名称集合
        '--------------------------------------------------------------------------

        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        ''' <summary>
        ''' CNTER starts at -1 rather than 0, the same starting value as the Cnter fields of
        ''' gtypSearch and gtypSoukoHin.
        ''' </summary>
        Dim CNTER As Integer
        Dim denCount As Integer

        '更新指示　2017.06.02 
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' ユーザ定義のデフォルト値を設定
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize(Optional PI_UserMstDef As Boolean = False)
            ' Every field is assigned, including those whose default would already be zero, so
            ' that no String is left as Nothing. Adding a field to the structure without a line
            ' here leaves it Nothing or zero after Initialize.
            CD = ""
            KM = ""
            NM1 = ""
            NM2 = ""
            RM = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            LOT_FL = FKDef.genmLotFl.Normal
            HIN_BNR_CD1 = ""
            HIN_BNR_NM1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_NM2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_NM3 = ""
            HIN_BNR_CD4 = ""
            HIN_BNR_NM4 = ""
            HIN_BNR_CD5 = ""
            HIN_BNR_NM5 = ""
            HIN_BNR_CD6 = ""
            HIN_BNR_NM6 = ""
            ' TUKA_CD is the only code field that gets a non-empty default. "JPY" is the ISO 4217
            ' code for the Japanese yen.
            TUKA_CD = "JPY"
            SYOKEIHI_FL = 0
            BUGYO_KARI_KMK = ""
            BUGYO_KARI_HJO_FL = 0
            BUGYO_KARI_HJO = ""
            YAYOI_KARI_KMK = ""
            YAYOI_KARI_HJO_FL = 0
            YAYOI_KARI_HJO = ""
            DAIJIN_KARI_KMK = ""
            DAIJIN_KARI_HJO_FL = 0
            DAIJIN_KARI_HJO = ""
            ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
            KAKERITU_YOUHI = FKDef.genmKakerituYouhi.Need
            HIN_SYU_CD_HTU = ""
            HIN_SYU_RM_HTU = ""
            HIN_SYU_CD_SIR = ""
            HIN_SYU_RM_SIR = ""
            HIN_SYU_CD_JYU = ""
            HIN_SYU_RM_JYU = ""
            HIN_SYU_CD_URI = ""
            HIN_SYU_RM_URI = ""
            HIN_SYU_CD_NSK = ""
            HIN_SYU_RM_NSK = ""
            HIN_SYU_CD_PRD = ""
            HIN_SYU_RM_PRD = ""
            KOUSEI_FL = FKDef.genmKouseiFl.Nasi
            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""
            KAZEI_URICD = ""
            KAZEI_URIRM = ""
            KAZEI_SIRCD = ""
            KAZEI_SIRRM = ""
            TANA_HOU = FKDef.genmTanaHou.StandardCost
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            HGEN_TNK_NUKI = 0
            HGEN_JUR_TNK_NUKI = 0
            HSIR_TNK_NUKI = 0
            HSIR_TNK_KOMI = 0
            HSIR_JUR_TNK_NUKI = 0
            HSIR_JUR_TNK_KOMI = 0
            ZAIKO_TNK_NUKI = 0
            ZAIKO_TNK_KOMI = 0
            ZAIKO_CASE_TNK_NUKI = 0
            ZAIKO_CASE_TNK_KOMI = 0
            ZAIKO_JUR_TNK_NUKI = 0
            ZAIKO_JUR_TNK_KOMI = 0
            HURI_TNK_NUKI = 0
            HURI_TNK_KOMI = 0
            HURI_CASE_TNK_NUKI = 0
            HURI_CASE_TNK_KOMI = 0
            HURI_JUR_TNK_NUKI = 0
            HURI_JUR_TNK_KOMI = 0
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

            URI_JUR_TNK1_NUKI = 0
            URI_JUR_TNK1_KOMI = 0
            URI_JUR_TNK2_NUKI = 0
            URI_JUR_TNK2_KOMI = 0
            URI_JUR_TNK3_NUKI = 0
            URI_JUR_TNK3_KOMI = 0
            URI_JUR_TNK4_NUKI = 0
            URI_JUR_TNK4_KOMI = 0
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            HATU_LOTTO = 0
            LEAD_TIME = 0
            TANKA_FL = "P"
            G_TANKA_FL = "P"
            ZAI_TANKA_FL = "P"
            ' HIRI_SUR is the only Decimal that defaults to 1; the other Decimal fields here are
            ' set to 0.
            HIRI_SUR = 1
            TANI_JUR = 0
            JUR_TANI_NM = ""
            CASE_TANI_NM = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            BIKOU = ""
            BIKOU2 = ""
            BIKOU3 = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            HINDO = ""
            ' New lists are created on each call, so Initialize drops any codes gathered before. A
            ' copy taken earlier keeps the old lists.
            TrkSoukoCd = New List(Of String)      '登録時の倉庫コードの集合   
            TrkSoukoRm = New List(Of String)      '登録時の倉庫名称集合
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            CNTER = -1
            denCount = 0    'Find対象の伝票があるかどうかの基準

            '更新指示　2017.06.02 
            KousinSiji = MstDef.defKousin.Skip

            ' The user defaults are applied only after the full baseline above. Fields that
            ' gtypHinDef does not cover keep their baseline values, and only these eight are
            ' overwritten. Each call with True builds its own CLS_M52_Hin on FK01.gcnnMain.
            If PI_UserMstDef = True Then
                ' udf is created with New and not passed through gtypHinDef.Initialize here, so
                ' the values copied below are whatever udf holds after GetUserDefData returns.
                Dim udf As New gtypHinDef

                Dim C_M52 As New CLS_M52_Hin(FK01.gcnnMain)
                Call C_M52.GetUserDefData(udf)

                ' TANI_NM, ZAI_TANKA_FL, TANKA_FL and G_TANKA_FL take their values from fields
                ' with different names; the mapping is fixed by these four lines.
                TANI_NM = udf.SUR_TANI_NM
                ZAI_TANKA_FL = udf.SUR_KANRI_KBN
                TANKA_FL = udf.TANKA_KBN
                G_TANKA_FL = udf.G_TANKA_KBN
                KNG_HSU_FL = udf.KNG_HSU_FL
                TANA_HOU = udf.TANA_HOU            'ＵＳＥＲ設定初期値(棚管理方法)
                GENKA_HOU = udf.GENKA_HOU          'ＵＳＥＲ設定初期値(原価方法)
                LOT_FL = udf.LOT_FL                'ＵＳＥＲ設定初期値(LOT採番)

            End If
        End Sub

    End Structure
    ''' <summary>
    ''' Search criteria for the item records. After Initialize, each string is empty and each enum
    ''' filter is All (-1). KouseiFl is an Integer set to 0, and Cnter and Junjo are numeric
    ''' starting values.
    ''' </summary>
    Public Structure gtypSearch
        Dim Cd1 As String
        Dim Cd2 As String
        Dim Cd_Not As String
        Dim Cd_Like As String
        Dim Km_Like As String
        Dim Nm_Like As String
        Dim Rm_Like As String
        Dim JigyouCd As String
        Dim SoukoCd As String
        ''' <summary>
        ''' Uses enmFindLotFl, whose All = -1 lies outside the 0/1 values of a stored flag, so "no
        ''' filter" cannot be mistaken for a real setting.
        ''' </summary>
        Dim LotFl As enmFindLotFl

        Dim HinBnrCd1 As String
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String
        Dim HinBnrCd4 As String
        Dim HinBnrCd5 As String
        Dim HinBnrCd6 As String

        Dim TukaCd As String
        Dim SyokeihiFl As enmFindSyokeihiKbn

        Dim BugyoKariKmk As String
        Dim BugyoKariHjo As String

        Dim YayoiKariKmk As String
        Dim YayoiKariHjo As String

        Dim DaijinKariKmk As String
        Dim DaijinKariHjo As String

        Dim JurHissuFl As enmFindJurHissuFl
        Dim ZaikoYouhi As enmFindZaikoYouhi
        Dim KakerituYouhi As enmFindKakerituYouhi


        Dim HinSyuCdHtu As String
        Dim HinSyuCdSir As String
        Dim HinSyuCdJyu As String

        Dim HinSyuCdUri As String
        Dim HinSyuCdNsk As String
        Dim HinSyuCdPrd As String

        ''' <summary>
        ''' Declared as Integer, not as enmFindKouseiFl. That enum's values 1, 2 and 4 are distinct
        ''' bits, so one Integer can hold any combination of them. The 0 set by Initialize matches
        ''' none of them.
        ''' </summary>
        Dim KouseiFl As Integer

        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String

        Dim TanaHou As enmFindTanaHou
        Dim GenkaHou As enmFindGenkaHou

        Dim TokskCd As String
        Dim SirskCd As String
        Dim TankaFl As enmFindTankaFl
        Dim GenTankaFl As enmFindGenTankaFl
        Dim ZaiTankaFl As enmFindZaiTankaFl

        Dim SiyoKbn As MstDef.defFindSiyoKbn     '使用区分

        Dim Hindo As String


        'FindShijiで使用・・・登録時の倉庫
        Dim TrkSouko As String                  '登録時の倉庫コード検索用   2016/11/04
        ''' <summary>
        ''' TrkDate1/TrkDate2 and MntDate1/MntDate2 are kept as pairs of Strings, not dates. Both
        ''' halves of each pair start empty.
        ''' </summary>
        Dim TrkDate1 As String                  '登録年月日1 Add 2016/11/10
        Dim TrkDate2 As String                  '登録年月日2
        Dim MntDate1 As String                  '整備年月日1 Add 2016/11/10
        Dim MntDate2 As String                  '整備年月日2
        Dim Inpman As String                  '更新者コード検索

        ''' <summary>
        ''' Cnter starts at -1 per the FindNext note in Initialize, while Junjo starts at 0.
        ''' </summary>
        Dim Cnter As Integer
        Dim Junjo As Integer

        ''' <summary>
        ''' ユーザ定義のデフォルト値を設定
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""

            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            JigyouCd = ""
            SoukoCd = ""

            LotFl = enmFindLotFl.All

            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""

            TukaCd = ""
            SyokeihiFl = enmFindSyokeihiKbn.All

            BugyoKariKmk = ""
            BugyoKariHjo = ""
            YayoiKariKmk = ""
            YayoiKariHjo = ""
            DaijinKariKmk = ""
            DaijinKariHjo = ""


            JurHissuFl = enmFindJurHissuFl.All


            ZaikoYouhi = enmFindZaikoYouhi.All
            KakerituYouhi = enmFindKakerituYouhi.All

            HinSyuCdHtu = ""
            HinSyuCdSir = ""
            HinSyuCdJyu = ""
            HinSyuCdUri = ""
            HinSyuCdNsk = ""
            HinSyuCdPrd = ""

            KouseiFl = 0

            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""

            TanaHou = enmFindTanaHou.All
            GenkaHou = enmFindGenkaHou.All

            TokskCd = ""
            SirskCd = ""
            TankaFl = enmFindTankaFl.All
            GenTankaFl = enmFindGenTankaFl.All
            ZaiTankaFl = enmFindZaiTankaFl.All

            SiyoKbn = MstDef.defFindSiyoKbn.All          '使用区分

            Hindo = ""

            TrkSouko = ""
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""

            Inpman = ""
            Cnter = -1                              'FindNext用カウンター

            Junjo = 0

        End Sub


    End Structure


    ''' <summary>
    ''' Private descriptor of one table column: the table name, a second table name that the
    ''' parameter calls JpnNm, and a column name. SetValue fills all three in one statement, so a
    ''' list of entries can be built line by line.
    ''' </summary>
    Private Structure typDelCheck
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure

    ''' <summary>
    ''' Record for one SOUKO_CD/HIN_CD pair. It carries names for both sides, three stock-level
    ''' Decimals, and the ST_KAZN date, quantity, weight-unit and amount values.
    ''' </summary>
    Public Structure gtypSoukoHin
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        Dim SOUKO_NM As String
        Dim SOUKO_RM As String
        Dim HIN_NM As String
        Dim HIN_RM As String
        Dim HIN_NM2 As String
        Dim SAITEI_ZAI As Decimal
        Dim TEKISEI_ZAI As Decimal
        Dim SAIDAI_ZAI As Decimal
        Dim ST_KAZN_YMD As String
        Dim ST_KAZN_SUR As Decimal
        Dim ST_KAZN_JUR As Decimal
        Dim ST_KAZN_KIN_NUKI As Decimal
        Dim CNTER As Integer
        'Initialize
        Public Sub Initialize()
            SOUKO_CD = ""
            HIN_CD = ""
            SOUKO_NM = ""
            SOUKO_RM = ""
            HIN_NM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            SAITEI_ZAI = 0
            TEKISEI_ZAI = 0
            SAIDAI_ZAI = 0
            ST_KAZN_YMD = ""
            ST_KAZN_SUR = 0
            ST_KAZN_JUR = 0
            ST_KAZN_KIN_NUKI = 0
            ' CNTER uses the same -1 starting value as gtypHin and gtypSearch.
            CNTER = -1
        End Sub

    End Structure

    ''' <summary>
    ''' Every enmFind... filter enum except enmFindKouseiFl reserves All = -1 next to the
    ''' non-negative values it matches on.
    ''' </summary>
    Public Enum enmFindLotFl As Integer
        All = -1
        Normal = 0
        Lot = 1
    End Enum

    Public Enum enmFindSyokeihiKbn As Integer
        All = -1
        Normal = 0
        Syokeihi = 1
    End Enum


    ''' <summary>
    ''' Here 1 is parJur, while in enmFindTankaFl below 1 is parCase. The same Integer therefore
    ''' means a different choice depending on which filter it is stored in.
    ''' </summary>
    Public Enum enmFindZaiTankaFl As Integer
        All = -1
        parSur = 0
        parJur = 1

    End Enum


    ''' <summary>
    ''' TankaFl pairs parSur with parCase, unlike the ZaiTanka and GenTanka filters, which pair
    ''' parSur with parJur.
    ''' </summary>
    Public Enum enmFindTankaFl As Integer
        All = -1
        parSur = 0
        parCase = 1
    End Enum

    Public Enum enmFindGenTankaFl As Integer
        All = -1
        parSur = 0
        parJur = 1
    End Enum
    ''' <summary>
    ''' JurHissuFl, ZaikoYouhi and KakerituYouhi share the layout All = -1, NotNeed = 0, Need = 1.
    ''' </summary>
    Public Enum enmFindJurHissuFl As Integer
        All = -1
        NotNeed = 0
        Need = 1
    End Enum


    Public Enum enmFindZaikoYouhi As Integer
        All = -1
        NotNeed = 0
        Need = 1
    End Enum

    Public Enum enmFindKakerituYouhi As Integer
        All = -1
        NotNeed = 0
        Need = 1
    End Enum


    ''' <summary>
    ''' The values jump from 2 to 12. This enum has no member 3, which enmFindTanaHou defines as
    ''' ZaikoTnk, so a 3 stored in GenkaHou has no named member.
    ''' </summary>
    Public Enum enmFindGenkaHou As Integer
        All = -1
        StandardCost = 0        '標準原価方式
        LastSir = 1             '前回仕入原価方式
        MovingAvg = 2           '移動平均仕入原価方式
        SoukoMovingAvg = 12     '倉庫移動平均
    End Enum

    ''' <summary>
    ''' This is the only enum here without an All member. Its values are the powers of two 1, 2 and
    ''' 4, and gtypSearch.KouseiFl holds them as a plain Integer.
    ''' </summary>
    Public Enum enmFindKouseiFl As Integer
        Nasi = 1            '構成商品無し
        KanseiHin = 2       '受払い品
        SetHin = 4          'セット品
    End Enum

    ''' <summary>
    ''' Shares the values 0, 1, 2 and 12 with enmFindGenkaHou and adds ZaikoTnk = 3. The two enums
    ''' can be cast into each other only for the shared members.
    ''' </summary>
    Public Enum enmFindTanaHou As Integer
        All = -1
        StandardCost = 0        '標準原価方式
        LastSir = 1             '前回仕入原価方式
        MovingAvg = 2           '移動平均仕入原価方式
        SoukoMovingAvg = 12     '倉庫別移動平均原価方式
        ZaikoTnk = 3              '最終仕入単価方式　　2016.12.08
    End Enum

End Class
