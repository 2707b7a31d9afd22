Partial Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSyokeihiTitle As System.Windows.Forms.Label
    Friend WithEvents lblSrsrchTop As System.Windows.Forms.Label
    Friend WithEvents grpHinSyosai As System.Windows.Forms.GroupBox
    Friend WithEvents spdSub As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdSub_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnKettei As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
End Class
