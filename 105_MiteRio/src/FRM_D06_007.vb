' 船名入力(Vessel)。FRM_D06_001.btnVessel_Click から開かれる。
' g_sVessel を受け取って表示し、OK のときだけ入力内容を g_sVessel に戻す（SlipTextInputForm）。
Public Class FRM_D06_007
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("Vessel 入力", Function() g_sVessel, Sub(v) g_sVessel = v)
    End Sub
End Class
