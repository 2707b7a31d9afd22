' Holds the state for the stock in/out entry screen (入出庫入力): style names, the old and new slip
' headers, the lookup arrays and the background-work records, and it also handles disposal. Fields
' are filled and read by the form's other methods. Two public events let outside code react after
' background work. A small wrapper pauses the calling thread.
Option Explicit On

Imports MiteRio.SpdComm2
Imports MiteRio.Com.Win.Spd
Imports MiteRio.Com.Win.Msg
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports MiteRio.FK02
Imports MiteRio.FK13

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, where disposing is True,
        ' because the finalizer path must not touch other objects; components stays Nothing when
        ' the designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is called on both paths so that it always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and it rebinds the handlers
    ''' whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents txtOutYmd As Ctl_GcColorDate
    Friend WithEvents lblOutYmd_Title As Label
    Friend WithEvents cboEditor_Bikou As Ctl_GcColorCombo
    Friend WithEvents lblDenpyoInfo As Label

#Region " 定数 "
    Private Const C_GAMEN_NAME As String = "入出庫入力"

    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"

    ''' <summary>
    ''' Style names are plain string keys, so a misspelling is not caught at compile time.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"     '中寄せ
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '右寄せ
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_JUR_TANKA As String = "styJurTanka"
#End Region

#Region " メンバー変数 "

    Private m_SpdInfo As gtypSpdInfo

    Private m_curEditor As Control

    '処理モード
    Private m_Mode As MyMode

    '権限
    Private m_Kengen As typKengen

    'このフォームで使用できる機能かどうかを表す。
    Private m_GamenKyoka As typGamenKyoka

    '伝票番号項目に自動採番されているかどうかを表す

    '削除　訂正対象伝票
    Private m_Target As typTarget

    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until they are assigned, so any reader must
    ''' check them before use.
    ''' </summary>
    Private m_DenkuNskAll() As FK07.gtypFK07Denku


    '画面項目,グリッド項目に設置されているコントロールの制御値 利用可否を表す(0:利用不可、1:利用可)
    Private m_nKyokaKbn_HinMst As Integer

    ''' <summary>
    ''' Its nested MovementHeader type is used for both the original and the edited slip below.
    ''' </summary>
    Private _voucherManager As StockMovementSlips

    '元伝票
    Private m_NskOld As StockMovementSlips.MovementHeader
    '新伝票(画面へのセットや採番などを行ったデータ)
    Private m_NskNew As StockMovementSlips.MovementHeader
    Private m_Saiban As FK01.typSaiban

    '在庫移動元倉庫
    Private m_NyuSouko As typSouko
    '在庫移動先倉庫
    Private m_SyuSouko As typSouko

    Private m_Tanto As FK02.gtypTanto_Rec

    Private m_InpMan As FK02.gtypTanto_Rec
    ''' <summary>
    ''' Like the arrays around it, this is Nothing until it is filled.
    ''' </summary>
    Private m_Denku() As FK07.gtypFK07Denku
    Private m_nInitDenkuIdx As Integer
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu
    Private m_Tani() As FK07.gtypFK07Tani
    Private m_Bikou() As FK07.gtypFK07Bikou

    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    Private m_MeisaiInput_LotNo As FK13Lot.gtypFK13SelLot
    Private m_MeisaiInput_Souko As FK13.gtypFK13SelData

    Private m_PreVal As typPreVal
    Private m_BdTotal As typBdTotal

    Private m_BgKousin As typBgKousinInfo
    Private m_BgKick As typBgKickInfo

    '共通日付取得用
    Private m_KjnDate As typKjnDate

    '工事初期値(事業部コード)

    '在庫数量チェック
    Private m_ZaikoChecked() As FKDef_input.typDef_input_ZaikoChecked
    Private m_ZaikoChecked_Lot() As FKDef_input.typDef_input_ZaikoChecked

    '処理区分の初期表示位置

#End Region

    ''' <summary>
    ''' Handlers run on whichever thread raises the event, so UI work in a handler may need to be
    ''' marshalled.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    ''' <summary>
    ''' This blocks the calling thread; on the UI thread the form stops responding for the whole
    ''' interval.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
