' 伝票複写設定。FRM_D21_001.SubF10Syori(F10 複写)から開かれる。形は共通の SlipCopyForm。
' g_CopySetting の複写元・複写先の仕入先を表示し、OK のとき入力された仕入先をマスタから読んで New_ 項目に入れる。
Public Class FRM_D21_004
    Inherits SlipCopyForm

    ''' <summary>
    ''' Returns 1 when GetOneSirsk reports nonzero, leaving the New_ supplier fields unchanged and
    ''' its message in PO_ErrMsg. On success it fills them from myData and returns 0.
    ''' </summary>
    Public Sub New(ByVal PI_clsSirsk As CLS_M42_Sirsk)
        MyBase.New("伝票複写", "仕入先",
                   "複写元仕入先　" & g_CopySetting.Old_SIRSK_CD & "　" & g_CopySetting.Old_SIRSK_NM1,
                   g_CopySetting.New_SIRSK_CD, g_CopySetting.New_SIRSK_NM1,
                   Function(PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
                       If PI_clsSirsk.GetOneSirsk(PI_Cd, PO_ErrMsg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then Return 1
                       With PI_clsSirsk.myData
                           ' Trimmed so that blanks padding the master's code and names are not
                           ' carried into the copy target.
                           g_CopySetting.New_SIRSK_CD = .CD.Trim
                           g_CopySetting.New_SIRSK_NM1 = .NM1.Trim
                           g_CopySetting.New_SIRSK_NM2 = .NM2.Trim
                           g_CopySetting.New_TAX_PROC_FL = .TAX_PROC_FL
                           g_CopySetting.New_GENKAKE_FL = .GENKAKE_FL
                       End With
                       Return 0
                   End Function)
    End Sub
End Class
