<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseBackupForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.lblFileSitei = New System.Windows.Forms.Label()
        Me.txtFileNm = New Ctl_GcColorText(Me.components)
        Me.chkSitei = New System.Windows.Forms.CheckBox()
        Me.btnJikkoBackup = New System.Windows.Forms.Button()
        Me.lblCopy = New System.Windows.Forms.Label()
        Me.btnSansyoCopyDir = New System.Windows.Forms.Button()
        Me.txtCopyDir = New Ctl_GcColorText(Me.components)
        Me.btnJikkoCopy = New System.Windows.Forms.Button()
        Me.lblTyuui = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSansyoDir = New System.Windows.Forms.Button()
        Me.txtDir = New Ctl_GcColorText(Me.components)
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerBackup = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.bgWorkerCopy = New System.ComponentModel.BackgroundWorker()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopyDir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 317)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        '
        'btnF7
        '
        Me.btnF7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF8.Location = New System.Drawing.Point(292, 3)
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.lblFrmTitle.Text = "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 283)
        Me.pnl1.TabIndex = 1
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.lblFileSitei)
        Me.pnlItiran.Controls.Add(Me.txtFileNm)
        Me.pnlItiran.Controls.Add(Me.chkSitei)
        Me.pnlItiran.Controls.Add(Me.btnJikkoBackup)
        Me.pnlItiran.Controls.Add(Me.lblCopy)
        Me.pnlItiran.Controls.Add(Me.btnSansyoCopyDir)
        Me.pnlItiran.Controls.Add(Me.txtCopyDir)
        Me.pnlItiran.Controls.Add(Me.btnJikkoCopy)
        Me.pnlItiran.Controls.Add(Me.lblTyuui)
        Me.pnlItiran.Controls.Add(Me.Label1)
        Me.pnlItiran.Controls.Add(Me.btnSansyoDir)
        Me.pnlItiran.Controls.Add(Me.txtDir)
        Me.pnlItiran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiran.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(790, 281)
        Me.pnlItiran.TabIndex = 1
        '
        'lblFileSitei
        '
        Me.lblFileSitei.AutoSize = True
        Me.lblFileSitei.Location = New System.Drawing.Point(46, 94)
        Me.lblFileSitei.Name = "lblFileSitei"
        Me.lblFileSitei.Size = New System.Drawing.Size(203, 13)
        Me.lblFileSitei.TabIndex = 15
        Me.lblFileSitei.Text = "ファイル名を指定してください"
        '
        'txtFileNm
        '
        Me.txtFileNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFileNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtFileNm.DropDown.AllowDrop = False
        Me.txtFileNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFileNm.HighlightText = True
        Me.txtFileNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFileNm.Location = New System.Drawing.Point(255, 91)
        Me.txtFileNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFileNm.Name = "txtFileNm"
        Me.txtFileNm.Size = New System.Drawing.Size(165, 19)
        Me.txtFileNm.TabIndex = 4
        '
        'chkSitei
        '
        Me.chkSitei.AutoSize = True
        Me.chkSitei.Location = New System.Drawing.Point(30, 74)
        Me.chkSitei.Name = "chkSitei"
        Me.chkSitei.Size = New System.Drawing.Size(222, 17)
        Me.chkSitei.TabIndex = 3
        Me.chkSitei.Text = "規定外のファイル名を指定する"
        Me.chkSitei.UseVisualStyleBackColor = True
        '
        'btnJikkoBackup
        '
        Me.btnJikkoBackup.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJikkoBackup.ForeColor = System.Drawing.Color.White
        Me.btnJikkoBackup.Location = New System.Drawing.Point(550, 27)
        Me.btnJikkoBackup.Name = "btnJikkoBackup"
        Me.btnJikkoBackup.Size = New System.Drawing.Size(152, 44)
        Me.btnJikkoBackup.TabIndex = 2
        Me.btnJikkoBackup.Text = "バックアップ実行"
        Me.btnJikkoBackup.UseVisualStyleBackColor = False
        '
        'lblCopy
        '
        Me.lblCopy.AutoSize = True
        Me.lblCopy.Location = New System.Drawing.Point(13, 132)
        Me.lblCopy.Name = "lblCopy"
        Me.lblCopy.Size = New System.Drawing.Size(119, 13)
        Me.lblCopy.TabIndex = 12
        Me.lblCopy.Text = "コピー先フォルダ"
        '
        'btnSansyoCopyDir
        '
        Me.btnSansyoCopyDir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyoCopyDir.ForeColor = System.Drawing.Color.White
        Me.btnSansyoCopyDir.Location = New System.Drawing.Point(469, 147)
        Me.btnSansyoCopyDir.Name = "btnSansyoCopyDir"
        Me.btnSansyoCopyDir.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyoCopyDir.TabIndex = 6
        Me.btnSansyoCopyDir.Text = "参照"
        Me.btnSansyoCopyDir.UseVisualStyleBackColor = False
        '
        'txtCopyDir
        '
        Me.txtCopyDir.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCopyDir.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtCopyDir.DropDown.AllowDrop = False
        Me.txtCopyDir.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCopyDir.HighlightText = True
        Me.txtCopyDir.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCopyDir.Location = New System.Drawing.Point(16, 149)
        Me.txtCopyDir.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCopyDir.Name = "txtCopyDir"
        Me.txtCopyDir.Size = New System.Drawing.Size(447, 19)
        Me.txtCopyDir.TabIndex = 5
        '
        'btnJikkoCopy
        '
        Me.btnJikkoCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJikkoCopy.ForeColor = System.Drawing.Color.White
        Me.btnJikkoCopy.Location = New System.Drawing.Point(550, 136)
        Me.btnJikkoCopy.Name = "btnJikkoCopy"
        Me.btnJikkoCopy.Size = New System.Drawing.Size(152, 44)
        Me.btnJikkoCopy.TabIndex = 7
        Me.btnJikkoCopy.Text = "コピーの実行"
        Me.btnJikkoCopy.UseVisualStyleBackColor = False
        '
        'lblTyuui
        '
        Me.lblTyuui.ForeColor = System.Drawing.Color.Blue
        Me.lblTyuui.Location = New System.Drawing.Point(13, 206)
        Me.lblTyuui.Name = "lblTyuui"
        Me.lblTyuui.Size = New System.Drawing.Size(755, 29)
        Me.lblTyuui.TabIndex = 5
        Me.lblTyuui.Text = "※スタンドアロンではない場合およびこの端末がDBサーバではない場合、\\で始まるネットワー" &
    "クフォルダを指定してください"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "保存先フォルダ"
        '
        'btnSansyoDir
        '
        Me.btnSansyoDir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyoDir.ForeColor = System.Drawing.Color.White
        Me.btnSansyoDir.Location = New System.Drawing.Point(469, 38)
        Me.btnSansyoDir.Name = "btnSansyoDir"
        Me.btnSansyoDir.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyoDir.TabIndex = 1
        Me.btnSansyoDir.Text = "参照"
        Me.btnSansyoDir.UseVisualStyleBackColor = False
        '
        'txtDir
        '
        Me.txtDir.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDir.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtDir.DropDown.AllowDrop = False
        Me.txtDir.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDir.HighlightText = True
        Me.txtDir.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDir.Location = New System.Drawing.Point(16, 40)
        Me.txtDir.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDir.Name = "txtDir"
        Me.txtDir.Size = New System.Drawing.Size(447, 19)
        Me.txtDir.TabIndex = 0
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgWorkerBackup
        '
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 289)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 28)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'bgWorkerCopy
        '
        '
        'DatabaseBackupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 359)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_F15_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        Me.pnlItiran.PerformLayout()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopyDir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlItiran As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents bgWorkerBackup As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSansyoDir As Button
    Friend WithEvents txtDir As Ctl_GcColorText
    Friend WithEvents btnJikkoBackup As Button
    Friend WithEvents lblCopy As Label
    Friend WithEvents btnSansyoCopyDir As Button
    Friend WithEvents txtCopyDir As Ctl_GcColorText
    Friend WithEvents btnJikkoCopy As Button
    Friend WithEvents txtFileNm As Ctl_GcColorText
    Friend WithEvents chkSitei As CheckBox
    Friend WithEvents FolderDialog As FolderBrowserDialog
    Friend WithEvents bgWorkerCopy As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblFileSitei As Label
    Friend WithEvents lblTyuui As Label
End Class
