' Declares the designer half of the production input form: the spread grid, the header controls,
' the fixed names and sizes the grid code relies on, and the per-screen state that the form's
' event code reads and updates. Controls live in WithEvents fields, so handler methods written
' with Handles clauses attach to them whenever the fields are assigned. The state fields fall into
' groups: mode and permission values, the production record with saved before-and-after header
' copies, lookup arrays, and values kept from search menus for line copying. Two private events
' and a thread-sleeping helper complete the class.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Fields
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, and components stays
        ' Nothing when the designer created no container-owned components, so both checks are
        ' needed before releasing them.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs on every path, whether or not this class had components to
        ' release.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new grid to it moves every Handles-bound grid
    ''' handler to the new object.
    ''' </summary>
    Public WithEvents Spread As FarPoint.Win.Spread.FpSpread
    Public WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblJur_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Bikou As Ctl_GcColorCombo
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents txtKikaku As Ctl_GcColorText
    Friend WithEvents lblKikaku_Title As System.Windows.Forms.Label
    Friend WithEvents txtTanka As Ctl_GcColorNum
    Friend WithEvents cboTaniNm As Ctl_GcColorCombo
    Friend WithEvents lblTaniNm_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblSellByYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtSellByYmd As Ctl_GcColorDate
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents OrderNoHeaderText As Ctl_GcColorText
    Friend WithEvents DropDownButton14 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNo_Title_Hd As System.Windows.Forms.Label
    Friend WithEvents lblJLineNo_Hd As System.Windows.Forms.Label
    Friend WithEvents lblJLineNo As System.Windows.Forms.Label
    Friend WithEvents OrderNoBox As Ctl_GcColorText
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblJLineNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuSur As System.Windows.Forms.Label
    Friend WithEvents lblJyuSur_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuKin As System.Windows.Forms.Label
    Friend WithEvents lblJyuKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuTanka As System.Windows.Forms.Label
    Friend WithEvents lblJyuTanka_Title As System.Windows.Forms.Label
    Friend WithEvents lblNoukiYmd As System.Windows.Forms.Label
    Friend WithEvents lblNoukiYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents lblGTankaFl As System.Windows.Forms.Label
    Friend WithEvents lblGTankaFl_Title As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblJurTani As System.Windows.Forms.Label
    Friend WithEvents lblJyuJur As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblJyuTankaFl As Label


#Region "定数定義"
    '================================================================================
    '   定数定義
    '================================================================================
    Private Const C_GAMEN_NAME As String = "生産入力"

    ''' <summary>
    ''' The value 2 means one detail line spans two sheet rows; for example, three detail lines take
    ''' six rows.
    ''' </summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2  '１明細行のスプレッドシート段数

    Private Const C_HINMST_PGID As String = "M52"
    ''' <summary>
    ''' The concatenation is evaluated at compile time and yields "FkHb_M52.exe", so changing the
    ''' program ID constant also changes the executable name.
    ''' </summary>
    Private Const C_HINMST_EXENAME As String = "FkHb_" & C_HINMST_PGID & ".exe"
    Private Const C_JYUDSP_PGID As String = "D06S"

    '定型スタイル
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' These style names are plain strings, so the compiler does not catch a misspelled or
    ''' mismatched name.
    ''' </summary>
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

#Region "変数定義"
    '================================================================================
    '変数定義
    '================================================================================
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    ''' <summary>
    ''' The field is typed as the base Control class, so it can hold any of the form's editor
    ''' controls.
    ''' </summary>
    Private m_curEditor As Control

    Private m_Mode As MyMode
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka

    Private m_Target As typTarget                  '画面表示対象

    Private _itemMasterPermissionKind As Integer
    Private m_nKyokaKbn_JyuDsp As Integer

    Private _productionRecord As ProductionSlipStore

    'コントロールへ別れた入力項目の退避用
    Private m_PrdOld As ProductionSlipStore.ProductionHeader         '前回状態退避用
    ''' <summary>
    ''' Both header copies use the nested ProductionHeader type of ProductionSlipStore, so they
    ''' share one field layout.
    ''' </summary>
    Private m_PrdNew As ProductionSlipStore.ProductionHeader         '現在の画面の状態退避用

    'クラス化出来ていない入力項目
    Private m_Saiban As FK01.typSaiban                     '採番情報
    Private m_Tanto As FK02.gtypTanto_Rec                  '担当者情報
    ''' <summary>
    ''' Array fields declared without bounds stay Nothing until they are assigned or ReDim'd, so any
    ''' code that reads these arrays must allow for that case.
    ''' </summary>
    Private m_DenkuPrdAll() As FK07.gtypFK07Denku          '電区情報
    Private m_Denku() As FK07.gtypFK07Denku                '電区情報（製品出荷向け）
    ''' <summary>
    ''' The index refers to a position in an array, so it is only meaningful while that array is
    ''' loaded and the index is within its bounds.
    ''' </summary>
    Private m_nInitDenkuIdx As Integer                      'コンボボックスへのセット時に初期表示する要素
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu
    Private m_Tani() As FK07.gtypFK07Tani
    Private m_Bikou() As FK07.gtypFK07Bikou

    '行一致（前行コピー）登録用データ
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec                 '品名   検索メニューでセットした品名情報
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData           '倉庫   検索メニューでセットした倉庫情報
    Private m_MeisaiInput_LotNo As FK13Lot.gtypFK13SelLot         'ロット番号   検索メニューでセットしたロット番号

    Private m_PreVal As typPreVal

    'ヘッダの合計数量
    Private m_BdTotal As typBdTotal

    'ダイアログで扱う在庫数量フォーマット

    Private m_nSokudenType As enmSokudenType

    Private m_BgKousin As typBgKousinInfo
    Private m_BgKick As typBgKickInfo

    '受注情報
    Private _orderName As OrderBodyRecord

    '完成品情報
    Private m_Kanseihin As FK02.gtypHin_Rec

    '入力者情報
    Private m_KjnDate As typKjnDate

    ''在庫情報　チェック結果
    Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked
    ''' <summary>
    ''' This array, like the one above it, is Nothing until it is filled.
    ''' </summary>
    Private m_ZaikoChecked_Lot() As FKDef_input.typDef_input_ZaikoChecked

    'ヘッダー Height(折り畳み時に最後に開いていたHeight保管用)

#End Region

    ''' <summary>
    ''' Private events can be raised with RaiseEvent and handled only inside this class, so they act
    ''' as internal notifications between the class's own methods.
    ''' </summary>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    Private Event AfterBgwKick As AfterBgwKickEventHandler

    ''' <summary>
    ''' The helper blocks the calling thread for the given number of milliseconds. Called on the UI
    ''' thread, it stops the form from repainting or responding for that time. Passing 0 gives up
    ''' the rest of the current time slice, and a negative value other than -1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
