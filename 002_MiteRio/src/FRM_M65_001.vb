' Maintains the currency master in a FarPoint Spread grid: a BackgroundWorker loads the currencies
' through CLS_M65_Tuka, the completion handler fills and locks the rows, and a blank entry row is
' appended when the add right exists. One overlay editor at a time sits on the active cell.
' ShowEditor picks and places it via SetEditor, and HideEditor writes it back through
' CellUpdateFromEditor, which sets the hidden change flag. These share the cursor state m_curRow,
' m_curCol and m_curEditor. F5 validates, then a second worker writes add, update and delete
' instructions in one transaction and reloads; F10 exports the table to .xlsx with EPPlus.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports System.IO
Imports OfficeOpenXml


''' <summary>
''' Screen class for the currency list. Every value the user edits passes through spdMaster's cells,
''' and the save and validation code reads only those cells, never the overlay editors.
''' </summary>
Public Class FRM_M65_001
    Inherits FRM_COM01_001


    '　定数
    Private Const C_GAMEN_NAME As String = "通貨登録"
    ''スプレッド_スタイル名
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' These named styles are registered once in SetSpdDefine and then assigned to cells by name in
    ''' the load handler and SpdAddRow, so a name changed here must still match a style that
    ''' SetSpdDefine registered.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    'エクセル出力テンプレートファイル名
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"

    Private Const C_WK_TXTFILE_NM As String = "\wk_通貨登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_通貨登録Exp.txt"

    'エクセル出力マクロ
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"


    ''' <summary>画面モード定義</summary>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Init leaves only F6 and F10 usable. InitErr hides pnl1 and disables F5 to F11.
        ''' ItiranChanged switches on F5 when any add, edit or delete right exists. SubChangeMode
        ''' applies these states and stores the mode in m_mode.
        ''' </summary>
        Init = 0    '初期表示
        InitErr     '初期表示エラー
        ItiranChanged   '一覧変更後
    End Enum

    ''' <summary>一覧_行　列定数 定義</summary>
    Public Enum enmCol As Integer
        ''' <summary>
        ''' The values double as grid column indexes, so this order is the column order and
        ''' ColumnCount is derived as Cnter + 1 = 11. Code relies on TrkYmd to Cnter being the last,
        ''' contiguous, read-only columns. HenkoFlg (column 0) is hidden and holds "1" once a row
        ''' has been edited.
        ''' </summary>
        HenkoFlg = 0  '変更フラグ
        DelBtn        '削除ボタン
        Cd        'ｺｰﾄﾞ
        Nm       '名称
        Kigo       '通貨記号
        TankaKeta     '単価小数点以下桁数
        KinKeta    '金額小数点以下桁数
        TrkYmd    '登録日時
        MntYmd     '更新日時
        InpmanRm      '入力担当者
        Cnter    '更新回数
    End Enum

    '通貨データ
    Private m_tukaData As List(Of CLS_M65_Tuka.gtypTuka)

    ''' <summary>共通クラス</summary>
    Private m_clsTuka As CLS_M65_Tuka
    ''' <summary>現在の行数</summary>
    Private m_curRow As Integer
    ''' <summary>現在の列数</summary>
    Private m_curCol As Integer
    ''' <summary>現在表示されているコントロール</summary>
    Private m_curEditor As Control
    ''' <summary>セルのクリックフラグ</summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>画面モード</summary>
    Private m_mode As MyMode
    ''' <summary>一覧_抽出条件</summary>
    Private m_List As New List(Of MstDef.gtypMstListKoumoku)


    ''' <summary>
    ''' Construction only prepares the grid layout, the editors and the data class; the data itself
    ''' is loaded later, in the Load event, by FncShowItiran.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim WK_ErrMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            '現在アクティブな編集コントロールなし
            m_curEditor = Nothing

            '画面毎の権限チェック
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            ' Each right is queried with -1. Later code gates its behaviour on the results: the
            ' add right controls new rows and the blank entry row, the edit right controls stored
            ' rows, and the delete right controls the check-box column.
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)

            'スプレッドの場所確保をする
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' Fill docking takes whatever area is left by the panels sent to the back above.
            ' WinForms lays out docked controls in reverse z-order, which is why those SendToBack
            ' calls come first.
            spdMaster.Dock = DockStyle.Fill '通貨一覧表示スプレッド

            'スプレッド定義
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '共通クラスをインスタンス化
            m_clsTuka = New CLS_M65_Tuka(gcnnMain)
            'データ領域の作成
            m_tukaData = New List(Of CLS_M65_Tuka.gtypTuka)

            ' The four overlay editors start hidden. ShowEditor moves one of them over the active
            ' cell and shows it; HideEditor writes its text back and hides it again.
            txtItiranCd.Visible = False
            txtItiranNm.Visible = False
            txtItiranKigo.Visible = False
            txtItiranNum.Visible = False

            ' These lengths also feed the help text in ShowSetumei. For example, the name's 10 is
            ' shown as 全角5文字、半角10文字, so changing a limit here changes the guidance too.
            txtItiranCd.MaxLength = 3  '通貨コード
            txtItiranNm.MaxLength = 10 '名称（名称）
            txtItiranKigo.MaxLength = 4 '通貨記号

        Catch ex As Exception
            ' Every Catch in this class builds the message from the exception text plus the
            ' declaring type and method name of the current stack frame. The Finally shows any
            ' non-empty message, so failures are reported to the user rather than rethrown.
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting DialogResult to Abort marks the construction failure on the form; the
                ' exception itself is not rethrown.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 画面表示時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M65_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim WK_ErrMsg As String = ""
        Dim WK_Value As String = ""

        Try
            'アクティブシートの更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, WK_ErrMsg) < 0 Then
                ' A negative result from the active-program update stops Load before the window
                ' restore and the data load. Any message it returned in WK_ErrMsg is still shown
                ' by the Finally.
                Return
            End If

            'ウィンドウ状態復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", WK_Value) = 0 And WK_Value <> "" Then
                ' The comparison uses CStr of the enum, which yields its number, for example "2"
                ' for Maximized. A saved Minimized state is ignored, and size and position are
                ' restored only in the remaining case. A non-numeric stored size makes CInt throw,
                ' and the Catch reports it, skipping FncShowItiran.
                If WK_Value = CStr(FormWindowState.Maximized) Then
                    'ウィンドウ状態（最大化）
                    Me.WindowState = FormWindowState.Maximized
                ElseIf WK_Value <> CStr(FormWindowState.Minimized) Then
                    'ウィンドウ状態（最小化以外）
                    '幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", WK_Value) = 0 And WK_Value <> "" Then Me.Width = CInt(WK_Value)
                    '高さ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", WK_Value) = 0 And WK_Value <> "" Then Me.Height = CInt(WK_Value)
                    'トップ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", WK_Value) = 0 And WK_Value <> "" Then Me.Top = CInt(WK_Value)
                    'レフト
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", WK_Value) = 0 And WK_Value <> "" Then Me.Left = CInt(WK_Value)
                End If
            End If

            '通貨一覧を表示する
            FncShowItiran()

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M65_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing


        ' An enabled btnF5 is the only unsaved-changes signal here. SubChangeMode(ItiranChanged)
        ' enables it, and a completed reload ends in Init, which disables it.
        If btnF5.Enabled = True Then    '入力がある場合

            '取り消してよいか確認
            If MessageBox.Show("終了してよろしいですか？", _
                                C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                ' Cancelling the close reopens the editor at the last cell. When m_curRow is below
                ' zero, it falls back to row 0's code column. Window state and position are saved
                ' only when the close goes ahead.
                e.Cancel = True
                'フォーカスをセットしなおす
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.Cd)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        '操作ログ
        FK01_WriteOpeLog("終了", "")

        'ウィンドウ状態保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        '幅
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        '高さ
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        'トップ
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        'レフト
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

    End Sub

    Private Sub FRM_M65_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' スプレッドのフォーマットを定義する
    ''' </summary>
    ''' <returns>0=正常終了, 0以外=エラー</returns>
    Private Function SetSpdDefine() As Integer

        Dim WK_ErrMsg As String = ""
        ' WK_Ret starts at -255 and becomes 0 only after every step has run. Each failing SpdComm
        ' call leaves it at -255 via Exit Try.
        Dim WK_Ret As Integer = -255

        Try

            'シートタブ表示設定
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            'フォーカスインジケータを削除
            SpdComm.SetFocusIndicator(spdMaster)
            'スペースキー等で入力開始する為の設定
            SpdComm.ChangeInputmap(spdMaster)
            '範囲選択不可
            spdMaster.SelectionBlockOptions() = FarPoint.Win.Spread.SelectionBlockOptions.None
            'ReferenceStyleModeをフォームデザイナーと一致させる
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '選択設定
            With spdMaster.ActiveSheet.Models.Selection
                '単一選択
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                'セル選択可
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            '通常モードとする
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '名前付きスタイル定義
            '削除チェック
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, WK_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try jumps to the Finally, which shows the message that the SpdComm helper
                ' returned in WK_ErrMsg.
                Exit Try
            End If
            'テキスト列
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, WK_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            'テキスト列 右寄せ
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, WK_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '日付列
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, WK_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '数値列（右寄せ）
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, WK_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            ' ColumnCount follows enmCol (11 columns) and RowCount starts at 0. Rows are created
            ' later by the load completion handler and by SpdAddRow.
            With spdMaster.ActiveSheet
                '列数
                .ColumnCount = enmCol.Cnter + 1
                '行数(初期表示は0で開始)
                .RowCount = 0

                '変更フラグ非表示
                .Columns(enmCol.HenkoFlg).Visible = False

            End With

            WK_Ret = 0
        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WK_Ret
    End Function
    ''' <summary>
    ''' 行のセルの編集可否を設定する
    ''' </summary>
    ''' <param name="PI_FirstRow">セル範囲(開始)</param>
    ''' <param name="PI_LastRow">セル範囲(終了)</param>
    ''' <param name="PO_ErrMsg">処理結果(失敗の場合エラーメッセージが返る)</param>
    ''' <returns>0=正常, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' The lock state is decided from the first row of the range only. A blank TrkYmd marks a
        ' row not yet saved, which needs the add right; a filled one marks a stored row, which
        ' needs the edit right. Example: a stored row under a user with the add right but not the
        ' edit right falls into the Else branch, and every column from DelBtn on is locked.
        Dim WK_Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim lngMojiretsuStart As Integer
            Dim lngMojiretsuEnd As Integer

            ' TrkYmd through Cnter hold values set by the database rather than typed ones, so they
            ' are locked even when the row is otherwise editable.
            lngMojiretsuStart = enmCol.TrkYmd
            lngMojiretsuEnd = enmCol.Cnter

            '編集可不可
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") _
                Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                ' The whole row from DelBtn to the last column is unlocked first, and then the
                ' code and system columns are re-locked. Each later SetCellState call overrides
                ' the earlier one for its cells, so this order is required.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                '既存行の場合、コードを編集不可にする
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)

                End If

                '登録日時～更新回数はロック
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, lngMojiretsuStart, PI_LastRow, lngMojiretsuEnd, SpdComm.genmCellState.UnEditable_Skip)

            Else
                '権限が無い場合、全ロック
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If


            WK_Ret = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        End Try

        Return WK_Ret

    End Function
    ''' <summary>
    ''' 画面モードの切り替えを行う
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(PI_Mode As MyMode)

        Dim WK_ErrMsg As String = ""

        Try
            ' ItiranChanged only switches F5 on and leaves the other buttons as they were. m_mode
            ' is assigned after the Select for any value, including one that only produced the
            ' parameter message.
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' F12 is not touched here, while F5 to F11 are all disabled and the grid panel
                    ' is hidden.
                    pnl1.Visible = False '一旦使用不能にしておく
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranChanged
                    '行の追加、変更、削除
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    WK_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '画面モードを保持しておく
            m_mode = PI_Mode

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧画面を表示する
    ''' </summary>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    Private Function FncShowItiran() As Integer

        Dim WK_ErrMsg As String = ""
        Dim WK_Ret As Integer = -255

        Try
            lblSetumei.Text = ""

            '他の操作をできなくする
            Me.Enabled = False
            ' The form stays disabled, with a wait cursor and the progress animation, until
            ' bgWorkerHyoji_RunWorkerCompleted restores it. The Catch restores it only when
            ' starting the worker itself fails.
            Me.Cursor = Cursors.WaitCursor
            'プログレスバー表示開始
            Ani_ProgressRev1.StartDsp()

            '一覧をクリア
            spdMaster.ActiveSheet.RowCount = 0

            ' Rows are cleared before the worker starts, so the grid is empty while data is
            ' fetched. RunWorkerAsync throws if the worker is still busy; the Catch then handles
            ' it, and the Finally switches to InitErr.
            bgWorkerHyoji.RunWorkerAsync()

            ' A return of 0 means only that loading was started; the outcome is handled in the
            ' completion handler.
            WK_Ret = 0
        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()            'プログレスバー表示終了
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return WK_Ret
    End Function

    ''' <summary>
    ''' This handler runs on a thread-pool thread and touches no grid cells. It clears the query
    ''' conditions in m_Joken and lets GetTuka fill m_tukaData. e.Result stays -255 unless GetTuka
    ''' returns a non-negative value, and the completion handler tests exactly that.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim WK_ErrMsg As String = ""

        Try
            '　処理結果を-255で初期設定
            e.Result = -255

            '通貨共通クラス
            With m_clsTuka
                'パラメータクリア
                .m_Joken.Initialize()

                '通貨マスタ取得
                If .GetTuka(m_tukaData, WK_ErrMsg) < 0 Then Exit Try
            End With

            '処理結果を0で設定
            e.Result = 0

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' 通貨取得完了後の一覧表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim WK_ErrMsg As String = ""
        Dim iAltBlankRow As Integer

        Try

            '処理結果を見る
            If CInt(e.Result) < 0 Then
                ' A negative result, including the -255 left by an exception in DoWork, leaves the
                ' grid empty and switches to InitErr. Exit Try still runs the Finally, which
                ' re-enables the form.
                SubChangeMode(MyMode.InitErr)
                Exit Try
            End If

            '通貨表示
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                ' Display needs at least one of the view, edit or delete rights, so the add right
                ' alone shows no data. SpdAddRow below still runs in that case.
                MessageBox.Show("権限がないのでデータを表示できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                With spdMaster.ActiveSheet
                    ' RowCount is set to the loaded count in one step. Styles are then assigned by
                    ' column range before any values, so each value is formatted by its final cell
                    ' type.
                    .ColumnCount = enmCol.Cnter + 1 '列数

                    .RowCount = m_tukaData.Count
                    If .RowCount <> 0 Then
                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        ' The text style is applied from Cd to the last column first, and the
                        ' numeric style then overrides three columns. Swapping these lines would
                        ' turn the digit and count columns back into text cells.
                        .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, enmCol.TankaKeta, .RowCount - 1, enmCol.TankaKeta).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, enmCol.KinKeta, .RowCount - 1, enmCol.KinKeta).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
                        For i As Integer = 0 To m_tukaData.Count - 1
                            ' The row whose code is JPY gets text styles in place of the delete
                            ' check box and the two numeric digit cells. Its index is kept in
                            ' iAltBlankRow for the value and locks applied after the loop.
                            If m_tukaData.Item(i).CD = "JPY" Then
                                .Cells(i, enmCol.DelBtn).StyleName = C_STYLENAME_TEXT   '削除フラグ
                                iAltBlankRow = i
                                .Cells(iAltBlankRow, enmCol.TankaKeta).StyleName = C_STYLENAME_TEXT_RIGHT
                                .Cells(iAltBlankRow, enmCol.KinKeta).StyleName = C_STYLENAME_TEXT_RIGHT
                            End If
                            ' Filling cells here does not set HenkoFlg, because only
                            ' CellUpdateFromEditor sets it, so freshly loaded rows count as
                            ' unchanged at save time. Code, name and symbol are trimmed; the
                            ' dates, staff name and counter are shown as returned.
                            .Cells(i, enmCol.Cd).Text = Trim(m_tukaData.Item(i).CD)
                            .Cells(i, enmCol.Nm).Text = Trim(m_tukaData.Item(i).NM)
                            .Cells(i, enmCol.Kigo).Text = Trim(m_tukaData.Item(i).TUKA_KIGO)
                            .Cells(i, enmCol.TankaKeta).Value = m_tukaData.Item(i).TANKA_KETA
                            .Cells(i, enmCol.KinKeta).Value = m_tukaData.Item(i).KIN_KETA
                            .Cells(i, enmCol.TrkYmd).Text = m_tukaData.Item(i).TRK_YMD
                            .Cells(i, enmCol.MntYmd).Text = m_tukaData.Item(i).MNT_YMD
                            .Cells(i, enmCol.InpmanRm).Text = m_tukaData.Item(i).INPMAN_RM
                            .Cells(i, enmCol.Cnter).Value = m_tukaData.Item(i).CNTER
                        Next

                        ' After the loop, the unit-price digits cell of the row recorded in
                        ' iAltBlankRow is overwritten with gKetaTANKA_SYOSU_DISP. That cell was
                        ' given the right-aligned text style above.
                        .Cells(iAltBlankRow, enmCol.TankaKeta).Value = gKetaTANKA_SYOSU_DISP
                        '行ごとに編集可不可を切り替える
                        '削除ボタン　権限が有れば常に使用可
                        If m_kengenDel = True Then
                            ' The delete check column depends only on the delete right, whether
                            ' the row is stored or not.
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
                        Else
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                        '通貨コード以外　権限が有る場合　新規行の場合は使用可能
                        If m_kengenEdt = True Then
                            ' With the edit right, the whole range is opened and then narrowed.
                            ' The code column is locked because stored codes cannot change, and
                            ' TrkYmd to Cnter are locked. For the recorded row, the delete, name
                            ' and both digit cells are also locked, leaving only its symbol
                            ' editable. Each later call overrides the earlier ones for its cells.
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)

                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.TrkYmd, .RowCount - 1, enmCol.Cnter, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, iAltBlankRow, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, iAltBlankRow, enmCol.Nm, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, iAltBlankRow, enmCol.TankaKeta, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, iAltBlankRow, enmCol.KinKeta, SpdComm.genmCellState.UnEditable_Skip)
                        Else
                            '権限が無い場合全てロック
                            '表示のみ
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                    End If
                End With
            End If

            ' SpdAddRow appends the blank entry row when the add right exists. It runs even when
            ' display was refused or no rows were loaded, so an empty list still offers one new
            ' row.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            'マウスカーソル元に戻す(一覧時には戻すように)
            Enabled = True
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()           'プログレスバー表示終了

            'フォーカスセット
            If spdMaster.ActiveSheet.RowCount > 0 Then
                ' The name column is made active with Top/Left first to scroll the grid to its
                ' top-left corner, and then the delete column becomes active. SetEditor has no
                ' editor for that column, so ShowEditor there leaves focus on spdMaster.
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, _
                                         FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                         FarPoint.Win.Spread.HorizontalPosition.Nearest)

                '先頭セルにフォーカスをセットする
                ShowEditor(0, enmCol.DelBtn)

            End If
            'モードを初期に戻す
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            'マウスカーソル元に戻す
            Me.Enabled = True
            ' The form is restored whether display succeeded, exited early or failed with an
            ' exception.
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()            'プログレスバー表示終了

            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The only button-type cells here are the delete check boxes. SetLineBackColor relocks and
    ''' recolours the row for the new check state, and ItiranChanged makes F5 available. The delete
    ''' itself is read from the DelBtn value at save time, not from HenkoFlg.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked


        '行の色設定
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged) '一覧 表示


    End Sub


    ''' <summary>
    ''' Resizing a column or a row moves the active cell's rectangle, so the overlay editor is
    ''' re-fitted to it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' スプレッドがフォーカスを取得した
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        '編集コントロールが表示されていればそちらにフォーカスを移す
        If m_SpdMouseDownFlg = False _
        AndAlso Not m_curEditor Is Nothing _
        AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            ' When the grid gets focus without a preceding mouse press, focus is forwarded to the
            ' visible, enabled overlay editor so that typing continues there. After a click, focus
            ' stays on the grid so the click can select a cell.
            ActiveControl = m_curEditor
        End If
        ' The mouse flag is single-use: it is cleared here and in EnterCell and LeaveCell after
        ' each check.
        m_SpdMouseDownFlg = False

        '項目の説明を表示
        ShowSetumei(m_curRow, m_curCol)

    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Each move to a cell, by mouse or key, reopens the overlay editor at the new cell.
        ' LeaveCell has already written the old editor back through HideEditor.
        m_SpdMouseDownFlg = False
        '編集セルを表示
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        'キー操作
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' HideEditor commits the editor text to the cell before the active cell changes, so an
        ' edit is stored before the user moves away.
        HideEditor()
    End Sub

    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Horizontal scrolling moves only the columns to the right of the frozen ones, so the
        ' editor is re-fitted only when its column lies past them. ResizeEditor hides the editor
        ' if the cell has scrolled out of view.
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        ' Marks a mouse press so that spdMaster_Enter can tell a click apart from keyboard focus.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        ' This is the vertical counterpart of LeftChange, and it compares the row with the frozen
        ' rows.
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' 編集可能なコントロールを表示する
    ''' </summary>
    ''' <param name="PI_Row">行数</param>
    ''' <param name="PI_Col">列数</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)

        Dim WK_ErrMsg As String = ""

        Try
            ' Out-of-range targets are ignored, for example Down from the last row or row 0 on an
            ' empty grid. Exit Sub still runs the Finally, which sets focus.
            If PI_Row < 0 _
            Or spdMaster.ActiveSheet.RowCount <= PI_Row _
            Or PI_Col < 0 _
            Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            '以前と行数が変わっているならラベルを切り替える
            If m_curCol <> PI_Col _
            Or m_curRow <> PI_Row Then
                ' m_curRow and m_curCol are the shared cursor read by SetEditor, ResizeEditor,
                ' CellUpdateFromEditor and FncItiranKeyDown. The help text is refreshed only when
                ' the cell actually changes.
                m_curCol = PI_Col
                m_curRow = PI_Row

                '項目の説明を表示
                ShowSetumei(PI_Row, PI_Col)
            End If


            ' The previous editor reference is dropped before the permission checks. An early exit
            ' therefore leaves m_curEditor as Nothing, and the Finally gives focus to the grid.
            m_curEditor = Nothing
            '現在のセルをスプレッドのセルカーソルとする
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                     FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '更新可能な行で更新不可能な列の場合は編集コントロールを表示しない
            If spdMaster.ActiveSheet.Cells(PI_Row, enmCol.TrkYmd).Text = "" Then
                '追加可能でない場合表示しない
                If m_kengenAdd = False Then Exit Sub
            Else
                '更新可でない場合表示しない
                If m_kengenEdt = False Then Exit Sub
                'コード列は更新不可
                If PI_Col = enmCol.Cd Then Exit Sub
            End If

            ' Rights are checked per kind of row before SetEditor runs. A row with a blank TrkYmd
            ' needs the add right. A stored row needs the edit right and never opens an editor in
            ' the code column. SetEditor then also checks the cell's lock state.
            SetEditor()

            '編集できないセルの場合
            If m_curEditor Is Nothing Then Exit Sub

            ' A combo box keeps its own selection; every other editor is loaded with the cell's
            ' current text.
            If Not TypeOf m_curEditor Is GcComboBox Then
                'スプレッドのセルの値をエディタにセットする
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            'スプレッド上でセルが占める座標矩形を取得する
            Dim rc As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            '編集コントロールの座標をセルに合わせる
            m_curEditor.Top = rc.Top + 2
            ' The editor is inset 2 pixels on each side of the cell. For example, a cell at
            ' (100,40) sized 80x20 gives an editor at (102,42) sized 76x16, leaving the grid's
            ' cell border visible.
            m_curEditor.Left = rc.Left + 2
            m_curEditor.Width = rc.Width - 4
            m_curEditor.Height = rc.Height - 4

            '編集コントロールを最前面にもってきて表示する
            m_curEditor.BringToFront()
            m_curEditor.Show()
            'フォーカスセット
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus always ends on either the open editor or the grid, even after an error or an
            ' early exit.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub
    ''' <summary>
    ''' エディタコントロールのサイズをスプレッドのセルにあわせる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        'スプレッド上でセルが占める座標矩形を取得する
        Dim rc As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        'セルが表示範囲外の場合はエディタを閉じる
        If rc.Left <= 0 Or rc.Top <= 0 Then
            ' A cell rectangle at or beyond the top or left edge is treated as scrolled out of
            ' view. HideEditor then commits the edit and drops the editor.
            HideEditor()
            Exit Sub
        End If

        '現在のグリッドを表示する
        If m_curEditor Is Nothing Then
            ' When no editor is open, for instance because scrolling hid it, ShowEditor reopens
            ' one for the current cell once it is visible again, re-running the rights checks.
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        '編集コントロールの座標をセルに合わせる
        m_curEditor.Top = rc.Top + 2
        m_curEditor.Left = rc.Left + 2
        m_curEditor.Width = rc.Width - 4
        m_curEditor.Height = rc.Height - 4
    End Sub
    ''' <summary>
    ''' 現在の行数と列数に見合ったエディタをセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        '編集可能な場合のみエディタを取得する
        Dim WK_Editable As Boolean = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' The cell's lock state, set by SetSpdCellLock or the load handler, is checked first; only
        ' cells marked editable reach the column switch.
        If Not WK_Editable Then
            'エディタを表示せず、処理終了
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.Cd     'ｺｰﾄﾞ
                '更新時は編集不可
                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                    ' Only new rows get a code editor, with IME input disabled. Stored rows get
                    ' none, matching the lock on that column.
                    txtItiranCd.ImeMode = ImeMode.Disable
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            Case enmCol.Nm    '名称
                ' Names accept Hiragana IME input, while the symbol editor turns IME off.
                txtItiranNm.ImeMode = ImeMode.Hiragana
                m_curEditor = txtItiranNm
            Case enmCol.Kigo  '通貨記号
                txtItiranKigo.ImeMode = ImeMode.Off
                m_curEditor = txtItiranKigo
            Case enmCol.TankaKeta, enmCol.KinKeta '単価小数桁数, 金額小数桁数
                ' Both digit columns share one numeric editor whose orgMinValue and orgMaxValue
                ' are set to 0 and 4, the range the help text gives.
                txtItiranNum.orgMinValue = 0
                txtItiranNum.orgMaxValue = 4
                m_curEditor = txtItiranNum

            Case Else
                ' The delete check boxes and the system columns get no overlay editor; the grid
                ' handles check boxes itself.
                m_curEditor = Nothing
        End Select

    End Sub
    ''' <summary>
    ''' スプレッドに表示されているエディタコントロールを非表示にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)

        Dim WK_ErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub
            'セルの更新
            CellUpdateFromEditor()

            '編集コントロールを非表示にする
            ActiveControl = spdMaster
            ' Focus is moved to the grid before hiding, so the hidden control does not keep focus.
            ' PI_SpdFocus only repeats that assignment.
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                ActiveControl = spdMaster
            End If
            ' m_curEditor is cleared only after the write-back, so a later HideEditor or
            ' CellUpdateFromEditor finds nothing to write twice.
            m_curEditor = Nothing

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 編集コントロールの値をセルにセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        Dim WK_ErrMsg As String = ""
        Dim WK_HenkoFlg As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub

            '入力値を確定させる
            ActiveControl = txtDummy
            ' Bouncing focus through txtDummy and back makes the editor lose and regain focus, so
            ' any value it commits on leaving is in place before Text is read.
            ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GcComboBox Then
                    'コントロールがGcComboBoxの場合はキャスト
                    Dim cbo As GcComboBox = m_curEditor
                    ' For a combo box, the stored key lives in the column to the left (m_curCol -
                    ' 1). The change test compares that key with the selected item's Tag, and both
                    ' the shown text and the key are written.
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cbo.SelectedItem.Tag) Then
                        'データに変更がある場合
                        WK_HenkoFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = cbo.SelectedItem.Tag
                    End If
                Else
                    'データに変更がある場合のみ
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        ' Both sides are trimmed before comparing, so adding or removing only
                        ' surrounding spaces is not a change. For example, editing "USD" to "USD "
                        ' leaves the row unflagged.
                        WK_HenkoFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If
                If WK_HenkoFlg = True Then
                    'データに変更がある場合
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = "1"
                    ' The hidden HenkoFlg "1" is what FncErrCheck and KousinTuka read to treat a
                    ' stored row as updated; the row-header colour is only the visible mark.
                    ' Changing the last row, the blank entry row, appends another blank row, so
                    ' one always stays free for input.
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    ''行追加
                    If m_curRow = .RowCount - 1 Then SpdAddRow()

                    '画面モード切替
                    SubChangeMode(MyMode.ItiranChanged)

                End If

            End With

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 行背景色設定
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(PI_Row As Integer)

        Dim WK_ErrMsg As String = ""

        Try

            With spdMaster.ActiveSheet
                '削除フラグがONか調べる
                '.cells(行番号, 列番号)
                If .Cells(PI_Row, enmCol.DelBtn).Value Then
                    '行クリックイベントなのでセルのチェックは消さない
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    ' When the row is checked, everything from the code column rightwards is
                    ' locked and painted with spdDeathRowBackColor. The check box itself keeps its
                    ' state, so the delete can be undone. When unchecked, SetSpdCellLock reapplies
                    ' the normal lock rules to that one row.
                    .Cells(PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor

                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    '行クリックイベントなのでセルのチェックは消さない
                    If SetSpdCellLock(PI_Row, PI_Row, WK_ErrMsg) < 0 Then
                        ' Exit Sub still runs the Finally, which shows the message that
                        ' SetSpdCellLock returned.
                        Exit Sub
                    End If
                End If

            End With

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 空行を追加(追加可能な場合のみ)
    ''' </summary>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    Private Function SpdAddRow() As Integer
        Dim WK_ErrMsg As String = ""
        Dim WK_Ret As Integer = -255

        Try
            ' Without the add right, no blank row is appended, and the call still reports success.
            If m_kengenAdd = False Then
                WK_Ret = 0
                Exit Try
            End If

            Dim WK_AddRowNo As Integer = 0
            With spdMaster.ActiveSheet
                '空行追加
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)

                '追加した行の行番号を取得する
                WK_AddRowNo = .RowCount - 1

                'スタイル設定
                .Cells(WK_AddRowNo, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' Styles are assigned in the same order as in the load handler: text across the
                ' row first, then numeric for the two digit columns and the counter.
                .Cells(WK_AddRowNo, enmCol.Cd, WK_AddRowNo, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(WK_AddRowNo, enmCol.TankaKeta).StyleName = C_STYLENAME_INTEGER
                .Cells(WK_AddRowNo, enmCol.KinKeta).StyleName = C_STYLENAME_INTEGER
                .Cells(WK_AddRowNo, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                ' New rows start with 2 for both digit counts and "0" for the update count. TrkYmd
                ' is left blank, which is what marks the row as new everywhere else.
                .Cells(WK_AddRowNo, enmCol.TankaKeta).Value = 2
                .Cells(WK_AddRowNo, enmCol.KinKeta).Value = 2
                .Cells(WK_AddRowNo, enmCol.Cnter).Text = "0"
                '行の編集可否を設定する
                If SetSpdCellLock(WK_AddRowNo, WK_AddRowNo, WK_ErrMsg) < 0 Then
                    Exit Try
                End If

            End With

            WK_Ret = 0
        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WK_Ret
    End Function
    ''' <summary>
    ''' 列ごとの説明書きを表示
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)
        Select Case PI_Col
            Case enmCol.DelBtn  '削除ボタン
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.Cd      'ｺｰﾄﾞ
                ' The limits shown come from the editors' MaxLength, for example 3 for the code.
                ' For the name, 10 / 2 gives 5 full-width characters.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case enmCol.Nm     '名称
                lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
            Case enmCol.Kigo     '通貨記号
                lblSetumei.Text = "【略名】全角" & txtItiranKigo.MaxLength / 2 & "文字、半角" & txtItiranKigo.MaxLength & "文字まで指定できます"
            Case enmCol.TankaKeta    '単価小数桁数
                lblSetumei.Text = "【単価小数点以下桁数】この通貨の外貨単価に表示する小数点以下桁数を0～4で指定します"
            Case enmCol.KinKeta   '金額小数桁数
                lblSetumei.Text = "【金額小数点以下桁数】この通貨の外貨金額に表示するの小数点以下桁数を0～4で指定します"
            Case enmCol.TrkYmd     '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd    '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.InpmanRm      '入力担当者
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者略名です"
            Case enmCol.Cnter      '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
    '--------------------------------------------------------------------
    'ファンクションボタンにフォーカスがある時は説明を表示
    '--------------------------------------------------------------------
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF12.Enter, _
                                                                      btnF11.Enter, _
                                                                      btnF10.Enter, _
                                                                      btnF9.Enter, _
                                                                      btnF8.Enter, _
                                                                      btnF7.Enter, _
                                                                      btnF6.Enter, _
                                                                      btnF5.Enter

        ' This handler serves Enter on F5 through F12 and chooses the help text by control name.
        ' Buttons with no function on this screen clear the label.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNm.KeyDown, _
                                                                                 txtItiranCd.KeyDown, _
                                                                                 txtItiranKigo.KeyDown, _
                                                                                 txtItiranNum.KeyDown, _
                                                                                 txtItiranNum.KeyDownArrow

        ' Keys typed in any overlay editor, including the numeric editor's KeyDownArrow, go
        ' through the same navigation routine as keys on the grid.
        FncItiranKeyDown(sender, e)

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean


        ' Tab from a control whose name starts with the 9 characters txtItiran or cboItiran moves
        ' focus to the control after spdMaster in tab order. This leaves the grid instead of
        ' stepping between cells, and returning True stops the default Tab handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
        Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            Select Case keyData
                Case Keys.Tab
                    SelectNextControl(spdMaster, True, True, True, True)
                    Return True
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    'Enter,矢印,Home,Endキーが押された時の処理
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean

        Dim WK_ErrMsg As String = ""
        Dim iRow As Integer
        Dim iCol As Integer

        Try
            'ドロップダウンが表示中の場合抜ける
            If GetCustomControlIsDroppedDown(sender) = True Then
                ' While a drop-down is open, it keeps its own Enter and arrow handling.
                Exit Try
            End If

            ' Every navigating branch sets e.Handled, commits through HideEditor, works out the
            ' target cell and calls ShowEditor. Branches that do not navigate leave e.Handled
            ' False, so the key reaches the control.
            Select Case e.KeyCode

                Case Keys.Enter
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        e.Handled = True
                        ' The edit is committed before moving: HideEditor writes it back and may
                        ' append a blank row. SubSearchNextCell then computes the next cell from
                        ' m_curRow and m_curCol.
                        HideEditor(True)
                        'カーソル移動(次のセル)
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, iRow, iCol)
                        '編集セル表示
                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Up
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Row 0 has nothing above it, so Up is left unhandled there; Down likewise
                        ' stops at the last row.
                        If Not m_curRow = 0 Then
                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow - 1
                            iCol = m_curCol
                            'カーソル移動(上)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
                Case Keys.Down
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If Not m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow + 1
                            iCol = m_curCol
                            'カーソル移動(下)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
                Case Keys.Left
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If Not m_curCol = 0 Then
                            ' Inside a text editor, Left leaves the cell only when the caret sits
                            ' at position 0 with no selection; otherwise the key just moves the
                            ' caret. For example, with the caret at 3 in "USD", Left stays inside
                            ' the editor.
                            If TypeOf (sender) Is GcTextBox Then
                                'テキストボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcTextBox = sender
                                If Not (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow
                            iCol = m_curCol
                            ' The scan looks left for the nearest visible column, skipping the
                            ' hidden HenkoFlg. From column 1 no visible column remains, so iCol
                            ' stays m_curCol and ShowEditor reopens the same cell.
                            For intCol As Integer = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(intCol).Visible = True Then
                                    iCol = intCol
                                    Exit For
                                End If
                            Next
                            'カーソル移動(左)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
                Case Keys.Right
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If Not m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf (sender) Is GcTextBox Then
                                'テキストボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcTextBox = sender
                                ' Right mirrors Left: the caret must be at the end of the text
                                ' with no selection, for example position 3 in "USD".
                                If Not (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow
                            iCol = m_curCol
                            For intCol As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1 Step 1
                                If spdMaster.ActiveSheet.Columns(intCol).Visible = True Then
                                    iCol = intCol
                                    Exit For
                                End If
                            Next
                            'カーソル移動(右)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
                Case Keys.Home
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If Not m_curCol = 0 Then
                            If TypeOf (sender) Is GcTextBox Then
                                'テキストボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcTextBox = sender
                                ' Home and End check the caret of both GcTextBox and GcNumber
                                ' editors before jumping.
                                If Not (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            ElseIf TypeOf (sender) Is GcNumber Then
                                '数値ボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcNumber = sender
                                If Not (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            End If
                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow
                            ' Home jumps to column 1 (DelBtn), the first visible column, because
                            ' column 0 is the hidden flag.
                            iCol = 1
                            'カーソル移動(左一番端)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
                Case Keys.End
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If Not m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf (sender) Is GcTextBox Then
                                'テキストボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcTextBox = sender
                                If Not (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            ElseIf TypeOf (sender) Is GcNumber Then
                                '数値ボックスの時はカーソルの位置を見て動作を分ける
                                Dim txt As GcNumber = sender
                                If Not (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) Then
                                    '処理終了
                                    Exit Try
                                End If
                            End If
                            e.Handled = True
                            HideEditor(True)
                            iRow = m_curRow
                            ' End jumps to Cnter, the last column, which has no editor, so focus
                            ' lands on the grid.
                            iCol = enmCol.Cnter
                            'カーソル移動(右一番端)
                            '編集セル表示
                            ShowEditor(iRow, iCol)
                        End If
                    End If
            End Select

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The result mirrors e.Handled; the callers in this class do not use it.
        Return e.Handled

    End Function
    '--------------------------------------------------------------------

    ''' <summary>
    ''' 登録押下
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim WK_ErrMsg As String = ""
        Dim isUpdateStart As Boolean = False

        Try
            'エディタを閉じる
            HideEditor(True)

            '説明書きをクリア
            lblSetumei.Text = ""

            '処理中は他の操作をできなくする
            Me.Enabled = False
            ' HideEditor has already committed any pending edit, which matters because validation
            ' and saving read only cell values. The form is then locked for the duration of the
            ' save.
            Me.Cursor = Cursors.WaitCursor
            'プログレスバー表示開始
            Ani_ProgressRev1.StartDsp()

            '入力エラーがないかチェック
            If FncErrCheck() < 0 Then Exit Try

            ' isUpdateStart is set just before RunWorkerAsync, which hands re-enabling the form to
            ' bgWorkerKousin_RunWorkerCompleted. If validation fails or an exception occurs first,
            ' the Finally re-enables it here.
            isUpdateStart = True
            '更新処理開始
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If isUpdateStart = False Then
                'マウスカーソル元に戻す
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' 取消押下 初期検索に戻し変更内容を破棄する
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim WK_ErrMsg As String = ""

        Try
            HideEditor(True)
            ' Confirmation is asked only while F5 is enabled, meaning something changed. Its
            ' default button is Yes, unlike the close prompt, whose default is No.
            If btnF5.Enabled = True Then
                '入力がある場合
                '取り消してよいか確認
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                    'フォーカスをセットしなおす
                    If m_curRow < 0 Then
                        ShowEditor(0, enmCol.Cd)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Try
                End If
            End If
            ' The reload discards every grid edit, because FncShowItiran clears the rows and
            ' refills them from the loaded data.
            FncShowItiran()

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' エクセル出力
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim WK_ErrMsg As String = ""

        Try
            'テンプレートファイルがあるか
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' The template is only checked for existence. Exit Sub still runs the Finally,
                ' which shows this message.
                WK_ErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Sub
            End If

            Dim WK_dlgSave As New SaveFileDialog
            WK_dlgSave.FileName = "通貨リスト"

            '抽出項目リストを作成する
            CreateKoumokuList(m_List)

            '操作ログ
            FK01_WriteOpeLog("エクセル", "通貨")

            Dim strInitialDir As String = ""
            Dim strInitialPath As String = ""
            Dim strFileName As String = ""

            ' The last saved export path is split so that its folder can be reused. If no path is
            ' stored or splitting fails, gstrMyTmpDirNm becomes the starting folder.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strInitialDir) = 0 And strInitialDir <> "" Then
                If Com05_PathSeparate(strInitialDir, strInitialPath, strFileName) < 0 Then
                    strInitialPath = gstrMyTmpDirNm
                End If
            Else
                strInitialPath = gstrMyTmpDirNm
            End If

            WK_dlgSave.InitialDirectory = strInitialPath
            WK_dlgSave.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            WK_dlgSave.FilterIndex = 1
            WK_dlgSave.Title = "保存先のファイルを指定してください"
            ' Cancelling the dialog ends the export. On OK, the chosen full path is stored under
            ' XlsPath so the next export starts in its folder.
            If WK_dlgSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            'OK時はパスを保存しておく
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", WK_dlgSave.FileName)

            Try
                ' Any existing file at the chosen path is deleted first. File.Delete does nothing
                ' when the file is absent, so only real failures reach this message, such as a
                ' file locked by another process.
                System.IO.File.Delete(WK_dlgSave.FileName)
            Catch ex As Exception
                WK_ErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try
            ' MakeExcel_Direct takes its rows from m_clsTuka.GetTuka rather than from the grid, so
            ' unsaved grid edits are not part of the workbook.
            If MakeExcel_Direct(m_List, WK_dlgSave.FileName, WK_ErrMsg) < 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' エラー処理チェック（仮）
    ''' </summary>
    ''' <returns></returns>
    Private Function FncErrCheck() As Integer

        Dim WK_ErrMsg As String = ""
        Dim i As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim WK_TukaData As New List(Of CLS_M65_Tuka.gtypTuka)
        Dim blnUnchk As Boolean 'チェック対象フラグ
        Dim blnHenko As Boolean   '変更フラグ
        Dim lstCd As New List(Of String)
        Dim WK_Ret As Integer = -255     'メソッドの戻り値

        Try
            With spdMaster.ActiveSheet
                ' Rows 0 to RowCount-2 are checked, skipping the last row, which is the blank
                ' entry row SpdAddRow appends when the add right exists. For example, 5 currencies
                ' plus the blank row give RowCount 6, and rows 0 to 4 are checked.
                For i = 0 To .RowCount - 2
                    blnUnchk = False
                    blnHenko = False

                    If .Cells(i, enmCol.TrkYmd).Text = "" Then
                        '新規行

                        '且つ行削除されていない場合
                        If Not CBool(.Cells(i, enmCol.DelBtn).Value) Then
                            ' A new row that is not deleted needs a code. That code must not exist
                            ' in the database and must not repeat a code from an earlier new row.
                            ' A deleted new row is ignored.
                            blnUnchk = True
                            'ｺｰﾄﾞチェック
                            '入力なし
                            If .Cells(i, enmCol.Cd).Text = "" Then
                                WK_ErrMsg = "通貨ｺｰﾄﾞを入力して下さい。"
                                iErrRow = i
                                iErrCol = enmCol.Cd
                                Exit Try
                            End If
                            'キーチェック（新規追加時のみ）
                            m_clsTuka.m_Joken.Initialize()
                            ' GetTuka, with only m_Joken.Cd set, serves as an existence check. A
                            ' result of 0 is treated as already registered, and a negative one as
                            ' a failure whose message GetTuka supplies. DoWork calls Initialize
                            ' before each list load, so this filter does not carry over.
                            m_clsTuka.m_Joken.Cd = .Cells(i, enmCol.Cd).Text
                            'キーチェック
                            Dim iRet As Integer
                            iRet = m_clsTuka.GetTuka(WK_TukaData, WK_ErrMsg)
                            If iRet < 0 Then
                                Exit Try
                            ElseIf iRet = 0 Then
                                WK_ErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & Chr(13) & Chr(10) & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                            "画面に同じｺｰﾄﾞの通貨が表示されていない場合は他の端末で登録された可能性があります。" & Chr(13) & Chr(10) & _
                                            "一度画面を閉じてから再度開いて確認してください。"
                                iErrRow = i
                                iErrCol = enmCol.Cd
                                Exit Try
                            End If

                            '同じコードを前の行で指定してないか
                            If lstCd.IndexOf(.Cells(i, enmCol.Cd).Text) <> -1 Then
                                WK_ErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & Chr(13) & Chr(10) & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = i
                                iErrCol = enmCol.Cd
                                Exit Try
                            End If
                            '指定済みのコードを保持
                            lstCd.Add(.Cells(i, enmCol.Cd).Text)
                        End If

                    Else
                        ' On a stored row, a checked delete skips validation, while HenkoFlg "1"
                        ' makes the name required.
                        If (.Cells(i, enmCol.DelBtn).Value) Then

                        ElseIf CInt(.Cells(i, enmCol.HenkoFlg).Value) = 1 Then
                            'データ更新行
                            blnUnchk = True
                        End If
                    End If

                    If blnUnchk = True Or blnHenko = True Then
                        '通貨名
                        If .Cells(i, enmCol.Nm).Text = "" Then
                            WK_ErrMsg = "通貨名を入力して下さい。"
                            iErrRow = i
                            iErrCol = enmCol.Nm
                            Exit Try
                        End If
                    End If
                Next i
            End With
            WK_Ret = 0
        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            ' On a validation error, the form is re-enabled before focusing, since a disabled form
            ' cannot take focus. The bad cell's editor is then opened and the message shown, and
            ' WK_ErrMsg is cleared so it is not shown twice.
            If iErrRow <> -1 And iErrCol <> -1 Then
                Me.Enabled = True '使用可能にしてからフォーカスをセットする
                spdMaster.Focus()
                ShowEditor(iErrRow, iErrCol)
                If WK_ErrMsg <> "" Then
                    MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    WK_ErrMsg = ""
                End If
            End If
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' -255 on any error. SubF5Syori then skips the save worker and re-enables the form itself.
        Return WK_Ret
    End Function
    ''' <summary>
    ''' Turns the grid into a list of add, update and delete instructions and hands it to
    ''' TukaWriteList. Called from bgWorkerKousin_DoWork, so it runs on the worker's thread while
    ''' the form is disabled.
    ''' </summary>
    Private Function KousinTuka() As Integer

        Dim WK_ErrMsg As String = ""
        Dim iRow As Integer
        Dim WK_TukaData As New List(Of CLS_M65_Tuka.gtypTuka) '通貨マスタ
        Dim WK_TUKA_UP As New CLS_M65_Tuka.gtypTuka
        Dim WK_Ret As Integer = -255     'メソッドの戻り値

        Try

            '削除フラグ・処理データを取得する
            With spdMaster.ActiveSheet
                ' Each row yields at most one instruction. A new row that is not deleted gives
                ' Add, a stored row with delete checked gives Del, and a stored row with HenkoFlg
                ' 1 gives Upd. Anything else keeps KousinSiji 0 and is skipped, so a new row
                ' checked for deletion is never sent.
                For iRow = 0 To .RowCount - 2

                    ' WK_TUKA_UP is reset for each row before its instruction is chosen.
                    WK_TUKA_UP.Initialize()

                    If .Cells(iRow, enmCol.TrkYmd).Text = "" Then
                        '新規行

                        '且つ行削除されていない場合
                        If Not CBool(.Cells(iRow, enmCol.DelBtn).Value) Then
                            WK_TUKA_UP.KousinSiji = MstDef.defKousin.Add
                        End If


                    Else
                        If (.Cells(iRow, enmCol.DelBtn).Value) Then
                            WK_TUKA_UP.KousinSiji = MstDef.defKousin.Del

                        ElseIf CInt(.Cells(iRow, enmCol.HenkoFlg).Value) = 1 Then

                            'データ更新行
                            WK_TUKA_UP.KousinSiji = MstDef.defKousin.Upd

                        End If

                    End If

                    If WK_TUKA_UP.KousinSiji <> 0 Then

                        ' Deletes carry only the code; adds and updates also carry the edited
                        ' fields.
                        WK_TUKA_UP.CD = .Cells(iRow, enmCol.Cd).Text   'ｺｰﾄﾞ

                        'ただし挿入時・更新時有効
                        If WK_TUKA_UP.KousinSiji = MstDef.defKousin.Add _
                        Or WK_TUKA_UP.KousinSiji = MstDef.defKousin.Upd Then


                            '画面から取得

                            WK_TUKA_UP.NM = .Cells(iRow, enmCol.Nm).Text     '名称
                            WK_TUKA_UP.TUKA_KIGO = .Cells(iRow, enmCol.Kigo).Text     '通貨記号
                            WK_TUKA_UP.TANKA_KETA = .Cells(iRow, enmCol.TankaKeta).Text '単価小数点以下桁数
                            WK_TUKA_UP.KIN_KETA = .Cells(iRow, enmCol.KinKeta).Text '金額小数点以下桁数

                            '入力担当者
                            WK_TUKA_UP.MNT_YMD = ""
                            ' MNT_YMD is blanked and INPMAN is set to gstrInpMan. CNTER is passed
                            ' on unchanged from the grid's loaded update count.
                            WK_TUKA_UP.INPMAN = gstrInpMan
                            WK_TUKA_UP.CNTER = .Cells(iRow, enmCol.Cnter).Value

                        End If

                        WK_TukaData.Add(WK_TUKA_UP)

                    End If
                Next iRow

            End With

            ' All collected instructions are written together by TukaWriteList, inside one
            ' transaction.
            If TukaWriteList(WK_TukaData, WK_ErrMsg) < 0 Then
                Exit Try
            End If
            '正常終了
            WK_Ret = 0
        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WK_Ret

    End Function
    ''' <summary>
    ''' 通貨登録処理
    ''' </summary>
    ''' <param name="PI_WriteData">登録データ</param>
    ''' <param name="PO_ErrMsg">処理結果(失敗の場合エラーメッセージが返る)</param>
    ''' <returns>0=正常終了, 0以外=エラー</returns>
    Private Function TukaWriteList(ByRef PI_WriteData As List(Of CLS_M65_Tuka.gtypTuka), ByRef PO_ErrMsg As String) As Integer
        Dim WK_Ret As Integer = -255
        Dim tranFlg As Boolean

        Dim i As Integer
        Dim wkTuka As CLS_M65_Tuka.gtypTuka

        Try
            PO_ErrMsg = ""

            ' Nothing or an empty list counts as success without opening a transaction, so saving
            ' with no changes still leads to a reload.
            If PI_WriteData Is Nothing Then
                WK_Ret = 0
                Exit Try
            ElseIf PI_WriteData.Count = 0 Then
                WK_Ret = 0
                Exit Try
            End If

            'トランザクション開始
            If m_clsTuka.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            tranFlg = True

            ' Instructions run in grid order. Each one logs the operation first and then calls the
            ' matching m_clsTuka method. The first non-zero result exits, with PO_ErrMsg filled by
            ' that method.
            For i = 0 To PI_WriteData.Count - 1
                wkTuka = PI_WriteData.Item(i)
                Select Case wkTuka.KousinSiji
                    Case MstDef.defKousin.Del   '削除の場合
                        FK01_WriteOpeLog("登録", "削除" & _
                                         ", 通貨コード: " & wkTuka.CD & _
                                         ", 通貨名: " & wkTuka.NM)

                        If m_clsTuka.FncDelete(wkTuka.CD, False, PO_ErrMsg) <> 0 Then Exit Try

                    Case MstDef.defKousin.Add   '追加の場合
                        FK01_WriteOpeLog("登録", "追加" & _
                                         ", 通貨コード: " & wkTuka.CD & _
                                         ", 通貨名: " & wkTuka.NM)
                        If m_clsTuka.FncInsert(wkTuka, False, PO_ErrMsg) <> 0 Then Exit Try

                    Case MstDef.defKousin.Upd   '更新の場合
                        FK01_WriteOpeLog("登録", "更新" & _
                                         ", 通貨コード: " & wkTuka.CD & _
                                         ", 通貨名: " & wkTuka.NM)
                        If m_clsTuka.FncUpdate(wkTuka, False, PO_ErrMsg) <> 0 Then Exit Try

                End Select
            Next

            'コミット
            m_clsTuka.m_Com01.Commit()
            tranFlg = False
            WK_Ret = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            ' Rollback happens only when the transaction was opened and the run did not reach
            ' Commit. After Commit, tranFlg is False, so a successful run is never rolled back.
            If WK_Ret <> 0 And tranFlg = True Then
                'ロールバック
                m_clsTuka.m_Com01.RollBack()
                tranFlg = False
            End If
        End Try

        Return WK_Ret

    End Function

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Dim WK_ErrMsg As String = ""

        Try
            e.Result = -255

            Dim WK_Ret As Integer = -255     'メソッドの戻り値

            ' KousinTuka's 0 or -255 becomes e.Result for the completion handler.
            WK_Ret = KousinTuka()

            e.Result = WK_Ret

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim WK_ErrMsg As String = ""

        ' Only a result other than -255 triggers the reload. On -255, a message has already been
        ' shown and the edited grid is kept, so the user can correct it.
        Try

            '-255の場合はエラーメッセージが既に表示されている
            If CInt(e.Result) <> -255 Then
                '更新後の再表示
                FncShowItiran()
            End If


        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            'マウスカーソル元に戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 抽出項目リスト作成
    ''' </summary>
    ''' <param name="PO_KoumokuList"></param>
    ''' <remarks></remarks>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))

        Dim typKoumoku As New MstDef.gtypMstListKoumoku

        ' Defines the export columns in order: header text, the column name read from the DataSet,
        ' and the Excel format. The list is cleared first, so repeated exports do not accumulate
        ' columns, and typKoumoku is re-initialized before each entry.
        With PO_KoumokuList
            .Clear()

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "通貨コード"
            typKoumoku.SqlColNm = "TUKA_CD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "通貨名称"
            typKoumoku.SqlColNm = "TUKA_NM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "通貨記号"
            typKoumoku.SqlColNm = "TUKA_KIGO"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "単価小数点以下桁数"
            typKoumoku.SqlColNm = "TANKA_KETA"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "金額小数点以下桁数"
            typKoumoku.SqlColNm = "KIN_KETA"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "登録日時"
            typKoumoku.SqlColNm = "TRK_YMD"
            ' The date and count columns are xlGeneral, but no FormatStr is set here, so
            ' MakeExcel_Direct still writes them as trimmed text in "@"-formatted columns.
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新日時"
            typKoumoku.SqlColNm = "MNT_YMD"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "入力担当者"
            typKoumoku.SqlColNm = "INPMAN_RM"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typKoumoku.checked = False
            .Add(typKoumoku)

            typKoumoku.Initialize()
            typKoumoku.JpnColNm = "更新回数"
            typKoumoku.SqlColNm = "CNTER"
            typKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typKoumoku.checked = False
            .Add(typKoumoku)

        End With

    End Sub
    ''' <summary>
    ''' 指定の内容でエクセル出力を行う(アプリケーションは新規作成)
    ''' </summary>
    ''' <param name="PI_OutList">エクセル出力列項目</param>
    ''' <param name="PI_FileNm">出力するファイル名</param>
    ''' <param name="PO_ErrMsg">処理結果(失敗の場合エラーメッセージが返る)</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        'エクセルファイル出力
        Dim WK_Ds As DataSet = Nothing
        Dim xlsFile As ExcelPackage = Nothing
        Dim iRecCnt As Integer

        Dim WK_Ret As Integer = -255     'メソッドの戻り値

        Try
            PO_ErrMsg = ""

            WK_Ds = New DataSet

            '通貨を取得
            With m_clsTuka
                ' The rows come from GetTuka into WK_Ds; a negative count is a failure whose
                ' message GetTuka supplies. Only Tables(0) is read below.
                iRecCnt = .GetTuka(WK_Ds, "", PO_ErrMsg)
                If iRecCnt < 0 Then
                    Exit Try
                ElseIf iRecCnt = 15 Then
                    PO_ErrMsg = "出力するデータがありません"
                    Exit Try
                End If
            End With

            'エクセル作成
            Dim typFileInfo As FileInfo = New FileInfo(PI_FileNm)
            If typFileInfo.Exists = True Then
                ' EPPlus loads an existing file when it is given one. Deleting the file and
                ' creating a fresh FileInfo makes the package start from an empty workbook.
                typFileInfo.Delete()
                typFileInfo = New FileInfo(PI_FileNm)
            End If

            xlsFile = New ExcelPackage(typFileInfo)
            'Excelシートを追加する

            Dim xlsSheet As ExcelWorksheet
            xlsSheet = xlsFile.Workbook.Worksheets.Add("Sheet1")

            Dim ROW_COUNT As Integer

            ROW_COUNT = 1                   'Excel行数の設定

            'ヘッダの設定
            For i As Integer = 0 To PI_OutList.Count - 1
                ' Row 1 holds the headers. Each column gets the Meiryo UI font and a number
                ' format: the item's FormatStr for an xlGeneral item that has one, otherwise "@"
                ' (text).
                xlsSheet.Cells(ROW_COUNT, i + 1).Value = PI_OutList(i).JpnColNm
                xlsSheet.Column(i + 1).Style.Font.Name = "Meiryo UI"
                If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                    If PI_OutList(i).FormatStr <> "" Then
                        xlsSheet.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                    Else
                        xlsSheet.Column(i + 1).Style.Numberformat.Format = "@"
                    End If
                Else
                    xlsSheet.Column(i + 1).Style.Numberformat.Format = "@"
                End If
            Next

            ROW_COUNT = ROW_COUNT + 1       '出力行数を設定

            'ループ数分明細を出力

            For WK_RecCnt As Integer = 0 To WK_Ds.Tables(0).Rows.Count - 1
                Dim WK_DataRow As DataRow = WK_Ds.Tables(0).Rows(WK_RecCnt)
                '明細行の出力
                For WK_Cnt As Integer = 0 To PI_OutList.Count - 1
                    Dim WK_ColNm As String = PI_OutList(WK_Cnt).SqlColNm
                    Dim WK_Value As String = PI_OutList(WK_Cnt).JpnColNm

                    ' Numeric output is used only for xlGeneral items with a FormatStr: the value
                    ' is converted with CDec, and null becomes 0. Every other column gets trimmed
                    ' text with CR/LF replaced by a space, and null becomes an empty string. For
                    ' example, "A" CR/LF "B" becomes "A B".
                    If PI_OutList(WK_Cnt).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(WK_Cnt).FormatStr <> "" Then
                        If WK_DataRow.IsNull(WK_ColNm) = False Then
                            xlsSheet.Cells(ROW_COUNT, WK_Cnt + 1).Value = CDec(WK_DataRow.Item(WK_ColNm))
                        Else
                            xlsSheet.Cells(ROW_COUNT, WK_Cnt + 1).Value = 0
                        End If
                    Else
                        If WK_DataRow.IsNull(WK_ColNm) = False Then
                            xlsSheet.Cells(ROW_COUNT, WK_Cnt + 1).Value = Replace(CStr(WK_DataRow.Item(WK_ColNm)).Trim(), vbCrLf, " ")
                        Else
                            xlsSheet.Cells(ROW_COUNT, WK_Cnt + 1).Value = ""
                        End If
                    End If
                Next
                ' Data rows start at Excel row 2 and advance by one per DataSet row.
                ROW_COUNT = ROW_COUNT + 1         'Excelの行数を設定

            Next

            'セルの幅調整
            xlsSheet.Cells.AutoFitColumns()

            'ファイルを保存
            xlsFile.Save()
            COM08_OpenFile(PI_FileNm)

            ' WK_Ds is disposed and set to Nothing on success, so the guarded Finally does not
            ' dispose it a second time.
            WK_Ds.Dispose()
            WK_Ds = Nothing
            WK_Ret = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_Ds Is Nothing = False Then
                WK_Ds.Dispose()
                WK_Ds = Nothing
            End If
            If xlsFile Is Nothing = False Then
                ' Once created, xlsFile is disposed on every path, including after an exception.
                xlsFile.Dispose()
                xlsFile = Nothing
            End If
        End Try

        Return WK_Ret

    End Function

End Class
