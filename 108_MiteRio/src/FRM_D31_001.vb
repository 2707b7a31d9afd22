' Holds the controls, constants and working state of a form derived from FRM_COM01_001, whose
' screen name constant is "仕入入力". Apart from a Sleep wrapper it contains no logic. Header data
' sits in two fields of the same header type, one old and one new. Reference data such as tax,
' currency, slip categories, units and notes is held in arrays and lists that stay Nothing until
' they are assigned. Two public events and several background-work records are declared alongside
' the suppression flags that gate event handling.
Imports MiteRio.FK07.Const
Imports MiteRio.FK02.Const
Imports MiteRio.ConstCls

Imports cls_mshWRmain
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, and Friend
    ''' lets other classes in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents cboEditor_Bikou As Ctl_GcColorCombo
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents txtHtuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblHtuNo_Title As Label
    Friend WithEvents cboEditor_Nyuuka As Ctl_GcColorCombo
    Friend WithEvents lblMemo As Label
    Friend WithEvents lblDenpyoInfo As Label
    Friend WithEvents lblDenpyoSyu As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblShipVia_Title As Label
    Friend WithEvents lblShipVia As Label
    Friend WithEvents lblTuka_Title As Label
    Friend WithEvents btnShipVia As Button
    Friend WithEvents lblRate_Tani As Label
    Friend WithEvents cboTuka As Ctl_GcColorCombo
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents lblRate_Title As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtAdr3 As Ctl_GcColorText
    Friend WithEvents txtAdr4 As Ctl_GcColorText
    Friend WithEvents lblGokeiGaika As Label
    Friend WithEvents lblGokeiGaika_Title As Label
    Friend WithEvents pnlHdLine_7 As Panel
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents btnFileClear As Button
    Friend WithEvents btnFileSansyo As Button
    Friend WithEvents lblFilePath_Title As Label
    Friend WithEvents chkDenchoUpload As CheckBox

    '--------------------------------------------------------------------------

#Region "画面固有定数"

    Private Const C_GAMEN_NAME As String = "仕入入力"

    Private Const C_HD_PANEL_HEIGHT As Integer = 21 '見出し部パネル高さ

    Private Const C_SPD_DANSUU_ONELINE As Integer = 2   '1行あたりの段数

    Private Const C_SIR_DENPYOUZEI_HINMEI As String = "消費税"

    '合計計算で掛・諸経費に振り分ける伝区（RefreshTotal, AddToTotalByZeirit）
    Private Const KAKE_DR As String = "110"
    ''' <summary>
    ''' These codes are strings, so they match only on exact text: "110" matches, but " 110" or the
    ''' number 110 converted elsewhere would not unless formatted identically.
    ''' </summary>
    Private Const KAKE_CR As String = "111"
    Private Const SIHA_KAKE_DR As String = "112"
    Private Const SIHA_KAKE_CR As String = "113"
    Private Const MAE_CR As String = "131"
    Private Const MAE_DR As String = "114"

    '明細の税率（スプレッドの ZEIRIT 列）が 0 の行
    Private Enum KAZEI_KBN_SPD
        ''' <summary>
        ''' SotoKazei is the enum's only member and equals the integer 0, so comparing a rate column
        ''' against it is the same as comparing against zero.
        ''' </summary>
        SotoKazei = 0
    End Enum

    ''' <summary>
    ''' Of the five program IDs, only M42, M52 and DL31 have an executable name paired with them;
    ''' D21S and D06S have none here.
    ''' </summary>
    Private Const C_HTUDSP_PGID As String = "D21S"
    Private Const C_JYUDSP_PGID As String = "D06S"
    Private Const C_SIRMST_PGID As String = "M42"
    Private Const C_SIRMST_EXENAME As String = "FkHb_M42.exe"
    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
    Private Const C_NYULST_PGID As String = "DL31"
    Private Const C_NYULST_EXENAME As String = "FkHb_DL31.exe"

    ''' <summary>
    ''' Each style constant holds a distinct string, so no two styles share a key.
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
    Private Const C_STYLENAME_HAIFU_TANKA As String = "styHaifuTanka"

#End Region

#Region "API関数定義"

    ''' <summary>
    ''' Thread.Sleep blocks the calling thread, so calling this on the UI thread freezes repainting
    ''' and input for the whole delay. A value of -1 waits indefinitely, and any other negative
    ''' value throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#End Region

#Region "画面ワーク情報定義"

    ' スプレッド定義情報
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    Private m_saveSpdWidth As Boolean

    ' 現在行保持用
    Private m_curRow As Integer
    ''' <summary>
    ''' Together with m_curRow, this records the spread cell position as plain integers that both
    ''' default to 0 until set.
    ''' </summary>
    Private m_curCol As Integer
    Private m_curEditor As System.Windows.Forms.Control
    ''' <summary>
    ''' This flag starts as False, like every Boolean field declared here.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean

    Private m_Mode As MyMode
    Private m_bCopyAddExMode As Boolean
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka
    Private m_bAutoDenpyoBox As Boolean

    '//////////////////////////////////////////////////////////////////////////
    ' ヘッダフォーカス設定先選択
    Private m_Target As typTarget

    ' イベント抑制フラグ
    Private m_bEventPass As Boolean

    Private m_bAutoUnload As Boolean
    Private m_Yobidasimoto_Handle As Integer
    Private m_IsSkip_GenkakeFl As Boolean

    ''' <summary>
    ''' These five integer fields default to 0 until they are assigned.
    ''' </summary>
    Private m_nKyokaKbn_HtuDsp As Integer
    Private m_nKyokaKbn_JyuDsp As Integer
    Private m_nKyokaKbn_SirMst As Integer
    Private m_nKyokaKbn_HinMst As Integer
    Private m_nKyokaKbn_NhnLst As Integer

#End Region

#Region "クラス定義"
    Private m_clsSir As CLS_D31_Sir
    Private m_clsSirsk As CLS_M42_Sirsk
    Private m_clsHtu As CLS_D21_Htu
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsKaisyu As CLS_M23_Kaisyu
#End Region

#Region "構造体定義：画面ワーク用"

    ''' <summary>
    ''' m_SirOld and m_SirNew share one header type, so the form holds two copies of the same header
    ''' shape side by side.
    ''' </summary>
    Private m_SirOld As CLS_D31_Sir.gtypSirHd
    Private m_SirNew As CLS_D31_Sir.gtypSirHd

    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk
    Private m_Sihsk As CLS_M42_Sirsk.gtypSirsk

    ''' <summary>
    ''' Array fields declared without bounds start as Nothing, so reading Length or indexing before
    ''' assignment throws NullReferenceException. The same holds for m_DenkuSir, m_Hinsyu, m_Tani,
    ''' m_KazeiSir, m_Bikou and both ZaikoChecked arrays.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    ''' <summary>
    ''' The list is only declared here and not constructed, so it is Nothing until a New List is
    ''' assigned.
    ''' </summary>
    Private m_TukaLst As List(Of MDL_FK25.gtypFK25Tuka)

    Private m_Saiban As FK01.typSaiban

    '自端末操作者データ
    Private m_Tanto As FK02.gtypTanto_Rec

    Private m_DenkuSir() As FK07.gtypFK07Denku
    ''' <summary>
    ''' This integer defaults to 0 until it is assigned.
    ''' </summary>
    Private m_nInitDenkuIdx As Integer

    Private m_Hinsyu() As FK07.gtypFK07Hinsyu
    Private m_Tani() As FK07.gtypFK07Tani

    Private m_KazeiSir() As FK07.gtypFK07Kazei

    '備考
    Private m_Bikou() As FK07.gtypFK07Bikou

    '明細入力用
    Private m_MeisaiInput_HLineNo As typMeiHLineNoInput
    Private m_MeisaiInput_JLineNo As FK03JyuMei.gtypFK03JyuMei
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData

    '-----------------------------------------------------------------------------------------------'
    '   項目入力用：コントロールの入力前・入力後値を保持する
    '-----------------------------------------------------------------------------------------------'
    Private m_PreVal As typPreVal

    'EnterイベントでのcboNyuukaFlへのフォーカスセット時のSelectedIndexChanged発火を抑制し、
    'CellEnterイベントでのcboNyuukaFlにフォーカスセットさせるためのフラグ
    Private m_bEventPass_cboNyuukaFl As Boolean

    '消費税関連
    '（仕入取引）
    Private m_TaxLineOldData As List(Of CLS_D31_Sir.gtypSirBd)

#End Region

#Region "ユーザー変数：チェック関連"

    '---------------------------------------------------------------------------
    '   合計金額編集用ワーク
    '---------------------------------------------------------------------------
    Private m_BdTotal As typBdTotal

#End Region

#Region "ユーザー変数：BackgroundWorker関連"

    Private m_sZaikoSurFormat As String         '在庫数量フォーマット

    Private m_nSokudenType As enmSokudenType

    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' Both kick records share typBgKickInfo, and their field names separate the waiting variant
    ''' from the non-waiting one.
    ''' </summary>
    Private m_BgKick_WithWait As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

#End Region

    ' 計上月情報（入力規制で使用）
    Private m_KjnDate As typKjnDate

    Private m_sHinSyuCd_Zei As String
    Private m_sKnskInitJigyouCd As String
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    Private m_sKaisyuCd As String
    Private m_FK08SirTnkArg As FK08.gtypFK08SirTnkArg
    Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked
    Private m_ZaikoChecked_Lot() As FKDef_input.typDef_input_ZaikoChecked
    Private m_grpHdHeight As Integer

#Region "ユーザーイベント定義"

    ''' <summary>
    ''' In Visual Basic, RaiseEvent with no subscribed handlers does nothing, so raising either
    ''' event needs no null check.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

    Public Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

    ''' <summary>
    ''' Both file flags start as False until they are set.
    ''' </summary>
    Private m_WRFileChangeFl As Boolean
    Private m_WRFileClearFl As Boolean

End Class
