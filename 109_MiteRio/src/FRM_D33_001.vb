' Declares the designer-side half of a partial form class that derives from FRM_COM01_001: its
' WithEvents control fields, screen constants, cached master and transaction state, and two
' private events. Option Explicit On forces every variable in this file to be declared before use.
' Because each control field is WithEvents, Handles clauses elsewhere in the class bind to it by
' name, so renaming a field breaks those handlers. The header records m_SirOld and m_SirNew are
' kept as separate fields, so the state before and after one edit can both be held at the same
' time.
Option Explicit On

Imports System.Data.SqlClient
Imports MiteRio.SQL02

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' spd1 is the spread control and spd1_Main a sheet view within it; both are WithEvents, so
    ''' their names must stay in step with any handlers attached through Handles.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' Two BackgroundWorkers are declared, bgwKick_WithWait and bgwKick_NoWait. By name they pair
    ''' with m_BgKick_WithWait and m_BgKick_NoWait, both of type typBgKickInfo.
    ''' </summary>
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkKeijoFl As Ctl_ColorCheck
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    ''' <summary>
    ''' pnlGenkakeFl is declared together with three Ctl_ColorRadio options and a title label that
    ''' share the GenkakeFl name.
    ''' </summary>
    Friend WithEvents pnlGenkakeFl As Panel
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblGenkakeFl_Title As Label
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSirskNm2 As Ctl_GcColorText
    Friend WithEvents txtSirskNm1 As Ctl_GcColorText
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents btnSaihaifu As Button
    Friend WithEvents lblKeihiGokei_Title As Label
    Friend WithEvents lblKeihiGokei As Label
    Friend WithEvents lblKeihi_Title As Label
    Friend WithEvents lblKanzei_Title As Label
    Friend WithEvents lblZei_Title As Label
    Friend WithEvents txtZei As Ctl_GcColorNum
    Friend WithEvents txtSirDenNo As Ctl_GcColorText
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblHaifuDenNo_Title As Label
    Friend WithEvents lblZeiKbn As Label
    Friend WithEvents lblHaifuGokei_Keihi As Label
    Friend WithEvents lblHaifuGap_Keihi As Label
    Friend WithEvents txtZei2 As Ctl_GcColorNum
    ''' <summary>
    ''' Three tax-kind combos are declared as separate fields, cboKazei, cboKazei2 and cboKazei3,
    ''' beside the two tax amount boxes txtZei and txtZei2.
    ''' </summary>
    Friend WithEvents cboKazei As Ctl_GcColorCombo
    Friend WithEvents cboKazei2 As Ctl_GcColorCombo
    Friend WithEvents cboKazei3 As Ctl_GcColorCombo
    ''' <summary>
    ''' The numbered inputs form fixed sets: seven amount boxes txtKin_1 to txtKin_7, four name
    ''' boxes txtHinNm1_1 to txtHinNm1_4 and two spec boxes txtKikaku_1 and txtKikaku_2. They are
    ''' individual fields, not arrays, so adding a line means declaring a new field.
    ''' </summary>
    Friend WithEvents txtHinNm1_4 As Ctl_GcColorText
    Friend WithEvents txtKin_7 As Ctl_GcColorNum
    Friend WithEvents txtKikaku_2 As Ctl_GcColorText
    Friend WithEvents txtKin_6 As Ctl_GcColorNum
    Friend WithEvents txtHinNm1_3 As Ctl_GcColorText
    Friend WithEvents txtKin_5 As Ctl_GcColorNum
    Friend WithEvents txtKin_4 As Ctl_GcColorNum
    Friend WithEvents txtHinNm1_2 As Ctl_GcColorText
    Friend WithEvents txtKin_3 As Ctl_GcColorNum
    Friend WithEvents txtKikaku_1 As Ctl_GcColorText
    Friend WithEvents txtKin_2 As Ctl_GcColorNum
    Friend WithEvents txtHinNm1_1 As Ctl_GcColorText
    Friend WithEvents txtKin_1 As Ctl_GcColorNum
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblKeihiHIn_Title As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lblKeihiSonota As Label
    Friend WithEvents pnlHaifusaki As Panel
    Friend WithEvents radHaifu_Uri As Ctl_ColorRadio
    Friend WithEvents radHaifu_Sir As Ctl_ColorRadio
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents lblKeihiSyokeihi As Label
    Friend WithEvents lblKeihiKanzei As Label
    Friend WithEvents lblHaifuGokei_Sonota As Label
    Friend WithEvents lblHaifuGap_Sonota As Label

    ''' <summary>
    ''' Sleep, as Win32's, blocks the calling thread for the given number of
    ''' milliseconds. If it is called on the UI thread, the form neither repaints nor takes input
    ''' for that time.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#Region "定数"
    ''' <summary>
    ''' As a Const, this screen-name text is substituted at compile time wherever it is referenced.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "輸出入経費入力"
    ''' <summary>
    ''' This constant is declared without As, so its type is taken from the literal 1 and is
    ''' Integer.
    ''' </summary>
    ' 全角スペース（KeyPress で Space キーとして扱う）
    Private Const C_MARK_ZENKAKU_SPACE As Char = "　"c
    Private Const C_SPD_DANSUU_ONELINE = 1
    Private Const C_SIR_DENPYOUZEI_HINMEI As String = "消費税"        '2019/10/01 軽減税率対応
    ''' <summary>
    ''' Because this is a Const set to False, any If on it is decided at compile time. Changing the
    ''' behaviour needs a new value and a rebuild.
    ''' </summary>
    Private Const C_AUTOSET_CHOKUSOSAKI_HINDOMAX As Boolean = False

    ''' <summary>仕入先マスタのプログラムID</summary>
    Private Const C_SIRMST_PGID As String = "M42"
    ''' <summary>仕入先マスタEXEファイル名</summary>
    Private Const C_SIRMST_EXENAME As String = "FkHb_M42.exe"
    ''' <summary>品名マスタのプログラムID</summary>
    Private Const C_HINMST_PGID As String = "M52"
    ''' <summary>品名マスタEXEファイル名</summary>
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
    ''' <summary>入出力明細テーブルのプログラムID</summary>
    Private Const C_NYULST_PGID As String = "DL31"
    ''' <summary>入出力明細テーブルEXEファイル名</summary>
    Private Const C_NYULST_EXENAME As String = "FkHb_DL31.exe"

#Region "スタイル名"
    ''' <summary>
    ''' Each constant is the text key of a spread style. All eleven values are distinct; two
    ''' constants with the same text would refer to one style.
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
#End Region

#End Region

#Region "変数"
#Region "オブジェクト"
    ''' <summary>
    ''' Dim at class level makes m_SpdInfo Private, the same as the explicitly Private fields below
    ''' it.
    ''' </summary>
    Dim m_SpdInfo As SpdComm2.gtypSpdInfo
#End Region
#Region "スプレッド"
    ''' <summary>
    ''' Typed as the base Control, so it can hold whichever editing control is current without
    ''' naming its concrete class.
    ''' </summary>
    Private m_curEditor As Control
#End Region

#Region "モード"
    ''' <summary>
    ''' m_Mode holds the current MyMode value for the form.
    ''' </summary>
    Private m_Mode As MyMode
#End Region

    ''' <summary>
    ''' m_Kengen, m_GamenKyoka and m_Target are structure-typed state kept for the form's whole
    ''' lifetime.
    ''' </summary>
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka       '*画面の許可状況
    Private m_Target As typTarget       '*操作対象

    '*Ｆ１２（戻る）を押されたときに連続して戻る画面の処理に使う変数類^--------------------------------
    '*元画面のイベントパスのされ方（連続して戻る処理のとき必要）
    '*呼び出された画面起動時点での自動終了処理のされ方（連続して戻る処理のとき必要）
    '*呼び出してくれた画面のハンドル（連続して戻る処理のとき必要）
    '*--------------------------------------------------------------------------------------------------



    ''' <summary>[仕入先マスタ]の許可情報</summary>
    Private m_nKyokaKbn_SirMst As Integer
    ''' <summary>[品名マスタ]の許可情報</summary>
    Private m_nKyokaKbn_HinMst As Integer
    ''' <summary>[入出力明細リスト]の許可情報</summary>
    Private m_nKyokaKbn_NhnLst As Integer


    ''' <summary>仕入オブジェクト</summary>
    Private m_clsSir As CLS_D31_Sir
    ''' <summary>
    ''' Further business objects are declared alongside m_clsSir, each typed by its own CLS_ class.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk
    Private m_clsKaisyu As CLS_M23_Kaisyu
    Private m_clsUri As CLS_D11_Uri
    ''' <summary>更新前の仕入ヘッダー情報</summary>
    Private m_SirOld As CLS_D31_Sir.gtypSirHd
    ''' <summary>更新後の仕入ヘッダー情報</summary>
    Private m_SirNew As CLS_D31_Sir.gtypSirHd
    ''' <summary>取得した仕入先情報</summary>
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk
    ''' <summary>取得した支払先情報</summary>
    Private m_Sihsk As CLS_M42_Sirsk.gtypSirsk
    ''' <summary>更新前のデータ（仕入）</summary>
    Private m_HaifusakiOld As CLS_D31_Sir.gtypSirHd
    ''' <summary>更新前のデータ（売上）</summary>
    Private m_HaifusakiOld_Uri As CLS_D11_Uri.gtypUriHd

    ''' <summary>全税区分情報</summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    ''' <summary>採番情報</summary>
    Private m_Saiban As FK01.typSaiban
    ''' <summary>担当者情報</summary>
    Private m_Tanto As FK02.gtypTanto_Rec
    ''' <summary>全伝区情報</summary>
    Private m_DenkuSirAll() As FK07.gtypFK07Denku
    ''' <summary>伝区情報</summary>
    Private m_Denku() As FK07.gtypFK07Denku
    ''' <summary>仕入消費税区分情報</summary>
    Private m_KazeiSir() As FK07.gtypFK07Kazei

    ''' <summary>変更前の値保持用</summary>
    Private m_PreVal As typPreVal

    ''' <summary>
    ''' Holds a body row (gtypSirBd), unlike m_SirOld and m_SirNew, which hold header records
    ''' (gtypSirHd).
    ''' </summary>
    Private m_TaxLineOldData As CLS_D31_Sir.gtypSirBd

    ''' <summary>
    ''' Holds one value of enmSokudenType.
    ''' </summary>
    Private m_nSokudenType As enmSokudenType

    ''' <summary>
    ''' m_BgKousin is of type typBgKousinInfo and pairs by name with the AfterBgwKousin event. The
    ''' two typBgKickInfo fields pair with AfterBgwKick.
    ''' </summary>
    Private m_BgKousin As typBgKousinInfo
    Private m_BgKick_WithWait As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

    ''' <summary>共通入力に必要な日付情報</summary>
    Private m_KjnDate As typKjnDate

#Region "2019/10/01 軽減税率対応(BEGIN)"
#End Region


#Region "2023/03/16 入力初期値をユーザ単位で指定 (BEGIN) "
#End Region


    ''' <summary>締め処理用情報</summary>
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

    ''' <summary>
    ''' ＜仕入票の場合＞仕入明細の割振金額を一時的に保持するためのワークエリア
    ''' </summary>
    Private m_SirMeiHaifu() As typSireMeisaiHaifuKin

#End Region

#Region "イベント"
    ''' <summary>
    ''' Both events are Private, so only code inside this class can raise them or attach handlers to
    ''' them.
    ''' </summary>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    Private Event AfterBgwKick As AfterBgwKickEventHandler
#End Region

End Class
