' Deletes old sales-year data after permission, password and confirmation checks, with all
' database work in one transaction. The constructor lists only the years settled more than three
' years before the working settlement date, and the Load handler then enables just the F5 button.
' SubF5Syori runs three balance steps, nine per-category deletions and a final unit-price update
' in a fixed order. A nonzero result from any step leaves the transaction open, and the Finally
' block rolls it back. SubChangeMode switches the panel and buttons between the error state and
' the normal state, and EnabledChanged ties the wait cursor and progress animation to whether the
' form is enabled.
Option Strict Off
Option Explicit On

Public Class DataDeletionForm

    ''' <summary>
    ''' InitErr hides the input panel and disables every function key; Init shows the panel and
    ''' leaves only F5 usable.
    ''' </summary>
    Private Enum MyMode
        InitErr        '初期処理不正(処理を中止)
        Init          '初期表示
    End Enum

    ''' <summary>
    ''' Assigned only at the end of SubChangeMode, after the buttons have been switched.
    ''' </summary>
    Private m_Mode As MyMode          'モード

#Region "初期処理"
    ''' <summary>
    ''' Checks permission and fills the year list; any error message is shown in Finally and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        'イベント競合が起こらないようにするため、先にInitializeComponent()をコールする
        'InitializeComponent処理内でフォームロードイベントが発生するため
        InitializeComponent()

        Dim strErr As String = ""

        Dim strSQL As String
        Dim ds2 As DataSet = Nothing

        Try

            Me.Text = lblFrmTitle.Text

            ' Exit Try jumps straight to Finally, which shows strErr and aborts, so no years are
            ' loaded.
            If FK01.FK01_Kengen_CanExecute(-1) = False Then
                strErr = "データ削除処理の実行権限がありません。"
                Exit Try
            End If

            '販売年度検索
            strSQL = ""
            strSQL = strSQL & "SELECT SETL_YMD,FROM_YMD,TO_YMD FROM C02_HANB_NDO"
            ' Apostrophes in the company code are doubled so the value stays inside the SQL string
            ' literal.
            strSQL = strSQL & " WHERE KAISYA_CD='" & Replace(FK01.gstrKaiCd, "'", "''") & "' ORDER BY SETL_YMD"
            ds2 = New DataSet
            ' A nonzero return from ExecuteAdapter means failure; the message is kept and shown in
            ' Finally.
            If FK01.gcnnMain.ExecuteAdapter(strSQL, ds2, "") <> 0 Then
                strErr = "販売年度の取得に失敗しました"
            End If

            ' The working settlement date is converted for CDate, moved back three years, then
            ' converted back to the stored format so it can be compared as a string.
            Dim strSagymYmd As String = Format(CDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(FK01.gstrSetlYmd))).AddYears(-3), "yyyyMMdd") '作業中の年月日から3年前
            strSagymYmd = Com06.Com06_DDto99(strSagymYmd)
            For i As Integer = 0 To ds2.Tables(0).Rows.Count - 1
                Dim strDelSetlYmd As String = Com06.Com06_DDto99(ds2.Tables(0).Rows(i)("SETL_YMD").ToString)
                ' The string comparison follows date order only because both sides share the
                ' Com06_DDto99 format. It is strict, so a year settled exactly three years before
                ' the working date is not listed.
                If strSagymYmd > strDelSetlYmd Then
                    cboDelNend.AddList(Com06.Com06_DayFmt(Com06.Com06_99toDD(strDelSetlYmd)), "")
                End If
            Next
            ' An empty entry keeps SelectedIndex 0 valid when no year qualifies; SubF5Syori then
            ' rejects the blank text.
            If cboDelNend.Items.Count = 0 Then
                cboDelNend.AddList("", "")
            End If

            cboDelNend.SelectedIndex = 0

        Catch ex As Exception
            ' The message joins the exception text with the type and method name of the current
            ' stack frame, the same pattern every handler here uses.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString _
                        & vbCrLf & .GetMethod.Name
            End With
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

            ' The nested Try keeps a disposal failure from hiding the error already reported
            ' above.
            Try
                If ds2 IsNot Nothing Then
                    ds2.Dispose()
                    ds2 = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

#End Region

    ''' <summary>フォーム ロード </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M21_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strErr As String = ""
        Dim fl_normal_end As Boolean = False

        Try

            ' A negative result leaves fl_normal_end False, so Finally switches the form to
            ' InitErr.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErr) < 0 Then
                Exit Try
            End If

            ' Only the advice text differs between a cloud server and other servers; processing is
            ' the same.
            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                lblInfo.Text = "現時点のデータベースのバックアップが必要な場合はサンプル社まで連絡してください。" + vbCrLf + "有償対応となります。"

            Else
                lblInfo.Text = "当処理実行前に、[システム管理]→[データベースバックアップ]にて" + vbCrLf + "バックアップファイルを作成してください。"

            End If
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

            fl_normal_end = True

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString _
                        & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Any early exit or exception before fl_normal_end is set puts the form into InitErr.
            If fl_normal_end = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If strErr <> "" Then
                ' The form is shown first so the message box appears over it.
                Me.Show()
                MessageBox.Show(strErr, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '/// <summary>データ削除処理中は待機状態とする</summary>
    '/// <remarks></remarks>
    Private Sub FRM_C30_001_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        ' SubF5Syori disables the form while it works and its Finally re-enables it, so the
        ' progress animation runs only during deletion.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '''<summary>フォーム クロース処理(フォーム位置の保存) </summary>
    Private Sub FRM_C30_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Geometry is written under a section named after the form; exceptions are swallowed so
        ' closing is never blocked.
        Try

            'ウィンドウの位置とサイズをiniファイルに保存する

            'ウィンドウの状態を保存する
            '   通常＝0、最小化＝1、最大化＝2
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            'ウィンドウの左上角のX座標
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            'ウィンドウの左上角のY座標
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            'ウィンドウの幅
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            'ウィンドウの高さ
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole deletion. Each step returns nonzero on failure and fills strErr, and Exit Try
    ''' then leaves blnTrans True so Finally rolls back all the steps together.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErr As String = ""
        Dim blnTrans As Boolean = False
        Dim dlgFd As New FolderBrowserDialog

        Try
            'グローバル変数初期化
            FK01.gunyINP_MIN_YMD = ""
            FK01.gunyINP_MAX_YMD = ""
            FK01.gunyINP_MIN_YMD_JYUHTU = ""
            FK01.gunyINP_MAX_YMD_JYUHTU = ""
            FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.No

            ' Catches the blank placeholder entry and moves focus to the list.
            If Trim(cboDelNend.Text) = "" Then
                strErr = "決算年月日を指定してください"
                Me.ActiveControl = cboDelNend

                Exit Try
            End If


            ' The password form must return OK, and the Yes/No prompt defaults to No, so both must
            ' be passed explicitly.
            With New PasswordConfirmForm

                If .ShowDialog(Me) <> DialogResult.OK Then
                    'キャンセルボタンでモーダルフォームを閉じた場合
                    Exit Try
                End If

                If MessageBox.Show("データを削除すると元に戻すことはできません。" & vbCrLf &
                "続行しますか？", "データ削除処理", MessageBoxButtons.YesNo,
                MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Try
                End If

                ' The log entry is written before the transaction starts, so it remains even if
                ' the later steps roll back.
                FK01.FK01_WriteOpeLog("実行", "決算年月日: " & cboDelNend.Text.Replace("/", ""))

            End With

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The display text with the slashes removed gives the stored date format, and the
            ' weekday is taken from the same displayed date.
            m_DelSetlYmd = cboDelNend.Text.Replace("/", "")
            m_DelSetlYmdWeek = Com06.GetWeekDay(CDate(cboDelNend.Text))

            ' blnTrans becomes True only after BeginTrans succeeds, so Finally never rolls back a
            ' transaction that was not started.
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                strErr = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            '残高設定 *********************************************************
            m_frmSyori = New FRM_COM09_001(DirectCast(Me, Form), True, New String() {"残高設定中"})
            ' The last argument rises from 0 to 3 as each balance step finishes.
            m_frmSyori.SetBarValue(3, 0, 0)
            m_frmSyori.CountUp(0)

            '前月請求残高
            If SetSeqskZan(strErr) <> 0 Then Exit Try

            m_frmSyori.SetBarValue(3, 0, 1)

            '試飲請求残高
            If SetSihskZan(strErr) <> 0 Then Exit Try

            m_frmSyori.SetBarValue(3, 0, 2)

            '在庫日次残高
            If m_DelSetlYmd > FK01.gunyZAIKO_KAISI_YMD Then          '削除下限日付＞在庫開始年月日なら実行
                If SetZaikoZan(strErr) <> 0 Then Exit Try
                m_frmSyori.SetBarValue(3, 0, 3)
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            '************************************************************************

            For Each strTable As String In New String() {"受注", "見積", "売上", "入金", "発注", "仕入", "支払", "入出庫", "生産"}
                m_frmSyori = New FRM_COM09_001(DirectCast(Me, Form), True, New String() {"データ削除 " & strTable})
                m_frmSyori.SetBarValue(1, 0, 1)
                m_frmSyori.CountUp(0)

                If DelDenpyo(strTable, strErr) <> 0 Then Exit Try

                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Next

            '最終仕入単価削除
            If UpdateM52_HSIR_TNK(strErr) <> 0 Then Exit Try

            ' blnTrans is cleared right after Commit so Finally does not roll back work that has
            ' been committed.
            FK01.gcnnMain.Commit()
            blnTrans = False

            MessageBox.Show("データを削除しました。", "データ削除処理", MessageBoxButtons.OK,
                MessageBoxIcon.Information)

            Me.TopMost = True
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Restores the Init button layout after a successful run.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString _
                        & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' A failure while closing the progress window is ignored so the rollback below still
            ' runs.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Reached on every path that left before Commit, whether by Exit Try or by exception.
            If blnTrans = True Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6 to F11 do nothing, and both modes keep those buttons OutOfUse.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Return
    End Sub
    Protected Overrides Sub SubF7Syori()
        Return
    End Sub
    Protected Overrides Sub SubF8Syori()
        Return
    End Sub
    Protected Overrides Sub SubF9Syori()
        Return
    End Sub
    Protected Overrides Sub SubF10Syori()
        Return
    End Sub
    Protected Overrides Sub SubF11Syori()
        Return
    End Sub

    ''' <summary>
    ''' The Case Else path reports the bad value, but m_Mode is still assigned afterwards.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErr As String = ""
        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                Case Else
                    'ありえない
                    strErr = "入力パラメータが不正です。" _
                       & vbCrLf & "PI_Mode = " & PI_Mode _
                       & "  SubChangeModeプロシージャ"
            End Select

            m_Mode = PI_Mode
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString _
                        & vbCrLf & .GetMethod.Name
            End With
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 once the Try body completes. It stays -255 only if an exception occurs, in which
    ''' case PO_ErrMsg receives the message and the method name.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255

        Try

            ErrCheck = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString _
                        & vbCrLf & .GetMethod.Name
            End With
        Finally
        End Try
    End Function

End Class
