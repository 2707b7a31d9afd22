' Implements the production detail report (生産明細表) form's lifecycle. The constructor restores the
' saved window layout and preview flag from the program's ini file, prepares the spread, and loads
' the permission, sort-key, business and report-type choices, ending with default date ranges.
' Load records the active program and enters Init mode. FormClosing writes the same ini keys back
' along with the chosen condition name and an end log entry, so each session reopens as the last
' one closed. Any exception in the constructor or Load is turned into one message box through
' strMsg_System, checked in Finally.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Text
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports MiteRio.Spd
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports MiteRio.XlsxUtil

Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

    '固定項目：定数定義

    '固定項目：変数定義

    ''' <summary>印刷用にマッピングをとってセルに展開する</summary>
    Dim m_cellList As New List(Of ProductionDetailReport.CellDef)


    ''' <summary>合計</summary>
    Dim m_grpKei(4) As KeiStruct

    ''' <summary>
    ''' Four-slot key arrays (indices 0 to 3), all starting empty; slot 0 of m_keyNm starts with
    ''' gstrKaiRyk and the rest are blank.
    ''' </summary>
    Dim m_prtJoken As New StringBuilder
    Dim m_preKey As String() = {"", "", "", ""}
    Dim m_curKey As String() = {"", "", "", ""}
    Dim m_keyNm As String() = {gstrKaiRyk, "", "", ""}
    '---------------------------------------------------------------------------------------------------
    '権限無しの起動はコンストラクタで追い出してしまうタイプ（追い出し元は・・validateだったり・・いろいろ）
    '---------------------------------------------------------------------------------------------------
    Public Sub New()

        '━━━━━━━━━━━━━━━━━━━━━━
        InitializeComponent()
        '━━━━━━━━━━━━━━━━━━━━━━

        Dim strMsg_System As String = ""
        Dim strWindowState As String = ""

        Try

            '━━━━━━━━━━━━━━━━━━━━━━━━━━━━
            '★以前の起動状態(Maximized,Normal,Minimized)を記録より読込、復元
            '━━━━━━━━━━━━━━━━━━━━━━━━━━━━
            Me.Text = lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill
            ' The restore runs only when the read returns 0 and the value is non-empty. The value
            ' is CStr of the enum as saved at closing, so Maximized compares as "2".
            If Com05_IniGet(gstrMyPgIniFullPath, _
                        Me.Name, "WindowState", strWindowState) = 0 And strWindowState <> "" Then

                ' Minimized ("1") is matched but left alone, so the form opens in its designer
                ' state instead of minimized. Size and position are restored only for Normal,
                ' because a maximized form ignores them anyway.
                If strWindowState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWindowState = CStr(FormWindowState.Minimized) Then
                    '強制的に戻す
                Else
                    '前回画面幅より読込、復元
                    If Com05_IniGet(gstrMyPgIniFullPath, _
                                Me.Name, "GamenWidth", strWindowState) = 0 And strWindowState <> "" Then
                        ' Implicit string-to-integer conversion; a non-numeric ini value throws,
                        ' and the Catch turns it into the error message.
                        Me.Width = strWindowState
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, _
                                Me.Name, "GamenHeight", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Height = strWindowState
                    End If

                    '前回画面位置(Top)より読込、復元
                    If Com05_IniGet(gstrMyPgIniFullPath, _
                                Me.Name, "GamenTop", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Top = strWindowState
                    End If
                    '前回画面位置(Left)より読込、復元
                    If Com05_IniGet(gstrMyPgIniFullPath, _
                                Me.Name, "GamenLeft", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Left = strWindowState
                    End If
                End If

            End If
            'プレビューONOFF
            If Com05_IniGet(gstrMyPgIniFullPath, _
                        Me.Name, "Preview", strWindowState) = 0 And strWindowState = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If
            ' For example, ID "A1" and name "List" give "FkHb_ListFmtA1_List.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"
            ' WinForms docks controls from the back of the z-order forward, so after these calls
            ' pnlTitle is laid out first, then pnlFoot, then pnl1.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'スプレッド初期化
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            'プロセスーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーー
            '起動時の権限チェック
            '   権限なしの時点でユーザは解っているので IniFileにメッセージを指定して権限情報は持たない
            '   化学班日報入力の権限のみ確認するので  現在のPGは不要
            '   なしの場合にも起動をいれるためのフラグ

            '化学班日報入力の管理権限を取得
            If FK01_GetKengen(C_PRDINP_PGID, gstrInpMan, m_nKyokaKbn_PrdInp, strMsg_System) <> 0 Then
                Exit Sub
            End If
            '化学班日報入力.exeのパス生成
            Com05_PathBuild(gstrExeDirNm, C_PRDINP_EXENAME, m_exePath_PrdInp)

            'ComboBox設定　並び順１・２・３
            Call SetSortCombo(cboKey1, cboKey2, cboKey3)

            '事業
            FK04_SetCombo_Jigyou(True, strMsg_System, cboJigyou)

            'ーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーーー

            'ComboBO　設定

            '帳票種類
            m_defaultJoken.Clear()
            ' The list must be filled before ReadZenkaiNm, which receives item 0 as the default
            ' name. The six entries are the selectable report types.
            m_defaultJoken.Add("完成品別生産明細表(２行形式)")
            m_defaultJoken.Add("材料別生産明細表(２行形式)")
            m_defaultJoken.Add("完成品別生産明細表(１行形式)")
            m_defaultJoken.Add("材料別生産明細表(１行形式)")
            m_defaultJoken.Add("完成品合計表")
            m_defaultJoken.Add("材料合計表")
            Dim wZenkaiMei As String = ""
            Dim rtn As Long = FK12_Joken.ReadZenkaiNm(wZenkaiMei, m_defaultJoken.Item(0), strMsg_System)
            ' Only a negative return aborts. Any other value continues with whatever name was
            ' read.
            If rtn < 0 Then
                Exit Sub
            End If
            JokenSelectChanged(wZenkaiMei)

            '生産日
            txtDenYmdFr.Text = Now().ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            txtDenYmdTo.Text = Com06_99toDD(Now().ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "99")
            '入庫日
            txtStartYmdFr.Text = ""
            txtStartYmdTo.Text = ""
            '金属分析完了日
            txtEndYmdFr.Text = ""
            txtEndYmdTo.Text = ""

        Catch ex As Exception

            ' A fresh StackTrace's frame 0 is this constructor itself, so the message names this
            ' class and method, not the frame that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg_System = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod().ReflectedType().ToString() & vbCrLf &
                            sf.GetMethod().Name

        Finally
            If strMsg_System <> "" Then
                MessageBox.Show(strMsg_System, "生産明細表",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets a caller that shows the form as a dialog detect failed setup.
                Me.DialogResult =
                            System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_LZ62_001_Load(sender As Object, e As EventArgs) _
                Handles MyBase.Load

        Dim strMsg_System As String = ""

        Try

            '運用情報（アクティブＰＧ）を記録
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg_System) < 0 Then
                Exit Sub
            End If

            'ショートカットキー設定
            SetShortcuts(Me, GcShortcut1)

            '初期状態設定
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg_System = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod().ReflectedType().ToString() & vbCrLf &
                            sf.GetMethod().Name

        Finally
            If strMsg_System <> "" Then
                MessageBox.Show(strMsg_System, "生産明細表",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)

            End If
        End Try
    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     終了.閉じるボタン（Ｘ）押下時処理.                                                       </summary>
    ''' -------------------------------------------------------------------------------
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strMsg_System As String = ""

        Try
            ' Releases the dataset before the ini writes. Errors here are swallowed so closing
            ' always reaches the saving steps below.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
        Catch ex As Exception
        End Try

        '運用情報追記
        FK01_WriteUnyoInfo("LZ62", _
                        gstrInpMan, "ZenkaiJokenNm", cboJoken.SelectedItem.Text, strMsg_System)

        '運用情報（操作ログ）に終了記録
        FK01_WriteOpeLog("終了")

        ' Column widths are saved only while the spread is shown.
        If spdMain.Visible = True Then
            Call SaveColumnWidth()
        End If

        '終了時　アクティブだった画面のMODでの起動状態 MAX NORMAL を記録
        Com05_IniSet(gstrMyPgIniFullPath, _
                        Me.Name, "WindowState", CStr(Me.WindowState))
        '終了時　画面サイズ（幅）を記録
        Com05_IniSet(gstrMyPgIniFullPath, _
                        Me.Name, "GamenWidth", CStr(Me.Width))
        '終了時　画面サイズ（高さ）を記録
        Com05_IniSet(gstrMyPgIniFullPath, _
                        Me.Name, "GamenHeight", CStr(Me.Height))
        '終了時　画面位置（Top）を記録
        Com05_IniSet(gstrMyPgIniFullPath, _
                        Me.Name, "GamenTop", CStr(Me.Top))
        '終了時　画面位置（Left）を記録
        Com05_IniSet(gstrMyPgIniFullPath, _
                        Me.Name, "GamenLeft", CStr(Me.Left))
        'プレビューフラグを記録
        If chkPreview.Checked = True Then
            ' Written as "1"/"0"; the constructor treats only "0" as off.
            Com05_IniSet(gstrMyPgIniFullPath, _
                                    Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, _
                                    Me.Name, "Preview", "0")
        End If

    End Sub

    Private Sub FRM_LZ62_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 runs the same handler as the search button, but only when no drop-down is open and
        ' the form is enabled. Marking it handled stops further processing of the key.
        If Not GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub

End Class
