' Holds the shared fields through which the estimate entry screen and its dialogs exchange values.
' FRM_D01_ShipVia, FRM_D01_007 and FRM_D01_009 give getter and setter lambdas over g_sShipVia,
' g_sVessel and g_nTaxProcFl to their base forms, so those dialogs read and write these fields
' directly.
Option Explicit On

Imports MiteRio.FKDef

''' <summary>
''' 見積入力：画面と子画面（メモ・Ship Via・Vessel・税処理区分変更・伝票複写設定）の受け渡し
''' </summary>
Module MDL_D01_001

    Public g_sMemo As String = ""          'メモ
    Public g_sShipVia As String = ""       'Ship Via
    Public g_sVessel As String = ""        'Vessel

    Public g_nSimeType As genmSimeType     '得意先の締切形式（税処理区分変更）
    Public g_nTaxProcFl As genmTaxProcFl   '税処理区分（税処理区分変更）

    ''' <summary>
    ''' 伝票複写設定：Old_ は複写元の見積、New_ は複写先
    ''' </summary>
    Public Structure typCopySetting
        ''' <summary>
        ''' Old_ fields describe the source estimate and New_ fields the copy target; each New_
        ''' field mirrors the Old_ field of the same name.
        ''' </summary>
        Public Old_MDATA_NO As Integer
        Public Old_TOKSK_CD As String
        Public Old_TOKSK_NM1 As String
        Public Old_TOKSK_NM2 As String
        Public Old_TAX_PROC_FL As genmTaxProcFl
        Public Old_DEN_YMD As String
        Public Old_TAN_CD As String
        Public Old_TAN_RM As String

        Public New_TOKSK_CD As String
        Public New_TOKSK_NM1 As String
        Public New_TOKSK_NM2 As String
        Public New_TAX_PROC_FL As genmTaxProcFl
        Public New_DEN_YMD As String
        Public New_TAN_CD As String
        Public New_TAN_RM As String
    End Structure

    Public g_CopySetting As typCopySetting

End Module
