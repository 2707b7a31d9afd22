' Builds a projected-stock list from warehouse, product, product-category and supplier conditions
' that the user enters on the form. It shows the list in the spread control, prints it through an
' Excel template, or exports it to Excel. btnSearch (or F1) validates the input with FncErrCheck
' and copies the trimmed conditions into the shared MDL_LZ16_Main.m_Joken. GetData then joins
' per-warehouse stock rows with backlog and appropriate-stock rows into m_ds's HyojiTable and,
' when warehouses are given, loads page-break groups into m_dsGroup. ShowData, PrintData and
' GetZaikoGroup all walk those groups in the same order and keep group and company subtotals in
' typTotal values. F10 and F11 read the data left by the last search and are enabled only after a
' search completes, while window layout, the preview flag, the exclusion flag and the warehouse
' codes persist in the program's INI file.
Imports FarPoint.Win.Spread
Partial Public Class FRM_LZ16_001
    Inherits FRM_COM01_001
    ''' <summary>
    ''' Six running Decimal sums, one for each quantity column. ShowData and PrintData each keep one
    ''' instance per group (sUnit) and one for the company (sKai). Declaring an instance as Nothing
    ''' yields all zeros, and Initialize zeroes the sums again after a subtotal row is written.
    ''' </summary>
    Public Structure typTotal
        Dim Eig_Sur As Decimal
        Dim HtuZan_Sur As Decimal
        Dim JyuZan_Sur As Decimal
        Dim YoteiZaiko_Sur As Decimal
        Dim TekiseiZaiko_Sur As Decimal
        Dim Kafusoku_Sur As Decimal
        Sub Initialize()
            Eig_Sur = 0
            HtuZan_Sur = 0
            JyuZan_Sur = 0
            YoteiZaiko_Sur = 0
            TekiseiZaiko_Sur = 0
            Kafusoku_Sur = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Column indexes of the display sheet: two text columns, six quantity columns and the supplier
    ''' name, nine in all. ShowData writes cells by the same literal indexes 0 to 8, so any change
    ''' here must be matched there.
    ''' </summary>
    Private Enum enmCol As Integer
        HinCd = 0
        HinNm = 1
        EigZaiko = 2
        HtuZan = 3
        JyuZan = 4
        YoteiZaiko = 5
        TekiseiZaiko = 6
        Kafusoku = 7
        SirskRm = 8
        Count_All = 9
    End Enum
#Region "定数"
    ''' <summary>
    ''' Style names registered on spdMain in SetSpdDefine and then assigned cell by cell in
    ''' ShowData; the names must match exactly or the cells keep the sheet defaults.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>
    ''' Template workbook name; it begins with a backslash and is appended to gstrXlsDirNm in
    ''' PrintCommon and PrintData.
    ''' </summary>
    Private Const C_XLS_FMT_FILENM As String = "\FkHb_ListFmtLZ16_予定在庫一覧表.xlsx"
    ''' <summary>
    ''' Used as the template sheet name, as the report name, as the name of spread sheet 0 and as
    ''' the caption of every message box on this form.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "予定在庫一覧表"

    ''' <summary>
    ''' Design-layout constants that PrintCommon copies into the m_Design_ fields before PrintData
    ''' runs; KaiPage and PrintKeisen compute page breaks and border positions from those fields.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 7                       'データ部開始行
    Private Const C_DSN_ROWS As Integer = 1                            'データ総行数
    Private Const C_DSN_PAGEROW As Integer = 31                        '1ページあたり行数
    ''' <summary>
    ''' Count_All minus one gives 8, so PrintKeisen's borders run from report column 1 to column 9,
    ''' one per display column.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = enmCol.Count_All - 1            'データ部総列数
#End Region
    ''' <summary>
    ''' Set at the end of SubChangeMode; btnSearch checks it so a repeated search first falls back
    ''' to Init and disables F10 and F11 while the data is rebuilt.
    ''' </summary>
    Private m_mode As MyMode                                    '画面モード
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Holds HyojiTable plus the tables the StockListConditions calls add, which GetData reads as
    ''' AllSoukoZaiko and JyuHtuZan; it is disposed and rebuilt on each search.
    ''' </summary>
    Private m_ds As DataSet          '基データ
    ''' <summary>
    ''' One row per page-break group, filled only when a warehouse code is entered; Nothing means a
    ''' single company-wide group filtered by gstrKaiCd.
    ''' </summary>
    Private m_dsGroup As DataSet

    ''' <summary>
    ''' Condition text rebuilt by PrintCommon and written into the header of every printed page by
    ''' PrintData and KaiPage.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder   '印刷時の条件

    Private m_outPageCount As Integer                  'Excel出力時の現在ページ
    ''' <summary>
    ''' Rows written on the current report page, counted in units of m_Design_Rows; KaiPage resets
    ''' it to 0 on each new page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer          'Excel出力時の現在ページの行数

    Private m_Design_SheetNm As String           'デザインシート名
    Private m_Design_StartRow As Integer         'データ部開始行
    Private m_Design_Rows As Integer             'データ総行数
    Private m_Design_Cols As Integer             'データ部総列数
    Private m_Design_PageRow As Integer          '1ページあたり行数
    Private C_LST_MACRO_NM_ZAIKO As String = ""
    ''' <summary>
    ''' Restores the saved window placement, prepares the hidden spread and the input boxes, and
    ''' sets the Abort dialog result when an exception is caught.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim strMSG As String = ""
        Dim WORK As String = ""
        Try
            '初期処理
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'フォーム＝手動設定、大きさ・位置＝復活
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", WORK) = 0 And WORK <> "" Then
                If WORK = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf WORK <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", WORK) = 0 And WORK <> "" Then
                        Me.Width = CInt(WORK)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", WORK) = 0 And WORK <> "" Then
                        Me.Height = CInt(WORK)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", WORK) = 0 And WORK <> "" Then
                        Me.Top = CInt(WORK)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", WORK) = 0 And WORK <> "" Then
                        Me.Left = CInt(WORK)
                    End If
                End If
            End If
            ' Preview stays on unless the INI value is exactly "0", so a missing key or a failed
            ' read both leave it checked.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", WORK) = 0 And WORK = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If


            ' The z-order set here decides how the docked title, footer and main panels share the
            ' form's space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill
            ' SetSpdDefine shows its own error message, so this exit leaves strMSG empty and shows
            ' no second message here.
            If Me.SetSpdDefine <> 0 Then
                Exit Try
            End If

            '上部の処理
            MDL_LZ16_Main.m_Joken.Initialize()            'PGの印刷条件を初期化(１回のみ)
            ' ReadIni runs after the condition reset, so the saved exclusion flag and warehouse
            ' codes are what stay in effect for the first search.
            ReadIni()

            ' CdCheck runs only on the warehouse boxes because ReadIni has just filled them from
            ' the INI file; the other condition boxes are cleared to empty below.
            txtSoukoCd1.CdCheck()
            txtSoukoCd2.CdCheck()
            txtSoukoCd3.CdCheck()
            txtHinCdFr.Text = ""
            lblHinRmFr.Text = ""
            txtHinCdTo.Text = ""
            lblHinRmTo.Text = ""
            txtHinBnrCd1.Text = ""
            txtHinBnrCd2.Text = ""
            txtHinBnrCd3.Text = ""
            txtHinBnrCd4.Text = ""
            txtHinBnrCd5.Text = ""
            txtHinBnrCd6.Text = ""
            lblHinBnrNm1.Text = ""
            lblHinBnrNm2.Text = ""
            lblHinBnrNm3.Text = ""
            lblHinBnrNm4.Text = ""
            lblHinBnrNm5.Text = ""
            lblHinBnrNm6.Text = ""
            txtSirskCdFr.Text = ""
            lblSirskRmFr.Text = ""
            txtSirskCdTo.Text = ""
            lblSirskRmTo.Text = ""
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when an exception message was built in this constructor.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the form as the active program, binds the shortcut keys and enters Init mode; any
    ''' failure shows a message and switches to InitErr, which hides the input panel and keeps F5 to
    ''' F11 out of use.
    ''' </summary>
    Private Sub FRM_LZ16_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strMSG As String = ""
        Try
            'アクティブ画面の更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMSG) < 0 Then
                Exit Try
            End If
            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1)

            'コントロールを初期条件で表示(起動後、初回のみ)
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window state, size, position and preview flag under the form's name, then WriteIni
    ''' saves the exclusion flag and warehouse codes for the next start.
    ''' </summary>
    Private Sub FRM_LZ16_001_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        FK01_WriteOpeLog("終了")

        ' The state is stored as its integer value, which the constructor compares with CStr of
        ' the Maximized and Minimized values when the form is next opened.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()

    End Sub

    ''' <summary>
    ''' キー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LZ16_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while the active custom control reports an open drop-down, and while
        ' the form is disabled during a search or output run.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' F1 runs the same search as the button, passing Nothing for both arguments, which
                ' btnSearch_Click does not use.
                Call btnSearch_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Configures spdMain and its template sheet 0; it returns 0 only when both named styles were
    ''' added and the sheet was reset, and -255 otherwise.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Try
            With spdMain
                .TabStripPlacement = TabStripPlacement.Top
                Call SpdComm.SetFocusIndicator(spdMain)
                Call SpdComm.ChangeInputmap(spdMain)
                .Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .Sheets(0).OperationMode = OperationMode.Normal
                '行ヘッダを表示しない
                .Sheets(0).RowHeader.Visible = False
                ' The SpdComm helpers return True on failure, with the reason left in strMSG; this
                ' Exit Try leaves ret at -255 and the Finally block shows the message.
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMSG,
                      255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) Then
                    Exit Try
                End If
                ' Quantity cells are limited to plus or minus 9,999,999, with gKetaSUR_SYOSU_DISP
                ' decimal places.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP,
                                                  -9999999, 9999999, True, strMSG) Then
                    Exit Try
                End If
                With .Sheets(0)
                    'シートの初期設定
                    .Visible = False
                    .RowCount = 0
                    ret = 0
                End With
            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Opens the detail settings dialog modally; only an OK result starts a new search, so Cancel
    ''' leaves the current sheets untouched, and the dialog is disposed in Finally either way.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim strMSG = ""
        Dim frmDetail As StockDetailSettingsForm = Nothing
        Try
            frmDetail = New StockDetailSettingsForm

            If frmDetail.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmDetail IsNot Nothing Then
                frmDetail.Dispose()
                frmDetail = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the whole search: validation, logging, clearing old sheets, GetData, ShowData,
    ''' selecting the first result sheet and switching to Hyoji mode.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMSG As String = ""

        Try
            '他処理実行不可設定
            Me.Enabled = False

            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck has already shown its message and re-enabled the form, so this exit has
            ' nothing more to report.
            If FncErrCheck() < 0 Then
                Exit Try
            End If

            FK01_WriteOpeLog("集計", "" _
                & "倉庫: " & txtSoukoCd1.Text & "/" & txtSoukoCd2.Text & "/" & txtSoukoCd3.Text _
                & ", 商品: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text _
                & ", 商品分類: " & txtHinBnrCd1.Text & "/" & txtHinBnrCd2.Text & "/" & txtHinBnrCd3.Text _
                & "/" & txtHinBnrCd4.Text & "/" & txtHinBnrCd5.Text & "/" & txtHinBnrCd6.Text _
                & ", 仕入先: " & txtSirskCdFr.Text & " ～ " & txtSirskCdTo.Text)

            spdMain.Visible = False
            ' Keeps only template sheet 0: the loop runs Count minus 1 times, and each pass
            ' removes whatever sheet is now at index 1; with 4 sheets it runs 3 times.
            For i As Integer = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next
            ' Two progress stages: GetData counts stage 0 once after fetching, and ShowData counts
            ' stage 1 once per sheet it adds.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If m_mode = MyMode.Hyoji Then SubChangeMode(MyMode.Init)

            ' GetData returns 15 when there is no data; this is not negative, so the flow
            ' continues, ShowData adds no sheet, and the template sheet is shown empty below.
            If GetData() < 0 Then
                Exit Try
            End If

            If ShowData(strMSG) < 0 Then
                Exit Try
            End If

            ' More than one sheet means ShowData added at least one group sheet, which becomes the
            ' active sheet.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)
                'フォーカスを外すため１つ横に移動し、さらに１列目に戻る
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                Call spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                Call spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If
            spdMain.Visible = True

            'フォアグランドウィンドウ化と処理中画面消去
            Call FK01.FK01_FncToTopGamen(Me.Handle, strMSG)
            ' The success path closes the progress form here; the Finally block closes it only if
            ' an early exit or exception left it open.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '他処理実行許可
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            ' The close is wrapped in its own Try so that a failure there cannot stop the form
            ' from being re-enabled and the message from being shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    'フォアグランドウィンドウ化と処理中画面消去
                    Call FK01.FK01_FncToTopGamen(Me.Handle)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            '他処理実行許可
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks the conditions in a fixed order and stops at the first rule that fails; it focuses
    ''' the offending box, shows the message itself and returns -255, and returns 0 only when every
    ''' rule passes.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Try
            ' Warehouse slots must be filled from slot 1 without gaps: for example, slot 1 empty
            ' with slot 2 set fails here, and slots 1 and 3 set with slot 2 empty fail on the next
            ' rule.
            If txtSoukoCd1.Text.Trim = "" AndAlso (txtSoukoCd2.Text.Trim <> "" OrElse txtSoukoCd3.Text.Trim <> "") Then
                Me.ActiveControl = txtSoukoCd1
                strMSG = "倉庫1から指定してください"
            ElseIf txtSoukoCd2.Text.Trim = "" AndAlso txtSoukoCd3.Text.Trim <> "" Then
                Me.ActiveControl = txtSoukoCd2
                strMSG = "倉庫3を指定する場合は倉庫2を指定してください"
            ElseIf txtSoukoCd1.Text.Trim <> "" AndAlso txtSoukoCd2.Text.Trim <> "" AndAlso
                txtSoukoCd1.Text.Trim = txtSoukoCd2.Text.Trim Then
                Me.ActiveControl = txtSoukoCd2
                strMSG = "同じ倉庫を複数指定できません"
            ElseIf txtSoukoCd1.Text.Trim <> "" AndAlso txtSoukoCd3.Text.Trim <> "" AndAlso
                txtSoukoCd1.Text.Trim = txtSoukoCd3.Text.Trim _
                OrElse txtSoukoCd2.Text.Trim <> "" AndAlso txtSoukoCd3.Text.Trim <> "" AndAlso
                txtSoukoCd2.Text.Trim = txtSoukoCd3.Text.Trim Then
                Me.ActiveControl = txtSoukoCd3
                strMSG = "同じ倉庫を複数指定できません"
            ElseIf Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                Me.ActiveControl = txtHinCdFr
                strMSG = "商品の範囲指定が不正です"
            ElseIf Trim(txtSirskCdFr.Text) <> "" And Trim(txtSirskCdTo.Text) <> "" AndAlso txtSirskCdFr.Text > txtSirskCdTo.Text Then
                Me.ActiveControl = txtSirskCdFr
                strMSG = "仕入先の範囲指定が不正です"
            Else
                ret = 0
                Exit Try
            End If
            ' The form is re-enabled before the message box so the user can correct the field that
            ' just received focus; strMSG is cleared so the Finally block does not show the
            ' message a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMSG = ""
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Copies the conditions into m_Joken, rebuilds m_ds with an empty HyojiTable, fetches stock
    ''' and backlog data, and fills HyojiTable one row per stock row that passes the filters. It
    ''' returns 0 on success, 15 when there is no data, and -255 otherwise.
    ''' </summary>
    Private Function GetData() As Integer

        Dim strMSG As String = ""
        Dim retFuncInt As Integer
        Dim ret As Integer = -255
        Dim dt As DataTable = Nothing
        Try
            txtSoukoCd1.CdCheck()
            txtSoukoCd2.CdCheck()
            txtSoukoCd3.CdCheck()
            txtHinCdFr.CdCheck()
            txtHinCdTo.CdCheck()
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.CdCheck()
            txtHinBnrCd3.CdCheck()
            txtHinBnrCd4.CdCheck()
            txtHinBnrCd5.CdCheck()
            txtHinBnrCd6.CdCheck()
            txtSirskCdFr.CdCheck()
            txtSirskCdTo.CdCheck()

            Dim lstMacroNmZaiko As String
            'PGの印刷条件をセット
            With MDL_LZ16_Main.m_Joken
                .SoukoCd1 = Trim(txtSoukoCd1.Text)
                .SoukoCd2 = Trim(txtSoukoCd2.Text)
                .SoukoCd3 = Trim(txtSoukoCd3.Text)
                ' Entering any warehouse code switches the run to per-warehouse mode: HyojiTable
                ' gains the warehouse columns, backlog rows are matched by product and warehouse,
                ' and group data is loaded for page breaks.
                If .SoukoCd1 <> "" OrElse .SoukoCd2 <> "" OrElse .SoukoCd3 <> "" Then
                    .KaiPage_Souko = 1
                Else
                    .KaiPage_Souko = 0
                End If
                .HinCdFr = Trim(txtHinCdFr.Text)
                .HinCdTo = Trim(txtHinCdTo.Text)
                .HinBnrCd1 = Trim(txtHinBnrCd1.Text)
                .HinBnrCd2 = Trim(txtHinBnrCd2.Text)
                .HinBnrCd3 = Trim(txtHinBnrCd3.Text)
                .HinBnrCd4 = Trim(txtHinBnrCd4.Text)
                .HinBnrCd5 = Trim(txtHinBnrCd5.Text)
                .HinBnrCd6 = Trim(txtHinBnrCd6.Text)
                .SirskCdFr = Trim(txtSirskCdFr.Text)
                .SirskCdTo = Trim(txtSirskCdTo.Text)
            End With

            ' Resets stage 0 of the progress bar that btnSearch created; this method expects
            ' m_frmSyori to exist already.
            m_frmSyori.SetBarValue(1, 0, 0)
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            If m_dsGroup IsNot Nothing Then
                m_dsGroup.Dispose()
                m_dsGroup = Nothing
            End If
            ' HyojiTable is the single source for ShowData, PrintData and GetZaikoGroup; any group
            ' column that GetKaiPageData returns must also exist here, or the Select filter fails.
            m_ds = New DataSet
            dt = New DataTable
            dt.TableName = "HyojiTable"
            dt.Columns.Add("KAISYA_CD", GetType(String))
            dt.Columns.Add("HIN_CD", GetType(String))
            dt.Columns.Add("HIN_NM", GetType(String))
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                dt.Columns.Add("SOUKO_CD", GetType(String))
                dt.Columns.Add("SOUKO_RM", GetType(String))
            End If
            dt.Columns.Add("EIG_ZAIKO_SUR", GetType(Decimal))
            dt.Columns.Add("HTU_ZAN_SUR", GetType(Decimal))
            dt.Columns.Add("JYU_ZAN_SUR", GetType(Decimal))
            dt.Columns.Add("YOTEI_ZAIKO_SUR", GetType(Decimal))
            dt.Columns.Add("TEKISEI_ZAIKO_SUR", GetType(Decimal))
            dt.Columns.Add("KAFUSOKU_SUR", GetType(Decimal))
            dt.Columns.Add("SIRSK_RM", GetType(String))
            m_ds.Tables.Add(dt)

            lstMacroNmZaiko = ""
            ' The call fills the AllSoukoZaiko table read below and returns lstMacroNmZaiko, which
            ' GetKaiPageData needs later; any nonzero result stops GetData with its message in
            ' strMSG.
            retFuncInt = StockListConditions.GetData_AllSoukoZaiko(m_ds, lstMacroNmZaiko, strMSG)
            If retFuncInt <> 0 Then
                Exit Try
            End If
            ' A result of 15 means no data and is returned to btnSearch as-is; other negative
            ' results end with -255.
            retFuncInt = StockListConditions.GetData_Tekisei_HtuZan_JyuZan(m_ds, strMSG)
            If retFuncInt < 0 Then
                Exit Try
            ElseIf retFuncInt = 15 Then
                'データなし
                ret = retFuncInt
                Exit Try
            End If

            ' For each stock row, only the first matching JyuHtuZan row is used; if none matches,
            ' drAll(0) throws, and the Catch reports the error and returns -255.
            For igyo As Integer = 0 To m_ds.Tables("AllSoukoZaiko").Rows.Count - 1
                Dim dr As DataRow = dt.NewRow()
                Dim drAll() As DataRow
                If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                    drAll = m_ds.Tables("JyuHtuZan").
                        Select("HIN_CD = '" & CStr(m_ds.Tables("AllSoukoZaiko").Rows(igyo)("HIN_CD")) &
                               "' AND SOUKO_CD = '" & CStr(m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SOUKO_CD")) & "' ")
                Else
                    drAll = m_ds.Tables("JyuHtuZan").
                        Select("HIN_CD = '" & CStr(m_ds.Tables("AllSoukoZaiko").Rows(igyo)("HIN_CD")) & "' ")
                End If
                ' Rows whose stock, both backlogs and appropriate stock are all zero are left out
                ' of HyojiTable altogether.
                If CDec(m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SUR")) = 0 AndAlso
                    CDec(drAll(0)("HZAN_SUR")) = 0 AndAlso CDec(drAll(0)("JZAN_SUR")) = 0 AndAlso
                    CDec(drAll(0)("TEKISEI_SUR")) = 0 Then
                    '全て0なのでデータをセットしない。ただし、足らないデータの場合もあるのでこのチェックが必須。
                Else
                    dr("KAISYA_CD") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("KAISYA_CD")
                    dr("HIN_CD") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("HIN_CD")
                    dr("HIN_NM") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("HIN_NM")
                    If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                        dr("SOUKO_CD") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SOUKO_CD")
                        dr("SOUKO_RM") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SOUKO_RM")
                    End If
                    dr("EIG_ZAIKO_SUR") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SUR")
                    dr("SIRSK_RM") = m_ds.Tables("AllSoukoZaiko").Rows(igyo)("SIRSK_RM")
                    dr("HTU_ZAN_SUR") = drAll(0)("HZAN_SUR")
                    dr("JYU_ZAN_SUR") = drAll(0)("JZAN_SUR")
                    dr("TEKISEI_ZAIKO_SUR") = drAll(0)("TEKISEI_SUR")

                    ' Projected stock is stock plus the ordering backlog minus the order backlog,
                    ' and the shortfall is projected stock minus appropriate stock. For example,
                    ' stock 100 plus 30 minus 50 gives 80, and 80 minus 90 gives -10.
                    dr("YOTEI_ZAIKO_SUR") = CDec(dr("EIG_ZAIKO_SUR")) + CDec(dr("HTU_ZAN_SUR")) - CDec(dr("JYU_ZAN_SUR"))
                    dr("KAFUSOKU_SUR") = CDec(dr("YOTEI_ZAIKO_SUR")) - CDec(dr("TEKISEI_ZAIKO_SUR"))
                    ' With Jogai_KafusokuZero set, only rows with a negative shortfall are kept; a
                    ' shortfall of 0 or +5 is dropped and -10 is kept. With the flag off, every
                    ' computed row is kept.
                    If Not MDL_LZ16_Main.m_Joken.Jogai_KafusokuZero OrElse CDec(dr("KAFUSOKU_SUR")) < 0 Then
                        dt.Rows.Add(dr)
                    End If
                End If
            Next igyo

            ' Without warehouse codes, m_dsGroup stays Nothing after the disposal above, and every
            ' consumer then treats the data as one company-wide group.
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko <> 0 Then
                m_dsGroup = New DataSet
                retFuncInt = StockListConditions.GetKaiPageData(lstMacroNmZaiko, m_dsGroup, strMSG)
                If retFuncInt < 0 Then
                    Exit Try
                End If
            End If

            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is checked.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMSG = "処理を中止しました。"
                Exit Try
            End If

            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Returns in PO_dr the HyojiTable rows for group row PI_GroupRow, sorted by warehouse and
    ''' product, or by product alone in company-wide mode. It returns 0, or -255 with a message
    ''' shown if the Select throws.
    ''' </summary>
    Private Function GetZaikoGroup(PI_GroupRow As Integer, ByRef PO_dr() As DataRow) As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Dim wk_Sort As String = ""
        Try
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko <> 0 Then
                wk_Sort = wk_Sort & "SOUKO_CD,"
            End If
            wk_Sort = wk_Sort & "HIN_CD"
            If m_dsGroup IsNot Nothing Then
                Dim GrpRow As String = "" 'グループの抽出条件
                Dim colArr() As String = New String() {}
                Dim colStr As String = ""
                Dim dataArr() As String
                Dim dataStr As String
                '使用する文字列作成
                For i As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                    If i = 0 Then
                        colStr = colStr & m_dsGroup.Tables(0).Columns(i).ColumnName
                    Else
                        colStr = colStr & "," & m_dsGroup.Tables(0).Columns(i).ColumnName
                    End If
                Next
                colArr = colStr.Split(","c)
                dataArr = New String() {}
                dataStr = ""
                ' The filter matches every column of the group row with single quotes doubled; a
                ' row holding "01" and "W1" gives KAISYA_CD = '01' AND SOUKO_CD = 'W1' when those
                ' are the column names.
                For i As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                    If i = 0 Then
                        dataStr = CStr(m_dsGroup.Tables(0).Rows(PI_GroupRow)(i))
                        dataStr = dataStr.Replace("'", "''")
                        GrpRow = GrpRow & colArr(i) & " = '" & dataStr & "'"
                    Else
                        dataStr = CStr(m_dsGroup.Tables(0).Rows(PI_GroupRow)(i))
                        dataStr = dataStr.Replace("'", "''")
                        GrpRow = GrpRow & " AND " & colArr(i) & " = '" & dataStr & "'"
                    End If
                Next
                PO_dr = m_ds.Tables("HyojiTable").Select(GrpRow, wk_Sort)
            Else
                ' Without group data, every HyojiTable row of the current company forms the only
                ' group.
                PO_dr = m_ds.Tables("HyojiTable").Select("KAISYA_CD = '" & gstrKaiCd & "'", wk_Sort)
            End If
            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Adds one copy of template sheet 0 per group that has rows, fills it with the group's rows,
    ''' and appends a group subtotal and, on the last such sheet, the company total. PO_ErrMsg is
    ''' not assigned; errors are shown here and reported as -255.
    ''' </summary>
    Private Function ShowData(ByRef PO_ErrMsg As String) As Integer
        Dim strMSG As String = ""
        Dim retFuncInt As Integer
        Dim ret As Integer = -255
        Dim dr() As DataRow = New DataRow() {}
        Dim grpCount As Integer = 0
        Dim sUnit As typTotal = Nothing
        Dim sKai As typTotal = Nothing
        Dim OutSheetNm As String = ""
        Dim ShoukeiCol As Integer = 1
        Dim actRow As Integer
        Try
            spdMain.Sheets(0).Visible = False
            spdMain.Sheets(0).SheetName = C_XLS_SHEET_NM
            retFuncInt = 0
            ' grpCount is the index of the last group row, so the loops below run grpCount + 1
            ' times, exactly once in company-wide mode.
            If m_dsGroup Is Nothing Then
                grpCount = 0
            Else
                grpCount = m_dsGroup.Tables(0).Rows.Count - 1
            End If
            ' The company total goes on the sheet of the last group that has rows.
            Dim lastRow As Integer = grpCount
            ' With three groups where group 2 has no rows, lastRow ends at 1; the loop stops at
            ' index 0 without selecting it, so a lone remaining group 0 becomes lastRow.
            Do While lastRow > 0
                If GetZaikoGroup(lastRow, dr) < 0 Then Exit Try
                If dr.Length <> 0 Then Exit Do
                lastRow -= 1
            Loop
            For kRow As Integer = 0 To grpCount 'グループ化の行数分繰り返す
                If GetZaikoGroup(kRow, dr) < 0 Then Exit Try
                If dr.Length <> 0 Then
                    retFuncInt += 1
                    Dim objSheet1 As FarPoint.Win.Spread.SheetView = Nothing
                    ' The template is copied by XML serialization and reloading, so each group
                    ' sheet inherits sheet 0's columns, headers and styles without sharing the
                    ' same object.
                    objSheet1 = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(CType(spdMain.Sheets(0), FarPoint.Win.ISerializeSupport), "CopySheet"), "CopySheet")
                    If objSheet1 Is Nothing Then
                        strMSG = "シートのコピーに失敗しました"
                        Exit Try
                    End If
                    If m_dsGroup Is Nothing Then
                        objSheet1.SheetName = SpdComm.CheckSameSheetNm(spdMain, gstrKaiRyk)
                    Else
                        OutSheetNm = ""
                        For c As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                            ' Values from the even-indexed group columns from index 2 on are
                            ' trimmed and joined with underscores; for a six-column row this is
                            ' the value at 2 plus "_" plus the value at 4. The joined name also
                            ' labels the subtotal row.
                            If c > 1 AndAlso c Mod 2 = 0 Then
                                If OutSheetNm = "" Then
                                    OutSheetNm = OutSheetNm & CStr(m_dsGroup.Tables(0).Rows(kRow)(c)).Trim
                                Else
                                    OutSheetNm = OutSheetNm & "_" & CStr(m_dsGroup.Tables(0).Rows(kRow)(c)).Trim
                                End If
                            End If
                        Next
                        objSheet1.SheetName = SpdComm.CheckSameSheetNm(spdMain, OutSheetNm)
                    End If
                    objSheet1.Visible = True
                    spdMain.Sheets.Add(objSheet1)
                    ' retFuncInt counts the sheets added so far, and sheet 0 is the template, so
                    ' index retFuncInt is the sheet just added.
                    With spdMain.Sheets.Item(retFuncInt)
                        actRow = 0
                        For j As Integer = 0 To dr.Length - 1
                            .AddRows(.RowCount, 1)
                            actRow = .RowCount - 1
                            ' Columns 0, 1 and 8 use the text style and columns 2 to 7 the
                            ' quantity style, in line with enmCol.
                            .Cells(actRow, 0, actRow, 1).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 8, actRow, 8).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 2, actRow, 7).StyleName = C_STYLENAME_SUR
                            .Cells(actRow, 0).Text = CStr(dr(j)("HIN_CD")).Trim
                            .Cells(actRow, 1).Text = CStr(dr(j)("HIN_NM")).Trim
                            .Cells(actRow, 2).Value = CDec(dr(j)("EIG_ZAIKO_SUR"))
                            .Cells(actRow, 3).Value = CDec(dr(j)("HTU_ZAN_SUR"))
                            .Cells(actRow, 4).Value = CDec(dr(j)("JYU_ZAN_SUR"))
                            .Cells(actRow, 5).Value = CDec(dr(j)("YOTEI_ZAIKO_SUR"))
                            .Cells(actRow, 6).Value = CDec(dr(j)("TEKISEI_ZAIKO_SUR"))
                            .Cells(actRow, 7).Value = CDec(dr(j)("KAFUSOKU_SUR"))
                            .Cells(actRow, 8).Value = CStr(dr(j)("SIRSK_RM"))
                            '拠点計の加算
                            sUnit.Eig_Sur += CDec(dr(j)("EIG_ZAIKO_SUR"))
                            sUnit.HtuZan_Sur += CDec(dr(j)("HTU_ZAN_SUR"))
                            sUnit.JyuZan_Sur += CDec(dr(j)("JYU_ZAN_SUR"))
                            sUnit.YoteiZaiko_Sur += CDec(dr(j)("YOTEI_ZAIKO_SUR"))
                            sUnit.TekiseiZaiko_Sur += CDec(dr(j)("TEKISEI_ZAIKO_SUR"))
                            sUnit.Kafusoku_Sur += CDec(dr(j)("KAFUSOKU_SUR"))
                            '会社計の加算
                            sKai.Eig_Sur += CDec(dr(j)("EIG_ZAIKO_SUR"))
                            sKai.HtuZan_Sur += CDec(dr(j)("HTU_ZAN_SUR"))
                            sKai.JyuZan_Sur += CDec(dr(j)("JYU_ZAN_SUR"))
                            sKai.YoteiZaiko_Sur += CDec(dr(j)("YOTEI_ZAIKO_SUR"))
                            sKai.TekiseiZaiko_Sur += CDec(dr(j)("TEKISEI_ZAIKO_SUR"))
                            sKai.Kafusoku_Sur += CDec(dr(j)("KAFUSOKU_SUR"))
                        Next j

                        If MDL_LZ16_Main.m_Joken.KaiPage_Souko <> 0 Then
                            .AddRows(.RowCount, 1)
                            actRow = .RowCount - 1
                            .Cells(actRow, 0, actRow, 1).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 8, actRow, 8).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 2, actRow, 7).StyleName = C_STYLENAME_SUR
                            .Cells(actRow, 1).Text = OutSheetNm & " 計"
                            .Cells(actRow, 2).Value = sUnit.Eig_Sur
                            .Cells(actRow, 3).Value = sUnit.HtuZan_Sur
                            .Cells(actRow, 4).Value = sUnit.JyuZan_Sur
                            .Cells(actRow, 5).Value = sUnit.YoteiZaiko_Sur
                            .Cells(actRow, 6).Value = sUnit.TekiseiZaiko_Sur
                            .Cells(actRow, 7).Value = sUnit.Kafusoku_Sur
                            sUnit.Initialize()
                            ' ShoukeiCol counts the total rows at the bottom of the sheet: the
                            ' subtotal freezes 1 trailing row, and the increment to 2 lets a
                            ' following company total freeze and colour both rows.
                            .FrozenTrailingRowCount = ShoukeiCol
                            .Cells(.RowCount - ShoukeiCol, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - ShoukeiCol, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            ShoukeiCol = ShoukeiCol + 1
                        End If

                        ' The company total goes on the sheet of the last group with rows, since
                        ' empty groups get no sheet at all.
                        If kRow = lastRow Then
                            .AddRows(.RowCount, 1)
                            actRow = .RowCount - 1
                            .Cells(actRow, 0, actRow, 1).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 8, actRow, 8).StyleName = C_STYLENAME_TEXT
                            .Cells(actRow, 2, actRow, 7).StyleName = C_STYLENAME_SUR
                            .Cells(actRow, 1).Text = gstrKaiRyk & " 計"
                            .Cells(actRow, 2).Value = sKai.Eig_Sur
                            .Cells(actRow, 3).Value = sKai.HtuZan_Sur
                            .Cells(actRow, 4).Value = sKai.JyuZan_Sur
                            .Cells(actRow, 5).Value = sKai.YoteiZaiko_Sur
                            .Cells(actRow, 6).Value = sKai.TekiseiZaiko_Sur
                            .Cells(actRow, 7).Value = sKai.Kafusoku_Sur
                            sKai.Initialize()
                            .FrozenTrailingRowCount = ShoukeiCol
                            .Cells(.RowCount - ShoukeiCol, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - ShoukeiCol, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        End If
                        ' Reset for the next sheet, so each sheet's frozen count starts again at
                        ' one.
                        ShoukeiCol = 1
                    End With

                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMSG = "処理を中止しました。"
                        Exit Try
                    End If
                End If
            Next kRow

            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function


    ''' <summary>
    ''' Sets the form's controls for the requested mode; F10 and F11 become usable only in Hyoji
    ''' mode, after a search has filled the data they read. An unknown mode only produces a message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMSG As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '起動時にエラー(コントロールの状態は初期、メッセージはエラー)
                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '起動時(閉じるボタン以外は無効、データ項目可視状態、データ部は入力可の初期状態、件数は0)
                    pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtSoukoCd1

                Case MyMode.Hyoji
                    '読込完了後

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    strMSG = "入力パラメータが不正です。" & vbNewLine &
                        "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            'フォームのモードを設定
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Empty overrides: F5, F6, F8 and F9 do nothing on this form, and SubChangeMode keeps those
    ''' keys out of use in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>
    ''' Prints the report: it picks a printer, builds the workbook with PrintCommon, logs the
    ''' action, and then previews or prints directly depending on chkPreview.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMSG As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '前回使用したプリンターで印刷
            Dim wk As String = ""
            Dim WinPrinter As Boolean = False
            Dim DefaultPrinter As String = ""
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", wk)
            Dim NowPrinter As String = ""

            ' The helper returns the previously used printer when it is usable, or "" along with
            ' the default printer name in DefaultPrinter.
            NowPrinter = Com02.Com02_CheckWanPrinter(wk, DefaultPrinter, WinPrinter)
            If NowPrinter = "" Then
                NowPrinter = DefaultPrinter
                ' The run stops only when preview is off and no printer name is available; with
                ' preview on, it continues even with an empty printer name.
                If chkPreview.Checked = False And NowPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If
            FK01.FK01_SetDefaultPrinter(NowPrinter)

            ' PrintCommon returns its error text in strMSG, which the Finally block shows; it may
            ' leave m_frmSyori open, which the Finally block also closes.
            If PrintCommon(False, strMSG) < 0 Then
                Exit Try
            End If

            Call FK01_WriteOpeLog("印刷", "" _
                & "倉庫: " & txtSoukoCd1.Text & "/" & txtSoukoCd2.Text & "/" & txtSoukoCd3.Text _
                & ", 商品: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text _
                & ", 商品分類: " & txtHinBnrCd1.Text & "/" & txtHinBnrCd2.Text & "/" & txtHinBnrCd3.Text _
                & "/" & txtHinBnrCd4.Text & "/" & txtHinBnrCd5.Text & "/" & txtHinBnrCd6.Text _
                & ", 仕入先: " & txtSirskCdFr.Text & " ～ " & txtSirskCdTo.Text)
            Dim fcpr As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\予定在庫一覧表", NowPrinter)
            Try
                ' The document is taken from XlsxReport1, which PrintData has just built, so
                ' PrintCommon must succeed before this line runs.
                fcpr.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                If chkPreview.Checked = True Then
                    fcpr.ShowDialog(Me)
                Else
                    Call fcpr.PrintDirect()
                End If
            Finally
                ' The inner Finally disposes the preview form even when ShowDialog or PrintDirect
                ' throws.
                fcpr.Dispose()
                fcpr = Nothing
            End Try
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    'フォアグランドウィンドウ化と処理中画面消去
                    Call FK01.FK01_FncToTopGamen(Me.Handle)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            '表示をもとに戻す
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Exports the spread sheets to Excel with a condition header built from m_Joken; it reads the
    ''' displayed sheets rather than m_ds.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMSG As String = ""
        Dim sprtName As New System.Text.StringBuilder

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            With MDL_LZ16_Main.m_Joken
                '条件の編集
                sprtName.Length = 0
                ' A product range line is added only when the To code is set; the Validated
                ' handler copies From into an empty To, so entering only From still produces a
                ' line.
                If .HinCdTo <> "" Then
                    sprtName.AppendLine("商品コード：" & .HinCdFr & "～" & .HinCdTo)
                End If
                If Not (.HinBnrCd1 = "" And .HinBnrCd2 = "" And .HinBnrCd3 = "" And
                        .HinBnrCd4 = "" And .HinBnrCd5 = "" And .HinBnrCd6 = "") Then
                    sprtName.AppendLine(gstrHIN_BNR1 & "：" & .HinBnrCd1 & " " & gstrHIN_BNR2 & "：" & .HinBnrCd2 & " " & gstrHIN_BNR3 & "：" & .HinBnrCd3 _
                                   & gstrHIN_BNR4 & "：" & .HinBnrCd4 & gstrHIN_BNR5 & "：" & .HinBnrCd5 & gstrHIN_BNR6 & "：" & .HinBnrCd6)
                End If
                If .SirskCdTo <> "" Then
                    sprtName.AppendLine("仕入先コード：" & .SirskCdFr & "～" & .SirskCdTo)
                End If
                ' HinKbn1 to HinKbn5 are read from m_Joken; this form itself does not assign them.
                If Not (.HinKbn1 = "" And .HinKbn2 = "" And .HinKbn3 = "" And .HinKbn4 = "" And .HinKbn5 = "") Then
                    sprtName.AppendLine(gstrHIN_KBN1 & "：" & .HinKbn1 & " " & gstrHIN_KBN2 & "：" & .HinKbn2 & " " & gstrHIN_KBN3 & "：" & .HinKbn3 & " " &
                                        gstrHIN_KBN4 & "：" & .HinKbn4 & " " & gstrHIN_KBN5 & "：" & .HinKbn5)
                End If
            End With

            FK01_WriteOpeLog("エクセル", "" _
                & "倉庫: " & txtSoukoCd1.Text & "/" & txtSoukoCd2.Text & "/" & txtSoukoCd3.Text _
                & ", 商品: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text _
                & ", 商品分類: " & txtHinBnrCd1.Text & "/" & txtHinBnrCd2.Text & "/" & txtHinBnrCd3.Text _
                & "/" & txtHinBnrCd4.Text & "/" & txtHinBnrCd5.Text & "/" & txtHinBnrCd6.Text _
                & ", 仕入先: " & txtSirskCdFr.Text & " ～ " & txtSirskCdTo.Text)
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, sprtName, strMSG)
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    'フォアグランドウィンドウ化と処理中画面消去
                    Call FK01.FK01_FncToTopGamen(Me.Handle)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks that the template exists, opens a progress form, rebuilds m_prtJoken and the design
    ''' fields, and runs PrintData. It returns 0 only on full success and reports errors through
    ''' PO_ErrMsg instead of showing them.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""

            'デザインファイルがあるか？
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & C_XLS_FMT_FILENM, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & C_XLS_FMT_FILENM & ")"
                Exit Try
            End If

            'プログレスバーを表示します
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            m_outPageCount = 0                        'Excel出力時の現在ページ

            '印刷条件の編集
            With MDL_LZ16_Main.m_Joken
                '条件の編集
                m_prtJoken.Length = 0
                If .HinCdTo <> "" Then
                    m_prtJoken.AppendLine("商品コード：" & .HinCdFr & "～" & .HinCdTo & " ")
                End If
                If Not (.HinBnrCd1 = "" And .HinBnrCd2 = "" And .HinBnrCd3 = "" And
                        .HinBnrCd4 = "" And .HinBnrCd5 = "" And .HinBnrCd6 = "") Then
                    m_prtJoken.AppendLine(gstrHIN_BNR1 & "：" & .HinBnrCd1 & " " & gstrHIN_BNR2 & "：" & .HinBnrCd2 & " " & gstrHIN_BNR3 & "：" & .HinBnrCd3 _
                                   & gstrHIN_BNR4 & "：" & .HinBnrCd4 & gstrHIN_BNR5 & "：" & .HinBnrCd5 & gstrHIN_BNR6 & "：" & .HinBnrCd6 & " ")
                End If
                If .SirskCdTo <> "" Then
                    m_prtJoken.AppendLine("仕入先コード：" & .SirskCdFr & "～" & .SirskCdTo & " ")
                End If
                If Not (.HinKbn1 = "" And .HinKbn2 = "" And .HinKbn3 = "" And .HinKbn4 = "" And .HinKbn5 = "") Then
                    m_prtJoken.AppendLine(gstrHIN_KBN1 & "：" & .HinKbn1 & " " & gstrHIN_KBN2 & "：" & .HinKbn2 & " " & gstrHIN_KBN3 & "：" & .HinKbn3 & " " &
                                          gstrHIN_KBN4 & "：" & .HinKbn4 & " " & gstrHIN_KBN5 & "：" & .HinKbn5 & " ")
                End If
            End With

            ' The design fields must be set before PrintData, because KaiPage, PrintTotalLine and
            ' PrintKeisen all calculate rows and columns from them.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_Cols = C_DSN_COLS
            m_Design_SheetNm = C_XLS_SHEET_NM
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            'フォアグランドウィンドウ化と処理中画面消去
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Fills the template workbook in Design mode, group by group in the same order as ShowData,
    ''' with page breaks between groups, group subtotals and a final company total. It returns 0 on
    ''' success and -255 otherwise.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strMSG As String = ""
        Dim outRow As Integer
        Dim ret As Integer = -255
        Dim prtName As String = ""
        Dim RowCount As Integer
        Dim dr() As DataRow = New DataRow() {}
        Dim sUnit As typTotal = Nothing
        Dim sKai As typTotal = Nothing
        Dim kaipageFl As Boolean = False
        Dim kaipageValue() As String = New String() {"**実在庫数量", "**発注残数量", "**受注残数量", "**予定在庫数量", "**適正在庫数量", "**過不足数量"}
        Dim ColTitle As String = ""

        Try
            With XlsxReport1
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                .FileName = gstrXlsDirNm & "\" & C_XLS_FMT_FILENM
                ' Report.Start, File and Page.Start open the template and its sheet, and
                ' Page.Repeat makes rows 1 to 31 the block that each new page copies.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Design, C_XLS_SHEET_NM)
                .Report.File()
                .Page.Start(m_Design_SheetNm, "1")
                .Page.Repeat(1, m_Design_PageRow) '第一行から1ページあたり行数までを繰り返し印字

                m_xlsOutRowCount = 0 'Excel出力の行数
                m_outPageCount = 0 'Excel出力時の現在ページ

                If m_dsGroup Is Nothing Then
                    RowCount = 0
                Else
                    RowCount = m_dsGroup.Tables(0).Rows.Count - 1
                End If
                For kRow As Integer = 0 To RowCount 'グループ化の行数分繰り返す
                    If GetZaikoGroup(kRow, dr) < 0 Then Exit Try
                    ' Every group after the first sets the flag that forces a page break before
                    ' its first printed row; the flag stays set through empty groups until a row
                    ' is written.
                    If kRow <> 0 Then
                        kaipageFl = True
                    End If
                    If dr.Length <> 0 Then
                        'グループ見出しを作る
                        If m_dsGroup Is Nothing Then
                            prtName = ""
                        Else
                            prtName = ""
                            For i As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                                If i > 1 AndAlso i Mod 2 = 0 Then
                                    If prtName = "" Then
                                        prtName = prtName & CStr(m_dsGroup.Tables(0).Rows(kRow)(i)).Trim
                                    Else
                                        prtName = prtName & "_" & CStr(m_dsGroup.Tables(0).Rows(kRow)(i)).Trim
                                    End If
                                End If
                            Next
                        End If
                        ' Header cells are filled once here for the first page; KaiPage fills them
                        ' again on every later page.
                        If m_outPageCount = 0 Then
                            m_outPageCount = 1
                            .Cell("**処理会社").Value = "会社：" & gstrKaiRyk
                            .Cell("**条件").Value = m_prtJoken.ToString()
                            .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            If m_dsGroup Is Nothing Then
                                prtName = ""
                                .Cell("**グループ").Value = ""
                            Else
                                If Not prtName = "" Then
                                    .Cell("**グループ").Value = "改ページ： " & prtName
                                End If
                            End If
                        End If
                        For j As Integer = 0 To dr.Length - 1
                            ' KaiPage runs before each row and starts a new page when a break is
                            ' forced or the current page is full; ColTitle is passed as given and
                            ' this method leaves it empty.
                            Call KaiPage(prtName, kaipageFl, ColTitle)
                            kaipageFl = False
                            outRow = m_xlsOutRowCount
                            ' Each named cell is addressed at row offset outRow from its template
                            ' position, so every data line lands m_xlsOutRowCount rows below the
                            ' first data row.
                            .Cell("**実在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**発注残数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**受注残数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**予定在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**適正在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**過不足数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**商品コード", 0, outRow).Value = CStr(dr(j)("HIN_CD")).Trim
                            .Cell("**商品名", 0, outRow).Value = CStr(dr(j)("HIN_NM")).Trim
                            .Cell("**実在庫数量", 0, outRow).Value = dr(j)("EIG_ZAIKO_SUR")
                            .Cell("**発注残数量", 0, outRow).Value = dr(j)("HTU_ZAN_SUR")
                            .Cell("**受注残数量", 0, outRow).Value = dr(j)("JYU_ZAN_SUR")
                            .Cell("**予定在庫数量", 0, outRow).Value = dr(j)("YOTEI_ZAIKO_SUR")
                            .Cell("**適正在庫数量", 0, outRow).Value = dr(j)("TEKISEI_ZAIKO_SUR")
                            .Cell("**過不足数量", 0, outRow).Value = dr(j)("KAFUSOKU_SUR")
                            .Cell("**仕入略名", 0, outRow).Value = dr(j)("SIRSK_RM")
                            sUnit.Eig_Sur += CDec(dr(j)("EIG_ZAIKO_SUR"))
                            sUnit.HtuZan_Sur += CDec(dr(j)("HTU_ZAN_SUR"))
                            sUnit.JyuZan_Sur += CDec(dr(j)("JYU_ZAN_SUR"))
                            sUnit.YoteiZaiko_Sur += CDec(dr(j)("YOTEI_ZAIKO_SUR"))
                            sUnit.TekiseiZaiko_Sur += CDec(dr(j)("TEKISEI_ZAIKO_SUR"))
                            sUnit.Kafusoku_Sur += CDec(dr(j)("KAFUSOKU_SUR"))
                            sKai.Eig_Sur += CDec(dr(j)("EIG_ZAIKO_SUR"))
                            sKai.HtuZan_Sur += CDec(dr(j)("HTU_ZAN_SUR"))
                            sKai.JyuZan_Sur += CDec(dr(j)("JYU_ZAN_SUR"))
                            sKai.YoteiZaiko_Sur += CDec(dr(j)("YOTEI_ZAIKO_SUR"))
                            sKai.TekiseiZaiko_Sur += CDec(dr(j)("TEKISEI_ZAIKO_SUR"))
                            sKai.Kafusoku_Sur += CDec(dr(j)("KAFUSOKU_SUR"))
                            ' Borders are drawn at the current row before m_xlsOutRowCount
                            ' advances, and PrintKeisen positions them from that counter.
                            If PrintKeisen() < 0 Then
                                Exit Try
                            End If
                            m_xlsOutRowCount += m_Design_Rows
                        Next j
                        ' Group subtotals are printed only in per-warehouse mode; sUnit is then
                        ' reset for the next group.
                        If MDL_LZ16_Main.m_Joken.KaiPage_Souko <> 0 Then
                            Call PrintTotalLine(sUnit, prtName, ColTitle)
                            sUnit.Initialize()
                        End If
                    End If

                    ' The printed company total is written after the last group even when that
                    ' group has no rows.
                    If kRow = RowCount Then
                        Call PrintTotalLine(sKai, gstrKaiRyk, ColTitle)
                    End If

                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMSG = "処理を中止しました。"
                        Exit Try
                    End If
                Next kRow

                .Page.End()
                .Report.End()
                ret = 0

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            Try
                ' Runs after both success and failure so the report is ended even when an exit
                ' skipped the calls above; any error from these calls is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' 改ページ処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_GroupNm As String, ByVal PI_KaiPageFl As Boolean, PI_HinBnrTitle As String) As Boolean
        Dim ret As Boolean = False
        ' Absolute template row of the next line: with start row 7, a counter of 24 gives 31,
        ' which reaches the page limit, so each page holds 24 data lines (rows 7 to 30).
        Dim RowsTotal As Integer = m_xlsOutRowCount + m_Design_StartRow
        With Me.XlsxReport1
            If PI_KaiPageFl = True Or
               RowsTotal >= m_Design_PageRow Or
               RowsTotal + (m_Design_Rows - 1) > m_Design_PageRow Then
                .Page.Next(True)            '改ページ
                .Page.Repeat(1, m_Design_PageRow) '第一行から1ページあたり行数までを繰り返し印字
                '改ページ部分に繰り返されるセルを収集
                .Cell("**処理会社").Value = "会社：" & gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken.ToString()
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**分類名タイトル").Value = PI_HinBnrTitle
                ' The group label is rewritten only for a non-empty name, so in company-wide mode
                ' the cell keeps its template content.
                If PI_GroupNm <> "" Then
                    .Cell("**グループ").Value = "改ページ： " & PI_GroupNm
                End If

                m_xlsOutRowCount = 0 'Excel出力の行数
                m_outPageCount += 1 'Excel出力時の現在ページ
                ret = True
            End If
        End With
        Return ret
    End Function

    ''' <summary>
    ''' Writes one bold total line labelled with PI_GroupNm, using the same named cells as the data
    ''' rows, then draws its borders and advances the row counter.
    ''' </summary>
    Private Function PrintTotalLine(ByVal PI_typTotal As typTotal, ByVal PI_GroupNm As String, PI_HinBnrTitle As String) As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Dim kaipageValue() As String = New String() {"**実在庫数量", "**発注残数量", "**受注残数量", "**予定在庫数量", "**適正在庫数量", "**過不足数量"}
        Try
            PI_GroupNm = PI_GroupNm.Replace("改ページ：", "")
            With Me.XlsxReport1
                ' The False flag means a total line moves to a new page only when the current one
                ' is full, so it normally stays under its group's last row.
                KaiPage(PI_GroupNm, False, PI_HinBnrTitle)
                Dim outRow As Integer = m_xlsOutRowCount
                .Cell("**実在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**発注残数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**受注残数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**予定在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**適正在庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**過不足数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**商品名", 0, outRow).Value = PI_GroupNm & "計"
                .Cell("**実在庫数量", 0, outRow).Value = PI_typTotal.Eig_Sur
                .Cell("**発注残数量", 0, outRow).Value = PI_typTotal.HtuZan_Sur
                .Cell("**受注残数量", 0, outRow).Value = PI_typTotal.JyuZan_Sur
                .Cell("**予定在庫数量", 0, outRow).Value = PI_typTotal.YoteiZaiko_Sur
                .Cell("**適正在庫数量", 0, outRow).Value = PI_typTotal.TekiseiZaiko_Sur
                .Cell("**過不足数量", 0, outRow).Value = PI_typTotal.Kafusoku_Sur
                ' For example, with a counter of 5 the total sits on row 12, and the bold range
                ' runs from column 1 to column 9.
                Dim count As Integer = m_Design_StartRow + Me.m_xlsOutRowCount
                .Pos(1, count, m_Design_Cols + 1, count + m_Design_Rows - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                If PrintKeisen() < 0 Then
                    Exit Try
                End If
            End With
            m_xlsOutRowCount += m_Design_Rows
            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Draws thin black borders around the current output line, from row 7 plus the row counter and
    ''' across columns 1 to 9. Applying LineRight to the whole range also draws the lines between
    ''' the cells.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Try
            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim colFr As Integer = 1
                Dim rowFr As Integer = m_Design_StartRow + m_xlsOutRowCount
                Dim colTo As Integer = colFr + m_Design_Cols
                Dim rowTo As Integer = rowFr + m_Design_Rows - 1
                .Pos(colFr, rowFr, colTo, rowTo).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colFr, rowFr, colTo, rowFr).Attr.LineTop(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colFr, rowTo, colTo, rowTo).Attr.LineBottom(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colFr, rowFr, colFr, rowTo).Attr.LineLeft(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colTo, rowFr, colTo, rowTo).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
            End With
            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Report errors raised by XlsxReport1 are handed to the shared Com02 handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    ''' <summary>
    ''' When To sorts before From as a string, it becomes a copy of From together with its name
    ''' label; an empty To counts as smaller, so entering only "A10" gives the range "A10" to "A10".
    ''' </summary>
    Private Sub txtHinCdFrFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule as the product range: an empty or smaller To code takes the supplier
    ''' From code and its name label.
    ''' </summary>
    Private Sub txtSirskCdFrFr_Validated(sender As Object, e As EventArgs) Handles txtSirskCdFr.Validated
        If txtSirskCdTo.Text < txtSirskCdFr.Text Then
            txtSirskCdTo.Text = txtSirskCdFr.Text
            lblSirskRmTo.Text = lblSirskRmFr.Text
        End If
    End Sub

    '初期値設定項目を取得(Iniファイル)
    Private Function ReadIni() As Integer
        Dim strMSG As String = ""
        Dim WORK As String = ""
        Dim ret As Integer = -255
        Try
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_KafusokuZero", WORK) = 0 And WORK = "1" Then
                MDL_LZ16_Main.m_Joken.Jogai_KafusokuZero = True
            Else
                MDL_LZ16_Main.m_Joken.Jogai_KafusokuZero = False
            End If

            ' WORK is cleared before each read, and the box then receives whatever WORK holds
            ' afterwards; the return codes are not checked here.
            WORK = ""
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoCd1", WORK)
            txtSoukoCd1.Text = WORK
            WORK = ""
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoCd2", WORK)
            txtSoukoCd2.Text = WORK
            WORK = ""
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoCd3", WORK)
            txtSoukoCd3.Text = WORK

            WORK = ""
            ret = 0
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    '初期値設定項目を記録(Iniファイル)
    Private Function WriteIni() As Integer
        Dim strMSG As String = ""
        Dim ret As Integer = -255
        Try

            If MDL_LZ16_Main.m_Joken.Jogai_KafusokuZero Then
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_KafusokuZero", "1")
            Else
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_KafusokuZero", "0")
            End If

            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoCd1", txtSoukoCd1.Text)
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoCd2", txtSoukoCd2.Text)
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoCd3", txtSoukoCd3.Text)

            ret = 0
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + vbNewLine + vbNewLine +
                st.GetMethod.ReflectedType.ToString +
                vbNewLine + st.GetMethod.Name
            Exit Try
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function
End Class
