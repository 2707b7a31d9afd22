' Declares one part of a payment-entry form built on FRM_COM01_001: its disposal, its controls,
' its constants and the fields that hold screen state. The form keeps master-data access objects,
' permission and call-target information, before and after copies of a header record, and combo
' lists. It also holds background update and kick information, declares two private events for
' later steps, and has a small blocking wait helper.
Imports SpdComm2.UtilClass
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.FRM_Base.clsSpdConst
Imports System.ComponentModel
Imports stdAfx
Imports MiteRio.MDL_DBA
Imports MiteRio.MDL_FK14
Imports MiteRio.MDL_FK04
Imports MiteRio.CLS_D81_Sha
Imports MiteRio.ReceiptDataAccess
Imports MiteRio.CLS_M42_Sirsk
Imports MiteRio.CLS_M24_Koza
Imports MiteRio.CLS_M32_Toksk
Imports MiteRio.CLS_M23_Kaisyu
Imports MiteRio.MDL_M24_Koza
Imports MiteRio.MDL_M23_Kaisyu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D81_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no designer component needs a container, so it is checked
        ' first. It is released only when disposing is True, which is the managed path and not
        ' finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, so its own handles are released even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these control fields lets handler methods attach to them through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents lblSirGokei_Yen As System.Windows.Forms.Label
    Friend WithEvents btnSirDenSelect As System.Windows.Forms.Button
    Friend WithEvents lblSirGokei_Yen_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Bikou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents chkFbFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblFkFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_FilePath As System.Windows.Forms.Panel
    Friend WithEvents lblFilePath As System.Windows.Forms.LinkLabel
    Friend WithEvents btnFileClear As System.Windows.Forms.Button
    Friend WithEvents btnFileSansyo As System.Windows.Forms.Button
    Friend WithEvents lblFilePath_Title As System.Windows.Forms.Label
    Friend WithEvents chkDenchoUpload As System.Windows.Forms.CheckBox

#Region "変数"

#Region "定数"

    '----------------------------------------------------------------------------------------------------------
    ' モジュール内定数宣言
    '----------------------------------------------------------------------------------------------------------

    '画面名　※エラーログ出力用
    Private Const C_GAMEN_NAME As String = "支払入力"

    'スプレッドの１マスあたりの行数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2


    '------------------ 以下 ＳＳ２領域 ----------------------------------------------------------------------


    '------------------ 以下 ＤＥＴＡＩＬ領域 ----------------------------------------------------------------
    '※  この領域は内部変数設定なので スペック記述時 通常なし   明細作成時設定

    'マスタメンテ関連定数
    Private Const C_SIRMST_PGID As String = "M42"
    ''' <summary>
    ''' Each program ID constant is paired with the executable name of the same code, as with M42
    ''' and FkHb_M42.exe here.
    ''' </summary>
    Private Const C_SIRMST_EXENAME As String = "FkHb_M42.exe"

    '入金入力関連定数
    Private Const C_NYKINP_PGID As String = "D71"
    Private Const C_NYKINP_EXENAME As String = "FkHb_D71.exe"

    '社計精算関連定数
    Private Const C_SHAKSI_PGID As String = "D36"
    Private Const C_SHAKSI_EXENAME As String = "FkHb_D36.exe"


    'スタイル名　styXXXX
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' These style names are plain string keys, so two constants with the same text would refer to
    ''' one style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region



#Region "宣言"

    '----------------------------------------------------------------------------------------------------------
    ' モジュール内変数宣言
    '----------------------------------------------------------------------------------------------------------

    Private m_SpdInfo As SpdComm2.gtypSpdInfo           ' 取得した状態を保存


    '----------------------------------------------------------------------------------------------------------

    ''' <summary>編集対象のコントロール</summary>
    Shadows Private m_curEditor As Control

    '----------------------------------------------------------------------------------------------------------


    Private m_Mode As MyMode                  ' 状態管理フラグ
    ''' <summary>
    ''' Permission state and the set of usable screens are kept as separate records.
    ''' </summary>
    Private m_Kengen As typKengen             ' 権限状態
    Private m_GamenKyoka As typGamenKyoka     ' 使用可能画面

    Private m_Target As typTarget

    ''' <summary>
    ''' The schedule list form is kept in a field, so the same instance stays reachable after it is
    ''' opened.
    ''' </summary>
    Private m_frmYoteiItiran As CollectionScheduleForm                '呼出し先Form（支払予定一覧）

    ''' <summary>
    ''' Each of these three kinds lines up with one of the program ID and executable pairs above:
    ''' supplier master, receipt entry and company settlement.
    ''' </summary>
    Private m_nKyokaKbn_SirMst As Integer       '処理区分　(仕入先マスタメンテ)
    Private m_nKyokaKbn_NykInp As Integer       '処理区分　(入金入力)
    Private m_nKyokaKbn_ShaKsi As Integer       '処理区分　(社計精算)


    Private m_clsSha As CLS_D81_Sha             '社計仮勘定クラス
    Private m_clsNyk As ReceiptDataAccess             '入金入力クラス

    Private m_clsSirsk As CLS_M42_Sirsk         '仕入先マスタクラス
    Private m_clsKoza As CLS_M24_Koza           '口座マスタクラス
    Private m_clsToksk As CLS_M32_Toksk         '得意先マスタクラス
    Private m_clsKaisyu As CLS_M23_Kaisyu       '回収条件マスタクラス

    ''' <summary>
    ''' Two records of the same header type sit side by side, so the state before an edit and the
    ''' state after it are both at hand.
    ''' </summary>
    Private m_ShaOld As gtypShaHd               '変更前
    Private m_ShaNew As gtypShaHd               '変更後

    Private m_Sirsk As gtypSirsk                '仕入先マスタ検索時退避用

    '支払予定一覧呼出時最終締日チェック用項目
    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

    ''' <summary>
    ''' This array stays Nothing until it is filled.
    ''' </summary>
    Private m_Kazei() As gtypFK14Kazei          ' 課税種別情報

    Private m_Saiban As FK01.typSaiban               '採番情報
    Private m_Tanto As FK02.gtypTanto_Rec           ' 担当者情報
    Private m_DenkuSha() As FK07.gtypFK07Denku  ' 伝区情報(社用)
    ''' <summary>
    ''' This is an index into m_DenkuSha, so it is only meaningful while that array has an element
    ''' at this position.
    ''' </summary>
    Private m_nInitDenkuIdx As Integer          '初期表示伝区INDEX

    Private m_Koza() As FK07.gtypFK07Koza       ' 口座コンボ格納情報
    Private m_Bikou() As FK07.gtypFK07Bikou     ' 備考コンボ格納情報
    Private m_MeisaiInput_Koza As FK02.gtypKoza_Rec '仕入入力明細にて債務者を新規登録する際の元となる口座情報
    Private m_MeisaiInput_Toksk As FK02.gtypToksk_Rec '仕入入力明細にて債務者を新規登録する際の元となる得意先情報




    Private m_BdTotal As typBdTotal              'ボーダー情報

    Private m_DoujiSousai() As typDoujiSousai 'ボーダー情報

    ''' <summary>
    ''' These two flags are kept apart, so simultaneous delete and simultaneous offset can be
    ''' allowed on their own.
    ''' </summary>
    Private m_bLetDoujiKsi As Boolean           '同時削除可？
    Private m_nLetDoujiSousai As Boolean        '同時相殺可？

    ''' <summary>
    ''' The two kick records differ only in whether the caller waits for completion, so each mode
    ''' keeps its own state.
    ''' </summary>
    Private m_BgKousin As typBgKousinInfo                   '別スレッドで更新
    Private m_BgKick_WithWait As typBgKickInfo              'キック待ち版
    Private m_BgKick_NoWait As typBgKickInfo                'キック待ちしない版

    Private m_KjnDate As typKjnDate

    '当伝票初期画面の仕訳事業所コード(新規の明細行作成時のデフォルト値)

                                                'その余関連情報用""　値を保持（新規モードにおける採番ロジック中、ToJPYorUS関数内処理(FK_NumTexとFK_ToZen)用にスコープをここまであげた）

#End Region

#End Region

    ''' <summary>
    ''' The events are Private, so only code inside this class can raise them or attach handlers to
    ''' them.
    ''' </summary>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    Private Event AfterBgwKick As AfterBgwKickEventHandler

    ''' <summary>
    ''' Thread.Sleep blocks the calling thread, so on the UI thread the form stops responding for
    ''' the whole wait. A value of 0 only yields the rest of the time slice, and a negative value
    ''' other than -1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
