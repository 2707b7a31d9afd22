<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DirectDebitRequestForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DirectDebitRequestForm))
        Me.txtKaisyuYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblKaisyuYmd_Title = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblFileNm_Title = New System.Windows.Forms.Label()
        Me.txtFileNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnFileDialog = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.grdHiki = New System.Windows.Forms.DataGridView()
        Me.colOutOn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colToksk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTokskNm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKozaSyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKozaNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMeigi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKaisyuKin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHikiKin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtKaisyuYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdHiki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 520)
        '
        'btnF5
        '
        Me.btnF5.Text = "作成"
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "FB振替依頼作成"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grdHiki)
        Me.pnl1.Controls.Add(Me.btnFileDialog)
        Me.pnl1.Controls.Add(Me.txtFileNm)
        Me.pnl1.Controls.Add(Me.lblFileNm_Title)
        Me.pnl1.Controls.Add(Me.btnSearch)
        Me.pnl1.Controls.Add(Me.txtKaisyuYmd)
        Me.pnl1.Controls.Add(Me.lblKaisyuYmd_Title)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(992, 486)
        '
        'lblKaisyuYmd_Title
        '
        Me.lblKaisyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuYmd_Title.Location = New System.Drawing.Point(20, 20)
        Me.lblKaisyuYmd_Title.Name = "lblKaisyuYmd_Title"
        Me.lblKaisyuYmd_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKaisyuYmd_Title.TabIndex = 0
        Me.lblKaisyuYmd_Title.Text = "回収日"
        Me.lblKaisyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaisyuYmd
        '
        Me.txtKaisyuYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuYmd.Location = New System.Drawing.Point(100, 20)
        Me.txtKaisyuYmd.Name = "txtKaisyuYmd"
        Me.txtKaisyuYmd.Size = New System.Drawing.Size(105, 19)
        Me.txtKaisyuYmd.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(220, 16)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(90, 27)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblFileNm_Title
        '
        Me.lblFileNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFileNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFileNm_Title.Location = New System.Drawing.Point(20, 50)
        Me.lblFileNm_Title.Name = "lblFileNm_Title"
        Me.lblFileNm_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblFileNm_Title.TabIndex = 3
        Me.lblFileNm_Title.Text = "出力ファイル"
        Me.lblFileNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFileNm
        '
        Me.txtFileNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFileNm.Location = New System.Drawing.Point(100, 50)
        Me.txtFileNm.Name = "txtFileNm"
        Me.txtFileNm.Size = New System.Drawing.Size(600, 19)
        Me.txtFileNm.TabIndex = 4
        '
        'btnFileDialog
        '
        Me.btnFileDialog.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFileDialog.ForeColor = System.Drawing.Color.White
        Me.btnFileDialog.Location = New System.Drawing.Point(706, 46)
        Me.btnFileDialog.Name = "btnFileDialog"
        Me.btnFileDialog.Size = New System.Drawing.Size(60, 27)
        Me.btnFileDialog.TabIndex = 5
        Me.btnFileDialog.Text = "参照"
        Me.btnFileDialog.UseVisualStyleBackColor = False
        '
        'grdHiki
        '
        Me.grdHiki.AllowUserToAddRows = False
        Me.grdHiki.AllowUserToDeleteRows = False
        Me.grdHiki.AutoGenerateColumns = False
        Me.grdHiki.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHiki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOutOn, Me.colToksk, Me.colTokskNm, Me.colBank, Me.colSiten, Me.colKozaSyu, Me.colKozaNo, Me.colMeigi, Me.colKaisyuKin, Me.colHikiKin})
        Me.grdHiki.Location = New System.Drawing.Point(20, 85)
        Me.grdHiki.Name = "grdHiki"
        Me.grdHiki.RowHeadersVisible = False
        Me.grdHiki.Size = New System.Drawing.Size(952, 390)
        Me.grdHiki.TabIndex = 6
        '
        'colOutOn
        '
        Me.colOutOn.HeaderText = "出力"
        Me.colOutOn.Name = "colOutOn"
        Me.colOutOn.Width = 40
        '
        'colToksk
        '
        Me.colToksk.DataPropertyName = "TOKSK_CD"
        Me.colToksk.HeaderText = "得意先"
        Me.colToksk.Name = "colToksk"
        Me.colToksk.ReadOnly = True
        Me.colToksk.Width = 80
        '
        'colTokskNm
        '
        Me.colTokskNm.DataPropertyName = "TOKSK_NM1"
        Me.colTokskNm.HeaderText = "得意先名"
        Me.colTokskNm.Name = "colTokskNm"
        Me.colTokskNm.ReadOnly = True
        Me.colTokskNm.Width = 160
        '
        'colBank
        '
        Me.colBank.DataPropertyName = "JIDO_BANK_NM"
        Me.colBank.HeaderText = "引落銀行"
        Me.colBank.Name = "colBank"
        Me.colBank.ReadOnly = True
        Me.colBank.Width = 110
        '
        'colSiten
        '
        Me.colSiten.DataPropertyName = "JIDO_SITEN_NM"
        Me.colSiten.HeaderText = "引落支店"
        Me.colSiten.Name = "colSiten"
        Me.colSiten.ReadOnly = True
        Me.colSiten.Width = 110
        '
        'colKozaSyu
        '
        Me.colKozaSyu.DataPropertyName = "JIDO_KOZA_SYU"
        Me.colKozaSyu.HeaderText = "種目"
        Me.colKozaSyu.Name = "colKozaSyu"
        Me.colKozaSyu.ReadOnly = True
        Me.colKozaSyu.Width = 40
        '
        'colKozaNo
        '
        Me.colKozaNo.DataPropertyName = "JIDO_KOZA_NO"
        Me.colKozaNo.HeaderText = "口座番号"
        Me.colKozaNo.Name = "colKozaNo"
        Me.colKozaNo.ReadOnly = True
        Me.colKozaNo.Width = 80
        '
        'colMeigi
        '
        Me.colMeigi.DataPropertyName = "JIDO_MEIGI"
        Me.colMeigi.HeaderText = "口座名義"
        Me.colMeigi.Name = "colMeigi"
        Me.colMeigi.ReadOnly = True
        Me.colMeigi.Width = 140
        '
        'colKaisyuKin
        '
        Me.colKaisyuKin.DataPropertyName = "KAISYU_KIN"
        Me.colKaisyuKin.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colKaisyuKin.DefaultCellStyle.Format = "#,##0"
        Me.colKaisyuKin.HeaderText = "回収予定額"
        Me.colKaisyuKin.Name = "colKaisyuKin"
        Me.colKaisyuKin.ReadOnly = True
        Me.colKaisyuKin.Width = 90
        '
        'colHikiKin
        '
        Me.colHikiKin.DataPropertyName = "HIKI_KIN"
        Me.colHikiKin.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colHikiKin.DefaultCellStyle.Format = "#,##0"
        Me.colHikiKin.HeaderText = "引落金額"
        Me.colHikiKin.Name = "colHikiKin"
        Me.colHikiKin.Width = 90
        '
        'DirectDebitRequestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 562)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DirectDebitRequestForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FB振替依頼作成"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.txtKaisyuYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdHiki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtKaisyuYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblKaisyuYmd_Title As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblFileNm_Title As System.Windows.Forms.Label
    Friend WithEvents txtFileNm As MiteRio.Ctl_GcColorText
    Friend WithEvents btnFileDialog As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents grdHiki As System.Windows.Forms.DataGridView
    Friend WithEvents colOutOn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colToksk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTokskNm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSiten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKozaSyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKozaNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMeigi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKaisyuKin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHikiKin As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
