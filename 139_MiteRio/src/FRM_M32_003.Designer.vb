<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M32_003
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
        Me.components = New System.ComponentModel.Container
        Dim ListItem1 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim ListItem2 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem1 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem3 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem2 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem4 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem3 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem5 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem4 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem6 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem5 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem7 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem6 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem8 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem7 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem9 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem8 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem10 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem9 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem11 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem10 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem12 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem11 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem13 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem12 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem14 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem13 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem15 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem14 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem16 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem15 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem17 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem16 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem18 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem17 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem19 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem18 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem20 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem19 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem21 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem20 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem22 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem21 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem23 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem22 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem24 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem23 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem25 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem24 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem26 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem25 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem27 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem26 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem28 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem27 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem29 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem28 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem30 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem29 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem31 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem30 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem32 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem31 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem33 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem32 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem34 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem33 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem35 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem34 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem36 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem35 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem37 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem36 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem38 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem37 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem39 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem38 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem40 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem39 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem41 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem40 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem42 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem41 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem43 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem42 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem44 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem43 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem45 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem44 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem46 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem45 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem47 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem46 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem48 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem47 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem49 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem48 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem50 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem49 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem51 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem50 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem52 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem51 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem53 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem52 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem54 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem53 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem55 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem54 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem56 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem55 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem57 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem56 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem58 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem57 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem59 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem58 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem60 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem59 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem61 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem60 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem62 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem61 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem63 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem62 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem64 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem63 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem65 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem64 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem66 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem65 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem67 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem66 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem68 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem67 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem69 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem68 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem70 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem69 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem71 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem70 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem72 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem71 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem73 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem72 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem74 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem73 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem75 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem74 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem76 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem75 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem77 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem76 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem78 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem77 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem79 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem78 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem80 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem79 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem81 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem80 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem82 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem81 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem83 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem82 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim ListItem84 As Global.GrapeCity.Win.Editors.ListItem = New Global.GrapeCity.Win.Editors.ListItem
        Dim SubItem83 As Global.GrapeCity.Win.Editors.SubItem = New Global.GrapeCity.Win.Editors.SubItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M32_003))
        Me.Label45 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio
        Me.radSimeSyu = New MiteRio.Ctl_ColorRadio
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblKaisyuTudo = New System.Windows.Forms.Label
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHonketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtChuketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKaisyuCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKaisyuCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboHonketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHonketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboChuketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboChuketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(14, 10)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 19)
        Me.Label45.TabIndex = 120
        Me.Label45.Text = "締切"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radSimeTuki)
        Me.Panel1.Controls.Add(Me.radSimeSyu)
        Me.Panel1.Controls.Add(Me.radSimeTudo)
        Me.Panel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(82, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(265, 19)
        Me.Panel1.TabIndex = 0
        '
        'radSimeTuki
        '
        Me.radSimeTuki.AutoSize = True
        Me.radSimeTuki.Location = New System.Drawing.Point(10, 2)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(67, 17)
        Me.radSimeTuki.TabIndex = 0
        Me.radSimeTuki.TabStop = True
        Me.radSimeTuki.Text = "月締め"
        Me.radSimeTuki.UseVisualStyleBackColor = True
        '
        'radSimeSyu
        '
        Me.radSimeSyu.AutoSize = True
        Me.radSimeSyu.Location = New System.Drawing.Point(90, 2)
        Me.radSimeSyu.Name = "radSimeSyu"
        Me.radSimeSyu.Size = New System.Drawing.Size(67, 17)
        Me.radSimeSyu.TabIndex = 1
        Me.radSimeSyu.TabStop = True
        Me.radSimeSyu.Text = "週締め"
        Me.radSimeSyu.UseVisualStyleBackColor = True
        '
        'radSimeTudo
        '
        Me.radSimeTudo.AutoSize = True
        Me.radSimeTudo.Location = New System.Drawing.Point(168, 2)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(81, 17)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.TabStop = True
        Me.radSimeTudo.Text = "都度請求"
        Me.radSimeTudo.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label49.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(38, 83)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(68, 19)
        Me.Label49.TabIndex = 125
        Me.Label49.Text = "締１"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(38, 103)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(68, 19)
        Me.Label50.TabIndex = 122
        Me.Label50.Text = "締２"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label53.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(38, 163)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(68, 19)
        Me.Label53.TabIndex = 121
        Me.Label53.Text = "本決算"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(38, 123)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(68, 19)
        Me.Label51.TabIndex = 124
        Me.Label51.Text = "締３"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(38, 143)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(68, 19)
        Me.Label52.TabIndex = 123
        Me.Label52.Text = "中間決算"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(141, 188)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(111, 26)
        Me.btnOk.TabIndex = 14
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(259, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 26)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(215, 166)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(21, 13)
        Me.Label77.TabIndex = 211
        Me.Label77.Text = "日"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(215, 146)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(21, 13)
        Me.Label35.TabIndex = 210
        Me.Label35.Text = "日"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(149, 146)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 13)
        Me.Label37.TabIndex = 209
        Me.Label37.Text = "月"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(149, 166)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 212
        Me.Label1.Text = "月"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(104, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 19)
        Me.Label2.TabIndex = 213
        Me.Label2.Text = "締日/決算月日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(247, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 19)
        Me.Label3.TabIndex = 214
        Me.Label3.Text = "回収方法"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuTudo
        '
        Me.lblKaisyuTudo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisyuTudo.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(247, 32)
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(67, 19)
        Me.lblKaisyuTudo.TabIndex = 215
        Me.lblKaisyuTudo.Text = "回収方法"
        Me.lblKaisyuTudo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaisyuCdTudo
        '
        Me.txtKaisyuCdTudo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCdTudo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCdTudo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCdTudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCdTudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCdTudo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCdTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCdTudo.Format = "Aa9#"
        Me.txtKaisyuCdTudo.HighlightText = True
        Me.txtKaisyuCdTudo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(315, 32)
        Me.txtKaisyuCdTudo.MaxLength = 4
        Me.txtKaisyuCdTudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.orgInvalidCdClear = True
        Me.txtKaisyuCdTudo.orgLabelNm1 = Nothing
        Me.txtKaisyuCdTudo.orgLabelNm2 = Nothing
        Me.txtKaisyuCdTudo.orgLabelRm = Nothing
        Me.txtKaisyuCdTudo.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCdTudo.orgNeedValidCheck = True
        Me.txtKaisyuCdTudo.orgNeedZaikoYou = False
        Me.txtKaisyuCdTudo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCdTudo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCdTudo.TabIndex = 1
        Me.txtKaisyuCdTudo.Text = "1234"
        '
        'txtHonketKaisyuCd
        '
        Me.txtHonketKaisyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHonketKaisyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHonketKaisyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHonketKaisyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHonketKaisyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHonketKaisyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHonketKaisyuCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHonketKaisyuCd.Format = "Aa9#"
        Me.txtHonketKaisyuCd.HighlightText = True
        Me.txtHonketKaisyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(247, 163)
        Me.txtHonketKaisyuCd.MaxLength = 4
        Me.txtHonketKaisyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtHonketKaisyuCd.orgInvalidCdClear = True
        Me.txtHonketKaisyuCd.orgLabelNm1 = Nothing
        Me.txtHonketKaisyuCd.orgLabelNm2 = Nothing
        Me.txtHonketKaisyuCd.orgLabelRm = Nothing
        Me.txtHonketKaisyuCd.orgNeedKeyDownSansyo = True
        Me.txtHonketKaisyuCd.orgNeedValidCheck = True
        Me.txtHonketKaisyuCd.orgNeedZaikoYou = False
        Me.txtHonketKaisyuCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHonketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(67, 19)
        Me.txtHonketKaisyuCd.TabIndex = 13
        Me.txtHonketKaisyuCd.Text = "1234"
        '
        'txtChuketKaisyuCd
        '
        Me.txtChuketKaisyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChuketKaisyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtChuketKaisyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtChuketKaisyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChuketKaisyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtChuketKaisyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChuketKaisyuCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtChuketKaisyuCd.Format = "Aa9#"
        Me.txtChuketKaisyuCd.HighlightText = True
        Me.txtChuketKaisyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(247, 143)
        Me.txtChuketKaisyuCd.MaxLength = 4
        Me.txtChuketKaisyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.txtChuketKaisyuCd.orgInvalidCdClear = True
        Me.txtChuketKaisyuCd.orgLabelNm1 = Nothing
        Me.txtChuketKaisyuCd.orgLabelNm2 = Nothing
        Me.txtChuketKaisyuCd.orgLabelRm = Nothing
        Me.txtChuketKaisyuCd.orgNeedKeyDownSansyo = True
        Me.txtChuketKaisyuCd.orgNeedValidCheck = True
        Me.txtChuketKaisyuCd.orgNeedZaikoYou = False
        Me.txtChuketKaisyuCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtChuketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(67, 19)
        Me.txtChuketKaisyuCd.TabIndex = 10
        Me.txtChuketKaisyuCd.Text = "1234"
        '
        'txtKaisyuCd3
        '
        Me.txtKaisyuCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd3.Format = "Aa9#"
        Me.txtKaisyuCd3.HighlightText = True
        Me.txtKaisyuCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd3.Location = New System.Drawing.Point(247, 123)
        Me.txtKaisyuCd3.MaxLength = 4
        Me.txtKaisyuCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd3.Name = "txtKaisyuCd3"
        Me.txtKaisyuCd3.orgInvalidCdClear = True
        Me.txtKaisyuCd3.orgLabelNm1 = Nothing
        Me.txtKaisyuCd3.orgLabelNm2 = Nothing
        Me.txtKaisyuCd3.orgLabelRm = Nothing
        Me.txtKaisyuCd3.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd3.orgNeedValidCheck = True
        Me.txtKaisyuCd3.orgNeedZaikoYou = False
        Me.txtKaisyuCd3.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd3.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCd3.TabIndex = 7
        Me.txtKaisyuCd3.Text = "1234"
        '
        'txtKaisyuCd2
        '
        Me.txtKaisyuCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd2.Format = "Aa9#"
        Me.txtKaisyuCd2.HighlightText = True
        Me.txtKaisyuCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd2.Location = New System.Drawing.Point(247, 103)
        Me.txtKaisyuCd2.MaxLength = 4
        Me.txtKaisyuCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd2.Name = "txtKaisyuCd2"
        Me.txtKaisyuCd2.orgInvalidCdClear = True
        Me.txtKaisyuCd2.orgLabelNm1 = Nothing
        Me.txtKaisyuCd2.orgLabelNm2 = Nothing
        Me.txtKaisyuCd2.orgLabelRm = Nothing
        Me.txtKaisyuCd2.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd2.orgNeedValidCheck = True
        Me.txtKaisyuCd2.orgNeedZaikoYou = False
        Me.txtKaisyuCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd2.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCd2.TabIndex = 5
        Me.txtKaisyuCd2.Text = "1234"
        '
        'txtKaisyuCd1
        '
        Me.txtKaisyuCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd1.Format = "Aa9#"
        Me.txtKaisyuCd1.HighlightText = True
        Me.txtKaisyuCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(247, 83)
        Me.txtKaisyuCd1.MaxLength = 4
        Me.txtKaisyuCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.orgInvalidCdClear = True
        Me.txtKaisyuCd1.orgLabelNm1 = Nothing
        Me.txtKaisyuCd1.orgLabelNm2 = Nothing
        Me.txtKaisyuCd1.orgLabelRm = Nothing
        Me.txtKaisyuCd1.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd1.orgNeedValidCheck = True
        Me.txtKaisyuCd1.orgNeedZaikoYou = False
        Me.txtKaisyuCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCd1.TabIndex = 3
        Me.txtKaisyuCd1.Text = "1234"
        '
        'cboHonketD
        '
        Me.cboHonketD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHonketD.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHonketD.DropDown.AllowResize = False
        Me.cboHonketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHonketD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHonketD.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem1.Value = "01"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "02"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        SubItem3.Value = "03"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "04"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        SubItem5.Value = "05"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "06"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        SubItem7.Value = "07"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "08"
        ListItem9.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        SubItem9.Value = "09"
        ListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem9})
        SubItem10.Value = "10"
        ListItem11.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem10})
        SubItem11.Value = "11"
        ListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem11})
        SubItem12.Value = "12"
        ListItem13.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem12})
        SubItem13.Value = "13"
        ListItem14.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem13})
        SubItem14.Value = "14"
        ListItem15.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem14})
        SubItem15.Value = "15"
        ListItem16.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem15})
        SubItem16.Value = "16"
        ListItem17.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem16})
        SubItem17.Value = "17"
        ListItem18.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem17})
        SubItem18.Value = "18"
        ListItem19.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem18})
        SubItem19.Value = "19"
        ListItem20.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem19})
        SubItem20.Value = "20"
        ListItem21.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem20})
        SubItem21.Value = "21"
        ListItem22.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem21})
        SubItem22.Value = "22"
        ListItem23.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem22})
        SubItem23.Value = "23"
        ListItem24.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem23})
        SubItem24.Value = "24"
        ListItem25.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem24})
        SubItem25.Value = "25"
        ListItem26.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem25})
        SubItem26.Value = "26"
        ListItem27.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem26})
        SubItem27.Value = "27"
        ListItem28.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem27})
        SubItem28.Value = "99"
        ListItem29.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem28})
        Me.cboHonketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2, ListItem3, ListItem4, ListItem5, ListItem6, ListItem7, ListItem8, ListItem9, ListItem10, ListItem11, ListItem12, ListItem13, ListItem14, ListItem15, ListItem16, ListItem17, ListItem18, ListItem19, ListItem20, ListItem21, ListItem22, ListItem23, ListItem24, ListItem25, ListItem26, ListItem27, ListItem28, ListItem29})
        Me.cboHonketD.ListHeaderPane.Visible = False
        Me.cboHonketD.Location = New System.Drawing.Point(170, 163)
        Me.cboHonketD.Name = "cboHonketD"
        Me.cboHonketD.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketD.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketD.TabIndex = 12
        '
        'cboHonketM
        '
        Me.cboHonketM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHonketM.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHonketM.DropDown.AllowResize = False
        Me.cboHonketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketM.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHonketM.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHonketM.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem29.Value = ""
        ListItem30.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem29})
        SubItem30.Value = "01"
        ListItem31.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem30})
        SubItem31.Value = "02"
        ListItem32.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem31})
        SubItem32.Value = "03"
        ListItem33.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem32})
        SubItem33.Value = "04"
        ListItem34.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem33})
        SubItem34.Value = "05"
        ListItem35.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem34})
        SubItem35.Value = "06"
        ListItem36.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem35})
        SubItem36.Value = "07"
        ListItem37.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem36})
        SubItem37.Value = "08"
        ListItem38.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem37})
        SubItem38.Value = "09"
        ListItem39.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem38})
        SubItem39.Value = "10"
        ListItem40.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem39})
        SubItem40.Value = "11"
        ListItem41.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem40})
        SubItem41.Value = "12"
        ListItem42.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem41})
        Me.cboHonketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem30, ListItem31, ListItem32, ListItem33, ListItem34, ListItem35, ListItem36, ListItem37, ListItem38, ListItem39, ListItem40, ListItem41, ListItem42})
        Me.cboHonketM.ListHeaderPane.Visible = False
        Me.cboHonketM.Location = New System.Drawing.Point(104, 163)
        Me.cboHonketM.Name = "cboHonketM"
        Me.cboHonketM.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketM.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketM.TabIndex = 11
        '
        'cboChuketD
        '
        Me.cboChuketD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboChuketD.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboChuketD.DropDown.AllowResize = False
        Me.cboChuketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboChuketD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChuketD.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem42.Value = ""
        ListItem43.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem42})
        SubItem43.Value = "01"
        ListItem44.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem43})
        SubItem44.Value = "02"
        ListItem45.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem44})
        SubItem45.Value = "03"
        ListItem46.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem45})
        SubItem46.Value = "04"
        ListItem47.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem46})
        SubItem47.Value = "05"
        ListItem48.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem47})
        SubItem48.Value = "06"
        ListItem49.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem48})
        SubItem49.Value = "07"
        ListItem50.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem49})
        SubItem50.Value = "08"
        ListItem51.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem50})
        SubItem51.Value = "09"
        ListItem52.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem51})
        SubItem52.Value = "10"
        ListItem53.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem52})
        SubItem53.Value = "11"
        ListItem54.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem53})
        SubItem54.Value = "12"
        ListItem55.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem54})
        SubItem55.Value = "13"
        ListItem56.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem55})
        SubItem56.Value = "14"
        ListItem57.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem56})
        SubItem57.Value = "15"
        ListItem58.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem57})
        SubItem58.Value = "16"
        ListItem59.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem58})
        SubItem59.Value = "17"
        ListItem60.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem59})
        SubItem60.Value = "18"
        ListItem61.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem60})
        SubItem61.Value = "19"
        ListItem62.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem61})
        SubItem62.Value = "20"
        ListItem63.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem62})
        SubItem63.Value = "21"
        ListItem64.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem63})
        SubItem64.Value = "22"
        ListItem65.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem64})
        SubItem65.Value = "23"
        ListItem66.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem65})
        SubItem66.Value = "24"
        ListItem67.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem66})
        SubItem67.Value = "25"
        ListItem68.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem67})
        SubItem68.Value = "26"
        ListItem69.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem68})
        SubItem69.Value = "27"
        ListItem70.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem69})
        SubItem70.Value = "99"
        ListItem71.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem70})
        Me.cboChuketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem43, ListItem44, ListItem45, ListItem46, ListItem47, ListItem48, ListItem49, ListItem50, ListItem51, ListItem52, ListItem53, ListItem54, ListItem55, ListItem56, ListItem57, ListItem58, ListItem59, ListItem60, ListItem61, ListItem62, ListItem63, ListItem64, ListItem65, ListItem66, ListItem67, ListItem68, ListItem69, ListItem70, ListItem71})
        Me.cboChuketD.ListHeaderPane.Visible = False
        Me.cboChuketD.Location = New System.Drawing.Point(170, 143)
        Me.cboChuketD.Name = "cboChuketD"
        Me.cboChuketD.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketD.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketD.TabIndex = 9
        '
        'cboChuketM
        '
        Me.cboChuketM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboChuketM.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboChuketM.DropDown.AllowResize = False
        Me.cboChuketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketM.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboChuketM.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChuketM.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem71.Value = ""
        ListItem72.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem71})
        SubItem72.Value = "01"
        ListItem73.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem72})
        SubItem73.Value = "02"
        ListItem74.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem73})
        SubItem74.Value = "03"
        ListItem75.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem74})
        SubItem75.Value = "04"
        ListItem76.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem75})
        SubItem76.Value = "05"
        ListItem77.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem76})
        SubItem77.Value = "06"
        ListItem78.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem77})
        SubItem78.Value = "07"
        ListItem79.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem78})
        SubItem79.Value = "08"
        ListItem80.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem79})
        SubItem80.Value = "09"
        ListItem81.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem80})
        SubItem81.Value = "10"
        ListItem82.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem81})
        SubItem82.Value = "11"
        ListItem83.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem82})
        SubItem83.Value = "12"
        ListItem84.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem83})
        Me.cboChuketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem72, ListItem73, ListItem74, ListItem75, ListItem76, ListItem77, ListItem78, ListItem79, ListItem80, ListItem81, ListItem82, ListItem83, ListItem84})
        Me.cboChuketM.ListHeaderPane.Visible = False
        Me.cboChuketM.Location = New System.Drawing.Point(104, 143)
        Me.cboChuketM.Name = "cboChuketM"
        Me.cboChuketM.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketM.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketM.TabIndex = 8
        '
        'cboSimeYmd3
        '
        Me.cboSimeYmd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd3.DropDown.AllowResize = False
        Me.cboSimeYmd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd3.ListHeaderPane.Visible = False
        Me.cboSimeYmd3.Location = New System.Drawing.Point(104, 123)
        Me.cboSimeYmd3.Name = "cboSimeYmd3"
        Me.cboSimeYmd3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd3.Size = New System.Drawing.Size(137, 19)
        Me.cboSimeYmd3.TabIndex = 6
        '
        'cboSimeYmd2
        '
        Me.cboSimeYmd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd2.DropDown.AllowResize = False
        Me.cboSimeYmd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd2.ListHeaderPane.Visible = False
        Me.cboSimeYmd2.Location = New System.Drawing.Point(104, 103)
        Me.cboSimeYmd2.Name = "cboSimeYmd2"
        Me.cboSimeYmd2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd2.Size = New System.Drawing.Size(137, 19)
        Me.cboSimeYmd2.TabIndex = 4
        '
        'cboSimeYmd1
        '
        Me.cboSimeYmd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd1.DropDown.AllowResize = False
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd1.ListHeaderPane.Visible = False
        Me.cboSimeYmd1.Location = New System.Drawing.Point(104, 83)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(137, 19)
        Me.cboSimeYmd1.TabIndex = 2
        '
        'FRM_M32_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(407, 223)
        Me.Controls.Add(Me.txtKaisyuCdTudo)
        Me.Controls.Add(Me.lblKaisyuTudo)
        Me.Controls.Add(Me.txtHonketKaisyuCd)
        Me.Controls.Add(Me.txtChuketKaisyuCd)
        Me.Controls.Add(Me.txtKaisyuCd3)
        Me.Controls.Add(Me.txtKaisyuCd2)
        Me.Controls.Add(Me.txtKaisyuCd1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboHonketD)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.cboHonketM)
        Me.Controls.Add(Me.cboChuketD)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cboChuketM)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboSimeYmd3)
        Me.Controls.Add(Me.cboSimeYmd2)
        Me.Controls.Add(Me.cboSimeYmd1)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label52)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M32_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "締切形式"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboSimeYmd3 As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd2 As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeSyu As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents cboHonketD As Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents cboHonketM As Ctl_GcColorCombo
    Friend WithEvents cboChuketD As Ctl_GcColorCombo
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboChuketM As Ctl_GcColorCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtChuketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd3 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd2 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKaisyuTudo As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
End Class
