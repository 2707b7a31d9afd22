' Declares the private types for one part of a form that inherits FRM_COM01_001: permission flags,
' processing modes, batch update results and info, amount totals, a callback delegate and field
' indexes.
Option Strict On
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.CellType.FloatCellType
Imports FarPoint.Win
Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

#Region "列挙体定数"
    'データ格納領域
    Private Structure typKengen
        Dim Use As Boolean                '利用可
        Dim Excute As Boolean             '実行可
    End Structure
    '処理モード
    Private Enum MyMode
        InitErr = 0
        Joken = 1
        Kekka = 2
    End Enum

    Private Enum bgKousinResult
        Ok = 0
        ShaDeleted = 1                    '社員マスタ取得でエラー
        SirDeleted = 2                    '仕入先マスタ取得でエラー
        Err = 3                           '処理でエラー？
    End Enum
    '計算結果格納
    Private Structure typTotal
        Dim MikesiZan As Decimal       '未消残高
        Dim KonKesiKin As Decimal       '今日消金額
        Dim KonMikesiKin As Decimal
        Dim KuriMikesiKin As Decimal       '繰未消金額
        ''' <summary>
        ''' Clears the three current amounts to zero but leaves MikesiZan as it was.
        ''' </summary>
        Public Sub Initialize()
            KonKesiKin = 0
            KonMikesiKin = 0
            KuriMikesiKin = 0
        End Sub
    End Structure
    '一括更新用
    Private Structure typBgKousinInfo
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        ''' <summary>
        ''' Starts in the error state with -1 as focus row and column, so a run counts as Ok only
        ''' once Result is set explicitly.
        ''' </summary>
        Public Sub Initialize()
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    Private Enum fldId
        KESI_KBN = 0
        YOBIDASI_BTN
        DEN_KIN
        KON_KESI_KIN
        KESI_RUI
        SIME_YMD
        DEN_YMD
        DEN_NO
        HTU_NO
        SIRSK_RM
        TAN_RM
        Count_Dsp
        ''' <summary>
        ''' Dummy shares Count_Dsp's value 11, after KESI_KBN 0 through TAN_RM 10, so Count_All
        ''' comes out as 12.
        ''' </summary>
        Dummy = Count_Dsp
        Count_All
    End Enum

#End Region
End Class
