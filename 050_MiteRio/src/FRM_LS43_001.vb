' Builds the purchase results report screen (仕入実績表). It collects up to two date periods, a report
' type, code ranges and an office, fetches aggregated rows into a DataSet, shows each DataTable as
' its own sheet of the spd1 grid, and prints or exports them. A search runs FncErrCheck,
' GetJissekiData and ShowData in that order. SubChangeMode(Hyoji) then enables F10 printing and
' F11 Excel output. Printing runs PrintCommon, then PrintData, which fills a VBReport template
' page by page through MakeNewPage and PrintKeisen; these share the m_Design_* settings and the
' m_xlsOutRowCount page-row counter. The conditions in m_Joken drive the grid layout, the column
' titles and the template choice alike.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports AdvanceSoftware.VBReport

''' <summary>
''' The base form supplies SyoriBtnChg and the SubF5Syori to SubF11Syori hooks overridden below;
''' this class decides which function keys are active in each screen mode.
''' </summary>
Public Class FRM_LS43_001
    Inherits FRM_COM01_001

#Region "型定義"
    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr hides everything after a failed load, Init
    ''' shows only the condition panel, and Hyoji shows the grid and enables printing and Excel
    ''' output.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' Column indexes of the spd1 sheets: two key code/name pairs, then five amounts for period 1
    ''' (columns 4 to 8) and five for period 2 (columns 9 to 13). PrintKeisen reuses them plus one
    ''' as template column numbers.
    ''' </summary>
    Private Enum enmCol As Integer
        SyukeiCd1
        SyukeiNm1
        SyukeiCd2
        SyukeiNm2
        Kikan1_1
        Kikan1_2
        Kikan1_3
        Kikan1_4
        Kikan1_5
        Kikan2_1
        Kikan2_2
        Kikan2_3
        Kikan2_4
        Kikan2_5
    End Enum
#End Region

#Region "定数"
    ''' <summary>出力スタイル：文字列、左詰め</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>出力スタイル：文字列、右詰め</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    ''' <summary>出力スタイル：通貨表示のみ</summary>
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"

    ''' <summary>出力スタイル：通貨表示のみ、表示下位桁数設定あり</summary>
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>出力スタイル：率表示</summary>
    Private Const C_STYLENAME_RITU As String = "styRitu"

#Region "帳票関連"

    ''' <summary>
    ''' Design sheets in the template. Sheet 1 holds one key pair per row. Sheet 2 holds both key
    ''' pairs and is used only for two-level reports printed without a sheet break.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_1 As String = "仕入実績表_集計１"
    Private Const C_XLS_SHEET_NM_2 As String = "仕入実績表_集計２"

    'デザイン出力開始行
    Private Const C_DSN_START_ROW As Integer = 9
    'デザイン行数
    Private Const C_DSN_ROWS_1 As Integer = 1
    '１ページあたりのデザイン行数
    Private Const C_DSN_PAGEROW_1 As Integer = 35
    ''' <summary>
    ''' Last design row of a page on sheet 2. With detail rows starting at row 9, a page takes 37 -
    ''' 9 = 28 rows, against 35 - 9 = 26 on sheet 1.
    ''' </summary>
    Private Const C_DSN_PAGEROW_2 As Integer = 37
    '縦罫線を引く列数
    Private Const C_DSN_COL_1 As Integer = 12
    ''' <summary>
    ''' Right-most template column boxed by PrintKeisen and bolded for total rows: 12 on sheet 1, 14
    ''' on sheet 2, which has two more key columns.
    ''' </summary>
    Private Const C_DSN_COL_2 As Integer = 14

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region
#End Region

#Region "変数"

    ''' <summary>
    ''' Current screen mode. SubChangeMode sets it, and btnSearch_Click resets it to Init while a
    ''' search is running.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>データ取得結果格納テーブル</summary>
    Private m_ds As DataSet

#Region "帳票関連"
    Private m_outPageCount As Integer
    ''' <summary>
    ''' Detail rows written on the current report page. MakeNewPage sets it to 0, and PrintData adds
    ''' m_Design_Rows after each row; it drives page breaks, border rows and bold rows.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Per-print layout chosen at the start of PrintData: first detail row, design rows per record,
    ''' last design row of a page, and the design sheet name. MakeNewPage and PrintKeisen read these
    ''' values.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Template workbook file name, built in the constructor from the program ID and name and
    ''' looked for in FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String
#End Region

#End Region

    ''' <summary>
    ''' Sets up the form before it is shown: window geometry from the ini file, grid styles, the
    ''' template name, saved options, default periods and the combo contents. Any exception is shown
    ''' in a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期処理
        Dim StrErrMsg As String = ""
        Dim cInfo As New FK01.gtypHanbInfo
        Dim strKessanYm As String = ""
        Dim strErrorInfo As String = ""
        Dim strBuf As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            Me.pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '保存していたウィンドウサイズを読みこみ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                  Me.Name, _
                                  "WindowState", _
                                  strBuf) = 0 And strBuf <> "" Then
                ' A saved Maximized state is restored as is. A saved Minimized state is ignored,
                ' so the form opens at its designer size. Only for any other state are the saved
                ' size and position applied.
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf = CStr(FormWindowState.Minimized) Then
                    'なにもしない
                Else
                    ' Each of width, height, top and left is applied only if its key reads back
                    ' non-empty. A non-numeric value makes CInt throw, and the Catch block below
                    ' reports it.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                          Me.Name, _
                                          "GamenWidth", _
                                          strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                          Me.Name, _
                                          "GamenHeight", _
                                          strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                          Me.Name, _
                                          "GamenTop", _
                                          strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                          Me.Name, _
                                          "GamenLeft", _
                                          strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If
            ' SetSpdDefine shows its own message on failure. Returning here leaves the template
            ' name, the combos and the periods unset.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' File name pattern: a program ID A and a name B give FkHb_ListFmtA_B.xlsx.
            ' PrintCommon checks that this file exists before printing.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & _
                "_" & FK01.gstrPgNm & ".xlsx"

            '条件クラス初期化
            m_Joken.Initialize()

            '前回出力したデータを復元
            ReadIni()

            ' WinForms docks controls in z-order. These calls fix the order between pnl1, which
            ' fills the client area, and the foot and title panels, so the fill panel takes only
            ' the space they leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '当月範囲初期値を設定
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                        "01"
            ' Period 1 defaults to the current calendar month: the start is yyyyMM01, and the end
            ' is the same yyyyMM with day 99, passed to Com06_99toDD.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            cInfo.Initialize()

            '汎用期間２に当月度の期間２を求める
            FK01.FK01_CalcKessanYmd(Trim(txtKikanFr.Text), strKessanYm)
            ' Period 2 defaults to the accounting period returned by FK01_GetHanbInfo for the
            ' closing month derived from today's start date. The call must return 0 with no error
            ' text for that period to be used.
            If FK01.FK01_GetHanbInfo(strKessanYm, cInfo, strErrorInfo) = 0 _
                    And strErrorInfo = "" Then
                txtKikanFr2.Text = cInfo.FROM_YMD
                txtKikanTo2.Text = cInfo.TO_YMD
            Else
                ' Fallback when the period lookup fails: period 2 becomes the current calendar
                ' month, the same as period 1.
                txtKikanFr2.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                        "01"
                txtKikanTo2.Text = Com06_99toDD(txtKikanFr2.Text.Substring(0, 6) & "99")
            End If

            ' Called directly so that the read-only state of the period 2 boxes matches the
            ' checkbox even if setting Checked below raises no CheckedChanged event because the
            ' value does not change.
            radTyohyo_SelectedKikanChanged(Nothing, Nothing)

            '商品分類コンボ
            With cboHinBnr
                ' Index 0 is a blank entry, and indexes 1 to 6 match product classes 1 to 6.
                ' cboHinBnr_SelectedIndexChanged maps the index n to HinBnr1 + n - 1. This combo
                ' is filled before cboTyohyo, because cboTyohyo_SelectedIndexChanged reads
                ' cboHinBnr.Items(0) and selects indexes in it.
                .Items.Clear()
                .AddList("", "")
                .AddList(FK01.gstrHIN_BNR1, "1")
                .AddList(FK01.gstrHIN_BNR2, "2")
                .AddList(FK01.gstrHIN_BNR3, "3")
                .AddList(FK01.gstrHIN_BNR4, "4")
                .AddList(FK01.gstrHIN_BNR5, "5")
                .AddList(FK01.gstrHIN_BNR6, "6")
                .SelectedIndex = 0
            End With

            '帳票種類コンボ
            With cboTyohyo
                ' The item order is significant: SelectedIndex is cast to MDL_LS43_001.enmTyohyo.
                ' Indexes 0 to 2 are the single-key reports, and the code tests "<= 2" and "2 <"
                ' throughout to pick single-key or two-level layouts.
                .Items.Clear()
                .AddList("仕入先別", "")
                .AddList("商品別", "")
                .AddList("商品分類別", "")
                .AddList("仕入先・商品別", "")
                .AddList("商品・仕入先別", "")
                .AddList("商品分類・商品別", "")
                .AddList("商品・ﾛｯﾄNo別", "")
                .SelectedIndex = 0
            End With

            ' m_Joken already holds its initial UseKikan2 value here, after Initialize and
            ' ReadIni.
            chkKikanSiyo.Checked = m_Joken.UseKikan2

            '事業所
            FK04.FK04_SetCombo_Jigyou(True, StrErrMsg, cboJigyou)
            ' Loads the office list and selects the entry matching m_Joken.JigyouCd;
            ' GetJissekiData later reads the selected item's Tag back as the office code.
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, 0, 0)

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message shows the exception text
            ' followed by this class and method name. The same pattern is used in every Catch
            ' block of this class.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
                ' Abort signals to whoever opens the form that initialization failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LS43_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrErrMsg As String = ""
        Try

            '起動中画面更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, StrErrMsg) < 0 Then
                Exit Sub
            End If

            '画面赤枠テープ設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' With the form handle registered and the shortcut strip set up, the screen starts in
            ' Init mode: conditions visible, grid hidden, all processing keys off.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
                ' Any failure during load switches to InitErr, which also hides the condition
                ' panel so that no search can be started.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LS43_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the window state and geometry even when the form is maximized or minimized. The
        ' constructor applies the geometry only for a normal state, so saved maximized sizes are
        ' never applied.
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウ状態保持
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, _
                           "WindowState", _
                           CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, _
                           "GamenWidth", _
                           CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, _
                           "GamenHeight", _
                           CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, _
                           "GamenTop", _
                           CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, _
                           "GamenLeft", _
                           CStr(Me.Left))
        ' Persists the sheet-break option and the preview checkbox so that ReadIni can restore
        ' them next time.
        WriteIni()
    End Sub

    ''' <summary>
    ''' キーが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LS43_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 runs a search only when no custom drop-down is open, so the key is not taken from an
        ' open list. The check on Enabled keeps a second search from starting while one is
        ' running, because btnSearch_Click disables the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        Call btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプレッドの初期設定を行う
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function SetSpdDefine() As Integer
        ' Defines the grid: focus indicator, input map, hidden row headers, and five named styles
        ' that ShowData later assigns by name. Each style call returns non-zero on failure, and
        ' Exit Try then leaves RtnSts at -255.
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try

            'スプレッド共通定義(フォーカスセルの可視化、日本語入力モード設定）
            SpdComm.SetFocusIndicator(Me.spd1)

            SpdComm.ChangeInputmap(Me.spd1)

            With Me.spd1_Sheet1
                .OperationMode = OperationMode.Normal
                .RowHeader.Visible = False
            End With

            'スタイル追加(文字列、左詰め）
            If SpdComm.AddNamedStyle_Text(Me.spd1, _
                                       C_STYLENAME_TEXT, _
                                       StrErrMsg, _
                                       255, _
                                       True, _
                                       CellHorizontalAlignment.Left, _
                                       CellVerticalAlignment.Bottom) <> 0 Then
                Exit Try
            End If

            'スタイル追加(文字列、右詰め）
            If SpdComm.AddNamedStyle_Text(Me.spd1, _
                                       C_STYLENAME_TEXT_RIGHT, _
                                       StrErrMsg, _
                                       255, _
                                       True, _
                                       CellHorizontalAlignment.Right, _
                                       CellVerticalAlignment.Bottom) <> 0 Then
                Exit Try
            End If

            'スタイル追加(通貨表示のみ）
            If SpdComm.AddNamedStyle_Currency(Me.spd1, _
                                       C_STYLENAME_CURRENCY, _
                                       0, _
                                       -99999999999999, _
                                       99999999999999, _
                                       True, _
                                       StrErrMsg, _
                                       True, True, True, _
                                       CellHorizontalAlignment.Right, _
                                       CellVerticalAlignment.Bottom, _
                                       FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                ' Amount style: no decimals, range of plus or minus 99999999999999. ShowData
                ' applies it to columns 4 to 13 before overriding the quantity columns.
                Exit Try
            End If

            '数量表示のフォーマット作成
            If SpdComm.AddNamedStyle_Currency(Me.spd1, _
                                   C_STYLENAME_SUR, _
                                   FK01.gKetaSUR_SYOSU_DISP, _
                                   -9999999, _
                                   9999999, _
                                   True, _
                                   StrErrMsg, _
                                   True, True, True, _
                                   CellHorizontalAlignment.Right, _
                                   CellVerticalAlignment.Bottom, _
                                   FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                ' Quantity style: the decimal places come from FK01.gKetaSUR_SYOSU_DISP, with a
                ' narrower range of plus or minus 9999999. ShowData uses it for columns 8 and 13,
                ' the fifth amount of each period.
                Exit Try
            End If

            '率表示のフォーマット作成
            If SpdComm.AddNamedStyle_Currency(Me.spd1, _
                                       C_STYLENAME_RITU, _
                                       1, _
                                       -99999999999999.9, _
                                       99999999999999.9, _
                                       True, _
                                       StrErrMsg, _
                                       True, True, True, _
                                       CellHorizontalAlignment.Right, _
                                       CellVerticalAlignment.Bottom, _
                                       FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                ' Rate style with one decimal place. No cell in this class is given this style.
                Exit Try
            End If

            With Me.spd1_Sheet1
                ' Tints the header of the second key pair (columns 2 and 3) and of the period 2
                ' amounts (columns 9 to 13), the columns that SetTiltle_Spread shows or hides
                ' depending on the conditions.
                .ColumnHeader.Columns(2).BackColor = FK01.gcolorLightBlue
                .ColumnHeader.Columns(3).BackColor = FK01.gcolorLightBlue
                .ColumnHeader.Columns(9, 13).BackColor = FK01.gcolorLightBlue
            End With

            ' Reached only when every style was added, so a non-zero result means that
            ' SetSpdDefine has already shown a message.
            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name

        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' 詳細設定ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles btnSyosai.Click

        ' Opens the detail settings dialog and, only when it closes with OK, runs a fresh search
        ' so that the changed settings take effect at once.
        Dim StrErrMsg As String = ""
        Dim dlg As FRM_LS43_002 = Nothing

        Try
            dlg = New FRM_LS43_002
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
            ' A failure here re-enables the form and restores the cursor in case the nested search
            ' left them disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
            If dlg IsNot Nothing Then
                dlg.Dispose()
                dlg = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 集計ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSearch.Click

        Dim StrErrMsg As String = ""


        Try
            ' Disabling the whole form blocks F1 and button re-entry until the Finally block runs.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            spd1.Visible = False
            ' Print and Excel output are turned off and the grid hidden before anything else, so
            ' that a search failing at any later step leaves no stale result that could be
            ' printed.
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
            m_mode = MyMode.Init

            '入力チェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, _
                                    "データ取得中", _
                                    "データ表示中")
            ' The progress window stays open through GetJissekiData and ShowData. ShowData
            ' advances it one step per row and checks its cancel button.
            m_frmSyori.SetBarValue(1, 0, 0)

            'データを取得
            If GetJissekiData() < 0 Then
                Exit Sub
            End If

            'データ０件チェック
            If m_ds.Tables(0).Rows.Count <= 1 Then
                ' The first table counts as empty when it holds one row or none. ShowData treats
                ' the last row of each table as its total row.
                StrErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            'データを表示する
            If ShowData() < 0 Then
                Exit Sub
            End If

            spd1.Visible = True
            ' Scrolls the view to the top-left, then puts the active cell on the first cell.
            spd1.ActiveSheet.SetActiveCell(0, 1)
            spd1.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spd1.ActiveSheet.SetActiveCell(0, 0)
            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Brings this form back to the front before the progress window is closed.
            FK01.FK01_FncToTopGamen(Me.Handle, StrErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Hyoji mode enables F10 and F11 only after a complete, uncancelled display.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '帳票可
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            ' On early exits and exceptions the progress window is still open. It is closed here,
            ' and any error from closing is swallowed, so that the form is always re-enabled.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 処理開始前のエラーチェックを行う
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function FncErrCheck() As Integer
        ' Checks the ranges before a search. On an invalid range it focuses the offending box,
        ' shows the message itself and returns -255. An exception leaves the message for the
        ' Finally block instead.
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try

            '期間：開始＞終了
            If txtKikanTo.Text <> "        " AndAlso _
                            txtKikanFr.Text > txtKikanTo.Text Then
                ' Dates are yyyyMMdd strings compared as text, which orders them correctly for
                ' equal lengths. An end date of eight spaces skips the check. For example,
                ' 20240131 to 20240101 fails because "20240131" > "20240101".
                Me.ActiveControl = txtKikanTo
                StrErrMsg = "期間1の範囲指定が不正です"
            ElseIf chkKikanSiyo.Checked = True AndAlso _
                txtKikanTo2.Text <> "        " AndAlso _
                            txtKikanFr2.Text > txtKikanTo2.Text Then
                Me.ActiveControl = txtKikanTo2
                StrErrMsg = "期間2の範囲指定が不正です"
            ElseIf Trim(txtTitleCdFr.Text) <> "" And Trim(txtTitleCdTo.Text) <> "" AndAlso _
                txtTitleCdFr.Text > txtTitleCdTo.Text Then
                ' Codes are compared as strings, and only when both ends are filled. A code range
                ' with one blank end is accepted.
                Me.ActiveControl = txtTitleCdFr
                StrErrMsg = Me.lblTitle.Text & "の範囲指定が不正です"
            ElseIf Trim(txtTitleCdFr2.Text) <> "" And Trim(txtTitleCdTo2.Text) <> "" AndAlso _
                txtTitleCdFr2.Text > txtTitleCdTo2.Text Then
                Me.ActiveControl = txtTitleCdFr2
                StrErrMsg = Me.lblTitle2.Text & "の範囲指定が不正です"
            Else
                RtnSts = 0
                Exit Try
            End If
            ' The message is shown here, and StrErrMsg is then cleared so that the Finally block
            ' does not show it a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(StrErrMsg, "仕入実績表", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            StrErrMsg = ""

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' データを取得する
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function GetJissekiData() As Integer
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            '条件クラスセット
            With m_Joken
                ' Copies every condition from the controls into m_Joken just before
                ' MDL_LS43_001.GetData fills m_ds. Later display and print steps read m_Joken
                ' rather than the controls, so they match the data actually fetched.
                .Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LS43_001.enmTyohyo)
                .HinBnrNo = cboHinBnr.SelectedIndex
                .TitleCdFr = Trim(txtTitleCdFr.Text)
                .TitleNmFr = Trim(lblTitleRmFr.Text)
                .TitleCdTo = Trim(txtTitleCdTo.Text)
                .TitleNmTo = Trim(lblTitleRmTo.Text)
                .TitleCdFr2 = Trim(txtTitleCdFr2.Text)
                .TitleNmFr2 = Trim(lblTitleRmFr2.Text)
                .TitleCdTo2 = Trim(txtTitleCdTo2.Text)
                .TitleNmTo2 = Trim(lblTitleRmTo2.Text)
                .KikanFr = txtKikanFr.Text
                .KikanTo = txtKikanTo.Text
                .KikanFr2 = txtKikanFr2.Text
                .KikanTo2 = txtKikanTo2.Text
                .UseKikan2 = chkKikanSiyo.Checked
                ' The office code is the Tag of the selected cboJigyou item.
                .JigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            End With

            'データセットをインスタンス化
            If m_ds IsNot Nothing Then
                ' Each search disposes the previous DataSet and starts from a new, empty one.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            'データ取得
            If MDL_LS43_001.GetData(m_ds, StrErrMsg) < 0 Then
                ' GetData reports its failure through StrErrMsg, which the Finally block shows.
                Exit Try
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' データを表示する
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function ShowData() As Integer
        Dim StrErrMsg As String = ""
        Dim row As Integer = 0

        Dim dt As DataTable

        Dim RtnSts As Integer = -255

        Try
            'スプレッドのシートをすべて削除
            For j As Integer = spd1.Sheets.Count - 1 To 1 Step -1
                ' Removes every sheet but the first, working backwards so that the indexes stay
                ' valid. Sheet 0 is kept as the pattern for the copies made below.
                spd1.Sheets.RemoveAt(j)
            Next

            'タイトルセット
            SetTiltle_Spread()

            '書式設定する
            For i As Integer = 0 To m_ds.Tables.Count - 1
                'テーブル選択
                dt = m_ds.Tables(i)
                ' SetTiltle_Spread has already run, so the header texts and column visibility set
                ' on sheet 0 are carried into every copy. Each DataTable becomes one sheet, named
                ' after SYUKEI_NM_1 of its first row.
                If i = 0 Then
                    ' Sheet names are cut to 10 characters and passed through CheckSameSheetNm.
                    ' For example, a 12-character name keeps its first 10 characters. An empty
                    ' name on the first sheet becomes a full-width space.
                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > 10 Then
                        spd1_Sheet1.SheetName = _
                                    SpdComm.CheckSameSheetNm(Me.spd1, _
                                        CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, 10), False, 0)
                    ElseIf CStr(dt.Rows(0)("SYUKEI_NM_1")) = "" Then
                        spd1_Sheet1.SheetName = "　"
                    Else
                        spd1_Sheet1.SheetName = _
                                    SpdComm.CheckSameSheetNm(Me.spd1, _
                                        CStr(dt.Rows(0)("SYUKEI_NM_1")), False, 0)
                    End If
                Else
                    '前回のシートをコピー
                    Dim sheet As SheetView = Nothing

                    ' Copies sheet 0 by serializing it to XML and loading it back, so the new
                    ' sheet gets the same columns, styles and headers. A Nothing result stops the
                    ' display with a message.
                    sheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), _
                                FarPoint.Win.Serializer.GetObjectXml(Me.spd1.Sheets(0), "CopySheet"), _
                                "CopySheet"), SheetView)

                    If sheet Is Nothing Then
                        StrErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > 10 Then
                        sheet.SheetName = _
                            SpdComm.CheckSameSheetNm(Me.spd1, _
                                CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, 10), False, 0)
                    Else
                        sheet.SheetName = _
                            SpdComm.CheckSameSheetNm(Me.spd1, _
                                CStr(dt.Rows(0)("SYUKEI_NM_1")), False, 0)
                    End If

                    Me.spd1.Sheets.Add(sheet)
                    row = 0
                End If
                With Me.spd1.Sheets(Me.spd1.Sheets.Count - 1)
                    ' Setting RowCount to 0 first clears any rows left on sheet 0 from a previous
                    ' search, or copied with the sheet, before sizing it to the table.
                    .RowCount = 0
                    .RowCount = dt.Rows.Count
                    '書式設定する
                    .Cells(0, 0, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 4, .RowCount - 1, 13).StyleName = C_STYLENAME_CURRENCY
                    .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_SUR
                    .Cells(0, 13, .RowCount - 1, 13).StyleName = C_STYLENAME_SUR

                    For j As Integer = 0 To dt.Rows.Count - 1

                        Dim dr As DataRow = dt.Rows(j)

                        If CStr(dr("SYUKEI_NM_2")).EndsWith("合　計 *") Then
                            .Cells(row, 2, row, 13).BackColor = Color.LightGray
                            .Cells(row, 2, row, 13).ForeColor = Color.Blue
                        End If
                        ' The first key code and name are written only on the first row of each
                        ' run of equal SYUKEI_1 values. For keys A, A, B, they appear on rows 0
                        ' and 2 only.
                        If j = 0 OrElse _
                            CStr(dt.Rows(j - 1)("SYUKEI_1")) <> _
                            CStr(dr("SYUKEI_1")) Then
                            .Cells(row, CInt(enmCol.SyukeiCd1)).Text = CStr(dr("SYUKEI_1"))
                            .Cells(row, CInt(enmCol.SyukeiNm1)).Text = CStr(dr("SYUKEI_NM_1"))
                        End If
                        .Cells(row, CInt(enmCol.SyukeiCd2)).Text = CStr(dr("SYUKEI_2"))
                        If CStr(dr("SYUKEI_NM_2")).EndsWith("合　計 *") Then
                            .Cells(row, CInt(enmCol.SyukeiNm2)).Text = _
                                CStr(dr("SYUKEI_NM_2"))
                        Else
                            .Cells(row, CInt(enmCol.SyukeiNm2)).Text = _
                                CStr(dr("SYUKEI_NM_2"))
                        End If
                        ' Amounts are converted with CDec. A DBNull value in any of these columns
                        ' makes CDec throw, and the Catch block reports it.
                        .Cells(row, CInt(enmCol.Kikan1_1)).Value = CDec(dr("1_SOU_SIR"))
                        .Cells(row, CInt(enmCol.Kikan1_2)).Value = CDec(dr("1_HEN"))
                        .Cells(row, CInt(enmCol.Kikan1_3)).Value = CDec(dr("1_NEB"))
                        .Cells(row, CInt(enmCol.Kikan1_4)).Value = CDec(dr("1_JUN_SIR"))
                        .Cells(row, CInt(enmCol.Kikan1_5)).Value = CDec(dr("1_SUR_SIR"))
                        ' The period 2 amounts are written only when period 2 was used. Otherwise
                        ' the cells stay empty in columns that SetTiltle_Spread hid.
                        If m_Joken.UseKikan2 = True Then
                            .Cells(row, CInt(enmCol.Kikan2_1)).Value = CDec(dr("2_SOU_SIR"))
                            .Cells(row, CInt(enmCol.Kikan2_2)).Value = CDec(dr("2_HEN"))
                            .Cells(row, CInt(enmCol.Kikan2_3)).Value = CDec(dr("2_NEB"))
                            .Cells(row, CInt(enmCol.Kikan2_4)).Value = CDec(dr("2_JUN_SIR"))
                            .Cells(row, CInt(enmCol.Kikan2_5)).Value = CDec(dr("2_SUR_SIR"))
                        End If

                        ' A row followed by the same first key gets a bottom line from column 2
                        ' only; the last row of a group gets a full-width line. For keys A, A, B,
                        ' row 0 is lined from column 2, and rows 1 and 2 across the whole width.
                        If j <> dt.Rows.Count - 1 AndAlso _
                            CStr(dr("SYUKEI_1")) = CStr(dt.Rows(j + 1)("SYUKEI_1")) Then
                            SpdWriteKeisen(row, 2, 1, .ColumnCount - 2, False, False, False, True, False, False)
                        Else
                            SpdWriteKeisen(row, 0, 1, .ColumnCount, False, False, False, True, False, False)
                        End If
                        ' DoEvents keeps the progress window responsive, so that its cancel button
                        ' can be clicked between rows.
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()

                        ' Cancelling returns -255 with the message 処理を中止しました, leaving the grid
                        ' hidden and output disabled.
                        If m_frmSyori.CancelClicked = True Then
                            StrErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        row = row + 1
                    Next
                    '合計行セット
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    ' The last row of each table is its total row and gets the total colours.
                    ' SetTiltle_Spread freezes one trailing row, so this row stays visible while
                    ' scrolling.
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End With
            Next
            ' Applies only to two-level reports (type index above 2) printed with sheet breaks,
            ' where the last table ends with two total rows.
            If 2 < CType(m_Joken.Tyohyo, Integer) AndAlso m_Joken.KaiSheet = True Then
                '改シート時は最後に総合計を入れてやる
                With Me.spd1.Sheets(Me.spd1.Sheets.Count - 1)
                    ' Two frozen trailing rows keep both closing total rows visible on the last
                    ' sheet.
                    .FrozenTrailingRowCount = 2
                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End With
            End If

            ' Switches to Hyoji here as well; btnSearch_Click switches again after showing the
            ' grid.
            Call SubChangeMode(MyMode.Hyoji)

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' スプレッドに罫線を書く
    ''' </summary>
    ''' <param name="PI_TopRow"></param>
    ''' <param name="PI_LeftCol"></param>
    ''' <param name="PI_RowCount"></param>
    ''' <param name="PI_ColCoount"></param>
    ''' <param name="PI_LineTop"></param>
    ''' <param name="PI_LineLeft"></param>
    ''' <param name="PI_LineRight"></param>
    ''' <param name="PI_LineBottom"></param>
    ''' <param name="PI_InnerV"></param>
    ''' <param name="PI_InnerH"></param>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, _
                                    ByVal PI_LeftCol As Integer, _
                                    ByVal PI_RowCount As Integer, _
                                    ByVal PI_ColCoount As Integer, _
                                    ByVal PI_LineTop As Boolean, _
                                    ByVal PI_LineLeft As Boolean, _
                                    ByVal PI_LineRight As Boolean, _
                                    ByVal PI_LineBottom As Boolean, _
                                    ByVal PI_InnerV As Boolean, _
                                    ByVal PI_InnerH As Boolean) As Integer

        ' Draws borders on the last sheet of spd1, which ShowData is filling. The range starts at
        ' PI_TopRow and PI_LeftCol and spans PI_RowCount rows and PI_ColCoount columns. Every side
        ' flag set to True gives a thin gray line, and a Nothing side draws nothing.
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            Dim sideTop As ComplexBorderSide = Nothing
            Dim sideLeft As ComplexBorderSide = Nothing
            Dim sideRight As ComplexBorderSide = Nothing
            Dim sideBottom As ComplexBorderSide = Nothing

            With Me.spd1.Sheets(Me.spd1.Sheets.Count - 1)
                ' The third and fourth arguments are counts, not end indexes. ShowData passes 1
                ' row and, for example, ColumnCount - 2 columns starting at column 2, which
                ' reaches the last column.
                Dim selRange As New CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop = True Then
                    sideTop = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineLeft = True Then
                    sideLeft = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineRight = True Then
                    sideRight = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineBottom = True Then
                    sideBottom = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If

                ' The four outline sides are passed to ComplexBorder in left, top, right, bottom
                ' order.
                .SetOutlineBorder(selRange, _
                    New ComplexBorder(sideLeft, sideTop, sideRight, sideBottom))

                Dim sideInsideV As ComplexBorderSide = Nothing
                If PI_InnerV = True Then
                    sideInsideV = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                Dim sideInsideH As ComplexBorderSide = Nothing
                If PI_InnerH = True Then
                    sideInsideH = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If

                ' Inner lines: the vertical one goes in the first slot and the horizontal one in
                ' the last. ShowData passes False for both, so this step clears any inner lines.
                .SetInsideBorder(selRange, New ComplexBorder(sideInsideV, Nothing, Nothing, sideInsideH))
            End With

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' 画面モードを切り替える
    ''' </summary>
    ''' <param name="PI_Mode">切り替え後のモード</param>
    ''' <remarks>なし</remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets visibility and function-key state for a mode. F5 to F9 are off in every mode, and
        ' only Hyoji enables F10 (print) and F11 (Excel). An unknown mode produces a message
        ' instead of an exception.
        Dim StrErrMsg As String = ""

        Try
            Select Case PI_Mode

                ' The condition panel is hidden as well, so no further search can start after a
                ' failed load.
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    Me.spd1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Moves focus to the period 1 start, the first input on the panel.
                Case MyMode.Init
                    Me.pnl1.Visible = True
                    Me.spd1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtKikanFr

                ' The condition panel is left visible, so conditions can be changed and searched
                ' again from this state.
                Case MyMode.Hyoji
                    Me.spd1.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    StrErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode is set after the Select. A mode that matches no Case still reaches this
            ' assignment after its message is set.
            m_mode = PI_Mode
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                               MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 前画面に戻る
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' 次画面へ
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' コピー
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' 削除
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Prints the displayed result. The report is built from m_ds and m_Joken, not from the
        ' grid. The chosen printer is made the system default only for the duration of the print,
        ' and the Finally block restores FK01.gstrDefaultPrinterNm even after Exit Sub.
        Dim StrErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", Me.cboTyohyo.Text & _
                    ", 期間1: " & Me.txtKikanFr.Text & _
                    " ～ " & Me.txtKikanTo.Text)

            Dim strDefault As String = ""
            Dim blnWanPuriDefault As Boolean = False
            Dim strErr As String = ""

            ' Starts from the printer saved under ZenkaiPrinterName in this form's ini section.
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                        Me.Name, _
                        "ZenkaiPrinterName", _
                        strDefault)
            Dim strPrinterNm As String = ""
            ' When Com02_CheckWanPrinter returns no name, the text it left in strErr is used as
            ' the printer name. Printing stops only when that is empty too and preview is off; a
            ' preview is still allowed without a printer.
            strPrinterNm = Com02_CheckWanPrinter(strDefault, strErr, blnWanPuriDefault)
            If strPrinterNm = "" Then
                strPrinterNm = strErr
                If chkPreview.Checked = False And _
                        strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & _
                        vbCrLf & "プリンタを設定してください", _
                        "仕入実績表", _
                        MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' The default printer is switched before the report is built.
            FK01.FK01_SetDefaultPrinter(strPrinterNm)

            '帳票印刷共通処理
            If PrintCommon(False, StrErrMsg) < 0 Then Exit Sub

            Dim dlg As New FRM_COM01_Preview("仕入実績表", _
                                        FK01.gstrMyTmpDirNm & "\仕入実績表", _
                                        strPrinterNm)
            ' PrintData started the report under the name 仕入実績表, and the document is fetched back
            ' under that same name.
            dlg.SetDocument(Me.XlsxReport1.GetDocument("仕入実績表"))
            ' With preview on, the dialog lets the user view the report before printing; otherwise
            ' the report goes straight to strPrinterNm.
            If chkPreview.Checked = True Then
                dlg.ShowDialog(Me)
            Else
                dlg.PrintDirect()
            End If
            dlg.Dispose()
            dlg = Nothing
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            ' Runs on every path, including the early Exit Sub for a missing printer and a failed
            ' PrintCommon.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Excel出力
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        ' Exports the grid sheets to Excel with a block of condition lines above them. The export
        ' is refused when the first sheet has no rows.
        Dim StrErrMsg As String = ""

        Try
            If Me.spd1_Sheet1.RowCount = 0 Then
                StrErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim sb As New System.Text.StringBuilder
            sb.Length = 0
            ' Builds one line per condition. The product class and period 2 lines are added only
            ' when they apply.
            sb.AppendLine("帳票種類: " & CStr(cboTyohyo.SelectedItem.Text))
            If CStr(cboHinBnr.SelectedItem.Text) <> "" Then
                sb.AppendLine("商品分類: " & CStr(cboHinBnr.SelectedItem.Text))
            End If
            ' Dates are formatted with Com06_DayFmt, the same as the report header built in
            ' MakeNewPage.
            sb.AppendLine("集計期間1: " & Com06_DayFmt(txtKikanFr.Text) & _
                        " ～ " & Com06_DayFmt(txtKikanTo.Text))
            If chkKikanSiyo.Checked = True Then
                sb.AppendLine("集計期間2: " & Com06_DayFmt(txtKikanFr2.Text) & _
                                " ～ " & Com06_DayFmt(txtKikanTo2.Text))
            End If
            sb.AppendLine(lblTitle.Text & ": " & _
                          txtTitleCdFr.Text & " " & _
                          lblTitleRmFr.Text & " ～ " & _
                          txtTitleCdTo.Text & " " & _
                          lblTitleRmTo.Text)
            ' lblTitle2 is blank for single-key reports, so the second range line appears only for
            ' two-level reports.
            If lblTitle2.Text <> "" Then
                sb.AppendLine(lblTitle2.Text & ": " & _
                              txtTitleCdFr2.Text & " " & _
                              lblTitleRmFr2.Text & " ～ " & _
                              txtTitleCdTo2.Text & " " & _
                              lblTitleRmTo2.Text)
            End If
            ' Com08.SetExceDirectOut receives this form, the title, the grid and the condition
            ' text, and reports failure through StrErrMsg.
            Call Com08.SetExceDirectOut(Me, "仕入実績表", spd1, sb, StrErrMsg)


        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷共通処理
    ''' </summary>
    ''' <param name="PI_ForExcel">印刷かエクセル出力か（エクセル出力処理で必要な情報があるため）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（子関数などでエラーが発生した場合、子関数で設定して返す）</param>
    ''' <returns>0：正常　0以外：異常</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
            ByRef PO_ErrMsg As String) As Integer

        ' Shared start of report output: checks the template, opens a progress window and runs
        ' PrintData. There is no Finally block here. On failure the progress window stays open,
        ' and the caller's Finally closes it. PO_ErrMsg carries only this method's own errors,
        ' because PrintData shows its own.
        Dim RtnSts As Integer = -255

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            'テンプレートの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) _
                                                <> 0 Then
                ' The message includes the full expected path of the template, so the user can see
                ' where to put the file.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, _
                                            "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            'データを出力する
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            ' Brings this form to the front before the progress window is closed.
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' m_frmSyori is cleared after closing, so the caller's Finally does not close it
            ' again.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        End Try

        Return RtnSts

    End Function

    ''' <summary>
    ''' データを帳票に出力する
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes every DataTable into the VBReport template. Each table starts on a new page, and
        ' longer tables break onto further pages. Cells are addressed by placeholder names such as
        ' **コード1, with a column offset and the row within the page.
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            Dim row As Integer
            Dim xls As AdvanceSoftware.VBReport.CellReport = XlsxReport1

            ' Records occupy one design row each, starting at design row 9. The two page-length
            ' settings give 26 or 28 detail rows per page.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS_1

            ' Single-key reports, and two-level reports split into sheets, use sheet 1, where the
            ' first key goes in the page header. Two-level reports without sheet breaks use sheet
            ' 2, which has columns for both keys.
            If CType(m_Joken.Tyohyo, Integer) <= 2 Then
                m_Design_ShtNm = C_XLS_SHEET_NM_1
                m_Design_PageRow = C_DSN_PAGEROW_1
            Else
                If m_Joken.KaiSheet = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1
                    m_Design_PageRow = C_DSN_PAGEROW_1
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_2
                    m_Design_PageRow = C_DSN_PAGEROW_2
                End If
            End If

            ' The template path is the same one that PrintCommon has just checked.
            xls.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' The report name given here is the one that SubF10Syori uses to fetch the document
            ' for preview and printing.
            xls.Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, "仕入実績表")
            'テンプレートファイルの選択
            xls.Report.File()
            'テーブル選択
            For i As Integer = 0 To m_ds.Tables.Count - 1
                row = 0
                ' Only the first table starts the report's first page; each later table continues
                ' onto a new page. MakeNewPage also resets m_xlsOutRowCount, so every table starts
                ' at row 0.
                If i = 0 Then
                    MakeNewPage(True, m_ds.Tables(i).Rows(0), PI_ForExcel)
                Else
                    MakeNewPage(False, m_ds.Tables(i).Rows(0), PI_ForExcel)
                End If

                For j As Integer = 0 To m_ds.Tables(i).Rows.Count - 1
                    Dim dr As DataRow = m_ds.Tables(i).Rows(j)

                    If j <> 0 Then
                        ' Page break rule: a new page opens when the rows already written plus the
                        ' start row reach the page length. On sheet 1, 26 + 9 = 35, so rows 0 to
                        ' 25 fill a page and the 27th row starts the next one.
                        If m_xlsOutRowCount + m_Design_StartRow >= m_Design_PageRow Then
                            MakeNewPage(False, dr, False)
                            row = 0
                        Else
                            row = row + 1
                        End If
                    End If
                    ' On sheet 1 a single key pair is printed. For single-key reports it is the
                    ' first key. For two-level reports split into sheets it is the second key,
                    ' since MakeNewPage puts the first key in the page header.
                    If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                        If CType(m_Joken.Tyohyo, Integer) <= 2 Then
                            xls.Cell("**コード1", 0, row).Value = _
                                CStr(dr("SYUKEI_1"))
                            xls.Cell("**名称1", 0, row).Value = _
                                CStr(dr("SYUKEI_NM_1"))
                        Else
                            xls.Cell("**コード1", 0, row).Value = _
                                CStr(dr("SYUKEI_2"))
                            xls.Cell("**名称1", 0, row).Value = _
                                CStr(dr("SYUKEI_NM_2"))
                        End If
                    Else
                        ' On sheet 2 the first key is printed at the top of each page and wherever
                        ' it changes. OrElse keeps Rows(j - 1) from being read at j = 0, where the
                        ' count is always 0 after MakeNewPage.
                        If m_xlsOutRowCount = 0 OrElse _
                            CStr(m_ds.Tables(i).Rows(j - 1)("SYUKEI_1")) <> _
                            CStr(dr("SYUKEI_1")) Then
                            xls.Cell("**コード1", 0, row).Value = _
                                CStr(dr("SYUKEI_1"))
                            xls.Cell("**名称1", 0, row).Value = _
                                CStr(dr("SYUKEI_NM_1"))
                        End If
                        xls.Cell("**コード2", 0, row).Value = _
                            CStr(dr("SYUKEI_2"))
                        xls.Cell("**名称2", 0, row).Value = _
                            CStr(dr("SYUKEI_NM_2"))
                    End If
                    ' Amount cells get a #,##0 format before their value, so 1234567 prints as
                    ' 1,234,567.
                    xls.Cell("**集計項目1", 0, row).Attr.Format = "#,##0"
                    xls.Cell("**集計項目1", 0, row).Value = _
                        CDec(dr("1_SOU_SIR"))
                    xls.Cell("**集計項目1", 1, row).Attr.Format = "#,##0"
                    xls.Cell("**集計項目1", 1, row).Value = _
                        CDec(dr("1_HEN"))
                    xls.Cell("**集計項目1", 2, row).Attr.Format = "#,##0"
                    xls.Cell("**集計項目1", 2, row).Value = _
                        CDec(dr("1_NEB"))
                    xls.Cell("**集計項目1", 3, row).Attr.Format = "#,##0"
                    xls.Cell("**集計項目1", 3, row).Value = _
                        CDec(dr("1_JUN_SIR"))
                    ' The fifth amount uses FK01.gstrFmtSurSyosuDisp, the shared quantity format,
                    ' matching the quantity style used in the grid.
                    xls.Cell("**集計項目1", 4, row).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    xls.Cell("**集計項目1", 4, row).Value = _
                        CDec(dr("1_SUR_SIR"))

                    If m_Joken.UseKikan2 = True Then
                        xls.Cell("**集計項目2", 0, row).Attr.Format = "#,##0"
                        xls.Cell("**集計項目2", 0, row).Value = _
                            CDec(dr("2_SOU_SIR"))
                        xls.Cell("**集計項目2", 1, row).Attr.Format = "#,##0"
                        xls.Cell("**集計項目2", 1, row).Value = _
                            CDec(dr("2_HEN"))
                        xls.Cell("**集計項目2", 2, row).Attr.Format = "#,##0"
                        xls.Cell("**集計項目2", 2, row).Value = _
                            CDec(dr("2_NEB"))
                        xls.Cell("**集計項目2", 3, row).Attr.Format = "#,##0"
                        xls.Cell("**集計項目2", 3, row).Value = _
                            CDec(dr("2_JUN_SIR"))
                        xls.Cell("**集計項目2", 4, row).Attr.Format = FK01.gstrFmtSurSyosuDisp
                        xls.Cell("**集計項目2", 4, row).Value = _
                            CDec(dr("2_SUR_SIR"))
                    End If

                    ' Borders are drawn for the row just written. PrintKeisen locates that row
                    ' from m_xlsOutRowCount, so it must run before the count is increased below.
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If

                    If CStr(dr("SYUKEI_NM_1")).EndsWith("合　計 *") OrElse _
                        CStr(dr("SYUKEI_NM_2")).EndsWith("合　計 *") Then
                        ' The same sheet row that PrintKeisen uses: for the first detail row of a
                        ' page, 9 + 0 - 1 = 8.
                        Dim Row2 As Integer = m_Design_StartRow + m_xlsOutRowCount - _
                                C_DSN_ROWS_1
                        If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                            xls.Pos(1, Row2, C_DSN_COL_1, Row2 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        Else
                            xls.Pos(1, Row2, C_DSN_COL_2, Row2 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If
                    End If

                    ' The count moves on only after every step for this row, so the bordering and
                    ' the bolding both see the row's own position.
                    m_xlsOutRowCount += m_Design_Rows
                Next
            Next
            ' Ends the last page and the report, so the document can be fetched for preview or
            ' printing.
            xls.Page.End() : xls.Report.End()
            xls = Nothing

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            Try
                ' Ends the page and the report again, so that a failure midway still closes them.
                ' Any exception from ending twice after a normal run is swallowed.
                XlsxReport1.Page.End() : XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' Opens a report page and fills its header: company, title, the first key for sheet-break
    ''' reports, ranges, periods, column titles and creation date. It then resets the page-row
    ''' counter. The result is False on every path.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_IsFirst As Boolean, _
                            ByVal PI_dr As DataRow, _
                            ByVal PI_ForExcel As Boolean) As Boolean
        Dim blnErrflg As Boolean = False

        With XlsxReport1
            ' The first call starts the report on the design sheet chosen in PrintData; later
            ' calls move to the next page.
            If PI_IsFirst = True Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If
            'テンプレート選択
            .Page.Repeat(1, m_Design_PageRow)
            'タイトル等のセット
            '会社名，担当者等ヘッダー関連を印字
            .Cell("**会社コード", 0, 0).Value = _
                    FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = _
                    FK01.gstrKaiMei
            .Cell("**タイトル", 0, 0).Value = _
                    "仕入実績表(" & cboTyohyo.Items(CType(m_Joken.Tyohyo, Integer)).Text & ")"
            ' In two-level reports split into sheets, each page header shows the first key as code
            ' and name, for example "001 : name".
            If 2 < CType(m_Joken.Tyohyo, Integer) And m_Joken.KaiSheet = True Then
                .Cell("**集計1", 0, 0).Value = _
                    CStr(PI_dr("SYUKEI_1")) & " : " & _
                    CStr(PI_dr("SYUKEI_NM_1"))
            End If
            ' The ranges are printed by name, taken from m_Joken as fixed at search time. Unused
            ' ends leave an empty side around the tilde.
            .Cell("**範囲FromTo1", 0, 0).Value = _
                "範囲 ： " & _
                m_Joken.TitleNmFr & _
                "～" & _
                m_Joken.TitleNmTo
            .Cell("**範囲FromTo2", 0, 0).Value = _
                "範囲 ： " & _
                m_Joken.TitleNmFr2 & _
                "～" & _
                m_Joken.TitleNmTo2
            .Cell("**集計期間1", 0, 0).Value = _
                "集計期間1 : " & _
                Com06_DayFmt(m_Joken.KikanFr) & _
                "～" & _
                Com06_DayFmt(m_Joken.KikanTo)
            If m_Joken.UseKikan2 = True Then
                .Cell("**集計期間2", 0, 0).Value = _
                    "集計期間2 : " & _
                    Com06_DayFmt(m_Joken.KikanFr2) & _
                    "～" & _
                    Com06_DayFmt(m_Joken.KikanTo2)
            End If

            ' Column titles follow what PrintData writes into the columns. When the first key goes
            ' in the header, the code and name columns hold the second key and are titled after
            ' it.
            If 2 < CType(m_Joken.Tyohyo, Integer) Then
                If m_Joken.Tyohyo = MDL_LS43_001.enmTyohyo.HinLot Then
                    ' Product and lot report split into sheets: the single code column holds the
                    ' lot number, so its title is LotNo and the other titles are blank.
                    If m_Joken.KaiSheet = True Then
                        .Cell("**コードタイトル", 0, 0).Value = _
                            "LotNo"
                        .Cell("**名称タイトル", 0, 0).Value = _
                            ""
                        .Cell("**コードタイトル2", 0, 0).Value = _
                            ""
                        .Cell("**名称タイトル2", 0, 0).Value = _
                            ""

                    Else
                        .Cell("**コードタイトル", 0, 0).Value = _
                            Me.lblTitle.Text & "コード"
                        .Cell("**名称タイトル", 0, 0).Value = _
                            Me.lblTitle.Text & "名"
                        .Cell("**コードタイトル2", 0, 0).Value = _
                            "LotNo."
                        .Cell("**名称タイトル2", 0, 0).Value = _
                            ""
                    End If
                Else
                    ' Other two-level reports split into sheets: the columns hold the second key,
                    ' so they are titled from lblTitle2.
                    If m_Joken.KaiSheet = True Then
                        .Cell("**コードタイトル", 0, 0).Value = _
                            Me.lblTitle2.Text & "コード"
                        .Cell("**名称タイトル", 0, 0).Value = _
                            Me.lblTitle2.Text & "名"
                        .Cell("**コードタイトル2", 0, 0).Value = _
                            ""
                        .Cell("**名称タイトル2", 0, 0).Value = _
                            ""

                    Else
                        .Cell("**コードタイトル", 0, 0).Value = _
                            Me.lblTitle.Text & "コード"
                        .Cell("**名称タイトル", 0, 0).Value = _
                            Me.lblTitle.Text & "名"
                        .Cell("**コードタイトル2", 0, 0).Value = _
                            Me.lblTitle2.Text & "コード"
                        .Cell("**名称タイトル2", 0, 0).Value = _
                            Me.lblTitle2.Text & "名"
                    End If
                End If
            Else
                .Cell("**コードタイトル", 0, 0).Value = _
                        Me.lblTitle.Text & "コード"
                .Cell("**名称タイトル", 0, 0).Value = _
                        Me.lblTitle.Text & "名"
            End If
            ' Only for Excel output: a cell gives the sheet name, taken from the first key name
            ' when reports are split into sheets and otherwise a fixed 仕入実績表.
            If PI_ForExcel = True Then
                If 2 < CType(m_Joken.Tyohyo, Integer) AndAlso _
                            m_Joken.KaiSheet = True Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = _
                            PI_dr("SYUKEI_NM_1")
                Else
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = _
                            "仕入実績表"
                End If
            End If
            .Cell("**作成日", 0, 0).Value = _
                    Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                    "作成"

            ' Resetting here is what lets PrintData count rows per page, and what makes sheet 2
            ' repeat the first key at the top of each page.
            m_xlsOutRowCount = 0

        End With
        Return blnErrflg
    End Function

    ''' <summary>
    ''' Draws boxes round the current detail row, for the key column groups and the amount block, on
    ''' the sheet chosen for this print. The row is derived from m_xlsOutRowCount in the same way as
    ''' the bold range in PrintData.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            With Me.XlsxReport1
                Dim borderLine As AdvanceSoftware.VBReport.BorderStyle = CType(&H1000000, AdvanceSoftware.VBReport.BorderStyle)
                Dim xlsCol1 As Integer
                ' Row of the record just written: 9 + m_xlsOutRowCount - 1, so 8 for the first row
                ' of a page.
                Dim xlsRow1 As Integer = m_Design_StartRow + m_xlsOutRowCount - _
                        C_DSN_ROWS_1
                Dim xlsCol2 As Integer
                Dim xlsRow2 As Integer
                ' A record spans one design row, so the top and bottom of each box are the same
                ' row.
                xlsRow2 = xlsRow1 + (0)
                Dim colorLine As xlColor = CType(&H70000008, xlColor)

                ' On sheet 1, a box covers template columns 1 to 2 (key code and name) and another
                ' covers columns 3 to 12 (all amounts).
                If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                    'タイトル行
                    xlsCol1 = 1
                    xlsCol2 = CType(enmCol.SyukeiNm1, Integer) + 1
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow1).Attr.LineTop(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow2, xlsCol2, xlsRow2).Attr.LineBottom(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol1, xlsRow2).Attr.LineLeft(borderLine, colorLine)
                    .Pos(xlsCol2, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)

                    xlsCol1 = CType(enmCol.SyukeiCd2, Integer) + 1
                    xlsCol2 = C_DSN_COL_1
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow1).Attr.LineTop(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow2, xlsCol2, xlsRow2).Attr.LineBottom(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol1, xlsRow2).Attr.LineLeft(borderLine, colorLine)
                    .Pos(xlsCol2, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)
                Else
                    'タイトル行
                    xlsCol1 = 1
                    xlsCol2 = CType(enmCol.SyukeiNm1, Integer) + 1
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow1).Attr.LineTop(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow2, xlsCol2, xlsRow2).Attr.LineBottom(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol1, xlsRow2).Attr.LineLeft(borderLine, colorLine)
                    .Pos(xlsCol2, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)

                    ' Sheet 2 adds a box for the second key, columns 3 to 4, so the amount box
                    ' starts at column 5 and ends at 14.
                    xlsCol1 = CType(enmCol.SyukeiCd2, Integer) + 1
                    xlsCol2 = CType(enmCol.SyukeiNm2, Integer) + 1
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow1).Attr.LineTop(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow2, xlsCol2, xlsRow2).Attr.LineBottom(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol1, xlsRow2).Attr.LineLeft(borderLine, colorLine)
                    .Pos(xlsCol2, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)

                    xlsCol1 = CType(enmCol.Kikan1_1, Integer) + 1
                    xlsCol2 = C_DSN_COL_2
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol2, xlsRow1).Attr.LineTop(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow2, xlsCol2, xlsRow2).Attr.LineBottom(borderLine, colorLine)
                    .Pos(xlsCol1, xlsRow1, xlsCol1, xlsRow2).Attr.LineLeft(borderLine, colorLine)
                    .Pos(xlsCol2, xlsRow1, xlsCol2, xlsRow2).Attr.LineRight(borderLine, colorLine)
                End If
            End With

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' Margin rate in percent: (PI_Kin - PI_Genka) / PI_Kin, rounded to 3 decimals in the Down
    ''' mode, times 100. For 300 and 200, 0.3333 becomes 0.333 and then 33.3. For 1000 and 876, the
    ''' result is 12.4.
    ''' </summary>
    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, _
                                  ByVal PI_Genka As Decimal) As Decimal

        ' A zero amount returns 0 rather than dividing by zero.
        If PI_Kin = 0 Then
            Return 0
        Else
            Return CType(Com07.COM07_RoundDecimal(((PI_Kin - PI_Genka) / PI_Kin), _
                         3, Com07.Com07_RoundKbn.Down, False), Decimal) * 100
        End If
    End Function

    ''' <summary>
    ''' ini値を読み込む
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function ReadIni() As Integer
        ' Restores the sheet-break option and the preview checkbox. Each is off only when its key
        ' reads successfully as "0"; a missing key, a read failure or any other value turns it on.
        Dim StrErrMsg As String = ""
        Dim strBuf As String = ""
        Dim RtnSts As Integer = -255

        Try
            ' The sheet-break choice is kept in m_Joken.KaiSheet rather than in a control. The
            ' detail dialog opened by btnSyosai_Click has no link to it in this class.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                       Me.Name, "KaiSheet", strBuf) = 0 And _
                   strBuf = "0" Then
                m_Joken.KaiSheet = False
            Else
                m_Joken.KaiSheet = True
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                             Me.Name, "chkPreview", strBuf) = 0 And _
                         strBuf = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' ini値を書き込む
    ''' </summary>
    ''' <returns>0：正常　0以外：異常</returns>
    Private Function WriteIni() As Integer
        ' Writes "1" or "0" for each option, the only values that ReadIni distinguishes.
        Dim StrErrMsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            If m_Joken.KaiSheet = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, "KaiSheet", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                           Me.Name, "KaiSheet", "0")
            End If

            If Me.chkPreview.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                                   Me.Name, "chkPreview", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                                   Me.Name, "chkPreview", "0")
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            StrErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "仕入実績表", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
        End Try
        Return RtnSts
    End Function

    ''' <summary>
    ''' 帳票種類切替時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboTyohyo_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cboTyohyo.SelectedIndexChanged
        ' Clears every range code and name, resets the product class combo to the blank item, and
        ' makes it read-only. Each report type then sets the range labels, the master searched by
        ' each code box, and which second-range boxes accept input.
        txtTitleCdFr.Text = ""
        lblTitleRmFr.Text = ""
        txtTitleCdTo.Text = ""
        lblTitleRmTo.Text = ""
        txtTitleCdFr2.Text = ""
        lblTitleRmFr2.Text = ""
        txtTitleCdTo2.Text = ""
        lblTitleRmTo2.Text = ""
        ' The blank item is shown again here; the product class cases below hide it once more.
        cboHinBnr.Items(0).Visible = True
        cboHinBnr.SelectedIndex = 0
        cboHinBnr.ReadOnly = True
        cboHinBnr.TabStop = False
        Select Case CType(cboTyohyo.SelectedIndex, MDL_LS43_001.enmTyohyo)
            Case MDL_LS43_001.enmTyohyo.Sirsk
                lblTitle.Text = "仕入先"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            Case MDL_LS43_001.enmTyohyo.Hin
                lblTitle.Text = "商品"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            ' Product class reports hide the blank item and select class 1, so the first range
            ' looks up class 1 codes until another class is picked.
            Case MDL_LS43_001.enmTyohyo.HinBnr
                '商品区分
                cboHinBnr.ReadOnly = False
                cboHinBnr.TabStop = True
                cboHinBnr.Items(0).Visible = False
                cboHinBnr.SelectedIndex = 1
                lblTitle.Text = FK01.gstrHIN_BNR1
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
            ' Product class and product report: the first range is a product class, and the second
            ' range is enabled for product codes.
            Case MDL_LS43_001.enmTyohyo.HinBnrHin
                '商品区分
                cboHinBnr.ReadOnly = False
                cboHinBnr.TabStop = True
                cboHinBnr.Items(0).Visible = False
                cboHinBnr.SelectedIndex = 1
                lblTitle.Text = FK01.gstrHIN_BNR1
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = "商品"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            Case MDL_LS43_001.enmTyohyo.SirHin
                lblTitle.Text = "仕入先"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = "商品"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            Case MDL_LS43_001.enmTyohyo.HinSir
                lblTitle.Text = "商品"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = "仕入先"
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdFr2.ReadOnly = False
                txtTitleCdFr2.TabStop = True
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                txtTitleCdTo2.ReadOnly = False
                txtTitleCdTo2.TabStop = True
            ' Product and lot report: the only range is by product, so the second range stays
            ' read-only.
            Case MDL_LS43_001.enmTyohyo.HinLot
                lblTitle.Text = "商品"
                txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdFr2.ReadOnly = True
                txtTitleCdFr2.TabStop = False
                txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                txtTitleCdTo2.ReadOnly = True
                txtTitleCdTo2.TabStop = False
        End Select
    End Sub

    ''' <summary>
    ''' 商品分類切替時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboHinBnr_SelectedIndexChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles cboHinBnr.SelectedIndexChanged

        ' Labels indexed by the cboHinBnr index, with index 0 blank to match the combo's blank
        ' first item.
        Dim hinbnrName() As String = New String() {"", _
                FK01.gstrHIN_BNR1, FK01.gstrHIN_BNR2, FK01.gstrHIN_BNR3, _
                FK01.gstrHIN_BNR4, FK01.gstrHIN_BNR5, FK01.gstrHIN_BNR6}

        Select Case CType(cboTyohyo.SelectedIndex, MDL_LS43_001.enmTyohyo)
            Case MDL_LS43_001.enmTyohyo.HinBnr, _
                MDL_LS43_001.enmTyohyo.HinBnrHin
                '商品区分
                lblTitle.Text = hinbnrName(cboHinBnr.SelectedIndex)
                ' The class number is added to the enum value: index 3 gives HinBnr1 + 2. The code
                ' boxes are retargeted only for the two product class report types.
                txtTitleCdFr.orgTargetMaster = CType(Ctl_GcCdBox.CdBoxMstType.HinBnr1 _
                                    + cboHinBnr.SelectedIndex - 1, _
                                    Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdFr.ReadOnly = False
                txtTitleCdFr.TabStop = True
                txtTitleCdTo.orgTargetMaster = CType(Ctl_GcCdBox.CdBoxMstType.HinBnr1 _
                                    + cboHinBnr.SelectedIndex - 1, _
                                    Ctl_GcCdBox.CdBoxMstType)
                txtTitleCdTo.ReadOnly = False
                txtTitleCdTo.TabStop = True
        End Select
    End Sub

    ''' <summary>
    ''' 選択期間２を使用するを変える
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radTyohyo_SelectedKikanChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles chkKikanSiyo.CheckedChanged
        ' The period 2 boxes accept input only while period 2 is in use.
        If chkKikanSiyo.Checked = True Then
            txtKikanFr2.ReadOnly = False
            txtKikanFr2.TabStop = True
            txtKikanTo2.ReadOnly = False
            txtKikanTo2.TabStop = True
        Else
            txtKikanFr2.ReadOnly = True
            txtKikanFr2.TabStop = False
            txtKikanTo2.ReadOnly = True
            txtKikanTo2.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' XlsxReport1のエラーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error( _
            ByVal sender As Object, _
            ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) _
            Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are passed to the shared handler
        ' Com02_JudgeVBReportError.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' When the end of range 1 sorts below its start, the end is set to the start, with the same
    ''' name. A blank end also sorts below any code, so it gets filled: a start of 0150 with a blank
    ''' end gives 0150 to 0150.
    ''' </summary>
    Private Sub txtTitleCdFr_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr.Validated
        If txtTitleCdTo.Text < txtTitleCdFr.Text Then
            txtTitleCdTo.Text = txtTitleCdFr.Text
            lblTitleRmTo.Text = lblTitleRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' The same adjustment for the second code range and its name label.
    ''' </summary>
    Private Sub txtTitleCdFr2_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr2.Validated
        If txtTitleCdTo2.Text < txtTitleCdFr2.Text Then
            txtTitleCdTo2.Text = txtTitleCdFr2.Text
            lblTitleRmTo2.Text = lblTitleRmFr2.Text
        End If
    End Sub

    Private Sub txtKikanCdFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        Dim strErrorInfo As String = ""

        Dim cInfo As New FK01.gtypHanbInfo

        Dim strKessanYm As String = ""
        ' The end date is moved up to the start date when it is earlier. Dates are yyyyMMdd
        ' strings, so text comparison orders them.
        If txtKikanTo.Text < txtKikanFr.Text Then
            txtKikanTo.Text = txtKikanFr.Text
        End If
        cInfo.Initialize()
        '汎用期間２に当月度の期間２を求める
        FK01.FK01_CalcKessanYmd(Trim(txtKikanTo.Text), strKessanYm)
        ' Period 2 is recomputed from the end date of period 1. If the lookup fails, the period 2
        ' boxes keep their current values.
        If FK01.FK01_GetHanbInfo(strKessanYm, cInfo, strErrorInfo) = 0 _
                And strErrorInfo = "" Then
            txtKikanFr2.Text = cInfo.FROM_YMD
            txtKikanTo2.Text = cInfo.TO_YMD
        End If
    End Sub

    ''' <summary>
    ''' Keeps period 2 from ending before it starts, by copying the start into the end.
    ''' </summary>
    Private Sub txtKikanCd2Fr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr2.Validated
        If txtKikanTo2.Text < txtKikanFr2.Text Then
            txtKikanTo2.Text = txtKikanFr2.Text
        End If
    End Sub

    ''' <summary>
    ''' Prepares sheet 0 for the current conditions before ShowData copies it: column visibility,
    ''' header texts and the frozen total row.
    ''' </summary>
    Private Sub SetTiltle_Spread()
        With spd1_Sheet1
            ' Two-level reports split into sheets hide the first key columns, since each sheet
            ' holds a single first-key group named on its tab.
            If 2 < CType(m_Joken.Tyohyo, Integer) AndAlso _
                        m_Joken.KaiSheet = True Then
                .Columns(CType(enmCol.SyukeiCd1, Integer)).Visible = False
                .Columns(CType(enmCol.SyukeiNm1, Integer)).Visible = False
            Else
                .Columns(CType(enmCol.SyukeiCd1, Integer)).Visible = True
                .Columns(CType(enmCol.SyukeiNm1, Integer)).Visible = True
            End If
            ' The last row is the total row written by ShowData; freezing it keeps it visible
            ' while scrolling. ShowData raises this to 2 on the last sheet when reports are split
            ' into sheets.
            .FrozenTrailingRowCount = 1
            .ColumnHeader.Cells(1, CType(enmCol.SyukeiCd1, Integer)).Text = _
                lblTitle.Text & "コード"
            .ColumnHeader.Cells(1, CType(enmCol.SyukeiNm1, Integer)).Text = _
                lblTitle.Text & "名"
            ' Single-key reports (type index 0 to 2) hide the second key columns.
            If CType(m_Joken.Tyohyo, Integer) <= 2 Then
                .Columns(CType(enmCol.SyukeiCd2, Integer)).Visible = False
                .Columns(CType(enmCol.SyukeiNm2, Integer)).Visible = False
            Else
                .Columns(CType(enmCol.SyukeiCd2, Integer)).Visible = True
                .Columns(CType(enmCol.SyukeiNm2, Integer)).Visible = True
                ' In the product and lot report, the second code column holds lot numbers and the
                ' name column has no title.
                If m_Joken.Tyohyo = MDL_LS43_001.enmTyohyo.HinLot Then
                    .ColumnHeader.Cells(1, CType(enmCol.SyukeiCd2, Integer)).Text = _
                        "LotNo."
                    .ColumnHeader.Cells(1, CType(enmCol.SyukeiNm2, Integer)).Text = _
                        " "
                Else
                    .ColumnHeader.Cells(1, CType(enmCol.SyukeiCd2, Integer)).Text = _
                            lblTitle2.Text & "コード"
                    .ColumnHeader.Cells(1, CType(enmCol.SyukeiNm2, Integer)).Text = _
                        lblTitle2.Text & "名"
                End If
            End If
            ' Shows or hides the five period 2 amount columns as one block, according to the
            ' UseKikan2 condition saved at search time.
            If m_Joken.UseKikan2 = True Then
                .Columns(CType(enmCol.Kikan2_1, Integer), CType(enmCol.Kikan2_5, Integer)).Visible = True
            Else
                .Columns(CType(enmCol.Kikan2_1, Integer), CType(enmCol.Kikan2_5, Integer)).Visible = False
            End If
        End With
    End Sub

End Class
