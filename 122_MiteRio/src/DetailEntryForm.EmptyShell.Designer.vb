Partial Class DetailEntryForm
    Inherits System.Windows.Forms.Form

End Class
