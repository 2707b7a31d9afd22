' Sets up the form's window and keeps it across runs: the constructor restores the last window
' size and position from the program's INI file, defines the spread sheet, looks up permissions
' and executable paths for four related programs, and clears the search fields. Load registers the
' form as the active program and enters the initial mode. Closing writes the window geometry back
' to the same INI keys. Each method collects errors in a message string and shows it once in its
' Finally block.
Imports GrapeCity.Win.Editors

Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

    ''--------------------------------------------------------------------
    ''共通定数定義(FORM)
    ''--------------------------------------------------------------------

    ''   アクセス権
    ''福岡

    Private m_prtJoken As New System.Text.StringBuilder

    Public Sub New()
        InitializeComponent()

        ' The permission lookups and the Catch block share strErrMsg. Finally shows a dialog and
        ' sets DialogResult to Abort only when strErrMsg ends non-empty, so an early Return that
        ' leaves it empty stops silently.
        Dim strErrMsg As String = ""
        Dim strValue As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill
            lblTreeviewInfo.Visible = False

            ' A result of 0 with a non-empty value counts as a stored setting. A saved Maximized
            ' state skips the size keys. A saved Minimized state restores nothing, so the form
            ' opens at its designer size.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                If strValue = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        Me.Width = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = CInt(strValue)
                    End If
                End If
            End If

            ' For example, a program ID of X01 and a name of Trace give
            ' "FkHb_ListFmtX01_Trace.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            ReadIni()

            ' After these calls pnlTitle is backmost, then pnlFoot, then pnl1. WinForms docks from
            ' the back of the z-order, so the Fill-docked pnl1 gets only the space left after the
            ' other two panels.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            pnlTree.Visible = False

            If SetSpdDefine() <> 0 Then
                Return
            End If

            ' Each permission lookup is followed by building that program's executable path under
            ' the exe directory. A failed lookup returns at once, which leaves the later
            ' permissions, paths and search fields unset.
            If FK01.FK01_GetKengen(C_URI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uri, strErrMsg) <> 0 Then
                Return
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, m_exePath_Uri)

            If FK01.FK01_GetKengen(C_SIR_PGID, FK01.gstrInpMan, m_nKyokaKbn_Sir, strErrMsg) <> 0 Then
                Return
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, m_exePath_Sir)

            If FK01.FK01_GetKengen(C_NSK_PGID, FK01.gstrInpMan, m_nKyokaKbn_Nsk, strErrMsg) <> 0 Then
                Return
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NSK_EXENAME, m_exePath_Nsk)

            If FK01.FK01_GetKengen(C_PRD_PGID, FK01.gstrInpMan, m_nKyokaKbn_Prd, strErrMsg) <> 0 Then
                Return
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_PRD_EXENAME, m_exePath_Prd)

            cboDenpyo.Items.Clear()
            ' The blank first entry, with an empty code, lets the user pick no slip type.
            cboDenpyo.AddList(" ", "")
            cboDenpyo.AddList("売上", "5")
            cboDenpyo.AddList("仕入", "1")
            cboDenpyo.AddList("入出庫", "7")
            cboDenpyo.AddList("生産", "A")

            radTrace_F.Checked = True
            txtHinCd.Text = ""
            lblSoukoNm.Text = ""
            txtSoukoCd.Text = ""
            lblSoukoNm.Text = ""
            lblTitle_Kikan.Text = "仕入日"
            txtKikanFr.Text = ""
            txtKikanTo.Text = ""
            txtLotNo.Text = ""
            lblTitle_Torihiki.Text = "仕入先"
            txtTorihikiCd.Text = ""
            txtTorihikiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            lblTorihikiRm.Text = ""
            Return
        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names this
            ' constructor, not the method that raised the exception.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Return
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LZ15_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            ' A negative result ends Load before the shortcuts and Init mode are set. Finally
            ' switches to InitErr only when an error message came back.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Return
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)
            Return
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Return
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_LZ15_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")

        ' These five keys are the ones the constructor reads on the next start.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        WriteIni()
    End Sub

    Private Sub FRM_LZ15_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while the active custom control's dropdown is open or while the form is
        ' disabled. Each shortcut calls its button handler with Nothing arguments.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)
                Case Keys.F2
                    e.Handled = True
                    btnspdSheetDel_Click(Nothing, Nothing)
            End Select
        End If
    End Sub
End Class
