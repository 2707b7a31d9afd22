' Declares the designer-managed controls of a form derived from FRM_COM01_001, along with
' constants and state fields shared by the rest of the partial class. The WithEvents combo boxes,
' check boxes, labels, shortcut and drop-down button let event handlers attach through Handles
' clauses, and Dispose releases the designer container before the base form tears itself down.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GcFileIoRapper
Imports GrapeCity.Spreadsheet
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports GrapeCity.Win.Input.Interop.ImeControl
Imports FarPoint.Win.Spread.Model

''' <summary>
''' LU42_支払金額合計表
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TotalSummaryForm

    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboSortType4 As Ctl_GcColorCombo
    Friend WithEvents cboSortItem3 As Ctl_GcColorCombo
    Friend WithEvents cboSortType3 As Ctl_GcColorCombo
    Friend WithEvents cboSortItem2 As Ctl_GcColorCombo
    Friend WithEvents cboSortType2 As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TotalOn3Check As Ctl_ColorCheck
    Friend WithEvents AggregateCombo4 As Ctl_GcColorCombo
    Friend WithEvents lblSyukei4 As System.Windows.Forms.Label
    Friend WithEvents chkCodeOn4 As Ctl_ColorCheck
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BusinessUnitCombo As Ctl_GcColorCombo
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton

    Private Const C_WK_TXTFILE_NM As String = "\wk_合計集計表.txt"
    Private Const C_LST_MACRO_NM_GOKEI As String = "gSubLu42Gokei_MakeExcel"
    Private Const C_LST_MACRO_NM_CROSS As String = "gSubLu42Cross_MakeExcel"
    ''' <summary>
    ''' These equal the worksheet limits of the xlsx format: 1,048,576 rows (2^20) by 16,384 columns
    ''' (2^14).
    ''' </summary>
    Private Const C_XLS_MAX_ROW As Integer = 1048576
    Private Const C_XLS_MAX_COL As Integer = 16384

    Private m_mode As MyMode 'ボタンの状態

    '配列
    Private m_Syorityu As Boolean

    Private _dataSet As DataSet

    Public m_ExcelTemplateNm As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True), not from a
        ' finalizer, and only when a container exists; MyBase.Dispose runs afterwards in every
        ' case, so the inherited form still cleans up.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
