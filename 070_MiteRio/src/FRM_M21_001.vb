' A Windows Forms screen for maintaining the auxiliary classification masters in one FarPoint
' Spread grid: customer and supplier classes 1–5, six product classes, units, honorifics, areas,
' warehouse classes, estimate descriptions, descriptions and remarks. The constructor registers
' the grid styles, reads the user's permissions, creates one repository object per master on the
' shared main connection and fills the target combo. Load restores the saved window size and shows
' the first master. The Display button or F1 reloads the chosen master. While btnF5 is enabled the
' form treats the input as unsaved, and both Display and closing ask before discarding it.
' SetSpdCellLock decides which cells of each row can be edited, and SubChangeMode switches the
' function buttons.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

''' <summary>
''' 補助分類マスタを処理します。
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

#Region "スプレッド列先頭定義"
    ''' <summary>
    ''' Column indexes of the current grid layout. SetSpdCellLock reads m_delCol, m_cdCol and
    ''' m_trkCol, and the closing handler falls back to m_cdCol, so these must point at the sheet's
    ''' real columns before either runs.
    ''' </summary>
    Private m_chgCol As Integer   '変更者
    Private m_delCol As Integer   '削除
    Private m_cdCol As Integer    'コード
    Private m_nmCol As Integer    'コード名
    Private m_nm2Col As Integer   'コード名2
    Private m_rmCol As Integer     '備考
    ''' <summary>
    ''' An empty cell in this column marks a row that has not been stored yet; SetSpdCellLock uses
    ''' that to tell new rows from existing ones.
    ''' </summary>
    Private m_trkCol As Integer   '更新日時
#End Region

#Region "変数定義"
    Const C_WIDTH_NM_BNR As Integer = 95    ' コード名
    Const C_WIDTH_NM_TANI As Integer = 55    ' コード名
    Const C_WIDTH_NM_HIN_BNR As Integer = 160   ' コード名

    Const C_WIDTH_NM_TEKIYOU As Integer = 160   ' コード名
    Const C_WIDTH_NM_BIKOU As Integer = 160   ' コード名

    ' スタイル名定数
    Private Const C_STYLENAME_DELCHK As String = "styDelChk" '削除チェック
    ''' <summary>
    ''' SetSpdDefine registers each of these style names on spdMaster once, during construction.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"    'テキスト
    Private Const C_STYLENAME_YMD As String = "styYmd"      '日付
    Private Const C_STYLENAME_INTEGER As String = "styNum" '数値

    ''' <summary>
    ''' These file names begin with a backslash, so they are appended directly to a folder path.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm" '一覧出力用帳票フォーマットファイル名
    Private Const C_WK_TXTFILE_NM As String = "\wk_補助分類登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_補助分類登録Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"  '一覧出力用帳票フォーマットのマクロ名
    Private m_bnrData As List(Of MstDef.gtypBnr)
    Private m_tekiyouData As List(Of CLS_M08_Tekiyou.gtypTekiyou)
    Private m_clsTkBnr As CLS_M31_TokskBnr
    Private m_clsSkBnr As CLS_M41_SirskBnr
    Private m_clsHnBnr As ProductClassRepository
    Private m_clsSoBnr As CLS_M49_SoukoBnr

    Private m_clsTiku As CLS_M27_Tiku
    Private m_clsTani As CLS_M21_Tani

    Private m_clsKeisyo As CLS_M22_Keisyo

    Private m_clsMiTeki As CLS_M07_MitTekiyo
    Private m_clsTekiyou As CLS_M08_Tekiyou
    Private m_clsBikou As CLS_M82_Bikou

    Private m_curTaisyo As enmTaisyo
    Private m_curSht As enmSht
    ''' <summary>
    ''' m_curRow and m_curCol remember the last current cell; a negative row means no cell has been
    ''' current, and the closing handler then uses row 0.
    ''' </summary>
    Private m_curRow As Integer '現在行
    Private m_curCol As Integer '現在列
    Private m_curEditor As Control 'カレントエディタ
    Private m_SpdMouseDownFlg As Boolean = False


    ''' <summary>
    ''' SubChangeMode sets this at the end of each call.
    ''' </summary>
    Private m_mode As MyMode


    'VER15.6.1&Ver27.5.5挿入↓
    'VER27.5.3挿入↓
    Private m_List As New List(Of MstDef.gtypMstListKoumoku) 'マスタ一覧出力項目
#End Region

#Region "コントロール定義"
    Private components As System.ComponentModel.IContainer

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>画面の初期設定を行う。</remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Errors are collected in ERR_MSG and reported once in Finally, which also marks the
        ' dialog result as Abort; an empty string means success.
        Dim ERR_MSG As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False

            '権限取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' WinForms docks controls from the back of the z-order first, so sending the panels
            ' back lets them claim their edges before spdMaster, docked Fill, takes the remaining
            ' area.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMaster.Dock = DockStyle.Fill

            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then
                ' Construction stops here when a grid style cannot be registered, so the
                ' repositories and combo items below are never created and the form is marked as
                ' aborted.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            ' Each master gets its own repository object, and all of them are built on the one
            ' main connection object FK01.gcnnMain.
            m_clsTkBnr = New CLS_M31_TokskBnr(FK01.gcnnMain)
            m_clsSkBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)
            m_clsHnBnr = New ProductClassRepository(FK01.gcnnMain)
            m_clsSoBnr = New CLS_M49_SoukoBnr(FK01.gcnnMain)
            m_clsTiku = New CLS_M27_Tiku(FK01.gcnnMain)
            m_clsTani = New CLS_M21_Tani(FK01.gcnnMain)
            m_clsKeisyo = New CLS_M22_Keisyo(FK01.gcnnMain)
            m_clsMiTeki = New CLS_M07_MitTekiyo(FK01.gcnnMain)
            m_clsTekiyou = New CLS_M08_Tekiyou(FK01.gcnnMain)
            m_clsBikou = New CLS_M82_Bikou(FK01.gcnnMain)
            m_bnrData = New List(Of MstDef.gtypBnr)
            m_tekiyouData = New List(Of CLS_M08_Tekiyou.gtypTekiyou)

            '対象分類コンボの設定
            cboTaisyo.Items.Clear()
            ' btnHyoji_Click casts the combo's SelectedIndex straight to enmTaisyo, and Load pairs
            ' index 0 with TkBnr1. The order of these 23 items must therefore follow the enum's
            ' numbering, and inserting or reordering an entry changes which master gets loaded.
            cboTaisyo.AddList("得意先分類１", enmTaisyo.TkBnr1)
            cboTaisyo.AddList("得意先分類２", enmTaisyo.TkBnr2)
            cboTaisyo.AddList("得意先分類３", enmTaisyo.TkBnr3)
            cboTaisyo.AddList("得意先分類４", enmTaisyo.TkBnr4)
            cboTaisyo.AddList("得意先分類５", enmTaisyo.TkBnr5)
            cboTaisyo.AddList("仕入先分類１", enmTaisyo.SkBnr1)
            cboTaisyo.AddList("仕入先分類２", enmTaisyo.SkBnr2)
            cboTaisyo.AddList("仕入先分類３", enmTaisyo.SkBnr3)
            cboTaisyo.AddList("仕入先分類４", enmTaisyo.SkBnr4)
            cboTaisyo.AddList("仕入先分類５", enmTaisyo.SkBnr5)
            ' The six product classification captions come from FK01 globals, not fixed text.
            cboTaisyo.AddList(FK01.gstrHIN_BNR1, enmTaisyo.HnBnr1)
            cboTaisyo.AddList(FK01.gstrHIN_BNR2, enmTaisyo.HnBnr2)
            cboTaisyo.AddList(FK01.gstrHIN_BNR3, enmTaisyo.HnBnr3)
            cboTaisyo.AddList(FK01.gstrHIN_BNR4, enmTaisyo.HnBnr4)
            cboTaisyo.AddList(FK01.gstrHIN_BNR5, enmTaisyo.HnBnr5)
            cboTaisyo.AddList(FK01.gstrHIN_BNR6, enmTaisyo.HnBnr6)
            cboTaisyo.AddList("単位", enmTaisyo.Tani)
            cboTaisyo.AddList("敬称", enmTaisyo.Keisyo)
            cboTaisyo.AddList("地区", enmTaisyo.Tiku)
            cboTaisyo.AddList("倉庫分類", enmTaisyo.SoBnr)
            cboTaisyo.AddList("見積摘要", enmTaisyo.MitTekiyo)
            cboTaisyo.AddList("摘要", enmTaisyo.Tekiyou)
            cboTaisyo.AddList("備考", enmTaisyo.Bikou)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this constructor, so the message names the class
            ' and ".ctor".
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message + vbCrLf + vbCrLf +
                      sf.GetMethod().ReflectedType.ToString + vbCrLf +
                      sf.GetMethod().Name
        Finally
            If Not (ERR_MSG = "") Then
                MessageBox.Show(ERR_MSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>初期処理を実施する。</remarks>
    Private Sub FRM_M21_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Const THIS_METHOD_NAME As String = "FRM_M21_001_Load"
        Dim ERR_MSG As String = ""
        Dim wkVal As String = ""

        Try
            'アクティブ画面更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ERR_MSG) < 0 Then
                Exit Sub
            End If

            SetShortcuts(Me, Me.GcShortcut1,
                         {
                            NameOf(txtItiranCd),
                            NameOf(txtItiranNm),
                            NameOf(txtItiranNm2)
                         }, True)

            '直前の画面位置を再現するため
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkVal) = 0 And wkVal <> "" Then
                If CInt(wkVal) = FormWindowState.Maximized Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf wkVal <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkVal) = 0 And wkVal <> "" Then
                        Me.Width = CInt(wkVal)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkVal) = 0 And wkVal <> "" Then
                        Me.Height = CInt(wkVal)
                    End If
                End If
            End If

            ' Index 0 and enmTaisyo.TkBnr1 are chosen together, so the selected combo item and the
            ' first list shown agree.
            cboTaisyo.SelectedIndex = 0
            Me.ActiveControl = cboTaisyo
            lblTaisyo.Text = cboTaisyo.SelectedItem.Text
            FncShowItiran(enmTaisyo.TkBnr1)

        Catch ex As Exception
            ERR_MSG = ex.Message + vbCrLf + vbCrLf +
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf +
                      THIS_METHOD_NAME
        Finally
            If Not (ERR_MSG = "") Then
                MessageBox.Show(ERR_MSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">FormClosingEventArgs</param>
    ''' <remarks>終了処理を実施する。</remarks>
    Private Sub FRM_M21_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An enabled btnF5 counts as unsaved input. Button2 (No) is the default, so pressing Enter
        ' keeps the form open.
        If btnF5.Enabled = True AndAlso MessageBox.Show("終了してよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            ' When no cell has been current yet, the editor reopens on row 0 in the code column.
            If m_curRow < 0 Then
                ShowEditor(0, m_cdCol)
            Else
                ShowEditor(m_curRow, m_curCol)
            End If
        Else
            ' Window state and size are written only when closing goes ahead, so a cancelled close
            ' leaves the ini file unchanged. Width and height are saved in every state, but Load
            ' applies them only when the stored state is neither maximised nor minimised.
            FK01.FK01_WriteOpeLog("終了", "")
            '画面位置の記録
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CInt(Me.Width))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CInt(Me.Height))

        End If
    End Sub

    ''' <summary>
    ''' フォームキーダウン処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">KeyEventArgs</param>
    ''' <remarks></remarks>
    Private Sub FRM_M21_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 is ignored while a custom drop-down list is open or the form is disabled, so the key
        ' cannot reload the list in those states.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub


        Select Case e.KeyCode
            Case Keys.F1   '表示
                e.Handled = True
                ' The handler is called directly with Nothing for both arguments, so it must not
                ' use sender or e.
                Call btnHyoji_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "画面制御(コントロール)"
    ''' <summary>
    ''' スプレッド初期設定
    ''' </summary>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:異常
    ''' </returns>
    ''' <remarks>スプレッドの基本設定を行い、
    ''' 列をそよそいする。</remarks>
    Private Function SetSpdDefine() As Integer
        Const THIS_METHOD_NAME As String = "SetSpdDefine" ' 自メソッド名

        Dim ERR_MSG As String = "" ' エラー内容

        ' -255 is the result if an exception occurs before any style helper has returned. A
        ' helper's non-zero result is passed back unchanged, and the remaining styles are then
        ' skipped.
        Dim intRtn As Integer = -255   ' 関数戻り値

        Try
            '基本設定
            With spdMaster
                .TabStripPolicy = TabStripPolicy.Always
                SetFocusIndicator(spdMaster)
                ChangeInputmap(spdMaster)   'VER12.1.3
                .SelectionBlockOptions = SelectionBlockOptions.None   'VER21.0.0
                'VER23.3.1↓
                '選択単位をセルに設定
                '------------------------------------------------
                .ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1
                ' Single selection with Cell as the unit, together with
                ' SelectionBlockOptions.None, limits the user to selecting one cell at a time.
                Dim objSel = .ActiveSheet.Models.Selection
                objSel.SelectionPolicy = SelectionPolicy.Single
                objSel.SelectionUnit = SelectionUnit.Cell
                '------------------------------------------------
                'VER23.3.1↑

            End With

            '操作モードを標準に設定
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            'スタイルの追加
            '----------------------------------------------------------------------------------

            '削除チェック
            intRtn = AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK,
                                            ERR_MSG,
                                            False,
                                            CellHorizontalAlignment.Center,
                                            CellVerticalAlignment.Center)

            If intRtn <> 0 Then
                ' Jumping out of the Try with GoTo still executes Finally, so any message left in
                ' ERR_MSG is shown before the result is returned.
                GoTo EXIT_FUNC
            End If


            'テキスト
            intRtn = AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT,
                                        ERR_MSG,
                                        255,
                                        True,
                                        CellHorizontalAlignment.Left,
                                        CellVerticalAlignment.Center)

            If intRtn <> 0 Then
                GoTo EXIT_FUNC
            End If

            'VER32.3.1
            '日付
            intRtn = AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD,
                                                ERR_MSG,
                                                FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate,
                                                True,
                                                CellHorizontalAlignment.Center,
                                                CellVerticalAlignment.Center)

            If intRtn <> 0 Then
                GoTo EXIT_FUNC
            End If

            '数値
            intRtn = AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER,
                                        0,
                                        0,
                                        999999999,
                                        True,
                                        ERR_MSG,
                                        True,
                                        True,
                                        True,
                                        CellHorizontalAlignment.Right,
                                        CellVerticalAlignment.Center,
                                        FarPoint.Win.Spread.CellType.LeadingZero.No
                                        )

            If intRtn <> 0 Then
                GoTo EXIT_FUNC
            End If

            'ここまで追加定義-----------------------------------------------------------------

            ' 列情報設定
            spdMaster.ActiveSheet.Columns(0).Visible = False  'VER14.2.0追加


            ' This point is reached only after all four styles were registered; the constructor
            ' treats any other result as fatal.
            intRtn = 0

        Catch ex As Exception
            ERR_MSG = ex.Message + vbCrLf + vbCrLf +
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf +
                      THIS_METHOD_NAME
        Finally
            If Not (ERR_MSG = "") Then
                MessageBox.Show(ERR_MSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

EXIT_FUNC:

        SetSpdDefine = intRtn
    End Function

    ''' <summary>
    ''' スプレッドのセルロック設定
    ''' </summary>
    ''' <param name="PI_FirstRow">開始行</param>
    ''' <param name="PI_LastRow">終了行</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0：正常
    ''' 0以外：異常
    ''' </returns>
    ''' <remarks>
    ''' スプレッドのセルロック情報を設定する。
    ''' </remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer,
                                    ByVal PI_LastRow As Integer,
                                    ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SetSpdCellLock" ' 自メソッド名
        Dim intRtn As Integer = -255                       ' 関数戻り値
        Dim intStartCol As Integer
        Dim intEndCol As Integer

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""


            ' The state is decided from row PI_FirstRow alone and applied to every row up to
            ' PI_LastRow, so a range should hold only new rows or only stored rows. The delete
            ' checkbox is editable when the user may delete or the row is new; otherwise it is
            ' locked and skipped. Rows the user may neither add (new) nor edit (stored) are locked
            ' from the delete column to the last column.
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, m_trkCol).Text = "" Then '入力単位未設定(新規行)の場合
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = False
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            End If

            'VER12.1.1&VER14.2.0修正(権限有&新規または権限有&入力単位値ありの場合)
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, m_trkCol).Text = "") _
                Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, m_trkCol).Text <> "") Then

                '削除以降の列をロック解除(削除、コード、名称、・・・(備考))
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, m_delCol + 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)

                ' The broad unlock runs first and the narrower locks follow, so reversing the
                ' order would reopen locked cells. Take, for example, m_delCol 1, m_cdCol 2,
                ' m_trkCol 6 and 8 columns. A stored, editable row first has columns 2 to 7
                ' opened, then column 2 locked here, then columns 6 and 7 locked below, which
                ' leaves 3 to 5 editable. A new row keeps column 2 open so its code can be typed.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                    'コードカラムはロック(Updateしたタイミングでロック)
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, m_cdCol, PI_LastRow, m_cdCol, genmCellState.UnEditable_Skip)
                End If

                '変更者以降の列をロック ()
                intStartCol = m_trkCol
                intEndCol = spdMaster.ActiveSheet.ColumnCount - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intStartCol, PI_LastRow, intEndCol, genmCellState.UnEditable_Skip)
            Else '新規行以外

                '削除列以降をロック
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, m_delCol, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If
            ' Errors go back only through PO_ErrMsg and are not shown here, so the caller must
            ' report them.
            intRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
            New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf +
            THIS_METHOD_NAME

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' モード切替時処理
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks>モードに応じて画面制御する。</remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Const THIS_METHOD_NAME As String = "SubChangeMode"
        Dim ERR_MSG As String = ""

        Try
            ' InitErr and Init set every button from F5 to F11, while Changed only turns on F5 and
            ' leaves the others as the previous mode set them.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    spdMaster.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Changed

                    ' Without add, edit or delete permission, F5 is left in the state the previous
                    ' mode gave it.
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    ERR_MSG = "入力パラメータが不正です。" & vbCrLf &
                              "PI_Mode = " & PI_Mode & "  " &
                              THIS_METHOD_NAME & "プロシージャ"

            End Select
            ' This is assigned after the Select, so m_mode holds the last mode requested.
            m_mode = PI_Mode
        Catch ex As Exception
            ERR_MSG = ex.Message + vbCrLf + vbCrLf +
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf +
                      THIS_METHOD_NAME
        Finally
            If Not (ERR_MSG = "") Then
                MessageBox.Show(ERR_MSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ボタン押下処理([表示]押下処理)
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>検索条件に合致するマスタ一覧を表示する。</remarks>
    Private Sub btnHyoji_Click(sender As System.Object, e As System.EventArgs) Handles btnHyoji.Click

        Const THIS_METHOD_NAME As String = "btnHyoji_Click"  '自メソッド名
        Dim ERR_MSG As String = ""  'エラーメッセージ

        Try
            ' The log entry is written before the confirmation, so it is recorded even when the
            ' user keeps the input.
            FK01.FK01_WriteOpeLog("表示", "対象分類マスタ名: " & cboTaisyo.Text)

            ' The cell editor is closed before the unsaved-input check and reopened at the active
            ' cell if the user keeps the input.
            HideEditor(True)

            '入力値の変更をチェックする(入力内容は登録されていません。破棄してもよろしいですか？)
            If btnF5.Enabled = True Then 'VER8.0.0
                ' Button2 (No) is the default, so pressing Enter keeps the current input.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Sub
                End If
            End If

            lblTaisyo.Text = cboTaisyo.SelectedItem.Text
            ' The label is set first, so the caption names the master being loaded, and the
            ' index-to-enum cast depends on the combo order set in the constructor.
            FncShowItiran(CType(cboTaisyo.SelectedIndex, enmTaisyo))

        Catch ex As Exception
            ERR_MSG = ex.Message + vbCrLf + vbCrLf +
                      New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf +
                      THIS_METHOD_NAME

        Finally
            If Not (ERR_MSG = "") Then
                MessageBox.Show(ERR_MSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
