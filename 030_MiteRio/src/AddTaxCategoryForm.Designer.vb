<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AddTaxCategoryForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddTaxCategoryForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKazeiNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKazei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.txtKazeiNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKazei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(260, 95)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(159, 95)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "登録(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(12, 45)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(105, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "課税区分ｺｰﾄﾞ"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "課税区分名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKazeiNm
        '
        Me.txtKazeiNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKazeiNm.BackColor = System.Drawing.Color.White
        Me.txtKazeiNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKazeiNm.DropDown.AllowDrop = False
        Me.txtKazeiNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKazeiNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKazeiNm.ForeColor = System.Drawing.Color.Black
        Me.txtKazeiNm.HighlightText = True
        Me.txtKazeiNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKazeiNm.Location = New System.Drawing.Point(117, 70)
        Me.txtKazeiNm.MaxLength = 30
        Me.txtKazeiNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKazeiNm.Name = "txtKazeiNm"
        Me.txtKazeiNm.Size = New System.Drawing.Size(232, 19)
        Me.txtKazeiNm.TabIndex = 1
        Me.txtKazeiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKazei
        '
        Me.txtKazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKazei.BackColor = System.Drawing.Color.White
        Me.txtKazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKazei.DropDown.AllowDrop = False
        Me.txtKazei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKazei.ForeColor = System.Drawing.Color.Black
        Me.txtKazei.Format = "H"
        Me.txtKazei.HighlightText = True
        Me.txtKazei.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKazei.Location = New System.Drawing.Point(117, 45)
        Me.txtKazei.MaxLength = 3
        Me.txtKazei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKazei.Name = "txtKazei"
        Me.txtKazei.Size = New System.Drawing.Size(43, 19)
        Me.txtKazei.TabIndex = 0
        Me.txtKazei.Text = "XXX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(315, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "追加する課税区分ｺｰﾄﾞと名称を指定してください"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(329, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "ｺｰﾄﾞと名称以外は追加後に内容を変更してください"
        '
        'AddTaxCategoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(371, 132)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtKazeiNm)
        Me.Controls.Add(Me.txtKazei)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label39)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddTaxCategoryForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "消費税率登録　課税区分追加"
        CType(Me.txtKazeiNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKazei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtKazei As MiteRio.Ctl_GcColorText
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKazeiNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
