Partial Class BannerProductSearchForm
    Inherits System.Windows.Forms.Form

End Class
