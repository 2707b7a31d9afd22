' Runs an entry form, titled 直送先登録 in its messages, that switches between a list grid and a
' single-record panel. The constructor reads permissions, defines the grid, fixes input lengths
' and fills the combos. The Load handler restores window size, position and the last-shown panel
' from the program's ini file, and FormClosing writes the same keys back. The current panel
' (m_curTaisyo) and grid cell (m_curRow, m_curCol) are shared between handlers, so a cancelled
' close or an F1 press acts on whichever panel is showing. Exceptions in the constructor and Load
' are turned into a message box instead of being thrown on.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Records held by the form; created empty in the constructor and never Nothing after it
    ''' finishes.
    ''' </summary>
    Private m_chokusoData As List(Of CLS_M34_Chokuso.gtypChokuso)
    ''' <summary>
    ''' Panel currently shown. It is saved on close as SyokiGamen and compared against
    ''' enmTaisyo.Itiran on the next Load.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo
    ''' <summary>
    ''' Last grid cell used by the list editor; a negative row means no cell, and FormClosing then
    ''' falls back to row 0, column 2.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False


    '一覧グリッドのインデックス
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer

    Private m_mode As MyMode  '画面モード：レコード画面用 

    'Windows フォーム デザイナーで必要です
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents btnUrl As System.Windows.Forms.Button
    Friend WithEvents btnMail As System.Windows.Forms.Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents radSiyoOff As Ctl_ColorRadio
    Friend WithEvents radSiyoOn As Ctl_ColorRadio
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents cboKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtAdr3 As Ctl_GcColorText
    Friend WithEvents txtAdr4 As Ctl_GcColorText

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Dim lngRet As Integer

        Try

            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""
            m_curEditor = Nothing

            '--権限の取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' Docking is laid out in reverse z-order, so sending the title panel to the back last
            ' makes it claim its edge first, then the footer, and only then do the content panels
            ' take what remains.
            pnlKobetu.SendToBack()
            pnl1.SendToBack()
            pnlSetumei.SendToBack()

            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The list panel and its grid fill whatever space the docked panels leave.
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            '一覧の項目を設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '直送先クラス
            m_clsChokuso = New CLS_M34_Chokuso(FK01.gcnnMain)
            m_chokusoData = New List(Of CLS_M34_Chokuso.gtypChokuso)

            'コンボボックス用の一覧を作成
            MakeSentakuList()

            '検索用コンボボックスを非表示にする
            cboItiranCombo.Visible = False
            cboItiranKeisyoNm.Visible = False

            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False

            txtItiranKm.Visible = False

            ' Length limits for the record panel's inputs.
            With txtNm1
                .MaxLength = 100
            End With
            With txtNm2
                .MaxLength = 100
            End With
            With txtRm
                .MaxLength = 20
            End With
            With txtKm
                .MaxLength = 100
            End With
            With txtKeisyoNm
                .MaxLength = 4
            End With
            With txtPostNo
                .MaxLength = 8
            End With
            With txtAdr1
                .MaxLength = 100
            End With
            With txtAdr2
                .MaxLength = 100
            End With
            With txtAdr3
                .MaxLength = 100
            End With
            With txtAdr4
                .MaxLength = 100
            End With
            With txtTelno
                .MaxLength = 20
            End With
            With txtFaxno
                .MaxLength = 20
            End With
            With txtMail
                .MaxLength = 50
            End With
            With txtUrl
                .MaxLength = 50
            End With
            With txtBikou
                .MaxLength = 40
            End With
            ' The list's code search box copies length, IME mode and format from the record code
            ' field, so both accept the same input.
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            ' The transport-code fields stay usable only when the M35 permission check reports
            ' lngRet > 0; otherwise the title, input and name label are hidden and m_CanUseUnsou
            ' stays False.
            m_CanUseUnsou = False
            FK01.FK01_GetKengen("M35", "9999", lngRet, strMsg)
            If lngRet > 0 Then
                m_CanUseUnsou = True
            Else
                lblUnsouTitle.Visible = False
                txtUnsouCd.Visible = False
                lblUnsouRm.Visible = False
            End If

            'コンボボックス
            FK04_SetCombo_Jigyou(True, strMsg, cboItiranJigyou, cboJigyou)
            FK04_SetCombo_Keisyo(True, strMsg, cboItiranKeisyoNm, cboKeisyoNm)

            '初期事業所がログイン事業所のとき
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(cboItiranJigyou, gstrInpJigyou, True, 0, 0)
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the constructor itself, so the message names this
            ' class and method.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells whoever shows the form that setup failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M34_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strMsg As String = ""
        Dim strBuf As String = ""

        Try

            ' A negative result ends Load without further setup and without a message unless
            ' strMsg was filled.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            ' Registers shortcuts for the named search inputs and the code field.
            SetShortcuts(Me, GcShortcut1, {"txtItiranCd", "txtItiranKm", "txtItiranMstCd", "txtItiranStr", "cboItiranCombo", "cboItiranKeisyoNm", "txtCd"}, True)

            '-----------------------------------------------------
            '画面状態の表示
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then

                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If

                End If
            End If


            '初期画面
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strBuf) = 0 And strBuf <> "" Then
                ' FormClosing writes the panel as integer text, and CStr of an enum value also
                ' gives its number, so the two match. A missing key or any other value opens the
                ' record panel with an empty argument.
                If strBuf = CStr(enmTaisyo.Itiran) Then

                    ' A negative result from the list panel stops Load at this point.
                    If ShowItiranPanel() < 0 Then
                        Exit Sub
                    End If

                Else
                    ShowKobetuPanel("")
                End If
            Else
                ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M34_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Confirmation is asked only while btnF5 is enabled. Answering No cancels the close and
        ' returns focus: on the list, the editor reopens at the last cell (or row 0, column 2 if
        ' there is none); on the record panel, focus goes to txtNm1.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "直送先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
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
        End If

        ' Reached only when the close goes ahead, so the log entry and saved settings reflect a
        ' real exit.
        FK01_WriteOpeLog("終了", "")

        'カレント画面を保存
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(CInt(m_curTaisyo)))

        '画面状態（位置など）を保存
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    Private Sub FRM_M34_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a dropdown is open or the form is disabled, so F1 cannot start a
        ' search in those states.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            ' F1 runs the same handler as the display button, but only on the list panel; Handled
            ' stops further processing of the key.
            Case Keys.F1
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    btnHyoji_Click(Nothing, Nothing)
                End If

        End Select

    End Sub

End Class
