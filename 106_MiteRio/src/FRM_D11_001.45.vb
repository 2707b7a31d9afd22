' Declares the constants and record shapes that the rest of this partial form class works with:
' the kinds and outcomes of background update tasks, the screen modes, positions in two combo
' lists, the kinds of background program launches, permission flags, and a per-line input record.
' Background work is described by typBgKickInfo and typBgKousinInfo, which are reset with
' Initialize, filled, and then read back for results and error focus. fldId gives each spreadsheet
' column its index, with the visible columns first and the hidden working columns after them.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "モジュール内定数宣言"
    '更新タスク種別
    Private Enum bgKousinType As Integer
        ''' <summary>
        ''' Empty is 0, so a task-type field left at its default value reads as undefined rather
        ''' than as a real update.
        ''' </summary>
        Empty = 0                   '未定義
        DataInsert = 1
        DataUpdate = 2
        DataUpdate_IkkatuZei = 3
        DataDelete = 4
        DataDelete_IkkatuZei = 5
    End Enum

    '更新タスク結果
    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum

    '画面モード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is 0, so a mode variable that was never assigned reads as an initialization
        ''' failure rather than as any working mode.
        ''' </summary>
        InitErr = 0      '初期化失敗
        Add_1 = 1      '追加（売上一覧）
        Edit_1 = 2      '修正（売上一覧）
        Delete_1 = 3      '削除（売上一覧）
        Add_2 = 4      '追加（売上明細）
        Edit_2 = 5      '修正（売上明細）
        Delete_2 = 6      '削除（売上明細）
    End Enum

    ''' <summary>
    ''' Members run 0 and 1 with no gaps, like the tax combo enum below.
    ''' </summary>
    Private Enum enmCboVesselNameTitleLstIdx
        VesselName = 0     ' "船名"
        TrackingNumber = 1     ' "送り状番号"
    End Enum

    Private Enum enmCboTaxProcFlLstIdx
        SeiqSoto = 0     ' "請求対象外"
        DenSoto = 1     ' "伝票対象外"
        DenUti = 2     ' "伝票内税"
        Nasi = 3     ' "リスト非表示"
    End Enum

    Private Enum enmSokudenType As Integer
        ''' <summary>
        ''' None is 0, so an unassigned value of this type means no slip kind is selected.
        ''' </summary>
        None = 0
        NhnLst = 1
        GaiLstUri = 2
    End Enum

    ''' <summary>
    ''' Both delegates take sender ByRef, so a handler can replace the caller's reference, not only
    ''' read it.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
#End Region

#Region "モジュール内変数宣言"

    ''' <summary>
    ''' Permission flags for the four operations; a new instance has all four False, so nothing is
    ''' permitted until each flag is set.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean             '照会
        Dim Add As Boolean                '追加
        Dim Edit As Boolean               '修正
        Dim Delete As Boolean             '削除
    End Structure

    'バックグラウンドジョブ絡み
    Private Enum bgKickResult As Integer
        ''' <summary>
        ''' Ok is 0, so a result field left at its default reads as success.
        ''' </summary>
        Ok = 0
        Err = 1
    End Enum

    '処理種別
    Private Enum bgKickType As Integer
        Empty = 0                   '未定義
        Sokuden = 1
        Mst_NoWait = 2
    End Enum

    ''' <summary>
    ''' Describes one program launch done in the background; IsEntryOk and IsKickOk record two
    ''' separate stages, queue entry and actual launch, and ErrMsg carries the text when either
    ''' stage fails.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType           '処理種別
        Dim TargetPgId As String             '起動するプログラムID
        Dim TargetPgNm As String             '起動するプログラム名称
        Dim TargetExeNm As String            '実行ファイル名
        Dim ExeFullPath As String            '実行ファイル完全パス
        Dim ExeCmdLine As String             '実行コマンドライン
        Dim IsEntryOk As Boolean             '起動キューに正常に登録できたかどうか
        Dim IsKickOk As Boolean              '実行結果：正常に起動できたか（データは取得できていないことに注意）
        Dim ErrMsg As String                 '実行結果：エラーメッセージ
        ''' <summary>
        ''' Structures cannot declare a parameterless constructor, so this method is the reset
        ''' point; it sets every string field to an empty string instead of Nothing and clears both
        ''' success flags.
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

    'バックグラウンド更新用構造体
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType               '処理種別
        Dim MntYmd As String
        Dim Result As bgKousinResult               '実行結果
        Dim ErrMsg As String                       'エラーメッセージ(ユーザー表示用)
        Dim SaiWrnMsg As String                    '再計算警告メッセージ(ユーザー表示用)
        Dim DenNoMsg As String                     '伝票番号メッセージ(ユーザー表示用)
        Dim FocusRow As Integer                    '結果がErrのときにフォーカスを設定する行
        Dim FocusCol As Integer                    '結果がErrのときにフォーカスを設定する列
        Dim FocusCtl As Control                    '結果がErrのときにフォーカスを設定するコントロール
        Public Sub Initialize()
            TaskType = bgKousinType.Empty         'タスク種別初期化
            MntYmd = ""
            ' Ok is 0 and would be the value of a fresh field, so Result starts as Err here; an
            ' update that never records its outcome is therefore treated as failed.
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            ' -1 marks that no row or column was chosen, since 0 is a valid spreadsheet index.
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize clears both codes to empty strings before they are filled.
    ''' </summary>
    Private Structure typHinKnskInitJoken
        Dim JigyouCd As String
        Dim TokskCd As String
        Public Sub Initialize() '構造体初期化
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 入力構造体
    ''' </summary>
    Private Structure typMeiJLineNoInput
        ''' <summary>
        ''' Input record for one detail line: header keys, the line's own quantities and amounts,
        ''' names looked up from masters, figures from other slips, and item-master settings copied
        ''' in for later checks.
        ''' </summary>
        Dim Hd_JDATA_NO As Integer                    'JDATA_NO

        Dim Hd_JYU_NO As String                       '受注番号

        Dim Hd_CNTER As Integer                       'カウンター管理:明細

        Dim JMEI_SEQ As Integer                       '明細SEQ

        Dim LINE_NO As Integer                        '行番号

        Dim DENKU_CD As String                        '伝区

        Dim SYUKKA_FL As FKDef.genmSyukkaFl           '出荷ﾌﾗｸﾞ

        Dim SOUKO_CD As String                        '倉庫コード
        Dim HIN_CD As String                          '品名コード
        Dim LOT_RENBAN As Integer                     'ロット連番
        Dim LOT_NO As String                          'ロットNo
        Dim SELL_BY_YMD As String                     '賞味期限日

        Dim HIN_NM1 As String                         '品名  'データが設定されない可能性があるため初期化時に空文字設定

        Dim KIKAKU As String                          '規格  'データが設定されない可能性があるため初期化時に空文字設定

        Dim HIN_SYU_CD As String                      '品種コード  'データが設定されない可能性があるため初期化時に空文字設定

        Dim KAZEI_CD As String                        '課税区分  'データが設定されない可能性があるため初期化時に空文字設定

        Dim ZEIRIT As Integer

        Dim G_TANKA_FL As String

        Dim TANKA_FL As String                        '単価FLコード

        Dim IRI_SUR As Decimal
        Dim CASE_SUR As Decimal

        Dim TANI_JUR As Decimal

        Dim SUR As Decimal

        Dim TANI_NM As String '単位名称 'データが設定されない可能性があるため初期化時に空文字設定

        Dim JUR As Decimal                            '重量

        Dim TANKA As Decimal                          '単価

        Dim KIN As Decimal                            '金額

        Dim ZEIOFF As Decimal                         '税抜金額

        Dim ZEI As Decimal                            '税金(伝区の処理後金額計算後の数値）

        Dim IKKATUZEI As Decimal                      '一括外税額（伝区に依存しない一括課税計算時の外税額)

        Dim GENTANKA As Decimal                       '原単価

        Dim GEN_ZEIOFF As Decimal                     '原価税抜金額

        Dim GAI_TANKA As Decimal

        Dim GAI_KIN As Decimal

        Dim BIKOU As String                           '明細備考

        Dim BIKOU2 As String                          '明細備考２

        Dim CHECK_MK As Integer                       'ﾁｪｯｸﾏｰｸ

        Dim DENKU_RM As String                        '[MA_DENKU]->名称

        Dim SOUKO_RM As String                        '[MA_SOUKO]->倉庫名称
        Dim Sou_JIGYOU_CD As String                   '[MA_SOUKO]->事業コード

        Dim HIN_SYU_RM As String                      '[MA_HINSY]->名称
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr        '[MA_HINSY]->品種分類

        Dim KAZEI_RM As String                             '課税区分名称

        Dim SyukkaCnt_Other As Integer                     '出荷件数（他伝票）
        Dim SyukkaSur_Other As Decimal                     '出荷数量（他伝票）
        Dim SyukkaJur_Other As Decimal                     '出荷重量（他伝票）
        Dim SyukkaKin_Other As Decimal                     '出荷金額（他伝票）

        Dim Hin_JIGYOU_CD As String                   '品区ﾏｽﾀ事業コード

        Dim Hin_LOT_FL As FKDef.genmLotFl             '品区ﾏｽﾀ ロットﾌﾗｸﾞ
        Dim Hin_KAZEI_URICD As String                 '品区ﾏｽﾀの売上課税区分コード
        Dim Hin_KAZEI_SIRCD As String                 '品区ﾏｽﾀの仕入課税区分コード
        Dim Hin_HGEN_TNK_NUKI As Decimal              '品区ﾏｽﾀの標準原単価
        Dim Hin_LEAD_TIME As Integer                  '品区ﾏｽﾀのリードタイム
        Dim Hin_TANI_JUR As Decimal                   '品区マスタの単位重量
        Dim Hin_HIRI_SUR As Decimal                   '品区マスタの比入数

        Dim Hin_JUR_TANI_NM As String                 '品区マスタの重量単位名称
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi   '品区マスタの在庫要否
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou       '品区マスタの原価方法

        Dim GenTnk_Standard As Decimal                '商品マスタ原価単価(標準)
        Dim GenTnk_ZaikoTnk As Decimal                '商品マスタ原価単価(在庫)

        Dim Hin_ZAIKO_TNK_NUKI As Decimal             '在庫単価（非課税）
        Dim Hin_ZAIKO_JUR_TNK_NUKI As Decimal         '重量単価（非課税）

        Dim GenTnk_Lot As Decimal

#Region "New"
        ''' <summary>
        ''' Every field gets an explicit start value here, because strings in a structure would
        ''' otherwise be Nothing, and the enum fields are set to named members rather than left at
        ''' 0.
        ''' </summary>
        Public Sub Initialize()
            Hd_JDATA_NO = 0
            Hd_JYU_NO = ""
            ' Hd_CNTER starts at -1 rather than 0, unlike the other numeric keys here, so an unset
            ' counter can be told apart from a counter of 0.
            Hd_CNTER = -1
            JMEI_SEQ = 0

            LINE_NO = 0

            DENKU_CD = ""
            SYUKKA_FL = FKDef.genmSyukkaFl.Mi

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
            ' Both price flags start as "P"; Initialize assigns no other value to them.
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

            GAI_TANKA = 0
            GAI_KIN = 0

            BIKOU = ""
            BIKOU2 = ""

            CHECK_MK = 0

            DENKU_RM = ""

            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""

            HIN_SYU_RM = ""
            ' HIN_SYU_BNR is set with the literal 0 rather than a named member, so it holds
            ' whichever member of FKDef.genmHinSyuBnr has the value 0.
            HIN_SYU_BNR = 0

            KAZEI_RM = ""

            SyukkaCnt_Other = 0
            SyukkaSur_Other = 0
            SyukkaJur_Other = 0
            SyukkaKin_Other = 0

            Hin_JIGYOU_CD = ""
            ' The item-master fields start from named members: normal lot handling, no stock
            ' needed, and standard costing.
            Hin_LOT_FL = FKDef.genmLotFl.Normal
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_LEAD_TIME = 0
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0

            Hin_JUR_TANI_NM = ""
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed     '在庫要否区分
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost

            GenTnk_Standard = 0
            GenTnk_ZaikoTnk = 0

            Hin_ZAIKO_TNK_NUKI = 0
            Hin_ZAIKO_JUR_TNK_NUKI = 0

            ' GenTnk_Lot, like the other cost prices, starts at 0 until a value is loaded.
            GenTnk_Lot = 0
        End Sub
#End Region

    End Structure
#End Region

#Region "スプレッド列定数"

    ''' <summary>
    ''' Column indexes of the detail spreadsheet; members from DelChk to HAIFU_KIN run 0 to 32 and
    ''' are the visible columns, so Count_Dsp comes out as 33, the number of visible columns.
    ''' </summary>
    Private Enum fldId
        DelChk = 0
        JYU_NO
        JLINE_NO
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
        GEN_ZEIOFF_MOTO
        TANKA
        KIN
        BIKOU
        BIKOU2
        UGSF_FL
        CHECK_MK
        KAZEI_RM
        GEN_ZEIOFF_Haifugo
        HAIFU_KIN
        Count_Dsp '表示列数
        ''' <summary>
        ''' HIN_SYU_CD is pinned to 33, the same value as Count_Dsp, so the hidden columns start
        ''' right after the last visible one; adding a visible column above means raising this
        ''' number too.
        ''' </summary>
        HIN_SYU_CD = 33
        HIN_SYU_BNR
        JDATA_NO
        JCNTER
        JMEI_SEQ
        MEI_SEQ
        DENKU_CD
        Sou_JIGYOU_CD
        KAZEI_CD
        ZEIRIT
        ZEIRIT_KBN
        ZEIOFF
        ZEI
        SYUKKA_FL
        SyukkaCnt_Other
        SyukkaSur_Other
        SyukkaJur_Other
        SyukkaKin_Other

        ''' <summary>
        ''' JyuSur, JyuJur and JyuKin sit at 51 to 53, after the four figures from other slips.
        ''' </summary>
        JyuSur
        JyuJur
        JyuKin

        Hin_JIGYOU_CD
        Hin_LOT_FL      'ロット管理区分

        Hin_TANI_JUR
        Hin_HIRI_SUR
        Hin_ZAIKO_YOUHI
        Hin_GENKA_HOU

        GenTnk_Standard
        GenTnk_ZaikoTnk
        GenTnk_Lot
        LOT_IN_YMD
        ''' <summary>
        ''' Count_All works out to 64, the total column count, since the 31 hidden members run from
        ''' 33 to 63.
        ''' </summary>
        Count_All
    End Enum

#End Region

End Class
