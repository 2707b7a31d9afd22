<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelDenData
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelDenData))
        btnCancel = New System.Windows.Forms.Button()
        btnOK = New System.Windows.Forms.Button()
        Label1 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(components)
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        txtPassword = New Ctl_GcColorText(components)
        Label8 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        CType(txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' btnCancel
        ' 
        btnCancel.BackColor = System.Drawing.Color.FromArgb(CByte(51), CByte(153), CByte(153))
        btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        btnCancel.ForeColor = System.Drawing.Color.White
        btnCancel.Location = New System.Drawing.Point(340, 237)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(122, 30)
        btnCancel.TabIndex = 11
        btnCancel.Text = "キャンセル"
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' btnOK
        ' 
        btnOK.BackColor = System.Drawing.Color.FromArgb(CByte(51), CByte(153), CByte(153))
        btnOK.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        btnOK.ForeColor = System.Drawing.Color.White
        btnOK.Location = New System.Drawing.Point(220, 237)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(114, 30)
        btnOK.TabIndex = 10
        btnOK.Text = "実行"
        btnOK.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.BackColor = System.Drawing.Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label1.ForeColor = System.Drawing.Color.Black
        Label1.Location = New System.Drawing.Point(21, 193)
        Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(117, 21)
        Label1.TabIndex = 12
        Label1.Text = "パスワード"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label5.Location = New System.Drawing.Point(21, 52)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(203, 13)
        Label5.TabIndex = 13
        Label5.Text = "伝票データのみ削除されます。"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label2.ForeColor = System.Drawing.Color.Red
        Label2.Location = New System.Drawing.Point(21, 113)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(301, 13)
        Label2.TabIndex = 14
        Label2.Text = "運用開始後は本処理を実行しないでください。"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label3.Location = New System.Drawing.Point(21, 24)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(343, 13)
        Label3.TabIndex = 13
        Label3.Text = "登録されているすべてのテストデータを削除します。"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label4.Location = New System.Drawing.Point(21, 69)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(385, 13)
        Label4.TabIndex = 13
        Label4.Text = "マスタの登録内容はそのまま残されます。(削除されません)"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label6.ForeColor = System.Drawing.Color.Red
        Label6.Location = New System.Drawing.Point(21, 98)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(315, 13)
        Label6.TabIndex = 14
        Label6.Text = "全ての会社コードの伝票データが削除されます。"
        Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' txtPassword
        ' 
        txtPassword.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        txtPassword.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        txtPassword.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        txtPassword.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        txtPassword.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        txtPassword.HighlightText = True
        txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        txtPassword.Location = New System.Drawing.Point(139, 193)
        txtPassword.MaxLength = 8
        txtPassword.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        txtPassword.Name = "txtPassword"
        txtPassword.PasswordChar = "*"c
        txtPassword.Size = New System.Drawing.Size(116, 22)
        txtPassword.TabIndex = 9
        txtPassword.Text = "12345678"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label8.ForeColor = System.Drawing.Color.Red
        Label8.Location = New System.Drawing.Point(21, 163)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(448, 13)
        Label8.TabIndex = 15
        Label8.Text = "必要な場合は本処理後に再度LOT在庫登録から登録を行ってください。"
        Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(128))
        Label7.ForeColor = System.Drawing.Color.Red
        Label7.Location = New System.Drawing.Point(21, 147)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(315, 13)
        Label7.TabIndex = 16
        Label7.Text = "LOT在庫登録で登録したLOT在庫も削除されます。"
        Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' frmDelDenData
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(501, 274)
        Controls.Add(Label8)
        Controls.Add(Label7)
        Controls.Add(Label2)
        Controls.Add(Label6)
        Controls.Add(Label3)
        Controls.Add(Label4)
        Controls.Add(Label5)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Controls.Add(Label1)
        Controls.Add(txtPassword)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmDelDenData"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "テストデータ削除"
        CType(txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As Ctl_GcColorText
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
