' 伝票複写設定。FRM_D11_001.SubF10Syori(F10 複写)から開かれる。形は共通の SlipCopyForm。
' g_CopySetting の複写元・複写先の得意先を表示し、OK のとき入力された得意先をマスタから読んで New_ 項目に入れる。
Public Class FRM_D11_004
    Inherits SlipCopyForm

    ''' <summary>
    ''' Returns 1 when GetOneToksk reports nonzero, leaving the New_ fields unchanged and its
    ''' message in PO_ErrMsg. Otherwise it copies the found customer's code, names and both flags,
    ''' then returns 0.
    ''' </summary>
    Public Sub New(ByVal PI_clsToksk As CLS_M32_Toksk)
        MyBase.New("伝票複写", "得意先",
                   "複写元得意先　" & g_CopySetting.Old_TOKSK_CD & "　" & g_CopySetting.Old_TOKSK_NM1,
                   g_CopySetting.New_TOKSK_CD, g_CopySetting.New_TOKSK_NM1,
                   Function(PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
                       If PI_clsToksk.GetOneToksk(PI_Cd, PO_ErrMsg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then Return 1
                       With PI_clsToksk.myData
                           ' Trimmed so that padding blanks from the master record are not kept in
                           ' the copy target.
                           g_CopySetting.New_TOKSK_CD = .CD.Trim
                           g_CopySetting.New_TOKSK_NM1 = .NM1.Trim
                           g_CopySetting.New_TOKSK_NM2 = .NM2.Trim
                           g_CopySetting.New_TAX_PROC_FL = .TAX_PROC_FL
                           g_CopySetting.New_GENKAKE_FL = .GENKAKE_FL
                       End With
                       Return 0
                   End Function)
    End Sub
End Class
