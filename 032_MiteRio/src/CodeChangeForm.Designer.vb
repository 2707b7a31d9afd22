<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CodeChangeForm
    Inherits FRM_COM01_001

    'System.Windows.Forms.Form をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CodeChangeForm))
        Me.pnlObject = New System.Windows.Forms.Panel()
        Me.lblNm2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblExplanation01_02 = New System.Windows.Forms.Label()
        Me.lblExplanation01_01 = New System.Windows.Forms.Label()
        Me.lblExplanation02_02 = New System.Windows.Forms.Label()
        Me.lblExplanation02_01 = New System.Windows.Forms.Label()
        Me.txtForChkNewCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNm1 = New System.Windows.Forms.Label()
        Me.cboTaisyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtNewCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTitleNewCd = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOldCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitleOldCd = New System.Windows.Forms.Label()
        Me.chkSkipFirst = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radConvImport = New MiteRio.Ctl_ColorRadio()
        Me.radConvHandInput = New MiteRio.Ctl_ColorRadio()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlObject.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 336)
        Me.pnlFoot.Size = New System.Drawing.Size(785, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = "履歴"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(785, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "コード変更"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlObject)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(785, 302)
        '
        'pnlObject
        '
        Me.pnlObject.Controls.Add(Me.lblNm2)
        Me.pnlObject.Controls.Add(Me.GroupBox1)
        Me.pnlObject.Controls.Add(Me.txtForChkNewCd)
        Me.pnlObject.Controls.Add(Me.lblNm1)
        Me.pnlObject.Controls.Add(Me.cboTaisyo)
        Me.pnlObject.Controls.Add(Me.txtNewCd)
        Me.pnlObject.Controls.Add(Me.lblTitleNewCd)
        Me.pnlObject.Controls.Add(Me.Label3)
        Me.pnlObject.Controls.Add(Me.Label4)
        Me.pnlObject.Controls.Add(Me.txtOldCd)
        Me.pnlObject.Controls.Add(Me.lblTitleOldCd)
        Me.pnlObject.Controls.Add(Me.chkSkipFirst)
        Me.pnlObject.Controls.Add(Me.Label2)
        Me.pnlObject.Controls.Add(Me.Label1)
        Me.pnlObject.Controls.Add(Me.radConvImport)
        Me.pnlObject.Controls.Add(Me.radConvHandInput)
        Me.pnlObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlObject.Location = New System.Drawing.Point(0, 0)
        Me.pnlObject.Name = "pnlObject"
        Me.pnlObject.Size = New System.Drawing.Size(785, 302)
        Me.pnlObject.TabIndex = 0
        '
        'lblNm2
        '
        Me.lblNm2.AutoSize = True
        Me.lblNm2.Location = New System.Drawing.Point(256, 236)
        Me.lblNm2.Name = "lblNm2"
        Me.lblNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblNm2.TabIndex = 90
        Me.lblNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblExplanation01_02)
        Me.GroupBox1.Controls.Add(Me.lblExplanation01_01)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_02)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_01)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(773, 98)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        '
        'lblExplanation01_02
        '
        Me.lblExplanation01_02.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation01_02.Location = New System.Drawing.Point(14, 30)
        Me.lblExplanation01_02.Name = "lblExplanation01_02"
        Me.lblExplanation01_02.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation01_02.TabIndex = 0
        Me.lblExplanation01_02.Text = "　現在処理会社データのバックアップを行ってからこの処理を実行してください。"
        Me.lblExplanation01_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation01_01
        '
        Me.lblExplanation01_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation01_01.Location = New System.Drawing.Point(14, 16)
        Me.lblExplanation01_01.Name = "lblExplanation01_01"
        Me.lblExplanation01_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation01_01.TabIndex = 0
        Me.lblExplanation01_01.Text = "★マスターやデータ及び累計ファイルの旧コードを、登録されていない新コードに変換します。"
        Me.lblExplanation01_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_02
        '
        Me.lblExplanation02_02.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_02.Location = New System.Drawing.Point(14, 69)
        Me.lblExplanation02_02.Name = "lblExplanation02_02"
        Me.lblExplanation02_02.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_02.TabIndex = 0
        Me.lblExplanation02_02.Text = "　復元してから再処理を行ってください。"
        Me.lblExplanation02_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_01
        '
        Me.lblExplanation02_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_01.Location = New System.Drawing.Point(14, 55)
        Me.lblExplanation02_01.Name = "lblExplanation02_01"
        Me.lblExplanation02_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_01.TabIndex = 0
        Me.lblExplanation02_01.Text = "★変更処理中にエラーが発生した場合は、新旧コードが混在している可能性がありますので"
        Me.lblExplanation02_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtForChkNewCd
        '
        Me.txtForChkNewCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtForChkNewCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtForChkNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtForChkNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtForChkNewCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtForChkNewCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtForChkNewCd.Format = "Aa9#"
        Me.txtForChkNewCd.HighlightText = True
        Me.txtForChkNewCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtForChkNewCd.Location = New System.Drawing.Point(256, 256)
        Me.txtForChkNewCd.MaxLength = 14
        Me.txtForChkNewCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtForChkNewCd.Name = "txtForChkNewCd"
        Me.txtForChkNewCd.orgInvalidCdClear = True
        Me.txtForChkNewCd.orgLabelNm1 = Nothing
        Me.txtForChkNewCd.orgLabelNm2 = Nothing
        Me.txtForChkNewCd.orgLabelRm = Nothing
        Me.txtForChkNewCd.orgNeedKeyDownSansyo = True
        Me.txtForChkNewCd.orgNeedValidCheck = True
        Me.txtForChkNewCd.orgNeedZaikoYou = False
        Me.txtForChkNewCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtForChkNewCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtForChkNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtForChkNewCd.TabIndex = 88
        Me.txtForChkNewCd.Text = "XXXXXXXXX0XXXX"
        Me.txtForChkNewCd.Visible = False
        '
        'lblNm1
        '
        Me.lblNm1.AutoSize = True
        Me.lblNm1.Location = New System.Drawing.Point(256, 220)
        Me.lblNm1.Name = "lblNm1"
        Me.lblNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblNm1.TabIndex = 0
        Me.lblNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTaisyo
        '
        Me.cboTaisyo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaisyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaisyo.DropDown.AllowResize = False
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaisyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTaisyo.ListHeaderPane.Visible = False
        Me.cboTaisyo.Location = New System.Drawing.Point(117, 107)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaisyo.Size = New System.Drawing.Size(226, 19)
        Me.cboTaisyo.TabIndex = 0
        '
        'txtNewCd
        '
        Me.txtNewCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNewCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNewCd.DropDown.AllowDrop = False
        Me.txtNewCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNewCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNewCd.HighlightText = True
        Me.txtNewCd.Location = New System.Drawing.Point(117, 256)
        Me.txtNewCd.MaxLength = 14
        Me.txtNewCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNewCd.Name = "txtNewCd"
        Me.txtNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtNewCd.TabIndex = 5
        Me.txtNewCd.Text = "XXXXXXXXX0XXXX"
        '
        'lblTitleNewCd
        '
        Me.lblTitleNewCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleNewCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleNewCd.Location = New System.Drawing.Point(22, 256)
        Me.lblTitleNewCd.Name = "lblTitleNewCd"
        Me.lblTitleNewCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleNewCd.TabIndex = 0
        Me.lblTitleNewCd.Text = "新コード"
        Me.lblTitleNewCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(395, 256)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(490, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "←新コードの登録済みチェック用"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(138, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(490, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "※旧コードと新コードはタブで区切ったテキストファイルを指定して下さい"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOldCd
        '
        Me.txtOldCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtOldCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtOldCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOldCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtOldCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtOldCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtOldCd.Format = "Aa9#"
        Me.txtOldCd.HighlightText = True
        Me.txtOldCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOldCd.Location = New System.Drawing.Point(117, 217)
        Me.txtOldCd.MaxLength = 14
        Me.txtOldCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtOldCd.Name = "txtOldCd"
        Me.txtOldCd.orgInvalidCdClear = True
        Me.txtOldCd.orgLabelNm1 = Me.lblNm1
        Me.txtOldCd.orgLabelNm2 = Me.lblNm2
        Me.txtOldCd.orgLabelRm = Nothing
        Me.txtOldCd.orgNeedKeyDownSansyo = True
        Me.txtOldCd.orgNeedValidCheck = True
        Me.txtOldCd.orgNeedZaikoYou = False
        Me.txtOldCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtOldCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtOldCd.Size = New System.Drawing.Size(133, 19)
        Me.txtOldCd.TabIndex = 4
        Me.txtOldCd.Text = "XXXXXXXXX0XXXX"
        '
        'lblTitleOldCd
        '
        Me.lblTitleOldCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOldCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleOldCd.Location = New System.Drawing.Point(22, 217)
        Me.lblTitleOldCd.Name = "lblTitleOldCd"
        Me.lblTitleOldCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleOldCd.TabIndex = 0
        Me.lblTitleOldCd.Text = "旧コード"
        Me.lblTitleOldCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSkipFirst
        '
        Me.chkSkipFirst.AutoSize = True
        Me.chkSkipFirst.Location = New System.Drawing.Point(141, 173)
        Me.chkSkipFirst.Name = "chkSkipFirst"
        Me.chkSkipFirst.Size = New System.Drawing.Size(152, 17)
        Me.chkSkipFirst.TabIndex = 3
        Me.chkSkipFirst.Text = "２行目から読み込む"
        Me.chkSkipFirst.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(22, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 19)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "対象"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "変換方法"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radConvImport
        '
        Me.radConvImport.Location = New System.Drawing.Point(122, 154)
        Me.radConvImport.Name = "radConvImport"
        Me.radConvImport.Size = New System.Drawing.Size(207, 20)
        Me.radConvImport.TabIndex = 2
        Me.radConvImport.Text = "指定のファイルから変換する"
        Me.radConvImport.UseVisualStyleBackColor = True
        '
        'radConvHandInput
        '
        Me.radConvHandInput.Checked = True
        Me.radConvHandInput.Location = New System.Drawing.Point(122, 128)
        Me.radConvHandInput.Name = "radConvHandInput"
        Me.radConvHandInput.Size = New System.Drawing.Size(221, 20)
        Me.radConvHandInput.TabIndex = 1
        Me.radConvHandInput.TabStop = True
        Me.radConvHandInput.Text = "この画面から手入力で変換する"
        Me.radConvHandInput.UseVisualStyleBackColor = True
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'CodeChangeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(785, 378)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F70_001"
        Me.Text = "コード変更"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlObject.ResumeLayout(False)
        Me.pnlObject.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExplanation02_01 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation02_02 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation01_01 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation01_02 As System.Windows.Forms.Label
    Friend WithEvents radConvHandInput As MiteRio.Ctl_ColorRadio
    Friend WithEvents radConvImport As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblTitleNewCd As System.Windows.Forms.Label
    Friend WithEvents lblTitleOldCd As System.Windows.Forms.Label
    Friend WithEvents lblNm1 As System.Windows.Forms.Label
    Friend WithEvents txtNewCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtOldCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents chkSkipFirst As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlObject As System.Windows.Forms.Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboTaisyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtForChkNewCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNm2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

End Class
