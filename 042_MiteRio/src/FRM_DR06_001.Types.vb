' Defines the private data shapes for FRM_DR06_001, a partial class inheriting FRM_COM01_001.
' typHd carries the header values plus a Bd list of typBd detail rows, and fldId gives each detail
' column a zero-based index. MyMode, bgKickResult and bgKickType are small enums whose zero
' members are also their default values. typBgKickInfo groups a task type, a target id, an
' executable path and command line, an index, two flags and a message, and its Initialize must run
' first to give those fields their intended starting values. All three structures are value types,
' so assigning one copies its fields.
Imports FarPoint.Win

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' バックグラウンド：起動情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typBgKickInfo
        ''' <summary>
        ''' Empty is the only member of bgKickType and its zero value, so a freshly declared
        ''' structure already reads as unset even before Initialize runs.
        ''' </summary>
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        ''' <summary>
        ''' Initialize sets -1 here, whereas a structure declared without calling Initialize holds
        ''' 0, which cannot be told apart from the first index.
        ''' </summary>
        Public DoujiHtuIdx As Integer
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' Resets every field, turning strings into empty text rather than Nothing; call it on new
        ''' or reused instances, because a VB Structure cannot declare a parameterless constructor
        ''' to do this.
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

    ''' <summary>
    ''' Because sender is ByRef, a handler can replace the caller's variable itself, not only change
    ''' the object that variable refers to.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

#Region "列挙値定義"
    ''' <summary>
    ''' 動作モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr holds 0, so a MyMode variable that was never assigned reads as InitErr.
        ''' </summary>
        InitErr = 0         'イニシャル失敗
        KeyInp = 1          '入力中
        RirekiDsp = 2       '履歴一覧表示中
        QuickDsp = 3        'クイックマスタ表示中
    End Enum

    ''' <summary>
    ''' バックグラウンド処理結果
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKickResult
        ''' <summary>
        ''' Ok is 0, so an unassigned bgKickResult reads as success; failure paths have to set Err
        ''' explicitly.
        ''' </summary>
        Ok = 0              '正常
        Err = 1             'エラー

    End Enum

    ''' <summary>
    ''' バックグラウンド：起動処理タイプ
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKickType

        Empty = 0           '未設定（空）

    End Enum

    ''' <summary>
    ''' 明細行列番号
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fldId
        'Variable                    'No    'Column
        DENKU_RM                    '01    A 伝区
        ''' <summary>
        ''' Members are numbered implicitly from 0, so DENKU_RM is 0 and SYUKKA_RM is 1; up to
        ''' BIKOU2, a column's value is its No comment minus one.
        ''' </summary>
        SYUKKA_RM                   '02    B 出荷区分
        HIN_CD                      '03    C 品コード
        HIN_NM1                     '04    D 品名
        KIKAKU                      '05    E 規格
        SOUKO_CD                    '06    F 倉庫コード
        SOUKO_RM                    '07    G 倉庫名
        LOT_NO                      '08    H ロットNO
        LOT_RENBAN                  '09    I ロット連　
        NOUKI_YMD                   '10    J 納期
        SELL_BY_YMD                 '11    K 有効期限　
        G_TANKA_FL                  '12    L 単価
        TANKA_FL                    '13    M 単価
        IRI_SUR                     '14    N 入数
        CASE_SUR                    '15    O ケース数
        JUR                         '16    P 住内
        SUR                         '17    Q 数量
        JUR_TANI_NM                 '18    R 単位名
        TANI_NM                     '19    S 単位
        GAI_TANKA                   '20    T 税別単価
        GAI_KIN                     '21    U 税別金額
        GENTANKA                    '22    V 原単価
        GEN_ZEIOFF                  '23    W 消費税対象（原単価）
        TANKA                       '24    X 単価
        KIN                         '25    Y 金額
        BIKOU                       '26    Z 備考
        ''' <summary>
        ''' Sits before SIRSK_CD, so BIKOU2 is 26 and SIRSK_CD through KAZEI_RM take 27 to 30;
        ''' inserting or moving a member here renumbers every later column.
        ''' </summary>
        BIKOU2                      '27    Z2 \,SIRSK_CDの後にした
        SIRSK_CD                    '27    AA 仕入先コード
        SIRSK_RM                    '28    AB 仕入先名
        CHECK_MK                    '29    AC ﾁｪｯｸﾏｰｸ
        KAZEI_RM                    '30    AD 課税区分

        ''' <summary>
        ''' Takes the next implicit value, 31, which equals the count of members from DENKU_RM to
        ''' KAZEI_RM.
        ''' </summary>
        Count_Dsp                   '31    Not Visible
        ''' <summary>
        ''' Pinned to 31, the same value as Count_Dsp, so Count_All follows as 32.
        ''' </summary>
        Dummy = 31                  '31    
        Count_All                   '32    

    End Enum

#End Region

    ''' <summary>
    ''' 明細データ
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typBd
        ''' <summary>
        ''' One detail row; indexing a List(Of typBd) returns a copy, so editing a row means reading
        ''' it out, changing the copy and assigning it back by index.
        ''' </summary>
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public SYUKKA_FL As FKDef.genmSyukkaFl
        Public SYUKKA_FL_NM As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public LOT_NO As String
        Public LOT_RENBAN As Integer
        Public NOUKI_YMD As String
        Public SELL_BY_YMD As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public JUR_TANI_NM As String
        Public SUR As Decimal
        Public HIN_SYU_CD As String
        Public HIN_SYU_RM As String
        Public TANI_NM As String
        Public G_TANKA_FL As String
        Public TANKA_FL As String
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public GENTANKA As Decimal
        Public TANKA As Decimal
        Public GEN_ZEIOFF As Decimal
        Public KIN As Decimal
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public JUR As Decimal
        Public SIRSK_CD As String
        Public SIRSK_RM As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public CHECK_MK As Integer
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
    End Structure

    ''' <summary>
    ''' ヘッダデータ
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typHd
        Public KAISYA_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public TIKU_CD As String
        Public TIKU_NM As String
        Public TOKSK_TNO As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public TAN_RM As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public NOUNYU_GOTANTOU As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public VESSEL_NAME_TITLE As String
        Public VESSEL_NAME As String
        Public MEMO As String
        Public FILE_PATH As String
        Public DENHA_FL As Integer
        Public IMPORT_FL As Integer
        Public LOG_FL As FKDef.genmLogKbn
        Public MNT_PG_ID As String
        Public MNT_PC_NM As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        Public CNTER As Integer
        Public ZEIOFF_Sum As Decimal
        Public ZEI_Sum As Decimal
        Public IKKATUZEI_Sum As Decimal
        Public ZEI_Denpyo As Decimal
        Public KIN_Sum As Decimal
        Public GENKA_Sum As Decimal
        Public NEBIKI_Sum As Decimal
        Public ArariGak As Decimal
        Public ArariRit As Integer
        Public GokeiKin As Decimal
        Public Gaika_Sum As Decimal
        ''' <summary>
        ''' List is a reference type that stays Nothing until it is created, and copying a typHd
        ''' shares this same list rather than duplicating its rows.
        ''' </summary>
        Public Bd As List(Of typBd)
    End Structure

End Class
