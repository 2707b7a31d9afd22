Partial Class CompletedGoodsLotForm
    Inherits System.Windows.Forms.Form

End Class
