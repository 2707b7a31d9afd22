' Sets up a sales performance report form and saves its settings when it closes. The constructor
' restores the saved window placement from the program's ini file and builds the spreadsheet
' layout. It then resets the shared condition object MDL_LU43_Main.m_Joken, loads ini settings and
' fills the default periods and combo boxes. Load registers the form as the active program, sets
' shortcuts and enters Init mode. FormClosing writes placement and settings back for the next
' construction, and F1 runs the search. Errors are shown in a message box and mark the form as
' aborted or in an error mode.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

#Region "フィールド"
#End Region

#Region "初期処理"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        '============================
        '売上実績表Et
        '============================
        Dim strMsgw As String = ""
        Dim typHanbInfoNw As FK01.gtypHanbInfo = New FK01.gtypHanbInfo
        Dim strKessanKiNo As String = ""
        Dim strTmp As String = ""
        Dim strWindowState As String = ""

        Try
            'フォームのタイトルをコントロール名称に設定
            Me.Text = lblFrmTitle.Text

            'パネル一時非表示
            pnl1.Visible = False
            'パネル全画面
            pnl1.Dock = DockStyle.Fill


            'ウィンドウ状態復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState) = 0 And strWindowState <> "" Then
                ' The text read from the ini file is compared with FormWindowState through
                ' implicit conversion. Maximized only maximizes, minimized applies nothing, and
                ' any other state applies the saved size and position.
                If strWindowState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized

                ElseIf strWindowState <> FormWindowState.Minimized Then
                    ' One string is reused as the buffer for every key. Each value is applied only
                    ' when the read returns 0 and is not empty, and it is converted implicitly to
                    ' a number, so non-numeric text lands in Catch.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Width = strWindowState
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Height = strWindowState
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Top = strWindowState
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState) = 0 And strWindowState <> "" Then
                        Me.Left = strWindowState
                    End If
                End If

            End If

            '帳票テンプレートファイル名のセット
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            'スプレッドの初期設定（列・行等の項目位置）
            If Me.SetSpdDefine() <> 0 Then
                ' Leaving here skips all later setup. Finally still runs, but strMsgw is still
                ' empty, so no message is shown.
                Exit Sub
            End If

            '変数初期化
            MDL_LU43_Main.m_Joken.Initialize()

            'iniファイル情報の取得
            ReadIni()

            ' With pnl1 docked Fill, the control sent to the back last is docked first. So
            ' pnlTitle docks, then pnlFoot, and pnl1 fills the remaining area.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '帳票期間
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The From date is the first day of the current month in invariant yyyyMMdd form. The
            ' To date is made from the same yyyyMM plus "99", passed to Com06_99toDD.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            typHanbInfoNw.Initialize()
            ' strKessanKiNo receives the fiscal period number for the From date. The second period
            ' uses that period's sales info only when the call returns 0 with no message;
            ' otherwise it falls back to the current month, like the first period.
            FK01.FK01_CalcKessanYmd(Trim(txtKikanFr.Text), strKessanKiNo)
            If FK01.FK01_GetHanbInfo(strKessanKiNo, typHanbInfoNw, strTmp) = 0 And strTmp = "" Then
                txtKikanFr2.Text = typHanbInfoNw.FROM_YMD
                txtKikanTo2.Text = typHanbInfoNw.TO_YMD

            Else
                txtKikanFr2.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
                txtKikanTo2.Text = Com06.Com06_99toDD(txtKikanFr2.Text.Substring(0, 6) & "99")

            End If

            'チェック変更による画面の更新処理
            radTyohyo_SelectedKikanChanged(Nothing, Nothing)

            'コンボボックスのアイテムセット
            With Me.cboHinBnr
                .Items.Clear()
                .AddList("", "")
                ' Codes "1" to "6" pair with the six category names; the blank first item is
                ' selected by default.
                .AddList(FK01.gstrHIN_BNR1, "1")
                .AddList(FK01.gstrHIN_BNR2, "2")
                .AddList(FK01.gstrHIN_BNR3, "3")
                .AddList(FK01.gstrHIN_BNR4, "4")
                .AddList(FK01.gstrHIN_BNR5, "5")
                .AddList(FK01.gstrHIN_BNR6, "6")
                .SelectedIndex = 0
            End With

            With cboTyohyo
                .Items.Clear()

                ' Every report type has an empty value, so a selection can only be told apart by
                ' its index, and this order matters.
                .AddList("請求先別", "")
                .AddList("得意先別", "")
                .AddList("商品分類別", "")
                .AddList("商品別", "")
                .AddList("担当者別", "")
                .AddList("得意先・商品別", "")
                .AddList("商品分類・商品別", "")
                .AddList("商品・ﾛｯﾄNo別", "")
                .AddList("担当者・請求先別", "")
                .AddList("担当者・得意先別", "")
                .AddList("担当者・商品分類別", "")
                .AddList("担当者・商品別", "")
                .SelectedIndex = 0
            End With

            'チェックボックスの内容をMDL_LU43_Mainの変数に設定
            chkKikanSiyo.Checked = MDL_LU43_Main.m_Joken.UseKikan2

            '事業所コンボボックス設定
            FK04.FK04_SetCombo_Jigyou(True, strMsgw, cboJigyou)

            '事業所コンボのインデックスをセット
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LU43_Main.m_Joken.JigyouCd, True, 0, 0)

        Catch ex As Exception
            Dim msg As String
            ' Frame 0 is this constructor itself, so the message names the form class and its
            ' constructor.
            Dim stkF As New StackTrace() 'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = stkF.GetFrame(0) '現在のメソッド情報の取得
            msg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod().Name

            strMsgw = msg
        Finally
            If strMsgw <> "" Then
                MessageBox.Show(strMsgw, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting Abort on a failed construction lets the caller see that the form did not
                ' initialize.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

#Region "フォーム開始処理"

    Private Sub FRM_LU43_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '============================
        '売上実績表Et
        '============================
        Dim strMsgw As String = ""
        Dim intRet As Integer

        Try

            'アクティブプログラム情報更新
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsgw)
            ' A negative return exits at once; Finally shows a message and switches to InitErr
            ' only if strMsgw was filled.
            If intRet < 0 Then Exit Sub

            'ショートカットキー登録
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面項目の制御を行う
            Me.SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim msg As String
            Dim stkF As New StackTrace() 'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = stkF.GetFrame(0) '現在のメソッド情報の取得
            msg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod().Name

            strMsgw = msg
        Finally
            If strMsgw <> "" Then
                MessageBox.Show(strMsgw, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

#Region "フォーム終了処理"

    Private Sub FRM_LU43_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Nothing here is wrapped in Try, so a failure while logging or saving propagates out of
        ' closing.
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウ状態保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' Size and position are saved even when maximized or minimized; the constructor ignores
        ' them in those states.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        WriteIni()

    End Sub
#End Region

#Region "フォーム上でキー押下"
    Private Sub FRM_LU43_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        '============================
        '売上実績表Et
        '============================
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F1
                ' Marking the key handled stops further processing of F1 before the search handler
                ' is called with no sender or arguments.
                e.Handled = True
                '検索キー
                btnSearch_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

#End Region

End Class
