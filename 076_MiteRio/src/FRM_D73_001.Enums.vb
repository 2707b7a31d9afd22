' Declares private integer enums for this partial form class: zero-based list column positions and
' mode values.
Option Explicit On

Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports Common
Imports MiteRio.Com01

Partial Public Class FRM_D73_001
    Inherits MiteRio.FRM_COM01_001

#Region "列挙体"

    '-- 一覧の列
    Private Enum ColIdx1 As Integer
        ''' <summary>
        ''' Later members count up by one, so FB_FILE_NM is 18; inserting a member shifts every
        ''' index after it.
        ''' </summary>
        TOKSK_CD = 0
        TOKSK_NM
        TAISYO_FL
        FURI_YMD
        FURI_KIN
        TESU_KIN
        NEBI_KIN
        NYU_TOTAL_KIN
        KAISYU_KIN
        SA_KIN
        IRAININ_NM
        BANK_CD
        BANK_KM
        SITEN_CD
        SITEN_KM
        KOZA_SYU
        KOZA_NO
        BIKOU
        FB_FILE_NM
    End Enum

    ''' <summary>
    ''' Values run from 0 to 3 in declared order.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init
        Result
        Changed
    End Enum
#End Region
End Class
