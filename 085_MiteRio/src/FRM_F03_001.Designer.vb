<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_F03_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F03_001))
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlInport = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFormat = New System.Windows.Forms.Button()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInport.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 162)
        Me.pnlFoot.Size = New System.Drawing.Size(781, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = "取込"
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(781, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "LOT在庫登録"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlInport)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(781, 128)
        Me.pnl1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(301, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "インポートするファイルを指定してください。"
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(582, 24)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(90, 23)
        Me.btnSansyo.TabIndex = 8
        Me.btnSansyo.Text = "参照"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFilePath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.DropDown.AllowDrop = False
        Me.txtFilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFilePath.Location = New System.Drawing.Point(15, 26)
        Me.txtFilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(561, 19)
        Me.txtFilePath.TabIndex = 7
        '
        'pnlInport
        '
        Me.pnlInport.Controls.Add(Me.Label1)
        Me.pnlInport.Controls.Add(Me.btnFormat)
        Me.pnlInport.Controls.Add(Me.txtFilePath)
        Me.pnlInport.Controls.Add(Me.btnSansyo)
        Me.pnlInport.Controls.Add(Me.Label5)
        Me.pnlInport.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInport.Location = New System.Drawing.Point(0, 0)
        Me.pnlInport.Name = "pnlInport"
        Me.pnlInport.Size = New System.Drawing.Size(777, 118)
        Me.pnlInport.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(329, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "インポートファイル作成用のひな形を出力します。"
        '
        'btnFormat
        '
        Me.btnFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFormat.ForeColor = System.Drawing.Color.White
        Me.btnFormat.Location = New System.Drawing.Point(582, 65)
        Me.btnFormat.Name = "btnFormat"
        Me.btnFormat.Size = New System.Drawing.Size(90, 23)
        Me.btnFormat.TabIndex = 22
        Me.btnFormat.Text = "ひな形"
        Me.btnFormat.UseVisualStyleBackColor = False
        '
        'bgWorkerKousin
        '
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'FRM_F03_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(781, 204)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F03_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInport.ResumeLayout(False)
        Me.pnlInport.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label5 As Label
    Friend WithEvents btnSansyo As Button
    Friend WithEvents txtFilePath As Ctl_GcColorText
    Friend WithEvents pnlInport As Panel
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As Label
    Friend WithEvents btnFormat As Button
    Friend WithEvents ofd As OpenFileDialog
End Class
