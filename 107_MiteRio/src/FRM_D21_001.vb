' Partial declaration of a form derived from FRM_COM01_001 that sets out constants and instance
' state for the screen named by C_GAMEN_NAME. The constants form three groups: layout numbers for
' the header panel and spread, program-ID and executable-name pairs for five related screens, and
' spread style names. The fields hold the screen mode, permission records, one view/update flag
' per related screen, data-class instances, an old and a new header record, master lookup arrays,
' background processing state and two private events. None of these fields is initialised here, so
' each starts at its type's default value.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.FpSpread
Imports FarPoint.Win.Spread.InputMap

''' <summary>
''' 発注入力
''' </summary>
''' <remarks></remarks>
Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Blocks the calling thread for the given number of milliseconds through Thread.Sleep, so on
    ''' the UI thread the form neither repaints nor takes input meanwhile. Zero only gives up the
    ''' rest of the time slice, -1 waits without end, and any other negative value throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Int32)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#Region "定数"
    Private Const C_GAMEN_NAME As String = "発注入力"

    Private Const C_HD_PANEL_HEIGHT As Integer = 21
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2
    ''' <summary>
    ''' 消費税必須領域：商品コード
    ''' </summary>
    Private Const C_SIR_DENPYOUZEI_HINMEI As String = "消費税"

    ''' <summary>
    ''' Each program ID here sits on the line before its executable name, and the four pairs that
    ''' follow keep the same layout.
    ''' </summary>
    Private Const C_SIRMST_PGID As String = "M42"     'XLSで使用するため、「FK_」は付けない
    Private Const C_SIRMST_EXENAME As String = "FkHb_M42.exe"

    Private Const C_HINMST_PGID As String = "M52"     'XLSで使用するため、「FK_」は付けない
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"

    Private Const C_CHULST_PGID As String = "DL21"     'XLSで使用するため、「FK_」は付けない
    Private Const C_CHULST_EXENAME As String = "FkHb_DL21.exe"

    Private Const C_GAILST_HTU_PGID As String = "DL46"     'XLSで使用するため、「FK_」は付けない
    Private Const C_GAILST_HTU_EXENAME As String = "FkHb_DL46.exe"

    ''' <summary>
    ''' Unlike the IDs above, this one carries no note about the prefix, yet it also leaves the
    ''' prefix out.
    ''' </summary>
    Private Const C_JYUDSP_PGID As String = "D06S"
    Private Const C_JYUDSP_EXENAME As String = "FkHb_D06S.exe"

    ''' <summary>
    ''' Thirteen style names follow, all distinct strings, so no two styles share a name. Several
    ''' come in suffixed variants, such as styText, styTextMid and styTextRight, or styNum and
    ''' styNum_HideZero.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"


#End Region '定数

#Region "変数"

#Region "スプレッド用"
    ''' <summary>スプレッドに設定する種々の情報</summary>
    ''' <remarks></remarks>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    '** 元々スプレッドにあった列幅 **
    ''' <summary>現在のコントロール（スプレッドをクリックしてもイベントは発生しないので、クリックしたら行＆列＆コントロールをセットしておく）</summary>
    ''' <remarks></remarks>
    Private m_curEditor As System.Windows.Forms.Control
#End Region

    Private m_Mode As MyMode                '自画面の処理モード

    Private m_Kengen As typKengen           'マスタ権限
    Private m_GamenKyoka As typGamenKyoka   '画面許可権
    Private m_Target As typTarget           'キーブレイク項目＝１つ（発注伝票番号）

#Region "排他制御関連"

    ''' <summary>
    ''' The five flags below follow the 0/1 rule given in their own comments. Their suffixes match
    ''' those of the program-ID constants: SirMst with M42, HinMst with M52, JyuDsp with D06S,
    ''' ChuLst with DL21 and GaiLstHtu with DL46. As Integer fields they start at 0, which is the
    ''' view-only value, until something assigns them.
    ''' </summary>
    Private m_nKyokaKbn_SirMst As Integer       '取引先マスタの許可区分  0:閲覧専用／1:更新
    Private m_nKyokaKbn_HinMst As Integer       '品物マスタの許可区分    0:閲覧専用／1:更新
    Private m_nKyokaKbn_JyuDsp As Integer       '受注データ参照の許可区分    0:閲覧専用／1:更新
    Private m_nKyokaKbn_ChuLst As Integer       '発注残一覧の許可区分    0:閲覧専用／1:更新
    Private m_nKyokaKbn_GaiLstHtu As Integer    '発注残一覧(順不同)の許可区分    0:閲覧専用／1:更新

#End Region

#Region "画面構成クラス"
    'ノーマルな入力画面のコレクションクラス ==============================
    Private m_clsJyu As CLS_D06_Jyu     '受注データクラス(参照用)
    Private m_clsHtu As CLS_D21_Htu     '発注伝票クラス
    ''' <summary>
    ''' The fields m_Sirsk and m_Sihsk further down both use this class's gtypSirsk type, so one
    ''' record layout serves both the trading-partner entry and the supplier entry.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk  '取引先マスタクラス
    Private m_clsKaisyu As CLS_M23_Kaisyu '品物担当者マスタクラス

#End Region


#Region "受注/発注伝票データ型"

    ''' <summary>発注伝票データ（明細は含まない）</summary>
    ''' <remarks></remarks>
    Private m_HtuOld, m_HtuNew As CLS_D21_Htu.gtypHtuHd

#End Region


    ''' <summary>
    ''' 現在入力の取引先マスタデータ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk
    ''' <summary>
    ''' 現在入力の仕入先マスタデータ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Sihsk As CLS_M42_Sirsk.gtypSirsk


    '** 税区分 **
    ''' <summary>税区分マスタ</summary>
    ''' <remarks></remarks>
    Private m_KazeiAll As MDL_FK14.gtypFK14Kazei()
    '** 外貨コード **
    '** 採番情報 **
    ''' <summary>採番テーブル関連</summary>
    ''' <remarks></remarks>
    Private m_Saiban As FK01.typSaiban             '採番構造体

    ''''''''''''''''''''''''''''''
    '** 項目別入力データ型   **
    ''''''''''''''''''''''''''''''
    '  ヘッダー関連
    ''' <summary>担当者マスタ</summary>
    ''' <remarks></remarks>
    Private m_Tanto As FK02.gtypTanto_Rec
    ''' <summary>電区(仕入)</summary>
    ''' <remarks></remarks>
    Private m_DenkuHtu As FK07.gtypFK07Denku()
    ''' <summary>デフォルトの電区インデックス(1ベース)</summary>
    ''' <remarks></remarks>
    Private m_nInitDenkuIdx As Integer
    '  ボディー関連
    ''' <summary>品種</summary>
    ''' <remarks></remarks>
    Private m_Hinsyu As FK07.gtypFK07Hinsyu()
    ''' <summary>単位</summary>
    ''' <remarks></remarks>
    Private m_Tani As FK07.gtypFK07Tani()
    ''' <summary>課税区分</summary>
    ''' <remarks></remarks>
    Private m_KazeiSir As FK07.gtypFK07Kazei()
    ''' <summary>備考</summary>
    ''' <remarks></remarks>
    Private m_Bikou As FK07.gtypFK07Bikou()

    '明細入力'====================================================================================
    '  CLIENT項目
    '   省略入力用
    ''' <summary>初期表示CL区分</summary>
    ''' <remarks></remarks>
    Private m_MeisaiInput_JLineNo As FK03JyuMei.gtypFK03JyuMei
    ''' <summary>初期表示品名コード</summary>
    ''' <remarks></remarks>
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    ''' <summary>倉庫</summary>
    ''' <remarks></remarks>
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData

    ''' <summary>変更前商品コード</summary>
    ''' <remarks></remarks>
    Private m_PreVal As typPreVal
    ''' <summary>ボディーの集計値</summary>
    ''' <remarks></remarks>
    Private m_BdTotal As typBdTotal
    ''' <summary>
    ''' 速報版の処理区分
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nSokudenType As enmSokudenType

    ''' <summary>
    ''' 更新・取消背景処理情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BgKousin As typBgKousinInfo

    ''' <summary>
    ''' 背景処理情報（処理中のパネル出および完了時のon/off処理あり） ※DoEvents使用
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BgKick_WithWait As typBgKickInfo
    ''' <summary>
    ''' 背景処理情報（処理中のパネル出およびon/off処理なし） ※完了迄待ちなし且つポートが空いていればOK
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BgKick_NoWait As typBgKickInfo

    ''' <summary>
    ''' 受信日付情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KjnDate As typKjnDate

    ''' <summary>締日チェック用引数</summary>
    ''' <remarks></remarks>
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs


    ''' <summary>
    ''' Because this is held as a field, the argument values stay on the form between calls instead
    ''' of being built afresh inside each call.
    ''' </summary>
    Private m_FK08SirTnkArg As FK08.gtypFK08SirTnkArg       '単価計算関数呼び出し時の引数
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is dimensioned, and indexing it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked

    Private m_KanrenExist As typKanrenExist     '関連データの存在フラグ（折りたたんだ時の制御用）

    ''' <summary>
    ''' バックグラウンドワーカー更新完了イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    ''' <summary>
    ''' バックグラウンドワーカーキック完了イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

End Class
