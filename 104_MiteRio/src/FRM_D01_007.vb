''' <summary>
''' Vessel入力：呼出元（見積入力）とは MDL_D01_001.g_sVessel で受け渡す。OK のときだけ書き戻す（SlipTextInputForm）。
''' </summary>
Public Class FRM_D01_007
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("Vessel", Function() MDL_D01_001.g_sVessel, Sub(v) MDL_D01_001.g_sVessel = v)
    End Sub

End Class
