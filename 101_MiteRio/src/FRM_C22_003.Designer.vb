<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C22_003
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C22_003))
        Me.GpHd = New System.Windows.Forms.GroupBox
        Me.lblHd5_7 = New System.Windows.Forms.Label
        Me.lblHd5_6 = New System.Windows.Forms.Label
        Me.lblHd5_5 = New System.Windows.Forms.Label
        Me.lblHd5_4 = New System.Windows.Forms.Label
        Me.lblHd5_3 = New System.Windows.Forms.Label
        Me.lblHd5_2 = New System.Windows.Forms.Label
        Me.lblHd5_1 = New System.Windows.Forms.Label
        Me.lblHd4_7 = New System.Windows.Forms.Label
        Me.lblHd4_6 = New System.Windows.Forms.Label
        Me.lblHd4_5 = New System.Windows.Forms.Label
        Me.lblHd4_4 = New System.Windows.Forms.Label
        Me.lblHd4_3 = New System.Windows.Forms.Label
        Me.lblHd4_2 = New System.Windows.Forms.Label
        Me.lblHd4_1 = New System.Windows.Forms.Label
        Me.lblHd3_7 = New System.Windows.Forms.Label
        Me.lblHd3_6 = New System.Windows.Forms.Label
        Me.lblHd3_5 = New System.Windows.Forms.Label
        Me.lblHd3_4 = New System.Windows.Forms.Label
        Me.lblHd3_3 = New System.Windows.Forms.Label
        Me.lblHd3_2 = New System.Windows.Forms.Label
        Me.lblHd3_1 = New System.Windows.Forms.Label
        Me.lblHd2_7 = New System.Windows.Forms.Label
        Me.lblHd2_6 = New System.Windows.Forms.Label
        Me.lblHd2_5 = New System.Windows.Forms.Label
        Me.lblHd2_4 = New System.Windows.Forms.Label
        Me.lblHd2_3 = New System.Windows.Forms.Label
        Me.lblHd1_7 = New System.Windows.Forms.Label
        Me.lblHd1_6 = New System.Windows.Forms.Label
        Me.lblHd1_5 = New System.Windows.Forms.Label
        Me.lblHd1_3 = New System.Windows.Forms.Label
        Me.lblHd1_1 = New System.Windows.Forms.Label
        Me.lblHd1_2 = New System.Windows.Forms.Label
        Me.lblHd2_2 = New System.Windows.Forms.Label
        Me.lblHd2_1 = New System.Windows.Forms.Label
        Me.lblHd1_4 = New System.Windows.Forms.Label
        Me.GpBd = New System.Windows.Forms.GroupBox
        Me.lblBd6_6 = New System.Windows.Forms.Label
        Me.lblBd6_5 = New System.Windows.Forms.Label
        Me.lblBd6_4 = New System.Windows.Forms.Label
        Me.lblBd5_6 = New System.Windows.Forms.Label
        Me.lblBd5_5 = New System.Windows.Forms.Label
        Me.lblBd5_4 = New System.Windows.Forms.Label
        Me.lblBd6_3 = New System.Windows.Forms.Label
        Me.lblBd5_3 = New System.Windows.Forms.Label
        Me.lblBd6_2 = New System.Windows.Forms.Label
        Me.lblBd6_1 = New System.Windows.Forms.Label
        Me.lblBd5_2 = New System.Windows.Forms.Label
        Me.lblBd5_1 = New System.Windows.Forms.Label
        Me.lblBd4_6 = New System.Windows.Forms.Label
        Me.lblBd4_5 = New System.Windows.Forms.Label
        Me.lblBd4_4 = New System.Windows.Forms.Label
        Me.lblBd4_3 = New System.Windows.Forms.Label
        Me.lblBd4_2 = New System.Windows.Forms.Label
        Me.lblBd4_1 = New System.Windows.Forms.Label
        Me.lblBd3_6 = New System.Windows.Forms.Label
        Me.lblBd3_5 = New System.Windows.Forms.Label
        Me.lblBd3_4 = New System.Windows.Forms.Label
        Me.lblBd3_3 = New System.Windows.Forms.Label
        Me.lblBd3_2 = New System.Windows.Forms.Label
        Me.lblBd3_1 = New System.Windows.Forms.Label
        Me.lblBd2_6 = New System.Windows.Forms.Label
        Me.lblBd2_5 = New System.Windows.Forms.Label
        Me.lblBd2_4 = New System.Windows.Forms.Label
        Me.lblBd2_3 = New System.Windows.Forms.Label
        Me.lblBd2_2 = New System.Windows.Forms.Label
        Me.lblBd2_1 = New System.Windows.Forms.Label
        Me.lblBd1_6 = New System.Windows.Forms.Label
        Me.lblBd1_5 = New System.Windows.Forms.Label
        Me.lblBd1_4 = New System.Windows.Forms.Label
        Me.lblBd1_3 = New System.Windows.Forms.Label
        Me.lblBd1_2 = New System.Windows.Forms.Label
        Me.lblBd1_1 = New System.Windows.Forms.Label
        Me.lblHd6_1 = New System.Windows.Forms.Label
        Me.lblHd6_2 = New System.Windows.Forms.Label
        Me.lblHd6_3 = New System.Windows.Forms.Label
        Me.lblHd6_4 = New System.Windows.Forms.Label
        Me.lblHd6_5 = New System.Windows.Forms.Label
        Me.lblHd6_6 = New System.Windows.Forms.Label
        Me.lblHd6_7 = New System.Windows.Forms.Label
        Me.GpHd.SuspendLayout()
        Me.GpBd.SuspendLayout()
        Me.SuspendLayout()
        '
        'GpHd
        '
        Me.GpHd.Controls.Add(Me.lblHd6_7)
        Me.GpHd.Controls.Add(Me.lblHd5_7)
        Me.GpHd.Controls.Add(Me.lblHd6_6)
        Me.GpHd.Controls.Add(Me.lblHd5_6)
        Me.GpHd.Controls.Add(Me.lblHd6_5)
        Me.GpHd.Controls.Add(Me.lblHd5_5)
        Me.GpHd.Controls.Add(Me.lblHd6_4)
        Me.GpHd.Controls.Add(Me.lblHd5_4)
        Me.GpHd.Controls.Add(Me.lblHd6_3)
        Me.GpHd.Controls.Add(Me.lblHd5_3)
        Me.GpHd.Controls.Add(Me.lblHd6_2)
        Me.GpHd.Controls.Add(Me.lblHd5_2)
        Me.GpHd.Controls.Add(Me.lblHd6_1)
        Me.GpHd.Controls.Add(Me.lblHd5_1)
        Me.GpHd.Controls.Add(Me.lblHd4_7)
        Me.GpHd.Controls.Add(Me.lblHd4_6)
        Me.GpHd.Controls.Add(Me.lblHd4_5)
        Me.GpHd.Controls.Add(Me.lblHd4_4)
        Me.GpHd.Controls.Add(Me.lblHd4_3)
        Me.GpHd.Controls.Add(Me.lblHd4_2)
        Me.GpHd.Controls.Add(Me.lblHd4_1)
        Me.GpHd.Controls.Add(Me.lblHd3_7)
        Me.GpHd.Controls.Add(Me.lblHd3_6)
        Me.GpHd.Controls.Add(Me.lblHd3_5)
        Me.GpHd.Controls.Add(Me.lblHd3_4)
        Me.GpHd.Controls.Add(Me.lblHd3_3)
        Me.GpHd.Controls.Add(Me.lblHd3_2)
        Me.GpHd.Controls.Add(Me.lblHd3_1)
        Me.GpHd.Controls.Add(Me.lblHd2_7)
        Me.GpHd.Controls.Add(Me.lblHd2_6)
        Me.GpHd.Controls.Add(Me.lblHd2_5)
        Me.GpHd.Controls.Add(Me.lblHd2_4)
        Me.GpHd.Controls.Add(Me.lblHd2_3)
        Me.GpHd.Controls.Add(Me.lblHd1_7)
        Me.GpHd.Controls.Add(Me.lblHd1_6)
        Me.GpHd.Controls.Add(Me.lblHd1_5)
        Me.GpHd.Controls.Add(Me.lblHd1_3)
        Me.GpHd.Controls.Add(Me.lblHd1_1)
        Me.GpHd.Controls.Add(Me.lblHd1_2)
        Me.GpHd.Controls.Add(Me.lblHd2_2)
        Me.GpHd.Controls.Add(Me.lblHd2_1)
        Me.GpHd.Controls.Add(Me.lblHd1_4)
        Me.GpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.GpHd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GpHd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GpHd.Location = New System.Drawing.Point(0, 0)
        Me.GpHd.Name = "GpHd"
        Me.GpHd.Size = New System.Drawing.Size(646, 159)
        Me.GpHd.TabIndex = 1
        Me.GpHd.TabStop = False
        Me.GpHd.Text = "基本情報"
        '
        'lblHd5_7
        '
        Me.lblHd5_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_7.Location = New System.Drawing.Point(433, 130)
        Me.lblHd5_7.Name = "lblHd5_7"
        Me.lblHd5_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_7.TabIndex = 38
        Me.lblHd5_7.Tag = ""
        Me.lblHd5_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_7.Visible = False
        '
        'lblHd5_6
        '
        Me.lblHd5_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_6.Location = New System.Drawing.Point(433, 111)
        Me.lblHd5_6.Name = "lblHd5_6"
        Me.lblHd5_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_6.TabIndex = 37
        Me.lblHd5_6.Tag = ""
        Me.lblHd5_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_6.Visible = False
        '
        'lblHd5_5
        '
        Me.lblHd5_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_5.Location = New System.Drawing.Point(433, 92)
        Me.lblHd5_5.Name = "lblHd5_5"
        Me.lblHd5_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_5.TabIndex = 36
        Me.lblHd5_5.Tag = ""
        Me.lblHd5_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_5.Visible = False
        '
        'lblHd5_4
        '
        Me.lblHd5_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_4.Location = New System.Drawing.Point(433, 73)
        Me.lblHd5_4.Name = "lblHd5_4"
        Me.lblHd5_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_4.TabIndex = 35
        Me.lblHd5_4.Tag = ""
        Me.lblHd5_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_4.Visible = False
        '
        'lblHd5_3
        '
        Me.lblHd5_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_3.Location = New System.Drawing.Point(433, 54)
        Me.lblHd5_3.Name = "lblHd5_3"
        Me.lblHd5_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_3.TabIndex = 34
        Me.lblHd5_3.Tag = ""
        Me.lblHd5_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_3.Visible = False
        '
        'lblHd5_2
        '
        Me.lblHd5_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_2.Location = New System.Drawing.Point(433, 35)
        Me.lblHd5_2.Name = "lblHd5_2"
        Me.lblHd5_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_2.TabIndex = 33
        Me.lblHd5_2.Tag = ""
        Me.lblHd5_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_2.Visible = False
        '
        'lblHd5_1
        '
        Me.lblHd5_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd5_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd5_1.Location = New System.Drawing.Point(433, 16)
        Me.lblHd5_1.Name = "lblHd5_1"
        Me.lblHd5_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd5_1.TabIndex = 32
        Me.lblHd5_1.Tag = ""
        Me.lblHd5_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd5_1.Visible = False
        '
        'lblHd4_7
        '
        Me.lblHd4_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_7.Location = New System.Drawing.Point(327, 130)
        Me.lblHd4_7.Name = "lblHd4_7"
        Me.lblHd4_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_7.TabIndex = 31
        Me.lblHd4_7.Tag = ""
        Me.lblHd4_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_7.Visible = False
        '
        'lblHd4_6
        '
        Me.lblHd4_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_6.Location = New System.Drawing.Point(327, 111)
        Me.lblHd4_6.Name = "lblHd4_6"
        Me.lblHd4_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_6.TabIndex = 30
        Me.lblHd4_6.Tag = ""
        Me.lblHd4_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_6.Visible = False
        '
        'lblHd4_5
        '
        Me.lblHd4_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_5.Location = New System.Drawing.Point(327, 92)
        Me.lblHd4_5.Name = "lblHd4_5"
        Me.lblHd4_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_5.TabIndex = 29
        Me.lblHd4_5.Tag = ""
        Me.lblHd4_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_5.Visible = False
        '
        'lblHd4_4
        '
        Me.lblHd4_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_4.Location = New System.Drawing.Point(327, 73)
        Me.lblHd4_4.Name = "lblHd4_4"
        Me.lblHd4_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_4.TabIndex = 28
        Me.lblHd4_4.Tag = ""
        Me.lblHd4_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_4.Visible = False
        '
        'lblHd4_3
        '
        Me.lblHd4_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_3.Location = New System.Drawing.Point(327, 54)
        Me.lblHd4_3.Name = "lblHd4_3"
        Me.lblHd4_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_3.TabIndex = 27
        Me.lblHd4_3.Tag = ""
        Me.lblHd4_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_3.Visible = False
        '
        'lblHd4_2
        '
        Me.lblHd4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_2.Location = New System.Drawing.Point(327, 35)
        Me.lblHd4_2.Name = "lblHd4_2"
        Me.lblHd4_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_2.TabIndex = 26
        Me.lblHd4_2.Tag = ""
        Me.lblHd4_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_2.Visible = False
        '
        'lblHd4_1
        '
        Me.lblHd4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd4_1.Location = New System.Drawing.Point(327, 16)
        Me.lblHd4_1.Name = "lblHd4_1"
        Me.lblHd4_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd4_1.TabIndex = 25
        Me.lblHd4_1.Tag = ""
        Me.lblHd4_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd4_1.Visible = False
        '
        'lblHd3_7
        '
        Me.lblHd3_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_7.Location = New System.Drawing.Point(221, 130)
        Me.lblHd3_7.Name = "lblHd3_7"
        Me.lblHd3_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_7.TabIndex = 24
        Me.lblHd3_7.Tag = ""
        Me.lblHd3_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_7.Visible = False
        '
        'lblHd3_6
        '
        Me.lblHd3_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_6.Location = New System.Drawing.Point(221, 111)
        Me.lblHd3_6.Name = "lblHd3_6"
        Me.lblHd3_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_6.TabIndex = 23
        Me.lblHd3_6.Tag = ""
        Me.lblHd3_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_6.Visible = False
        '
        'lblHd3_5
        '
        Me.lblHd3_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_5.Location = New System.Drawing.Point(221, 92)
        Me.lblHd3_5.Name = "lblHd3_5"
        Me.lblHd3_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_5.TabIndex = 22
        Me.lblHd3_5.Tag = ""
        Me.lblHd3_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_5.Visible = False
        '
        'lblHd3_4
        '
        Me.lblHd3_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_4.Location = New System.Drawing.Point(221, 73)
        Me.lblHd3_4.Name = "lblHd3_4"
        Me.lblHd3_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_4.TabIndex = 21
        Me.lblHd3_4.Tag = ""
        Me.lblHd3_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_4.Visible = False
        '
        'lblHd3_3
        '
        Me.lblHd3_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_3.Location = New System.Drawing.Point(221, 54)
        Me.lblHd3_3.Name = "lblHd3_3"
        Me.lblHd3_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_3.TabIndex = 20
        Me.lblHd3_3.Tag = ""
        Me.lblHd3_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_3.Visible = False
        '
        'lblHd3_2
        '
        Me.lblHd3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_2.Location = New System.Drawing.Point(221, 35)
        Me.lblHd3_2.Name = "lblHd3_2"
        Me.lblHd3_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_2.TabIndex = 19
        Me.lblHd3_2.Tag = ""
        Me.lblHd3_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_2.Visible = False
        '
        'lblHd3_1
        '
        Me.lblHd3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd3_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd3_1.Location = New System.Drawing.Point(221, 16)
        Me.lblHd3_1.Name = "lblHd3_1"
        Me.lblHd3_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd3_1.TabIndex = 18
        Me.lblHd3_1.Tag = ""
        Me.lblHd3_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd3_1.Visible = False
        '
        'lblHd2_7
        '
        Me.lblHd2_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_7.Location = New System.Drawing.Point(115, 130)
        Me.lblHd2_7.Name = "lblHd2_7"
        Me.lblHd2_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_7.TabIndex = 17
        Me.lblHd2_7.Tag = ""
        Me.lblHd2_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_7.Visible = False
        '
        'lblHd2_6
        '
        Me.lblHd2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_6.Location = New System.Drawing.Point(115, 111)
        Me.lblHd2_6.Name = "lblHd2_6"
        Me.lblHd2_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_6.TabIndex = 16
        Me.lblHd2_6.Tag = ""
        Me.lblHd2_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_6.Visible = False
        '
        'lblHd2_5
        '
        Me.lblHd2_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_5.Location = New System.Drawing.Point(115, 92)
        Me.lblHd2_5.Name = "lblHd2_5"
        Me.lblHd2_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_5.TabIndex = 15
        Me.lblHd2_5.Tag = ""
        Me.lblHd2_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_5.Visible = False
        '
        'lblHd2_4
        '
        Me.lblHd2_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_4.Location = New System.Drawing.Point(115, 73)
        Me.lblHd2_4.Name = "lblHd2_4"
        Me.lblHd2_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_4.TabIndex = 14
        Me.lblHd2_4.Tag = ""
        Me.lblHd2_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_4.Visible = False
        '
        'lblHd2_3
        '
        Me.lblHd2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_3.Location = New System.Drawing.Point(115, 54)
        Me.lblHd2_3.Name = "lblHd2_3"
        Me.lblHd2_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_3.TabIndex = 13
        Me.lblHd2_3.Tag = ""
        Me.lblHd2_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_3.Visible = False
        '
        'lblHd1_7
        '
        Me.lblHd1_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_7.Location = New System.Drawing.Point(9, 130)
        Me.lblHd1_7.Name = "lblHd1_7"
        Me.lblHd1_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_7.TabIndex = 7
        Me.lblHd1_7.Tag = ""
        Me.lblHd1_7.Text = "No.7"
        Me.lblHd1_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_7.Visible = False
        '
        'lblHd1_6
        '
        Me.lblHd1_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_6.Location = New System.Drawing.Point(9, 111)
        Me.lblHd1_6.Name = "lblHd1_6"
        Me.lblHd1_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_6.TabIndex = 6
        Me.lblHd1_6.Tag = ""
        Me.lblHd1_6.Text = "No.6"
        Me.lblHd1_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_6.Visible = False
        '
        'lblHd1_5
        '
        Me.lblHd1_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_5.Location = New System.Drawing.Point(9, 92)
        Me.lblHd1_5.Name = "lblHd1_5"
        Me.lblHd1_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_5.TabIndex = 5
        Me.lblHd1_5.Tag = ""
        Me.lblHd1_5.Text = "No.5"
        Me.lblHd1_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_5.Visible = False
        '
        'lblHd1_3
        '
        Me.lblHd1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_3.Location = New System.Drawing.Point(9, 54)
        Me.lblHd1_3.Name = "lblHd1_3"
        Me.lblHd1_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_3.TabIndex = 3
        Me.lblHd1_3.Tag = ""
        Me.lblHd1_3.Text = "No.3"
        Me.lblHd1_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_3.Visible = False
        '
        'lblHd1_1
        '
        Me.lblHd1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_1.Location = New System.Drawing.Point(9, 16)
        Me.lblHd1_1.Name = "lblHd1_1"
        Me.lblHd1_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_1.TabIndex = 1
        Me.lblHd1_1.Tag = ""
        Me.lblHd1_1.Text = "No.1"
        Me.lblHd1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_1.Visible = False
        '
        'lblHd1_2
        '
        Me.lblHd1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_2.Location = New System.Drawing.Point(9, 35)
        Me.lblHd1_2.Name = "lblHd1_2"
        Me.lblHd1_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_2.TabIndex = 2
        Me.lblHd1_2.Tag = ""
        Me.lblHd1_2.Text = "No.2"
        Me.lblHd1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_2.Visible = False
        '
        'lblHd2_2
        '
        Me.lblHd2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_2.Location = New System.Drawing.Point(115, 35)
        Me.lblHd2_2.Name = "lblHd2_2"
        Me.lblHd2_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_2.TabIndex = 12
        Me.lblHd2_2.Tag = ""
        Me.lblHd2_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_2.Visible = False
        '
        'lblHd2_1
        '
        Me.lblHd2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd2_1.Location = New System.Drawing.Point(115, 16)
        Me.lblHd2_1.Name = "lblHd2_1"
        Me.lblHd2_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd2_1.TabIndex = 11
        Me.lblHd2_1.Tag = ""
        Me.lblHd2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd2_1.Visible = False
        '
        'lblHd1_4
        '
        Me.lblHd1_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd1_4.Location = New System.Drawing.Point(9, 73)
        Me.lblHd1_4.Name = "lblHd1_4"
        Me.lblHd1_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd1_4.TabIndex = 4
        Me.lblHd1_4.Tag = ""
        Me.lblHd1_4.Text = "No.4"
        Me.lblHd1_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd1_4.Visible = False
        '
        'GpBd
        '
        Me.GpBd.Controls.Add(Me.lblBd6_6)
        Me.GpBd.Controls.Add(Me.lblBd6_5)
        Me.GpBd.Controls.Add(Me.lblBd6_4)
        Me.GpBd.Controls.Add(Me.lblBd5_6)
        Me.GpBd.Controls.Add(Me.lblBd5_5)
        Me.GpBd.Controls.Add(Me.lblBd5_4)
        Me.GpBd.Controls.Add(Me.lblBd6_3)
        Me.GpBd.Controls.Add(Me.lblBd5_3)
        Me.GpBd.Controls.Add(Me.lblBd6_2)
        Me.GpBd.Controls.Add(Me.lblBd6_1)
        Me.GpBd.Controls.Add(Me.lblBd5_2)
        Me.GpBd.Controls.Add(Me.lblBd5_1)
        Me.GpBd.Controls.Add(Me.lblBd4_6)
        Me.GpBd.Controls.Add(Me.lblBd4_5)
        Me.GpBd.Controls.Add(Me.lblBd4_4)
        Me.GpBd.Controls.Add(Me.lblBd4_3)
        Me.GpBd.Controls.Add(Me.lblBd4_2)
        Me.GpBd.Controls.Add(Me.lblBd4_1)
        Me.GpBd.Controls.Add(Me.lblBd3_6)
        Me.GpBd.Controls.Add(Me.lblBd3_5)
        Me.GpBd.Controls.Add(Me.lblBd3_4)
        Me.GpBd.Controls.Add(Me.lblBd3_3)
        Me.GpBd.Controls.Add(Me.lblBd3_2)
        Me.GpBd.Controls.Add(Me.lblBd3_1)
        Me.GpBd.Controls.Add(Me.lblBd2_6)
        Me.GpBd.Controls.Add(Me.lblBd2_5)
        Me.GpBd.Controls.Add(Me.lblBd2_4)
        Me.GpBd.Controls.Add(Me.lblBd2_3)
        Me.GpBd.Controls.Add(Me.lblBd2_2)
        Me.GpBd.Controls.Add(Me.lblBd2_1)
        Me.GpBd.Controls.Add(Me.lblBd1_6)
        Me.GpBd.Controls.Add(Me.lblBd1_5)
        Me.GpBd.Controls.Add(Me.lblBd1_4)
        Me.GpBd.Controls.Add(Me.lblBd1_3)
        Me.GpBd.Controls.Add(Me.lblBd1_2)
        Me.GpBd.Controls.Add(Me.lblBd1_1)
        Me.GpBd.Dock = System.Windows.Forms.DockStyle.Top
        Me.GpBd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GpBd.Location = New System.Drawing.Point(0, 159)
        Me.GpBd.Name = "GpBd"
        Me.GpBd.Size = New System.Drawing.Size(646, 136)
        Me.GpBd.TabIndex = 2
        Me.GpBd.TabStop = False
        Me.GpBd.Text = "明細情報"
        '
        'lblBd6_6
        '
        Me.lblBd6_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_6.Location = New System.Drawing.Point(540, 110)
        Me.lblBd6_6.Name = "lblBd6_6"
        Me.lblBd6_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_6.TabIndex = 41
        Me.lblBd6_6.Tag = ""
        Me.lblBd6_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_6.Visible = False
        '
        'lblBd6_5
        '
        Me.lblBd6_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_5.Location = New System.Drawing.Point(540, 91)
        Me.lblBd6_5.Name = "lblBd6_5"
        Me.lblBd6_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_5.TabIndex = 41
        Me.lblBd6_5.Tag = ""
        Me.lblBd6_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_5.Visible = False
        '
        'lblBd6_4
        '
        Me.lblBd6_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_4.Location = New System.Drawing.Point(540, 72)
        Me.lblBd6_4.Name = "lblBd6_4"
        Me.lblBd6_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_4.TabIndex = 41
        Me.lblBd6_4.Tag = ""
        Me.lblBd6_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_4.Visible = False
        '
        'lblBd5_6
        '
        Me.lblBd5_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_6.Location = New System.Drawing.Point(433, 110)
        Me.lblBd5_6.Name = "lblBd5_6"
        Me.lblBd5_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_6.TabIndex = 37
        Me.lblBd5_6.Tag = ""
        Me.lblBd5_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_6.Visible = False
        '
        'lblBd5_5
        '
        Me.lblBd5_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_5.Location = New System.Drawing.Point(433, 91)
        Me.lblBd5_5.Name = "lblBd5_5"
        Me.lblBd5_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_5.TabIndex = 37
        Me.lblBd5_5.Tag = ""
        Me.lblBd5_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_5.Visible = False
        '
        'lblBd5_4
        '
        Me.lblBd5_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_4.Location = New System.Drawing.Point(433, 72)
        Me.lblBd5_4.Name = "lblBd5_4"
        Me.lblBd5_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_4.TabIndex = 37
        Me.lblBd5_4.Tag = ""
        Me.lblBd5_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_4.Visible = False
        '
        'lblBd6_3
        '
        Me.lblBd6_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_3.Location = New System.Drawing.Point(540, 53)
        Me.lblBd6_3.Name = "lblBd6_3"
        Me.lblBd6_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_3.TabIndex = 40
        Me.lblBd6_3.Tag = ""
        Me.lblBd6_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_3.Visible = False
        '
        'lblBd5_3
        '
        Me.lblBd5_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_3.Location = New System.Drawing.Point(433, 53)
        Me.lblBd5_3.Name = "lblBd5_3"
        Me.lblBd5_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_3.TabIndex = 36
        Me.lblBd5_3.Tag = ""
        Me.lblBd5_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_3.Visible = False
        '
        'lblBd6_2
        '
        Me.lblBd6_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_2.Location = New System.Drawing.Point(540, 34)
        Me.lblBd6_2.Name = "lblBd6_2"
        Me.lblBd6_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_2.TabIndex = 39
        Me.lblBd6_2.Tag = ""
        Me.lblBd6_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_2.Visible = False
        '
        'lblBd6_1
        '
        Me.lblBd6_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd6_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd6_1.Location = New System.Drawing.Point(540, 15)
        Me.lblBd6_1.Name = "lblBd6_1"
        Me.lblBd6_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd6_1.TabIndex = 38
        Me.lblBd6_1.Tag = ""
        Me.lblBd6_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd6_1.Visible = False
        '
        'lblBd5_2
        '
        Me.lblBd5_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_2.Location = New System.Drawing.Point(433, 34)
        Me.lblBd5_2.Name = "lblBd5_2"
        Me.lblBd5_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_2.TabIndex = 35
        Me.lblBd5_2.Tag = ""
        Me.lblBd5_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_2.Visible = False
        '
        'lblBd5_1
        '
        Me.lblBd5_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd5_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd5_1.Location = New System.Drawing.Point(433, 15)
        Me.lblBd5_1.Name = "lblBd5_1"
        Me.lblBd5_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd5_1.TabIndex = 34
        Me.lblBd5_1.Tag = ""
        Me.lblBd5_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd5_1.Visible = False
        '
        'lblBd4_6
        '
        Me.lblBd4_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_6.Location = New System.Drawing.Point(327, 110)
        Me.lblBd4_6.Name = "lblBd4_6"
        Me.lblBd4_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_6.TabIndex = 33
        Me.lblBd4_6.Tag = ""
        Me.lblBd4_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_6.Visible = False
        '
        'lblBd4_5
        '
        Me.lblBd4_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_5.Location = New System.Drawing.Point(327, 91)
        Me.lblBd4_5.Name = "lblBd4_5"
        Me.lblBd4_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_5.TabIndex = 33
        Me.lblBd4_5.Tag = ""
        Me.lblBd4_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_5.Visible = False
        '
        'lblBd4_4
        '
        Me.lblBd4_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_4.Location = New System.Drawing.Point(327, 72)
        Me.lblBd4_4.Name = "lblBd4_4"
        Me.lblBd4_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_4.TabIndex = 33
        Me.lblBd4_4.Tag = ""
        Me.lblBd4_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_4.Visible = False
        '
        'lblBd4_3
        '
        Me.lblBd4_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_3.Location = New System.Drawing.Point(327, 53)
        Me.lblBd4_3.Name = "lblBd4_3"
        Me.lblBd4_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_3.TabIndex = 32
        Me.lblBd4_3.Tag = ""
        Me.lblBd4_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_3.Visible = False
        '
        'lblBd4_2
        '
        Me.lblBd4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_2.Location = New System.Drawing.Point(327, 34)
        Me.lblBd4_2.Name = "lblBd4_2"
        Me.lblBd4_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_2.TabIndex = 31
        Me.lblBd4_2.Tag = ""
        Me.lblBd4_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_2.Visible = False
        '
        'lblBd4_1
        '
        Me.lblBd4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd4_1.Location = New System.Drawing.Point(327, 15)
        Me.lblBd4_1.Name = "lblBd4_1"
        Me.lblBd4_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd4_1.TabIndex = 30
        Me.lblBd4_1.Tag = ""
        Me.lblBd4_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd4_1.Visible = False
        '
        'lblBd3_6
        '
        Me.lblBd3_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_6.Location = New System.Drawing.Point(221, 110)
        Me.lblBd3_6.Name = "lblBd3_6"
        Me.lblBd3_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_6.TabIndex = 29
        Me.lblBd3_6.Tag = ""
        Me.lblBd3_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_6.Visible = False
        '
        'lblBd3_5
        '
        Me.lblBd3_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_5.Location = New System.Drawing.Point(221, 91)
        Me.lblBd3_5.Name = "lblBd3_5"
        Me.lblBd3_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_5.TabIndex = 29
        Me.lblBd3_5.Tag = ""
        Me.lblBd3_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_5.Visible = False
        '
        'lblBd3_4
        '
        Me.lblBd3_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_4.Location = New System.Drawing.Point(221, 72)
        Me.lblBd3_4.Name = "lblBd3_4"
        Me.lblBd3_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_4.TabIndex = 29
        Me.lblBd3_4.Tag = ""
        Me.lblBd3_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_4.Visible = False
        '
        'lblBd3_3
        '
        Me.lblBd3_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_3.Location = New System.Drawing.Point(221, 53)
        Me.lblBd3_3.Name = "lblBd3_3"
        Me.lblBd3_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_3.TabIndex = 28
        Me.lblBd3_3.Tag = ""
        Me.lblBd3_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_3.Visible = False
        '
        'lblBd3_2
        '
        Me.lblBd3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_2.Location = New System.Drawing.Point(221, 34)
        Me.lblBd3_2.Name = "lblBd3_2"
        Me.lblBd3_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_2.TabIndex = 27
        Me.lblBd3_2.Tag = ""
        Me.lblBd3_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_2.Visible = False
        '
        'lblBd3_1
        '
        Me.lblBd3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd3_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd3_1.Location = New System.Drawing.Point(221, 15)
        Me.lblBd3_1.Name = "lblBd3_1"
        Me.lblBd3_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd3_1.TabIndex = 26
        Me.lblBd3_1.Tag = ""
        Me.lblBd3_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd3_1.Visible = False
        '
        'lblBd2_6
        '
        Me.lblBd2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_6.Location = New System.Drawing.Point(115, 110)
        Me.lblBd2_6.Name = "lblBd2_6"
        Me.lblBd2_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_6.TabIndex = 25
        Me.lblBd2_6.Tag = ""
        Me.lblBd2_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_6.Visible = False
        '
        'lblBd2_5
        '
        Me.lblBd2_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_5.Location = New System.Drawing.Point(115, 91)
        Me.lblBd2_5.Name = "lblBd2_5"
        Me.lblBd2_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_5.TabIndex = 25
        Me.lblBd2_5.Tag = ""
        Me.lblBd2_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_5.Visible = False
        '
        'lblBd2_4
        '
        Me.lblBd2_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_4.Location = New System.Drawing.Point(115, 72)
        Me.lblBd2_4.Name = "lblBd2_4"
        Me.lblBd2_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_4.TabIndex = 25
        Me.lblBd2_4.Tag = ""
        Me.lblBd2_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_4.Visible = False
        '
        'lblBd2_3
        '
        Me.lblBd2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_3.Location = New System.Drawing.Point(115, 53)
        Me.lblBd2_3.Name = "lblBd2_3"
        Me.lblBd2_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_3.TabIndex = 24
        Me.lblBd2_3.Tag = ""
        Me.lblBd2_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_3.Visible = False
        '
        'lblBd2_2
        '
        Me.lblBd2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_2.Location = New System.Drawing.Point(115, 34)
        Me.lblBd2_2.Name = "lblBd2_2"
        Me.lblBd2_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_2.TabIndex = 23
        Me.lblBd2_2.Tag = ""
        Me.lblBd2_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_2.Visible = False
        '
        'lblBd2_1
        '
        Me.lblBd2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd2_1.Location = New System.Drawing.Point(115, 15)
        Me.lblBd2_1.Name = "lblBd2_1"
        Me.lblBd2_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd2_1.TabIndex = 22
        Me.lblBd2_1.Tag = ""
        Me.lblBd2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd2_1.Visible = False
        '
        'lblBd1_6
        '
        Me.lblBd1_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_6.Location = New System.Drawing.Point(9, 110)
        Me.lblBd1_6.Name = "lblBd1_6"
        Me.lblBd1_6.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_6.TabIndex = 21
        Me.lblBd1_6.Tag = ""
        Me.lblBd1_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_6.Visible = False
        '
        'lblBd1_5
        '
        Me.lblBd1_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_5.Location = New System.Drawing.Point(9, 91)
        Me.lblBd1_5.Name = "lblBd1_5"
        Me.lblBd1_5.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_5.TabIndex = 21
        Me.lblBd1_5.Tag = ""
        Me.lblBd1_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_5.Visible = False
        '
        'lblBd1_4
        '
        Me.lblBd1_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_4.Location = New System.Drawing.Point(9, 72)
        Me.lblBd1_4.Name = "lblBd1_4"
        Me.lblBd1_4.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_4.TabIndex = 21
        Me.lblBd1_4.Tag = ""
        Me.lblBd1_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_4.Visible = False
        '
        'lblBd1_3
        '
        Me.lblBd1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_3.Location = New System.Drawing.Point(9, 53)
        Me.lblBd1_3.Name = "lblBd1_3"
        Me.lblBd1_3.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_3.TabIndex = 20
        Me.lblBd1_3.Tag = ""
        Me.lblBd1_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_3.Visible = False
        '
        'lblBd1_2
        '
        Me.lblBd1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_2.Location = New System.Drawing.Point(9, 34)
        Me.lblBd1_2.Name = "lblBd1_2"
        Me.lblBd1_2.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_2.TabIndex = 19
        Me.lblBd1_2.Tag = ""
        Me.lblBd1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_2.Visible = False
        '
        'lblBd1_1
        '
        Me.lblBd1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBd1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBd1_1.Location = New System.Drawing.Point(9, 15)
        Me.lblBd1_1.Name = "lblBd1_1"
        Me.lblBd1_1.Size = New System.Drawing.Size(100, 19)
        Me.lblBd1_1.TabIndex = 18
        Me.lblBd1_1.Tag = ""
        Me.lblBd1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBd1_1.Visible = False
        '
        'lblHd6_1
        '
        Me.lblHd6_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_1.Location = New System.Drawing.Point(540, 16)
        Me.lblHd6_1.Name = "lblHd6_1"
        Me.lblHd6_1.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_1.TabIndex = 32
        Me.lblHd6_1.Tag = ""
        Me.lblHd6_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_1.Visible = False
        '
        'lblHd6_2
        '
        Me.lblHd6_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_2.Location = New System.Drawing.Point(540, 35)
        Me.lblHd6_2.Name = "lblHd6_2"
        Me.lblHd6_2.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_2.TabIndex = 33
        Me.lblHd6_2.Tag = ""
        Me.lblHd6_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_2.Visible = False
        '
        'lblHd6_3
        '
        Me.lblHd6_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_3.Location = New System.Drawing.Point(540, 54)
        Me.lblHd6_3.Name = "lblHd6_3"
        Me.lblHd6_3.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_3.TabIndex = 34
        Me.lblHd6_3.Tag = ""
        Me.lblHd6_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_3.Visible = False
        '
        'lblHd6_4
        '
        Me.lblHd6_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_4.Location = New System.Drawing.Point(540, 73)
        Me.lblHd6_4.Name = "lblHd6_4"
        Me.lblHd6_4.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_4.TabIndex = 35
        Me.lblHd6_4.Tag = ""
        Me.lblHd6_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_4.Visible = False
        '
        'lblHd6_5
        '
        Me.lblHd6_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_5.Location = New System.Drawing.Point(540, 92)
        Me.lblHd6_5.Name = "lblHd6_5"
        Me.lblHd6_5.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_5.TabIndex = 36
        Me.lblHd6_5.Tag = ""
        Me.lblHd6_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_5.Visible = False
        '
        'lblHd6_6
        '
        Me.lblHd6_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_6.Location = New System.Drawing.Point(540, 111)
        Me.lblHd6_6.Name = "lblHd6_6"
        Me.lblHd6_6.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_6.TabIndex = 37
        Me.lblHd6_6.Tag = ""
        Me.lblHd6_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_6.Visible = False
        '
        'lblHd6_7
        '
        Me.lblHd6_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHd6_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHd6_7.Location = New System.Drawing.Point(540, 130)
        Me.lblHd6_7.Name = "lblHd6_7"
        Me.lblHd6_7.Size = New System.Drawing.Size(100, 19)
        Me.lblHd6_7.TabIndex = 38
        Me.lblHd6_7.Tag = ""
        Me.lblHd6_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHd6_7.Visible = False
        '
        'FRM_C22_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(646, 298)
        Me.Controls.Add(Me.GpBd)
        Me.Controls.Add(Me.GpHd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_C22_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "出力項目をクリックしてください"
        Me.GpHd.ResumeLayout(False)
        Me.GpBd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FpSpread1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GpHd As System.Windows.Forms.GroupBox
    Friend WithEvents lblHd1_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_1 As System.Windows.Forms.Label
    Friend WithEvents lblHd1_2 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_2 As System.Windows.Forms.Label
    Friend WithEvents GpBd As System.Windows.Forms.GroupBox
    Friend WithEvents lblHd1_1 As System.Windows.Forms.Label
    Friend WithEvents lblHd1_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd1_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_2 As System.Windows.Forms.Label
    Friend WithEvents lblHd5_1 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_2 As System.Windows.Forms.Label
    Friend WithEvents lblHd4_1 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_2 As System.Windows.Forms.Label
    Friend WithEvents lblHd3_1 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd2_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd1_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd1_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_4 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_3 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_2 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_1 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_5 As System.Windows.Forms.Label
    Friend WithEvents lblBd6_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd5_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd4_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd3_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd2_6 As System.Windows.Forms.Label
    Friend WithEvents lblBd1_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_7 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_6 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_5 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_4 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_3 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_2 As System.Windows.Forms.Label
    Friend WithEvents lblHd6_1 As System.Windows.Forms.Label
End Class
