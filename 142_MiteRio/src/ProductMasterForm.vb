' Part of a form class derived from FRM_COM01_001 that declares the form's style-name constants,
' its state fields and its designer-managed control references. The state fields hold a list of
' CLS_M52_Hin.gtypHin records, the current item, row, column and editor, a mouse-down flag, a
' mode, and several column indices. The controls are declared WithEvents, so handler methods
' elsewhere in the class can attach to them through Handles clauses.
Option Explicit On

Imports FarPoint.Win

Imports VBReport10.CellReport

Imports System.Data.SqlClient
Imports MiteRio.Com
Imports MiteRio.CLS_M50_Sir

Imports GrapeCity.Win.Editors.Fields

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "定数"

    ''' <summary>
    ''' Each value is a style key, and code refers to it through the constant, so changing a value
    ''' renames the key everywhere at once. Values must stay distinct from one another, or two
    ''' constants would name the same style.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"    '削除チェック
    Private Const C_STYLENAME_TEXT As String = "styText"        '文字列
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styRight"        '文字列（右寄せ）

    Private Const C_STYLENAME_YMD As String = "styYmd"          '日付
    Private Const C_STYLENAME_INTEGER As String = "styNum"      '整数
    Private Const C_STYLENAME_IRISUR As String = "styIrisur"    '入数
    Private Const C_STYLENAME_SUR As String = "stySur"          '小数点2
    Private Const C_STYLENAME_JUR As String = "styJur"          '小数点3
    Private Const C_STYLENAME_TANKA As String = "styTnk"        '単価
#End Region

#Region "変数"

    ''' <summary>
    ''' This is a reference field, so it is Nothing until something assigns it, and any reader must
    ''' allow for that state.
    ''' </summary>
    Private m_hinData As List(Of CLS_M52_Hin.gtypHin)
    Private m_grpSyosaiHeight As Integer

    ''' <summary>
    ''' Together with m_curRow, m_curCol and m_curEditor, this records where the user is currently
    ''' working. Before the first assignment they hold the enum's zero value, 0, 0 and Nothing.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo    '現在の対象(項目)
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    ''' <summary>
    ''' Boolean, so it starts as False.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean

    ''' <summary>
    ''' All five column indices, and m_trkCol, start at 0. Until they are assigned they all point at
    ''' the same column, so they must be set before any code indexes with them.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer

    Private m_trkCol As Integer
#End Region

    ''' <summary>
    ''' Declared outside the variable region, but it is still per-instance state and starts at the
    ''' MyMode value equal to zero.
    ''' </summary>
    Private m_mode As MyMode

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to any WithEvents field detaches its Handles-bound handlers from the
    ''' old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label35 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents lblCnter As Label
    Friend WithEvents lblCaseTanka As Label
    Friend WithEvents lblCaseKomi As Label
    Friend WithEvents lblCaseNuki As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents cboTaniNm As Ctl_GcColorCombo
    ''' <summary>
    ''' DoWork handlers of a BackgroundWorker run off the UI thread, so the form's controls should
    ''' be updated only from ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboJurTaniNm As Ctl_GcColorCombo
    Friend WithEvents cboItiranTaniNm As Ctl_GcColorCombo
    Friend WithEvents radSiyoOn As Ctl_ColorRadio
    Friend WithEvents radSiyoOff As Ctl_ColorRadio
    Friend WithEvents txtHatuLotto As Ctl_GcColorNum
    Friend WithEvents Label37 As Label
    Friend WithEvents btnSoukoTouroku As Button
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm3 As Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As Label
    Friend WithEvents SpinButton4 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents SpinButton3 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents cboHinSyuCdPrd As Ctl_GcColorCombo
    Friend WithEvents Label47 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents lblKouseiNm As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtHinBnrCd6 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm6 As Label
    Friend WithEvents txtHinBnrCd5 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm5 As Label
    Friend WithEvents txtHinBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm4 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents txtBikou3 As Ctl_GcColorText
    Friend WithEvents txtBikou2 As Ctl_GcColorText
    Friend WithEvents Label40 As Label
    Friend WithEvents Label39 As Label
    ''' <summary>
    ''' The case price boxes come in four numbered pairs, each with a _Nuki and a _Komi variant, so
    ''' a change to one numbered slot usually involves both members of its pair.
    ''' </summary>
    Friend WithEvents txtZaikoJurTnkNuki As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk1_Nuki As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk2_Nuki As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk3_Nuki As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk4_Nuki As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk1_Komi As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk2_Komi As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk3_Komi As Ctl_GcColorNum
    Friend WithEvents txtCaseUriTnk4_Komi As Ctl_GcColorNum
    Friend WithEvents cboZaiTankaFl As Ctl_GcColorCombo
    Friend WithEvents lblZaiTankaFl As Label
    Friend WithEvents cboGenTankaFl As Ctl_GcColorCombo
    Friend WithEvents lblGenTankaFl As Label
    Friend WithEvents cboItiranGTankaFlNm As Ctl_GcColorCombo
    Friend WithEvents cboItiranTankaFlNm As Ctl_GcColorCombo
    Friend WithEvents cboItiranZaiTankaFlNm As Ctl_GcColorCombo
End Class
