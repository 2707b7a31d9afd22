' 値引設定。FRM_D11_001.txtNebiki_KeyDown(Space/F4)から開かれる。形は共通の ZeiritAmountForm。
' 税区分・税率ごとの合計(g_TotalByZeirit)を一覧にし、OK のとき入力された値引額を各行の KIN_Neb に戻す。
' 呼出元はその後 KIN_Neb を合計して伝票の値引とする。
Public Class FRM_D11_006
    Inherits ZeiritAmountForm

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        MyBase.New(Function() g_TotalByZeirit.Count, "値引設定", "", "金額", "値引額",
                   Function(i) New Object() {g_TotalByZeirit(i).KAZEI_RM, g_TotalByZeirit(i).ZEIRIT, g_TotalByZeirit(i).KIN, g_TotalByZeirit(i).KIN_Neb},
                   Sub(i, dec)
                       ' As a structure, the row is a copy. It must be written back after KIN_Neb
                       ' is set, or the list keeps the old value.
                       Dim rec As typTotalByZeirit = g_TotalByZeirit(i)
                       rec.KIN_Neb = dec
                       g_TotalByZeirit(i) = rec
                   End Sub)
    End Sub
End Class
