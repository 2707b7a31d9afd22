' Sets up the sales analysis form and saves its state for the next run. The constructor restores
' the window's placement from the ini file and loads the previous print conditions with ReadIni.
' It then defines the spread and reads the allowed date range from the sales-period dataset to set
' the period boxes and option combos. Load registers the program as active, sets shortcuts and
' enters Init mode. FormClosing writes the same ini keys back and calls WriteIni, so each run
' starts from what the last one stored. Each step reports failure through a message string that a
' Finally block shows.
Imports System.Globalization
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

    Private m_Chart As List(Of DataVisualization.Charting.Chart) = New List(Of DataVisualization.Charting.Chart)
    Private m_dsSuii As DataSet = New DataSet
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strTmp As String = ""
        ' Error channel for the whole constructor: when the Finally block runs, any non-empty
        ' value is shown as a warning and the dialog result becomes Abort, even after an early
        ' Exit Sub.
        Dim strMsg As String = ""

        Try

            Me.Text = lblFrmTitle.Text

            ' 操作パネルを非表示にする
            pnl1.Visible = False

            ' 画面２には、pnl1のコントロールを貼り付け
            pnl1.Dock = DockStyle.Fill

            ' ウィンドウの左上座標、サイズをiniファイルから取得する
            If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0) And strTmp <> "" Then
                ' WindowState is stored as the enum's integer text, so Maximized (2) is saved as
                ' "2" and compared here the same way.
                If strTmp = CStr(CInt(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' A saved Minimized state ("1") restores nothing, so the form keeps its
                    ' designer size and position.
                    If strTmp = CStr(CInt(FormWindowState.Minimized)) Then
                    Else
                        ' ウィンドウの左上座標、サイズをiniファイルから取得する
                        If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0) And strTmp <> "" Then
                            ' CInt throws on non-numeric ini text; the Catch turns that into a
                            ' warning and an aborted dialog.
                            Me.Width = CInt(strTmp)
                        End If
                        If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0) And strTmp <> "" Then
                            Me.Height = CInt(strTmp)
                        End If
                        If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0) And strTmp <> "" Then
                            Me.Top = CInt(strTmp)
                        End If
                        If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0) And strTmp <> "" Then
                            Me.Left = CInt(strTmp)
                        End If
                    End If
                End If
            End If

            'EXCELテンプレート名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' 印刷条件を初期化する
            m_Joken.Initialize()

            ' 前回の印刷条件を取得する
            ReadIni()

            ' Each SendToBack puts its panel behind the ones already moved, so pnlTitle ends
            ' furthest back; WinForms lays out docked controls from the back of the z-order first.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.tabMain.Visible = False

            Me.spdMain.Visible = False

            spdMain.Dock = DockStyle.Fill

            ' スプレッドの初期定義処理
            If SetSpdDefine() <> 0 Then Me.DialogResult = DialogResult.Abort : Exit Sub

            m_tabPageManager = New TabPageManager(Me.tabMain)

            Dim strKessanYmd As String = ""
            Dim typHanbInfo As FK01.gtypHanbInfo = New FK01.gtypHanbInfo
            Dim ds As DataSet = New DataSet

            ' If this call fails, the constructor exits, and the dialog aborts only if the call
            ' filled strMsg.
            If (FK01_GetHanbInfoAll(ds, strMsg) = 0) = False Then
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
                Exit Sub
            End If
            Dim ymdMin As String
            Dim ymdMax As String
            With ds.Tables(0)
                ' Takes the earliest date from the last row and the latest from the first row, so
                ' it depends on the rows being ordered newest first; an empty table would throw
                ' here. The format turns 12345678 into "1234/56/78".
                ymdMin = Format(CInt(.Rows(.Rows.Count - 1)("FROM_YMD")), "####/##/##")
                ymdMax = Format(CInt(.Rows(0)("TO_YMD")), "####/##/##")
            End With
            ds.Dispose()
            lblYmdHani.Text = "(指定可能範囲:" & vbNewLine & ymdMin & "～" & ymdMax & ")"

            '-------------------------------------------------------------
            ' 決算年月日から半日情報を取得
            '-------------------------------------------------------------

            ' 決算年月日を取得
            If FK01_CalcKessanYmd(Now.ToString("yyyyMMdd", CultureInfo.InvariantCulture), strKessanYmd) <> 0 Then
                ' Setting the message before exiting makes the Finally block show it and abort.
                strMsg = "決算年月日の取得に失敗しました"
                Exit Sub
            End If
            '半日情報を取得
            If (FK01_GetHanbInfo(strKessanYmd, typHanbInfo, strMsg) = 0) = False Then Exit Sub

            '初期値の設定
            txtKikanFr.Text = typHanbInfo.FROM_YMD

            ' Both period boxes share the same bounds taken from the dataset, so either end can
            ' cover the full range.
            txtKikanFr.orgMaxValue = ymdMax
            txtKikanFr.orgMinValue = ymdMin

            ' Passes the current year and month with the day "99" to Com06_99toDD to get the
            ' default end of the period.
            txtKikanTo.Text = Com06_99toDD(Now.ToString("yyyyMM", CultureInfo.InvariantCulture) & "99")
            txtKikanTo.orgMaxValue = ymdMax
            txtKikanTo.orgMinValue = ymdMin

            '帳表コンボ
            Me.cboTyohyo.Items.Clear()
            Me.cboTyohyo.Items.Add("順位表")
            Me.cboTyohyo.Items.Add("推移表")
            Me.cboSyukei.Items.Clear()
            Me.cboSyukei.Items.Add("得意先")
            Me.cboSyukei.Items.Add("請求先")
            Me.cboSyukei.Items.Add("商品")
            Me.cboSyukei.Items.Add("商品分類１")
            Me.cboSyukei.Items.Add("売上担当者")
            Me.cboSyukei.Items.Add("売上部課")
            Me.cboSyukei.Items.Add("売上事業所")

            'オプション項目の初期化
            Me.cboTyohyo.SelectedIndex = 0
            ' Index 0 picks the first item added above in each combo.
            Me.cboSyukei.SelectedIndex = 0
            ''初期値の設定
            Me.txtBassui.Text = ""
            ' Runs the code check on an empty box so the filter starts cleared.
            Me.txtBassui.CdCheck()

            ' 伝票事業所コンボのセット
            Call FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            ' 伝票事業所の設定
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.SubJokenJuni.SlipBusinessCode, True, -1, 0)

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message names this class and
            ' method, not the frame that threw.
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + objStackFrame.GetMethod().ReflectedType.ToString _
                     + vbNewLine + objStackFrame.GetMethod().Name

        Finally
            ' エラーの場合、メッセージを表示して終了する
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LU41_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strMsg As String = ""

        Try

            'アクティブなプログラムとして登録する
            If (FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0) Then Exit Sub

            ' ショートカットキーの定義処理
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 画面の初期化処理
            Me.SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message + vbNewLine + vbNewLine + objStackFrame.GetMethod().ReflectedType.ToString _
                     + vbNewLine + objStackFrame.GetMethod().Name

        Finally
            ' エラーの場合、メッセージを表示。
            If strMsg <> "" Then
                ' After a load failure the form stays open but switches to the error mode, unlike
                ' the constructor, which aborts.
                MessageBox.Show(strMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' エラーの場合はエラーモードで動作
                Me.SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    Private Sub FRM_LU41_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 操作ログ(終了))
        Call FK01_WriteOpeLog("終了", "")

        ' ウィンドウの左上座標、サイズをiniファイルに設定する

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))

        ' Size and position are saved in every window state, but the constructor reads them back
        ' only when the saved state is neither Maximized nor Minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        ' After the window keys, WriteIni stores the print conditions that ReadIni loads in the
        ' constructor.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' 終了時、印刷条件を保存しておく
        Call WriteIni()
    End Sub

End Class
