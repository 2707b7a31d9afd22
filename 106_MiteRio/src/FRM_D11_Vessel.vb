' Vessel。FRM_D11_001 から開かれる。
' 呼出元（売上入力）とは MDL_Main.g_sVessel で受け渡し、OK のときだけ書き戻す（SlipTextInputForm）。
Public Class FRM_D11_Vessel
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("Vessel", Function() MDL_Main.g_sVessel, Sub(v) MDL_Main.g_sVessel = v)
    End Sub

End Class
