''' <summary>
''' Holds two plain value structures and no other logic: six Decimal amounts with an Initialize that
''' sets each to zero, and a five-field key made of three code or name strings, a date string and an
''' integer.
''' </summary>
Public Module FKDef_input
    Private Const C_MODULE_NAME As String = "FKDef_input"

    Public Structure typDef_input_GenZaiko
        Dim JituSur As Decimal
        Dim JituJur As Decimal
        Dim YukoSur As Decimal
        Dim YukoJur As Decimal
        Dim SaiteiZai As Decimal
        Dim SaidaiZai As Decimal
        ''' <summary>
        ''' Setting zero here only matters when a value is reused, because a newly declared
        ''' structure already has every Decimal field at 0.
        ''' </summary>
        Public Sub Initialize()
            JituSur = 0    ' 実数量
            JituJur = 0
            YukoSur = 0    ' 有効数量（引当後数量）
            YukoJur = 0    ' 有効重量
            SaiteiZai = 0  ' 最低在庫基準（数量）
            SaidaiZai = 0  ' 最大在庫基準（数量）
        End Sub
    End Structure
    Public Structure typDef_input_ZaikoChecked
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_CD As String
        Dim KJN_YMD As String
        Dim LOT_RENBAN As Integer
    End Structure
End Module
