' Declares plain value structures for stock input: one holds six decimal stock figures (actual and
' effective count and weight, minimum and maximum stock) with a reset method, and one is a key
' record of warehouse, item, reference date and lot sequence used for stock checks.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.Serialization


Public Module FKDef_input
    Private Const C_MODULE_NAME As String = "FKDef_input"

#Region "FKDef_input構造体 "

    Public Structure typDef_input_GenZaiko
        Dim JituSur As Decimal          '実数
        Dim JituJur As Decimal          '実重量
        Dim YukoSur As Decimal          '有効数
        Dim YukoJur As Decimal          '有効重量    
        Dim SaiteiZai As Decimal        '最低在庫数
        Dim SaidaiZai As Decimal        '最高在庫数

        ''' <summary>
        ''' Decimal fields already start at zero, so this matters mainly for clearing an instance
        ''' that is being reused.
        ''' </summary>
        Public Sub Initialize()
            JituSur = 0         '実数
            JituJur = 0         '実重量
            YukoSur = 0         '有効数
            YukoJur = 0         '有効重量
            SaiteiZai = 0       '最低在庫数
            SaidaiZai = 0       '最高在庫数
        End Sub
    End Structure

    '在庫チェック用
    Public Structure typDef_input_ZaikoChecked
        Dim SOUKO_CD As String   '倉庫コード
        Dim SOUKO_RM As String   '倉庫略称
        Dim HIN_CD As String     '品名コード
        Dim KJN_YMD As String    '値増=発生年月日、値減=入力年月日
        Dim LOT_RENBAN As Integer    'ﾛｯﾄ連番
    End Structure

#End Region

End Module
