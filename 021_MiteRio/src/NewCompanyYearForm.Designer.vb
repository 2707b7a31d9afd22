<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewCompanyYearForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewCompanyYearForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblToYmd = New System.Windows.Forms.Label()
        Me.lblKisu = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblFromYmd = New System.Windows.Forms.Label()
        Me.txtSetlYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblZenToYmd = New System.Windows.Forms.Label()
        CType(Me.txtSetlYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "決算年月日を指定してください"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(190, 157)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(69, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(115, 157)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(69, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "西暦自年月日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "西暦至年月日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "期数"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToYmd
        '
        Me.lblToYmd.AutoSize = True
        Me.lblToYmd.Location = New System.Drawing.Point(135, 130)
        Me.lblToYmd.Name = "lblToYmd"
        Me.lblToYmd.Size = New System.Drawing.Size(77, 13)
        Me.lblToYmd.TabIndex = 8
        Me.lblToYmd.Text = "9999/99/99"
        '
        'lblKisu
        '
        Me.lblKisu.Location = New System.Drawing.Point(135, 83)
        Me.lblKisu.Name = "lblKisu"
        Me.lblKisu.Size = New System.Drawing.Size(49, 13)
        Me.lblKisu.TabIndex = 8
        Me.lblKisu.Text = "Label5"
        Me.lblKisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(190, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "期"
        '
        'lblFromYmd
        '
        Me.lblFromYmd.AutoSize = True
        Me.lblFromYmd.Location = New System.Drawing.Point(135, 107)
        Me.lblFromYmd.Name = "lblFromYmd"
        Me.lblFromYmd.Size = New System.Drawing.Size(77, 13)
        Me.lblFromYmd.TabIndex = 8
        Me.lblFromYmd.Text = "9999/99/99"
        '
        'txtSetlYmd
        '
        Me.txtSetlYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSetlYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSetlYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSetlYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSetlYmd.Location = New System.Drawing.Point(24, 47)
        Me.txtSetlYmd.Name = "txtSetlYmd"
        Me.txtSetlYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSetlYmd.orgMaxValue = "9999/12/31"
        Me.txtSetlYmd.orgMinValue = "0001/01/01"
        Me.txtSetlYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSetlYmd.Size = New System.Drawing.Size(109, 19)
        Me.txtSetlYmd.TabIndex = 0
        Me.txtSetlYmd.Value = New Date(2015, 7, 22, 15, 39, 50, 0)
        '
        'lblZenToYmd
        '
        Me.lblZenToYmd.AutoSize = True
        Me.lblZenToYmd.Location = New System.Drawing.Point(32, 31)
        Me.lblZenToYmd.Name = "lblZenToYmd"
        Me.lblZenToYmd.Size = New System.Drawing.Size(224, 13)
        Me.lblZenToYmd.TabIndex = 2
        Me.lblZenToYmd.Text = "（前年 西暦至年月日 9999/99/99)"
        '
        'NewCompanyYearForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(275, 187)
        Me.Controls.Add(Me.lblFromYmd)
        Me.Controls.Add(Me.lblToYmd)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblKisu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtSetlYmd)
        Me.Controls.Add(Me.lblZenToYmd)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewCompanyYearForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "販売年度追加"
        CType(Me.txtSetlYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSetlYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblToYmd As System.Windows.Forms.Label
    Friend WithEvents lblKisu As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblFromYmd As System.Windows.Forms.Label
    Friend WithEvents lblZenToYmd As System.Windows.Forms.Label
End Class
