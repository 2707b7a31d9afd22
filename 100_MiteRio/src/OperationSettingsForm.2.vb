Partial Public Class OperationSettingsForm
    Inherits CommonFormBase

End Class
