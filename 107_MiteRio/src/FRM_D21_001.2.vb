Option Strict Off
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports common.LevDB
Imports common.ComFunction
Imports common.FixedTermDb
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Fields
Imports GrapeCity.Win.ElTabelle.JSpread
Imports GrapeCity.ApplicationFramework.Windows
Imports GrapeCity.ApplicationFramework.Windows.Forms
Imports GrapeCity.ApplicationFramework.Integration
Imports CASTCommon
Imports JBCmn01.JBCmn01.Fnd.Ctrl

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region " Forms Designer Generated Code "

#End Region

End Class
