' Maintains warehouse master records in a form that switches between a list panel built on a
' spread grid and a panel for entering one record. The constructor stores view, add, edit and
' delete permissions in MDL_M50_Main, lays out the panels, defines the grid, creates the shared
' CLS_M50_Souko on the main connection and fills the combos. Load restores window geometry and the
' starting panel from the program's INI file, and FormClosing writes the same keys back, so the
' key names in both methods must match. In either method, a failure is shown in a message box from
' Finally.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

#Region "宣言"

    'Style名称
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"      'チェックボックス
    Private Const C_STYLENAME_TEXT As String = "styText"          '文字列
    Private Const C_STYLENAME_YMD As String = "styYmd"            '日付
    Private Const C_STYLENAME_INTEGER As String = "styNum"        '数値

    'リストフォーマットファイル名
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"

    'ワークファイル名
    Private Const C_WK_TXTFILE_NM As String = "\wk_倉庫登録.txt"
    'Workファイル名
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_倉庫登録Exp.txt"

    'マクロ名
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Starts as an empty list, created in the constructor after the grid definition succeeds.
    ''' </summary>
    Private m_soukoData As List(Of CLS_M50_Souko.gtypSouko)
    Private m_curTaisyo As enmTaisyo     'どっちの選択画面について処理をしているか？
    ''' <summary>
    ''' A negative value means no row is current; FormClosing then places the editor at row 0,
    ''' column 2.
    ''' </summary>
    Private m_curRow As Integer          '一覧でカレントの行
    Private m_curCol As Integer          '一覧でカレントの列

    ''' <summary>
    ''' Cleared in the constructor, so no list-cell editor is active when the form opens.
    ''' </summary>
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer

    'このフォームのモード
    Private m_mode As MyMode
    'リスト出力用項目配列
    Private m_List As New List(Of MstDef.gtypMstListKoumoku)

#End Region

    Private components As System.ComponentModel.IContainer

    Friend WithEvents DisplayButton As System.Windows.Forms.Button
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents cboSoukoKbn As Ctl_GcColorCombo
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents ActiveRadio As Ctl_ColorRadio
    Friend WithEvents radSiyoOff As Ctl_ColorRadio
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtMail As Ctl_GcColorText

    Public Sub New()
        InitializeComponent()

        ' Serves as the error flag: Finally shows a message, and sets DialogResult to Abort, only
        ' when this is non-empty.
        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False
            pnlKobetu.Visible = False

            ' The results go into module-level fields, so other code can read the permissions
            ' without querying again.
            MDL_M50_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_M50_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M50_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M50_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' WinForms lays out docked controls starting from the back of the z-order. Sending
            ' these panels back lets them claim their space before pnlItiran, docked Fill, takes
            ' what remains.
            pnlKobetu.SendToBack()
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' A nonzero result ends construction here, before the data class, the list and the
            ' combos are created.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' Shared through MDL_M50_Main, so code outside this form uses the same data-access
            ' object on FK01.gcnnMain.
            MDL_M50_Main.m_clsSouko = New CLS_M50_Souko(FK01.gcnnMain)
            m_soukoData = New List(Of CLS_M50_Souko.gtypSouko)

            MakeSentakuList()

            ' The in-grid editors stay hidden until one is positioned over a cell.
            cboItiranCombo.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranKm.Visible = False

            txtNm1.MaxLength = 30
            txtRm.MaxLength = 10
            KanaNameInput.MaxLength = 30
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 40
            txtAdr2.MaxLength = 40
            txtTelno.MaxLength = 15
            txtFaxno.MaxLength = 15
            txtMail.MaxLength = 50

            ' strErrMsg is passed in here; if it is non-empty when the Try block ends, Finally
            ' reports it and aborts the form.
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboItiranJigyou, BusinessCombo)
            SetComboItem(MDL_M50_Main.m_listSoukoKbn, cboSoukoKbn)

            ' The search-code box copies its limits from txtCd, so a code typed in the list
            ' follows the same length, IME and format rules as in entry.
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            ' Only under the login-business setting is the list's business combo preselected to
            ' the user's business.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(CObj(cboItiranJigyou), FK01.gstrInpJigyou, True, 0, 0)
            End If

        Catch ex As Exception
            ' Frame 0 is the running method, so the message names this class and its constructor.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString() & vbCrLf & frame.GetMethod().Name
            ' Leaving from Catch still runs Finally, which shows the message built above.
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_M50_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        Dim strVal As String = ""
        Try
            ' A negative result stops loading; any text placed in strErrMsg is then shown by
            ' Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranKm", "txtItiranMstCd", "txtItiranStr", "cboItiranCombo", "txtCd"}, True)

            ' A saved Maximized state restores only the state. A saved Minimized state restores
            ' nothing, so the form never reopens minimized. Any other state restores each saved
            ' size and position key that is present. A non-numeric value makes CInt throw, which
            ' Catch reports.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strVal) = 0 And strVal <> "" Then
                If strVal = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strVal <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal) = 0 And strVal <> "" Then
                        Me.Width = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal) = 0 And strVal <> "" Then
                        Me.Height = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal) = 0 And strVal <> "" Then
                        Me.Top = CInt(strVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal) = 0 And strVal <> "" Then
                        Me.Left = CInt(strVal)
                    End If
                End If
            End If

            ' The value comes from CStr(m_curTaisyo) saved at close. Only "0" opens the list
            ' panel; a missing or other value opens the entry panel with an empty code.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strVal) = 0 And strVal <> "" AndAlso strVal = CStr(0) Then
                If ShowItiranPanel() < 0 Then
                    Exit Sub
                End If
            Else
                ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString() & vbCrLf & frame.GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M50_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Confirmation is asked only while btnF5 is enabled. Answering No cancels the close and
        ' returns focus: in the list, to the current cell, or to (0, 2) when no row is current; in
        ' the entry panel, to txtNm1.
        If btnF5.Enabled AndAlso MessageBox.Show("終了してよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            e.Cancel = True
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If m_curRow < 0 Then
                        ShowEditor(0, 2)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                Case enmTaisyo.Individual
                    Me.ActiveControl = txtNm1
            End Select
            Exit Sub
        End If

        ' This runs only when closing goes ahead, so a cancelled close logs and saves nothing.
        FK01.FK01_WriteOpeLog("終了", "")

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        ' The size and position are saved even when the form is maximized. Load ignores them in
        ' that case because it checks WindowState first.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    Private Sub FRM_M50_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom control's drop-down is open or the form is disabled, for
        ' example during background work.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.F1
                    ' F1 acts only when the list panel is current. Handled stops the key from
                    ' reaching other handlers, and the display handler is called without a sender
                    ' or event arguments.
                    If m_curTaisyo = 0 Then
                        e.Handled = True
                        btnHyoji_Click(Nothing, Nothing)
                    End If
            End Select
        End If
    End Sub

End Class
