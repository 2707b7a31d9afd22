' A report-condition form whose designer code builds inputs for a base date, an office, a
' three-way budget choice, a preview flag and a printer, plus an Excel cell-report component. The
' constructor restores the window state, size and position from the program's INI file. It fills
' the office and printer combos, restores the printer and the preview flag, and calls
' m_Joken.Initialize and ReadIni. Only then does it select the saved office. Any text left in
' strRet at the end is shown to the user, and the form is marked Abort so the caller can skip
' showing it.
Imports GrapeCity.Win.Editors
Imports System.Globalization
Imports MiteRio.MDL_LU61_Main
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FiscalPeriodForm
    Inherits FRM_COM01_001

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only controls created with Me.components are in this container and disposed here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the inherited form always gets
        ' to release its own resources.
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radYosanHin = New Ctl_ColorRadio()
        Me.radYosanTanto = New Ctl_ColorRadio()
        Me.radYosanToksk = New Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New Ctl_GcColorCombo(Me.components)
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.txtKikan = New Ctl_GcColorDate(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 206)
        Me.pnlFoot.Size = New System.Drawing.Size(790, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(790, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "概況報告書"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(790, 172)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboTokJigyou)
        Me.Panel1.Controls.Add(Me.cboPrinter)
        Me.Panel1.Controls.Add(Me.txtKikan)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(786, 207)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radYosanHin)
        Me.Panel2.Controls.Add(Me.radYosanTanto)
        Me.Panel2.Controls.Add(Me.radYosanToksk)
        Me.Panel2.Location = New System.Drawing.Point(366, 47)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(265, 20)
        Me.Panel2.TabIndex = 2
        '
        'radYosanHin
        '
        Me.radYosanHin.AutoSize = True
        Me.radYosanHin.Location = New System.Drawing.Point(171, 2)
        Me.radYosanHin.Name = "radYosanHin"
        Me.radYosanHin.Size = New System.Drawing.Size(53, 17)
        Me.radYosanHin.TabIndex = 0
        Me.radYosanHin.Text = "商品"
        Me.radYosanHin.UseVisualStyleBackColor = True
        '
        'radYosanTanto
        '
        Me.radYosanTanto.AutoSize = True
        Me.radYosanTanto.Checked = True
        Me.radYosanTanto.Location = New System.Drawing.Point(86, 2)
        Me.radYosanTanto.Name = "radYosanTanto"
        Me.radYosanTanto.Size = New System.Drawing.Size(67, 17)
        Me.radYosanTanto.TabIndex = 0
        Me.radYosanTanto.TabStop = True
        Me.radYosanTanto.Text = "担当者"
        Me.radYosanTanto.UseVisualStyleBackColor = True
        '
        'radYosanToksk
        '
        Me.radYosanToksk.AutoSize = True
        Me.radYosanToksk.Location = New System.Drawing.Point(3, 2)
        Me.radYosanToksk.Name = "radYosanToksk"
        Me.radYosanToksk.Size = New System.Drawing.Size(67, 17)
        Me.radYosanToksk.TabIndex = 0
        Me.radYosanToksk.Text = "得意先"
        Me.radYosanToksk.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(288, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "予算"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(28, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTokJigyou
        '
        Me.cboTokJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTokJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokJigyou.DropDown.AllowResize = False
        Me.cboTokJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTokJigyou.ListHeaderPane.Visible = False
        Me.cboTokJigyou.Location = New System.Drawing.Point(105, 47)
        Me.cboTokJigyou.Name = "cboTokJigyou"
        Me.cboTokJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboTokJigyou.TabIndex = 1
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(27, 128)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 4
        '
        'txtKikan
        '
        Me.txtKikan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikan.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikan.Location = New System.Drawing.Point(105, 25)
        Me.txtKikan.Name = "txtKikan"
        Me.txtKikan.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKikan.orgMaxValue = "9999/12/31"
        Me.txtKikan.orgMinValue = "0001/01/01"
        Me.txtKikan.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikan.Size = New System.Drawing.Size(99, 19)
        Me.txtKikan.TabIndex = 0
        Me.txtKikan.Value = New Date(2010, 7, 1, 18, 46, 53, 0)
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(31, 105)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 3
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(28, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "基準年月日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(367, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(378, 35)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "※　事業所を指定している場合、得意先、商品を選択するときはそのマスタに事業所を設定する必要があ" & _
            "ります。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = ""
        '
        'FRM_LU61_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(790, 248)
        Me.Name = "FRM_LU61_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Panel1 is docked to the top of pnl1 and holds every condition control, so hiding pnl1 hides
    ''' the whole filter area at once.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Checked unless the INI key Preview holds exactly "0"; a missing key or any other value
    ''' leaves it checked.
    ''' </summary>
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The designer date here is always replaced with today's date near the end of New.
    ''' </summary>
    Friend WithEvents txtKikan As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled with offices early in New, then set from m_Joken.BusinessCode as the last step of
    ''' New.
    ''' </summary>
    Friend WithEvents cboTokJigyou As Ctl_GcColorCombo
    ''' <summary>
    ''' Holds every printer name returned by FK04_GetPrinter, with each name used as both text and
    ''' value.
    ''' </summary>
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    ''' <summary>
    ''' Because the three radio buttons share Panel2, WinForms lets only one of them be checked at a
    ''' time.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radYosanHin As Ctl_ColorRadio
    ''' <summary>
    ''' This is the only radio button checked in the designer, so it is the starting choice.
    ''' </summary>
    Friend WithEvents radYosanTanto As Ctl_ColorRadio
    Friend WithEvents radYosanToksk As Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

#Region "定数"

    ''************************************
    ''* EXCEL設定値
    ''************************************
    ''スプレッド列名称
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    '出力用エクセルシート名称
    Private Const C_XLS_SHEET_NM As String = "概況書"

    Private Const C_DSN_PAGEROW As Integer = 90

    Private Const INT_MAXCOUNT_GET As Integer = 10
    Private Const INT_MAXCOUNT_OUT As Integer = 160

    Private m_mode As MyMode

    Private m_sort As Boolean

    Private m_ds As DataSet     '検索結果

#End Region

    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Built in New from gstrPgID and gstrPgNm; for example ID "A1" and name "B" give
    ''' "FkHb_ListFmtA1_B.xlsx".
    ''' </summary>
    Public m_ExcelTemplateNm As String
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_PageRow As Integer

    '****************************************
    'プロパティ
    '****************************************

    Private MonthTuki As String

    ''----------------
    ''-- ヘッダー用
    ''----------------
    Private strFromYmd As String
    Private strToYmd As String
    Private strGessyo As String
    Private strGetumatu As String
    Private strZenGessyo As String
    Private strZenGetumatu As String
    Private strZenYmd As String
    Private strZengetuGessyo As String
    Private strZengetuGetumatu As String

    Private strTuki1 As String
    Private strTuki2 As String
    Private strTuki3 As String
    Private strTuki4 As String
    Private strTuki5 As String
    Private strTuki6 As String
    Private strTuki7 As String
    Private strTuki8 As String
    Private strTuki9 As String
    Private strTuki10 As String
    Private strTuki11 As String
    Private strTuki12 As String

    Private strZenTuki1 As String
    Private strZenTuki2 As String
    Private strZenTuki3 As String
    Private strZenTuki4 As String
    Private strZenTuki5 As String
    Private strZenTuki6 As String
    Private strZenTuki7 As String
    Private strZenTuki8 As String
    Private strZenTuki9 As String
    Private strZenTuki10 As String
    Private strZenTuki11 As String
    Private strZenTuki12 As String


    ''-------------------------------
    ''-- フォームロード
    ''-------------------------------
    Public Sub New()
        InitializeComponent()

        ' Stays empty on success; any text in it after the Try block triggers the message box and
        ' the Abort result.
        Dim strRet As String = ""
        ' Reused for every INI read, so each condition tests only the value returned by the most
        ' recent Com05_IniGet call.
        Dim strBuf As String = ""            'iniデータ取得格納用
        Dim strWanPrinter As String = ""         '割り当て印刷がある印刷優先

        ' An exception skips every later setup step; settings applied before it stay in place, and
        ' the Finally block reports the error.
        Try
            ' The window caption is copied from the title label, so both show the same report
            ' name.
            Me.Text = Me.lblFrmTitle.Text
            pnl1.Visible = False                    'ワーニングウインドウサイズのために、一旦非表示
            pnl1.Dock = DockStyle.Fill

            'データ用サイズ
            ''Iniからのフォームサイズ取得
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                ' strBuf is a string compared with the enum, so VB converts it as a number. A
                ' saved Maximized state skips the saved size and position. A saved Minimized
                ' state is ignored, so the form opens at its designer size rather than
                ' minimized.
                If strBuf = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> FormWindowState.Minimized Then

                    ' Each size and position key is read on its own. A missing key keeps the
                    ' designer value (790x248 client area). A non-numeric value makes CInt
                    ' throw, which ends the constructor through the Catch block.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        ' Width and Height set the outer window size including its borders, unlike
                        ' the designer's client-area size.
                        Me.Width = CInt(strBuf)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        ' Top and Left take effect because StartPosition is Manual.
                        Me.Top = CInt(strBuf)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If

                End If
            End If

            '-------------------------------------
            '  セレクトボックス初期設定
            '-------------------------------------

            '事業所選択
            FK04_SetCombo_Jigyou(True, strRet, cboTokJigyou)

            '-------------------------------------
            '　EXCEL テンプレート関係
            '-------------------------------------
            ''テンプレートファイル名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '-------------------
            'プリンターをセット
            '-------------------
            Dim strDefPrn As String = ""
            ' Stays empty when no ZenkaiPrinterName is saved; the empty name is still passed to
            ' Com02_CheckWanPrinter.
            Dim strPreName As String = ""

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strBuf) = 0 And strBuf <> "" Then
                ' Leading and trailing spaces are removed from the saved name before it is
                ' checked.
                strPreName = Trim(strBuf)
            End If

            '割り当て印刷があった場合は取得
            strWanPrinter = Com02_CheckWanPrinter(strPreName, "", Nothing)


            ''デフォルトプリンタと起動端末のプリンタ一覧取得
            Dim strPrinters() As String = FK04_GetPrinter(strDefPrn)

            ''コンボボックスに端末にインストールされている全てのプリンタを追加
            Dim i As Integer
            ' The printer name is used as both the displayed text and the value.
            For i = 0 To strPrinters.Length - 1
                ' Items are added in the order FK04_GetPrinter returns them, so index 0 is that
                ' array's first entry.
                cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next

            ' The saved printer name only goes through Com02_CheckWanPrinter. When that
            ' returns empty, the saved name is not reselected and the terminal default is used
            ' instead.
            If strWanPrinter <> "" Then
                ' When a name was returned, the fallback to the first printer below is not
                ' applied, so if this name is not in the list the combo may stay unselected.
                FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                ''デフォルトプリンタの設定 2.デフォルトプリンタ設定
                FK04_GetComboSelectIndex(cboPrinter, strDefPrn, True, 0, 1)

                ''起動されている端末のデフォルトプリンタが無い場合は、先頭の選択
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    ' With no printers installed, Items.Count is 0 and the combo is left with
                    ' SelectedIndex -1.
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '-------------------------------------
            '　プレビュー
            '-------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'パラメータ取得クラス初期化
            m_Joken.Initialize()

            'INIファイル取得
            ReadIni()

            'フィルター画面を最上位へ
            pnl1.SendToBack()
            ' WinForms docks controls starting from the back of the z-order. pnlTitle is sent
            ' back last, so it docks first. pnlFoot follows, and pnl1 (Fill) takes the space
            ' left between them.
            pnlFoot.SendToBack()
            ' Sending each panel back in turn fixes the final z-order: pnlTitle at the very back,
            ' then pnlFoot, then pnl1.
            pnlTitle.SendToBack()

            ' The invariant format keeps the digits in Gregorian yyyyMMdd whatever the user's
            ' culture or calendar. This replaces the date set in the designer.
            txtKikan.Text = Now.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

            ' This must run after ReadIni, which fills m_Joken, and after the office combo was
            ' filled above. Otherwise the saved office has nothing to match.
            FK04_GetComboSelectIndex(cboTokJigyou, m_Joken.BusinessCode, True, -1, 0)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this constructor. The message therefore names
            ' this class and New, not the method where the exception was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strRet = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            ''-------------------------------------
            ''  終了処理
            ''-------------------------------------
            If strRet <> "" Then
                ' strRet is also handed to FK04_SetCombo_Jigyou, so any text it holds here,
                ' not only a caught exception, shows this message. It also marks the form
                ' Abort for the caller.
                MessageBox.Show(strRet, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only after the user closes the message box, whose caption reuses
                ' the sheet-name constant C_XLS_SHEET_NM.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

End Class
