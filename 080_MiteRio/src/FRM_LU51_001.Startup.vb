' Builds the startup and shutdown behaviour of a report form, restoring and saving its state
' through the program's INI section. The constructor restores window state, size and position and
' a preview flag, then calls ReadIni. It builds the spread definition, runs five permission
' lookups and fills default search conditions. Load registers the form as active and switches to
' Init mode. Closing writes the same INI keys back and calls WriteIni, and KeyDown maps Enter on
' the preview box and F1 to actions.
Imports GrapeCity.Win.Layout
Imports FarPoint.Win.Spread

Partial Public Class FRM_LU51_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' 条件文字列
    ''' </summary>
    ''' <remarks></remarks>
    Private m_prtJoken As System.Text.StringBuilder = New System.Text.StringBuilder

#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Every step runs inside one Try, so any Exit Sub still passes through Finally, where a
    ''' non-empty strMSG shows a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        ' プログラムＩＤ、プログラム名（frmTitle）をセット
        ' コントロールの背景色を設定
        ' 数値、日付のみかどうか設定
        ' 数値の場合のマイナス値とゼロの表示形式を設定
        ' カンマ編集するかどうかを設定（数値、日付コントロールは編集する）
        ' 入力文字数（全角、半角）を設定
        ' 使用可能な文字種を設定（１項目ずつ設定）

        Dim strMSG As String = ""
        ' Reused as the output of every INI read; a value is applied only when the call returns 0
        ' and sTemp is non-empty.
        Dim sTemp As String = ""

        Try
            'フォームタイトル設定
            Me.Text = Me.lblFrmTitle.Text

            '初期状態ではコントロールの最背面に配置
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '子コントロール内でマウスのドロップ開始
            Me.InitChildCtrlAllowDrop(New Control() {Panel1})

            'フォームの状態復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sTemp) = 0 And sTemp <> "" Then
                ' The string is compared with enum values: "2" (Maximized) maximizes, "1"
                ' (Minimized) restores nothing, and "0" or any other value restores the saved size
                ' and position.
                Select Case sTemp
                    Case FormWindowState.Maximized
                        'Maximumで起動する方は設定"WindowState=2"と値を設定する
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sTemp) = 0 And sTemp <> "" Then
                            ' A non-numeric saved value makes CInt throw, which lands in Catch and
                            ' aborts the form.
                            Me.Width = CInt(sTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sTemp) = 0 And sTemp <> "" Then
                            Me.Height = CInt(sTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sTemp) = 0 And sTemp <> "" Then
                            Me.Top = CInt(sTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sTemp) = 0 And sTemp <> "" Then
                            Me.Left = CInt(sTemp)
                        End If
                End Select
            End If

            '集計情報2017/02/15
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", sTemp) = 0 And sTemp = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Example: program ID "A" and name "B" give FkHb_ListFmtA_B.xlsx.
            m_ExcelTemplateNm = "FkHb" & "_" & "ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '条件クリア
            m_Joken.Initialize()

            'INIから前回選択データを読み込み
            ReadIni()

            ' Each call moves its control to the back, so pnlTitle ends backmost with pnlFoot
            ' above it and pnl1 above both.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '初期状態ではコントロールの最背面に配置
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'フォームの初期化
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '権限チェック
            If FK01.FK01_GetKengen(C_JYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Jyu, strMSG) <> 0 Then
                Exit Sub
            End If
            '権限チェック
            If FK01.FK01_GetKengen(C_URI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uri, strMSG) <> 0 Then
                Exit Sub
            End If
            '権限チェック
            If FK01.FK01_GetKengen(C_SIR_PGID, FK01.gstrInpMan, m_nKyokaKbn_Sir, strMSG) <> 0 Then
                Exit Sub
            End If
            '権限チェック
            If FK01.FK01_GetKengen(C_NSK_PGID, FK01.gstrInpMan, m_nKyokaKbn_Nsk, strMSG) <> 0 Then
                Exit Sub
            End If
            '権限チェック
            If FK01.FK01_GetKengen(C_PRD_PGID, FK01.gstrInpMan, m_nKyokaKbn_Prd, strMSG) <> 0 Then
                Exit Sub
            End If

            radJyuNoGokei.Checked = True


            '条件初期化処理（受注NoFr、To、受注日ＦＲ、Ｔｏ）
            txtJyuNoFr.Text = ""
            txtJyuNoTo.Text = ""
            ' From is the first day of the current month as yyyyMMdd with invariant digits; To
            ' hands that same yyyyMM followed by "99" to Com06_99toDD.
            txtJyuYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtJyuYmdTo.Text = Com06.Com06_99toDD(txtJyuYmdFr.Text.Substring(0, 6) & "99")
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()

            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            '事業
            FK04.FK04_SetCombo_Jigyou(True, strMSG, cboJigyou)
            ' Must follow the combo fill, since the selection is looked up among the items just
            ' loaded using m_Joken.JigyouCd.
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and the constructor.
            Dim stack = New System.Diagnostics.StackTrace()
            Dim sf1 As System.Diagnostics.StackFrame = stack.GetFrame(0)

            strMSG = ex.Message & vbCrLf & vbCrLf & sf1.GetMethod.ReflectedType.ToString & vbCrLf & sf1.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LU51_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMSG As String = ""

        Try

            'フォーム開いてるよフラグインサート
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMSG) < 0 Then
                Exit Sub
            End If

            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1)

            SubChangeMode(FRM_LU51_001.MyMode.Init)

        Catch ex As Exception
            Dim stack = New System.Diagnostics.StackTrace()
            Dim sf1 As System.Diagnostics.StackFrame = stack.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf1.GetMethod.ReflectedType.ToString & vbCrLf & sf1.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(FRM_LU51_001.MyMode.InitErr)
            End If
        End Try

    End Sub

    Private Sub FRM_LU51_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
        'フォームの状態保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        '集計情報2017/02/15
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        '終了時にもINIへ前回選択データを保存
        WriteIni()

    End Sub


#End Region

    Private Sub FRM_LU51_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while the active control's dropdown is open, so Enter and F1 reach the
        ' dropdown instead.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If
        '処理の振り分け
        Select Case e.KeyCode
            Case Keys.Enter
                'フォーカス移動処理
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        '実行ボタン
                        e.Handled = True
                        ' Handled stops further Enter processing, and focus moves forward with
                        ' wrap-around to the next tab stop.
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                End Select
            Case Keys.F1
                ' Runs the search handler directly, passing Nothing for both sender and arguments.
                e.Handled = True
                '検索ボタン押下処理
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

End Class
