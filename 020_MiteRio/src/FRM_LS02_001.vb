' Shows and prints a list of import costs (duty and other costs) per purchase line, grouped into
' one table per group, from criteria entered on the form. A search copies the criteria into the
' shared MDL_LS02_Main.m_Joken, fills m_ds through MDL_LS02_001.GetData, and ShowData builds one
' spreadsheet sheet per table from a hidden template sheet. F10 (print) and F11 (Excel) both go
' through PrintCommon and PrintData, which write the same tables into a VBReport template laid out
' in two-row records with page breaks decided by KaiPage. A progress form in
' MDL_LS02_Main.m_frmSyori is opened by each long step, and every Finally closes it if it is still
' open.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports FKCom

Public Class FRM_LS02_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Row offset of each field inside one two-row record: members with 0 sit on the record's upper
    ''' row and members with 1 on its lower row, so several names share a value on purpose.
    ''' </summary>
    Private Enum enmRow
        SirDataNo = 0
        HinCd = 0
        LotNo = 0
        HinNm = 0
        Kikaku = 0

        LotRenban = 1
        SirskCd = 1
        SirskRm = 1
        SirYmd = 1
        SirDenNo = 1
        Sur = 1
        Tanka = 1
        Zeioff = 1
        Kanzei = 1
        Syokeihi = 1
        Genka = 1
        GenTanka = 1

        ListEnd = 2
    End Enum
    ''' <summary>
    ''' Spreadsheet column of each field; upper-row and lower-row fields reuse column numbers, for
    ''' example LotNo and LotRenban both use column 3, one above the other. HinNm (4) and Kikaku (6)
    ''' each span two columns in ShowData.
    ''' </summary>
    Private Enum enmCol
        EigTntCd = 0
        SirDataNo = 1
        HinCd = 2
        LotNo = 3
        HinNm = 4
        Kikaku = 6

        LotRenban = 3
        SirskCd = 4
        SirskRm = 5
        SirYmd = 6
        SirDenNo = 7
        Sur = 8
        Tanka = 9
        Zeioff = 10
        Kanzei = 11
        Syokeihi = 12
        Genka = 13
        GenTanka = 14

        ListEnd = 15
    End Enum
    '共通文字列型
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Left-aligned and right-aligned text styles, plus the currency styles below, are registered
    ''' on spdMain by SetSpdDefine and assigned per cell by ShowData.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    '算用数字なし通貨型
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    '算用数字付通貨型（数量）
    Private Const C_STYLENAME_SUR As String = "stySur"
    '算用数字付通貨型（単価）
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    ''' <summary>
    ''' Serves as the caption of every message box in this form and as the name of the report sheet
    ''' in the template.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "輸入経費リスト"

    ''' <summary>
    ''' Template layout used by PrintCommon and PrintData: records start at row 9, each takes 2 rows
    ''' and 13 columns, and a page ends at row 50.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 2
    Private Const C_DSN_COLS As Integer = 13
    Private Const C_DSN_PAGEROW As Integer = 50
    ''' <summary>
    ''' Workbook and macro run by SubF11Syori after the Excel file is written, to convert the
    ''' VBReport output.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Screen state set by SubChangeMode: InitErr after a failed start, Init after a normal start,
    ''' Hyoji once results are shown.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Search result, one DataTable per group; replaced by each search and read by ShowData and
    ''' PrintData.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Criteria text printed in the report header; rebuilt by PrintCommon before each print or
    ''' Excel output.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder()
    ''' <summary>
    ''' Row offset, in sheet rows, of the next record on the current report page; grows by
    ''' m_Design_Rows per record and returns to 0 on each page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Built in the constructor from the program ID and name; the file must exist in
    ''' FK01.gstrXlsDirNm before printing or Excel output.
    ''' </summary>
    Public m_ExcelTemplateNm As String 'エクセルデザインのテンプレートファイル名
    ''' <summary>
    ''' Copies of the C_DSN constants, set in PrintCommon; SubF11Syori passes m_Design_PageRow and
    ''' m_Design_StartRow to the conversion macro, so PrintCommon must run first.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Restores the window and preview setting from the INI file, prepares the grid styles and sets
    ''' the default criteria; any exception is shown and the dialog result becomes Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMyModuleName As String = ""
        Dim strBuf As String = ""
        ' Any exception below leaves a message in strMyModuleName, which the Finally block shows;
        ' an early Exit Sub leaves it empty and shows nothing.
        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウィンドウの位置／大きさ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                ' The INI value is the numeric window state written by FormClosing, and CStr of
                ' the enum gives the same numeric text: "2" restores maximized, "1" (minimized)
                ' restores nothing, and any other value such as "0" restores the saved size and
                ' position.
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            ' Preview is turned off only when the key exists and holds exactly "0"; a missing key
            ' or any other value leaves it on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' The template name joins the program ID and program name, so each program has its own
            ' design file.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '初期処理
            MDL_LS02_Main.m_Joken.Initialize()

            '前回条件の読込
            Call ReadIni()

            ' The panels are sent to the back so that the docked spread, once made visible, fills
            ' the space left by the title and footer panels.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' If the styles cannot be registered the constructor stops here, so the report-type
            ' list and default criteria are never filled.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' Items are added in the order of the TyohyoSyu values because GetYunyuKeihiData
            ' converts SelectedIndex, not the stored value, into the report type; adding or
            ' reordering items must keep the two in step.
            cboTyohyo.Items.Clear()
            cboTyohyo.AddList("倉庫別商品・仕入日順", MDL_LS02_001.TyohyoSyu.Souko_Hin_SirYmd)
            cboTyohyo.AddList("仕入先別仕入日・商品順", MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin)
            cboTyohyo.AddList("仕入先別仕入日・仕入伝票順", MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_SirDen)
            cboTyohyo.SelectedIndex = 0

            ' Defaults the purchase-date range to the current month: the start is year and month
            ' followed by "01".
            txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end is built as year and month followed by "99" and passed through
            ' Com06.Com06_99toDD.
            txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            txtSirskCd.Text = "" '仕入先コード
            txtSirskCd.CdCheck()
            txtSoukoCd.Text = "" '倉庫コード
            txtSoukoCd.CdCheck()
            txtHinCdFr.Text = "" '商品コード
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = "" '商品コード
            txtHinCdTo.CdCheck()

            chkHaifu_Sumi.Checked = True
            chkHaifu_Mi.Checked = True
        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message names the class and method
            ' where the exception was caught.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            ' On any startup error the message is shown and the dialog result is set to Abort for
            ' the caller.
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this program as active, wires the function-key shortcuts and enters Init mode; if
    ''' strMyModuleName ends up non-empty, the Finally block shows it and switches to InitErr, which
    ''' hides the input panel.
    ''' </summary>
    Private Sub FRM_LS02_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strMyModuleName As String = ""

        Try
            Dim intRet As Integer
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMyModuleName)
            ' A negative result ends loading without calling SubChangeMode, so the mode stays
            ' unset.
            If intRet < 0 Then Exit Sub

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            Call SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Logs the end, then saves window state as its integer value, size, position and the preview
    ''' choice, which the constructor reads back on the next start; size and position are saved even
    ''' while maximized.
    ''' </summary>
    Private Sub FRM_LS02_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '終了処理
        FK01.FK01_WriteOpeLog("終了", "")

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'ini書込み
        Call WriteIni()
    End Sub

    ''' <summary>
    ''' Keys are ignored while a custom drop-down is open or while the form is disabled during a
    ''' search, print or export.
    ''' </summary>
    Private Sub FRM_LS02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        ' Enter on the preview checkbox moves focus to the next control; F1 runs the same search
        ' as the search button.
        Select Case e.KeyCode
            Case Keys.Return
                Select Case Me.ActiveControl.Name
                    Case "chkPreview" 'チェックボックス
                        e.Handled = True
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                End Select
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Returns 0 once every named style is registered, or -255 if any registration fails or throws;
    ''' the styles must exist before ShowData assigns them by name.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255
        Try
            ' The sheet tabs at the bottom let the user switch between the per-group sheets that
            ' ShowData adds.
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdMain)

            SpdComm.ChangeInputmap(spdMain)
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            '文字・数値関連
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMyModuleName _
                                          , 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) _
                                          <> 0 Then Exit Try
            ' Each AddNamedStyle call returning non-zero leaves through Exit Try with intRtn still
            ' -255, so later styles are not registered.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMyModuleName _
                                          , 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) _
                                          <> 0 Then Exit Try

            ' Amount style with no decimals and a range of plus or minus 99,999,999,999,999, used
            ' for net amount, duty, other costs and cost amount.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0R, 99999999999999.0R, True, strMyModuleName, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) _
                <> 0 Then Exit Try
            ' Quantity style uses the decimal places in FK01.gKetaSUR_SYOSU_DISP and a range of
            ' plus or minus 9,999,999; the unit-price style below uses FK01.gKetaTANKA_SYOSU_DISP
            ' and plus or minus 999,999,999.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0R, 9999999.0R, True, strMyModuleName, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) _
                <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0R, 999999999.0R, True, strMyModuleName, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Opens the detail-settings dialog and, only when it closes with OK, runs the search again so
    ''' the list reflects the new settings.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        '詳細設定画面の表示

        Dim strMyModuleName As String = ""
        Dim frmMy As FRM_LS02_002 = Nothing

        Try
            frmMy = New FRM_LS02_002()
            ' Exit Sub inside Try still runs Finally, which disposes the dialog.
            If frmMy.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            Call btnSearch_Click(Nothing, Nothing) '検索処理
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
            ' The search may have disabled the form before the exception, so it is re-enabled
            ' here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frmMy IsNot Nothing Then
                frmMy.Dispose()
                frmMy = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the criteria, loads the data, builds the sheets and switches to Hyoji; every early
    ''' exit still passes through Finally, which closes the progress form, re-enables the form and
    ''' shows any message.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '集計

        Dim strMyModuleName As String = ""

        Try
            ' The form stays disabled until Finally so no second search or key action can start
            ' while the progress form runs DoEvents.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' FncErrCheck has already shown its own message and re-enabled the form when it
            ' returns a negative value.
            If Me.FncErrCheck() < 0 Then Exit Sub
            FK01.FK01_WriteOpeLog("集計", "")

            spdMain.Visible = False

            ' Two-stage progress form: stage 0 is advanced once by GetYunyuKeihiData after
            ' loading, stage 1 per record by ShowData and once more below.
            MDL_LS02_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            MDL_LS02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '入庫経費取得
            If Me.GetYunyuKeihiData() < 0 Then Exit Sub

            ' No tables at all is reported as zero results; a first table with no rows skips the
            ' display but still switches to Hyoji.
            If m_ds.Tables.Count < 1 Then
                strMyModuleName = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_ds.Tables(0).Rows.Count <> 0 Then

                '画面表示
                If Me.ShowData() < 0 Then Exit Sub
                spdMain.Visible = True

                ' The extra step in stage 1 after all records are drawn; a cancel here still
                ' leaves the sheets built but reports the stop.
                MDL_LS02_Main.m_frmSyori.CountUp(1)
                Application.DoEvents()
                If MDL_LS02_Main.m_frmSyori.CancelClicked Then
                    strMyModuleName = "処理を中止しました。"
                    Exit Sub
                End If

                ' The first call scrolls so row 0 is at the top-left; the second puts the active
                ' cell at (0, 0) with Nearest positioning so that view does not move again.
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' Brings this form back to the front before the progress form is closed, then clears
            ' the reference so Finally does not close it twice.
            FK01.FK01_FncToTopGamen(Me.Handle, strMyModuleName)
            MDL_LS02_Main.m_frmSyori.Close()
            MDL_LS02_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            Try
                ' Runs only when an earlier step left the progress form open; errors while closing
                ' it are ignored so the remaining cleanup and message still happen.
                If MDL_LS02_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS02_Main.m_frmSyori.Close()
                    MDL_LS02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the criteria are valid and -255 otherwise; on a rule failure it focuses the
    ''' offending control, re-enables the form and shows the message itself.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            ' CdCheck is run on every code box first so the code fields and their name labels are
            ' current before the checks.
            txtSirskCd.CdCheck()
            txtSoukoCd.CdCheck()
            txtHinCdFr.CdCheck()
            txtHinCdTo.CdCheck()

            ' The range checks compare text, which orders like numbers only for equal-length
            ' values; the dates are eight-digit year-month-day text, so a later start date
            ' compares greater than the end and is rejected. Each range is checked only when both
            ' ends are filled.
            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanFr
                strMyModuleName = "仕入日の範囲指定が不正です"
            ElseIf Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                Me.ActiveControl = txtHinCdFr
                strMyModuleName = "商品の範囲指定が不正です"
            ElseIf chkHaifu_Sumi.Checked = False AndAlso chkHaifu_Mi.Checked = False Then
                Me.ActiveControl = chkHaifu_Sumi
                strMyModuleName = "配賦状況はどれか１つ以上チェColックをつけてください"
            Else
                intRtn = 0
                Exit Try
            End If

            ' The caller disabled the form before calling, so it is re-enabled before the message
            ' box.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the message stops the Finally block from showing it a second time.
            strMyModuleName = ""
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Stores the screen criteria in the shared MDL_LS02_Main.m_Joken, replaces m_ds with a new
    ''' DataSet, and fills it with MDL_LS02_001.GetData; returns 0 on success and -255 on failure or
    ''' cancel.
    ''' </summary>
    Private Function GetYunyuKeihiData() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            ' The report type is taken from the combo index; ShowData and PrintData later read
            ' m_Joken.Tyohyo to choose supplier or warehouse columns.
            MDL_LS02_Main.m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LS02_001.TyohyoSyu)
            MDL_LS02_Main.m_Joken.KikanFr = Trim(txtKikanFr.Text)
            MDL_LS02_Main.m_Joken.KikanTo = Trim(txtKikanTo.Text)
            MDL_LS02_Main.m_Joken.SirskCd = Trim(txtSirskCd.Text)
            MDL_LS02_Main.m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            MDL_LS02_Main.m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            MDL_LS02_Main.m_Joken.HinCdTo = Trim(txtHinCdTo.Text)
            MDL_LS02_Main.m_Joken.chkHaifu_Sumi = chkHaifu_Sumi.Checked
            MDL_LS02_Main.m_Joken.chkHaifu_Mi = chkHaifu_Mi.Checked

            MDL_LS02_Main.m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result is disposed before a new DataSet is created, so m_ds never holds
            ' data from two searches.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()

            ' A negative GetData result leaves through Exit Try with its message in
            ' strMyModuleName, shown by Finally.
            If MDL_LS02_001.GetData(m_ds, strMyModuleName) < 0 Then Exit Try

            MDL_LS02_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LS02_Main.m_frmSyori.CancelClicked Then
                strMyModuleName = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Rebuilds spdMain with one sheet per table in m_ds, copying sheet 0 as a template for each,
    ''' writing each DataRow as a two-row record and colouring the trailing total rows; returns 0 on
    ''' success, -255 on failure or cancel.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim intTotalRows As Integer = 0
            Dim I As Integer
            ' The progress bar's stage total is the number of rows across all tables, since
            ' CountUp is called once per record below.
            For I = 0 To m_ds.Tables.Count - 1
                intTotalRows += m_ds.Tables(I).Rows.Count
            Next
            MDL_LS02_Main.m_frmSyori.SetBarValue(intTotalRows, 0, 0)

            ' Every sheet except sheet 0 is removed; sheet 0 keeps the headers and is the template
            ' for the copies.
            For I = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(I)
            Next

            ' Header titles are set on the template before copying, so every copy inherits them;
            ' the supplier-based report type shows supplier code and name, every other type shows
            ' warehouse code and name.
            spdMain.Sheets(0).ColumnHeader.Cells(0, enmCol.Kikaku).Text = FK01.gstrKIKAKU_TITLE
            Select Case MDL_LS02_Main.m_Joken.Tyohyo
                Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin
                    spdMain.Sheets(0).ColumnHeader.Cells(1, enmCol.SirskCd).Text = "仕入先ｺｰﾄﾞ"
                    spdMain.Sheets(0).ColumnHeader.Cells(1, enmCol.SirskCd + 1).Text = "仕入先略名"
                Case Else
                    spdMain.Sheets(0).ColumnHeader.Cells(1, enmCol.SirskCd).Text = "倉庫ｺｰﾄﾞ"
                    spdMain.Sheets(0).ColumnHeader.Cells(1, enmCol.SirskCd + 1).Text = "倉庫略名"
            End Select

            For I = 0 To m_ds.Tables.Count - 1
                Dim shtCopy As SheetView = Nothing
                ' Serialising sheet 0 to XML and loading it back gives an independent copy with
                ' the same headers, styles and columns.
                shtCopy = CType(Serializer.LoadObjectXml(GetType(SheetView), Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), SheetView)
                If shtCopy Is Nothing Then
                    strMyModuleName = "シートのコピーに失敗しました"
                    Exit Try
                End If
                ' A table named "Table1" gets a fixed sheet name; other table names go through
                ' SpdComm.CheckSameSheetNm before being used.
                If m_ds.Tables(I).TableName = "Table1" Then
                    shtCopy.SheetName = "倉庫なし"
                Else
                    shtCopy.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(I).TableName, False, 0)
                End If
                shtCopy.Visible = True
                spdMain.Sheets.Add(shtCopy)

                ' The new sheet is made active because SpdWriteKeisen draws on
                ' spdMain.ActiveSheet.
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                With spdMain.ActiveSheet
                    .RowCount = 0
                    .RowHeader.Visible = False
                    ' Columns 0 and 1 (EigTntCd and SirDataNo) are hidden on each copy.
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False

                    Dim T As DataTable = m_ds.Tables(I)
                    Dim rowStart As Integer = 0
                    For ii As Integer = 0 To T.Rows.Count - 1
                        Dim dr As DataRow = T.Rows(ii)

                        ' Each record adds two rows at the end, so rowStart is the upper row; for
                        ' the third record (ii = 2) rows 4 and 5 are added and rowStart is 4.
                        .AddRows(.RowCount, 2)

                        ' All cells of the record first get the left text style, then specific
                        ' cells are overridden with right-aligned or numeric styles; every numeric
                        ' cell sits on the lower row (offset 1).
                        rowStart = .RowCount - 2
                        .Cells(rowStart, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(rowStart + enmRow.LotNo, enmCol.LotNo).StyleName = C_STYLENAME_TEXT_RIGHT 'LotNo
                        .Cells(rowStart + enmRow.LotRenban, enmCol.LotRenban).StyleName = C_STYLENAME_TEXT_RIGHT 'Lot連番
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.SirDenNo).StyleName = C_STYLENAME_TEXT_RIGHT '仕入伝票No
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Sur).StyleName = C_STYLENAME_SUR '数量
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Tanka).StyleName = C_STYLENAME_TANKA '単価
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.GenTanka).StyleName = C_STYLENAME_TANKA '原価単価
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Zeioff).StyleName = C_STYLENAME_CURRENCY '消費税抜金額
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Kanzei).StyleName = C_STYLENAME_CURRENCY '関税
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Syokeihi).StyleName = C_STYLENAME_CURRENCY '諸経費
                        .Cells(rowStart + enmRow.SirDenNo, enmCol.Genka).StyleName = C_STYLENAME_CURRENCY '原価金額

                        ' Name and model each cover two columns on the upper row: columns 4–5 and
                        ' 6–7.
                        .Cells(rowStart + enmRow.HinCd, enmCol.HinNm).ColumnSpan = 2 '品名
                        .Cells(rowStart + enmRow.HinCd, enmCol.Kikaku).ColumnSpan = 2 '規格・型番

                        ' A GOKEI_ROW value of 1 marks a total row, which fills only the name cell
                        ' and the four amount cells; here any other value is written as a detail
                        ' record, while PrintData treats any non-zero value as a total.
                        If CInt(dr("GOKEI_ROW")) <> 1 Then
                            .Cells(rowStart + enmRow.SirDataNo, enmCol.SirDataNo).Text = dr("DATA_NO") '仕入データNo
                            .Cells(rowStart + enmRow.HinCd, enmCol.HinCd).Text = dr("HIN_CD") '商品CD
                            .Cells(rowStart + enmRow.HinCd, enmCol.HinNm).Text = dr("HIN_NM1") '品名
                            .Cells(rowStart + enmRow.HinCd, enmCol.Kikaku).Text = dr("KIKAKU") '規格・型番
                            .Cells(rowStart + enmRow.LotNo, enmCol.LotNo).Text = dr("LOT_NO") 'LotNo
                            ' A lot sequence of 0 leaves the cell empty rather than showing 0.
                            If CInt(dr("LOT_RENBAN")) <> 0 Then
                                .Cells(rowStart + enmRow.LotRenban, enmCol.LotRenban).Text = dr("LOT_RENBAN") 'Lot連番
                            End If

                            ' Same choice as the header: supplier fields for the supplier-based
                            ' report type, warehouse fields otherwise.
                            Select Case MDL_LS02_Main.m_Joken.Tyohyo
                                Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin
                                    .Cells(rowStart + enmRow.SirskCd, enmCol.SirskCd).Text = dr("SIRSK_CD") '仕入先CD
                                    .Cells(rowStart + enmRow.SirskRm, enmCol.SirskRm).Text = dr("SIRSK_RM") '仕入先名
                                Case Else
                                    .Cells(rowStart + enmRow.SirskCd, enmCol.SirskCd).Text = dr("SOUKO_CD") '倉庫CD
                                    .Cells(rowStart + enmRow.SirskRm, enmCol.SirskRm).Text = dr("SOUKO_RM") '倉庫名
                            End Select
                            ' The purchase date is formatted by Com06.Com06_DayFmt, and numeric
                            ' fields are converted with CDec so the numeric styles format them; a
                            ' null in any of these columns would throw and end the whole display.
                            .Cells(rowStart + enmRow.SirYmd, enmCol.SirYmd).Text = Com06.Com06_DayFmt(dr("DEN_YMD")) '仕入日
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.SirDenNo).Text = dr("DEN_NO") '仕入伝票No
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Sur).Value = CDec(dr("SUR")) '数量
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Tanka).Value = CDec(dr("TANKA")) '単価
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Zeioff).Value = CDec(dr("ZEIOFF")) '消費税抜金額
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Kanzei).Value = CDec(dr("HAIFU_KIN_KANZEI")) '関税
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Syokeihi).Value = CDec(dr("HAIFU_KIN_SYOKEIHI")) '諸経費
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Genka).Value = CDec(dr("GENKA")) '原価金額
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.GenTanka).Value = CDec(dr("HAIFU_TANKA")) '原価単価
                        Else
                            .Cells(rowStart + enmRow.HinCd, enmCol.HinNm).Text = dr("HIN_NM1") '品名
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Zeioff).Value = CDec(dr("ZEIOFF")) '消費税抜金額
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Kanzei).Value = CDec(dr("HAIFU_KIN_KANZEI")) '関税
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Syokeihi).Value = CDec(dr("HAIFU_KIN_SYOKEIHI")) '諸経費
                            .Cells(rowStart + enmRow.SirDenNo, enmCol.Genka).Value = CDec(dr("GENKA")) '原価金額
                        End If

                        ' Draws a thin top line and thin vertical lines between columns over the
                        ' record's two rows, which separates records from each other.
                        If SpdWriteKeisen(False, rowStart, 0, 2, .ColumnCount, _
                            True, False, False, False) _
                        < 0 Then Exit Try

                        ' One progress step per record; DoEvents lets the cancel button be handled
                        ' while the form is disabled.
                        MDL_LS02_Main.m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If MDL_LS02_Main.m_frmSyori.CancelClicked Then
                            strMyModuleName = "処理を中止しました。"
                            Exit Try
                        End If
                    Next

                    ' The last table is given four trailing frozen, coloured rows and other tables
                    ' two, so the last table's final two records (four rows) stay visible as
                    ' totals, and other tables' final record.
                    If I = m_ds.Tables.Count - 1 Then
                        .FrozenTrailingRowCount = 4
                        .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                    Else
                        .FrozenTrailingRowCount = 2
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                    End If
                End With
            Next

            ' The template sheet is hidden and the first data sheet is shown; with no tables there
            ' is no sheet 1 and this line throws.
            spdMain.Sheets(0).Visible = False
            spdMain.ActiveSheetIndex = 1
            Call SubChangeMode(MyMode.Hyoji)

            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Draws borders on the given range of the active sheet: the outline sides selected by the
    ''' flags, thin vertical lines inside, and no horizontal line inside; returns 0 or -255.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, _
                                    ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer, _
                                    ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean) As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim TopRange As ComplexBorderSide = Nothing
            Dim LeftRange As ComplexBorderSide = Nothing
            Dim RightRange As ComplexBorderSide = Nothing
            Dim BottomRange As ComplexBorderSide = Nothing

            Dim shtX As SheetView
            shtX = spdMain.ActiveSheet

            ' CellRange takes top row, left column, row count and column count, so a call with (4,
            ' 0, 2, ColumnCount) covers rows 4–5 across all columns.
            Dim cr As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
            ' PI_Kei switches top and bottom outline sides to a slanted dash-dot line; without it
            ' the top is thin and the bottom double. Left and right are double whenever requested.
            If PI_LineTop = True Then
                If PI_Kei = True Then
                    TopRange = New ComplexBorderSide(ComplexBorderSideStyle.SlantedDashDot)
                Else
                    TopRange = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                End If
            End If

            If PI_LineLeft = True Then
                LeftRange = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            If PI_LineRight = True Then
                RightRange = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            If PI_LineBottom = True Then
                If PI_Kei = True Then
                    BottomRange = New ComplexBorderSide(ComplexBorderSideStyle.SlantedDashDot)
                Else
                    BottomRange = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                End If
            End If

            ' Sides whose flag is off stay Nothing, so they get no border.
            shtX.SetOutlineBorder(cr, New ComplexBorder(LeftRange, TopRange, RightRange, BottomRange))
            Dim ShitujiRange As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
            ' The only side set for the inside border is the first argument, the same position as
            ' LeftRange above, so only vertical inner lines are drawn.
            shtX.SetInsideBorder(cr, New ComplexBorder(ShitujiRange, Nothing, Nothing, Nothing))
            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Switches the function-key buttons and panel for a mode; F5 to F9 are out of use in every
    ''' mode, and F10 (print) and F11 (Excel) become usable only in Hyoji.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        'モードに応じた初期処理

        Dim strMyModuleName As String = ""

        Try
            ' InitErr hides the input panel so nothing can be entered after a failed start; Init
            ' shows it.
            Select Case PI_Mode
                Case MyMode.InitErr
                    '起動時にエラーになった場合
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '起動時
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Hyoji also shows the spread and gives it focus.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain
                ' Any value outside the enum only produces a message; m_mode is still set to it
                ' below.
                Case Else
                    strMyModuleName = "入力パラメータが不正です。" & vbCrLf & _
                                        "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' Only writes the output entry to the operation log.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        'CSV
        FK01.FK01_WriteOpeLog("出力", "")

    End Sub

    ''' <summary>
    ''' Prints the report or shows it in a preview: checks the template, chooses a printer, builds
    ''' the report through PrintCommon, then previews or prints directly; Finally restores the
    ''' default printer, closes any open progress form and re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        '印刷

        Dim strMyModuleName As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01.FK01_WriteOpeLog("印刷", "")

            ' Exit Sub inside Try still runs Finally, so the default printer and form state are
            ' restored on every exit.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMyModuleName = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            Dim strZenkaiPrinterName As String = ""
            Dim bolReadOnly As Boolean = False
            Dim strInfMsg As String = ""
            ' The printer used last time is read from the INI file and checked by
            ' Com02.Com02_CheckWanPrinter.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)
            Dim strPrinterNm As String = ""
            strPrinterNm = Com02.Com02_CheckWanPrinter(strZenkaiPrinterName, strInfMsg, bolReadOnly)
            ' With no usable printer the info text is used as the printer name; printing stops
            ' only when preview is off and that text is also empty, since preview can still choose
            ' a printer.
            If strPrinterNm = "" Then
                strPrinterNm = strInfMsg
                'プレビュー表示で印刷する場合、文書情報が必要で、rdPreviewからしかできない
                'プレビュー表示なしで印刷する場合のみエラーにする
                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                            "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer becomes the default for the report; Finally sets it back to
            ' FK01.gstrDefaultPrinterNm.
            Call FK01.FK01_SetDefaultPrinter(strPrinterNm)
            ' PrintCommon leaves its message in strMyModuleName, which Finally shows.
            If PrintCommon(False, strMyModuleName) < 0 Then Exit Sub

            ' The preview form takes the built document from XlsxReport1 by the sheet name used in
            ' PrintData.
            Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\輸入経費リスト", strPrinterNm)
            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                If MDL_LS02_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS02_Main.m_frmSyori.Close()
                    MDL_LS02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the report to an Excel file: asks for the save path, builds the report with
    ''' PrintCommon in Excel mode, writes the file, runs the conversion macro on it and opens it.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        'Excel出力
        Dim strMyModuleName As String = ""

        Try
            ' The check uses only the active sheet, so selecting an empty sheet blocks the export
            ' even if others hold rows.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMyModuleName = "出力するデータがありません"
                Exit Try
            End If

            Dim strXlsNm As String = ""
            ' A negative result from the file dialog leaves without a message unless the dialog
            ' set one.
            If Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", "輸入経費リスト.xlsx", FK01.gstrMyTmpDirNm, strXlsNm, strMyModuleName) < 0 Then Exit Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01.FK01_WriteOpeLog("エクセル", "")

            ' Excel mode makes PrintData fill the sheet-name cell per group, so each group can go
            ' to its own sheet.
            If PrintCommon(True, strMyModuleName) < 0 Then Exit Try

            Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM, strXlsNm, "")
            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            frm.ExcelOutDirect()
            frm.Dispose()

            FK01.FK01_FncToTopGamen(Me.Handle, "")

            ' A new one-stage progress form covers the macro run, which can take a while.
            MDL_LS02_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"エクセル編集中"})
            MDL_LS02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The macro gets the file name, the page-end row and the start row; these fields are
            ' set by PrintCommon above, so this call must follow it.
            If Com08.COM08_RunMacro2(FK01.gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, strXlsNm, strMyModuleName _
                               , New String() {strXlsNm, CStr(m_Design_PageRow), CStr(m_Design_StartRow)}) <> 0 Then Exit Try

            MDL_LS02_Main.m_frmSyori.CountUp(0)
            FK01.FK01_FncToTopGamen(Me.Handle, strMyModuleName)
            MDL_LS02_Main.m_frmSyori.Close()
            MDL_LS02_Main.m_frmSyori = Nothing

            '開く
            COM08_OpenFile(strXlsNm)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            ' Closes the progress form if an exception or failed macro left it open; errors while
            ' closing are ignored.
            Try
                If MDL_LS02_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LS02_Main.m_frmSyori.Close()
                    MDL_LS02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the template, opens a progress form, builds the criteria text and layout fields, then
    ''' calls PrintData; returns 0 on success or -255 with the message in PO_ErrMsg, which it does
    ''' not show. On failure the progress form stays open for the caller's Finally to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        PrintCommon = -255

        Try
            ' The message is cleared first so the caller can test it after the call.
            PO_ErrMsg = ""
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中画面
            MDL_LS02_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' One stage whose total PrintData resets to the number of rows.
            MDL_LS02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' Setting Length to 0 empties the builder so criteria from an earlier run do not
            ' accumulate.
            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")

            Dim kikanfrom As String = ""
            Dim kikanto As String = ""
            ' Empty dates print as blank; filled dates use the box's display text rather than the
            ' raw eight digits.
            If txtKikanFr.Text.Trim = "" Then
                kikanfrom = ""
            Else
                kikanfrom = txtKikanFr.DisplayText
            End If
            If txtKikanTo.Text.Trim = "" Then
                kikanto = ""
            Else
                kikanto = txtKikanTo.DisplayText
            End If
            m_prtJoken.Append("仕入日: " & kikanfrom & "～" & kikanto & " ")
            m_prtJoken.Append("仕入先: " & txtSirskCd.Text & " " & Label8.Text & " ")
            m_prtJoken.Append("倉庫: " & txtSoukoCd.Text & " " & lblSoukoRm.Text & " ")
            m_prtJoken.Append("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text _
                            & "～" & txtHinCdTo.Text & " " & lblHinRmTo.Text)

            ' The layout is reset from the constants on each run, before PrintData and KaiPage
            ' read it.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            ' PrintData shows its own messages, so a failure here returns -255 with PO_ErrMsg
            ' still empty.
            If PrintData(PI_ForExcel) < 0 Then Exit Try


            ' On success this form is brought to the front and the progress form is closed and
            ' cleared.
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            MDL_LS02_Main.m_frmSyori.Close()
            MDL_LS02_Main.m_frmSyori = Nothing

            PrintCommon = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' Writes every table of m_ds into the VBReport template in two-row records, starting a new
    ''' page for each table after the first and whenever KaiPage finds the page full; returns 0, or
    ''' -255 on failure or cancel.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            ' rd refers to the same XlsxReport1 instance that KaiPage and PrintKeisen use, so they
            ' all write to one report.
            Dim rd As AdvanceSoftware.VBReport8.CellReport = XlsxReport1

            ' The progress total is the row count across all tables, as PrintData counts one step
            ' per record.
            Dim intTotalRows As Integer = 0
            For i As Integer = 0 To m_ds.Tables.Count - 1
                intTotalRows += m_ds.Tables(i).Rows.Count
            Next
            MDL_LS02_Main.m_frmSyori.SetBarValue(intTotalRows, 0, 0)

            ' The report is opened on the template file, and the page is repeated from row 1 to
            ' m_Design_PageRow, so each page holds rows 1–50.
            rd.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            rd.Report.Start(C_XLS_SHEET_NM)
            rd.Report.File()

            rd.Page.Start(m_Design_ShtNm, "1")
            rd.Page.Repeat(1, m_Design_PageRow)

            Dim table As DataTable
            Dim rowPosX As Integer
            ' Each table reads its group code and name from its first row, so every table must
            ' have at least one row.
            For jj As Integer = 0 To m_ds.Tables.Count - 1
                table = m_ds.Tables(jj)

                ' Every table after the first forces a page break, and in Excel mode also writes
                ' the group name to the sheet-name cell.
                If jj <> 0 Then
                    Call KaiPage(CStr(table.Rows(0).Item("GRP_CD")), CStr(table.Rows(0).Item("GRP_RM")), True, PI_ForExcel)
                End If

                ' Header cells are written for each table's first page; KaiPage writes the same
                ' header on each later page.
                rd.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                rd.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                rd.Cell("**条件", 0, 0).Value = m_prtJoken
                rd.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                rd.Cell("**グループコード", 0, 0).Value = table.Rows(0).Item("GRP_CD")
                rd.Cell("**グループ略名", 0, 0).Value = table.Rows(0).Item("GRP_RM")
                rd.Cell("**規格・型番タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE
                Select Case MDL_LS02_Main.m_Joken.Tyohyo
                    Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin
                        rd.Cell("**仕入先ｺｰﾄﾞタイトル", 0, 0).Value = "仕入先ｺｰﾄﾞ"
                        rd.Cell("**仕入先略名タイトル", 0, 0).Value = "仕入先略名"
                    Case Else
                        rd.Cell("**仕入先ｺｰﾄﾞタイトル", 0, 0).Value = "倉庫ｺｰﾄﾞ"
                        rd.Cell("**仕入先略名タイトル", 0, 0).Value = "倉庫略名"
                End Select
                ' The sheet-name cell is filled only for Excel output.
                If PI_ForExcel Then
                    rd.Cell("**エクセル出力時改シート名", 0, 0).Value = table.Rows(0).Item("GRP_RM")
                End If

                ' Each table starts at the top of its page.
                m_xlsOutRowCount = 0
                For ii As Integer = 0 To table.Rows.Count - 1
                    Dim dr As DataRow = table.Rows(ii)

                    ' No page check is made before the first row of a table, since its page was
                    ' just started or broken.
                    If ii <> 0 Then
                        Call KaiPage(CStr(dr("GRP_CD")), CStr(dr("GRP_RM")), False, False)
                    End If

                    ' Cells below are addressed by placeholder name with rowPosX as the row
                    ' offset, so the first record sits at the placeholders' own rows and later
                    ' ones 2 rows lower each.
                    rowPosX = m_xlsOutRowCount

                    ' Number formats are set on every record's cells before the values, so
                    ' quantity and unit price use the configured decimal formats and amounts use
                    ' thousands separators.
                    rd.Cell("**数量", 0, rowPosX).Attr.Format = FK01.gstrFmtSurSyosuDisp '数量
                    rd.Cell("**単価", 0, rowPosX).Attr.Format = FK01.gstrFmtTankaSyosuDisp '単価
                    rd.Cell("**税抜額", 0, rowPosX).Attr.Format = "#,##0" '消費税抜金額
                    rd.Cell("**関税", 0, rowPosX).Attr.Format = "#,##0" '関税
                    rd.Cell("**諸経費", 0, rowPosX).Attr.Format = "#,##0" '諸経費
                    rd.Cell("**原価金額", 0, rowPosX).Attr.Format = "#,##0" '原価金額
                    rd.Cell("**原価単価", 0, rowPosX).Attr.Format = "#,##0" '原価単価
                    rd.Cell("**原価単価", 0, rowPosX).Attr.Format = FK01.gstrFmtTankaSyosuDisp '原価単価

                    ' GOKEI_ROW 0 marks a detail record with all fields; any other value writes
                    ' only the name and the four amounts, like a total row.
                    If CInt(dr("GOKEI_ROW")) = 0 Then
                        rd.Cell("**商品コード", 0, rowPosX).Value = CStr(dr("HIN_CD")) 'CD
                        rd.Cell("**品名", 0, rowPosX).Value = CStr(dr("HIN_NM1")) '品名
                        rd.Cell("**規格・型番", 0, rowPosX).Value = CStr(dr("KIKAKU")) '規格・型番
                        rd.Cell("**LotNo", 0, rowPosX).Value = CStr(dr("LOT_NO")) 'LotNo
                        ' A lot sequence of 0 is left blank.
                        If CInt(dr("LOT_RENBAN")) <> 0 Then
                            rd.Cell("**Lot連番", 0, rowPosX).Value = CStr(dr("LOT_RENBAN")) 'Lot連番
                        End If

                        Select Case MDL_LS02_Main.m_Joken.Tyohyo
                            Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin
                                rd.Cell("**仕入先コード", 0, rowPosX).Value = CStr(dr("SIRSK_CD")) '仕入先CD
                                rd.Cell("**仕入先略名", 0, rowPosX).Value = CStr(dr("SIRSK_RM")) '仕入先名
                            Case Else
                                rd.Cell("**仕入先コード", 0, rowPosX).Value = CStr(dr("SOUKO_CD")) '倉庫CD
                                rd.Cell("**仕入先略名", 0, rowPosX).Value = CStr(dr("SOUKO_RM")) '倉庫名
                        End Select
                        rd.Cell("**仕入日", 0, rowPosX).Value = Com06.Com06_DayFmt(CStr(dr("DEN_YMD"))) '仕入日
                        rd.Cell("**仕入伝票No", 0, rowPosX).Value = CStr(dr("DEN_NO")) '仕入伝票No
                        rd.Cell("**数量", 0, rowPosX).Value = dr("SUR") '数量
                        rd.Cell("**単価", 0, rowPosX).Value = dr("TANKA") '単価
                        rd.Cell("**税抜額", 0, rowPosX).Value = dr("ZEIOFF") '消費税抜金額
                        rd.Cell("**関税", 0, rowPosX).Value = dr("HAIFU_KIN_KANZEI") '関税
                        rd.Cell("**諸経費", 0, rowPosX).Value = dr("HAIFU_KIN_SYOKEIHI") '諸経費
                        rd.Cell("**原価金額", 0, rowPosX).Value = dr("GENKA") '原価金額
                        rd.Cell("**原価単価", 0, rowPosX).Value = dr("HAIFU_TANKA") '原価単価
                    Else
                        rd.Cell("**品名", 0, rowPosX).Value = CStr(dr("HIN_NM1")) '品名
                        rd.Cell("**税抜額", 0, rowPosX).Value = dr("ZEIOFF") '消費税抜金額
                        rd.Cell("**関税", 0, rowPosX).Value = dr("HAIFU_KIN_KANZEI") '関税
                        rd.Cell("**諸経費", 0, rowPosX).Value = dr("HAIFU_KIN_SYOKEIHI") '諸経費
                        rd.Cell("**原価金額", 0, rowPosX).Value = dr("GENKA") '原価金額
                    End If

                    ' Total records are made bold across columns 1 to m_Design_Cols on both of
                    ' their rows; with m_xlsOutRowCount at 6, intRowBold is 9 + 6 − 1 = 14, so
                    ' rows 14–15 become bold.
                    If CInt(dr("GOKEI_ROW")) <> 0 Then
                        Dim intRowBold As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        rd.Pos(1, intRowBold, m_Design_Cols, intRowBold + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport8.FontStyle.Bold
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then Exit Try
                    ' The offset moves down one record after borders are drawn, since PrintKeisen
                    ' uses the current offset.
                    m_xlsOutRowCount += m_Design_Rows

                    ' One progress step per record; DoEvents lets the cancel button on the
                    ' progress form be handled.
                    MDL_LS02_Main.m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If MDL_LS02_Main.m_frmSyori.CancelClicked Then
                        strMyModuleName = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            Next

            ' Page and report are closed, and Finally closes them again, with errors ignored, so
            ' an exception or cancel mid-way still ends the report.
            rd.Page.End()
            rd.Report.End()
            rd = Nothing
            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next record would not fit before m_Design_PageRow,
    ''' refilling the header cells and resetting m_xlsOutRowCount; returns True only when a page was
    ''' started.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                             ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        '戻り値 True:改ページした False:改ページではない

        KaiPage = False
        ' StartRow is m_Design_StartRow plus the offset; with the layout constants, offset 40
        ' gives 49 and both tests fail, so the record stays, while offset 42 gives 51 and breaks
        ' the page, which puts 21 records on a page.
        Dim StartRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        Dim rd As AdvanceSoftware.VBReport8.CellReport = XlsxReport1
        If PI_MustKaiPage = True _
            Or StartRow >= m_Design_PageRow _
            Or StartRow + (m_Design_Rows - 1) > m_Design_PageRow Then
            ' Next(True) moves to a new page, and Repeat applies the same rows 1–50 to it as the
            ' first page.
            rd.Page.Next(True)
            rd.Page.Repeat(1, m_Design_PageRow)

            rd.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            rd.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            rd.Cell("**条件", 0, 0).Value = m_prtJoken
            rd.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            rd.Cell("**グループコード", 0, 0).Value = PI_GroupCd
            rd.Cell("**グループ略名", 0, 0).Value = PI_GroupRm
            If PI_ReplaceKaiSheetNm Then
                rd.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If

            ' The next record goes to the top of the new page.
            m_xlsOutRowCount = 0
            KaiPage = True
        End If
        rd = Nothing

    End Function

    ''' <summary>
    ''' Draws a thin box around the current record: columns 1 to m_Design_Cols and the record's two
    ''' rows; with offset 0 that is rows 8–9 and columns 1–13.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim rd As AdvanceSoftware.VBReport8.CellReport = XlsxReport1
            Dim lineStyle As AdvanceSoftware.VBReport8.BorderStyle = AdvanceSoftware.VBReport8.BorderStyle.Thin
            Dim intLeft As Integer = 1
            ' intTop is m_Design_StartRow + offset − 1, the same row PrintData uses for bold
            ' totals, so borders and bold cover the same rows.
            Dim intTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
            Dim intRight As Integer = intLeft + m_Design_Cols - 1
            Dim intBottom As Integer = intTop + (m_Design_Rows - 1)

            ' The right edge is drawn first on every column of the record, which also draws the
            ' lines between columns, then the top, bottom, left and right outer edges.
            rd.Pos(intLeft, intTop, intRight, intBottom).Attr.LineRight(lineStyle, CType(1879048200, AdvanceSoftware.VBReport8.xlColor))
            rd.Pos(intLeft, intTop, intRight, intTop).Attr.LineTop(lineStyle, CType(1879048200, AdvanceSoftware.VBReport8.xlColor))
            rd.Pos(intLeft, intBottom, intRight, intBottom).Attr.LineBottom(lineStyle, CType(1879048200, AdvanceSoftware.VBReport8.xlColor))
            rd.Pos(intLeft, intTop, intLeft, intBottom).Attr.LineLeft(lineStyle, CType(1879048200, AdvanceSoftware.VBReport8.xlColor))
            rd.Pos(intRight, intTop, intRight, intBottom).Attr.LineRight(lineStyle, CType(1879048200, AdvanceSoftware.VBReport8.xlColor))

            intRtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Report errors are handed to Com02.Com02_JudgeVBReportError together with the report object.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' After the start product code is validated, an end code that sorts before it is replaced by
    ''' the start code and its name label.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        ' The text comparison means an empty end code is always less than a filled start code, so
        ' leaving the end blank copies the start code into it.
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Called by the constructor after m_Joken.Initialize; returns 0, or -255 after showing a
    ''' message if an exception occurs.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255
        Try

            intRtn = 0
            Exit Try
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Called by FormClosing after the window settings are saved; returns 0, or -255 after showing
    ''' a message if an exception occurs.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strMyModuleName As String = ""
        Dim intRtn As Integer = -255
        Try

            intRtn = 0
            Exit Try
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMyModuleName = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If strMyModuleName <> "" Then
                MessageBox.Show(strMyModuleName, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

End Class
