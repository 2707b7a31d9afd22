' Drives a payment-status list screen: the user picks a report type, payment month, office and
' supplier code range, and the results are shown in a spread, printed through a VBReport Excel
' template, or exported to Excel. A search copies the screen into the shared MDL_LS21_Main.m_Joken
' and derives month titles into fields. MDL_LS21_001 then builds a work table and fills m_ds, and
' ShowData spreads the rows over one sheet per group, each cloned from the hidden template sheet
' 0. F10 runs PrintCommon, PrintData, KaiPage and PrintKeisen over the same m_ds and titles, and
' F11 exports the visible spread, so both depend on a prior search; SubChangeMode enables them
' only in display mode. Window geometry, the preview choice and the exclusion flags in m_Joken are
' kept in the program's INI file between runs.
Imports System.Reflection
Imports MiteRio.MDL_LS21_001
Imports LornefenGrapecity

Public Class FRM_LS21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Named cell styles that SetSpdDefine registers on spdMain and ShowData applies per cell; the
    ''' names must match in both places or a cell gets no style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    Private Const C_COLWIDTH_GRPCD As Integer = 60
    Private Const C_COLWIDTH_GRPRM As Integer = 90
    Private Const C_COLWIDTH_SIHSKCD As Integer = 115

    Private Const C_XLS_SHEET_NM As String = "支払状況一覧表"

    '出力設計用固定値
    Private Const C_DSN_START_ROW As Integer = 9 '明細詰所の開始行
    ''' <summary>
    ''' PrintCommon copies the C_DSN_* values into the m_Design_* fields, and KaiPage and
    ''' PrintKeisen compute template rows from those fields. With a start row of 9, one row per
    ''' record and 54 rows per page, a page holds 45 records before KaiPage breaks.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 1 '明細の行数
    ''' <summary>
    ''' Equals enmCol.ListEnd (12), so each printed record's borders and bold span the same number
    ''' of columns the spread shows.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 12 '明細の列数
    Private Const C_DSN_PAGEROW As Integer = 54 '1ページの行数
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Screen states set through SubChangeMode: InitErr after a failed load, Init before any
    ''' search, and Hyoji once results are shown.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Init
        Hyoji
    End Enum
    ''' <summary>
    ''' Spread column indices in display order; ShowData addresses cells by these values, so
    ''' reordering members moves data between columns. ListEnd equals the column count, 12.
    ''' </summary>
    Private Enum enmCol As Integer
        SihskCd
        SihskRm
        Jisseki_YouKaisyu
        Jisseki_Nyukin
        Jisseki_Ritu
        Tairyu_Zenzengetu
        Tairyu_Zengetu
        Tairyu_Tougetu
        Tairyu_Kei
        Yotei_Zengetu
        Yotei_Tougetu
        Yotei_Yokugetu
        ListEnd
    End Enum

    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is stored even when SubChangeMode rejects the value.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the latest search. Every row of Tables(0) carries GROUP_CD, GROUP_RM, SIHSK_CD,
    ''' SORT_KEY2 and the amount columns, and row 0 also feeds the first page header in PrintData.
    ''' Each search disposes the old set and replaces it.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Condition text for output; PrintCommon rebuilds it on one line and SubF11Syori on three
    ''' lines, and each clears it first.
    ''' </summary>
    Private m_prtJoken As New Text.StringBuilder

    ''' <summary>
    ''' Column titles derived from the payment month in GetKaisyuItiranData and reused by ShowData,
    ''' PrintData and KaiPage, so they reflect the last search, not the current screen.
    ''' </summary>
    Private m_titleJissekiMon As String
    Private m_titleTairyuZenzen As String
    Private m_titleTairyuZen As String
    Private m_titleTairyuTou As String
    Private m_titleYoteiZen As String
    Private m_titleYoteiTou As String
    Private m_titleYoteiYoku As String

    ''' <summary>
    ''' Number of template rows written on the current print page; KaiPage resets it to 0 on each
    ''' page break, and PrintData advances it by m_Design_Rows per record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' The constructor builds this template name from the program ID and name; PrintCommon looks
    ''' for it under FK01.gstrXlsDirNm and refuses to print when it is absent.
    ''' </summary>
    Public m_ExcelTemplateNm As String '見出し付きテンプレート
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Restores the saved window state and preview choice, loads the conditions, prepares the
    ''' spread and seeds default inputs. Any exception is shown and sets DialogResult to Abort. A
    ''' failed SetSpdDefine ends construction early and leaves the later defaults unset.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim strMsg As String = ""
        Dim strWk As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' WindowState is stored as the enum's numeric string, the same form FormClosing writes
            ' with CStr. Saved size and position are applied only when the stored state is
            ' Normal.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                If strWk = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If strWk = CStr(FormWindowState.Normal) Then
                        ' Each geometry value is applied on its own, so a missing or empty key
                        ' leaves only that dimension at its current value.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                            Me.Width = CInt(strWk)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                            Me.Height = CInt(strWk)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                            Me.Top = CInt(strWk)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                            Me.Left = CInt(strWk)
                        End If
                    End If
                End If
            End If
            ' Preview is unchecked only when the stored value is exactly "0"; a missing key or any
            ' other value leaves it checked.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0 And strWk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If


            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Initialize sets the default conditions first, so ReadIni can then overwrite them
            ' with the stored exclusion flags and Jisya value.
            MDL_LS21_Main.m_Joken.Initialize()

            ReadIni()

            ' After these calls the Fill panel sits in front of the title and footer panels in the
            ' z-order, so it docks last and takes only the space they leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' A non-zero result means a style could not be registered and its message was already
            ' shown, so construction simply stops here.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            cboTyohyo.SelectedIndex = 0

            ' The invariant format keeps the default month as six digits whatever the user's
            ' calendar settings. The Validated handler is called directly because setting Text in
            ' code does not raise Validated, and that handler fills the period label.
            txtYoteituki.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtYoteiTuki_Validated(Nothing, Nothing)

            txtSihskCdFr.m_SeqSansyoGamen = True
            txtSihskCdTo.m_SeqSansyoGamen = True

            ' Clearing and checking both code boxes starts the screen with an open supplier range.
            txtSihskCdFr.Text = ""
            txtSihskCdFr.CdCheck()
            txtSihskCdTo.Text = ""
            txtSihskCdTo.CdCheck()

            ' Fills the office combo, then selects the entry that matches m_Joken.SirJigyouCd as
            ' Initialize left it.
            FK04.FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LS21_Main.m_Joken.SirJigyouCd)

        Catch ex As Exception
            ' Frame 0 of a new trace is the current method, so the message names this class and
            ' method along with the exception text.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this window as the active program; a negative result exits without setting a mode.
    ''' A message set on any path is shown and switches to InitErr, which hides the input panel and
    ''' keeps every processing key out of use.
    ''' </summary>
    Private Sub FRM_LS21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub
            CtlDef.SetShortcuts(Me, GcShortcut1)

            '画面モード設定
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Persists geometry, the preview choice and the conditions on every close. WindowState is
    ''' written as its numeric value, the form the constructor compares against. Size and position
    ''' are written even when maximized but are read back only for Normal.
    ''' </summary>
    Private Sub FRM_LS21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()
    End Sub

    ''' <summary>
    ''' Ignores keys while a custom control's dropdown is open, so keys pressed in an open list
    ''' neither move focus nor start a search, and while the form is disabled during processing.
    ''' Enter on chkPreview moves focus forward with wrap-around, and F1 runs the search as if the
    ''' button were clicked.
    ''' </summary>
    Private Sub FRM_LS21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        e.Handled = True
                        Me.SelectNextControl(Me.chkPreview, True, True, True, True)
                End Select
            Case Keys.F1
                e.Handled = True
                Me.btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Configures spdMain and registers the three named styles. Returns 0 on success and -255 when
    ''' a style fails or an exception occurs; the first failing style stops the rest. Sheet 0 is
    ''' hidden at the end because ShowData uses it only as the layout template for the sheets it
    ''' clones.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim intWk As Integer
        Try

            Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(Me.spdMain)
            SpdComm.ChangeInputmap(Me.spdMain)

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            intWk = SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left)
            If intWk <> 0 Then Exit Try
            intWk = SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right)
            If intWk <> 0 Then Exit Try

            '通貨表示
            intWk = SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg)
            If intWk <> 0 Then Exit Try

            spdMain.Sheets(0).Visible = False

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            SetSpdDefine = intRtn
        End Try
    End Function


    '機能      :引数に指定されたコントロールがプルダウンを表示しているかを返す
    '            なお、コントロールの種類追加は随時行うこと
    '
    '返り値    :True:表示中,False:非表示中または非該当
    '
    '機能説明  :
    '
    '備考      :

    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        ' Any other control type returns False, derived types included, because the match is on
        ' the exact runtime type name.
        GetCustomControlIsDroppedDown = False
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    GetCustomControlIsDroppedDown = True
                End If
        End Select
    End Function

    ''' <summary>
    ''' Opens the detail-settings dialog and reruns the search only when the dialog closes with OK,
    ''' so the results reflect whatever it changed. The dialog is disposed on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frm As FRM_LS21_002 = Nothing
        Dim DialogRes As DialogResult
        Try
            frm = New FRM_LS21_002
            DialogRes = frm.ShowDialog(Me)
            If DialogRes <> Windows.Forms.DialogResult.OK Then Exit Try
            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs a full search: validate, log, build the data, fill the spread, then switch to display
    ''' mode. Each failing step shows its own message first. On every exit, the Finally closes any
    ''' open progress form, re-enables the form and shows a message set here.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Try
            ' The form stays disabled for the whole run so keys and clicks are ignored; the
            ' Finally re-enables it on every exit.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck has already shown its message, so Exit Try skips the log and the
            ' progress form entirely.
            If FncErrCheck() < 0 Then Exit Try
            FK01.FK01_WriteOpeLog("集計", cboTyohyo.Text & ", 事業所コード: " & MDL_LS21_Main.m_Joken.SirJigyouCd & ", 支払予定月: " & txtYoteituki.Text & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            spdMain.Visible = False

            ' The progress form has three labelled steps and is shared through MDL_LS21_Main, so
            ' later steps, and PrintCommon for output, can advance or close it.
            MDL_LS21_Main.m_frmSyori = New FRM_COM09_001(CType(Me, Form), True, New String() {"ワーク作成中", "データ取得中", "データ表示中"})
            MDL_LS21_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' A negative result means the message was shown inside; Exit Try lets the Finally
            ' close the progress form.
            If GetKaisyuItiranData() < 0 Then Exit Try

            ' A result of one row or none is reported as zero results and is not displayed.
            If m_ds.Tables(0).Rows.Count <= 1 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            If m_ds.Tables(0).Rows.Count <> 0 Then

                MDL_LS21_Main.m_frmSyori.SetBarValue(1, 0, 0)

                If ShowData() < 0 Then Exit Try

                spdMain.Visible = True

                MDL_LS21_Main.m_frmSyori.CountUp(3)
                ' DoEvents lets the progress form handle a pending cancel click before
                ' CancelClicked is read.
                System.Windows.Forms.Application.DoEvents()
                If MDL_LS21_Main.m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If

                ' Activating cell (0,1) with top/left alignment scrolls the view to the top-left
                ' corner; then (0,0) with Nearest makes the first cell active without scrolling
                ' again.
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            ' Brings this window back in front of the progress form. Closing the progress form
            ' here on success leaves it Nothing, so the Finally skips it.
            FK01.FK01_FncToTopGamen(Me.Handle, strMsg)

            MDL_LS21_Main.m_frmSyori.Close()
            MDL_LS21_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            ' The inner Try keeps a failure while closing the progress form from stopping the form
            ' being re-enabled or the message being shown.
            Try
                If Not MDL_LS21_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle)
                    MDL_LS21_Main.m_frmSyori.Close()
                    MDL_LS21_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the inputs are usable and -255 otherwise. On a validation failure it focuses
    ''' the offending box and shows the message here, then clears strMsg so the Finally does not
    ''' show it again.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            ' A blank payment month fails first. The range check below runs only when both codes
            ' are given and compares them as strings, character by character, so "9" counts as
            ' greater than "10" and the range is rejected.
            If Trim(txtYoteituki.Text) = "" Then
                Me.ActiveControl = txtYoteituki
                strMsg = "支払予定月を指定してください"

            ElseIf Trim(txtSihskCdFr.Text) <> "" And Trim(txtSihskCdTo.Text) <> "" AndAlso txtSihskCdFr.Text > txtSihskCdTo.Text Then
                Me.ActiveControl = txtSihskCdFr
                strMsg = "支払先の範囲指定が不正です"
            Else
                intRtn = 0
                Exit Try
            End If

            ' Re-enables the form before the message box because the caller disabled it and
            ' restores it only in its own Finally.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        FncErrCheck = intRtn
    End Function

    ''' <summary>
    ''' Copies the screen into m_Joken, derives the month titles, builds the work table and loads
    ''' m_ds. Returns 0, or -255 after showing a message. The titles are set before the data is
    ''' built, so even a failed search replaces the previous titles.
    ''' </summary>
    Private Function GetKaisyuItiranData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim dtmWk As DateTime
        Try
            ' The report type is the combo's index cast to TyohyoSyu, so the combo items must stay
            ' in enum order.
            MDL_LS21_Main.m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, TyohyoSyu)
            MDL_LS21_Main.m_Joken.YoteiTuki = Trim(txtYoteituki.Text)
            MDL_LS21_Main.m_Joken.SihskCdFr = Trim(txtSihskCdFr.Text)
            MDL_LS21_Main.m_Joken.SihskCdTo = Trim(txtSihskCdTo.Text)

            MDL_LS21_Main.m_Joken.SirJigyouCd = cboJigyou.SelectedItem.Tag

            ' YoteiTuki must be at least six characters in yyyyMM form; a shorter value makes
            ' Substring throw, and the Catch reports it.
            dtmWk = New DateTime(CInt(MDL_LS21_Main.m_Joken.YoteiTuki.Substring(0, 4)), CInt(MDL_LS21_Main.m_Joken.YoteiTuki.Substring(4, 2)), 1)

            ' Example for 202401: the title is 2024年01月支払実績, and dtmWk is 2024-01-01, so AddMonths
            ' crosses the year. The balance titles are 11月以前, 12月分 and 1月分; the schedule titles
            ' are 12月以前, 1月予定 and 2月以降. Month numbers have no leading zero.
            m_titleJissekiMon = MDL_LS21_Main.m_Joken.YoteiTuki.Substring(0, 4) & "年" & MDL_LS21_Main.m_Joken.YoteiTuki.Substring(4, 2) & "月支払実績"
            m_titleTairyuZenzen = dtmWk.AddMonths(-2).Month.ToString & "月以前"
            m_titleTairyuZen = dtmWk.AddMonths(-1).Month.ToString & "月分"
            m_titleTairyuTou = dtmWk.Month.ToString & "月分"
            m_titleYoteiZen = dtmWk.AddMonths(-1).Month.ToString & "月以前"
            m_titleYoteiTou = dtmWk.Month.ToString & "月予定"
            m_titleYoteiYoku = dtmWk.AddMonths(1).Month.ToString & "月以降"

            ' The work table is built before GetData fills the new DataSet; if either fails,
            ' strMsg is left set for the Finally.
            If MDL_LS21_001.FncMakeWkTbl(strMsg) <> 0 Then Exit Try
            MDL_LS21_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous DataSet is disposed before it is replaced; if GetData then fails, m_ds
            ' holds the new set as far as it was filled.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            If (GetData(m_ds, strMsg) < 0) Then Exit Try

            MDL_LS21_Main.m_frmSyori.CountUp(2)

            ' DoEvents gives the progress form a chance to record a cancel click before the flag
            ' is checked.
            System.Windows.Forms.Application.DoEvents()
            If MDL_LS21_Main.m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            GetKaisyuItiranData = intRtn
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds spdMain from m_ds. Every sheet except the hidden template is removed, then a new
    ''' sheet is cloned from sheet 0 at the first row and at each group-code change, and each
    ''' DataRow becomes one appended row. Returns 0, or -255 after showing a message.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim rows As DataRowCollection
        Dim strPrevGrpCd As String = ""
        Dim row As Integer
        Dim sheet As FarPoint.Win.Spread.SheetView
        Dim blnWantChgPage As Boolean

        Try
            '表示するスプレッドの設定
            If MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.Cd Or MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.Km Then
                ' Cd and Km reports hide the tab strip; every other report type always shows the
                ' per-group tabs.
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            End If

            spdMain.ActiveSheetIndex = 0
            ' Sheets are removed from the end down so the indices still to be removed stay valid;
            ' sheet 0 is kept as the template.
            For i As Integer = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next

            rows = m_ds.Tables(0).Rows
            row = 0

            For i As Integer = 0 To rows.Count - 1
                blnWantChgPage = False
                ' A new sheet starts at row 0 and whenever GROUP_CD differs from the previous row,
                ' except on the last row, which stays on the current sheet. Example: rows with
                ' groups A, A, B, B and then a final row give two sheets, and the final row is
                ' appended to B's.
                If i = 0 _
                Or (i <> 0 And i <> rows.Count - 1 AndAlso strPrevGrpCd <> rows(i).Item("GROUP_CD").ToString) Then
                    blnWantChgPage = True
                End If
                If blnWantChgPage = True Then

                    sheet = Nothing
                    ' Serializing sheet 0 to XML and loading it back yields a separate sheet that
                    ' carries the template's headers, styles and layout.
                    sheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                            FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), _
                            "CopySheet"), FarPoint.Win.Spread.SheetView)
                    If sheet Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        Exit Try
                    Else
                        ' A blank group name becomes two spaces. Every proposed name, blank or
                        ' not, goes through SpdComm.CheckSameSheetNm before it is assigned.
                        If rows(i).Item("GROUP_RM").ToString = "" Then
                            sheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, "  ")
                        Else
                            sheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, rows(i).Item("GROUP_RM").ToString)
                        End If
                        sheet.Visible = True
                        spdMain.Sheets.Add(sheet)
                        ' The new sheet becomes active, and the With block below writes to the
                        ' active sheet, so each row lands on the most recently added sheet.
                        spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                        ' Clears any rows carried over from the template so that data rows start
                        ' at index 0.
                        spdMain.ActiveSheet.RowCount = 0

                        ' Km and TantoKm reports list kana in the first column, so its header is
                        ' renamed.
                        If MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.Km Or MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                            spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol.SihskCd).Text = "支払先カナ"
                        End If
                        ' Pins the last row at the bottom of the view; it is raised to 2 below
                        ' when a SORT_KEY2 of 10 appears in a grouped report.
                        spdMain.ActiveSheet.FrozenTrailingRowCount = 1
                    End If
                End If

                ' Header rows 0 and 1 receive the month titles from GetKaisyuItiranData. They are
                ' set on every pass, so every new sheet gets them.
                With spdMain.ActiveSheet
                    .ColumnHeader.Cells(0, enmCol.Jisseki_YouKaisyu).Text = m_titleJissekiMon

                    .ColumnHeader.Cells(1, enmCol.Tairyu_Zenzengetu).Text = m_titleTairyuZenzen
                    .ColumnHeader.Cells(1, enmCol.Tairyu_Zengetu).Text = m_titleTairyuZen
                    .ColumnHeader.Cells(1, enmCol.Tairyu_Tougetu).Text = m_titleTairyuTou

                    .ColumnHeader.Cells(1, enmCol.Yotei_Zengetu).Text = m_titleYoteiZen
                    .ColumnHeader.Cells(1, enmCol.Yotei_Tougetu).Text = m_titleYoteiTou
                    .ColumnHeader.Cells(1, enmCol.Yotei_Yokugetu).Text = m_titleYoteiYoku

                    ' Appends one row at the end; row then indexes it for the style and value
                    ' assignments that follow.
                    .AddRows(.RowCount, 1)
                    row = .RowCount - 1

                    .Cells(row, enmCol.SihskCd).StyleName = C_STYLENAME_TEXT
                    .Cells(row, enmCol.SihskRm).StyleName = C_STYLENAME_TEXT

                    .Cells(row, enmCol.Jisseki_Ritu).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' The currency style covers the ranges YouKaisyu to Nyukin, Zenzengetu to Kei
                    ' and Zengetu to Yokugetu in enum order. The Ritu column lies outside them and
                    ' keeps the right-aligned text style.
                    .Cells(row, enmCol.Jisseki_YouKaisyu, row, enmCol.Jisseki_Nyukin).StyleName = C_STYLENAME_CURRENCY
                    .Cells(row, enmCol.Tairyu_Zenzengetu, row, enmCol.Tairyu_Kei).StyleName = C_STYLENAME_CURRENCY
                    .Cells(row, enmCol.Yotei_Zengetu, row, enmCol.Yotei_Yokugetu).StyleName = C_STYLENAME_CURRENCY


                    ' Values are written as text; a DBNull field becomes an empty cell through
                    ' ToString.
                    .Cells(row, enmCol.SihskCd).Text = rows(i).Item("SIHSK_CD").ToString
                    .Cells(row, enmCol.SihskRm).Text = rows(i).Item("SIHSK_RM").ToString

                    .Cells(row, enmCol.Jisseki_YouKaisyu).Text = rows(i).Item("JISSEKI_YOUKAISYU").ToString
                    .Cells(row, enmCol.Jisseki_Nyukin).Text = rows(i).Item("JISSEKI_NYUKN").ToString
                    .Cells(row, enmCol.Jisseki_Ritu).Text = rows(i).Item("JISSEKI_RITU").ToString

                    .Cells(row, enmCol.Tairyu_Zenzengetu).Text = rows(i).Item("TAIRYU_ZENZENGETU").ToString
                    .Cells(row, enmCol.Tairyu_Zengetu).Text = rows(i).Item("TAIRYU_ZENGETU").ToString
                    .Cells(row, enmCol.Tairyu_Tougetu).Text = rows(i).Item("TAIRYU_TOUGETU").ToString
                    .Cells(row, enmCol.Tairyu_Kei).Text = rows(i).Item("TAIRYU_KEI").ToString

                    .Cells(row, enmCol.Yotei_Zengetu).Text = rows(i).Item("YOTEI_ZENGETU").ToString
                    .Cells(row, enmCol.Yotei_Tougetu).Text = rows(i).Item("YOTEI_TOUGETU").ToString
                    .Cells(row, enmCol.Yotei_Yokugetu).Text = rows(i).Item("YOTEI_YOKUGETU").ToString

                    Dim strCd As String = CStr(rows(i).Item("SIHSK_CD"))
                    ' The stored group code drives the sheet-change test on the next row.
                    strPrevGrpCd = CStr(rows(i).Item("GROUP_CD"))

                    '合計行をハイライト
                    If CInt(rows(i).Item("SORT_KEY2")) <> 0 Then
                        ' A non-zero SORT_KEY2 marks a total row, coloured across every column
                        ' with the shared total colours.
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        spdMain.ActiveSheet.Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                        ' In grouped reports (neither Cd nor Km), a SORT_KEY2 of 10 pins the last
                        ' two rows instead of one.
                        If MDL_LS21_Main.m_Joken.Tyohyo <> TyohyoSyu.Cd And MDL_LS21_Main.m_Joken.Tyohyo <> TyohyoSyu.Km _
                        And CInt(rows(i).Item("SORT_KEY2")) = 10 Then
                            spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                        End If
                    End If

                End With


            Next

            ' Index 1 is the first data sheet, because sheet 0 is the hidden template.
            spdMain.ActiveSheetIndex = 1

            SubChangeMode(MyMode.Hyoji)
            intRtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowData = intRtn
    End Function

    ''' <summary>
    ''' Sets panel visibility and processing-key states for a mode. F5 to F9 are out of use in every
    ''' mode; F10 (print) and F11 (Excel) become usable only in Hyoji, which also shows and focuses
    ''' the spread. An unknown value shows a message but is still stored in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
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
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen; these overrides replace the base handlers with
    ''' empty bodies.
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
    ''' Prints the results: picks a printer, makes it the default, builds the VBReport document
    ''' through PrintCommon, then previews it or prints directly. On every exit, the Exit Sub paths
    ''' included, the Finally restores the program default printer and closes any leftover progress
    ''' form. A PrintCommon failure message is shown there too.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", cboTyohyo.Text & ", 事業所コード: " & MDL_LS21_Main.m_Joken.SirJigyouCd & ", 支払予定月: " & txtYoteituki.Text & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            '前回使用したプリンタがあればそれを、なければ新しいワンタッチプリンタを
            Dim prevPrinter As String = ""
            Dim wanPrinter As String = ""
            ' Com02_CheckWanPrinter receives the printer saved as ZenkaiPrinterName; an empty
            ' result falls back to wanPrinter, filled by the same call. Having no printer aborts
            ' only for direct printing, while preview continues with an empty name.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prevPrinter)
            Dim newPrinterNm As String = ""
            Dim blnWanFind As Boolean = False
            newPrinterNm = Com02.Com02_CheckWanPrinter(prevPrinter, wanPrinter, blnWanFind)
            If newPrinterNm = "" Then
                newPrinterNm = wanPrinter
                If chkPreview.Checked = False And newPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            FK01.FK01_SetDefaultPrinter(newPrinterNm)

            ' 印刷処理
            If PrintCommon(False, strMsg) < 0 Then Exit Sub

            ' The preview form gets the sheet name, a path under FK01.gstrMyTmpDirNm and the
            ' chosen printer. It is disposed whether preview or direct printing throws or not.
            Dim frm As New FRM_COM01_Preview(C_XLS_SHEET_NM,
                                             FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM,
                                             newPrinterNm)
            Try
                frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                If chkPreview.Checked = True Then
                    frm.ShowDialog(Me)
                Else
                    frm.PrintDirect()
                End If
            Finally
                frm.Dispose()
                frm = Nothing
            End Try

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            ' The default printer was changed above, so it is set back to
            ' FK01.gstrDefaultPrinterNm on every exit.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                If Not MDL_LS21_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle)
                    MDL_LS21_Main.m_frmSyori.Close()
                    MDL_LS21_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the active spread sheet to Excel with a three-line condition header. An empty active
    ''' sheet stops with a message before the form is disabled.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String = ""
        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", cboTyohyo.Text & ", 事業所コード: " & MDL_LS21_Main.m_Joken.SirJigyouCd & ", 支払予定月: " & txtYoteituki.Text & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            ' Length = 0 clears the shared builder, which PrintCommon also fills.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            ' Format with ####/## turns a month such as 202401 into 2024/01.
            m_prtJoken.AppendLine("支払予定月: " & Format(CInt(MDL_LS21_Main.m_Joken.YoteiTuki), "####/##") & " ")
            m_prtJoken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)

            ' Com08.SetExceDirectOut receives the form, the spread and the condition text, and
            ' reports errors back through strMsg.
            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, strMsg)


        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            Try
                If Not MDL_LS21_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle)
                    MDL_LS21_Main.m_frmSyori.Close()
                    MDL_LS21_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks the template exists, opens a one-step progress form, builds the one-line condition
    ''' text, copies the layout constants into the m_Design_* fields and runs PrintData. Returns 0
    ''' or -255 and shows no message itself, leaving PO_ErrMsg for the caller. After a failed
    ''' PrintData the progress form stays open for the caller's Finally to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            MDL_LS21_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            MDL_LS21_Main.m_frmSyori.SetBarValue(1, 0, 0)


            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("支払予定月: " & Format(CInt(MDL_LS21_Main.m_Joken.YoteiTuki), "####/##") & " ")
            m_prtJoken.Append("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)

            '出力設計用設定
            m_Design_StartRow = C_DSN_START_ROW
            ' These fields must be set before PrintData, because KaiPage and PrintKeisen compute
            ' every row position from them.
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM

            ' 帳票データ出力
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            MDL_LS21_Main.m_frmSyori.Close()
            MDL_LS21_Main.m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        End Try

        PrintCommon = intRtn

    End Function

    ''' <summary>
    ''' Writes m_ds into the VBReport template: the first page header from row 0, then one record
    ''' per row with number formats, bold for totals and borders, with page breaks through KaiPage.
    ''' Returns 0 or -255 and shows its own messages; a cancel from the progress form ends it early.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim rows As DataRowCollection
        ' The initial value differs from the first row's supplier code unless that code is exactly
        ' this string, so the first row writes its code.
        Dim strPrevCd As String = "12345678901234567890"
        Dim strPrevGrpCd As String = ""

        Try
            rows = m_ds.Tables(0).Rows

            With XlsxReport1
                ' The bar's maximum is the row count, and the CountUp(0) call below advances it
                ' once per record.
                MDL_LS21_Main.m_frmSyori.SetBarValue(rows.Count, 0, 0)

                'Excelテンプレート名の設定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'VBReport帳票生成開始
                .Report.Start(Global.AdvanceSoftware.VBReport.ReportMode.Preview, C_XLS_SHEET_NM)
                .Report.File()

                '１ページ目開始
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                'タイトル設定
                'ページヘッダ部分にデータ書き込み
                '会社コード, 会社略名
                .Cell("**会社コード").Value = FK01.gstrKaiCd
                .Cell("**会社略名").Value = FK01.gstrKaiRyk

                .Cell("**条件").Value = m_prtJoken

                ' The creation date uses invariant digits in yyyy/MM/dd form, the same as on pages
                ' that KaiPage starts.
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The first page takes its group header from row 0; later pages get theirs from
                ' KaiPage.
                .Cell("**グループコード").Value = rows(0).Item("GROUP_CD")
                .Cell("**グループ略名").Value = rows(0).Item("GROUP_RM")

                If MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.Km Or MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                    .Cell("**支払先コードタイトル").Value = "支払先カナ"
                Else
                    .Cell("**支払先コードタイトル").Value = "支払先コード"
                End If

                .Cell("**支払実績タイトル").Value = m_titleJissekiMon

                .Cell("**滞留額_前々月タイトル").Value = m_titleTairyuZenzen
                .Cell("**滞留額_前月タイトル").Value = m_titleTairyuZen
                .Cell("**滞留額_当月タイトル").Value = m_titleTairyuTou

                .Cell("**支払予定_前月タイトル").Value = m_titleYoteiZen
                .Cell("**支払予定_当月タイトル").Value = m_titleYoteiTou
                .Cell("**支払予定_翌月タイトル").Value = m_titleYoteiYoku

                ' Only Excel output writes the sheet-name marker; the F10 path passes False.
                If PI_ForExcel Then
                    .Cell("**エクセル出力時改シート名").Value = CStr(rows(0).Item("GROUP_CD")).Trim & " " & CStr(rows(0).Item("GROUP_RM")).Trim
                End If

                m_xlsOutRowCount = 0

                Dim row As Integer
                For i As Integer = 0 To rows.Count - 1
                    ' A group change on any row but the first and last forces a page break and,
                    ' for Excel, a new sheet name; otherwise KaiPage breaks only when the page is
                    ' full.
                    If i <> 0 And i <> rows.Count - 1 AndAlso strPrevGrpCd <> CStr(rows(i).Item("GROUP_CD")) Then
                        KaiPage(rows(i).Item("GROUP_CD"), rows(i).Item("GROUP_RM"), True, PI_ForExcel)
                    Else
                        KaiPage(rows(i).Item("GROUP_CD"), rows(i).Item("GROUP_RM"))
                    End If

                    ' Row offset from the marker cells, which is 0 for the first record on each
                    ' page.
                    row = m_xlsOutRowCount

                    ' Number formats are set for each record because each record writes at a new
                    ' row offset.
                    .Cell("**実績_要支払額", 0, row).Attr.Format = "#,##0"
                    .Cell("**実績_支払額", 0, row).Attr.Format = "#,##0"
                    .Cell("**滞留額_前々月以前", 0, row).Attr.Format = "#,##0"
                    .Cell("**滞留額_前月分", 0, row).Attr.Format = "#,##0"
                    .Cell("**滞留額_当月分", 0, row).Attr.Format = "#,##0"
                    .Cell("**滞留額_合計", 0, row).Attr.Format = "#,##0"
                    .Cell("**支払予定_前月以前", 0, row).Attr.Format = "#,##0"
                    .Cell("**支払予定_当月予定", 0, row).Attr.Format = "#,##0"
                    .Cell("**支払予定_翌月以降", 0, row).Attr.Format = "#,##0"

                    ' The supplier code is written only when it differs from the previous row's,
                    ' so consecutive rows of one supplier show it once.
                    If strPrevCd <> CStr(rows(i).Item("SIHSK_CD")) Then     '集計・科目単位
                        .Cell("**支払先コード", 0, row).Value = rows(i).Item("SIHSK_CD")
                    End If

                    .Cell("**支払先略名", 0, row).Value = rows(i).Item("SIHSK_RM")

                    .Cell("**実績_要支払額", 0, row).Value = rows(i).Item("JISSEKI_YOUKAISYU")
                    .Cell("**実績_支払額", 0, row).Value = rows(i).Item("JISSEKI_NYUKN")
                    .Cell("**実績_支払率", 0, row).Value = rows(i).Item("JISSEKI_RITU")

                    .Cell("**滞留額_前々月以前", 0, row).Value = rows(i).Item("TAIRYU_ZENZENGETU")
                    .Cell("**滞留額_前月分", 0, row).Value = rows(i).Item("TAIRYU_ZENGETU")
                    .Cell("**滞留額_当月分", 0, row).Value = rows(i).Item("TAIRYU_TOUGETU")
                    .Cell("**滞留額_合計", 0, row).Value = rows(i).Item("TAIRYU_KEI")

                    .Cell("**支払予定_前月以前", 0, row).Value = rows(i).Item("YOTEI_ZENGETU")
                    .Cell("**支払予定_当月予定", 0, row).Value = rows(i).Item("YOTEI_TOUGETU")
                    .Cell("**支払予定_翌月以降", 0, row).Value = rows(i).Item("YOTEI_YOKUGETU")

                    '合計行をハイライト
                    If CInt(rows(i).Item("SORT_KEY2")) <> 0 Then
                        ' Zero-based template row of this record; with start row 9 and no records
                        ' yet on the page, it is 8. The bold range spans columns 1 to
                        ' m_Design_Cols.
                        Dim inRowFr As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, inRowFr, m_Design_Cols, inRowFr + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If


                    ' Borders are drawn before m_xlsOutRowCount advances, so PrintKeisen computes
                    ' the same row as the record just written.
                    If PrintKeisen() < 0 Then Exit Try

                    m_xlsOutRowCount += m_Design_Rows

                    MDL_LS21_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LS21_Main.m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    ' The previous codes are updated after the cancel check, so they track the
                    ' last row written.
                    strPrevCd = CStr(rows(i).Item("SIHSK_CD"))
                    strPrevGrpCd = CStr(rows(i).Item("GROUP_CD"))
                Next

                ' Normal completion ends the page and the report here, before the F10 path fetches
                ' the document with GetDocument.
                .Page.End()
                .Report.End()

            End With
            intRtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            ' The page and report are ended again on every exit, which also closes them after an
            ' early Exit Try or an exception; errors from these calls are ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        PrintData = intRtn
    End Function

    ''' <summary>
    ''' Starts a new template page when forced, or when the next record would begin at or beyond
    ''' m_Design_PageRow; it rewrites every header marker and resets m_xlsOutRowCount. Example with
    ''' start row 9, one row per record and 54 rows: counts 0 to 44 give rows 9 to 53 and fit, and
    ''' count 45 gives 54 and breaks, so 45 records fit per page. Returns True when a page was
    ''' started.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String,
                             Optional ByVal PI_MustKaiPage As Boolean = False,
                             Optional ByVal PI_ReplaceKaiSheetNm As Boolean = False _
                            ) As Boolean
        Dim blnNewPage As Boolean = False
        ' One-based template row where the next record would start.
        Dim bytCalcStartRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        With XlsxReport1
            If PI_MustKaiPage Or _
                bytCalcStartRow >= m_Design_PageRow Or bytCalcStartRow + (m_Design_Rows - 1) > m_Design_PageRow Then
                ' After Next starts the following page, the same Page.Repeat call used for the
                ' first page is repeated for it.
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                '会社コード, 会社略名
                .Cell("**会社コード").Value = FK01.gstrKaiCd
                .Cell("**会社略名").Value = FK01.gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken

                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**グループコード").Value = PI_GroupCd
                .Cell("**グループ略名").Value = PI_GroupRm

                If MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.Km Or MDL_LS21_Main.m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                    .Cell("**支払先コードタイトル").Value = "支払先カナ"
                Else
                    .Cell("**支払先コードタイトル").Value = "支払先コード"
                End If

                .Cell("**支払実績タイトル").Value = m_titleJissekiMon

                .Cell("**滞留額_前々月タイトル").Value = m_titleTairyuZenzen
                .Cell("**滞留額_前月タイトル").Value = m_titleTairyuZen
                .Cell("**滞留額_当月タイトル").Value = m_titleTairyuTou

                .Cell("**支払予定_前月タイトル").Value = m_titleYoteiZen
                .Cell("**支払予定_当月タイトル").Value = m_titleYoteiTou
                .Cell("**支払予定_翌月タイトル").Value = m_titleYoteiYoku

                ' The Excel sheet-name marker is set only on forced group breaks in Excel output;
                ' pages started because the previous one was full leave it unset.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名").Value = PI_GroupCd & " " & PI_GroupRm
                End If

                m_xlsOutRowCount = 0

                blnNewPage = True
            End If
        End With
        KaiPage = blnNewPage
    End Function

    ''' <summary>
    ''' Draws medium gray borders around the record just written: right edges on every cell give the
    ''' inner verticals, plus the top, bottom, left and right of the whole block. For the first
    ''' record on a page the block is columns 1 to 12 on row 8. Returns 0, or -255 after showing a
    ''' message.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim inColFr As Integer
        Dim inColTo As Integer
        Dim inRowFr As Integer
        Dim inRowTo As Integer
        Try

            '内側縦罫線
            With XlsxReport1

                inColFr = 1 '罫線を描画する最初の列インデックスを指定します。
                inColTo = inColFr + m_Design_Cols - 1 '罫線を描画する最後の列インデックスを指定します。
                inRowFr = m_Design_StartRow + m_xlsOutRowCount - 1  '罫線を描画する最初の行インデックスを指定します。
                inRowTo = inRowFr + (m_Design_Rows - 1) '罫線を描画する最後の行インデックスを指定します。
                .Pos(inColFr, inRowFr, inColTo, inRowTo).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Medium, AdvanceSoftware.VBReport.xlColor.Gray50)
                .Pos(inColFr, inRowFr, inColTo, inRowFr).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Medium, AdvanceSoftware.VBReport.xlColor.Gray50)
                .Pos(inColFr, inRowTo, inColTo, inRowTo).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Medium, AdvanceSoftware.VBReport.xlColor.Gray50)
                .Pos(inColFr, inRowFr, inColFr, inRowTo).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Medium, AdvanceSoftware.VBReport.xlColor.Gray50)
                .Pos(inColTo, inRowFr, inColTo, inRowTo).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Medium, AdvanceSoftware.VBReport.xlColor.Gray50)

            End With

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        PrintKeisen = intRtn
    End Function

    ''' <summary>
    ''' Errors raised by the report object are passed to Com02_JudgeVBReportError together with the
    ''' object itself.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As Global.AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' When the To code sorts before the From code, To and its name label take From's values; an
    ''' empty To therefore takes any non-empty From. The comparison is on strings, so a From of "9"
    ''' with a To of "10" also copies From.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSihskCdFr.Validated
        If txtSihskCdTo.Text < txtSihskCdFr.Text Then
            txtSihskCdTo.Text = txtSihskCdFr.Text
            lblSihskRmTo.Text = lblSihskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Loads the four exclusion flags and Jisya from the program INI into m_Joken. A flag becomes
    ''' True only when its value is exactly "1". Jisya falls back to JisyaSyuturyoku.Ari when the
    ''' read does not return 0, and otherwise the stored text is converted with CInt.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strWk As String = ""
        Dim intRtn As Integer = -255
        Try
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_YouKaisyu0", strWk) = 0 And strWk = "1" Then
                MDL_LS21_Main.m_Joken.Jogai_YouKaisyu0 = True
            Else
                MDL_LS21_Main.m_Joken.Jogai_YouKaisyu0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", strWk) = 0 And strWk = "1" Then
                MDL_LS21_Main.m_Joken.Jogai_Kaisyu0 = True
            Else
                MDL_LS21_Main.m_Joken.Jogai_Kaisyu0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strWk) = 0 And strWk = "1" Then
                MDL_LS21_Main.m_Joken.Jogai_All0 = True
            Else
                MDL_LS21_Main.m_Joken.Jogai_All0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_100per", strWk) = 0 And strWk = "1" Then
                MDL_LS21_Main.m_Joken.Jogai_100per = True
            Else
                MDL_LS21_Main.m_Joken.Jogai_100per = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", strWk) = 0 Then
                MDL_LS21_Main.m_Joken.Jisya = CInt(strWk)
            Else
                MDL_LS21_Main.m_Joken.Jisya = JisyaSyuturyoku.Ari
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ReadIni = intRtn
    End Function

    ''' <summary>
    ''' Writes the same keys ReadIni reads, flags as "1" or "0" and Jisya as its number, so a save
    ''' followed by a load restores the same conditions.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            If MDL_LS21_Main.m_Joken.Jogai_YouKaisyu0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_YouKaisyu0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_YouKaisyu0", "0")
            End If
            If MDL_LS21_Main.m_Joken.Jogai_Kaisyu0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", "0")
            End If
            If MDL_LS21_Main.m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            If MDL_LS21_Main.m_Joken.Jogai_100per = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_100per", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_100per", "0")
            End If
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", CStr(MDL_LS21_Main.m_Joken.Jisya))

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        WriteIni = intRtn
    End Function

    ''' <summary>
    ''' Shows the closing period of the payment month, from the day after the previous month's
    ''' closing day to this month's closing day. The closing day is characters 3 and 4 of
    ''' FK01.gunyKESSAN_MD, and "99" is passed through Com06_99toDD. Nothing changes when the box
    ''' has no value.
    ''' </summary>
    Private Sub txtYoteiTuki_Validated(sender As Object, e As EventArgs) Handles txtYoteituki.Validated
        If txtYoteituki.Value.HasValue = True Then
            ' strFr is this month's closing date as yyyyMMdd and relies on Text being six digits,
            ' as set in the constructor; for example, 202405 with day 20 gives 20240520.
            Dim strFr As String = txtYoteituki.Text & FK01.gunyKESSAN_MD.Substring(2, 2)
            If FK01.gunyKESSAN_MD.Substring(2, 2) = "99" Then
                strFr = Com06.Com06_99toDD(strFr)
            End If

            ' strTo starts as the previous month's closing date and, once a day is added, becomes
            ' the period start; for example, 20240420 becomes 2024/04/21.
            Dim dtm As DateTime = txtYoteituki.Value.Value.AddMonths(-1)
            Dim strTo As String = dtm.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & FK01.gunyKESSAN_MD.Substring(2, 2)
            If FK01.gunyKESSAN_MD.Substring(2, 2) = "99" Then
                strTo = Com06.Com06_99toDD(strTo)
            End If

            ' strTo must be in yyyyMMdd form here, and a day too large for that month makes the
            ' DateTime constructor throw.
            dtm = New DateTime(CInt(strTo.Substring(0, 4)), CInt(strTo.Substring(4, 2)), CInt(strTo.Substring(6, 2)))
            dtm = dtm.AddDays(1)
            ' ToShortDateString follows the current culture, while the end date goes through
            ' Com06_DayFmt, so the two halves of the label may be formatted differently.
            strTo = dtm.ToShortDateString

            lblKikan.Text = strTo & "～" & Com06.Com06_DayFmt(strFr)
        End If
    End Sub
End Class
