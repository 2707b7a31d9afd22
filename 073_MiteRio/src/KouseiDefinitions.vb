''' <summary>
''' 構成品マスタクラス(CLS_M59_Kousei)の戻り値
''' </summary>
Module KouseiDefinitions
    ''' <summary>正常</summary>
    Public Const cRTN_SEIJOU As Integer = Com01Def.C_NORMAL
    ''' <summary>該当データなし</summary>
    Public Const cRTN_NOTFOUND As Integer = Com01Def.C_NOTHING
    ''' <summary>キー重複・他端末で更新済</summary>
    Public Const cRTN_DUPLICATE As Integer = Com01Def.C_DBDOUBLE
    ''' <summary>ロック中</summary>
    Public Const cRTN_LOCK As Integer = Com01Def.C_LOCK
    ''' <summary>他端末で削除済</summary>
    Public Const cRTN_NOTEXIST As Integer = -150
End Module
