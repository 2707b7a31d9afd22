' Declares the shared state of a designer-marked partial form class built on FRM_COM01_001: its
' added controls, constant names for the screen and its spreadsheet styles, and private fields for
' header and detail records, master code arrays, per-screen permission values and background-work
' info. It also declares two public events and a thread-blocking Sleep helper. Every field is
' class-wide, so a method that reads one relies on earlier code having filled it. Only the four
' lists built with New start non-empty objects; every other field starts at the language default
' of Nothing, zero or False.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets methods of this class handle the control's events through Handles clauses;
    ''' this holds for each control field in this block.
    ''' </summary>
    Friend WithEvents cboTuka As Ctl_GcColorCombo
    ''' <summary>
    ''' Friend scope makes the rate box reachable from anywhere in the same assembly, not only from
    ''' this form.
    ''' </summary>
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents lblRate_Title As Label
    Friend WithEvents lblGokeiGaika As Label
    Friend WithEvents lblGokeiGaika_Title As Label
    Friend WithEvents chkSokuden_GaiJyu As Ctl_ColorCheck
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a pool thread; when started from the UI thread, its
    ''' progress and completion events come back on that thread, where the controls above can be
    ''' touched.
    ''' </summary>
    Friend WithEvents bgwKick_NoWait_Gai As ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_11 As Panel
    ''' <summary>
    ''' As a LinkLabel, the file path display can raise LinkClicked instead of only showing text.
    ''' </summary>
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents btnFileClear As Button
    Friend WithEvents btnFileSansyo As Button
    Friend WithEvents lblFilePath_Title As Label
    ''' <summary>
    ''' A plain CheckBox, unlike chkSokuden_GaiJyu, which uses the Ctl_ColorCheck type.
    ''' </summary>
    Friend WithEvents chkDenchoUpload As CheckBox

#Region "定数"
	''' <summary>
	''' Being Const, the screen name is compiled into each place that uses it.
	''' </summary>
	Private Const C_GAMEN_NAME As String = "受注入力"

	''' <summary>画面上の１伝票(2行)を1レコードで管理するための手段</summary>
	Const C_SPD_DANSUU_ONELINE As Integer = 2

	''' <summary>取引単位フラグの再設定の際の表示用品名定義</summary>
	Const C_TANKAFL_NM_SUR As String = "数量"
	''' <summary>
	''' Together with C_TANKAFL_NM_SUR, this forms the set of three display names for the unit flag
	''' values.
	''' </summary>
	Const C_TANKAFL_NM_CASE As String = "ケース"
	Const C_TANKAFL_NM_JUR As String = "重量"

	''' <summary>
	''' Program ID and executable name kept side by side, so a change to one should be checked
	''' against the other.
	''' </summary>
	Const C_MITDSP_PGID As String = "D01S"
	Const C_MITSP_EXENAME As String = "FkHb_D01S.exe"

	''' <summary>
	''' Each style-name value in this group is distinct, so styles stored under these names do not
	''' overwrite one another.
	''' </summary>
	Const C_STYLENAME_CHK As String = "styChk"
	Const C_STYLENAME_TEXT As String = "styText"
	Const C_STYLENAME_TEXT_MID As String = "styTextMid"
	Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
	Const C_STYLENAME_YMD As String = "styYmd"
	Const C_STYLENAME_KIN As String = "styKin"
	Const C_STYLENAME_INTEGER As String = "styNum"
	Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
	Const C_STYLENAME_SUR As String = "stySur"
	Const C_STYLENAME_JUR As String = "styJur"
	Const C_STYLENAME_TANKA As String = "styTanka"
	Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
	Const C_STYLENAME_GAI_KIN As String = "styGaiKin"
	Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"
	Const C_STYLENAME_GENKA As String = "styGenka"


#End Region


#Region "変数"

	''' <summary>スプレッドクラス共通通信用変数</summary>
	Private m_SpdInfo As SpdComm2.gtypSpdInfo
	''' <remarks>スプレッドの幅情報を保存した場合はTrue、それ以外はFalse</remarks>
	Private m_saveSpdWidth As Boolean

	''' <summary>現在選択しているスプレッドの行番号</summary>
	Private m_curRow As Integer
	''' <summary>現在選択しているスプレッドの列番号</summary>
	Private m_curCol As Integer
	''' <summary>現在のスプレッドのエディタ(ColumnMode時)</summary>
	Private m_curEditor As Control

	''' <summary>
	''' Flag only; it keeps a mouse-down state on the spreadsheet between events.
	''' </summary>
	Private m_SpdMouseDownFlg As Boolean
	''' <summary>画面モード</summary>
	Private m_Mode As MyMode
	''' <summary>拡張モード時にExel貼り付けされたか</summary>
	Private m_bCopyAddExMode As Boolean
	''' <summary>項目毎の権限(許可/不許可)</summary>
	Private m_Kengen As typKengen
	''' <summary>項目毎の各種設定画面情報(操作権限の許可/不許可)</summary>
	''' <remarks>項目毎に、その項目の該当設定画面の操作可/不可を設定する</remarks>
	Private m_GamenKyoka As typGamenKyoka
	''' <summary>自動伝票選択機能フラグ</summary>
	Private m_bAutoDenpyoBox As Boolean

	''' <summary>操作対象毎の入れ物</summary>
	''' <remarks>名前が示す通り対象毎である。プログラム通しでの状況把握に使う。</remarks>
	Private m_Target As typTarget

	''' <summary>起動の元キー</summary>
	Private m_Yobidasimoto_Handle As Integer

	''' <summary>現金のとき掛を飛ばすためのフラグ</summary>
	Private m_IsSkip_GenkakeFl As Boolean

	''' <summary>各画面起動時の許可区分</summary>
	Private m_nKyokaKbn_HtuInp As Integer
	''' <summary>
	''' One integer permission level per screen, each held apart so that each can be checked on its
	''' own.
	''' </summary>
	Private m_nKyokaKbn_TokMst As Integer
	Private m_nKyokaKbn_HinMst As Integer
	Private m_nKyokaKbn_JyuLst As Integer
	Private m_nKyokaKbn_GaiLstJyu As Integer
	Private m_nKyokaKbn_MitDsp As Integer

	''' <summary>受注クラス(受注ヘッダー/明細/諸経費/抽出クラス)</summary>
	Private m_clsJyu As CLS_D06_Jyu

	''' <summary>
	''' Typed as CLS_D01_Mit, not the order class above; it is kept separately from m_clsJyu.
	''' </summary>
	Private m_clsMit As CLS_D01_Mit

	''' <summary>マスター「得意先」クラス</summary>
	''' <remarks>「得意先」用のマスタークラスです</remarks>
	Private m_clsToksk As CLS_M32_Toksk
	''' <summary>受注データークラス受注ヘッダー配列（元）</summary>
	''' <remarks>受注ロック解除用の元キー保管</remarks>
	Private m_JyuOld As CLS_D06_Jyu.gtypJyuHd
	''' <summary>受注データークラス受注ヘッダー配列（新）</summary>
	''' <remarks>画面項目に転送した値又はに転送できる値を保持する</remarks>
	Private m_JyuNew As CLS_D06_Jyu.gtypJyuHd

	''' <summary>得意先レコード</summary>
	''' <remarks>受注伝票の「得意先」の内容</remarks>
	Private m_Toksk As CLS_M32_Toksk.gtypToksk

	''' <summary>請求先レコード</summary>
	''' <remarks>請求書の「請求先」の内容</remarks>
	Private m_Seqsk As CLS_M32_Toksk.gtypToksk

	''' <summary>消費税レコード配列</summary>
	Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

	''' <summary>通貨コンボリスト</summary>
	Private m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)

	''' <summary>伝票情報</summary>
	Private m_Saiban As FK01.typSaiban

	''' <summary>担当者（発生元）</summary>
	Private m_Tanto As FK02.gtypTanto_Rec

	''' <summary>電区コード一覧(全件)</summary>
	Private m_DenkuUriAll() As FK07.gtypFK07Denku

	''' <summary>電区コード配列</summary>
	Private m_Denku() As FK07.gtypFK07Denku
	''' <summary>
	''' Plain integer index with no bound of its own; a value read from it must be within m_Denku's
	''' range before use.
	''' </summary>
	Private m_nInitDenkuIdx As Integer

	''' <summary>品種コード配列</summary>
	Private m_Hinsyu() As FK07.gtypFK07Hinsyu

	''' <summary>単位コード配列</summary>
	Private m_Tani() As FK07.gtypFK07Tani

	''' <summary>消費税コード配列(売上用)</summary>
	Private m_KazeiUri() As FK07.gtypFK07Kazei

	''' <summary>備考コード配列</summary>
	Private m_Bikou() As FK07.gtypFK07Bikou

	''' <summary>マスター入力候補：品名コード変更する直前の情報を保持</summary>
	Private m_MeisaiInput_Hin As FK02.gtypHin_Rec

	''' <summary>マスター入力候補：倉庫コード変更する直前の情報を保持</summary>
	Private m_MeisaiInput_Souko As FK13.gtypFK13SelData

	''' <summary>マスター入力候補：LOTNo変更する直前の情報を保持</summary>
	Private m_MeisaiInput_LotNo As FK13Lot.gtypFK13SelLot

	''' <summary>マスター入力候補：仕入先コード(最終)コード変更する直前の情報を保持</summary>
	Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

	''' <summary>編集前の値を保持。</summary>
	Private m_PreVal As typPreVal

	''' <summary>データ更新用</summary>
	''' <remarks>編集前の消費税行のデータ</remarks>
	Private m_TaxLineOldData As New List(Of CLS_D06_Jyu.gtypJyuBd)

	''' <summary>データ更新用</summary>
	''' <remarks>編集前の値引行のデータ</remarks>
	Private m_NebikiLineOldData As New List(Of CLS_D06_Jyu.gtypJyuBd)

	''' <summary>合計項目の値を保持</summary>
	Private m_BdTotal As typBdTotal

	''' <summary>出荷指図情報（受注明細通番ごと）</summary>
	Private m_SyukkaByJMeiSeq As New List(Of typSyukkaByJMeiSeq)
	''' <summary>
	''' Format string stored as a field, so every stock-quantity display that uses it shares one
	''' format.
	''' </summary>
	Private m_sZaikoSurFormat As String

	''' <summary>
	''' 他の受注と同時発注するかの確認を通したかフラグ（元々は「他の得意先と同時発注するか？」）
	''' </summary>
	Private m_bLetDoujiHtu As Boolean

	'即伝区分(国内取引)
	Private m_nSokudenType As enmSokudenType
	''' <summary>
	''' Uses its own enum type, enmSokudenType_Gai, so its values cannot be assigned to or mixed
	''' with m_nSokudenType without a conversion.
	''' </summary>
	Private m_nSokudenType_Gai As enmSokudenType_Gai


	''' <summary>バックグラウンド(処理中・仕訳保存時の数量更新)制御用</summary>
	Private m_BgKousin As typBgKousinInfo

	''' <summary>バックグラウンド(伝票保存後)制御ー用（完了するまでお待ちください）</summary>
	Private m_BgKick_WithWait As typBgKickInfo

	''' <summary>バックグラウンド(売上関連)制御用</summary>
	Private m_BgKick_NoWait As typBgKickInfo

	''' <summary>バックグラウンド(売上関連)制御用</summary>
	Private m_BgKick_NoWait_Gai As typBgKickInfo

	''' <summary>会計期間日付管理。明細追加、納期日初期値設定で使用</summary>
	Private m_KjnDate As typKjnDate

	''' <summary>「消費税」用品種コード名称</summary>
	Private m_sHinSyuCd_Zei As String
	''' <summary>初期伝票条件:事業部コード</summary>
	Private m_sKnskInitJigyouCd As String

	''' <summary>換算数量に大きな変更があった(伝票の資金繰り日が大幅に変更になった)どうかを調べるための引数</summary>
	Private m_FK08UriTnkArg As FK08.gtypFK08UriTnkArg

	''' <summary>在庫存在チェック結果一覧</summary>
	Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked

	''' <summary>
	''' Same element type as m_ZaikoChecked, kept as a second array so that the two sets of check
	''' results stay separate.
	''' </summary>
	Private m_ZaikoChecked_Lot() As FKDef_input.typDef_input_ZaikoChecked

	''' <summary>グループボックスの通常の高さ</summary>
	Private m_grpHdHeight As Integer

	''' <summary>
	''' Single structure value; being a field, it keeps its contents between method calls.
	''' </summary>
	Private m_KanrenExist As typKanrenExist

	''' <summary>同時受註シーケンス一覧</summary>
	Private m_DoujiHtuSiji() As typDoujiHtuSiji

	''' <summary>
	''' Two separate flags, so a change and a clear of the file can be recorded independently of
	''' each other.
	''' </summary>
	Private m_WRFileChangeFl As Boolean
	Private m_WRFileClearFl As Boolean

#End Region


#Region "イベントの定義"

	''' <summary>
	''' Public event; subscribers outside the form can attach to it, and it is delivered on
	''' whichever thread raises it.
	''' </summary>
	Public Event AfterBgwKousin As AfterBgwKousinEventHandler


	''' <summary>
	''' Second public event, declared with its own delegate type, so its handlers need a signature
	''' different from AfterBgwKousin's.
	''' </summary>
	Public Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

	''' <summary>
	''' Blocks the calling thread; on the UI thread the form stops repainting for that time.
	''' Thread.Sleep treats 0 as yielding the rest of the time slice and -1 as infinite, and throws
	''' ArgumentOutOfRangeException for any other negative value.
	''' </summary>
	Private Sub Sleep(ByVal dwMilliseconds As Integer)
		System.Threading.Thread.Sleep(dwMilliseconds)
	End Sub

End Class
