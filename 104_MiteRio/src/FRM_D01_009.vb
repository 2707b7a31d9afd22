''' <summary>
''' 税処理区分変更：呼出元（見積入力）とは MDL_D01_001.g_nTaxProcFl で受け渡す。OK のときだけ書き戻す（TaxProcFlSelectForm）。
''' 一覧の順は見積入力の税処理区分コンボと同じ。
''' </summary>
Public Class FRM_D01_009
    Inherits TaxProcFlSelectForm

    Public Sub New()
        ' The value and label arrays pair by position, for example SeiqSoto with 請求時外税.
        MyBase.New({FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenUti, FKDef.genmTaxProcFl.Nasi},
                   {"請求時外税", "伝票毎外税", "伝票毎内税", "税計算なし"},
                   Function() MDL_D01_001.g_nTaxProcFl, Sub(v) MDL_D01_001.g_nTaxProcFl = v)
    End Sub

End Class
