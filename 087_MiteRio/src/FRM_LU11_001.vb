' Builds a billing list from the conditions on this form, shows it in a Spread grid, and either
' prints it through an Excel template or exports the grid to Excel. A search first runs
' FncErrCheck. It then copies the conditions into MDL_LU11_Main.m_Joken and FK26.gusrFK26_Joken
' and aggregates into SummaryTable. ReadData splits the sorted rows into one DataTable per group
' in m_ds, with total rows, and ShowData turns each table into a copy of template sheet 0.
' Printing runs PrintCommon, PrintData, MakeNewPage and PrintKeisen over the same m_ds, which
' share per-page row counters. MDL_LU11_Main.m_frmSyori is the progress window that long steps
' report to and check for a cancel.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Public Class FRM_LU11_001

#Region "定数定義"
    'セルスタイル設定チェック
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    'Excel出力用
    Private Const C_XLS_SHEET_NM As String = "請求一覧表"
    ''' <summary>
    ''' Print layout, copied into the m_Design_ fields by PrintCommon: 10 is the base row for the
    ''' bold and border positions, 9 is the last bordered column, 48 rows form the repeated page
    ''' block, and 38 detail rows on a page trigger a page break.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    Private Const C_DSN_COLS As Integer = 9
    Private Const C_DSN_PAGEROW As Integer = 48
    Private Const C_DSN_MEI_CNT As Integer = 38

    '起動EXE
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '一覧の列定義
    Private Enum enmCol
        SeqskCd
        SeqskNm1
        SeqskNm2
        Zenkai
        KonkaiNyu
        Kurikosi
        KonkaiUri_Nuki
        KonkaiZei
        KonkaiUri
        KonkaiZan
        ListEnd
    End Enum
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Mode last passed to SubChangeMode; it is stored even when that mode fell into the Case Else
    ''' there.
    ''' </summary>
    Private m_mode As MyMode

    '印刷・画面表示用
    Private m_ds As New DataSet
    ''' <summary>
    ''' Row position on the current print page, used by PrintKeisen to place borders; PrintData
    ''' resets it to 0 at each new table and each new page, in step with its local row count.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' File name of the print template, built in the constructor from the program ID and name and
    ''' looked up under FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' PrintCommon copies the C_DSN_ constants into these fields before PrintData runs;
    ''' MakeNewPage, PrintData and PrintKeisen read only these fields, never the constants.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_MeiCnt As Integer
    Private m_Design_ShtNm As String
#End Region

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' All setup runs in the constructor, before Load. Any exception, including CInt on an INI
        ' value that isn't a number, lands in the Catch; Finally then shows the message and sets
        ' DialogResult to Abort, and every step after the failure is skipped.
        Dim wstrErrMsg As String = ""
        Dim wstrIniVal As String = ""

        Try

            '初期処理
            Me.Text = lblFrmTitle.Text
            ' pnl1 stays hidden until SubChangeMode(Init), called from Load, shows it.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '前回画面サイズ復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wstrIniVal) = 0 And wstrIniVal <> "" Then
                Select Case wstrIniVal
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wstrIniVal) = 0 And wstrIniVal <> "" Then
                            Me.Width = CInt(wstrIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wstrIniVal) = 0 And wstrIniVal <> "" Then
                            Me.Height = CInt(wstrIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wstrIniVal) = 0 And wstrIniVal <> "" Then
                            Me.Top = CInt(wstrIniVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wstrIniVal) = 0 And wstrIniVal <> "" Then
                            Me.Left = CInt(wstrIniVal)
                        End If
                End Select
            End If

            'プレビュー・直接印刷
            chkPreview.Checked = True
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wstrIniVal)
            If wstrIniVal = "0" Then chkPreview.Checked = False

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '印刷条件初期化
            MDL_LU11_Main.m_Joken.Initialize()

            'Iniファイル読込
            Call ReadIni()

            'パネル位置調整
            Me.pnl1.SendToBack()
            ' pnl1, then pnlFoot, then pnlTitle are sent to the back, which leaves pnlTitle
            ' rearmost. WinForms docks controls from the back of the z-order forward, so the title
            ' and footer take their edges first and the Fill-docked pnl1 gets the space left
            ' between them.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'SPREAD見えない位置に
            spdBody.Visible = False
            ' The grid stays hidden until a search succeeds. SetSpdDefine below returns -255 on
            ' failure, which the If treats as True, so the constructor stops there. SetSpdDefine
            ' has already shown its own message, so wstrErrMsg stays empty and no Abort is set.
            spdBody.Dock = DockStyle.Fill

            'SPREAD関連初期化
            If Me.SetSpdDefine() Then Exit Sub

            '締切日初期値
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", wstrIniVal) = 0 And wstrIniVal <> "" Then
                ' When the FRM_LU10_001 section of this program's INI file holds a closing date,
                ' that value is used. Otherwise "yyyyMM99" is built from the current month in the
                ' invariant culture and converted with Com06_99toDD.
                Me.txtSimeDate.Text = wstrIniVal
            Else
                Me.txtSimeDate.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            '前回締切した得意先のみ
            chkOnlyPreSimeToksk.Checked = False

            '帳票選択コンボ初期化
            cboTyohyo.Items.Clear()
            ' Each item's tag is the enmTyohyo value that ReadData casts back from
            ' SelectedItem.Tag. Index 0, the plain code order, is the default and the only order
            ' that doesn't split the list into groups.
            cboTyohyo.AddList("請求先コード順", enmTyohyo.SeqskCd)
            cboTyohyo.AddList("主担当者別請求先コード順", enmTyohyo.Tan_SeqskCd)
            cboTyohyo.AddList("得意先分類別請求先コード順", enmTyohyo.Bnr1_SeqskCd)
            cboTyohyo.AddList("地区別請求先コード順", enmTyohyo.Tiku_SeqskCd)
            cboTyohyo.SelectedIndex = 0

            '事業所セット
            Call FK04.FK04_SetCombo_Jigyou(True, wstrErrMsg, cboJigyou)
            ' Selects the office whose code is in m_Joken.JigyouCd, which at this point holds the
            ' value left by m_Joken.Initialize; ReadData later reads the office code back from the
            ' selected item's tag.
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LU11_Main.m_Joken.JigyouCd, True, 0, 0)

            '請求先
            txtSeqskCdFr.Text = "" : txtSeqskCdFr.CdCheck()
            ' Both billing code boxes start empty, and CdCheck runs on the empty value. An empty
            ' bound makes FncErrCheck skip the range check.
            txtSeqskCdTo.Text = "" : txtSeqskCdTo.CdCheck()

            '入金グループ
            cboNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, wstrErrMsg, cboNyukinGrpKbn)
            ' FK04 fills the payment group combo and the first entry is selected; ReadData sends
            ' the entry's trimmed display text as NyukinGrpKbn, not its tag.
            cboNyukinGrpKbn.SelectedIndex = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method; every handler here builds its error text the same way.
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub

        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort only sets the result value; the form is not closed here.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU11_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load registers this window as the active child with FK01 and installs the shortcuts. If
        ' registration returns a negative value, any message it returned is shown in Finally, and
        ' the screen switches to InitErr, which keeps F5 to F11 disabled.
        Dim wstrerMsg As String = ""

        Try

            'アクティブな子画面登録
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wstrerMsg) < 0 Then Exit Sub

            'ショートカット設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面モード設定(初期)
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrerMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub

        Finally
            If wstrerMsg <> "" Then
                MessageBox.Show(wstrerMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the window geometry, the preview choice and the print conditions to the program's INI
    ''' file, which the constructor and ReadIni read back on the next start. Width and height are
    ''' saved even when the form is maximized, but the constructor restores them only when the saved
    ''' state is neither maximized nor minimized.
    ''' </summary>
    Private Sub FRM_LU11_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        '終了時画面サイズ記録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        '印刷プレビュー「あり」を記録
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '印刷条件をiniファイルへ書込
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' F1 runs the search only when no custom control has its drop-down open and only while the
    ''' form is enabled. btnSearch_Click and the output handlers disable the form while they run, so
    ''' F1 can't start a second search during one.
    ''' </summary>
    Private Sub FRM_LU11_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'F1キーで検索
        If Not CtlDef.GetCustomControlIsDroppedDown(ActiveControl) AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' SPREAD関連初期化
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        ' Returns 0 once all four named styles are registered. Each SpdComm call returns nonzero
        ' on failure and fills wstrErrMsg; Exit Try then leaves -255, and the message is shown in
        ' Finally.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Try

            spdBody.TabStripPlacement = TabStripPlacement.Bottom                        'シートタブをスプレッドの下に表示.
            Call SpdComm.SetFocusIndicator(spdBody)                                     'FKスキン（フォーカス位置のみ表示）の設定
            Call SpdComm.ChangeInputmap(spdBody)                                        '処理パターン（マウスクリック時のアクティブセル処理）
            '-----------------------------------------------
            spdBody_Sheet1.Columns.Default.Resizable = True                      '列はデフォルトでサイズ変更可
            spdBody_Sheet1.Rows.Default.Resizable = False                        '行はデフォルトでサイズ変更不可（行幅一定）
            spdBody_Sheet1.RowHeader.Visible = False                             '行ヘッダは非表示
            '---------------------------------------------
            'スタイルの設定
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, wstrErrMsg,
                                          255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, wstrErrMsg,
                                          255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, wstrErrMsg,
                                          255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The currency style accepts values from -99999999999999 to 99999999999999.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0,
                                          -99999999999999.0, 99999999999999.0, True, wstrErrMsg,
                                          True, True, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' 請求先（開始）検証後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated

        ' The codes are compared as strings. An empty To box is less than any non-empty From, so
        ' it takes the From code. For example, From "200" and To "150" make To "200" and copy the
        ' From name label. A To code that is already greater is left alone.
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSeqskRmTo.Text = lblSeqskRmFr.Text
        End If

    End Sub

    ''' <summary>
    ''' 詳細設定ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Opens FRM_LU11_002 as a modal dialog. Only an OK result re-runs the search with the
        ' current conditions; any other result leaves the grid unchanged. Finally disposes of the
        ' dialog on every path.
        Dim wstrErrMsg As String = ""
        Dim wfrmFRM_LU11_002 As FRM_LU11_002 = Nothing

        Try
            wfrmFRM_LU11_002 = New FRM_LU11_002()

            If wfrmFRM_LU11_002.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Try

            btnSearch_Click(Nothing, Nothing)


        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub

        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If wfrmFRM_LU11_002 IsNot Nothing Then
                wfrmFRM_LU11_002.Dispose()
                wfrmFRM_LU11_002 = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 検索ボタンクリック時(F1)　の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Disables the form and the detail, print and Excel buttons first. A search that fails
        ' validation, aggregation or display therefore leaves output disabled until a later
        ' successful search turns them back on through SubChangeMode(Hyoji).
        Dim wstrErrMsg As String = ""

        Try

            'カーソルビジー
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '処理ボタン制御
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

            'エラーチェック
            If FncErrCheck() < 0 Then Exit Try

            ' The conditions go to the operation log only after validation passes, so rejected
            ' searches are not logged.
            FK01.FK01_WriteOpeLog("検索", "事業所コード: " + cboJigyou.Text _
                                & ", 締切日: " + Me.txtSimeDate.Text _
                                & ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            'Spread非表示に
            spdBody.Visible = False

            '読込中進捗表示
            MDL_LU11_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            'データ取得..........................................................
            If ReadData() < 0 Then Exit Try

            ' ReadData and ShowData show their own message before returning a negative value, so
            ' wstrErrMsg stays empty on those paths. The progress form created above has two
            ' stages: ReadData advances stage 0 and ShowData stage 1, and each checks the Cancel
            ' button.
            If m_ds.Tables.Count = 0 Then
                wstrErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            ' The range is the aggregated row count, while ShowData steps once for every row of
            ' every table in m_ds, total rows included.
            MDL_LU11_Main.m_frmSyori.SetBarValue(SummaryTable.Rows.Count, 0, 0)

            '画面表示..........................................................
            If ShowData() < 0 Then Exit Try

            'Spread表示
            spdBody.Visible = True
            ' Scrolls the new sheet to its top-left corner first, then puts the active cell on row
            ' 0, column 0 and brings it into view.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'アクティブな子画面を起動フォームに戻す
            Call FK01.FK01_FncToTopGamen(Me.Handle, wstrErrMsg)

            '進捗非表示
            MDL_LU11_Main.m_frmSyori.Close()
            ' On success the progress form is closed and cleared here. Finally tries again, and
            ' the call on the Nothing reference throws into the empty Catch there.
            MDL_LU11_Main.m_frmSyori = Nothing

            '画面モード・カーソル設定
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub

        Finally
            ' Runs on every path, including validation failures where no progress form exists; the
            ' inner Try lets a missing progress form pass silently. The form is re-enabled before
            ' any message is shown.
            Try
                'アクティブな子画面を起動フォームに戻す
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                '進捗非表示
                MDL_LU11_Main.m_frmSyori.Close()
                MDL_LU11_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            '画面モード・カーソル設定
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------------------
    'エラーチェック
    '----------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer

        ' Returns 0 when the conditions are usable and -255 otherwise. For an empty closing date
        ' it focuses txtSimeDate, re-enables the form and shows the message itself, then clears
        ' wstrErrMsg so Finally doesn't show it a second time.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Try

            If txtSimeDate.Text.Trim = "" Then
                wstrErrMsg = "締切日を入力してください"
                txtSimeDate.Focus()
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                wstrErrMsg = ""
                Exit Try
            End If

            ' The range is checked only when both ends are filled, using the same string
            ' comparison as txtSeqskCdFr_Validated; a range with an open end passes.
            If Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" Then
                If txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                    Me.ActiveControl = txtSeqskCdFr
                    wstrErrMsg = "請求先の範囲指定が不正です"
                    Exit Try
                End If
            End If

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer

        ' Returns 0 after filling m_ds, or -255 after a message for an error, zero rows or a
        ' cancel. In the plain code order all rows go into one table named C_XLS_SHEET_NM. In a
        ' grouped order, rows are sorted by the group key and then the billing code, and a new
        ' table starts whenever the key changes from the previous row. Each table ends with a
        ' subtotal row, and in a grouped order the last table also gets a grand total.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255
        Dim wobjRows() As DataRow
        Dim wstrKey As String = ""
        Dim wstrTableNm As String = ""
        Dim wstrTableRm As String = ""

        Try

            ' Results of the previous search are dropped before any check, so a failed or
            ' cancelled search leaves m_ds empty or partly built.
            m_ds.Tables.Clear()

            '印刷条件.........
            MDL_LU11_Main.m_Joken.SimeYmd = txtSimeDate.Text.Replace("/", "")
            MDL_LU11_Main.m_Joken.onlyPreSime = chkOnlyPreSimeToksk.Checked
            MDL_LU11_Main.m_Joken.Tyohyo = CType(cboTyohyo.SelectedItem.Tag, enmTyohyo)

            ' The payment group is passed as the item's trimmed display text.
            MDL_LU11_Main.m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim()

            MDL_LU11_Main.m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            MDL_LU11_Main.m_Joken.SeqskCdFr = txtSeqskCdFr.Text.Trim
            MDL_LU11_Main.m_Joken.SeqskCdTo = txtSeqskCdTo.Text.Trim

            'データ取得..........................................................
            MDL_LU11_Main.m_frmSyori.SetBarValue(3, 0, 0)

            '-- 集計パラメータ設定
            Call FK26.gusrFK26_Joken.Initialize()
            ' FK26 reads its conditions from the shared gusrFK26_Joken, so the structure is reset
            ' and filled completely before FK26_GetData_Seqsk. Fields this form's controls don't
            ' set (TokskBnrCd1, TanCd, the TokskKbn fields, FuyoFukumu, Jogai) are passed on as
            ' they stand in m_Joken.
            FK26.gusrFK26_Joken.PgId = "LU11"
            FK26.gusrFK26_Joken.SimeYmd = MDL_LU11_Main.m_Joken.SimeYmd
            FK26.gusrFK26_Joken.onlyPreSime = MDL_LU11_Main.m_Joken.onlyPreSime
            FK26.gusrFK26_Joken.NyukinGrpKbn = MDL_LU11_Main.m_Joken.NyukinGrpKbn
            FK26.gusrFK26_Joken.SeqskCdFr = MDL_LU11_Main.m_Joken.SeqskCdFr
            FK26.gusrFK26_Joken.SeqskCdTo = MDL_LU11_Main.m_Joken.SeqskCdTo
            FK26.gusrFK26_Joken.TokskBnrCd1 = MDL_LU11_Main.m_Joken.TokskBnrCd1
            FK26.gusrFK26_Joken.TanCd = MDL_LU11_Main.m_Joken.TanCd
            FK26.gusrFK26_Joken.TokskKbn1 = MDL_LU11_Main.m_Joken.TokskKbn1
            FK26.gusrFK26_Joken.TokskKbn2 = MDL_LU11_Main.m_Joken.TokskKbn2
            FK26.gusrFK26_Joken.TokskKbn3 = MDL_LU11_Main.m_Joken.TokskKbn3
            FK26.gusrFK26_Joken.TokskKbn4 = MDL_LU11_Main.m_Joken.TokskKbn4
            FK26.gusrFK26_Joken.TokskKbn5 = MDL_LU11_Main.m_Joken.TokskKbn5
            FK26.gusrFK26_Joken.JigyouCd = MDL_LU11_Main.m_Joken.JigyouCd
            FK26.gusrFK26_Joken.FuyoFukumu = MDL_LU11_Main.m_Joken.FuyoFukumu
            FK26.gusrFK26_Joken.Jogai = MDL_LU11_Main.m_Joken.Jogai

            ' SummaryTable is read right after this call, here and later by btnSearch_Click and
            ' SubF6Syori; on a negative result the message is already in wstrErrMsg for Finally.
            If FK26_GetData_Seqsk(wstrErrMsg) < 0 Then Exit Try

            If SummaryTable.Rows.Count < 1 Then
                wstrErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            MDL_LU11_Main.m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form repaint and register a Cancel click; checking
            ' CancelClicked right after stops the work before the next stage.
            Application.DoEvents()
            If MDL_LU11_Main.m_frmSyori.CancelClicked = True Then
                wstrErrMsg = "処理を中止しました。"
                Exit Try
            End If


            Dim dtData As DataTable
            ' wstrKey is the column whose change starts a new group, and wstrTableRm is the column
            ' whose text names the group's table. The plain code order has no group name, and the
            ' grouping block below is skipped for it.
            Select Case MDL_LU11_Main.m_Joken.Tyohyo
                Case enmTyohyo.Tan_SeqskCd
                    '主担当者別請求先コード順
                    wobjRows = SummaryTable.Select("", "EIG_TNT_CD ASC, SEQSK_CD ASC")
                    wstrKey = "EIG_TNT_CD"
                    wstrTableRm = "TAN_NM"
                Case enmTyohyo.Bnr1_SeqskCd
                    '得意先分類別請求先コード順
                    wobjRows = SummaryTable.Select("", "TOKSK_BNR_CD1 ASC, SEQSK_CD ASC")
                    wstrKey = "TOKSK_BNR_CD1"
                    wstrTableRm = "TOKSK_BNR_NM1"
                Case enmTyohyo.Tiku_SeqskCd
                    '地区別請求先コード順
                    wobjRows = SummaryTable.Select("", "TIKU_CD ASC, SEQSK_CD ASC")
                    wstrKey = "TIKU_CD"
                    wstrTableRm = "TIKU_NM"
                Case Else
                    '請求先コード順
                    wobjRows = SummaryTable.Select("", "SEQSK_CD ASC")
                    wstrKey = "SEQSK_CD"
                    wstrTableRm = ""
            End Select

            ' Clone copies the schema without rows. Clearing the primary key lets the copy take
            ' the imported rows and the total rows added later without enforcing a key.
            dtData = SummaryTable.Clone
            dtData.PrimaryKey = Nothing
            dtData.TableName = C_XLS_SHEET_NM

            For ii As Integer = 0 To wobjRows.Length - 1

                ' Grouping applies only to the three grouped orders. When this row's key differs
                ' from the previous row's, the table built so far is closed: it gets a unique
                ' name, is added to m_ds and receives its subtotal, and a fresh clone starts. Row
                ' 0 never closes a table.
                If MDL_LU11_Main.m_Joken.Tyohyo <> enmTyohyo.SeqskCd Then
                    If ii <> 0 Then
                        If CStr(wobjRows(ii - 1).Item(wstrKey)) <> CStr(wobjRows(ii).Item(wstrKey)) Then
                            'テーブル名重複回避
                            If Me.ExistTableName(m_ds, dtData.TableName) = True Then
                                Dim j As Integer = 1
                                dtData.TableName = dtData.TableName + j.ToString("00")
                                While ExistTableName(m_ds, dtData.TableName)
                                    j += 1
                                    dtData.TableName = dtData.TableName + j.ToString("00")
                                End While
                            End If

                            '得意先を追加....
                            m_ds.Tables.Add(dtData)

                            '得意先計行を追加...
                            If Me.AddGokeiRow(m_ds.Tables.Count - 1) < 0 Then Exit Try

                            dtData = SummaryTable.Clone
                            dtData.PrimaryKey = Nothing
                        End If
                    End If

                    'テーブル名称.........
                    If CType(wobjRows(ii).Item(wstrTableRm), String).Trim = "" Then
                        dtData.TableName = "　"
                    Else
                        dtData.TableName = CType(wobjRows(ii).Item(wstrTableRm), String)
                    End If

                End If

                ' ImportRow copies the row's values into the current group table.
                dtData.ImportRow(wobjRows(ii))

            Next

            'テーブル名重複回避
            If Me.ExistTableName(m_ds, dtData.TableName) = True Then
                Dim j As Integer = 1
                dtData.TableName = dtData.TableName + j.ToString("00")
                While ExistTableName(m_ds, dtData.TableName)
                    j += 1
                    dtData.TableName = dtData.TableName + j.ToString("00")
                End While
            End If

            '最後を追加....
            m_ds.Tables.Add(dtData)

            MDL_LU11_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LU11_Main.m_frmSyori.CancelClicked = True Then
                wstrErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'Add合計行
            If Me.AddGokeiRow(m_ds.Tables.Count - 1) < 0 Then Exit Try

            '総合計行
            If MDL_LU11_Main.m_Joken.Tyohyo <> enmTyohyo.SeqskCd Then
                ' The grand total goes to the last table only after that table has its subtotal,
                ' because AddGokeiRow(-1) sums the last row of every table. In the plain code
                ' order the single subtotal already covers every row.
                If Me.AddGokeiRow(-1) < 0 Then Exit Try
            End If

            MDL_LU11_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LU11_Main.m_frmSyori.CancelClicked = True Then
                wstrErrMsg = "処理を中止しました。"
                Exit Try
            End If

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' Scans the set's tables by name, and the first match returns True; if an exception occurs it
    ''' is reported and the result stays False.
    ''' </summary>
    Private Function ExistTableName(ByRef PI_ds As DataSet, ByVal PI_TableName As String) As Boolean
        Dim wstrErrMsg As String = ""
        ExistTableName = False

        Try
            For ii As Integer = 0 To PI_ds.Tables.Count - 1
                If PI_ds.Tables(ii).TableName = PI_TableName Then
                    ExistTableName = True
                    Exit For
                End If
            Next

            Exit Try
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    '合計行のみを追加
    Private Function AddGokeiRow(ByVal PI_TblIdx As Integer) As Integer

        ' Appends a total row and returns 0, or -255 after a message. For a table index it sums
        ' every row of that table, so it must run before that table has any total row. For -1 it
        ' sums only the last row of each table and appends the result to the last table; ReadData
        ' makes that call only after every table has its subtotal.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Dim wdcConkai_Zan As Decimal = 0
        Dim wdcKonkai_Nyu As Decimal = 0
        Dim wdcKurikosi As Decimal = 0
        Dim wdcConkai_Uri As Decimal = 0
        Dim wdcIkkatsu_Zei As Decimal = 0
        Dim wdcZenkai_Uri As Decimal = 0

        Try

            '合計計算
            If PI_TblIdx = -1 Then
                ' Example: subtotals with ZENZAN 3500 and 1200 give a grand total ZENZAN of 4700.
                For tt As Integer = 0 To m_ds.Tables.Count - 1
                    Dim ww As Integer = m_ds.Tables(tt).Rows.Count - 1
                    wdcConkai_Zan += CDec(m_ds.Tables(tt).Rows(ww).Item("ZENZAN"))
                    wdcKonkai_Nyu += CDec(m_ds.Tables(tt).Rows(ww).Item("NYU_KIN"))
                    wdcKurikosi += CDec(m_ds.Tables(tt).Rows(ww).Item("KURIKOSI"))
                    wdcConkai_Uri += CDec(m_ds.Tables(tt).Rows(ww).Item("URI_KIN"))
                    wdcIkkatsu_Zei += CDec(m_ds.Tables(tt).Rows(ww).Item("IKKATUZEI"))
                    wdcZenkai_Uri += CDec(m_ds.Tables(tt).Rows(ww).Item("KONZAN"))
                Next
            Else
                ' The six amount columns are summed one to one into the same six columns of the
                ' new row below. For example, rows with ZENZAN 1000 and 2500 give a subtotal
                ' ZENZAN of 3500. CDec fails on a null amount, and the method then returns -255.
                For ii As Integer = 0 To m_ds.Tables(PI_TblIdx).Rows.Count - 1
                    wdcConkai_Zan += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("ZENZAN"))
                    wdcKonkai_Nyu += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("NYU_KIN"))
                    wdcKurikosi += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("KURIKOSI"))
                    wdcConkai_Uri += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("URI_KIN"))
                    wdcIkkatsu_Zei += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("IKKATUZEI"))
                    wdcZenkai_Uri += CDec(m_ds.Tables(PI_TblIdx).Rows(ii).Item("KONZAN"))
                Next
            End If

            '合計行追加
            Dim wdr As DataRow

            If PI_TblIdx = -1 Then
                wdr = m_ds.Tables(m_ds.Tables.Count - 1).NewRow
            Else
                wdr = m_ds.Tables(PI_TblIdx).NewRow
            End If

            ' Total rows have an empty billing code, which makes SubF6Syori ignore them, and a
            ' name of the form "＊<name> 計＊". PrintData bolds any row whose SEQSK_NM1 contains
            ' "計＊". The grand total uses the company short name gstrKaiRyk instead of a table
            ' name.
            wdr.Item("SEQSK_CD") = ""
            If PI_TblIdx = -1 Then
                wdr.Item("SEQSK_NM1") = "＊" & gstrKaiRyk & " 計＊"
            Else
                wdr.Item("SEQSK_NM1") = "＊" & m_ds.Tables(PI_TblIdx).TableName & " 計＊"
            End If
            wdr.Item("SEQSK_NM2") = ""
            wdr.Item("ZENZAN") = wdcConkai_Zan
            wdr.Item("NYU_KIN") = wdcKonkai_Nyu
            wdr.Item("KURIKOSI") = wdcKurikosi
            wdr.Item("URI_KIN") = wdcConkai_Uri
            wdr.Item("IKKATUZEI") = wdcIkkatsu_Zei
            wdr.Item("KONZAN") = wdcZenkai_Uri

            If PI_TblIdx = -1 Then
                m_ds.Tables(m_ds.Tables.Count - 1).Rows.Add(wdr)
            Else
                m_ds.Tables(PI_TblIdx).Rows.Add(wdr)
            End If


            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' 画面表示処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        ' Rebuilds the grid with one sheet per table in m_ds, each a copy of sheet 0, which holds
        ' the column layout and ends up hidden. Returns 0, or -255 after a message on a copy
        ' failure, a cancel or an exception.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255
        Dim wsprSheet As SheetView = Nothing

        Try

            ' Removing from the end keeps the remaining indexes valid and leaves only template
            ' sheet 0 from the previous search.
            For sheetIndex As Integer = spdBody.Sheets.Count - 1 To 1 Step -1
                spdBody.Sheets.RemoveAt(sheetIndex)
            Next

            'セクションごとにシートを作成
            For ii As Integer = 0 To m_ds.Tables.Count - 1

                '.------------------------------------------------------------------------------------
                'このシートから新しいシートをコピー
                wsprSheet = Nothing
                ' Serializing sheet 0 to XML and loading it back as a new SheetView gives a
                ' separate copy with the same columns and styles, so the template itself is never
                ' filled.
                wsprSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView),
                                                                         FarPoint.Win.Serializer.GetObjectXml(spdBody.Sheets(0), "CopySheet"),
                                                                         "CopySheet"), SheetView)

                If wsprSheet Is Nothing Then
                    wstrErrMsg = "シートのコピーに失敗しました"
                    Exit Try
                End If
                'シート名設定
                wsprSheet.SheetName = SpdComm.CheckSameSheetNm(spdBody, m_ds.Tables(ii).TableName, False, 0)
                wsprSheet.Visible = True
                '新しいコピーしたシートを追加
                spdBody.Sheets.Add(wsprSheet)

                '.------------------------------------------------------------------------------------
                '対象シートをカレントに
                spdBody.ActiveSheet = spdBody.Sheets(spdBody.Sheets.Count - 1)

                With spdBody.ActiveSheet

                    ' Setting RowCount to 0 first clears whatever rows the copied template held
                    ' before the sheet is sized to the table.
                    .RowCount = 0
                    .RowCount = m_ds.Tables(ii).Rows.Count

                    '中身設定
                    For jj As Integer = 0 To m_ds.Tables(ii).Rows.Count - 1

                        Dim wdr As DataRow = m_ds.Tables(ii).Rows(jj)

                        .Cells(jj, enmCol.SeqskCd).Text = wdr.Item("SEQSK_CD").ToString
                        .Cells(jj, enmCol.SeqskNm1).Text = wdr.Item("SEQSK_NM1").ToString
                        .Cells(jj, enmCol.SeqskNm2).Text = wdr.Item("SEQSK_NM2").ToString

                        .Cells(jj, enmCol.Zenkai).Value = CType(wdr.Item("ZENZAN"), Decimal)
                        .Cells(jj, enmCol.KonkaiNyu).Value = CType(wdr.Item("NYU_KIN"), Decimal)
                        .Cells(jj, enmCol.Kurikosi).Value = CType(wdr.Item("KURIKOSI"), Decimal)

                        ' Net sales isn't stored but derived as URI_KIN minus IKKATUZEI; for
                        ' example, 11000 - 1000 gives 10000. PrintData computes the same value for
                        ' the print.
                        .Cells(jj, enmCol.KonkaiUri_Nuki).Value = CType(wdr.Item("URI_KIN"), Decimal) - CType(wdr.Item("IKKATUZEI"), Decimal)
                        .Cells(jj, enmCol.KonkaiZei).Value = CType(wdr.Item("IKKATUZEI"), Decimal)
                        .Cells(jj, enmCol.KonkaiUri).Value = CType(wdr.Item("URI_KIN"), Decimal)

                        .Cells(jj, enmCol.KonkaiZan).Value = CType(wdr.Item("KONZAN"), Decimal)

                        ' Each row advances stage 1 of the progress form and checks Cancel. A
                        ' cancel keeps the sheets built so far and returns -255.
                        MDL_LU11_Main.m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If MDL_LU11_Main.m_frmSyori.CancelClicked = True Then
                            wstrErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        '末尾固定
                        If MDL_LU11_Main.m_Joken.Tyohyo <> enmTyohyo.SeqskCd And ii = m_ds.Tables.Count - 1 Then
                            .FrozenTrailingRowCount = 2
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                        Else
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                        End If
                    Next

                End With

            Next

            ' The hidden template stays at index 0, so the first data sheet is index 1.
            spdBody.Sheets(0).Visible = False
            spdBody.ActiveSheetIndex = 1

            '画面モード変更
            Call SubChangeMode(MyMode.Hyoji)

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' 画面モード設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets the function buttons for a mode. InitErr and Init disable F5 to F11, and Init also
        ' shows the conditions panel and focuses the closing date. Hyoji enables only F6 (detail),
        ' F10 (print) and F11 (Excel) and shows the grid. An unknown mode only produces a message.
        Dim wstrErrMsg As String = ""

        Try

            'モード別設定
            Select Case PI_Mode

                Case MyMode.InitErr                                           '初期処理エラー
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
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.ActiveControl = txtSimeDate

                Case MyMode.Hyoji
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else
                    wstrErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' Stored even when the Select fell into Case Else.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F5ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' 請求明細ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        ' Opens the billing detail for the top row of the first selection on the active sheet.
        ' Column 0 of a total row is empty, so totals open nothing. Apostrophes in the code are
        ' doubled for the DataTable.Select filter, and the first matching SummaryTable row is
        ' passed to BillingDetailForm, which is shown modeless.
        Dim wstrErrMsg As String = ""

        Try
            Dim wSels() As FarPoint.Win.Spread.Model.CellRange = spdBody.ActiveSheet.GetSelections
            ' Exit Sub inside Try still runs Finally, which shows the message set below.
            If wSels.Length = 0 Then
                wstrErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Dim SeqskCd As String = spdBody.ActiveSheet.Cells(wSels(0).Row, 0).Text
            If SeqskCd = "" Then
                Exit Sub
            End If

            Dim ioPgid As New BillingDetailForm(SummaryTable.Select("SEQSK_CD = '" & SeqskCd.Replace("'", "''") & "' ")(0))
            ioPgid.Show()
            Exit Sub

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub

        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
    End Sub

    ''' <summary>
    ''' F8ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' 印刷ボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' Prints or previews the report built from m_ds. An empty active sheet stops the work
        ' before the form is disabled, and Finally still shows its message. The default printer is
        ' switched to the chosen one for the job, and Finally restores FK01.gstrDefaultPrinterNm
        ' on every path.
        Dim wstrErrMsg As String = ""
        Dim wstrPrinterNm As String = ""

        Try

            If spdBody.ActiveSheet.RowCount = 0 Then
                wstrErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            '処理中カーソル＆ボタン使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The template is checked here, before the log entry and printer selection, and again
            ' inside PrintCommon.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wstrErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("印刷", "事業所コード: " + cboJigyou.Text _
                                & ", 締切日: " + Me.txtSimeDate.Text _
                                & ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            'プリンタ設定チェック
            If Me.CheckZenkaiPritner(wstrPrinterNm, wstrErrMsg) < 0 Then Exit Try
            ' Reached only after CheckZenkaiPritner returned 0. When direct printing has no usable
            ' printer, that function shows its own message and returns -255, leaving wstrErrMsg
            ' empty.
            FK01.FK01_SetDefaultPrinter(wstrPrinterNm)

            '印刷共通処理
            Dim wformPreview As FRM_COM01_Preview
            If Me.PrintCommon(False, wstrErrMsg) < 0 Then Exit Try

            ' PrintCommon(False) leaves the finished report in XlsxReport1. The preview form gets
            ' the document for sheet C_XLS_SHEET_NM and, depending on chkPreview, either shows it
            ' modally or sends it straight to the printer.
            wformPreview = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\請求一覧表", wstrPrinterNm)
            wformPreview.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked Then
                wformPreview.ShowDialog(Me)
            Else
                wformPreview.PrintDirect()
            End If

            wformPreview.Dispose()
            wformPreview = Nothing

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Sub
        Finally

            '既定のプリンタへ戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            ' PrintCommon closes the progress form on success; this inner Try closes it on the
            ' failure paths and absorbs the error when it is already Nothing.
            Try
                'アクティブな子画面を起動フォームに戻す
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                '進捗非表示
                MDL_LU11_Main.m_frmSyori.Close()
                MDL_LU11_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            '処理中カーソル＆ボタン使用不可 解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' エクセルボタン押下時
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        ' Exports the grid itself through Com08.SetExceDirectOut, not the VBReport template. Four
        ' header lines are built from the conditions: closing date, billing range with names,
        ' payment group and output order.
        Dim wstrErrMsg As String = ""

        Try

            If spdBody.ActiveSheet.RowCount = 0 Then
                wstrErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "事業所コード: " + cboJigyou.Text _
                                & ", 締切日: " + Me.txtSimeDate.Text _
                                & ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            Dim sb As New System.Text.StringBuilder
            sb.Length = 0
            sb.AppendLine("締切日: " & Com06.Com06_DayFmt(txtSimeDate.Text))
            sb.AppendLine("請求先: " + txtSeqskCdFr.Text + " " + lblSeqskRmFr.Text + " ～ " + txtSeqskCdTo.Text + " " + lblSeqskRmTo.Text)
            sb.AppendLine("入金グループ: " & Me.cboNyukinGrpKbn.SelectedItem.Text)
            sb.AppendLine("出力順: " & Me.cboTyohyo.SelectedItem.Text)

            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdBody, sb, wstrErrMsg)


        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name

        Finally

            ' This handler creates no progress form itself, so the inner Try tolerates closing one
            ' that isn't there.
            Try
                'アクティブな子画面を起動フォームに戻す
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                '進捗非表示
                MDL_LU11_Main.m_frmSyori.Close()
                MDL_LU11_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            '処理中カーソル＆ボタン使用不可 解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default


            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#Region "印刷関係"

    ''' <summary>
    ''' Chooses the printer for F10 and returns 0, or -255 when printing must stop. The key named by
    ''' MDL_LU11_Main.m_iniKeyPrinterNm holds the list passed to Com02_CheckWanPrinter. When that
    ''' call returns no name, the text it put in wstrWanErrMsg is used as the name. If that is empty
    ''' too, preview continues with an empty name, while direct print shows a message here and
    ''' stops. PO_ErrMsg is set only by an exception.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim wintRtn As Integer = -255

        Try

            PO_PrinterNm = ""
            Dim wstrWanErrMsg As String = ""
            Dim wstrWanPrintNm_IniFile As String = ""
            Dim wblnWanHnkFlg As Boolean = False

            '出力に失敗するプリンタ名リスト（カンマ区切り）の読込
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_LU11_Main.m_iniKeyPrinterNm, wstrWanPrintNm_IniFile)

            Dim wstrPrinterNm As String = ""

            wstrPrinterNm = Com02.Com02_CheckWanPrinter(wstrWanPrintNm_IniFile, wstrWanErrMsg, wblnWanHnkFlg)
            If wstrPrinterNm = "" Then
                wstrPrinterNm = wstrWanErrMsg
                If chkPreview.Checked = False And wstrPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            PO_PrinterNm = wstrPrinterNm
            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' Checks the template, opens a one-stage progress form, loads the layout constants into the
    ''' m_Design_ fields and runs PrintData, which needs those fields set first. PI_ForExcel reaches
    ''' MakeNewPage, where True writes the group name into the sheet-split cell. Returns 0 even if
    ''' FK01_FncToTopGamen leaves a message in PO_ErrMsg; the caller then shows that message.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim wintRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            'デザインファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中進捗表示
            MDL_LU11_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            'デザイン情報取得
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT

            'データ印刷・プレビュー
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            'アクティブな子画面を起動フォームに戻す
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            '進捗終了
            MDL_LU11_Main.m_frmSyori.Close()
            MDL_LU11_Main.m_frmSyori = Nothing

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' データ印刷・プレビュー
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' Writes every row of every table in m_ds into the template and returns 0 or -255. Page 1
        ' starts before the loop from the first row of table 0, and every later table starts on a
        ' new page. The progress range is the row count across all tables, total rows included.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255
        Dim wintPage As Integer
        Dim wdtTable As DataTable '印字データを格納するTable
        Dim wintMeisaiRowCnt As Integer 'テーブル内のページ内データ行カウント

        Try
            Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

            Dim wintMeisaiCount As Integer = 0
            For ii As Integer = 0 To m_ds.Tables.Count - 1
                wintMeisaiCount += m_ds.Tables(ii).Rows.Count
            Next
            MDL_LU11_Main.m_frmSyori.SetBarValue(wintMeisaiCount, 0, 0)

            'レポート初期設定
            xlsRpt.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' Report.Start on sheet C_XLS_SHEET_NM and Report.File run before MakeNewPage starts
            ' page 1.
            xlsRpt.Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)
            xlsRpt.Report.File()

            wintPage = 1
            Call MakeNewPage(wintPage, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName, PI_ForExcel)

            For tableIndex As Integer = 0 To m_ds.Tables.Count - 1

                wdtTable = m_ds.Tables(tableIndex)

                ' wintMeisaiRowCnt starts at 0 for table 0 because an Integer local defaults to 0;
                ' each later table resets it along with its new page.
                If tableIndex <> 0 Then
                    '改頁
                    wintPage += 1
                    Call MakeNewPage(wintPage, wdtTable.Rows(0), wdtTable.TableName, PI_ForExcel)
                    wintMeisaiRowCnt = 0
                    m_xlsOutRowCount = 0
                End If

                '初期化 0に戻す
                m_xlsOutRowCount = 0

                '明細ループ
                For rowIndex As Integer = 0 To wdtTable.Rows.Count - 1

                    '改ページ判断
                    If rowIndex <> 0 And rowIndex <> wdtTable.Rows.Count - 1 Then
                        ' A page break is taken only between the first and the last row of a
                        ' table, once 38 rows are on the page. The last row, usually the subtotal,
                        ' can therefore be a 39th row: a table of 39 rows prints rows 0 to 38 on
                        ' one page, while a table of 40 rows breaks before row 38 and puts rows 38
                        ' and 39 on the next page. A continued page's header comes from the row at
                        ' the break.
                        If wintMeisaiRowCnt >= m_Design_MeiCnt Then
                            '改頁情報
                            wintPage += 1
                            Call MakeNewPage(wintPage, wdtTable.Rows(rowIndex), wdtTable.TableName, PI_ForExcel)
                            wintMeisaiRowCnt = 0
                            m_xlsOutRowCount = 0
                        End If
                    End If

                    '金額の書式設定
                    xlsRpt.Cell("**前回請求額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**今回入金額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**繰越金額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**今回売上額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**売上額(税抜)", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**消費税額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    xlsRpt.Cell("**今回請求額", 0, wintMeisaiRowCnt).Attr.Format = "#,##0"

                    '.-----------------------------------------------------------------------
                    '.Set Data
                    xlsRpt.Cell("**請求先コード", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("SEQSK_CD")                 '請求先コード
                    xlsRpt.Cell("**請求先名１＋２", 0, wintMeisaiRowCnt).Value = CType(wdtTable.Rows(rowIndex).Item("SEQSK_NM1"), String) _
                                                                                        & " " & CType(wdtTable.Rows(rowIndex).Item("SEQSK_NM2"), String)
                    xlsRpt.Cell("**前回請求額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("ZENZAN")                     '前回請求額     
                    xlsRpt.Cell("**今回入金額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("NYU_KIN")                    '今回入金額 
                    xlsRpt.Cell("**繰越金額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("KURIKOSI")                     '繰越金額
                    xlsRpt.Cell("**今回売上額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("URI_KIN")                    '今回売上額
                    ' Net sales is URI_KIN minus IKKATUZEI, the same value as the grid column.
                    xlsRpt.Cell("**売上額(税抜)", 0, wintMeisaiRowCnt).Value = CType(wdtTable.Rows(rowIndex).Item("URI_KIN"), Decimal) - CType(wdtTable.Rows(rowIndex).Item("IKKATUZEI"), Decimal)       '売上額(税抜)
                    xlsRpt.Cell("**消費税額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("IKKATUZEI")                    '消費税額
                    xlsRpt.Cell("**今回請求額", 0, wintMeisaiRowCnt).Value = wdtTable.Rows(rowIndex).Item("KONZAN")                     '請求額

                    '合計行なら太字にする
                    Dim wwintRow As Integer
                    ' Rows whose first name contains "計＊", which AddGokeiRow writes into every
                    ' total row, are bolded across columns 1 to m_Design_Cols. The row position is
                    ' m_Design_StartRow + wintMeisaiRowCnt - 1, for example 10 + 0 - 1 = 9 for the
                    ' first row of a page.
                    If CStr(wdtTable.Rows(rowIndex).Item("SEQSK_NM1")).LastIndexOf("計＊") <> -1 Then
                        wwintRow = m_Design_StartRow + wintMeisaiRowCnt - 1
                        xlsRpt.Pos(1, wwintRow, m_Design_Cols, wwintRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.BOLD
                    End If

                    'Printer Cell
                    If Me.PrintKeisen() < 0 Then Exit Try

                    ' PrintKeisen above has already used the current count for this row; the
                    ' page-break check on the next row reads the incremented wintMeisaiRowCnt.
                    wintMeisaiRowCnt += 1
                    m_xlsOutRowCount += 1

                    MDL_LU11_Main.m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If MDL_LU11_Main.m_frmSyori.CancelClicked = True Then
                        wstrErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

            Next

            ' On success the report is ended here. Finally ends the page and the report again,
            ' each inside its own Try, so a second End that fails is absorbed.
            xlsRpt.Report.End()
            xlsRpt = Nothing

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' Starts a print page and writes its header. Page 1 opens the template sheet with Page.Start,
    ''' later pages call Page.Next, and each page repeats template rows 1 to m_Design_PageRow. The
    ''' group code comes from PI_dr, the page's first row, and the group name from PI_GroupRm, the
    ''' table name with any counter ReadData appended. Always returns False, and no caller here uses
    ''' the result.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_GroupRm As String, _
                                 ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

        If PI_PageNo = 1 Then
            xlsRpt.Page.Start(m_Design_ShtNm, "1")
        Else
            xlsRpt.Page.Next(True)
        End If

        xlsRpt.Page.Repeat(1, m_Design_PageRow)

        xlsRpt.Cell("**会社コード", 0, 0).Value = gstrKaiCd                                                                                 '会社コード
        xlsRpt.Cell("**会社略名", 0, 0).Value = gstrKaiRyk                                                                                  '会社略名
        xlsRpt.Cell("**帳票選択", 0, 0).Value = "(" & cboTyohyo.SelectedItem.Text & ")"                                                                                   '帳票選択
        ' When Com06_DDto99 turns the closing date into a value ending in "99", the header shows
        ' the year and month followed by "末日締分"; otherwise it shows the full date followed by
        ' "締分".
        If Com06.Com06_DDto99(MDL_LU11_Main.m_Joken.SimeYmd).EndsWith("99") Then
            xlsRpt.Cell("**締切日", 0, 0).Value = Com06.ToYMDFormat(MDL_LU11_Main.m_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.JP_YM) & "末日締分"                       '締切日
        Else
            xlsRpt.Cell("**締切日", 0, 0).Value = Com06.ToYMDFormat(MDL_LU11_Main.m_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.JP_YMD) & "締分"                        '締切日
        End If
        ' The invariant culture keeps the date format independent of the machine's regional
        ' settings.
        xlsRpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"                '作成日

        Select Case MDL_LU11_Main.m_Joken.Tyohyo
            Case enmTyohyo.Tan_SeqskCd
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("EIG_TNT_CD")                                                                 '帳票選択コード
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = PI_GroupRm                                                                      '帳票選択区分名
            Case enmTyohyo.Bnr1_SeqskCd
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("TOKSK_BNR_CD1")                                                                 '帳票選択コード
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = PI_GroupRm                                                                      '帳票選択区分名
            Case enmTyohyo.Tiku_SeqskCd
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("TIKU_CD")                                                                 '帳票選択コード
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = PI_GroupRm                                                                      '帳票選択区分名
            Case Else
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = ""                                                                 '帳票選択コード
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = ""
        End Select

        ' Only a True PI_ForExcel together with a grouped order writes the group name into the
        ' sheet-split cell; F10 passes False through PrintCommon.
        If PI_ReplaceKaiSheetNm Then
            If MDL_LU11_Main.m_Joken.Tyohyo <> enmTyohyo.SeqskCd Then
                xlsRpt.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If
        End If

        xlsRpt = Nothing

        Return False

    End Function


    ''' <summary>
    ''' 罫線印字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer

        ' Draws the borders of the row just written, at m_Design_StartRow + m_xlsOutRowCount - 1.
        ' It draws the top, bottom and right edges across columns 1 to m_Design_Cols, plus the
        ' left edge of column 1 and the right edge of the last column. It relies on
        ' m_xlsOutRowCount not yet being incremented for this row; for the third row of a page, 10
        ' + 2 - 1 gives 11.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Try

            '一行明細罫線
            With Me.XlsxReport1
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineLeft(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)

            End With

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' VBReportエラー判定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by XlsxReport1 are passed to Com02_JudgeVBReportError together with the
        ' report component.
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region


#Region "Iniファイル読込・書込"

    ''' <summary>
    ''' Iniファイル読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        ' Runs from the constructor right after m_Joken.Initialize, so stored values override the
        ' defaults; reversing the order would discard them. FuyoFukumu changes only for "1" or
        ' "0", and any other value keeps the default. Returns 0, or -255 after a message.
        Dim wstrErrMsg As String = ""
        Dim wstrIniVal As String = ""
        Dim wintRtn As Integer = -255

        Try

            '付随売上
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", wstrIniVal)

            If wstrIniVal = "1" Then
                MDL_LU11_Main.m_Joken.FuyoFukumu = True
            ElseIf wstrIniVal = "0" Then
                MDL_LU11_Main.m_Joken.FuyoFukumu = False
            End If

            '請求先印字設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai", wstrIniVal) = 0 And wstrIniVal <> "" Then

                ' A missing key keeps the value set by m_Joken.Initialize. CInt on a non-numeric
                ' value throws, and ReadIni catches and reports it. Any number other than the four
                ' listed falls back to None.
                Select Case CType(CInt(wstrIniVal), FK26.enmFk26Jogai)
                    Case FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero
                        MDL_LU11_Main.m_Joken.Jogai = FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero
                    Case FK26.enmFk26Jogai.Uri_Seq_Zero
                        MDL_LU11_Main.m_Joken.Jogai = FK26.enmFk26Jogai.Uri_Seq_Zero
                    Case FK26.enmFk26Jogai.Uri_Zero
                        MDL_LU11_Main.m_Joken.Jogai = FK26.enmFk26Jogai.Uri_Zero
                    Case FK26.enmFk26Jogai.Seq_Zero
                        MDL_LU11_Main.m_Joken.Jogai = FK26.enmFk26Jogai.Seq_Zero
                    Case Else
                        MDL_LU11_Main.m_Joken.Jogai = FK26.enmFk26Jogai.None
                End Select

            End If

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' Iniファイル書込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        ' Called from FormClosing. Writes FuyoFukumu as "1" or "0" and Jogai as the number CStr
        ' gives for the enum, the forms ReadIni accepts on the next start.
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Try

            If MDL_LU11_Main.m_Joken.FuyoFukumu Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", "0")
            End If

            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai", CStr(MDL_LU11_Main.m_Joken.Jogai))

            wintRtn = 0
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
            Exit Try
        Finally
            If wstrErrMsg <> "" Then MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return wintRtn

    End Function

#End Region

#Region "コントロールイベント"

    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick

        ' Cancelling the event stops the grid's own double-click action, so a double-click opens
        ' the billing detail for the selected row instead.
        e.Cancel = True
        Call SubF6Syori()

    End Sub

#End Region

#Region "列挙体"
    ''' <summary>
    ''' SubChangeMode handles exactly these three values: Load sets Init, or InitErr on a failure,
    ''' and a successful search sets Hyoji.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum
#End Region

End Class
