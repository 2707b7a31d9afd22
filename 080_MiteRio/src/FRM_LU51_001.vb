' Declares the constants and per-form state of one part of a form class derived from
' FRM_COM01_001; this part holds no logic. The constants group cell style names, function IDs
' paired with executable names for five modules, and Excel layout settings for summary and detail
' sheets plus a conversion macro workbook. The fields hold a mode, a DataSet, two KeiStruct
' values, module launch permissions and the active sheet layout. Nothing here initialises them, so
' other parts of the class must set them before use.
Option Strict On
Option Explicit On
Option Infer Off

Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VBReport
Imports System.Text
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU51_001
    Inherits FRM_COM01_001


#Region "定数宣言"
    ' StyleSheet名称
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_KIN As String = "styKin"

    ''' <summary>
    ''' Each module below pairs a function ID with its executable, in the same order as the
    ''' m_nKyokaKbn_ permission fields.
    ''' </summary>
    Private Const C_JYU_PGID As String = "D06"      '機能ID
    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"  '実行ファイル名

    Private Const C_URI_PGID As String = "D11"      '機能ID
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"  '実行ファイル名

    Private Const C_SIR_PGID As String = "D31"      '機能ID
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"  '実行ファイル名

    Private Const C_NSK_PGID As String = "D41"      '機能ID
    Private Const C_NSK_EXENAME As String = "FkHb_D41.exe"  '実行ファイル名

    Private Const C_PRD_PGID As String = "D61"      '機能ID
    Private Const C_PRD_EXENAME As String = "FkHb_D61.exe"  '実行ファイル名

    Private Const C_XLS_SHEET_NM_SUM As String = "受注No別原価合計表"
    Private Const C_XLS_SHEET_NM_SUM_LINE_NO As String = "受注行No別原価合計表"
    Private Const C_XLS_SHEET_NM_MEI As String = "受注No別原価明細表"

    ''' <summary>
    ''' The summary layout puts its first data row at 8; the line-number variant has one more column
    ''' (11 instead of 10).
    ''' </summary>
    Private Const C_DSN_START_ROW_SUM As Integer = 8
    Private Const C_DSN_COLS_SUM As Integer = 10
    Private Const C_DSN_COLS_SUM_LINE_NO As Integer = 11

    Private Const C_DSN_PAGEROW_SUM As Integer = 53  '1シート内で印刷するデータ数

    ''' <summary>
    ''' The detail layout starts one row lower, at row 9, and uses 13 columns.
    ''' </summary>
    Private Const C_DSN_START_ROW_MEI As Integer = 9
    Private Const C_DSN_COLS_MEI As Integer = 13

    Private Const C_DSN_PAGEROW_MEI As Integer = 62  '1シート内で印刷するデータ数


    ' 変換マクロ関連
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm" '変換用マクロファイル名称
    ''' <summary>
    ''' These two are Public, so other classes can use them. The file name begins with a backslash,
    ''' so it can be appended to a folder path without adding a separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport" '変換マクロメソッド名称
#End Region

#Region "変数"

    Private m_mode As MyMode

    Private m_ds As DataSet
    Private m_KeiJyuNo As KeiStruct
    Private m_KeiTotal As KeiStruct

    Private m_nKyokaKbn_Jyu As Integer  ' 受注モジュールの起動権限(1:あり 2:なし)
    Private m_nKyokaKbn_Uri As Integer  ' 売上モジュールの起動権限(1:あり 2:なし)
    Private m_nKyokaKbn_Sir As Integer  ' 仕入モジュールの起動権限(1:あり 2:なし)
    Private m_nKyokaKbn_Nsk As Integer  ' 日報システムの起動権限(1:あり 2:なし)
    Private m_nKyokaKbn_Prd As Integer  ' 生産管理システムの起動権限(1:あり 2:なし)
    Private m_xlsOutRowCount As Integer  'EXCEL出力時の発注No＆工事No＆行No数

    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' These fields hold the same four kinds of setting as the C_DSN_ and sheet-name constants.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer '1シート内で印刷するデータ数
    Private m_Design_ShtNm As String
#End Region


End Class
