' Sets up and runs a data-entry form whose body is a spread grid, backed by a ProductionSlipStore
' on the main connection. The constructor builds spread styles, reads permissions and creates the
' store. Load then restores the saved window and column layout from the program's ini file, fills
' the pick lists, fetches numbering, and picks the starting mode from the call parameters and
' permissions; any failure leaves the form in InitErr mode. FormClosing asks before discarding
' detail input and writes the layout back to the same ini keys that Load reads. Shared control
' handlers route the drop-down button and the full-width space to each code box's KeyDown handler,
' and turn edits into an enabled update button.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Design
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.MaskEdit
Imports System.ComponentModel

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' When True, FormClosing writes every spread column width to the ini key "spdWidth", which
    ''' Load reads back.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True

    ''' <summary>
    ''' Both start at -1, which is below any valid row or column index.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False

    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Handle of the calling window, taken from gstrAddParam(1) in a quick-edit launch; a nonzero
    ''' value makes FormClosing bring that window back to the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    Private m_sZaikoSurFormat As String = ""

    ''' <summary>
    ''' Filled from gstrInpJigyou in Load only when the initial-office setting is LoginJigyou;
    ''' otherwise it stays empty.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""

    ''' <summary>
    ''' Height that hdCtl_GotFocus restores to HeaderGroup when the group has been collapsed to
    ''' zero.
    ''' </summary>
    Private m_grpHdHeight As Integer = 0


#Region "非同期処理（非同期にしたい部分は書き換えが必要）"


    ''' <summary>
    ''' Raises AfterBgwKick with this form as the sender; it is public so callers outside the form
    ''' can trigger it.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub


#End Region


#Region "フォーム処理"


    ''' <summary>
    ''' Any failure puts text in strErrMsg. An Exit Sub inside the Try still runs Finally, which
    ''' shows that text and sets the dialog result to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            SetNrmCtlProperty()
            If SpdMakeNamedStyle(strErrMsg) <> 0 Then
                Exit Sub
            End If
            If SetSpdInfo(strErrMsg) <> 0 Then
                Exit Sub
            End If
            With m_Kengen
                ' Each permission is read with the argument -1; Load later picks the starting mode
                ' from these four flags.
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With
            _productionRecord = New ProductionSlipStore(FK01.gcnnMain)
            titleMenu.Visible = True
            SetMyTitleMenu()
        Catch exCatch As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the
            ' constructor, not the place that threw.
            strErrMsg = exCatch.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = MsgBoxResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the setup steps in a fixed order and stops at the first failure. bLoadOK is set only
    ''' after the last step, so Finally switches to InitErr mode for every failure path, including
    ''' the Exit Sub ones, because Finally still runs.
    ''' </summary>
    Private Sub FRM_D61_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim rtn As Integer
        Dim strErrMsg As String = ""
        Dim strTmp As String = ""
        Dim bLoadOK As Boolean = False
        Try
            rtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If rtn < 0 Then
                Exit Try
            End If
            rtn = SetShortcutsAll(strErrMsg)
            If rtn <> 0 Then
                Exit Try
            End If
            ' The stored value is a comma list of widths. Example: "80,120," on a three-column
            ' sheet sets column 0 to 80 and column 1 to 120. The trailing empty item is not
            ' numeric, so column 2 keeps its design width.
            rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", strTmp)
            If rtn = 0 Then
                Dim s() As String
                s = strTmp.Split(",")
                For i As Integer = 0 To Spread.ActiveSheet.ColumnCount - 1
                    If i <= s.Count - 1 AndAlso IsNumeric(s(i)) Then
                        Spread.ActiveSheet.Columns(i).Width = CInt(s(i))
                    End If
                Next
            End If
            rtn = FK07.FK07_SetDenkuLst("A", m_DenkuPrdAll, Nothing, strErrMsg, 1, "", False)
            If rtn <> 0 Then
                ' Only the return value 15 gets this fixed system-error text; other nonzero
                ' returns keep the message set by the call.
                If rtn = 15 Then
                    strErrMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If
            rtn = FK07.FK07_SetHinsyuLst("A", m_Hinsyu, cboEditor_Hinsyu, strErrMsg, "", True)
            ' These list loaders count only negative returns as failures, so positive returns
            ' carry on, unlike the nonzero checks used elsewhere.
            If rtn < 0 Then
                Exit Sub
            End If
            _orderName.Initialize()
            rtn = FK07.FK07_SetTaniLst(m_Tani, cboEditor_Tani, strErrMsg, "", True)
            If rtn < 0 Then
                Exit Sub
            End If
            rtn = FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strErrMsg, "", True)
            If rtn < 0 Then
                Exit Sub
            End If
            FK04.FK04_SetCombo_Tani(True, strErrMsg, cboTaniNm)
            With m_KjnDate
                .Initialize()
                ' Server time, not the local clock, becomes both the start-up date and the default
                ' slip date.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With
            m_PreVal.Initialize()
            m_GamenKyoka.Initialize()
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If
            With m_Saiban
                ' Fills the numbering fields of m_Saiban for the start-up date; it must run after
                ' m_KjnDate is set.
                rtn = FK01.FK01_GetSaiban(False, "A",
                                                m_KjnDate.StartUpSysYmd,
                                                .SAIBANHOU,
                                                .DATA_NO,
                                                .DEN_NO,
                                                strErrMsg,
                                                .MIN_NO,
                                                .MAX_NO)
                If rtn <> 0 Then
                    Exit Sub
                End If
            End With
            rtn = DispSetting_By_DenpyoKinou(strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If
            rtn = SkipSetting_By_C11_KOUMOKU(strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If
            ' The main grid starts empty before the settings and the spread initialization run.
            spd1_Main.RowCount = 0

            g_Settei.Initialize()
            ReadUnyo_Settei()
            ' The font size is applied only after ReadUnyo_Settei has filled g_Settei.
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            rtn = ShrinkHeaderPanel(strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If

            ' Both groups are hidden before the spread is initialized and a mode is chosen.
            HeaderGroup.Visible = False
            BodyGroup.Visible = False
            rtn = SpdInitialize(strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If
            rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp)
            If rtn = 0 AndAlso IsNumeric(strTmp) Then
                ' Minimized is ignored, so the form never opens minimized. Maximized is restored
                ' as it is. Any other state restores each stored position or size value on its
                ' own, and only when that value is numeric.
                Select Case CInt(strTmp)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp)
                        If rtn = 0 AndAlso IsNumeric(strTmp) Then
                            Me.Left = CInt(strTmp)
                        End If
                        rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp)
                        If rtn = 0 AndAlso IsNumeric(strTmp) Then
                            Me.Top = CInt(strTmp)
                        End If
                        rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp)
                        If rtn = 0 AndAlso IsNumeric(strTmp) Then
                            Me.Width = CInt(strTmp)
                        End If
                        rtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp)
                        If rtn = 0 AndAlso IsNumeric(strTmp) Then
                            Me.Height = CInt(strTmp)
                        End If
                End Select
            End If
            ' Permission levels for two other programs are kept in fields for later checks.
            rtn = FK01.FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, _itemMasterPermissionKind, strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If
            rtn = FK01.FK01_GetKengen(C_JYUDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_JyuDsp, strErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If

            m_Target.Initialize()
            txtDenNo.Text = ""
            OrderNoBox.Text = ""
            lblJLineNo.Text = ""
            txtKanseihinCd.Text = ""
            lblKanseihinNm.Text = ""
            ' A quick-edit launch needs exactly four parameters: a numeric caller handle at 1, the
            ' literal "即時修正" at 2, and a numeric value at 3 that is passed to
            ' SetQuickEditDetailMode. It also needs edit or view permission. Otherwise the first
            ' granted permission picks the mode, in the order add, edit/view, delete.
            If FK01.gstrAddParam.Length = 4 _
                AndAlso IsNumeric(FK01.gstrAddParam(1)) _
                AndAlso FK01.gstrAddParam(2) = "即時修正" _
                AndAlso IsNumeric(FK01.gstrAddParam(3)) _
                AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SetQuickEditDetailMode(CInt(FK01.gstrAddParam(3)), MyMode.EditDetailInput)
            ElseIf m_Kengen.Add Then
                SetAddHeaderMode()
            ElseIf (m_Kengen.Edit Or m_Kengen.Syokai) Then
                SetEditHeaderMode(MyMode.EditKeyInput)
            ElseIf m_Kengen.Delete Then
                SetEditHeaderMode(MyMode.DeleteKeyInput)
            Else
                ' With no permission at all, bLoadOK stays False, so Finally sets InitErr mode and
                ' shows this message.
                strErrMsg = "この画面の操作権限がありません。"
                Exit Try
            End If

            bLoadOK = True

        Catch exCatch As Exception
            strErrMsg = exCatch.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If Not bLoadOK Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Disabling the form shows a wait cursor and starts the progress animation; enabling it
    ''' reverses both.
    ''' </summary>
    Private Sub FRM_D61_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D61_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case m_Mode
            Case MyMode.AddDetailInput, MyMode.EditDetailInput
                ' An enabled btnF5 is taken as the sign that there is input to lose. Any answer
                ' but Yes cancels the close, and the layout is not saved.
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select
        ' Exceptions here are swallowed, so saving the log and layout can never block the close.
        Try
            FK01.FK01_WriteOpeLog("終了", "")
            FK03Prd.EndSansyo()
            FK03JyuMei.EndSansyo()

            ' The state is stored as its integer value, which the Select in Load compares against
            ' FormWindowState.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            If m_saveSpdWidth Then
                Dim sWidth As String = ""
                ' Each width is followed by a comma. Example: widths 80 and 120 give "80,120,".
                For i As Integer = 0 To Spread.ActiveSheet.ColumnCount - 1
                    sWidth &= Spread.ActiveSheet.Columns(i).Width & ","
                Next
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", sWidth)
            End If

            ' Brings the calling screen back to the front when this form was opened through a
            ' quick-edit launch.
            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, "")
            End If
        Catch exCatch As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the control's own drop-down and calls the control's KeyDown handler with a made-up
    ''' F4 key, so the drop button acts like F4. The target is chosen by control name.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening, txtKanseihinCd.DropDownOpening, txtTanCd.DropDownOpening, txtSoukoRm.DropDownOpening, txtLotNo.DropDownOpening, OrderNoHeaderText.DropDownOpening, OrderNoBox.DropDownOpening
        e.Cancel = True
        Dim eKey As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, eKey)
            Case txtKanseihinCd.Name
                txtKanseihinCd_KeyDown(sender, eKey)
            Case OrderNoBox.Name
                txtJyuNo_KeyDown(sender, eKey)
            Case OrderNoHeaderText.Name
                txtJyuNo_Hd_KeyDown(sender, eKey)
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, eKey)
            Case txtSoukoRm.Name
                txtSoukoRm_KeyDown(sender, eKey)
            Case txtLotNo.Name
                txtLotNo_KeyDown(sender, eKey)
        End Select
    End Sub
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) Handles txtDenNo.GotFocus, txtKanseihinCd.GotFocus, txtTanCd.GotFocus, txtDenYmd.GotFocus, txtStartYmd.GotFocus, txtEndYmd.GotFocus, txtSoukoRm.GotFocus, txtSur.GotFocus, txtJur.GotFocus, txtLotNo.GotFocus, txtMemo.GotFocus, txtBikou.GotFocus, cboTaniNm.GotFocus, txtKikaku.GotFocus, txtTanka.GotFocus, txtSellByYmd.GotFocus, OrderNoHeaderText.GotFocus, OrderNoBox.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ' -1, -1 tells ShowSetumei that the focus is not on a spread cell.
        ShowSetumei(CType(sender, Control).Name, -1, -1)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim txtBx As Ctl_GcColorDate = sender
            ' For a date box that holds a value, focus selects the two characters starting at
            ' position 4.
            If Not IsNothing(txtBx.Value) Then
                txtBx.SelectionStart = 4
                txtBx.SelectionLength = 2
            End If
            txtBx = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Shares the GotFocus events with NrmCtl_GotFocus. It re-expands the header group only when
    ''' the group is visible but collapsed to zero height.
    ''' </summary>
    Private Sub hdCtl_GotFocus(sender As Object, e As System.EventArgs) Handles txtDenNo.GotFocus, txtKanseihinCd.GotFocus, txtTanCd.GotFocus, txtDenYmd.GotFocus, txtStartYmd.GotFocus, txtEndYmd.GotFocus, txtSoukoRm.GotFocus, txtSur.GotFocus, txtJur.GotFocus, txtLotNo.GotFocus, OrderNoBox.GotFocus, txtBikou.GotFocus, cboTaniNm.GotFocus, txtKikaku.GotFocus, txtTanka.GotFocus, txtMemo.GotFocus, txtSellByYmd.GotFocus
        If HeaderGroup.Visible = True Then
            If HeaderGroup.Height = 0 Then
                HeaderGroup.Height = m_grpHdHeight
            End If
        End If
    End Sub
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As System.EventArgs) Handles txtDenNo.ModifiedChanged, txtKanseihinCd.ModifiedChanged, txtTanCd.ModifiedChanged, txtDenYmd.ModifiedChanged, txtStartYmd.ModifiedChanged, txtEndYmd.ModifiedChanged, txtSoukoRm.ModifiedChanged, txtSur.ModifiedChanged, txtBikou.ModifiedChanged, txtJur.ModifiedChanged, txtLotNo.ModifiedChanged, txtMemo.ModifiedChanged, cboTaniNm.ModifiedChanged, txtKikaku.ModifiedChanged, txtTanka.ModifiedChanged, txtSellByYmd.ModifiedChanged, OrderNoHeaderText.ModifiedChanged, OrderNoBox.ModifiedChanged
        Dim bModified As Boolean = False
        ' Reads Modified through a cast chosen by the runtime type name. Unlisted types leave
        ' bModified False. Only a True value enables the update button; returning to unmodified
        ' changes nothing here.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModified = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModified = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModified = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModified = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModified = CType(sender, Ctl_GcCdBox).Modified
        End Select
        If bModified Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub
    Private Sub NrmCtl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDenYmd.KeyDown, txtStartYmd.KeyDown, txtEndYmd.KeyDown, txtSur.KeyDown, txtMemo.KeyDown, txtBikou.KeyDown, txtJur.KeyDown, txtKikaku.KeyDown, txtTanka.KeyDown, cboTaniNm.KeyDown, txtSellByYmd.KeyDown
        ' While the control's list is open, keys are left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus forward and Shift+Enter moves it back. In txtMemo, Ctrl+Enter
                ' is left unhandled, so the memo box handles it itself.
                If CType(sender, Control).Name = txtMemo.Name Then
                    If e.Control Then
                    Else
                        e.Handled = True
                        Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
                Else
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If
        End Select
    End Sub
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDenNo.KeyPress, txtKanseihinCd.KeyPress, txtTanCd.KeyPress, txtSoukoRm.KeyPress, txtLotNo.KeyPress, OrderNoHeaderText.KeyPress, OrderNoBox.KeyPress
        ' A full-width space is swallowed and passed to the code box's KeyDown handler as a Space
        ' key, in the same way the drop button is passed as F4.
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim eKey As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtDenNo.Name
                    txtDenNo_KeyDown(sender, eKey)
                Case txtKanseihinCd.Name
                    txtKanseihinCd_KeyDown(sender, eKey)
                Case OrderNoBox.Name
                    txtJyuNo_KeyDown(sender, eKey)
                Case OrderNoHeaderText.Name
                    txtJyuNo_Hd_KeyDown(sender, eKey)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, eKey)
                Case txtSoukoRm.Name
                    txtSoukoRm_KeyDown(sender, eKey)
                Case txtLotNo.Name
                    txtLotNo_KeyDown(sender, eKey)
            End Select
        End If
    End Sub
    Private Sub txtNrmCtl_Validating(sender As Object, e As CancelEventArgs) Handles txtMemo.Validating, txtBikou.Validating, txtKikaku.Validating
        With CType(sender, GcTextBox)
            ' Leading and trailing whitespace is removed when focus leaves these boxes.
            .Text = .Text.Trim()
        End With
    End Sub
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Hinsyu.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If

        ' Backspace and Delete are always swallowed. When the combo is enabled and editable and
        ' not already at index 0, they reset it to index 0 and set Modified, which
        ' NrmCtl_ModifiedChanged-style logic relies on to detect the edit.
        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                e.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    If .Enabled AndAlso Not .ReadOnly Then
                        If .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End If
                End With
        End Select
    End Sub

#End Region


#Region "メニュー"


    ''' <summary>
    ''' Forwards to SendMail.
    ''' </summary>
    Private Sub btnMail_Click(sender As Object, e As EventArgs)
        SendMail()
    End Sub


#End Region


End Class
