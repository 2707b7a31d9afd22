<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportNoticeForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportNoticeForm))
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ForeignOrderNotice = New System.Windows.Forms.Label()
        Me.ForeignSalesNotice = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 78)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(483, 13)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "    受注伝票と売上伝票、発注伝票と仕入伝票のつながりはなくなります。"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 61)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(553, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "・　売上伝票に受注Noは設定されません。仕入伝票に受注・発注Noは設定されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(665, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "・　伝票Noは採番管理の設定が手入力以外の場合、ふくろう販売で新たに採番された番号に変わります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(721, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "・  ふくろう販売に同じコード（得意先、仕入先、商品等）が登録されていないデータはインポートできません。"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(399, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "・　日付の指定は、西暦yyyymmddの形式で作成してください。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 111)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(679, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "・　受注または発注のインポートでは単価の指定は必須です。金額の指定がない場合は自" &
    "動計算されます。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(679, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "・　売上または仕入のインポートでは金額の指定は必須です。単価の指定がない場合は自" &
    "動計算されます。"
        '
        'ForeignOrderNotice
        '
        Me.ForeignOrderNotice.AutoSize = True
        Me.ForeignOrderNotice.Location = New System.Drawing.Point(12, 170)
        Me.ForeignOrderNotice.Name = "ForeignOrderNotice"
        Me.ForeignOrderNotice.Size = New System.Drawing.Size(623, 26)
        Me.ForeignOrderNotice.TabIndex = 35
        Me.ForeignOrderNotice.Text = "・　外貨の得意先の受注ｲﾝﾎﾟｰﾄでは外貨単価の指定は必須です。（外貨仕入先への発注" &
    "も同じ）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　単価（円）は項目に含まれる必要があります" &
    "が値は自動計算されるため０を指定してください"
        '
        'ForeignSalesNotice
        '
        Me.ForeignSalesNotice.AutoSize = True
        Me.ForeignSalesNotice.Location = New System.Drawing.Point(12, 203)
        Me.ForeignSalesNotice.Name = "ForeignSalesNotice"
        Me.ForeignSalesNotice.Size = New System.Drawing.Size(623, 26)
        Me.ForeignSalesNotice.TabIndex = 35
        Me.ForeignSalesNotice.Text = "・　外貨の得意先の売上ｲﾝﾎﾟｰﾄでは外貨金額の指定は必須です。（外貨仕入先への仕入" &
    "も同じ）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　金額（円）は項目に含まれる必要があります" &
    "が値は自動計算されるため０を指定してください"
        '
        'ImportNoticeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(750, 245)
        Me.Controls.Add(Me.ForeignSalesNotice)
        Me.Controls.Add(Me.ForeignOrderNotice)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label11)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_C22_004"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "注意事項"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ForeignOrderNotice As Label
    Friend WithEvents ForeignSalesNotice As Label
End Class
