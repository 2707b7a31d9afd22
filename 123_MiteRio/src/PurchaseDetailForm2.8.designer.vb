Partial Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

End Class
