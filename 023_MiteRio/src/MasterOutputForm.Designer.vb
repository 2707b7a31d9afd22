<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterOutputForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MasterOutputForm))
        Me.pnlText = New System.Windows.Forms.Panel()
        Me.chkColTitle = New Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radKakomiNasi = New Ctl_ColorRadio()
        Me.radKakomiDouble = New Ctl_ColorRadio()
        Me.radKakomiSingle = New Ctl_ColorRadio()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radKugiriTab = New Ctl_ColorRadio()
        Me.radKugiriComma = New Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lstKoumoku = New System.Windows.Forms.CheckedListBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnAllKaijo = New System.Windows.Forms.Button()
        Me.btnAllSelect = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFileNm = New Ctl_GcColorText(Me.components)
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnCancle = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlText.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlText
        '
        Me.pnlText.Controls.Add(Me.chkColTitle)
        Me.pnlText.Controls.Add(Me.Panel1)
        Me.pnlText.Controls.Add(Me.Panel2)
        Me.pnlText.Controls.Add(Me.Label4)
        Me.pnlText.Controls.Add(Me.Label3)
        Me.pnlText.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlText.Location = New System.Drawing.Point(0, 0)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Size = New System.Drawing.Size(446, 85)
        Me.pnlText.TabIndex = 0
        '
        'chkColTitle
        '
        Me.chkColTitle.AutoSize = True
        Me.chkColTitle.Location = New System.Drawing.Point(12, 10)
        Me.chkColTitle.Name = "chkColTitle"
        Me.chkColTitle.Size = New System.Drawing.Size(173, 17)
        Me.chkColTitle.TabIndex = 0
        Me.chkColTitle.Tag = "Enter移動する"
        Me.chkColTitle.Text = "1行目に列名を出力する"
        Me.chkColTitle.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radKakomiNasi)
        Me.Panel1.Controls.Add(Me.radKakomiDouble)
        Me.Panel1.Controls.Add(Me.radKakomiSingle)
        Me.Panel1.Location = New System.Drawing.Point(106, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(300, 28)
        Me.Panel1.TabIndex = 34
        '
        'radKakomiNasi
        '
        Me.radKakomiNasi.AutoSize = True
        Me.radKakomiNasi.Checked = True
        Me.radKakomiNasi.Location = New System.Drawing.Point(3, 4)
        Me.radKakomiNasi.Name = "radKakomiNasi"
        Me.radKakomiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radKakomiNasi.TabIndex = 0
        Me.radKakomiNasi.TabStop = True
        Me.radKakomiNasi.Tag = "Enter移動する"
        Me.radKakomiNasi.Text = "なし"
        Me.radKakomiNasi.UseVisualStyleBackColor = True
        '
        'radKakomiDouble
        '
        Me.radKakomiDouble.AutoSize = True
        Me.radKakomiDouble.Location = New System.Drawing.Point(59, 4)
        Me.radKakomiDouble.Name = "radKakomiDouble"
        Me.radKakomiDouble.Size = New System.Drawing.Size(109, 17)
        Me.radKakomiDouble.TabIndex = 1
        Me.radKakomiDouble.Tag = "Enter移動する"
        Me.radKakomiDouble.Text = """(ﾀﾞﾌﾞﾙｸｫｰﾄ)"
        Me.radKakomiDouble.UseVisualStyleBackColor = True
        '
        'radKakomiSingle
        '
        Me.radKakomiSingle.AutoSize = True
        Me.radKakomiSingle.Location = New System.Drawing.Point(171, 4)
        Me.radKakomiSingle.Name = "radKakomiSingle"
        Me.radKakomiSingle.Size = New System.Drawing.Size(109, 17)
        Me.radKakomiSingle.TabIndex = 0
        Me.radKakomiSingle.TabStop = True
        Me.radKakomiSingle.Tag = "Enter移動する"
        Me.radKakomiSingle.Text = "'(ｼﾝｸﾞﾙｸｫｰﾄ)"
        Me.radKakomiSingle.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radKugiriTab)
        Me.Panel2.Controls.Add(Me.radKugiriComma)
        Me.Panel2.Location = New System.Drawing.Point(106, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(300, 29)
        Me.Panel2.TabIndex = 1
        '
        'radKugiriTab
        '
        Me.radKugiriTab.AutoSize = True
        Me.radKugiriTab.Checked = True
        Me.radKugiriTab.Location = New System.Drawing.Point(3, 4)
        Me.radKugiriTab.Name = "radKugiriTab"
        Me.radKugiriTab.Size = New System.Drawing.Size(53, 17)
        Me.radKugiriTab.TabIndex = 0
        Me.radKugiriTab.TabStop = True
        Me.radKugiriTab.Tag = "Enter移動する"
        Me.radKugiriTab.Text = "タブ"
        Me.radKugiriTab.UseVisualStyleBackColor = True
        '
        'radKugiriComma
        '
        Me.radKugiriComma.AutoSize = True
        Me.radKugiriComma.Location = New System.Drawing.Point(59, 4)
        Me.radKugiriComma.Name = "radKugiriComma"
        Me.radKugiriComma.Size = New System.Drawing.Size(67, 17)
        Me.radKugiriComma.TabIndex = 1
        Me.radKugiriComma.Tag = "Enter移動する"
        Me.radKugiriComma.Text = "カンマ"
        Me.radKugiriComma.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "文字列の囲み"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "区切り文字"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lstKoumoku)
        Me.pnlMain.Controls.Add(Me.Panel5)
        Me.pnlMain.Controls.Add(Me.Panel3)
        Me.pnlMain.Controls.Add(Me.Panel4)
        Me.pnlMain.Location = New System.Drawing.Point(0, 91)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(455, 393)
        Me.pnlMain.TabIndex = 1
        '
        'lstKoumoku
        '
        Me.lstKoumoku.CheckOnClick = True
        Me.lstKoumoku.FormattingEnabled = True
        Me.lstKoumoku.Location = New System.Drawing.Point(7, 34)
        Me.lstKoumoku.Name = "lstKoumoku"
        Me.lstKoumoku.Size = New System.Drawing.Size(284, 244)
        Me.lstKoumoku.TabIndex = 0
        Me.lstKoumoku.Tag = "Enter移動する"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnAllKaijo)
        Me.Panel5.Controls.Add(Me.btnAllSelect)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(314, 28)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(141, 278)
        Me.Panel5.TabIndex = 42
        '
        'btnAllKaijo
        '
        Me.btnAllKaijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllKaijo.ForeColor = System.Drawing.Color.White
        Me.btnAllKaijo.Location = New System.Drawing.Point(8, 40)
        Me.btnAllKaijo.Name = "btnAllKaijo"
        Me.btnAllKaijo.Size = New System.Drawing.Size(98, 27)
        Me.btnAllKaijo.TabIndex = 1
        Me.btnAllKaijo.Text = "選択解除(&C)"
        Me.btnAllKaijo.UseVisualStyleBackColor = False
        '
        'btnAllSelect
        '
        Me.btnAllSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllSelect.ForeColor = System.Drawing.Color.White
        Me.btnAllSelect.Location = New System.Drawing.Point(8, 7)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(98, 27)
        Me.btnAllSelect.TabIndex = 0
        Me.btnAllSelect.Text = "全選択(&A)"
        Me.btnAllSelect.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(455, 28)
        Me.Panel3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "出力する項目をチェックしてください"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.txtFileNm)
        Me.Panel4.Controls.Add(Me.btnSansyo)
        Me.Panel4.Controls.Add(Me.btnOutput)
        Me.Panel4.Controls.Add(Me.btnCancle)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 306)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(455, 87)
        Me.Panel4.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "出力先"
        '
        'txtFileNm
        '
        Me.txtFileNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFileNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFileNm.DropDown.AllowDrop = False
        Me.txtFileNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFileNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFileNm.HighlightText = True
        Me.txtFileNm.Location = New System.Drawing.Point(14, 26)
        Me.txtFileNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtFileNm.Name = "txtFileNm"
        Me.txtFileNm.Size = New System.Drawing.Size(342, 21)
        Me.txtFileNm.TabIndex = 0
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(363, 23)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(72, 26)
        Me.btnSansyo.TabIndex = 1
        Me.btnSansyo.Text = "参照(&S)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'btnOutput
        '
        Me.btnOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOutput.ForeColor = System.Drawing.Color.White
        Me.btnOutput.Location = New System.Drawing.Point(220, 53)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(104, 27)
        Me.btnOutput.TabIndex = 2
        Me.btnOutput.Text = "出力(F5)"
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'btnCancle
        '
        Me.btnCancle.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancle.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancle.ForeColor = System.Drawing.Color.White
        Me.btnCancle.Location = New System.Drawing.Point(330, 53)
        Me.btnCancle.Name = "btnCancle"
        Me.btnCancle.Size = New System.Drawing.Size(104, 27)
        Me.btnCancle.TabIndex = 3
        Me.btnCancle.Text = "閉じる(Esc)"
        Me.btnCancle.UseVisualStyleBackColor = False
        '
        'MasterOutputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancle
        Me.ClientSize = New System.Drawing.Size(446, 507)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlText)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK09_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "マスタ出力"
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlText As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lstKoumoku As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnAllKaijo As System.Windows.Forms.Button
    Friend WithEvents btnAllSelect As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFileNm As Ctl_GcColorText
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnCancle As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radKugiriComma As Ctl_ColorRadio
    Friend WithEvents radKugiriTab As Ctl_ColorRadio
    Friend WithEvents radKakomiNasi As Ctl_ColorRadio
    Friend WithEvents radKakomiDouble As Ctl_ColorRadio
    Friend WithEvents radKakomiSingle As Ctl_ColorRadio
    Friend WithEvents chkColTitle As Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
