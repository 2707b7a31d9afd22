<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseAddExtendForm
    Inherits System.Windows.Forms.Form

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
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlAdd = New System.Windows.Forms.Panel()
        Me.lblNew_StartYmd = New System.Windows.Forms.Label()
        Me.lblNew_YukoLimitYmd = New System.Windows.Forms.Label()
        Me.btnNew_License = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNew_Months_Mae = New System.Windows.Forms.Label()
        Me.lblNew_Months_Ato = New System.Windows.Forms.Label()
        Me.lblNew_Months = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlExtend = New System.Windows.Forms.Panel()
        Me.lblExt_fkLisId = New System.Windows.Forms.Label()
        Me.lblExt_LicenceOld = New System.Windows.Forms.Label()
        Me.lblExt_StartYmd = New System.Windows.Forms.Label()
        Me.lblExt_StartYmd_Old = New System.Windows.Forms.Label()
        Me.lblExt_YukoLimitYmd_Old = New System.Windows.Forms.Label()
        Me.lblExt_YukoLimitYmd = New System.Windows.Forms.Label()
        Me.btnExt_License = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblExt_Months_Mae = New System.Windows.Forms.Label()
        Me.lblExt_Months_Ato = New System.Windows.Forms.Label()
        Me.lblExt_Months = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblErrMsg = New System.Windows.Forms.Label()
        Me.txtNew_LicenseKey = New Ctl_GcColorText(Me.components)
        Me.txtExt_LicenseKey = New Ctl_GcColorText(Me.components)
        Me.pnlAdd.SuspendLayout()
        Me.pnlExtend.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtNew_LicenseKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExt_LicenseKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlAdd
        '
        Me.pnlAdd.Controls.Add(Me.txtNew_LicenseKey)
        Me.pnlAdd.Controls.Add(Me.lblNew_StartYmd)
        Me.pnlAdd.Controls.Add(Me.lblNew_YukoLimitYmd)
        Me.pnlAdd.Controls.Add(Me.btnNew_License)
        Me.pnlAdd.Controls.Add(Me.Label7)
        Me.pnlAdd.Controls.Add(Me.Label6)
        Me.pnlAdd.Controls.Add(Me.lblNew_Months_Mae)
        Me.pnlAdd.Controls.Add(Me.lblNew_Months_Ato)
        Me.pnlAdd.Controls.Add(Me.lblNew_Months)
        Me.pnlAdd.Controls.Add(Me.Label5)
        Me.pnlAdd.Controls.Add(Me.Label4)
        Me.pnlAdd.Location = New System.Drawing.Point(10, 15)
        Me.pnlAdd.Name = "pnlAdd"
        Me.pnlAdd.Size = New System.Drawing.Size(523, 156)
        Me.pnlAdd.TabIndex = 1
        '
        'lblNew_StartYmd
        '
        Me.lblNew_StartYmd.AutoSize = True
        Me.lblNew_StartYmd.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNew_StartYmd.Location = New System.Drawing.Point(147, 72)
        Me.lblNew_StartYmd.Name = "lblNew_StartYmd"
        Me.lblNew_StartYmd.Size = New System.Drawing.Size(84, 17)
        Me.lblNew_StartYmd.TabIndex = 0
        Me.lblNew_StartYmd.Text = "9999/99/99"
        '
        'lblNew_YukoLimitYmd
        '
        Me.lblNew_YukoLimitYmd.AutoSize = True
        Me.lblNew_YukoLimitYmd.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNew_YukoLimitYmd.Location = New System.Drawing.Point(147, 97)
        Me.lblNew_YukoLimitYmd.Name = "lblNew_YukoLimitYmd"
        Me.lblNew_YukoLimitYmd.Size = New System.Drawing.Size(84, 17)
        Me.lblNew_YukoLimitYmd.TabIndex = 0
        Me.lblNew_YukoLimitYmd.Text = "9999/99/99"
        '
        'btnNew_License
        '
        Me.btnNew_License.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNew_License.ForeColor = System.Drawing.Color.White
        Me.btnNew_License.Location = New System.Drawing.Point(147, 122)
        Me.btnNew_License.Name = "btnNew_License"
        Me.btnNew_License.Size = New System.Drawing.Size(84, 26)
        Me.btnNew_License.TabIndex = 1
        Me.btnNew_License.Text = "登録"
        Me.btnNew_License.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(38, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "有効期限："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(38, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "利用開始日："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNew_Months_Mae
        '
        Me.lblNew_Months_Mae.AutoSize = True
        Me.lblNew_Months_Mae.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNew_Months_Mae.Location = New System.Drawing.Point(378, 47)
        Me.lblNew_Months_Mae.Name = "lblNew_Months_Mae"
        Me.lblNew_Months_Mae.Size = New System.Drawing.Size(21, 17)
        Me.lblNew_Months_Mae.TabIndex = 0
        Me.lblNew_Months_Mae.Text = "（"
        '
        'lblNew_Months_Ato
        '
        Me.lblNew_Months_Ato.AutoSize = True
        Me.lblNew_Months_Ato.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNew_Months_Ato.Location = New System.Drawing.Point(417, 47)
        Me.lblNew_Months_Ato.Name = "lblNew_Months_Ato"
        Me.lblNew_Months_Ato.Size = New System.Drawing.Size(92, 17)
        Me.lblNew_Months_Ato.TabIndex = 0
        Me.lblNew_Months_Ato.Text = "ヶ月ライセンス）"
        '
        'lblNew_Months
        '
        Me.lblNew_Months.AutoSize = True
        Me.lblNew_Months.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNew_Months.Location = New System.Drawing.Point(396, 47)
        Me.lblNew_Months.Name = "lblNew_Months"
        Me.lblNew_Months.Size = New System.Drawing.Size(26, 17)
        Me.lblNew_Months.TabIndex = 0
        Me.lblNew_Months.Text = "XX"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(38, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "ライセンスキー："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(350, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "追加するライセンスキーを入力し、「登録」ボタンをクリックしてください"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(425, 15)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(94, 26)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlExtend
        '
        Me.pnlExtend.Controls.Add(Me.txtExt_LicenseKey)
        Me.pnlExtend.Controls.Add(Me.lblExt_fkLisId)
        Me.pnlExtend.Controls.Add(Me.lblExt_LicenceOld)
        Me.pnlExtend.Controls.Add(Me.lblExt_StartYmd)
        Me.pnlExtend.Controls.Add(Me.lblExt_StartYmd_Old)
        Me.pnlExtend.Controls.Add(Me.lblExt_YukoLimitYmd_Old)
        Me.pnlExtend.Controls.Add(Me.lblExt_YukoLimitYmd)
        Me.pnlExtend.Controls.Add(Me.btnExt_License)
        Me.pnlExtend.Controls.Add(Me.Label15)
        Me.pnlExtend.Controls.Add(Me.Label2)
        Me.pnlExtend.Controls.Add(Me.Label1)
        Me.pnlExtend.Controls.Add(Me.Label3)
        Me.pnlExtend.Controls.Add(Me.lblExt_Months_Mae)
        Me.pnlExtend.Controls.Add(Me.lblExt_Months_Ato)
        Me.pnlExtend.Controls.Add(Me.lblExt_Months)
        Me.pnlExtend.Controls.Add(Me.Label8)
        Me.pnlExtend.Controls.Add(Me.Label14)
        Me.pnlExtend.Controls.Add(Me.Label11)
        Me.pnlExtend.Controls.Add(Me.Label12)
        Me.pnlExtend.Location = New System.Drawing.Point(157, 3)
        Me.pnlExtend.Name = "pnlExtend"
        Me.pnlExtend.Size = New System.Drawing.Size(523, 214)
        Me.pnlExtend.TabIndex = 1
        '
        'lblExt_fkLisId
        '
        Me.lblExt_fkLisId.AutoSize = True
        Me.lblExt_fkLisId.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_fkLisId.Location = New System.Drawing.Point(147, 42)
        Me.lblExt_fkLisId.Name = "lblExt_fkLisId"
        Me.lblExt_fkLisId.Size = New System.Drawing.Size(45, 17)
        Me.lblExt_fkLisId.TabIndex = 0
        Me.lblExt_fkLisId.Text = "WS01"
        '
        'lblExt_LicenceOld
        '
        Me.lblExt_LicenceOld.AutoSize = True
        Me.lblExt_LicenceOld.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_LicenceOld.Location = New System.Drawing.Point(147, 64)
        Me.lblExt_LicenceOld.Name = "lblExt_LicenceOld"
        Me.lblExt_LicenceOld.Size = New System.Drawing.Size(249, 17)
        Me.lblExt_LicenceOld.TabIndex = 0
        Me.lblExt_LicenceOld.Text = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"
        '
        'lblExt_StartYmd
        '
        Me.lblExt_StartYmd.AutoSize = True
        Me.lblExt_StartYmd.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_StartYmd.Location = New System.Drawing.Point(379, 110)
        Me.lblExt_StartYmd.Name = "lblExt_StartYmd"
        Me.lblExt_StartYmd.Size = New System.Drawing.Size(84, 17)
        Me.lblExt_StartYmd.TabIndex = 0
        Me.lblExt_StartYmd.Text = "9999/99/99"
        '
        'lblExt_StartYmd_Old
        '
        Me.lblExt_StartYmd_Old.AutoSize = True
        Me.lblExt_StartYmd_Old.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_StartYmd_Old.Location = New System.Drawing.Point(147, 86)
        Me.lblExt_StartYmd_Old.Name = "lblExt_StartYmd_Old"
        Me.lblExt_StartYmd_Old.Size = New System.Drawing.Size(84, 17)
        Me.lblExt_StartYmd_Old.TabIndex = 0
        Me.lblExt_StartYmd_Old.Text = "9999/99/99"
        '
        'lblExt_YukoLimitYmd_Old
        '
        Me.lblExt_YukoLimitYmd_Old.AutoSize = True
        Me.lblExt_YukoLimitYmd_Old.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_YukoLimitYmd_Old.Location = New System.Drawing.Point(147, 110)
        Me.lblExt_YukoLimitYmd_Old.Name = "lblExt_YukoLimitYmd_Old"
        Me.lblExt_YukoLimitYmd_Old.Size = New System.Drawing.Size(84, 17)
        Me.lblExt_YukoLimitYmd_Old.TabIndex = 0
        Me.lblExt_YukoLimitYmd_Old.Text = "9999/99/99"
        '
        'lblExt_YukoLimitYmd
        '
        Me.lblExt_YukoLimitYmd.AutoSize = True
        Me.lblExt_YukoLimitYmd.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_YukoLimitYmd.Location = New System.Drawing.Point(147, 158)
        Me.lblExt_YukoLimitYmd.Name = "lblExt_YukoLimitYmd"
        Me.lblExt_YukoLimitYmd.Size = New System.Drawing.Size(84, 17)
        Me.lblExt_YukoLimitYmd.TabIndex = 0
        Me.lblExt_YukoLimitYmd.Text = "9999/99/99"
        '
        'btnExt_License
        '
        Me.btnExt_License.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExt_License.ForeColor = System.Drawing.Color.White
        Me.btnExt_License.Location = New System.Drawing.Point(147, 181)
        Me.btnExt_License.Name = "btnExt_License"
        Me.btnExt_License.Size = New System.Drawing.Size(84, 26)
        Me.btnExt_License.TabIndex = 1
        Me.btnExt_License.Text = "登録"
        Me.btnExt_License.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(38, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "有効期限："
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "延長後の有効期限："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(252, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "(延長利用開始日)："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "利用開始日："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblExt_Months_Mae
        '
        Me.lblExt_Months_Mae.AutoSize = True
        Me.lblExt_Months_Mae.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_Months_Mae.Location = New System.Drawing.Point(385, 134)
        Me.lblExt_Months_Mae.Name = "lblExt_Months_Mae"
        Me.lblExt_Months_Mae.Size = New System.Drawing.Size(21, 17)
        Me.lblExt_Months_Mae.TabIndex = 0
        Me.lblExt_Months_Mae.Text = "（"
        '
        'lblExt_Months_Ato
        '
        Me.lblExt_Months_Ato.AutoSize = True
        Me.lblExt_Months_Ato.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_Months_Ato.Location = New System.Drawing.Point(424, 134)
        Me.lblExt_Months_Ato.Name = "lblExt_Months_Ato"
        Me.lblExt_Months_Ato.Size = New System.Drawing.Size(92, 17)
        Me.lblExt_Months_Ato.TabIndex = 0
        Me.lblExt_Months_Ato.Text = "ヶ月ライセンス）"
        '
        'lblExt_Months
        '
        Me.lblExt_Months.AutoSize = True
        Me.lblExt_Months.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExt_Months.Location = New System.Drawing.Point(403, 134)
        Me.lblExt_Months.Name = "lblExt_Months"
        Me.lblExt_Months.Size = New System.Drawing.Size(26, 17)
        Me.lblExt_Months.TabIndex = 0
        Me.lblExt_Months.Text = "XX"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(38, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "ふくろう端末ID："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(38, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "旧ライセンスキー："
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(38, 134)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "新ライセンスキー："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(386, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "延長に使用するライセンスキーを入力し、「登録」ボタンをクリックしてください"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.lblErrMsg)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 217)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(533, 47)
        Me.Panel1.TabIndex = 4
        '
        'lblErrMsg
        '
        Me.lblErrMsg.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrMsg.Location = New System.Drawing.Point(12, 8)
        Me.lblErrMsg.Name = "lblErrMsg"
        Me.lblErrMsg.Size = New System.Drawing.Size(359, 39)
        Me.lblErrMsg.TabIndex = 0
        Me.lblErrMsg.Text = "指定されたライセンスキーは間違っているか、使用できない状態です"
        '
        'txtNew_LicenseKey
        '
        Me.txtNew_LicenseKey.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNew_LicenseKey.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNew_LicenseKey.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNew_LicenseKey.DropDown.AllowDrop = False
        Me.txtNew_LicenseKey.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNew_LicenseKey.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNew_LicenseKey.HighlightText = True
        Me.txtNew_LicenseKey.Location = New System.Drawing.Point(147, 47)
        Me.txtNew_LicenseKey.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNew_LicenseKey.Name = "txtNew_LicenseKey"
        Me.txtNew_LicenseKey.Padding = New System.Windows.Forms.Padding(3, 1, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.txtNew_LicenseKey, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtNew_LicenseKey}, New String() {"ShortcutClear"}))
        Me.txtNew_LicenseKey.Size = New System.Drawing.Size(232, 19)
        Me.txtNew_LicenseKey.TabIndex = 2
        '
        'txtExt_LicenseKey
        '
        Me.txtExt_LicenseKey.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtExt_LicenseKey.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtExt_LicenseKey.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtExt_LicenseKey.DropDown.AllowDrop = False
        Me.txtExt_LicenseKey.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtExt_LicenseKey.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtExt_LicenseKey.HighlightText = True
        Me.txtExt_LicenseKey.Location = New System.Drawing.Point(147, 134)
        Me.txtExt_LicenseKey.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtExt_LicenseKey.Name = "txtExt_LicenseKey"
        Me.txtExt_LicenseKey.Padding = New System.Windows.Forms.Padding(3, 1, 1, 1)
        Me.txtExt_LicenseKey.Size = New System.Drawing.Size(232, 19)
        Me.txtExt_LicenseKey.TabIndex = 2
        '
        'LicenseAddExtendForm
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(533, 264)
        Me.Controls.Add(Me.pnlAdd)
        Me.Controls.Add(Me.pnlExtend)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseAddExtendForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ライセンス追加・延長"
        Me.pnlAdd.ResumeLayout(False)
        Me.pnlAdd.PerformLayout()
        Me.pnlExtend.ResumeLayout(False)
        Me.pnlExtend.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtNew_LicenseKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExt_LicenseKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAdd As Panel
    Friend WithEvents btnNew_License As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtNew_LicenseKey As Ctl_GcColorText
    Friend WithEvents lblNew_YukoLimitYmd As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNew_Months_Mae As Label
    Friend WithEvents lblNew_Months_Ato As Label
    Friend WithEvents lblNew_Months As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents pnlExtend As Panel
    Friend WithEvents txtExt_LicenseKey As Ctl_GcColorText
    Friend WithEvents lblExt_YukoLimitYmd As Label
    Friend WithEvents btnExt_License As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblExt_Months_Mae As Label
    Friend WithEvents lblExt_Months_Ato As Label
    Friend WithEvents lblExt_Months As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblExt_StartYmd As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblExt_LicenceOld As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblExt_YukoLimitYmd_Old As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblExt_StartYmd_Old As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblNew_StartYmd As Label
    Friend WithEvents lblExt_fkLisId As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblErrMsg As Label
End Class
