Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

End Class
