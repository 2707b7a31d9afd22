' Declares the private value types, enums and delegates this form uses to hold its working state:
' record keys and memo for the target data, the date bases for tax calculation, defaults for the
' search screens, background save and program-launch results, and the column layout of the expense
' detail grid. Most structures carry an Initialize routine that sets every field to an empty
' string, zero, Nothing or a sentinel value, so callers reset a structure by calling it rather
' than relying on default values. The enums give names to the screen modes, the background task
' kinds and their results. typKengen has no Initialize, so its four permission flags keep the
' Boolean default of False until assigned.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    Partial Private Structure typTarget


        ''' <summary>
        ''' Resets both linked record numbers and DATA_NO to zero, empties the memo and sets the
        ''' flag to the Kake member of FKDef.genmGenKakeFl, whatever the structure held before.
        ''' </summary>
        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.MEMO = ""
            Me.SIR_DATA_NO = 0
            Me.URI_DATA_NO = 0
        End Sub

    End Structure


    ''' <summary>
    ''' 経費データ行中の日付情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typKjnDate
        ''' <summary>起動時点でのシステム日付</summary>
        Dim StartUpSysYmd As String
        '修正4.0 2015/10/28 start
        ''' <summary>起動時点での消費税の計算準処理年月日</summary>
        Dim TaxKjnYmd As String
        '修正4.0 2015/10/28 end

        Dim DefaultDenYmd As String

        ''' <summary>
        ''' Only TaxKjnYmd and DefaultDenYmd are cleared; StartUpSysYmd is left as it was, so a
        ''' system date captured at start-up survives a reset.
        ''' </summary>
        Public Sub Initialize()
            TaxKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 計算条件に変更があったかどうかの情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typPreVal
        '修正4.0 2015/10/28 start
        Dim TaxKjnYmd As String
        '修正4.0 2015/10/28 end
        Public Sub Initialize()
            TaxKjnYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 直送品検索画面の初期化条件情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typChokusoKnskInitJoken
        Dim JigyouCd As String
        Dim SirskCd As String

        Public Sub Initialize()
            Me.JigyouCd = ""
            Me.SirskCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 品名検索画面の初期化条件情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typHinKnskInitJoken
        Dim JigyouCd As String
        Dim SirskCd As String

        Public Sub Initialize()
            Me.JigyouCd = ""
            Me.SirskCd = ""
        End Sub
    End Structure


    ''' <summary>
    ''' バックグラウンド更新情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType '更新タイプ
        Dim MntYmd As String     '取消時のデータ削除用の処理年月
        Dim Result As bgKousinResult '処理結果
        Dim ErrMsg As String         'エラーメッセージ
        Dim SaiWrnMsg As String      '再計算完了後に出す可能性のある警告メッセージ
        Dim DenNoMsg As String       '伝票番号採番完了後に出す可能性のある警告メッセージ
        Dim FocusRow As Integer      '保存後にフォーカスを置きたい行。保存時は常に-1(フォーカス移動しない)
        Dim FocusCol As Integer      '保存後にフォーカスを置きたい列。保存時は常に-1(フォーカス移動しない)
        Dim FocusCtl As Control      '保存後にフォーカスを置きたいコントロール

        ''' <summary>
        ''' Result starts at Err, so a background update that never writes its result reads as
        ''' failed; FocusRow and FocusCol start at -1, which the field comments define as no focus
        ''' move, and FocusCtl starts as Nothing.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKousinType.Empty
            Me.MntYmd = ""
            Me.Result = bgKousinResult.Err
            Me.ErrMsg = ""
            Me.SaiWrnMsg = ""
            Me.DenNoMsg = ""
            Me.FocusRow = -1
            Me.FocusCol = -1
            Me.FocusCtl = Nothing
        End Sub
    End Structure

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim TargetPgNm As String    '2012/07/18 Add
        Dim TargetExeNm As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' IsEntryOk and IsKickOk both start False, so a launch counts as registered or started
        ''' only after the code sets these flags explicitly.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TargetPgId = ""
            Me.TargetPgNm = ""      '2012/07/18 Add
            Me.TargetExeNm = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure

    Private Structure typSireMeisaiHaifuKin
        Dim SireMeiSeq As Integer
        Dim HaifuKin_Kanzei As Decimal
        Dim HaifuKin_Keihi As Decimal
        Dim HaifuKin_Sonota As Decimal

        ''' <summary>
        ''' Clears the detail sequence number and all three allocated amounts to zero, so a reused
        ''' entry carries no amounts from a previous row.
        ''' </summary>
        Public Sub Initialize()
            Me.SireMeiSeq = 0
            Me.HaifuKin_Kanzei = 0
            Me.HaifuKin_Keihi = 0
            Me.HaifuKin_Sonota = 0
        End Sub
    End Structure


    ''' <summary>
    ''' 画面モード識別
    ''' </summary>
    ''' <remarks>
    ''' InitErr = 0
    ''' Add_1   = 1
    ''' Edit_1  = 2
    ''' Delete_1= 3
    ''' Add_2   = 4
    ''' Edit_2  = 5
    ''' Delete_2= 6
    ''' </remarks>
    Private Enum MyMode
        InitErr = 0
        Add_1 = 1
        Edit_1 = 2
        Delete_1 = 3
        Add_2 = 4
        Edit_2 = 5
        Delete_2 = 6
    End Enum


    Private Enum bgKousinType
        Empty = 0
        DataInsert = 1
        DataUpdate = 2
        DataDelete = 3
    End Enum

    Private Enum bgKousinResult
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum

    Private Enum bgKickType
        Empty = 0
        Sokuden = 1
        Mst_NoWait = 2
    End Enum

    Private Enum bgKickResult
        Ok = 0
        Err = 1
    End Enum

    Private Enum enmSokudenType
        None = 0
        NyuLst = 1
    End Enum

    ''' <summary> 経費明細部列インデックス</summary>
    Private Enum fldId
        ''' <summary>
        ''' Members after DENKU_RM take consecutive values, so the columns run from DENKU_RM at 0 to
        ''' SUR at 12 and Count_Dsp at 13; inserting a member shifts every later column index.
        ''' </summary>
        DENKU_RM = 0    '伝区
        HIN_CD          '品コード
        HIN_NM1         '品名
        KIKAKU          '規格
        KIN             '金額
        HAIFU_KIN_KANZEI '配賦_関税
        HAIFU_KIN_SYOKEIHI  '配賦_消費税
        HAIFU_KIN_SONOTA    '配賦_その他
        HAIFU_KIN_GOKEI '配賦_合計
        LOT_NO          'ロットNo
        LOT_RENBAN      'ロット連番
        JUR             '受払
        SUR             '数量
        Count_Dsp       '表示用カウント

        ''' <summary>
        ''' MEI_SEQ is given Count_Dsp's value 13, so it is the first column after the 13 displayed
        ''' ones (0 to 12); BdLstIdx follows at 14 and Count_All at 15, which equals the total
        ''' column count 0 to 14.
        ''' </summary>
        MEI_SEQ = Count_Dsp '明細連番
        BdLstIdx        ''ボディリストのインデックス（ボディリストに格納される前はひモード識別を格納）
        Count_All       '全カウント
    End Enum

    '修正2.0 FKFW 2014.10 start 権限対応
    Private Structure typKengen
        '照会権
        Dim Syokai As Boolean
        '追加権
        Dim Add As Boolean
        '編集権
        Dim Edit As Boolean
        '削除権
        Dim Delete As Boolean
    End Structure
    '修正2.0 FKFW 2014.10 end 権限対応

#Region "イベント&デリゲード宣言"


    ''' <summary>
    ''' Both delegates take sender ByRef, so a handler can replace the object reference the caller
    ''' passed in.
    ''' </summary>
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

#End Region

End Class
