' Declares the controls of a search form: a Spread grid for results, a background worker, text,
' date and combo criteria fields, and radio and check box groups. It also holds a program ID and
' executable name constant, an initial-condition value, a DataSet, a thread-blocking sleep helper,
' and the designer's cleanup logic.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.CalcEngine

Imports FarPoint.Win.Spread.CellType
Imports System.Runtime.InteropServices
Imports VBReport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaymentSlipSearchForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents spreadGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As Ctl_GcColorText
    Friend WithEvents Label7 As Label
    Friend WithEvents txtDenNo_Fr As Ctl_GcColorText
    Friend WithEvents cboKoza As Ctl_GcColorCombo
    Friend WithEvents cboDenku As Ctl_GcColorCombo
    Friend WithEvents txtTegYmd As Ctl_GcColorDate
    Friend WithEvents pnlLogData As Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label17 As Label
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label16 As Label
    Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
    Friend WithEvents lblSrsrchTop As Label
    Friend WithEvents pnlCheckMk As Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck

#Region "定数定義"

    ''*****************************************
    ''******   画面項目定義体   ******
    ''******   各 COLUMN の定義   ******
    ''*****************************************

    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    ''' <summary>
    ''' As Const values, these are fixed at compile time and substituted at each place they are
    ''' used.
    ''' </summary>
    Private Const C_SHADSP_PGID As String = "D81S"
    Private Const C_SHADSP_EXENAME As String = "FkHb_D81S.exe"

#End Region

#Region "メンバー変数定義"
    Private m_InitialCond As FK03Sha.gtypFK03ShaInitialCond

    ''' <summary>
    ''' Starts as Nothing, so any code that reads it before it is assigned must check for Nothing.
    ''' </summary>
    Private _dataSet As DataSet

#End Region

    ''' <summary>
    ''' Blocks the calling thread; if called on the UI thread, the form stops repainting for the
    ''' whole wait. A value of 0 gives up the rest of the time slice, and negatives other than -1
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer created no container. When disposing is False
        ' the call comes from the finalizer, where other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form releases its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
