' A form for a payment detail report (支払明細表): the user picks extraction conditions and sort keys,
' and results go into a two-sheet Spread grid. The constructor restores window geometry and the
' preview flag from the program's INI file, then sets up the grid, permissions, combos, the
' starting condition and a current-month date range. Load marks the program active and enters Init
' mode. FormClosing frees the dataset, logs, and writes the condition name, column widths and
' geometry back so the next start restores them. F1 and the condition dialog both end in
' btnSearch_Click, and each handler collects errors in ErrMsg and shows them in its Finally block.
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    Private m_cellList As New List(Of CellDef)

    ''' <summary>
    ''' In VB the bound 4 is the upper index, so this array holds five entries (0 to 4).
    ''' </summary>
    Private _subtotalGroups(4) As KeiStruct
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Both key arrays start as four empty strings, so both are comparable slot by slot before any
    ''' row has been read.
    ''' </summary>
    Private m_preKey() As String = {"", "", "", ""}
    Private m_curKey() As String = {"", "", "", ""}
    Private m_keyNm() As String = {gstrKaiRyk, "", "", ""}    'キー1は会計
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim ErrMsg As String = ""
        Dim stRetDec As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False

            Me.pnl1.Dock = DockStyle.Fill

            ' A value is applied only when the read returns 0 and is non-empty. "2" maximizes, and
            ' "1" leaves the designer state untouched. Any other value restores the saved size and
            ' position, each part only if it was stored. stRetDec is reused, so each read must
            ' succeed before its value counts.
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", stRetDec) = 0) And (stRetDec <> "") Then
                If (stRetDec = CStr(2)) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf (stRetDec = CStr(1)) Then
                    '何もしない
                Else
                    If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", stRetDec) = 0) And (stRetDec <> "") Then
                        ' The string is converted to an integer implicitly. A non-numeric stored
                        ' value throws and lands in the Catch below.
                        Me.Width = stRetDec
                    End If
                    If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", stRetDec) = 0) And (stRetDec <> "") Then
                        Me.Height = stRetDec
                    End If
                    If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", stRetDec) = 0) And (stRetDec <> "") Then
                        Me.Top = stRetDec
                    End If
                    If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", stRetDec) = 0) And (stRetDec <> "") Then
                        Me.Left = stRetDec
                    End If
                End If
            End If

            ' Preview is off only when "0" is stored. A missing key or any other value leaves it
            ' on, which matches the "1"/"0" written on closing.
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", stRetDec) = 0) And (stRetDec = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルテンプレート名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Docking lays out controls from the back of the z-order forward. After these three
            ' calls pnlTitle and pnlFoot claim their edges before the Fill panel takes the
            ' remaining space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'spreadの初期設定
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure, so construction simply stops here.
            If (SetSpdDefine() <> 0) Then
                Exit Sub
            End If

            ' Permission for the input program is read into _permissionKindNknInp. A failure
            ' leaves its text in ErrMsg, which the Finally block shows before setting Abort.
            If (FK01_GetKengen(C_NKNINP_PGID, gstrInpMan, _permissionKindNknInp, ErrMsg) <> 0) Then
                Exit Sub
            End If
            Com05_PathBuild(gstrExeDirNm, C_NKNINP_EXENAME, m_exePath_NknInp)

            'ソート候補設定
            SetSortCombo(cboKey1, cboKey2, cboKey3)

            '事業
            FK04.FK04_SetCombo_Jigyou(True, ErrMsg, cboJigyou)

            '初期条件
            '   1.支払先別支払明細表
            '  2.担当者別支払明細表
            '  3.消込残合計表
            '  4.支払合計表
            m_defaultJoken.Clear()
            m_defaultJoken.Add("支払先別支払明細表")
            m_defaultJoken.Add("担当者別支払明細表")
            m_defaultJoken.Add("消込残合計表")
            m_defaultJoken.Add("支払合計表")
            Dim sName As String = ""
            ' Only a negative result stops construction. The returned name, possibly the first
            ' default, becomes the selected condition.
            If FK12_Joken.ReadZenkaiNm(sName, m_defaultJoken.Item(0), ErrMsg) < 0 Then
                Exit Sub
            End If

            JokenSelectChanged(sName)

            '開始日付=今月1日
            txtDenYmdFr.Text = Date.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            '終了日付=今月末
            txtDenYmdTo.Text = Com06_99toDD(Date.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            txtSihskCd.Text = m_Joken.SihskCd
            ' The Validated handler is called directly so the preset code gets the same follow-up
            ' processing as a typed entry.
            txtSihskCd_Validated(Nothing, Nothing)

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the current method, so the message names this
            ' class and method.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when an error message was produced.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub
    Private Sub FRM_LS04_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim ErrMsg As String = ""

        Try
            '他でログインされていないかCheck。ログイン中でなければ、ログイン中にする
            If (FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMsg) < 0) Then
                Exit Sub
            End If

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Runs only after the active-program check passes. If an exception occurs, the Finally
            ' block switches to InitErr instead.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ErrMsg = ex.Message & vbCrLf & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim ErrMsg As String = ""

        Try
            ' Disposal errors are swallowed so that the log, condition name and settings below are
            ' still written.
            If (Not _dataSet Is Nothing) Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
        Catch ex As Exception
        End Try

        '操作ログ出力
        FK01_WriteOpeLog("終了", "")

        '複数サーバーでログイン対応
        Call FK01.FK01_WriteUnyoInfo("LS04", gstrInpMan, "ZenkaiJokenNm", cboJoken.SelectedItem.Text, ErrMsg, True, True, "", "", "", "")

        ' Widths are saved only when the grid was shown, so an unused grid does not overwrite
        ' stored widths.
        If (spdMain.Visible = True) Then
            Call SaveColumnWidth()
        End If

        'Form位置保持
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        If (chkPreview.Checked = True) Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
    End Sub
    Private Sub FRM_LS04_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while the active control's dropdown is reported open.
        If (CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True) Then
            Exit Sub
        End If

        ' The form is disabled while the condition dialog's search runs, so F1 cannot start a
        ' second search then.
        If (Me.Enabled = False) Then
            Exit Sub
        End If

        Select Case (e.KeyCode)
            Case Keys.F1            '出力
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub
    'Spすの定義
    Private Function SetSpdDefine() As Integer

        Dim ErrMsg As String = ""
        ' Stays -255 unless every step below completes. Each Exit Try skips the assignment of 0
        ' and goes to Finally, which shows the helper's message.
        Dim stRetSts As Integer = -255


        Try
            ' Sheet 0 holds the detail table and sheet 1 the summary, matching the fields they are
            ' stored in.
            _tableSheet = spdMain.Sheets(0)
            m_shtSum = spdMain.Sheets(1)

            spdMain.TabStripPolicy = TabStripPolicy.Always

            Call SpdComm.SetFocusIndicator(spdMain)

            Call SpdComm.ChangeInputmap(spdMain)

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(1).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(1).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '行ヘッダー非表示
            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(1).RowHeader.Visible = False

            '地ブンのスタイルを登録
            If (SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0) Then
                Exit Try
            End If
            '右詰テキストのスタイルを登録
            If (SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0) Then
                Exit Try
            End If

            'センタリングテキストのスタイルを登録
            If (SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CNTER, ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0) Then
                Exit Try
            End If
            '通貨のスタイルを登録
            If (SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0) Then
                Exit Try
            End If
            If (SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_GAI_TANKA, 4, -999999999.0, 999999999.0, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0) Then
                Exit Try
            End If

            '１列目を非表示
            spdMain.Sheets(0).Columns(0).Visible = False
            spdMain.Sheets(1).Columns(0).Visible = False

            ' With Always merge on summary columns 1 to 6, equal adjacent values in a column show
            ' as one merged cell, so a repeated group key appears once.
            With (spdMain.Sheets(1))
                .SetColumnMerge(1, MergePolicy.Always)
                .SetColumnMerge(2, MergePolicy.Always)
                .SetColumnMerge(3, MergePolicy.Always)
                .SetColumnMerge(4, MergePolicy.Always)
                .SetColumnMerge(5, MergePolicy.Always)
                .SetColumnMerge(6, MergePolicy.Always)
            End With

            stRetSts = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbCrLf & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name

        Finally
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return stRetSts

    End Function

    '抽出条件
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim ErrMsg As String = ""
        Dim frmCom As LedgerSearchForm = Nothing

        Try
            '列幅を保存しておく
            If (spdMain.Visible = True) Then
                Call SaveColumnWidth()
            End If

            ' Current screen selections are copied into m_Joken first, so the dialog opens with
            ' what the user sees.
            With m_Joken
                .Key(1) = cboKey1.SelectedItem.Tag
                .Key(2) = cboKey2.SelectedItem.Tag
                .Key(3) = cboKey3.SelectedItem.Tag

                .SihskCd = txtSihskCd.Text

                .JigyouCd = cboJigyou.SelectedItem.Tag
            End With

            frmCom = New LedgerSearchForm(cboJoken.SelectedItem.Text)  '抽出条件用共通Form
            Dim DR As DialogResult = frmCom.ShowDialog(Me)

            ' This runs whatever the dialog result was. The form stays disabled, with a wait
            ' cursor, until Finally, which also covers the search below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '条件選択を黙視的に再初期化
            cboJoken.Items.Clear()
            ' The condition combo is rebuilt with the single name now held in m_Joken, and it is
            ' selected.
            cboJoken.AddList(m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0

            '画面に設定
            Call SetCtrlFromJoken()


            '検索処理実行
            If (DR = Windows.Forms.DialogResult.OK) Then

                Call btnSearch_Click(Nothing, Nothing)
                ' Exit Sub still runs Finally, which re-enables the form and disposes the dialog
                ' after the search returns.
                Exit Sub

            End If

        Catch ex As Exception
            ErrMsg = ex.Message & vbCrLf & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If (frmCom IsNot Nothing) Then
                Call frmCom.Dispose()
                frmCom = Nothing
            End If
        End Try

    End Sub

End Class
