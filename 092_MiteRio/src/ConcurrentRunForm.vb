''' <summary>
''' Lets the user pick a base program and check which other programs are barred from running at the
''' same time as it, then saves that choice. On load the form registers its handle through FK01,
''' restores its saved window geometry from an INI file through Com05, and fills the base-program
''' list from ConcurrentRunData. Selecting a base program loads its checked list, and any later
''' check change enables F5, which writes the checked IDs back and disables F5 again. F10 opens
''' ProgramListForm, and closing the form saves its geometry. Each handler collects an error into
''' strMsg and shows it once in its Finally block.
''' </summary>
Public Class ConcurrentRunForm

    ' モード
    Private Enum MyMode
        InitErr = 0
    End Enum

    ''' <summary>
    ''' Holds the mode last passed to SubChangeMode; it is assigned even when that call rejected the
    ''' value as unknown.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' If setup fails, a warning is shown and DialogResult is set to Abort, so the caller can tell
    ''' that construction failed.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim pRs(7) As String
        Dim strMsg As String = ""
        Dim sglTime As Single

        Try
            Me.Text = Me.lblFrmTitle.Text
            '' サイズ＆位置の初期化
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnlSentaku.Dock = DockStyle.Top
            pnlKijun.Dock = DockStyle.Left

            lstKijunPg.Items.Clear()
            ListView1.Items.Clear()

        Catch ex As Exception
            ' Frame 0 is the method that is running, so the message names this class and method
            ' after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            ' strMsg is non-empty only when the Catch block ran, so the warning appears only on
            ' failure.
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub ConcurrentRunForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim wkStr As String = ""

        Try
            '' アクティブPG情報更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Try
            End If
            '' ウィンドウ状態
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                If wkStr = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> FormWindowState.Minimized Then
                    '' 画面幅
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        ' A non-numeric value makes CType throw, and the Catch block then skips
                        ' the list fill.
                        Me.Width = CType(wkStr, Integer)
                    End If
                    '' 画面高さ
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CType(wkStr, Integer)
                    End If
                    '' 画面上端位置
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CType(wkStr, Integer)
                    End If
                    '' 画面左端位置
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CType(wkStr, Integer)
                    End If
                End If
            End If
            '一覧更新
            FncShowItiran()

            'F10一覧出力は常に利用可能とする
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The Handles clause, not the method name, binds this method to this form's closing. When the
    ''' form is maximized or minimized, the saved size is ignored on the next load.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    ''' <summary>
    ''' Applies the screen state for the given mode; only InitErr is handled, and any other value
    ''' produces a warning.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '' 初期化エラー
                    pnl1.Visible = False
                    '' ファンクションボタン使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strMsg = "入力パラメータが不正です。"
                    strMsg = strMsg + vbCrLf + "PI_Mode = " + CStr(PI_Mode) + "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills lstKijunPg with entries in the form "PG_NM(PG_ID)", which F5 and the selection handler
    ''' split at the last "(". Returns 0 on success and -255 on any failure, and on failure it
    ''' switches to InitErr.
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim strMsg As String = ""
        Dim DsData As DataSet = Nothing
        Dim FncRtn As Integer = -255

        Try
            '' ３．一覧表示
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim intLoopCnt As Integer = 0

            Me.lblSentakuPG.Text = ""

            DsData = New DataSet
            If ConcurrentRunData.Read_C12_PROGRAM(DsData, strMsg) < 0 Then
                Exit Try
            End If

            Me.lstKijunPg.Items.Clear()
            For intLoopCnt = 0 To DsData.Tables(0).Rows.Count - 1
                Me.lstKijunPg.Items.Add(CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_NM")) + "(" + CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_ID")) + ")")

            Next intLoopCnt

            DsData.Dispose()
            DsData = Nothing

            ' Selecting index 0 raises SelectedIndexChanged, which loads the checked list for the
            ' first program. If the list is empty, this throws, and the Catch block then leads to
            ' InitErr.
            Me.lstKijunPg.SelectedIndex = 0

            FncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            ' DsData is set to Nothing after a normal dispose, so this second dispose only happens
            ' when the method left early.
            If Not DsData Is Nothing Then
                Try
                    DsData.Dispose()
                Catch ex As Exception
                End Try
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.InitErr)

            End If
        End Try

        Return FncRtn
    End Function

    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim prgID As String

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            prgID = CStr(Me.lstKijunPg.SelectedItem)

            ' This keeps the text after the last "(" and removes every ")". For "Daily
            ' Report(P01)" it yields "P01".
            prgID = prgID.Substring(prgID.LastIndexOf("(") + 1)
            prgID = prgID.Replace(")", "")

            Dim KinsiPrgId() As String
            ' This gives Count+1 elements, and the loop fills indices 1 to Count, leaving index 0
            ' as Nothing. With two checked items, the IDs sit at indices 1 and 2; with none
            ' checked, the array holds one Nothing element.
            ReDim KinsiPrgId(ListView1.CheckedItems.Count)

            For idx As Integer = 0 To (ListView1.CheckedItems.Count - 1)
                ' ReDim Preserve to idx+1 keeps the same size, so the values already stored are
                ' not lost.
                ReDim Preserve KinsiPrgId(idx + 1)
                KinsiPrgId(idx + 1) = ListView1.CheckedItems(idx).Text

                KinsiPrgId(idx + 1) = KinsiPrgId(idx + 1).Substring(KinsiPrgId(idx + 1).LastIndexOf("(") + 1)
                KinsiPrgId(idx + 1) = KinsiPrgId(idx + 1).Replace(")", "")
            Next

            ' Exit Sub still runs Finally, so the data-layer message is shown and the form
            ' re-enabled; F5 stays enabled so the save can be retried.
            If ConcurrentRunData.Update_C13_KINSI_PG(prgID, KinsiPrgId, strMsg) < 0 Then
                Exit Sub
            End If

            ' F5 stays disabled until another check change in ListView1 re-enables it.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

            Me.ActiveControl = lstKijunPg

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim FRM As ProgramListForm
        Dim intRtn As Integer

        Try
            FRM = New ProgramListForm
            ' F10 is marked InUse while the dialog is open and set back to CanUse in Finally, even
            ' if the dialog throws.
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            intRtn = FRM.ShowDialog(Me)

            FRM.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Each change raises ItemChecked, which enables F5 and recolors the item.
    ''' </summary>
    Private Sub btnAllCheck_Click(sender As Object, e As EventArgs) Handles btnAllCheck.Click
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = True
        Next i
    End Sub

    Private Sub btnAllClear_Click(sender As Object, e As EventArgs) Handles btnAllClear.Click
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next i
    End Sub

    Private Sub lstKijunPg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstKijunPg.SelectedIndexChanged
        Dim strMsg As String = ""
        Dim DsData As DataSet = Nothing
        Dim strPgId As String

        Try
            '' 抽出 [読込みデータ]
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The text before the ID is the whole selected entry, so the label reads, for example,
            ' "Daily Report(P01)" followed by the instruction.
            Me.lblSentakuPG.Text = CStr(Me.lstKijunPg.SelectedItem) + "と同時稼動禁止するプログラムを選択してください"

            strPgId = CStr(Me.lstKijunPg.SelectedItem)

            strPgId = strPgId.Substring(strPgId.LastIndexOf("(") + 1)
            strPgId = strPgId.Replace(")", "")

            DsData = New DataSet
            If ConcurrentRunData.Read_C13_KINSI_PG(strPgId, DsData, strMsg) < 0 Then
                'エラーデータがある場合
                Exit Try
            End If

            ' The list is cleared and one item is added per row, so Items(intLoopCnt) below is the
            ' item just added.
            ListView1.Items.Clear()
            For intLoopCnt As Integer = 0 To DsData.Tables(0).Rows.Count - 1
                ' A KINSI_FL of 1 marks the program as barred, so it is checked and yellow; any
                ' other value leaves it unchecked.
                If CInt(DsData.Tables(0).Rows(intLoopCnt)("KINSI_FL")) = 1 Then
                    ListView1.Items.Add(CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_NM")) + "(" + CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_ID")) + ")")
                    ' Setting Checked raises ItemChecked, which enables F5; that is why F5 is
                    ' disabled again after the loop, so a freshly loaded list starts as unchanged.
                    ListView1.Items(intLoopCnt).Checked = True
                    ListView1.Items(intLoopCnt).BackColor = Color.Yellow
                Else
                    ListView1.Items.Add(CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_NM")) + "(" + CStr(DsData.Tables(0).Rows(intLoopCnt)("PG_ID")) + ")")
                    ListView1.Items(intLoopCnt).Checked = False

                End If

            Next intLoopCnt

            DsData.Dispose()
            DsData = Nothing
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                    + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                    + sf.GetMethod.Name
        Finally
            If Not DsData Is Nothing Then
                Try
                    DsData.Dispose()
                Catch ex As Exception
                End Try
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "同時稼動制御", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any check change enables F5 and colors the item to match the load rule: checked items are
    ''' yellow and unchecked items are white.
    ''' </summary>
    Private Sub ListView1_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListView1.ItemChecked
        If btnF5.Enabled = False Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If

        If e.Item.Checked = True Then
            e.Item.BackColor = Color.Yellow
        Else
            e.Item.BackColor = Color.White
        End If
    End Sub

End Class
