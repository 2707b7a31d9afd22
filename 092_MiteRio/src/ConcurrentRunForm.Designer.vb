<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConcurrentRunForm
    Inherits FRM_COM01_001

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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("111")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("222")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("33")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("444")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("555")
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.pnlKijun = New System.Windows.Forms.Panel()
        Me.lstKijunPg = New System.Windows.Forms.ListBox()
        Me.pnlSentaku = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSentakuPG = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlKijun.SuspendLayout()
        Me.pnlSentaku.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 8
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 9
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 15
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 10
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 14
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 11
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 13
        Me.btnF10.Text = "一覧出力"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 12
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "同時稼動制御"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.ListView1)
        Me.pnl1.Controls.Add(Me.pnlKijun)
        Me.pnl1.Controls.Add(Me.pnlSentaku)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCheck.ForeColor = System.Drawing.Color.White
        Me.btnAllCheck.Location = New System.Drawing.Point(563, 14)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(100, 30)
        Me.btnAllCheck.TabIndex = 16
        Me.btnAllCheck.Text = "全て選択(&A)"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllClear.ForeColor = System.Drawing.Color.White
        Me.btnAllClear.Location = New System.Drawing.Point(669, 14)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(100, 30)
        Me.btnAllClear.TabIndex = 17
        Me.btnAllClear.Text = "全て解除(&C)"
        Me.btnAllClear.UseVisualStyleBackColor = False
        '
        'pnlKijun
        '
        Me.pnlKijun.Controls.Add(Me.lstKijunPg)
        Me.pnlKijun.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlKijun.Location = New System.Drawing.Point(0, 89)
        Me.pnlKijun.Name = "pnlKijun"
        Me.pnlKijun.Size = New System.Drawing.Size(233, 397)
        Me.pnlKijun.TabIndex = 1
        '
        'lstKijunPg
        '
        Me.lstKijunPg.BackColor = System.Drawing.SystemColors.Window
        Me.lstKijunPg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstKijunPg.FormattingEnabled = True
        Me.lstKijunPg.Location = New System.Drawing.Point(0, 0)
        Me.lstKijunPg.Name = "lstKijunPg"
        Me.lstKijunPg.Size = New System.Drawing.Size(233, 394)
        Me.lstKijunPg.TabIndex = 0
        '
        'pnlSentaku
        '
        Me.pnlSentaku.Controls.Add(Me.Label5)
        Me.pnlSentaku.Controls.Add(Me.Label4)
        Me.pnlSentaku.Controls.Add(Me.Label3)
        Me.pnlSentaku.Controls.Add(Me.lblSentakuPG)
        Me.pnlSentaku.Controls.Add(Me.Label2)
        Me.pnlSentaku.Controls.Add(Me.btnAllCheck)
        Me.pnlSentaku.Controls.Add(Me.btnAllClear)
        Me.pnlSentaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSentaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlSentaku.Name = "pnlSentaku"
        Me.pnlSentaku.Size = New System.Drawing.Size(788, 89)
        Me.pnlSentaku.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(230, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(555, 19)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "先に起動しているPG"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(4, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(197, 19)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "新たに起動するPG"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(315, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "①　左側のリストから設定するプログラムを選択"
        '
        'lblSentakuPG
        '
        Me.lblSentakuPG.ForeColor = System.Drawing.Color.Blue
        Me.lblSentakuPG.Location = New System.Drawing.Point(230, 73)
        Me.lblSentakuPG.Name = "lblSentakuPG"
        Me.lblSentakuPG.Size = New System.Drawing.Size(555, 13)
        Me.lblSentakuPG.TabIndex = 4
        Me.lblSentakuPG.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(511, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "②　右側のリストから同時稼動を禁止するプログラムのチェックをONにして更新"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5})
        Me.ListView1.Location = New System.Drawing.Point(233, 89)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(555, 397)
        Me.ListView1.TabIndex = 6
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'ConcurrentRunForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_C13_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlKijun.ResumeLayout(False)
        Me.pnlSentaku.ResumeLayout(False)
        Me.pnlSentaku.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnAllClear As Button
    Friend WithEvents btnAllCheck As Button
    Friend WithEvents pnlKijun As Panel
    Friend WithEvents pnlSentaku As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents lstKijunPg As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSentakuPG As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ListView1 As ListView
End Class
