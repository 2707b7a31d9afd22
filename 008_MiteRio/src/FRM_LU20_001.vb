' Runs the 回収予定表 screen, from entering conditions through display, printing and Excel export. The
' constructor restores the window layout and defaults from the program's ini file. A search copies
' the filter controls into m_Joken, has MDL_LU20_001.GetData fill m_ds, and puts each DataTable on
' its own cloned spreadsheet sheet. F10 prints m_ds through XlsxReport1, and F11 exports the grid;
' SubChangeMode enables those two keys only in Hyoji mode, which a successful search enters.
' PrintData, KaiPage and PrintKeisen share the counter m_xlsOutRowCount to place rows, borders and
' page breaks.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports AdvanceSoftware.VBReport


''' <summary>
''' Screen form built on FRM_COM01_001; it overrides the F5, F6, F8, F9, F10 and F11 hooks, and of
''' these only F10 and F11 have bodies.
''' </summary>
Public Class FRM_LU20_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen states used by SubChangeMode: InitErr after a failed start, Init while conditions are
    ''' entered, and Hyoji once a list is shown.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    '画面内変数
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the last search, one DataTable per group. It is replaced on every search and read
    ''' by ShowData and PrintData, which both expect at least one table.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Condition text rebuilt by PrintCommon or SubF11Syori from the report type, date range and
    ''' 請求先 range. Its Length is set to 0 before each build, and PrintData and KaiPage write it into
    ''' the **条件 cell.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder '印刷条件文字列

    ''' <summary>
    ''' Named styles registered in SetSpdDefine and applied cell by cell in ShowData: left-aligned
    ''' text, right-aligned text and currency.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                            'Spreadのスタイル名
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                 'Spreadのスタイル名
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"                    'Spreadのスタイル名
    Private Const C_COLWIDTH_YMD As Integer = 80                                    '(単位：ピクセル)
    Private Const C_COLWIDTH_SEQSKCD As Integer = 115                               '(単位：ピクセル)
    Private Const C_COLWIDTH_KIN As Integer = 105                                   '(単位：ピクセル)

    ''' <summary>
    ''' Design sheet names in the template. PrintCommon picks NM1 for the four report types ordered
    ''' by date first and NM2 for all the others.
    ''' </summary>
    Private Const C_XLS_SHEET_NM1 As String = "回収予定表_予定日・コード順"    'エクセル出力の場合のシート名
    Private Const C_XLS_SHEET_NM2 As String = "回収予定表_コード・予定日順"    'エクセル出力の場合のシート名

    '罫線位置
    Private Const C_DSN_START_ROW As Integer = 9   'デザイン開始行
    ''' <summary>
    ''' Template layout read through the m_Design fields. Details start at row 9, each detail takes
    ''' 1 row across 11 columns, and a page has 54 rows, so KaiPage's test allows 45 detail rows per
    ''' page (counts 0 to 44).
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 11
    Private Const C_DSN_PAGEROW As Integer = 54

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Rows written so far on the current report page. PrintKeisen and the bold total row derive
    ''' the sheet row from it, PrintData advances it after each row, and KaiPage and the start of
    ''' every table reset it to 0.
    ''' </summary>
    Private m_xlsOutRowCount As Integer     'エクセル出力、出力された行数カウント
    ''' <summary>
    ''' Template file name composed in the constructor from FK01.gstrPgID and FK01.gstrPgNm.
    ''' PrintCommon, SubF10Syori and PrintData look for it under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String      '上書き用 '11.2020

    ' Excelフォーマットファイル作成に必要な情報
    Private m_Design_StartRow As Integer    'Excelフォーマットの開始行
    ''' <summary>
    ''' Copies of the C_DSN constants, set in PrintCommon before PrintData runs. KaiPage and
    ''' PrintKeisen read these fields, not the constants.
    ''' </summary>
    Private m_Design_Rows As Integer        'Excelフォーマットの行数
    Private m_Design_Cols As Integer        'Excelフォーマットの列数
    Private m_Design_PageRow As Integer     'Excelフォーマットするページの行数

    ''' <summary>
    ''' Template sheet chosen in PrintCommon and opened by Page.Start in PrintData.
    ''' </summary>
    Private m_Design_ShtNm As String      'Excelフォーマットシート名

    ''' <summary>
    ''' Grid column indexes, counted from 0 in declaration order (EigTntCd 0 through SimeYmd 13).
    ''' ShowData addresses cells by these values, so reordering the members moves data into other
    ''' columns.
    ''' </summary>
    Private Enum enmCol As Integer
        EigTntCd                        '主担当者コード
        EigTntRm                        '主担当者略名
        KaisyuYmd1                      '回収予定日１
        SeqskCd                         '請求先コード
        SeqskRm                         '請求先略名
        KaisyuYmd2                      '回収予定日２
        KaisyuKin                       '回収予定金額
        Furikomi                        '振込
        Genkin                          '現金
        Tegata                          '手形
        Kogitte                         '小切手
        Koufuri                         '口座振替
        Sonota                          'その他
        SimeYmd                         '請求締日
        ListEnd                         'ダミー（列の最後）
    End Enum

    ''' <summary>
    ''' Setup errors are not thrown. They show a message and set DialogResult to Abort, and a
    ''' failing SetSpdDefine, which shows its own message, aborts the same way.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMSG As String = ""
        Dim strWk As String = ""
        Try

            '画面のテキストセット

            Me.Text = lblFrmTitle.Text
            ' Stays hidden until the Load handler enters Init, so a start that never reaches Init
            ' leaves the condition panel unseen.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ''レイアウト設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                If strWk = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                        Me.Width = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If
            ' Preview is off only when the key reads exactly "0", so a missing key or a failed
            ' read leaves preview on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0 And strWk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx" '11.2020
            ' m_Joken is reset before ReadIni, so Jogai_All0 keeps its reset value unless the ini
            ' supplies one.
            MDL_LU20_Main.m_Joken.Initialize()
            ReadIni()

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid fills the client area but stays hidden until a search shows data.
            spdMain.Visible = False
            spdMain.Dock = System.Windows.Forms.DockStyle.Fill

            'スプレッドの列定義
            If SetSpdDefine() <> 0 Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Exit Sub

            cboTyohyo.SelectedIndex = 0

            ' From is the current year and month followed by 01. To is the current year and month
            ' followed by 99, passed through Com06.Com06_99toDD. InvariantInfo keeps the Gregorian
            ' yyyyMM form whatever the user's culture, including Japanese-era calendars.
            txtKikanFr.Text = Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "01"
            txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "99")

            '入金グループコードのコンボ編集
            cboNyukinGrpKbn.Items.Clear()
            ' Fills the group combo and selects index 0. GetKaisyuYoteiData later reads the
            ' selected item's display text.
            FK04.FK04_SetCombo_NyukinGrp(True, strMSG, cboNyukinGrpKbn)
            cboNyukinGrpKbn.SelectedIndex = 0

            txtSeqskCdFr.Text = "" : txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = "" : txtSeqskCdTo.CdCheck()

            ' The 事業 combo's initial selection comes from m_Joken.TokJigyouCd as left by
            ' Initialize. At search time the selected Tag is written back into the same field.
            FK04.FK04_SetCombo_Jigyou(True, strMSG, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.TokJigyouCd, True, -1, 0)

        Catch ex As Exception
            ' Same pattern throughout the file. The message holds the exception text plus the type
            ' and name of frame 0 of a new StackTrace, which is the current method, and Finally
            ' shows it.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the screen through FK01_UpdateActivePG first. A negative result returns before any
    ''' mode is set, so no shortcuts are bound, the condition panel stays hidden and this handler
    ''' shows no message.
    ''' </summary>
    Private Sub FRM_LU20_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMSG As String = ""
        Try


            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMSG) < 0 Then Exit Sub

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any exception during Load drops to InitErr, which hides the panel and turns off
                ' every F-key button.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs the close, then saves the layout keys the constructor reads back. Bounds are saved in
    ''' every window state, but the constructor applies them only when the saved state is neither
    ''' Maximized nor Minimized.
    ''' </summary>
    Private Sub FRM_LU20_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Stored as "1" or "0"; the constructor turns preview off only for "0".
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' WriteIni saves Jogai_All0 for ReadIni on the next start.
        Call WriteIni()

    End Sub
    ''' <summary>
    ''' Only Enter on the preview check box and F1 are handled. Keys are ignored while a custom
    ''' control's list is open, so that control handles them, and while the form is disabled during
    ''' processing.
    ''' </summary>
    Private Sub FRM_LU20_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If Me.ActiveControl IsNot Nothing AndAlso GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            'プルダウン表示中、リターンした場合のみパス
        ElseIf Not Me.Enabled Then
            'プロシージャ内で無効にしている場合は何もしない
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Only chkPreview reacts to Enter: the key is marked handled, and focus moves
                    ' to the next tab stop, wrapping after the last one.
                    Select Case If(Me.ActiveControl Is Nothing, "", Me.ActiveControl.Name)
                        Case "chkPreview"
                            e.Handled = True
                            Me.SelectNextControl(chkPreview, True, True, True, True)
                    End Select

                Case Keys.F1
                    e.Handled = True
                    ' F1 runs the search handler directly; its sender and e arguments are not
                    ' read, so Nothing is passed.
                    Call btnSearch_Click(Nothing, Nothing)
            End Select
        End If


    End Sub
    ''' <summary>
    ''' Prepares sheet 0, which ShowData later clones for every result table: focus and input-map
    ''' settings, R1C1 references, normal operation without a row header, the three named styles and
    ''' column merging. Returns RTN_OK only when every step succeeds. A failing style helper leaves
    ''' its text in strMSG, exits the Try, and Finally shows the message.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = RTN_ERR
        Try

            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            Call SpdComm.SetFocusIndicator(Me.spdMain)

            Call SpdComm.ChangeInputmap(Me.spdMain)

            '-----------------------------------------
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '（外部参照をA1形式からR1C1形式に変更）

            'オペレーションモード設定
            With spdMain.Sheets(0)
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .RowHeader.Visible = False
            End With

            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then
                Exit Try
            End If
            ' The currency style is bounded to plus or minus 99999999999999, fourteen nines.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMSG, True, True, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> RTN_OK Then
                Exit Try
            End If

            With spdMain.Sheets(0)
                ' MergePolicy.Always merges adjacent cells with equal values in these four
                ' columns, so a repeated date or 請求先 shows once per run of rows.
                .SetColumnMerge(enmCol.KaisyuYmd1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(enmCol.SeqskCd, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(enmCol.SeqskRm, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(enmCol.KaisyuYmd2, FarPoint.Win.Spread.Model.MergePolicy.Always)
            End With

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Compares the runtime type name with four control names and reads DroppedDown from the
    ''' matching cast. Any other type, including standard controls, returns False.
    ''' </summary>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean

        Dim IsDroppedDown As Boolean = False

        ' リストを展開しているかどうか
        Select Case sender.GetType().Name
            Case "Ctl_ColorText"
                With DirectCast(sender, Ctl_GcColorText)
                    If .DroppedDown Then
                        IsDroppedDown = True
                    End If
                End With

            Case "Ctl_ColorDate"
                With DirectCast(sender, Ctl_GcColorDate)
                    If .DroppedDown Then
                        IsDroppedDown = True
                    End If
                End With

            Case "Ctl_ColorNum"
                With DirectCast(sender, Ctl_GcColorNum)
                    If .DroppedDown Then
                        IsDroppedDown = True
                    End If
                End With

            Case "Ctl_ColorCombo"
                With DirectCast(sender, Ctl_GcColorCombo)
                    If .DroppedDown Then
                        IsDroppedDown = True
                    End If
                End With

        End Select

        Return (IsDroppedDown)

    End Function

    ''' <summary>
    ''' Opens FRM_LU20_002 as a modal dialog and repeats the search with the current conditions only
    ''' when it returns OK. The dialog is disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMSG As String = ""

        Dim frmSyosai As FRM_LU20_002 = Nothing
        Try

            frmSyosai = New FRM_LU20_002
            If frmSyosai.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If (frmSyosai Is Nothing = False) Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Search flow: validate, log, hide the grid, open the progress form, load m_ds, show it, then
    ''' enter Hyoji. Every early exit still runs Finally, which closes an open progress form,
    ''' re-enables the form and shows any message. Exits after FncErrCheck, GetKaisyuYoteiData or
    ''' ShowData leave strMSG empty because those functions show their own messages.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMSG As String = ""
        Try
            ' Disabling the form makes KeyDown ignore keys and blocks repeated clicks until
            ' Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then Exit Sub

            FK01.FK01_WriteOpeLog("集計", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            spdMain.Visible = False


            ' m_frmSyori is shared with GetKaisyuYoteiData, which updates and polls it, so it has
            ' to exist before that call.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            m_frmSyori.SetBarValue(1, 0, 0)

            '-----------------------------------------------
            '処理中メッセージはここまで
            '-----------------------------------------------


            If GetKaisyuYoteiData() < 0 Then Exit Sub

            '抽出データが無ければここで処理終了
            If m_ds.Tables.Count < 1 OrElse m_ds.Tables(0).Rows.Count = 0 Then
                ' With no rows the search ends here with the zero-result message, and the
                ' screen returns to Init, which disables print and Excel.
                Call SubChangeMode(MyMode.Init)
                strMSG = "集計結果は０件でした。"
                Exit Try
            End If
            If m_ds.Tables(0).Rows.Count <> 0 Then

                m_frmSyori.SetBarValue(1, 0, 0)

                If ShowData() < 0 Then Exit Sub

                spdMain.Visible = True

                ' Cancel is checked only after the grid is filled. If it was clicked, the search
                ' stops with a message, the grid stays visible, and the mode stays Hyoji as set
                ' inside ShowData.
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strMSG = "処理を中止しました。"
                    Exit Try
                End If

                ' The two activate-and-show passes end with cell (0, 0) active on the sheet
                ' ShowData made active.
                spdMain.ActiveSheet.SetActiveCell(0, 1)                             'セルにフォーカス移動
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                spdMain.ActiveSheet.SetActiveCell(0, 0)                             'セルにフォーカス移動
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
            End If

            '一覧表示画面を最前面に
            FK01.FK01_FncToTopGamen(Me.Handle, strMSG)

            ' Closed and set to Nothing on success, so the close in Finally is skipped.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Entering Hyoji again after the form is re-enabled makes the grid the active control.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            ' Errors while closing the progress form are swallowed so the form is still re-enabled
            ' below.
            Try
                '一覧表示画面を最前面に
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks the date pair, then the 請求先 pair, each only when both ends are non-blank. The
    ''' comparison is on strings, so order follows character codes: From "200" with To "100" fails,
    ''' and so does From "9" with To "10". On failure focus moves to the From box, the message shows
    ''' once, and RTN_ERR is returned.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim rtn As Integer = RTN_ERR
        Dim strMSG As String = ""

        Try

            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ActiveControl = txtKikanFr
                strMSG = "回収予定日の範囲指定が不正です"
            ElseIf Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" AndAlso txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                ActiveControl = txtSeqskCdFr
                strMSG = "請求先の範囲指定が不正です"
            Else
                rtn = RTN_OK
                Exit Try
            End If

            ' Re-enabled here because btnSearch_Click disabled the form, and the user must reach
            ' the message box and the field.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so Finally does not show the same message a second time.
            strMSG = ""

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Copies the screen conditions into m_Joken, replaces m_ds with a new DataSet, and has
    ''' MDL_LU20_001.GetData fill it. A negative result leaves GetData's text in strMSG for Finally.
    ''' Needs the m_frmSyori that btnSearch_Click creates, and returns RTN_ERR if cancel was clicked
    ''' after the load.
    ''' </summary>
    Private Function GetKaisyuYoteiData() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = RTN_ERR

        Try

            ' The report type is stored as the combo index, so item i of cboTyohyo has to
            ' correspond to the MDL_LU20_001.TyohyoSyu member with value i.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex        'SelectedIndex:帳票種別 

            m_Joken.YoteiYmdFr = Trim(txtKikanFr.Text)      '回収予定日From
            m_Joken.YoteiYmdTo = Trim(txtKikanTo.Text)

            m_Joken.SeqskCdFr = Trim(txtSeqskCdFr.Text)     '請求先コードFrom
            m_Joken.SeqskCdTo = Trim(txtSeqskCdTo.Text)
            ' The group is taken from the item's display text, while the 事業 code below comes from
            ' its Tag.
            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim() '入金グループコード

            m_Joken.TokJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous DataSet is disposed before a new one is made, so each search starts
            ' from an empty DataSet.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            If MDL_LU20_001.GetData(m_ds, strMSG) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                strMSG = "処理を中止しました。"
                Exit Try
            End If

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Rebuilds the grid from m_ds. Every sheet except sheet 0 is removed, then sheet 0 is cloned
    ''' once per DataTable, so each clone starts with the setup made in SetSpdDefine. Sheet 0 is
    ''' then hidden and sheet 1, the first table, is made active, which needs at least one table.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = RTN_ERR

        Try

            '最初のシート以外は前もって消しておく
            For idx As Integer = spdMain.Sheets.Count - 1 To 1 Step -1
                ' Removed from the end so the lower indexes stay valid while deleting.
                spdMain.Sheets.RemoveAt(idx)
            Next

            For idx As Integer = 0 To m_ds.Tables.Count - 1 Step 1
                '最初のシートをコピー
                Dim sv As FarPoint.Win.Spread.SheetView = Nothing
                ' GetObjectXml and LoadObjectXml write sheet 0 to XML and read it back as a new
                ' SheetView. A Nothing result stops with a message.
                sv = DirectCast(FarPoint.Win.Serializer.
                                LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView),
                                FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"),
                                "CopySheet"), FarPoint.Win.Spread.SheetView)
                If sv Is Nothing Then
                    strMSG = "シートのコピーに失敗しました"
                    Exit Try
                End If

                ' Each sheet is named by passing the table name and the grid's existing sheets to
                ' SpdComm.CheckSameSheetNm.
                sv.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(idx).TableName, False, 0)
                sv.Visible = True

                spdMain.Sheets.Add(sv)
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                With spdMain.ActiveSheet
                    ' The clone's rows are cleared, then one row is added per DataTable row.
                    .RowCount = 0
                    .RowHeader.Visible = False

                    ' The EigTntCd and EigTntRm columns are hidden for every report type.
                    .Columns(enmCol.EigTntCd).Visible = False
                    .Columns(enmCol.EigTntRm).Visible = False

                    '帳票種別に応じて回収予定日の列を非表示
                    Select Case m_Joken.Tyohyo
                        ' Date-first types hide KaisyuYmd2 and keep KaisyuYmd1; code-first and
                        ' kana-first types do the opposite. The four kana types also retitle the
                        ' SeqskCd header as 請求先カナ. A value outside these eight cases leaves every
                        ' column as cloned.
                        Case MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskCd '回収予定日・請求先コード順
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd  '主担当者別回収予定日・請求先コード順
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.SeqskCd_YoteiYmd  '請求先コード・回収予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.EigTanto_SeqskCd_YoteiYmd  '主担当者別請求先コード・回収予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm '回収予定日・請求先カナ順
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                            .ColumnHeader.Cells(0, enmCol.SeqskCd).Text = "請求先カナ"
                        Case MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm  '主担当者別回収予定日・請求先カナ順
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                            .ColumnHeader.Cells(0, enmCol.SeqskCd).Text = "請求先カナ"
                        Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd '請求先カナ・回収予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                            .ColumnHeader.Cells(0, enmCol.SeqskCd).Text = "請求先カナ"
                        Case MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd  '主担当者別請求先カナ・回収予定日順
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                            .ColumnHeader.Cells(0, enmCol.SeqskCd).Text = "請求先カナ"
                    End Select

                    Dim dt As DataTable = m_ds.Tables(idx)
                    Dim row As Integer = 0

                    For j As Integer = 0 To dt.Rows.Count - 1 Step 1
                        ' Rows are appended at the end, so row equals j on each pass.
                        .AddRows(.RowCount, 1)                          '行追加
                        row = .RowCount - 1

                        '書式設定
                        .Cells(row, enmCol.KaisyuYmd1).StyleName = C_STYLENAME_TEXT
                        .Cells(row, enmCol.SeqskCd).StyleName = C_STYLENAME_TEXT
                        .Cells(row, enmCol.SeqskRm).StyleName = C_STYLENAME_TEXT
                        .Cells(row, enmCol.KaisyuYmd2).StyleName = C_STYLENAME_TEXT
                        .Cells(row, enmCol.SimeYmd).StyleName = C_STYLENAME_TEXT
                        ' A single range call gives the currency style to KaisyuKin through
                        ' Sonota, which are adjacent in enmCol.
                        .Cells(row, enmCol.KaisyuKin, row, enmCol.Sonota).StyleName = C_STYLENAME_CURRENCY

                        '値セット
                        .Cells(row, enmCol.KaisyuYmd1).Text = dt.Rows(j)("KAISYU_YMD1").ToString
                        .Cells(row, enmCol.SeqskCd).Text = dt.Rows(j)("SEQSK_CD").ToString
                        .Cells(row, enmCol.SeqskRm).Text = dt.Rows(j)("SEQSK_RM").ToString
                        .Cells(row, enmCol.KaisyuYmd2).Text = dt.Rows(j)("KAISYU_YMD2").ToString
                        ' Amounts are set as Value so the currency style formats them, while
                        ' dates, codes and names are set as Text.
                        .Cells(row, enmCol.KaisyuKin).Value = dt.Rows(j)("KAISYU_KIN")
                        .Cells(row, enmCol.Furikomi).Value = dt.Rows(j)("FURIKOMI")
                        .Cells(row, enmCol.Genkin).Value = dt.Rows(j)("GENKIN")
                        .Cells(row, enmCol.Tegata).Value = dt.Rows(j)("TEGATA")
                        .Cells(row, enmCol.Kogitte).Value = dt.Rows(j)("KOGITTE")
                        .Cells(row, enmCol.Koufuri).Value = dt.Rows(j)("KOUFURI")
                        .Cells(row, enmCol.Sonota).Value = dt.Rows(j)("SONOTA")
                        .Cells(row, enmCol.SimeYmd).Text = dt.Rows(j)("SIME_YMD").ToString

                    Next

                    ' The last row of each sheet is frozen as a total line in the gcolorGokei
                    ' colors. For the four EigTanto types, the last sheet freezes and colors two
                    ' rows instead. Example: an EigTanto type with three tables gives one frozen
                    ' row on sheets 1 and 2 and two on sheet 3.
                    If (m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_SeqskCd_YoteiYmd _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd) _
                    And idx = m_ds.Tables.Count - 1 Then
                        .FrozenTrailingRowCount = 2
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    Else
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    End If


                End With
            Next

            '最初のシート（スール情報シート）を非表示設定
            spdMain.Sheets(0).Visible = False
            ' Index 1 is the first cloned sheet. Sheet 0 stays hidden as the template for the next
            ' search.
            spdMain.ActiveSheetIndex = 1

            Call SubChangeMode(MyMode.Hyoji)

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Sets button availability per mode: F5 to F9 are OutOfUse in every mode, and F10 and F11 are
    ''' CanUse only in Hyoji. InitErr and Init differ only in whether the condition panel is shown;
    ''' Hyoji also shows the grid and gives it focus. The passed value is stored in m_mode after the
    ''' Select.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMSG As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期表示失敗時：全部のコントロールOFF
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'エクセル

                Case MyMode.Init
                    '→条件設定入力可能
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'エクセル

                Case MyMode.Hyoji
                    '一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)       'エクセル

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                ' Reached only for a value outside the enum; the message includes its number.
                Case Else
                    strMSG = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The F5, F6, F8 and F9 overrides have no body, so those actions run no code on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub


    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub


    '¥¥¥¥¥¥¥印刷／プレビュー処理（PRINT）¥¥¥¥¥¥¥
    Protected Overrides Sub SubF10Syori()
        ' Print path: check the template, log, choose a printer and make it the default, build the
        ' report through PrintCommon, then preview or print it. Every Exit Sub still passes
        ' through Finally. Finally restores FK01.gstrDefaultPrinterNm as the default, closes a
        ' progress form left open by a failed PrintCommon, and re-enables the form.
        Dim strMSG As String = ""

        Try
            'フォームのコントロール無効（キャンセル用以外）
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Checked before logging and printer work; PrintCommon checks the same file again.
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then '11.2020
                strMSG = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("印刷", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            Dim strDefPrt As String = ""
            Dim bolDefPrtOK As Boolean = False
            Dim strDefPrtErrMsg As String = ""

            'チェックの結果、ユーザー機のデフォルトプレーンタが存在しなかった場合でも、
            '前回選択のプリンタが存在していればそれをデフォルトプリンタに設定する
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strDefPrt)
            Dim strPrinterNm As String = ""
            ' The previous printer name from the ini is passed to Com02_CheckWanPrinter, which
            ' returns the printer to use. When it returns blank, the text in strDefPrtErrMsg is
            ' used as the printer name. If that is blank too, printing stops when preview is off,
            ' and with preview on the preview opens with a blank printer name.
            strPrinterNm = Com02.Com02_CheckWanPrinter(strDefPrt, strDefPrtErrMsg, bolDefPrtOK)

            If strPrinterNm = "" Then
                strPrinterNm = strDefPrtErrMsg

                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", "回収予定表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'デフォルトプリンタを対象プリンタに設定
            FK01.FK01_SetDefaultPrinter(strPrinterNm)

            '印刷処理
            If PrintCommon(False, strMSG) < 0 Then Exit Sub

            Dim frmPreview As FRM_COM01_Preview
            ' A PrintCommon failure returns its text in strMSG, which Finally shows. The preview
            ' receives the XlsxReport1 document titled 回収予定表, the title PrintData starts the
            ' report with, and is disposed whether shown or printed directly.
            frmPreview = New FRM_COM01_Preview("回収予定表", FK01.gstrMyTmpDirNm & "\" & "回収予定表", strPrinterNm)
            Try
                frmPreview.SetDocument(XlsxReport1.GetDocument("回収予定表"))

                'プレビュー画面表示（モードレスとモーダルの2種類有り）
                If chkPreview.Checked = True Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                frmPreview.Dispose()
                frmPreview = Nothing
            End Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            'デフォルトプリンタを元に戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)


            Try
                '一覧表示画面を最前面に
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'フォームのコントロール有効
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '¥¥¥¥¥¥¥エクセル直接出力¥¥¥¥¥¥¥
    Protected Overrides Sub SubF11Syori()
        ' Excel export from the grid. It needs rows on the active sheet, rebuilds m_prtJoken with
        ' a line break after the date and 請求先 parts, and passes the grid itself, not m_ds, to
        ' Com08.SetExceDirectOut.
        Dim strMSG As String = ""

        Try
            'まず一覧表にデータがあるかチェック
            If spdMain.ActiveSheet.RowCount = 0 Then
                ' Only the active sheet is checked, so an empty active sheet stops the export even
                ' when other sheets have rows.
                strMSG = "出力するデータがありません"
                Exit Try
            End If

            'フォームのコントロール無効（キャンセル用以外）
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            FK01.FK01_WriteOpeLog("エクセル", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")

            '回収予定日
            Dim xlsturukaFr As String = ""
            Dim xlsturukaTo As String = ""
            If txtKikanFr.Text.Trim = "" Then
                xlsturukaFr = ""
            Else
                ' DisplayText puts the box's formatted date in the condition line; a blank box
                ' leaves that side of the range empty.
                xlsturukaFr = txtKikanFr.DisplayText
            End If
            If txtKikanTo.Text.Trim = "" Then
                xlsturukaTo = ""
            Else
                xlsturukaTo = txtKikanTo.DisplayText
            End If
            m_prtJoken.AppendLine("回収予定日: " & xlsturukaFr & "～" & xlsturukaTo & " ")

            '請求先
            m_prtJoken.AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)

            '-----------------------------------------------
            ' エクセル直接出力処理　
            Call Com08.SetExceDirectOut(Me, "回収予定表", spdMain, m_prtJoken, strMSG)
            '-----------------------------------------------

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            Try
                '一覧表示画面を最前面に
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'フォームのコントロール有効
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Builds the condition string and layout settings, then runs PrintData, passing PI_ForExcel
    ''' through. Errors come back in PO_ErrMsg rather than a message box. The progress form is
    ''' closed here only on success; on failure the caller's Finally closes it.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then '11.2020                           'ファイル存在チェック（フォルダ、ファイル有り:0 フォルダ無し:-1 フォルダ有りファイル無し:-2　それ以外:-9)
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            Dim strKaisyuYmdFr As String = ""
            Dim strKaisyuYmdTo As String = ""

            ' Same parts as in SubF11Syori, but joined with spaces on one line.
            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")

            '回収予定日
            If txtKikanFr.Text.Trim = "" Then
                strKaisyuYmdFr = ""
            Else
                strKaisyuYmdFr = txtKikanFr.DisplayText
            End If
            If txtKikanTo.Text.Trim = "" Then
                strKaisyuYmdTo = ""
            Else
                strKaisyuYmdTo = txtKikanTo.DisplayText
            End If
            m_prtJoken.Append("回収予定日: " & strKaisyuYmdFr & "～" & strKaisyuYmdTo & " ")

            '請求先
            m_prtJoken.Append("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)

            '-----------------------------------------------
            'EXCEL出力に必要な情報
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW

            'デザインシート名
            If m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskCd _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm Then
                m_Design_ShtNm = C_XLS_SHEET_NM1
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM2
            End If

            '-----------------------------------------------
            If PrintData(PI_ForExcel) < 0 Then Exit Try


            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Writes every table of m_ds into XlsxReport1 on the design sheet, with each table after the
    ''' first starting on a forced new page. Within a table, the code, name and date print only when
    ''' they differ from the previous row's, while amounts and the close date print on every row.
    ''' Progress advances once per row, and a cancel ends the report early with RTN_ERR.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strMSG As String = ""

        Dim tblHdr As DataTable

        '改ページ判定用に前行の値を保持
        Dim strGroupCd_Bef As String = "12345678901234567890"
        ' Hold the previous row's SEQSK_CD and printed date; strGroupRm_Bef holds the date. Both
        ' start as, and are reset to, this literal, so the next row's keys print unless they equal
        ' it.
        Dim strGroupRm_Bef As String = "12345678901234567890"

        Dim row As Integer      'エクセル出力時行No
        Dim strKaisyuYmd As String = ""
        Dim rtn As Integer = RTN_ERR

        Try
            With XlsxReport1        'XLSXREP
                Dim startRow As Integer
                Dim TblCount As Integer = 0
                ''件数の取得
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    TblCount += m_ds.Tables(i).Rows.Count
                Next
                ' The bar's maximum is the total row count over all tables, matching the one
                ' CountUp per row below.
                m_frmSyori.SetBarValue(TblCount, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Report.Start, File and Page.Start run in this order before any cell is written.
                ' Finally ends the page and the report again on every path.
                .Report.Start(ReportMode.Speed, "回収予定表")                   'レポート開始（引数：レポートモード, レポートタイトル）
                .Report.File()                                   'ファイルの開始

                .Page.Start(m_Design_ShtNm, "1")                                'ページ開始（引数：デザインシート名, ページ名）
                .Page.Repeat(1, m_Design_PageRow)

                For idx As Integer = 0 To m_ds.Tables.Count - 1 Step 1
                    tblHdr = m_ds.Tables(idx)                                   'グループ毎データの取得                                       

                    'グループ毎にデータ取得（シート切り替え）
                    If idx <> 0 Then
                        ' Forced page break before each table after the first. KaiPage resets
                        ' m_xlsOutRowCount, and the sheet-name cell is replaced only when
                        ' PI_ForExcel is True.
                        Call KaiPage(CStr(tblHdr.Rows(0)("GRP_CD")), tblHdr.Rows(0)("GRP_RM").ToString, True, PI_ForExcel)
                    End If

                    .Cell("**会社コード").Value = gstrKaiCd
                    .Cell("**会社略名").Value = gstrKaiRyk

                    .Cell("**条件").Value = m_prtJoken                          '条件

                    .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"

                    'Sheet毎（グループ毎）出力
                    .Cell("**グループコード").Value = tblHdr.Rows(0)("GRP_CD")
                    .Cell("**グループ略名").Value = tblHdr.Rows(0)("GRP_RM")
                    Select Case m_Joken.Tyohyo
                        Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm,
                             MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                            .Cell("**請求先コードタイトル").Value = "請求先カナ"
                        Case Else
                            .Cell("**請求先コードタイトル").Value = "請求先コード"
                    End Select

                    'エクセル出力時は改シート名をセット
                    If PI_ForExcel = True Then
                        .Cell("**エクセル出力時改シート名").Value = tblHdr.Rows(0)("GRP_RM")     'エクセル出力時、改シート名
                    End If
                    ' Reset at the start of every table, not only the first, so each table's rows
                    ' begin at the design start row.
                    m_xlsOutRowCount = 0    '最初のグループならばカウント初期化

                    For i As Integer = 0 To tblHdr.Rows.Count - 1 Step 1
                        '先頭以外且つグループ改行の場合
                        If i <> 0 And i <> tblHdr.Rows.Count - 1 Then
                            If KaiPage(CStr(tblHdr.Rows(i)("GRP_CD")), tblHdr.Rows(i)("GRP_RM").ToString, False, False) = True Then
                                strGroupCd_Bef = "12345678901234567890"
                                strGroupRm_Bef = "12345678901234567890"
                            End If
                        End If

                        'エクセル位置算出
                        startRow = m_xlsOutRowCount     'XlsxReportが勝手に加算するので

                        '書式設定
                        .Cell("**回収予定額", 0, startRow).Attr.Format = "#,##0"
                        ' startRow is the row offset from each marker cell, taken from
                        ' m_xlsOutRowCount before this row is counted. Every amount cell gets the
                        ' #,##0 format.
                        .Cell("**振込", 0, startRow).Attr.Format = "#,##0"
                        .Cell("**現金", 0, startRow).Attr.Format = "#,##0"
                        .Cell("**手形", 0, startRow).Attr.Format = "#,##0"
                        .Cell("**小切手", 0, startRow).Attr.Format = "#,##0"
                        .Cell("**口振", 0, startRow).Attr.Format = "#,##0"
                        .Cell("**その他", 0, startRow).Attr.Format = "#,##0"

                        '請求先コード
                        If strGroupCd_Bef <> CStr(tblHdr.Rows(i)("SEQSK_CD")) Then
                            ' The code and name print only when SEQSK_CD differs from the previous
                            ' row's.
                            .Cell("**請求先コード", 0, startRow).Value = tblHdr.Rows(i)("SEQSK_CD")
                            .Cell("**請求先略名", 0, startRow).Value = tblHdr.Rows(i)("SEQSK_RM")
                        End If


                        '回収予定日
                        '回収予定日を優先的に印字
                        If CStr(tblHdr.Rows(i)("KAISYU_YMD1")).Trim = "" Then
                            ' A blank KAISYU_YMD1 falls back to KAISYU_YMD2, so one printed date
                            ' column serves both orderings.
                            strKaisyuYmd = CStr(tblHdr.Rows(i)("KAISYU_YMD2"))
                        Else
                            strKaisyuYmd = CStr(tblHdr.Rows(i)("KAISYU_YMD1"))
                        End If
                        ' The date prints only when it differs from the previous row's printed
                        ' date.
                        If strGroupRm_Bef <> strKaisyuYmd Then .Cell("**回収予定日", 0, startRow).Value = strKaisyuYmd

                        .Cell("**回収予定額", 0, startRow).Value = tblHdr.Rows(i)("KAISYU_KIN")
                        .Cell("**振込", 0, startRow).Value = tblHdr.Rows(i)("FURIKOMI")
                        .Cell("**現金", 0, startRow).Value = tblHdr.Rows(i)("GENKIN")
                        .Cell("**手形", 0, startRow).Value = tblHdr.Rows(i)("TEGATA")
                        .Cell("**小切手", 0, startRow).Value = tblHdr.Rows(i)("KOGITTE")
                        .Cell("**口振", 0, startRow).Value = tblHdr.Rows(i)("KOUFURI")
                        .Cell("**その他", 0, startRow).Value = tblHdr.Rows(i)("SONOTA")

                        .Cell("**請求締日", 0, startRow).Value = tblHdr.Rows(i)("SIME_YMD")

                        '計の場合
                        If CStr(tblHdr.Rows(i)("SEQSK_CD")).LastIndexOf("計＊") <> -1 Then
                            '出力行を算出
                            row = m_Design_StartRow + m_xlsOutRowCount - 1
                            ' Rows whose SEQSK_CD contains 計＊ are bold from column 1 to
                            ' m_Design_Cols on row m_Design_StartRow + m_xlsOutRowCount - 1. For
                            ' the fourth row on a page (count 3) that is 9 + 3 - 1 = 11.
                            .Pos(1, row, m_Design_Cols, row + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If

                        '罫線を引く
                        If PrintKeisen() < 0 Then Exit Try

                        ' PrintKeisen above reads the count before this increment, so its borders
                        ' land on the row just written.
                        m_xlsOutRowCount += m_Design_Rows

                        m_frmSyori.CountUp(0)
                        Application.DoEvents()

                        If m_frmSyori.CancelClicked = True Then
                            strMSG = "処理を中止しました。"
                            Exit Try
                        End If

                        '退避
                        strGroupCd_Bef = CStr(tblHdr.Rows(i)("SEQSK_CD"))
                        strGroupRm_Bef = strKaisyuYmd

                    Next
                Next

                .Page.End()                                    'ページシートの終了
                .Report.End()                                 'ファイルシートの終了

            End With

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            Try
                XlsxReport1.Page.End()  '何回EndしてもOK
                XlsxReport1.Report.End() '何回EndしてもOK

            Catch ex As Exception
            End Try

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '*********************************************************************
    '機能：改頁
    '
    '返り：
    '
    '引数：                                            
    '
    '備考：
    '*********************************************************************
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Starts a new page when forced, or when the next row would reach the page limit: startRow
        ' is m_xlsOutRowCount + m_Design_StartRow. With the constants, count 44 gives 53 and no
        ' break, and count 45 gives 54 and a break. On a break the header cells are rewritten and
        ' the count returns to 0. The sheet-name cell is replaced only when PI_ReplaceKaiSheetNm
        ' is True, and True is returned.
        KaiPage = False

        '出力予定行を算出
        Dim startRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        With Me.XlsxReport1

            ' With m_Design_Rows at 1, the third test is covered by the second. It matters for
            ' multi-line details: 3 lines starting at 53 end at 55, which is past 54.
            If PI_MustKaiPage = True _
            Or startRow >= m_Design_PageRow _
            Or (startRow + (m_Design_Rows - 1)) > m_Design_PageRow Then

                ' The True argument starts the next page with the header copied.
                .Page.Next(True)  '次ページの開始(ヘッダーのコピーあり)     '明細行を改ページ
                .Page.Repeat(1, m_Design_PageRow)                           'ページ行数の設定

                '改シートしたのでまたヘッダ部を印字
                '帳票毎
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk

                .Cell("**条件").Value = m_prtJoken                          '条件

                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"


                'Sheet毎（グループ毎）
                .Cell("**グループコード").Value = PI_GroupCd
                .Cell("**グループ略名").Value = PI_GroupRm

                Select Case m_Joken.Tyohyo
                    Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm,
                         MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                        .Cell("**請求先コードタイトル").Value = "請求先カナ"

                    Case Else
                        .Cell("**請求先コードタイトル").Value = "請求先コード"
                End Select

                '改シート名をセット（指定時のみ）
                If PI_ReplaceKaiSheetNm = True Then
                    .Cell("**エクセル出力時改シート名").Value = PI_GroupRm
                End If

                m_xlsOutRowCount = 0    'カウント初期化

                KaiPage = True
            End If
        End With

        Return KaiPage
    End Function

    ''' <summary>
    ''' Draws borders around the current detail row at m_Design_StartRow + m_xlsOutRowCount - 1,
    ''' spanning columns 1 to m_Design_Cols. It draws right, top and bottom lines over the whole
    ''' span, then a left line on column 1 and a right line on the last column. The (1 - 1) and
    ''' (m_Design_Rows - 1) terms add 0 with the current constants. It has to be called before
    ''' m_xlsOutRowCount advances.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = RTN_ERR

        Try
            With XlsxReport1

                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1,
                     m_Design_Cols + (1 - 1), m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                 .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.xlRegular, xlColor.Black)

                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1,
                     m_Design_Cols + (1 - 1), m_Design_StartRow + m_xlsOutRowCount - 1) _
                 .Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.xlRegular, xlColor.Black)

                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1),
                     m_Design_Cols + (1 - 1), m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                 .Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.xlRegular, xlColor.Black)

                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1,
                     1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                 .Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.xlRegular, xlColor.Black)

                .Pos(m_Design_Cols + (1 - 1), m_Design_StartRow + m_xlsOutRowCount - 1,
                     m_Design_Cols + (1 - 1), m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                 .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.xlRegular, xlColor.Black)

            End With

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Every XlsxReport1 error event is passed, with its arguments, to
    ''' Com02.Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)

    End Sub

    ''' <summary>
    ''' After the From code is validated, a To code that sorts before it as a string is replaced by
    ''' the From code and its name label. A blank To counts as smaller, so From "100" with an empty
    ''' To sets To to "100". A blank From never changes To.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        If Me.txtSeqskCdTo.Text < Me.txtSeqskCdFr.Text Then
            Me.txtSeqskCdTo.Text = Me.txtSeqskCdFr.Text
            Me.lblSeqskRmTo.Text = Me.lblSeqskRmFr.Text
        End If
    End Sub


    ''' <summary>
    ''' Reads ZenkaiZeroJogai into m_Joken.Jogai_All0: "True" sets it, any other non-empty value
    ''' clears it, and a missing key or a negative result leaves the value from Initialize. Unlike
    ''' the constructor's reads, any result of 0 or more is accepted.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strMSG As String = ""
        Dim strIni As String = ""
        Dim rtn As Integer = RTN_ERR

        Try

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", strIni) >= 0 And strIni <> "" Then
                If strIni = "True" Then
                    m_Joken.Jogai_All0 = True
                Else
                    m_Joken.Jogai_All0 = False
                End If
            End If

            rtn = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

    Private Function WriteIni() As Integer
        Dim strMSG As String = ""
        Dim rtn As Integer = RTN_ERR

        Try

            ' CStr of a Boolean gives "True" or "False", which ReadIni maps back to the same value
            ' on the next start.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", CStr(m_Joken.Jogai_All0))

            rtn = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strMSG = ex.Message & vbNewLine & vbNewLine & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

End Class
