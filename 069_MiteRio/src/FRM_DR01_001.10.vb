' Declares the private data types this partial form class works with, and adds no behaviour beyond
' one reset method. A header structure holds one record's header fields, its running totals and a
' List of detail-row structures, so a whole record travels as a single value with its rows nested
' inside it. A separate structure carries the settings and outcome of one background process
' launch, with enums for its result and type and a delegate for a follow-up callback. The fldId
' enum numbers the detail grid's fields and ends with counter members that give the number of
' displayed fields and of all fields.
Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001

    '画面動作モード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' The values are set explicitly, so code that stores or compares the mode as an Integer
        ''' keeps working even if members are reordered.
        ''' </summary>
        InitErr = 0         '初期表示エラーモード
        KeyInp = 1          'キー入力モード
        RirekiDsp = 2       '伝票訂正モード
        QuickDsp = 3        'クイック表示モード
    End Enum

    'ヘッダーデータ格納用構造体
    Private Structure typHd
        Dim KAISYA_CD As String             '会社コード
        Dim MDATA_NO As Integer             '見積№
        Dim MIT_NO As String                '見積番号
        Dim DEN_YMD As String               '見積日
        Dim TIKU_CD As String               '地区コード
        Dim TIKU_NM As String               '地区名
        Dim TOKSK_CD As String              '得意先コード
        Dim TOKSK_NM1 As String             '得意先名１
        Dim TOKSK_NM2 As String             '得意先名２
        Dim GOTANTOU As String              '御担当
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl        '消費税課税計算区分（1:伝票単位/2:明細単位)
        Dim TAN_CD As String                '担当者コード
        Dim TAN_RM As String                '担当者略名
        Dim BUKA_CD As String               '部課コード
        Dim JIGYOU_CD As String             '事業所コード
        Dim JIGYOU_RM As String             '事業所略名
        Dim KENMEI As String                '件名
        Dim NOUNYU_CD As String             '納入先コード
        Dim NOUNYU_NM1 As String            '納入先名１
        Dim NOUNYU_NM2 As String            '納入先名２
        Dim POST_NO As String               '郵便番号
        Dim ADR1 As String                  '住所１
        Dim ADR2 As String                  '住所２
        Dim ADR3 As String                  '住所３
        Dim ADR4 As String                  '住所４
        Dim TELNO As String                 '納入先ＴＥＬ
        Dim FAXNO As String                 '納入先ＦＡＸ
        Dim NOUNYU_GOTANTOU As String       '納入先御担当
        Dim MIT_STATE As FKDef.genmMitState '見積ステータス
        Dim JYU_KAKUDO As String            '受注確度
        Dim JYU_RELAY_FL As FKDef.genmJyuRelayFl      '受渡選択区分（0:未選択 1:現品渡 2:輸送中）
        Dim NOUNYUKIGEN_CD As String        '納期コード
        Dim NOUNYUKIGEN_NM As String        '納期名
        Dim NOUNYUBASYO_CD As String        '納入場所コード
        Dim NOUNYUBASYO_NM As String        '納入場所名
        Dim TORIHIKI_CD As String           '取引条件コード
        Dim TORIHIKI_NM As String           '取引条件名
        Dim YUKOKIGEN_CD As String          '有効期限コード
        Dim YUKOKIGEN_NM As String          '有効期限名
        Dim TEKI_CD As String               '摘要コード
        Dim TEKI_NM1 As String              '摘要名１
        Dim TEKI_NM2 As String              '摘要名２
        Dim TUKA_CD As String               '通貨コード
        ''' <summary>
        ''' Decimal keeps exchange-rate arithmetic free of binary floating-point rounding.
        ''' </summary>
        Dim RATE As Decimal                 '対米ドルレート
        Dim SHIP_VIA As String              'SHIP VIA
        Dim VESSEL_NAME_TITLE As String     '船名等タイトル
        Dim VESSEL_NAME As String           '船名等
        Dim MEMO As String                  'メモ
        Dim DEN_FL As Integer               '処理済フラグ
        Dim LOG_FL As FKDef.genmLogKbn      'ログデータフラグ（0:一般伝票 9:ログデータ）
        Dim MNT_PG_ID As String             '端末認証ID（端末ログインID)
        Dim MNT_PC_NM As String             '端末名
        Dim MNT_YMD As String               '端末日付
        Dim INPMAN As String                '入力者コード
        Dim INPMAN_RM As String             '入力者略名
        '合計欄集計
        Dim CNTER As Integer                '合計用カウンター
        ''' <summary>
        ''' These totals are value fields inside a structure, so changing them on a copy of typHd
        ''' does not update the original; the whole structure must be written back.
        ''' </summary>
        Dim ZEIOFF_Sum As Decimal           '対象外額小計
        Dim ZEI_Sum As Decimal              '課税額小計
        ''' <summary>
        ''' This is the header-level counterpart of the IKKATUZEI field on each detail row, and it
        ''' has no note of its own.
        ''' </summary>
        Dim IKKATUZEI_Sum As Decimal
        Dim ZEI_Denpyo As Decimal           '伝票計
        Dim KIN_Sum As Decimal              '金額小計
        Dim GENKA_Sum As Decimal            '原価小計
        Dim NEBIKI_Sum As Decimal           '値引額
        Dim ArariGak As Decimal             '粗利額
        ''' <summary>
        ''' This is held as an Integer while the gross-profit amount is a Decimal, so the rate keeps
        ''' no fractional part.
        ''' </summary>
        Dim ArariRit As Integer             '粗利率
        Dim GokeiKin As Decimal             '合計金額
        Dim Gaika_Sum As Decimal            '外貨集計
        '明細データ
        Dim Bd As List(Of typBd)            'リストの中に構造体
    End Structure

    'kick情報
    Private Structure typBgKickInfo
        ''' <summary>
        ''' bgKickType defines only Empty, so Initialize sets this to the only named value.
        ''' </summary>
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim DoujiHtuIdx As Integer
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' A structure gets no custom parameterless constructor, so a fresh instance has Nothing
        ''' strings and a zero index. Call this first to get empty strings and -1, a value that no
        ''' zero-based index can take.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    'kick結果
    Private Enum bgKickResult As Integer
        ''' <summary>
        ''' Ok is 0 and Err is 1, so a result stored as an Integer reads zero for success.
        ''' </summary>
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
    End Enum

    ''' <summary>
    ''' sender is passed ByRef, so a handler can replace the caller's object reference and not only
    ''' change the object.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    '明細構造体
    Private Structure typBd
        Dim LINE_NO As Integer                                  '行№
        Dim LOSS_FL As FKDef.genmMitLossFl                        'ロスフラグ
        Dim DENKU_CD As String                                  '伝区コード
        Dim DENKU_RM As String                                  '伝区略名
        Dim JYU_SUMI_FL As FKDef.genmJyuSumiFl                    '受注済フラグ
        Dim HIN_CD As String                                    '品名コード
        Dim HIN_NM1 As String                                   '品名名１
        Dim KIKAKU As String                                    '規格
        Dim HIN_SYU_CD As String                                '品種コード
        Dim HIN_SYU_RM As String                                '品種略名
        ''' <summary>
        ''' These two flags are Strings, unlike the enum-typed flags on this row, so their values
        ''' are compared as text.
        ''' </summary>
        Dim G_TANKA_FL As String                                'グロス単価フラグ
        Dim TANKA_FL As String                                  '単価フラグ()
        ''' <summary>
        ''' Quantities, weights, prices and amounts are all Decimal, so the totals summed into typHd
        ''' stay exact in base ten.
        ''' </summary>
        Dim IRI_SUR As Decimal                                      '入数
        Dim CASE_SUR As Decimal                                     'CASE数量
        Dim JUR_TANI_NM As String                               '重量単位名
        Dim SUR As Decimal                                          '数量
        Dim TANI_NM As String                                   '単位名
        Dim JUR As Decimal                                          '重量
        Dim TANKA As Decimal                                        '単価
        Dim KIN As Decimal                                          '金額
        Dim GENTANKA As Decimal                                     '原単価
        Dim GEN_ZEIOFF As Decimal                                   '税抜原価
        Dim GAI_TANKA As Decimal                                    '外貨単価
        Dim GAI_KIN As Decimal                                      '外貨金額
        Dim SOUKO_CD As String                                  '倉庫コード
        Dim SOUKO_RM As String                                  '倉庫略名
        Dim SIRSK_CD As String                                  '仕入先コード
        Dim SIRSK_RM As String                                  '仕入先略名
        Dim BIKOU As String                                     '備考
        Dim BIKOU2 As String                                    '備考
        Dim KAZEI_CD As String                                  '課税区分コード
        Dim KAZEI_RM As String                                  '課税区分略名
        Dim CHECK_MK As Integer                                 '再チェック要不要
        ''' <summary>
        ''' These per-row tax fields have no notes; typHd holds the matching ZEIOFF_Sum, ZEI_Sum and
        ''' IKKATUZEI_Sum totals.
        ''' </summary>
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
    End Structure

    ''' <summary>
    ''' Members take consecutive values from 0, so LOSS_FL is 0 and SOUKO_RM is 27. The enum leaves
    ''' out some typBd fields, such as LINE_NO, DENKU_CD, HIN_SYU_CD and KAZEI_CD, and uses its own
    ''' order, so its values do not line up with typBd's field order.
    ''' </summary>
    Private Enum fldId As Integer
        LOSS_FL
        DENKU_RM
        JYU_SUMI_FL
        HIN_CD
        HIN_NM1
        KIKAKU
        G_TANKA_FL
        TANKA_FL
        IRI_SUR
        CASE_SUR
        SUR
        JUR
        JUR_TANI_NM
        TANI_NM
        GAI_TANKA
        GAI_KIN
        GENTANKA
        GEN_ZEIOFF
        TANKA
        KIN
        BIKOU
        BIKOU2
        CHECK_MK
        KAZEI_RM
        SIRSK_CD
        SIRSK_RM
        SOUKO_CD
        SOUKO_RM

        ''' <summary>
        ''' Count_Dsp follows the last field, so it equals the number of fields above it: 28.
        ''' </summary>
        Count_Dsp
        ''' <summary>
        ''' Dummy reuses 28 so that Count_All becomes 29. Any member added between Dummy and
        ''' Count_All is counted in Count_All but not in Count_Dsp.
        ''' </summary>
        Dummy = Count_Dsp
        Count_All
    End Enum
End Class
