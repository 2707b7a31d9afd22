' Builds a per-product profit-and-loss list for a date range and a product code range. The result
' is shown in a FarPoint Spread grid, printed through a VBReport Excel template, or sent to Excel.
' A search validates the inputs and copies them into m_Joken, then loads the detail rows into
' m_ds. When a page-break grouping level is configured, it also loads the group keys into
' m_dsGroup, and ShowData clones the hidden template sheet once for each group that has rows.
' Printing (F10) and Excel output (F11) reuse the same datasets and m_Joken, so they are enabled
' only after a search has switched the form to display mode.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text
Imports System.Globalization

''' <summary>
''' Form that inherits FRM_COM01_001; SubF5Syori through SubF11Syori are overrides of that base. The
''' function-key buttons are switched on and off through SyoriBtnChg in SubChangeMode. Every handler
''' here catches its own exceptions, turns them into a message that includes the type and method
''' name, and shows that message from its Finally block, so callers only see a negative return code.
''' </summary>
Public Class FRM_LZ21_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '   列挙型宣言
    '-------------------------------------------------------------------------------
    '○画面の状態
    Private Enum MyMode
        ''' <summary>
        ''' Set when Load fails. SubChangeMode then hides the condition panel and disables every
        ''' function key from F5 to F11, so the form can only be closed.
        ''' </summary>
        InitErr = 0
        ''' <summary>
        ''' Waiting for conditions. The condition panel is visible and the output keys are off, so
        ''' nothing can be printed or exported before a search has filled the datasets.
        ''' </summary>
        Init = 1
        ''' <summary>
        ''' Results displayed. Only this mode enables F10 (print) and F11 (Excel), which read m_ds,
        ''' m_dsGroup and m_Joken as the last search left them.
        ''' </summary>
        Hyoji = 2
    End Enum

#Region "グリッドカラム"
    '○グリッドカラム
    Private Enum enmCol
        'グリッド行
        HinCD = 0           '商品コード
        ''' <summary>
        ''' The grid's cells are addressed only through these indexes. The order must therefore
        ''' match the columns of the template sheet spdMain.Sheets(0), which every result sheet is
        ''' serialized from.
        ''' </summary>
        HinRm               '商品略名
        TanaHou             '棚卸評価法
        Fr_Sur              '繰越数量
        Fr_Jur              '繰越重量
        Fr_Kin              '繰越金額
        Si_Sur              '仕入数量
        Si_Jur              '仕入重量
        Si_Kin              '仕入金額
        Ur_Sur              '売上数量
        Ur_Jur              '売上重量
        Ur_Kin              '売上金額
        Ot_Sur              'その他数量
        Ot_Jur              'その他重量
        Ot_Kin              'その他金額
        To_Sur              '残数数量
        To_Jur              '残数重量
        To_Kin              '残高金額
        ''' <summary>
        ''' Not read from the data. ShowData computes it per row as carry-over amount plus purchase
        ''' amount minus closing amount (FR_ZEIOFF + SIR_ZEIOFF - TO_ZEIOFF); the "other" amounts do
        ''' not enter it.
        ''' </summary>
        Genka               '売上原価
        ''' <summary>
        ''' Sales amount (URI_ZEIOFF) minus the computed cost of sales.
        ''' </summary>
        Soneki              '損益
        ''' <summary>
        ''' Profit divided by sales amount times 100, rounded to one decimal, or 0 when the sales
        ''' amount is zero.
        ''' </summary>
        Ritu                '利益率
        ListEnd             '列終端
    End Enum
#End Region

#Region "合計項目１"
    ''' <summary>
    ''' Running sums for one subtotal or grand total row. ShowData and PrintData each keep one
    ''' instance per group and one for the whole report, add every detail row into both, and call
    ''' Initialize to restart the group sums. Because this is a Structure, passing it ByVal to
    ''' PrintTotalLine hands over a copy, so that method cannot disturb the caller's sums.
    ''' </summary>
    Public Structure typTotal
        Dim Fr_Sur As Decimal           '繰越数量
        Dim Fr_Jur As Decimal           '繰越重量
        ''' <summary>
        ''' The *_Zeioff members collect the *_ZEIOFF amount columns, which the grid shows in its
        ''' *_Kin columns.
        ''' </summary>
        Dim Fr_Zeioff As Decimal        '繰越金額
        Dim To_Sur As Decimal           '残数数量
        Dim To_Jur As Decimal           '残数重量
        Dim To_Zeioff As Decimal        '残高金額
        Dim Ur_Sur As Decimal           '売上数量
        Dim Ur_Jur As Decimal           '売上重量
        Dim Ur_Zeioff As Decimal        '売上金額
        Dim Si_Sur As Decimal           '仕入数量
        Dim Si_Jur As Decimal           '仕入重量
        Dim Si_Zeioff As Decimal        '仕入金額
        Dim Ot_Sur As Decimal           'その他数量
        Dim Ot_Jur As Decimal           'その他重量
        Dim Ot_Zeioff As Decimal        'その他金額
        ''' <summary>
        ''' Summed from each row's computed cost. Because the formula is a plain sum and difference,
        ''' this equals the cost recomputed from the summed amounts.
        ''' </summary>
        Dim Genka As Decimal            '売上原価
        Dim Soneki As Decimal           '損益

        ''' <summary>
        ''' Zeroes all seventeen members. The same instance is reused from group to group, so
        ''' skipping this would carry one group's sums into the next subtotal.
        ''' </summary>
        Public Sub Initialize()
            Fr_Sur = 0
            Fr_Jur = 0
            Fr_Zeioff = 0
            To_Sur = 0
            To_Jur = 0
            To_Zeioff = 0
            Ur_Sur = 0
            Ur_Jur = 0
            Ur_Zeioff = 0
            Si_Sur = 0
            Si_Jur = 0
            Si_Zeioff = 0
            Ot_Sur = 0
            Ot_Jur = 0
            Ot_Zeioff = 0
            Genka = 0
            Soneki = 0
        End Sub
    End Structure
#End Region

#Region "変数　定数宣言"
    ''' <summary>
    ''' Names of the Spread styles registered in SetSpdDefine. ShowData assigns cells to styles by
    ''' these names, so both places must use the same strings.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                          'スタイル：文字
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"               'スタイル：文字（右寄せ）
    Private Const C_STYLENAME_SUR As String = "stySur"                            'スタイル：整数（繰越数・仕入数・売上数）
    Private Const C_STYLENAME_JUR As String = "styJur"                            'スタイル：整数（繰越重量・仕入重量・売上重量）
    Private Const C_STYLENAME_TANKA As String = "styTanka"                        'スタイル：単価
    Private Const C_STYLENAME_INTEGER As String = "styInteger"                    'スタイル：小数点無し（繰越金額・残高数量等すべて）
    Private Const C_COLWIDTH_KIN As Integer = 110                                 '列幅（金額,単価）
    Private Const C_STYLENAME_RITU As String = "styRitu"                          'スタイル：掛け率
    ''' <summary>
    ''' Template file name, appended to gstrXlsDirNm. PrintCommon checks that the joined path
    ''' exists, and PrintData opens it as the VBReport file.
    ''' </summary>
    Private Const C_XLS_FMT_FILENM As String = "\\FkHb_ListFmtLZ21_商品損益一覧表.xlsx"      'デザインファイル名
    ''' <summary>
    ''' Template sheet that VBReport pages are started from. The same name is handed to
    ''' SetExceDirectOut for the Excel output.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_HIN As String = "損益一覧表"                     'オリジナルシート名(商品)
    ''' <summary>
    ''' Print layout: first detail row of the template, rows per record block, rows per page and
    ''' printed columns. PrintCommon copies these into the m_Design_* fields, and KaiPage,
    ''' PrintKeisen and PrintTotalLine derive every position from those fields.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9 'デザイン開始行
    Private Const C_DSN_ROWS As Integer = 3                                       '印字行数
    ''' <summary>
    ''' With a start row of 9 and 3-row blocks, KaiPage fits 16 blocks on one 57-row page, at row
    ''' offsets 0, 3, up to 45.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 57                                   '１ページあたり行数
    Private Const C_DSN_COLS As Integer = 11                                      '印字列数  
    '画面状態
    Private m_mode As MyMode

    'データ集計用データセット
    Private m_ds As DataSet

    'グループ分析用データセット
    Private m_dsGroup As DataSet

    '印刷条件メッセージ
    Private m_prtJoken As New StringBuilder

    ''' <summary>
    ''' Zero until PrintData writes the header cells of the first page; KaiPage increases it on
    ''' every new page.
    ''' </summary>
    Private m_outPageCount As Integer                   '条件部出力ページ数カウント用

    ''' <summary>
    ''' Row offset of the next record block within the current printed page. It grows by
    ''' m_Design_Rows per block and returns to 0 whenever KaiPage starts a page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer                 '出力行数保管
    'デフォルトシート
    Private m_Design_SheetNm As String                  'シート名
    ''' <summary>
    ''' Working copies of the template layout, set by PrintCommon before PrintData runs. PrintData
    ''' and its helpers read only these fields, so they must be set before any output.
    ''' </summary>
    Private m_Design_StartRow As Integer                'デザイン開始行
    Private m_Design_Rows As Integer                    '印字行数
    Private m_Design_Cols As Integer                    '印字列数
    Private m_Design_PageRow As Integer                 '１ページあたり行数
#End Region

    'マクロ用
    Private C_LST_MACRO_NM_ZAIKO As String = ""

    ''' <summary>
    ''' Restores the saved window placement and preview choice, prepares the grid styles and
    ''' template sheet, reads the output options and fills default conditions. Any exception is
    ''' shown and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim val As String = ""
        ' Reused as the output buffer for every INI read below, so each read overwrites the
        ' previous value.
        Dim winstate As String = ""

        Try
            ' The caption is copied from the title label so the window title and the title panel
            ' show the same text.
            Me.Text = lblFrmTitle.Text

            ' The condition panel starts hidden. SubChangeMode(Init), called from Load, shows it;
            ' it stays hidden if Load fails.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '画面状態の指定がある場合
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", winstate) = 0 And winstate <> "" Then
                '最大化されていたかを確認
                If winstate = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf winstate = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                Else
                    '画面サイズ
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", winstate) = 0 And winstate <> "" Then
                        ' Size and position are restored only when the saved state is neither
                        ' maximized nor minimized. A saved Minimized state leaves size, position
                        ' and state untouched. A non-numeric saved value makes CInt throw, which
                        ' ends in the Catch and aborts the form.
                        Me.Width = CInt(winstate)
                    End If
                    '画面サイズ
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", winstate) = 0 And winstate <> "" Then
                        Me.Height = CInt(winstate)
                    End If
                    '画面位置
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", winstate) = 0 And winstate <> "" Then
                        Me.Top = CInt(winstate)
                    End If
                    '画面位置
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", winstate) = 0 And winstate <> "" Then
                        Me.Left = CInt(winstate)
                    End If
                End If
            End If
            'チェックボックス（プレビューあり）
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", winstate) = 0 And winstate = "0" Then
                ' Preview stays on unless the INI holds exactly "0"; a missing key or any other
                ' value turns it on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' SendToBack changes the z-order, and WinForms uses that order to lay out docked
            ' controls. After these three calls, pnlTitle is furthest back, then pnlFoot, then
            ' pnl1.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' The grid stays hidden until a search has filled it; btnSearch_Click hides it again
            ' while the sheets are rebuilt.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'スプレッド　列設定
            If SetSpdDefine() <> 0 Then
                ' When a grid style cannot be registered, SetSpdDefine has already shown its
                ' message and the constructor stops here. The condition defaults, INI options and
                ' default dates below are then not set.
                Exit Sub
            End If
            '出力条件の初期化
            m_Joken.Initialize()

            'INIファイルからの読込
            ReadIni()

            '出力条件（当月1日～月末)
            txtKijunYmdFr.Text = Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end date is built from the year and month of the start date with day part 99,
            ' and Com06_99toDD turns that value into the end date. Both dates are yyyyMMdd
            ' strings, as FncErrCheck expects.
            txtKijunYmdTo.Text = Com06_99toDD(txtKijunYmdFr.Text.Substring(0, 6) & "99")
            txtHinCdFr.Text = ""
            lblHinRmFr.Text = ""
            txtHinCdTo.Text = ""
            lblHinRmTo.Text = ""

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it. The message is therefore
            ' the exception text plus this method's declaring type and name; every handler in the
            ' form uses this pattern.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            val = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If val <> "" Then
                MessageBox.Show(val, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the form could not be set up.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   イベントプロシージャ  Form_Load
    '-------------------------------------------------------------------------------
    Private Sub FRM_LZ21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Msg As String = ""          'メッセージ
        Try
            ' Registers this program as the active one through FK01. A negative result ends Load
            ' without switching mode. Finally moves the form to InitErr only when Msg was filled,
            ' by that call or by an exception.
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, Msg) < 0 Then
                Exit Sub
            End If

            'ショートカットキー設定
            CtlDef.SetShortcuts(CType(Me, System.Windows.Forms.Form), GcShortcut1, Nothing, True)
            '起動時の状態　
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    '   フォームを閉じる
    '-------------------------------------------------------------------------------
    Private Sub FRM_LZ21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Logs the end of the operation, then saves window state, size, position, the preview
        ' choice and, through WriteIni, the output options, so the next constructor run can
        ' restore them. Size and position are written even when maximized; the constructor ignores
        ' them in that case.
        FK01.FK01_WriteOpeLog("終了", "")
        '画面情報をINIファイルに書き込み
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        WriteIni()
    End Sub

    '-------------------------------------------------------------------------------
    '   キーダウン
    '   フォームのキープレビューがTrueのため、共通のショートカットキーはこちらで取得
    '   その他のキーダウンは各コントロールごとに設定
    '-------------------------------------------------------------------------------
    Private Sub FRM_LZ21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        With e
            ' F1 runs the search only when no drop-down list is open and the form is enabled.
            ' Searches and output disable the form while they run, so pressing F1 during one does
            ' nothing.
            If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
                Select Case .KeyCode
                    Case Keys.F1
                        .Handled = True
                        btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End With
    End Sub

#Region "スプレッド　変数定義"

    '-------------------------------------------------------------------------------
    '	[  変数定義]
    '-------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim Msg As String = ""

        ' Stays -255 unless every style is added. A failing AddNamedStyle call jumps to EndProc
        ' out of the Try, which still runs Finally, so the message the call returned in Msg is
        ' shown.
        Dim retCode As Integer = -255

        Try
            spdMain.TabStripPlacement = TabStripPlacement.Top

            'スプレッドのセット
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            ' Single-cell selection with no block selection, and R1C1 references on the template.
            ' Every result sheet carries these settings over when ShowData clones sheet 0.
            spdMain.SelectionBlockOptions = SelectionBlockOptions.None
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMain.Sheets(0).Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMain.Sheets(0).OperationMode = OperationMode.Normal
            ' Row headers are hidden on the template and therefore on its clones. The styles added
            ' next take their decimal places for quantity, weight and unit price from FK01
            ' globals. Quantity and weight accept plus or minus 9,999,999, amounts have no
            ' decimals and a 14-digit range, and the rate style has one decimal.
            spdMain.Sheets(0).RowHeader.Visible = False

            'スタイルの追加
            '文字
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, Msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo EndProc
            '文字（右寄せ）
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, Msg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then GoTo EndProc
            '数量/単位
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP,
                                              -9999999, 9999999, True, Msg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then GoTo EndProc
            '重量
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP,
                                              -9999999, 9999999, True, Msg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then GoTo EndProc
            '単価
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP,
                                              -999999999, 999999999, True, Msg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then GoTo EndProc
            '粗利率
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_RITU, 1,
                                              -999999999, 999999999, True, Msg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then GoTo EndProc
            '整数
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0,
                                              -99999999999999, 99999999999999, True, Msg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then GoTo EndProc

            'シート初期化
            With spdMain.Sheets(0)
                ' Sheet 0 stays an empty, hidden template. btnSearch_Click keeps it when removing
                ' old sheets, and ShowData serializes it to create each visible result sheet.
                .Visible = False
                .RowCount = 0
            End With

            ' Reached only when every style was registered.
            retCode = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

EndProc:

        Return retCode

    End Function
#End Region

    '-------------------------------------------------------------------------------
    '   出力条件画面を表示してパラメータを取得
    '-------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim Msg As String = ""          'メッセージ

        Dim frm00 As FRM_LZ21_002 = Nothing

        Try
            '出力条件画面呼出
            frm00 = New FRM_LZ21_002
            '■④表示方法１ＢＥＧ(共通)------------------------------------------
            If frm00.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            '※正常時の処理
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frm00 IsNot Nothing Then
                frm00.Dispose()
                frm00 = Nothing
            End If

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   Ｆ１集計
    '-------------------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim Msg As String = ""          'メッセージ

        Try
            ' Disabling the whole form blocks F1, F10, F11 and other input until Finally enables
            ' it again, whichever way the method ends.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '***エラーチェック
            If FncErrCheck() < 0 Then Exit Sub
            '操作ログ出力
            FK01.FK01_WriteOpeLog("集計", _
                "期間: " & txtKijunYmdFr.Text _
                 & " ～ " & txtKijunYmdTo.Text _
                 & ", 商品コード: " & txtHinCdFr.Text _
                 & " ～ " & txtHinCdTo.Text)

            'データ抽出中は一旦スプレッド非表示
            spdMain.Visible = False

            'シートの削除
            For iBack As Integer = spdMain.Sheets.Count - 1 To 1 Step -1
                ' Removes result sheets from the last one down to index 1. The template sheet 0,
                ' which ShowData clones from, is kept.
                spdMain.Sheets.RemoveAt(iBack)
            Next

            '画面を起動の前セット
            m_frmSyori = New FRM_COM09_001(CType(Me, Form), True, New String() _
                                           {"ワーク１作成中", "データ取得中", "データ表示中"})
            ' The progress form lists three steps. GetZanItiranData and ShowData advance it with
            ' CountUp and both check its Cancel button between steps.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Falling back to Init first disables F10 and F11, so the half-rebuilt data cannot be
            ' printed. If a later step fails, the form stays in Init.
            If m_mode = MyMode.Hyoji Then SubChangeMode(MyMode.Init)

            '***データ抽出処理
            If GetZanItiranData() < 0 Then Exit Sub
            '***データ印字処理
            If ShowData() < 0 Then Exit Sub

            'シート行指定 通常０，改ページする(グループ指定の)場合３
            If spdMain.Sheets.Count > 1 Then
                '合計親のシートを開く
                spdMain.ActiveSheet = spdMain.Sheets(1)
                '行列の指定がない場合は、0,0で更新されないので、わざと更新
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                ' Scrolls the first result sheet so its top-left cell is in view.
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                ' When no group produced rows only the template exists, so the empty template is
                ' made visible and shown instead.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            spdMain.Visible = True

            'タスクバーに最前面表示
            FK01.FK01_FncToTopGamen(Me.Handle, Msg)

            ' On success the progress form is closed and cleared here, so the Finally block skips
            ' its own close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Display mode enables F10 and F11 for the data now held in m_ds and m_dsGroup.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            Try
                ' Reached after an early Exit Sub or an exception. The progress form is closed if
                ' still open, and errors from closing it are ignored, so the form is always
                ' enabled again below.
                If m_frmSyori IsNot Nothing Then
                    'タスクバーに最前面表示
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   エラーチェック
    '-------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer

        Dim Msg As String = ""          'メッセージ

        'エラー状態
        Dim retCode As Integer = -255

        Try

            If Trim(txtKijunYmdFr.Text) = "" Then
                '***開始日が空の場合、エラーとする
                Me.ActiveControl = txtKijunYmdFr
                Msg = "基準日を指定してください"

            ElseIf Trim(txtKijunYmdFr.Text) < gunyZAIKO_KAISI_YMD Then
                '***開始日が在庫開始日以前の場合、エラーとする
                Me.ActiveControl = txtKijunYmdFr
                ' Dates are yyyyMMdd strings, so comparing them as strings with
                ' gunyZAIKO_KAISI_YMD orders them by date. Only the start date is checked against
                ' the stock start date.
                Msg = "在庫開始日：" & Com06_DayFmt(gunyZAIKO_KAISI_YMD) & " 移行の日付を指定してください"

            ElseIf (Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "") AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                '*** 商品コード 
                Me.ActiveControl = txtHinCdFr
                ' The product range is checked only when both codes are filled, and the codes are
                ' compared as strings.
                Msg = "商品の範囲指定が不正です"

            Else
                ' All checks passed; the jump skips the message code and returns 0.
                retCode = 0
                GoTo EndProc
            End If

            ' Enables the form so the field that just received focus can be edited after the
            ' message. Msg is then cleared so Finally does not show the same text again, and -255
            ' is returned.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Msg = ""

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

        Return retCode

    End Function

    '-------------------------------------------------------------------------------
    '   在庫移動表データセット読込み
    '-------------------------------------------------------------------------------
    Private Function GetZanItiranData() As Integer

        Dim Msg As String = ""          'メッセージ
        Dim retCode As Integer = -255   'リターンコード

        Try
            'チェック用バーセット
            m_frmSyori.SetBarValue(1, 0, 0)

            '集計実行コマンドパラメータの設定
            With m_Joken
                ' Copies the screen conditions into m_Joken, trimming the product codes but not
                ' the dates. Print and Excel output later read these values, so they reflect the
                ' last search rather than later edits on screen.
                .KijunYmdFr = txtKijunYmdFr.Text
                .KijunYmdTo = txtKijunYmdTo.Text
                .HinCdFr = Trim(txtHinCdFr.Text)
                .HinCdTo = Trim(txtHinCdTo.Text)
            End With

            'データセットの取得
            If m_ds IsNot Nothing Then
                ' Previous results are disposed first. m_dsGroup is rebuilt below only when
                ' grouping is on; ShowData and PrintData treat Nothing as one group without page
                ' breaks.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            If m_dsGroup IsNot Nothing Then
                m_dsGroup.Dispose()
                m_dsGroup = Nothing
            End If
            m_ds = New DataSet

            'データ取得
            Dim strOrderBy As String = ""
            ' Fills m_ds. Its Tables(0) holds the detail rows with the FR_, URI_, SIR_, NSK_ and
            ' TO_ columns that ShowData and PrintData read. The same strOrderBy variable is then
            ' handed to GetBunrui.
            If MDL_LZ21_001.GetSonekiData(m_ds, strOrderBy, Msg) < 0 Then
                GoTo EndProc
            End If

            '改ページ有りの場合にグループデータ取得
            If m_Joken.KaiPage_Hinbnr <> 0 Then
                '改ページの場合
                m_dsGroup = New DataSet
                ' Loads one row per page-break group into m_dsGroup.Tables(0); GetZaikoGroup turns
                ' each of these rows into a filter over m_ds.
                If MDL_LZ21_001.GetBunrui(strOrderBy, m_dsGroup, Msg) < 0 Then
                    GoTo EndProc
                End If
            End If

            m_frmSyori.CountUp(1)

            ' DoEvents lets the progress form handle a click on Cancel before CancelClicked is
            ' read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                Msg = "処理を中止しました。"
                GoTo EndProc
            End If

            retCode = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

        Return retCode

    End Function
    '------------------------------------------------------------------------------
    '   分析グループ別のデータを取得
    '   
    '-----------------------------------------------------
    Private Function GetZaikoGroup(ByVal PI_GroupRow As Integer, _
                                   ByRef PO_dr As DataRow()) As Integer

        Dim Msg As String = ""          'メッセージ
        Dim retCode As Integer = -255   'リターンコード

        Dim strOrderBy As String = ""   'オーダー項目
        Dim wk_RowFilter As String      'フィルタ

        Try

            '改ページ有りの場合
            If m_Joken.KaiPage_Hinbnr <> 0 Then
                ' Sort order for Select: KAIPAGE_HIN_BNR_CD then HIN_CD with grouping, HIN_CD
                ' alone without it.
                strOrderBy = strOrderBy _
                           & "KAIPAGE_HIN_BNR_CD,"
            End If

            strOrderBy = strOrderBy & "HIN_CD"

            'ソート項目設定
            'Filter・Sort条件指定
            If m_Joken.KaiPage_Hinbnr <> 0 Then
                wk_RowFilter = ""
                Dim ColNm() As String = {}
                Dim mColNm As String = ""
                ' Collects the group table's column names, joins them with commas and splits them
                ' again, so ColNm(ii) is the name of column ii.
                For ii As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                    If ii = 0 Then
                        mColNm = mColNm & m_dsGroup.Tables(0).Columns(ii).ColumnName
                    Else
                        mColNm = mColNm & "," & m_dsGroup.Tables(0).Columns(ii).ColumnName
                    End If
                Next
                ColNm = mColNm.Split(","c)

                Dim dt() As String = {}
                Dim wk_Text As String = ""

                For ii As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                    If ii = 0 Then
                        ' Every column of the group row becomes an equality test, joined with AND,
                        ' and single quotes in a value are doubled for the DataTable filter
                        ' syntax. For columns A and B holding 01 and X'Y, the filter is A = '01'
                        ' AND B = 'X''Y'.
                        wk_Text = m_dsGroup.Tables(0).Rows(PI_GroupRow)(ii)
                        wk_Text = wk_Text.Replace("'", "''")
                        wk_RowFilter = wk_RowFilter & ColNm(ii) & " = '" & wk_Text & "'"
                    Else
                        wk_Text = m_dsGroup.Tables(0).Rows(PI_GroupRow)(ii)
                        wk_Text = wk_Text.Replace("'", "''")
                        wk_RowFilter = wk_RowFilter & " AND " & ColNm(ii) & " = '" & wk_Text & "'"
                    End If
                Next
                ' Select returns the matching detail rows in sort order. An empty array means the
                ' group has no data, and callers then skip it.
                PO_dr = m_ds.Tables(0).Select(wk_RowFilter, strOrderBy)
            Else
                ' Without grouping, every row of the current company gstrKaiCd forms the single
                ' group, and PI_GroupRow is not used.
                PO_dr = m_ds.Tables(0).Select("KAISYA_CD = '" & gstrKaiCd & "'", strOrderBy)
            End If

            retCode = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

        Return retCode

    End Function


    '------------------------------------------------------------------------------
    '   データの取得/スプレッドへの表示
    '
    '   引数　:   なし
    '   戻り値:   0=保存終了，0以外＝エラー発生
    '-----------------------------------------------------
    Private Function ShowData() As Integer

        Dim Msg As String = ""          'メッセージ
        Dim retCode As Integer = -255   'リターンコード

        'スプレッド表示用
        Dim dr() As DataRow = {}            '損益データ取得用

        ' Number of result sheets made so far. Because sheet 0 is the template, sheet rCount is
        ' the one being filled.
        Dim rCount As Integer       '出力シート数

        ' Index of the last group. It is 0 without grouping, giving one pass over the company
        ' filter, and otherwise the last row of the group table; an empty group table gives -1 and
        ' no sheet at all.
        Dim PrtKeep As Integer = -1  'グループ数の保管

        ' BreakGroupTotal restarts after each subtotal, while SontyoTotal keeps adding across all
        ' groups until the grand total row is written.
        Dim BreakGroupTotal As New typTotal          '改ページ時の合計，その他データ置き換え
        Dim SontyoTotal As New typTotal              '損長計最終行出力データ置き換え

        Dim BreakWk As String = ""     '改ページ文字列ワーク
        ' Number of trailing total rows to freeze and colour on the current sheet: 1 after a
        ' subtotal, 2 when the grand total follows it on the same sheet. It is reset to 1 for each
        ' sheet.
        Dim jj As Integer = 1          '合計行数

        Try

            'ヘッダ部作成
            With spdMain.Sheets(0)

                .Visible = False
                .SheetName = "商品損益一覧表"

                rCount = 0

                If m_dsGroup Is Nothing Then
                    PrtKeep = 0
                Else
                    PrtKeep = m_dsGroup.Tables(0).Rows.Count - 1
                End If

                ' The grand total goes on the sheet of the last group that has rows.
                Dim LastPrt As Integer = PrtKeep
                ' Walks back from the last group until one has rows. The loop stops at index 0
                ' without testing it, so LastPrt is 0 when no later group has data.
                Do While LastPrt > 0
                    If GetZaikoGroup(LastPrt, dr) < 0 Then GoTo EndProc
                    If dr.Length <> 0 Then Exit Do
                    LastPrt -= 1
                Loop

                For iPrt As Integer = 0 To PrtKeep

                    '集計テーブル内を検索
                    If GetZaikoGroup(iPrt, dr) < 0 Then GoTo EndProc
                    '存在する場合
                    If dr.Length <> 0 Then
                        rCount = rCount + 1
                        Dim copySheet As SheetView = Nothing

                        ' Clones the template by writing sheet 0 to XML and reading it back as a
                        ' new SheetView. Each result sheet therefore starts with the template's
                        ' columns, styles and settings but without rows.
                        copySheet = DirectCast( _
                            FarPoint.Win.Serializer.LoadObjectXml _
                            (GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml _
                            (spdMain.Sheets(0), "CopySheet"), "CopySheet"), SheetView)

                        If copySheet Is Nothing Then
                            Msg = "シートのコピーに失敗しました"
                            GoTo EndProc
                        End If

                        'シート登録
                        If m_dsGroup Is Nothing Then
                            '改ページなしの場合
                            copySheet.SheetName = CheckSameSheetNm(spdMain, gstrKaiRyk, False, 0)
                        Else
                            '改ページある場合
                            BreakWk = ""
                            ' The sheet name joins the trimmed values of group columns 2, 4, 6 and
                            ' so on with underscores; columns 0 and 1 and the odd columns are
                            ' skipped. With six columns holding K, 1, A, x, B, y the text is A_B,
                            ' and CheckSameSheetNm receives it.
                            For ix As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                                If ix > 1 And ix Mod 2 = 0 Then
                                    If BreakWk = "" Then
                                        BreakWk = BreakWk & CStr(m_dsGroup.Tables(0).Rows(iPrt)(ix)).Trim
                                    Else
                                        BreakWk = BreakWk & "_" & CStr(m_dsGroup.Tables(0).Rows(iPrt)(ix)).Trim
                                    End If
                                End If
                            Next
                            '改ページ有りの場合
                            copySheet.SheetName = CheckSameSheetNm(spdMain, BreakWk, False, 0)
                        End If

                        ' Result sheets are visible while the template stays hidden.
                        copySheet.Visible = True

                        ' Added after the template and the earlier result sheets, so the new
                        ' sheet's index equals rCount.
                        spdMain.Sheets.Add(copySheet)

                        With spdMain.Sheets(rCount)

                            Dim Row_Vals As Integer = 0
                            For iRow As Integer = 0 To dr.Length - 1

                                ' Each detail record becomes one appended row: styles first, then
                                ' text for code, short name and valuation method, then the numeric
                                ' values.
                                .AddRows(.RowCount, 1)
                                Row_Vals = .RowCount - 1
                                ' Code, short name and valuation method share the text style
                                ' through one cell range.
                                .Cells(Row_Vals, enmCol.HinCD, Row_Vals, enmCol.TanaHou).StyleName = C_STYLENAME_TEXT

                                .Cells(Row_Vals, enmCol.Fr_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.To_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ur_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Si_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ot_Sur).StyleName = C_STYLENAME_SUR

                                .Cells(Row_Vals, enmCol.Fr_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.To_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ur_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Si_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ot_Jur).StyleName = C_STYLENAME_JUR

                                .Cells(Row_Vals, enmCol.Fr_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.To_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ur_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Si_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ot_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Genka).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Soneki).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ritu).StyleName = C_STYLENAME_RITU

                                ' Code and short name are trimmed; the valuation method is shown
                                ' as stored.
                                .Cells(Row_Vals, enmCol.HinCD).Text = CStr(dr(iRow)("HIN_CD")).Trim
                                .Cells(Row_Vals, enmCol.HinRm).Text = CStr(dr(iRow)("HIN_RM")).Trim
                                .Cells(Row_Vals, enmCol.TanaHou).Text = CStr(dr(iRow)("TANA_HOU"))

                                .Cells(Row_Vals, enmCol.Fr_Sur).Value = CDec(dr(iRow)("FR_SUR"))
                                .Cells(Row_Vals, enmCol.Fr_Jur).Value = CDec(dr(iRow)("FR_JUR"))
                                .Cells(Row_Vals, enmCol.Fr_Kin).Value = CDec(dr(iRow)("FR_ZEIOFF"))

                                .Cells(Row_Vals, enmCol.Ur_Sur).Value = CDec(dr(iRow)("URI_SUR"))
                                .Cells(Row_Vals, enmCol.Ur_Jur).Value = CDec(dr(iRow)("URI_JUR"))
                                .Cells(Row_Vals, enmCol.Ur_Kin).Value = CDec(dr(iRow)("URI_ZEIOFF"))

                                .Cells(Row_Vals, enmCol.Si_Sur).Value = CDec(dr(iRow)("SIR_SUR"))
                                .Cells(Row_Vals, enmCol.Si_Jur).Value = CDec(dr(iRow)("SIR_JUR"))
                                .Cells(Row_Vals, enmCol.Si_Kin).Value = CDec(dr(iRow)("SIR_ZEIOFF"))

                                .Cells(Row_Vals, enmCol.Ot_Sur).Value = CDec(dr(iRow)("NSK_SUR"))
                                .Cells(Row_Vals, enmCol.Ot_Jur).Value = CDec(dr(iRow)("NSK_JUR"))
                                .Cells(Row_Vals, enmCol.Ot_Kin).Value = CDec(dr(iRow)("NSK_ZEIOFF"))

                                .Cells(Row_Vals, enmCol.To_Sur).Value = CDec(dr(iRow)("TO_SUR"))
                                .Cells(Row_Vals, enmCol.To_Jur).Value = CDec(dr(iRow)("TO_JUR"))
                                .Cells(Row_Vals, enmCol.To_Kin).Value = CDec(dr(iRow)("TO_ZEIOFF"))

                                ' Cost of sales and profit are computed per row. With carry-over
                                ' 1,000, purchases 5,000, closing 1,500 and sales 6,000, Genka is
                                ' 1,000 + 5,000 - 1,500 = 4,500 and Soneki is 6,000 - 4,500 =
                                ' 1,500.
                                .Cells(Row_Vals, enmCol.Genka).Value = CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF"))
                                .Cells(Row_Vals, enmCol.Soneki).Value = CDec(dr(iRow)("URI_ZEIOFF")) - (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF")))
                                '利益率
                                If CDec(dr(iRow)("URI_ZEIOFF")) = 0 Then
                                    ' A zero sales amount writes a rate of 0 instead of dividing
                                    ' by zero.
                                    .Cells(Row_Vals, enmCol.Ritu).Value = 0
                                Else
                                    ' Otherwise the rate is profit divided by sales times 100,
                                    ' rounded to one decimal by Com07_RoundDecimal. The example
                                    ' above gives 1,500 / 6,000 x 100 = 25.0.
                                    .Cells(Row_Vals, enmCol.Ritu).Value = _
                                        Com07_RoundDecimal(((CDec(dr(iRow)("URI_ZEIOFF")) - _
                                                            (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF"))) _
                                                             ) / CDec(dr(iRow)("URI_ZEIOFF"))) * 100, 1, Com07_RoundKbn.UpDown, False)
                                End If

                                '改ページ合計項目を加算
                                BreakGroupTotal.Fr_Sur += CDec(dr(iRow)("FR_SUR"))
                                ' The same row values are added both to the group sums and to the
                                ' report-wide sums.
                                BreakGroupTotal.Fr_Jur += CDec(dr(iRow)("FR_JUR"))
                                BreakGroupTotal.Fr_Zeioff += CDec(dr(iRow)("FR_ZEIOFF"))
                                BreakGroupTotal.To_Sur += CDec(dr(iRow)("TO_SUR"))
                                BreakGroupTotal.To_Jur += CDec(dr(iRow)("TO_JUR"))
                                BreakGroupTotal.To_Zeioff += CDec(dr(iRow)("TO_ZEIOFF"))
                                BreakGroupTotal.Ur_Sur += CDec(dr(iRow)("URI_SUR"))
                                BreakGroupTotal.Ur_Jur += CDec(dr(iRow)("URI_JUR"))
                                BreakGroupTotal.Ur_Zeioff += CDec(dr(iRow)("URI_ZEIOFF"))
                                BreakGroupTotal.Si_Sur += CDec(dr(iRow)("SIR_SUR"))
                                BreakGroupTotal.Si_Jur += CDec(dr(iRow)("SIR_JUR"))
                                BreakGroupTotal.Si_Zeioff += CDec(dr(iRow)("SIR_ZEIOFF"))
                                BreakGroupTotal.Ot_Sur += CDec(dr(iRow)("NSK_SUR"))
                                BreakGroupTotal.Ot_Jur += CDec(dr(iRow)("NSK_JUR"))
                                BreakGroupTotal.Ot_Zeioff += CDec(dr(iRow)("NSK_ZEIOFF"))
                                BreakGroupTotal.Genka += (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF")))
                                BreakGroupTotal.Soneki += (CDec(dr(iRow)("URI_ZEIOFF")) - (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF"))))

                                '総合計項目を加算
                                SontyoTotal.Fr_Sur += CDec(dr(iRow)("FR_SUR"))
                                SontyoTotal.Fr_Jur += CDec(dr(iRow)("FR_JUR"))
                                SontyoTotal.Fr_Zeioff += CDec(dr(iRow)("FR_ZEIOFF"))
                                SontyoTotal.To_Sur += CDec(dr(iRow)("TO_SUR"))
                                SontyoTotal.To_Jur += CDec(dr(iRow)("TO_JUR"))
                                SontyoTotal.To_Zeioff += CDec(dr(iRow)("TO_ZEIOFF"))
                                SontyoTotal.Ur_Sur += CDec(dr(iRow)("URI_SUR"))
                                SontyoTotal.Ur_Jur += CDec(dr(iRow)("URI_JUR"))
                                SontyoTotal.Ur_Zeioff += CDec(dr(iRow)("URI_ZEIOFF"))
                                SontyoTotal.Si_Sur += CDec(dr(iRow)("SIR_SUR"))
                                SontyoTotal.Si_Jur += CDec(dr(iRow)("SIR_JUR"))
                                SontyoTotal.Si_Zeioff += CDec(dr(iRow)("SIR_ZEIOFF"))
                                SontyoTotal.Ot_Sur += CDec(dr(iRow)("NSK_SUR"))
                                SontyoTotal.Ot_Jur += CDec(dr(iRow)("NSK_JUR"))
                                SontyoTotal.Ot_Zeioff += CDec(dr(iRow)("NSK_ZEIOFF"))
                                SontyoTotal.Genka += (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF")))
                                SontyoTotal.Soneki += (CDec(dr(iRow)("URI_ZEIOFF")) - (CDec(dr(iRow)("FR_ZEIOFF")) + CDec(dr(iRow)("SIR_ZEIOFF")) - CDec(dr(iRow)("TO_ZEIOFF"))))
                            Next

                            ' A subtotal row is added only when grouping is on. It uses the
                            ' detail-row styles and is labelled with the sheet-name text BreakWk
                            ' followed by 計.
                            If m_Joken.KaiPage_Hinbnr <> 0 Then
                                '集計行追加
                                .AddRows(.RowCount, 1)
                                'グループの小計
                                Row_Vals = .RowCount - 1
                                .Cells(Row_Vals, enmCol.HinCD, Row_Vals, enmCol.TanaHou).StyleName = C_STYLENAME_TEXT

                                .Cells(Row_Vals, enmCol.Fr_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.To_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ur_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Si_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ot_Sur).StyleName = C_STYLENAME_SUR

                                .Cells(Row_Vals, enmCol.Fr_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.To_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ur_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Si_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ot_Jur).StyleName = C_STYLENAME_JUR

                                .Cells(Row_Vals, enmCol.Fr_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.To_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ur_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Si_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ot_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Genka).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Soneki).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ritu).StyleName = C_STYLENAME_RITU

                                .Cells(Row_Vals, enmCol.HinRm).Text = BreakWk & " 計"
                                .Cells(Row_Vals, enmCol.Fr_Sur).Value = BreakGroupTotal.Fr_Sur
                                .Cells(Row_Vals, enmCol.Fr_Jur).Value = BreakGroupTotal.Fr_Jur
                                .Cells(Row_Vals, enmCol.Fr_Kin).Value = BreakGroupTotal.Fr_Zeioff
                                .Cells(Row_Vals, enmCol.Ur_Sur).Value = BreakGroupTotal.Ur_Sur
                                .Cells(Row_Vals, enmCol.Ur_Jur).Value = BreakGroupTotal.Ur_Jur
                                .Cells(Row_Vals, enmCol.Ur_Kin).Value = BreakGroupTotal.Ur_Zeioff
                                .Cells(Row_Vals, enmCol.Si_Sur).Value = BreakGroupTotal.Si_Sur
                                .Cells(Row_Vals, enmCol.Si_Jur).Value = BreakGroupTotal.Si_Jur
                                .Cells(Row_Vals, enmCol.Si_Kin).Value = BreakGroupTotal.Si_Zeioff
                                .Cells(Row_Vals, enmCol.Ot_Sur).Value = BreakGroupTotal.Ot_Sur
                                .Cells(Row_Vals, enmCol.Ot_Jur).Value = BreakGroupTotal.Ot_Jur
                                .Cells(Row_Vals, enmCol.Ot_Kin).Value = BreakGroupTotal.Ot_Zeioff
                                .Cells(Row_Vals, enmCol.To_Sur).Value = BreakGroupTotal.To_Sur
                                .Cells(Row_Vals, enmCol.To_Jur).Value = BreakGroupTotal.To_Jur
                                .Cells(Row_Vals, enmCol.To_Kin).Value = BreakGroupTotal.To_Zeioff
                                .Cells(Row_Vals, enmCol.Genka).Value = BreakGroupTotal.Genka
                                .Cells(Row_Vals, enmCol.Soneki).Value = BreakGroupTotal.Soneki

                                '利益率
                                If BreakGroupTotal.Ur_Zeioff <> 0 Then
                                    ' The group rate comes from the summed profit and sales, not
                                    ' from averaging the row rates; zero summed sales gives 0.
                                    .Cells(Row_Vals, enmCol.Ritu).Value = Com07_RoundDecimal((BreakGroupTotal.Soneki / BreakGroupTotal.Ur_Zeioff) * 100, 1, Com07_RoundKbn.UpDown, False)
                                Else
                                    .Cells(Row_Vals, enmCol.Ritu).Value = 0
                                End If

                                '改ページ合計項目を初期化
                                BreakGroupTotal.Initialize()
                                ' Freezes the last jj rows so the totals stay in view while
                                ' scrolling and colours them with the total colours. jj then grows
                                ' by one in case a grand total follows on this sheet.
                                .FrozenTrailingRowCount = jj
                                .Cells(.RowCount - jj, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                                .Cells(.RowCount - jj, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                                jj = jj + 1

                            End If
                            ' The grand total goes on the sheet of the last group with rows. By then
                            ' SontyoTotal has added the rows of every sheet before it.
                            If iPrt = LastPrt Then
                                '集計行追加
                                .AddRows(.RowCount, 1)
                                ' With grouping, jj is now 2, so the freeze and colours below
                                ' cover both the subtotal and this grand total row. Without
                                ' grouping, jj is 1 and only this row is covered.
                                Row_Vals = .RowCount - 1
                                .Cells(Row_Vals, enmCol.HinCD, Row_Vals, enmCol.TanaHou).StyleName = C_STYLENAME_TEXT

                                .Cells(Row_Vals, enmCol.Fr_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.To_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ur_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Si_Sur).StyleName = C_STYLENAME_SUR
                                .Cells(Row_Vals, enmCol.Ot_Sur).StyleName = C_STYLENAME_SUR

                                .Cells(Row_Vals, enmCol.Fr_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.To_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ur_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Si_Jur).StyleName = C_STYLENAME_JUR
                                .Cells(Row_Vals, enmCol.Ot_Jur).StyleName = C_STYLENAME_JUR

                                .Cells(Row_Vals, enmCol.Fr_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.To_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ur_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Si_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ot_Kin).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Genka).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Soneki).StyleName = C_STYLENAME_INTEGER
                                .Cells(Row_Vals, enmCol.Ritu).StyleName = C_STYLENAME_RITU

                                .Cells(Row_Vals, enmCol.HinRm).Text = gstrKaiRyk & " 計"
                                .Cells(Row_Vals, enmCol.Fr_Sur).Value = SontyoTotal.Fr_Sur
                                .Cells(Row_Vals, enmCol.Fr_Jur).Value = SontyoTotal.Fr_Jur
                                .Cells(Row_Vals, enmCol.Fr_Kin).Value = SontyoTotal.Fr_Zeioff
                                .Cells(Row_Vals, enmCol.Ur_Sur).Value = SontyoTotal.Ur_Sur
                                .Cells(Row_Vals, enmCol.Ur_Jur).Value = SontyoTotal.Ur_Jur
                                .Cells(Row_Vals, enmCol.Ur_Kin).Value = SontyoTotal.Ur_Zeioff
                                .Cells(Row_Vals, enmCol.Si_Sur).Value = SontyoTotal.Si_Sur
                                .Cells(Row_Vals, enmCol.Si_Jur).Value = SontyoTotal.Si_Jur
                                .Cells(Row_Vals, enmCol.Si_Kin).Value = SontyoTotal.Si_Zeioff
                                .Cells(Row_Vals, enmCol.Ot_Sur).Value = SontyoTotal.Ot_Sur
                                .Cells(Row_Vals, enmCol.Ot_Jur).Value = SontyoTotal.Ot_Jur
                                .Cells(Row_Vals, enmCol.Ot_Kin).Value = SontyoTotal.Ot_Zeioff
                                .Cells(Row_Vals, enmCol.To_Sur).Value = SontyoTotal.To_Sur
                                .Cells(Row_Vals, enmCol.To_Jur).Value = SontyoTotal.To_Jur
                                .Cells(Row_Vals, enmCol.To_Kin).Value = SontyoTotal.To_Zeioff
                                .Cells(Row_Vals, enmCol.Genka).Value = SontyoTotal.Genka
                                .Cells(Row_Vals, enmCol.Soneki).Value = SontyoTotal.Soneki

                                '利益率
                                If SontyoTotal.Ur_Zeioff <> 0 Then
                                    .Cells(Row_Vals, enmCol.Ritu).Value = Com07_RoundDecimal((SontyoTotal.Soneki / SontyoTotal.Ur_Zeioff) * 100, 1, Com07_RoundKbn.UpDown, False)
                                Else
                                    .Cells(Row_Vals, enmCol.Ritu).Value = 0
                                End If

                                '総合計項目を初期化
                                SontyoTotal.Initialize()
                                .FrozenTrailingRowCount = jj
                                .Cells(.RowCount - jj, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                                .Cells(.RowCount - jj, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

                            End If
                            ' Restarts the total-row count for the next sheet.
                            jj = 1
                        End With

                        'プログレスバーカウントアップ
                        m_frmSyori.CountUp(2)
                        ' DoEvents lets the progress form handle Cancel. Cancelling stops before
                        ' the next group and returns the default -255.
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            Msg = "処理を中止しました。"
                            GoTo EndProc
                        End If

                    End If

                    ' Quantity columns on sheet rCount are shown only when Hyojo_Sur is set,
                    ' weight columns only when Hyojo_Jur is set. This runs for every group,
                    ' including one without rows; rCount then still points to the last sheet made,
                    ' or to the template when none was made yet.
                    If m_Joken.Hyojo_Sur = True Then
                        spdMain.Sheets(rCount).Columns(enmCol.Fr_Sur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Si_Sur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Ur_Sur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Ot_Sur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.To_Sur).Visible = True
                    Else
                        spdMain.Sheets(rCount).Columns(enmCol.Fr_Sur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Si_Sur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Ur_Sur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Ot_Sur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.To_Sur).Visible = False
                    End If
                    If m_Joken.Hyojo_Jur = True Then
                        spdMain.Sheets(rCount).Columns(enmCol.Fr_Jur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Si_Jur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Ur_Jur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.Ot_Jur).Visible = True
                        spdMain.Sheets(rCount).Columns(enmCol.To_Jur).Visible = True
                    Else
                        spdMain.Sheets(rCount).Columns(enmCol.Fr_Jur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Si_Jur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Ur_Jur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.Ot_Jur).Visible = False
                        spdMain.Sheets(rCount).Columns(enmCol.To_Jur).Visible = False
                    End If
                Next

            End With

            retCode = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

        Return retCode

    End Function
    '------------------------------------------------------------------------------
    '   モードに応じた表示
    '
    '   引数　:   
    '   戻り値:   
    '-----------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim Msg As String = ""          'メッセージ

        Try

            ' F5 to F9 are disabled in every mode, and only Hyoji enables F10 and F11. An unknown
            ' mode shows a message but is still stored in m_mode.
            Select Case PI_Mode

                '初期化エラー時
                Case MyMode.InitErr
                    '*** 画面制御（使用不能） **
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '*** 画面制御（使用不能） *
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ' Focus goes to the start date so conditions can be typed at once.
                    Me.ActiveControl = txtKijunYmdFr

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    ' Makes the grid visible and gives it focus for browsing the result sheets.
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    Msg = "入力パラメータが不正です。" & vbNewLine & _
                        "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            'モード退避
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    '------------------------------------------------------------------------------
    '   F5保存（ダミー）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF5Syori()

    End Sub
    '------------------------------------------------------------------------------
    '   F6（ダミー）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF6Syori()

    End Sub
    '------------------------------------------------------------------------------
    '   F8（ダミー）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub
    '------------------------------------------------------------------------------
    '   F9（ダミー）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF9Syori()

    End Sub
    '------------------------------------------------------------------------------
    '   F10（印刷）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        Dim Msg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim ZenkaiPrinterName As String = ""
            Dim SelPrinter As Boolean = False
            Dim use_prn As String = ""
            ' Reads the printer used last time from the INI. When Com02_CheckWanPrinter returns an
            ' empty string, the name it left in use_prn is used instead. With preview off and no
            ' printer found, printing stops with a message.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", ZenkaiPrinterName)
            Dim OstPrinter As String = ""
            OstPrinter = Com02_CheckWanPrinter(ZenkaiPrinterName, use_prn, SelPrinter)
            If OstPrinter = "" Then
                OstPrinter = use_prn
                If chkPreview.Checked = False And OstPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "商品損益一覧表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' Sets the chosen printer as the default before the report is produced.
            FK01.FK01_SetDefaultPrinter(OstPrinter)

            '印刷処理
            If PrintCommon(False, Msg) < 0 Then Exit Sub
            '操作ログ出力
            FK01.FK01_WriteOpeLog("印刷", _
                "期間: " & txtKijunYmdFr.Text _
                & ", 商品コード: " & txtHinCdFr.Text _
                 & " ～ " & txtHinCdTo.Text)


            'プレビュー画面を表示
            Dim frmP As New FRM_COM01_Preview("商品損益一覧表", gstrMyTmpDirNm & "\商品損益一覧表", OstPrinter)
            Try
                ' The report built by PrintData is fetched from XlsxReport1 by its title, then
                ' either previewed modally or printed directly. The inner Finally disposes the
                ' preview form either way.
                frmP.SetDocument(XlsxReport1.GetDocument("商品損益一覧表"))
                If chkPreview.Checked Then
                    frmP.ShowDialog(Me)
                Else
                    frmP.PrintDirect()
                End If
            Finally
                frmP.Dispose()
            End Try
            frmP = Nothing

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            Try
                ' PrintCommon closes its progress form only on success. On failure the form is
                ' still open and is closed here.
                If m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '------------------------------------------------------------------------------
    '   F11（Excel）
    '   引数　:   なし  
    '   戻り値:   なし
    '-----------------------------------------------------
    Protected Overrides Sub SubF11Syori()

        Dim Msg As String = ""
        Dim sb_Joken As New StringBuilder

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '出力条件のセット
            With m_Joken
                ' Condition text for the Excel output, one line per condition. The period is
                ' always included; the product range appears only when an end code is set, and
                ' classification lines only when any value is filled. All values come from
                ' m_Joken, that is, from the last search.
                sb_Joken.Length = 0
                sb_Joken.AppendLine("期間：" & Com06_DayFmt(.KijunYmdFr) & "～" & Com06_DayFmt(.KijunYmdTo))
                If .HinCdTo <> "" Then
                    sb_Joken.AppendLine("商品コード：" & .HinCdFr & "～" & .HinCdTo)
                End If
                If .HinKbn1 <> "" Or .HinKbn2 <> "" Or .HinKbn3 <> "" Or .HinKbn4 <> "" Or .HinKbn5 <> "" Then
                    sb_Joken.AppendLine(gstrHIN_KBN1 & ":" & .HinKbn1 & " " & gstrHIN_KBN2 & ":" & .HinKbn2 & " " & _
                                        gstrHIN_KBN3 & ":" & .HinKbn3 & " " & gstrHIN_KBN4 & ":" & .HinKbn4 & " " & gstrHIN_KBN5 & ":" & .HinKbn5)
                End If
                If .HinBnrCd1 <> "" Or .HinBnrCd2 <> "" Or .HinBnrCd3 <> "" Or .HinBnrCd4 <> "" Or .HinBnrCd5 <> "" Or .HinBnrCd6 <> "" Then
                    sb_Joken.AppendLine(gstrHIN_BNR1 & ":" & .HinBnrCd1 & " " & gstrHIN_BNR2 & ":" & .HinBnrCd2 & " " & _
                                        gstrHIN_BNR3 & ":" & .HinBnrCd3 & gstrHIN_BNR4 & ":" & .HinBnrCd4 & gstrHIN_BNR5 & ":" & .HinBnrCd5 & gstrHIN_BNR6 & ":" & .HinBnrCd6)
                End If
            End With

            'スプレッドをエクセル出力
            '印刷サイズ設定
            SetExceDirectOut(Me, C_XLS_SHEET_NM_HIN, spdMain, sb_Joken, Msg)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '------------------------------------------------------------------------------
    '   印刷/Excel共通処理
    ' 　引　　数：ExcelかVBReportビュアーかの指定(Excelの場合Ture) , 出力文字列
    '   戻り値　：0=正常，0以外＝エラー発生
    '-----------------------------------------------------------------------------

    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        ' Starts at -255 and becomes 0 only after PrintData succeeds. An exception is returned in
        ' PO_ErrMsg rather than shown here; PrintData shows its own failures and leaves PO_ErrMsg
        ' empty.
        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & C_XLS_FMT_FILENM, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & C_XLS_FMT_FILENM & ")"
                GoTo EndProc
            End If

            'チェック用バーセット
            m_frmSyori = New FRM_COM09_001(CType(Me, Form), True, New String() {"データ出力中"})
            ' The progress form is kept in m_frmSyori so PrintData can advance it. It is closed
            ' here on success, and otherwise by the caller's Finally.
            m_frmSyori.SetBarValue(1, 0, 0)

            '印刷位置の退避
            m_outPageCount = 0

            '条件部出力用文字列の設定
            With m_Joken
                ' Single-line condition text for the report header, written on every page by
                ' PrintData and KaiPage. The period is left out here because it has its own header
                ' cell.
                m_prtJoken.Length = 0
                If .HinCdTo <> "" Then
                    m_prtJoken.Append("商品コード：" & .HinCdFr & "～" & .HinCdTo & " ")
                End If
                If .HinKbn1 <> "" Or .HinKbn2 <> "" Or _
                    .HinKbn3 <> "" Or .HinKbn4 <> "" Or .HinKbn5 <> "" Then
                    m_prtJoken.Append(gstrHIN_KBN1 & ":" & .HinKbn1 & " " & gstrHIN_KBN2 & ":" & .HinKbn2 & " " & _
                                      gstrHIN_KBN3 & ":" & .HinKbn3 & " " & gstrHIN_KBN4 & ":" & .HinKbn4 & " " & gstrHIN_KBN5 & ":" & .HinKbn5 & " ")
                End If
                If .HinBnrCd1 <> "" Or .HinBnrCd2 <> "" Or .HinBnrCd3 <> "" Or .HinBnrCd4 <> "" Or .HinBnrCd5 <> "" Or .HinBnrCd6 <> "" Then
                    m_prtJoken.Append(gstrHIN_BNR1 & ":" & .HinBnrCd1 & " " & gstrHIN_BNR2 & ":" & .HinBnrCd2 & " " & _
                                      gstrHIN_BNR3 & ":" & .HinBnrCd3 & gstrHIN_BNR4 & ":" & .HinBnrCd4 & gstrHIN_BNR5 & ":" & .HinBnrCd5 & gstrHIN_BNR6 & ":" & .HinBnrCd6 & " ")
                End If
            End With

            'ＶＢ６定義
            m_Design_StartRow = 9
            m_Design_Rows = 3
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_Cols = C_DSN_COLS
            m_Design_SheetNm = C_XLS_SHEET_NM_HIN

            'データ出力
            If PrintData(PI_ForExcel:=PI_ForExcel) < 0 Then
                GoTo EndProc
            End If

            'タスクバーに最前面表示
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            'VBReport印刷の場合
            PrintCommon = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        End Try
EndProc:

        Return PrintCommon

    End Function

    '------------------------------------------------------------------------------
    '   印刷処理
    '
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim Msg As String = ""          'メッセージ
        Dim cRow As Integer             '現在行
        Dim retCode As Integer = -255   'リターンコード
        Dim BreakWk As String = ""      '改ページセット
        Dim iEnd As Integer             'グループ終了位置
        Dim dr() As DataRow = {}            '取得データ
        Dim GrpTotal As New typTotal          '改ページ時の合計，その他データ置き換え
        Dim SontyoTotal As New typTotal              '損長計最終行出力データ置き換え
        Dim GrouTotal As Boolean = False
        ' Names of the template's numeric fields. Each record and total row gets the 13-point font
        ' set below, right-aligned, in all of them.
        Dim TotalStr() As String = _
        {"**繰越数量",
                "**繰越重量",
                "**繰越金額",
                "**売上数量",
                "**売上重量",
                "**売上金額",
                "**仕入数量",
                "**仕入重量",
                "**仕入金額",
                "**その他数量",
                "**その他重量",
                "**その他金額",
                "**残高数量",
                "**残高重量",
                "**残高金額",
                "**売上原価",
                "**損益",
                "**利益率"}

        Try

            With XlsxReport1

                'チェック用バーセット
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                'レポート・ファイルの指定
                .FileName = gstrXlsDirNm & C_XLS_FMT_FILENM

                'レポートの開始
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "商品損益一覧表")
                ' The report is started on the template file in VBReport speed mode, and the
                ' template sheet is opened as page 1. Page.Repeat(1, m_Design_PageRow) is applied
                ' here for the first page and by KaiPage for every later page.
                .Report.File()

                'ページ開始
                .Page.Start(m_Design_SheetNm, "1")

                'ページのテンプレート繰り返し
                .Page.Repeat(1, m_Design_PageRow)

                '印刷ページ数変数の初期化
                m_xlsOutRowCount = 0             'ページ当たりの出力行数に初期化
                ' A row offset of 0 and a page count of 0 mean that no header has been written
                ' yet.
                m_outPageCount = 0

                If m_dsGroup Is Nothing Then
                    ' One pass without grouping, otherwise one pass per group row.
                    iEnd = 0
                Else
                    iEnd = m_dsGroup.Tables(0).Rows.Count - 1
                End If

                For ii As Integer = 0 To iEnd

                    '集計テーブル内を検索
                    If GetZaikoGroup(ii, dr) < 0 Then GoTo EndProc
                    '合計部分を表示
                    If ii <> 0 Then GrouTotal = True
                    ' From the second group on, GrouTotal is True, so KaiPage starts a new page
                    ' before that group's first record. The flag is cleared after that record, so
                    ' later records break only when the page is full. A group without rows leaves
                    ' the flag set for the next group that has rows.
                    If dr.Length <> 0 Then
                        '存在する場合
                        '詳細と合計
                        '２行目以降の時，改ページチェック 有り

                        If m_dsGroup Is Nothing Then
                            BreakWk = ""
                        Else
                            '改ページある場合
                            BreakWk = ""
                            ' Same group label as the grid's sheet name: trimmed values of columns
                            ' 2, 4, 6 and so on, joined with underscores.
                            For ix As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                                If ix > 1 And ix Mod 2 = 0 Then
                                    If BreakWk = "" Then
                                        BreakWk = BreakWk & CStr(m_dsGroup.Tables(0).Rows(ii)(ix)).Trim
                                    Else
                                        BreakWk = BreakWk & "_" & CStr(m_dsGroup.Tables(0).Rows(ii)(ix)).Trim
                                    End If

                                End If
                            Next
                        End If

                        ' Header cells of the first page are written once here; KaiPage writes
                        ' them for every later page.
                        If m_outPageCount = 0 Then
                            'VBレポートのヘッダー部に印刷条件を設定
                            m_outPageCount = 1
                            ' Header cells are addressed by template field name with a row offset
                            ' of 0, so they stay at fixed places on each page.
                            .Cell("**処理会社", 0, 0).Value = "会社：" & gstrKaiRyk
                            .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                            .Cell("**作成日", 0, 0).Value = _
                                Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"
                            .Cell("**基準日", 0, 0).Value = "期間:" & Com06_DayFmt(m_Joken.KijunYmdFr) & "～" & Com06_DayFmt(m_Joken.KijunYmdTo)
                            If m_dsGroup Is Nothing Then
                                '改ページフィールド無し
                                BreakWk = ""
                                ' Without grouping, the group caption is blanked.
                                .Cell("**グループ", 0, 0).Value = ""
                            Else
                                '改ページフィルード設定あり
                                If BreakWk <> "" Then
                                    .Cell("**グループ", 0, 0).Value = "改ページ： " & BreakWk
                                End If
                            End If
                        End If

                        For i As Integer = 0 To dr.Length - 1

                            '改ページの場合
                            KaiPage(BreakWk, GrouTotal)
                            GrouTotal = False

                            '現在行取得
                            cRow = m_xlsOutRowCount

                            ' Quantity and weight formats come from FK01 globals; amounts are
                            ' whole numbers with separators, and the rate has one decimal. cRow is
                            ' the row offset handed to every named cell of this block.
                            .Cell("**繰越数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**繰越重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                            .Cell("**繰越金額", 0, cRow).Attr.Format = "#,##0"

                            .Cell("**売上数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**売上重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                            .Cell("**売上金額", 0, cRow).Attr.Format = "#,##0"

                            .Cell("**仕入数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**仕入重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                            .Cell("**仕入金額", 0, cRow).Attr.Format = "#,##0"

                            .Cell("**その他数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**その他重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                            .Cell("**その他金額", 0, cRow).Attr.Format = "#,##0"

                            .Cell("**残高数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**残高重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                            .Cell("**残高金額", 0, cRow).Attr.Format = "#,##0"

                            .Cell("**売上原価", 0, cRow).Attr.Format = "#,##0"
                            .Cell("**損益", 0, cRow).Attr.Format = "#,##0"
                            .Cell("**利益率", 0, cRow).Attr.Format = "#,##0.0"

                            Dim iFront As Integer = 13
                            For icount As Integer = 0 To TotalStr.Length - 1
                                .Cell(TotalStr(icount), 0, cRow).Attr.FontPoint = iFront
                                .Cell(TotalStr(icount), 0, cRow).Attr.FontName = "ＭＳ Ｐゴシック"
                                .Cell(TotalStr(icount), 0, cRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            Next

                            ' Code and short name are trimmed; the valuation method is printed as
                            ' stored, matching the grid.
                            .Cell("**商品コード", 0, cRow).Value = CStr(dr(i)("HIN_CD")).Trim
                            .Cell("**商品略名", 0, cRow).Value = CStr(dr(i)("HIN_RM")).Trim
                            .Cell("**棚卸評価法", 0, cRow).Value = CStr(dr(i)("TANA_HOU"))
                            .Cell("**繰越数量", 0, cRow).Value = CDec(dr(i)("FR_SUR"))
                            .Cell("**繰越重量", 0, cRow).Value = CDec(dr(i)("FR_JUR"))
                            .Cell("**繰越金額", 0, cRow).Value = CDec(dr(i)("FR_ZEIOFF"))


                            .Cell("**売上数量", 0, cRow).Value = CDec(dr(i)("URI_SUR"))
                            .Cell("**売上重量", 0, cRow).Value = CDec(dr(i)("URI_JUR"))
                            .Cell("**売上金額", 0, cRow).Value = CDec(dr(i)("URI_ZEIOFF"))

                            .Cell("**仕入数量", 0, cRow).Value = CDec(dr(i)("SIR_SUR"))
                            .Cell("**仕入重量", 0, cRow).Value = CDec(dr(i)("SIR_JUR"))
                            .Cell("**仕入金額", 0, cRow).Value = CDec(dr(i)("SIR_ZEIOFF"))

                            .Cell("**その他数量", 0, cRow).Value = CDec(dr(i)("NSK_SUR"))
                            .Cell("**その他重量", 0, cRow).Value = CDec(dr(i)("NSK_JUR"))
                            .Cell("**その他金額", 0, cRow).Value = CDec(dr(i)("NSK_ZEIOFF"))

                            .Cell("**残高数量", 0, cRow).Value = CDec(dr(i)("TO_SUR"))
                            .Cell("**残高重量", 0, cRow).Value = CDec(dr(i)("TO_JUR"))
                            .Cell("**残高金額", 0, cRow).Value = CDec(dr(i)("TO_ZEIOFF"))

                            ' Cost, profit and rate use the same formulas as the grid, so printed
                            ' and displayed figures agree for the same data.
                            .Cell("**売上原価", 0, cRow).Value = CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF"))
                            .Cell("**損益", 0, cRow).Value = CDec(dr(i)("URI_ZEIOFF")) - (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF")))
                            '利益率
                            If CDec(dr(i)("URI_ZEIOFF")) = 0 Then
                                .Cell("**利益率", 0, cRow).Value = 0
                            Else
                                .Cell("**利益率", 0, cRow).Value = _
                                    Com07_RoundDecimal(((CDec(dr(i)("URI_ZEIOFF")) - _
                                    (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF"))) _
                                     ) / CDec(dr(i)("URI_ZEIOFF"))) * 100, 1, Com07_RoundKbn.UpDown, False)
                            End If

                            '改ページ合計項目を加算
                            GrpTotal.Fr_Sur += CDec(dr(i)("FR_SUR"))
                            GrpTotal.Fr_Jur += CDec(dr(i)("FR_JUR"))
                            GrpTotal.Fr_Zeioff += CDec(dr(i)("FR_ZEIOFF"))
                            GrpTotal.To_Sur += CDec(dr(i)("TO_SUR"))
                            GrpTotal.To_Jur += CDec(dr(i)("TO_JUR"))
                            GrpTotal.To_Zeioff += CDec(dr(i)("TO_ZEIOFF"))
                            GrpTotal.Ur_Sur += CDec(dr(i)("URI_SUR"))
                            GrpTotal.Ur_Jur += CDec(dr(i)("URI_JUR"))
                            GrpTotal.Ur_Zeioff += CDec(dr(i)("URI_ZEIOFF"))
                            GrpTotal.Si_Sur += CDec(dr(i)("SIR_SUR"))
                            GrpTotal.Si_Jur += CDec(dr(i)("SIR_JUR"))
                            GrpTotal.Si_Zeioff += CDec(dr(i)("SIR_ZEIOFF"))
                            GrpTotal.Ot_Sur += CDec(dr(i)("NSK_SUR"))
                            GrpTotal.Ot_Jur += CDec(dr(i)("NSK_JUR"))
                            GrpTotal.Ot_Zeioff += CDec(dr(i)("NSK_ZEIOFF"))
                            GrpTotal.Genka += (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF")))
                            GrpTotal.Soneki += (CDec(dr(i)("URI_ZEIOFF")) - (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF"))))

                            '総合計項目を加算
                            SontyoTotal.Fr_Sur += CDec(dr(i)("FR_SUR"))
                            SontyoTotal.Fr_Jur += CDec(dr(i)("FR_JUR"))
                            SontyoTotal.Fr_Zeioff += CDec(dr(i)("FR_ZEIOFF"))
                            SontyoTotal.To_Sur += CDec(dr(i)("TO_SUR"))
                            SontyoTotal.To_Jur += CDec(dr(i)("TO_JUR"))
                            SontyoTotal.To_Zeioff += CDec(dr(i)("TO_ZEIOFF"))
                            SontyoTotal.Ur_Sur += CDec(dr(i)("URI_SUR"))
                            SontyoTotal.Ur_Jur += CDec(dr(i)("URI_JUR"))
                            SontyoTotal.Ur_Zeioff += CDec(dr(i)("URI_ZEIOFF"))
                            SontyoTotal.Si_Sur += CDec(dr(i)("SIR_SUR"))
                            SontyoTotal.Si_Jur += CDec(dr(i)("SIR_JUR"))
                            SontyoTotal.Si_Zeioff += CDec(dr(i)("SIR_ZEIOFF"))
                            SontyoTotal.Ot_Sur += CDec(dr(i)("NSK_SUR"))
                            SontyoTotal.Ot_Jur += CDec(dr(i)("NSK_JUR"))
                            SontyoTotal.Ot_Zeioff += CDec(dr(i)("NSK_ZEIOFF"))
                            SontyoTotal.Genka += (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF")))
                            SontyoTotal.Soneki += (CDec(dr(i)("URI_ZEIOFF")) - (CDec(dr(i)("FR_ZEIOFF")) + CDec(dr(i)("SIR_ZEIOFF")) - CDec(dr(i)("TO_ZEIOFF"))))

                            ' Draws the frame around this record's block before the offset moves
                            ' on by m_Design_Rows.
                            If PrintKeisen() < 0 Then GoTo EndProc

                            '印字行数を加算
                            m_xlsOutRowCount += m_Design_Rows

                        Next

                    End If

                    '改ページ指定が有り時の中間出力 
                    If m_Joken.KaiPage_Hinbnr <> 0 AndAlso dr.Length <> 0 Then

                        ' With grouping, each group that had rows is followed by a subtotal, and
                        ' the group sums restart.
                        PrintTotalLine(GrpTotal, BreakWk)
                        GrpTotal.Initialize()

                    End If


                    '総合計
                    If ii = iEnd Then

                        ' The grand total is written once, after the last group, and is labelled
                        ' with the company short name gstrKaiRyk.
                        PrintTotalLine(SontyoTotal, gstrKaiRyk)

                    End If

                    'プログレスバーカウントアップ
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle Cancel between groups. Cancelling
                    ' returns -255 with a message, and the report is ended in Finally.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        Msg = "処理を中止しました。"
                        GoTo EndProc
                    End If

                Next

                'ページエンド
                .Page.End()
                .Report.End()

            End With

            retCode = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            Try
                ' Ending the page and the report again in Finally also covers early exits. Any
                ' error from these calls, including one after a normal end, is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

        PrintData = retCode

    End Function
    '------------------------------------------------------------------------------
    '   改ページ
    '   引数　:   グループ名,改ページ指定
    '   戻り値:   True=改ページ済,False=未
    '-----------------------------------------------------
    Private Function KaiPage(ByVal PI_GroupNm As String, _
                             ByVal PI_KaiPageFl As Boolean) _
                             As Boolean

        ' Returns True only when a new page was started.
        KaiPage = False

        '印字行数を加算/合計出力+基本出力が１ページを超える場合ヘッダーを印字
        Dim iRowIns As Integer = m_xlsOutRowCount + m_Design_StartRow

        ' iRowIns is the template row where the next 3-row block would start. A new page begins
        ' when forced, or when the block would pass row m_Design_PageRow. Offset 45 gives rows 54
        ' to 56 and stays on the page; offset 48 gives 57 and breaks.
        With XlsxReport1

            '改ページチェック
            If PI_KaiPageFl Or iRowIns >= m_Design_PageRow _
            Or iRowIns + (m_Design_Rows - 1) > m_Design_PageRow Then

                '次ぺージへ移動
                .Page.Next(True)
                '改ページした時、ページのテンプレートセット
                .Page.Repeat(1, m_Design_PageRow)
                ' A new page gets the same header cells as the first page, and gets the group
                ' caption only when a group name is given.
                .Cell("**処理会社", 0, 0).Value = "会社：" & gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                .Cell("**作成日", 0, 0).Value = _
                    Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**基準日", 0, 0).Value = "期間:" & Com06_DayFmt(m_Joken.KijunYmdFr) & "～" & Com06_DayFmt(m_Joken.KijunYmdTo)
                If PI_GroupNm <> "" Then
                    .Cell("**グループ", 0, 0).Value = "改ページ： " & PI_GroupNm
                End If
                '加算数クリア
                m_xlsOutRowCount = 0
                ' The offset goes back to the top of the new page, and the page counter grows.
                m_outPageCount += 1
                KaiPage = True

            End If
        End With

    End Function

    '------------------------------------------------------------------------------
    '   小計または合計出力
    '   引数　:   合計データ,グループ名
    '   戻り値:   0=保存終了，0以外＝エラー発生
    '-----------------------------------------------------
    Private Function PrintTotalLine(ByVal PI_typTotal As typTotal, _
                               ByVal PI_GroupNm As String) _
                               As Integer

        Dim Msg As String = ""          'メッセージ

        Dim cRow As Integer             '現在行

        ' Returns -255 unless the row is written. Both callers ignore the result; failures are
        ' shown as messages.
        PrintTotalLine = -255

        Dim TotalStr() As String = _
        {"**繰越数量",
                "**繰越重量",
                "**繰越金額",
                "**売上数量",
                "**売上重量",
                "**売上金額",
                "**仕入数量",
                "**仕入重量",
                "**仕入金額",
                "**その他数量",
                "**その他重量",
                "**その他金額",
                "**残高数量",
                "**残高重量",
                "**残高金額",
                "**売上原価",
                "**損益",
                "**利益率"}

        Try
            ' Strips a 改ページ： prefix from the label before it is used as the caption.
            PI_GroupNm = PI_GroupNm.Replace("改ページ：", "")
            Dim wrCount As Integer               '印字開始行指定

            With XlsxReport1

                ' Breaks the page only when the total block would not fit; a total is never forced
                ' onto a new page.
                Call KaiPage(PI_GroupNm, False)
                '現在行取得
                cRow = m_xlsOutRowCount

                .Cell("**繰越数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**繰越重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                .Cell("**繰越金額", 0, cRow).Attr.Format = "#,##0"


                .Cell("**売上数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**売上重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                .Cell("**売上金額", 0, cRow).Attr.Format = "#,##0"

                .Cell("**仕入数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**仕入重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                .Cell("**仕入金額", 0, cRow).Attr.Format = "#,##0"

                .Cell("**その他数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**その他重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                .Cell("**その他金額", 0, cRow).Attr.Format = "#,##0"

                .Cell("**残高数量", 0, cRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**残高重量", 0, cRow).Attr.Format = FK01.gstrFmtJurSyosuDisp
                .Cell("**残高金額", 0, cRow).Attr.Format = "#,##0"


                .Cell("**売上原価", 0, cRow).Attr.Format = "#,##0"
                .Cell("**損益", 0, cRow).Attr.Format = "#,##0"
                .Cell("**利益率", 0, cRow).Attr.Format = "#,##0.0"

                Dim iFront As Integer = 13
                For icount As Integer = 0 To TotalStr.Length - 1
                    .Cell(TotalStr(icount), 0, cRow).Attr.FontPoint = iFront
                    .Cell(TotalStr(icount), 0, cRow).Attr.FontName = "ＭＳ Ｐゴシック"
                    .Cell(TotalStr(icount), 0, cRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                Next

                ' The caption is the group label or company name followed by 計. The other cells
                ' mirror a detail row, filled with the summed values.
                .Cell("**商品略名", 0, cRow).Value = PI_GroupNm & "計"
                .Cell("**繰越数量", 0, cRow).Value = PI_typTotal.Fr_Sur
                .Cell("**繰越重量", 0, cRow).Value = PI_typTotal.Fr_Jur
                .Cell("**繰越金額", 0, cRow).Value = PI_typTotal.Fr_Zeioff

                .Cell("**売上数量", 0, cRow).Value = PI_typTotal.Ur_Sur
                .Cell("**売上重量", 0, cRow).Value = PI_typTotal.Ur_Jur
                .Cell("**売上金額", 0, cRow).Value = PI_typTotal.Ur_Zeioff

                .Cell("**仕入数量", 0, cRow).Value = PI_typTotal.Si_Sur
                .Cell("**仕入重量", 0, cRow).Value = PI_typTotal.Si_Jur
                .Cell("**仕入金額", 0, cRow).Value = PI_typTotal.Si_Zeioff

                .Cell("**その他数量", 0, cRow).Value = PI_typTotal.Ot_Sur
                .Cell("**その他重量", 0, cRow).Value = PI_typTotal.Ot_Jur
                .Cell("**その他金額", 0, cRow).Value = PI_typTotal.Ot_Zeioff

                .Cell("**残高数量", 0, cRow).Value = PI_typTotal.To_Sur
                .Cell("**残高重量", 0, cRow).Value = PI_typTotal.To_Jur
                .Cell("**残高金額", 0, cRow).Value = PI_typTotal.To_Zeioff


                .Cell("**売上原価", 0, cRow).Value = PI_typTotal.Genka
                .Cell("**損益", 0, cRow).Value = PI_typTotal.Soneki
                ' The rate comes from the summed profit and sales; zero sales gives 0.
                If PI_typTotal.Ur_Zeioff <> 0 Then

                    .Cell("**利益率", 0, cRow).Value = Com07_RoundDecimal((PI_typTotal.Soneki / PI_typTotal.Ur_Zeioff) * 100, 1, Com07_RoundKbn.UpDown, False)
                Else
                    .Cell("**利益率", 0, cRow).Value = 0
                End If
                ' Template row of this block, used to make all of its cells bold so totals stand
                ' apart from detail rows.
                wrCount = m_Design_StartRow + m_xlsOutRowCount

                .Pos(1, wrCount, m_Design_Cols + 1, wrCount + m_Design_Rows - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                If PrintKeisen() < 0 Then GoTo EndProc

                ' A total block takes the same 3 rows as a detail record.
                m_xlsOutRowCount += m_Design_Rows

            End With

            PrintTotalLine = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

EndProc:

    End Function
    '------------------------------------------------------------------------------
    '   明細1行の罫線設定
    '   引数　:    
    '   戻り値:   0=OK，0以外=エラー
    '-----------------------------------------------------
    Private Function PrintKeisen() As Integer

        Dim Msg As String = ""            'メッセージ

        ' Draws thin black borders around the current block: right borders across the range, a top
        ' line on its first row, a bottom line on its last row, and left and right edges of the
        ' outer columns. With offset 0, the block spans template rows 9 to 11 and columns 1 to 12.
        PrintKeisen = -255

        Try

            With XlsxReport1
                'B列から最終列に罫線
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount, m_Design_Cols + 1, _
                     m_Design_StartRow + m_xlsOutRowCount + m_Design_Rows - 1).Attr.LineRight _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount, m_Design_Cols + 1, _
                     m_Design_StartRow + m_xlsOutRowCount).Attr.LineTop _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount + m_Design_Rows - 1, m_Design_Cols + 1, _
                     m_Design_StartRow + m_xlsOutRowCount + m_Design_Rows - 1).Attr.LineBottom _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount, 1, _
                     m_Design_StartRow + m_xlsOutRowCount + m_Design_Rows - 1).Attr.LineLeft _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(m_Design_Cols + 1, m_Design_StartRow + m_xlsOutRowCount, m_Design_Cols + 1, _
                     m_Design_StartRow + m_xlsOutRowCount + m_Design_Rows - 1).Attr.LineRight _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            PrintKeisen = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


    '------------------------------------------------------------------------------
    '   VBﾚﾎﾟｰﾄｴﾗｰ処理
    '   引数　:    e -  VBｱﾛｹｰｼｮﾝｸﾗｽよりのエラー情報を格納
    '-----------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by XlsxReport1 are handed to Com02_JudgeVBReportError.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '******************************************************************************
    '*　INIファイル読込
    '*　 機能：INIファイルより情報を取得する
    '*　
    '*　引数：なし 
    '*　
    '******************************************************************************
    Private Function ReadIni() As Integer

        Dim Msg As String = ""          'メッセージ
        Dim iniGet As String = ""       'イニファイル取得文字列

        'エラー判定
        Dim ERRSW As Integer = -255

        Try
            'データ取得--------------------------------------------------------
            '★改ページ品名分類
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", iniGet) = 0 Then

                ' Only 1 to 6 are kept as the grouping level, and any other number means no
                ' grouping. A non-numeric value makes CInt throw; the message is shown and the
                ' keys after this one are not read.
                Select Case CInt(iniGet)
                    Case 1
                        m_Joken.KaiPage_Hinbnr = 1
                    Case 2
                        m_Joken.KaiPage_Hinbnr = 2
                    Case 3
                        m_Joken.KaiPage_Hinbnr = 3
                    Case 4
                        m_Joken.KaiPage_Hinbnr = 4
                    Case 5
                        m_Joken.KaiPage_Hinbnr = 5
                    Case 6
                        m_Joken.KaiPage_Hinbnr = 6
                    Case Else
                        m_Joken.KaiPage_Hinbnr = 0
                End Select

            Else
                ' A missing key means no grouping.
                m_Joken.KaiPage_Hinbnr = 0
            End If


            ' Jogai_AllZero, Hyojo_Sur and Hyojo_Jur become True only for the value 1; other
            ' numbers or a missing key give False.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_AllZero", iniGet) = 0 Then

                If CInt(iniGet) = 1 Then
                    m_Joken.Jogai_AllZero = True
                Else
                    m_Joken.Jogai_AllZero = False
                End If

            Else
                m_Joken.Jogai_AllZero = False

            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Sur", iniGet) = 0 Then

                If CInt(iniGet) = 1 Then
                    m_Joken.Hyojo_Sur = True
                Else
                    m_Joken.Hyojo_Sur = False
                End If

            Else
                m_Joken.Hyojo_Sur = False

            End If


            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Jur", iniGet) = 0 Then

                If CInt(iniGet) = 1 Then
                    m_Joken.Hyojo_Jur = True
                Else
                    m_Joken.Hyojo_Jur = False
                End If

            Else
                m_Joken.Hyojo_Jur = False

            End If


            ' The constructor does not check this result.
            ERRSW = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        '関数値に結果代入
        ReadIni = ERRSW

    End Function
    '******************************************************************************
    '*　INIファイル書込み
    '*　 機能：INIファイルへ情報を書き込み()
    '*　
    '*　引数：なし 
    '*　
    '******************************************************************************
    Private Function WriteIni() As Integer

        Dim Msg As String = ""          'メッセージ

        'エラー判定
        Dim ERRSW As Integer = -255

        Try
            '改ページ品名分類項目
            Select Case m_Joken.KaiPage_Hinbnr
                Case 1
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "1")
                Case 2
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "2")
                Case 3
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "3")
                Case 4
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "4")
                Case 5
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "5")
                Case 6
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "6")
                Case Else
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "0")
            End Select

            '全部ゼロの場合は対象外
            If m_Joken.Jogai_AllZero Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_AllZero", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_AllZero", "0")
            End If

            If m_Joken.Hyojo_Sur Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Sur", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Sur", "0")
            End If

            If m_Joken.Hyojo_Jur Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Jur", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyojo_Jur", "0")
            End If

            ERRSW = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, "商品損益一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        '関数値に結果代入
        WriteIni = ERRSW

    End Function

    Private Sub txtHinCdFrFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        ' When the end code is smaller than the start code as a string, it is set to the start
        ' code and its name label is copied. An empty end code is smaller than any non-empty
        ' start, so typing A100 with an empty end code fills the end with A100 as well.
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If
    End Sub


End Class
