' メモ入力。FRM_D06_001.btnMemo_Click から開かれる。
' g_sMemo を受け取って表示し、OK のときだけ入力内容を g_sMemo に戻す（SlipTextInputForm）。
Public Class FRM_D06_002
    Inherits SlipTextInputForm

    Public Sub New()
        MyBase.New("メモ入力", Function() g_sMemo, Sub(v) g_sMemo = v)
    End Sub
End Class
