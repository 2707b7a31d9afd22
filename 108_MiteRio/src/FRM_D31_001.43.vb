Imports MiteRio.Utility

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "データ出力時使用型"
    ''' <summary>
    ''' 更新結果
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKousinResult
        ''' <summary>正常
        ''' </summary>
        Ok
        ''' <summary>割込エラー
        ''' </summary>
        Warikomi
        ''' <summary>エラー
        ''' </summary>
        Err
    End Enum

    ''' <summary>
    ''' 更新種別
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKousinType
        ''' <summary>ブランク
        ''' </summary>
        Empty
        ''' <summary>データ登録
        ''' </summary>
        DataInsert
        ''' <summary>データ更新
        ''' </summary>
        DataUpdate
        ''' <summary>データ更新（一括計算時消費税更新対応）
        ''' </summary>
        DataUpdate_IkkatuZei
        ''' <summary>データ削除
        ''' </summary>
        DataDelete
        ''' <summary>データ削除（一括計算時消費税更新対応）
        ''' </summary>
        DataDelete_IkkatuZei
    End Enum

    ''' <summary>
    ''' sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)


#End Region

#Region "起動情報用型"
    ''' <summary>
    ''' プログラム起動結果
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKickResult
        ''' <summary>
        ''' Ok is 0, so an unassigned result reads as Ok.
        ''' </summary>
        Ok
        Err
    End Enum

    ''' <summary>
    ''' プログラム起動種類
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum bgKickType
        ''' <summary>
        ''' ブランク
        ''' </summary>
        ''' <remarks></remarks>
        Empty

        ''' <summary>
        ''' 速報（売上-納品登録-速報登録）
        ''' </summary>
        ''' <remarks></remarks>
        Sokuden

        ''' <summary>
        ''' マスタ登録（待ち無し）
        ''' </summary>
        ''' <remarks></remarks>
        Mst_NoWait
    End Enum

    ''' <summary>
    ''' プログラム起動情報
    ''' </summary>
    ''' <remarks></remarks>
    Partial Private Structure typBgKickInfo


        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Strings in a new structure are Nothing; this sets them to empty and clears both
            ' result flags so one value can be reused for another launch.
            Me.TaskType = bgKickType.Empty
            Me.TargetPgId = ""
            Me.TargetPgNm = ""
            Me.TargetExeNm = ""

            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""

            Me.IsEntryOk = False

            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub

    End Structure
#End Region

#Region "メンバー定数定義"
    ''' <summary>
    ''' 出力タイミング
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmSokudenType
        ''' <summary>
        ''' None is 0 and so is the value of an unset field.
        ''' </summary>
        None

        NyuLst
    End Enum

    ''' <summary>
    ''' 消費税処理区分コンボインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCboTaxProcFlLstIdx
        ''' <summary>
        ''' These values are the item positions in the tax-processing combo list and must follow its
        ''' item order.
        ''' </summary>
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3

    End Enum
#End Region

#Region "状態値宣言"

    ''' <summary>
    ''' 処理モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is 0, so an unassigned MyMode value reads as InitErr.
        ''' </summary>
        InitErr

        ''' <summary>
        ''' 追加モード（最初の1件目）
        ''' </summary>
        Add_1

        ''' <summary>
        ''' 修正モード（更新1件）
        ''' </summary>
        Edit_1

        ''' <summary>
        ''' 削除モード（削除1件）
        ''' </summary>
        Delete_1

        ''' <summary>
        ''' 追加モード（2件目以降）
        ''' </summary>
        Add_2

        ''' <summary>
        ''' 修正モード（更新2件以降）
        ''' </summary>
        Edit_2

        ''' <summary>
        ''' 削除モード（削除2件以降）
        ''' </summary>
        Delete_2

        ''' <summary>
        ''' 簡易更新モード（自動遷移）
        ''' </summary>
        QuickEditWithAutoUnload

        ''' <summary>
        ''' 簡易削除モード（自動遷移）
        ''' </summary>
        QuickDeleteWithAutoUnload


    End Enum

    Private Structure typKengen
        ''' <summary>初期表示</summary>
        Public Syokai As Boolean
        ''' <summary>追加</summary>
        Public Add As Boolean
        ''' <summary>修正</summary>
        Public Edit As Boolean
        ''' <summary>削除</summary>
        Public Delete As Boolean
    End Structure

#End Region

#Region "コントロール定数・変数定義"
    ''' <summary>
    ''' GridID(表示用）
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fldId

        ''' <summary>
        ''' Each member's value is its grid column index, starting with DelChk at 0, so the order
        ''' here is the column order.
        ''' </summary>
        DelChk

        HTU_NO
        HLINE_NO

        DENKU_RM
        HIN_CD
        HIN_NM1

        KIKAKU

        SOUKO_CD
        SOUKO_RM

        LOT_NO
        LOT_RENBAN
        SELL_BY_YMD

        G_TANKA_FL
        IRI_SUR
        CASE_SUR
        SUR
        JUR
        JUR_TANI_NM
        TANI_NM
        GAI_TANKA
        GAI_KIN
        HAIFU_TANKA
        TANKA
        KIN

        BIKOU
        BIKOU2

        JYU_NO
        JLINE_NO
        CHECK_MK

        KAZEI_RM
        HAIFUGO_KIN
        HAIFU_KIN

        ''' <summary>
        ''' Count_Dsp marks the end of the visible columns, and MEI_SEQ reuses its value, so the
        ''' hidden columns start right after it. Adding a visible column shifts every hidden column
        ''' index.
        ''' </summary>
        Count_Dsp   '数量算定用

        '非表示フィールドここから
        MEI_SEQ = Count_Dsp
        HDATA_NO
        HCNTER
        HMEI_SEQ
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
        Hin_JIGYOU_CD
        Hin_SYOKEIHI_FL
        Hin_LOT_FL
        Hin_TANI_JUR
        Hin_HIRI_SUR
        Hin_ZAIKO_YOUHI

        LotUriCnt
        LotNskCnt
        LotPrdCnt

        LOT_IN_YMD

        NYUUKA_FL           '入荷"1"＝入荷登録、"2"=移送受入、"3"=在庫調整入力

        NyuukaCnt_Other
        NyuukaSur_Other
        NyuukaJur_Other
        NyuukaKin_Other
        HMeiNoukiYmd

        HtuSur
        HtuJur
        HtuKin

        ''' <summary>
        ''' Count_All equals the total column count, visible plus hidden, so it must stay last.
        ''' </summary>
        Count_All

    End Enum
#End Region

End Class
