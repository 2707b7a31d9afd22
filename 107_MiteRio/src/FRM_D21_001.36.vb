' Declares the local types of a partial form class derived from MiteRio.FRM_COM01_001: two
' callback delegates, enums for screen mode, background task kinds and results, and grid field
' ids, plus value structures for targets, dates, totals, permissions and background task state. No
' logic runs here. Most structures carry an Initialize method that sets their defaults. Because
' they are value types, callers must invoke it, since a fresh instance otherwise holds False, zero
' and Nothing.
Imports FarPoint.Win
Imports System.Drawing

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Sender is passed ByRef, so a handler can replace the object reference held by the caller,
    ''' not just read it.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

#Region "ローカル定数宣言"

    ''' <summary>
    ''' Values run from InitErr = 0 to JyuDoujiHtu = 9 in declaration order, so inserting a member
    ''' renumbers every later mode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0       '初期表示エラー
        Add_1             '発注データ入力(一括入力)モード
        Edit_1            '発注データ入力(一括入力)モード
        Delete_1          '発注データ入力(一括入力)モード
        Add_2             '発注データ入力(一括入力)モード
        Edit_2            '発注データ入力(一括入力)モード
        Delete_2          '発注データ入力(一括入力)モード
        QuickEditWithAutoUnload        ' 編集モード(呼出プログラムから直接モードを指定された場合に使用。入力後は自動終了する)
        QuickDeleteWithAutoUnload      ' 削除モード(呼出プログラムから直接モードを指定された場合に使用。入力後は自動終了する)
        JyuDoujiHtu       ' 【2重化】呼び元プログラムRENで同時表示された発注データの発注(R11_001_001)
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        Sokuden
        Mst_NoWait
    End Enum

    ''' <summary>
    ''' Ok is 0, Warikomi 1 and Err 2, so Err here does not share its number with bgKickResult.Err,
    ''' which is 1.
    ''' </summary>
    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi
        Err
    End Enum

    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert
        DataUpdate
        DataUpdate_IkkatuZei
        DataDelete
        DataDelete_IkkatuZei
        DataInsert_JyuDoujiHtu
    End Enum

    Private Enum enmSokudenType
        None
        ChuLst
        GaiLstHtu
    End Enum

    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto
        DenSoto
        DenUti
        Nasi
    End Enum

    ''' <summary>
    ''' DelChk through KAZEI_RM take 0 to 25, which makes Count_Dsp 26, the number of held fields.
    ''' </summary>
    Private Enum fldId
        DelChk
        ' 保持しておく項目名(Idが必要な項目)
        DENKU_RM
        NYUUKA_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        NOUKI_YMD
        SOUKO_CD
        SOUKO_RM
        G_TANKA_FL
        IRI_SUR
        CASE_SUR
        SUR
        JUR
        JUR_TANI_NM
        TANI_NM
        GAI_TANKA
        GAI_KIN
        TANKA
        KIN
        BIKOU
        BIKOU2
        JYU_NO
        JLINE_NO
        CHECK_MK
        KAZEI_RM

        Count_Dsp

        ' 保持しておかないが参照する項目名
        HMEI_SEQ = Count_Dsp
        JDATA_NO
        JMEI_SEQ
        DENKU_CD
        Sou_JIGYOU_CD
        KAZEI_CD
        ZEIRIT
        ZEIOFF
        ZEI
        HIN_SYU_CD
        HIN_SYU_BNR
        Hin_SYOKEIHI_FL
        Hin_TANI_JUR
        Hin_HIRI_SUR
        Hin_ZAIKO_YOUHI
        Hin_JIGYOU_CD
        NYUUKA_FL
        NyuukaCnt
        DOUJIHTU_JDATA_NO
        DOUJIHTU_JMEI_SEQ         ' 2重化したグリッドの左側の行に紐付く右側の行の2重化元となった受注枝番号

        Count_All
    End Enum

#End Region

#Region "ローカル構造体宣言"

    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim RowAdd As Boolean
        Dim RowDel As Boolean
        Dim RowMov As Boolean
        Dim DbKousin As Boolean
        ''' <summary>
        ''' A default instance has all five flags False; this sets them all True, so every
        ''' permission starts open only after it is called.
        ''' </summary>
        Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    Private Structure typNyuukaBySirYmd
        Dim SIR_YMD As String
        Dim SIR_SUR As Decimal
        Dim SIR_JUR As Decimal
        Sub Initialize()
            SIR_YMD = ""
            SIR_SUR = 0
            SIR_JUR = 0
        End Sub
    End Structure
    Private Structure typNyuukaByHMeiSeq
        Dim HMEI_SEQ As Integer
        Dim Nyuuka As List(Of typNyuukaBySirYmd)
        Sub Initialize()
            HMEI_SEQ = 0
            ' The List is a reference inside a value type, so copies of this structure share one
            ' list; Initialize assigns a new list to this copy only, leaving earlier copies on the
            ' old one.
            Nyuuka = New List(Of typNyuukaBySirYmd)
            Nyuuka.Clear()
        End Sub
    End Structure
    Private Structure typBdTotal
        Dim LineCnt As Integer
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim GAI_KIN As Decimal
        Sub Initialize()
            LineCnt = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            GAI_KIN = 0
        End Sub
    End Structure

    ' 処理対象情報
    Private Structure typTarget
        Dim HDATA_NO As Integer
        Dim JDATA_NO As Integer
        Dim GENKAKE_FL As FKDef.genmGenKakeFl     ' 原価管理区分
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl    ' 消費税処理区分
        Dim MEMO As String                        ' メモ
        Dim SHIP_VIA As String                    ' 運送方法
        Dim TUKA_CD As String                     ' 通貨CD
        Dim GAI_TANKA_KETA As Integer             ' 外貨単価小数点位置
        Dim GAI_KIN_KETA As Integer               ' 外貨金額小数点位置
        ''' <summary>
        ''' Defaults are genmGenKakeFl.Kake, genmTaxProcFl.SeiqSoto, currency "JPY" and zero decimal
        ''' places for foreign price and amount.
        ''' </summary>
        Sub Initialize()
            HDATA_NO = 0
            JDATA_NO = 0
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            MEMO = ""
            SHIP_VIA = ""
            TUKA_CD = "JPY"
            GAI_TANKA_KETA = 0
            GAI_KIN_KETA = 0
        End Sub
    End Structure

    '日付情報
    Private Structure typKjnDate
        Dim StartUpSysYmd As String             '起動時システム日付
        Dim TaxKjnYmd As String                 '消費税計算基準日
        Dim RateKjnYmd As String                '為替レート計算基準日
        Dim ZaikoKjnYmd As String               '在庫引当基準日
        Dim DefaultDenYmd As String             '伝票日付の既定値
        ''' <summary>
        ''' Only the four base dates are cleared; StartUpSysYmd keeps whatever it held, which is
        ''' Nothing on a fresh instance.
        ''' </summary>
        Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>伝票間移動前に保持する値(項目編集前の値を保持する必要のある項目)</summary>
    Private Structure typPreVal
        Dim TaxKjnYmd As String
        Dim RateKjnYmd As String
        Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
        End Sub
    End Structure

    Private Structure typChokusoKnskInitJoken
        Dim JigyouCd As String
        Dim SirskCd As String
        Sub Initialize()
            JigyouCd = ""
            SirskCd = ""
        End Sub
    End Structure

    Private Structure typHinKnskInitJoken
        Dim JigyouCd As String
        Dim SirskCd As String
        Sub Initialize()
            JigyouCd = ""
            SirskCd = ""
        End Sub
    End Structure
    ''' <summary>関連処理有無判定エリア</summary>
    Private Structure typKanrenExist
        Dim HtuNyuuka As Boolean        ' 発注入庫が存在するか
        Sub Initialize()
            HtuNyuuka = False
        End Sub
    End Structure

    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim DenNoMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        ''' <summary>
        ''' Result starts as Err, so a task that never assigns it reads as failed. FocusRow and
        ''' FocusCol start at -1 and FocusCtl at Nothing, so no focus target is set until a task
        ''' chooses one.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim TargetPgNm As String
        Dim TargetExeNm As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        ''' <summary>
        ''' IsEntryOk and IsKickOk start False, so both read as not done until a task sets them
        ''' explicitly.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' With no Initialize, every flag defaults to False, so all four rights stay denied until
    ''' assigned.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure

#End Region

End Class
