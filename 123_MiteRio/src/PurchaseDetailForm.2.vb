' A purchase-detail report form: the constructor restores window state, size, position and the
' preview flag from this form's section of the program INI file. It then sets up a substitute
' spread, reads two entry permissions and builds the matching executable paths, and fills the list
' of report-condition names. After that it applies the previously used condition and presets a
' current-month date range. Load registers the running program, sets shortcuts and switches to
' Init mode. FormClosing disposes the data set and writes the same INI keys back, together with
' the selected condition name.
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''リンク呼び出しモード


    Private m_cellList As New List(Of CellDefinitions.CellDef)
    ''' <summary>
    ''' Declared with upper bound 4, so the array holds five elements, indexes 0 to 4.
    ''' </summary>
    Private _subtotalGroups(4) As KeiStruct

    Private m_prtJoken As New System.Text.StringBuilder
    ''' <summary>
    ''' This array, m_curKey and m_keyNm all have four slots, so one index addresses the same slot
    ''' in each.
    ''' </summary>
    Private m_preKey() As String = {"", "", "", ""}
    Private m_curKey() As String = {"", "", "", ""}
    ''' <summary>
    ''' Only the first slot starts with a value, FK01.gstrKaiRyk; the other three are empty.
    ''' </summary>
    Private m_keyNm() As String = {FK01.gstrKaiRyk, "", "", ""}

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim Temp As String = ""

        Try
            '見出し設定
            Me.Text = Me.lblFrmTitle.Text

            Me.pnl1.Visible = False
            Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            ' Each setting is applied only when IniGet returns 0 and yields a non-empty string.
            ' The stored state is compared against the enum value converted with CStr.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Temp) = 0 And Temp <> "") Then
                ' Size and position are restored only for a saved state that is neither maximized
                ' nor minimized, so a form saved minimized reopens at its designer size.
                If Temp = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf Temp <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    ' Each key is applied on its own, so a missing key keeps the designer value. A
                    ' non-numeric value makes CType throw, which the Catch below turns into an
                    ' abort message.
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Temp) = 0 And Temp <> "") Then Me.Width = CType(Temp, Integer)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Temp) = 0 And Temp <> "") Then Me.Height = CType(Temp, Integer)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Temp) = 0 And Temp <> "") Then Me.Top = CType(Temp, Integer)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Temp) = 0 And Temp <> "") Then Me.Left = CType(Temp, Integer)
                End If
            End If

            ' Preview is switched off only by an explicit "0"; a missing key or any other value
            ' leaves it checked.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", Temp) = 0 And Temp = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            MDL_LS03_Main.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            ''明細のスプレッドは使用しないので変わりのスプレッド定義をしておく
            If SetSpdDefine() <> 0 Then Exit Sub

            '仕入削除権限取得
            If (FK01.FK01_GetKengen(C_SIRINP_PGID, FK01.gstrInpMan, _purchaseEntryPermission, strErrMsg) <> 0) Then Exit Sub
            ' These lines run only after the permission read above returned 0.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)

            If (FK01.FK01_GetKengen(C_KEIINP_PGID, FK01.gstrInpMan, _importCostEntryPermission, strErrMsg) <> 0) Then Exit Sub
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_KEIINP_EXENAME, m_exePath_KeiInp)

            Dim strJokenNm As String

            'ソート用コンボボックス初期化
            CellDefinitions.SetSortCombo(cboKey1, cboKey2, cboKey3)
            '事業所コンボ設定
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, _businessCombo2)

            ' Index 0 is passed to ReadZenkaiNm below, so the order of these entries matters.
            With MDL_LS03_Main.m_defaultJoken
                .Clear()
                .Add("仕入先別仕入明細表(２行形式)")
                .Add("商品別仕入明細表　(２行形式)")
                .Add("担当者別仕入明細表(２行形式)")
                .Add("仕入先別仕入明細表(１行形式)")
                .Add("商品別仕入明細表　(１行形式)")
                .Add("担当者別仕入明細表(１行形式)")
                .Add("仕入合計表")
                .Add("仕入合計表(消費税集計)")
            End With

            strJokenNm = ""
            ' Only a negative result aborts here. JokenSelectChanged then applies whatever name
            ' was returned.
            If FK12_Joken.ReadZenkaiNm(strJokenNm, MDL_LS03_Main.m_defaultJoken(0), strErrMsg) < 0 Then Exit Sub
            Call JokenSelectChanged(strJokenNm)

            ' The From date is the current year and month with day "01". The To date passes day
            ' "99" through Com06_99toDD.
            txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtDenYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            ' Each code is assigned and then checked with CdCheck; the product range is set To
            ' before From.
            txtSirskCd.Text = MDL_LS03_Main.m_Joken.SirskCd
            txtSirskCd.CdCheck()
            txtHinCdTo.Text = MDL_LS03_Main.m_Joken.HinCdTo
            txtHinCdTo.CdCheck()
            txtHinCdFr.Text = MDL_LS03_Main.m_Joken.HinCdFr
            txtHinCdFr.CdCheck()

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names the form type and
            ' its constructor.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' Finally also runs after an Exit Sub inside the Try, so a message left by a failed
            ' call is still shown, and the form is marked Abort.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LS03_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""

        Try
            ' A negative result leaves the method; any message it set is shown in Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any error, the form is switched to InitErr mode instead of Init.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strErrMsg As String = ""

        Try
            ' Disposal errors are ignored so that the settings below are still saved.
            If Not _dataSet Is Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
        Catch ex As Exception
        End Try

        ' The selected condition name is stored as ZenkaiJokenNm under program ID LS03 for the
        ' current input user.
        Call FK01.FK01_WriteUnyoInfo("LS03", FK01.gstrInpMan, "ZenkaiJokenNm", cboJoken.SelectedItem.Text, strErrMsg, True, True, "", "", "", "")
        Call FK01.FK01_WriteOpeLog("終了", "")

        ' Column widths are saved only while the spread is visible.
        If Me.spdMain.Visible Then SaveColumnWidth()

        ' These keys are written unconditionally, so the last size and position are saved even
        ' when the window is maximized.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' Writing "1" or "0" matches the constructor, which turns preview off only for "0".
        If chkPreview.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
    End Sub

    Private Sub FRM_LS03_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 is ignored while a custom control's dropdown is open or the form is disabled.
        ' Otherwise it runs the search handler with Nothing for both arguments.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case System.Windows.Forms.Keys.F1
                        e.Handled = True
                        Call btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub
End Class
