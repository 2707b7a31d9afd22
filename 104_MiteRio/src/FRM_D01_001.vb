' Declares part of the estimate-entry form, which derives from FRM_COM01_001: its extra labels and
' input controls, its fixed constants and the module-level state that the rest of the class works
' on. The constants set the screen title and the class name used in error messages, plus four
' default codes. They also pair program ids with executable names and give the style names for
' cells of the detail sheet. The fields keep several things through processing: the header values
' before and after editing, lookup lists for detail input, per-list permission levels, numbering
' information and background task information. Sleep is the only method with a body here.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events. Replacing a
    ''' control instance rebinds those handlers to the new object.
    ''' </summary>
    Friend WithEvents Label2 As Label
    Friend WithEvents btnVessel As System.Windows.Forms.Button
    Friend WithEvents lblTuka_Title As Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents cboVesselNameTitle As Ctl_GcColorCombo
    Friend WithEvents lblRate_Tani As Label
    Friend WithEvents cboTuka As Ctl_GcColorCombo
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents lblRate_Title As Label
    Friend WithEvents lblGokeiGaika As Label
    Friend WithEvents lblGokeiGaika_Title As Label
    Friend WithEvents txtAdr3 As Ctl_GcColorText
    Friend WithEvents txtNounyuGotantou As Ctl_GcColorText
    Friend WithEvents txtAdr4 As Ctl_GcColorText
    Friend WithEvents lblNounyuGotantou_Title As Label
    Friend WithEvents lblNounyuGotantou_Sama As Label

    Private Const C_GAMEN_NAME As String = "見積入力"   '画面表示上でのタイトル
    Private Const C_CLASS_NAME As String = "FRM_D01_001"   'エラーメッセージ用のクラス名
    Private Const RTN_NG_CANCEL As Integer = 100           '在庫ボックス（FK13.ShowSansyo）のキャンセル戻り

    Private Const C_HD_PANEL_HEIGHT As Integer = 21
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

    Private Const C_TANKAFL_NM_SUR As String = "数量"
    Private Const C_TANKAFL_NM_CASE As String = "ケース"
    Private Const C_TANKAFL_NM_JUR As String = "重量"

    ''' <summary>
    ''' An enum member may be a Const because enum values are compile-time integral constants.
    ''' </summary>
    Private Const C_MIT_STATE_DEF As FKDef.genmMitState = FKDef.genmMitState.Mitumori

    ''' <summary>
    ''' These default codes are strings, not numbers, so their leading zeros survive comparison and
    ''' display.
    ''' </summary>
    Private Const C_NOUNYUKIGEN_CD_DEF As String = "001"
    Private Const C_NOUNYUBASYO_CD_DEF As String = "002"
    Private Const C_TORIHIKI_CD_DEF As String = "003"
    Private Const C_YUKOKIGEN_CD_DEF As String = "004"

    '呼び出し画面
    Private Const C_TOKMST_PGID As String = "M32"
    ''' <summary>
    ''' Each PGID constant is paired by name prefix with the executable name that follows it. Keep
    ''' the two in step when either one changes.
    ''' </summary>
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"
    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
    Private Const C_MITLST_PGID As String = "DL01"
    Private Const C_MITLST_EXENAME As String = "FkHb_DL01.exe"
    Private Const C_GAILST_MIT_PGID As String = "DL41"
    Private Const C_GAILST_MIT_EXENAME As String = "FkHb_DL41.exe"

    '見積明細シートのCell Style
    Private Const C_STYLENAME_CHK As String = "styChk"                  'チェックボックス
    ''' <summary>
    ''' These names act only as lookup keys for cell styles. A cell shows the intended formatting
    ''' only when a style is registered under exactly the same string.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                'テキストボックス（左側ツメ）
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"         'テキストボックス（中央揃え）
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     'テキストボックス（右側ツメ）
    Private Const C_STYLENAME_YMD As String = "styYmd"                  '日付
    Private Const C_STYLENAME_KIN As String = "styKin"                  '金額
    Private Const C_STYLENAME_INTEGER As String = "styNum"              '数量
    Private Const C_STYLENAME_SUR As String = "stySur"                  '数量
    Private Const C_STYLENAME_JUR As String = "styJur"                  '重量
    Private Const C_STYLENAME_TANKA As String = "styTanka"              '単価
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"       '外貨単価
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"           '外貨金額 
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"       '原単価
    Private Const C_STYLENAME_GENKA As String = "styGenka"              '原価

    '=== 変数宣言 ============================

    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    ''' <summary>
    ''' This holds a reference to a control, not a copy of it. It stays Nothing until the class
    ''' assigns it.
    ''' </summary>
    Private m_curEditor As Windows.Forms.Control

    Private m_Mode As MyMode                          '処理モード

    '初期処理関係 -------------------------
    Private m_Kengen As typKengen                     '権限
    Private m_GamenKyoka As typGamenKyoka             '画面許可レベル

    Private m_Target As typTarget                     '処理状態　検索中かどうか

    '各マスタの参照許可レベル　保有

    '処理変数宣言
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    Private m_nKyokaKbn_TokMst As Integer     '許可レベル　取引先マスタ
    Private m_nKyokaKbn_HinMst As Integer     '許可レベル　品物マスタ
    Private m_nKyokaKbn_MitLst As Integer 　 '許可レベル　見積一覧
    Private m_nKyokaKbn_GaiLstMit As Integer  '許可レベル　外貨管理一覧（見積明細）

    '明細部のデータ変更関連
    Private m_clsMit As CLS_D01_Mit             'マスタ操作用クラス
    Private m_clsToksk As CLS_M32_Toksk         '取引先マスタ

    '画面項目の値保持
    Private m_MitOld As CLS_D01_Mit.gtypMitHd                      '受注の値保持　変更前の値
    Private m_MitNew As CLS_D01_Mit.gtypMitHd                      '受注の値保持　変更後の値

    Private m_Toksk As CLS_M32_Toksk.gtypToksk            '取引先として入力された値
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk            '請求先
    ''' <summary>
    ''' An array declared without bounds is Nothing until it is assigned. Code must not index it
    ''' before loading.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei        '全消費税を読込む

    '採番情報を処理中ずっと保持
    Private m_Saiban As FK01.typSaiban          '伝票採番情報

    Private m_Tanto As FK02.gtypTanto_Rec       '担当者マスタの値を取得

    'データエントリ用
    Private m_InpMan As FK02.gtypTanto_Rec      '前回入力者
    Private m_DenkuMit() As FK07.gtypFK07Denku  '見積での伝区リスト
    ''' <summary>
    ''' This index points into m_DenkuMit. It is only meaningful while that array is loaded and the
    ''' index lies within its bounds.
    ''' </summary>
    Private m_nInitDenkuIdx As Integer          '「デフォルト」の伝区配列内index
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu   '貨物選択　品種リスト
    Private m_Tani() As FK07.gtypFK07Tani       '貨物選択　単位コードリスト
    Private m_KazeiUri() As FK07.gtypFK07Kazei  '消費税　課税区分リスト
    Private m_Bikou() As FK07.gtypFK07Bikou     '貨物選択　備考リスト
    ''' <summary>
    ''' These three fields hold the item, warehouse selection and supplier records currently chosen
    ''' for detail-row input.
    ''' </summary>
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    ''' <summary>
    ''' This keeps the values from the previous entry, separate from m_InpMan, which holds the
    ''' previous entry person.
    ''' </summary>
    Private m_PreVal As typPreVal               '前回入力時の値

    Private m_BdTotal As typBdTotal             'BODY部の合計を記録

    '即伝に関する
    Private m_nSokudenType As enmSokudenType   '即伝区分

    '参照系バックグラウンド処理（更新系はこの限りではない）
    Private m_BgKousin As typBgKousinInfo        '更新系バックグラウンド処理情報
    Private m_BgKick_WithWait As typBgKickInfo   '終了を待つ参照系バックグラウンドの情報
    Private m_BgKick_NoWait As typBgKickInfo     '終了を待たない参照系バックグラウンドの情報

    '各マスタ検索時などの、操作基準日
    Private m_KjnDate As typKjnDate              '説明　２）を参照

    '品種・単位の内部識別コード補正　バックグラウンドによる処理

    Private m_FK08UriTnkArg As FK08.gtypFK08UriTnkArg      '売上単価計算用　引数
    Private m_FK08SirTnkArg As FK08.gtypFK08SirTnkArg      '仕入単価計算用　引数

    ''' <summary>
    ''' Thread.Sleep blocks whichever thread calls this method. Called on the UI thread, the form
    ''' stops repainting and handling input for the whole delay.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
