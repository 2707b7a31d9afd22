Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

End Class
