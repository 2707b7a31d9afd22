' Holds the in-memory record layouts for a sales slip: header, line, search and work structures,
' each with an Initialize that sets defaults. It also defines two private helpers that copy
' allocation totals from D34_HAIFU back into the slip tables. A header owns its lines through its
' Bd list, and header Clone deep-copies that list so copies do not share line rows.
' Update_D12_URI_BD_HaifuKin rewrites each line's allocation amount and its cost after allocation.
' Update_D11_URI_HD_HaifuSumi sets the header's allocated flag from the same D34_HAIFU rows. Both
' helpers return 0 on success and -255 on any failure, with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Data.SqlClient

Partial Public Class CLS_D11_Uri
#Region "構造体定義"
    ''' <summary>
    ''' None is the zero member, so a header field of this type reads None even before Initialize
    ''' runs.
    ''' </summary>
    Public Enum enmAutoMakeKaisyuYotei
        None
        DeleteOnly
        ReMake
    End Enum

    ''' <summary>
    ''' The explicit values -1, 0, 1 and 2 let an instruction be stored or compared as an integer.
    ''' Because Skip is 0, a freshly declared structure already carries Skip.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1            '削除指示
        Skip = 0            'スキップ指示
        Add = 1             '新規指示
        Upd = 2             '更新指示
    End Enum

    ''' <summary>
    ''' One sales line as it is held in memory. Initialize must be called before use, because the
    ''' String fields otherwise start as Nothing rather than "".
    ''' </summary>
    Public Structure gtypUriBd
        Public DelChk As Boolean
        Public MEI_SEQ As Integer       '明細SEQ
        Public LINE_NO As Integer       '行№
        Public DENKU_CD As String       '伝区CD
        Public JDATA_NO As Integer      '受番
        Public JYU_NO As String         '受注№
        Public CNTER_Jyu As Integer     '受注カウンタ
        Public JMEI_SEQ As Integer      '受明細SEQ
        Public JLINE_NO As Integer      '受行№
        Public SOUKO_CD As String       '倉庫CD
        Public HIN_CD As String         '品CD
        Public LOT_RENBAN As Integer    'ロット連番
        Public LOT_NO As String         'ロットNO
        Public SELL_BY_YMD As String    '賞味期限
        Public HIN_NM1 As String        '品名
        Public KIKAKU As String         '規格
        Public HIN_SYU_CD As String    'Ａ品種CD
        Public KAZEI_CD As String       '課税区分
        Public ZEIRIT As Integer        '税率
        Public G_TANKA_FL As String     '外貨単価FL 
        Public TANKA_FL As String       '単価FL
        Public IRI_SUR As Decimal       'ケース入数
        Public CASE_SUR As Decimal      'ケース数
        Public TANI_JUR As Decimal      '単位重量
        Public SUR As Decimal           '数量
        Public TANI_NM As String        '単位
        Public JUR As Decimal           '重量
        Public TANKA As Decimal         '単価
        Public KIN As Decimal           '金額
        Public ZEIOFF As Decimal        '非課税金額
        Public ZEI As Decimal           '消費税
        Public IKKATUZEI As Decimal     '一括内消費
        Public GENTANKA As Decimal      '原単価
        Public GEN_ZEIOFF As Decimal    '原非課税対象額
        Public GEN_ZEIOFF_MOTO As Decimal    '原非課税対象額(元値)
        Public HAIFU_KIN As Decimal     '配賦金額
        Public GAI_TANKA As Decimal     '外貨単価
        Public GAI_KIN As Decimal       '外貨金額
        Public BIKOU As String          '備考
        Public BIKOU2 As String         '備考2(トクコメ入力)
        Public CHECK_MK As Integer       'チェックマーク
        Public UGSF_FL As Integer       '受渡場所不一致FL
        Public TRK_YMD As String        '登録日
        Public MNT_YMD As String        '処理日
        Public CHG_YMD As String         '変更日
        Public INPMAN As String         '入力者
        Public CNTER As Integer         'カウンタ
        ''' <summary>
        ''' JyuSur, JyuJur and JyuKin are not table columns of the line. Initialize resets them to
        ''' 0.
        ''' </summary>
        Public JyuSur As Decimal        '受注数量(List<gtypUriBd>で初期化)
        Public JyuJur As Decimal        '受注重量(List<gtypUriBd>で初期化)
        Public JyuKin As Decimal        '受注金額(List<gtypUriBd>で初期化)

        Public SYUKKA_FL As FKDef.genmSyukkaFl              '出荷FL

        '処理用項目(SalesSlipは持たない)
        Public SyukkaCnt_Other As Integer                  'その他の伝票で出荷がある数をカウント（売上訂正では必須
        Public SyukkaSur_Other As Decimal                  'その他の伝票で出荷のある数量合計
        Public SyukkaJur_Other As Decimal                  'その他の伝票で出荷のある数量合計
        Public SyukkaKin_Other As Decimal                  'その他の伝票で出荷のある数量合計
        Public LOT_IN_YMD As String                        'ロット入荷日 2016.12.01

        Public TANKA_UPD_FL As FKDef.genmTankaUpdFl        '単価更新

        ''' <summary>
        ''' Holds one of the enmKouSiji values and is reset to Skip by Initialize.
        ''' </summary>
        Public KousinSiji As enmKouSiji         ' 1Add, -1Del, 2Update, 0Skip

        Public DENKU_RM As String       '伝区名 2016.10.28
        Public SOUKO_RM As String       '倉庫名 2020.12.17
        Public Sou_JIGYOU_CD As String   '倉庫事業所CD 2021.01.07 
        Public HIN_SYU_RM As String   '品種略名
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr '品種区分
        Public KAZEI_RM As String       '課税区分略名
        Public UriRelaySirMeiCnt As Integer     '売上と出荷明細の関連データカウント 2020.03.05
        Public JyuRelayHtuMeiCnt As Integer     '受注と発注明細の関連データカウント 2022.01.12
        Public JyuRelaySirMeiCnt As Integer     '受注と出荷明細の関連データカウント 2022.01.12

        Public Hin_JIGYOU_CD As String          '品事業所(MでなくM2の事業所)
        Public Hin_LOT_FL As FKDef.genmLotFl    'ロットマスターFL
        Public Hin_KAZEI_URICD As String        '課税区分売上CD
        Public Hin_KAZEI_SIRCD As String        '課税区分仕入CD

        Public Hin_HGEN_TNK_NUKI As Decimal     '品マスタの規格原価
        Public Hin_TANI_JUR As Decimal          '品マスタの重量
        Public Hin_JUR_TANI_NM As String        '品マスタの重量単位
        Public Hin_HIRI_SUR As Decimal          '品マスタの比率数量
        '2021/01/07 add ↓
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi          '在庫日付按分FL            2021/02/15
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou              '原価積上法方法FL          2021/02/15
        Public GenTnk_Standard As Decimal       '標準原単価            2021/02/15
        Public GenTnk_ZaikoTnk As Decimal       '在庫原単価            2021/02/15
        Public Hin_ZAIKO_TNK_NUKI As Decimal    '在庫原単価の非課税対象額(使うかな) 2021/03/22
        Public Hin_ZAIKO_JUR_TNK_NUKI As Decimal '在庫原単価の非課税対象額(使うかな) 2021/03/22
        '2021/03/22 add ↓ 
        Public GenTnk_Lot As Decimal            'ロット管理用原単価 2021.03.19
        '2021/01/07 add ↑

        Public Sub Initialize()
            ' Sets every field to a known default so that a reused structure keeps nothing from
            ' its previous line.
            DelChk = False
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            JDATA_NO = 0
            JYU_NO = ""
            ' Both counters start at -1 rather than 0, so an initialized line can be told apart
            ' from one whose counter was loaded as zero.
            CNTER_Jyu = -1
            JMEI_SEQ = 0
            JLINE_NO = 0
            SOUKO_CD = ""
            HIN_CD = ""
            LOT_RENBAN = 0
            LOT_NO = ""
            SELL_BY_YMD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KAZEI_CD = ""
            ZEIRIT = 0
            ' Both price flags default to "P", the same value typTokNouHinSurArg.Initialize uses
            ' for TANKA_FL.
            G_TANKA_FL = "P"
            TANKA_FL = "P"
            IRI_SUR = 0
            CASE_SUR = 0
            TANI_JUR = 0
            SUR = 0
            TANI_NM = ""
            JUR = 0
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            GENTANKA = 0
            GEN_ZEIOFF = 0
            GEN_ZEIOFF_MOTO = 0
            HAIFU_KIN = 0
            GAI_TANKA = 0
            GAI_KIN = 0
            BIKOU = ""
            BIKOU2 = ""
            CHECK_MK = 0
            UGSF_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1
            JyuSur = 0
            JyuJur = 0
            JyuKin = 0

            SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            SyukkaCnt_Other = 0
            SyukkaSur_Other = 0
            SyukkaJur_Other = 0
            SyukkaKin_Other = 0
            LOT_IN_YMD = ""

            TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi

            KousinSiji = enmKouSiji.Skip

            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""

            HIN_SYU_RM = ""
            ' CType(0, …) gives the enum's zero value whether or not that enum names a member for
            ' 0.
            HIN_SYU_BNR = CType(0, FKDef.genmHinSyuBnr)
            KAZEI_RM = ""
            UriRelaySirMeiCnt = 0
            JyuRelayHtuMeiCnt = 0
            JyuRelaySirMeiCnt = 0

            Hin_JIGYOU_CD = ""
            Hin_LOT_FL = FKDef.genmLotFl.Normal
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_TANI_JUR = 0
            Hin_JUR_TANI_NM = ""
            Hin_HIRI_SUR = 0

            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed    '2021/02/15 add
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost   '2021/02/15 add
            GenTnk_Standard = 0                               '2021/02/15 add
            GenTnk_ZaikoTnk = 0                               '2021/02/15 add
            Hin_ZAIKO_TNK_NUKI = 0                            '2021/03/22 add
            Hin_ZAIKO_JUR_TNK_NUKI = 0                        '2021/03/22 add
            '2021/03/22 add ↓
            GenTnk_Lot = 0
            '2021/03/22 add ↑


        End Sub

        ''' <summary>
        ''' MemberwiseClone on a structure returns a boxed copy, which CType unboxes. Every field is
        ''' a value type or an immutable String, so the copy shares nothing that can change under
        ''' it.
        ''' </summary>
        Public Function Clone() As gtypUriBd
            Return CType(Me.MemberwiseClone, gtypUriBd)
        End Function
    End Structure

    '売上ヘッダー ****************************************************************************************
    Public Structure gtypUriHd
        Public KAISYA_CD As String          '会社cd
        Public DATA_NO As Integer           '売上データNO
        Public SETL_YMD As String           '精算日
        Public MON_SIMYMD As String         '締日
        Public DEN_YMD As String            '伝票日付
        Public HAIT_YMD As String           '配達日
        Public TIKU_CD As String            '地区CD
        Public DEN_NO As Integer            '伝票番号
        Public SEQSK_CD As String           '請求CD
        Public TOKSK_CD As String           '得意先CD
        Public TOKSK_NM1 As String          '得意先名1
        Public TOKSK_NM2 As String          '得意先名2
        Public GOTANTOU As String           '御担当
        Public GENKAKE_FL As FKDef.genmGenKakeFl            '現掛区分
        Public TAX_PROC_FL As FKDef.genmTaxProcFl           '税処理区分
        Public JDATA_NO As Integer          '受注NO
        Public JYU_NO As String             '受注№
        Public TOKSK_TNO As String          '得意先注文№
        Public TAN_CD As String             '担当者コード
        Public BUKA_CD As String            '部課CD
        Public JIGYOU_CD As String          '事業所CD
        Public KENMEI As String             '件名
        Public NOUNYU_CD As String          '納入先cd
        Public NOUNYU_NM1 As String         '納入先名1
        Public NOUNYU_NM2 As String         '納入先名2
        Public POST_NO As String            '郵便番号
        Public ADR1 As String               '住所1
        Public ADR2 As String               '住所2
        Public ADR3 As String               '住所3
        Public ADR4 As String               '住所4
        Public TELNO As String              '電話番号
        Public FAXNO As String              'ファックス番号
        Public NOUNYU_GOTANTOU As String    '御担当
        Public SIME_YMD As String           '締め日付
        Public KEIJO_FL As FKDef.genmKeijoFl                '計上区分
        Public TEKI_CD As String            '摘要マスターCD
        Public TEKI_NM1 As String           '摘要1
        Public TEKI_NM2 As String           '摘要2
        Public TUKA_CD As String            '通貨CD
        Public RATE As Decimal              'レート
        Public SHIP_VIA As String           '段落ち込み
        Public VESSEL_NAME_TITLE As String  'タイトル
        Public VESSEL_NAME As String        '船名
        Public HAIFU_SUMI_FL As Integer     '配賦済みFL
        Public MEMO As String               'メモ
        Public CHECK_FL As Integer          '記録FL
        Public DEN_FL As Integer            '伝票出力
        Public PACKLIST_FL As Integer       'パックリスト出力FL
        Public INVOICE_FL As Integer        'インボイス出力FL
        Public TENSO_FL As FKDef.genmTensoFl                '転送FL
        Public SEIQ_FL As Integer           '請求取込FL
        Public IMPORT_FL As Integer         'Impoter取込FL
        Public TRK_YMD As String            '登録日
        Public MNT_YMD As String            '更新日
        Public CHG_YMD As String            '処理日
        Public INPMAN As String             '入力者
        Public CNTER As Integer             'カウンタ
        Public CNTER_Jyu As Integer         '受注カウンタ
        Public KNG_HSU_FL As FKDef.genmKngHsuFl            '金額端数FL
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl            '消費税端数FL
        Public CNTER_Tok As Integer         '得意先カウンタ
        ''' <summary>
        ''' Bd is a List, a reference type. A plain assignment of the header therefore shares the
        ''' same line list, and Clone exists to avoid that.
        ''' </summary>
        Public Bd As List(Of gtypUriBd)     '売上明細
        '処理用項目
        Public KousinSiji As enmKouSiji ' 1:Add, -1:Del, 2:Update, 0:Skip
        Public TIKU_NM As String  '明細グリッドへ表示用 2016.04.27
        Public TOKSK_RM As String '明細グリッドへ表示用 2016.04.27
        Public TAN_RM As String   '明細グリッドへ表示用 2016.04.27
        Public JIGYOU_RM As String   '明細グリッドへ表示用 2016.04.27
        Public INPMAN_RM As String   '明細グリッドへ表示用 2016.05.23
        Public Max_MEI_SEQ As Integer '明細SEQ最大値 2020.06.29
        Public AutoMake_KaisyuYoteiData As enmAutoMakeKaisyuYotei '回収予定データ自動作成種別 2024.10.04
        Public GokeiKin_for_KaisyuYoteiData As Decimal            '回収予定データ自動作成用の金額集計(内消抜） 2024.10.07

        ''' <summary>
        ''' Nested receivables master record. Header Initialize resets it through its own
        ''' Initialize.
        ''' </summary>
        Public KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu

        Public Sub Initialize()
            KAISYA_CD = ""          '会社cd
            DATA_NO = 0           '売上データNO
            SETL_YMD = ""           '精算日
            MON_SIMYMD = ""         '締日
            DEN_YMD = ""            '伝票日付
            HAIT_YMD = ""           '配達日
            TIKU_CD = ""            '地区CD
            DEN_NO = 0            '伝票番号
            SEQSK_CD = ""           '請求CD
            TOKSK_CD = ""           '得意先CD
            TOKSK_NM1 = ""          '得意先名1
            TOKSK_NM2 = ""          '得意先名2
            GOTANTOU = ""           '御担当
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake           '現掛区分
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto          '税処理区分
            JDATA_NO = 0          '受注NO
            JYU_NO = ""             '受注№
            TOKSK_TNO = ""          '得意先注文№
            TAN_CD = ""             '担当者コード
            BUKA_CD = ""            '部課CD
            JIGYOU_CD = ""          '事業所CD
            KENMEI = ""             '件名
            NOUNYU_CD = ""          '納入先cd
            NOUNYU_NM1 = ""         '納入先名1
            NOUNYU_NM2 = ""         '納入先名2
            POST_NO = ""            '郵便番号
            ADR1 = ""               '住所1
            ADR2 = ""               '住所2
            ADR3 = ""               '住所3
            ADR4 = ""               '住所4
            TELNO = ""              '電話番号
            FAXNO = ""              'ファックス番号
            NOUNYU_GOTANTOU = ""    '御担当
            SIME_YMD = ""           '締め日付
            KEIJO_FL = FKDef.genmKeijoFl.Mi          '計上区分
            TEKI_CD = ""            '摘要マスターCD
            TEKI_NM1 = ""           '摘要1
            TEKI_NM2 = ""           '摘要2
            ' Currency defaults to JPY with RATE 1, so foreign amounts equal yen amounts until
            ' both are changed.
            TUKA_CD = "JPY"            '通貨CD
            RATE = 1              'レート
            SHIP_VIA = ""           '段落ち込み
            VESSEL_NAME_TITLE = "Vessel Name"  'タイトル
            VESSEL_NAME = ""        '船名
            HAIFU_SUMI_FL = 0     '配賦済みFL
            MEMO = ""               'メモ
            CHECK_FL = 0          '記録FL
            DEN_FL = 0            '伝票出力
            PACKLIST_FL = 0       'パックリスト出力FL
            INVOICE_FL = 0        'インボイス出力FL
            TENSO_FL = FKDef.genmTensoFl.Mi          '転送FL
            SEIQ_FL = 0           '請求取込FL
            IMPORT_FL = 0         'Impoter取込FL
            TRK_YMD = ""            '登録日
            MNT_YMD = ""            '更新日
            CHG_YMD = ""            '処理日
            INPMAN = ""             '入力者
            ' All three counters start at -1, matching the line structure's convention.
            CNTER = -1          'カウンタ
            CNTER_Jyu = -1      '受注カウンタ
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down          '金額端数FL
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down          '消費税端数FL
            CNTER_Tok = -1      '得意先カウンタ
            ' Gives the header an empty, non-null list. Clone and any Bd.Add rely on Bd not being
            ' Nothing.
            Bd = New List(Of gtypUriBd)
            Bd.Clear()   '売上明細
            KousinSiji = enmKouSiji.Skip
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""
            Max_MEI_SEQ = 0
            AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.None
            GokeiKin_for_KaisyuYoteiData = 0

            ' KaisyuMstRec is a field, so calling Initialize on it changes this header's own copy
            ' in place.
            KaisyuMstRec.Initialize()
        End Sub

        ''' <summary>
        ''' Returns an independent copy of the header. Calling it before Initialize throws a
        ''' NullReferenceException at Bd.Count, because Bd is then Nothing.
        ''' </summary>
        Public Function Clone() As gtypUriHd
            ' MemberwiseClone copies the Bd reference only. Without the loop below, the original
            ' and the copy would share one list.
            Dim RtnStr As gtypUriHd = CType(Me.MemberwiseClone, gtypUriHd)
            Dim ListWok As New List(Of gtypUriBd)
            Dim ListWok2 As New List(Of gtypUriBd)


            '明細のDeep Copy
            For ii As Integer = 0 To Bd.Count - 1
                ' Each row is cloned twice, so the original and the returned header each get their
                ' own row copies. For example, with 3 lines both lists end up holding 3 distinct
                ' copies.
                ListWok.Add(Bd(ii).Clone())
                ListWok2.Add(Bd(ii).Clone())
            Next
            ' Inside a structure method, this assigns the caller's own variable. After Clone, the
            ' original header also points at a fresh list, and any other holder of the old list no
            ' longer shares rows with it.
            Bd = ListWok
            RtnStr.Bd = ListWok2

            Return RtnStr
        End Function
    End Structure

    ''' <summary>
    ''' Search conditions for slips, mostly as From/To pairs, reset by Initialize to 0, "" or the
    ''' values below.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer                 '売上データNoFrom
        Public DataNo_To As Integer                 '売上データNoTo
        Public DenNo_Fr As String                  '伝票番号From
        Public DenNo_To As String                  '伝票番号To
        Public GenkakeFl As FKDef.genmGenKakeFl       '現掛FL
        Public JDataNo_Fr As Integer                '受注データNoFrom
        Public JDataNo_To As Integer                '受注データNoTo
        Public JyuNo_Fr As String                  '受注No.From
        Public JyuNo_To As String                  '受注No.To
        Public SeqskCd As String                  '請求先CD(伝区×得意先で一意)
        Public TokskCd As String                  '得意先CD
        Public TanCd As String                    '担当者CD
        Public DenYmd_Fr As String                '伝票日付From
        Public DenYmd_To As String                '伝票日付To
        Public SimeYmd_Fr As String                '締め日付From
        Public SimeYmd_To As String                '締め日付To
        Public ImportFl As Integer                  'インポートFL
        Public Trk_Ymd_Fr As String               '登録日From
        Public Trk_Ymd_To As String               '登録日To
        Public Inpman As String                   '入力者
        Public OrderBy As String                  '表示順
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            ' GenkakeFl resets to None and ImportFl to -1, not to 0.
            GenkakeFl = FKDef.genmGenKakeFl.None
            JDataNo_Fr = 0
            JDataNo_To = 0
            JyuNo_Fr = ""
            JyuNo_To = ""
            SeqskCd = ""
            TokskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""
            ImportFl = -1
            Trk_Ymd_Fr = ""
            Trk_Ymd_To = ""
            Inpman = ""
            OrderBy = ""

        End Sub
    End Structure

    '売上データ読込条件用
    Private Structure typTokNouHinSurArg
        ''' <summary>
        ''' Argument bundle of customer, delivery place, item, price and quantity values. TANKA_FL
        ''' defaults to "P" here as well.
        ''' </summary>
        Public KAISYA_CD As String
        Public TOKSK_CD As String
        Public NOUNYU_CD As String
        Public HIN_CD As String
        Public TANKA_FL As String  'FkConstClass.CstrTankaFl
        Public SUR As Decimal
        Public TANKA As Decimal
        Public ZEIRIT As Integer
        ''' <summary>
        ''' TO_SUR is the order remaining quantity after registration, according to its own comment.
        ''' </summary>
        Public TO_SUR As Decimal      '登録後受注残数量
        Public Sub Initialize()
            KAISYA_CD = ""
            TOKSK_CD = ""
            NOUNYU_CD = ""
            HIN_CD = ""
            TANKA_FL = "P"
            SUR = 0
            ZEIRIT = 0
            TANKA = 0
        End Sub
    End Structure

    '受注BD更新データ
    Private Structure typJyuUpd
        ''' <summary>
        ''' Groups one order by JDATA_NO and its CNTER with the list of its line SEQs. Initialize
        ''' creates the list so that Add can be called at once.
        ''' </summary>
        Public JDATA_NO As Integer
        Public CNTER As Integer
        Public JMEI_SEQ As List(Of Integer)
        Public Sub Initialize()
            JDATA_NO = 0
            CNTER = -1
            JMEI_SEQ = New List(Of Integer)
            JMEI_SEQ.Clear()
        End Sub
    End Structure

    '回収予定更新
    Private Structure typKaisyuYotei
        ''' <summary>
        ''' One receivables-schedule entry keyed by company, billing code and data no, with dates,
        ''' type flag and amounts.
        ''' </summary>
        Public KAISYA_CD As String
        Public SEQSK_CD As String
        Public DATA_NO As Integer
        Public SIME_YMD As String
        Public KAISYU_YMD As String
        Public KAISYU_SYU_FL As FKDef.genmKaisyuSyuFl
        Public KAISYU_KIN As Decimal
        Public SEIQ_ZAN As Decimal
        Public Sub Initialize()
            KAISYA_CD = ""
            SEQSK_CD = ""
            DATA_NO = 0
            SIME_YMD = ""
            KAISYU_YMD = ""
            ' The type flag resets to Nasi and both amounts to 0.
            KAISYU_SYU_FL = FKDef.genmKaisyuSyuFl.Nasi
            KAISYU_KIN = 0
            SEIQ_ZAN = 0
        End Sub
    End Structure

#End Region

    '============================================================================
    'NAME    Update_D12_URI_BD_HaifuKin
    'Function: 売上データ用Com01アクセスクラス 売上BD情報の更新（配賦金額、配賦後原価の登録）
    'Argument:   INT arg1  - PI_UriDataNo          I/売上データNO
    'MOD START  2024.10.11 BOMマスタ処理対応
    'Argument:   STR arg2  - PI_MntYmd         I/処理日
    'Argument:   STR arg3  - PO_ErrMsg         O/エラーメッセージ格納エリア
    'Function: Update_D12_URI_BD_HaifuKin = INT- 0: 処理成功 0以外:処理失敗
    'Update:
    '============================================================================
    Private Function Update_D12_URI_BD_HaifuKin(ByRef PI_UriDataNo As Integer, _
                                                PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer
        'MOD 2020/10/08
        Dim RtnInt As Integer = -255 '0:ok -9:error
        ' Result code from m_Com01.RunSql. Only Ok lets the method reach success.
        Dim RstCOM01 As Com01Def.Com01Err
        ' The SQL text is built as one string with the values embedded as literals.
        Dim MySql As New StringBuilder()
        Try
            PO_ErrMsg = ""

            ' Clears the builder so the statement starts empty.
            MySql.Length = 0
            ' Uses the UPDATE … FROM form of SQL Server. Each D12_URI_BD row takes its values from
            ' the matching row of the derived table A.
            MySql.AppendLine("UPDATE D12_URI_BD SET ")
            MySql.AppendLine(" HAIFU_KIN = A.HAIFU_KIN, ")   'add 2014/10/03
            ' The cost after allocation is rebuilt from GEN_ZEIOFF_MOTO rather than added to the
            ' current GEN_ZEIOFF, so running this again with the same D34_HAIFU data gives the
            ' same result. Example: a base of 10000 with allocations of 300 and 200 gives
            ' HAIFU_KIN 500 and GEN_ZEIOFF 10500.
            MySql.AppendLine(" GEN_ZEIOFF = (GEN_ZEIOFF_MOTO + A.HAIFU_KIN), ")   'add 2014/10/03
            ' Single quotes are doubled so the value stays inside its SQL string literal.
            MySql.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            MySql.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            MySql.AppendLine(" INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', ")
            ' Each updated line row's counter goes up by one.
            MySql.AppendLine(" CNTER = (CNTER+1) ")
            MySql.AppendLine("FROM ")
            MySql.AppendLine(" (")
            MySql.AppendLine("  SELECT ")
            MySql.AppendLine("   MEI_SEQ, ")
            ' IsNull turns a SUM over only-null HAIFU_KIN values into 0.
            MySql.AppendLine("   IsNull(SUM(HAIFU_KIN), 0) AS HAIFU_KIN ")
            MySql.AppendLine("  FROM D34_HAIFU ")
            MySql.AppendLine("  WHERE ")
            MySql.AppendLine("   DATA_NO = " & PI_UriDataNo & " AND ")
            ' Only D34_HAIFU rows with DEN_BNR_CD '5' count. The header method below uses the same
            ' filter.
            MySql.AppendLine("   DEN_BNR_CD = '5' AND ")
            MySql.AppendLine("   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'  ")
            ' GROUP BY gives one summed row per line MEI_SEQ.
            MySql.AppendLine("  GROUP BY MEI_SEQ ")
            MySql.AppendLine(" ) AS A ")
            MySql.AppendLine("WHERE ")
            ' This is an inner join. Line rows with no matching D34_HAIFU rows are not updated and
            ' keep their earlier HAIFU_KIN and GEN_ZEIOFF.
            MySql.AppendLine(" D12_URI_BD.MEI_SEQ = A.MEI_SEQ AND ")
            ' The integer data no is embedded directly. It is ByRef but never changed here.
            MySql.AppendLine(" D12_URI_BD.DATA_NO = " & PI_UriDataNo & " AND ")
            MySql.AppendLine(" D12_URI_BD.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'  ")
            ' Runs the statement and returns a Com01Err code instead of throwing.
            RstCOM01 = m_Com01.RunSql(MySql.ToString, 0)
            Select Case RstCOM01
                ' Ok does nothing here, so control falls through to RtnInt = 0.
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    ' Chr(13) & Chr(10) breaks the message line before the context text.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、配賦先データの更新処理ができませんでした。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(売上ボディ　配賦金額および配賦後原価更新　売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "])"
                    ' Exit Try skips the RtnInt = 0 below, so the method returns -255 with the
                    ' message set.
                    Exit Try
                Case Else
                    PO_ErrMsg = "配賦先の売上ボディ更新に失敗しました。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(売上ボディ　配賦金額および配賦後原価更新　売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok.
            RtnInt = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class's
            ' type and this method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf + vbCrLf & _
            sf.GetMethod().ReflectedType.ToString() + vbCrLf & _
                sf.GetMethod().Name
        Finally
        End Try
        ' 0 means the update ran. -255 means a lock error, another SQL error or an exception, with
        ' PO_ErrMsg explaining which.
        Return RtnInt
    End Function

    '============================================================================
    'NAME    Update_D11_URI_HD_HaifuSumi
    'Function: 売上ヘッダー用Com01アクセスクラス 配賦済みフラグおよびカウンタの更新
    'Argument:   INT arg1  - PI_UriDataNo         I/売上データNO
    'MOD START  2024.10.11 BOMマスタ処理対応
    'Argument:   STR arg2  - PI_MntYmd         I/処理日
    'Argument:   STR arg3  - PO_ErrMsg         O/エラーメッセージ格納エリア
    'Function: Update_D11_URI_HD_HaifuSumi = INT- 0: 処理成功 0以外:処理失敗
    'Update:
    '============================================================================
    Private Function Update_D11_URI_HD_HaifuSumi(ByRef PI_UriDataNo As Integer, _
                                                 PI_MntYmd As String, _
                                                 ByRef PO_ErrMsg As String) As Integer
        'MOD 2020/10/08
        Dim RtnInt As Integer = -255 '0:ok -9:error
        ' Same result handling as the line update: only Ok leads to success.
        Dim RstCOM01 As Com01Def.Com01Err
        Dim MySql As New StringBuilder()
        Try
            PO_ErrMsg = ""

            MySql.Length = 0
            ' Header update in the same UPDATE … FROM form, joined to a one-row aggregate.
            MySql.AppendLine("UPDATE D11_URI_HD Set ")
            ' The flag becomes 0 when no allocation rows were counted and 1 otherwise. For
            ' example, a count of 0 gives 0 and a count of 3 gives 1.
            MySql.AppendLine(" HAIFU_SUMI_FL = (CASE WHEN A.HAIFU_COUNT = 0 THEN 0 ELSE 1 END), ")
            ' The program id is passed through Com06.Com06_ForSql, while the other string values
            ' use Replace to double their quotes.
            MySql.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")
            MySql.AppendLine(" MNT_PC_NM = '" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ")
            MySql.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            MySql.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            MySql.AppendLine(" INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', ")
            MySql.AppendLine(" CNTER = (CNTER+1) ")
            MySql.AppendLine("FROM ")
            MySql.AppendLine(" (")
            MySql.AppendLine("  SELECT ")
            ' COUNT(MOTO_DATA_NO) counts only rows where MOTO_DATA_NO is not null.
            MySql.AppendLine("   COUNT(MOTO_DATA_NO) AS HAIFU_COUNT ")
            MySql.AppendLine("  FROM D34_HAIFU ")
            MySql.AppendLine("  WHERE ")
            MySql.AppendLine("   DATA_NO = " & PI_UriDataNo & " AND ")
            ' Same DATA_NO, DEN_BNR_CD and company filter as the line update, so the flag reflects
            ' the same rows that were summed there.
            MySql.AppendLine("   DEN_BNR_CD = '5' AND ")
            MySql.AppendLine("   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'  ")
            ' There is no GROUP BY, so A always has exactly one row. The header is updated even
            ' when no D34_HAIFU rows match, and its flag then becomes 0.
            MySql.AppendLine(" ) AS A ")
            MySql.AppendLine("WHERE ")
            ' Restricts the update to this data no within the current company.
            MySql.AppendLine(" DATA_NO = " & PI_UriDataNo & " AND ")
            MySql.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'  ")
            ' Runs the statement and returns a Com01Err code instead of throwing.
            RstCOM01 = m_Com01.RunSql(MySql.ToString, 0)
            Select Case RstCOM01
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(売上ヘッダ　配賦済みフラグおよびカウンタ更新　売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "])"
                    ' Exit Try skips RtnInt = 0, so the method returns -255 with the message set.
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上ヘッダの更新に失敗しました。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(売上ヘッダ　配賦済みフラグ及びカウンタ更新　売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok.
            RtnInt = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names this class and this method.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf + vbCrLf & _
            sf.GetMethod().ReflectedType.ToString() + vbCrLf & _
                sf.GetMethod().Name
        Finally
        End Try
        ' Same convention as the line update: 0 on success, -255 on any failure.
        Return RtnInt
    End Function
End Class
