' Builds a billing-trend screen that lists, for each billing client, one row per billing close
' date with the previous balance, receipts, carry-over, sales with and without tax, tax and
' current balance, and can print the same data or send it to Excel. A search runs FncErrCheck,
' then ReadData, which collects close dates per client and asks FK26 for one summary row per date,
' then ShowData, which copies a hidden template sheet once per client. All results are held in the
' shared BillingTrendQueries.TrendDataSet (one table per client) and
' BillingTrendQueries.m_tokskTbl (one header row per client), and the code assumes both are in the
' same order. Printing copies the layout constants into the m_Design_* fields in PrintCommon
' before PrintData and MakeNewPage fill the template. Search conditions, window geometry, the
' preview flag and the last printer are read from and written back to the program's ini file.
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread

''' <summary>
''' Form whose F10 and F11 overrides print and export; the F5 to F9 overrides are left empty.
''' SubChangeMode decides which of these keys can be used.
''' </summary>
Public Class BillingTrendForm

    '   帳票処理定数
    Private Const C_STYLENAME_TEXT As String = "styText"   '   スタイル名=文字
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"   '   スタイル名=文字(右寄せ)
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"   '   スタイル名=文字(中央寄せ)
    ''' <summary>
    ''' Named Spread style used for amount cells; SetSpdDefine registers it and ShowData applies it
    ''' to columns 1 to KonkaiZan.
    ''' </summary>
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"   '   スタイル名=金額

    Private Const C_XLS_SHEET_NM As String = "請求推移表"
    ''' <summary>
    ''' First detail row of the print design; PrintKeisen adds the per-page output count to it,
    ''' minus one, to find the row to draw borders on.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10  'デザインの開始行

    Private Const C_DSN_COLS As Integer = 8          'レイアウトの列数
    ''' <summary>
    ''' Rows in one page of the design; MakeNewPage repeats this many rows for every new page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 61     '1ページあたりのデザインの行数
    ''' <summary>
    ''' Detail rows that fit on one printed page; PrintData starts a new page once this many rows
    ''' are on the current one.
    ''' </summary>
    Private Const C_DSN_MEI_CNT As Integer = 51   'データ行数

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"   'excel変換マクロ名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Private m_mode As MyMode
    ''' <summary>
    ''' Detail rows written to the current printed page; PrintData resets it at each client and each
    ''' page break, and PrintKeisen reads it to place borders.
    ''' </summary>
    Private m_xlsOutRowCount As Integer           'Excel出力済み行数

    '   Excel2007帳票帳票用
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' These m_Design_* fields are set from the C_DSN_* constants in PrintCommon, and PrintData,
    ''' MakeNewPage and PrintKeisen read them, so PrintCommon must run before printing.
    ''' </summary>
    Private m_Design_StartRow As Integer        '明細の開始行
    Private m_Design_Cols As Integer          'レイアウトの列数
    Private m_Design_PageRow As Integer     '1ページあたりのデザインの行数
    Private m_Design_MeiCnt As Integer     '明細データ行数
    Private m_Design_ShtNm As String      'デザインのシート名

    ''' <summary>
    ''' Screen states set by SubChangeMode: InitErr disables everything after a failed load, Init
    ''' shows the condition panel, and Display shows results with F10 and F11 enabled.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Display

    End Enum

    ''' <summary>
    ''' Spread column positions by ordinal, 0 for SimeYmd to 8 for CollectionAmount; ShowData uses
    ''' KonkaiZan (7) as the last currency column and hides CollectionAmount when the collection
    ''' option is off.
    ''' </summary>
    Private Enum enmCol

        SimeYmd
        Zenkai
        KonkaiNyu
        Kurikosi
        KonkaiUri_Nuki
        KonkaiZei
        KonkaiUri
        KonkaiZan
        CollectionAmount

        ListEnd

    End Enum
    ''' <summary>
    ''' Builds the form, restores saved window size and position and the preview flag, prepares the
    ''' grid styles, printer list and entry fields, and reloads saved conditions. An error at any
    ''' step shows a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        Dim strMsg As String = ""
        Dim strWk As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call Me.InitializeComponent()

        Try

            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = lblFrmTitle.Text  'フォームキャプション

            ' The condition panel stays hidden until SubChangeMode(Init) shows it during Load.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Size and position are restored only when the saved state is neither Maximized nor
            ' Minimized, so a window saved while minimized comes back at its designer size.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                If strWk = CStr(FormWindowState.Maximized) Then      '保存前の状態が最大化なら元に戻す
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CStr(FormWindowState.Minimized) Then
                    'ウインドウの幅
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                        Me.Width = CInt(strWk)
                    End If
                    'ウインドウの高さ
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    'ウインドウの上位置
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    'ウインドウの左位置
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If
            'プレビュー
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0 And strWk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' The print template is named from the program ID and name, e.g. ID "X1" and name "Y"
            ' give FkHb_ListFmtX1_Y.xlsx, looked up later under FK01.gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            ' Each SendToBack puts the panel furthest back, so pnlTitle ends up at the back and
            ' WinForms docks it first, then pnlFoot, and the Fill panel gets the space that is
            ' left.
            Call pnl1.SendToBack()
            Call pnlFoot.SendToBack()
            Call pnlTitle.SendToBack()

            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine has already shown its own message on failure, so the constructor simply
            ' stops here.
            If SetSpdDefine() <> 0 Then Exit Sub

            MDL_LU14_Main.m_Joken.Initialize()

            pnlTokskInfo.Visible = False
            'セレクト文字列の取得
            Call cboNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn)
            ' Index 0 is the entry that FK04_SetCombo_NyukinGrp adds when its first argument is
            ' True; FncErrCheck treats index 0 as no group chosen.
            cboNyukinGrpKbn.SelectedIndex = 0

            ClientCodeBox.Text = ""
            ClientNameLabel.Text = ""
            txtSimeDate_To.Text = ""
            txtSimeDate_From.Text = ""

            CollectionShowCheck.Checked = False

            ClientCodeLabel.Text = ""
            ClientNameDisplayLabel.Text = ""
            lblSeiqSimYmd.Text = ""
            FixedDateLabel.Text = ""
            BusinessNameLabel.Text = ""
            CollectionNameLabel.Text = ""

            ' Loads the saved client code and date range into m_Joken; Load copies them into the
            ' fields afterwards.
            ReadIni()

            ' On failure InitPrinter fills strMsg, which the Finally block shows before the form
            ' is aborted.
            If InitPrinter(strMsg) < 0 Then Exit Sub

            ' Called with Nothing so the client labels are refreshed; it only does work when
            ' ClientCodeBox.Modified is set.
            txtSeqskCd_Validated(Nothing, Nothing)

        Catch ex As Exception
            ' Every handler in this form builds its error text the same way: the exception message
            ' followed by the reflected type and method name of frame 0.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name

        Finally

            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the form could not be set up.
                Me.DialogResult = DialogResult.Abort

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers the form as the active program, binds shortcut keys, then fills the conditions
    ''' either from launch parameters (and searches at once) or from the conditions saved in
    ''' m_Joken.
    ''' </summary>
    Private Sub FRM_LU14_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strMsg As String = ""

        Try


            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Four launch parameters mean the screen was opened from another program: parameter 2
            ' picks the deposit group and parameter 3 is the close date in the stored format,
            ' converted by Com06_99toDD for display.
            If FK01.gstrAddParam.Length = 4 Then

                FK04.FK04_GetComboSelectIndex(Me.cboNyukinGrpKbn, FK01.gstrAddParam(2), True, 0, 1)

                ' The client code is cleared for a launched search so that only the deposit group
                ' limits the results.
                Me.ClientCodeBox.Text = ""
                Me.ClientCodeBox.CdCheck()

                If MDL_LU14_Main.m_Joken.SimeYmd_From <> "" Then Me.txtSimeDate_From.Text = MDL_LU14_Main.m_Joken.SimeYmd_From
                Me.txtSimeDate_To.Text = Com06.Com06_99toDD(FK01.gstrAddParam(3))

                Call SubChangeMode(MyMode.Init)
                ' The search runs at once; if it finds nothing, the screen stays in Init mode with
                ' the message shown.
                Call btnSearch_Click(Nothing, Nothing)
            Else

                ' Saved values overwrite the fields only when not empty, so the blanks set in the
                ' constructor remain otherwise.
                If MDL_LU14_Main.m_Joken.SeqskCd <> "" Then Me.ClientCodeBox.Text = MDL_LU14_Main.m_Joken.SeqskCd
                Me.ClientCodeBox.CdCheck()

                If MDL_LU14_Main.m_Joken.SimeYmd_From <> "" Then Me.txtSimeDate_From.Text = MDL_LU14_Main.m_Joken.SimeYmd_From
                If MDL_LU14_Main.m_Joken.SimeYmd_To <> "" Then Me.txtSimeDate_To.Text = MDL_LU14_Main.m_Joken.SimeYmd_To

                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name

        Finally

            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any failure during Load disables all function keys and hides the condition
                ' panel.
                Call SubChangeMode(MyMode.InitErr)

            End If


        End Try

    End Sub

    ''' <summary>
    ''' Writes the close to the operation log and saves window state, size, position and preview
    ''' flag, then calls WriteIni for the search conditions and printer.
    ''' </summary>
    Private Sub FRM_LU14_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Call FK01.FK01_WriteOpeLog("終了", "")

        'ウインドのステータス保存
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Width, height, top and left are saved even when the window is maximized or minimized;
        ' the constructor ignores them in those states.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        'プレビュー表示
        If chkPreview.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Me.WriteIni()
    End Sub

    ''' <summary>
    ''' F1 runs the search, the same as pressing the search button.
    ''' </summary>
    Private Sub FRM_LU14_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Lets an open drop-down keep the key, and ignores keys while the form is disabled during
        ' a search or print.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)


        End Select

    End Sub

    ''' <summary>
    ''' Sets grid behaviour and registers the four named cell styles. Returns 0 only when every
    ''' style was added; otherwise -255 after showing the message.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer = -255

        Try

            spdBody.TabStripPlacement = TabStripPlacement.Top

            SpdComm.SetFocusIndicator(spdBody)

            SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True     '列サイズ変更
            spdBody_Sheet1.Rows.Default.Resizable = False       '行サイズ変更

            spdBody_Sheet1.RowHeader.Visible = False

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True,
                                                CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True,
                                                CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True,
                                                CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Amounts are limited to plus or minus 99,999,999,999,999 with no decimals.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg,
                                              True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            intRet = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & st.GetMethod().Name

        Finally

            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Validates the conditions, reads the data for every matching client, builds one sheet per
    ''' client and switches to Display. The form stays disabled and a progress window is shown until
    ''' the search ends or fails.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click


        Dim strMsg As String = ""
        Dim strHyoji As String
        Dim intRet As Integer

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Print and Excel output are turned off first, so that results from an earlier search
            ' can't be output while this one runs or after it fails.
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            ' FncErrCheck shows its own message, so strMsg is still empty here and nothing more is
            ' shown.
            If FncErrCheck() < 0 Then Exit Try

            strHyoji = ""

            If Me.ClientCodeBox.Text <> "" Then
                strHyoji &= "請求先コード: " & Me.ClientCodeBox.Text & ", "
            End If

            If Me.cboNyukinGrpKbn.Text <> "" Then
                strHyoji &= "入金グループ: " & Me.cboNyukinGrpKbn.Text & ", "
            End If

            FK01.FK01_WriteOpeLog("検索", strHyoji & "締切日範囲: " & Me.txtSimeDate_From.Text & " ～ " & Me.txtSimeDate_To.Text)

            spdBody.Visible = False

            pnlTokskInfo.Visible = False

            ' Results from the last search are dropped before reading, so a failed or cancelled
            ' search leaves no old tables behind.
            BillingTrendQueries.TrendDataSet.Tables.Clear()
            BillingTrendQueries.m_tokskTbl = Nothing

            ' The progress window has two stages: stage 0 counts close-date rows in ReadData and
            ' stage 1 counts sheets in ShowData.
            MDL_LU14_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            intRet = ReadData()
            If intRet < 0 Then Exit Try

            ' No tables means no client had any close date in range; only the message is shown and
            ' the screen stays in its current mode.
            If BillingTrendQueries.TrendDataSet.Tables.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            intRet = ShowData()

            If intRet < 0 Then Exit Try

            ' Selecting column 1 and then column 0 scrolls the sheet to its top-left corner before
            ' leaving the focus on the first cell.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            intRet = FK01.FK01_FncToTopGamen(Me.Handle, strMsg)

            ' Success path closes the progress window itself; in Finally m_frmSyori is then
            ' Nothing, the repeated Close raises, and the empty Catch absorbs it.
            Call MDL_LU14_Main.m_frmSyori.Close()
            MDL_LU14_Main.m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Display)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                     & st.GetMethod().Name

        Finally

            ' This cleanup runs on every exit path, including validation failure and cancel, when
            ' the progress window may or may not exist.
            Try

                intRet = FK01.FK01_FncToTopGamen(Me.Handle, "")

                Call MDL_LU14_Main.m_frmSyori.Close()
                MDL_LU14_Main.m_frmSyori = Nothing

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After any error the focus goes back to the client code so the conditions can be
                ' changed.
                Me.ActiveControl = Me.ClientCodeBox
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks the search conditions and returns 0 when a search can run, otherwise -255. Messages
    ''' for missing input re-enable the form before they are shown; the other messages are shown by
    ''' Finally while the form is still disabled.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim intRet As Integer = -255
        Dim strMsg As String = ""

        Try

            ' Forces the code box's own check and refreshes the client labels before the rules
            ' below read the text.
            Me.ClientCodeBox.CdCheck()
            txtSeqskCd_Validated(Nothing, Nothing)

            ' At least one of deposit group or client code must be given; index 0 means no group.
            If Me.cboNyukinGrpKbn.SelectedIndex = 0 AndAlso Me.ClientCodeBox.Text.Trim = "" Then
                Me.ActiveControl = Me.ClientCodeBox
                strMsg = "入金グループまたは請求先を指定してください"
                GoTo StrMsgShow
            End If

            If Me.ClientCodeBox.Text.Trim <> "" Then

                ' Loads the client's master record into FK02.gusrFK02_Toksk so its closing type
                ' can be checked.
                Call FK02.FK02_Search_Toksk(Me.ClientCodeBox.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)

                ' Clients billed per transaction have no close dates to trend, so they are
                ' refused.
                If FK02.gusrFK02_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    strMsg = "締切タイプが都度請求の得意先は指定できません。"
                    GoTo Exit_Function
                End If

            End If

            If Me.txtSimeDate_From.Text.Trim = "" Then
                Me.ActiveControl = Me.txtSimeDate_From
                strMsg = "締切日範囲(From)を入力してください"
                GoTo StrMsgShow
            End If

            If Me.txtSimeDate_To.Text.Trim = "" Then
                Me.ActiveControl = Me.txtSimeDate_To
                strMsg = "締切日範囲(To)を入力してください"
                GoTo StrMsgShow
            End If

            ' Dates are compared as text, which follows date order only when both fields use the
            ' same fixed-width format.
            If Me.txtSimeDate_From.Text > Me.txtSimeDate_To.Text Then
                Me.ActiveControl = Me.txtSimeDate_From
                strMsg = "締切日範囲の指定が不正です"
                GoTo Exit_Function
            End If

            intRet = 0
            GoTo Exit_Function

' Path for messages shown while the form is enabled again; strMsg is then cleared so Finally does
' not show it twice.
StrMsgShow:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            strMsg = ""

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:
        Return intRet

    End Function

    ''' <summary>
    ''' Saves the conditions into m_Joken, gets every client and close date that match, and for each
    ''' client builds one summary table through ReadData_OneSeqsk, then reloads the client header
    ''' rows. Returns 0 on success and -255 on error or cancel.
    ''' </summary>
    Private Function ReadData() As Integer

        Dim intRet As Integer = -255
        Dim strMsg As String = ""
        Dim SqlSTR As String
        Dim cErr As Com01Def.Com01Err
        Dim WorkDs As DataSet = Nothing

        Try

            BillingTrendQueries.TrendDataSet.Tables.Clear()
            Call MDL_LU14_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' m_Joken is shared with BillingTrendQueries, which builds its SQL from these values,
            ' so they must be set before MakeSQL_SimeSyutoku runs.
            MDL_LU14_Main.m_Joken.NyukinGrpKbn = Me.cboNyukinGrpKbn.SelectedItem.Text.Trim
            MDL_LU14_Main.m_Joken.SeqskCd = Me.ClientCodeBox.Text.Trim


            MDL_LU14_Main.m_Joken.SimeYmd_From = Me.txtSimeDate_From.Text
            MDL_LU14_Main.m_Joken.SimeYmd_To = Me.txtSimeDate_To.Text


            WorkDs = New DataSet

            SqlSTR = BillingTrendQueries.MakeSQL_SimeSyutoku()

            ' WorkDs gets one row per client and close date; ExecuteAdapter returns Com01Err.Inv
            ' when nothing matched.
            cErr = FK01.gcnnMain.ExecuteAdapter(SqlSTR, WorkDs, "")

            If cErr <> 0 Then

                If cErr = Com01Def.Com01Err.Inv Then
                    strMsg = "指定された条件と一致する請求データ（売上・入金）がありません"
                Else
                    strMsg = "請求データから請求締日の取得に失敗しました"
                End If

                Exit Try

            End If

            'ProgressBarの最大値をセット
            Call MDL_LU14_Main.m_frmSyori.SetBarValue(WorkDs.Tables(0).Rows.Count, 0, 0)

            ' Progress counts every close-date row, but a client is processed only at the first of
            ' its rows.
            For intKey As Integer = 0 To WorkDs.Tables(0).Rows.Count - 1

                Dim SeqskCd As String = CStr(WorkDs.Tables(0).Rows(intKey)("SEQSK_CD")).Trim

                ' A client starts where the code differs from the previous row, e.g. rows A, A, B
                ' call ReadData_OneSeqsk for A at row 0 and for B at row 2.
                If intKey = 0 OrElse SeqskCd <> CStr(WorkDs.Tables(0).Rows(intKey - 1)("SEQSK_CD")).Trim Then

                    ' The client's close dates are taken from the whole result and sorted by
                    ' SEIQ_YMD, so its table rows come out in date order.
                    Dim drArr() As DataRow = WorkDs.Tables(0).Select("SEQSK_CD = '" & SeqskCd & "'", "SEIQ_YMD ASC")

                    intRet = ReadData_OneSeqsk(SeqskCd, drArr)

                    If intRet < 0 Then Exit Try

                End If

                MDL_LU14_Main.m_frmSyori.CountUp(0)

                ' Keeps the progress window responsive so Cancel can be clicked between rows.
                System.Windows.Forms.Application.DoEvents()

                '中止処理
                If MDL_LU14_Main.m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    intRet = -255
                    Exit Try
                End If

            Next

            Dim strSQL As String = ""

            ' Reloads m_tokskTbl for the clients now in TrendDataSet; ShowData and MakeNewPage
            ' read its row N as the client of table N.
            intRet = BillingTrendQueries.ReadTokskInfo(strSQL, strMsg)

            If intRet < 0 Then Exit Try


            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Builds one table, named by client code, holding one summary row per close date in PI_drArr,
    ''' and adds it to TrendDataSet. When the collection option is on, a KAISYU_KIN column is added
    ''' with the planned collection for each date, or 0 when none.
    ''' </summary>
    Private Function ReadData_OneSeqsk(ByVal PI_SeqskCd As String,
                                       ByRef PI_drArr() As DataRow) As Integer

        Dim intRet As Integer = -255
        Dim strMsg As String = ""
        Dim WorkTable As New DataTable

        Try

            ' FK26 works from the shared gusrFK26_Joken, so it is reset and filled for this one
            ' client, with the same code as both lower and upper bound.
            Call FK26.gusrFK26_Joken.Initialize()
            FK26.gusrFK26_Joken.PgId = "LU14"
            FK26.gusrFK26_Joken.onlyPreSime = False
            FK26.gusrFK26_Joken.gokeiUriOnly = False '集計方法

            FK26.gusrFK26_Joken.SeqskCdFr = PI_SeqskCd
            FK26.gusrFK26_Joken.SeqskCdTo = PI_SeqskCd
            FK26.gusrFK26_Joken.FuyoFukumu = True

            FK26.gusrFK26_Joken.Jogai = FK26.enmFk26Jogai.None

            ' FK26_GetData_Seqsk runs once per close date and leaves its result in
            ' FK26.SummaryTable.
            For intKey As Integer = 0 To PI_drArr.Length - 1

                FK26.gusrFK26_Joken.SimeYmd = PI_drArr(intKey)("SEIQ_YMD").ToString

                intRet = FK26.FK26_GetData_Seqsk(strMsg)

                If intRet < 0 Then Exit Try

                If intKey = 0 Then

                    ' The first date copies the whole table, which gives WorkTable its columns
                    ' even if that date had no row; the primary key is removed so rows from later
                    ' dates can be added.
                    WorkTable = FK26.SummaryTable.Copy
                    WorkTable.TableName = PI_SeqskCd
                    WorkTable.PrimaryKey = Nothing

                ElseIf FK26.SummaryTable.Rows.Count > 0 Then

                    ' Later dates add only their first summary row; a date with no summary row
                    ' adds nothing.
                    WorkTable.ImportRow(FK26.SummaryTable.Rows(0))

                End If

            Next

            If CollectionShowCheck.Checked Then

                Dim KaisyuTable As New DataSet
                intRet = ReadKaisyuKin(PI_SeqskCd, KaisyuTable, strMsg)

                If intRet < 0 Then Exit Try

                ' The column is added only when the option is on; ShowData reads KAISYU_KIN under
                ' the same check.
                WorkTable.Columns.Add("KAISYU_KIN", Type.GetType("System.Decimal"))

                For intKey As Integer = 0 To WorkTable.Rows.Count - 1

                    Dim WorkRow As DataRow = WorkTable.Rows(intKey)

                    ' Collection amounts are matched to summary rows on the exact SIME_YMD text,
                    ' so both must use the same stored format.
                    Dim dr() As DataRow = KaisyuTable.Tables(0).Select("SIME_YMD ='" & CStr(WorkRow("SIME_YMD")) & "'")

                    If dr.Length = 0 Then
                        WorkRow("KAISYU_KIN") = 0
                    Else
                        WorkRow("KAISYU_KIN") = CDec(dr(0)("KAISYU_KIN"))
                    End If

                Next


            End If

            ' Tables are added in the order the clients were met in ReadData, which sets the sheet
            ' and page order.
            BillingTrendQueries.TrendDataSet.Tables.Add(WorkTable)

            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                     & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Removes earlier result sheets, copies the template sheet 0 once per client table, fills it,
    ''' then hides the template and activates the first client sheet. Returns 0 on success, -255 on
    ''' error or cancel.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim intRet As Integer = -255
        Dim strMsg As String = ""

        Try

            'ProgressBarの最大値をセット
            Call MDL_LU14_Main.m_frmSyori.SetBarValue(BillingTrendQueries.TrendDataSet.Tables.Count, 0, 0)



            ' Deleting from the last index down to 1 keeps the remaining indexes valid and always
            ' leaves the template at index 0.
            For intKey As Integer = Me.spdBody.Sheets.Count - 1 To 1 Step -1
                Me.spdBody.Sheets.RemoveAt(intKey)
            Next

            For intKey As Integer = 0 To BillingTrendQueries.TrendDataSet.Tables.Count - 1

                Dim NewSheet As FarPoint.Win.Spread.SheetView = Nothing
                ' Serializing sheet 0 to XML and loading it again makes a separate sheet with the
                ' template's columns and styles.
                NewSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(Me.spdBody.Sheets(0), "CopySheet"), "CopySheet"), SheetView)

                If NewSheet Is Nothing Then strMsg = "シートのコピーに失敗しました" : Exit Try

                ' Sheet names come from the client's TOKSK_RM, made unique by
                ' SpdComm.CheckSameSheetNm when two clients share a name.
                NewSheet.SheetName = SpdComm.CheckSameSheetNm(Me.spdBody, CStr(BillingTrendQueries.m_tokskTbl.Rows(intKey)("TOKSK_RM")).Trim, False, 0)
                NewSheet.Visible = True

                Me.spdBody.Sheets.Add(NewSheet)
                Me.spdBody.ActiveSheet = Me.spdBody.Sheets(Me.spdBody.Sheets.Count - 1)

                With Me.spdBody.ActiveSheet

                    ' Setting the count to 0 first removes any rows copied from the template
                    ' before sizing it to the table.
                    .RowCount = 0       '全クリア用 ついでにデータエリアクリア

                    .RowCount = BillingTrendQueries.TrendDataSet.Tables(intKey).Rows.Count       '行数初期化

                    ' Column 0 holds the formatted close date as text and columns 1 to 7 hold
                    ' amounts; column 8 (collection) keeps the template's style.
                    .Cells(0, 0, .RowCount - 1, 0).StyleName = C_STYLENAME_TEXT

                    .Cells(0, 1, .RowCount - 1, enmCol.KonkaiZan).StyleName = C_STYLENAME_CURRENCY


                    For intR As Integer = 0 To BillingTrendQueries.TrendDataSet.Tables(intKey).Rows.Count - 1

                        Dim WorkRow As DataRow = BillingTrendQueries.TrendDataSet.Tables(intKey).Rows(intR)

                        'データ表示
                        .Cells(intR, enmCol.SimeYmd).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(WorkRow("SIME_YMD")).Trim))
                        .Cells(intR, enmCol.Zenkai).Value = CDec(WorkRow("ZENZAN"))
                        .Cells(intR, enmCol.KonkaiNyu).Value = CDec(WorkRow("NYU_KIN"))
                        .Cells(intR, enmCol.Kurikosi).Value = CDec(WorkRow("KURIKOSI"))
                        ' Sales before tax is derived, e.g. URI_KIN 110,000 with IKKATUZEI 10,000
                        ' shows 100,000.
                        .Cells(intR, enmCol.KonkaiUri_Nuki).Value = CDec(WorkRow("URI_KIN")) - CDec(WorkRow("IKKATUZEI"))
                        .Cells(intR, enmCol.KonkaiZei).Value = CDec(WorkRow("IKKATUZEI"))
                        .Cells(intR, enmCol.KonkaiUri).Value = CDec(WorkRow("URI_KIN"))
                        .Cells(intR, enmCol.KonkaiZan).Value = CDec(WorkRow("KONZAN"))
                        If CollectionShowCheck.Checked Then
                            .Cells(intR, enmCol.CollectionAmount).Value = CDec(WorkRow("KAISYU_KIN"))
                        End If

                    Next

                    ' Without the collection option the table has no KAISYU_KIN column, so the
                    ' column is hidden rather than left empty.
                    If Not CollectionShowCheck.Checked Then
                        .Columns(enmCol.CollectionAmount).Visible = False
                    End If

                    ' Progress stage 1 counts one step per client sheet.
                    MDL_LU14_Main.m_frmSyori.CountUp(1)

                    System.Windows.Forms.Application.DoEvents()

                    '中止処理
                    If MDL_LU14_Main.m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                End With

            Next

            ' The template stays in the workbook but is hidden, so client sheets start at index 1.
            Me.spdBody.Sheets(0).Visible = False
            Me.spdBody.ActiveSheetIndex = 1

            ' Called directly because setting ActiveSheetIndex may not fire the event when the
            ' index is already 1; it fills the client labels for the first sheet.
            Call spdBody_ActiveSheetChanged(Nothing, Nothing)

            Call SubChangeMode(MyMode.Display)


            intRet = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


        Return (intRet)

    End Function

    ''' <summary>
    ''' Shows or hides the panels and sets the function keys for the given mode, then stores it in
    ''' m_mode. F5 to F9 are disabled in every mode; F10 and F11 are enabled only in Display.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            Select Case (PI_Mode)

                Case MyMode.InitErr

                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  'F5
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  'F6
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  'F7
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  'F8
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  'F9
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) 'F10
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'F11

                Case MyMode.Init


                    pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  'F5
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  'F6
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  'F7
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  'F8
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  'F9
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  'F10
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  'F11

                    Me.ActiveControl = ClientCodeBox


                Case MyMode.Display

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'F5
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) 'F6
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'F7
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'F8
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'F9
                    ' F10 prints and F11 exports to Excel, and both need search results.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  'F10
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)  'F11

                    spdBody.Visible = True
                    pnlTokskInfo.Visible = True
                    Me.ActiveControl = spdBody

                ' Unknown modes produce a message, but m_mode is still set below.
                Case Else
                    strMsg = "入力パラメータが不正です。" _
                                    & vbCrLf & "PI_Mode = " & PI_Mode _
                                    & "  SubChangeModeプロシージャ"

            End Select


            '画面状態の保持
            m_mode = PI_Mode

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name


        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F5 to F9 have no action on this screen and stay disabled in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    Protected Overrides Sub SubF6Syori()

    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the search results: checks that the template exists, logs the operation, makes the
    ''' chosen printer the default, builds the report through PrintCommon and then previews or
    ''' prints it directly. The system default printer is restored in Finally on every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim strPrinterNm As String = ""



        Try

            ' RowCount of the active sheet is the only check that there are results to print.
            If Me.spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' PrintCommon checks the template again; this earlier check lets the message be shown
            ' before anything is logged or the printer changed.
            If Com05.Com05_CheckFileExist((FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm), False) <> 0 Then
                strMsg = "デザインファイルがありません" &
                  vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            Dim strHyoji As String = ""

            If ClientCodeBox.Text <> "" Then
                strHyoji &= "請求先コード: " & ClientCodeBox.Text & ", "
            End If

            If cboNyukinGrpKbn.Text <> "" Then
                strHyoji &= "入金グループ: " & cboNyukinGrpKbn.Text & ", "
            End If

            FK01.FK01_WriteOpeLog("印刷", strHyoji & "締切日範囲: " & Me.txtSimeDate_From.Text & " ～ " & Me.txtSimeDate_To.Text)

            strPrinterNm = cboPrinter.SelectedItem.Text

            ' The preview form prints to the default printer, so the chosen printer is made the
            ' default here and restored in Finally.
            Call FK01.FK01_SetDefaultPrinter(strPrinterNm)

            ' False means printing; the Excel sheet-name cell in the template is left unchanged.
            If PrintCommon(False, strMsg) < 0 Then Exit Try

            Dim PrintPrvw As New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, strPrinterNm)
            PrintPrvw.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            ' Preview on shows the document in a dialog; preview off sends it straight to the
            ' printer.
            If chkPreview.Checked Then
                PrintPrvw.ShowDialog(Me)
            Else
                PrintPrvw.PrintDirect()
            End If

            PrintPrvw.Dispose()
            PrintPrvw = Nothing


        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name


        Finally

            ' The progress window was already closed in PrintCommon, so the Close below normally
            ' raises and the empty Catch absorbs it.
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try

                Dim intRet As Integer = FK01.FK01_FncToTopGamen(Me.Handle, "")

                Call MDL_LU14_Main.m_frmSyori.Close()
                MDL_LU14_Main.m_frmSyori = Nothing

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Exports the result sheets to Excel through Com08.SetExceDirectOut, with a three-line header
    ''' of client, deposit group and date range, after logging the operation.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""

        Try

            If Me.spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim strHyoji As String = ""

            If ClientCodeBox.Text <> "" Then
                strHyoji &= "請求先コード: " & ClientCodeBox.Text & ", "
            End If

            If cboNyukinGrpKbn.Text <> "" Then
                strHyoji &= "入金グループ: " & cboNyukinGrpKbn.Text & ", "
            End If

            FK01.FK01_WriteOpeLog("エクセル", strHyoji & "締切日範囲: " & Me.txtSimeDate_From.Text & " ～ " & Me.txtSimeDate_To.Text)

            ' Each AppendLine adds one header line above the grid data in the exported file.
            Dim sbHeader As New System.Text.StringBuilder
            sbHeader.Length = 0
            sbHeader.AppendLine("請求先: " & Me.ClientCodeBox.Text & " " & Me.ClientNameLabel.Text)
            sbHeader.AppendLine("入金グループ: " & cboNyukinGrpKbn.SelectedItem.Text)
            sbHeader.AppendLine("締切日範囲: " & Com06.Com06_DayFmt(Me.txtSimeDate_From.Text) & "～" & Com06.Com06_DayFmt(Me.txtSimeDate_To.Text))
            'エクセル起動
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdBody, sbHeader, strMsg)

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name

        Finally

            Try

                Dim intRet As Integer = FK01.FK01_FncToTopGamen(Me.Handle, "")

                Call MDL_LU14_Main.m_frmSyori.Close()
                MDL_LU14_Main.m_frmSyori = Nothing

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Reads the printer name saved under m_iniKeyPrinterNm and checks it with
    ''' Com02_CheckWanPrinter. When the check returns nothing, the text left in strMsg is used
    ''' instead, and if that is also empty while preview is off, printing is refused and -255 is
    ''' returned.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer


        Dim intRet As Integer = -255

        Try

            PO_PrinterNm = ""
            Dim strMsg As String = ""
            Dim strPrinterNm As String = ""
            Dim blnNot As Boolean = False

            'iniファイルにプリンタ名が設定されていればiniのプリンタ名
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_LU14_Main.m_iniKeyPrinterNm, strPrinterNm)

            Dim strCheckedPrinter As String = ""
            ' blnNot is passed as False; the returned name is empty when the saved printer can't
            ' be used.
            strCheckedPrinter = Com02.Com02_CheckWanPrinter(strPrinterNm, strMsg, blnNot)
            If strCheckedPrinter = "" Then
                strCheckedPrinter = strMsg
                If chkPreview.Checked = False And strCheckedPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            PO_PrinterNm = strCheckedPrinter


            intRet = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Checks the template, opens the progress window, copies the layout constants into the
    ''' m_Design_* fields and runs PrintData. Returns 0 when the report is built, -255 otherwise
    ''' with PO_ErrMsg set when there is a message.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean,
                             ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            If Com05.Com05_CheckFileExist((FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm), False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" &
                  vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Opens the single-stage progress window that PrintData counts on with CountUp(0).
            MDL_LU14_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            ' These fields must be set before PrintData, which reads them for page size and border
            ' placement.
            Me.m_Design_StartRow = C_DSN_START_ROW
            Me.m_Design_ShtNm = C_XLS_SHEET_NM

            Me.m_Design_Cols = C_DSN_COLS
            Me.m_Design_PageRow = C_DSN_PAGEROW
            Me.m_Design_MeiCnt = C_DSN_MEI_CNT

            intRet = PrintData(PI_ForExcel)
            If intRet < 0 Then Exit Try

            intRet = FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            Call MDL_LU14_Main.m_frmSyori.Close()
            MDL_LU14_Main.m_frmSyori = Nothing

            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name


        End Try

        Return intRet


    End Function

    ''' <summary>
    ''' Writes every client table into the VBReport template: one new page per client and a further
    ''' page every m_Design_MeiCnt rows, each row formatted, filled and bordered. Returns 0 when
    ''' done, -255 on error or cancel; Finally always closes the page and report.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim intRet As Integer = -255
        Dim strMsg As String = ""
        Dim dt As DataTable
        Dim intPage As Integer
        Dim intZansu As Integer

        Try


            Dim xlsRep As CellReport = Me.XlsxReport1

            ' Progress maximum is the total number of rows across all client tables, e.g. tables
            ' of 12 and 30 rows give 42 steps.
            Dim CntMax As Integer = 0
            For intKey As Integer = 0 To BillingTrendQueries.TrendDataSet.Tables.Count - 1
                CntMax += BillingTrendQueries.TrendDataSet.Tables(intKey).Rows.Count
            Next

            Call MDL_LU14_Main.m_frmSyori.SetBarValue(CntMax, 0, 0)

            xlsRep.FileName = FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm

            ' The report is built in Excel mode on the template named by m_ExcelTemplateNm.
            xlsRep.Report.Start(AdvanceSoftware.VBReport.ReportMode.Excel, C_XLS_SHEET_NM)

            xlsRep.Report.File()


            intPage = 1

            ' Page 1 is opened before the loop for the first client, so at least one table with
            ' one row is needed here.
            Call MakeNewPage(intPage, BillingTrendQueries.TrendDataSet.Tables(0).Rows(0), BillingTrendQueries.TrendDataSet.Tables(0).TableName, 0, PI_ForExcel)

            For intKey As Integer = 0 To BillingTrendQueries.TrendDataSet.Tables.Count - 1


                dt = BillingTrendQueries.TrendDataSet.Tables(intKey)

                ' Each later client starts on a new page whose header is filled from its own
                ' m_tokskTbl row.
                If intKey <> 0 Then
                    intPage = intPage + 1
                    Call MakeNewPage(intPage, dt.Rows(0), dt.TableName, intKey, PI_ForExcel)
                End If

                intZansu = 0

                ' Row count starts again for each client, because each client starts on a fresh
                ' page.
                m_xlsOutRowCount = 0

                For intCnt As Integer = 0 To dt.Rows.Count - 1

                    ' The first row of a client never starts a new page.
                    If intCnt <> 0 Then

                        ' With 51 rows per page, a client of 120 rows puts rows 0 to 50 on the
                        ' first page, 51 to 101 on the next and 102 to 119 on a third.
                        If intZansu >= Me.m_Design_MeiCnt Then
                            intPage = intPage + 1
                            Call MakeNewPage(intPage, dt.Rows(intCnt), "", intKey, PI_ForExcel)
                            intZansu = 0
                            m_xlsOutRowCount = 0
                        End If

                    End If

                    ' The "**" names are placeholder cells in the template; the third argument
                    ' moves down intZansu rows from the placeholder.
                    xlsRep.Cell("**前回請求額", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**今回入金額", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**繰越金額", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**今回売上額", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**売上額(税抜)", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**消費税額", 0, intZansu).Attr.Format = "#,##0"
                    xlsRep.Cell("**今回請求額", 0, intZansu).Attr.Format = "#,##0"

                    ' The close date is stored in the internal format and is converted and
                    ' formatted before output.
                    xlsRep.Cell("**請求締日", 0, intZansu).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(dt.Rows(intCnt)("SIME_YMD")).Trim))
                    xlsRep.Cell("**前回請求額", 0, intZansu).Value = dt.Rows(intCnt)("ZENZAN")
                    xlsRep.Cell("**今回入金額", 0, intZansu).Value = dt.Rows(intCnt)("NYU_KIN")
                    xlsRep.Cell("**繰越金額", 0, intZansu).Value = dt.Rows(intCnt)("KURIKOSI")
                    xlsRep.Cell("**今回売上額", 0, intZansu).Value = dt.Rows(intCnt)("URI_KIN")
                    ' Sales before tax is computed the same way as on screen: URI_KIN minus
                    ' IKKATUZEI.
                    xlsRep.Cell("**売上額(税抜)", 0, intZansu).Value = CDec(dt.Rows(intCnt)("URI_KIN")) - CDec(dt.Rows(intCnt)("IKKATUZEI"))
                    xlsRep.Cell("**消費税額", 0, intZansu).Value = dt.Rows(intCnt)("IKKATUZEI")
                    xlsRep.Cell("**今回請求額", 0, intZansu).Value = dt.Rows(intCnt)("KONZAN")

                    '罫線
                    intRet = PrintKeisen()
                    ' PrintKeisen shows its own message, so only the return code is passed on.
                    If intRet < 0 Then Exit Try

                    ' Both counters move together; m_xlsOutRowCount is what PrintKeisen reads.
                    intZansu = intZansu + 1
                    Me.m_xlsOutRowCount += 1

                    'プログレスバー
                    Call MDL_LU14_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()

                    '中止処理
                    If MDL_LU14_Main.m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        intRet = -255
                        Exit Try
                    End If

                Next

            Next

            xlsRep.Report.[End]()
            xlsRep = Nothing

            intRet = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name

        Finally

            ' Page and report are ended here even after an error; the calls raise when they were
            ' already ended, and the empty Catch blocks absorb that.
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception
            End Try

            Try
                Me.XlsxReport1.Report.[End]()
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Opens the first page or moves to the next, repeats the page design and fills the header from
    ''' row PI_TokskIdx of m_tokskTbl: client code and name, last close and last confirmed dates,
    ''' office name, collection terms and the creation date. Callers ignore the return value.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer,
                                 ByVal PI_dr As DataRow,
                                 ByVal PI_GroupRm As String,
                                 ByVal PI_TokskIdx As Integer,
                                 ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim xlsRep As CellReport

        xlsRep = Me.XlsxReport1

        ' Page 1 must call Page.Start; every later page uses Page.Next.
        If PI_PageNo = 1 Then
            xlsRep.Page.Start(Me.m_Design_ShtNm, "1")
        Else
            xlsRep.Page.Next(True)
        End If

        '1ページごとに固定部分を作成


        xlsRep.Page.Repeat(1, Me.m_Design_PageRow)

        ' PI_TokskIdx is the client's table index, so continuation pages repeat the same header.
        With BillingTrendQueries.m_tokskTbl.Rows(PI_TokskIdx)


            xlsRep.Cell("**請求先コード", 0, 0).Value = CStr(.Item("TOKSK_CD")).Trim
            xlsRep.Cell("**請求先名", 0, 0).Value = CStr(.Item("TOKSK_NM1")).Trim & " " & CStr(.Item("TOKSK_NM2")).Trim

            ' Date lines are blank when the client has no date on record, instead of showing only
            ' the label.
            If CStr(.Item("SEIQ_SIM_YMD")).Trim.Trim <> "" Then
                xlsRep.Cell("**最終締切日", 0, 0).Value = "最終締切日　:　" & Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_SIM_YMD")).Trim))
            Else
                xlsRep.Cell("**最終締切日", 0, 0).Value = ""
            End If

            If CStr(.Item("SEIQ_KAKUTEI_YMD")).Trim.Trim <> "" Then
                xlsRep.Cell("**最終確定日", 0, 0).Value = "最終確定日　:　" & Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_KAKUTEI_YMD")).Trim))
            Else
                xlsRep.Cell("**最終確定日", 0, 0).Value = ""
            End If

            xlsRep.Cell("**事業所名", 0, 0).Value = "事業所名　:　" & CStr(.Item("JIGYOU_RM")).Trim
            xlsRep.Cell("**回収条件名", 0, 0).Value = "回収条件　:　" & CStr(.Item("KAISYU_NM")).Trim

            'ヘッダータイトル行設定

            xlsRep.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ' Only for Excel output, this cell takes the client short name prefixed with
            ' PI_GroupRm, which is the table name on a client's first page and empty on
            ' continuation pages.
            If PI_ReplaceKaiSheetNm = True Then
                xlsRep.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm & CStr(.Item("TOKSK_RM")).Trim
            End If

        End With

        xlsRep = Nothing

    End Function

    ''' <summary>
    ''' Draws thin black borders on the detail row that was just filled: top, bottom and right edge
    ''' of every cell from column 1 to m_Design_Cols, plus the left edge of column 1 and the right
    ''' edge of the last column. Returns 0, or -255 after showing a message.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer = -255

        Try


            With XlsxReport1
                '外枠太線
                .Pos(1, _
                Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1, _
                1 + Me.m_Design_Cols - 1, _
                Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) _
                .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                ' The row is m_Design_StartRow + m_xlsOutRowCount - 1, e.g. the first row of a
                ' page (count 0) with start row 10 gives row 9, and the next gives 10.
                .Pos(1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1, _
                  1 + Me.m_Design_Cols - 1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) _
                .Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1, _
                  1 + Me.m_Design_Cols - 1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) _
                .Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                ' Left border only on the first column; the earlier right borders on every cell
                ' give the vertical lines inside the row.
                .Pos(1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1, _
                  1, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) _
                .Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(Me.m_Design_Cols, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1, _
                  Me.m_Design_Cols, _
                  Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) _
                .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

            End With

            intRet = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                     & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Passes VBReport errors to the shared handler in Com02.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Loads the saved client code and close-date range into m_Joken, using an empty string for any
    ''' key that can't be read. Returns 0, or -255 after showing a message.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim intRet As Integer = -255
        Dim strMsg As String = ""
        Dim strWk As String = ""

        Try

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SeqskCd", strWk) = 0 Then
                MDL_LU14_Main.m_Joken.SeqskCd = strWk.Trim
            Else
                MDL_LU14_Main.m_Joken.SeqskCd = ""
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd_From", strWk) = 0 Then
                MDL_LU14_Main.m_Joken.SimeYmd_From = strWk.Trim
            Else
                MDL_LU14_Main.m_Joken.SimeYmd_From = ""
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd_To", strWk) = 0 Then
                MDL_LU14_Main.m_Joken.SimeYmd_To = strWk.Trim
            Else
                MDL_LU14_Main.m_Joken.SimeYmd_To = ""
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                     & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Saves the current client code, date range, preview flag and selected printer to the ini
    ''' file.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim intRet As Integer = -255
        Dim strMsg As String = ""

        Try

            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SeqskCd", Me.ClientCodeBox.Text)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd_From", Me.txtSimeDate_From.Text)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd_To", Me.txtSimeDate_To.Text)

            'プレビュー表示
            If chkPreview.Checked Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
            End If

            If Me.cboPrinter.SelectedItem IsNot Nothing Then
                ' The printer is saved under the form name with "002" replaced by "001", the same
                ' section InitPrinter reads, so related screens can share one saved printer.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
            End If


            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                     & st.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function


    ''' <summary>
    ''' Fills the printer combo with the printers from FK04_GetPrinter and selects, in order, the
    ''' saved printer if Com02_CheckWanPrinter accepts it, then the name FK04_GetPrinter returned in
    ''' stwk, then the first entry. Returns 0, or -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255
        Dim strZenkaiPritner As String = ""

        Try

            Dim strPrinterNm As String = ""       '前回プリンタ名
            Dim stwk As String = ""
            Dim strCheckedPrinter As String

            '前回プリンタの設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strZenkaiPritner) = 0 And strZenkaiPritner <> "" Then
                ' Saved name is used only when it could be read and is not empty.
                strPrinterNm = Trim(strZenkaiPritner)
            End If
            ' The checked name is empty when the saved printer can't be used, which sends
            ' selection to the fallback below.
            strCheckedPrinter = Com02.Com02_CheckWanPrinter(strPrinterNm, "", False)

            Dim PrinterList() As String = FK04.FK04_GetPrinter(stwk)
            For intKey As Integer = 0 To PrinterList.Length - 1

                Me.cboPrinter.AddList(PrinterList(intKey), PrinterList(intKey))

            Next
            If strCheckedPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, strCheckedPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, stwk, True, 0, 1)

                ' Used when neither name matched a list entry; an empty list leaves nothing
                ' selected.
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If
            intRet = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Choosing a client from the lookup refreshes the labels the same way as leaving the field.
    ''' </summary>
    Private Sub txtSeqskCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles ClientCodeBox.SansyoSelected

        Call txtSeqskCd_Validated(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' When the client code has changed, looks the client up through
    ''' BillingTrendQueries.ReadTokskInfo and shows its code, name, last close and confirmed dates,
    ''' office and collection terms, or clears those labels when the code is empty.
    ''' </summary>
    Private Sub txtSeqskCd_Validated(sender As Object, e As EventArgs) Handles ClientCodeBox.Validated


        Dim strMsg As String = ""
        Dim dbValue As String

        Dim intRet As Integer

        Try

            ' Modified is reset first, so a second validation without a new edit does not query
            ' again.
            If ClientCodeBox.Modified = True Then

                ClientCodeBox.Modified = False

                If Me.ClientCodeBox.Text <> "" Then

                    dbValue = Me.ClientCodeBox.Text
                    intRet = BillingTrendQueries.ReadTokskInfo(dbValue, strMsg)
                    ' dbValue is written back so the box shows the value ReadTokskInfo returns
                    ' through its by-reference argument.
                    Me.ClientCodeBox.Text = dbValue

                    If intRet < 0 Then Exit Try

                    ' With no matching client the labels keep their previous text.
                    If BillingTrendQueries.m_tokskTbl.Rows.Count > 0 Then
                        With BillingTrendQueries.m_tokskTbl.Rows(0)

                            Me.ClientCodeLabel.Text = CStr(.Item("TOKSK_CD"))
                            Me.ClientNameDisplayLabel.Text = CStr(.Item("TOKSK_NM1")) & " " & CStr(.Item("TOKSK_NM2"))
                            lblSeiqSimYmd.Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_SIM_YMD"))))
                            FixedDateLabel.Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_KAKUTEI_YMD"))))
                            BusinessNameLabel.Text = CStr(.Item("JIGYOU_RM"))
                            CollectionNameLabel.Text = CStr(.Item("KAISYU_NM"))

                        End With
                    End If
                Else

                    ' An emptied code clears all client labels.
                    Me.ClientCodeLabel.Text = ""
                    Me.ClientNameDisplayLabel.Text = ""
                    lblSeiqSimYmd.Text = ""
                    FixedDateLabel.Text = ""
                    BusinessNameLabel.Text = ""
                    CollectionNameLabel.Text = ""

                End If
            End If


        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows the header data of the client on the newly active sheet.
    ''' </summary>
    Private Sub spdBody_ActiveSheetChanged(sender As Object, e As EventArgs) Handles spdBody.ActiveSheetChanged
        Dim strMsg As String = ""

        Try

            ' Sheet 0 is the hidden template, so sheet N shows row N-1 of m_tokskTbl; index 0 or a
            ' sheet past the last row changes nothing.
            Dim intKey As Integer = spdBody.ActiveSheetIndex - 1

            If intKey >= 0 AndAlso BillingTrendQueries.m_tokskTbl.Rows.Count > intKey Then

                With BillingTrendQueries.m_tokskTbl.Rows(intKey)

                    Me.ClientCodeLabel.Text = CStr(.Item("TOKSK_CD"))
                    Me.ClientNameDisplayLabel.Text = CStr(.Item("TOKSK_NM1")) & " " & CStr(.Item("TOKSK_NM2"))
                    lblSeiqSimYmd.Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_SIM_YMD"))))
                    FixedDateLabel.Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(.Item("SEIQ_KAKUTEI_YMD"))))
                    BusinessNameLabel.Text = CStr(.Item("JIGYOU_RM"))
                    CollectionNameLabel.Text = CStr(.Item("KAISYU_NM"))

                End With

            End If

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name


        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns in m_ds the planned collection amount, summed per close date, for one client inside
    ''' the close-date range saved in m_Joken. Any DataSet passed in is disposed and replaced.
    ''' Returns 0 on success, -255 with PO_ErrMsg set on failure.
    ''' </summary>
    Private Function ReadKaisyuKin(ByVal PI_SeqskCd As String,
                                   ByRef m_ds As DataSet,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim strSQL As String
        Try

            PO_ErrMsg = ""

            'メモリ解放
            If m_ds IsNot Nothing Then
                ' m_ds is ByRef, so the caller receives the new DataSet created below.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '初期化
            'インスタンス
            m_ds = New DataSet

            'クリア
            m_ds.Tables.Clear()

            strSQL = ""

            ' Close dates in m_Joken are converted to the stored format with Com06_DDto99 and
            ' single quotes are doubled before they are put into the SQL text.
            strSQL = "SELECT " & vbCrLf
            strSQL &= "SEQSK_CD, " & vbCrLf
            strSQL &= "SIME_YMD, " & vbCrLf
            strSQL &= "SUM(KAISYU_KIN) AS KAISYU_KIN " & vbCrLf
            strSQL &= "FROM " & vbCrLf
            strSQL &= "R13_KAISYU_YOTEI " & vbCrLf
            strSQL &= "WHERE " & vbCrLf

            '請求先
            strSQL &= "SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND " & vbCrLf

            '締切日範囲from
            strSQL &= "SIME_YMD >= '" & Replace(Com06.Com06_DDto99(MDL_LU14_Main.m_Joken.SimeYmd_From), "'", "''") & "' AND " & vbCrLf

            '締切日範囲to
            strSQL &= "SIME_YMD <= '" & Replace(Com06.Com06_DDto99(MDL_LU14_Main.m_Joken.SimeYmd_To), "'", "''") & "' " & vbCrLf

            ' Grouping by client and close date gives at most one row per date, which
            ' ReadData_OneSeqsk matches to its summary rows.
            strSQL &= "GROUP BY " & vbCrLf
            strSQL &= "SEQSK_CD, " & vbCrLf
            strSQL &= "SIME_YMD "

            ' The result table is named KaisyuKin; ReadData_OneSeqsk reads it as Tables(0). A
            ' query that finds no rows is not treated as an error here, only a negative return.
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "KaisyuKin") < 0 Then

                PO_ErrMsg = "回収予定額の取得に失敗しました"
                Exit Try

            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                 & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                 & st.GetMethod().Name
        End Try

        Return intRet

    End Function


End Class
