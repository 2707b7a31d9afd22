''' <summary>
''' 伝票設定：MDL_Main.g_Settei の表示設定・機能設定を切り替える。OK のときだけ書き戻す（SlipSettingsForm）。
''' </summary>
Public Class FRM_D01_011
    Inherits SlipSettingsForm

    Public Sub New()
        ' The g_Settei lists are passed as they are, and names and flags pair by index.
        MyBase.New("伝票設定", MDL_Main.g_Settei.Hyoji_ItemName, MDL_Main.g_Settei.Hyoji_ItemValue,
                   MDL_Main.g_Settei.Kinou_ItemName, MDL_Main.g_Settei.Kinou_ItemValue)
    End Sub

End Class
