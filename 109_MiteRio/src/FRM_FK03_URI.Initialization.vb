' Builds the form's starting state: the constructor stores the caller's initial condition and runs
' MyInitialize, which sets up the spread grid, shortcuts, the cboJigyou combo, default search
' dates and which panels and buttons are visible. MyInitialize reports failure by returning -255
' with a message in PO_ErrMsg. When a message comes back, the constructor shows it and sets
' DialogResult to Abort. m_InitialCond must be assigned before MyInitialize runs, because grid
' mode and control visibility are read from it.
Option Explicit On

Imports Common
Imports System.Windows.Forms


Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    Private m_sSearchYmd_1_Def As String = ""     '日付検索のデフォルト値
    Private m_sSearchYmd_2_Def As String = ""     '日付検索のデフォルト値

    Private m_nGrpJoken2Height_Disp As Integer = 192
    Private m_nGrpJoken2Height_Hide As Integer = 20

    Private m_IsDispJoken2 As Boolean = False

    Private m_sSql As String = ""

    Private m_nSelectRowIdx As Integer = -1

    Private m_IsFirstCall As Boolean = True       '最初のコール

    Private m_RefreshOnly_On_Knsk As Boolean = False

    Private m_sIniSectionNm As String = ""

    Private m_sBgErrMsg As String = ""

    Public Sub New(ByVal PI_InitialCond As FK03Uri.gtypFK03UriInitialCond)
        InitializeComponent()

        Dim sErrMsg As String = ""

        Try
            ' Assigned first because MyInitialize reads CanMultiSelect, Default_LogData and
            ' CanUseDenpyoHyouji from it.
            m_InitialCond = PI_InitialCond
            MyInitialize(sErrMsg)
        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names the form type and New.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that shows the form detect that initialization failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step completes; an early Exit Try or an exception returns it
        ' unchanged.
        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows

                ' MultiSelect lets several rows be selected, which the All and None buttons below
                ' rely on; otherwise the grid works one row at a time.
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If

                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                ' Each of the 16 columns binds to the member name of FK03Uri.colIdx_FK03Uri with
                ' the same value; an index with no named member would bind to its digits instead.
                .ColumnCount = 16
                For i As Integer = 0 To 15
                    .Columns(i).DataField = CType(i, FK03Uri.colIdx_FK03Uri).ToString()
                Next

                .DataSource = Nothing
                .RowCount = 0
            End With

            SetNrmCtlProperty()

            ' A nonzero result leaves nRet at -255, and the callee's message is already in
            ' PO_ErrMsg.
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Try
            End If

            ' The first seven characters of the server time plus "/01" give the first day of the
            ' current month, so the default start date is the first day of the previous month. It
            ' is written as yyyyMMdd in invariant culture so the digits do not depend on the
            ' locale.
            m_sSearchYmd_1_Def = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            m_sSearchYmd_2_Def = ""

            InitJoken()

            ' A zero setting hides the log-data panel, its title and the first grid column
            ' together; any other value shows all three.
            If m_InitialCond.Default_LogData = 0 Then
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(0).Visible = False
            Else
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(0).Visible = True
            End If

            If m_InitialCond.CanMultiSelect Then
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            If m_InitialCond.CanUseDenpyoHyouji Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            btnSelect.Enabled = False

            lblSrsrchTop.Text = ""

            nRet = 0

        Catch ex As Exception
            ' Frame 0 here is MyInitialize, so the message names it instead of the constructor.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return nRet
    End Function

End Class
