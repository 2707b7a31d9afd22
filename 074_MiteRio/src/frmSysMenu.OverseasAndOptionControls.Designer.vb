Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripMenuItem_FAQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents lblSelfUserID As System.Windows.Forms.Label
    Friend WithEvents menuItemLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemDelDenData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemOpelog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblZaiDoc_7 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStrip_LZ15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPageGai As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTyohyoGai As System.Windows.Forms.TabPage
    Friend WithEvents lblGaiDoc_4 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnGaiDoc As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button91 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents btnMenuGai As System.Windows.Forms.Button
    Friend WithEvents 輸出入管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_LS44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblGaiDoc_5 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStrip_LS45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オプションToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_WebReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_F92 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_F93 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStrip_LU54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblZaiDoc_8 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStrip_LZ16 As System.Windows.Forms.ToolStripMenuItem
End Class
