<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M63_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M63_002))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkTokskNomi = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.txtSeqskCdFrom = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRmTo = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlMojiCode = New System.Windows.Forms.Panel()
        Me.radShift_JIS = New MiteRio.Ctl_ColorRadio()
        Me.radUTF8 = New MiteRio.Ctl_ColorRadio()
        Me.lblMojiCode_Title = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSeqskCdFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMojiCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(409, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "閉じる(Esc)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(14, 247)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(125, 26)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "プレビュー(&V)"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(14, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(520, 228)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlMojiCode)
        Me.TabPage1.Controls.Add(Me.lblMojiCode_Title)
        Me.TabPage1.Controls.Add(Me.chkTokskNomi)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lblSeqskRmFr)
        Me.TabPage1.Controls.Add(Me.txtSeqskCdFrom)
        Me.TabPage1.Controls.Add(Me.lblSeqskRmTo)
        Me.TabPage1.Controls.Add(Me.txtSeqskCdTo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(512, 201)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "検索条件"
        '
        'chkTokskNomi
        '
        Me.chkTokskNomi.AutoSize = True
        Me.chkTokskNomi.Location = New System.Drawing.Point(22, 130)
        Me.chkTokskNomi.Name = "chkTokskNomi"
        Me.chkTokskNomi.Size = New System.Drawing.Size(292, 17)
        Me.chkTokskNomi.TabIndex = 2
        Me.chkTokskNomi.Text = "現在請求先ではない得意先の残高のみ表示"
        Me.chkTokskNomi.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(88, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "～"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(19, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 19)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "請求先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.AutoSize = True
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(222, 29)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        Me.lblSeqskRmFr.Size = New System.Drawing.Size(105, 13)
        Me.lblSeqskRmFr.TabIndex = 25
        Me.lblSeqskRmFr.Text = "請求先略名From"
        '
        'txtSeqskCdFrom
        '
        Me.txtSeqskCdFrom.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdFrom.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSeqskCdFrom.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdFrom.BackColor = System.Drawing.Color.White
        Me.txtSeqskCdFrom.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdFrom.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSeqskCdFrom.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSeqskCdFrom.ForeColor = System.Drawing.Color.Black
        Me.txtSeqskCdFrom.Format = "Aa9#"
        Me.txtSeqskCdFrom.HighlightText = True
        Me.txtSeqskCdFrom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdFrom.Location = New System.Drawing.Point(91, 26)
        Me.txtSeqskCdFrom.MaxLength = 14
        Me.txtSeqskCdFrom.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdFrom.Name = "txtSeqskCdFrom"
        Me.txtSeqskCdFrom.orgInvalidCdClear = False
        Me.txtSeqskCdFrom.orgLabelNm1 = Nothing
        Me.txtSeqskCdFrom.orgLabelNm2 = Nothing
        Me.txtSeqskCdFrom.orgLabelRm = Me.lblSeqskRmFr
        Me.txtSeqskCdFrom.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdFrom.orgNeedValidCheck = True
        Me.txtSeqskCdFrom.orgNeedZaikoYou = False
        Me.txtSeqskCdFrom.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdFrom.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.GcShortcut1.SetShortcuts(Me.txtSeqskCdFrom, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {CType(Me.GcShortcut1, Object), CType(Me.GcShortcut1, Object)}, New String() {"NextControl", "PreviousControl"}))
        Me.txtSeqskCdFrom.Size = New System.Drawing.Size(128, 19)
        Me.txtSeqskCdFrom.TabIndex = 0
        Me.txtSeqskCdFrom.Text = "12345678901234"
        '
        'lblSeqskRmTo
        '
        Me.lblSeqskRmTo.AutoSize = True
        Me.lblSeqskRmTo.Location = New System.Drawing.Point(250, 57)
        Me.lblSeqskRmTo.Name = "lblSeqskRmTo"
        Me.lblSeqskRmTo.Size = New System.Drawing.Size(91, 13)
        Me.lblSeqskRmTo.TabIndex = 13
        Me.lblSeqskRmTo.Text = "請求先略名To"
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSeqskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdTo.BackColor = System.Drawing.Color.White
        Me.txtSeqskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSeqskCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSeqskCdTo.ForeColor = System.Drawing.Color.Black
        Me.txtSeqskCdTo.Format = "Aa9#"
        Me.txtSeqskCdTo.HighlightText = True
        Me.txtSeqskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(115, 54)
        Me.txtSeqskCdTo.MaxLength = 14
        Me.txtSeqskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.orgInvalidCdClear = False
        Me.txtSeqskCdTo.orgLabelNm1 = Nothing
        Me.txtSeqskCdTo.orgLabelNm2 = Nothing
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSeqskRmTo
        Me.txtSeqskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdTo.orgNeedValidCheck = True
        Me.txtSeqskCdTo.orgNeedZaikoYou = False
        Me.txtSeqskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.GcShortcut1.SetShortcuts(Me.txtSeqskCdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {CType(Me.GcShortcut1, Object), CType(Me.GcShortcut1, Object)}, New String() {"NextControl", "PreviousControl"}))
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(128, 19)
        Me.txtSeqskCdTo.TabIndex = 1
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(146, 247)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(125, 26)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "印刷(&P)"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExcel.ForeColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(278, 247)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(125, 26)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "エクセル出力(&E)"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'btnText
        '
        Me.btnText.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnText.ForeColor = System.Drawing.Color.White
        Me.btnText.Location = New System.Drawing.Point(409, 247)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(125, 26)
        Me.btnText.TabIndex = 7
        Me.btnText.Text = "テキスト出力(&T)"
        Me.btnText.UseVisualStyleBackColor = False
        '
        'pnlMojiCode
        '
        Me.pnlMojiCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMojiCode.Controls.Add(Me.radShift_JIS)
        Me.pnlMojiCode.Controls.Add(Me.radUTF8)
        Me.pnlMojiCode.Location = New System.Drawing.Point(214, 164)
        Me.pnlMojiCode.Name = "pnlMojiCode"
        Me.pnlMojiCode.Size = New System.Drawing.Size(220, 19)
        Me.pnlMojiCode.TabIndex = 33
        '
        'radShift_JIS
        '
        Me.radShift_JIS.AutoSize = True
        Me.radShift_JIS.Checked = True
        Me.radShift_JIS.Location = New System.Drawing.Point(9, 0)
        Me.radShift_JIS.Name = "radShift_JIS"
        Me.radShift_JIS.Size = New System.Drawing.Size(88, 17)
        Me.radShift_JIS.TabIndex = 19
        Me.radShift_JIS.TabStop = True
        Me.radShift_JIS.Text = "シフトJIS"
        Me.radShift_JIS.UseVisualStyleBackColor = True
        '
        'radUTF8
        '
        Me.radUTF8.AutoSize = True
        Me.radUTF8.Location = New System.Drawing.Point(113, 0)
        Me.radUTF8.Name = "radUTF8"
        Me.radUTF8.Size = New System.Drawing.Size(60, 17)
        Me.radUTF8.TabIndex = 20
        Me.radUTF8.Text = "UTF-8"
        Me.radUTF8.UseVisualStyleBackColor = True
        '
        'lblMojiCode_Title
        '
        Me.lblMojiCode_Title.AutoSize = True
        Me.lblMojiCode_Title.Location = New System.Drawing.Point(19, 167)
        Me.lblMojiCode_Title.Name = "lblMojiCode_Title"
        Me.lblMojiCode_Title.Size = New System.Drawing.Size(189, 13)
        Me.lblMojiCode_Title.TabIndex = 32
        Me.lblMojiCode_Title.Text = "テキスト出力時の文字コード"
        '
        'FRM_M63_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(554, 315)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M63_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷・出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSeqskCdFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMojiCode.ResumeLayout(False)
        Me.pnlMojiCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblSeqskRmTo As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Public WithEvents txtSeqskCdFrom As MiteRio.Ctl_GcCdBox
    Public WithEvents txtSeqskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkTokskNomi As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlMojiCode As System.Windows.Forms.Panel
    Friend WithEvents radShift_JIS As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUTF8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblMojiCode_Title As System.Windows.Forms.Label
End Class
