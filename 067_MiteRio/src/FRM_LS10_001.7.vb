' Declares the private data shapes used by this form: one record per sheet row, one record per tax
' line, and the column order of the result sheet. Each structure has an Initialize method that
' sets every field to a fixed default before the record is filled.
Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

#Region "構造体定義エリア"
    '" **************************************************************************************************
    '" *   構造体の定義
    '" **************************************************************************************************
    ''----------------------------------------------------------------
    ''支出精算マスタ登録シートの最小行単位
    ''----------------------------------------------------------------
    Private Structure typResult
        Dim SIHSK_CD As String
        Dim SIHSK_NM1 As String
        Dim SIHSK_NM2 As String
        Dim SIHSK_RM As String

        Dim ST_SHZN_YMD As String
        Dim ST_SHZN_KIN As Decimal
        Dim TIKU_CD As String
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        Dim EIG_TNT_CD As String


        Dim SIRSK_BNR_CD1 As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl

        Dim SHA_SIM_YMD As String
        Dim CNTER As Integer
        Dim M29_BUKA_CD As String
        Dim M28_JIGYOU_CD As String
        Dim DENPYO_CNT As Integer
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs  'SetSpdResultから呼び出されるチェックルーチンで使用項目

        ''' <summary>
        ''' Sets every field, including the nested SimeYmdChkArgs through its own Initialize. CNTER
        ''' starts at -1 while DENPYO_CNT starts at 0, and the three flag fields start at Down or
        ''' SeiqSoto.
        ''' </summary>
        Public Sub Initialize()
            SIHSK_CD = ""
            SIHSK_NM1 = ""
            SIHSK_NM2 = ""
            SIHSK_RM = ""
            ST_SHZN_YMD = ""
            ST_SHZN_KIN = 0
            TIKU_CD = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            EIG_TNT_CD = ""
            SIRSK_BNR_CD1 = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            SHA_SIM_YMD = ""
            CNTER = -1
            M29_BUKA_CD = ""
            M28_JIGYOU_CD = ""
            DENPYO_CNT = 0

            SimeYmdChkArgs.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the amounts for one KAZEI_CD and ZEIRIT pair; its Initialize clears the code and
    ''' zeroes the rate and all four amounts.
    ''' </summary>
    Private Structure typBdZeiLine
        Dim KAZEI_CD As String
        Dim ZEIRIT As Integer
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim KAIK_IKKATUZEI As Decimal
        Dim MIHA_IKKATUZEI As Decimal
        Public Sub Initialize()
            KAZEI_CD = ""
            ZEIRIT = 0
            ZEI = 0
            IKKATUZEI = 0
            KAIK_IKKATUZEI = 0
            MIHA_IKKATUZEI = 0
        End Sub
    End Structure

#End Region

#Region "=== 列挙型の宣言 ==="
    ''' <summary>
    ''' Column positions of the result sheet, numbered from 0 in declaration order. ColCnt comes
    ''' after the last column, so its value, 5, is the number of columns before it.
    ''' </summary>
    Private Enum colIdx
        SIHSK_CD
        SIHSK_NM1
        SIHSK_NM2
        DENPYO_CNT
        SHA_SIM_YMD
        ColCnt
    End Enum

#End Region

End Class
