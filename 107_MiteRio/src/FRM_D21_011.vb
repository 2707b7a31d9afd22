' 伝票設定。FRM_D21_001 のその他メニュー「伝票設定(&D)」から開かれる（SlipSettingsForm）。
' g_Settei の表示設定・機能設定をチェック一覧で示し、OK のときその値を g_Settei に戻す
' (保存と画面への反映は呼出元の ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou が行う)。
Public Class FRM_D21_011
    Inherits SlipSettingsForm

    Public Sub New()
        MyBase.New("伝票設定", g_Settei.Hyoji_ItemName, g_Settei.Hyoji_ItemValue,
                   g_Settei.Kinou_ItemName, g_Settei.Kinou_ItemValue)
    End Sub
End Class
