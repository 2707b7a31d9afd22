Partial Class LedgerSearchForm
    Inherits System.Windows.Forms.Form

End Class
