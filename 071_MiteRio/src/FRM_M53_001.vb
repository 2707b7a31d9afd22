' Builds a maintenance screen for per-warehouse product rows. The rows are filtered by a product
' code range and a warehouse code, shown in a FarPoint Spread grid, edited through floating
' GrapeCity editors laid over the active cell, and written back in one transaction. A search runs
' through FncShowItiran, then bgWorkerHyoji (which loads m_zanData through CLS_M52_Hin), then the
' RunWorkerCompleted handler, which fills and locks the grid and switches to Kakutei mode.
' EnterCell and LeaveCell drive ShowEditor and HideEditor, and every committed edit marks the row
' in the hidden HenkoFlg column and moves to KakuteiChangeed. Saving (F5) runs KousinSoukoHin on
' bgWorkerKousin, and the form stays disabled from each worker start until its completion handler
' re-enables it.
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Public Class FRM_M53_001
    Inherits FRM_COM01_001

#Region "内部定数"
    ''' <summary>
    ''' Named styles registered on spdMaster in SetSpdDefine and applied to column ranges after each
    ''' search; the numeric styles differ only in decimal places and limits.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
#End Region

#Region "内部変数"
    ''' <summary>
    ''' Rows loaded by the search worker and read by its completion handler to fill the grid; it is
    ''' shared across threads, so it is read only after the worker has finished.
    ''' </summary>
    Private m_zanData As List(Of CLS_M52_Hin.gtypSoukoHin)
    Private m_clsHin As CLS_M52_Hin                     'M52_HIN(倉庫別商品)用CLS
    Private m_clsSouko As CLS_M50_Souko                 'M50_SOUKO用CLS
    ''' <summary>
    ''' Row and column of the cell the floating editor belongs to. Set by ShowEditor and read by
    ''' HideEditor, ResizeEditor and the key navigation; both start at 0 as Integer fields.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The editor control currently laid over the grid, or Nothing when the current cell has no
    ''' editor or the editor has been hidden and committed.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set on a mouse press in the grid so that spdMaster_Enter can tell a click from keyboard
    ''' entry; cleared again by Enter, EnterCell and LeaveCell.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Warehouse code taken from txtSoukoCd when a search starts. The search worker filters by it
    ''' and KousinSoukoHin writes it into every saved record, so editing txtSoukoCd later does not
    ''' change which warehouse a save targets.
    ''' </summary>
    Private m_soukoCd As String
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is assigned even when the mode value falls into the
    ''' Case Else branch.
    ''' </summary>
    Private m_mode As MyMode
#End Region


#Region "Enum定義"
    ''' <summary>
    ''' Screen states driven by SubChangeMode: InitErr disables F5 to F11 and hides pnl1, Init is
    ''' the search-ready state, Kakutei follows a successful search, and KakuteiChangeed follows the
    ''' first committed cell edit.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Kakutei
        KakuteiChangeed
    End Enum

    ''' <summary>
    ''' Grid column indexes 0 to 11. There are 12 members, matching ColumnCount in SetSpdDefine, so
    ''' columns can be addressed by enum. HenkoFlg holds the "1" change mark and Cnter carries each
    ''' row's CNTER value back to the save; both columns are hidden.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg
        HinCd
        HinRm
        HinNm2
        SaiteiZai
        TekiseiZai
        SaidaiZai
        StKaznYmd
        StKaznSur
        StKaznJur
        StKaznKinNuki
        Cnter
    End Enum

#End Region

#Region "初期処理"
    ''' <summary>
    ''' Lays out the panels, prepares the grid and creates the data classes on FK01.gcnnMain. Any
    ''' exception is shown and the dialog result is set to Abort.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Error pattern used throughout this form: a non-empty strMsg at Finally is shown once in
        ' a message box.
        Dim strMsg As String = ""

        Try
            Text = lblFrmTitle.Text
            m_curEditor = Nothing


            'コマンドボタン群のPanelを一番背面に
            '入力項目Panelを一番背面に
            pnl1.SendToBack()
            ' Panels are sent to the back in this order so that the docked pnl1 fills whatever
            ' space the title, footer and help panels leave.
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            pnlItiran.Dock = DockStyle.Fill

            '一覧Panel
            spdMaster.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own error message, so strMsg stays empty here and no Abort is
            ' set. The data classes are then never created.
            If SetSpdDefine() <> 0 Then Exit Sub
            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)
            m_clsSouko = New CLS_M50_Souko(FK01.gcnnMain)
            m_zanData = New List(Of CLS_M52_Hin.gtypSoukoHin)
            ' Header cell (0, 3) sits over the HinNm2 column and takes its caption from
            ' FK01.gstrKIKAKU_TITLE.
            spdMaster.ActiveSheet.ColumnHeader.Cells(0, 3).Text = FK01.gstrKIKAKU_TITLE
            ' The dummy box and both grid editors start hidden; ShowEditor shows one editor at a
            ' time over the active cell, and txtDummy only receives focus briefly in
            ' CellUpdateFromEditor.
            txtDummy.Visible = False
            txtItiranNum.Visible = False
            txtItiranDate.Visible = False

            ' Each filter code box is cleared and passed to CdCheck, the same Text-then-CdCheck
            ' pairing SubF10Syori uses when it copies the filters to FRM_M53_002.
            txtHinCdFrom.Text = ""
            txtHinCdFrom.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()
            txtSoukoCd.Text = ""
            txtSoukoCd.CdCheck()

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names the
            ' class and method in which the exception was caught.
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the active program, sets up shortcuts, restores the saved window placement from
    ''' the program's ini file and enters Init mode. Any failure switches to InitErr.
    ''' </summary>
    Private Sub FRM_M53_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim strWk As String = ""

        Try


            ' On failure, Exit Try skips the window restore and the mode change; the message
            ' returned through strMsg is shown by Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Try
            End If

            SetShortcuts(Me, GcShortcut1, {"txtSoukoCd", "txtItiranDate", "txtItiranNum"}, True)


            ' WindowState is saved in FormClosing as a number, so a stored "2" compares equal to
            ' Maximized (2) and maximizes. "0" (Normal) goes on to restore the size and position,
            ' while "1" (Minimized) restores nothing. A missing or empty key leaves the designer
            ' layout.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And
                strWk <> "" Then
                If strWk = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> FormWindowState.Minimized Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And
                strWk <> "" Then
                        ' CInt throws on a non-numeric ini value; the Catch below then puts the
                        ' screen into InitErr.
                        Me.Width = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And
                        strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And
                        strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And
                        strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If
            ' Reached only when registration and the restore succeeded; it shows pnl1, enables F7
            ' and F10 and focuses txtHinCdFrom.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' The mode is set before the message is built so that the buttons are already disabled
            ' when the message appears.
            SubChangeMode(MyMode.InitErr)

            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when F5 is usable, i.e. after SubChangeMode(KakuteiChangeed) has
    ''' run for an unsaved edit. On No, closing is cancelled and the editor is put back; otherwise
    ''' the operation is logged and the window placement saved.
    ''' </summary>
    Private Sub FRM_M53_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "倉庫別商品登録",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' Puts the editor back so that editing can continue; a negative row falls back to
                ' the HinCd cell of row 0.
                If m_curRow < 0 Then
                    ShowEditor(0, CInt(enmCol.HinCd))
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        FK01.FK01_WriteOpeLog("終了", "")

        ' Saved values are numeric strings that the Load handler reads back with CInt. Width,
        ' height and position are saved even when maximized, but Load skips them in that case.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CInt(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CInt(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CInt(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CInt(Me.Left))
    End Sub

    ''' <summary>
    ''' F1 runs the same display as the 表示 button, but only when the active control has no open
    ''' drop-down and the form is enabled. Enter is listed only so that nothing is done with it
    ''' here.
    ''' </summary>
    Private Sub FRM_M53_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Skipping the check would let F1 start a search while a drop-down list is open.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled Then
                Select Case e.KeyCode
                    Case Keys.Enter
                    Case Keys.F1
                        e.Handled = True
                        btnHyoji_Click(Nothing, Nothing)
                    Case Else

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Configures spdMaster once: single-cell selection, R1C1 references, the four named styles and
    ''' 12 columns with their visibility. Returns 0 on success or -255 after showing an error.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' Stays -255 when an AddNamedStyle call fails and Exit Function leaves early, so the
        ' caller treats the grid as unusable.
        SetSpdDefine = -255
        Try
            spdMaster.TabStripPolicy = TabStripPolicy.Always
            SetFocusIndicator(spdMaster)
            ChangeInputmap(spdMaster)
            ' Block selection is off and selection is a single cell, because the floating editor
            ' tracks exactly one cell at a time.
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With
            'Fpspead本体の設定
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal
            'スプレッド　スタイルの追加　-----------------------------
            If AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' Whole-number style limited to ±99999999999 (11 digits). After a search it is applied
            ' to column 10, StKaznKinNuki, whose editor SetEditor configures with the same limits.
            If AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, -99999999999, 99999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function
            ' Quantity styles limited to ±9999999, with decimal places taken from
            ' FK01.gKetaSUR_SYOSU_DISP and FK01.gKetaJUR_SYOSU_DISP respectively.
            If AddNamedStyle_Currency(spdMaster, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function
            If AddNamedStyle_Currency(spdMaster, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function

            'カラム数設定
            With spdMaster.ActiveSheet
                ' Rows start at 0; FncShowItiran and the completion handler set the real count
                ' after each search.
                .ColumnCount = 12
                .RowCount = 0

                .Columns(enmCol.HenkoFlg).Visible = False
                ' Only one of the two starting quantity columns is shown, chosen by
                ' FK01.gunyTANA_SUR_KBN. The hidden one is still loaded and saved, and the
                ' Left/Right navigation skips it.
                If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                    .Columns(enmCol.StKaznSur).Visible = False
                Else
                    .Columns(enmCol.StKaznJur).Visible = False
                End If
                .Columns(enmCol.Cnter).Visible = False
            End With
            SetSpdDefine = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets the editable state for rows PI_FirstRow to PI_LastRow. Returns 0, or -255 with the text
    ''' in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer,
                                    ByVal PI_LastRow As Integer,
                                    ByRef PO_ErrMsg As String) As Integer
        SetSpdCellLock = -255
        Dim intCol As Integer
        Dim intToCol As Integer
        Try
            PO_ErrMsg = ""
            ' Everything from column 1 to the last column is first made editable. Column 0
            ' (HenkoFlg) is left as it is.
            SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)

            intCol = 1
            intToCol = 3
            ' The second call must come after the first because it overrides columns 1 to 3
            ' (HinCd, HinRm, HinNm2) as read-only and skipped. As a result SetEditor returns no
            ' editor for them.
            SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intToCol, genmCellState.UnEditable_Skip)

            SetSpdCellLock = 0
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Sets the F5 to F11 button states for the given mode and records it in m_mode.
    ''' KakuteiChangeed touches only F5, so the other buttons keep the states Kakutei gave them.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '←コメント(F5)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '←コメント(F6)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '←コメント(F7)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '←コメント(F8)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '←コメント(F9)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '←コメント(F10)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '←コメント(F11)
                Case MyMode.Init
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '←保存(F5)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '←キャンセル(F6)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse) '←コメント(F7)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '←コメント(F8)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '←コメント(F9)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '←コメント(F10)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '←コメント(F11)

                    Me.ActiveControl = txtHinCdFrom

                ' After a search: F6 (cancel) and F10 are usable, while F7 and F5 are not until a
                ' cell changes.
                Case MyMode.Kakutei
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '←保存(F5)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse) '←キャンセル(F6)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '←コメント(F7)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '←コメント(F8)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '←コメント(F9)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '←コメント(F10)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '←コメント(F11)
                ' CellUpdateFromEditor calls this for every changed cell, so calling it repeatedly
                ' simply re-enables F5.
                Case MyMode.KakuteiChangeed
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse) '←保存(F5)
                Case Else
                    ' An unknown value produces a message, but m_mode is still assigned below.
                    strMsg = "入力パラメータが不正です。PI_Mode = " & CStr(PI_Mode)
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "一覧のイベント"

    ''' <summary>
    ''' The button and the F1 key both route to FncShowItiran.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As System.Object, e As System.EventArgs) Handles btnHyoji.Click
        FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SubF8Syori()
    End Sub

    ''' <summary>
    ''' Column and row size changes move the cell, so the editor overlay is realigned to it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As System.Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As System.Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' On keyboard or tab entry into the grid, focus is forwarded to the visible, enabled editor.
    ''' On a mouse press the forwarding is skipped so that EnterCell can place the editor on the
    ''' clicked cell instead.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As System.Object, e As System.EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible = True And m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' Every cell entry goes through ShowEditor, which moves m_curRow and m_curCol and picks the
    ''' editor for the new column.
    ''' </summary>
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor's text through HideEditor before EnterCell shows the next
    ''' cell's editor.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(sender As System.Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves only non-frozen columns, so the editor is realigned only when its
    ''' column is at or beyond FrozenColumnCount.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor Is Nothing = False Then
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Consumed by spdMaster_Enter, which runs after the mouse press when the grid gains focus by a
    ''' click.
    ''' </summary>
    Private Sub spdMaster_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' The vertical counterpart of spdMaster_LeftChange: only rows below the frozen rows move with
    ''' scrolling.
    ''' </summary>
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor Is Nothing = False Then
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Activates cell (PI_Row, PI_Col), picks its editor through SetEditor, loads the cell value
    ''' into it and lays it over the cell. Focus always ends on the editor, or on the grid when
    ''' there is none.
    ''' </summary>
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)

        Dim strMsg As String = ""


        Try


            ' Out-of-range targets are ignored. For example, with RowCount 0 after a cleared or
            ' empty search, ShowEditor(0, 1) returns at once.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or
               PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            '現在地記憶
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If

            ' Cleared before SetEditor so that a column without an editor leaves Nothing, not the
            ' previous cell's editor.
            m_curEditor = Nothing

            ' SetActiveCell raises the grid's cell events. ShowActiveCell then scrolls the least
            ' distance needed to bring the cell into view.
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '現在のカラムに紐付くエディタを決定
            Call SetEditor()

            ' Columns with no editor, or locked columns such as HinCd, leave the grid itself
            ' focused.
            If m_curEditor Is Nothing Then
                '紐付くエディタがない場合
                Exit Sub
            Else
                'エディタに値をセット
                If TypeOf (m_curEditor) Is GcComboBox Then
                ElseIf TypeOf (m_curEditor) Is GcNumber Then
                    ' CDec of an empty cell's Value (Nothing) gives 0, so a blank numeric cell
                    ' opens as 0.
                    CType(m_curEditor, GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                ElseIf TypeOf (m_curEditor) Is GcDateTime Then
                    ' The cell shows the date with slashes; the editor receives only the digits.
                    CType(m_curEditor, GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
                Else
                    m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If

            'スプレッド上のカーソルの位置と大きさをエディタに移す
            Dim cellR As Rectangle
            ' The editor sits 2 pixels inside the cell on every side. A cell at Left 50, Top 30
            ' that is 100 by 20 gives an editor at 52, 32 that is 96 by 16.
            cellR = GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            With cellR
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4

                m_curEditor.BringToFront()

                'エディタを表示しフォーカスセット
                m_curEditor.Show()
            End With
            ' Focus is set here and again in Finally, so even the early-exit paths leave focus on
            ' the editor or the grid.
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit, including the range check, so the grid keeps focus when no
            ' editor is shown.
            If m_curEditor Is Nothing = False Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Realigns the editor with the current cell after scrolling or resizing, hiding it when the
    ''' cell has scrolled out of view, or creating it through ShowEditor when none exists.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim cellR As Rectangle
        cellR = GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        With cellR
            ' A rectangle at or before the grid's left or top edge means the cell is not in view.
            ' Hiding also commits the edit through HideEditor.
            If .Left <= 0 Or .Top <= 0 Then
                '固定行・列より上or左にスクロールされて見えなくなった場合、エディタも隠す
                HideEditor()
                Exit Sub
            End If

            ' Reached, for example, after scrolling back a cell whose editor was hidden by the
            ' branch above.
            If m_curEditor Is Nothing Then
                'エディタがない場合
                ShowEditor(m_curRow, m_curCol)
                Exit Sub
            Else
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4
            End If
        End With
    End Sub

    ''' <summary>
    ''' Chooses the editor for m_curColumn: txtItiranDate for StKaznYmd and txtItiranNum,
    ''' reconfigured for each column's digits and limits, for the numeric columns. Locked cells and
    ''' all other columns get Nothing.
    ''' </summary>
    Private Sub SetEditor()
        ' The editability set by SetSpdCellLock is checked first, so the read-only columns 1 to 3
        ' never get an editor.
        If GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curCol
            Case enmCol.StKaznYmd
                m_curEditor = txtItiranDate
                Exit Sub
            ' The three stock-level columns take their decimal places from the same
            ' FK01.gunyTANA_SUR_KBN switch that decides their display style after a search.
            Case enmCol.SaiteiZai, enmCol.TekiseiZai, enmCol.SaidaiZai
                If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                    With txtItiranNum
                        .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                        .orgMaxValue = 9999999
                        .orgMinValue = -9999999
                    End With
                Else
                    With txtItiranNum
                        .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                        .orgMaxValue = 9999999
                        .orgMinValue = -9999999
                    End With
                End If
                m_curEditor = txtItiranNum
            ' StKaznSur and StKaznJur each use their own fixed decimal setting, matching the
            ' stySur and styJur styles on columns 8 and 9.
            Case enmCol.StKaznSur
                With txtItiranNum
                    .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                    .orgMaxValue = 9999999
                    .orgMinValue = -9999999
                End With
                m_curEditor = txtItiranNum
            Case enmCol.StKaznJur
                With txtItiranNum
                    .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                    .orgMaxValue = 9999999
                    .orgMinValue = -9999999
                End With
                m_curEditor = txtItiranNum
            ' The amount column takes 11 digits with no decimals and limits of ±99999999999,
            ' matching styNum.
            Case enmCol.StKaznKinNuki
                With txtItiranNum
                    .SetInputFields(11, 0, "")
                    .orgMaxValue = 99999999999D
                    .orgMinValue = -99999999999D
                End With
                m_curEditor = txtItiranNum
            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Commits the editor's text to its cell, hides the editor and returns focus to the grid. Does
    ''' nothing when no editor is shown, so repeated calls are harmless.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strMsg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' The commit must come before Hide and before m_curEditor is cleared, because
            ' CellUpdateFromEditor reads both the editor and m_curRow and m_curCol.
            CellUpdateFromEditor()

            ' Focus is moved off the editor before it is hidden.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus Then Me.ActiveControl = spdMaster
            ' After this, ResizeEditor and spdMaster_Enter see no editor until ShowEditor runs
            ' again.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Copies the editor's trimmed text into the current cell when it differs from the cell, then
    ''' marks the row as changed. Only a real difference sets HenkoFlg, so revisiting a cell without
    ''' typing does not flag it for saving.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim strMsg As String = ""
        Dim blnChanged As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Focus is passed through the hidden txtDummy and back, so the editor goes through a
            ' leave/enter cycle before its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                If TypeOf (m_curEditor) Is GcNumber Then
                    ' Thousands separators are removed before comparing. A cell showing "1,234"
                    ' against an editor holding "1234" counts as unchanged.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf (m_curEditor) Is GcDateTime Then
                    ' Slashes are removed from the cell text to match the editor's digits-only
                    ' text; a changed value is written back through Com06_DayFmt.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If
                ' HenkoFlg "1" is what KousinSoukoHin selects rows by. The row header colour shows
                ' the user which rows are pending, and the mode change makes F5 usable.
                If blnChanged Then
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    Call SubChangeMode(MyMode.KakuteiChangeed)
                End If
            End With
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "コマンドボタンEnterでメッセージ表示"
    ''' <summary>
    ''' Puts a short help text in lblSetumei for the command or search button that gained focus;
    ''' names without a specific text clear the label.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter,
         btnF11.Enter, btnF12.Enter,
         btnHyoji.Enter, btnSoukoTouroku.Enter

        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力します"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

#Region "一覧上のコントロールイベント"
    ''' <summary>
    ''' Both grid editors send their key presses to the same navigation as the grid, so arrows,
    ''' Enter, Home and End move between cells while editing.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranDate.KeyDown, txtItiranNum.KeyDownArrow
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Tab from a control whose name starts with "txtItiran" or "cboItiran" (both grid editors)
    ''' jumps to the control after spdMaster in tab order, leaving the grid instead of moving within
    ''' the floating editor.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Moves the editor between cells for unmodified Enter, arrow, Home and End keys and returns
    ''' whether the key was consumed. Left, Right, Home and End move only when the caret is at the
    ''' matching edge of the text with nothing selected.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strMsg As String = ""
        Dim targetRow As Integer
        Dim targetCol As Integer
        Try
            ' With a drop-down open, every key is left to the drop-down.
            If GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode
                ' SubSearchNextCell chooses the next cell after the current one and returns it
                ' through targetRow and targetCol.
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        HideEditor()
                        SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, targetRow, targetCol)
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the first or last row, Up or Down is not handled and the key is left
                        ' to the control.
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow - 1
                        targetCol = m_curCol
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow + 1
                        targetCol = m_curCol
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Left leaves the editor only with the caret at position 0 and no
                        ' selection, so inside a value it still moves the caret.
                        If m_curCol = 0 Then Exit Try
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow
                        targetCol = m_curCol
                        ' The scan skips hidden columns. In Jur mode StKaznSur (8) is hidden, so
                        ' Left from StKaznJur (9) lands on StKaznYmd (7). If nothing visible lies
                        ' to the left, the row and column stay the same.
                        For I As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(I).Visible Then
                                targetCol = I
                                Exit For
                            End If
                        Next
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                ' Right leaves the editor only with the caret after the last
                                ' character and no selection.
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow
                        targetCol = m_curCol
                        ' The mirror of the left scan. When StKaznJur (9) is hidden, Right from
                        ' StKaznSur (8) lands on StKaznKinNuki (10); the hidden Cnter (11) is
                        ' never chosen because nothing visible follows it.
                        For I As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(I).Visible Then
                                targetCol = I
                                Exit For
                            End If
                        Next
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then Exit Try
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow
                        ' Home targets column 1 (HinCd), which is locked, so ShowEditor shows no
                        ' editor and focus stays on the grid at that cell.
                        targetCol = 1
                        ShowEditor(targetRow, targetCol)
                    End If
                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> (.Text.Length) Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If
                        e.Handled = True
                        HideEditor()
                        targetRow = m_curRow
                        ' End targets the last visible, editable column, StKaznKinNuki, not the
                        ' hidden Cnter.
                        targetCol = enmCol.StKaznKinNuki
                        ShowEditor(targetRow, targetCol)
                    End If
            End Select
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' e.Handled is returned even after an error, which is reported in Finally.
        Return e.Handled
    End Function

#End Region

#Region "一覧を表示するFunction"

    ''' <summary>
    ''' Checks the filters and starts the background search. Returns 0 once the worker has started,
    ''' or -255 when it stopped earlier. The form stays disabled until
    ''' bgWorkerHyoji_RunWorkerCompleted re-enables it.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim strMsg As String = ""
        FncShowItiran = -255
        Try
            ' Unsaved edits, indicated by a usable F5, need confirmation. No, the default button,
            ' keeps the grid and puts the editor back on the active cell.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "倉庫別商品登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Function
                End If
            End If

            ' The codes are compared as strings, so From "9" with To "10" is rejected as out of
            ' order. An empty bound on either side skips the check.
            If txtHinCdFrom.Text <> "" And txtHinCdTo.Text <> "" Then
                If txtHinCdFrom.Text > txtHinCdTo.Text Then
                    MessageBox.Show("商品の範囲指定が不正です", "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.ActiveControl = txtHinCdTo
                    Exit Function
                End If
            End If
            ' The warehouse code is required; an empty product range is still allowed.
            If txtSoukoCd.Text = "" Then
                MessageBox.Show("倉庫を指定してください", "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtSoukoCd
                Exit Function
            End If
            ' Any open editor is committed before the rows are cleared, because HideEditor writes
            ' into the current cell.
            HideEditor()
            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' Rows are cleared before the worker starts so that ShowEditor and the navigation find
            ' no cells while the load runs.
            spdMaster.ActiveSheet.RowCount = 0
            ' Captured on the UI thread so that the worker and any later save use this value
            ' rather than the live text box.
            m_soukoCd = txtSoukoCd.Text
            bgWorkerHyoji.RunWorkerAsync(New String() {txtHinCdFrom.Text, txtHinCdTo.Text})

            FncShowItiran = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
            ' Undoes the disable and wait cursor here because RunWorkerCompleted will not run when
            ' the worker was never started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Runs off the UI thread. It fills m_zanData through GetSoukoHin for the given From and To
    ''' codes and the captured warehouse code, reporting 0 in e.Result, or -255 when the call fails
    ''' or throws.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strMsg As String = ""
        Try
            e.Result = -255
            Dim strRange() As String = CType(e.Argument, String())
            ' e.Argument is the two-element array built in FncShowItiran: index 0 is From and
            ' index 1 is To.
            If m_clsHin.GetSoukoHin(strRange(0), strRange(1), m_soukoCd, m_zanData, strMsg) < 0 Then
                Exit Try
            End If
            e.Result = 0
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Back on the UI thread: fills the grid from m_zanData, applies styles and locks, scrolls to
    ''' the top and opens the editor on row 0. On failure it switches to InitErr. Finally always
    ''' re-enables the form.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMsg As String = ""
        Dim objSheet As SheetView
        Try
            ' Any negative result counts as failure and is passed to FK01_FncToTopGamenEx together
            ' with the form handle.
            If CInt(e.Result) < 0 Then
                Call SubChangeMode(MyMode.InitErr)
                FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
                Exit Try
            End If

            With spdMaster
                objSheet = .ActiveSheet
                objSheet.RowCount = m_zanData.Count
                If objSheet.RowCount <> 0 Then
                    ' Columns 1 to 11 get the text style first, and later calls override parts of
                    ' it: 4 to 6 the mode-dependent quantity style, 8 stySur, 9 styJur and 10
                    ' styNum. Column 7 (date) and 11 stay as text.
                    objSheet.Cells(0, 1, objSheet.RowCount - 1, objSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        objSheet.Cells(0, 4, objSheet.RowCount - 1, 6).StyleName = C_STYLENAME_JUR
                    Else
                        objSheet.Cells(0, 4, objSheet.RowCount - 1, 6).StyleName = C_STYLENAME_SUR
                    End If
                    objSheet.Cells(0, 8, objSheet.RowCount - 1, 8).StyleName = C_STYLENAME_SUR
                    objSheet.Cells(0, 9, objSheet.RowCount - 1, 9).StyleName = C_STYLENAME_JUR
                    objSheet.Cells(0, 10, objSheet.RowCount - 1, 10).StyleName = C_STYLENAME_INTEGER

                    For I As Integer = 0 To m_zanData.Count - 1
                        ' Codes and names are trimmed; numeric fields go into Value so that the
                        ' numeric styles format them.
                        objSheet.Cells(I, enmCol.HinCd).Text = Trim(m_zanData(I).HIN_CD)
                        objSheet.Cells(I, enmCol.HinRm).Text = Trim(m_zanData(I).HIN_RM)
                        objSheet.Cells(I, enmCol.HinNm2).Text = Trim(m_zanData(I).HIN_NM2)
                        objSheet.Cells(I, enmCol.SaiteiZai).Value = m_zanData(I).SAITEI_ZAI
                        objSheet.Cells(I, enmCol.TekiseiZai).Value = m_zanData(I).TEKISEI_ZAI
                        objSheet.Cells(I, enmCol.SaidaiZai).Value = m_zanData(I).SAIDAI_ZAI
                        ' The stored date is reformatted by Com06_DayFmt for display; the save
                        ' strips the slashes again.
                        objSheet.Cells(I, enmCol.StKaznYmd).Text = Com06_DayFmt(Trim(m_zanData(I).ST_KAZN_YMD))
                        objSheet.Cells(I, enmCol.StKaznSur).Value = m_zanData(I).ST_KAZN_SUR
                        objSheet.Cells(I, enmCol.StKaznJur).Value = m_zanData(I).ST_KAZN_JUR
                        objSheet.Cells(I, enmCol.StKaznKinNuki).Value = m_zanData(I).ST_KAZN_KIN_NUKI
                        objSheet.Cells(I, enmCol.Cnter).Value = m_zanData(I).CNTER
                    Next

                    ' On failure the message in strMsg is shown by Finally, and the mode stays
                    ' unchanged because the Kakutei switch below is skipped.
                    If SetSpdCellLock(0, objSheet.RowCount - 1, strMsg) < 0 Then
                        Exit Sub
                    End If
                End If
            End With


            '合計行にセット
            With spdMaster.ActiveSheet
                ' Activating column 4 with Top/Left alignment scrolls the grid to its top-left
                ' before row 0, column 1 is made active in view.
                .SetActiveCell(0, 4)
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                .SetActiveCell(0, 1)
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End With

            ' Editing starts at SaiteiZai, the first editable column; with no rows, ShowEditor
            ' returns at once.
            ShowEditor(0, enmCol.SaiteiZai)

            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


#Region "一覧　処理ボタンの処理"
    ''' <summary>
    ''' Saves the edits: commits the open editor, disables the form, runs FncErrCheck and starts
    ''' bgWorkerKousin. The form stays disabled until that worker's completion handler runs.
    ''' </summary>
    Protected Overrides Sub SubF5Syori() '←コメント(F5)
        Dim strMsg As String = ""
        Dim OKFlg As Boolean = False
        Try
            ' HideEditor commits the cell being edited, so the last typed value is included in the
            ' save.
            HideEditor()
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' A negative check result ends here, and Finally re-enables the form because OKFlg is
            ' still False.
            If FncErrCheck() < 0 Then Exit Sub

            ' Set just before the worker starts so that Finally leaves the form disabled for
            ' bgWorkerKousin_RunWorkerCompleted to re-enable.
            OKFlg = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If OKFlg = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Discards the grid and returns to Init mode. When F5 is usable it asks first, with Yes as the
    ''' default button unlike the other prompts, and No restores the editor.
    ''' </summary>
    Protected Overrides Sub SubF6Syori() '←コメント(F6)
        Dim strMsg As String = ""
        Try
            HideEditor()

            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？", "倉庫別商品登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                    If m_curRow < 0 Then
                        ShowEditor(0, enmCol.HinCd)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If

            '入力クリア
            spdMaster.ActiveSheet.RowCount = 0
            '合計行にセット
            With spdMaster.ActiveSheet
                ' The rows were cleared just above, so the following ShowEditor call finds no
                ' cells and leaves focus on the grid.
                .SetActiveCell(0, 4)
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                .SetActiveCell(0, 1)
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End With
            ShowEditor(0, enmCol.HinCd)
            lblSetumei.Text = ""
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRM_M53_003 modally and marks F7 as InUse until the dialog closes; Finally returns F7
    ''' to CanUse even after an error.
    ''' </summary>
    Protected Overrides Sub SubF7Syori() '←コメント(F7)

        Dim strMsg As String = ""

        Try
            Dim objFORM As New FRM_M53_003
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.InUse) '←レイアウト(F7)
            objFORM.ShowDialog(Me)
            objFORM.Dispose()
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.CanUse) '←コメント(F7)
        End Try
    End Sub

    Protected Overrides Sub SubF8Syori() ' ←コメント(F8)
    End Sub

    Protected Overrides Sub SubF9Syori() ' ←コメント(F9)

    End Sub

    ''' <summary>
    ''' Opens FRM_M53_002 modally with the current product range and warehouse code copied into its
    ''' boxes, each followed by CdCheck. F10 is marked InUse while it is open.
    ''' </summary>
    Protected Overrides Sub SubF10Syori() '←コメント(F10)
        Dim strMsg As String = ""
        Try
            Dim objFORM As New FRM_M53_002
            objFORM.txtHinCdFrom.Text = txtHinCdFrom.Text
            objFORM.txtHinCdFrom.CdCheck()
            objFORM.txtHinCdTo.Text = txtHinCdTo.Text
            objFORM.txtHinCdTo.CdCheck()
            objFORM.txtSoukoCd.Text = txtSoukoCd.Text
            objFORM.txtSoukoCd.CdCheck()

            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse) '←レイアウト(F10)
            objFORM.ShowDialog(Me)
            objFORM.Dispose()
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse) '←コメント(F10)
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori() ' ←コメント(F11)

    End Sub

    ''' <summary>
    ''' Validation step for the save. It returns 0 or -255. When Row and Col name a cell, Finally
    ''' re-enables the form, opens the editor on that cell and shows the message there.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        Dim Row As Integer = -1
        Dim Col As Integer = -1
        FncErrCheck = -255
        Try

            FncErrCheck = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            ' Both indexes stay -1 unless a cell is set, so this branch runs only for a located
            ' error.
            If Row <> -1 And Col <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(Row, Col)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Cleared so that the general message below does not show the same text a
                    ' second time.
                    strMsg = ""
                End If
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Collects every grid row flagged in HenkoFlg into records carrying m_soukoCd and passes them
    ''' to SoukoHinWriteList. Returns 0 on success or -255 after showing the error; it runs on the
    ''' save worker.
    ''' </summary>
    Private Function KousinSoukoHin() As Integer
        Dim strMsg As String = ""
        Dim I As Integer
        Dim objData As New List(Of CLS_M52_Hin.gtypSoukoHin)
        Dim objDateWk As CLS_M52_Hin.gtypSoukoHin = New CLS_M52_Hin.gtypSoukoHin
        KousinSoukoHin = -255
        Try
            With spdMaster.ActiveSheet
                For I = 0 To .RowCount - 1
                    ' objDateWk is reset on each pass so that no field from the previous row
                    ' carries over.
                    objDateWk.Initialize()
                    ' CInt of an empty cell's Value gives 0, so only rows whose flag
                    ' CellUpdateFromEditor set to "1" are saved.
                    If CInt(.Cells(I, enmCol.HenkoFlg).Value) = 1 Then
                        objDateWk.SOUKO_CD = m_soukoCd
                        objDateWk.HIN_CD = .Cells(I, enmCol.HinCd).Text
                        ' CDec of an empty cell gives 0, so a cleared numeric cell is saved as 0.
                        ' The hidden quantity column is saved with its loaded value.
                        objDateWk.SAITEI_ZAI = CDec(.Cells(I, enmCol.SaiteiZai).Value)
                        objDateWk.TEKISEI_ZAI = CDec(.Cells(I, enmCol.TekiseiZai).Value)
                        objDateWk.SAIDAI_ZAI = CDec(.Cells(I, enmCol.SaidaiZai).Value)
                        ' The slashes added for display are removed before storing the date.
                        objDateWk.ST_KAZN_YMD = Replace(.Cells(I, enmCol.StKaznYmd).Text, "/", "")
                        objDateWk.ST_KAZN_SUR = CDec(.Cells(I, enmCol.StKaznSur).Value)
                        objDateWk.ST_KAZN_JUR = CDec(.Cells(I, enmCol.StKaznJur).Value)
                        objDateWk.ST_KAZN_KIN_NUKI = CDec(.Cells(I, enmCol.StKaznKinNuki).Value)
                        ' Cnter comes from the hidden column loaded from each row's CNTER and is
                        ' passed back with the record.
                        objDateWk.CNTER = CInt(.Cells(I, enmCol.Cnter).Value)
                        objData.Add(objDateWk)
                    End If
                Next
            End With

            ' With no flagged rows the list is empty, and SoukoHinWriteList returns 0 without
            ' opening a transaction.
            If SoukoHinWriteList(objData, strMsg) < 0 Then
                Exit Function
            End If

            KousinSoukoHin = 0
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes every record through FncUpdateSoukoHin inside one transaction on m_clsHin.m_Com01.
    ''' Returns 0 only after Commit; any failure leaves -255 and Finally rolls back, so either all
    ''' rows are written or none.
    ''' </summary>
    Private Function SoukoHinWriteList(ByRef PI_WriteData As List(Of CLS_M52_Hin.gtypSoukoHin),
                                       ByRef PO_ErrMsg As String) As Integer
        Dim blnBeginTran As Boolean
        SoukoHinWriteList = -255
        Try
            PO_ErrMsg = ""

            'データ件数=0
            If PI_WriteData Is Nothing Then SoukoHinWriteList = 0 : Exit Function
            ' A Nothing or empty list counts as success and no transaction is started.
            If PI_WriteData.Count = 0 Then SoukoHinWriteList = 0 : Exit Function

            If m_clsHin.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnBeginTran = True

            For I As Integer = 0 To PI_WriteData.Count - 1
                Dim objRec As CLS_M52_Hin.gtypSoukoHin = PI_WriteData(I)
                ' Exit Function still runs Finally. The result is still -255 with the transaction
                ' open, so it is rolled back, and PO_ErrMsg keeps the text from FncUpdateSoukoHin.
                If m_clsHin.FncUpdateSoukoHin(objRec, False, PO_ErrMsg, True, True) <> 0 Then Exit Function
            Next

            ' blnBeginTran is cleared right after Commit, so a later exception cannot trigger a
            ' rollback of committed work.
            m_clsHin.m_Com01.Commit()
            blnBeginTran = False

            SoukoHinWriteList = 0
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod().Name
        Finally
            ' Rollback needs both a failed result and an open transaction; a failure before
            ' BeginTrans succeeded leaves nothing to undo.
            If SoukoHinWriteList <> 0 And blnBeginTran Then
                m_clsHin.m_Com01.RollBack()
                blnBeginTran = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs KousinSoukoHin off the UI thread and passes its 0 or -255 to the completion handler
    ''' through e.Result.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strMsg As String = ""
        Try
            e.Result = -255
            Dim kekka As Integer = -255
            kekka = KousinSoukoHin()
            e.Result = kekka
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' On -255 it calls FK01_FncToTopGamenEx. Otherwise it clears the grid and returns to Init, so
    ''' saved rows are seen again only after a new search. Finally always re-enables the form.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strMsg As String = ""
        Try
            ' KousinSoukoHin returns only 0 or -255, so this test covers every failure.
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
            Else
                spdMaster.ActiveSheet.RowCount = 0
                '合計行にセット
                With spdMaster.ActiveSheet
                    .SetActiveCell(0, 4)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    .SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
                ShowEditor(0, 1)
                lblSetumei.Text = ""
                SubChangeMode(MyMode.Init)
            End If
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' An empty To takes the From code after From is validated, so entering one code searches for
    ''' just that product by default.
    ''' </summary>
    Private Sub txtHinCdFrom_Validated(sender As Object, e As System.EventArgs) Handles txtHinCdFrom.Validated
        If txtHinCdTo.Text = "" Then
            txtHinCdTo.Text = txtHinCdFrom.Text
            txtHinCdTo.CdCheck()
        End If
    End Sub

    ''' <summary>
    ''' Enter with a code moves on to the next control; with an empty box it calls ShowSansyo as if
    ''' F4 had been pressed.
    ''' </summary>
    Private Sub txtSoukoCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSoukoCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtSoukoCd.Text <> "" Then
                Me.SelectNextControl(txtSoukoCd, True, True, True, True)
            Else
                txtSoukoCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens FRM_FK19 modally; any exception is shown with the form's usual message box.
    ''' </summary>
    Private Sub btnSoukoTouroku_Click(sender As System.Object, e As System.EventArgs) Handles btnSoukoTouroku.Click
        Dim strMsg As String = ""
        Try
            Dim objFORM As New FRM_FK19
            objFORM.ShowDialog(Me)
            objFORM.Dispose()
        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                    objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
