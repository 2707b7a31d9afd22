' Defines a maintenance form with two spread grids: spdItiran holds the list and spdMaster holds
' the rows for one record, and the constructor lays them out by docking panels. The constructor
' stores the four permission flags in shared MDL_M23_Main fields, sets up both grids through
' SetSpdDefine_Kobetu and SetSpdDefine_Itiran, and creates CLS_M23_Kaisyu on gcnnMain. Load then
' restores the saved window geometry, sets InitErr mode and calls FncShowItiran. FormClosing
' writes the same geometry keys back to the program's ini file, so each open restores what the
' last close saved. SetSpdCellLock uses the row's own values in columns 2 and 8 to decide which
' spdMaster cells in that row can be edited.
Option Explicit On

Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CollectionMethodForm

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Holds CLS_M23_Kaisyu.gtypKaisyu records; the constructor creates it empty only after
    ''' m_clsKaisyu has been created.
    ''' </summary>
    Private m_kaisyuData As List(Of CLS_M23_Kaisyu.gtypKaisyu)
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_itiranCd As String
    ''' <summary>
    ''' Current screen mode; FormClosing compares it with MyMode.Init to decide where focus goes
    ''' back when the close is cancelled.
    ''' </summary>
    Private m_mode As MyMode
    Private m_List As New List(Of MstDef.gtypMstListKoumoku)

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents spdItiran As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdItiran_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtNm As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents _detailPanel As System.Windows.Forms.Panel
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents cboItiranCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlKobetuCd As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlKobetuSpd As System.Windows.Forms.Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

    Public Sub New()

        InitializeComponent()

        ' Stays empty unless the Catch fills it, and the Finally shows a message only for
        ' non-empty text.
        Dim strMsgText As String

        strMsgText = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            ' The permission flags go into module fields on MDL_M23_Main rather than fields of
            ' this form, so other code reads them from there.
            MDL_M23_Main.m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            MDL_M23_Main.m_kengenAdd = FK01_Kengen_CanAdd(-1)
            MDL_M23_Main.m_kengenEdt = FK01_Kengen_CanEdit(-1)
            MDL_M23_Main.m_kengenDel = FK01_Kengen_CanDelete(-1)

            ' WinForms docks controls starting from the back of the z-order, so after this
            ' sequence pnlTitle, which is sent back last, takes its edge first, then pnlFoot,
            ' pnlSetumei and the rest; the Fill controls set below get whatever space is left.
            _detailPanel.SendToBack()
            pnlItiran.SendToBack()
            pnlKobetuSpd.SendToBack()
            pnlKobetuCd.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnl1.Dock = DockStyle.Fill
            _detailPanel.Dock = DockStyle.Fill
            pnlKobetuSpd.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill
            pnlItiran.Dock = DockStyle.Fill
            spdItiran.Dock = DockStyle.Fill

            ' Each grid helper shows its own message and returns non-zero on failure; strMsgText
            ' is still empty here, so the Finally adds no second message and DialogResult is not
            ' changed.
            If SetSpdDefine_Kobetu() <> 0 Then Exit Sub
            If SetSpdDefine_Itiran() <> 0 Then Exit Sub

            MDL_M23_Main.m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            m_kaisyuData = New List(Of CLS_M23_Kaisyu.gtypKaisyu)

            Call MakeSentakuList()

            cboItiranCombo.Visible = False
            txtItiranNum.Visible = False
            txtNm.MaxLength = 100

        Catch ex As Exception
            ' A StackTrace built inside the handler has this method as frame 0, so the message
            ' ends with the declaring type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsgText = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsgText <> "" Then
                MessageBox.Show(strMsgText, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only on the exception path, after the message has been shown.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region "画面イベント処理"

    Private Sub FRM_M23_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strMsgTitle As String
        Dim strMsgText As String
        Dim ret As Integer

        strMsgText = ""

        Try

            ' A negative result ends Load before shortcuts, window geometry and the list are set
            ' up.
            ret = FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsgText)
            If ret < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, {NameOf(txtItiranNum), NameOf(cboItiranCombo)}, True)

            strMsgTitle = ""

            ' strMsgTitle is reused as the read buffer for every ini key. The saved WindowState
            ' text is compared with the enum values: Maximized maximizes and skips the size keys,
            ' Minimized restores nothing, and any other value restores each of width, height, top
            ' and left whose read returns 0 with non-empty text. A non-numeric value makes CInt
            ' throw, and the Catch reports it.
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strMsgTitle)
            If ret = 0 And strMsgTitle <> "" Then
                Select Case strMsgTitle
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                    Case Else
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strMsgTitle)
                        If ret = 0 And strMsgTitle <> "" Then Me.Width = CInt(strMsgTitle)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strMsgTitle)
                        If ret = 0 And strMsgTitle <> "" Then Me.Height = CInt(strMsgTitle)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strMsgTitle)
                        If ret = 0 And strMsgTitle <> "" Then Me.Top = CInt(strMsgTitle)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strMsgTitle)
                        If ret = 0 And strMsgTitle <> "" Then Me.Left = CInt(strMsgTitle)
                End Select
            End If

            ' The form is already in InitErr mode when FncShowItiran starts.
            SubChangeMode(MyMode.InitErr)

            Call FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsgText = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsgText <> "" Then
                MessageBox.Show(strMsgText, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M23_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The confirmation is asked only while btnF5 is enabled; when it is disabled the form
        ' closes without asking.
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "回収・支払方法登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' Outside Init mode (the list) the detail entry is showing, so focus goes back to
                ' txtNm instead of the list.
                If m_mode <> MyMode.Init Then
                    Me.ActiveControl = Me.txtNm
                Else
                    Me.ActiveControl = Me.spdItiran
                End If
                Exit Sub
            End If
        End If

        ' Reached only when the close goes ahead, so a cancelled close writes neither the log nor
        ' the geometry.
        Call FK01_WriteOpeLog("終了", "")

        ' All five keys come from the same close. Load reads the four geometry keys back only when
        ' WindowState was saved as something other than Maximized or Minimized, so a size saved
        ' while maximized is written but never applied.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
    End Sub

    Private Sub FRM_M23_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Key handling is skipped while a custom control's drop-down is open, so Enter stays with
        ' the drop-down, and also while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case NameOf(Me.txtNm)
                End Select
        End Select
    End Sub
#End Region

#Region "画面定義"

    ''' <summary>
    ''' Upper limit for the currency styles in both grids, and also a marker in SetSpdCellLock: a
    ''' row whose column 2 equals 99999999999 gets columns 0 and 2 locked.
    ''' </summary>
    Private C_KAISYUKIN_MAX As Decimal = 99999999999D
    Const C_WK_TXTFILE_NM As String = "\wk_回収・支払方法登録.txt"
    Const C_WK_EXP_TXTFILE_NM As String = "\wk_回収・支払方法登録Exp.txt"
    Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

#End Region

    ''' <summary>
    ''' Returns 0 after configuring spdMaster, or -255 if a style helper fails or an exception
    ''' occurs; the constructor treats any non-zero value as fatal.
    ''' </summary>
    Private Function SetSpdDefine_Kobetu() As Integer

        Dim strMsgText As String
        Dim intRstCode As Integer

        strMsgText = ""
        intRstCode = -255

        Try
            'スプレッド初期化
            Me.spdMaster.TabStripPolicy = TabStripPolicy.Always

            SpdComm.SetFocusIndicator(Me.spdMaster)

            SpdComm.ChangeInputmap(Me.spdMaster)

            Me.spdMaster.SelectionBlockOptions = SelectionBlockOptions.None

            Me.spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            With Me.spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With

            Me.spdMaster.ActiveSheet.OperationMode = OperationMode.Normal      '通常モードに設定しておかないと列削除の後処理がうまく動かないため追加

            '各種書式の作成
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, strMsgText, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then GoTo EndSub
            ' A failing style helper jumps to EndSub. The Finally still runs first and shows the
            ' text the helper left in strMsgText, and intRstCode stays -255.
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, strMsgText, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo EndSub
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, C_KAISYUKIN_MAX, True, strMsgText, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.No) <> 0 Then GoTo EndSub

            With Me.spdMaster.ActiveSheet
                ' Column positions are fixed: SetSpdCellLock reads column 2 and the hidden column
                ' 8 and sets states on columns 0, 2, 4, 10, 11 and 13. Hidden columns still hold
                ' values, so changing the count or the hidden set must keep those positions.
                .ColumnCount = 21
                .RowCount = 0

                .Columns(1).Visible = False
                .Columns(6).Visible = False
                .Columns(8).Visible = False
                .Columns(15).Visible = False
                .Columns(17).Visible = False
                .Columns(18).Visible = False
                .Columns(19).Visible = False
                .Columns(20).Visible = False
            End With

            intRstCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsgText = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsgText <> "" Then
                MessageBox.Show(strMsgText, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

EndSub:
        SetSpdDefine_Kobetu = intRstCode

    End Function

    ''' <summary>
    ''' Same setup as SetSpdDefine_Kobetu but for spdItiran, with no checkbox style and with
    ''' floating tips for cut-off text; it returns the same 0 or -255.
    ''' </summary>
    Private Function SetSpdDefine_Itiran() As Integer

        Dim strMsgText As String
        Dim intRstCode As Integer

        strMsgText = ""
        intRstCode = -255

        Try
            'スプレッド初期化
            Me.spdItiran.TabStripPolicy = TabStripPolicy.Always

            SpdComm.SetFocusIndicator(Me.spdItiran)

            SpdComm.ChangeInputmap(Me.spdItiran)

            Me.spdItiran.SelectionBlockOptions = SelectionBlockOptions.None

            Me.spdItiran.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            Me.spdItiran.TextTipPolicy = TextTipPolicy.Floating

            With Me.spdItiran.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With

            Me.spdItiran.ActiveSheet.OperationMode = OperationMode.Normal      '通常モードに設定しておかないと列削除の後処理がうまく動かないため追加

            '各種書式の作成
            If SpdComm.AddNamedStyle_Text(Me.spdItiran, C_STYLENAME_TEXT, strMsgText, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo EndSub
            If SpdComm.AddNamedStyle_Currency(Me.spdItiran, C_STYLENAME_INTEGER, 0, 0, C_KAISYUKIN_MAX, True, strMsgText, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.No) <> 0 Then GoTo EndSub

            With Me.spdItiran.ActiveSheet
                .ColumnCount = 23
                .RowCount = 0

                .Columns(3).Visible = False
                .Columns(8).Visible = False
                .Columns(17).Visible = False
                .Columns(10).Visible = False

                ' Columns 0 and 1 always merge adjacent cells with equal values, so a key repeated
                ' over consecutive rows shows as one block.
                .SetColumnMerge(0, MergePolicy.Always)
                .SetColumnMerge(1, MergePolicy.Always)

            End With

            intRstCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsgText = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsgText <> "" Then
                MessageBox.Show(strMsgText, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

EndSub:
        SetSpdDefine_Itiran = intRstCode

    End Function

    ''' <summary>
    ''' Sets the edit state of each spdMaster cell in row PI_Row from that row's own values and
    ''' returns 0 or -255. Unlike the define helpers it shows no message and passes the error text
    ''' back in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_Row As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim intRstCode As Integer
        Dim intI As Integer

        intRstCode = -255

        Try
            PO_ErrMsg = ""

            ' The whole row from column 1 onward is made editable first so that the narrower locks
            ' below override it; doing this last would unlock columns 4 and 13 again. Column 0 is
            ' not reset here.
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 1, PI_Row, Me.spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            intI = 4

            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, intI, SpdComm.genmCellState.UnEditable_Skip)

            intI = 13

            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, intI, SpdComm.genmCellState.UnEditable_Skip)

            With Me.spdMaster.ActiveSheet
                ' Example: a row holding 99999999999 in column 2 has columns 0 and 2 locked, while
                ' a row holding 99999999998 leaves both as they were.
                If CDec(.Cells(PI_Row, 2).Value) = C_KAISYUKIN_MAX Then
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 0, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If

                '支払方法に対応する入力項目の書式
                Select Case CType(.Cells(PI_Row, 8).Value, FKDef.genmHaibunHouFl)
                    ' Column 8 holds the split method. Over keeps 10 editable and forces 11 to 0,
                    ' Ritu does the reverse, and any other value locks both and sets them to 0, so
                    ' a locked column never keeps an old amount; for example, switching a row from
                    ' Over to Ritu zeroes column 10 and unlocks 11.
                    Case FKDef.genmHaibunHouFl.Over
                        '分割基準：一定額（循環あり）
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 10, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 11, SpdComm.genmCellState.UnEditable_Skip)
                        .Cells(PI_Row, 11).Value = 0

                    Case FKDef.genmHaibunHouFl.Ritu
                        '分割基準：％（循環あり）
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 10, SpdComm.genmCellState.UnEditable_Skip)
                        .Cells(PI_Row, 10).Value = 0
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 11, SpdComm.genmCellState.Editable_NoSkip)

                    Case Else
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 10, SpdComm.genmCellState.UnEditable_Skip)
                        .Cells(PI_Row, 10).Value = 0
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 11, SpdComm.genmCellState.UnEditable_Skip)
                        .Cells(PI_Row, 11).Value = 0

                End Select

            End With

            intRstCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' The error text goes back to the caller instead of a message box, and intRstCode
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRstCode

    End Function

End Class
