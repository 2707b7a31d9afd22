<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F10_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DateYearDisplayField1 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField
        Dim DateMonthDisplayField1 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField
        Dim DateYearField1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField
        Dim DateMonthField1 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F10_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtYM = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.chkInpYmdUpdate = New MiteRio.Ctl_ColorCheck()
        Me.chkRecalcGenka = New MiteRio.Ctl_ColorCheck()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblEndRecalcGenkaYM = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblInpMinYmd = New System.Windows.Forms.Label()
        Me.lblInpMaxYmd = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkKeijoCheck = New MiteRio.Ctl_ColorCheck()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtYM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 270)
        Me.pnlFoot.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.pnlFoot.Size = New System.Drawing.Size(911, 51)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.Text = "　"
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
        Me.btnF10.Text = "実行履歴"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.pnlTitle.Size = New System.Drawing.Size(911, 42)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblFrmTitle.Size = New System.Drawing.Size(465, 42)
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "月次処理"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.chkKeijoCheck)
        Me.pnl1.Controls.Add(Me.Label7)
        Me.pnl1.Controls.Add(Me.lblInpMaxYmd)
        Me.pnl1.Controls.Add(Me.lblInpMinYmd)
        Me.pnl1.Controls.Add(Me.Label4)
        Me.pnl1.Controls.Add(Me.lblEndRecalcGenkaYM)
        Me.pnl1.Controls.Add(Me.Label3)
        Me.pnl1.Controls.Add(Me.Label1)
        Me.pnl1.Controls.Add(Me.chkRecalcGenka)
        Me.pnl1.Controls.Add(Me.chkInpYmdUpdate)
        Me.pnl1.Controls.Add(Me.lblKikan)
        Me.pnl1.Controls.Add(Me.txtYM)
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 42)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.pnl1.Size = New System.Drawing.Size(911, 228)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(522, 4)
        Me.Ani_ProgressRev1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(91, 18)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtYM
        '
        Me.txtYM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYM.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateLiteralDisplayField1.Text = "年"
        DateLiteralDisplayField2.Text = "月"
        Me.txtYM.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField1, DateLiteralDisplayField1, DateMonthDisplayField1, DateLiteralDisplayField2})
        Me.txtYM.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
        Me.txtYM.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField1, DateMonthField1})
        Me.txtYM.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtYM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYM.Location = New System.Drawing.Point(121, 30)
        Me.txtYM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYM.Name = "txtYM"
        Me.txtYM.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue
        Me.txtYM.orgMaxValue = "9999/12/31"
        Me.txtYM.orgMinValue = "0001/01/01"
        Me.txtYM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtYM, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtYM, Me.txtYM, Me.txtYM}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtYM.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtYM.Size = New System.Drawing.Size(113, 23)
        Me.txtYM.TabIndex = 0
        Me.txtYM.Value = New Date(2010, 7, 7, 10, 14, 14, 0)
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(33, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "指定年月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKikan
        '
        Me.lblKikan.AutoSize = True
        Me.lblKikan.Location = New System.Drawing.Point(247, 33)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(224, 17)
        Me.lblKikan.TabIndex = 4
        Me.lblKikan.Text = "9999/99/99 ～ 9999/99/99"
        '
        'chkInpYmdUpdate
        '
        Me.chkInpYmdUpdate.AutoSize = True
        Me.chkInpYmdUpdate.Location = New System.Drawing.Point(128, 134)
        Me.chkInpYmdUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkInpYmdUpdate.Name = "chkInpYmdUpdate"
        Me.chkInpYmdUpdate.Size = New System.Drawing.Size(210, 21)
        Me.chkInpYmdUpdate.TabIndex = 3
        Me.chkInpYmdUpdate.Text = "入力可能年月日の更新"
        Me.chkInpYmdUpdate.UseVisualStyleBackColor = True
        '
        'chkRecalcGenka
        '
        Me.chkRecalcGenka.AutoSize = True
        Me.chkRecalcGenka.Location = New System.Drawing.Point(128, 106)
        Me.chkRecalcGenka.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRecalcGenka.Name = "chkRecalcGenka"
        Me.chkRecalcGenka.Size = New System.Drawing.Size(120, 21)
        Me.chkRecalcGenka.TabIndex = 2
        Me.chkRecalcGenka.Text = "原価再計算"
        Me.chkRecalcGenka.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(33, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 23)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "対象"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(377, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(217, 23)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "最終原価再計算年月"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndRecalcGenkaYM
        '
        Me.lblEndRecalcGenkaYM.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblEndRecalcGenkaYM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEndRecalcGenkaYM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblEndRecalcGenkaYM.Location = New System.Drawing.Point(593, 102)
        Me.lblEndRecalcGenkaYM.Name = "lblEndRecalcGenkaYM"
        Me.lblEndRecalcGenkaYM.Size = New System.Drawing.Size(95, 23)
        Me.lblEndRecalcGenkaYM.TabIndex = 10
        Me.lblEndRecalcGenkaYM.Text = "2018年12月"
        Me.lblEndRecalcGenkaYM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(377, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(217, 23)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "伝票入力可能年月日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpMinYmd
        '
        Me.lblInpMinYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpMinYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInpMinYmd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInpMinYmd.Location = New System.Drawing.Point(593, 73)
        Me.lblInpMinYmd.Name = "lblInpMinYmd"
        Me.lblInpMinYmd.Size = New System.Drawing.Size(123, 23)
        Me.lblInpMinYmd.TabIndex = 12
        Me.lblInpMinYmd.Text = "2018年04月16日"
        Me.lblInpMinYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInpMaxYmd
        '
        Me.lblInpMaxYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpMaxYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInpMaxYmd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInpMaxYmd.Location = New System.Drawing.Point(758, 73)
        Me.lblInpMaxYmd.Name = "lblInpMaxYmd"
        Me.lblInpMaxYmd.Size = New System.Drawing.Size(123, 23)
        Me.lblInpMaxYmd.TabIndex = 13
        Me.lblInpMaxYmd.Text = "2018年04月16日"
        Me.lblInpMaxYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(727, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "～"
        '
        'chkKeijoCheck
        '
        Me.chkKeijoCheck.AutoSize = True
        Me.chkKeijoCheck.Location = New System.Drawing.Point(128, 78)
        Me.chkKeijoCheck.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkKeijoCheck.Name = "chkKeijoCheck"
        Me.chkKeijoCheck.Size = New System.Drawing.Size(246, 21)
        Me.chkKeijoCheck.TabIndex = 1
        Me.chkKeijoCheck.Text = "売上・仕入未計上チェック"
        Me.chkKeijoCheck.UseVisualStyleBackColor = True
        '
        'FRM_F10_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(911, 321)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MinimumSize = New System.Drawing.Size(455, 358)
        Me.Name = "FRM_F10_001"
        Me.Text = "月次処理"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.txtYM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblKikan As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtYM As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblEndRecalcGenkaYM As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents chkRecalcGenka As Ctl_ColorCheck
    Friend WithEvents chkInpYmdUpdate As Ctl_ColorCheck
    Friend WithEvents Label7 As Label
    Friend WithEvents lblInpMaxYmd As Label
    Friend WithEvents lblInpMinYmd As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents chkKeijoCheck As Ctl_ColorCheck
End Class
