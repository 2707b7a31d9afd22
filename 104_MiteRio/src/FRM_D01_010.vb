
''' <summary>
''' 消費税入力（税率別）：税率別集計 MDL_Main.g_TotalByZeirit の IKKATUZEI を税率ごとに入力する。OK のときだけ書き戻す。
''' 形は共通の ZeiritAmountForm。
''' </summary>
Public Class FRM_D01_010
    Inherits ZeiritAmountForm

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        ' Each row's array is KAZEI_RM, ZEIRIT, KIN and IKKATUZEI in that order; the setter copies
        ' the Structure element, changes IKKATUZEI and stores it back by index.
        MyBase.New(Function() MDL_Main.g_TotalByZeirit.Count, "消費税入力（税率別）", "税処理区分：" & PI_TaxProcFl.ToString, "金額", "消費税額",
                   Function(i) New Object() {MDL_Main.g_TotalByZeirit(i).KAZEI_RM, MDL_Main.g_TotalByZeirit(i).ZEIRIT, MDL_Main.g_TotalByZeirit(i).KIN, MDL_Main.g_TotalByZeirit(i).IKKATUZEI},
                   Sub(i, v)
                       Dim tot As MDL_Main.typTotalByZeirit = MDL_Main.g_TotalByZeirit(i)
                       tot.IKKATUZEI = v
                       MDL_Main.g_TotalByZeirit(i) = tot
                   End Sub)
    End Sub

End Class
