' Declares fields of the FRM_M42_001 form, which derives from FRM_COM01_001: grid style keys, a
' list of CLS_M42_Sirsk.gtypSirsk records, current-cell tracking, column indexes, mode values and
' WithEvents controls. Private members are visible to every Partial declaration of the class, so
' these fields act as state shared across all of them.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.Viewer
Imports VBReport.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001
    'データグリッドのスタイル名定義
    Private Const C_STYLENAME_DELCHK As String = "styDelChk" '削除
    Private Const C_STYLENAME_TEXT As String = "styText" '文字列
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '文字列(右寄せ用)
    Private Const C_STYLENAME_YMD As String = "styYmd" '年月日
    ''' <summary>
    ''' Integer-column style. Its key "styNum" does not follow the constant's name, so lookups must
    ''' use this exact string.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Stays Nothing until assigned, so any reader must handle an unset list.
    ''' </summary>
    Private m_sirskData As List(Of CLS_M42_Sirsk.gtypSirsk)

    Private m_grpSyosaiHeight As Integer

    ''' <summary>
    ''' Instance fields keep their values between event calls. This one and the four below therefore
    ''' hold a row, a column, an editor and a mouse-down flag from one handler to the next.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean

    ''' <summary>
    ''' Each column index defaults to 0 until set. Before assignment, all six point at the same
    ''' column.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer

    Private m_mode As MyMode
    Private m_DefaultSirskBnrCd As String
    Private m_targetHjo As hjoCheck

    ''' <summary>
    ''' Component container. It stays Nothing unless something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Replacing a control instance moves
    ''' its handlers to the new object.
    ''' </summary>
    Friend WithEvents txtFbTesuryo As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboFbTesuryoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtFbKozaKn As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbBankCd As System.Windows.Forms.Label
    Friend WithEvents cboFbKozaSyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblFbBankNm As System.Windows.Forms.Label
    Friend WithEvents txtFbSitenKn As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbSitenCd As System.Windows.Forms.Label
    Friend WithEvents txtFbSitenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbSitenNm As System.Windows.Forms.Label
    Friend WithEvents txtFbSitenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbKozaNo As System.Windows.Forms.Label
    Friend WithEvents txtFbBankkn As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbKozaKn As System.Windows.Forms.Label
    Friend WithEvents txtFbBankNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblFbTesuryoFl As System.Windows.Forms.Label
    Friend WithEvents txtFbBankCd As MiteRio.Ctl_GcColorText
    Friend WithEvents chkFbFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblFbBankkn As System.Windows.Forms.Label
    Friend WithEvents lblFbFuriHouFl As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenKn As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaSyu As System.Windows.Forms.Label

End Class
