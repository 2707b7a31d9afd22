' Holds the declarations and disposal for a form that inherits FRM_COM01_001, including two
' Ctl_GcColorCombo fields, style-name constants, length constants, and state for the current cell,
' mode, permissions and before/after CLS_M01_Kazei.gtypKazeiHd records.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001
    '****************************************************************************
    ' 消費税率登録
    '
    '　参照/更新　：
    ' Ver     Date        Create   Update                          RegFlg Remarks
    ' 1.0.0   2022/06/23            新規作成
    ' 1.0.2   2022/10/12  Ver5013    会計1000:社協:消費税入力画面の全選択機能不具合
    '****************************************************************************

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the rest of this partial class attach to these combo events with
    ''' a Handles clause.
    ''' </summary>
    Friend WithEvents TaxRateKindCombo As Ctl_GcColorCombo
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents UsageKindCombo As Ctl_GcColorCombo

#Region "クラス定数の定義"
    Private Const C_GAMEN_NAME As String = "消費税率登録"

    '明細部行数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1

    'スタイル
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' These style names are plain string keys, so the compiler cannot check them against the
    ''' styles they select.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' These are Public, so code outside this form can read these length values.
    ''' </summary>
    Public Const C_LEN_BUGYO_I_ZEIKBN As Integer = 4
    Public Const C_LEN_DAIJIN_ZEIKBN As Integer = 2

#End Region

#Region "画面変数の定義"
    '明細部情報
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '現在のコントロール情報
    Private m_curRow As Integer
    ''' <summary>
    ''' These fields hold the current cell position and editor alongside m_curRow.
    ''' </summary>
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean

    '画面モード
    Private m_Mode As MyMode

    '画面権限
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka

    'サブルーチンのリターン値等
    '呼出し元のWindow Handle
    Private m_Yobidasimoto_Handle As Integer

    '消費税決算クラス
    Private _kazeiRepository As CLS_M01_Kazei
    '旧選択場所データ
    Private m_KazeiOld As CLS_M01_Kazei.gtypKazeiHd
    '新選択場所データ
    Private m_KazeiNew As CLS_M01_Kazei.gtypKazeiHd

    '更新用情報
    Private m_BgKousin As typBgKousinInfo

    ''' <summary>
    ''' Callers subscribe with AddHandler, and AfterBgwKousinEventHandler fixes the signature their
    ''' handlers must have.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only when disposing is True, meaning Dispose was called
        ' explicitly rather than from finalization; components stays Nothing if no designer
        ' component was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whatever the value of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
