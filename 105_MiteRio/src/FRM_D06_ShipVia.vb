' 運送方法入力(Ship Via)。FRM_D06_001.btnShipVia_Click から開かれる。
' g_sShipVia を受け取って表示し、OK のときだけ入力内容を g_sShipVia に戻す（SlipTextInputForm）。
Public Class FRM_D06_ShipVia
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("運送方法入力", Function() g_sShipVia, Sub(v) g_sShipVia = v)
    End Sub
End Class
