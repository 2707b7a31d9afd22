' Drives a dialog where the user picks a CSV output format, overwrites it or saves it under a new
' name, for invoices (Seiqsyo) or, for every other target, delivery slips. The constructor records
' the target and restores window geometry from the program's ini file. Load validates the source
' data, fills m_fmtList through the target-specific calls and GetFmt_User, copies the names into
' cboFormat in the same order and reselects the name remembered in the ini file. m_fmtList and the
' cboFormat items stay aligned by index, so each save handler updates both. FormClosing writes the
' geometry and the selected name back for the next construction.
Option Strict On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds formats in the same order as the cboFormat items, because the combo's SelectedIndex is
    ''' used directly as an index into this list when a format is overwritten.
    ''' </summary>
    Private m_fmtList As New List(Of csvFormat)

    Private m_itemOption As New List(Of csvItem)

    Private m_dtM23_KAISYU As DataTable = New DataTable
    '社内用　依頼元データ

    Public Sub New(PI_type As genmFK31_target)

        'The Me.InitializeComponent call is required by the Windows Form Designer.
        InitializeComponent()

        Dim wkMessage As String = ""

        Dim w_parm As String = ""

        ' Any exception here, for example a non-numeric ini value reaching CInt, becomes a message
        ' and marks the dialog Abort, which makes the Load handler skip its work and close the
        ' form.
        Try

            Me.m_fmtList.Clear()

            ' Load and FormClosing branch on this value: Seiqsyo selects invoice handling and ini
            ' keys, and any other value is handled as a delivery slip.
            Me.m_targetData = PI_type

            '''' 出力ウィンドウサイズ設定の復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", w_parm) = 0 And w_parm <> "" Then
                ' FormClosing saves WindowState as the enum's integer text, so Maximized is stored
                ' as "2", and CStr of the enum gives the same "2" for this comparison.
                If w_parm = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf w_parm = CStr(FormWindowState.Minimized) Then
                Else
                    ' Reached only for a saved Normal state, because a saved Minimized state falls
                    ' into the empty branch above and leaves state and size at their defaults.
                    ' Each key is applied only when its read returns 0 with non-empty text, so a
                    ' missing key leaves that dimension unchanged.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", w_parm) = 0 And w_parm <> "" Then
                        '前回サイズで復元
                        Me.Width = CInt(w_parm)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", w_parm) = 0 And w_parm <> "" Then
                        '前回サイズで復元
                        Me.Height = CInt(w_parm)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", w_parm) = 0 And w_parm <> "" Then
                        Me.Top = CInt(w_parm)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", w_parm) = 0 And w_parm <> "" Then
                        Me.Left = CInt(w_parm)
                    End If
                End If
            End If

            ' SetSpdDefine shows its own message and its return code is not checked here, so a
            ' spreadsheet setup failure does not abort the dialog.
            SetSpdDefine()

        Catch ex As Exception
            ' Frame 0 of a stack trace built here is the method running this Catch, so the message
            ' carries the exception text plus this class and method name.
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            If wkMessage <> "" Then
                Me.DialogResult = DialogResult.Abort
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            Else
            End If
        End Try
    End Sub

    Private Sub CsvExportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wkMessage As String = ""
        Dim wkSelectIDx As Integer = -1
        Try

            ' The constructor set Abort when it failed, and the Finally below then closes the
            ' form.
            If Me.DialogResult = DialogResult.Abort Then
                Exit Sub
            End If

            'キーイベント
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Validation failures are reported through wkMessage: Exit Sub still runs the Finally
            ' block, which shows the text and closes the form.
            If Me.SourceTable.Rows.Count = 0 Then
                wkMessage = "指定されたデータが０件です"
                Exit Sub
            End If

            '処理種別によって分岐
            If Me.m_targetData = genmFK31_target.Seiqsyo Then
                ' An invoice export needs a closing date, while delivery slips skip this check.
                If Me.m_FK31_SimeYmd = "" Then
                    wkMessage = "請求締日が指定されていません"
                    Exit Sub
                End If
            End If

            Select Case Me.m_targetData
                Case genmFK31_target.Seiqsyo
                    Me.Text = "請求書　CSV出力設定"

                    '出力項目リスト
                    If Seiqsyo_SetOptionList(wkMessage) < 0 Then
                        Exit Sub
                    End If

                    'デフォルトフォーマットの取得
                    If GetFmt_Default_Seiqsyo(wkMessage) < 0 Then
                        Exit Sub
                    End If

                Case Else
                    Me.Text = "納品書　CSV出力設定"

                    '出力項目リスト
                    If Nouhin_SetOptionList(wkMessage) < 0 Then
                        Exit Sub
                    End If

                    'デフォルトフォーマットの取得
                    If GetFmt_Default_Nouhin(wkMessage) < 0 Then
                        Exit Sub
                    End If
            End Select

            ''ユーザーフォーマットの取得
            If GetFmt_User(wkMessage) < 0 Then
                Exit Sub
            End If

            ' The remembered format is looked up by name rather than by index, so it still matches
            ' after user formats are added or removed.
            Dim W_selectFmt As String = ""

            If Me.m_targetData = genmFK31_target.Seiqsyo Then

                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "formatText_Seiqsyo", W_selectFmt)

            Else
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "formatText_Nouhin", W_selectFmt)

            End If

            Me.cboFormat.Items.Clear()
            ' If several formats share the saved name, the last one wins because the loop keeps
            ' overwriting wkSelectIDx. With no match, index 0 is selected.
            For ii As Integer = 0 To Me.m_fmtList.Count - 1

                Me.cboFormat.Items.Add(Me.m_fmtList(ii).formatNm)
                If W_selectFmt <> "" Then
                    If W_selectFmt = Me.m_fmtList(ii).formatNm Then
                        wkSelectIDx = ii
                    End If
                End If
            Next

            '前回選択を選択
            If wkSelectIDx <> -1 Then
                Me.cboFormat.SelectedIndex = wkSelectIDx
            Else
                Me.cboFormat.SelectedIndex = 0
            End If

            ''フォーカス
            Me.ActiveControl = Me.cboFormat

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            If wkMessage <> "" Then
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            Else
            End If
            If Me.DialogResult = DialogResult.Abort Then
                Me.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Geometry is saved in whatever state the form is in, so after a maximized close Width and
    ''' Height hold the maximized size, which the constructor ignores because it restores size only
    ''' for Normal.
    ''' </summary>
    Private Sub CsvExportForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '''' 出力ウィンドウサイズ設定の保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        '選択種類を取っておく
        If Me.cboFormat.SelectedIndex >= 0 Then
            Select Case Me.m_targetData
                Case genmFK31_target.Seiqsyo
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "formatText_Seiqsyo", Me.cboFormat.SelectedItem.Text)
                Case Else
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "formatText_Nouhin", Me.cboFormat.SelectedItem.Text)
            End Select
        End If

    End Sub

    Private Sub CsvExportForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' F5 and Escape call the button handlers directly with Nothing arguments, so those
        ' handlers must not rely on sender or e.
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)

            Case Keys.Escape
                e.Handled = True
                btnCancle_Click(Nothing, Nothing)

        End Select

    End Sub


    Private Sub btnCancle_Click(sender As Object, e As EventArgs) Handles btnCancle.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   説明        : スプレッドのセル定義
    '   引数        : なし
    '   戻り値      : 0:正常 other:異常
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim wkMessage As String = ""

        ' -255 stays as the result when an exception interrupts the setup, and 0 is set only after
        ' every spreadsheet setting has been applied.
        Dim wkRtn As Integer = -255

        Try

            ItemSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ItemSpread.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(ItemSpread)
            SpdComm.ChangeInputmap(ItemSpread)

            With spd1_Sheet1

                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            End With

            wkRtn = 0

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            If wkMessage <> "" Then
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn

    End Function

    Private Sub cboFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFormat.SelectedIndexChanged
        Dim wkMessage As String = ""

        Try

            '選択が外れる時がある・・
            If Me.cboFormat.SelectedIndex = -1 Then
                ' A lost selection is forced back to the first format so that the button states
                ' and ShowData below always work on a concrete entry.
                Me.cboFormat.SelectedIndex = 0
            End If
            '定義のフォーマット・ボタンの有効無効処理
            If Me.cboFormat.SelectedIndex = 0 Then

                ' Index 0 is treated as a fixed format: it cannot be overwritten or deleted, only
                ' saved under a new name.
                Me.btnHozonUwagaki.Enabled = False
                Me.btnHozonDelete.Enabled = False

            Else

                Me.btnHozonUwagaki.Enabled = True
                Me.btnHozonDelete.Enabled = True

            End If


            '選択状態に応じて
            ' →フォーマットを取得し、内容を選択チェックリストに反映
            ShowData(wkMessage)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            If wkMessage <> "" Then
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            End If
        End Try
    End Sub


    Private Sub btnHozonUwagaki_Click(sender As Object, e As EventArgs) Handles btnHozonUwagaki.Click


        Dim wkMessage As String = ""

        Try
            ' The form stays disabled during the save and is re-enabled in Finally, including on
            ' the early exits.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim w_setFmt As New csvFormat
            w_setFmt.Initialize()

            'フォーマットとして画面にセット
            If SetFormat_fromGamen(Me.cboFormat.SelectedItem.Text, w_setFmt, wkMessage) < 0 Then
                Exit Sub
            End If

            'DBへの書き込み
            Dim PI_del As Boolean = False
            ' The list entry is replaced only after the database write succeeds, so a failed write
            ' leaves m_fmtList holding the previous format for this index.
            If Update_C15_UNYO(w_setFmt, PI_del, wkMessage) < 0 Then
                Exit Sub
            End If

            'コントロールに設定済み
            Me.m_fmtList.Item(Me.cboFormat.SelectedIndex) = w_setFmt


        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wkMessage <> "" Then
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnHozonNamae_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click
        Dim wkMessage As String = ""

        Try
            Dim wkFmtNm As String = InputBox("出力形式名を入力してください" & vbCrLf & "（全角18文字まで。半角36文字まで）", "出力形式名の指定", Me.cboFormat.Text)
            ' InputBox also returns an empty string on Cancel, so cancelling ends the handler
            ' without saving.
            If wkFmtNm = "" Then
                Exit Sub
            End If
            ' The name is cut to the 36 half-width limit given in the prompt before the duplicate
            ' checks, so those checks compare the name that will be stored.
            wkFmtNm = Com06.Com06_StrCut(wkFmtNm, 36, "L", False)

            'チェック
            For ii As Integer = 0 To Me.cboFormat.Items.Count - 1
                ' This first check covers the names already in the combo. The database check below
                ' catches names saved elsewhere since this form loaded.
                If wkFmtNm = Me.cboFormat.Items.Item(ii).Text Then
                    MessageBox.Show("同じ出力形式名が既に登録されています", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next

            '別に登録されてないか？DB上をチェック
            Dim ds As New DataSet
            If Read_C15_UNYO(wkFmtNm, ds, wkMessage) < 0 Then
                Exit Sub
            End If
            ' A row in the first table filled by Read_C15_UNYO means the name is already taken.
            If ds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("他端末で同じ出力形式名が既に登録されています", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Disabling comes after the prompts, so the message boxes above run with the form
            ' enabled. Finally re-enables it on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim w_setFmt As New csvFormat
            w_setFmt.Initialize()

            'フォーマットとして画面にセット
            If SetFormat_fromGamen(wkFmtNm, w_setFmt, wkMessage) < 0 Then
                Exit Sub
            End If

            'DBへの書き込み
            Dim PI_del As Boolean = False
            If Update_C15_UNYO(w_setFmt, PI_del, wkMessage) < 0 Then
                Exit Sub
            End If

            ' The combo and the list are both appended before the selection moves to the new
            ' entry, so their indexes are aligned when the selection handler runs for it.
            Me.cboFormat.Items.Add(wkFmtNm)
            Me.m_fmtList.Add(w_setFmt)

            Me.cboFormat.SelectedIndex = Me.cboFormat.Items.Count - 1

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            wkMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wkMessage <> "" Then
                MessageBox.Show(wkMessage, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


End Class
