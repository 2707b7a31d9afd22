' Edits the component lines stored under one finished-item code, using a spreadsheet grid with
' floating input controls. The code entered in txtKanseiHinCd is loaded on Enter or reference
' selection by SubModeKakutei, which starts bgWorkerHyoji; its completion fills spdMeisai from
' m_kouseiHin, appends one blank entry row and switches to Kakutei mode, where the function
' buttons depend on the mode label and the four permission flags. While editing, ShowEditor and
' HideEditor move one hidden input control over the active cell and write its text back, sharing
' m_curRow, m_curCol and m_curEditor. F5 runs FncErrCheck_Kousin, then bgWorkerKousin saves the
' non-deleted rows in one transaction through KouseiHinWriteList; F9 deletes, F10 opens an export
' dialog and F11 copies the lines under a new code.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType


''' <summary>
''' 構成品登録FORM
''' </summary>
''' <remarks></remarks>
Public Class PartsCompositionForm
    ''' <summary>
    ''' Screen states applied by SubChangeMode. Init shows only the key group for entering the
    ''' finished-item code. Kakutei shows the loaded grid with the header code locked. InitErr hides
    ''' the main panel and puts every function button out of use after a failed load.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0     'ALL Invisible
        Init = 1        '初期状態
        Kakutei = 2     '確定状態
        Changed = 3     '変更加えた状態
    End Enum
    ''' <summary>
    ''' Column indexes of spdMeisai. They must stay in the same order as the grid's columns, because
    ''' SetSpdDefine sets ColumnCount to 10 and every cell access uses these values. Cnter is a
    ''' hidden marker column holding -1 for rows added by SpdAddRow and 1 for rows filled by
    ''' bgWorkerHyoji_RunWorkerCompleted.
    ''' </summary>
    Public Enum enmCol
        DelBtn = 0      'スプレッド列見出し
        HinCd = 1
        IriSur = 2
        CaseSur = 3
        Sur = 4
        Jur = 5
        GTankaFl = 6
        HinNm = 7
        HinNm2 = 8
        Cnter = 9
    End Enum

    ''' <summary>
    ''' Named cell styles are registered once in SetSpdDefine and assigned by name to each row in
    ''' SpdAddRow and in bgWorkerHyoji_RunWorkerCompleted, so a name changed here must still match
    ''' in all three places.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_IRI_SUR As String = "styIriSur"
    Private Const C_STYLENAME_CASE_SUR As String = "styCaseSur"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    ''' <summary>
    ''' Filled by GetKouseiHin in bgWorkerHyoji_DoWork. The completion handler treats an empty list
    ''' as a new code; otherwise it reads only element 0, whose Lines become the grid rows.
    ''' </summary>
    Private m_kouseiHin As New List(Of CLS_M59_Kousei.BomHeader)
    ''' <summary>
    ''' Row and column of the cell the floating editor belongs to. Only ShowEditor changes them;
    ''' HideEditor, ResizeEditor and the key handlers read them to know which cell to write back to
    ''' or move from.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The hidden input control currently placed over the active cell, or Nothing when that cell
    ''' has no editor. HideEditor writes its text back to the grid and resets it to Nothing.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell. When the grid receives focus
    ''' through a click, spdMeisai_Enter therefore does not push focus back into the previous editor
    ''' before the clicked cell is entered.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is stored even when the value falls to that method's
    ''' Case Else.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Copy of the finished-item code, taken when a load starts in SubModeKakutei or after a copy
    ''' in SubF11Syori. The save on the background worker and the same-code check in
    ''' FncErrCheck_Kousin use this copy instead of the text box.
    ''' </summary>
    Private m_kanseiHinCd As String
    ''' <summary>
    ''' Holds -1 when the code is new or copied; otherwise it holds the CNTER of the loaded header.
    ''' </summary>
    Private m_kanseihinCnter As Integer

    ''' <summary>
    ''' 明示的初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msg As String = ""
        ' Errors from any step below are collected into msg and shown in Finally, which then sets
        ' DialogResult to Abort.
        Try
            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing

            '画面項目の状態をセット
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            ' Together with the line above, the four permission flags are read once here.
            ' SubChangeMode uses them to decide F5, F9, F10 and F11, and SubModeKakutei refuses to
            ' load when all four are False.
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)
            ' WinForms docks controls sent to the back before those in front, so the panels take
            ' their edges first and the grid set to DockStyle.Fill below gets only the space they
            ' leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMeisai.Dock = DockStyle.Fill

            ' SetSpdDefine already shows its own message on failure, so msg is still empty here.
            ' The constructor simply stops without creating the data classes or setting Abort.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' Both data classes work on the same connection, FK01.gcnnMain. KouseiHinWriteList
            ' begins and commits its transaction through m_clsKousei.Database.
            m_clsKousei = New CLS_M59_Kousei(FK01.gcnnMain)
            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)

            '隠れ選択入力項目を非表示
            txtItiranHinCd.Visible = False
            txtItiranIriSur.Visible = False
            txtItiranCaseSur.Visible = False
            txtItiranKouseiSur.Visible = False
            txtItiranKouseiJur.Visible = False

            '数量退避項目設定初期化
            With txtItiranIriSur
                ' The editors stay hidden until ShowEditor places one over a cell. Their maximum
                ' values (999999, 99999, 9999999 and 9999999) match the ranges of the currency
                ' styles registered in SetSpdDefine for the same columns, so a value accepted by
                ' an editor also fits its cell.
                .orgMaxValue = CDec(999999)
                .orgMinValue = CDec(0)
                .SetInputFields(6, 0, "")
            End With
            With txtItiranCaseSur
                .orgMaxValue = CDec(99999)
                .orgMinValue = CDec(0)
                .SetInputFields(5, 0, "")
            End With
            With txtItiranKouseiSur
                .orgMaxValue = CDec(9999999)
                .orgMinValue = CDec(0)
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            With txtItiranKouseiJur
                .orgMaxValue = CDec(9999999)
                .orgMinValue = CDec(0)
                .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
            End With

            ' Starts with an empty, editable finished-item code and the first radio option, which
            ' KousinKouseiHin maps to genmKouseiFl.KanseiHin when saving.
            txtKanseiHinCd.Text = ""
            txtKanseiHinCd.CdCheck()
            txtKanseiHinCd.ReadOnly = False
            radFl_Kousei.Checked = True
            lblBuhinSu.Text = ""

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught. Every handler in this class builds its
            ' message the same way.
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>フォームがロードされるときの処理</summary>
    ''' <param name="sender">イベントを発生させた object</param>
    ''' <param name="e">イベントに関連付けられたデータを格納している System.EventArgs</param>
    Private Sub FRM_M59_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim wk_ini As String = ""
        Try
            ' A negative result stops the load before any mode is set; msg may hold text from that
            ' call, which Finally shows.
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then Exit Sub  '起動中のプログラムのPG_ID等を管理

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtKanseiHinCd", "txtItiranCaseSur", "txtItiranHinCd", "txtItiranIriSur", "txtItiranKouseiSur", "txtItiranKouseiJur"}, True)

            '前回のウィンドウサイズを設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wk_ini) = 0 And wk_ini <> "" Then
                ' FormClosing saved this value with the same CStr conversion of FormWindowState,
                ' so the comparison matches the stored text. A minimized state restores nothing,
                ' so the form keeps its default state, size and position.
                If wk_ini = CStr(FormWindowState.Maximized) Then            '最大化している場合

                    Me.WindowState = FormWindowState.Maximized
                ElseIf wk_ini = CStr(FormWindowState.Minimized) Then        '最小化している場合

                Else                                                        'それ以外の場合
                    ' Each stored size or position is applied only when it was read successfully
                    ' and is not empty; the string is converted implicitly on assignment.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wk_ini) = 0 And wk_ini <> "" Then
                        Me.Width = wk_ini
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wk_ini) = 0 And wk_ini <> "" Then
                        Me.Height = wk_ini
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wk_ini) = 0 And wk_ini <> "" Then
                        Me.Top = wk_ini
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wk_ini) = 0 And wk_ini <> "" Then
                        Me.Left = wk_ini
                    End If
                End If
            End If

            ' Loading ends in Init mode, with only the finished-item code box open for input.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>フォームが閉じられるときの処理を行います(Formの×ボタン用)。</summary>
    ''' <param name="sender">イベントを発生させた object</param>
    ''' <param name="e">イベントに関連付けられたデータを格納している System.EventArgs</param>
    Private Sub FRM_M59_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The exit question is asked only while F5 is enabled; SubChangeMode marks F5 usable only
        ' in Kakutei mode with the matching permission. Answering No cancels the close and puts
        ' the editor back on the current cell.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "構成品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        ' Reached when closing goes ahead. The window state and bounds written here are read back
        ' by the Load handler the next time the form opens.
        FK01.FK01_WriteOpeLog("終了", "")

        '　ウィンドウの状態を保存する
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
    End Sub

    ''' <summary>
    ''' Pressing Enter in cboKouseiHinFl moves straight into the grid at row 0, column 1 (HinCd)
    ''' instead of the next control. Nothing happens while a drop-down list is open or the form is
    ''' disabled.
    ''' </summary>
    Private Sub FRM_M59_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub    'ドロップダウン表示中は処理しない
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "cboKouseiHinFl"
                        e.Handled = True
                        Me.ActiveControl = spdMeisai
                        ShowEditor(0, 1)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Prepares spdMeisai once, from the constructor: single-cell selection, the named styles and
    ''' the column layout. Each style call fills msg and returns something other than C_OK on
    ''' failure; that leaves rtn as C_ERROR and shows msg in Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim msg As String = ""
        Dim rtn As Integer = C_ERROR

        Try
            spdMeisai.TabStripPolicy = CType(1, FarPoint.Win.Spread.TabStripPolicy)

            SpdComm.SetFocusIndicator(spdMeisai)
            SpdComm.ChangeInputmap(spdMeisai)

            spdMeisai.SelectionBlockOptions = SelectionBlockOptions.None

            ' Only one cell can be selected at a time, which matches the single floating editor
            ' that follows the active cell.
            spdMeisai.ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1
            With spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            spdMeisai.ActiveSheet.OperationMode = OperationMode.Normal

            'セル内容事前定義

            If SpdComm.AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, msg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> C_OK Then Exit Try
            ' The two text styles differ only in alignment. SpdAddRow and the load handler give
            ' GTankaFl the centred one and the other text columns the left one.
            If SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT_CENTER, msg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> C_OK Then Exit Try
            ' Entry quantity and case count take whole numbers only. The quantity and weight
            ' styles use the decimal places set in FK01.gKetaSUR_SYOSU_DISP and
            ' FK01.gKetaJUR_SYOSU_DISP.
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_IRI_SUR, 0, 0, 999999, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, LeadingZero)) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_CASE_SUR, 0, 0, 99999, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, LeadingZero)) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, 0, 9999999, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, LeadingZero)) <> C_OK Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, 0, 9999999, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, LeadingZero)) <> C_OK Then Exit Try

            With spdMeisai.ActiveSheet
                ' The heading of the HinNm2 column comes from FK01.gstrKIKAKU_TITLE, the same text
                ' ShowSetumei uses when describing that column.
                .ColumnHeader.Cells(0, enmCol.HinNm2).Text = FK01.gstrKIKAKU_TITLE

                '列数
                .ColumnCount = 10
                '行数
                .RowCount = 0

                ' ColumnCount is 10 to cover enmCol 0 to 9; column 9 is Cnter, an internal marker
                ' never shown. IriSur and CaseSur are hidden too, so Left and Right in
                ' FncItiranKeyDown skip them, while CellUpdateFromEditor still handles edits to
                ' either.
                .Columns(9).Visible = False

                .Columns(enmCol.IriSur).Visible = False
                .Columns(enmCol.CaseSur).Visible = False
            End With

            rtn = C_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' スプレッドのロックを設定する
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_LastRow"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim StartCol, EndCol As Integer    '対象列
        Dim rtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            '削除チェックボックス
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
            ' The checkbox cells are unlocked directly so that a click toggles them and raises
            ' ButtonClicked.
            spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False

            '行数量情報
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            StartCol = enmCol.GTankaFl : EndCol = enmCol.HinNm2
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, StartCol, PI_LastRow, EndCol, SpdComm.genmCellState.UnEditable_Skip)

            rtn = C_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try
        Return rtn
    End Function

    ''' <summary>モード変更
    ''' </summary>
    ''' <param name="PI_Mode">変更後のモード</param>
    ''' <remarks>
    ''' 変更前のモードに関係なく、変更後のモードとして必要な状態をセットする
    ''' 現在のモードは参照しない
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim msg As String = ""

        Try
            With Me
                Select Case PI_Mode
                    Case MyMode.InitErr
                        .pnl1.Visible = False
                        .lblMode.Visible = False
                        .SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Init shows the key group and hides the grid group but does not clear the
                    ' grid rows; the next load resets RowCount itself.
                    Case MyMode.Init
                        '画面上の操作可否選択項目を初期化
                        .grpKey.Visible = True
                        .grpMeisai.Visible = False
                        .lblMode.Visible = False
                        .txtKanseiHinCd.ReadOnly = False

                        '画面Funcボタンを設定
                        .SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        If m_kengenHyj = True Then .SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) Else .SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                        'フォーカス制御
                        .ActiveControl = .txtKanseiHinCd

                    ' The finished-item code is locked here, so a different code can be loaded
                    ' only after F6 or a save returns to Init. F6 is always usable in this mode;
                    ' F7 and F8 never are.
                    Case MyMode.Kakutei
                        '画面上の操作可否選択項目を初期化
                        .txtKanseiHinCd.ReadOnly = True

                        '画面Funcボタンを設定
                        If ((.lblMode.Text = "新規" And m_kengenAdd = True) Or _
                             (.lblMode.Text = "修正" And m_kengenEdt = True)) Then
                            .SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            .SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                        .SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        .SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        If m_kengenDel = True Then .SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse) Else .SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        If m_kengenHyj = True Then .SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) Else .SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        If m_kengenAdd = True Then .SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) Else .SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                        'フォーカス制御
                        .ActiveControl = .spdMeisai

                    Case Else
                        msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  " & "SubChangeModeプロシージャ"
                End Select

                m_mode = PI_Mode
            End With

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Raised when a row's delete checkbox is clicked. The row is greyed out or restored, and the
    ''' part count is recalculated from the new checkbox values.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked

        SetLineBackColor(e.Row)
        SetBuhinSur()

    End Sub

    ''' <summary>
    ''' Column width changes move the active cell, so the editor is repositioned to stay over it.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Row height changes are handled the same way as column width changes.
    ''' </summary>
    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus arrives by keyboard, for example by Tab, it is passed on to the editor that is
    ''' still showing. After a mouse click the flag prevents this, so the grid can handle the click
    ''' itself.
    ''' </summary>
    Private Sub spdMeisai_Enter(sender As Object, e As EventArgs) Handles spdMeisai.Enter
        If m_SpdMouseDownFlg = False And m_curEditor IsNot Nothing Then
            If m_curEditor.Visible = True And m_curEditor.Enabled = True Then
                Me.ActiveControl = m_curEditor
            End If

        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Entering a cell by any route places the matching editor on it; LeaveCell writes the previous
    ''' editor's value back first.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMeisai.EnterCell

        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

    End Sub

    ''' <summary>
    ''' Keys pressed while the grid itself has focus use the same cell movement as the floating
    ''' editors.
    ''' </summary>
    Private Sub spdMeisai_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMeisai.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor's text to the grid through HideEditor before the next cell
    ''' is entered.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves only non-frozen columns, so the editor is repositioned only when
    ''' its column is not frozen. ResizeEditor hides the editor if the cell has scrolled out of
    ''' view.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks that the next focus arrival comes from a mouse click; see m_SpdMouseDownFlg.
    ''' </summary>
    Private Sub spdMeisai_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMeisai.MouseDown

        m_SpdMouseDownFlg = True

    End Sub

    ''' <summary>
    ''' Vertical scrolling, handled the same way as LeftChange but for non-frozen rows.
    ''' </summary>
    Private Sub spdMeisai_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMeisai.TopChange
        If m_curEditor IsNot Nothing Then
            If m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Places the editor for one cell. Out-of-range positions are ignored, and the help text is
    ''' refreshed only when the cell changes. The cell is made active and scrolled into view; then
    ''' SetEditor chooses the control, which gets the cell's value and the cell's bounds inset by 4
    ''' pixels. For a cell at left 100, top 50, width 80, height 20, the editor sits at left 104,
    ''' top 54, with width 76 and height 16. Finally always gives focus to the editor, or to the
    ''' grid when the cell has none.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim msg As String = ""
        Dim WK_Rectangle As Rectangle

        Try
            '範囲外の場合何もしない
            If PI_Row < 0 Or PI_Row >= spdMeisai.ActiveSheet.RowCount Then Exit Sub
            If PI_Col < 0 Or PI_Col >= spdMeisai.ActiveSheet.ColumnCount Then Exit Sub

            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row

                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor so that a cell without an editor leaves Nothing and no old
            ' control is reused.
            m_curEditor = Nothing

            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            SetEditor()

            If m_curEditor Is Nothing Then Exit Sub

            ' A combo box keeps its own selection. Numeric editors get the cell's Value, where an
            ' empty cell converts to 0 through CDec; other editors get the cell's display text.
            If TypeOf m_curEditor Is GcComboBox Then

            ElseIf TypeOf m_curEditor Is GcNumber Then
                CType(m_curEditor, GcNumber).Value = CDec(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            '位置、サイズ設定
            WK_Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)
            ' The editor is brought to front and focused after sizing, so it covers the cell's own
            ' text.
            m_curEditor.Top = WK_Rectangle.Top + 4
            m_curEditor.Left = WK_Rectangle.Left + 4
            m_curEditor.Width = WK_Rectangle.Width - 4
            m_curEditor.Height = WK_Rectangle.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If m_curEditor Is Nothing Then
                Me.ActiveControl = spdMeisai
            Else
                Me.ActiveControl = m_curEditor
            End If
        End Try
    End Sub
    ''' <summary>
    ''' エディタ幅変更
    ''' </summary>
    Private Sub ResizeEditor()
        Dim WK_Rectangle As Rectangle
        WK_Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)

        If WK_Rectangle.Left <= 0 Or WK_Rectangle.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            '自動スクロール等で隠れていたセルが表示された場合。
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = WK_Rectangle.Top + 2
        m_curEditor.Left = WK_Rectangle.Left + 2
        m_curEditor.Width = WK_Rectangle.Width - 4
        m_curEditor.Height = WK_Rectangle.Height - 4

    End Sub

    ''' <summary>
    ''' Picks the editor for m_curRow, m_curCol into m_curEditor. A cell marked not editable by
    ''' SetSpdCellLock or SetLineBackColor gets none, and so do the checkbox and name columns, which
    ''' are used or shown directly in the grid. The code box has two of its properties set before
    ''' each use.
    ''' </summary>
    Private Sub SetEditor()
        '入力対象外ならエディタ無し
        If SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.HinCd
                txtItiranHinCd.m_KouseiCheckOn = 3
                txtItiranHinCd.m_KouseiLockOn = 4

                m_curEditor = txtItiranHinCd
            Case enmCol.IriSur
                m_curEditor = txtItiranIriSur
            Case enmCol.CaseSur
                m_curEditor = txtItiranCaseSur
            Case enmCol.Sur
                m_curEditor = txtItiranKouseiSur
            Case enmCol.Jur
                m_curEditor = txtItiranKouseiJur

            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>エディタ削除処理(消去)を行います。</summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim msg As String = ""

        Try
            If m_curEditor IsNot Nothing Then
                CellUpdateFromEditor()

                Me.ActiveControl = spdMeisai
                m_curEditor.Hide()
                If PI_SpdFocus Then Me.ActiveControl = spdMeisai
                m_curEditor = Nothing
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' エディタの内容をSPREADに反映
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim msg As String = ""
        Dim BlnChg As Boolean = False
        Dim IriSur, CaseSur As Decimal

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            Me.ActiveControl = txtDummy 'エディタのvaluechange発生時にSpreadに即反映させ
            Me.ActiveControl = m_curEditor 'るためのフォーカス制御

            ' Because trimmed text is compared, a change only in leading or trailing spaces does
            ' not count as an edit and causes no master lookup.
            With spdMeisai.ActiveSheet
                'エディタの値が変わっていたら更新
                If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    BlnChg = True
                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If

                '値が変わっていたら
                If BlnChg = True Then

                    Select Case m_curCol
                        Case enmCol.HinCd
                            SetHinInfo(txtItiranHinCd.Text, m_curRow)
                            ' Only the trailing blank row triggers a new row; editing the code of
                            ' an earlier row does not.
                            If m_curRow = .RowCount - 1 Then
                                SpdAddRow()
                            End If
                            SetBuhinSur()

                        Case enmCol.IriSur, enmCol.CaseSur
                            ' Both values are read back from the cells after the write above, so
                            ' the one that was not edited keeps its current value in the product.
                            IriSur = CDec(.Cells(m_curRow, enmCol.IriSur).Value)
                            CaseSur = CDec(.Cells(m_curRow, enmCol.CaseSur).Value)
                            .Cells(m_curRow, enmCol.Sur).Text = IriSur * CaseSur
                    End Select
                End If
            End With

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>行背景色設定
    ''' </summary>
    ''' <param name="PI_Row">設定行</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim msg As String = ""

        Try
            With spdMeisai.ActiveSheet
                '背景色を変える
                If .Cells(PI_Row, enmCol.DelBtn).Value Then   '削除行

                    SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else

                    '通常行は全てを戻す
                    If SetSpdCellLock(PI_Row, PI_Row, msg) < 0 Then Exit Sub

                End If
            End With

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 空の行を追加する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer
        Dim msg As String = ""
        Dim rtn As Integer = C_ERROR

        Try
            With spdMeisai.ActiveSheet
                'スプレッド追加
                .AddRows(.RowCount, 1)
                Dim i As Integer = .RowCount - 1

                .Cells(i, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                .Cells(i, enmCol.HinCd, i, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(i, enmCol.GTankaFl).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(i, enmCol.IriSur).StyleName = C_STYLENAME_IRI_SUR
                .Cells(i, enmCol.CaseSur).StyleName = C_STYLENAME_CASE_SUR
                .Cells(i, enmCol.Sur).StyleName = C_STYLENAME_SUR
                .Cells(i, enmCol.Jur).StyleName = C_STYLENAME_JUR

                .Cells(i, enmCol.IriSur).Value = 0
                .Cells(i, enmCol.CaseSur).Value = 1
                .Cells(i, enmCol.Sur).Value = 1
                .Cells(i, enmCol.Jur).Value = 0

                .Cells(i, enmCol.Cnter).Value = -1

                'スプレッドロック
                If SetSpdCellLock(i, i, msg) < 0 Then Exit Try
            End With


            rtn = C_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Shows a column's help text in lblSetumei. The row is not used, so every row of a column gets
    ''' the same text.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, PI_Col As Integer)

        Select Case PI_Col
            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.HinCd
                lblSetumei.Text = "【材料コード】構成商品を指定してください"
            Case enmCol.GTankaFl
                lblSetumei.Text = "【原単価区分】この商品の原単価区分です"
            Case enmCol.HinNm
                lblSetumei.Text = "【品名】この商品の品名です"
            Case enmCol.HinNm2
                lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】この商品の" & FK01.gstrKIKAKU_TITLE & "です"

            Case enmCol.IriSur
                lblSetumei.Text = "【入数】変更した場合、構成数量を入数×ｹｰｽ数で自動計算します"
            Case enmCol.CaseSur
                lblSetumei.Text = "【ｹｰｽ数】変更した場合、構成数量を入数×ｹｰｽ数で自動計算します"
            Case enmCol.Sur
                lblSetumei.Text = "【構成数量】構成数量を指定してください"
            Case enmCol.Jur
                lblSetumei.Text = "【構成重量】構成重量を指定してください"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Sets the help text for the finished-item code box when it receives focus.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtKanseiHinCd.Enter
        Select Case CType(sender, Control).Name
            Case "txtKanseiHinCd"
                lblSetumei.Text = "【完成品】完成品を指定してください。必須入力です"
            Case "cboKouseiHinFl"
                lblSetumei.Text = "【完成品】リストから選択してください"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Sets the help text for each function button when it receives focus; buttons with no action
    ''' on this form get empty text.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, _
        btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して完成品の指定に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Key handler shared by all floating editors. Enter on an empty item-code editor opens the
    ''' reference dialog, by passing an F4 key event to ShowSansyo, instead of moving on, so a code
    ''' must be entered or picked first. Every other key goes to FncItiranKeyDown for movement
    ''' between cells.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranIriSur.KeyDown, txtItiranIriSur.KeyDownArrow, _
        txtItiranCaseSur.KeyDown, txtItiranCaseSur.KeyDownArrow, txtItiranKouseiSur.KeyDown, txtItiranKouseiSur.KeyDownArrow, _
        txtItiranKouseiJur.KeyDown, txtItiranKouseiJur.KeyDownArrow, txtItiranHinCd.KeyDown
        Dim msg As String = ""

        Try
            If Me.ActiveControl.Name = "txtItiranHinCd" And e.KeyCode = Keys.Enter Then    'エンター
                '未入力の場合は参照画面を表示
                txtItiranHinCd.CdCheck()
                If txtItiranHinCd.Text = "" Then
                    e.Handled = True
                    txtItiranHinCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                    Exit Try
                End If
            End If

            FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' SPREADの値を変更する直接操作時のキー入力制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>実行キー</remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
            Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then

            If keyData = Keys.Tab Then
                'Tabキー押下時SPREADにフォーカスを移す
                Me.SelectNextControl(spdMeisai, True, True, True, True)
            Else

                Return MyBase.ProcessDialogKey(keyData)

            End If
        Else

            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return True

    End Function

    ''' <summary>
    ''' SPREADにフォーカスがある時の操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks>キーイベント</remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim msg As String = ""
        Dim Row, Col As Integer

        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then GoTo KEY_HANDLED    'ドロップダウン表示中は処理しない

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        ' SpdComm.SubSearchNextCell chooses the next cell after Enter, starting
                        ' from the current position.
                        SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, Row, Col)
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Up does nothing at the first row; Down likewise stops at the last row,
                        ' which is the blank entry row.
                        If m_curRow = 0 Then GoTo KEY_HANDLED   'spread先頭
                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow - 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then GoTo KEY_HANDLED   'spread末尾
                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow + 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then GoTo KEY_HANDLED   '行先頭
                        '文字列先頭以外ではセル移動させない
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    '文字列先頭ではセル移動
                                Else : GoTo KEY_HANDLED
                                End If
                            End With
                        Else
                            If TypeOf sender Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        '文字列先頭ではセル移動
                                    Else : GoTo KEY_HANDLED
                                    End If
                                End With
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow
                        Col = m_curCol
                        ' Searches leftward for the nearest visible column. From Sur (4), the
                        ' hidden CaseSur (3) and IriSur (2) are skipped and the editor lands on
                        ' HinCd (1). If no visible column is found, Col stays on the current
                        ' column.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMeisai.ActiveSheet.Columns(i).Visible Then
                                Col = i
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then GoTo KEY_HANDLED   '行末尾
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                Else : GoTo KEY_HANDLED
                                End If
                            End With
                        Else
                            If TypeOf sender Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    Else : GoTo KEY_HANDLED
                                    End If
                                End With
                            End If
                        End If

                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow
                        Col = m_curCol
                        ' Same search to the right: from HinCd (1), the next visible column is Sur
                        ' (4).
                        For i As Integer = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                            If spdMeisai.ActiveSheet.Columns(i).Visible Then
                                Col = i
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then GoTo KEY_HANDLED   '行先頭
                        '文字列先頭以外では行先頭へ移動させない
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    '文字列先頭では行先頭へ移動

                                Else : GoTo KEY_HANDLED
                                End If
                            End With
                        Else
                            If TypeOf sender Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        '文字列先頭では行先頭へ移動
                                    Else : GoTo KEY_HANDLED
                                    End If
                                End With
                            End If
                        End If

                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow
                        ' Home goes to column 0, the delete checkbox. That column has no editor,
                        ' so focus ends on the grid cell itself.
                        Col = 0

                        ShowEditor(Row, Col)
                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then GoTo KEY_HANDLED   '行末尾
                        '文字列末尾以外では行末尾へ移動させない
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then

                                Else : GoTo KEY_HANDLED
                                End If
                            End With
                        Else
                            If TypeOf sender Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then

                                    Else : GoTo KEY_HANDLED
                                    End If
                                End With
                            End If
                        End If

                        e.Handled = True
                        HideEditor(True)    'エディタ内容をspreadに反映
                        Row = m_curRow
                        ' End goes to the last column index, ColumnCount - 1.
                        Col = spdMeisai.ActiveSheet.ColumnCount - 1
                        ShowEditor(Row, Col)
                    End If

            End Select

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

' Reached both from the GoTo jumps and after the normal flow; the return value tells callers
' whether the key was consumed.
KEY_HANDLED:
        Return e.Handled
    End Function

    ''' <summary>
    ''' Clears the part count label after a successful save. PO_ErrMsg stays empty unless an
    ''' exception occurs.
    ''' </summary>
    Private Sub InitControl(ByRef PO_ErrMsg As String)
        Try
            PO_ErrMsg = ""

            lblBuhinSu.Text = ""

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try
    End Sub

    ''' <summary>F5更新の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        Dim msg As String = ""

        Dim BlnWorker As Boolean = False

        Try
            HideEditor()

            lblSetumei.Text = ""  'F5(登録)押下で項目説明文が消えないのでクリア

            ' FncErrCheck_Kousin may re-enable the form while it shows a question or an error
            ' cell, so these settings must be in place before it runs.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '登録前エラーチェック（警告系もここでダイアログを出す）
            '    エラーありの場合エラー項目にフォーカス設定して終了
            If FncErrCheck_Kousin() < 0 Then Exit Sub

            '------------------
            BlnWorker = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If BlnWorker = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>F6取消の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Dim msg As String = ""

        Try
            HideEditor()

            ' Button1 is the default here, so pressing Enter at the question discards the screen.
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "構成品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If

            'Funcボタン状態を初期化
            ' モードに応じた初期状態にする
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>F7の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
    End Sub

    ''' <summary>F8の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>F9削除の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        Dim msg As String = ""

        Try
            If MessageBox.Show("表示中の構成品を削除してもよろしいですか？", "構成品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                If m_curEditor IsNot Nothing Then
                    Me.ActiveControl = m_curEditor
                Else
                    Me.ActiveControl = spdMeisai
                End If
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("削除", "商品コード: " & txtKanseiHinCd.Text)

            ' The form is disabled while the delete runs. The progress display is not started
            ' here, but Finally ends it in any case.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '削除処理
            If m_clsKousei.FncDelete(txtKanseiHinCd.Text, True, msg) < 0 Then Exit Sub

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            '初期状態に戻す
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>F10出力の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim msg As String = ""

        Try
            Dim frm As New BomExportSettingsForm
            frm.txtKanseiHinCd.Text = ""

            frm.txtKanseiHinCd.CdCheck()

            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            frm.ShowDialog(Me)
            frm.Dispose()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub

    ''' <summary>F11複写の実行(実行ボタン、キーイベントから呼ばれる)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim msg As String = ""
        Dim frmF11 As FRM_M59_004 = Nothing

        Try
            frmF11 = New FRM_M59_004
            frmF11.txtNewHinCd.Text = txtKanseiHinCd.Text
            Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
            If frmF11.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                frmF11.Dispose() : frmF11 = Nothing
                Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                Exit Sub
            End If
            'F11複写後の状態は新規追加モードとする
            lblMode.Text = "新規"
            ' SubChangeMode and KousinKouseiHin read the mode label text set here to choose
            ' between adding and updating.
            lblMode.BackColor = FK01.gcolorModeNew
            lblMode.Visible = True
            m_kanseihinCnter = -1
            txtKanseiHinCd.Text = frmF11.txtNewHinCd.Text
            txtKanseiHinCd.CdCheck()
            m_kanseiHinCd = txtKanseiHinCd.Text                 'ワーカープロセスからも参照する為
            frmF11.Dispose() : frmF11 = Nothing
            Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
            'フォーカス制御
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
            SubChangeMode(MyMode.Kakutei)


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If Not (frmF11 Is Nothing) Then
                frmF11.Dispose() : frmF11 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キー項目の入力チェック
    ''' </summary>
    ''' <returns>0=正常、0以外=エラーあり</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Key() As Integer
        ' Checks only that the finished-item code is not empty; on failure it puts focus on the
        ' code box. SubModeKakutei treats any value other than 0 as failure.
        Dim rtn As Integer = C_ERROR
        Dim msg As String = ""


        Try
            'エラーないか
            If txtKanseiHinCd.Text = "" Then
                MessageBox.Show("完成品を入力して下さい", "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtKanseiHinCd
                Exit Try
            End If

            rtn = C_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' The form is re-enabled and the progress display stopped here only when the
            ' check fails.
            If rtn <> C_OK Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 登録前の入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Kousin() As Integer
        Dim msg As String = ""
        Dim rtn As Integer
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1
        Dim spdCnt As Integer = 0

        Dim kousei As New CLS_M59_Kousei.BomHeader

        Dim retVal As Integer = C_ERROR

        Try

            '完成品の階層をチェック
            Dim kaiso As Integer = 0
            ' kaiso starts at 0 and is filled by this call for the header code. If the call fails,
            ' errRow stays -1, so Finally shows msg without moving focus.
            rtn = m_clsKousei.FncCheckKaiso(True, New List(Of String)(New String() {txtKanseiHinCd.Text}), kaiso, msg, "")
            If rtn < 0 Then
                Exit Try
            End If

            With spdMeisai.ActiveSheet
                ' A single row is only the trailing blank entry row, which means nothing has been
                ' entered.
                If .RowCount = 1 Then
                    msg = "構成商品を１つ以上指定してください"
                    errRow = 0
                    errCol = enmCol.HinCd
                    Exit Try
                End If

                ' The last row is the blank entry row and is left out; rows whose delete checkbox
                ' is set are skipped and not saved.
                For i As Integer = 0 To .RowCount - 2
                    If Not Me.spdMeisai.ActiveSheet.Cells(i, enmCol.DelBtn).Value Then
                        If .Cells(i, enmCol.HinCd).Text = "" Then
                            msg = "構成商品を入力して下さい"
                            errRow = i
                            errCol = enmCol.HinCd
                            Exit Try
                        End If
                        ' Compared with the copy taken at load or copy time, not with the text
                        ' box.
                        If .Cells(i, enmCol.HinCd).Text = m_kanseiHinCd Then
                            msg = "完成品と同じ商品を構成商品に指定できません"
                            errRow = i
                            errCol = enmCol.HinCd
                            Exit Try
                        End If
                        '商品コードが存在するかどうか
                        rtn = m_clsKousei.GetOneKousei(.Cells(i, enmCol.HinCd).Text, kousei, msg)
                        ' Any failure of the lookup replaces msg with a fixed message and points
                        ' at the row's code.
                        If rtn < 0 Then
                            msg = "構成商品のチェックに失敗しました"
                            errRow = i
                            errCol = enmCol.HinCd
                            Exit Try
                        End If

                        ' Compares against every earlier row not marked for deletion, so the later occurrence of a code is
                        ' the one reported. With codes A, B, A in rows 0 to 2, row 2 gets the
                        ' focus.
                        For j As Integer = 0 To i - 1
                            If Not .Cells(j, enmCol.DelBtn).Value AndAlso .Cells(j, enmCol.HinCd).Text = .Cells(i, enmCol.HinCd).Text Then
                                msg = "構成商品が重複しています"
                                errRow = i
                                errCol = enmCol.HinCd
                                Exit Try
                            End If
                        Next

                        '登録商品コード、登録材料コードの親(完成品)となる既存データの確認
                        rtn = m_clsKousei.FncCheckKaiso2(txtKanseiHinCd.Text _
                                                      , .Cells(i, enmCol.HinCd).Text, msg, "")
                        ' 15 is the result the message below reports as the two codes already
                        ' being registered the other way round. Other negative results keep the
                        ' message set by FncCheckKaiso2.
                        If rtn = 15 Then
                            msg = "今回の完成品を材料、今回の材料を完成品として登録されているデータが存在するため、登録できません"
                            errRow = i
                            errCol = enmCol.HinCd
                            Exit Try
                        ElseIf rtn < 0 Then
                            Exit Try
                        End If

                        'この材料の階層をチェック
                        Dim kaiso2 As Integer = 1
                        ' kaiso2 starts at 1 before the call. Suppose the header's count is 2,
                        ' this call returns 3, and the limit is 4: the sum 5 is over the limit,
                        ' and the message reports 5 levels.
                        rtn = m_clsKousei.FncCheckKaiso(False, New List(Of String)(New String() {.Cells(i, enmCol.HinCd).Text}), kaiso2, msg, "")
                        If rtn < 0 Then
                            Exit Try
                        End If
                        If kaiso + kaiso2 > FK01.gunyPRD_KAISO_COUNT Then
                            msg = "構成品登録できるのは " & FK01.gunyPRD_KAISO_COUNT & "階層 までです"
                            msg = msg & vbCrLf & .Cells(i, enmCol.HinNm).Text & "(" & .Cells(i, enmCol.HinCd).Text & ")を" & lblHinNm.Text & "の構成部品として登録すると、" & kaiso + kaiso2 & "階層の登録になります）"
                            errRow = i
                            errCol = enmCol.HinCd
                            Exit Try
                        End If


                        '構成数量=0で登録OKか問い合わせ
                        If CDec(.Cells(i, enmCol.Sur).Value) = 0 Then
                            ' The form is enabled and the editor shown on the zero cell so the
                            ' user can see it while answering. No leaves errRow and errCol set
                            ' with msg empty, so Finally just keeps focus on that cell. Yes
                            ' commits the editor, disables the form again and goes on to the next
                            ' row.
                            errRow = i
                            errCol = enmCol.Sur

                            Me.Enabled = True
                            Me.ActiveControl = spdMeisai
                            ShowEditor(errRow, errCol)
                            If MessageBox.Show("構成数量が0ですが登録してよろしいですか？", "構成品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Exit Try
                            End If
                            HideEditor(True)
                            Me.Enabled = False
                        End If

                        spdCnt += 1
                    End If
                Next
            End With
            ' Every row may be marked for deletion, leaving nothing to save even though rows
            ' exist.
            If spdCnt = 0 Then
                msg = "構成商品を１つ以上指定してください"
                errRow = 0
                errCol = enmCol.HinCd
                Exit Try
            End If

            retVal = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally

            'エラー項目へフォーカス移動
            If Not (errRow = -1) And Not (errCol = -1) Then
                ' For an error tied to a cell, Finally re-enables the form, shows the editor on
                ' that cell and then the message. The message is then cleared so the last line
                ' does not show it twice.
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                ShowEditor(errRow, errCol)
                If msg <> "" Then
                    MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    msg = ""
                End If
            End If
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Runs on the bgWorkerKousin thread. Builds one header from m_kanseiHinCd, the radio buttons,
    ''' the input user and the mode label, and adds a line for each non-deleted row except the
    ''' trailing blank one. It then passes the header to KouseiHinWriteList. Returns 0 on success
    ''' and C_ERROR otherwise.
    ''' </summary>
    Private Function KousinKouseiHin() As Integer
        Dim msg As String = ""
        Dim inRetVal As Integer

        Dim kousei As New CLS_M59_Kousei.BomHeader
        Dim kouseiBd As New CLS_M59_Kousei.gtypKouseiBd
        Dim retVal As Integer = C_ERROR

        Try
            With Me.spdMeisai.ActiveSheet

                kousei.Initialize()
                kousei.KANSEIHIN_CD = m_kanseiHinCd
                If radFl_Kousei.Checked = True Then
                    kousei.KOUSEI_FL = FKDef.genmKouseiFl.KanseiHin
                Else
                    kousei.KOUSEI_FL = FKDef.genmKouseiFl.SetHin
                End If
                kousei.INPMAN = FK01.gstrInpMan
                ' 新規 saves with Add, and any other label saves with Upd; the label is set by the
                ' load handler or by SubF11Syori.
                If lblMode.Text = "新規" Then
                    kousei.KousinSiji = MstDef.defKousin.Add
                Else
                    kousei.KousinSiji = MstDef.defKousin.Upd
                End If


                For i As Integer = 0 To .RowCount - 2
                    If Not Me.spdMeisai.ActiveSheet.Cells(i, enmCol.DelBtn).Value Then

                        kouseiBd.Initialize()
                        kouseiBd.KANSEIHIN_CD = kousei.KANSEIHIN_CD
                        kouseiBd.KOUSEI_FL = kousei.KOUSEI_FL
                        ' Line numbers follow grid positions, so deleted rows leave gaps. With
                        ' rows 0, 1 and 2 and row 1 marked for deletion, the saved lines are
                        ' numbered 1 and 3.
                        kouseiBd.LINE_NO = i + 1

                        kouseiBd.ItemCode = .Cells(i, enmCol.HinCd).Text
                        kouseiBd.InputQuantity = .Cells(i, enmCol.IriSur).Value
                        kouseiBd.CASE_SUR = .Cells(i, enmCol.CaseSur).Value
                        kouseiBd.Quantity = .Cells(i, enmCol.Sur).Value
                        kouseiBd.RequiredQuantity = .Cells(i, enmCol.Jur).Value

                        kousei.Lines.Add(kouseiBd)
                    End If
                Next
            End With

            '登録実体
            inRetVal = KouseiHinWriteList(kousei, msg)
            If inRetVal < 0 Then Exit Try
            retVal = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Writes one header and its lines in a single transaction. An empty line list returns C_OK at
    ''' once without touching the database. The update instruction picks delete, insert or update,
    ''' each called with False while this method holds the transaction. Any failure skips Commit,
    ''' and Finally rolls back whenever the transaction was begun and retVal is not C_OK.
    ''' </summary>
    Private Function KouseiHinWriteList(ByRef PI_WriteData As CLS_M59_Kousei.BomHeader, ByRef PO_ErrMsg As String) As Integer
        Dim BlnBegin As Boolean
        Dim rtn As Integer
        Dim retVal As Integer = C_ERROR
        Try

            PO_ErrMsg = ""

            If PI_WriteData.Lines.Count = 0 Then
                retVal = C_OK
                Exit Try
            End If

            '開始
            If m_clsKousei.Database.BeginTrans <> C_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            BlnBegin = True

            Select Case PI_WriteData.KousinSiji
                Case MstDef.defKousin.Del
                    '削除
                    FK01.FK01_WriteOpeLog("更新", "構成部品削除, 商品コード: " & txtKanseiHinCd.Text)
                    rtn = m_clsKousei.FncDelete(PI_WriteData.KANSEIHIN_CD, False, PO_ErrMsg)
                    If rtn <> C_OK Then Exit Try

                Case MstDef.defKousin.Add
                    '新規追加
                    FK01.FK01_WriteOpeLog("追加", "商品コード: " & txtKanseiHinCd.Text)
                    rtn = m_clsKousei.FncInsert(PI_WriteData, False, PO_ErrMsg)
                    If rtn <> C_OK Then Exit Try

                Case MstDef.defKousin.Upd
                    '更新
                    FK01.FK01_WriteOpeLog("更新", "商品コード: " & txtKanseiHinCd.Text)
                    rtn = m_clsKousei.FncUpdate(PI_WriteData, False, PO_ErrMsg)
                    If rtn <> C_OK Then Exit Try

            End Select

            ' BlnBegin is cleared after Commit so that Finally does not roll back a committed
            ' transaction.
            m_clsKousei.Database.Commit()
            BlnBegin = False

            retVal = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If retVal <> C_OK And BlnBegin Then
                m_clsKousei.Database.RollBack()
                BlnBegin = False
            End If

        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' The result stays C_ERROR unless KousinKouseiHin returns. An exception is swallowed here, so
    ''' the completion handler sees only the error code.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            e.Result = C_ERROR

            Dim rtn As Integer = C_ERROR

            '追加
            rtn = KousinKouseiHin()
            e.Result = rtn

        Catch ex As Exception

        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the save. C_ERROR hands control to FK01_FncToTopGamenEx;
    ''' otherwise the label is cleared and the form goes back to Init for the next code. Finally
    ''' re-enables the form that SubF5Syori disabled, however the save ended.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim msg As String = ""
        Try
            If CInt(e.Result) = C_ERROR Then
                'システムエラー

                FK01_FncToTopGamenEx(Me.Handle, msg)
            Else
                InitControl(msg)

                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Starts loading the entered code; without any permission it does nothing. The form is
    ''' disabled before the key check. FncErrCheck_Key re-enables it on failure, Finally does so if
    ''' the worker never started, and otherwise bgWorkerHyoji_RunWorkerCompleted does.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim msg As String = ""
        Dim BlnWorker As Boolean = False

        Try
            '権限なし
            If m_kengenHyj = False And m_kengenAdd = False And m_kengenEdt = False And m_kengenDel = False Then Exit Sub

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '確定前エラーチェック
            '    エラーありの場合エラー項目にフォーカス設定して終了
            If FncErrCheck_Key() <> 0 Then Exit Sub

            ' The code is copied before the worker starts, so later edits to the box do not change
            ' what is checked or saved.
            m_kanseiHinCd = Me.txtKanseiHinCd.Text
            '------------------
            BlnWorker = True
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If BlnWorker = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Runs on a worker thread and reads the existing lines for the code into m_kouseiHin. C_OK and
    ''' C_NOTHING both count as success, since having no existing data is valid for a new code. Any
    ''' other result leaves e.Result as C_ERROR.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim msg As String = ""
        Try
            e.Result = C_ERROR

            Dim rtn As Integer = C_ERROR

            '表示するデータの取得

            FK01.FK01_WriteOpeLog("表示", "商品コード: " & txtKanseiHinCd.Text)
            rtn = m_clsKousei.GetKouseiHin(Me.txtKanseiHinCd.Text, m_kouseiHin, msg)
            Select Case rtn
                Case C_OK, C_NOTHING
                    e.Result = C_OK
            End Select

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the load. A result below 0 switches to InitErr and hands control
    ''' to FK01_FncToTopGamenEx. An empty list sets new mode with an empty grid, or stops in Init
    ''' when adding is not permitted. A loaded list sets edit mode and fills one row per line. Both
    ''' paths append the trailing blank row, show the grid and the editor on row 0's code, and
    ''' switch to Kakutei.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim msg As String = ""

        Try
            If CInt(e.Result) < 0 Then
                'エラー
                SubChangeMode(MyMode.InitErr)

                FK01_FncToTopGamenEx(Me.Handle, msg)

            Else

                If m_kouseiHin.Count = 0 Then
                    '新規の場合
                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew
                    lblMode.Visible = True
                    ' Exit Sub here skips SubChangeMode, so the form stays in Init with the code
                    ' box editable; Finally still re-enables the form.
                    If m_kengenAdd = False Then
                        '追加権限がない場合
                        MessageBox.Show("追加権限がないので新しい構成品は登録できません", "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.ActiveControl = Me.txtKanseiHinCd
                        Exit Sub
                    End If
                    '空データ初期化
                    m_kanseihinCnter = -1
                    lblBuhinSu.Text = "0"
                    ' A new code starts with no rows; SpdAddRow below adds one blank entry row.
                    spdMeisai.ActiveSheet.RowCount = 0

                Else
                    '修正の場合
                    lblMode.Text = "修正"
                    lblMode.BackColor = FK01.gcolorModeEdt
                    lblMode.Visible = True
                    If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                        '表示権限がない場合
                        MessageBox.Show("権限がないので構成品の表示はできません", "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.ActiveControl = Me.txtKanseiHinCd
                        Exit Sub
                    End If

                    '画面へデータセット
                    m_kanseihinCnter = m_kouseiHin(0).CNTER
                    lblBuhinSu.Text = m_kouseiHin(0).Lines.Count
                    If m_kouseiHin(0).KOUSEI_FL = FKDef.genmKouseiFl.SetHin Then
                        radFl_Set.Checked = True
                    Else
                        radFl_Kousei.Checked = True
                    End If

                    'Spread設定
                    With spdMeisai.ActiveSheet

                        m_kanseihinCnter = m_kouseiHin(0).CNTER

                        '初期化
                        .RowCount = 0

                        'データセット
                        .RowCount = m_kouseiHin(0).Lines.Count

                        ' Styling is skipped for zero lines, since the end row of each range would
                        ' be -1.
                        If .RowCount <> 0 Then
                            .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                            .Cells(0, enmCol.HinCd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                            .Cells(0, enmCol.GTankaFl, .RowCount - 1, enmCol.GTankaFl).StyleName = C_STYLENAME_TEXT_CENTER
                            .Cells(0, enmCol.IriSur, .RowCount - 1, enmCol.IriSur).StyleName = C_STYLENAME_IRI_SUR
                            .Cells(0, enmCol.CaseSur, .RowCount - 1, enmCol.CaseSur).StyleName = C_STYLENAME_CASE_SUR
                            .Cells(0, enmCol.Sur, .RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR
                            .Cells(0, enmCol.Jur, .RowCount - 1, enmCol.Jur).StyleName = C_STYLENAME_JUR

                            Dim wk_bd As CLS_M59_Kousei.gtypKouseiBd
                            For i As Integer = 0 To m_kouseiHin(0).Lines.Count - 1
                                wk_bd = m_kouseiHin(0).Lines(i)

                                '各行編集
                                .Cells(i, enmCol.HinCd).Value = Trim(wk_bd.ItemCode)
                                .Cells(i, enmCol.HinNm).Value = Trim(wk_bd.ItemName)                          '品名
                                .Cells(i, enmCol.HinNm2).Value = Trim(wk_bd.ItemNameAlt)                          '品名2
                                .Cells(i, enmCol.IriSur).Value = wk_bd.InputQuantity
                                .Cells(i, enmCol.CaseSur).Value = wk_bd.CASE_SUR
                                .Cells(i, enmCol.Sur).Value = wk_bd.Quantity
                                .Cells(i, enmCol.Jur).Value = wk_bd.RequiredQuantity
                                .Cells(i, enmCol.GTankaFl).Value = Trim(wk_bd.G_TANKA_FL)                   '原単価区分
                                ' Loaded rows are marked 1, while rows added on screen carry -1.
                                .Cells(i, enmCol.Cnter).Value = 1        '-1==新規

                            Next

                            'ロック設定
                            If SetSpdCellLock(0, .RowCount - 1, msg) < 0 Then Exit Sub
                        End If
                    End With
                End If
            End If

            '空行追加
            If SpdAddRow() < 0 Then Exit Sub

            ' The form is re-enabled before ShowEditor so that setting focus on the editor takes
            ' effect; Finally repeats these steps.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            spdMeisai.ActiveSheet.SetActiveCell(0, 0)
            spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)


            '画面表示へ
            grpMeisai.Visible = True

            ' All editors are hidden again so none is left showing from the previous code before
            ' ShowEditor places the one for row 0.
            txtItiranHinCd.Visible = False
            txtItiranIriSur.Visible = False
            txtItiranCaseSur.Visible = False
            txtItiranKouseiSur.Visible = False
            txtItiranKouseiJur.Visible = False

            ShowEditor(0, enmCol.HinCd)

            '追加・更新・削除
            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub txtKanseiHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKanseiHinCd.KeyDown
        Dim txtCd As Ctl_GcCdBox
        txtCd = CType(sender, Ctl_GcCdBox)

        ' Enter checks the code first. A non-empty code is loaded; an empty one opens the
        ' reference dialog instead.
        If e.KeyCode = Keys.Enter Then
            txtCd.CdCheck()
            If txtCd.Text <> "" Then
                SubModeKakutei()

            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking a code in the reference dialog loads it at once, the same as pressing Enter with a
    ''' code.
    ''' </summary>
    Private Sub txtKanseiHinCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtKanseiHinCd.SansyoSelected
        SubModeKakutei()
    End Sub

    ''' <summary>
    ''' Fills a row's item columns from the master after its code changes. An empty code resets the
    ''' row to entry quantity 0, quantity 1 and weight 0, with blank names and GTankaFl; the case
    ''' count is left as it is. A found code sets the entry quantity, both names and GTankaFl, but
    ''' not the quantity. A failed lookup shows a message and leaves the row's other cells
    ''' unchanged. Returns C_OK or C_ERROR.
    ''' </summary>
    Private Function SetHinInfo(ByVal PI_HinCd As String, ByVal PI_Row As Integer) As Integer
        Dim rtn As Integer
        Dim msg As String = ""
        Dim hin As New CLS_M52_Hin.gtypHin

        Dim retval As Integer = C_ERROR
        Try
            '商品コードが空の時は空値をセット
            If PI_HinCd.Trim = "" Then
                With Me.spdMeisai.ActiveSheet
                    .Cells(PI_Row, enmCol.IriSur).Value = 0
                    .Cells(PI_Row, enmCol.HinNm).Text = ""
                    .Cells(PI_Row, enmCol.HinNm2).Text = ""
                    .Cells(PI_Row, enmCol.Sur).Value = 1
                    .Cells(PI_Row, enmCol.Jur).Value = 0
                    .Cells(PI_Row, enmCol.GTankaFl).Text = ""
                End With
            Else
                '商品情報取得
                rtn = m_clsHin.GetOneHin(PI_HinCd, hin, msg, MstDef.defFindSiyoKbn.All)
                ' C_NOTHING gets a fixed message; other failures keep the message from GetOneHin.
                If rtn <> C_OK Then
                    If rtn = C_NOTHING Then
                        msg = "商品情報が取得できませんでした"
                    End If
                    Exit Try
                End If

                With Me.spdMeisai.ActiveSheet
                    .Cells(PI_Row, enmCol.IriSur).Value = hin.HIRI_SUR
                    .Cells(PI_Row, enmCol.HinNm).Text = hin.NM1
                    .Cells(PI_Row, enmCol.HinNm2).Text = hin.NM2
                    .Cells(PI_Row, enmCol.GTankaFl).Text = hin.G_TANKA_FL
                End With
            End If

            retval = C_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & _
                "" & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "構成品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' 部品数のセット
    ''' </summary>
    Private Sub SetBuhinSur()
        Dim sur As Integer = 0

        For i As Integer = 0 To Me.spdMeisai.ActiveSheet.RowCount - 2
            If Not Me.spdMeisai.ActiveSheet.Cells(i, enmCol.DelBtn).Value Then
                sur += 1
            End If
        Next

        lblBuhinSu.Text = Format(sur, "#,##0")
    End Sub

End Class
