' Declares the private types shared by the rest of the partial FRM_D01_001 form (derived from
' FRM_COM01_001). fldId gives FarPoint Spread column positions, MyMode and enmSokudenType select
' the screen behaviour, and the two Bg structures carry the settings and outcome of a background
' update or a program launch. Each structure has an Initialize method that puts it into a known
' "nothing done yet" state before use.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Four independent flags; a new instance starts with every flag False.
    ''' </summary>
    Private Structure typKengen
        Public Syokai As Boolean
        Public Add As Boolean
        Public Edit As Boolean
        Public Delete As Boolean
    End Structure

#Region "フィールドID定数／列挙"
    ''' <summary>
    ''' Column positions start at 0 with DelChk, so the displayed columns run 0 to 28 and Count_Dsp
    ''' equals 29, which is the number of those columns.
    ''' </summary>
    Private Enum fldId

        'hidden列
        DelChk = 0

        'DB構造定義にある列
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

        'DB構造定義にない列
        Count_Dsp

        'データ参照する可能性のある列
        ''伝票明細テーブルの列
        HIN_SYU_CD = Count_Dsp
        ''' <summary>
        ''' HIN_SYU_CD restarts at Count_Dsp, so these data columns follow the displayed ones
        ''' directly: HIN_SYU_CD is 29 and HIN_SYU_BNR is 30.
        ''' </summary>
        HIN_SYU_BNR
        MMEI_SEQ
        DENKU_CD
        Sou_JIGYOU_CD
        KAZEI_CD
        ZEIRIT
        ZEIRIT_KBN
        ZEIOFF
        ZEI

        ''商品マスタテーブルの列
        Hin_JIGYOU_CD
        Hin_LOT_FL
        Hin_TANI_JUR
        Hin_HIRI_SUR
        Hin_ZAIKO_YOUHI

        Hin_GENKA_HOU
        Hin_HGEN_TNK_NUKI

        ''[spd]使用可
        GenTnk_Standard
        GenTnk_ZaikoTnk

        ''' <summary>
        ''' Count_All is 48, the displayed and data columns together, so inserting a member anywhere
        ''' above shifts every later index.
        ''' </summary>
        Count_All
    End Enum
#End Region
#Region "列挙 見積区分"
    '見積区分 DBには＋１の値，0スタート
    Private Enum enmSokudenType
        None = 0
        MitLst = 1
        GaiLstMit = 2
    End Enum
#End Region
#Region "列挙 画面モード"
    ''' <summary>
    ''' Modes 1 to 3 and 4 to 6 form two parallel add, edit and delete groups, and 0 marks a failed
    ''' start.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0             ''初期状態(エラー時)

        Add_1 = 1               ''1.見積新規入力
        Edit_1 = 2              ''見積修正入力
        Delete_1 = 3            ''見積削除入力

        Add_2 = 4               ''2.年報見積作成
        Edit_2 = 5              ''2 年報見積修正
        Delete_2 = 6            ''2 年報見積削除
    End Enum
#End Region
#Region "メモフォームで使用する構造体,列挙体定義"
    'メモフォームで使用する構造体,列挙体定義

#Region "データ操作系構造体,列挙体定義"
    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType '種別
        Public MntYmd As String         '処理日付
        Public Result As bgKousinResult '結果 
        Public ErrMsg As String         'エラーメッセージ
        Public SaiWrnMsg As String      '採用価格が見つからない商品がある場合の警告メッセージ
        Public DenNoMsg As String
        Public FocusRow As Integer      'フォーカスセットする行番号
        Public FocusCol As Integer      'フォーカスセットする列番号
        Public FocusCtl As Control      'フォーカスセットするコントロール

        ''' <summary>
        ''' Needed because a structure's default fields are zero, which would read as Result Ok and
        ''' row or column 0. Setting Result to Err and the focus to -1 means an untouched record
        ''' reports failure and no focus target.
        ''' </summary>
        Public Sub Initialize()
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
    Private Enum bgKousinType
        Empty       '処理なし
        DataInsert  '1.新規入力
        DataUpdate  '2.修正入力
        DataDelete  '3.削除入力
    End Enum
    ''' <summary>
    ''' Ok has value 0, which is why the Initialize methods set Result explicitly instead of relying
    ''' on defaults.
    ''' </summary>
    Private Enum bgKousinResult
        Ok          '処理成功
        Warikomi    '割込み処理あり
        Err         '処理失敗
    End Enum

#End Region
#Region "別プロセス起動系構造体,列挙体定義"
    Private Structure typBgKickInfo
        Public TaskType As bgKickType '種別
        Public TargetPgId As String       '起動対象プログラムID
        Public TargetPgNm As String       '起動対象プログラム名
        Public TargetExeNm As String      '起動対象プログアム名（EXEファイル名）
        Public ExeFullPath As String      '起動対象プログラムフルパス（EXEのフルパス）
        Public ExeCmdLine As String    '起動時コマンドライン

        Public IsEntryOk As Boolean    '起動対象プログラム存在チェック（EXE存在チェック）
        Public IsKickOk As Boolean
        Public ErrMsg As String    'コマンドラインエラーMSG

        ''' <summary>
        ''' Clears every field, including both Boolean checks, so a reused record cannot carry a
        ''' previous launch's success or message.
        ''' </summary>
        Public Sub Initialize()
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
    Private Enum bgKickType
        Empty       '処理なし
        Sokuden     '即伝一覧呼出
        Mst_NoWait  '各マスタメンテ呼出　待機なし
    End Enum
    Private Enum bgKickResult
        Ok          '処理成功
        Err         '処理失敗
    End Enum

#End Region
#End Region
#Region "イベント定義／列挙"
    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
    Private Enum enmCboTaxProcFlLstIdx
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum

    Private Enum enmCboVesselNameTitleLstIdx
        VesselName = 0
        TrackingNumber = 1
    End Enum

#End Region


End Class
