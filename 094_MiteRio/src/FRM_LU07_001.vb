' Builds a day-by-day summary over a slip-date range for up to six chosen items, shows it in the
' spread, prints it through a VBReport template, and exports the spread to Excel. Searching, by
' the button or F1, runs FncErrCheck, then GetNikkeiData, which copies the screen conditions into
' m_Joken and fills m_ds, then ShowData, which builds one sheet per DataTable by copying the
' template sheet 0. F10 runs PrintCommon and PrintData, which write the first table's rows into
' the template, with KaiPage starting new pages and PrintKeisen drawing row borders; F11 hands the
' spread to SetExceDirectOut. The search and output steps share m_ds, m_Joken, the progress form
' m_frmSyori and the page row counter m_xlsOutRowCount. The constructor restores the window
' geometry and the earlier choices from the ini file, and FormClosing writes them back.
Imports System.Text
Imports AdvanceSoftware.VBReport

Public Class FRM_LU07_001
        '共通
        Private m_mode As MyMode           '処理区分

    'スプレッド関連パラメータ
    Private Const C_STYLENAME_TEXT As String = "styText"                'スプレッドのスタイル名(文字列・左詰)
    ''' <summary>
    ''' These three names are registered on spdBody by SetSpdDefine and then assigned to cells by
    ''' name in ShowData, so the names here and the ones used there must stay identical.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"   'スプレッドのスタイル名(文字列・中央)
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"        'スプレッドのスタイル名(金額・右詰)
    Private Const C_COLWIDTH_YMD As Integer = 80                '日付列の幅(px)
    Private Const C_COLWIDTH_TOKSKCD As Integer = 115           '得意先コード列の幅(px)
    Private Const C_COLWIDTH_KIN As Integer = 105               '金額列の幅(px)

    'EXCEL出力関連パラメータ
    Private Const C_XLS_SHEET_NM As String = "日計表"
    ''' <summary>
    ''' Used by PrintKeisen to place the border of the current detail row. With m_xlsOutRowCount at
    ''' 0 the border goes on row 6 as the report library counts positions, and at 3 it goes on row
    ''' 9.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 7            'テンプレートエクセルのスタート行
    ''' <summary>
    ''' With 1, PrintKeisen's last row equals its first row, so each border box wraps exactly one
    ''' row.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 1                 'テンプレートエクセルの明細行数 ※１明細２行の場合は「2」
    ''' <summary>
    ''' The border box spans from column 1 to column 1 + 8 - 1 = 8.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 8                 'テンプレートエクセルの列数
    ''' <summary>
    ''' Used as the repeat count passed to Page.Repeat and as the limit in KaiPage, so one printed
    ''' page holds at most 48 detail rows.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 48             'EXCEL1ページ行数
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"      'エクセル一括変換用ファイル名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"   'エクセル一括変換用マクロ名
    ''' <summary>
    ''' Replaced on every search: GetNikkeiData disposes the previous DataSet first. ShowData makes
    ''' one sheet per table, while PrintData prints rows from Tables(0) only.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Holds the six item combos in screen order (the VB array bound 5 gives six slots). The index
    ''' order matters: FncErrCheck checks that the slots are filled from the left, GetNikkeiData
    ''' adds the items in this order, and ini keys OutItem1 to OutItem6 map to slots 0 to 5.
    ''' </summary>
    Private m_combo(5) As Ctl_GcColorCombo
    ''' <summary>
    ''' Condition text for the output header. PrintCommon and SubF11Syori each clear it and rebuild
    ''' it, and PrintData and KaiPage write it into the "**条件" cell of every page.
    ''' </summary>
    Private m_prtJoken As New StringBuilder
    ''' <summary>
    ''' Row position within the current printed page. PrintData and KaiPage reset it to 0, it is
    ''' incremented after each row, and PrintKeisen reads it to find the row to border.
    ''' </summary>
    Private m_xlsOutRowCount As Integer        'EXCEL明細行数
    ''' <summary>
    ''' Set in the constructor from the program ID and program name. PrintCommon looks for this file
    ''' in gstrXlsDirNm and stops if it is not found.
    ''' </summary>
    Public m_ExcelTemplateNm As String   'EXCELファイル名

    'スプレッドのカラム列定数  ※　左端から０とし数値を順に定義する事
    Private Enum enmCol
        ''' <summary>
        ''' ShowData addresses columns by literal index rather than through these members: 0 holds
        ''' MD, 1 holds YOUBI, and 2 + n holds the n-th selected item, so the order here must match
        ''' the column layout of sheet 0.
        ''' </summary>
        MD = 0
        Youbi = 1
        OutItem0 = 2
        OutItem1 = 3
        OutItem2 = 4
        OutItem3 = 5
        OUtItem4 = 6
        OUtItem5 = 7
        ListEnd = 8
    End Enum

    '処理区分
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the panel after a failed start, Init shows the conditions with output
        ''' disabled, and Hyoji enables F10 and F11 once data is displayed.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()

        ' Collects any error; a non-empty value at Finally is shown and marks the form's
        ' DialogResult as Abort.
        Dim strMsg As String

            strMsg = ""
            Try
                '初期処理
                '==============================
                Me.Text = lblFrmTitle.Text      'タイトル版数付与

                ' Made visible again only when SubChangeMode(Init) runs from the Load handler.
                pnl1.Visible = False            '初期処理中に一瞬、スプレッドが出て見えるため隠しておく
                pnl1.Dock = DockStyle.Fill

                'フォーム最大化指定があれば設定
                Dim Param As String = ""
                ' A setting counts as saved only when Com05_IniGet returns 0 and the value is
                ' non-empty. Otherwise the window keeps its designer size and position.
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Param)) = 0 And Param <> "" Then
                    ' FormClosing stores the enum's numeric text, so "2" is Maximized, "1" is
                    ' Minimized and "0" is Normal. A saved Minimized state applies nothing here.
                    If Param = CStr(FormWindowState.Maximized) Then
                        '前回最大化だったら最大化
                        Me.WindowState = FormWindowState.Maximized
                    ElseIf Param = CStr(FormWindowState.Minimized) Then
                        'あとで設定
                    Else
                        '画面サイズ
                        If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Param)) = 0 And Param <> "" Then
                            ' Reached for any saved state other than Maximized or Minimized. CInt
                            ' throws on non-numeric text, which skips the rest of the setup and
                            ' sets DialogResult to Abort through the Catch and Finally below.
                            Me.Width = CInt(Param)
                        End If
                        If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Param)) = 0 And Param <> "" Then
                            Me.Height = CInt(Param)
                        End If
                        If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Param)) = 0 And Param <> "" Then
                            Me.Top = CInt(Param)
                        End If
                        If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Param)) = 0 And Param <> "" Then
                            Me.Left = CInt(Param)
                        End If
                    End If
                End If

            '印刷プレビュー
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", Param)) = 0 And Param = "0" Then
                ' Preview is turned off only when the ini holds exactly "0", so a missing key or a
                ' failed read leaves preview on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルテンプレファイル名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' WinForms lays out docked controls from the back of the z-order forward. After these
            ' three calls pnlTitle is laid out first, then pnlFoot, and pnl1, docked Fill, gets
            ' the space left over.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'スプレッドのカラム書式を設定
            '==============================
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message and leaves strMsg empty. On failure this exits
            ' with no Abort, and the date defaults, the combo lists and ReadIni are all skipped.
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            '開始日を月初に設定
            txtDenYmd_F.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"

            '終了日を月末に設定
            txtDenYmd_T.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            '日付日付の2項目目～6項目目は選択しない状態を選択
            m_combo(0) = Me.cboTotalItem01
            ' Putting the six combos into m_combo lets the validation, the condition copy and the
            ' ini code loop over them by index instead of naming each control.
            m_combo(1) = Me.cboTotalItem02
            m_combo(2) = Me.cboTotalItem03
            m_combo(3) = Me.cboTotalItem04
            m_combo(4) = Me.cboTotalItem05
            m_combo(5) = Me.cboTotalItem06

            Dim i As Integer
            For i = 0 To 5
                ' Every combo gets the same eleven entries with a blank first, so index 0 means
                ' "no item". The entry text is what selects a data column in the Select Case
                ' blocks of ShowData and PrintData, so any new entry must match one of their Case
                ' labels.
                m_combo(i).AddList("", "")
                m_combo(i).AddList("売上発生", "")
                m_combo(i).AddList("売上累計", "")
                m_combo(i).AddList("粗利発生", "")
                m_combo(i).AddList("粗利累計", "")
                m_combo(i).AddList("仕入発生", "")
                m_combo(i).AddList("仕入累計", "")
                m_combo(i).AddList("入金発生", "")
                m_combo(i).AddList("入金累計", "")
                m_combo(i).AddList("支払発生", "")
                m_combo(i).AddList("支払累計", "")
                ' Each combo starts blank. ReadIni runs after this loop and may select the saved
                ' item, so it depends on the lists already being filled.
                m_combo(i).SelectedIndex = 0
            Next

            '事業所コンボ設定
            FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)

            '帳票条件クラスの初期化
            m_Joken.Initialize()

            'INIから前回の出力内容を取得
            ReadIni()

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and this method, not the frame where the exception was thrown.
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面表示イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU20_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strMsg As String

        ' An empty strMsg at Finally means success. Any message switches the screen to InitErr.
        strMsg = ""

        Try

            '前処理
            '（アクティブページＮＯとサブタイトルの表示・他重起動チェック・起動履歴の表示をします）
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                ' When FK01_UpdateActivePG returns a negative value, Init is skipped. If it also
                ' filled strMsg, the Finally shows that message and applies InitErr; with an empty
                ' message, pnl1 simply stays hidden from the constructor.
                Exit Try
            End If

            'ショートカット定義
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期状態設定
            '==============================
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU20_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '終了ログ
        FK01.FK01_WriteOpeLog("終了", "")

        '最後に開いていたときのフォーム画面サイズを記憶
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position are saved in every window state, but the constructor reads them back
        ' only when the saved state is neither Maximized nor Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))


        '印刷プレビュー
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Saves the current item selections and the m_Joken tax flags, which ReadIni restores on
        ' the next start.
        WriteIni()

    End Sub

    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU20_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Returning while a dropdown is open leaves the key to the open list, so F1 does not start
        ' a search in the middle of a selection.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' btnSearch and the output routines disable the form while they run; this check keeps F1
        ' from starting a second search during one.
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1    '集計
                ' Marking the key handled stops further processing of F1 before the same path as
                ' the search button runs.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' スプレッドの書式定義設定　　　　　
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String
        Dim intRtn As Integer

        ' Stays at -255 unless all three style registrations succeed; any helper failure exits the
        ' Try with this value.
        intRtn = -255
        strMsg = ""
        Try
            'スプレッド関連の属性
            '=============================
            With spdBody
                ' The tab strip is always shown because ShowData adds one sheet per result table,
                ' and the tabs are how the user moves between them.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            End With

            'スプレッドのスタイル定義　（列の内容を後から変えないことが前提のため、列の書式設定にスタイルを使わない）
            '=============================
            SpdComm.SetFocusIndicator(spdBody)

            'スプレッドのIMEの設定を数値列以外すべてFixedにする
            SpdComm.ChangeInputmap(spdBody)

            'セル絶対参照方式
            spdBody.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'スプレッドの操作方式指定
            spdBody.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'シートのヘッダー削除
            spdBody.Sheets(0).RowHeader.Visible = False

            '文字列（左詰）
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Only the first failing style is reported: the helper's message is left in strMsg
                ' and shown by the Finally.
                Exit Try
            End If
            '文字列（中央）
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '金額（０非表示）の定義追加
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            ' Success is reported only after all three styles exist, because ShowData assigns them
            ' to cells by name.
            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 詳細ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String
        Dim frm As FRM_LU07_002 = Nothing

        strMsg = ""
        Try
            ' A new detail form is created on each click and disposed in the Finally.
            frm = New FRM_LU07_002

            ' Only an OK result re-runs the search with the current screen conditions; any other
            ' result leaves the displayed data unchanged.
            If frm.ShowDialog(Me) = DialogResult.OK Then
                'OKだった場合は再表示
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name
            ' Re-enabled here in case the form was left disabled by processing started from the
            ' dialog result.
            Me.Enabled = True                       'F1,dialogのため有効
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' whether or not an error occurred.
            If Not (frm Is Nothing) Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String
        Dim strJoken As String

        strMsg = ""

        Try
            ' Disabling the form blocks clicks and, through the Enabled check in KeyDown, a
            ' repeated F1 until the Finally re-enables it.
            Me.Enabled = False                       'F1
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message and restored the cursor, so strMsg
                ' stays empty and nothing is shown twice.
                Exit Try
            End If

            ' Builds the logged item list, joining filled combos with ", ". FncErrCheck guarantees
            ' the first combo is filled, so the text never starts with a separator; for example,
            ' 売上発生 and 粗利累計 give "売上発生, 粗利累計".
            strJoken = cboTotalItem01.Text
            If cboTotalItem02.Text <> "" Then
                strJoken &= ", " & cboTotalItem02.Text
            End If
            If cboTotalItem03.Text <> "" Then
                strJoken &= ", " & cboTotalItem03.Text
            End If
            If cboTotalItem04.Text <> "" Then
                strJoken &= ", " & cboTotalItem04.Text
            End If
            If cboTotalItem05.Text <> "" Then
                strJoken &= ", " & cboTotalItem05.Text
            End If
            If cboTotalItem06.Text <> "" Then
                strJoken &= ", " & cboTotalItem06.Text
            End If
            FK01_WriteOpeLog("集計", "伝票日付: " & txtDenYmd_F.Text & " ～ " & txtDenYmd_T.Text & ", 集計項目: " & strJoken)
            'ログに画面項目出力

            spdBody.Visible = False                 '更新中の表示が見苦しいため

            ' Two progress stages: GetNikkeiData advances stage 0 through CountUp(0), and this
            ' method advances stage 1 after display.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            m_frmSyori.SetBarValue(1, 0, 0)
            ' GetNikkeiData shows its own errors and its cancel message.
            If GetNikkeiData() < 0 Then
                Exit Try
            End If
            ' With no rows the spread stays hidden and the screen returns to Init, which disables
            ' F10 and F11. Sheets from an earlier search are not removed on this path.
            If m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count < 1 Then
                spdBody.Visible = False
                strMsg = "集計結果は０件でした。"
                SubChangeMode(MyMode.Init)
                Exit Try
            End If
            If m_ds.Tables(0).Rows.Count <> 0 Then
                '明細データ取得
                m_frmSyori.SetBarValue(1, 0, 0)
                If ShowData() < 0 Then
                    Exit Try
                End If
                spdBody.Visible = True
                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form handle a Cancel click before the flag is read on
                ' the next line.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If

                ''なぜか２行目の１列目が選択中になるため、フォーカスは強制的に１行目にする
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                ' Scrolling the first row to the top-left first and then re-activating column 0
                ' leaves the view at the top of the sheet with the first cell active.
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            ' Closes the progress form on the normal path; setting it to Nothing stops the Finally
            ' from closing it a second time.
            FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            '画面表示中の各種アクションに応じてボタン表示状態を変える
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            Try
                ' Closes the progress form when an early exit or an exception skipped the close
                ' above. Any error while closing is ignored, so the form is still re-enabled.
                If Not (m_frmSyori Is Nothing) Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True               'F1
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String
        Dim intRtn As Integer
        Dim i As Integer
        Dim j As Integer

        strMsg = ""
        ' Returns 0 only when every check passes. Each failing branch falls through to ShowErr
        ' with one message and sets focus on the offending control.
        intRtn = -255

        Try

            If Trim(Me.txtDenYmd_F.Text) = "" Then
                Me.ActiveControl = txtDenYmd_F
                strMsg = "伝票日付を入力してください"
            ElseIf Trim(Me.txtDenYmd_T.Text) = "" Then
                Me.ActiveControl = txtDenYmd_T
                strMsg = "伝票日付を入力してください"
            ElseIf Me.txtDenYmd_F.Text > Me.txtDenYmd_T.Text Then
                ' The range is compared as text, which matches date order while both values hold
                ' eight-digit yyyyMMdd. Focus goes to the end date.
                Me.ActiveControl = txtDenYmd_T
                strMsg = "伝票日付の範囲指定が不正です"
            ElseIf cboTotalItem01.SelectedItem.Text = "" And cboTotalItem02.SelectedItem.Text = "" And cboTotalItem03.SelectedItem.Text = "" And cboTotalItem04.SelectedItem.Text = "" And cboTotalItem05.SelectedItem.Text = "" And cboTotalItem06.SelectedItem.Text = "" Then
                ' All six combos blank means nothing to summarize; focus goes to the first one.
                Me.ActiveControl = cboTotalItem01
                strMsg = "集計項目は必ず１つ以上選択してください"
            Else
                For i = 0 To 4
                    ' Rejects a blank slot followed by a filled slot. For example, filled, blank,
                    ' filled fails at i = 1, and blank, blank, filled also fails at i = 1 with
                    ' focus on the second combo.
                    If m_combo(i).SelectedItem.Text = "" And Not (m_combo(i + 1).SelectedItem.Text = "") Then
                        Me.ActiveControl = m_combo(i)
                        strMsg = "集計項目は左から詰めて選択してください"
                        GoTo ShowErr
                    End If
                Next

                '同じ科目が重複して選択されてないかチェック
                For i = 0 To 5
                    ' Compares each filled slot with every later slot and stops the inner loop at
                    ' the first blank slot. For example, 売上発生, 粗利発生, 売上発生 matches at i = 0 and j =
                    ' 2 and puts focus on the third combo.
                    For j = i + 1 To 5
                        If m_combo(i).SelectedItem.Text = "" Then
                            Exit For
                        ElseIf m_combo(i).SelectedItem.Text = m_combo(j).SelectedItem.Text Then
                            Me.ActiveControl = m_combo(j)
                            strMsg = "既に同じ集計項目が選択されています"
                            GoTo ShowErr
                        End If
                    Next
                Next

                intRtn = 0
                Exit Try
            End If

' Reached by GoTo or by falling out of a single-message branch. The caller disabled the form, so
' it is re-enabled here; strMsg is cleared so the Finally does not show the same message again;
' intRtn stays -255.
ShowErr:
            Me.Enabled = True                       'F1
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 日計明細取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNikkeiData() As Integer
        Dim strMsg As String
        Dim intRtn As Integer

        Dim i As Integer

        strMsg = ""
        intRtn = -255

        Try

            ' Copies the search conditions into m_Joken, which the data query, ShowData and
            ' PrintData all read.
            m_Joken.DenYmdFr = Trim(Me.txtDenYmd_F.Text)
            m_Joken.DenYmdTo = Trim(Me.txtDenYmd_T.Text)
            ' The item list is rebuilt in combo order. ShowData and PrintData use OutItem's order
            ' for column placement and its Count for how many item columns they fill.
            m_Joken.ResetOutItem()
            For i = 0 To 5
                m_Joken.AddOutItem(m_combo(i).SelectedItem.Text)
            Next

            ' The office code comes from the Tag of the selected office entry, not from its
            ' display text.
            m_Joken.JigyouCd = cboJigyou.SelectedItem.Tag

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result is disposed before a new DataSet is created, so each search
            ' starts with no tables left over.
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' GetData fills m_ds; on failure its message in strMsg is shown by the Finally.
            If GetData(m_ds, strMsg) < 0 Then
                Exit Try
            End If

            ' Advances the "データ取得中" stage, the first of the two stages created in btnSearch_Click.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 画面へ表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim strMsg As String
        Dim intRtn As Integer

        Dim intLoopCnt As Integer
        Dim i As Integer
        Dim j As Integer
        Dim intAddRow As Integer
        Dim drs() As DataRow


        strMsg = ""
        intRtn = -255

        Try
            ' Removes every sheet except index 0, from last to first, so each removal does not
            ' shift the indexes still to be visited. Sheet 0 is the template set up by
            ' SetSpdDefine and is kept so it can be copied.
            For j = spdBody.Sheets.Count() - 1 To 1 Step -1
                spdBody.Sheets.RemoveAt(j)
            Next

            '集計マスター別に作成
            For intLoopCnt = 0 To m_ds.Tables.Count - 1 Step 1
                '同じシートのコピー 
                Dim sourceSheet As FarPoint.Win.Spread.SheetView = Nothing
                ' Writing sheet 0 to XML and loading it back yields a separate SheetView with the
                ' same columns, styles and headers, so changes to a copy do not affect the
                ' template.
                sourceSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                    FarPoint.Win.Serializer.GetObjectXml(spdBody.Sheets(0),
                            "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                If sourceSheet Is Nothing Then
                    strMsg = "シートのコピーに失敗しました"
                    Exit Try
                End If


                ' Each sheet is named from its DataTable's TableName through
                ' SpdComm.CheckSameSheetNm before the sheet is added.
                sourceSheet.SheetName = SpdComm.CheckSameSheetNm(spdBody, m_ds.Tables(intLoopCnt).TableName, False, 0)
                sourceSheet.Visible = True
                spdBody.Sheets.Add(sourceSheet)

                'コピーしたシートをアクティブに
                spdBody.ActiveSheet = spdBody.Sheets(spdBody.Sheets.Count - 1)

                With spdBody.ActiveSheet

                    .RowCount = 0                   'コピーされた行が残っているためクリア
                    .RowHeader.Visible = False

                    '選択してない項目をスキップ（見えない列になんらかの数字が入ってあると集計項目と誤解されるため）
                    If m_Joken.OutItem.Count <> 6 Then
                        ' Hides item columns past the selected count. For example, with two items,
                        ' columns 4 through 7 are hidden; with six, nothing is hidden.
                        .Columns(2 + m_Joken.OutItem.Count, 7).Visible = False
                    End If


                    '列ヘッダーに項目名を設定
                    For i = 0 To m_Joken.OutItem.Count - 1
                        ' Column headers take the item names in selection order, starting at
                        ' column 2.
                        .ColumnHeader.Cells(0, 2 + i).Text = m_Joken.OutItem(i)
                    Next

                    '明細表示
                    '==============================
                    drs = m_ds.Tables(intLoopCnt).Select("", "YMD ASC")

                    ' Rows are taken from the table sorted by YMD ascending, and one spread row is
                    ' appended for each data row.
                    intAddRow = 0
                    Dim j2 As Integer
                    For j = 0 To drs.Length - 1

                        '行を追加
                        .AddRows(.RowCount, 1)
                        intAddRow = .RowCount - 1                       '行追加処理などの後で、その時点の行数を取得

                        ' Column 0 holds the month-day as left-aligned text, column 1 the weekday
                        ' centered, and columns 2 through 7 use the currency style.
                        .Cells(intAddRow, 0).StyleName = C_STYLENAME_TEXT
                        .Cells(intAddRow, 1).StyleName = C_STYLENAME_TEXT_CENTER
                        .Cells(intAddRow, 2, intAddRow, 7).StyleName = C_STYLENAME_CURRENCY

                        .Cells(intAddRow, 0).Text = drs(j)("MD").ToString
                        .Cells(intAddRow, 1).Text = drs(j)("YOUBI").ToString
                        For j2 = 0 To m_Joken.OutItem.Count - 1
                            ' Each selected item picks its data column by label: a 発生 label takes
                            ' the base column and the matching 累計 label takes the same name with
                            ' _RUI. For example, OutItem(1) = "粗利累計" puts ARA_RUI into column 3. A
                            ' label with no Case leaves its cell empty.
                            Select Case m_Joken.OutItem(j2)
                                Case "受注発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("JYU")
                                Case "受注累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("JYU_RUI")
                                Case "売上発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("URI")
                                Case "売上累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("URI_RUI")
                                Case "粗利発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("ARA")
                                Case "粗利累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("ARA_RUI")
                                Case "入金発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("NYK")
                                Case "入金累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("NYK_RUI")
                                Case "発注発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("HTU")
                                Case "発注累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("HTU_RUI")
                                Case "仕入発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("SIR")
                                Case "仕入累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("SIR_RUI")
                                Case "支払発生"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("SHA")
                                Case "支払累計"
                                    .Cells(intAddRow, 2 + j2).Value = drs(j)("SHA_RUI")
                            End Select
                        Next
                    Next

                    '最終行を月計行に色変更
                    .FrozenTrailingRowCount = 1
                    ' After the YMD sort, the last row is treated as the month total: it is frozen
                    ' at the bottom and colored with the total colors, so the data must put its
                    ' total row last in YMD order.
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                End With
            Next intLoopCnt

            ' The template sheet is hidden but kept, because the next search copies it again.
            spdBody.Sheets(0).Visible = False

            ' Index 1 is the sheet made from the first DataTable.
            spdBody.ActiveSheetIndex = 1

            SubChangeMode(MyMode.Hyoji)

            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 画面表示中の各種アクションに応じてボタン表示状態を変える
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String

        strMsg = ""
        Try

            'F1 集計 使用中
            'F2 保存 未使用
            'F3 － 未使用
            'F4 条件 未使用
            'F5 － 未使用
            'F6 － 未使用
            'F7 － 未使用
            'F8 － 未使用
            'F9 － 未使用
            'F10 印刷 使用中
            'F11 帳票出力 使用中
            'F12 終了 使用中

            Select Case PI_Mode
                ' After a failed start the panel is hidden and F5 through F11 are marked out of
                ' use; F1 through F4 and F12 are not changed by this method.
                Case MyMode.InitErr
                    pnl1.Visible = False                    '非表示

                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                ' F10 and F11 stay out of use until data is displayed, so printing and export are
                ' unavailable after start-up and after an empty search.
                Case MyMode.Init
                    pnl1.Visible = True

                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Only this mode enables printing (F10) and Excel output (F11), and it moves focus
                ' to the spread.
                Case MyMode.Hyoji
                    'ボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                ' An unknown mode leaves every button unchanged and reports the value.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode
        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ｆ５押下時処理　（未使用）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' Ｆ６押下時処理　（未使用）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' F8 and F9 are overridden with empty bodies, so those keys do nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Ｆ１０押下時処理　（印刷）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String

        strMsg = ""

        Try
            ' Checks only the active sheet; after a search that is sheet 1, the first result
            ' table.
            If spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "印刷するデータがありません"
                Exit Try
            End If


            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim strJoken As String
            strJoken = cboTotalItem01.Text
            If cboTotalItem02.Text <> "" Then
                strJoken &= ", " & cboTotalItem02.Text
            End If
            If cboTotalItem03.Text <> "" Then
                strJoken &= ", " & cboTotalItem03.Text
            End If
            If cboTotalItem04.Text <> "" Then
                strJoken &= ", " & cboTotalItem04.Text
            End If
            If cboTotalItem05.Text <> "" Then
                strJoken &= ", " & cboTotalItem05.Text
            End If
            If cboTotalItem06.Text <> "" Then
                strJoken &= ", " & cboTotalItem06.Text
            End If
            ' Logs the print together with the date range and the chosen items.
            FK01_WriteOpeLog("印刷", "伝票日付: " & txtDenYmd_F.Text & " ～ " & txtDenYmd_T.Text & ", 集計項目: " & strJoken)

            Dim strPrinterNm As String = ""

            'IniFileより規定のプリンタ名を読込
            Dim strZenkaiPrinter As String = ""
            ' The printer used last time is read from the ini and passed to the common printer
            ' check.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
               Me.Name,
               "ZenkaiPrinterName",
               strZenkaiPrinter)

            '共通関数でプリンタを決める
            Dim strDefPrinterKind = ""
            Dim blnIsDefPrinter As Boolean = False
            strDefPrinterKind = Com02.Com02_CheckWanPrinter(strZenkaiPrinter, strPrinterNm, blnIsDefPrinter)
            ' When the common check returns no printer kind, the printer name it filled in is used
            ' instead. If both are empty, direct printing is refused, while preview continues with
            ' no printer set.
            If strDefPrinterKind = "" Then
                strDefPrinterKind = strPrinterNm
                If chkPreview.Checked = False And strDefPrinterKind = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            ' Changes the default printer for the print. The outer Finally restores
            ' gstrDefaultPrinterNm on every path, including errors.
            FK01.FK01_SetDefaultPrinter(strDefPrinterKind)

            ' Fills XlsxReport1 from the template. On failure the error message, if any, comes
            ' back in strMsg, and the progress form left open is closed in the Finally.
            If PrintCommon(False, strMsg) < 0 Then
                Exit Try
            End If

            Dim frmPreview As FRM_COM01_Preview
            frmPreview = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, strDefPrinterKind)

            Try
                ' The document is taken from XlsxReport1 by the same sheet name that PrintData
                ' used when it started the report.
                frmPreview.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                '印刷プレビュー
                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                ' The preview form is disposed whether it was shown or used to print directly.
                frmPreview.Dispose()
                frmPreview = Nothing
            End Try

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            'プリンタを既定のプリンタに戻す
            FK01.FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            '進捗フォームを閉じる
            Try
                ' Closes a progress form left open by PrintCommon, which closes it only on
                ' success.
                If Not (m_frmSyori Is Nothing) Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try



    End Sub

    ''' <summary>
    ''' Ｆ１１押下時処理　（帳票出力）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String

        strMsg = ""

        Try
            If spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If
            ' Disabled for the export; the Finally always re-enables the form and restores the
            ' cursor.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim strJoken As String
            strJoken = cboTotalItem01.Text
            If cboTotalItem02.Text <> "" Then
                strJoken &= ", " & cboTotalItem02.Text
            End If
            If cboTotalItem03.Text <> "" Then
                strJoken &= ", " & cboTotalItem03.Text
            End If
            If cboTotalItem04.Text <> "" Then
                strJoken &= ", " & cboTotalItem04.Text
            End If
            If cboTotalItem05.Text <> "" Then
                strJoken &= ", " & cboTotalItem05.Text
            End If
            If cboTotalItem06.Text <> "" Then
                strJoken &= ", " & cboTotalItem06.Text
            End If
            FK01_WriteOpeLog("エクセル", "伝票日付: " & txtDenYmd_F.Text & " ～ " & txtDenYmd_T.Text & ", 集計項目: " & strJoken)

            'エクセル出力のためシートの印刷条件なく、別のプロパティに印刷条件を作る
            m_prtJoken.Length = 0
            ' Builds the header condition for the export. AppendLine here ends the text with a
            ' line break, while PrintCommon uses Append for the printed report.
            Dim strF As String = "", strT As String = ""
            If txtDenYmd_F.Text.Trim = "" Then
                strF = ""
            Else
                ' An empty date leaves its side of the range blank; otherwise the field's
                ' formatted DisplayText is used rather than its raw Text.
                strF = txtDenYmd_F.DisplayText
            End If
            If txtDenYmd_T.Text.Trim = "" Then
                strT = ""
            Else
                strT = txtDenYmd_T.DisplayText
            End If

            m_prtJoken.AppendLine("伝票日付: " & strF & "～" & strT & " ")

            ' Exports the whole spread with the condition text; any error comes back in strMsg and
            ' is shown by the Finally.
            SetExceDirectOut(Me, C_XLS_SHEET_NM, spdBody, m_prtJoken, strMsg)

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            '進捗フォームを閉じる
            Try
                If Not (m_frmSyori Is Nothing) Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷共通ルーチン
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel用の出力のときTrue　Excel出力の時と画面印刷の時で向きを変えるため</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer

        intRtn = -255

        Try
            PO_ErrMsg = ""

            ' The template must exist before anything is created; otherwise the message includes
            ' the full path that was checked.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' One progress stage; PrintData advances it once per printed row and reads its Cancel
            ' flag.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            m_frmSyori.SetBarValue(1, 0, 0)

            Dim strF As String
            Dim strT As String

            m_prtJoken.Length = 0
            strF = ""
            strT = ""

            ' Same rule as in SubF11Syori: a blank date field gives a blank side of the range. For
            ' example, with only the start filled, the condition reads "伝票日付: start～ ".
            If txtDenYmd_F.Text.Trim = "" Then
                strF = ""
            Else
                strF = txtDenYmd_F.DisplayText
            End If
            If txtDenYmd_T.Text.Trim = "" Then
                strT = ""
            Else
                strT = txtDenYmd_T.DisplayText
            End If

            m_prtJoken.Append("伝票日付: " & strF & "～" & strT & " ")

            ' PrintData shows its own errors, so a failure here returns -255 with PO_ErrMsg empty
            ' and the progress form still open.
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            ' The progress form is closed only on success; callers close it in their own Finally
            ' otherwise.
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' データ取得から出力まで　（spreadの検索作業やVbReport出力の成功の確認など、帳票ごとの処理を記述）
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strMsg As String
        Dim intRtn As Integer


        Dim d As CellReport
        Dim j As Integer
        Dim CellRow As Integer
        Dim drs() As DataRow

        strMsg = ""
        intRtn = -255

        ' The progress maximum counts rows in every table, while the loop below advances the bar
        ' once per row of the first table.
        Dim SumRows = 0

        Try
            d = XlsxReport1
            For j = 0 To m_ds.Tables.Count - 1 Step 1
                SumRows += m_ds.Tables(j).Rows.Count
            Next

            m_frmSyori.SetBarValue(SumRows, 0, 0)

            With d
                ' VBReport calls must be nested: report start, file, page start and repeat, then
                ' page end before report end. Page.Repeat lays out the template's detail block 48
                ' times on the page.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Create, C_XLS_SHEET_NM)
                .Report.File()
                .Page.Start(C_XLS_SHEET_NM, "1")
                .Page.Repeat(1, C_DSN_PAGEROW)

                ' Only Tables(0) is printed, sorted by YMD ascending.
                drs = m_ds.Tables(0).Select("", "YMD ASC")

                '合計領域に指定した、自由記入のヘッダーに値を設定。(そのほうが作業が速い)
                '会社名
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk

                'テンプレートからの移行前は印刷条件を「○○○」から取得していたが、
                'エクセル出力時は出力条件に表示なしが多い。出力条件は、帳票前段で取得している検索条件に変更
                .Cell("**条件", 0, 0).Value = m_prtJoken

                '作成日時は現在の時刻
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Six name slots are always written: slots past the selected count are set to ""
                ' so the template's placeholders are not left showing.
                For j = 0 To 5
                    Dim Name As String = "**集計項目名0" & (j + 1)
                    If j < m_Joken.OutItem.Count Then
                        .Cell(Name, 0, 0).Value = m_Joken.OutItem(j)
                    Else
                        .Cell(Name, 0, 0).Value = ""
                    End If
                Next
                ' Starts the first page at detail row 0.
                m_xlsOutRowCount = 0

                For j = 0 To drs.Length - 1
                    '２ページ目以降ならば、改頁させる　（対象行が溢れならば改頁）
                    If j <> 0 Then
                        ' Before every row after the first, KaiPage checks whether one more row
                        ' fits and starts a new page when it does not. For example, with 48 rows
                        ' on the page it breaks and resets the counter to 0.
                        KaiPage(1)
                    End If
                    '明細行数を増やしたと同時に、ページを飛ばすのであればそのページ最終行を現在はターゲットとしている
                    CellRow = m_xlsOutRowCount

                    '通常行
                    .Cell("**集計項目01", 0, CellRow).Attr.Format = "#,##0"
                    .Cell("**集計項目02", 0, CellRow).Attr.Format = "#,##0"
                    .Cell("**集計項目03", 0, CellRow).Attr.Format = "#,##0"
                    .Cell("**集計項目04", 0, CellRow).Attr.Format = "#,##0"
                    .Cell("**集計項目05", 0, CellRow).Attr.Format = "#,##0"
                    .Cell("**集計項目06", 0, CellRow).Attr.Format = "#,##0"

                    .Cell("**月日", 0, CellRow).Value = drs(j)("MD")
                    .Cell("**曜日", 0, CellRow).Value = drs(j)("YOUBI")
                    ' Same label-to-column mapping as in ShowData, with item j2 written to
                    ' placeholder "**集計項目0" & (j2 + 1). The two Select blocks must stay in step.
                    For j2 = 0 To m_Joken.OutItem.Count - 1
                        Dim Name As String = "**集計項目0" & (j2 + 1)
                        Select Case m_Joken.OutItem(j2)
                            Case "受注発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("JYU")
                            Case "受注累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("JYU_RUI")
                            Case "売上発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("URI")
                            Case "売上累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("URI_RUI")
                            Case "粗利発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("ARA")
                            Case "粗利累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("ARA_RUI")
                            Case "入金発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("NYK")
                            Case "入金累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("NYK_RUI")
                            Case "発注発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("HTU")
                            Case "発注累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("HTU_RUI")
                            Case "仕入発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("SIR")
                            Case "仕入累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("SIR_RUI")
                            Case "支払発生"
                                .Cell(Name, 0, CellRow).Value = drs(j)("SHA")
                            Case "支払累計"
                                .Cell(Name, 0, CellRow).Value = drs(j)("SHA_RUI")
                        End Select
                    Next

                    ' Borders the row just written. This must happen before the counter is
                    ' incremented, because PrintKeisen reads m_xlsOutRowCount to find the row.
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If

                    ' The next row goes one position down; KaiPage compares this counter with
                    ' C_DSN_PAGEROW.
                    m_xlsOutRowCount += 1
                    '進捗表示        必要があれば繰り返し文の中にメッセージの行を追加してください
                    m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    ' DoEvents above lets a Cancel click register; cancelling exits with -255 and
                    ' the message is shown by the Finally.
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' Normal close of the page and the report before success is returned.
                .Page.End()
                .Report.End()
            End With
            d = Nothing
            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                    str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            ' Ends the page and the report again so an early exit or an exception still closes
            ' them. Any exception from ending twice on the normal path is discarded.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 次頁作成
    ''' </summary>
    ''' <param name="PI_AddRow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_AddRow As Integer) As Boolean
        Dim Kai As Boolean = False         '戻り値用   True : 改頁　False : 未改頁
        Dim d As CellReport
        d = XlsxReport1
        '現在行が最大行もしくは最大行を超える場合には次頁を作成する
        If m_xlsOutRowCount >= C_DSN_PAGEROW Or (m_xlsOutRowCount + PI_AddRow) > C_DSN_PAGEROW Then
            ' The new page needs its own Repeat layout and its own header values, because those
            ' cells belong to each page.
            d.Page.Next(True)
            d.Page.Repeat(1, C_DSN_PAGEROW)

            d.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            d.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk

            'テンプレートからの移行前は印刷条件を「○○○」から取得していたが、
            'エクセル出力時は出力条件に表示なしが多い。出力条件は、帳票前段で取得している検索条件に変更
            d.Cell("**条件", 0, 0).Value = m_prtJoken

            '作成日時は現在の時刻
            d.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            For j = 0 To 5
                Dim Name As String = "**集計項目名0" & (j + 1)
                If j < m_Joken.OutItem.Count Then
                    d.Cell(Name, 0, 0).Value = m_Joken.OutItem(j)
                Else
                    d.Cell(Name, 0, 0).Value = ""
                End If
            Next
            '合計印刷行のカウンタリセット
            m_xlsOutRowCount = 0
            ' True reports that a page break happened; PrintData does not use this value.
            Kai = True
        End If

        d = Nothing

        Return Kai

    End Function


    ''' <summary>
    ''' 罫線出力　（１明細<>1行の時のみ）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer
        'グループ外枠の罫線を設定

        Dim d As CellReport
        Dim aStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
        Dim CellRow1 As Integer
        Dim CellCol1 As Integer
        Dim CellRow2 As Integer
        Dim CellCol2 As Integer
        Dim strMsg As String
        Dim intRtn As Integer

        strMsg = ""
        intRtn = -255

        Try
            d = XlsxReport1

            CellCol1 = 1
            ' The border row follows the page counter. For example, counter 0 gives row 6, and
            ' columns run from 1 to 8.
            CellRow1 = C_DSN_START_ROW + m_xlsOutRowCount - 1
            CellCol2 = CellCol1 + C_DSN_COLS - 1
            CellRow2 = CellRow1 + (C_DSN_ROWS - 1)

            ' Right lines across the whole range mark every inner column boundary. The top,
            ' bottom, left and outer right lines then close the box. With one row per detail, the
            ' top and bottom lines fall on the same row.
            d.Pos(CellCol1, CellRow1, CellCol2, CellRow2).Attr.LineRight(aStyle, xlColor.Black)
            d.Pos(CellCol1, CellRow1, CellCol2, CellRow1).Attr.LineTop(aStyle, xlColor.Black)
            d.Pos(CellCol1, CellRow2, CellCol2, CellRow2).Attr.LineBottom(aStyle, xlColor.Black)
            d.Pos(CellCol1, CellRow1, CellCol1, CellRow2).Attr.LineLeft(aStyle, xlColor.Black)
            d.Pos(CellCol2, CellRow1, CellCol2, CellRow2).Attr.LineRight(aStyle, xlColor.Black)

            intRtn = 0

        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' vbReportエラーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every error raised by the report component is passed to the shared VBReport error
        ' handler.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    Private Sub txtDenYmd_F_Validated(sender As Object, e As EventArgs) Handles txtDenYmd_F.Validated
        ' Text comparison: when the end date is earlier than the new start, or blank, it is set to
        ' the start date, so leaving the start field never leaves a reversed range.
        If txtDenYmd_T.Text < txtDenYmd_F.Text Then
            txtDenYmd_T.Text = txtDenYmd_F.Text
        End If
    End Sub

    ''' <summary>
    ''' Iniファイル　読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strReadValue As String = ""
        Dim intRtn As Integer = -255
        Try
            Dim j As Integer
            For j = 0 To 5
                ' Reads keys OutItem1 to OutItem6 into slots 0 to 5. A missing or empty value
                ' leaves that combo on its blank entry.
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "OutItem" & (j + 1), strReadValue)) = 0 And strReadValue <> "" Then
                    FK04_GetComboSelectIndex(m_combo(j), strReadValue.Trim, True, 0, 1)
                End If
            Next

            ' Each tax flag is True only when the ini value is exactly "1"; a missing key or a
            ' read failure gives False.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Zeikomi", strReadValue)) = 0 And strReadValue = "1" Then
                m_Joken.Zeikomi = True
            Else
                m_Joken.Zeikomi = False
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GyoZei", strReadValue)) = 0 And strReadValue = "1" Then
                m_Joken.GyoZei = True
            Else
                m_Joken.GyoZei = False
            End If

            intRtn = 0
        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Iniファイル　書込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            Dim j As Integer
            ' Every slot is written, with blanks written as "", so clearing a combo also clears
            ' its saved value for the next start.
            For j = 0 To m_combo.Length - 1
                If m_combo(j).SelectedItem.Text.Trim <> "" Then
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "OutItem" & (j + 1), m_combo(j).SelectedItem.Text)
                Else
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "OutItem" & (j + 1), "")
                End If
            Next


            ' The flags are written as "1" or "0", the only form ReadIni reads back as True or
            ' False.
            If m_Joken.Zeikomi Then

                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Zeikomi", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Zeikomi", "0")

            End If

            If m_Joken.GyoZei Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GyoZei", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GyoZei", "0")
            End If

            intRtn = 0
        Catch ex As Exception
            Dim str As StackFrame
            str = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         str.GetMethod.ReflectedType.ToString + vbCrLf + str.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
End Class
