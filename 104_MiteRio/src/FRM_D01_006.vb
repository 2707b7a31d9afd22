
''' <summary>
''' 値引入力（税率別）：税率別集計 MDL_Main.g_TotalByZeirit の KIN_Neb を税率ごとに入力する。OK のときだけ書き戻す。
''' 形は共通の ZeiritAmountForm。
''' </summary>
Public Class FRM_D01_006
    Inherits ZeiritAmountForm

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        MyBase.New(Function() MDL_Main.g_TotalByZeirit.Count, "値引入力（税率別）", "税処理区分：" & PI_TaxProcFl.ToString, "金額", "値引額",
                   Function(i) New Object() {MDL_Main.g_TotalByZeirit(i).KAZEI_RM, MDL_Main.g_TotalByZeirit(i).ZEIRIT, MDL_Main.g_TotalByZeirit(i).KIN, MDL_Main.g_TotalByZeirit(i).KIN_Neb},
                   Sub(i, v)
                       ' typTotalByZeirit is a Structure, so the element is copied out, changed
                       ' and stored back; assigning KIN_Neb through the list indexer would not
                       ' compile.
                       Dim tot As MDL_Main.typTotalByZeirit = MDL_Main.g_TotalByZeirit(i)
                       tot.KIN_Neb = v
                       MDL_Main.g_TotalByZeirit(i) = tot
                   End Sub)
    End Sub

End Class
