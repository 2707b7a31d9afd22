<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M32_004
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M32_004))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNewTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        CType(Me.txtNewTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(301, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "新規登録する得意先コードを指定してください"
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(156, 72)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 26)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.ForeColor = System.Drawing.Color.Crimson
        Me.lblSetumei.Location = New System.Drawing.Point(16, 48)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(287, 13)
        Me.lblSetumei.TabIndex = 1
        Me.lblSetumei.Text = "この得意先コードは既に登録されています。"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(240, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtNewTokskCd
        '
        Me.txtNewTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNewTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNewTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNewTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNewTokskCd.Format = "Aa9#"
        Me.txtNewTokskCd.HighlightText = True
        Me.txtNewTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNewTokskCd.Location = New System.Drawing.Point(19, 26)
        Me.txtNewTokskCd.MaxLength = 14
        Me.txtNewTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNewTokskCd.Name = "txtNewTokskCd"
        Me.txtNewTokskCd.orgInvalidCdClear = True
        Me.txtNewTokskCd.orgLabelNm1 = Nothing
        Me.txtNewTokskCd.orgLabelNm2 = Nothing
        Me.txtNewTokskCd.orgLabelRm = Nothing
        Me.txtNewTokskCd.orgNeedKeyDownSansyo = True
        Me.txtNewTokskCd.orgNeedValidCheck = False
        Me.txtNewTokskCd.orgNeedZaikoYou = False
        Me.txtNewTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtNewTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtNewTokskCd.Size = New System.Drawing.Size(129, 19)
        Me.txtNewTokskCd.TabIndex = 0
        Me.txtNewTokskCd.Text = "1234567"
        '
        'FRM_M32_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(336, 105)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSetumei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNewTokskCd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M32_004"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "得意先コード指定"
        CType(Me.txtNewTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNewTokskCd As Ctl_GcCdBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents lblSetumei As Label
    Friend WithEvents btnCancel As Button
End Class
