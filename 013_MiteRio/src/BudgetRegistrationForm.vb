' Sets up and runs a budget entry screen built around a FarPoint Spread grid: the constructor
' defines the grid, loads settlement dates and business combos, and stores permission flags and a
' BudgetMaster instance in MDL_M91_Main. Load restores window geometry and display options from
' the program INI file and then switches to Init mode; FormClosing writes the same INI keys back,
' so the two must stay in step. Closing asks for confirmation only while btnF5 is enabled, and a
' refusal puts the editor back at m_curRow/m_curCol. SetSpdDefine must succeed before any data
' objects are created, and SetSpdCellLock decides which cells of a row range can be typed into.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

    Private Const C_STYLENAME_TEXT_CENTER = "styTextCenter"

    ''' <summary>
    ''' One set of three constants per suffix TOK, TAN and HIN: every set starts at row 7, TAN uses
    ''' 57 where the others use 61, and in each set the template value equals the page-row value.
    ''' </summary>
    Private Const C_DSN_TOK_START_ROW As Integer = 7
    Private Const C_DSN_TOK_PAGEROW As Integer = 61
    Private Const C_DSN_TOK_TEMPLATE As Integer = 61
    Private Const C_DSN_TAN_START_ROW As Integer = 7
    Private Const C_DSN_TAN_PAGEROW As Integer = 57
    Private Const C_DSN_TAN_TEMPLATE As Integer = 57
    Private Const C_DSN_HIN_START_ROW As Integer = 7
    Private Const C_DSN_HIN_PAGEROW As Integer = 61
    Private Const C_DSN_HIN_TEMPLATE As Integer = 61

    ''' <summary>
    ''' Created empty in the constructor, right after BudgetMaster is assigned.
    ''' </summary>
    Private m_ysnData As List(Of BudgetMaster.BudgetRecord)
    ''' <summary>
    ''' Filled by FK01_GetHanbInfoAll; rows of Tables(0) are added to cboSetlYmd in order, so combo
    ''' index i corresponds to row i.
    ''' </summary>
    Private m_dsHanbNdo As DataSet
    Private m_drHanbNdo As DataRow

    Private m_OnCopyMode As Boolean
    ''' <summary>
    ''' FormClosing reopens the editor at these coordinates when closing is cancelled; a negative
    ''' row falls back to cell (0, 1).
    ''' </summary>
    Private m_curRow, m_curCol As Integer
    Private m_curEditor As Control

    Private m_SpdMouseDownFlg As Boolean = False

    Private m_outPageCount As Integer
    Private m_xlsOutRowCount As Integer

    Private m_Design_SheetNm As String
    Private m_Design_StartRow As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_Template As Integer

    Public m_ExcelTemplateNm As String
    Private m_mode As MyMode

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A nonzero return from SetSpdDefine exits early; that function shows its own message, and
    ''' because strErrMsg here stays empty, DialogResult is not set to Abort on that path.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing

            ' The name is built from the program ID and name: for an ID "A1" and name "B", it
            ' would be "FkHb_ListFmtA1_B.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '背面配置
            Me.pnl1.SendToBack()        '最背面
            ' Each SendToBack moves a panel to the back of the z-order, so after these four calls
            ' pnlTitle is rearmost and pnl1 frontmost; WinForms docks from the back forward, so
            ' pnl1's Fill takes whatever space the other panels leave.
            Me.pnlBack.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            '全体表示
            Me.pnl1.Dock = DockStyle.Fill
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            ' The grid has to be defined before any records are loaded; on failure the
            ' BudgetMaster instance and data list are never created.
            If Me.SetSpdDefine() <> 0 Then Exit Sub

            ' Stored in a module-level field, so code outside this form that reads
            ' MDL_M91_Main.m_clsYsn uses this same instance and connection.
            MDL_M91_Main.m_clsYsn = New BudgetMaster(FK01.gcnnMain)
            Me.m_ysnData = New List(Of BudgetMaster.BudgetRecord)

            MDL_M91_Main.m_kengenUpd = FK01.FK01_Kengen_CanExecute(-1)
            MDL_M91_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)

            m_dsHanbNdo = New DataSet()

            ' A negative result stops construction before the settlement-date combo and the code
            ' boxes are filled.
            If FK01.FK01_GetHanbInfoAll(Me.m_dsHanbNdo, strErrMsg) < 0 Then
                Exit Sub
            End If

            Me.txtDummy.Visible = False
            Me.txtItiranNum.Visible = False
            ' The bounds are eleven nines, matching the 11 passed to SetInputFields and the range
            ' of the currency style registered in SetSpdDefine.
            Me.txtItiranNum.orgMaxValue = 99999999999D
            Me.txtItiranNum.orgMinValue = -99999999999D
            Me.txtItiranNum.SetInputFields(11, 0, "")
            Me.txtItiranNum.SetDisplayFields(0, ",")
            '決算日（販売年度）
            Me.cboSetlYmd.Items.Clear()
            ' If Tables(0) has no rows the combo stays empty and setting SelectedIndex to 0
            ' throws, which the Catch below turns into a message and an Abort result.
            For i As Integer = 0 To m_dsHanbNdo.Tables(0).Rows.Count - 1
                Me.cboSetlYmd.Items.Add(Com06.Com06_DayFmt(CStr(m_dsHanbNdo.Tables(0).Rows(i).Item("SETL_YMD"))))
            Next
            Me.cboSetlYmd.SelectedIndex = 0
            ' These defaults apply until Load overwrites them from the INI file.
            Me.radYosanToksk.Checked = True
            Me.radUri.Checked = True
            Me.chkJogaiAllZero.Checked = True
            Me.txtTaisyoCdFr.Text = ""
            Me.txtTaisyoCdFr.CdCheck()
            Me.txtTaisyoCdTo.Text = ""
            Me.txtTaisyoCdTo.CdCheck()
            ' 事業（全件コンボ）コンボボックスセット
            FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyo)
            cboJigyo.SelectedIndex = 0
            ' 事業（予算コンボ）コンボボックスセット
            FK04_SetCombo_Jigyou(False, strErrMsg, cboJigyo_Yosan)
            ' FK01screen.iniの初期値に合わせる
            FK04_GetComboSelectIndex(cboJigyo_Yosan, gstrInpJigyou, True, 0, 0)
            lblCurrentName.Text = ""

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub BudgetRegistrationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strBuf As String = ""

        Try
            ' A negative result exits before the INI settings are read and before SubChangeMode,
            ' so the form is left without a mode.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' ショートカットの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, {radUri.Name, radAra.Name, txtItiranNum.Name}, True)

            '-------------------------------------------------------
            ' INI読み込み
            '-------------------------------------------------------
            '画面位置（サイズと位置を元に戻す）
            Dim myParam As String
            Dim iErr As Integer

            ' FormClosing stores WindowState as its integer value, and CStr of the enum yields the
            ' same digits, so Maximized compares as "2" against "2".
            iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) 'FormのWindowState
            myParam = strBuf
            ' Minimized restores nothing; only the normal state reads the four geometry keys, each
            ' applied only when it is present and non-empty, and a non-numeric value makes CInt
            ' throw into the Catch.
            If iErr = 0 And (myParam <> "") Then
                If (myParam = CStr(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized

                ElseIf (myParam = CStr(FormWindowState.Minimized)) Then
                Else
                    iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) '画面の幅
                    myParam = strBuf
                    If iErr = 0 And (myParam <> "") Then Me.Width = CInt(myParam)
                    '高さ
                    iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) '画面の高さ
                    myParam = strBuf
                    If iErr = 0 And (myParam <> "") Then Me.Height = CInt(myParam)
                    '上位置
                    iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) '画面の位置
                    myParam = strBuf
                    If iErr = 0 And (myParam <> "") Then Me.Top = CInt(myParam)
                    '左位置
                    iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) '画面の位置
                    myParam = strBuf
                    If iErr = 0 And (myParam <> "") Then Me.Left = CInt(myParam)
                End If
            End If

            iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", strBuf) '得意先,担当者,商品の選択
            ' An unknown or empty value selects the Toksk option; a failed read keeps the
            ' constructor default, which is also Toksk.
            If iErr = 0 Then
                If strBuf = "Hin" Then
                    Me.radYosanHin.Checked = True
                ElseIf strBuf = "Tanto" Then
                    Me.radYosanTanto.Checked = True
                Else
                    Me.radYosanToksk.Checked = True
                End If
            End If

            '表示 売上・粗利
            iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "HyojiUriAra", strBuf)  '表示 売上・粗利
            myParam = strBuf
            ' Only "1" selects gross profit; anything else, or a missing key, selects sales,
            ' matching the "0"/"1" written on closing.
            If iErr = 0 And (myParam <> "") Then
                If myParam = "1" Then
                    Me.radAra.Checked = True
                Else
                    Me.radUri.Checked = True
                End If
            Else
                Me.radUri.Checked = True
            End If

            'すべて0以外を表示
            iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "NotAllZero", strBuf)  'すべて0以外を表示
            myParam = strBuf
            ' A missing key unchecks this box, even though the constructor checked it.
            If iErr = 0 And (myParam <> "") Then
                If myParam = "1" Then
                    Me.chkJogaiAllZero.Checked = True
                Else
                    Me.chkJogaiAllZero.Checked = False
                End If
            Else
                Me.chkJogaiAllZero.Checked = False
            End If

            '有効オンだけを表示
            iErr = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SiyoOn", strBuf)
            myParam = strBuf
            ' Unlike NotAllZero, a missing key checks this box, and any value other than "0"
            ' counts as on.
            If iErr = 0 And (myParam <> "") Then
                If myParam <> "0" Then
                    Me.chkSiyoOn.Checked = True
                Else
                    Me.chkSiyoOn.Checked = False
                End If
            Else
                Me.chkSiyoOn.Checked = True
            End If

            ' The mode switch comes after every option is restored, so it sees the saved choices.
            Call Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Call Me.SubChangeMode(MyMode.InitErr)
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub BudgetRegistrationForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim dResult As DialogResult

        ' Confirmation is asked only while btnF5 is enabled; answering No cancels the close before
        ' the log entry and the INI save.
        If Me.btnF5.Enabled Then
            dResult = MessageBox.Show("終了してよろしいですか？", "予算登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dResult = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        FK01.FK01_WriteOpeLog("終了", "")    'ログ書込み

        '画面のサイズと位置をiniに記録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CInt(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CInt(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CInt(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CInt(Me.Left))

        If Me.radYosanHin.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", "Hin")
        ElseIf Me.radYosanTanto.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", "Tanto")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Taisyo", "Toksk")
        End If

        If Me.radUri.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "HyojiUriAra", "0")            '表示　売上・粗利
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "HyojiUriYsn", "1")
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "HyojiUriAra", "1")            '表示　売上・粗利
        End If


        If Me.chkJogaiAllZero.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "NotAllZero", "1")            'すべて0以外を取得
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "NotAllZero", "0")
        End If

        If Me.chkSiyoOn.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SiyoOn", "1")    '有効ONだけ表示
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SiyoOn", "0")
        End If

    End Sub

    Private Sub BudgetRegistrationForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's dropdown is open, keys are left to the dropdown.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on either sales/gross-profit radio jumps focus to the settlement-date
                ' combo.
                Select Case Me.ActiveControl.Name
                    Case "radUri", "radAra"
                        e.Handled = True
                        Me.ActiveControl = Me.cboSetlYmd
                End Select
            Case Keys.F1  ' F1 登録処理へ
                e.Handled = True
                '確定ボタンを押されたことにする
                Call SubModeKakutei()
        End Select

    End Sub

    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        ' Stays -255 unless every step completes, so callers only test for nonzero.
        Dim iRtn As Integer = -255


        Try
            Me.spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            Call SpdComm.SetFocusIndicator(Me.spdMaster)
            Call SpdComm.ChangeInputmap(Me.spdMaster)

            Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            Me.spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            With Me.spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            Me.spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            ' Returning from inside Try still runs Finally, so any message placed in strErrMsg is
            ' shown before -255 is returned.
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Return iRtn
            End If
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Return iRtn
            End If
            ' Same eleven-digit bounds as txtItiranNum, so values accepted by the hidden editor
            ' fit this cell style.
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, -99999999999, 99999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                Return iRtn
            End If

            With Me.spdMaster.ActiveSheet
                ' Twenty columns and no rows; rows are added elsewhere, and columns 0, 5 and 19
                ' are kept but hidden.
                .ColumnCount = 20
                .RowCount = 0

                .Columns(0).Visible = False
                .Columns(5).Visible = False
                .Columns(19).Visible = False
            End With
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Returns 0 on success or -255 with PO_ErrMsg set; unlike SetSpdDefine it shows nothing, so
    ''' the caller must display the message.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'セルを入力可に
            Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            Dim firstColNo, lastColNo As Integer
            firstColNo = 1
            lastColNo = 5
            ' This call must follow the one above: it relocks columns 1 to 5, so the editable
            ' columns end up as 6 to 19, and column 0 is left as it was.
            Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, firstColNo, PI_LastRow, lastColNo, SpdComm.genmCellState.UnEditable_Skip)

            '版により空白のマスターに末尾の1列表示されない不具合
            With spdMaster.ActiveSheet
                ' Checks the twelve columns 7 to 18 (i = 11 gives column 18); any whose header
                ' label is blank or spaces is locked and its text hidden by painting the fore
                ' colour the same as the back colour.
                For i As Integer = 0 To 11
                    If Trim(.Columns(7 + i).Label) = "" Then
                        '値の入力を受け付けを止める
                        Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 7 + i, PI_LastRow, 7 + i, SpdComm.genmCellState.UnEditable_Skip)
                        'Cellのbackcolorでセルの内容を隠す
                        .Cells(PI_FirstRow, 7 + i, PI_LastRow, 7 + i).ForeColor = .Cells(PI_FirstRow, 7 + i, PI_LastRow, 7 + i).BackColor
                    End If
                Next
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        End Try

        Return iRtn

    End Function

End Class
