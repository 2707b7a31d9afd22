' 伝票税額設定。FRM_D21_001.txtZeiSum_KeyDown(Space/F4)から開かれる。形は共通の ZeiritAmountForm。
' 税区分・税率ごとの合計(g_TotalByZeirit)を一覧にし、OK のとき入力された一括税額を各行の IKKATUZEI に戻す。
' 呼出元はその後 IKKATUZEI を合計して伝票の消費税とする。
Public Class FRM_D21_005
    Inherits ZeiritAmountForm

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        MyBase.New(Function() g_TotalByZeirit.Count, "伝票税額設定", "", "税抜金額", "消費税額",
                   Function(i) New Object() {g_TotalByZeirit(i).KAZEI_RM, g_TotalByZeirit(i).ZEIRIT, g_TotalByZeirit(i).ZEIOFF, g_TotalByZeirit(i).IKKATUZEI},
                   Sub(i, dec)
                       ' typTotalByZeirit is a value type. The row is copied, given the new
                       ' IKKATUZEI, and stored back at index i, since editing the copy alone
                       ' changes nothing in the list.
                       Dim rec As typTotalByZeirit = g_TotalByZeirit(i)
                       rec.IKKATUZEI = dec
                       g_TotalByZeirit(i) = rec
                   End Sub)
    End Sub
End Class
