' 税処理区分変更。FRM_D11_001.btnChangeTaxProcFl_Click から開かれる。
' 呼出元（売上入力）とは MDL_Main.g_nTaxProcFl で受け渡し、OK のときだけ書き戻す（TaxProcFlSelectForm）。
' 一覧の順は売上入力の税処理区分コンボ enmCboTaxProcFlLstIdx と同じ。
Public Class FRM_D11_009
    Inherits TaxProcFlSelectForm

    ''' <summary>
    ''' Values and captions pair by position, e.g. DenUti with 伝票毎内税. Reorder both arrays together.
    ''' </summary>
    Public Sub New()
        MyBase.New({FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenUti},
                   {"請求時外税", "伝票毎外税", "伝票毎内税"},
                   Function() MDL_Main.g_nTaxProcFl, Sub(v) MDL_Main.g_nTaxProcFl = v)
    End Sub

End Class
