' Defines the record shapes for purchase data and one database update on the purchase header. The
' header structure holds its detail lines in a list, and there are separate structures for a
' detail line, for search conditions and for two private working records. Two enums mark a record
' as add, update, delete or skip, and set how settlement-plan data is handled. Initialize resets a
' structure to fixed defaults, and Clone gives a copy whose detail list is not shared.
' Update_D31_SIR_HD_HaifuSumi recounts the D34_HAIFU rows for one purchase data number, stores the
' result as a 0/1 flag and advances the header's counter, returning 0 or -255.
Option Strict Off
Option Explicit On
Imports System.Text

Partial Public Class CLS_D31_Sir

#Region "構造体"
    '************************************************************
    '仕入ヘッダ構造体Rec
    '************************************************************
    Public Structure gtypSirHd
        ''' <summary>
        ''' The header table row is located by company code plus DATA_NO, as the UPDATE in
        ''' Update_D31_SIR_HD_HaifuSumi shows, although that method takes the company code from
        ''' gstrKaiCd rather than from this field.
        ''' </summary>
        Dim KAISYA_CD As String        '会社コード
        Dim DATA_NO As Integer         '仕入ﾃﾞｰﾀNo
        Dim SETL_YMD As String         '精算日付
        Dim MON_SIMYMD As String       '月末締年月日
        Dim DEN_YMD As String          '伝票日付
        Dim HAIT_YMD As String         '配達日付
        Dim TIKU_CD As String          '地区コード
        Dim DEN_NO As Integer          '伝票ﾅﾝﾊﾞｰ
        Dim SIHSK_CD As String         '支払先コード
        Dim SIRSK_CD As String         '仕入先コード
        Dim SIRSK_NM1 As String        '仕入先名１
        Dim SIRSK_NM2 As String        '仕入先名２
        Dim GOTANTOU As String         '御担当
        Dim GENKAKE_FL As FKDef.genmGenKakeFl   '0:現金 1:掛 2:カード 3:手形
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl  '消費税処理区分 ０：請求書（外税）　１：請求書（内税）　２：納品書（外税）　３：納品書（内税）
        Dim JDATA_NO As Integer        '受注データＮＯ
        Dim JYU_NO As String           '受注ＮＯ
        Dim HDATA_NO As Integer        '発注ﾃﾞｰﾀNo
        Dim HTU_NO As String           '発注NO
        Dim TAN_CD As String           '担当者コード
        Dim BUKA_CD As String          '部課コード
        Dim JIGYOU_CD As String        '事業所コード
        Dim PROJ_CD As String          'ﾌﾟﾛｼﾞｪｸﾄｺｰﾄﾞ
        Dim KENMEI As String           '件名
        Dim CHOKUSO_CD As String       '直送先コード
        Dim CHOKUSO_NM1 As String      '直送名１
        Dim CHOKUSO_NM2 As String      '直送名２
        Dim POST_NO As String          '郵便番号
        Dim ADR1 As String             '住所１
        Dim ADR2 As String             '住所２
        Dim ADR3 As String             '住所３
        Dim ADR4 As String             '住所４
        Dim TELNO As String            '電話NO
        Dim FAXNO As String            'FAX NO
        Dim SIME_YMD As String         '締め年月日
        Dim KEIJO_FL As FKDef.genmKeijoFl           '計上フラグ
        Dim TEKI_CD As String          '摘要コード
        Dim TEKI_NM1 As String         '摘要名１
        Dim TUKA_CD As String          '通貨コード
        Dim RATE As Decimal            'レート
        Dim SHIP_VIA As String         'SHIP_VIA
        Dim TEKI_NM2 As String         '摘要名２
        Dim SIR_DEN_TYPE_FL As FKDef.genmSirDenTypeFl ' 仕入伝票種別フラグ例　0:通常伝票 1:返品伝票　2:割戻伝票
        Dim SIR_DATA_NO As Integer     '仕入ﾃﾞｰﾀNo
        Dim SIR_DEN_NO As Integer      '仕入伝票NO
        Dim URI_DATA_NO As Integer     '売上ﾃﾞｰﾀNo
        Dim URI_DEN_NO  As Integer     '売上伝票NO
        ''' <summary>
        ''' Update_D31_SIR_HD_HaifuSumi writes only 0 or 1 into this column, derived from whether
        ''' any matching D34_HAIFU rows exist.
        ''' </summary>
        Dim HAIFU_SUMI_FL As Integer   '配賦済フラグ
        Dim MEMO As String             'メモ
        Dim FILE_PATH As String        'ファイルパス
        Dim CHECK_FL As Integer        'チェックフラグ
        Dim DEN_FL As Integer          '伝票出力有無
        Dim TENSO_FL As FKDef.genmTensoFl           '転送フラグ '0:未 1:伝送中 2:伝送済
        Dim SIH_FL As Integer          '請求書チェックフラグ
        Dim IMPORT_FL As Integer       'インポートフラグ
        Dim TRK_YMD As String          '登録年月日
        Dim MNT_YMD As String          '最終メンテナンス年月日
        Dim CHG_YMD As String          '変更年月日
        Dim INPMAN As String           '更新者
        ''' <summary>
        ''' The flag update adds one to CNTER in the database, so a header value read before that
        ''' call holds a counter one behind the stored row.
        ''' </summary>
        Dim CNTER As Integer           'カウンタ
        Dim CNTER_Htu As Integer       '元になった発注カウンタ　(画面取得時)
        Dim CNTER_Jyu As Integer       '元になった受注カウンタ　(画面取得時)
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl        '金額処理端数
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl        '消費税額端数処理
        Dim CNTER_Sir As Integer       'カウンタ(在庫から削除してから追加する時に旧データのカウンタをセットする)
        '
        Dim Bd As List(Of gtypSirBd)       '仕入明細Rec（仕入データ１つ分）
        '
        Dim KousinSiji As enmKouSiji
        Dim TIKU_NM As String
        Dim SIRSK_RM As String
        Dim TAN_RM As String
        Dim JIGYOU_RM As String
        Dim INPMAN_RM As String         '更新者略称
        Dim Max_MEI_SEQ As Integer      '伝票内での最大明細№
        Dim AutoMake_KesaiYoteiData As enmAutoMakeKesaiYotei '決済予定データONに伴う自動作成はしない／削除のみ／削除と追加 が呼出し元からセットされる）
        '                                               （決済予定を削除するか否かの判断となる。基本は「何もしない」。呼出し元にゆだねる）
        '↓下記３項目は「決済予定データ更新」時、「「翌月以降」と「開発元代理店」に対しての更新」を行っている為、
        '「決済予定データ更新を」実行するたびに値の設定が必要となる。
        '・・・理由は必ず「決済伝票」は作成するからである。
        '但し、決済予定データ更新するか否かは仕入データ登録時の判断に委ねられるため、
        '決済予定データ更新を実行するか否かは、その時々となる
        Dim GokeiKin_for_KesaiYoteiData As Decimal      '合計金額        
        Dim UtiKaikKin_for_KesaiYoteiData As Decimal    '内　内回収金額
        Dim UtiMihaKin_for_KesaiYoteiData As Decimal    '内　内未払金額
        Dim KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu
        Dim HAIFU_MEI_SEQ As String     '名称としているが、伝票NOを格納するなど、一応汎用とする
        Dim HAIFU_MEI_KANZEI As String
        Dim HAIFU_MEI_KEIHI As String
        Dim HAIFU_MEI_SONOTA As String

        ''' <summary>
        ''' Puts the header back to a blank state: strings become empty, numbers become 0, counters
        ''' become -1, and the flags take the named defaults below. The detail list is replaced with
        ''' a new empty one.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = CStr("")
            Me.DATA_NO = CInt(0)
            Me.SETL_YMD = CStr("")
            Me.MON_SIMYMD = CStr("")
            Me.DEN_YMD = CStr("")
            Me.HAIT_YMD = CStr("")
            Me.TIKU_CD = CStr("")
            Me.DEN_NO = CInt(0)
            Me.SIHSK_CD = CStr("")
            Me.SIRSK_CD = CStr("")
            Me.SIRSK_NM1 = CStr("")
            Me.SIRSK_NM2 = CStr("")
            Me.GOTANTOU = CStr("")
            ' The payment type defaults to the credit member Kake, not cash. The search
            ' structure's Initialize uses None instead.
            Me.GENKAKE_FL = CType(FKDef.genmGenKakeFl.Kake, FKDef.genmGenKakeFl)
            Me.TAX_PROC_FL = CType(FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl)
            Me.JDATA_NO = CInt(0)
            Me.JYU_NO = CStr("")
            Me.HDATA_NO = CInt(0)
            Me.HTU_NO = CStr("")
            Me.TAN_CD = CStr("")
            Me.BUKA_CD = CStr("")
            Me.JIGYOU_CD = CStr("")
            Me.PROJ_CD = CStr("")
            Me.KENMEI = CStr("")
            Me.CHOKUSO_CD = CStr("")
            Me.CHOKUSO_NM1 = CStr("")
            Me.CHOKUSO_NM2 = CStr("")
            Me.POST_NO = CStr("")
            Me.ADR1 = CStr("")
            Me.ADR2 = CStr("")
            Me.ADR3 = CStr("")
            Me.ADR4 = CStr("")
            Me.TELNO = CStr("")
            Me.FAXNO = CStr("")
            Me.SIME_YMD = CStr("")
            Me.KEIJO_FL = CType(FKDef.genmKeijoFl.Mi, FKDef.genmKeijoFl)
            Me.TEKI_CD = CStr("")
            Me.TEKI_NM1 = CStr("")
            Me.TEKI_NM2 = CStr("")
            ' A new header starts in yen at rate 1. Until a caller changes these two fields, a
            ' foreign amount times RATE equals itself.
            Me.TUKA_CD = CStr("JPY")
            Me.RATE = Decimal.One
            Me.SHIP_VIA = CStr("")
            Me.SIR_DEN_TYPE_FL = CType(FKDef.genmSirDenTypeFl.Normal, FKDef.genmSirDenTypeFl)
            Me.SIR_DATA_NO = CInt(0)
            Me.SIR_DEN_NO = CInt(0)
            Me.URI_DATA_NO = CInt(0)
            Me.URI_DEN_NO = CInt(0)
            Me.HAIFU_SUMI_FL = CInt(0)
            Me.MEMO = CStr("")
            Me.FILE_PATH = CStr("")
            Me.CHECK_FL = CInt(0)
            Me.DEN_FL = CInt(0)
            Me.TENSO_FL = CType(FKDef.genmTensoFl.Mi, FKDef.genmTensoFl)
            Me.SIH_FL = CInt(0)
            Me.IMPORT_FL = CInt(0)
            Me.TRK_YMD = CStr("")
            Me.MNT_YMD = CStr("")
            Me.CHG_YMD = CStr("")
            Me.INPMAN = CStr("")
            ' CNTER, CNTER_Htu, CNTER_Jyu and CNTER_Sir all start at -1, unlike the other integer
            ' fields, which start at 0.
            Me.CNTER = CInt(-1)
            Me.CNTER_Htu = CInt(-1)
            Me.CNTER_Jyu = CInt(-1)
            Me.KNG_HSU_FL = CType(FKDef.genmKngHsuFl.Down, FKDef.genmKngHsuFl)
            Me.TAX_HSU_FL = CType(FKDef.genmTaxHsuFl.Down, FKDef.genmTaxHsuFl)
            Me.CNTER_Sir = CInt(-1)
            '
            Me.Bd = New List(Of CLS_D31_Sir.gtypSirBd)
            ' Bd was just given a new list on the line before, so a header value copied by plain
            ' assignment before Initialize keeps its own old detail list. This Clear then acts on
            ' the new, already empty list.
            Me.Bd.Clear()

            ' Skip (0) means a freshly initialized header carries no add, update or delete
            ' instruction until a caller assigns one.
            Me.KousinSiji = CType(enmKouSiji.Skip, enmKouSiji)
            Me.TIKU_NM = CStr("")
            Me.SIRSK_RM = CStr("")
            Me.TAN_RM = CStr("")
            Me.JIGYOU_RM = CStr("")
            Me.INPMAN_RM = CStr("")         '更新者略称
            Me.Max_MEI_SEQ = CInt(0)        '伝票内での最大明細№

            ' None is the enum's zero member, so a header gets no automatic settlement-plan work
            ' unless the caller sets DeleteOnly or ReMake.
            Me.AutoMake_KesaiYoteiData = CType(enmAutoMakeKesaiYotei.None, enmAutoMakeKesaiYotei)
            Me.GokeiKin_for_KesaiYoteiData = CDec(0)
            Me.UtiKaikKin_for_KesaiYoteiData = CDec(0)
            Me.UtiMihaKin_for_KesaiYoteiData = CDec(0)

            ' Initialize is called on the field itself, so the nested master record inside this
            ' header value is reset in place.
            Call Me.KaisyuMstRec.Initialize()

            Me.HAIFU_MEI_SEQ = CStr("")
            Me.HAIFU_MEI_KANZEI = CStr("")
            Me.HAIFU_MEI_KEIHI = CStr("")
            Me.HAIFU_MEI_SONOTA = CStr("")

        End Sub

        'コピー作成。領域がクラスのため、これにより独立したデータを作成
        Public Function Clone() As gtypSirHd
            '全値コピー
            Dim RtnRec As gtypSirHd
            Dim BkBd As List(Of CLS_D31_Sir.gtypSirBd)
            Dim RtnBd As List(Of CLS_D31_Sir.gtypSirBd)

            ' MemberwiseClone copies every field into a boxed copy. At this point RtnRec.Bd and
            ' Me.Bd still point at the same list object, and the lines below undo that sharing.
            RtnRec = DirectCast(Me.MemberwiseClone(), gtypSirHd)

            '↓　実体のある項目についてのコピー
            BkBd = New List(Of CLS_D31_Sir.gtypSirBd)
            RtnBd = New List(Of CLS_D31_Sir.gtypSirBd)
            ' Each detail line is cloned twice, once for the caller's new list and once for the
            ' returned copy. For a header with 3 lines, this makes 6 Clone calls and two lists of
            ' 3 independent records.
            For i As Integer = 0 To Me.Bd.Count - 1
                BkBd.Add(Me.Bd(i).Clone)
                RtnBd.Add(Me.Bd(i).Clone)
            Next
            ' Inside a structure method, Me is the caller's own variable, so this assignment
            ' replaces the caller's list. Any other header value that shared the old list, for
            ' example through an earlier assignment, keeps that old list, which neither the caller
            ' nor the copy now uses.
            Me.Bd = BkBd                        '○呼び出し元にも適用
            RtnRec.Bd = RtnBd                   '○自身
            Return RtnRec

        End Function

    End Structure

    '************************************************************
    '仕入明細構造体Rec
    '************************************************************
    Public Structure gtypSirBd
        ''' <summary>
        ''' Initialize sets this to False and Clone copies it unchanged.
        ''' </summary>
        Dim DelChk As Boolean           '削除チェック
        Dim MEI_SEQ As Integer          '明細SEQ
        Dim LINE_NO As Integer          '内部連番

        Dim DENKU_CD As String          '伝区コード
        Dim JDATA_NO As Integer         '受注ﾃﾞｰﾀNo
        Dim JYU_NO As String            '受注NO
        Dim JMEI_SEQ As Integer         '受注明細SEQ
        Dim JLINE_NO As Integer         '受注内部連番

        Dim HDATA_NO As Integer         '発注ﾃﾞｰﾀNo
        Dim HTU_NO As String            '発注NO
        Dim CNTER_Htu As Integer        '元になった発注カウンタ　(画面取得時)
        Dim HMEI_SEQ As Integer         '発注明細SEQ
        Dim HLINE_NO As Integer         '発注内部連番

        Dim UDATA_NO As Integer         '売上ﾃﾞｰﾀNo
        Dim UMEI_SEQ As Integer         '売上明細No.

        Dim SOUKO_CD As String          '倉庫コード
        Dim HIN_CD As String            '品コード
        Dim LOT_RENBAN As Integer       'ロット連番
        Dim LOT_NO As String            'ロットNO
        Dim SELL_BY_YMD As String       '賞味期限
        Dim HIN_NM1 As String           '品名１
        Dim KIKAKU As String            '規格
        Dim HIN_SYU_CD As String        '品種コード
        Dim KAZEI_CD As String          '課税コード
        Dim ZEIRIT As Integer           '税率
        ''' <summary>
        ''' Detail Initialize sets this to "P", so a new line is priced per pallet until "G" is set.
        ''' </summary>
        Dim G_TANKA_FL As String        'Goods,Pallet単価のFL　【"G":単価はケース単価 , "P" :単価はパレット単価】
        Dim IRI_SUR As Decimal          '入り数
        Dim CASE_SUR As Decimal         'ケース数
        Dim TANI_JUR As Decimal         '単位重量
        Dim SUR As Decimal              '数量
        Dim TANI_NM As String           '単位
        Dim JUR As Decimal              '重量
        Dim TANKA As Decimal            '単価
        Dim TANKA_ZEIOFF As Decimal     '単価（税抜き）
        Dim JUR_TANKA_ZEIOFF As Decimal '重量単価（税抜き）
        Dim KIN As Decimal              '金額

        Dim ZEIOFF As Decimal           'ZEIOFF
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim KAIK_IKKATUZEI As Decimal   '回収時一括税
        Dim MIHA_IKKATUZEI As Decimal   '未払時一括税

        Dim HAIFU_KIN As Decimal        '配賦金額

        Dim HAIFU_TANKA As Decimal      '配賦単価
        Dim JUR_HAIFU_TANKA As Decimal  '重量配賦単価

        Dim GAI_TANKA As Decimal        '外貨単価
        Dim GAI_KIN As Decimal          '外貨金額

        Dim BIKOU  As String            '明細備考１
        Dim BIKOU2 As String            '明細備考２
        Dim SEI_DATA_NO As Integer      '精算データＮＯ
        Dim CHECK_MK As Integer
        Dim TRADE_COST_FL As FKDef.genmTradeCostFl
        Dim TRK_YMD As String       '登録年月日
        Dim MNT_YMD As String       '最終メンテナンス年月日
        Dim CHG_YMD As String       '変更年月日
        Dim INPMAN As String        '更新者
        Dim CNTER As Integer        'カウンタ

        '取得時に付加して返す項目
        Dim HMeiNoukiYmd As String      '発注明細の納期(引き合わせ時は指定納期、通常発注時は入荷予定日)
        Dim HtuSur As Decimal           '(発注明細の)発注数量   仕入書にて現品出しかを判別するのに使う
        Dim HtuJur As Decimal           '(発注明細の)発注重量   仕入書にて現品出しかを判別するのに使う
        Dim HtuKin As Decimal           '(発注明細の)発注金額   仕入書にて現品出しかを判別するのに使う
        Dim NYUUKA_FL As FKDef.genmNyuukaFl            '[仕入明細入荷フラグ]（Ｄ３３＿「入荷処理」で更新するので通常は仕入伝票入力時に書く事は無い）
        ''' <summary>
        ''' The four _Other fields hold totals from the other detail rows under the same receipt
        ''' number and exclude this row, so adding this row's own quantity, weight or amount gives
        ''' the full total.
        ''' </summary>
        Dim NyuukaCnt_Other As Integer       '（入荷カウント）_自身以外  「入荷データ(仕入明細Ｆ)を同一入荷№で束ねた時の入荷回数」（自身以外の仕入明細のﾚｺｰﾄﾞ件数）
        Dim NyuukaSur_Other As Decimal       '（入荷数量）_自身以外  「入荷データ(仕入明細Ｆ)を同一入荷№で束ねた時の数量計」    （自身以外の合計値）
        Dim NyuukaJur_Other As Decimal       '（入荷重量）_自身以外  　　（自身以外の合計値）
        Dim NyuukaKin_Other As Decimal       '（入荷金額）_自身以外  　　（自身以外の合計値）

        '以下３項目はロット在庫管理用に参照する項目
        Dim LotUriCnt As Integer  '当ロットが売上在庫引き落としされた数
        Dim LotNskCnt As Integer  '当ロットが仕入在庫加算された数
        Dim LotPrdCnt As Integer  '当ロットが製造在庫加算された数
        Dim LOT_IN_YMD As String  '当ロットが最初に入荷した日＜元データ＞
        '「在庫に返品として加算」時に固定値としてセットする項目
        Dim TANKA_UPD_FL As FKDef.genmTankaUpdFl  '単価の更新を可能とする時は１をセットする
        '

        'ソフトコントロール項目
        Dim KousinSiji As enmKouSiji

        '取得時に付加して返す項目
        Dim DENKU_RM As String          '伝区略称
        Dim SOUKO_RM As String          '倉庫略称
        Dim Sou_JIGYOU_CD As String  '倉庫事業所
        Dim HIN_SYU_RM As String        '品種略称
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr          '品種分類
        Dim KAZEI_RM As String        '課税略称
        Dim Hin_JIGYOU_CD As String      '品マスタ事業所CD
        Dim Hin_SYOKEIHI_FL As Integer   '品マスタ消耗品FL
        Dim Hin_LOT_FL As FKDef.genmLotFl           '品マスタロットNO管理FL
        Dim Hin_KAZEI_SIRCD As String    '品マスタ仕入課税CD
        Dim Hin_TANI_JUR As Decimal      '品マスタ単位重量
        Dim Hin_JUR_TANI_NM As String    '品重量単位名称
        Dim Hin_HIRI_SUR As Decimal      '品マスタ標準入数
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi '品マスタ在庫管理要否FL
        '
        Public Sub Initialize()
            Me.DelChk = CBool(False)
            Me.MEI_SEQ = CInt(0)
            Me.LINE_NO = CInt(0)
            Me.DENKU_CD = CStr("")
            Me.JDATA_NO = CInt(0)
            Me.JYU_NO = CStr("")
            Me.JMEI_SEQ = CInt(0)
            Me.JLINE_NO = CInt(0)
            Me.HDATA_NO = CInt(0)
            Me.HTU_NO = CStr("")
            Me.CNTER_Htu = CInt(-1)
            Me.HMEI_SEQ = CInt(0)
            Me.HLINE_NO = CInt(0)
            Me.UDATA_NO = CInt(0)
            Me.UMEI_SEQ = CInt(0)
            Me.SOUKO_CD = CStr("")
            Me.HIN_CD = CStr("")
            Me.LOT_RENBAN = CInt(0)
            Me.LOT_NO = CStr("")
            Me.SELL_BY_YMD = CStr("")
            Me.HIN_NM1 = CStr("")
            Me.KIKAKU = CStr("")
            Me.HIN_SYU_CD = CStr("")
            Me.KAZEI_CD = CStr("")
            Me.ZEIRIT = CInt(0)
            Me.G_TANKA_FL = CStr("P")
            Me.IRI_SUR = CDec(0)
            Me.CASE_SUR = CDec(0)
            Me.TANI_JUR = CDec(0)
            Me.SUR = CDec(0)
            Me.TANI_NM = CStr("")
            Me.JUR = CDec(0)
            Me.TANKA = CDec(0)
            Me.TANKA_ZEIOFF = CDec(0)
            Me.JUR_TANKA_ZEIOFF = CDec(0)
            Me.KIN = CDec(0)
            Me.ZEIOFF = CDec(0)
            Me.ZEI = CDec(0)
            Me.IKKATUZEI = CDec(0)

            Me.KAIK_IKKATUZEI = CDec(0)
            Me.MIHA_IKKATUZEI = CDec(0)

            Me.HAIFU_KIN = CDec(0)
            Me.HAIFU_TANKA = CDec(0)
            Me.JUR_HAIFU_TANKA = CDec(0)
            Me.GAI_TANKA = CDec(0)
            Me.GAI_KIN = CDec(0)
            Me.BIKOU = CStr("")
            Me.BIKOU2 = CStr("")
            Me.SEI_DATA_NO = CInt(0)
            Me.CHECK_MK = CInt(0)
            Me.TRADE_COST_FL = FKDef.genmTradeCostFl.None
            Me.TRK_YMD = CStr("")
            Me.MNT_YMD = CStr("")
            Me.CHG_YMD = CStr("")
            Me.INPMAN = CStr("")
            ' Like the header, a detail line starts with CNTER at -1 rather than 0.
            Me.CNTER = CInt(-1)
            '
            '取得時に付加して返す項目
            Me.HMeiNoukiYmd = CStr("")
            Me.HtuSur = CDec(0)
            Me.HtuJur = CDec(0)
            Me.HtuKin = CDec(0)
            Me.NYUUKA_FL = CType(FKDef.genmNyuukaFl.Mi, FKDef.genmNyuukaFl)
            Me.NyuukaCnt_Other = CInt(0)
            Me.NyuukaSur_Other = CDec(0)
            Me.NyuukaJur_Other = CDec(0)
            Me.NyuukaKin_Other = CDec(0)
            '
            Me.LotUriCnt = CInt(0)
            Me.LotNskCnt = CInt(0)
            Me.LotPrdCnt = CInt(0)
            Me.LOT_IN_YMD = CStr("")

            ' Nasi is the default, so unit-price updates are off until a caller sets this flag.
            Me.TANKA_UPD_FL = CType(FKDef.genmTankaUpdFl.Nasi, FKDef.genmTankaUpdFl)
            '
            Me.KousinSiji = enmKouSiji.Skip
            '
            Me.DENKU_RM = CStr("")
            Me.SOUKO_RM = CStr("")
            Me.Sou_JIGYOU_CD = CStr("")
            Me.HIN_SYU_RM = CStr("")
            ' The product-class field is set from the raw value 0 through CType rather than from a
            ' named enum member.
            Me.HIN_SYU_BNR = CType(0, FKDef.genmHinSyuBnr)
            Me.KAZEI_RM = CStr("")
            Me.Hin_JIGYOU_CD = CStr("")
            Me.Hin_SYOKEIHI_FL = CInt(0)
            Me.Hin_LOT_FL = FKDef.genmLotFl.Normal
            Me.Hin_KAZEI_SIRCD = CStr("")
            Me.Hin_TANI_JUR = CDec(0)
            Me.Hin_JUR_TANI_NM = CStr("")
            Me.Hin_HIRI_SUR = CDec(0)
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
        End Sub
        'コピー作成。共有させない。
        Public Function Clone() As gtypSirBd

            '全値コピー
            Dim RtnRec As gtypSirBd
            ' A memberwise copy is enough here because every field declared in this structure is a
            ' number, Boolean, string or enum value. A field holding a list or object would need
            ' its own copy after this line.
            RtnRec = DirectCast(Me.MemberwiseClone(), gtypSirBd)

            '↓　実体のある項目についてのコピーの場合、ここに追加

            Return RtnRec

        End Function
    End Structure
    '
    '仕入データ更新フラグ
    Public Enum enmKouSiji As Integer   '更新指示コード
        ''' <summary>
        ''' Del is -1 so that the add and update codes keep the positive values 1 and 2. Both header
        ''' and detail Initialize set Skip.
        ''' </summary>
        Del = -1                        '削除指示
        Skip = 0                        '対象外（スキップ）
        Add = 1                         '追加指示
        Upd = 2                         '更新指示
        '
    End Enum
    '決済予定に関する処理属性
    Public Enum enmAutoMakeKesaiYotei As Integer
        None = 0            '決済予定データの自動作成（等）は、一切行わない（呼出し元の自由。それなりのリスクを伴う）
        DeleteOnly = 1      '自動登録はせず、自動削除は行う（決済予定一覧[D49]にて作成したデータの保護）
        ReMake = 2          '決済予定データの自動登録、自動削除（おおもとの取引データ増減に連動）を行う（主に売上エリアからの呼び出し）
    End Enum

    '-------------------------------------------------------
    '
    '　検索条件
    '
    '-------------------------------------------------------
    Public Structure gtypSearch
        ''' <summary>
        ''' A zero From/To pair and empty strings are the Initialize defaults for every range
        ''' condition in this structure.
        ''' </summary>
        Dim DataNo_Fr As Integer             'データNo From
        Dim DataNo_To As Integer             'データNo To
        Dim DenNo_Fr As String               '伝票No From
        Dim DenNo_To As String               '伝票No To
        Dim GenkakeFl As FKDef.genmGenKakeFl                'Ｆリレート（現金掛売 有無）
        Dim HDataNo_Fr As Integer            '発注データNo From
        Dim HDataNo_To As Integer            '発注データNo To
        Dim HtuNo_Fr As String               '発注伝票No From
        Dim HtuNo_To As String               '発注伝票No To
        Dim JDataNo_Fr As Integer            '受注データNo From
        Dim JDataNo_To As Integer            '受注データNo To
        Dim JyuNo_Fr As String               '受注伝票No From
        Dim JyuNo_To As String               '受注伝票No To
        Dim SihskCd As String                '支払先コード
        Dim SirskCd As String                '仕入先コード
        Dim TanCd As String                  '担当者コード
        Dim DenYmd_Fr As String             '伝票年月日 From
        Dim DenYmd_To As String             '伝票年月日 To
        Dim SimeYmd_Fr As String            '締め年月日 From
        Dim SimeYmd_To As String            '締め年月日 To
        ''' <summary>
        ''' Initialize sets -1, which is outside the listed codes 0 to 2.
        ''' </summary>
        Dim SirDenTypeFl As Integer              '0:通常伝票 1:返品仕入伝票  2:在庫調整用仕入
        ''' <summary>
        ''' Initialize sets -1, which is outside the listed codes 0 and 1.
        ''' </summary>
        Dim ImportFl As Integer                  '0:キー入力データ  1:インポート取込データ
        Dim Trk_Ymd_Fr As String            '登録日 From
        Dim Trk_Ymd_To As String            '登録日 To
        Dim Inpman As String                 '入力者
        '
        Dim DenkuCd As String                '伝区コード
        '
        Dim OrderBy As String                 'Order By

        ''' <summary>
        ''' Resets all search conditions. GenkakeFl becomes None here, while the header's Initialize
        ''' uses Kake.
        ''' </summary>
        Public Sub Initialize()

            Me.DataNo_Fr = CInt(0)
            Me.DataNo_To = CInt(0)
            Me.DenNo_Fr = CStr("")
            Me.DenNo_To = CStr("")
            Me.GenkakeFl = FKDef.genmGenKakeFl.None
            Me.HDataNo_Fr = CInt(0)
            Me.HDataNo_To = CInt(0)
            Me.HtuNo_Fr = CStr("")
            Me.HtuNo_To = CStr("")
            Me.JDataNo_Fr = CInt(0)
            Me.JDataNo_To = CInt(0)
            Me.JyuNo_Fr = CStr("")
            Me.JyuNo_To = CStr("")
            Me.SihskCd = CStr("")
            Me.SirskCd = CStr("")
            Me.TanCd = CStr("")
            Me.DenYmd_Fr = CStr("")
            Me.DenYmd_To = CStr("")
            Me.SimeYmd_Fr = CStr("")
            Me.SimeYmd_To = CStr("")
            Me.SirDenTypeFl = CInt(-1)
            Me.ImportFl = CInt(-1)
            Me.Trk_Ymd_Fr = CStr("")
            Me.Trk_Ymd_To = CStr("")
            Me.Inpman = CStr("")
            '
            Me.DenkuCd = CStr("")
            '
            Me.OrderBy = CStr("")

        End Sub
    End Structure
    ''' <summary>
    ''' Groups one order data number with its counter and the detail sequence numbers under it.
    ''' CNTER starts at -1, as the header and detail counters do.
    ''' </summary>
    Private Structure typHtuUpd
        Dim HDATA_NO As Integer         '発注ﾃﾞｰﾀNo
        Dim CNTER As Integer            '発注カウンタ　
        ''' <summary>
        ''' This is a reference-type list, so typHtuUpd values copied by assignment share one list.
        ''' Initialize gives each call a new list.
        ''' </summary>
        Dim HMEI_SEQ As List(Of Integer)       '発注明細SEQ
        Public Sub Initialize()
            Me.HDATA_NO = CInt(0)
            Me.CNTER = CInt(-1)
            Me.HMEI_SEQ = New List(Of Integer)
            Me.HMEI_SEQ.Clear()
        End Sub
    End Structure
    ''' <summary>
    ''' Holds one collection-plan entry. The inner amounts for collection and unpaid balance sit
    ''' beside the total KAISYU_KIN.
    ''' </summary>
    Private Structure typKaisyuYotei    '回収予定取得・格納用
        Dim KAISYA_CD As String         '会社コード
        Dim SIHSK_CD As String          '仕入先コード　　　　　　－キーだが、判別には使わないので格納のみされる
        Dim DATA_NO As Integer          '仕入データNo　　　　　　（また）キーだが、判別には使わないので格納のみされる
        Dim SIME_YMD As String          '締年月日　　　　　　　　（また）キーだが、判別には使わないので格納のみされる
        Dim KAISYU_YMD As String        '回収年月日
        Dim KAISYU_SYU_FL As FKDef.genmKaisyuSyuFl       '回収種類としてCodeで格納
        Dim KAISYU_KIN As Decimal       '回収金額
        Dim UTI_KAIK_KIN As Decimal     '内　内回収金額　相殺用
        Dim UTI_MIHA_KIN As Decimal     '内　内未払金額　相殺用
        Public Sub Initialize()
            Me.KAISYA_CD = CStr("")         '会社コード
            Me.SIHSK_CD = CStr("")          '仕入先コード　　　　　　－キーだが、判別には使わないので格納のみされる
            Me.DATA_NO = CInt(0)            '仕入データNo　　　　　　（また）キーだが、判別には使わないので格納のみされる
            Me.SIME_YMD = CStr("")          '締年月日　　　　　　　　（また）キーだが、判別には使わないので格納のみされる
            Me.KAISYU_YMD = CStr("")        '回収年月日
            Me.KAISYU_SYU_FL = CType(FKDef.genmKaisyuSyuFl.Nasi, FKDef.genmKaisyuSyuFl)     '回収種類としてCodeで格納
            Me.KAISYU_KIN = CDec(0)         '回収金額
            Me.UTI_KAIK_KIN = CDec(0)     '内　内回収金額　相殺用
            Me.UTI_MIHA_KIN = CDec(0)     '内　内未払金額　相殺用
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' Sets HAIFU_SUMI_FL on one purchase header for the current company in a single UPDATE. It
    ''' also advances CNTER and stamps the program, terminal, date and user columns. PI_SirDataNo is
    ''' passed ByRef but only read. The method returns 0 with PO_ErrMsg empty, or -255 with
    ''' PO_ErrMsg describing a lock, another RunSql result or an exception.
    ''' </summary>
    Private Function Update_D31_SIR_HD_HaifuSumi(ByRef PI_SirDataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        '戻り＝実行結果（正常終了時は0、エラー終了時は-255）

        Dim sb As New StringBuilder

        Dim RtnCD As Integer

        Dim JRtn As Com01Def.Com01Err                       '実行結果

        Try
            ' Cleared first so that a successful call always hands back an empty message.
            PO_ErrMsg = CStr("")
            '
            '戻り値の初期化
            RtnCD = -255
            '
            sb.Length = 0
            ' Uses the UPDATE … FROM (subquery) AS A form, so the SET list can read A.HAIFU_COUNT
            ' computed in the same statement.
            sb.AppendLine("UPDATE D31_SIR_HD Set ")
            ' Turns the count into a flag. If 2 allocation rows exist, HAIFU_COUNT = 2 and the
            ' flag becomes 1. If none exist, it is 0 and the flag is cleared back to 0.
            sb.AppendLine(" HAIFU_SUMI_FL = (CASE WHEN A.HAIFU_COUNT = 0 THEN 0 ELSE 1 END), ")
            ' The program id is the running program's.
            sb.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            ' Single quotes in each text value are doubled so the value stays inside its SQL
            ' string literal.
            sb.AppendLine(" MNT_PC_NM = '" & Replace(gstrTanmatuName, "'", "''") & "', ")
            sb.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            sb.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            sb.AppendLine(" INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', ")
            ' The increment uses the counter already stored in the row, not any value held by the
            ' caller.
            sb.AppendLine(" CNTER = (CNTER+1) ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" (")
            sb.AppendLine("  SELECT ")
            ' COUNT without GROUP BY returns exactly one row even when nothing matches. A
            ' therefore always has one row, and the header is still updated, with a count of 0.
            ' COUNT(MOTO_DATA_NO) counts only rows where that column is not NULL.
            sb.AppendLine("   COUNT(MOTO_DATA_NO) AS HAIFU_COUNT ")
            sb.AppendLine("  FROM D34_HAIFU ")
            sb.AppendLine("  WHERE ")
            ' PI_SirDataNo is an Integer, so it is concatenated as a bare number with no quoting.
            sb.AppendLine("   DATA_NO = " & PI_SirDataNo & " AND ")   '仕入ＤＮｏ
            ' DEN_BNR_CD is compared as the string '1'. The inline comment marks 1 as the purchase
            ' value.
            sb.AppendLine("   DEN_BNR_CD = '1' AND ")               '仕入の時は  1
            ' The subquery and the outer WHERE both filter on gstrKaiCd, so the count and the
            ' updated header belong to the same company.
            sb.AppendLine("   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'  ")
            sb.AppendLine(" ) AS A ")
            sb.AppendLine("WHERE ")
            ' The outer WHERE narrows the update to the one header with this data number and
            ' company. If no such header exists, no row changes.
            sb.AppendLine(" DATA_NO = " & PI_SirDataNo & " AND ")       '仕入ＤＮｏ
            sb.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'  ")
            '
            JRtn = m_Com01.RunSql(sb.ToString, 0)

            ' Only Ok falls through to the success assignment. LockErr and every other result code
            ' set a message and jump past it.
            Select Case JRtn
                ' A lock gets its own wording, which says processing is under way on this or
                ' another terminal. The second line of the message names the data number for both
                ' failure cases.
                Case Com01Def.Com01Err.LockErr '他端末でレコードがロックされている
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & "(仕入ヘッダ　配賦済みフラグおよびカウンタ更新　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"
                    '失敗
                    GoTo ThisMethodEnd
                Case Com01Def.Com01Err.Ok '正常終了
                    '何もしない
                Case Else
                    PO_ErrMsg = "仕入ヘッダィの更新に失敗しました。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & "(仕入ヘッダ　配賦済みフラグおよびカウンタ更新　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"
                    '失敗
                    GoTo ThisMethodEnd
            End Select

            '成功
            RtnCD = 0


        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method. The message therefore ends with
            ' this method's declaring type and name after the exception text and a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

' Both failure GoTo jumps land here with RtnCD still -255.
ThisMethodEnd:

        ' The return value is 0 only when RunSql returned Ok and no exception was raised.
        Return RtnCD

    End Function


End Class
