<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FbTransferForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FbTransferForm))
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.LineBreakCheck = New MiteRio.Ctl_ColorCheck()
        Me.chkEof = New MiteRio.Ctl_ColorCheck()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnForderDialog = New System.Windows.Forms.Button()
        Me.OutputDirBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutputDirBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 320)
        '
        'btnF5
        '
        Me.btnF5.Text = "作成"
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
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "FBデータ作成"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.OutputDirBox)
        Me.pnl1.Controls.Add(Me.btnForderDialog)
        Me.pnl1.Controls.Add(Me.Label6)
        Me.pnl1.Controls.Add(Me.Label4)
        Me.pnl1.Controls.Add(Me.cboPrinter)
        Me.pnl1.Controls.Add(Me.chkPreview)
        Me.pnl1.Controls.Add(Me.Label3)
        Me.pnl1.Controls.Add(Me.chkEof)
        Me.pnl1.Controls.Add(Me.LineBreakCheck)
        Me.pnl1.Controls.Add(Me.txtDenYmd)
        Me.pnl1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 286)
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(100, 20)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(105, 19)
        Me.txtDenYmd.TabIndex = 1
        Me.txtDenYmd.Value = New Date(2010, 7, 5, 16, 16, 56, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(20, 20)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblDenYmd_Title.TabIndex = 0
        Me.lblDenYmd_Title.Text = "支払日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LineBreakCheck
        '
        Me.LineBreakCheck.AutoSize = True
        Me.LineBreakCheck.Checked = True
        Me.LineBreakCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LineBreakCheck.Location = New System.Drawing.Point(25, 55)
        Me.LineBreakCheck.Name = "LineBreakCheck"
        Me.LineBreakCheck.Size = New System.Drawing.Size(383, 17)
        Me.LineBreakCheck.TabIndex = 2
        Me.LineBreakCheck.Text = "各レコードの最後の2バイトを区切り文字[0D・0A]とする"
        Me.LineBreakCheck.UseVisualStyleBackColor = True
        '
        'chkEof
        '
        Me.chkEof.AutoSize = True
        Me.chkEof.Checked = True
        Me.chkEof.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEof.Location = New System.Drawing.Point(25, 80)
        Me.chkEof.Name = "chkEof"
        Me.chkEof.Size = New System.Drawing.Size(250, 17)
        Me.chkEof.TabIndex = 3
        Me.chkEof.Text = "データの最後にＥＯＦ[1A]を付ける"
        Me.chkEof.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "印刷設定"
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Checked = True
        Me.chkPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreview.Location = New System.Drawing.Point(25, 145)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(166, 17)
        Me.chkPreview.TabIndex = 4
        Me.chkPreview.Text = "プレビューを表示する"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(20, 170)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "プリンタ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboPrinter.DisabledForeColor = System.Drawing.Color.Black
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboPrinter.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(100, 170)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(364, 19)
        Me.cboPrinter.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "出力先フォルダ"
        '
        'btnForderDialog
        '
        Me.btnForderDialog.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnForderDialog.ForeColor = System.Drawing.Color.White
        Me.btnForderDialog.Location = New System.Drawing.Point(706, 231)
        Me.btnForderDialog.Name = "btnForderDialog"
        Me.btnForderDialog.Size = New System.Drawing.Size(60, 27)
        Me.btnForderDialog.TabIndex = 8
        Me.btnForderDialog.Text = "参照"
        Me.btnForderDialog.UseVisualStyleBackColor = False
        '
        'OutputDirBox
        '
        Me.OutputDirBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.OutputDirBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.OutputDirBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OutputDirBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.OutputDirBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OutputDirBox.DisabledForeColor = System.Drawing.Color.Black
        Me.OutputDirBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.OutputDirBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.OutputDirBox.ForeColor = System.Drawing.Color.Black
        Me.OutputDirBox.HighlightText = True
        Me.OutputDirBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.OutputDirBox.Location = New System.Drawing.Point(20, 235)
        Me.OutputDirBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.OutputDirBox.Name = "OutputDirBox"
        Me.OutputDirBox.ReadOnly = True
        Me.OutputDirBox.Size = New System.Drawing.Size(680, 19)
        Me.OutputDirBox.TabIndex = 7
        Me.OutputDirBox.Text = "C:\Temp"
        '
        'FbTransferForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 362)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F51_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FBデータ作成"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OutputDirBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkEof As MiteRio.Ctl_ColorCheck
    Friend WithEvents LineBreakCheck As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtDenYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnForderDialog As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OutputDirBox As MiteRio.Ctl_GcColorText
End Class
