<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M09_003
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M09_003))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtCdMoto = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblRmMoto = New System.Windows.Forms.Label()
        Me.txtCdSaki = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblRmSaki = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.txtCdMoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCdSaki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(284, 94)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(94, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "閉じる(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(184, 94)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(94, 26)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "実行(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'txtCdMoto
        '
        Me.txtCdMoto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCdMoto.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCdMoto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCdMoto.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCdMoto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat1
        Me.txtCdMoto.Format = "Aa9#"
        Me.txtCdMoto.HighlightText = True
        Me.txtCdMoto.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCdMoto.Location = New System.Drawing.Point(93, 9)
        Me.txtCdMoto.MaxLength = 14
        Me.txtCdMoto.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCdMoto.Name = "txtCdMoto"
        Me.txtCdMoto.orgInvalidCdClear = True
        Me.txtCdMoto.orgLabelNm1 = Nothing
        Me.txtCdMoto.orgLabelNm2 = Nothing
        Me.txtCdMoto.orgLabelRm = Me.lblRmMoto
        Me.txtCdMoto.orgNeedKeyDownSansyo = True
        Me.txtCdMoto.orgNeedValidCheck = True
        Me.txtCdMoto.orgNeedZaikoYou = False
        Me.txtCdMoto.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCdMoto.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.GcShortcut1.SetShortcuts(Me.txtCdMoto, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtCdMoto}, New String() {"ShortcutClear"}))
        Me.txtCdMoto.Size = New System.Drawing.Size(120, 19)
        Me.txtCdMoto.TabIndex = 0
        '
        'lblRmMoto
        '
        Me.lblRmMoto.AutoSize = True
        Me.lblRmMoto.Location = New System.Drawing.Point(224, 12)
        Me.lblRmMoto.Name = "lblRmMoto"
        Me.lblRmMoto.Size = New System.Drawing.Size(147, 13)
        Me.lblRmMoto.TabIndex = 10
        Me.lblRmMoto.Text = "複写元略名ＫＫＫＫＱ"
        '
        'txtCdSaki
        '
        Me.txtCdSaki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCdSaki.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCdSaki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCdSaki.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCdSaki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat1
        Me.txtCdSaki.Format = "Aa9#"
        Me.txtCdSaki.HighlightText = True
        Me.txtCdSaki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCdSaki.Location = New System.Drawing.Point(93, 62)
        Me.txtCdSaki.MaxLength = 14
        Me.txtCdSaki.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCdSaki.Name = "txtCdSaki"
        Me.txtCdSaki.orgInvalidCdClear = True
        Me.txtCdSaki.orgLabelNm1 = Nothing
        Me.txtCdSaki.orgLabelNm2 = Nothing
        Me.txtCdSaki.orgLabelRm = Me.lblRmSaki
        Me.txtCdSaki.orgNeedKeyDownSansyo = True
        Me.txtCdSaki.orgNeedValidCheck = True
        Me.txtCdSaki.orgNeedZaikoYou = False
        Me.txtCdSaki.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCdSaki.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtCdSaki.Size = New System.Drawing.Size(120, 19)
        Me.txtCdSaki.TabIndex = 1
        '
        'lblRmSaki
        '
        Me.lblRmSaki.AutoSize = True
        Me.lblRmSaki.Location = New System.Drawing.Point(224, 65)
        Me.lblRmSaki.Name = "lblRmSaki"
        Me.lblRmSaki.Size = New System.Drawing.Size(147, 13)
        Me.lblRmSaki.TabIndex = 10
        Me.lblRmSaki.Text = "複写先略名ＫＫＫＫＱ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "複写元"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "複写先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(125, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 35)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "↓"
        '
        'FRM_M09_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(388, 127)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRmSaki)
        Me.Controls.Add(Me.lblRmMoto)
        Me.Controls.Add(Me.txtCdSaki)
        Me.Controls.Add(Me.txtCdMoto)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M09_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "複写指定"
        CType(Me.txtCdMoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCdSaki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtCdMoto As Ctl_GcCdBox
    Friend WithEvents txtCdSaki As Ctl_GcCdBox
    Friend WithEvents lblRmMoto As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblRmSaki As Label
    Friend WithEvents Label1 As Label
End Class
