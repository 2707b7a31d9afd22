' Drives an inventory-list screen that offers two list types, a before-count list and a count
' list, each in normal or LOT mode. Search copies the screen inputs into m_Joken, builds a work
' table, loads m_ds and turns each non-empty DataTable into a copy of the hidden template sheet 0
' of spdMain. After a successful search, Hyoji mode enables F10 and F11. F10 prints the same
' DataTables through an XlsxReport1 template, using PrintCommon, PrintData, KaiPage and
' PrintKeisen, which share m_Design_*, m_xlsOutRowCount and m_prtJoken. F11 exports the grid
' sheets to Excel. Window layout and the detail-dialog flags are kept in the program's INI file
' between sessions.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports AdvanceSoftware.VBReport

Public Class FRM_LZ31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen states set by SubChangeMode. InitErr hides the input panel. Init shows it. Hyoji
    ''' makes F10 (print) and F11 (Excel) usable; F5 to F9 stay out of use in every state.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Named styles are registered on spdMain in SetSpdDefine and assigned per cell in ShowData, so
    ''' both places must use these same names.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"
    Private Const C_STYLENAME_JUR As String = "styJur"

    Private Const C_COLWIDTH_HINCD As Integer = 150
    Private Const C_COLWIDTH_HINNM As Integer = 290
    Private Const C_COLWIDTH_C_SUR As Integer = 90
    Private Const C_COLWIDTH_Z_SUR As Integer = 90
    Private Const C_COLWIDTH_SAI_SUR As Integer = 90
    Private Const C_COLWIDTH_C_JUR As Integer = 90
    Private Const C_COLWIDTH_Z_JUR As Integer = 90
    Private Const C_COLWIDTH_SAI_JUR As Integer = 90
    Private Const C_COLWIDTH_BIKOU As Integer = 160
    Private Const C_COLWIDTH_MARK As Integer = 60

    ''' <summary>
    ''' Template page names that PrintCommon picks for the report, and names given to result sheets.
    ''' C_XLS_SHEET_NM_TANA is also the report name and the caption of every message box on this
    ''' screen.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_TANA As String = "棚卸リスト"
    Private Const C_XLS_SHEET_NM_TANAMAE As String = "棚卸前リスト"
    Private Const C_XLS_SHEET_NM_TANA_LOT As String = "棚卸リストLOT"
    Private Const C_XLS_SHEET_NM_TANAMAE_LOT As String = "棚卸前リストLOT"

    ''' <summary>
    ''' Print layout. Detail rows start at design row 8, or 9 for the LOT count list (set in
    ''' PrintCommon). One record takes 1 row, or 2 rows for the LOT count list. A page holds 44
    ''' rows.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 8
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_ROWS_LOT As Integer = 2

    Private Const C_DSN_PAGEROW As Integer = 44
    ''' <summary>
    ''' Number of columns per template that PrintKeisen borders, counted from column 1.
    ''' </summary>
    Private Const C_DSN_COLS_TANA As Integer = 10
    Private Const C_DSN_COLS_TANAMAE As Integer = 7
    Private Const C_DSN_COLS_TANA_LOT As Integer = 10
    Private Const C_DSN_COLS_TANAMAE_LOT As Integer = 9

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"
    ''' <summary>
    ''' Column indexes of every result sheet; ShowData writes cells by these values. The order
    ''' places the difference column between the book and actual columns, for both quantity and
    ''' weight.
    ''' </summary>
    Private Enum enmCol
        HinCd = 0
        HinNm
        LotNo
        LotRenban
        C_Sur
        Sai_Sur
        Z_Sur
        C_Jur
        Sai_Jur
        Z_Jur
        Bikou
        Mark
    End Enum
    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' One DataTable per result block, filled by GetData_TanaList. ShowData and PrintData both walk
    ''' every table in index order and skip empty ones. The dataset is disposed and replaced on each
    ''' search.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Condition text shared with the output. PrintCommon rebuilds it as a single space-separated
    ''' line that PrintData puts in the condition cell. SubF11Syori rebuilds it with one condition
    ''' per line for the Excel export.
    ''' </summary>
    Private m_prtJoken As StringBuilder
    ''' <summary>
    ''' Design rows already written on the current printed page. PrintData adds m_Design_Rows after
    ''' each record, and KaiPage resets it to 0 on a page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' File name of the report template, built in the constructor from gstrPgID and gstrPgNm and
    ''' looked for under gstrXlsDirNm by PrintCommon.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '行単位で変更するもの
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' Layout values for the current print. PrintCommon sets them from the list type and LOT mode
    ''' before calling PrintData; KaiPage and PrintKeisen read them for every record.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Builds the form, restores window placement and preview choice from the INI file, prepares
    ''' the grid, and blanks every filter input. Any exception is shown once and sets DialogResult
    ''' to Abort.
    ''' </summary>
    Public Sub New()
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""

        m_prtJoken = New StringBuilder

        InitializeComponent()

        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Placement is restored only when a WindowState entry exists. A saved maximized state
            ' maximizes the window. A saved minimized state restores nothing, so the window opens
            ' at its designer size. Any other state restores width, height, top and left, each
            ' only if that entry is present.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And strIniVal <> "") Then
                If strIniVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniVal <> CStr(FormWindowState.Minimized) Then
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "") Then
                        Me.Width = CInt(strIniVal)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "") Then
                        Me.Height = CInt(strIniVal)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And strIniVal <> "") Then
                        Me.Top = CInt(strIniVal)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "") Then
                        Me.Left = CInt(strIniVal)
                    End If

                End If
            End If

            ' Preview is on unless the INI value is exactly "0", so a missing entry means preview
            ' on.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strIniVal) = 0 And strIniVal = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If
            ' m_Joken is reset before ReadIni, so saved detail-dialog flags override the defaults.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
            m_Joken.Initialize()
            ReadIni()

            ' SendToBack is applied to the docked panels in this order, which sets how they stack
            ' when WinForms lays out the docked controls.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' If grid setup fails, the rest of the initialisation is skipped. SetSpdDefine has
            ' already reported its own error, so nothing more is shown here.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            cboTyohyo.SelectedIndex = 0
            ' The default count date is today in yyyyMMdd form. The invariant format info keeps
            ' the digits in the Gregorian calendar whatever the user's culture.
            txtTanaYmd.Text = (Today.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            txtSoukoCd.Text = ""
            ' Each code box is blanked and then its CdCheck runs, so any name display tied to the
            ' code is refreshed for the empty value.
            txtSoukoCd.CdCheck()
            txtBnrCd1.Text = ""
            txtBnrCd1.CdCheck()
            txtBnrCd2.Text = ""
            txtBnrCd2.CdCheck()
            txtBnrCd3.Text = ""
            txtBnrCd3.CdCheck()
            txtBnrCd4.Text = ""
            txtBnrCd4.CdCheck()
            txtBnrCd5.Text = ""
            txtBnrCd5.CdCheck()
            txtBnrCd6.Text = ""
            txtBnrCd6.CdCheck()

            txtHinCdFr.Text = ""
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()

            radLotFl_Normal.Checked = True

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the current
            ' method; frame 0 of a new StackTrace is the method running this catch.
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Abort is set only when an exception occurred during construction.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this program as active and, only if that succeeds, switches to Init mode. A
    ''' negative result exits without changing mode, so the input panel stays hidden as the
    ''' constructor left it.
    ''' </summary>
    Private Sub FRM_LZ31_001_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""

        Try
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' txtSoukoCd is passed to the shared shortcut setup together with GcShortcut1.
            SetShortcuts(Me, GcShortcut1, New String() {"txtSoukoCd"}, True)

            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any exception here leaves the screen in InitErr mode, with the panel hidden and
                ' all function keys out of use.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Logs the close and saves window placement and the preview choice, then the detail-dialog
    ''' flags through WriteIni.
    ''' </summary>
    Private Sub FRM_LZ31_001_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        ' WindowState is saved as its numeric value. CStr of an enum also yields the number, so
        ' the constructor's comparisons match: maximized is saved as "2" and compared with "2".
        ' Size and position are saved in every state, including while maximized.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()

    End Sub


    ''' <summary>
    ''' F1 runs a search. The key is ignored while a custom drop-down is open or while the form is
    ''' disabled during processing.
    ''' </summary>
    Private Sub FRM_LZ31_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else

        End Select

    End Sub


    ''' <summary>
    ''' Prepares spdMain: common grid behaviour, the named cell styles, and sheet 0 as a hidden
    ''' empty template. Returns 0 on success and -255 on any failure.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255
        Dim intNamedStyle As Integer

        Try
            '共通設定
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            SetFocusIndicator(spdMain)
            ChangeInputmap(spdMain)

            ' Sheet 0 is the template that ShowData serialises, so these settings carry into every
            ' result sheet.
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            ' Each AddNamedStyle call returns 0 on success. Any other value stops setup with -255,
            ' and a message appears only if the helper filled strErrMsg.
            intNamedStyle = AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intNamedStyle <> 0 Then Exit Try
            intNamedStyle = AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intNamedStyle <> 0 Then Exit Try


            ' Quantity and weight cells allow plus or minus 9,999,999, with decimals from
            ' gKetaSUR_SYOSU_DISP and gKetaJUR_SYOSU_DISP. The integer style has no decimals and
            ' allows plus or minus 99,999,999,999,999.
            intNamedStyle = AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If intNamedStyle <> 0 Then Exit Try
            intNamedStyle = AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If intNamedStyle <> 0 Then Exit Try
            intNamedStyle = AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If intNamedStyle <> 0 Then Exit Try


            ' The template keeps no rows and stays hidden; only its copies are shown.
            With spdMain.Sheets(0)
                .Visible = False
                .RowCount = 0
            End With

            intRet = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Opens the detail-condition dialog with options enabled according to the list type, and
    ''' searches again if the user confirms with OK.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim strErrMsg As String = ""
        Dim frmDlg As FRM_LZ31_002 = Nothing

        Try

            frmDlg = New FRM_LZ31_002


            ' With list type index 0, the mark options and the zero-quantity and zero-weight
            ' checks are disabled, Mark is forced to MarkAll and Jogai_Sur0 to False. Only the
            ' book-zero checks stay available.
            If cboTyohyo.SelectedIndex = 0 Then

                frmDlg.radMarkAll.Enabled = False
                frmDlg.radMarkOn.Enabled = False
                frmDlg.radMarkOff.Enabled = False
                frmDlg.chkJogai_Sur0.Enabled = False
                frmDlg.chkJogai_ThoboSur0.Enabled = True
                frmDlg.chkJogai_Jur0.Enabled = False
                frmDlg.chkJogai_ThoboJur0.Enabled = True

                m_Joken.Mark = MDL_LZ31_001.Mark.MarkAll
                m_Joken.Jogai_Sur0 = False

            Else
                ' For the other list type, the book-zero checks are disabled, unchecked, and
                ' cleared in m_Joken, so a value saved earlier cannot apply.
                frmDlg.radMarkAll.Enabled = True
                frmDlg.radMarkOn.Enabled = True
                frmDlg.radMarkOff.Enabled = True
                frmDlg.chkJogai_Sur0.Enabled = True
                frmDlg.chkJogai_ThoboSur0.Enabled = False
                frmDlg.chkJogai_ThoboSur0.Checked = False
                m_Joken.Jogai_TyoboSur0 = False

                frmDlg.chkJogai_Jur0.Enabled = True
                frmDlg.chkJogai_ThoboJur0.Enabled = False
                frmDlg.chkJogai_ThoboJur0.Checked = False
                m_Joken.Jogai_TyoboJur0 = False
            End If

            ' Any result other than OK leaves the current results untouched.
            If frmDlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
            ' The form is re-enabled here in case a search started from this handler failed part
            ' way through.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmDlg IsNot Nothing Then
                frmDlg.Dispose()
                frmDlg = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs a full search: validate, log, clear old result sheets, fetch data, build sheets, then
    ''' enter Hyoji mode. The Finally always re-enables the form and closes the progress form,
    ''' including on early exits.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""
        Dim i As Integer

        Try
            ' The form stays disabled during the search, which also makes the F1 handler ignore
            ' keys until it is re-enabled.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' FncErrCheck shows its own message and re-enables the form. The Exit Sub still runs
            ' Finally, which sees an empty message and shows nothing more.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The log records list type, warehouse, date and the caption of whichever LOT radio
            ' button is checked.
            If radLotFl_Lot.Checked Then
                FK01_WriteOpeLog("集計", cboTyohyo.Text & ", " & "倉庫コード: " & txtSoukoCd.Text & ", 棚卸日: " & txtTanaYmd.Text & ", LOT区分: " & radLotFl_Lot.Text)
            Else
                FK01_WriteOpeLog("集計", cboTyohyo.Text & ", " & "倉庫コード: " & txtSoukoCd.Text & ", 棚卸日: " & txtTanaYmd.Text & ", LOT区分: " & radLotFl_Normal.Text)
            End If
            spdMain.Visible = False

            ' Every sheet except template 0 is removed by repeatedly deleting index 1. Example:
            ' with 4 sheets the loop runs 3 times, leaving only sheet 0.
            For i = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(1)
            Next

            ' Progress form with three steps, kept in m_frmSyori so GetTanaListData and ShowData
            ' can advance it and check for cancel.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ワーク１作成中", "データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Each step reports its own error, so a negative result just stops here. SubChangeMode
            ' is not called, so F10 and F11 keep their previous state.
            If GetTanaListData() < 0 Then
                Exit Sub
            End If

            If ShowData() < 0 Then
                Exit Sub
            End If
            ' When result sheets exist, the first one becomes active. Selecting cell (0,1) and
            ' scrolling to the top left, then selecting (0,0), leaves the view at the top left
            ' with the first cell active.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' With no non-empty table, the empty template is shown instead. F11 then finds
                ' RowCount 0 and reports that there is nothing to output.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            spdMain.Visible = True

            FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Closing the progress form is wrapped so that a failure while closing cannot hide the
            ' original error message.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Validates the required inputs and the product range. Returns 0 when valid. Otherwise it
    ''' moves focus to the offending control, shows the message itself, and returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try

            ' Checks run in order and only the first failure is reported: count date, then
            ' warehouse, then product range.
            If Trim(txtTanaYmd.Text) = "" Then
                Me.ActiveControl = txtTanaYmd
                strErrMsg = "棚卸日を指定してください"
            ElseIf Trim(txtSoukoCd.Text) = "" Then
                Me.ActiveControl = txtSoukoCd
                strErrMsg = "倉庫を指定してください"
            ElseIf Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" Then

                ' The range is checked only when both ends are filled, and the codes are compared
                ' as strings. Example: From "B100" and To "A200" fail because "B100" sorts after
                ' "A200". An empty end leaves the range open.
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdFr
                    strErrMsg = "商品の範囲指定が不正です"
                End If
            Else
            End If

            ' The form is re-enabled here because the caller disabled it. strErrMsg is cleared
            ' after showing so the Finally does not show it a second time.
            If strErrMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
                Exit Try

            End If

            intRet = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Copies the screen inputs into m_Joken, builds the work table, then loads a fresh m_ds.
    ''' Returns 0 on success; otherwise it shows a message and returns -255.
    ''' </summary>
    Private Function GetTanaListData() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try

            ' The list type is stored as the combo index. ShowData, PrintCommon and the F10/F11
            ' handlers read m_Joken, not the controls, for type, date, warehouse, category codes
            ' and LOT mode.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            m_Joken.TanaYmd = Trim(txtTanaYmd.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.SoukoRm = Trim(lblSoukoNm.Text)
            m_Joken.HinBnrCd1 = Trim(txtBnrCd1.Text)
            m_Joken.HinBnrCd2 = Trim(txtBnrCd2.Text)
            m_Joken.HinBnrCd3 = Trim(txtBnrCd3.Text)
            m_Joken.HinBnrCd4 = Trim(txtBnrCd4.Text)
            m_Joken.HinBnrCd5 = Trim(txtBnrCd5.Text)
            m_Joken.HinBnrCd6 = Trim(txtBnrCd6.Text)

            m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(txtHinCdTo.Text)

            If radLotFl_Normal.Checked Then
                m_Joken.LotFl = genmLotFl.Normal
            Else
                m_Joken.LotFl = genmLotFl.Lot
            End If

            ' The work table must be built before GetData_TanaList runs. On failure, the message
            ' set by FncMakeWkTbl_1 is shown in the Finally.
            If FncMakeWkTbl_1(strErrMsg) <> 0 Then
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous dataset is disposed before being replaced, so nothing keeps using the
            ' old results.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            If GetData_TanaList(m_ds, strErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            ' DoEvents lets the progress form process a cancel click; a cancel aborts with a
            ' message.
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRet = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                ' This exact no-data text gets an information icon instead of a warning, so it
                ' must match the text produced by the data-fetch helpers.
                If strErrMsg = "指定した倉庫、棚卸日の棚卸データはありませんでした" Then
                    MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        End Try

        Return intRet

    End Function


    ''' <summary>
    ''' Sets which columns the template shows for the LOT mode and list type, then adds one template
    ''' copy per non-empty DataTable, filled row by row. Returns 0 on success and -255 on error or
    ''' cancel.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""
        Dim intRowCount As Integer
        Dim intRet As Integer = -255
        Dim i As Integer

        Try

            With spdMain.Sheets(0)
                .Visible = False
                '入力専用列再設定
                If m_Joken.LotFl = genmLotFl.Normal Then
                    ' The LOT number and LOT sequence columns are shown only in LOT mode.
                    .Columns(enmCol.LotNo).Visible = False
                    .Columns(enmCol.LotRenban).Visible = False
                Else
                    .Columns(enmCol.LotNo).Visible = True
                    .Columns(enmCol.LotRenban).Visible = True
                End If

                ' The before-count list shows only code, name and book values; actual, difference,
                ' remarks and mark columns are hidden.
                If m_Joken.Tyohyo = TyohyoSyu.TanaMaeList Then
                    .Columns(enmCol.Z_Sur).Visible = False
                    .Columns(enmCol.Sai_Sur).Visible = False
                    .Columns(enmCol.Z_Jur).Visible = False
                    .Columns(enmCol.Sai_Jur).Visible = False
                    .Columns(enmCol.Bikou).Visible = False
                    .Columns(enmCol.Mark).Visible = False
                Else
                    .Columns(enmCol.Z_Sur).Visible = True
                    .Columns(enmCol.Sai_Sur).Visible = True
                    .Columns(enmCol.Z_Jur).Visible = True
                    .Columns(enmCol.Sai_Jur).Visible = True
                    .Columns(enmCol.Bikou).Visible = True
                    .Columns(enmCol.Mark).Visible = True
                End If
            End With
            Dim dtTanaList As DataTable


            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
            intRowCount = 0

            For i = 0 To m_ds.Tables.Count - 1
                dtTanaList = m_ds.Tables(i)

                ' Empty tables get no sheet. intRowCount counts only the sheets added, so it
                ' always equals the index of the new sheet behind template 0.
                If dtTanaList.Rows.Count <> 0 Then

                    intRowCount += 1

                    Dim tmpSheet As SheetView = Nothing
                    'SPDのシートにタイトルを設定する
                    tmpSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), SheetView)
                    If tmpSheet Is Nothing Then
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    Else
                        ' The sheet name comes from CheckSameSheetNm with the list's base name, so
                        ' repeated tables get distinct names.
                        If m_Joken.Tyohyo = 0 Then
                            tmpSheet.SheetName = CheckSameSheetNm(spdMain, C_XLS_SHEET_NM_TANAMAE, False, 0)
                        Else
                            tmpSheet.SheetName = CheckSameSheetNm(spdMain, C_XLS_SHEET_NM_TANA, False, 0)
                        End If
                        tmpSheet.Visible = True
                    End If
                    spdMain.Sheets.Add(tmpSheet)
                    With spdMain.Sheets(intRowCount)

                        Dim rowsTana As DataTable = m_ds.Tables(i)
                        Dim rowNo As Integer = 0

                        ' One grid row per data row. Styles are assigned before values so numbers
                        ' are shown with the quantity or weight decimals.
                        For j As Integer = 0 To rowsTana.Rows.Count - 1
                            .AddRows(.RowCount, 1)
                            rowNo = .RowCount - 1
                            ' The cell range from column 0 to column 1 covers both HinCd and
                            ' HinNm.
                            .Cells(rowNo, 0, rowNo, 1).StyleName = C_STYLENAME_TEXT
                            .Cells(rowNo, enmCol.Bikou).StyleName = C_STYLENAME_TEXT
                            .Cells(rowNo, enmCol.Mark).StyleName = C_STYLENAME_TEXT

                            If m_Joken.LotFl = genmLotFl.Lot Then
                                .Cells(rowNo, enmCol.LotNo).StyleName = C_STYLENAME_TEXT
                                .Cells(rowNo, enmCol.LotRenban).StyleName = C_STYLENAME_TEXT
                            End If

                            .Cells(rowNo, enmCol.C_Sur).StyleName = C_STYLENAME_SUR
                            .Cells(rowNo, enmCol.Z_Sur).StyleName = C_STYLENAME_SUR
                            .Cells(rowNo, enmCol.Sai_Sur).StyleName = C_STYLENAME_SUR

                            .Cells(rowNo, enmCol.C_Jur).StyleName = C_STYLENAME_JUR
                            .Cells(rowNo, enmCol.Z_Jur).StyleName = C_STYLENAME_JUR
                            .Cells(rowNo, enmCol.Sai_Jur).StyleName = C_STYLENAME_JUR

                            .Cells(rowNo, enmCol.HinCd).Text = rowsTana.Rows(j).Item("HIN_CD").ToString
                            .Cells(rowNo, enmCol.HinNm).Text = rowsTana.Rows(j).Item("HIN_NM").ToString

                            If m_Joken.LotFl = genmLotFl.Lot Then
                                ' In LOT mode the LOT number is always shown, but the sequence
                                ' only when it is not 0; the sequence text must parse as an
                                ' integer.
                                .Cells(rowNo, enmCol.LotNo).Value = (rowsTana.Rows(j).Item("LOT_NO").ToString)
                                If CInt(rowsTana.Rows(j).Item("LOT_RENBAN").ToString) <> 0 Then
                                    .Cells(rowNo, enmCol.LotRenban).Value = (rowsTana.Rows(j).Item("LOT_RENBAN").ToString)
                                End If
                            End If
                            ' Book quantity and weight are set for both list types. Actual,
                            ' difference, remarks and mark are filled only for the count list.
                            .Cells(rowNo, enmCol.C_Sur).Value = rowsTana.Rows(j).Item("C_SUR")
                            .Cells(rowNo, enmCol.C_Jur).Value = rowsTana.Rows(j).Item("C_JUR")

                            If m_Joken.Tyohyo = TyohyoSyu.TanaList Then
                                .Cells(rowNo, enmCol.Z_Sur).Value = rowsTana.Rows(j).Item("Z_SUR")
                                ' The difference is shown with its sign reversed. Example: SAI_SUR
                                ' 5 is displayed as -5, and -2.5 as 2.5.
                                .Cells(rowNo, enmCol.Sai_Sur).Value = CDec(rowsTana.Rows(j).Item("SAI_SUR")) * -1
                                .Cells(rowNo, enmCol.Z_Jur).Value = rowsTana.Rows(j).Item("Z_JUR")
                                .Cells(rowNo, enmCol.Sai_Jur).Value = CDec(rowsTana.Rows(j).Item("SAI_JUR")) * -1
                                .Cells(rowNo, enmCol.Bikou).Value = rowsTana.Rows(j).Item("BIKOU")
                                ' The mark is shown only when CHECK_MK is "1"; any other value
                                ' leaves a blank.
                                If rowsTana.Rows(j).Item("CHECK_MK").ToString = "1" Then
                                    .Cells(rowNo, enmCol.Mark).Value = "○"
                                Else
                                    .Cells(rowNo, enmCol.Mark).Value = " "
                                End If
                            End If
                        Next
                        ' The last row of each sheet is frozen at the bottom and coloured with
                        ' gcolorGokeiBack and gcolorGokeiFore across all columns.
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

                    End With
                End If

                ' Progress advances once per table, including empty ones, and a cancel stops
                ' building further sheets.
                m_frmSyori.CountUp(2)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            intRet = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' 画面のモード切り替えを行います
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets panel visibility, function-key states and focus for the requested mode. An unknown
        ' mode only produces a message, but m_mode is still assigned.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = cboTyohyo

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

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine & _
                        "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing here; SubChangeMode keeps those keys out of use in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub


    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub


    ''' <summary>
    ''' Prints through the report template to the last-used printer, either as a preview or
    ''' directly. Every exit path restores gstrDefaultPrinterNm as the default printer and
    ''' re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim mozi As String = ""
            Dim bln As Boolean = False
            Dim wanPrinterShortName As String = ""

            ' The printer used last time is read from the INI file. Com02_CheckWanPrinter returns
            ' a usable name or "", and may fill a short name, which is then used instead.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", mozi)

            Dim tmpPrinterNm As String = ""
            tmpPrinterNm = Com02_CheckWanPrinter(mozi, wanPrinterShortName, bln)

            If tmpPrinterNm = "" Then
                tmpPrinterNm = wanPrinterShortName
                ' Printing stops only when no printer was found and preview is off; a preview can
                ' still open without a printer. The Exit Sub runs the Finally.
                If chkPreview.Checked = False And tmpPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer is made the default for the print and restored in the Finally.
            FK01_SetDefaultPrinter(tmpPrinterNm)

            If m_Joken.LotFl = genmLotFl.Lot Then
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.TanaMaeList
                        FK01_WriteOpeLog("印刷", "棚卸前リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Lot.Text)
                    Case TyohyoSyu.TanaList
                        FK01_WriteOpeLog("印刷", "棚卸リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Lot.Text)
                End Select
            Else
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.TanaMaeList
                        FK01_WriteOpeLog("印刷", "棚卸前リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Normal.Text)
                    Case TyohyoSyu.TanaList
                        FK01_WriteOpeLog("印刷", "棚卸リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Normal.Text)
                End Select

            End If


            ' PrintCommon builds the whole report. If it returns a negative value, its message is
            ' in strErrMsg and is shown by the Finally.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Sub
            End If

            Dim dlgPre As New FRM_COM01_Preview(C_XLS_SHEET_NM_TANA, gstrMyTmpDirNm & "\棚卸リスト", tmpPrinterNm)

            ' The document is fetched under C_XLS_SHEET_NM_TANA, the same name PrintData passes to
            ' Report.Start.
            dlgPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_TANA))

            If chkPreview.Checked Then
                '印刷ﾌﾟﾚﾋﾞｭｰ表示
                dlgPre.ShowDialog(Me)
            Else
                '直接印刷
                dlgPre.PrintDirect()
            End If
            dlgPre.Dispose()
            dlgPre = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)


            ' The progress form is normally closed by PrintCommon. This closes it when PrintCommon
            ' stopped early and left it open.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Exports the visible result sheets to Excel with a multi-line condition text. Any message,
    ''' including "no data", is shown by the Finally.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""

        Try

            ' Exit Sub inside the Try still runs the Finally, which shows this message and resets
            ' the cursor.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim strSheetNM As String
            If m_Joken.LotFl = genmLotFl.Lot Then
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.TanaMaeList
                        FK01_WriteOpeLog("エクセル", "棚卸前リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Lot.Text)
                    Case TyohyoSyu.TanaList
                        FK01_WriteOpeLog("エクセル", "棚卸リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Lot.Text)
                End Select
            Else
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.TanaMaeList
                        FK01_WriteOpeLog("エクセル", "棚卸前リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Normal.Text)
                    Case TyohyoSyu.TanaList
                        FK01_WriteOpeLog("エクセル", "棚卸リスト, " & "倉庫コード: " & m_Joken.SoukoCd & ", 棚卸日: " & m_Joken.TanaYmd & ", LOT区分: " & radLotFl_Normal.Text)
                End Select
            End If

            ' Length = 0 clears the builder. Each condition is then appended as its own line;
            ' category lines are added only for filled codes.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("棚卸日: " & Com06_DayFmt(m_Joken.TanaYmd))
            m_prtJoken.AppendLine("倉庫: " & m_Joken.SoukoRm)
            If m_Joken.LotFl = genmLotFl.Lot Then
                m_prtJoken.AppendLine("LOT区分: LOT")
            Else
                m_prtJoken.AppendLine("LOT区分: 通常商品")
            End If

            If m_Joken.HinBnrCd1 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR1 & ": " & txtBnrCd1.m_Rm)
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR2 & ": " & txtBnrCd2.m_Rm)
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR3 & ": " & txtBnrCd3.m_Rm)
            End If
            If m_Joken.HinBnrCd4 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR4 & ": " & txtBnrCd4.m_Rm)
            End If
            If m_Joken.HinBnrCd5 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR5 & ": " & txtBnrCd5.m_Rm)
            End If
            If m_Joken.HinBnrCd6 <> "" Then
                m_prtJoken.AppendLine(gstrHIN_BNR6 & ": " & txtBnrCd6.m_Rm)
            End If

            ' The product-range line is built from the current screen text, not from m_Joken.
            m_prtJoken.AppendLine("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & "～" & txtHinCdTo.Text & " " & lblTokskRmTo.Text)

            ' The export name is the before-count or count list name, chosen by the list type of
            ' the last search.
            If m_Joken.Tyohyo = TyohyoSyu.TanaMaeList Then
                strSheetNM = C_XLS_SHEET_NM_TANAMAE
            Else
                strSheetNM = C_XLS_SHEET_NM_TANA
            End If

            SetExceDirectOut(Me, strSheetNM, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the template exists, builds the single-line condition text, sets the m_Design_*
    ''' layout for the list type and LOT mode, then runs PrintData. Returns 0 on success and -255
    ''' otherwise, putting the error text in PO_ErrMsg for the caller to show.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A missing template stops printing before any progress form is created; the message
            ' includes the full path.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The same builder is reused from any earlier F11, so it is cleared first.
            m_prtJoken.Length = 0

            ' The title text is the combo item of the list type searched (m_Joken.Tyohyo).
            m_prtJoken.Append(cboTyohyo.Items(CType(m_Joken.Tyohyo, Integer)).Text & " ")

            m_prtJoken.Append("棚卸日: " & Com06_DayFmt(m_Joken.TanaYmd))
            m_prtJoken.Append(" 倉庫: " & m_Joken.SoukoRm)

            If m_Joken.LotFl = genmLotFl.Lot Then
                m_prtJoken.Append(" LOT区分: LOT")
            Else
                m_prtJoken.Append(" LOT区分: 通常商品")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR1 & ": " & txtBnrCd1.m_Rm)
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR2 & ": " & txtBnrCd2.m_Rm)
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR3 & ": " & txtBnrCd3.m_Rm)
            End If
            If m_Joken.HinBnrCd4 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR4 & ": " & txtBnrCd4.m_Rm)
            End If
            If m_Joken.HinBnrCd5 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR5 & ": " & txtBnrCd5.m_Rm)
            End If
            If m_Joken.HinBnrCd6 <> "" Then
                m_prtJoken.Append(" " & gstrHIN_BNR6 & ": " & txtBnrCd6.m_Rm)
            End If
            m_prtJoken.Append(" 商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & "～" & txtHinCdTo.Text & " " & lblTokskRmTo.Text)

            ' Only the LOT count list starts detail rows at 9; every other case starts at
            ' C_DSN_START_ROW (8).
            If m_Joken.LotFl = genmLotFl.Lot And m_Joken.Tyohyo = TyohyoSyu.TanaList Then
                m_Design_StartRow = 9
            Else
                m_Design_StartRow = C_DSN_START_ROW
            End If

            '帳票の種類とLOT区分で変わる項目
            If m_Joken.Tyohyo = TyohyoSyu.TanaMaeList Then
                ' Template page and bordered column count by list type and LOT mode: before-count
                ' lists use 7 or 9 columns, count lists use 10.
                If m_Joken.LotFl = genmLotFl.Lot Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_TANAMAE_LOT
                    m_Design_Cols = C_DSN_COLS_TANAMAE_LOT
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_TANAMAE
                    m_Design_Cols = C_DSN_COLS_TANAMAE
                End If
            Else
                If m_Joken.LotFl = genmLotFl.Lot Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_TANA_LOT
                    m_Design_Cols = C_DSN_COLS_TANA_LOT
                    m_Design_PageRow = 2
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_TANA
                    m_Design_Cols = C_DSN_COLS_TANA_LOT
                End If
            End If

            ' Only the LOT count list uses two design rows per record.
            If m_Joken.Tyohyo = TyohyoSyu.TanaList And m_Joken.LotFl = genmLotFl.Lot Then
                m_Design_Rows = C_DSN_ROWS_LOT
            Else
                m_Design_Rows = C_DSN_ROWS
            End If

            ' The page row count is set to C_DSN_PAGEROW for every case, after the branches above.
            m_Design_PageRow = C_DSN_PAGEROW

            ' PrintData shows its own errors. If it fails, the progress form stays open for the
            ' caller's Finally to close.
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRet = 0

        Catch ex As Exception
            ' No message box is shown here; the caller shows PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' VBReportを使ってデータを出力します
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' Writes every non-empty DataTable into the template through XlsxReport1, one record per
        ' design row block, breaking pages through KaiPage and drawing borders through
        ' PrintKeisen. Returns 0 on success and -255 on error or cancel.
        Dim strErrMsg As String = ""
        Dim dtTemp As DataTable
        Dim intRowNo As Integer
        Dim intRet As Integer = -255

        Try
            With XlsxReport1

                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                ' The template path must be set before Report.Start.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                '帳票開始
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM_TANA)
                ' After the report starts, the first page opens on the template page chosen in
                ' PrintCommon.
                .Report.File()

                'ページ開始
                .Page.Start(m_Design_ShtNm, "1")

                ' The layout is repeated over rows 1 to m_Design_PageRow. KaiPage makes the same
                ' call after every break, so each page gets the same range.
                .Page.Repeat(1, m_Design_PageRow)
                ' Detail rows are counted from 0 on the first page.
                m_xlsOutRowCount = 0

                For i As Integer = 0 To m_ds.Tables.Count - 1
                    dtTemp = m_ds.Tables(i)

                    ' Header cells are written again for each non-empty table with the same
                    ' values; the sheet-name cell is filled only for Excel output.
                    If dtTemp.Rows.Count <> 0 Then

                        '会社名の設定
                        .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                        .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                        '倉庫の設定
                        .Cell("**倉庫コード", 0, 0).Value = m_Joken.SoukoCd
                        .Cell("**倉庫略名", 0, 0).Value = m_Joken.SoukoRm
                        '条件の設定
                        .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                        '作成日の設定
                        .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                        'Excel出力時に限り、シートを分割するときに倉庫名をシート名に反映する
                        If PI_ForExcel Then
                            .Cell("**エクセル出力時改シート名", 0, 0).Value = m_Joken.SoukoRm
                        End If

                        '明細の設定
                        For p As Integer = 0 To dtTemp.Rows.Count - 1

                            '改ページをはさむパラメータ
                            KaiPage(False, PI_ForExcel)

                            '印刷行の設定
                            intRowNo = m_xlsOutRowCount

                            ' Number formats are set per row before the values: quantity cells use
                            ' gstrFmtSurSyosuDisp and weight cells gstrFmtJurSyosuDisp.
                            .Cell("**帳簿在庫数量", 0, intRowNo).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**実地棚卸数量", 0, intRowNo).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**数量差異", 0, intRowNo).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**帳簿在庫重量", 0, intRowNo).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**実地棚卸重量", 0, intRowNo).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**重量差異", 0, intRowNo).Attr.Format = gstrFmtJurSyosuDisp

                            ' Each field is addressed by its placeholder name plus intRowNo, the
                            ' row offset of this record on the current page.
                            .Cell("**商品コード", 0, intRowNo).Value = dtTemp.Rows(p).Item("HIN_CD")
                            .Cell("**商品名", 0, intRowNo).Value = dtTemp.Rows(p).Item("HIN_NM")
                            ' LOT number and sequence are printed only when the sequence is not 0.
                            ' ShowData, by contrast, always shows the LOT number.
                            If m_Joken.LotFl = genmLotFl.Lot Then
                                If CInt(dtTemp.Rows(p).Item("LOT_RENBAN")) <> 0 Then
                                    .Cell("**LOTNo", 0, intRowNo).Value = dtTemp.Rows(p).Item("LOT_NO")
                                    .Cell("**LOT連番", 0, intRowNo).Value = dtTemp.Rows(p).Item("LOT_RENBAN")
                                End If
                            End If
                            .Cell("**帳簿在庫数量", 0, intRowNo).Value = dtTemp.Rows(p).Item("C_SUR")
                            .Cell("**帳簿在庫重量", 0, intRowNo).Value = dtTemp.Rows(p).Item("C_JUR")
                            If m_Joken.Tyohyo = TyohyoSyu.TanaList Then
                                .Cell("**実地棚卸数量", 0, intRowNo).Value = dtTemp.Rows(p).Item("Z_SUR")
                                ' As on screen, the difference is printed with its sign reversed.
                                ' Example: SAI_JUR -1.2 prints 1.2.
                                .Cell("**数量差異", 0, intRowNo).Value = CDec(dtTemp.Rows(p).Item("SAI_SUR")) * -1
                                .Cell("**実地棚卸重量", 0, intRowNo).Value = dtTemp.Rows(p).Item("Z_JUR")
                                .Cell("**重量差異", 0, intRowNo).Value = CDec(dtTemp.Rows(p).Item("SAI_JUR")) * -1
                                .Cell("**備考", 0, intRowNo).Value = dtTemp.Rows(p).Item("BIKOU")
                                ' The mark is left blank only for CHECK_MK "0"; any other value
                                ' prints it.
                                If dtTemp.Rows(p).Item("CHECK_MK").ToString = "0" Then
                                    .Cell("**マーク", 0, intRowNo).Value = ""
                                Else
                                    .Cell("**マーク", 0, intRowNo).Value = "○"
                                End If
                            End If

                            ' The border for this record is drawn before m_xlsOutRowCount
                            ' advances, so it lands on the rows just written.
                            If PrintKeisen() < 0 Then
                                Exit Try
                            End If

                            '印刷済み行数のカウントアップ
                            m_xlsOutRowCount += m_Design_Rows

                        Next
                    End If

                    ' Progress advances once per table, and a cancel stops the report with a
                    ' message.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                'ページ終端
                .Page.End()
                'レポート終端
                .Report.End()


            End With
            ' On success the page and report are ended in the With block above and again in the
            ' Finally.
            intRet = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' The second End calls are wrapped, so any exception they raise (for example when the
            ' report is already ended) is discarded.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try


            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Starts a new page when PI_MustKaiPage is True, or when the next record would begin at or
    ''' past the last page row or run past it. Example with start row 8, 1 row per record and 44
    ''' page rows: the break comes at count 36, since 36+8 = 44, so each page holds 36 records. With
    ''' start row 9 and 2 rows per record, count 34 gives row 43, and 43+1 is not over 44, so it
    ''' still prints; count 36 breaks, giving 18 records per page.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim KaiBln As Boolean = False
        Dim intPrintRowNo As Integer

        ' The design row where the next record would begin.
        intPrintRowNo = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1

            '改ページの判断
            '1.パラメータ"PI_MustKaiPage"がTrueの時 (このパラメータがTrueなら改シートになる)
            '2.明細開始行が１ページの行数以上になった時(すなわち１ページの明細が終わった時)
            If PI_MustKaiPage Or _
               intPrintRowNo >= m_Design_PageRow Or _
               intPrintRowNo + (m_Design_Rows - 1) > m_Design_PageRow Then

                '改ページ出力
                .Page.Next(True)

                ' The new page repeats the template and rewrites the header cells, since they are
                ' not carried over by the page break.
                .Page.Repeat(1, m_Design_PageRow)

                '改ページ後タイトル設定
                '会社名の設定
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                '倉庫の設定
                .Cell("**倉庫コード", 0, 0).Value = m_Joken.SoukoCd
                .Cell("**倉庫略名", 0, 0).Value = m_Joken.SoukoRm
                '条件の設定
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                '作成日の設定
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                'Excel出力時に限り、シートを分割するときに倉庫名をシート名に反映する
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    ' The warehouse short name goes to the sheet-name cell only when both
                    ' arguments are True.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_Joken.SoukoRm
                End If

                '印刷行をクリア
                m_xlsOutRowCount = 0
                ' The row count restarts at 0 so the next record is placed at m_Design_StartRow on
                ' the new page; the return value tells whether a break happened.
                KaiBln = True

            End If

        End With

        Return KaiBln

    End Function

    ''' <summary>
    ''' Draws a thin black box around the record at the current m_xlsOutRowCount, over m_Design_Cols
    ''' columns from column 1 and m_Design_Rows rows. Returns 0 on success and -255 after showing an
    ''' error.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try


            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim intTop As Integer
                Dim intLeft As Integer
                Dim intRight As Integer
                Dim intBottom As Integer
                intLeft = 1

                '罫線位置の取得（縦）
                intTop = m_Design_StartRow + m_xlsOutRowCount - 1

                ' Example: start row 8, count 0, 10 columns and 1 row per record give left 1, top
                ' 7, right 10 and bottom 7. With 2 rows per record, bottom is 8.
                intRight = intLeft + m_Design_Cols - 1
                intBottom = intTop + (m_Design_Rows - 1)

                ' The right edge of the whole range, then the top, bottom, left and right edges of
                ' the block, are drawn separately.
                .Pos(intLeft, intTop, intRight, intBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intLeft, intTop, intRight, intTop).Attr.LineTop(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intLeft, intBottom, intRight, intBottom).Attr.LineBottom(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intLeft, intTop, intLeft, intBottom).Attr.LineLeft(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intRight, intTop, intRight, intBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            intRet = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function


    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed to the shared Com02_JudgeVBReportError
    ''' handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' After the From code is validated, a To code that sorts below it as a string is replaced by
    ''' the From code and its label. Example: From "A100" with To empty sets To to "A100", since ""
    ''' sorts first. An empty From changes nothing.
    ''' </summary>
    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated

        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblTokskRmTo.Text = lblHinRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Loads the detail-dialog settings into m_Joken. Mark is read as an integer only when present;
    ''' each exclusion flag is True only for the value "1" and False when missing or any other
    ''' value.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strErrMsg As String = ""
        Dim strVal As String = ""
        Dim intRet As Integer = -255

        Try
            ' CInt fails on non-numeric text, which the Catch reports as an error.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Mark", strVal) = 0 And strVal <> "") Then
                m_Joken.Mark = CInt(strVal)
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", strVal) = 0 And strVal = "1") Then
                m_Joken.Jogai_Sur0 = True
            Else
                m_Joken.Jogai_Sur0 = False
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboSur0", strVal) = 0 And strVal = "1") Then
                m_Joken.Jogai_TyoboSur0 = True
            Else
                m_Joken.Jogai_TyoboSur0 = False
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Jur0", strVal) = 0 And strVal = "1") Then
                m_Joken.Jogai_Jur0 = True
            Else
                m_Joken.Jogai_Jur0 = False
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboJur0", strVal) = 0 And strVal = "1") Then
                m_Joken.Jogai_TyoboJur0 = True
            Else
                m_Joken.Jogai_TyoboJur0 = False
            End If

            intRet = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Saves Mark and the four exclusion flags as "1" or "0", matching what ReadIni expects.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try

            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Mark", CStr(m_Joken.Mark))
            If m_Joken.Jogai_Sur0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", "0")
            End If
            If m_Joken.Jogai_TyoboSur0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboSur0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboSur0", "0")
            End If
            If m_Joken.Jogai_Jur0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Jur0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Jur0", "0")
            End If
            If m_Joken.Jogai_TyoboJur0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboJur0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_TyoboJur0", "0")
            End If

            intRet = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
            New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_TANA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Enter on an empty warehouse code opens the lookup as if F4 were pressed; with a code
    ''' present, focus moves on to the next control.
    ''' </summary>
    Private Sub txtSoukoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSoukoCd.KeyDown

        If e.KeyCode = Keys.Enter Then
            If txtSoukoCd.Text = "" Then
                txtSoukoCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                SelectNextControl(txtSoukoCd, True, True, True, True)
            End If
        End If

    End Sub

End Class
