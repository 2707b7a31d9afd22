' Ship Via。FRM_D11_001 から開かれる。
' 呼出元（売上入力）とは MDL_Main.g_sShipVia で受け渡し、OK のときだけ書き戻す（SlipTextInputForm）。
Public Class FRM_D11_ShipVia
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("Ship Via", Function() MDL_Main.g_sShipVia, Sub(v) MDL_Main.g_sShipVia = v)
    End Sub

End Class
