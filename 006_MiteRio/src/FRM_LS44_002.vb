''' <summary>
''' 輸入経費リスト　詳細設定：印刷するプリンタを選ぶ（020 の FRM_LS02_002 と同じ画面）。選んだプリンタは
''' メイン画面（FRM_LS44_001）の m_iniKeyPrinterNm に保存し、印刷(F10)がそれを読む。
''' </summary>
Public Class FRM_LS44_002
    Inherits FRM_LS02_002

    Public Sub New()
        MyBase.New("FRM_LS44_001", m_iniKeyPrinterNm, "輸入経費リスト")
    End Sub

End Class
