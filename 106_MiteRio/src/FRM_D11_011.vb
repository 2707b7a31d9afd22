' 伝票設定。FRM_D11_001 のその他メニュー「伝票設定」から開かれる（SlipSettingsForm）。
' MDL_Main.g_Settei の表示設定・機能設定を切り替える。OK のときだけ書き戻し、表示設定は運用情報に保存する
' （ReadUnyo_Settei と同じキー：gunyHYOJI_SETTEI_TANTO が許可なら担当者、それ以外は 9999）。機能設定は呼出元が保存する。
Public Class FRM_D11_011
    Inherits SlipSettingsForm

    ''' <summary>
    ''' The arguments are g_Settei's own List objects.
    ''' </summary>
    Public Sub New()
        MyBase.New("伝票設定", MDL_Main.g_Settei.Hyoji_ItemName, MDL_Main.g_Settei.Hyoji_ItemValue,
                   MDL_Main.g_Settei.Kinou_ItemName, MDL_Main.g_Settei.Kinou_ItemValue)
    End Sub

    Protected Overrides Sub OnSetteiWritten()
        With MDL_Main.g_Settei
            Dim strTanto As String = If(FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari, FK01.gstrInpMan, "9999")
            ' Each display item is written under its enum-derived name as "1" or "0", e.g. an
            ' unchecked Hyoji_MEMO stores "0". Kinou values are not written here.
            For i As Integer = 0 To .Hyoji_ItemValue.Count - 1
                FK01.FK01_WriteUnyoInfo("D11", strTanto, .Hyoji_ItemName(i), If(.Hyoji_ItemValue(i), "1", "0"), "", True, True, "", "", "", "")
            Next
        End With
    End Sub

End Class
