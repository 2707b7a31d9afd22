<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F33_003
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F33_003))
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.lblTitle_Hin = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtLotinYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtLotinYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotinYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotinYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExcel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExcel.ForeColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(341, 110)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(100, 27)
        Me.btnExcel.TabIndex = 10
        Me.btnExcel.Text = "エクセル(F1)"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(256, 58)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(133, 13)
        Me.lblHinRmFr.TabIndex = 6
        Me.lblHinRmFr.Text = "商品略名ＫＫＫＫＱ"
        '
        'lblTitle_Hin
        '
        Me.lblTitle_Hin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Hin.Location = New System.Drawing.Point(12, 55)
        Me.lblTitle_Hin.Name = "lblTitle_Hin"
        Me.lblTitle_Hin.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Hin.TabIndex = 4
        Me.lblTitle_Hin.Text = "商品"
        Me.lblTitle_Hin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "入庫日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(199, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "～"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(416, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "～"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(256, 83)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(133, 13)
        Me.lblHinRmTo.TabIndex = 9
        Me.lblHinRmTo.Text = "商品略名ＫＫＫＫＱ"
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(89, 80)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(162, 19)
        Me.txtHinCdTo.TabIndex = 8
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'txtLotinYmdTo
        '
        Me.txtLotinYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLotinYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotinYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotinYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotinYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotinYmdTo.Location = New System.Drawing.Point(226, 31)
        Me.txtLotinYmdTo.Name = "txtLotinYmdTo"
        Me.txtLotinYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtLotinYmdTo.orgMaxValue = "9999/12/31"
        Me.txtLotinYmdTo.orgMinValue = "0001/01/01"
        Me.txtLotinYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLotinYmdTo.Size = New System.Drawing.Size(104, 19)
        Me.txtLotinYmdTo.Spin.AllowSpin = False
        Me.txtLotinYmdTo.Spin.SpinOnKeys = False
        Me.txtLotinYmdTo.Spin.SpinOnWheel = False
        Me.txtLotinYmdTo.Spin.Wrap = False
        Me.txtLotinYmdTo.TabIndex = 3
        Me.txtLotinYmdTo.Value = New Date(2022, 10, 25, 17, 1, 49, 0)
        '
        'txtLotinYmdFr
        '
        Me.txtLotinYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLotinYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotinYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotinYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotinYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotinYmdFr.Location = New System.Drawing.Point(89, 31)
        Me.txtLotinYmdFr.Name = "txtLotinYmdFr"
        Me.txtLotinYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtLotinYmdFr.orgMaxValue = "9999/12/31"
        Me.txtLotinYmdFr.orgMinValue = "0001/01/01"
        Me.txtLotinYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLotinYmdFr.Size = New System.Drawing.Size(104, 19)
        Me.txtLotinYmdFr.Spin.AllowSpin = False
        Me.txtLotinYmdFr.Spin.SpinOnKeys = False
        Me.txtLotinYmdFr.Spin.SpinOnWheel = False
        Me.txtLotinYmdFr.Spin.Wrap = False
        Me.txtLotinYmdFr.TabIndex = 2
        Me.txtLotinYmdFr.Value = New Date(2022, 10, 25, 17, 1, 49, 0)
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(89, 55)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(162, 19)
        Me.txtHinCdFr.TabIndex = 5
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'FRM_F33_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(453, 149)
        Me.Controls.Add(Me.txtHinCdTo)
        Me.Controls.Add(Me.lblHinRmTo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLotinYmdTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLotinYmdFr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtHinCdFr)
        Me.Controls.Add(Me.lblHinRmFr)
        Me.Controls.Add(Me.lblTitle_Hin)
        Me.Controls.Add(Me.btnExcel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_F33_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LOT情報変更　エクセル出力"
        Me.TopMost = True
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotinYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotinYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExcel As Button
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents lblHinRmFr As Label
    Friend WithEvents lblTitle_Hin As Label
    Friend WithEvents txtLotinYmdFr As Ctl_GcColorDate
    Friend WithEvents Label6 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLotinYmdTo As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents lblHinRmTo As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
