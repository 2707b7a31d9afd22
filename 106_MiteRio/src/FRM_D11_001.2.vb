Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

End Class
