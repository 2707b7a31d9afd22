''' <summary>
''' Ship Via入力：呼出元（見積入力）とは MDL_D01_001.g_sShipVia で受け渡す。OK のときだけ書き戻す（SlipTextInputForm）。
''' </summary>
Public Class FRM_D01_ShipVia
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("Ship Via", Function() MDL_D01_001.g_sShipVia, Sub(v) MDL_D01_001.g_sShipVia = v)
    End Sub

End Class
