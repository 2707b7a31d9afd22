''' <summary>
''' 条件名（m_Joken）で抽出する明細表のメイン画面（受注明細表 LU06、見積明細表 LU03、入金明細表 LU02、売上明細表 LU01）
''' に共通の部分：集計(F1) の流れ、詳細設定を開いて戻ったときの処理、条件名の選択画面（FRM_FK12_002）での切替え。
''' 条件の中身（m_Joken）、その読み書きと抽出・表示は各画面が MustOverride と SetJokenSource で渡す。
''' </summary>
Public MustInherit Class JokenListFormBase
    Inherits DetailListFormBase

    ''' <summary>条件名 PI_JokenNm の条件を m_Joken に読む（各画面のモジュールの SetDefaultJoken / SetUserJoken）</summary>
    Public Delegate Function JokenSetter(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

    ''' <summary>条件名のコンボ（cboJoken）</summary>
    Private m_jokenCombo As Ctl_GcColorCombo
    ''' <summary>
    ''' These fields and m_jokenCombo stay Nothing until a derived screen calls SetJokenSource,
    ''' which must happen before JokenSelectChanged or OpenJokenSelect run.
    ''' </summary>
    Private m_defaultJokenList As List(Of String)
    Private m_setDefaultJoken As JokenSetter
    Private m_setUserJoken As JokenSetter

    ''' <summary>処理中画面（各画面のモジュールの m_frmSyori。抽出中のモジュールも使う）</summary>
    Protected MustOverride Property Syori As FRM_COM09_001

    ''' <summary>m_Joken の条件を画面へ</summary>
    Protected MustOverride Sub SetCtrlFromJoken()

    ''' <summary>画面の条件を m_Joken へ</summary>
    Protected MustOverride Sub SetJokenFromCtrl()

    ''' <summary>集計の前に：画面の条件を m_Joken に入れて確かめ、操作ログを書く。誤りがあればそのメッセージを返す</summary>
    Protected MustOverride Function SyukeiJoken() As String

    ''' <summary>条件で抽出する（PO_ds.Tables(0)）。負なら異常（PO_ErrMsg）</summary>
    Protected MustOverride Function GetListData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

    ''' <summary>抽出結果（m_ds）を一覧に出す</summary>
    Protected MustOverride Sub ShowList()

    ''' <summary>抽出の後に進める処理中画面の段（0 から）</summary>
    Protected Overridable ReadOnly Property SyukeiCountUpIdx As Integer
        Get
            ' 0 is the first stage of the progress window RunSyukei creates, the data-retrieval
            ' stage; a screen whose extraction ends in another stage overrides this.
            Return 0
        End Get
    End Property

    Protected Overrides Sub SubF1Syori()
        ' OpenSyosai also calls this method, so an override here changes both the F1 path and the
        ' after-dialog path.
        RunSyukei()
    End Sub

    ''' <summary>集計：条件で明細を抽出し一覧に表示する</summary>
    Protected Sub RunSyukei()
        Dim MyErr As String = ""
        Try
            ' The form stays disabled with a wait cursor until the Finally block, whatever path
            ' the run takes.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A validation message ends the run before the list is touched, so the previous
            ' results stay on screen.
            MyErr = SyukeiJoken()
            If MyErr <> "" Then Exit Try

            Syori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            Syori.SetBarValue(1, 0, 0)
            ' The old list is cleared and the mode switched off before extraction, so any later
            ' failure leaves an empty list rather than stale rows.
            ListSpread.ActiveSheet.RowCount = 0
            SubChangeMode(False)

            ' The previous DataSet is disposed before a new one replaces it; GetListData fills
            ' Tables(0) of the new one.
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet()
            If GetListData(m_ds, MyErr) < 0 Then Exit Try
            ' Advances the progress window at the stage given by SyukeiCountUpIdx once extraction
            ' succeeds.
            Syori.CountUp(SyukeiCountUpIdx)

            ' Zero rows is reported as a message, not an error code, and leaves the list empty and
            ' the mode off.
            If m_ds.Tables(0).Rows.Count = 0 Then
                MyErr = "集計結果は０件でした。"
                Exit Try
            End If

            ShowList()
            ' The mode is switched on only after ShowList has filled the list.
            SubChangeMode(True)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MyErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The progress window is closed and released on every path, exceptions included, so
            ' Syori is Nothing between runs.
            If Syori IsNot Nothing Then
                Syori.Close()
                Syori = Nothing
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If MyErr <> "" Then
                MessageBox.Show(MyErr, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 詳細設定：画面の条件を m_Joken に入れてから PI_NewDialog で作る詳細設定を開く。閉じたら条件を画面に戻し
    ''' （PI_JokenNm があれば、条件名のコンボをその条件名（m_Joken.JokenNm）だけにする）、OK なら集計する。
    ''' </summary>
    Protected Sub OpenSyosai(ByVal PI_NewDialog As Func(Of Form), ByVal PI_JokenNm As Func(Of String))
        Dim MyErr As String = ""
        Dim dlg As Form = Nothing
        Try
            ' Screen values go into m_Joken first so the dialog opens on what is currently
            ' entered, not on the last loaded condition.
            SetJokenFromCtrl()
            dlg = PI_NewDialog()
            ' The factory can return a dialog whose DialogResult is already Abort to mean it
            ' should not be shown; nothing else runs then.
            If dlg.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Try
            Dim rtn As DialogResult = dlg.ShowDialog(Me)

            ' Runs after OK and Cancel alike, so whatever the dialog left in m_Joken, a new
            ' condition name included, is put back on screen; the name goes in first, then the
            ' controls.
            If PI_JokenNm IsNot Nothing Then ShowJokenNm(PI_JokenNm())
            SetCtrlFromJoken()
            If rtn = Windows.Forms.DialogResult.OK Then
                ' Only OK re-runs extraction, through SubF1Syori so that derived overrides apply.
                SubF1Syori()
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MyErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The dialog is disposed here on every path, because ShowDialog does not dispose it
            ' when it closes.
            If dlg IsNot Nothing Then dlg.Dispose()
            If MyErr <> "" Then
                MessageBox.Show(MyErr, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ShowJokenNm(ByVal PI_JokenNm As String)
        ' The combo only ever holds the current name; choosing another goes through the selection
        ' dialog in OpenJokenSelect.
        m_jokenCombo.Items.Clear()
        m_jokenCombo.AddList(PI_JokenNm, "")
        m_jokenCombo.SelectedIndex = 0
    End Sub

    ''' <summary>条件名のコンボと、その選択画面で選ぶ条件：既定の条件名と、既定・保存された条件の読み方</summary>
    Protected Sub SetJokenSource(ByVal PI_JokenCombo As Ctl_GcColorCombo, ByVal PI_DefaultJoken As List(Of String),
                                 ByVal PI_SetDefaultJoken As JokenSetter, ByVal PI_SetUserJoken As JokenSetter)
        m_jokenCombo = PI_JokenCombo
        m_defaultJokenList = PI_DefaultJoken
        m_setDefaultJoken = PI_SetDefaultJoken
        m_setUserJoken = PI_SetUserJoken
    End Sub

    ''' <summary>条件名を切り替え、既定の条件か保存された条件を m_Joken に読む（読めない保存条件は既定の最初の条件にする）</summary>
    Protected Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim strErr As String = ""
        Try
            ShowJokenNm(PI_JokenNm)

            ' Names in the default list load through the default setter, all others through the
            ' user setter.
            If FK12_Joken.CheckIsDefaultJoken(PI_JokenNm, m_defaultJokenList) Then
                If m_setDefaultJoken(PI_JokenNm, strErr) < 0 Then Exit Try
            ElseIf m_setUserJoken(PI_JokenNm, strErr) < 0 Then
                ' If a saved condition cannot be read, the first default name is loaded instead;
                ' that call does not recurse again because the default branch has no fallback, and
                ' this call's Finally still shows the original error afterwards.
                JokenSelectChanged(m_defaultJokenList(0))
                Exit Try
            End If

            ' Reached only after a successful load, so a failed default load leaves the controls
            ' as they were.
            SetCtrlFromJoken()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>条件名のコンボの DropDownOpening から：一覧の代わりに条件選択画面を開く</summary>
    Protected Sub OpenJokenSelect(ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs)
        ' Cancelling stops the combo's own drop-down list; the selection dialog replaces it.
        e.Cancel = True
        Using frmSelect As New FRM_FK12_002(m_jokenCombo.Text, m_defaultJokenList)
            If frmSelect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' On OK the current results are cleared before switching, so rows extracted under
                ' the old condition are not shown beside the new one; Cancel leaves everything as
                ' it was.
                ListSpread.ActiveSheet.RowCount = 0
                SubChangeMode(False)
                JokenSelectChanged(frmSelect.m_SelectedNm)
            End If
        End Using
    End Sub

End Class
