' Reads and writes production slips: each slip is one header row in D61_PRD_HD plus detail rows in
' D62_PRD_BD, and all database work goes through the Com01 object given to the constructor. Reads
' build one joined query from the search conditions in m_Joken and map the rows into
' ProductionHeader values, whose Bd list holds ProductionDetail entries. Writes are driven by each
' record's KousinSiji flag. Adding, updating or deleting a slip first checks the header by its
' counter, then writes the header and the details. After that it rebuilds this slip's stock rows
' in R31_SOUKO_HIN and its lot row in R33_LOT from what the tables now hold, and copies the rows
' into the DR61/DR62 log tables when gunyRIREKI_KBN is Yes. Apart from the constructor, every
' method reports failure through a return code and a message instead of throwing. The write
' methods either open their own transaction or join the caller's, depending on PI_CanCommit.
Option Strict Off
Option Explicit On

''' <summary>
''' All write methods run their statements on the single m_Com01 connection held here. A caller that
''' opens a transaction on the same Com01 can pass PI_CanCommit False to make several slips commit
''' or roll back together, which is what WriteFromList does.
''' </summary>
Public Class ProductionSlipStore

    '----------------------------------------------------------------------------------------
    'クラス        : ProductionSlipStore
    '----------------------------------------------------------------------------------------

#Region "スーパークラス等にプロパティでアクセスする"
    Private Const C_CLASS_NAME = "ProductionSlipStore"
    ''' <summary>
    ''' Set once in the constructor and used for every query, statement and transaction call.
    ''' BeginTrans, Commit and RollBack therefore act on whatever transaction this one object
    ''' currently holds.
    ''' </summary>
    Private m_Com01 As Com01
#End Region

#Region "クラスメンバー変数"
    ''' <summary>
    ''' Search conditions read by MakeSqlRead. Callers fill them in before calling GetDenpyoLst.
    ''' GetOneDenpyo resets them and narrows DATA_NO to a single value, so any conditions set
    ''' earlier are gone after it runs.
    ''' </summary>
    Public m_Joken As gtypSearch
#End Region

    ''' <summary>
    ''' Per-record instruction. WriteFromList reads it on headers; InsertOneDenpyo and
    ''' UpdateOneDenpyo read it on details. Skip, the value both Initialize methods set, leaves the
    ''' record untouched. InsertOneDenpyo writes only the details marked Add.
    ''' </summary>
    Public Enum EditAction As Integer
        Del = -1            '削除
        Skip = 0            '処理をスキップする
        Add = 1             '追加
        Update = 2          '更新
    End Enum

    ''' <summary>生産ボディ：１明細</summary>
    Public Structure ProductionDetail
        ''' <summary>
        ''' Read only when LINE_CNT is counted in Insert_D61_PRD_HD and Update_D61_PRD_HD. A detail
        ''' with DelChk True is left out of that count, but it is still inserted, updated or deleted
        ''' according to its KousinSiji.
        ''' </summary>
        Dim DelChk As Boolean           '削除チェック （生産ボディの実体とは関係なし）
        ''' <summary>
        ''' Key of the detail within its DATA_NO. Insert_D62_PRD_BD writes it exactly as given, and
        ''' Update_D62_PRD_BD and Delete_D62_PRD_BD find the row by it. Nothing in this class
        ''' assigns a new value, so callers must supply one that is not yet used in the slip.
        ''' </summary>
        Dim MEI_SEQ As Integer          '明細SEQ
        Dim LINE_NO As Integer          '行No
        Dim DENKU_CD As String          '伝区
        ''' <summary>
        ''' Written to D62 and copied into the log and stock rows as is. The order lock in
        ''' InsertOneDenpyo uses the header's JDATA_NO, not this one.
        ''' </summary>
        Dim JDATA_NO As Integer         '受注データNo
        Dim JYU_NO As String            '受注No
        Dim JMEI_SEQ As Integer         '受注明細SEQ
        Dim SOUKO_CD As String          '倉庫CD
        Dim HIN_CD As String            '品CD
        Dim LOT_RENBAN As Integer       'Lot連番
        Dim LOT_NO As String            'Lot№
        Dim SELL_BY_YMD As String       '賞味期限
        ''' <summary>
        ''' The stock SQL reads 'K' as the weight-based case, where the amount is rebuilt from JUR
        ''' times TANKA. Any other value, including the default 'P', is treated as quantity-based.
        ''' </summary>
        Dim G_TANKA_FL As String        '原単価FL
        Dim HIN_NM1 As String           '品名
        Dim KIKAKU As String            '規格
        Dim HIN_SYU_CD As String        '品種CD
        Dim KAZEI_CD As String          '課税CD
        Dim KOUSEI_SUR As Decimal       '構成数量
        Dim SUR As Decimal              '数量
        Dim TANI_NM As String           '数量単位名
        ''' <summary>
        ''' Insert_D62_PRD_BD and Update_D62_PRD_BD store 0 in place of this value, and of JUR,
        ''' whenever it exceeds 9999999.
        ''' </summary>
        Dim KOUSEI_JUR As Decimal       '構成重量
        Dim JUR As Decimal              '重量
        Dim TANKA As Decimal            '単価
        Dim KIN As Decimal              '金額
        Dim BIKOU As String             '備考
        Dim BIKOU2 As String            '備考2
        Dim CHECK_MK As Integer         'チェックマーク
        Dim TRK_YMD As String           '登録日時
        Dim MNT_YMD As String           '更新日時
        Dim CHG_YMD As String           '変更日時
        Dim INPMAN As String            '入力担当者
        ''' <summary>
        ''' Counter as read from D62. New rows are inserted with 0, and each Update_D62_PRD_BD adds
        ''' 1 in the table. The structure keeps the value it was loaded with.
        ''' </summary>
        Dim CNTER As Integer            'カウンター

        '上記項目にはないもの
        Dim KousinSiji As EditAction    '更新指示

        ''' <summary>
        ''' Filled from R33_LOT by the read query's left join on LOT_RENBAN. It stays empty when the
        ''' detail's lot has no R33 row.
        ''' </summary>
        Dim LOT_IN_YMD As String        'Lot初入荷日 "YYYYMMDD"
        Dim DENKU_RM As String          '伝区略称
        Dim SOUKO_RM As String          '倉庫略称
        Dim HIN_SYU_RM As String        '品種略称
        ''' <summary>
        ''' Item-category and item-master attributes filled on read through left joins. Where the
        ''' master row is missing, ISNULL returns 0 or an empty string, which becomes the zero value
        ''' of each enum type.
        ''' </summary>
        Dim HIN_SYU_BNR As genmHinSyuBnr    '品種分類
        Dim Hin_LOT_FL As genmLotFl         '品．ロット管理ＦＬ
        Dim Hin_KAZEI_SIRCD As String       '品．課税仕入先CD
        Dim Hin_TANI_JUR As Decimal         '品．単位重量
        Dim Hin_HIRI_SUR As Decimal         '品．秤量数量
        Dim Hin_ZAIKO_YOUHI As genmZaikoYouhi    '品.在庫要否ＦＬ
        Dim Hin_GENKA_HOU As genmGenkaHou       '品.原価方法
        Dim Hin_KNG_HSU_FL As genmKngHsuFl      '品.金額端数ＦＬ

        Dim SIRSK_CD As String
        Dim SIRSK_RM As String

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        Public Sub Initialize()
            ' Gives every field a defined value. A Structure's strings otherwise start as Nothing,
            ' and the writers call .Trim on fields such as JYU_NO, which would throw on Nothing.
            DelChk = False          '削除しない
            MEI_SEQ = 0             '明細SEQ
            LINE_NO = 0             '行No
            DENKU_CD = ""           '伝区
            JDATA_NO = 0            '受注データNo
            JYU_NO = ""             '受注No
            JMEI_SEQ = 0            '受注明細SEQ
            SOUKO_CD = ""           '倉庫CD
            HIN_CD = ""             '品CD
            LOT_RENBAN = 0          'Lot連番
            LOT_NO = ""             'Lot№
            SELL_BY_YMD = ""        '賞味期限
            ' Default cost basis 'P'. Because it is not 'K', a fresh detail falls into the
            ' quantity-based branch of the stock SQL.
            G_TANKA_FL = "P"        '原単価FL
            HIN_NM1 = ""            '品名
            KIKAKU = ""             '規格
            HIN_SYU_CD = ""         '品種CD
            KAZEI_CD = ""           '課税CD
            KOUSEI_SUR = 0          '構成数量
            SUR = 0                 '数量
            TANI_NM = ""            '数量単位名
            KOUSEI_JUR = 0          '構成重量
            JUR = 0                 '重量
            TANKA = 0               '単価
            KIN = 0                 '金額
            BIKOU = ""              '備考
            BIKOU2 = ""             '備考2
            CHECK_MK = 0            'チェックマーク
            TRK_YMD = ""            '登録日時
            MNT_YMD = ""            '更新日時
            CHG_YMD = ""            '変更日時
            INPMAN = ""             '入力担当者
            ' -1 marks a detail that was not loaded from the table. Loaded details carry their
            ' stored counter instead.
            CNTER = -1              'カウンター

            '上記項目にはないもの
            KousinSiji = EditAction.Skip

            LOT_IN_YMD = ""
            DENKU_RM = ""           '伝区略称
            SOUKO_RM = ""           '倉庫略称
            HIN_SYU_RM = ""         '品種略称
            HIN_SYU_BNR = 0         '品種分類
            ' Enum defaults for a detail that has no item data yet. SetToStructBd overwrites all
            ' of them from the item-master join.
            Hin_LOT_FL = genmLotFl.Normal         '品．ロット管理ＦＬ
            Hin_KAZEI_SIRCD = ""    '品．課税仕入先CD
            Hin_TANI_JUR = 0        '品．単位重量
            Hin_HIRI_SUR = 0        '品．秤量数量
            Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed     '品.在庫要否ＦＬ
            Hin_GENKA_HOU = genmGenkaHou.StandardCost   '品.原価方法
            Hin_KNG_HSU_FL = genmKngHsuFl.Down          '品.金額端数ＦＬ

            SIRSK_CD = ""
            SIRSK_RM = ""

        End Sub
    End Structure

    ''' <summary>生産ヘッダ：ヘッダ＋ボディ</summary>
    Public Structure ProductionHeader
        Dim KAISYA_CD As String         '会社CD
        Dim DATA_NO As Integer          'データNo
        Dim SETL_YMD As String          '決済完了日
        Dim MON_SIMYMD As String        '月締め処理年月日
        Dim DEN_YMD As String           '伝票日付
        Dim DEN_NO As Integer           '伝票No
        ''' <summary>
        ''' When this is non-zero the slip is tied to an order. InsertOneDenpyo then locks that
        ''' order's D06 header and compares its counter with CNTER_Jyu before writing anything.
        ''' </summary>
        Dim JDATA_NO As Integer         '受注データNo
        Dim JYU_NO As String            '受注No
        Dim JMEI_SEQ As Integer         '受注明細SEQ
        ''' <summary>
        ''' Filled only on read, from the order detail's LINE_NO through a left join on JDATA_NO and
        ''' JMEI_SEQ. It is 0 when nothing matches. The header insert and update do not store it.
        ''' </summary>
        Dim JLINE_NO As Integer         '行No
        Dim TAN_CD As String            '担当者CD
        Dim BUKA_CD As String           '部課CD
        Dim JIGYOU_CD As String         '事業所CD
        Dim KANSEIHIN_CD As String      '完成品CD
        Dim LOT_RENBAN As Integer       'Lot連番
        Dim LOT_NO As String            'Lot№
        Dim SELL_BY_YMD As String       '賞味期限
        ''' <summary>
        ''' Comes from the finished item's JUR_TANI_NM in M52_HIN, not from a D61 column. Neither
        ''' Insert_D61_PRD_HD nor Update_D61_PRD_HD writes it back.
        ''' </summary>
        Dim JUR_TANI As String          '重量単位
        Dim SOUKO_CD As String          '倉庫CD
        ''' <summary>
        ''' Chooses the formulas used for the finished product's unit costs in R31 and R33. With
        ''' 'K', the quantity cost is KIN divided by SUR and the weight cost is TANKA. With any
        ''' other value, the quantity cost is TANKA and the weight cost is KIN divided by JUR.
        ''' </summary>
        Dim G_TANKA_FL As String        '原単価FL
        Dim SUR As Decimal              '数量
        Dim JUR As Decimal              '重量
        Dim TANKA As Decimal            '単価
        Dim KIN As Decimal              '金額
        Dim KIKAKU As String            '規格
        Dim BIKOU As String             '備考
        Dim TANI_NM As String           '単位名
        ''' <summary>
        ''' Stored in D61 as a number. SetToStructHd converts it back implicitly because Option
        ''' Strict is Off. Initialize defaults it to Finish.
        ''' </summary>
        Dim PRD_STATE As genmPrdState   '生産状態
        Dim YOTEI_YMD As String         '入荷予定日
        Dim START_YMD As String         '生産開始日
        Dim END_YMD As String           '生産終了日
        Dim MEMO As String              'メモ
        Dim CHECK_FL As Integer         'チェックフラグ
        Dim DENH_FL As Integer          '伝票発行フラグ
        Dim TRK_YMD As String           '登録日時
        Dim MNT_YMD As String           '更新日時
        Dim CHG_YMD As String           '変更日時
        Dim INPMAN As String            '入力担当者
        ''' <summary>
        ''' Counter as read. Lock_D61_PRD_HD compares it before any update or delete.
        ''' Update_D61_PRD_HD raises the stored value by one but leaves this field alone, so a
        ''' structure reused after a successful update fails its next check with RTN_MOT until it is
        ''' read again.
        ''' </summary>
        Dim CNTER As Integer            'カウンター
        ''' <summary>
        ''' Read as ISNULL(D06.CNTER, -1). A slip with no matching order header therefore carries
        ''' -1, and InsertOneDenpyo's order lock skips the counter comparison.
        ''' </summary>
        Dim CNTER_Jyu As Integer        'カウンター：受注
        ''' <summary>
        ''' Number of sales detail rows, stock-movement detail rows and production detail rows that
        ''' share this header's non-zero LOT_RENBAN. The read query counts them per DATA_NO, and
        ''' each is 0 when the header has no lot or nothing matches. This class only reads and
        ''' copies them.
        ''' </summary>
        Dim LotUriCnt As Integer        '売上内にある件数
        Dim LotNskCnt As Integer        '出庫内にある件数
        Dim LotPrdCnt As Integer        '生産内にある件数

        'ボディ
        Dim Bd As List(Of ProductionDetail)

        '○追加
        Dim KousinSiji As EditAction    '更新指示

        'ボディ以外の項目
        Dim KANSEIHIN_NM1 As String             '完成品名１
        ''' <summary>
        ''' Finished-item fields from the M52_H join on KANSEIHIN_CD. ISNULL turns a missing master
        ''' row into empty strings and zeros.
        ''' </summary>
        Dim KANSEIHIN_KIKAKU As String          '完成品規格
        Dim KANSEIHIN_LOT_FL As genmLotFl       '完成品．ロット管理ＦＬ
        Dim KANSEIHIN_TANI_JUR As Decimal       '完成品．単位重量
        Dim KANSEIHIN_KNG_HSU_FL As genmKngHsuFl    '完成品．金額端数ＦＬ
        Dim TAN_RM As String            '担当者略称
        Dim JIGYOU_RM As String         '事業所略称
        Dim INPMAN_RM As String         '入力担当者略称
        Dim SOUKO_RM As String          '倉庫略称

        ''' <summary>
        ''' Largest MEI_SEQ seen by SetToStructBd while loading, and 0 when no details were loaded.
        ''' Nothing in this class assigns MEI_SEQ, so callers that add detail lines can start
        ''' numbering from this value.
        ''' </summary>
        Dim Max_MEI_SEQ As Integer      'Bd内の最大のMeiSeq

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        Public Sub Initialize()
            ' Initialize replaces Bd with a brand-new empty list rather than clearing the old one.
            ' A copy of the structure taken earlier therefore keeps its own details, which
            ' GetDenpyoLst and CopyHdStruct rely on.
            KAISYA_CD = ""          '会社CD
            DATA_NO = 0             'データNo
            SETL_YMD = ""           '決済完了日
            MON_SIMYMD = ""         '月締め処理年月日
            DEN_YMD = ""            '伝票日付
            DEN_NO = 0              '伝票No
            JDATA_NO = 0            '受注データNo
            JYU_NO = ""             '受注No
            JMEI_SEQ = 0            '受注明細SEQ
            JLINE_NO = 0            '行No
            TAN_CD = ""             '担当者CD
            BUKA_CD = ""            '部課CD
            JIGYOU_CD = ""          '事業所CD
            KANSEIHIN_CD = ""       '完成品CD
            LOT_RENBAN = 0          'Lot連番
            LOT_NO = ""             'Lot№
            SELL_BY_YMD = ""        '賞味期限
            JUR_TANI = ""           '重量単位
            SOUKO_CD = ""           '倉庫CD
            G_TANKA_FL = "P"        '原単価FL
            SUR = 0                 '数量
            JUR = 0                 '重量
            TANKA = 0               '単価
            KIN = 0                 '金額
            KIKAKU = ""             '規格
            BIKOU = ""              '備考
            TANI_NM = ""            '単位名
            ' New slips default to Finish unless the caller sets another state before inserting.
            PRD_STATE = genmPrdState.Finish     '生産状態
            YOTEI_YMD = ""          '入荷予定日
            START_YMD = ""          '生産開始日
            END_YMD = ""            '生産終了日
            MEMO = ""               'メモ
            CHECK_FL = 0            'チェックフラグ
            DENH_FL = 0             '伝票発行フラグ
            TRK_YMD = ""            '登録日時
            MNT_YMD = ""            '更新日時
            CHG_YMD = ""            '変更日時
            INPMAN = ""             '入力担当者
            ' -1 is the value Lock_D61_PRD_HD treats as "no counter to compare". A header that was
            ' never read can be locked without a counter check.
            CNTER = -1              'カウンター
            CNTER_Jyu = -1          'カウンター：受注
            LotUriCnt = 0           '売上内にある件数
            LotNskCnt = 0           '出庫内にある件数
            LotPrdCnt = 0           '生産内にある件数

            'ボディ
            Bd = New List(Of ProductionDetail)
            Bd.Clear()

            '○追加
            KousinSiji = EditAction.Skip

            'ボディ以外の項目
            KANSEIHIN_NM1 = ""
            KANSEIHIN_KIKAKU = ""
            KANSEIHIN_LOT_FL = genmLotFl.Normal
            KANSEIHIN_TANI_JUR = 0
            KANSEIHIN_KNG_HSU_FL = genmKngHsuFl.Down
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""
            SOUKO_RM = ""

            ' Reset together with Bd, so the maximum always belongs to the details currently in
            ' the list.
            Max_MEI_SEQ = 0
        End Sub
    End Structure

    ''' <summary>検索条件</summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' A value of 0 leaves that bound out of the WHERE clause, so DATA_NO 0 can never be used
        ''' as a bound.
        ''' </summary>
        Dim DataNo_Fr As Integer        'データNo範囲from
        Dim DataNo_To As Integer        'データNo範囲to
        ''' <summary>
        ''' Trimmed and converted with CLng in MakeSqlRead. A non-numeric value throws there, and
        ''' the calling read method catches it and returns RTN_NG with the exception text.
        ''' </summary>
        Dim DenNo_Fr As String          '伝票No範囲from
        Dim DenNo_To As String          '伝票No範囲to
        Dim JDataNo_Fr As Integer       '受注データNo範囲from
        Dim JDataNo_To As Integer       '受注データNo範囲to
        ''' <summary>
        ''' Trimmed and left-padded to 9 characters before the comparison, the same padding the
        ''' writers apply to JYU_NO. For example, "123" is compared as six spaces followed by "123",
        ''' matching how it was stored.
        ''' </summary>
        Dim JyuNo_Fr As String          '受注No範囲from
        Dim JyuNo_To As String          '受注No範囲to
        Dim KanseihinCd As String       '完成品CD
        ''' <summary>
        ''' Compared as text with &gt;= and &lt;= and without trimming. Both bounds must be in the
        ''' same text form as the stored DEN_YMD for the range to select the intended slips.
        ''' </summary>
        Dim DenYmd_Fr As String         '伝票日付範囲from
        Dim DenYmd_To As String         '伝票日付範囲to
        Dim TanCd As String             '担当者CD
        ''' <summary>
        ''' -1 means no state filter. Any other value is compared numerically with D61.PRD_STATE.
        ''' </summary>
        Dim PrdState As Integer         '生産状態  -1:指定なし
        Dim SoukoCd As String           '倉庫CD
        ''' <summary>
        ''' Checked against "" without trimming, unlike the other codes. A value made only of spaces
        ''' still adds a condition.
        ''' </summary>
        Dim Inpman As String            '入力担当者CD

        ''' <summary>
        ''' When not empty, appended verbatim after ORDER BY. GetDenpyoLst groups slips by runs of
        ''' equal DATA_NO, so a custom order must keep each slip's rows next to each other.
        ''' </summary>
        Dim OrderBy As String           '並び順

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            ' Back to "no filter", which leaves only the fixed condition KAISYA_CD = gstrKaiCd in
            ' the query.
            DataNo_Fr = 0               'データNo範囲from
            DataNo_To = 0               'データNo範囲to
            DenNo_Fr = ""               '伝票No範囲from
            DenNo_To = ""               '伝票No範囲to
            JDataNo_Fr = 0              '受注データNo範囲from
            JDataNo_To = 0              '受注データNo範囲to
            JyuNo_Fr = ""               '受注No範囲from
            JyuNo_To = ""               '受注No範囲to
            KanseihinCd = ""            '完成品CD
            DenYmd_Fr = ""              '伝票日付範囲from
            DenYmd_To = ""              '伝票日付範囲to
            TanCd = ""                  '担当者CD
            PrdState = -1               '生産状態  -1:指定なし
            SoukoCd = ""                '倉庫CD
            Inpman = ""                 '入力担当者CD
            OrderBy = ""                '並び順
        End Sub
    End Structure

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">データベースアクセス</param>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Nothing is refused here with an exception. Every other method uses m_Com01 without
        ' checking it first.
        If PI_Com01 Is Nothing Then
            Throw New Exception("ProductionSlipStore初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        ' Gives the string conditions empty values. MakeSqlRead calls .Trim on them and would
        ' throw on Nothing.
        m_Joken.Initialize()
    End Sub

#Region "SELECT関連(読込み用)"
    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産データを１伝票取得する
    '''</summary>
    '''<param name="PI_DataNo">稼働データNo</param>
    '''<param name="PO_Struct">生産データ：全項目</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<param name="PI_GetHdOnly">省略可能 True:ヘッダ部のみ読み込む  False:すべて読み込む(省略時)</param>
    '''<returns>0:成功以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As ProductionHeader,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False,
                                 Optional ByVal PI_RirekiKousinFl As Boolean = True) As Integer

        ' Reaches the caller only through the TaiHi_RtnCode label. Any Exit Try skips the label
        ' and ends in Return RTN_NG.
        Dim RtnCode As Integer = RTN_OK
        Dim dr As DataRow
        Dim SqlStr As String
        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        ' Exit paths: Exit Try passes through Finally and then returns RTN_NG. GoTo TaiHi_RtnCode
        ' also passes Finally and returns RtnCode. Return 15 returns directly, after Finally has
        ' disposed the DataSet.
        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            ' Discards any conditions a caller set for GetDenpyoLst, so this read is filtered only
            ' by the given DATA_NO and the session company.
            m_Joken.Initialize()

            '**************************************************
            '検索条件設定
            '**************************************************

            m_Joken.DataNo_Fr = PI_DataNo   '生産データ自体のデータＮｏを取得
            ' Both bounds set to PI_DataNo give DATA_NO >= n AND DATA_NO <= n. With PI_DataNo 0
            ' both conditions are skipped and every slip of the company is read, but only the
            ' first slip's rows are used.
            m_Joken.DataNo_To = PI_DataNo

            '**************************************************
            'SELECT文の作成
            '**************************************************

            SqlStr = MakeSqlRead(PI_GetHdOnly)

            '**************************************************
            'Select実行
            '**************************************************
            ds = New DataSet
            ' ExecuteAdapter fills ds.Tables(0) with the joined rows. Inv returns 15 and leaves
            ' PO_ErrMsg empty. Any other failure sets the message and falls through to RTN_NG.
            ComErr = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            If ComErr <> Com01Def.Com01Err.Ok Then
                If ComErr = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "生産データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If


            '読み込めたデータを構造体にコピー

            With ds.Tables(0)
                ' The header columns repeat on every joined row, so the first row is enough. If
                ' the table is empty, Rows(0) throws, and the Catch turns that into RTN_NG with
                ' the exception text.
                dr = .Rows(0)

                ' SetToStructHd re-initializes PO_Struct, so whatever the caller passed in,
                ' including its Bd list, is replaced.
                SetToStructHd(dr, PO_Struct)

                If PI_GetHdOnly = False Then
                    ' In full mode each row holds exactly one detail. Details are appended in
                    ' query order, which by default is LINE_NO ascending.
                    For recCnt As Integer = 0 To .Rows.Count - 1
                        dr = .Rows(recCnt)
                        SetToStructBd(dr, PO_Struct)
                    Next
                End If
            End With

            '**************************************************
            '終了処理
            '**************************************************
            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            ' GetFrame(0) of a freshly built StackTrace is this method. The message therefore
            ' shows the exception text, then this class and this method name.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

            Try
                ' Disposal errors are swallowed so they cannot replace the return code already
                ' chosen.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex2 As Exception
                '何もしない
            End Try
        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

    ''' <summary>
    ''' 生産データを複数、取得する
    ''' </summary>
    ''' <param name="PO_DataList">取得した生産データを設定するリスト</param>
    ''' <param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">省略可能 True:ヘッダ部のみ読み込む  False:すべて読み込む(省略時)</param>
    ''' <returns>0:成功以外:エラー</returns>
    ''' <remarks>
    ''' メソッド内で発生する例外はこのメソッド内でcatchしてください
    ''' </remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of ProductionHeader),
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False) _
                                As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim Struct As ProductionHeader
        Dim dr As DataRow
        Dim SqlStr As String
        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            ' Only needs a value before the first SetToStructHd, which re-initializes it anyway.
            Struct = New ProductionHeader

            ' A Nothing list is refused with a message and RTN_NG. An existing list is cleared, so
            ' its earlier contents are lost even if the read then fails.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "生産データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()
            '検索条件：セット済みのものとする

            '**************************************************
            'SELECT文の作成
            '**************************************************

            SqlStr = MakeSqlRead(PI_GetHdOnly)

            '**************************************************
            'Select実行
            '**************************************************

            ds = New DataSet
            ' Uses m_Joken exactly as the caller left it. With the conditions freshly initialized,
            ' every slip of the company is read.
            ComErr = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            If ComErr <> Com01Def.Com01Err.Ok Then
                If ComErr = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "生産データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            '**************************************************
            '読み込めたデータを構造体にコピー
            '**************************************************

            With ds.Tables(0)
                ' Seeds Struct from the first row so the loop's first pass sees a matching DATA_NO
                ' and does not add an empty entry. An empty result throws here, and the Catch
                ' returns RTN_NG.
                dr = .Rows(0)
                SetToStructHd(dr, Struct)

                ' Groups rows into slips by runs of equal DATA_NO. When the number changes, the
                ' finished slip is added to the list and a new one is started from the current
                ' row. Example: DATA_NO 5, 5, 7 gives two entries, slip 5 with two details and
                ' slip 7 with one.
                For recCnt As Integer = 0 To .Rows.Count - 1
                    If CInt(.Rows(recCnt).Item("DATA_NO")) <> Struct.DATA_NO Then
                        ' Add stores a copy of the structure. The next SetToStructHd gives Struct
                        ' a new Bd list, so the stored copy keeps its own details.
                        PO_DataList.Add(Struct)
                        dr = .Rows(recCnt)
                        SetToStructHd(dr, Struct)
                    End If

                    ' In header-only mode the query returns one row per slip, so every row starts
                    ' a new entry and no details are added.
                    If PI_GetHdOnly = False Then
                        dr = .Rows(recCnt)
                        SetToStructBd(dr, Struct)
                    End If
                Next recCnt

                ' Adds the last slip, which the loop never adds because no later row changes
                ' DATA_NO.
                PO_DataList.Add(Struct)
            End With

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex2 As Exception
                '何もしない
            End Try
        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

    ''' <summary>
    ''' Select文生成処理
    ''' </summary>
    ''' <param name="PI_GetHdOnly">省略可能 True:ヘッダ部のみ読み込む  False:すべて読み込む(省略時)</param>
    ''' <returns>Select文</returns>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String
        Dim mSb As New Text.StringBuilder()
        Dim SWhere As String

        '**************************************************
        'WHERE句の作成
        '**************************************************
        mSb.Length = 0

        ' Each optional condition ends with AND, and the fixed company condition comes last
        ' without one, so any mix of conditions joins into a valid clause. Example: with only
        ' DataNo_Fr 10 set, the clause becomes "D61.DATA_NO >= 10 AND D61.KAISYA_CD = …".
        With m_Joken

            If .DataNo_Fr <> 0 Then
                mSb.AppendLine(" D61.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If

            If .DataNo_To <> 0 Then
                mSb.AppendLine(" D61.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            If .DenNo_Fr.Trim <> "" Then
                ' CLng of the trimmed text. Non-numeric input throws here instead of producing a
                ' condition.
                mSb.AppendLine(" D61.DEN_NO >= " & CLng(.DenNo_Fr.Trim) & " AND ")
            End If

            If .DenNo_To.Trim <> "" Then
                mSb.AppendLine(" D61.DEN_NO <= " & CLng(.DenNo_To.Trim) & " AND ")
            End If

            If .JDataNo_Fr <> 0 Then
                mSb.AppendLine(" D61.JDATA_NO >= " & .JDataNo_Fr & " AND ")
            End If

            If .JDataNo_To <> 0 Then
                mSb.AppendLine(" D61.JDATA_NO <= " & .JDataNo_To & " AND ")
            End If

            If .JyuNo_Fr.Trim <> "" Then
                ' Padded to 9 characters the way Insert_D61_PRD_HD stores JYU_NO, so the text
                ' comparison lines up with the stored values.
                mSb.AppendLine(" D61.JYU_NO >= '" & Com06.Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .JyuNo_To.Trim <> "" Then
                mSb.AppendLine(" D61.JYU_NO <= '" & Com06.Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .KanseihinCd.Trim <> "" Then
                mSb.AppendLine(" D61.KANSEIHIN_CD = '" & Com06.Com06_ForSql(.KanseihinCd.Trim, False) & "' AND ")
            End If

            If .DenYmd_Fr <> "" Then
                mSb.AppendLine(" D61.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If

            If .DenYmd_To <> "" Then
                mSb.AppendLine(" D61.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If

            If .TanCd.Trim <> "" Then
                mSb.AppendLine(" D61.TAN_CD = '" & Com06.Com06_ForSql(.TanCd.Trim, False) & "' AND ")
            End If

            ' PrdState -1 means no state filter.
            If .PrdState <> -1 Then
                mSb.AppendLine(" D61.PRD_STATE = " & .PrdState & " AND ")
            End If

            If .SoukoCd.Trim <> "" Then
                mSb.AppendLine(" D61.SOUKO_CD = '" & Com06.Com06_ForSql(.SoukoCd.Trim, False) & "' AND ")
            End If

            If .Inpman <> "" Then
                mSb.AppendLine(" D61.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If

            ' Always limits the search to the session company gstrKaiCd, whatever KAISYA_CD the
            ' structures carry.
            mSb.AppendLine(" D61.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The finished clause is reused four times: in each of the three counting subqueries
            ' and in the outer query. Each count is therefore computed only for the slips the
            ' outer query returns.
            SWhere = mSb.ToString

            '生産の候補を取得する
            mSb.Length = 0
            ' Header columns are listed first. SetToStructHd reads them by these names, so
            ' renaming one here means changing it there too.
            mSb.AppendLine("SELECT ")
            mSb.AppendLine(" D61.KAISYA_CD, ")
            mSb.AppendLine(" D61.DATA_NO, ")
            mSb.AppendLine(" D61.SETL_YMD, ")
            mSb.AppendLine(" D61.MON_SIMYMD, ")
            mSb.AppendLine(" D61.DEN_YMD, ")
            mSb.AppendLine(" D61.DEN_NO, ")
            mSb.AppendLine(" D61.JDATA_NO, ")
            mSb.AppendLine(" D61.JYU_NO, ")
            mSb.AppendLine(" D61.SELL_BY_YMD, ")
            mSb.AppendLine(" D61.JMEI_SEQ, ")
            mSb.AppendLine(" D61.TAN_CD, ")
            mSb.AppendLine(" D61.BUKA_CD, ")
            mSb.AppendLine(" D61.JIGYOU_CD, ")
            mSb.AppendLine(" D61.KANSEIHIN_CD, ")
            mSb.AppendLine(" D61.LOT_RENBAN, ")
            mSb.AppendLine(" D61.LOT_NO, ")
            mSb.AppendLine(" D61.SOUKO_CD, ")
            mSb.AppendLine(" D61.G_TANKA_FL,")
            mSb.AppendLine(" D61.SUR, ")
            mSb.AppendLine(" D61.JUR, ")
            mSb.AppendLine(" D61.TANKA, ")
            mSb.AppendLine(" D61.KIN, ")
            mSb.AppendLine(" D61.KIKAKU, ")
            mSb.AppendLine(" D61.BIKOU, ")
            mSb.AppendLine(" D61.TANI_NM, ")
            mSb.AppendLine(" D61.PRD_STATE, ")
            mSb.AppendLine(" D61.YOTEI_YMD, ")
            mSb.AppendLine(" D61.START_YMD, ")
            mSb.AppendLine(" D61.END_YMD, ")
            mSb.AppendLine(" D61.MEMO, ")
            mSb.AppendLine(" D61.CHECK_FL, ")
            mSb.AppendLine(" D61.DENH_FL, ")
            mSb.AppendLine(" D61.TRK_YMD, ")
            mSb.AppendLine(" D61.MNT_YMD, ")
            mSb.AppendLine(" D61.CHG_YMD, ")
            mSb.AppendLine(" D61.INPMAN, ")
            mSb.AppendLine(" D61.CNTER, ")

            ' Detail columns are added only in full mode. Names that clash with header columns get
            ' the Bd_ prefix, which SetToStructBd reads.
            If PI_GetHdOnly = False Then
                mSb.AppendLine(" D62.MEI_SEQ, ")
                mSb.AppendLine(" D62.LINE_NO, ")
                mSb.AppendLine(" D62.DENKU_CD, ")
                mSb.AppendLine(" D62.JDATA_NO AS Bd_JDATA_NO, ")
                mSb.AppendLine(" D62.JYU_NO AS Bd_JYU_NO, ")
                mSb.AppendLine(" D62.JMEI_SEQ AS Bd_JMEI_SEQ, ")
                mSb.AppendLine(" D62.SOUKO_CD AS Bd_SOUKO_CD, ")
                mSb.AppendLine(" D62.HIN_CD, ")
                mSb.AppendLine(" D62.LOT_RENBAN AS Bd_LOT_RENBAN, ")
                mSb.AppendLine(" D62.LOT_NO AS Bd_LOT_NO, ")
                mSb.AppendLine(" D62.SELL_BY_YMD AS Bd_SELL_BY_YMD, ")
                mSb.AppendLine(" D62.G_TANKA_FL AS Bd_G_TANKA_FL, ")
                mSb.AppendLine(" D62.HIN_NM1, ")
                mSb.AppendLine(" D62.KIKAKU AS Bd_KIKAKU, ")
                mSb.AppendLine(" D62.HIN_SYU_CD, ")
                mSb.AppendLine(" D62.KAZEI_CD, ")
                mSb.AppendLine(" D62.KOUSEI_SUR, ")
                mSb.AppendLine(" D62.SUR AS Bd_SUR, ")
                mSb.AppendLine(" D62.TANI_NM AS Bd_TANI_NM, ")
                mSb.AppendLine(" D62.KOUSEI_JUR, ")
                mSb.AppendLine(" D62.JUR AS Bd_JUR, ")
                mSb.AppendLine(" D62.TANKA AS Bd_TANKA, ")
                mSb.AppendLine(" D62.KIN AS Bd_KIN, ")
                mSb.AppendLine(" D62.BIKOU AS Bd_BIKOU, ")
                mSb.AppendLine(" D62.BIKOU2 AS Bd_BIKOU2, ")
                mSb.AppendLine(" D62.CHECK_MK, ")
                mSb.AppendLine(" D62.TRK_YMD AS Bd_TRK_YMD, ")
                mSb.AppendLine(" D62.MNT_YMD AS Bd_MNT_YMD, ")
                mSb.AppendLine(" D62.CHG_YMD AS Bd_CHG_YMD, ")
                mSb.AppendLine(" D62.INPMAN AS Bd_INPMAN, ")
                mSb.AppendLine(" D62.CNTER AS Bd_CNTER, ")
                ' ISNULL defaults let SetToStructBd call CStr and .Trim without meeting DBNull
                ' when a code has no master row.
                mSb.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
                mSb.AppendLine(" ISNULL(M50_B.SOUKO_RM, '') AS Bd_SOUKO_RM, ")
                mSb.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
                mSb.AppendLine(" ISNULL(M62.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")

                ' First-arrival date of the detail's lot from R33_LOT, or an empty string when the
                ' lot has no row.
                mSb.AppendLine(" ISNULL(R33.LOT_IN_YMD, '') AS LOT_IN_YMD, ")

                ' Master flags default to 0 when the item row is missing. SetToStructBd converts
                ' them to the enum fields implicitly.
                mSb.AppendLine(" ISNULL(M52_B.LOT_FL, " & 0 & ") AS Hin_LOT_FL, ")
                mSb.AppendLine(" ISNULL(M52_B.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
                mSb.AppendLine(" ISNULL(M52_B.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
                mSb.AppendLine(" ISNULL(M52_B.HGEN_JUR_TNK_NUKI, 0) AS Hin_HGEN_JUR_TNK_NUKI, ")
                mSb.AppendLine(" ISNULL(M52_B.TANI_JUR, 0) AS Hin_TANI_JUR, ")
                mSb.AppendLine(" ISNULL(M52_B.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
                mSb.AppendLine(" ISNULL(M52_B.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")
                mSb.AppendLine(" ISNULL(M52_B.GENKA_HOU, " & 0 & ") AS Hin_GENKA_HOU, ")
                mSb.AppendLine(" ISNULL(M52_B.KNG_HSU_FL, " & 0 & ") AS Hin_KNG_HSU_FL, ")
            End If

            ' Order-detail line number and order-header counter. They are 0 and -1 when the slip
            ' has no matching order rows.
            mSb.AppendLine(" ISNULL(D07.LINE_NO, 0) AS JLINE_NO, ")
            mSb.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")

            ' Finished-item name, specification and flags from M52_H, keyed by the header's
            ' KANSEIHIN_CD.
            mSb.AppendLine(" ISNULL(M52_H.HIN_NM, '') AS KANSEIHIN_NM1, ")
            mSb.AppendLine(" ISNULL(M52_H.HIN_NM2, '') AS KANSEIHIN_KIKAKU, ")
            mSb.AppendLine(" ISNULL(M52_H.LOT_FL, " & 0 & ") AS KANSEIHIN_LOT_FL, ")
            mSb.AppendLine(" ISNULL(M52_H.TANI_JUR, 0) AS KANSEIHIN_TANI_JUR, ")
            mSb.AppendLine(" ISNULL(M52_H.KNG_HSU_FL, " & 0 & ") AS KANSEIHIN_KNG_HSU_FL, ")
            mSb.AppendLine(" ISNULL(M52_H.JUR_TANI_NM, '') AS KANSEIHIN_JUR_TANI_NM, ")

            ' Lot usage counts from the three aggregate subqueries joined below. ISNULL gives 0
            ' for slips the subqueries did not return.
            mSb.AppendLine(" ISNULL(D12_G.LotUriCnt, 0) AS LotUriCnt, ")    '売上内にある件数
            '出庫のLotNOは件数カウントに入れない
            mSb.AppendLine(" ISNULL(D42_G.LotNskCnt, 0) AS LotNskCnt, ")    '出庫内にある件数
            mSb.AppendLine(" ISNULL(D62_G.LotPrdCnt, 0) AS LotPrdCnt, ")    '生産内にある件数

            mSb.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
            mSb.AppendLine(" ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
            mSb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")
            mSb.AppendLine(" ISNULL(M50_H.SOUKO_RM, '') AS SOUKO_RM ")
            ' Outer query: one row per slip in header-only mode, one row per detail in full mode.
            mSb.AppendLine("FROM ")
            mSb.AppendLine(" D61_PRD_HD AS D61 ")

            ' The INNER JOIN to the details drops any header that has no detail rows from a full
            ' read. A header-only read still returns it.
            If PI_GetHdOnly = False Then
                mSb.AppendLine(" INNER JOIN D62_PRD_BD AS D62 ON ")
                mSb.AppendLine("  (D61.KAISYA_CD = D62.KAISYA_CD AND ")
                mSb.AppendLine("   D61.DATA_NO = D62.DATA_NO) ")
                mSb.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
                mSb.AppendLine("  (D62.KAISYA_CD = C06.KAISYA_CD AND ")
                mSb.AppendLine("   D62.DENKU_CD = C06.DENKU_CD) ")

                mSb.AppendLine(" LEFT JOIN M50_SOUKO AS M50_B ON ")
                mSb.AppendLine("  (D62.KAISYA_CD = M50_B.KAISYA_CD AND ")
                mSb.AppendLine("   D62.SOUKO_CD = M50_B.SOUKO_CD) ")
                mSb.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
                mSb.AppendLine("  (D62.KAISYA_CD = M62.KAISYA_CD AND ")
                mSb.AppendLine("   D62.HIN_SYU_CD = M62.HIN_SYU_CD) ")

                ' The lot join is keyed by LOT_RENBAN and the session company gstrKaiCd, not by
                ' the detail's own KAISYA_CD.
                mSb.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
                mSb.AppendLine(" R33.LOT_RENBAN = D62.LOT_RENBAN AND")
                mSb.AppendLine(" R33.KAISYA_CD ='" & gstrKaiCd & "'")

                mSb.AppendLine(" LEFT JOIN M52_HIN AS M52_B ON ")
                mSb.AppendLine("  (D62.KAISYA_CD = M52_B.KAISYA_CD AND ")
                mSb.AppendLine("   D62.HIN_CD = M52_B.HIN_CD) ")

            End If

            ' Left join to the order detail by JDATA_NO and JMEI_SEQ, and through it to the order
            ' header. A slip without an order still comes back, with defaults.
            mSb.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D07.KAISYA_CD AND ")
            mSb.AppendLine("   D61.JDATA_NO = D07.JDATA_NO AND ")
            mSb.AppendLine("   D61.JMEI_SEQ = D07.JMEI_SEQ) ")
            mSb.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
            mSb.AppendLine("  (D07.KAISYA_CD = D06.KAISYA_CD AND ")
            mSb.AppendLine("   D07.JDATA_NO = D06.JDATA_NO) ")
            mSb.AppendLine(" LEFT JOIN M52_HIN AS M52_H ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = M52_H.KAISYA_CD AND ")
            mSb.AppendLine("   D61.KANSEIHIN_CD = M52_H.HIN_CD) ")

            '売上件数
            mSb.AppendLine(" LEFT JOIN ")
            ' Counts sales detail rows in D12_URI_BD whose LOT_RENBAN equals the header's,
            ' ignoring lot 0, and groups them per slip. The outer LEFT JOIN and ISNULL give 0 to
            ' slips with no match.
            mSb.AppendLine("  (")
            mSb.AppendLine()
            mSb.AppendLine("--- 売上ボディ_集計 ")
            mSb.AppendLine("SELECT ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO, ")
            mSb.AppendLine(" COUNT(D12.MEI_SEQ) AS LotUriCnt ")
            mSb.AppendLine("FROM ")
            mSb.AppendLine(" D61_PRD_HD AS D61 ")
            mSb.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D12.KAISYA_CD AND ")
            mSb.AppendLine("   D61.LOT_RENBAN = D12.LOT_RENBAN AND ")
            mSb.AppendLine("   D12.LOT_RENBAN <> 0) ")
            mSb.AppendLine("WHERE ")
            mSb.AppendLine(SWhere)
            mSb.AppendLine("GROUP BY ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO ")
            mSb.AppendLine()
            mSb.AppendLine("  ) AS D12_G ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D12_G.KAISYA_CD AND ")
            mSb.AppendLine("   D61.DATA_NO = D12_G.DATA_NO) ")

            '出庫件数
            mSb.AppendLine(" LEFT JOIN ")
            ' The same count over stock-movement detail rows in D42_NYUSYU_BD, joined on the
            ' header's non-zero lot.
            mSb.AppendLine("  (")
            mSb.AppendLine()
            mSb.AppendLine("--- 出庫ボディ_集計 ")
            mSb.AppendLine("SELECT ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO, ")
            mSb.AppendLine(" COUNT(D42.MEI_SEQ) AS LotNskCnt ")
            mSb.AppendLine("FROM ")
            mSb.AppendLine(" D61_PRD_HD AS D61 ")
            mSb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS D42 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D42.KAISYA_CD AND ")
            mSb.AppendLine("   D61.LOT_RENBAN = D42.LOT_RENBAN AND ")
            mSb.AppendLine("   D42.LOT_RENBAN <> 0) ")
            mSb.AppendLine("WHERE ")
            mSb.AppendLine(SWhere)
            mSb.AppendLine("GROUP BY ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO ")
            mSb.AppendLine()
            mSb.AppendLine("  ) AS D42_G ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D42_G.KAISYA_CD AND ")
            mSb.AppendLine("   D61.DATA_NO = D42_G.DATA_NO) ")

            '生産件数
            mSb.AppendLine(" LEFT JOIN ")
            ' The same count over every production detail row that shares the header's lot. This
            ' can include rows of this slip and of other slips.
            mSb.AppendLine("  (")
            mSb.AppendLine()
            mSb.AppendLine("--- 生産ボディ_集計 ")
            mSb.AppendLine("SELECT ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO, ")
            mSb.AppendLine(" COUNT(D62.MEI_SEQ) AS LotPrdCnt ")
            mSb.AppendLine("FROM ")
            mSb.AppendLine(" D61_PRD_HD AS D61 ")
            mSb.AppendLine(" INNER JOIN D62_PRD_BD AS D62 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D62.KAISYA_CD AND ")
            mSb.AppendLine("   D61.LOT_RENBAN = D62.LOT_RENBAN AND ")
            mSb.AppendLine("   D62.LOT_RENBAN <> 0) ")
            mSb.AppendLine("WHERE ")
            mSb.AppendLine(SWhere)
            mSb.AppendLine("GROUP BY ")
            mSb.AppendLine(" D61.KAISYA_CD, D61.DATA_NO ")
            mSb.AppendLine()
            mSb.AppendLine("  ) AS D62_G ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = D62_G.KAISYA_CD AND ")
            mSb.AppendLine("   D61.DATA_NO = D62_G.DATA_NO) ")

            ' Staff, office, input-staff and warehouse short names. The input-staff join uses
            ' gstrKaiCd instead of the header's company column.
            mSb.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = M29.KAISYA_CD AND ")
            mSb.AppendLine("   D61.TAN_CD = M29.TAN_CD) ")
            mSb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = M20.KAISYA_CD AND ")
            mSb.AppendLine("   D61.JIGYOU_CD = M20.JIGYOU_CD) ")
            mSb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            mSb.AppendLine("   M29_INP.TAN_CD = D61.INPMAN AND ")
            mSb.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            mSb.AppendLine(" LEFT JOIN M50_SOUKO AS M50_H ON ")
            mSb.AppendLine("  (D61.KAISYA_CD = M50_H.KAISYA_CD AND ")
            mSb.AppendLine("   D61.SOUKO_CD = M50_H.SOUKO_CD) ")
            mSb.AppendLine("WHERE ")
            mSb.AppendLine(SWhere)

            mSb.AppendLine("ORDER BY ")
            '並び順は呼び出し側で設定する
            With m_Joken
                ' The default order keeps a slip's rows together and its details in LINE_NO order.
                ' In header-only mode there is no D62 alias, so only DATA_NO is used.
                If .OrderBy = "" Then
                    mSb.AppendLine(" D61.DATA_NO ASC ")
                    If PI_GetHdOnly = False Then
                        mSb.AppendLine(" , D62.LINE_NO ASC ")
                    End If
                Else
                    ' The caller's ORDER BY text is used as it is. GetDenpyoLst still expects each
                    ' slip's rows to be next to each other.
                    mSb.AppendLine(" " & .OrderBy & " ")
                End If
            End With

        End With

        Return mSb.ToString
    End Function

    ''' <summary>
    ''' 取得済みのレコードを集約項目セット部に渡して構造体にコピーする
    ''' </summary>
    ''' <param name="PI_dr">レコード</param>
    ''' <param name="PO_Struct">生産構造体（返り値）</param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As ProductionHeader)

        ' Initialize replaces Bd with an empty list and sets Max_MEI_SEQ to 0 first, so details
        ' from the previous slip never carry over into the new header.
        PO_Struct.Initialize()

        'データセット
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr.Item("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_Struct.JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
        PO_Struct.JMEI_SEQ = CInt(PI_dr.Item("JMEI_SEQ"))
        PO_Struct.JLINE_NO = CInt(PI_dr.Item("JLINE_NO"))
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.KANSEIHIN_CD = CStr(PI_dr.Item("KANSEIHIN_CD")).Trim
        PO_Struct.LOT_RENBAN = CInt(PI_dr.Item("LOT_RENBAN"))
        PO_Struct.LOT_NO = CStr(PI_dr.Item("LOT_NO")).Trim
        PO_Struct.SELL_BY_YMD = CStr(PI_dr.Item("SELL_BY_YMD")).Trim     '賞味期限
        ' The weight unit comes from the finished item's JUR_TANI_NM column selected by the read
        ' query, not from D61.
        PO_Struct.JUR_TANI = CStr(PI_dr.Item("KANSEIHIN_JUR_TANI_NM")).Trim  '重量単位

        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.G_TANKA_FL = CStr(PI_dr.Item("G_TANKA_FL")).Trim
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))
        PO_Struct.JUR = CDec(PI_dr.Item("JUR"))
        PO_Struct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_Struct.KIN = CDec(PI_dr.Item("KIN"))
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_Struct.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
        ' Option Strict Off lets the column value convert implicitly to the enum or Integer field,
        ' here and for the flag columns below.
        PO_Struct.PRD_STATE = PI_dr.Item("PRD_STATE")
        PO_Struct.YOTEI_YMD = CStr(PI_dr.Item("YOTEI_YMD")).Trim
        PO_Struct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim
        PO_Struct.END_YMD = CStr(PI_dr.Item("END_YMD")).Trim
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.CHECK_FL = PI_dr.Item("CHECK_FL")
        PO_Struct.DENH_FL = PI_dr.Item("DENH_FL")
        ' DateTime columns become "yyyy/MM/dd HH:mm:ss" text using the invariant culture, so the
        ' result does not depend on the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))
        ' Comes from ISNULL(D06.CNTER, -1), so a missing order header gives -1, the "no
        ' comparison" value of Lock_D06_JYU_HD.
        PO_Struct.CNTER_Jyu = CInt(PI_dr.Item("CNTER_Jyu"))

        PO_Struct.LotUriCnt = CInt(PI_dr.Item("LotUriCnt"))
        PO_Struct.LotNskCnt = CInt(PI_dr.Item("LotNskCnt"))
        PO_Struct.LotPrdCnt = CInt(PI_dr.Item("LotPrdCnt"))

        PO_Struct.KANSEIHIN_NM1 = CStr(PI_dr.Item("KANSEIHIN_NM1")).Trim     '完成品名１
        PO_Struct.KANSEIHIN_KIKAKU = CStr(PI_dr.Item("KANSEIHIN_KIKAKU")).Trim   '完成品規格
        ' Finished-item flags convert implicitly from the ISNULL-defaulted columns. They are 0
        ' when the item master row is missing.
        PO_Struct.KANSEIHIN_LOT_FL = PI_dr.Item("KANSEIHIN_LOT_FL")           '完成品．ロット管理ＦＬ
        PO_Struct.KANSEIHIN_TANI_JUR = CDec(PI_dr.Item("KANSEIHIN_TANI_JUR")) '完成品．単位重量
        PO_Struct.KANSEIHIN_KNG_HSU_FL = PI_dr.Item("KANSEIHIN_KNG_HSU_FL")   '完成品．金額端数ＦＬ

        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim   '担当者略称
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim '事業所略称
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim '入力担当者略称
        PO_Struct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim   '倉庫略称

    End Sub

    ''' <summary>
    ''' 取得済みのレコードを集約項目セット部に渡して構造体にコピーする
    ''' </summary>
    ''' <param name="PI_dr">レコード</param>
    ''' <param name="PO_Struct">生産構造体（返り値）</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As ProductionHeader)

        ' A new detail is built for each row. Initialize fills it with defaults before the row
        ' values overwrite them.
        Dim ST As New ProductionDetail                '●追加次第定義を変更すること

        ST.Initialize()

        ' Detail columns are read under their Bd_ aliases wherever the name clashes with a header
        ' column in the query.
        ST.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        ST.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        ST.DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim
        ST.JDATA_NO = CInt(PI_dr.Item("Bd_JDATA_NO"))
        ST.JYU_NO = CStr(PI_dr.Item("Bd_JYU_NO")).Trim
        ST.JMEI_SEQ = CInt(PI_dr.Item("Bd_JMEI_SEQ"))
        ST.SOUKO_CD = CStr(PI_dr.Item("Bd_SOUKO_CD")).Trim
        ST.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        ST.LOT_RENBAN = CInt(PI_dr.Item("Bd_LOT_RENBAN"))
        ST.LOT_NO = CStr(PI_dr.Item("Bd_LOT_NO")).Trim
        ST.SELL_BY_YMD = CStr(PI_dr.Item("Bd_SELL_BY_YMD")).Trim
        ST.G_TANKA_FL = CStr(PI_dr.Item("Bd_G_TANKA_FL")).Trim
        ' HIN_NM1, KIKAKU, BIKOU and BIKOU2 are assigned without Trim, so trailing blanks from the
        ' table stay in the values.
        ST.HIN_NM1 = PI_dr.Item("HIN_NM1")
        ST.KIKAKU = PI_dr.Item("Bd_KIKAKU")
        ST.HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim
        ST.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
        ST.KOUSEI_SUR = CDec(PI_dr.Item("KOUSEI_SUR"))
        ST.SUR = CDec(PI_dr.Item("Bd_SUR"))
        ST.TANI_NM = CStr(PI_dr.Item("Bd_TANI_NM")).Trim
        ST.KOUSEI_JUR = CDec(PI_dr.Item("KOUSEI_JUR"))
        ST.JUR = CDec(PI_dr.Item("Bd_JUR"))
        ST.TANKA = CDec(PI_dr.Item("Bd_TANKA"))
        ST.KIN = CDec(PI_dr.Item("Bd_KIN"))
        ST.BIKOU = PI_dr.Item("Bd_BIKOU")
        ST.BIKOU2 = PI_dr.Item("Bd_BIKOU2")

        ST.CHECK_MK = PI_dr.Item("CHECK_MK")
        ' Same invariant "yyyy/MM/dd HH:mm:ss" text form that SetToStructHd uses for the header
        ' times.
        ST.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ST.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ST.CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        ST.INPMAN = CStr(PI_dr.Item("Bd_INPMAN")).Trim
        ST.CNTER = CInt(PI_dr.Item("Bd_CNTER"))

        ' Assigned from the ISNULL-defaulted lot date, so a detail whose lot has no R33 row gets
        ' an empty string.
        ST.LOT_IN_YMD = PI_dr.Item("LOT_IN_YMD")

        ST.DENKU_RM = CStr(PI_dr.Item("DENKU_RM")).Trim
        ST.SOUKO_RM = CStr(PI_dr.Item("Bd_SOUKO_RM")).Trim
        ST.HIN_SYU_RM = CStr(PI_dr.Item("HIN_SYU_RM")).Trim
        ST.HIN_SYU_BNR = PI_dr.Item("HIN_SYU_BNR")

        ST.Hin_LOT_FL = PI_dr.Item("Hin_LOT_FL")           '品．ロット管理ＦＬ
        ST.Hin_KAZEI_SIRCD = CStr(PI_dr.Item("Hin_KAZEI_SIRCD")).Trim   '品．課税仕入先CD
        ST.Hin_TANI_JUR = CDec(PI_dr.Item("Hin_TANI_JUR"))     '品．単位重量
        ST.Hin_HIRI_SUR = CDec(PI_dr.Item("Hin_HIRI_SUR"))     '品．秤量数量
        ST.Hin_ZAIKO_YOUHI = PI_dr.Item("Hin_ZAIKO_YOUHI")    '品.在庫要否ＦＬ
        ST.Hin_GENKA_HOU = PI_dr.Item("Hin_GENKA_HOU")       '品.原価方法
        ST.Hin_KNG_HSU_FL = PI_dr.Item("Hin_KNG_HSU_FL")     '品.金額端数ＦＬ

        '取得した伝区項目をボディ構造体に追加する
        If PO_Struct.Max_MEI_SEQ < ST.MEI_SEQ Then
            ' PO_Struct is passed ByRef, so this running maximum survives the call. Max_MEI_SEQ is
            ' a value field of the structure, unlike the Bd list reference. Example: details
            ' loaded with MEI_SEQ 1, 3, 2 leave Max_MEI_SEQ at 3.
            PO_Struct.Max_MEI_SEQ = ST.MEI_SEQ
        End If
        ' ST is a structure, so the list holds its own copy of the detail.
        PO_Struct.Bd.Add(ST)
    End Sub

    '----------------------------------------------------------------------------------------------------

#End Region

#Region "構造体_コピー"

    ''' <summary>
    ''' 生産データ：ヘッダ部とボディ部をコピーする
    ''' </summary>
    ''' <param name="PI_HdStruct1">コピー元</param>
    ''' <param name="PO_HdStruct2">コピー先</param>
    ''' <param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    ''' <returns>成功:RTN_OK 以外:エラー</returns>
    ''' <remarks>
    ''' メソッド内で発生する例外はこのメソッド内でcatchしてください
    ''' </remarks>
    Public Function CopyHdStruct(ByRef PI_HdStruct1 As ProductionHeader,
                                 ByRef PO_HdStruct2 As ProductionHeader,
                                 ByRef PO_ErrMsg As String) As Integer

        ' There is no Finally here. A Return inside the Try gives RTN_OK, and any exception ends
        ' in RTN_NG with its text.
        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            ' Initialize gives the target a new empty Bd, so the copy never shares a list with the
            ' source. Each ProductionDetail is a structure and is copied by value when added, so
            ' editing the target's details leaves the source unchanged.
            PO_HdStruct2.Initialize()

            '**************************************************
            '構造体の内容をコピー
            '**************************************************

            PO_HdStruct2.KAISYA_CD = PI_HdStruct1.KAISYA_CD
            PO_HdStruct2.DATA_NO = PI_HdStruct1.DATA_NO
            PO_HdStruct2.SETL_YMD = PI_HdStruct1.SETL_YMD
            PO_HdStruct2.MON_SIMYMD = PI_HdStruct1.MON_SIMYMD
            PO_HdStruct2.DEN_YMD = PI_HdStruct1.DEN_YMD
            PO_HdStruct2.DEN_NO = PI_HdStruct1.DEN_NO
            PO_HdStruct2.JDATA_NO = PI_HdStruct1.JDATA_NO
            PO_HdStruct2.JYU_NO = PI_HdStruct1.JYU_NO
            PO_HdStruct2.JMEI_SEQ = PI_HdStruct1.JMEI_SEQ
            PO_HdStruct2.JLINE_NO = PI_HdStruct1.JLINE_NO
            PO_HdStruct2.TAN_CD = PI_HdStruct1.TAN_CD
            PO_HdStruct2.BUKA_CD = PI_HdStruct1.BUKA_CD
            PO_HdStruct2.JIGYOU_CD = PI_HdStruct1.JIGYOU_CD
            PO_HdStruct2.KANSEIHIN_CD = PI_HdStruct1.KANSEIHIN_CD
            PO_HdStruct2.LOT_RENBAN = PI_HdStruct1.LOT_RENBAN
            PO_HdStruct2.LOT_NO = PI_HdStruct1.LOT_NO
            PO_HdStruct2.SELL_BY_YMD = PI_HdStruct1.SELL_BY_YMD
            PO_HdStruct2.JUR_TANI = PI_HdStruct1.JUR_TANI
            PO_HdStruct2.LotUriCnt = PI_HdStruct1.LotUriCnt
            PO_HdStruct2.LotNskCnt = PI_HdStruct1.LotNskCnt
            PO_HdStruct2.LotPrdCnt = PI_HdStruct1.LotPrdCnt
            PO_HdStruct2.SOUKO_CD = PI_HdStruct1.SOUKO_CD
            PO_HdStruct2.G_TANKA_FL = PI_HdStruct1.G_TANKA_FL
            PO_HdStruct2.SUR = PI_HdStruct1.SUR
            PO_HdStruct2.JUR = PI_HdStruct1.JUR
            PO_HdStruct2.TANKA = PI_HdStruct1.TANKA
            PO_HdStruct2.JUR_TANI = PI_HdStruct1.JUR_TANI
            PO_HdStruct2.KIN = PI_HdStruct1.KIN
            PO_HdStruct2.KIKAKU = PI_HdStruct1.KIKAKU
            PO_HdStruct2.BIKOU = PI_HdStruct1.BIKOU
            PO_HdStruct2.TANI_NM = PI_HdStruct1.TANI_NM
            PO_HdStruct2.PRD_STATE = PI_HdStruct1.PRD_STATE
            PO_HdStruct2.YOTEI_YMD = PI_HdStruct1.YOTEI_YMD
            PO_HdStruct2.START_YMD = PI_HdStruct1.START_YMD
            PO_HdStruct2.END_YMD = PI_HdStruct1.END_YMD
            PO_HdStruct2.MEMO = PI_HdStruct1.MEMO
            PO_HdStruct2.CHECK_FL = PI_HdStruct1.CHECK_FL
            PO_HdStruct2.DENH_FL = PI_HdStruct1.DENH_FL
            PO_HdStruct2.TRK_YMD = PI_HdStruct1.TRK_YMD
            PO_HdStruct2.MNT_YMD = PI_HdStruct1.MNT_YMD
            PO_HdStruct2.CHG_YMD = PI_HdStruct1.CHG_YMD
            PO_HdStruct2.INPMAN = PI_HdStruct1.INPMAN
            PO_HdStruct2.CNTER = PI_HdStruct1.CNTER
            PO_HdStruct2.CNTER_Jyu = PI_HdStruct1.CNTER_Jyu

            ' If the source's Bd is Nothing (never initialized), this throws. The Catch returns
            ' RTN_NG with the exception text, and the target is left partly filled.
            For recidx As Integer = 0 To PI_HdStruct1.Bd.Count - 1
                PO_HdStruct2.Bd.Add(PI_HdStruct1.Bd.Item(recidx))    'ボディの構造体も追加する
            Next

            ' The header's edit instruction is copied, so WriteFromList treats the copy exactly as
            ' it would the source.
            PO_HdStruct2.KousinSiji = PI_HdStruct1.KousinSiji

            PO_HdStruct2.KANSEIHIN_NM1 = PI_HdStruct1.KANSEIHIN_NM1
            PO_HdStruct2.KANSEIHIN_KIKAKU = PI_HdStruct1.KANSEIHIN_KIKAKU
            PO_HdStruct2.KANSEIHIN_LOT_FL = PI_HdStruct1.KANSEIHIN_LOT_FL
            PO_HdStruct2.KANSEIHIN_TANI_JUR = PI_HdStruct1.KANSEIHIN_TANI_JUR
            PO_HdStruct2.KANSEIHIN_KNG_HSU_FL = PI_HdStruct1.KANSEIHIN_KNG_HSU_FL
            PO_HdStruct2.TAN_RM = PI_HdStruct1.TAN_RM
            PO_HdStruct2.JIGYOU_RM = PI_HdStruct1.JIGYOU_RM
            PO_HdStruct2.INPMAN_RM = PI_HdStruct1.INPMAN_RM
            PO_HdStruct2.SOUKO_RM = PI_HdStruct1.SOUKO_RM

            ' Copied rather than recomputed. It matches the copied details only if the source's
            ' value was up to date.
            PO_HdStruct2.Max_MEI_SEQ = PI_HdStruct1.Max_MEI_SEQ

            '======================
            '正常終了
            '======================
            Return RTN_OK

        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

    End Function

#End Region

#Region "INSERT・UPDTE・DELETE関連(書込み用)"
    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''複数データに対して、構造体上の更新指示フラグにより、それぞれInsert/Update/Deleteを行う
    '''</summary>
    '''<param name="PI_HdList">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PI_CanCommit">commit可能かどうかのフラグ</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<param name="PO_SaiWrnMsg">伝票番号警告メッセージ</param>
    '''<returns>成功:RTN_OK 他端末更新:RTN_MOT 他端末削除:RTN_INV 以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function WriteFromList(ByRef PI_HdList As List(Of ProductionHeader),
                                  ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String,
                                  ByRef PO_SaiWrnMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim FncRtn As Integer
        ' True while this method owns an open transaction. Finally rolls back whenever it is still
        ' True, which covers failed calls, concurrency conflicts and exceptions alike.
        Dim cmtauto As Boolean = False

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            ' A Nothing or empty list returns RTN_OK before any transaction is opened.
            If PI_HdList Is Nothing Then
                Return RTN_OK
            End If
            If PI_HdList.Count = 0 Then
                Return RTN_OK
            End If

            '**************************************************
            'トランザクション開始
            '**************************************************

            If PI_CanCommit = True Then
                ' If the transaction cannot start, the method sets a message and returns RTN_NG
                ' without touching any slip.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                cmtauto = True
            End If
            '**************************************************
            'トランザクション内処理
            '**************************************************

            For i As Integer = 0 To PI_HdList.Count - 1
                ' Every record is processed with PI_CanCommit False, so the per-slip methods
                ' neither begin nor commit. All slips share this one transaction, and a header
                ' marked Skip is passed over.
                Select Case PI_HdList(i).KousinSiji
                    Case EditAction.Add
                        ' An empty string is passed for PO_DenNoMsg, so the slip-number message is
                        ' thrown away. Each insert clears PO_SaiWrnMsg first, so only the warning
                        ' from the last added slip survives.
                        FncRtn = InsertOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg, "", PO_SaiWrnMsg)
                        If FncRtn <> RTN_OK Then
                            Exit Try
                        End If
                    Case EditAction.Update
                        FncRtn = UpdateOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        ' RTN_MOT and RTN_INV jump to the label and are returned as they are.
                        ' Because cmtauto is still True, Finally rolls back every slip already
                        ' written in this batch.
                        If FncRtn = RTN_OK Then
                            '成功
                        ElseIf FncRtn = RTN_MOT OrElse
                               FncRtn = RTN_INV Then
                            '他端末更新・削除されていた
                            RtnCode = FncRtn
                            GoTo TaiHi_RtnCode
                        Else
                            Exit Try
                        End If
                    Case EditAction.Del
                        ' A delete uses the header's DATA_NO and CNTER. Details and their flags
                        ' are not consulted.
                        FncRtn = DeleteOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        If FncRtn = RTN_OK Then
                            '成功
                        ElseIf FncRtn = RTN_MOT OrElse
                               FncRtn = RTN_INV Then
                            '他端末更新・削除されていた
                            RtnCode = FncRtn
                            GoTo TaiHi_RtnCode
                        Else
                            Exit Try
                        End If
                End Select
            Next


            '**************************************************
            'コミット
            '**************************************************
            If PI_CanCommit = True Then
                ' Commit is reached only after every record succeeded. Clearing cmtauto then stops
                ' Finally from rolling back.
                m_Com01.Commit()
                cmtauto = False
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************
            If PI_CanCommit = True Then
                If cmtauto = True Then
                    ' Rolls back everything written since BeginTrans. It applies only when this
                    ' method opened the transaction itself.
                    m_Com01.RollBack()
                    cmtauto = False
                End If
            End If
        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function


    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''１伝票を追加（登録）する
    '''</summary>
    '''<param name="PI_HdStruct">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PI_CanCommit">commit可能かどうかのフラグ　ヘッダ側でコミット管理をする場合はFALSEとする</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<param name="PO_DenNoMsg">伝票Noメッセージ</param>
    '''<param name="PO_SaiWrnMsg">伝票番号警告メッセージ</param>
    '''<returns>成功:RTN_OK 他端末更新:RTN_MOT 他端末削除:RTN_INV 以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As ProductionHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    ByRef PO_DenNoMsg As String,
                                    ByRef PO_SaiWrnMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim FncRtn As Integer
        ' Numbering results from FK01_GetSaiban. DATA_NO, DEN_NO, the method and MAX_NO are read
        ' from it below.
        Dim WK_Saiban As FK01.typSaiban
        Dim cmtauto As Boolean = False

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            PO_DenNoMsg = ""
            ' Cleared first, so a call that fails before the end returns no warning.
            PO_SaiWrnMsg = ""
            '**************************************************
            'トランザクション開始
            '**************************************************

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                cmtauto = True
            End If
            '**************************************************
            'トランザクション内処理
            '**************************************************

            '採番取得
            FncRtn = FK01_GetSaiban(True, "A", PI_HdStruct.DEN_YMD,
                                    WK_Saiban.SAIBANHOU, WK_Saiban.DATA_NO, WK_Saiban.DEN_NO, PO_ErrMsg,
                                    WK_Saiban.MIN_NO, WK_Saiban.MAX_NO)
            ' Any numbering failure ends with RTN_NG and the message set by FK01_GetSaiban.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If
            ' DATA_NO is written into the caller's structure, which is passed ByRef. It stays
            ' there even if the transaction later rolls back.
            PI_HdStruct.DATA_NO = WK_Saiban.DATA_NO

            ' With genmSaibanHou.Nyuryoku the caller's DEN_NO is kept as entered. Any other method
            ' replaces it with the issued number.
            Select Case WK_Saiban.SAIBANHOU
                Case genmSaibanHou.Nyuryoku
                    '処理しない   必ず空
                Case Else
                    PI_HdStruct.DEN_NO = WK_Saiban.DEN_NO
            End Select

            '受注データを登録時は、受注データのWクリックチェック
            If PI_HdStruct.JDATA_NO <> 0 Then
                ' Locks the linked order header with UPDLOCK so it cannot change before this
                ' transaction ends, and compares its counter with CNTER_Jyu. A value of -1 skips
                ' the comparison, and RTN_MOT or RTN_INV is passed back to the caller.
                FncRtn = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER_Jyu)
                If FncRtn = RTN_OK Then
                    '成功
                ElseIf FncRtn = RTN_MOT OrElse
                               FncRtn = RTN_INV Then
                    '他端末更新・削除されていた
                    RtnCode = FncRtn
                    GoTo TaiHi_RtnCode
                Else
                    Exit Try
                End If
            End If

            'Lot連番の採番判断は、
            '仕入のロットNo.が使用されることがない、常に採番とする。
            '   ※仕入の場合は、仕入№から既存のLot連番を参照するもの
            If PI_HdStruct.LOT_NO.Trim <> "" AndAlso PI_HdStruct.LOT_RENBAN = 0 Then
                'Lot№が入力で、Lot連番の採番がまだの場合のみ、
                '採番を行うが、追加の段階で採番をおこなう。

                'Lot連番採番(ヘッダ1件毎に採番)
                FncRtn = FK01_GetSaiban_Oya(True, "B", 0, PI_HdStruct.LOT_RENBAN, PO_ErrMsg, 0, 0)
                ' An issued lot number is stored in the caller's LOT_RENBAN. Since a non-zero
                ' value skips issuing, a retry after a rollback reuses that number instead of
                ' issuing a new one.
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If

            '**************************************************
            'ヘッダー;追加する
            '**************************************************
            FncRtn = Insert_D61_PRD_HD(PI_HdStruct, PI_MntYmd, PO_DenNoMsg, PO_ErrMsg)
            ' The header goes first. The stock, lot and log steps below are INSERT … SELECT
            ' statements that read the rows just written in this same transaction.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '**************************************************
            'ボディを追加する;空行は書き込まない
            '**************************************************
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Only Add details are written. A detail flagged Update, Del or Skip on a new slip
                ' is ignored, yet Insert_D61_PRD_HD still counted it in LINE_CNT unless its DelChk
                ' is True.
                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case EditAction.Add
                        FncRtn = Insert_D62_PRD_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If FncRtn <> RTN_OK Then
                            Exit Try
                        End If
                    Case Else
                        '追加以外はスキップ
                End Select
            Next

            '***************************************************
            '関連ファイル 在庫処理（ボディー)
            '***************************************************
            FncRtn = Insert_R31_SOUKO_HIN_Bd(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Builds the stock rows for the detail lines from D62 as it now stands, so this must
            ' run after the detail inserts.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル 在庫処理（ヘッダー)
            '***************************************************
            If PI_HdStruct.SOUKO_CD.Trim <> "" Then
                ' The finished-product stock row needs a header warehouse. The SQL also filters
                ' out blank warehouses, so this test only avoids running a statement that would
                ' insert nothing.
                FncRtn = Insert_R31_SOUKO_HIN_Hd(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If

            '***************************************************
            '関連ファイル Lot管理
            '***************************************************
            FncRtn = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Builds the lot row from the stored header and details. It runs after both have been
            ' written.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If


            '**************************************************
            '履歴ヘッダーを追加する
            '**************************************************

            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' The header log copies the stored D61 row with the Insert log class, so it must
                ' come after Insert_D61_PRD_HD.
                FncRtn = Insert_DR61_PRD_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If


            '**************************************************
            '履歴ボディーを追加する
            '**************************************************
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' The detail log copies every D62 row now stored for this DATA_NO, that is,
                ' exactly the details just inserted.
                FncRtn = Insert_DR62_PRD_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If


            '**************************************************
            'コミット
            '**************************************************
            If PI_CanCommit = True Then
                ' Commits only when this method opened the transaction. Otherwise the outer caller
                ' decides.
                m_Com01.Commit()
                cmtauto = False
            End If

            '**************************************************
            '採番警告メッセージの取得
            '**************************************************

            If WK_Saiban.MAX_NO <> 0 _
                    AndAlso WK_Saiban.MAX_NO - WK_Saiban.DATA_NO < 50000 Then
                ' Warns when fewer than 50000 numbers remain below MAX_NO, and MAX_NO 0 turns the
                ' check off. Example: MAX_NO 1000000 with DATA_NO 960000 leaves 40000, shown as
                ' "40,000". The warning is computed only on the success path.
                PO_SaiWrnMsg = ("*** 警告 ***" &
                                vbNewLine & vbNewLine &
                                "伝票分類＝生産のデータNoが、" & vbNewLine &
                                "あと " & Format(WK_Saiban.MAX_NO - WK_Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine &
                                vbNewLine &
                                "システム担当者に連絡して下さい。")

            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************
            If PI_CanCommit = True Then
                If cmtauto = True Then
                    m_Com01.RollBack()
                    cmtauto = False
                    ' PO_DenNoMsg is cleared on rollback so the caller does not show a slip number
                    ' that was never saved. With PI_CanCommit False the message is left for the
                    ' outer caller.
                    PO_DenNoMsg = ""
                End If
            End If

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function


    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''1伝票を更新する
    '''</summary>
    '''<param name="PI_HdStruct">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PI_CanCommit">commit可能かどうかのフラグ　ヘッダ側でコミット管理をする場合はFALSEとする</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 他端末更新:RTN_MOT 他端末削除:RTN_INV 以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As ProductionHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_RirekiKousinFl As Boolean = True) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim FncRtn As Integer
        Dim cmtauto As Boolean = False

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'トランザクション開始
            '**************************************************

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                cmtauto = True
            End If
            '**************************************************
            'トランザクション内処理
            '**************************************************

            '更新対象データのWクリックチェック
            FncRtn = Lock_D61_PRD_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The counter read earlier is compared with the stored one. The result is RTN_MOT if
            ' another save raised it and RTN_INV if the header has disappeared, and both are
            ' returned without changing anything.
            If FncRtn = RTN_OK Then
                '成功
            ElseIf FncRtn = RTN_MOT OrElse
                   FncRtn = RTN_INV Then
                '他端末更新・削除されていた
                RtnCode = FncRtn
                GoTo TaiHi_RtnCode
            Else
                Exit Try
            End If

            'Lot連番の採番判断は、
            '仕入のロットNo.が使用されることがない、常に採番とする。
            '   ※仕入の場合は、仕入№から既存のLot連番を参照するもの

            If PI_HdStruct.LOT_NO.Trim <> "" AndAlso PI_HdStruct.LOT_RENBAN = 0 Then
                'Lot№が入力で、Lot連番の採番がまだの場合のみ、
                '採番を行うが、更新の段階で採番をおこなう。

                'Lot連番採番(ヘッダ1件毎に採番)
                FncRtn = FK01_GetSaiban_Oya(True, "B", 0, PI_HdStruct.LOT_RENBAN, PO_ErrMsg, 0, 0)
                ' The same lot-issuing rule as InsertOneDenpyo. A lot number typed in after the
                ' first save gets its number here.
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If

            '**************************************************
            'ヘッダを更新する
            '**************************************************
            FncRtn = Update_D61_PRD_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' Rewrites the header and raises its stored CNTER by one. The caller's CNTER stays at
            ' the old value.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル 在庫処理（削除)
            '***************************************************
            FncRtn = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' This slip's stock and lot rows are removed before the details change and rebuilt
            ' afterwards, so they always reflect the final set of details.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル Lot管理（削除)
            '***************************************************
            FncRtn = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '**************************************************
            'ボディを追加・更新・削除する
            '**************************************************
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Applies each detail's own instruction. Details marked Skip stay as they are in
                ' D62, and the rebuild below still counts them.
                Select Case PI_HdStruct.Bd.Item(i).KousinSiji
                    Case EditAction.Add
                        FncRtn = Insert_D62_PRD_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If FncRtn <> RTN_OK Then
                            Exit Try
                        End If
                    Case EditAction.Update
                        FncRtn = Update_D62_PRD_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd.Item(i), PI_MntYmd, PO_ErrMsg)
                        If FncRtn <> RTN_OK Then
                            Exit Try
                        End If
                    Case EditAction.Del
                        ' Passes MEI_SEQ, so only this one detail row is removed. The default of
                        ' -1 would remove every detail of the slip.
                        FncRtn = Delete_D62_PRD_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd.Item(i).MEI_SEQ)
                        If FncRtn <> RTN_OK Then
                            Exit Try
                        End If
                    Case Else
                        '処理を行わない
                End Select
            Next

            '***************************************************
            '関連ファイル 在庫処理（ボディー)
            '***************************************************
            FncRtn = Insert_R31_SOUKO_HIN_Bd(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Rebuilds the detail stock rows from D62 after all detail changes, using the same
            ' statement as a new slip.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル 在庫処理（ヘッダー)
            '***************************************************
            If PI_HdStruct.SOUKO_CD.Trim <> "" Then
                FncRtn = Insert_R31_SOUKO_HIN_Hd(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If


            '***************************************************
            '関連ファイル Lot管理
            '***************************************************
            FncRtn = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Rebuilds the lot row, which was deleted earlier. If the header's lot is now 0, no
            ' row is written.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '**************************************************
            '履歴ヘッダーを追加する
            '**************************************************
            If PI_RirekiKousinFl Then
                ' PI_RirekiKousinFl False skips both log inserts for this update. When it is True,
                ' gunyRIREKI_KBN still decides whether they run.
                If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                    FncRtn = Insert_DR61_PRD_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    If FncRtn <> RTN_OK Then
                        Exit Try
                    End If
                End If

                '**************************************************
                '履歴ボディーを追加する
                '**************************************************
                If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                    FncRtn = Insert_DR62_PRD_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    If FncRtn <> RTN_OK Then
                        Exit Try
                    End If
                End If
            End If
            '**************************************************
            'コミット
            '**************************************************
            If PI_CanCommit = True Then
                m_Com01.Commit()
                cmtauto = False
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************
            If PI_CanCommit = True Then
                If cmtauto = True Then
                    m_Com01.RollBack()
                    cmtauto = False
                End If
            End If

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''1伝票を削除する
    '''</summary>
    '''<param name="PI_HdStruct">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PI_CanCommit">commit可能かどうかのフラグ　ヘッダ側でコミット管理をする場合はFALSEとする</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 他端末更新:RTN_MOT 他端末削除:RTN_INV 以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As ProductionHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim FncRtn As Integer
        Dim cmtauto As Boolean = False

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            '**************************************************
            'トランザクション開始
            '**************************************************

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                cmtauto = True
            End If
            '**************************************************
            'トランザクション内処理
            '**************************************************

            '削除対象データのwクリック制御
            FncRtn = Lock_D61_PRD_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Delete also requires the counter read earlier to match. A conflict returns RTN_MOT
            ' or RTN_INV before anything is removed.
            If FncRtn = RTN_OK Then
                '成功
            ElseIf FncRtn = RTN_MOT OrElse
                   FncRtn = RTN_INV Then
                '他端末更新・削除されていた
                RtnCode = FncRtn
                GoTo TaiHi_RtnCode
            Else
                Exit Try
            End If

            '**************************************************
            '履歴ヘッダーを追加する
            '**************************************************

            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' Logs are written before the deletes because they copy rows that are still in D61
                ' and D62. For a delete, the logs record gstrInpMan as INPMAN.
                FncRtn = Insert_DR61_PRD_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If

            '**************************************************
            '履歴ボディーを追加する
            '**************************************************
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                FncRtn = Insert_DR62_PRD_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If FncRtn <> RTN_OK Then
                    Exit Try
                End If
            End If


            '**************************************************
            'ヘッダーを削除する
            '**************************************************
            FncRtn = Delete_D61_PRD_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' A missing header row is not reported as an error, because Delete_D61_PRD_HD does not
            ' check the affected row count.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '**************************************************
            'ボディを削除する
            '**************************************************
            FncRtn = Delete_D62_PRD_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' No MEI_SEQ is passed, so every detail of the slip is deleted.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル 在庫処理（削除)
            '***************************************************
            FncRtn = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removes this slip's class 'A' stock rows. That covers the 'A10' header row and any
            ' detail rows whose DENKU_CD begins with 'A'.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '***************************************************
            '関連ファイル 在庫処理（Lot管理)
            '***************************************************
            FncRtn = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removes this slip's class 'A' lot row written by Insert_R33_LOT.
            If FncRtn <> RTN_OK Then
                Exit Try
            End If

            '**************************************************
            'コミット
            '**************************************************
            If PI_CanCommit = True Then
                m_Com01.Commit()
                cmtauto = False
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************
            If PI_CanCommit = True Then
                If cmtauto = True Then
                    m_Com01.RollBack()
                    cmtauto = False
                End If
            End If

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    ''' 受注データヘッダーのカウンターを使用して更新可能かチェックする
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">受注データNo</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 他端末にて更新:RTN_MOT 他端末による削除:RTN_INV,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String,
                                     ByVal PI_DataNo As Integer,
                                     ByRef PO_ErrMsg As String,
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As String
        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            '******************************************
            '初期処理
            '******************************************

            PO_ErrMsg = ""
            SqlStr = ""

            '******************************************
            'SQL文の作成
            '******************************************


            SqlStr = ""
            ' WITH (UPDLOCK) takes an update lock on the order header row, which other sessions
            ' cannot also take. It is held until the surrounding transaction ends, which is why
            ' the callers lock inside their transaction.
            SqlStr &= "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            SqlStr &= "WHERE "
            SqlStr &= " JDATA_NO = " & PI_DataNo & " AND "
            SqlStr &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '******************************************
            'SELECT実行
            '******************************************

            ds = New DataSet
            ComErr = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            ' A lock conflict is reported with its own message and ends in RTN_NG, not RTN_MOT.
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため更新できません。" & vbNewLine &
                             "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            End If


            Select Case ComErr
                Case Com01Def.Com01Err.Ok
                    'パス
                Case Com01Def.Com01Err.Inv
                    ' Inv is treated as "the order header is gone" and returned as RTN_INV.
                    RtnCode = RTN_INV
                    PO_ErrMsg = ("対象の受注データは他端末もしくは自端末により削除されています。" & vbNewLine &
                                 "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                    GoTo TaiHi_RtnCode
                Case Else
                    PO_ErrMsg = ("対象の受注データのロックに失敗しました。" & vbNewLine &
                                 "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                    Exit Try
            End Select

            'チェックするカウンターが指定されている場合はカウンターをチェック
            If PI_OldCnter <> -1 Then
                ' Example: read with CNTER 4, another save has since raised it to 5. Because 5 is
                ' not 4, the result is RTN_MOT. The lock is still held until the transaction ends.
                If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    '更新されていた
                    RtnCode = RTN_MOT
                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_DataNo & "])"

                    GoTo TaiHi_RtnCode
                End If
            End If

            '******************************************
            '終了処理
            '******************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '******************************************
            'エラー時処理
            '******************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name

            Exit Try
        Finally
            '******************************************
            '後始末処理
            '******************************************
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex2 As Exception
                'なにもしない
            End Try

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG


TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    ''' 生産データの１明細を読込み時のカウンターを使用して更新可能かチェックする
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<param name="PI_OldCnter">省略可能：カウンター</param>
    '''<returns>成功:RTN_OK 他端末にて更新:RTN_MOT 他端末による削除:RTN_INV,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Lock_D61_PRD_HD(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As String
        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            '******************************************
            '初期処理
            '******************************************

            PO_ErrMsg = ""
            SqlStr = ""

            '******************************************
            'SQL文の作成
            '******************************************

            SqlStr = ""
            ' The same UPDLOCK read as Lock_D06_JYU_HD, applied to the production header. It is
            ' public so callers can lock a slip inside their own transaction.
            SqlStr &= "SELECT CNTER FROM D61_PRD_HD WITH (UPDLOCK) "
            SqlStr &= "WHERE "
            SqlStr &= " DATA_NO = " & PI_DataNo & " AND "
            SqlStr &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '******************************************
            'SELECT実行
            '******************************************

            ds = New DataSet
            ComErr = m_Com01.ExecuteAdapter(SqlStr, ds, "")
            ' A lock conflict gives a message and RTN_NG. Callers pass that on as a plain error,
            ' not as a concurrency result.
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため更新できません。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            End If

            Select Case ComErr
                Case Com01Def.Com01Err.Ok
                    'パス
                Case Com01Def.Com01Err.Inv
                    RtnCode = RTN_INV
                    PO_ErrMsg = ("対象の生産データは他端末もしくは自端末により削除されています。" & vbNewLine &
                                 "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                    GoTo TaiHi_RtnCode
                Case Else
                    PO_ErrMsg = ("対象の生産データのロックに失敗しました。" & vbNewLine &
                                 "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                    Exit Try
            End Select

            'チェックするカウンターが指定されている場合はカウンターをチェック
            If PI_OldCnter <> -1 Then
                ' The counter is compared only when PI_OldCnter is not -1. Update_D61_PRD_HD
                ' raises the stored value, so a later save with the old counter lands here.
                If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    '更新されていた
                    RtnCode = RTN_MOT
                    PO_ErrMsg = ("対象の生産データに対して他端末もしくは自端末により更新処理が行われています。" & vbNewLine &
                                 "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                    GoTo TaiHi_RtnCode
                End If
            End If

            '******************************************
            '終了処理
            '******************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '******************************************
            'エラー時処理
            '******************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name

            Exit Try
        Finally
            '******************************************
            '後始末処理
            '******************************************
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex2 As Exception
                'なにもしない
            End Try

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG


TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''受注データのヘッダーカウンター更新処理
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">受注データNo</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer


        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As String
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '******************************************
            '初期処理
            '******************************************

            PO_ErrMsg = ""

            'カウンタ更新

            SqlStr = ""
            SqlStr &= "UPDATE D06_JYU_HD SET "
            ' Raises the stored counter so that sessions holding the old value fail their next
            ' Lock_D06_JYU_HD comparison with RTN_MOT.
            SqlStr &= " CNTER = (CNTER + 1) "
            SqlStr &= "WHERE "
            SqlStr &= " JDATA_NO = " & PI_DataNo & " AND "
            SqlStr &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ComErr = m_Com01.RunSql(SqlStr, RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                             "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                'パス
            Else
                PO_ErrMsg = ("受注データヘッダの更新に失敗しました。" & vbNewLine &
                             "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            End If

            '指定したデータが更新できないときは、既に削除されている
            If RecCnt = 0 Then
                ' No updated row means the order header is gone. This is reported as RTN_NG with a
                ' message, not as RTN_INV.
                PO_ErrMsg = ("更新データがありませんでした。" & vbNewLine &
                             "(受注データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            End If


            '******************************************
            '終了処理
            '******************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '******************************************
            'エラー時処理
            '******************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG


TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ヘッダーを追加する
    '''</summary>
    '''<param name="PI_HdStruct">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_DenNoMsg">登録した伝票Noが返ってくる</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 重複等:RTN_NG,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Insert_D61_PRD_HD(ByRef PI_HdStruct As ProductionHeader,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_DenNoMsg As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            PO_DenNoMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' One INSERT with every value written into the text. String values go through
            ' Com06.Com06_ForSql before being quoted.
            SqlStr.AppendLine("INSERT INTO D61_PRD_HD (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" SETL_YMD, ")
            SqlStr.AppendLine(" MON_SIMYMD, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" DEN_NO, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" TAN_CD, ")
            SqlStr.AppendLine(" BUKA_CD, ")
            SqlStr.AppendLine(" JIGYOU_CD, ")
            SqlStr.AppendLine(" KANSEIHIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" SELL_BY_YMD, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" PRD_STATE, ")
            SqlStr.AppendLine(" YOTEI_YMD, ")
            SqlStr.AppendLine(" START_YMD, ")
            SqlStr.AppendLine(" END_YMD, ")
            SqlStr.AppendLine(" MEMO, ")
            SqlStr.AppendLine(" CHECK_FL, ")
            SqlStr.AppendLine(" DENH_FL, ")
            SqlStr.AppendLine(" LINE_CNT, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") VALUES (")

            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ")    '会社CD
            SqlStr.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")   'データNo
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")    '決済完了日
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ")    '月締め処理年月日
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")    '伝票日付
            SqlStr.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")    '伝票No
            SqlStr.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")    '受注データNo
            ' JYU_NO is trimmed and left-padded to 9 characters. For example, "123" is stored as
            ' six spaces followed by "123", the form MakeSqlRead compares against.
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")     '受注No
            SqlStr.AppendLine(" " & PI_HdStruct.JMEI_SEQ & ", ")    '受注明細SEQ
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")    '担当者CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")    '部課CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")    '事業所CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KANSEIHIN_CD, False) & "', ")    '完成品CD
            SqlStr.AppendLine(" " & PI_HdStruct.LOT_RENBAN & ", ")    'Lot連番
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.LOT_NO, False) & "', ")    'Lot№
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SELL_BY_YMD, False) & "', ")    '賞味期限
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SOUKO_CD, False) & "', ")     '倉庫CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.G_TANKA_FL, False) & "', ")     '原単価FL
            SqlStr.AppendLine(" " & PI_HdStruct.SUR & ", ")    '数量
            SqlStr.AppendLine(" " & PI_HdStruct.JUR & ", ")    '重量
            SqlStr.AppendLine(" " & PI_HdStruct.TANKA & ", ")    '単価
            SqlStr.AppendLine(" " & PI_HdStruct.KIN & ", ")    '金額
            ' The N prefix makes the free-text columns Unicode literals in SQL Server, so
            ' non-ASCII text is kept.
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.KIKAKU, False) & "', ")   '規格
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.BIKOU, False) & "', ")     '備考
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TANI_NM, False) & "', ")  '単位名
            SqlStr.AppendLine(" " & PI_HdStruct.PRD_STATE & ", ")    '生産状態
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.YOTEI_YMD, False) & "', ")    '入荷予定日
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")    '生産開始日
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")    '生産終了日
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")    'メモ
            SqlStr.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")    'チェックフラグ
            SqlStr.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")    '伝票発行フラグ

            '追加する明細行数
            Dim DtKaisu As Integer
            ' LINE_CNT counts details whose DelChk is False, whatever their KousinSiji. For
            ' example, four details with one marked DelChk store 3.
            DtKaisu = 0

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).DelChk = False Then
                    DtKaisu += 1
                End If
            Next

            SqlStr.AppendLine(" " & DtKaisu & ", ")    '行数
            ' Fixed program ID; the terminal name comes from the gstrTanmatuName global.
            SqlStr.AppendLine(" 'D61', ")    'プログラムID
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(gstrTanmatuName, False) & "', ")    '端末名
            ' The same PI_MntYmd text fills the registration, update and change times as a quoted
            ' literal. It must already be in a form the database accepts for these columns.
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '登録日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '変更日時
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")    '入力担当者
            ' A new header starts with counter 0, which is what a later read and lock compare
            ' against.
            SqlStr.AppendLine(" " & 0 & " ")    'カウンター
            SqlStr.AppendLine(") ")


            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            ' A duplicate key means the issued DATA_NO already exists. It ends with a message and
            ' RTN_NG.
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産データヘッダの追加に失敗しました。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            End If

            ' Set only after a successful insert. InsertOneDenpyo clears it again when it rolls
            ' back its own transaction.
            PO_DenNoMsg = "登録した伝票Noは" & vbNewLine &
                          "[" & PI_HdStruct.DEN_NO & "]です。"

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ヘッダーを更新する
    '''</summary>
    '''<param name="PI_HdStruct">生産データ構造体</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Update_D61_PRD_HD(ByRef PI_HdStruct As ProductionHeader,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' KAISYA_CD, DATA_NO and TRK_YMD are not in the SET list, so the key and the
            ' registration time stay as stored.
            SqlStr.AppendLine("UPDATE D61_PRD_HD SET ")
            SqlStr.AppendLine(" SETL_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")    '決済完了日
            SqlStr.AppendLine(" MON_SIMYMD = '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ")    '月締め処理年月日
            SqlStr.AppendLine(" DEN_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")    '伝票日付
            SqlStr.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")    '伝票No
            SqlStr.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ")    '受注データNo
            SqlStr.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")    '受注No
            SqlStr.AppendLine(" JMEI_SEQ = " & PI_HdStruct.JMEI_SEQ & ", ")    '受注明細SEQ
            SqlStr.AppendLine(" TAN_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")    '担当者CD
            SqlStr.AppendLine(" BUKA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")    '部課CD
            SqlStr.AppendLine(" JIGYOU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")    '事業所CD
            SqlStr.AppendLine(" KANSEIHIN_CD = '" & Com06.Com06_ForSql(PI_HdStruct.KANSEIHIN_CD, False) & "', ")    '完成品CD
            SqlStr.AppendLine(" LOT_RENBAN = " & PI_HdStruct.LOT_RENBAN & ", ")    'Lot連番
            SqlStr.AppendLine(" LOT_NO = '" & Com06.Com06_ForSql(PI_HdStruct.LOT_NO, False) & "', ")    'Lot№
            SqlStr.AppendLine(" SELL_BY_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SELL_BY_YMD, False) & "', ")    '賞味期限
            SqlStr.AppendLine(" SOUKO_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SOUKO_CD, False) & "', ")     '倉庫CD
            SqlStr.AppendLine(" G_TANKA_FL = '" & Com06.Com06_ForSql(PI_HdStruct.G_TANKA_FL, False) & "', ")     '原単価FL
            SqlStr.AppendLine(" SUR = " & PI_HdStruct.SUR & ", ")    '数量
            SqlStr.AppendLine(" JUR = " & PI_HdStruct.JUR & ", ")    '重量
            SqlStr.AppendLine(" TANKA = " & PI_HdStruct.TANKA & ", ")    '単価
            SqlStr.AppendLine(" KIN = " & PI_HdStruct.KIN & ", ")    '金額
            SqlStr.AppendLine(" KIKAKU = N'" & Com06.Com06_ForSql(PI_HdStruct.KIKAKU, False) & "', ")    '規格
            SqlStr.AppendLine(" BIKOU = N'" & Com06.Com06_ForSql(PI_HdStruct.BIKOU, False) & "', ")    '備考
            SqlStr.AppendLine(" TANI_NM = N'" & Com06.Com06_ForSql(PI_HdStruct.TANI_NM, False) & "', ")    '単位名
            SqlStr.AppendLine(" PRD_STATE = " & PI_HdStruct.PRD_STATE & ", ")    '生産状態
            SqlStr.AppendLine(" YOTEI_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.YOTEI_YMD, False) & "', ")    '入荷予定日
            SqlStr.AppendLine(" START_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.START_YMD, False) & "', ")    '生産開始日
            SqlStr.AppendLine(" END_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.END_YMD, False) & "', ")    '生産終了日
            SqlStr.AppendLine(" MEMO = N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")    'メモ
            SqlStr.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")    'チェックフラグ
            SqlStr.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")    '伝票発行フラグ
            Dim DtKaisu As Integer
            DtKaisu = 0

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).DelChk = False Then
                    DtKaisu += 1
                End If
            Next
            ' Recounted from the current Bd with the same DelChk rule as the insert.
            SqlStr.AppendLine(" LINE_CNT = " & DtKaisu & ", ")    '行数
            SqlStr.AppendLine(" MNT_PG_ID = 'D61', ")    'プログラムID
            SqlStr.AppendLine(" MNT_PC_NM = N'" & Com06.Com06_ForSql(gstrTanmatuName, False) & "', ")    '端末名
            SqlStr.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")    '変更日時
            SqlStr.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")    '入力担当者
            ' Raises the stored counter in the same statement. The caller's structure keeps the
            ' old value.
            SqlStr.AppendLine(" CNTER = (CNTER + 1) ")    'カウンター
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")    'データNo
            SqlStr.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産データヘッダの更新に失敗しました。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            End If

            '指定したデータが更新できないときは、既に更新または削除されている
            If RecCnt = 0 Then
                ' No matched row gives RTN_NG with a message. The lock taken beforehand normally
                ' rules this out within one transaction.
                PO_ErrMsg = ("更新データがありませんでした。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])")
                Exit Try
            End If


            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ヘッダーを削除する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Delete_D61_PRD_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer


        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            SqlStr.AppendLine("DELETE FROM D61_PRD_HD ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")    'データNo
            SqlStr.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            ' The affected row count is not checked, so deleting a header that is already missing
            ' still returns RTN_OK.
            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産データヘッダの更新に失敗しました。" & vbNewLine &
                             "(生産データヘッダ　データNo[" & PI_DataNo & "])")
                Exit Try
            End If


            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ボディーを追加する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PI_BdStruct">生産データ構造体（ボディ部）</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 重複等:RTN_NG,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Insert_D62_PRD_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PI_BdStruct As ProductionDetail,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' String values pass through Com06.Com06_ForSql. The counter starts at 0 and all three
            ' time columns receive PI_MntYmd.
            SqlStr.AppendLine("INSERT INTO D62_PRD_BD (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" MEI_SEQ, ")
            SqlStr.AppendLine(" LINE_NO, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" SELL_BY_YMD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" HIN_NM1, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" HIN_SYU_CD, ")
            SqlStr.AppendLine(" KAZEI_CD, ")
            SqlStr.AppendLine(" KOUSEI_SUR, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" KOUSEI_JUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" BIKOU2, ")
            SqlStr.AppendLine(" CHECK_MK, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") VALUES (")

            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "', ")     '会社CD
            SqlStr.AppendLine(" " & PI_DataNo & ", ")    'データNo
            SqlStr.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")    '明細SEQ
            SqlStr.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")    '行No
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")    '伝区
            SqlStr.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")    '受注データNo
            ' Padded to 9 characters like the header's JYU_NO.
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")     '受注No
            SqlStr.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")     '受注明細SEQ
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")    '倉庫CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")     '品CD
            SqlStr.AppendLine(" " & PI_BdStruct.LOT_RENBAN & ", ")     'Lot連番
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.LOT_NO, False) & "', ")     'Lot№
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SELL_BY_YMD, False) & "',")     '賞味期限
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "',")     '原単価FL
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")    '品名
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")     '規格
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")    '品種CD
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")     '課税CD
            SqlStr.AppendLine(" " & PI_BdStruct.KOUSEI_SUR & ", ")   '構成数量
            SqlStr.AppendLine(" " & PI_BdStruct.SUR & ", ")    '数量
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")    '数量単位名

            ' Weights above 9999999 are written as 0 instead of their value. For example, 12000000
            ' is stored as 0 while 9999999 is kept. Negative values pass unchanged, and JUR gets
            ' the same treatment below.
            If PI_BdStruct.KOUSEI_JUR <= 9999999 Then   '数字オーバー
                SqlStr.AppendLine(" " & PI_BdStruct.KOUSEI_JUR & ", ")   '構成重量
            Else
                SqlStr.AppendLine(" " & 0 & ", ")   '構成重量
            End If

            If PI_BdStruct.JUR <= 9999999 Then   '数字オーバー
                SqlStr.AppendLine(" " & PI_BdStruct.JUR & ", ")   '重量
            Else
                SqlStr.AppendLine(" " & 0 & ", ")   '重量
            End If

            SqlStr.AppendLine(" " & PI_BdStruct.TANKA & ", ")    '単価
            SqlStr.AppendLine(" " & PI_BdStruct.KIN & ", ")    '金額
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")    '備考
            SqlStr.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")    '備考2
            SqlStr.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")    'チェックマーク
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '登録日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '変更日時
            SqlStr.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")    '入力担当者
            ' A new detail starts with counter 0.
            SqlStr.AppendLine(" " & 0 & " ")    'カウンター
            SqlStr.AppendLine(") ")

            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            ' A duplicate MEI_SEQ within the slip would show up here as a key error, with DATA_NO
            ' and MEI_SEQ in the message.
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産データボディの追加に失敗しました。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ボディーを更新する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PI_BdStruct">生産データ構造体（ボディ部）</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Update_D62_PRD_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PI_BdStruct As ProductionDetail,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' The row is found by KAISYA_CD, DATA_NO and MEI_SEQ, which are not in the SET list.
            ' TRK_YMD is kept as well.
            SqlStr.AppendLine("UPDATE D62_PRD_BD SET ")
            SqlStr.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")    '行No
            SqlStr.AppendLine(" DENKU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")    '伝区
            SqlStr.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")    '受注データNo
            SqlStr.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")     '受注No
            SqlStr.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")    '受注明細SEQ
            SqlStr.AppendLine(" SOUKO_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")    '倉庫CD
            SqlStr.AppendLine(" HIN_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")    '品CD
            SqlStr.AppendLine(" LOT_RENBAN = " & PI_BdStruct.LOT_RENBAN & ", ")    'Lot連番
            SqlStr.AppendLine(" LOT_NO = '" & Com06.Com06_ForSql(PI_BdStruct.LOT_NO, False) & "', ")    'Lot№
            SqlStr.AppendLine(" SELL_BY_YMD = '" & Com06.Com06_ForSql(PI_BdStruct.SELL_BY_YMD, False) & "', ")    '賞味期限
            SqlStr.AppendLine(" G_TANKA_FL = '" & Com06.Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")      '原単価FL
            SqlStr.AppendLine(" HIN_NM1 = N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")    '品名
            SqlStr.AppendLine(" KIKAKU = N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")    '規格
            SqlStr.AppendLine(" HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")    '品種CD
            SqlStr.AppendLine(" KAZEI_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")    '課税CD
            SqlStr.AppendLine(" KOUSEI_SUR = " & PI_BdStruct.KOUSEI_SUR & ", ")    '構成数量
            SqlStr.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")    '数量
            SqlStr.AppendLine(" TANI_NM = N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")    '数量単位名


            ' The same 9999999 limit as the insert: larger weights are stored as 0.
            If PI_BdStruct.KOUSEI_JUR <= 9999999 Then   '数字オーバー
                SqlStr.AppendLine(" KOUSEI_JUR = " & PI_BdStruct.KOUSEI_JUR & ", ")   '構成重量
            Else
                SqlStr.AppendLine(" KOUSEI_JUR = " & 0 & ", ")   '構成重量
            End If

            If PI_BdStruct.JUR <= 9999999 Then   '数字オーバー
                SqlStr.AppendLine(" JUR = " & PI_BdStruct.JUR & ", ")   '重量
            Else
                SqlStr.AppendLine(" JUR = " & 0 & ", ")   '重量
            End If

            SqlStr.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")    '単価
            SqlStr.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")    '金額
            SqlStr.AppendLine(" BIKOU = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")    '備考
            SqlStr.AppendLine(" BIKOU2 = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")    '備考2
            SqlStr.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")    'チェックマーク
            SqlStr.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")    '変更日時
            SqlStr.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")    '入力担当者
            ' Raises the detail counter. No detail-level counter is compared before this update.
            SqlStr.AppendLine(" CNTER = (CNTER + 1) ")    'カウンター
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")    'データNo
            SqlStr.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")    '明細SEQ
            SqlStr.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")  '削除0を条件にしないこと

            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産データボディの更新に失敗しました。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            End If

            '指定したデータが更新できないときは、既に更新または削除されている
            If RecCnt = 0 Then
                ' No matched row gives RTN_NG, for example a detail that another save has already
                ' removed.
                PO_ErrMsg = ("更新データがありませんでした。" & vbNewLine &
                             "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])")
                Exit Try
            End If


            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産ボディーを削除する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<param name="PI_MeiSeq">明細seq;省略可能 省略時は伝票まるごと削除</param>
    '''<returns>成功:RTN_OK,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Delete_D62_PRD_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String,
                                      Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            SqlStr.AppendLine("DELETE FROM D62_PRD_BD ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")    'データNo

            ' With -1 the MEI_SEQ condition is left out and every detail of the slip is removed.
            ' The messages then show all lines instead of a number.
            If PI_MeiSeq <> -1 Then
                SqlStr.AppendLine(" MEI_SEQ = " & PI_MeiSeq & " AND ")    '明細SEQ
            End If

            SqlStr.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            ' The affected row count is not checked, so removing no rows still returns RTN_OK.
            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"

                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg &= (vbNewLine &
                                  "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])")
                Else
                    PO_ErrMsg &= (vbNewLine &
                                  "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])")
                End If
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = "生産データボディの更新に失敗しました。"

                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg &= (vbNewLine &
                                  "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])")
                Else
                    PO_ErrMsg &= (vbNewLine &
                                  "(生産データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])")
                End If
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産明細履歴ヘッダーを追加する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PI_LogKbn">ログ区分(1:insert,2:update3:デリート)</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 重複等:RTN_NG,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Insert_DR61_PRD_HD_LOG(ByVal PI_KaisyaCd As String,
                                           ByVal PI_DataNo As Integer,
                                           ByVal PI_LogKbn As genmLogKbn,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' INSERT … SELECT copies the current D61 row. It only logs something if the header
            ' exists at that moment, so callers run it after writing a header, or before deleting
            ' one.
            SqlStr.AppendLine("INSERT INTO DR61_PRD_HD_LOG (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" SETL_YMD, ")
            SqlStr.AppendLine(" MON_SIMYMD, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" DEN_NO, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" TAN_CD, ")
            SqlStr.AppendLine(" BUKA_CD, ")
            SqlStr.AppendLine(" JIGYOU_CD, ")
            SqlStr.AppendLine(" KANSEIHIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" SELL_BY_YMD, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" PRD_STATE, ")
            SqlStr.AppendLine(" YOTEI_YMD, ")
            SqlStr.AppendLine(" START_YMD, ")
            SqlStr.AppendLine(" END_YMD, ")
            SqlStr.AppendLine(" MEMO, ")
            SqlStr.AppendLine(" CHECK_FL, ")
            SqlStr.AppendLine(" DENH_FL, ")
            SqlStr.AppendLine(" LOG_FL, ")
            SqlStr.AppendLine(" LINE_CNT, ")
            SqlStr.AppendLine(" MNT_PG_ID, ")
            SqlStr.AppendLine(" MNT_PC_NM, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") ")
            SqlStr.AppendLine("SELECT ")

            SqlStr.AppendLine(" D61.KAISYA_CD, ")   '会社CD
            SqlStr.AppendLine(" D61.DATA_NO, ")     'データNo
            SqlStr.AppendLine(" D61.SETL_YMD, ")    '決済完了日
            SqlStr.AppendLine(" D61.MON_SIMYMD, ")  '月締め処理年月日
            SqlStr.AppendLine(" D61.DEN_YMD, ")     '伝票日付
            SqlStr.AppendLine(" D61.DEN_NO, ")      '伝票No
            SqlStr.AppendLine(" D61.JDATA_NO, ")    '受注データNo
            SqlStr.AppendLine(" D61.JYU_NO, ")      '受注No
            SqlStr.AppendLine(" D61.JMEI_SEQ, ")    '受注明細SEQ
            SqlStr.AppendLine(" D61.TAN_CD, ")      '担当者CD
            SqlStr.AppendLine(" D61.BUKA_CD, ")     '部課CD
            SqlStr.AppendLine(" D61.JIGYOU_CD, ")   '事業所CD
            SqlStr.AppendLine(" D61.KANSEIHIN_CD, ")    '完成品CD
            SqlStr.AppendLine(" D61.LOT_RENBAN, ")  'Lot連番
            SqlStr.AppendLine(" D61.LOT_NO, ")      'Lot№
            SqlStr.AppendLine(" D61.SELL_BY_YMD, ")      '賞味期限
            SqlStr.AppendLine(" D61.SOUKO_CD, ")       '倉庫CD
            SqlStr.AppendLine(" D61.G_TANKA_FL, ")       '原単価FL
            SqlStr.AppendLine(" D61.SUR, ")         '数量
            SqlStr.AppendLine(" D61.JUR, ")         '重量
            SqlStr.AppendLine(" D61.TANKA, ")       '単価
            SqlStr.AppendLine(" D61.KIN, ")         '金額
            SqlStr.AppendLine(" D61.KIKAKU, ")      '規格
            SqlStr.AppendLine(" D61.BIKOU, ")       '備考
            SqlStr.AppendLine(" D61.TANI_NM, ")     '単位名
            SqlStr.AppendLine(" D61.PRD_STATE, ")   '生産状態
            SqlStr.AppendLine(" D61.YOTEI_YMD, ")   '入荷予定日
            SqlStr.AppendLine(" D61.START_YMD, ")   '生産開始日
            SqlStr.AppendLine(" D61.END_YMD, ")     '生産終了日
            SqlStr.AppendLine(" D61.MEMO, ")        'メモ
            SqlStr.AppendLine(" D61.CHECK_FL, ")    'チェックフラグ
            SqlStr.AppendLine(" D61.DENH_FL, ")     '伝票発行フラグ
            ' The log class is written as a quoted literal into LOG_FL.
            SqlStr.AppendLine(" '" & PI_LogKbn & "', ")    'ログ区分
            SqlStr.AppendLine(" D61.LINE_CNT, ")    '行数
            SqlStr.AppendLine(" 'D61', ")           'プログラムID
            SqlStr.AppendLine(" '" & gstrTanmatuName & "', ")    '端末名
            ' The original registration time is kept, while the update and change times become
            ' PI_MntYmd.
            SqlStr.AppendLine(" D61.TRK_YMD, ")     '登録日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '変更日時

            ' A delete log records the session's input staff gstrInpMan. Insert and update logs
            ' keep the slip's own INPMAN.
            If PI_LogKbn = genmLogKbn.Delete Then
                SqlStr.AppendLine(" '" & gstrInpMan & "', ")    '入力担当者
            Else
                SqlStr.AppendLine(" D61.INPMAN, ")    '入力担当者
            End If

            ' Copies the counter as stored at the moment of logging. After an update that value is
            ' already raised.
            SqlStr.AppendLine(" D61.CNTER ")        'カウンター

            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D61_PRD_HD AS D61 ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" D61.DATA_NO = " & PI_DataNo & " AND ")    'データNo
            SqlStr.AppendLine(" D61.KAISYA_CD = '" & PI_KaisyaCd & "' ")


            ' If no header row exists, the SELECT returns nothing and the statement still
            ' succeeds, so a missing header is not reported here.
            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(生産履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(生産履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産履歴データヘッダの追加に失敗しました。" & vbNewLine &
                             "(生産履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    '''----------------------------------------------------------------------------------------------------
    '''<summary>
    '''生産履歴ボディーにレコードを複数追加する
    '''</summary>
    '''<param name="PI_KaisyaCd">会社cd</param>
    '''<param name="PI_DataNo">生産データNo</param>
    '''<param name="PI_LogKbn">ログ区分(1:insert,2:update3:デリート)</param>
    '''<param name="PI_MntYmd">書き込み年月日</param>
    '''<param name="PO_ErrMsg">失敗のときエラーメッセージ</param>
    '''<returns>成功:RTN_OK 重複等:RTN_NG,それ以外:エラー</returns>
    '''----------------------------------------------------------------------------------------------------
    Public Function Insert_DR62_PRD_BD_LOG_All(ByVal PI_KaisyaCd As String,
                                               ByVal PI_DataNo As Integer,
                                               ByVal PI_LogKbn As genmLogKbn,
                                               ByVal PI_MntYmd As String,
                                               ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' Copies every detail row of the slip in one statement, with the same time and INPMAN
            ' rules as the header log.
            SqlStr.AppendLine("INSERT INTO DR62_PRD_BD_LOG (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" MEI_SEQ, ")
            SqlStr.AppendLine(" LINE_NO, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" JDATA_NO, ")
            SqlStr.AppendLine(" JYU_NO, ")
            SqlStr.AppendLine(" JMEI_SEQ, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" SELL_BY_YMD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" HIN_NM1, ")
            SqlStr.AppendLine(" KIKAKU, ")
            SqlStr.AppendLine(" HIN_SYU_CD, ")
            SqlStr.AppendLine(" KAZEI_CD, ")
            SqlStr.AppendLine(" KOUSEI_SUR, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" TANI_NM, ")
            SqlStr.AppendLine(" KOUSEI_JUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" TANKA, ")
            SqlStr.AppendLine(" KIN, ")
            SqlStr.AppendLine(" BIKOU, ")
            SqlStr.AppendLine(" BIKOU2, ")
            SqlStr.AppendLine(" CHECK_MK, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" CHG_YMD, ")
            SqlStr.AppendLine(" INPMAN, ")
            SqlStr.AppendLine(" CNTER ")
            SqlStr.AppendLine(") ")
            SqlStr.AppendLine("SELECT ")

            SqlStr.AppendLine(" D62.KAISYA_CD, ")     '会社CD
            SqlStr.AppendLine(" D62.DATA_NO, ")    'データNo
            SqlStr.AppendLine(" D62.MEI_SEQ, ")    '明細SEQ
            SqlStr.AppendLine(" D62.LINE_NO, ")    '行No
            SqlStr.AppendLine(" D62.DENKU_CD, ")    '伝区
            SqlStr.AppendLine(" D62.JDATA_NO, ")    '受注データNo
            SqlStr.AppendLine(" D62.JYU_NO, ")     '受注No
            SqlStr.AppendLine(" D62.JMEI_SEQ, ")     '受注明細SEQ
            SqlStr.AppendLine(" D62.SOUKO_CD, ")    '倉庫CD
            SqlStr.AppendLine(" D62.HIN_CD, ")     '品CD
            SqlStr.AppendLine(" D62.LOT_RENBAN, ")     'Lot連番
            SqlStr.AppendLine(" D62.LOT_NO, ")     'Lot№
            SqlStr.AppendLine(" D62.SELL_BY_YMD, ")     '賞味期限
            SqlStr.AppendLine(" D62.G_TANKA_FL, ")     '原単価FL
            SqlStr.AppendLine(" D62.HIN_NM1, ")    '品名
            SqlStr.AppendLine(" D62.KIKAKU, ")     '規格
            SqlStr.AppendLine(" D62.HIN_SYU_CD, ")    '品種CD
            SqlStr.AppendLine(" D62.KAZEI_CD, ")     '課税CD
            SqlStr.AppendLine(" D62.KOUSEI_SUR, ")   '構成数量
            SqlStr.AppendLine(" D62.SUR, ")    '数量
            SqlStr.AppendLine(" D62.TANI_NM, ")    '数量単位名
            SqlStr.AppendLine(" D62.KOUSEI_JUR, ")   '構成重量
            SqlStr.AppendLine(" D62.JUR, ")    '重量
            SqlStr.AppendLine(" D62.TANKA, ")    '単価
            SqlStr.AppendLine(" D62.KIN, ")    '金額
            SqlStr.AppendLine(" D62.BIKOU, ")    '備考
            SqlStr.AppendLine(" D62.BIKOU2, ")    '備考2
            SqlStr.AppendLine(" D62.CHECK_MK, ")    'チェックマーク
            SqlStr.AppendLine(" D62.TRK_YMD, ")    '登録日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '更新日時
            SqlStr.AppendLine(" '" & PI_MntYmd & "', ")    '変更日時
            ' Same INPMAN rule as the header log: gstrInpMan for a delete, the row's own value
            ' otherwise.
            If PI_LogKbn = genmLogKbn.Delete Then
                SqlStr.AppendLine(" '" & gstrInpMan & "', ")    '入力担当者
            Else
                SqlStr.AppendLine(" D62.INPMAN, ")    '入力担当者
            End If
            SqlStr.AppendLine(" D62.CNTER ")    'カウンター

            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D62_PRD_BD AS D62 ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" D62.DATA_NO = " & PI_DataNo & " AND ")    'データNo
            SqlStr.AppendLine(" D62.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            ' An empty slip copies no rows and still returns RTN_OK.
            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(生産履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(生産履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("生産履歴データボディの追加に失敗しました。" & vbNewLine &
                             "(生産履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])")
                Exit Try
            End If


            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function
#End Region

#Region "在庫処理登録"

    ''' <summary>
    ''' Writes one stock row per qualifying detail of the slip into R31_SOUKO_HIN, computed entirely
    ''' in SQL from the stored D61 and D62 rows. Callers delete the old rows first with
    ''' Delete_R31_SOUKO_HIN.
    ''' </summary>
    Private Function Insert_R31_SOUKO_HIN_Bd(ByVal PI_KaisyaCd As String,
                                             ByVal PI_DataNo As Integer,
                                             ByVal PI_MntYmd As String,
                                             ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            SqlStr.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" INOUT_YMD, ")
            SqlStr.AppendLine(" DEN_BNR_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" MEI_SEQ, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" ZEIOFF, ")
            SqlStr.AppendLine(" CALC_SUR_GENTANKA, ")
            SqlStr.AppendLine(" CALC_JUR_GENTANKA, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" INPMAN ")
            SqlStr.AppendLine(") ")
            ' Each row is dated with the header's START_YMD, and the quantities, weights and
            ' amounts are signed by the two C06 factors of the detail's DENKU_CD.
            SqlStr.AppendLine("SELECT ")
            SqlStr.AppendLine(" D61.KAISYA_CD, ")
            SqlStr.AppendLine(" D62.SOUKO_CD, ") '倉庫コード
            SqlStr.AppendLine(" D62.HIN_CD, ")
            SqlStr.AppendLine(" D62.LOT_RENBAN, ") 'LOT連番
            SqlStr.AppendLine(" D62.LOT_NO, ")
            SqlStr.AppendLine(" D61.START_YMD AS DEN_YMD, ")
            SqlStr.AppendLine(" D61.START_YMD AS INOUT_YMD, ")
            ' The class code is the first character of DENKU_CD. Delete_R31_SOUKO_HIN removes only
            ' class 'A', so that letter decides which rows a later rebuild clears.
            SqlStr.AppendLine(" LEFT(D62.DENKU_CD, 1) AS DEN_BNR_CD, ")
            SqlStr.AppendLine(" D61.DATA_NO, ")
            SqlStr.AppendLine(" D62.MEI_SEQ, ")
            SqlStr.AppendLine(" D62.DENKU_CD, ")
            SqlStr.AppendLine(" D62.G_TANKA_FL, ")
            ' Signed quantity. Example: SUR 10 with SUR_FUGO 1 and ZAIK_FUGO -1 gives -10. The
            ' WHERE clause drops rows where either factor is 0.
            SqlStr.AppendLine(" (SUM(D62.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            SqlStr.AppendLine(" (SUM(D62.JUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")
            ' ZEIOFF uses the recomputed amount RECALC_KIN from the inner query rather than the
            ' stored KIN, signed the same way as SUR.
            SqlStr.AppendLine(" (SUM(D62.RECALC_KIN) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")

            ' Unit cost from the stored KIN, rounded to 8 decimals, and 0 when the divisor is 0.
            ' Example: KIN 1000 and SUR 3 give 333.33333333. Both are taken unsigned from the
            ' detail.
            SqlStr.AppendLine(" CASE D62.SUR WHEN 0 THEN 0 ELSE ROUND(D62.KIN / D62.SUR,8) END CALC_SUR_GENTANKA, ")
            SqlStr.AppendLine(" CASE D62.JUR WHEN 0 THEN 0 ELSE ROUND(D62.KIN / D62.JUR,8) END CALC_JUR_GENTANKA, ")

            SqlStr.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            SqlStr.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            SqlStr.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D61_PRD_HD AS D61 ")
            SqlStr.AppendLine(" INNER JOIN ( ")
            SqlStr.AppendLine("")
            SqlStr.AppendLine("/* ↓ 端数処理前の払出金額を再計算した生産ボディの結果セット ↓ */ ")
            SqlStr.AppendLine("SELECT")
            SqlStr.AppendLine(" D62.KAISYA_CD, D62.DATA_NO, D62.SOUKO_CD, D62.HIN_CD, D62.DENKU_CD, ")
            SqlStr.AppendLine(" D62.SUR, D62.JUR, D62.LOT_RENBAN, D62.LOT_NO,D62.SELL_BY_YMD, ")
            SqlStr.AppendLine(" D62.MEI_SEQ, ")
            SqlStr.AppendLine(" D62.G_TANKA_FL, ")
            SqlStr.AppendLine(" D62.KIN, ")
            ' Recomputes the amount before rounding. With G_TANKA_FL 'K' it is JUR times TANKA,
            ' otherwise SUR times TANKA, falling back to KIN when either factor is 0. Example:
            ' G_TANKA_FL 'P', SUR 3, TANKA 33.5 and KIN 100 give 100.5, and with TANKA 0 the
            ' result is 100.
            SqlStr.AppendLine(" (CASE D62.G_TANKA_FL ")
            SqlStr.AppendLine("  WHEN 'K' THEN ")
            SqlStr.AppendLine("   (CASE ")
            SqlStr.AppendLine("     WHEN ((D62.JUR = 0) OR (D62.TANKA = 0)) THEN D62.KIN ")
            SqlStr.AppendLine("     ELSE (D62.JUR * D62.TANKA) ")
            SqlStr.AppendLine("    END) ")
            SqlStr.AppendLine("  ELSE ")
            SqlStr.AppendLine("   (CASE ")
            SqlStr.AppendLine("     WHEN ((D62.SUR = 0) OR (D62.TANKA = 0)) THEN D62.KIN ")
            SqlStr.AppendLine("     ELSE (D62.SUR * D62.TANKA) ")
            SqlStr.AppendLine("    END) ")
            SqlStr.AppendLine("  END) AS RECALC_KIN ")
            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D62_PRD_BD AS D62 ")
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" D62.DATA_NO = " & PI_DataNo & " AND ") 'データNo
            SqlStr.AppendLine(" D62.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            SqlStr.AppendLine("/* ↑ 端数処理前の払出金額を再計算した生産ボディの結果セット ↑ */ ")
            SqlStr.AppendLine("")
            SqlStr.AppendLine(" ) AS D62 ON ")
            SqlStr.AppendLine("  (D61.KAISYA_CD = D62.KAISYA_CD AND ")
            SqlStr.AppendLine("   D61.DATA_NO = D62.DATA_NO) ")
            SqlStr.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            SqlStr.AppendLine("  (D62.KAISYA_CD = C06.KAISYA_CD AND ")
            SqlStr.AppendLine("   D62.DENKU_CD = C06.DENKU_CD) ")
            SqlStr.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            SqlStr.AppendLine("  (D62.KAISYA_CD = M52.KAISYA_CD AND ")
            SqlStr.AppendLine("   D62.HIN_CD = M52.HIN_CD) ")
            ' Only details with a warehouse and an item, a DENKU_CD whose two factors are
            ' non-zero, and an item master whose ZAIKO_YOUHI is 1 produce a row. The inner joins
            ' also drop details with no DENKU_CD or item master row.
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" D61.DATA_NO = " & PI_DataNo & " AND ")
            SqlStr.AppendLine(" RTRIM(D62.SOUKO_CD) <> '' AND ")
            SqlStr.AppendLine(" RTRIM(D62.HIN_CD) <> '' AND ")
            SqlStr.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            SqlStr.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            SqlStr.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            SqlStr.AppendLine(" D61.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            ' MEI_SEQ and every per-detail column are grouping keys, so the SUMs add rows only
            ' when those rows share all of these values.
            SqlStr.AppendLine("GROUP BY ")
            SqlStr.AppendLine(" D61.KAISYA_CD, ")
            SqlStr.AppendLine(" D62.SOUKO_CD, ")
            SqlStr.AppendLine(" D62.HIN_CD, ")
            SqlStr.AppendLine(" D61.START_YMD, ")
            SqlStr.AppendLine(" D61.DATA_NO, ")
            SqlStr.AppendLine(" D62.MEI_SEQ, ")
            SqlStr.AppendLine(" D62.DENKU_CD, ")
            SqlStr.AppendLine(" D62.G_TANKA_FL, ")
            SqlStr.AppendLine(" D62.LOT_NO, ")
            SqlStr.AppendLine(" D62.LOT_RENBAN, ")
            SqlStr.AppendLine(" D62.SUR, ")
            SqlStr.AppendLine(" D62.JUR, ")
            SqlStr.AppendLine(" D62.KIN, ")
            SqlStr.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")


            ' A key conflict, a lock conflict or any other failure each get their own message and
            ' end in RTN_NG.
            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("倉庫商品累計の追加に失敗しました。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    ''' <summary>
    ''' Writes the single finished-product stock row of the slip from the D61 header, dated END_YMD
    ''' and classed with the fixed DENKU_CD 'A10'.
    ''' </summary>
    Private Function Insert_R31_SOUKO_HIN_Hd(ByVal PI_KaisyaCd As String,
                                             ByVal PI_DataNo As Integer,
                                             ByVal PI_MntYmd As String,
                                             ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            SqlStr.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            SqlStr.AppendLine(" KAISYA_CD, ")
            SqlStr.AppendLine(" SOUKO_CD, ")
            SqlStr.AppendLine(" HIN_CD, ")
            SqlStr.AppendLine(" LOT_RENBAN, ")
            SqlStr.AppendLine(" LOT_NO, ")
            SqlStr.AppendLine(" DEN_YMD, ")
            SqlStr.AppendLine(" INOUT_YMD, ")
            SqlStr.AppendLine(" DEN_BNR_CD, ")
            SqlStr.AppendLine(" DATA_NO, ")
            SqlStr.AppendLine(" MEI_SEQ, ")
            SqlStr.AppendLine(" DENKU_CD, ")
            SqlStr.AppendLine(" G_TANKA_FL, ")
            SqlStr.AppendLine(" SUR, ")
            SqlStr.AppendLine(" JUR, ")
            SqlStr.AppendLine(" SUR_GENTANKA, ")
            SqlStr.AppendLine(" JUR_GENTANKA, ")
            SqlStr.AppendLine(" ZEIOFF, ")
            SqlStr.AppendLine(" TRK_YMD, ")
            SqlStr.AppendLine(" MNT_YMD, ")
            SqlStr.AppendLine(" INPMAN ")
            SqlStr.AppendLine(") ")
            SqlStr.AppendLine("SELECT ")
            SqlStr.AppendLine(" D61.KAISYA_CD, ")
            SqlStr.AppendLine(" D61.SOUKO_CD, ") '倉庫コード
            ' The stock row's item is the finished product KANSEIHIN_CD, with the header's
            ' warehouse and lot.
            SqlStr.AppendLine(" D61.KANSEIHIN_CD AS HIN_CD, ")
            SqlStr.AppendLine(" D61.LOT_RENBAN, ") 'LOT連番
            SqlStr.AppendLine(" D61.LOT_NO, ")
            SqlStr.AppendLine(" D61.END_YMD AS DEN_YMD, ")
            SqlStr.AppendLine(" D61.END_YMD AS INOUT_YMD, ")
            ' LEFT('A10', 1) is 'A', the class that Delete_R31_SOUKO_HIN removes. MEI_SEQ 0 sets
            ' this row apart from the detail rows.
            SqlStr.AppendLine(" LEFT('A10', 1) AS DEN_BNR_CD, ")
            SqlStr.AppendLine(" D61.DATA_NO, ")
            SqlStr.AppendLine(" 0 AS MEI_SEQ, ")
            SqlStr.AppendLine(" 'A10' AS DENKU_CD, ")
            SqlStr.AppendLine(" D61.G_TANKA_FL AS G_TANKA_FL, ")
            ' Signed by the C06 factors of DENKU_CD 'A10', the same way the detail rows are signed
            ' by their own codes.
            SqlStr.AppendLine(" (D61.SUR * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            SqlStr.AppendLine(" (D61.JUR * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")
            ' Quantity unit cost: with 'K' it is KIN divided by SUR, otherwise TANKA. Weight unit
            ' cost: with 'K' it is TANKA, otherwise KIN divided by JUR. A zero operand gives 0.
            ' Example: 'P' with TANKA 200, KIN 6000 and JUR 25 gives 200 and 240.
            SqlStr.AppendLine(" (CASE D61.G_TANKA_FL ")
            SqlStr.AppendLine("   WHEN 'K' THEN ")
            SqlStr.AppendLine("    (CASE ")
            SqlStr.AppendLine("      WHEN ((D61.KIN = 0) OR (D61.SUR = 0)) THEN 0 ")
            SqlStr.AppendLine("      ELSE (D61.KIN / D61.SUR) ")
            SqlStr.AppendLine("     END) ")
            SqlStr.AppendLine("   ELSE ")
            SqlStr.AppendLine("    D61.TANKA ")
            SqlStr.AppendLine("  END) AS SUR_GENTANKA, ")
            SqlStr.AppendLine(" (CASE D61.G_TANKA_FL ")
            SqlStr.AppendLine("   WHEN 'K' THEN ")
            SqlStr.AppendLine("    D61.TANKA ")
            SqlStr.AppendLine("   ELSE ")
            SqlStr.AppendLine("    (CASE ")
            SqlStr.AppendLine("      WHEN ((D61.KIN = 0) OR (D61.JUR = 0)) THEN 0 ")
            SqlStr.AppendLine("      ELSE (D61.KIN / D61.JUR) ")
            SqlStr.AppendLine("     END) ")
            SqlStr.AppendLine("  END) AS JUR_GENTANKA, ")
            ' Amount signed by the same two factors as the quantity.
            SqlStr.AppendLine(" (D61.KIN * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")

            SqlStr.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            SqlStr.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            SqlStr.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            SqlStr.AppendLine("FROM ")
            SqlStr.AppendLine(" D61_PRD_HD AS D61 ")
            ' Needs a C06 row with DENKU_CD 'A10' for the slip's company. Without one, the join
            ' removes the row and nothing is inserted.
            SqlStr.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            SqlStr.AppendLine("  (D61.KAISYA_CD = C06.KAISYA_CD AND ")
            SqlStr.AppendLine("   C06.DENKU_CD = 'A10') ")
            SqlStr.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            SqlStr.AppendLine("  (D61.KAISYA_CD = M52.KAISYA_CD AND ")
            SqlStr.AppendLine("   D61.KANSEIHIN_CD = M52.HIN_CD) ")
            ' The product must have an item master row with ZAIKO_YOUHI 1, along with a warehouse,
            ' a product code and non-zero factors.
            SqlStr.AppendLine("WHERE ")
            SqlStr.AppendLine(" D61.DATA_NO = " & PI_DataNo & " AND ")
            SqlStr.AppendLine(" RTRIM(D61.SOUKO_CD) <> '' AND ")
            SqlStr.AppendLine(" RTRIM(D61.KANSEIHIN_CD) <> '' AND ")
            SqlStr.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            SqlStr.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            SqlStr.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            SqlStr.AppendLine(" D61.KAISYA_CD = '" & PI_KaisyaCd & "' ")


            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = ("倉庫商品累計の追加に失敗しました。" & vbNewLine &
                             "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function


    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String,
                                          ByVal PI_DataNo As Integer,
                                          ByRef PO_ErrMsg As String) As Integer


        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As String
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr = ""
            SqlStr &= "DELETE FROM R31_SOUKO_HIN "
            SqlStr &= "WHERE "
            ' Removes this slip's class 'A' rows. That covers the header's 'A10' row and any
            ' detail rows whose DENKU_CD begins with 'A'.
            SqlStr &= " DEN_BNR_CD = '" & "A" & "' AND "    '生産伝区A10
            SqlStr &= " DATA_NO = " & PI_DataNo & " AND "     'データNo
            SqlStr &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ComErr = m_Com01.RunSql(SqlStr, RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= (vbNewLine &
                              "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                PO_ErrMsg &= (vbNewLine &
                              "(倉庫商品累計　生産データNo[" & PI_DataNo & "])")
                Exit Try
            End If

            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode

        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・異常終了
        '======================
        Return RtnCode

    End Function

#End Region

#Region "LOT管理登録"

    ''' <summary>Lot管理テーブル(書込み用：更新データ作成用)</summary>
    Private Structure LotManagementRow
        Dim KAISYA_CD As String         '会社CD
        Dim LOT_RENBAN As Integer       'Lot連番
        ''' <summary>
        ''' Held as text. Insert_R33_LOT fills it by joining the detail lots' ORG_LOT_RENBAN values.
        ''' </summary>
        Dim ORG_LOT_RENBAN As String    '元Lot連番
        Dim DEN_BNR_CD As String        '伝票分類CD
        Dim DATA_NO As Integer          'データNo
        Dim MEI_SEQ As Integer          '明細SEQ
        Dim LOT_NO As String            'Lot№
        Dim LOT_IN_YMD As String        'Lot初入荷日
        Dim G_TANKA_FL As String        '原単価FL
        Dim KIKAKU As String            '規格
        Dim BIKOU As String             '備考
        Dim BIKOU2 As String            '備考2
        Dim SELL_BY_YMD As String       '賞味期限
        Dim SUR_TANI_NM As String       '数量単位名
        Dim JUR_TANI_NM As String       '重量単位名
        Dim LOT_GENTANKA_SUR As Decimal 'Lot原単価（数量）
        Dim LOT_GENTANKA_JUR As Decimal 'Lot原単価（重量）
        Dim INPMAN As String            '入力担当者

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""              '会社CD
            LOT_RENBAN = 0              'Lot連番
            ORG_LOT_RENBAN = ""         '元Lot連番
            DEN_BNR_CD = ""             '伝票分類CD
            DATA_NO = 0                 'データNo
            MEI_SEQ = 0                 '明細SEQ
            LOT_NO = ""                 'Lot№
            LOT_IN_YMD = ""             'Lot初入荷日
            G_TANKA_FL = ""             '原単価FL
            KIKAKU = ""                 '規格
            BIKOU = ""                  '備考
            BIKOU2 = ""                 '備考2
            SELL_BY_YMD = ""            '賞味期限
            SUR_TANI_NM = ""            '数量単位名
            JUR_TANI_NM = ""            '重量単位名
            LOT_GENTANKA_SUR = 0        'Lot原単価（数量）
            LOT_GENTANKA_JUR = 0        'Lot原単価（重量）
            INPMAN = ""                 '入力担当者
        End Sub

    End Structure

    ''' <summary>
    ''' Writes one R33_LOT row describing the finished product's lot, built from the stored header.
    ''' Its ORG_LOT_RENBAN is taken from the lots used by the slip's details. Callers delete the old
    ''' row first with Delete_R33_LOT.
    ''' </summary>
    Private Function Insert_R33_LOT(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer


        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet

        Dim WK_ORG_LOT_RENBAN As String = ""         '元Lot連番
        Dim R33_DT As LotManagementRow

        Dim R33_Lst As New List(Of LotManagementRow)

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""
            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            ' First read: for each detail with a non-zero lot, the ORG_LOT_RENBAN recorded in
            ' R33_LOT for that lot. It is empty when the lot has no R33 row.
            SqlStr.AppendLine("SELECT  ")
            SqlStr.AppendLine("D62.LOT_RENBAN, ")
            SqlStr.AppendLine("R33.ORG_LOT_RENBAN ")
            SqlStr.AppendLine("FROM D62_PRD_BD AS D62 ")
            SqlStr.AppendLine("LEFT JOIN R33_LOT AS R33 ON  ")
            SqlStr.AppendLine("R33.LOT_RENBAN = D62.LOT_RENBAN AND  ")
            SqlStr.AppendLine("R33.KAISYA_CD ='" & gstrKaiCd & "' ")
            SqlStr.AppendLine("WHERE  ")
            SqlStr.AppendLine("D62.DATA_NO = " & PI_DataNo & " AND ")
            SqlStr.AppendLine("D62.LOT_RENBAN <> 0 AND ")
            SqlStr.AppendLine("D62.KAISYA_CD ='" & gstrKaiCd & "' ")


            ds = New DataSet
            ComErr = m_Com01.ExecuteAdapter(SqlStr.ToString(), ds, "D62")

            Select Case ComErr
                ' Ok and Inv both continue, so a slip whose details use no lots still reaches the
                ' header step, with an empty ORG_LOT_RENBAN.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    For i As Integer = 0 To ds.Tables("D62").Rows.Count - 1

                        ' Appends each trimmed ORG_LOT_RENBAN in row order into one string.
                        WK_ORG_LOT_RENBAN = WK_ORG_LOT_RENBAN & ds.Tables("D62").Rows(i).Item("ORG_LOT_RENBAN").ToString().Trim()

                    Next
                    ' Second read: the header with a non-zero lot, plus the finished item's weight
                    ' unit. DEN_BNR_CD 'A' and MEI_SEQ 0 mark it as this slip's header lot.
                    SqlStr.Length = 0
                    SqlStr.AppendLine("SELECT  ")
                    SqlStr.AppendLine("H.KAISYA_CD, ")
                    SqlStr.AppendLine("H.LOT_RENBAN, ")
                    SqlStr.AppendLine("'A' AS DEN_BNR_CD, ")
                    SqlStr.AppendLine("H.DATA_NO, ")
                    SqlStr.AppendLine("0 AS MEI_SEQ, ")
                    SqlStr.AppendLine("H.LOT_NO, ")
                    ' The lot's first-arrival date is the header's END_YMD.
                    SqlStr.AppendLine("H.END_YMD AS LOT_IN_YMD, ")
                    SqlStr.AppendLine("H.G_TANKA_FL, ")
                    SqlStr.AppendLine("H.KIKAKU, ")
                    SqlStr.AppendLine("H.BIKOU, ")
                    SqlStr.AppendLine("'' AS BIKOU2, ")
                    SqlStr.AppendLine("H.SELL_BY_YMD, ")
                    SqlStr.AppendLine("H.TANI_NM, ")
                    SqlStr.AppendLine("M52.JUR_TANI_NM, ")
                    ' Same unit-cost rules as the finished-product stock row: with 'K', KIN
                    ' divided by SUR and TANKA; otherwise TANKA and KIN divided by JUR; a zero
                    ' operand gives 0.
                    SqlStr.AppendLine(" (CASE H.G_TANKA_FL ")
                    SqlStr.AppendLine("   WHEN 'K' THEN ")
                    SqlStr.AppendLine("    (CASE ")
                    SqlStr.AppendLine("      WHEN ((H.KIN = 0) OR (H.SUR = 0)) THEN 0 ")
                    SqlStr.AppendLine("      ELSE (H.KIN / H.SUR) ")
                    SqlStr.AppendLine("     END) ")
                    SqlStr.AppendLine("   ELSE ")
                    SqlStr.AppendLine("    H.TANKA ")
                    SqlStr.AppendLine("  END) AS LOT_GENTANKA_SUR, ")
                    SqlStr.AppendLine(" (CASE H.G_TANKA_FL ")
                    SqlStr.AppendLine("   WHEN 'K' THEN ")
                    SqlStr.AppendLine("    H.TANKA ")
                    SqlStr.AppendLine("   ELSE ")
                    SqlStr.AppendLine("    (CASE ")
                    SqlStr.AppendLine("      WHEN ((H.KIN = 0) OR (H.JUR = 0)) THEN 0 ")
                    SqlStr.AppendLine("      ELSE (H.KIN / H.JUR) ")
                    SqlStr.AppendLine("     END) ")
                    SqlStr.AppendLine("  END) AS LOT_GENTANKA_JUR, ")
                    SqlStr.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
                    SqlStr.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
                    SqlStr.AppendLine("H.INPMAN ")

                    SqlStr.AppendLine("FROM D61_PRD_HD AS H  ")
                    SqlStr.AppendLine("LEFT JOIN M52_HIN AS M52 ON  ")
                    SqlStr.AppendLine("M52.HIN_CD = H.KANSEIHIN_CD AND  ")
                    SqlStr.AppendLine("M52.KAISYA_CD ='" & gstrKaiCd & "'  ")
                    SqlStr.AppendLine("WHERE  ")
                    SqlStr.AppendLine("H.DATA_NO = " & PI_DataNo & " AND  ")
                    SqlStr.AppendLine("H.LOT_RENBAN <> 0 AND ")
                    SqlStr.AppendLine("H.KAISYA_CD = '" & PI_KaisyaCd & "' ")

                    ' The header rows go into a second table named "D61" in the same DataSet, next
                    ' to the "D62" table of the first read.
                    ComErr = m_Com01.ExecuteAdapter(SqlStr.ToString(), ds, "D61")

                    If ComErr <> Com01Def.Com01Err.Ok Then

                        ' Inv, which Lock_D61_PRD_HD treats as a vanished row, ends the method
                        ' with 0 and writes nothing. A header with LOT_RENBAN 0 is excluded by
                        ' this query.
                        If ComErr = Com01Def.Com01Err.Inv Then
                            Return 0
                        Else
                            PO_ErrMsg = "データの読み込みに失敗しました(LOT管理テーブル更新用完成品ﾃﾞｰﾀ)"
                            Exit Try
                        End If
                    End If

                    Dim dr As DataRow
                    ' Only the first header row is used, and one lot row is written for it.
                    dr = ds.Tables("D61").Rows(0)
                    R33_DT.Initialize()

                    R33_DT.KAISYA_CD = CStr(dr.Item("KAISYA_CD")).Trim               '会社CD
                    R33_DT.LOT_RENBAN = CInt(dr.Item("LOT_RENBAN"))         'Lot連番
                    R33_DT.DEN_BNR_CD = CStr(dr.Item("DEN_BNR_CD")).Trim             '伝票分類CD
                    R33_DT.DATA_NO = CInt(dr.Item("DATA_NO"))               'データNo
                    R33_DT.MEI_SEQ = CInt(dr.Item("MEI_SEQ"))               '明細SEQ
                    R33_DT.LOT_NO = CStr(dr.Item("LOT_NO")).Trim         'Lot№
                    R33_DT.LOT_IN_YMD = CStr(dr.Item("LOT_IN_YMD")).Trim 'Lot初入荷日
                    R33_DT.G_TANKA_FL = CStr(dr.Item("G_TANKA_FL")).Trim     '原単価FL
                    R33_DT.KIKAKU = CStr(dr.Item("KIKAKU")).Trim         '規格
                    R33_DT.BIKOU = CStr(dr.Item("BIKOU")).Trim           '備考
                    R33_DT.BIKOU2 = CStr(dr.Item("BIKOU2")).Trim         '備考2
                    R33_DT.SELL_BY_YMD = CStr(dr.Item("SELL_BY_YMD")).Trim   '賞味期限
                    R33_DT.SUR_TANI_NM = CStr(dr.Item("TANI_NM")).Trim       '数量単位名
                    R33_DT.JUR_TANI_NM = CStr(dr.Item("JUR_TANI_NM")).Trim   '重量単位名
                    R33_DT.LOT_GENTANKA_SUR = CDec(dr.Item("LOT_GENTANKA_SUR"))         'Lot原単価（数量）
                    R33_DT.LOT_GENTANKA_JUR = CDec(dr.Item("LOT_GENTANKA_JUR"))         'Lot原単価（重量）
                    ' Assigned without CStr; Option Strict Off converts the column value
                    ' implicitly.
                    R33_DT.INPMAN = dr.Item("INPMAN")
                    R33_DT.ORG_LOT_RENBAN = WK_ORG_LOT_RENBAN    '元Lot連番
                    SqlStr.Length = 0
                    SqlStr.AppendLine("INSERT INTO R33_LOT ")
                    SqlStr.AppendLine("(KAISYA_CD, ")
                    SqlStr.AppendLine("LOT_RENBAN, ")
                    SqlStr.AppendLine("ORG_LOT_RENBAN, ")
                    SqlStr.AppendLine("DEN_BNR_CD, ")
                    SqlStr.AppendLine("DATA_NO, ")
                    SqlStr.AppendLine("MEI_SEQ, ")
                    SqlStr.AppendLine("LOT_NO, ")
                    SqlStr.AppendLine("LOT_IN_YMD, ")
                    SqlStr.AppendLine("G_TANKA_FL, ")
                    SqlStr.AppendLine("KIKAKU, ")
                    SqlStr.AppendLine("BIKOU, ")
                    SqlStr.AppendLine("BIKOU2, ")
                    SqlStr.AppendLine("SELL_BY_YMD, ")
                    SqlStr.AppendLine("SUR_TANI_NM, ")
                    SqlStr.AppendLine("JUR_TANI_NM, ")
                    SqlStr.AppendLine("LOT_GENTANKA_SUR, ")
                    SqlStr.AppendLine("LOT_GENTANKA_JUR, ")
                    SqlStr.AppendLine("TRK_YMD, ")
                    SqlStr.AppendLine("MNT_YMD, ")
                    SqlStr.AppendLine("INPMAN ")
                    SqlStr.AppendLine(")VALUES( ")

                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.KAISYA_CD, False) & "', ")
                    SqlStr.AppendLine(R33_DT.LOT_RENBAN & ", ")
                    ' The joined lot text from the first read is stored as this lot's
                    ' ORG_LOT_RENBAN.
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.ORG_LOT_RENBAN, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.DEN_BNR_CD, False) & "', ")
                    SqlStr.AppendLine(R33_DT.DATA_NO & ", ")
                    SqlStr.AppendLine(R33_DT.MEI_SEQ & ", ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.LOT_NO, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.LOT_IN_YMD, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.G_TANKA_FL, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.KIKAKU, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.BIKOU, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.BIKOU2, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.SELL_BY_YMD, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.SUR_TANI_NM, False) & "', ")
                    SqlStr.AppendLine("'" & Com06.Com06_ForSql(R33_DT.JUR_TANI_NM, False) & "', ")
                    SqlStr.AppendLine(R33_DT.LOT_GENTANKA_SUR & ", ")
                    SqlStr.AppendLine(R33_DT.LOT_GENTANKA_JUR & ", ")
                    SqlStr.AppendLine(" '" & PI_MntYmd & "', ")
                    SqlStr.AppendLine(" '" & PI_MntYmd & "', ")
                    SqlStr.AppendLine(" '" & Com06.Com06_ForSql(R33_DT.INPMAN, False) & "') ")

                    ' A key conflict, a lock conflict or any other failure each end in RTN_NG with
                    ' a message naming the slip.
                    ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
                    If ComErr = Com01Def.Com01Err.PrKeyErr Then
                        PO_ErrMsg = ("他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                                     "(Lot管理ﾃｰﾌﾞﾙ　生産データNo[" & PI_DataNo & "])")
                        Exit Try
                    ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = ("他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                                     "(Lot管理ﾃｰﾌﾞﾙ　生産データNo[" & PI_DataNo & "])")
                        Exit Try
                    ElseIf ComErr = Com01Def.Com01Err.Ok Then
                        '成功
                    Else
                        PO_ErrMsg = ("在庫管理テーブルの追加に失敗しました。" & vbNewLine &
                                     "(Lot管理ﾃｰﾌﾞﾙ　生産データNo[" & PI_DataNo & "])")
                        Exit Try
                    End If
                ' Any other result of the first read ends with RTN_NG and a message about the
                ' detail read.
                Case Else
                    PO_ErrMsg = "データの読み込みに失敗しました(LOT管理テーブル更新用明細ﾃﾞｰﾀ)"
                    Exit Try
            End Select


            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

    ''' <summary>
    ''' Removes the slip's lot row written by Insert_R33_LOT. UpdateOneDenpyo runs it before
    ''' rebuilding, and DeleteOneDenpyo runs it as the last step.
    ''' </summary>
    Private Function Delete_R33_LOT(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String) As Integer


        Dim RtnCode As Integer = RTN_OK
        Dim SqlStr As New Text.StringBuilder()
        Dim RecCnt As Integer
        Dim ComErr As Com01Def.Com01Err

        Try
            '**************************************************
            '初期処理
            '**************************************************

            PO_ErrMsg = ""

            '**************************************************
            'SQL文の作成
            '**************************************************

            SqlStr.Length = 0
            SqlStr.AppendLine("DELETE FROM R33_LOT ")
            SqlStr.AppendLine("WHERE ")
            ' Matches the 'A' class and DATA_NO that Insert_R33_LOT writes. The affected row count
            ' is not checked, so a slip without a lot row still returns RTN_OK.
            SqlStr.AppendLine("DEN_BNR_CD = 'A' AND ")
            SqlStr.AppendLine("DATA_NO = " & PI_DataNo & " AND ")
            SqlStr.AppendLine("KAISYA_CD = '" & PI_KaisyaCd & "' ")


            ComErr = m_Com01.RunSql(SqlStr.ToString(), RecCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= (vbNewLine &
                              "(Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])")
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Ok Then
                '成功
            Else
                PO_ErrMsg = "倉(Lot管理ﾃｰﾌﾞﾙの削除に失敗しました。"
                PO_ErrMsg &= (vbNewLine &
                              "((Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])")
                Exit Try
            End If


            '**************************************************
            '終了処理
            '**************************************************

            RtnCode = RTN_OK
            GoTo TaiHi_RtnCode
        Catch ex As Exception
            '**************************************************
            'エラー時の処理
            '**************************************************

            Dim err_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        err_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        err_st.GetMethod.Name
            Exit Try
        Finally
            '**************************************************
            '後始末処理
            '**************************************************

        End Try

        '======================
        '異常終了
        '======================
        Return RTN_NG

TaiHi_RtnCode:
        '======================
        '正常・警告・エラー終了
        '======================
        Return RtnCode
    End Function

#End Region

End Class
