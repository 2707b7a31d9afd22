' Maintains quantity-break unit prices for one customer, an optional delivery destination, a
' product and a unit-price type. The key area is validated and shows the customer's price settings
' and the product's standard price; btnKakutei or a product lookup then loads the stored breaks
' into spdMeisai on bgWorkerHyoji. The grid is never typed into directly: the number box
' txtItiranNum is laid over the current cell by ShowEditor and written back by HideEditor and
' CellUpdateFromEditor, which flag the row, keep quantities sorted and keep a blank row at the
' bottom. Hidden columns hold a change flag and an update counter, where -1 marks a row not yet
' stored, and a row with quantity 9999999 acts as the fixed top bracket. F5 validates new rows and
' hands the flagged rows to bgWorkerKousin, which writes inserts, updates and deletes in one
' transaction; each worker re-enables the form only in its RunWorkerCompleted handler.
#Region "Imports宣言"

Imports System.ComponentModel
Imports FarPoint.Win.Spread.Model
Imports System.Drawing.Color

#End Region

''' <summary>
''' Inherits FRM_COM01_001, from which the SyoriBtnChg calls and the SubF5Syori to SubF11Syori
''' overrides below come.
''' </summary>
Public Class FRM_M56_001
    Inherits FRM_COM01_001

#Region "列挙型定数定義"

    '画面モード
    Private Enum MyMode
        ''' <summary>
        ''' Entered when the display worker fails; SubChangeMode then hides pnl1 and sets every
        ''' footer button from F5 to F11 out of use.
        ''' </summary>
        InitErr     '画面初期化中にエラーあり
        Init        '初期状態(Enable制御用)
        Kakutei     '得意先、納入先、商品、単価区分の表示中（入力中）
        ''' <summary>
        ''' SubChangeMode has no branch for Changed, so passing it only produces the
        ''' invalid-parameter message.
        ''' </summary>
        Changed     '得意先、納入先、商品、単価区分の再検索（変更確定）中
    End Enum

    Private Enum enmSortOrder
        HinCd = 0                   '商品コード順
        Kana = 1                    '商品カナ順
        Trk = 2                     '登録順
        BnrHinCd = 3                'マスタ区分、商品コード順
    End Enum

    ''' <summary>
    ''' Column indices of spdMeisai. SetSpdDefine creates exactly six columns to match and hides
    ''' HenkoFlg and Cnter, and Left/Right navigation skips those hidden columns.
    ''' </summary>
    Enum enmCol
        ''' <summary>
        ''' Set to 1 by CellUpdateFromEditor or SetLineBackColor; KousinTokskHinTnk writes only rows
        ''' whose flag converts to 1.
        ''' </summary>
        HenkoFlg = 0           '変更フラグ
        DelBtn                 '削除ボタン列
        ToSur                  '売上数量
        UriTnkNuki             '売上単価（税抜）
        UriTnkKomi             '売上単価（税込）
        ''' <summary>
        ''' Holds the stored CNTER for rows read by the display worker and -1 for rows created on
        ''' screen; -1 is what makes a row an insert and keeps its quantity editable.
        ''' </summary>
        Cnter                  '更新回数
    End Enum

#End Region

#Region "定数定義"

    ''' <summary>
    ''' Names of the SpdComm named styles registered in SetSpdDefine; SpdAddRow and the display
    ''' completion handler assign cells by these names, so a style that fails to register makes
    ''' SetSpdDefine return -255 first.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"     '削除ボタン列スタイル
    Private Const C_STYLENAME_TEXT As String = "styText"         '文字入力可能
    Private Const C_STYLENAME_SUR As String = "stySur"           '数量
    Private Const C_STYLENAME_TANKA As String = "styTnk"         '単価

#End Region

#Region "変数定義"

    '数量別単価クラス定義
    Dim m_surTnk As New List(Of CLS_M56_SurTnk.gtypSurTnk)

    ''' <summary>
    ''' The cell the editor belongs to. ShowEditor changes these only after its bounds check, and
    ''' ResizeEditor, CellUpdateFromEditor and the key navigation all work from them.
    ''' </summary>
    Dim m_curRow As Integer                                 'スプレッドの操作中の行
    Dim m_curCol As Integer                                 'スプレッドの操作中の列
    ''' <summary>
    ''' The control currently laid over the cell, or Nothing when the cell has no editor (delete
    ''' column, hidden or non-editable cells); handlers test it before touching the editor.
    ''' </summary>
    Dim m_curEditor As Control                              '保有しているエディタコントロール
    ''' <summary>
    ''' Set on MouseDown so spdMeisai_Enter does not pull focus to the old editor before EnterCell
    ''' moves it to the clicked cell; Enter, EnterCell and LeaveCell clear it again.
    ''' </summary>
    Dim m_SpdMouseDownFlg As Boolean = False                'スプレッドにマウスがクリックされた時にTrue

    Private m_mode As MyMode                                '画面モード

    '引数/終了パラメータ
    ''' <summary>
    ''' 得意先コード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tokskCd As String
    ''' <summary>
    ''' 納入先コード（空白ならブランクをセット)
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nounyuCd As String
    ''' <summary>
    ''' 商品コード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_hinCd As String
    ''' <summary>
    ''' 単価区分
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tankaFl As String

    ''' <summary>
    ''' Filled by txtHinCd_Validated from the product master and read by SubRefresh_HanbTanka to
    ''' pick the standard price.
    ''' </summary>
    Private m_hinInfo As New CLS_M52_Hin.gtypHin            '商品マスタ情報
    ''' <summary>
    ''' Percentage from the tax-rate master for the product's sales tax class at today's date;
    ''' CellUpdateFromEditor derives the tax-included price as excluded × (100 + m_zeirit) / 100.
    ''' </summary>
    Private m_zeirit As Integer                             '税率
    ''' <summary>
    ''' Results of SubRefresh_HanbTanka; a Decimal assigned Nothing becomes 0, so when no price
    ''' applies both values are 0.
    ''' </summary>
    Private m_hanbTnk_Nuki As Decimal                       '販売単価（税抜き）
    Private m_hanbTnk_Komi As Decimal                       '販売単価（税込み）

#End Region

#Region "初期処理・終了処理"

    ''' <summary>
    ''' Lays out the panels, defines the grid, creates the master-access objects on gcnnMain and
    ''' resets the key area; an exception shows a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Try
            ' The window caption is copied from the title label so both show the same title.
            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing
            ' Docking is resolved in z-order, so sending these panels to the back lets them take
            ' their docked space first and spdMeisai, docked Fill, gets what remains.
            pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMeisai.Dock = DockStyle.Fill

            '■■■スプレッドの表示設定
            If SetSpdDefine() <> 0 Then
                ' If the grid setup fails, the error has already been shown inside SetSpdDefine
                ' and the data classes below are not created, so the form is only marked Abort.
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            '各クラスの初期化
            m_clsSurTnk = New CLS_M56_SurTnk(gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)

            ' txtItiranNum is the single floating number editor for the grid; it starts hidden,
            ' and SetEditor reconfigures its limits for each column, so the limits set here only
            ' give a starting state.
            txtItiranNum.Visible = False
            With txtItiranNum
                .orgMaxValue = 999999999
                .orgMinValue = 0
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP)     '入力桁数=9
            End With

            '★入力項目初期化
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()
            txtTokskCd.ReadOnly = False

            txtNounyuCd.Text = ""
            txtNounyuCd.CdCheck()
            txtNounyuCd.ReadOnly = False

            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            txtHinCd.ReadOnly = False

            '単価区分設定（再表示時にも呼び出すため記載）
            With cboTnkFl
                ' The item order P, C, K is relied on by index in SubModeKakutei,
                ' SubRefresh_HanbTanka and the print screen setup.
                ' Reordering these items changes which unit-price type is saved.
                .Items.Clear()

                .AddList("数量", "P")
                .AddList("ｹｰｽ", "C")
                .AddList("重量", "K")

                ' If setting SelectedIndex raises SelectedIndexChanged, SubRefresh_HanbTanka stops
                ' at its empty-code check because both code boxes were cleared above.
                .SelectedIndex() = 0
            End With

            ' Customer and product information labels start blank; txtTokskCd_Validated and
            ' txtHinCd_Validated fill them.
            lblTkaSyurui.Text = ""        '単価種類
            lblTkaKakeRate.Text = ""      '掛率
            lblTaxProcFl.Text = ""        '税処理区分

            lblTaniNm.Text = ""           '単位
            lblHanbTnk.Text = ""          '販売単価

        Catch ex As Exception
            ' The message joins the exception text with the declaring type and method name; most
            ' handlers in this form build and show their errors the same way in their Finally
            ' blocks.
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.ToString() + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this window as the active program, sets up the text-box shortcuts, restores the
    ''' window state and bounds saved by FormClosing, then enters Init mode.
    ''' </summary>
    Private Sub FRM_M56_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim strWork As String = ""

        Try
            ' A negative result ends Load before the shortcuts, window restore and Init mode;
            ' whatever text the call left in strErrMsg is still shown by the Finally block.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                '例外
                Exit Sub
            End If

            'ショートカットキーの作成（テキストボックス）
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranNum", "txtTokskCd", "txtHinCd"}, True)

            ' The INI holds CInt(WindowState) as written by FormClosing. A value equal to
            ' Com05.enmWindowState.Maximum maximizes, Minimum restores nothing, and any other
            ' value restores width, height, top and left, each only when its key was read and is
            ' non-empty.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And strWork <> "" Then
                If strWork = Com05.enmWindowState.Maximum Then

                    Me.WindowState = FormWindowState.Maximized

                ElseIf strWork = Com05.enmWindowState.Minimum Then
                    '何もしない

                Else
                    '通常サイズ
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And strWork <> "" Then
                        ' CInt throws on a non-numeric INI value; the Catch turns that into the
                        ' error message and Init mode is then not entered.
                        Me.Width = CInt(strWork)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And strWork <> "" Then
                        Me.Height = CInt(strWork)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And strWork <> "" Then
                        Me.Top = CInt(strWork)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And strWork <> "" Then
                        Me.Left = CInt(strWork)
                    End If
                End If
            End If

            '=========================================
            '初期状態に遷移
            '=========================================
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.ToString() + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' While btnF5 is enabled (Kakutei mode, a list on screen) closing asks for confirmation; No
    ''' cancels the close and puts the editor back on the current cell, or on row 0's quantity when
    ''' m_curRow is negative.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.btnF5.Enabled AndAlso MessageBox.Show("終了してよろしいですか？", "数量別売上単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            If m_curRow < 0 Then
                ShowEditor(0, enmCol.ToSur)
            Else
                ShowEditor(m_curRow, m_curCol)
            End If
            Exit Sub
        End If

        '+++++++++++++++++++++++++++++++
        '終了ボタン押下直後の操作ログ出力
        '+++++++++++++++++++++++++++++++
        FK01_WriteOpeLog("終了", "")

        'Iniファイルへの書き込み
        'ウィンドウサイズ
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString())

        'ウィンドウサイズ
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString())
        ' Width, height and position are written even when the window is maximized; Load reads
        ' them back only for a normal window state.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString())
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString())
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString())
    End Sub

#End Region

#Region "スプレッドの初期化処理"

    ''' <summary>
    ''' Applies the common SpdComm settings, single-cell selection and R1C1 references, registers
    ''' the four named styles and creates six columns with no rows. Returns 0, or -255 when a style
    ''' cannot be registered or an exception occurs.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            '■共通設定
            spdMeisai.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMeisai)
            SpdComm.ChangeInputmap(spdMeisai)

            ' Selection is limited to single cells so the floating editor corresponds to exactly
            ' one cell.
            spdMeisai.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spdMeisai.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            Dim selection As FarPoint.Win.Spread.Model.ISheetSelectionModel = spdMeisai.ActiveSheet.Models.Selection
            selection.SelectionPolicy = SelectionPolicy.Single
            selection.SelectionUnit = SelectionUnit.Cell
            spdMeisai.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal   '計算実行を高速化するため

            'スタイルの作成
            If SpdComm.AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, strErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try leaves intRtn at -255; the message SpdComm returned in strErrMsg is
                ' shown by the Finally block.
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If


            ' Quantity style: no decimals and an upper bound of 9999999, the same value used for
            ' the top-bracket row and the quantity editor's maximum.
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_SUR, 0, 0, 9999999.0, True, strErrMsg) <> 0 Then
                Exit Try
            End If

            ' Price style: gKetaTANKA_SYOSU_DISP decimals up to 999999999, matching the limits
            ' SetEditor gives the editor for both price columns.
            If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, 0, 999999999.0, True, strErrMsg) <> 0 Then
                Exit Try
            End If

            With spdMeisai.ActiveSheet
                '画面全体の項目定義
                .ColumnCount = 6
                ' No rows exist until the display worker completes; the completion handler and
                ' SpdAddRow create them.
                .RowCount = 0

                .Columns(enmCol.HenkoFlg).Visible = False
                .Columns(enmCol.Cnter).Visible = False

            End With

            intRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.ToString() + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Sets edit states for rows PI_FirstRow to PI_LastRow: the delete box is editable but skipped
    ''' by navigation, the data columns are editable, stored rows get a read-only quantity, and rows
    ''' with quantity 9999999 get a locked, read-only delete box and quantity. Returns 0, or -255
    ''' with the exception text in PO_ErrMsg for the caller to show.
    ''' </summary>
    Private Function SetSpdCellLock(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '参照用に設定
            With spdMeisai
                SpdComm.SetCellState( _
                        .ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)

                spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False

                SpdComm.SetCellState( _
                        .ActiveSheet, PI_FirstRow, enmCol.ToSur, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                ' Only PI_FirstRow's counter is read, and the result is applied to the whole
                ' range; the callers pass either a single row or the full set copied from
                ' m_surTnk.
                If spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.Cnter).Text <> "-1" Then
                    SpdComm.SetCellState( _
                        .ActiveSheet, PI_FirstRow, enmCol.ToSur, PI_LastRow, enmCol.ToSur, SpdComm.genmCellState.UnEditable_Skip)
                End If

                '追加行（最終行）に対しては常に上書き
                Dim I As Integer
                For I = PI_FirstRow To PI_LastRow
                    ' CDec of an empty cell is 0, so the blank bottom row never matches. A row at
                    ' 9999999 ends with its delete box locked and both delete and quantity
                    ' non-editable, so the top bracket can't be removed or renumbered on screen.
                    If CDec(.ActiveSheet.Cells(I, enmCol.ToSur).Value) = 9999999 Then
                        .ActiveSheet.Cells(I, enmCol.DelBtn).Locked = True

                        SpdComm.SetCellState( _
                        .ActiveSheet, I, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState( _
                        .ActiveSheet, I, enmCol.ToSur, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                Next
            End With

            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.ToString() + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().Name
        End Try

        Return intRtn
    End Function

#End Region

#Region "画面項目制御"
    ''' <summary>
    ''' 指定されたモードに応じて画面の表示/非表示や
    ''' 使用可否(Enable/Disable)を設定します.
    ''' </summary>
    ''' <param name="PI_Mode">画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            ' Each mode sets visibility, the read-only state of the key inputs and the footer
            ' buttons together; FormClosing decides whether to ask before closing from btnF5,
            ' which only Kakutei enables.
            Select Case PI_Mode
                Case MyMode.InitErr

                    pnl1.Visible = False
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '撮影データ作成
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '印刷
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init hides the grid but keeps its rows; the next display clears them by setting
                ' RowCount to 0.
                Case MyMode.Init
                    grpKey.Visible = True                '検索項目指定エリア
                    grpMeisai.Visible = False            '操作対象エリア

                    txtTokskCd.ReadOnly = False
                    txtNounyuCd.ReadOnly = False
                    txtHinCd.ReadOnly = False
                    cboTnkFl.ReadOnly = False

                    btnKakutei.Enabled = True

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '撮影データ作成
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)         '印刷
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtTokskCd

                ' Kakutei makes the key inputs read-only, so the m_ key fields captured by
                ' SubModeKakutei keep matching what is on screen while the list is edited and
                ' saved.
                Case MyMode.Kakutei
                    txtTokskCd.ReadOnly = True
                    txtNounyuCd.ReadOnly = True
                    txtHinCd.ReadOnly = True
                    cboTnkFl.ReadOnly = True

                    btnKakutei.Enabled = False

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)        '撮影データ作成
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)         '印刷
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Any other value, including Changed, only produces a message.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.ToString() + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "スプレッド操作"

#Region "スプレッドコントロールイベント"
    ''' <summary>
    ''' ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked

        ' A click on the delete checkbox marks the row changed and greys it out or restores it
        ' through SetLineBackColor.
        Call SetLineBackColor(e.Row)
    End Sub
    ''' <summary>
    ''' カラム幅変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ' A column width change moves the current cell, so the editor is refitted over it.
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' 行高さ変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' フォーカス変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_Enter(sender As Object, e As EventArgs) Handles spdMeisai.Enter
        'マウスクリック起因のフォーカス変更時はこの後に EnterCellイベント が発生するので.
        'ここでの SetFocus　を抑止.
        If Not m_SpdMouseDownFlg AndAlso m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            ' Keyboard focus arriving at the grid is forwarded to the visible editor; after a
            ' mouse click EnterCell repositions the editor instead.
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False

        ' The help line is refreshed for the current cell whenever the grid gains focus.
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    ''' <summary>
    ''' セル移動イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        ' Every cell change goes through ShowEditor, which records the new cell and lays the
        ' editor over it.
        m_SpdMouseDownFlg = False
        'カレントセルの更新
        ShowEditor(e.Row, e.Column)
    End Sub
    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMeisai.KeyDown
        'キー入力のフックをかけスプレッドの標準操作を抑止
        FncItiranKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' セル終端通過時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        ' Leaving a cell commits the editor's value through HideEditor before the grid moves on.
        m_SpdMouseDownFlg = False
        HideEditor()     'スプレッドに渡す
    End Sub
    ''' <summary>
    ''' スクロールイベント(横)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        ' Frozen columns don't scroll, so the editor is refitted only when the current column lies
        ' outside the frozen area.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount() Then
            ResizeEditor()
        End If
    End Sub
    ''' <summary>
    ''' MouseDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    ''' <summary>
    ''' スクロールイベント(縦)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        ' Same rule for vertical scrolling: frozen rows stay put, so only a non-frozen current row
        ' needs the editor moved.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount() Then
            ResizeEditor()
        End If
    End Sub
#End Region



#End Region

#Region "明細エディタコントロール操作"
    ''' <summary>
    ''' エディタコントロールを配置し使用状態にする
    ''' </summary>
    ''' <param name="PI_Row">対象スプレッドのアクティブ行（から設定先のセル範囲を取得）</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strErrMsg As String = ""
        Try
            ' Out-of-range cells are ignored, so callers may pass m_curRow - 1 or a search result
            ' unchecked; m_curRow and m_curCol then stay unchanged.
            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Or _
                PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            'カレント更新による明細表示内容更新
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            'エディタコントロールの再選択
            m_curEditor = Nothing

            ' The grid's own active cell is moved and scrolled into view as well, so the rectangle
            ' read below belongs to a visible cell.
            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            SetEditor()

            ' No editor for this cell (delete column or a non-editable cell); the Finally block
            ' then gives focus to the grid itself.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' The editor is loaded with the cell's numeric value; CDec of an empty cell gives
                ' 0, which CellUpdateFromEditor treats as no input for a blank quantity.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)

            'エディタサイズ・座標設定
            m_curEditor.Top = rect.Top + 4
            m_curEditor.Left = rect.Left + 4
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus ends on the editor when one exists and on the grid otherwise, also after an
            ' error.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub
    ''' <summary>
    ''' エディタコントロールの配置・サイズ調整
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        ' Called after scrolling or resizing to keep the editor over m_curRow, m_curCol.
        Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)

        ' A left or top of 0 or less is taken as the cell having left the visible area; the editor
        ' is then hidden, which also writes its value to the cell.
        If rect.Left <= 0 Or rect.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            ' When no editor is held, for example after it was hidden by scrolling away,
            ' ShowEditor recreates it once the cell is back in view.
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4
        End If
    End Sub
    ''' <summary>
    ''' エディタコントロール配置。テキストセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        ' Cells SpdComm reports as non-editable get no editor; this is how stored quantities, the
        ' top-bracket row and rows marked for deletion stay read-only.
        If SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.ToSur

                ' Quantities are whole numbers from 1 to 9999999 in 7 digits, so 0 can't be typed
                ' and the top-bracket value is the largest possible entry.
                txtItiranNum.orgMaxValue = 9999999
                txtItiranNum.orgMinValue = 1
                txtItiranNum.SetInputFields(7)
                m_curEditor = txtItiranNum

            Case enmCol.UriTnkNuki, enmCol.UriTnkKomi

                ' Both price columns share the price limits: 0 to 999999999 with
                ' gKetaTANKA_SYOSU_DISP decimals.
                txtItiranNum.orgMaxValue = 999999999
                txtItiranNum.orgMinValue = 0
                txtItiranNum.SetInputFields(9, gKetaTANKA_SYOSU_DISP)
                m_curEditor = txtItiranNum

            ' The delete checkbox and the hidden columns get no editor; the checkbox is toggled by
            ' the grid itself.
            Case Else
                m_curEditor = Nothing

        End Select

    End Sub
    ''' <summary>
    ''' エディタコントロールを隠し操作不可にする
    ''' </summary>
    ''' <param name="PI_SpdFocus"></param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strErrMsg As String = ""

        Try
            ' Nothing to commit when no editor is shown.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The value is written to the cell before the editor is hidden, so every path that
            ' leaves a cell (LeaveCell, navigation keys, F5, F6, scrolling out of view) keeps what
            ' was typed.
            CellUpdateFromEditor()
            Me.ActiveControl = spdMeisai

            m_curEditor.Hide()

            If PI_SpdFocus Then
                Me.ActiveControl = spdMeisai
            End If

            ' Clearing m_curEditor makes a second HideEditor call return at once.
            m_curEditor = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 操作中のセルの更新（編集中セル -> セル)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim strErrMsg As String = ""
        Dim BlnChangeFlg As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタのフォーカスを外すことで入力確定させる
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMeisai.ActiveSheet

                '以下のいずれかに該当する場合はセルの値は更新しない。
                '①セルの値が空でかつ、テキストボックスに０をセット
                If m_curCol = enmCol.ToSur Then
                    ' Quantity rule: an empty cell with the editor showing 0 is left untouched, so
                    ' merely visiting the blank bottom row does not create a changed row with
                    ' quantity 0.
                    If .Cells(m_curRow, m_curCol).Text = Nothing And _
                        m_curEditor.Text = "0" Then
                    Else
                        'スプレッドOCX内と比較する前にコンマ削除
                        'セルに空文字設定時に「0」が再表示されるため、Trimで空白削除後の内容で比較する
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            ' The comparison uses the cell text with commas removed: cell "1,000"
                            ' against editor "1000" counts as equal, so no change flag is set.
                            BlnChangeFlg = True
                            .Cells(m_curRow, m_curCol).Value = _
                                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value
                        End If
                    End If
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    'スプレッドOCX内と比較する前にコンマ削除
                    'セルに空文字設定時に「0」が再表示されるため、Trimで空白削除後の内容で比較する
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        ' The price columns use the same comma-stripped comparison but without the
                        ' empty-cell exception.
                        BlnChangeFlg = True
                        .Cells(m_curRow, m_curCol).Value = _
                            CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value
                    End If

                ElseIf Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    BlnChangeFlg = True
                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If

                If BlnChangeFlg Then

                    ' The hidden flag decides which rows KousinTokskHinTnk writes; the header
                    ' colour is only the visible mark of it.
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = 1        '変更フラグ←１
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow           '背景色変更

                    Select Case m_curCol
                        Case enmCol.ToSur
                            ' The new quantity is saved before sorting because the row it was
                            ' typed into may move.
                            Dim dec売上数量 As Decimal = CDec(.Cells(m_curRow, enmCol.ToSur).Value)

                            ' SortSpread orders rows by quantity ascending. Example: rows 100,
                            ' 9999999 and a bottom row set to 50 become 50, 100, 9999999.
                            SortSpread()        '昇順に並び替え

                            ' m_curRow still holds the pre-sort index here; when the edit was in
                            ' the bottom row a fresh blank row is appended, so the grid keeps one
                            ' empty row at the end.
                            If m_curRow = .RowCount - 1 Then
                                SpdAddRow(False)
                            End If

                            '移動すると現在行の位置がわからなくなるため、現在行をセットしなおす
                            For I As Integer = 0 To .RowCount - 1
                                ' m_curRow is re-found as the first row with the same quantity;
                                ' with duplicate quantities it lands on the upper one, which
                                ' FncErrCheck_Kousin reports on save.
                                If dec売上数量 = CDec(.Cells(I, enmCol.ToSur).Value) Then
                                    m_curRow = I
                                    Exit For
                                End If
                            Next I

                            ' Every row header colour is recomputed from that row's HenkoFlg so
                            ' the changed-row colour matches the rows' new positions.
                            For I = 0 To .RowCount - 1
                                If CInt(.Cells(I, enmCol.HenkoFlg).Value) = 1 Then
                                    .RowHeader.Rows(I).BackColor = gcolorChangeRow
                                Else
                                    .RowHeader.Rows(I).BackColor = gcolorLabelBack
                                End If
                            Next I

                        Case enmCol.UriTnkNuki
                            ' Only an edit of the tax-excluded price derives the tax-included one;
                            ' editing the included price leaves the excluded price unchanged.
                            ' Example: 123 with m_zeirit 10 gives 123 × 110 / 100 = 135.3 before
                            ' FK01_RoundDecimal applies gKetaTANKA_SYOSU_DISP and the customer's
                            ' KNG_HSU_FL.
                            Dim dec売上単価 As Decimal = FK01_RoundDecimal(CDec(.Cells(m_curRow, enmCol.UriTnkNuki).Value) * (100 + m_zeirit) / 100, gKetaTANKA_SYOSU_DISP, m_clsToksk.myData.KNG_HSU_FL)
                            .Cells(m_curRow, enmCol.UriTnkKomi).Value = dec売上単価

                    End Select
                End If
            End With
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 行の背景色変更
    ''' </summary>
    ''' <param name="PI_Row">行</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strErrMsg As String = ""
        Try

            With spdMeisai.ActiveSheet
                ' Called for checkbox clicks and by both bulk buttons; it marks the row changed
                ' unconditionally, so checking and unchecking a box still leaves the row to be
                ' written.
                .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow  '背景色変更

                .Cells(PI_Row, enmCol.HenkoFlg).Value = "1"         '変更フラグ

                ' A checked row becomes non-editable from the quantity to the last column and is
                ' painted spdDeathRowBackColor; an unchecked one has its normal edit states
                ' reapplied by SetSpdCellLock.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    SpdComm.SetCellState( _
                        spdMeisai.ActiveSheet, PI_Row, enmCol.ToSur, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                    .Cells(PI_Row, enmCol.ToSur, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    If SetSpdCellLock(PI_Row, PI_Row, strErrMsg) < 0 Then
                        Exit Try
                    End If
                End If

            End With
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 行追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow(ByVal PI_IsJogen As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try

            With spdMeisai.ActiveSheet
                ' The row is always added at the end. PI_IsJogen True makes it the top-bracket row
                ' with quantity 9999999 and a locked delete box; False makes the blank bottom row.
                .AddRows(.RowCount, 1)

                Dim I As Integer = .RowCount - 1

                .Cells(I, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                .Cells(I, enmCol.ToSur, I, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                .Cells(I, enmCol.ToSur).StyleName = C_STYLENAME_SUR
                .Cells(I, enmCol.UriTnkNuki, I, enmCol.UriTnkKomi).StyleName = C_STYLENAME_TANKA
                If PI_IsJogen Then
                    .Cells(I, enmCol.ToSur).Value = 9999999D
                    .Cells(I, enmCol.DelBtn).Locked = True
                End If

                ' Prices start at 0 and the counter at -1, so the row counts as new: its quantity
                ' stays editable and, once flagged, it is inserted.
                .Cells(I, enmCol.UriTnkNuki, I, enmCol.UriTnkKomi).Value = 0

                '更新回数←　-1
                .Cells(I, enmCol.Cnter).Value = -1

                ' SetSpdCellLock's error text lands in strErrMsg and is shown by the Finally
                ' block; -255 is then returned.
                If SetSpdCellLock(I, I, strErrMsg) < 0 Then
                    Exit Try
                End If
            End With
            intRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

#End Region

#Region "説明文表示"
    ''' <summary>
    ''' Builds the help line for a grid cell. For the price columns the range shown runs from the
    ''' previous row's quantity (0 on row 0) to this row's quantity, so a row's price covers
    ''' quantities above the row before it up to its own. Example: quantities 10 and 50 show
    ''' "10＜売上数量≦ 50" on row 1.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strFrom As String = ""
        Dim strTo As String = ""

        If PI_Row = 0 Then
            strFrom = "0"
        Else
            strFrom = spdMeisai.ActiveSheet.Cells(PI_Row - 1, enmCol.ToSur).Text
        End If

        strTo = spdMeisai.ActiveSheet.Cells(PI_Row, enmCol.ToSur).Text

        Select Case PI_Col
            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.ToSur
                lblSetumei.Text = "【売上数量】単価を設定する数量を指定してください。上行数量＜売上数量≦現在行数量 の範囲に登録単価が採用されます"
            Case enmCol.UriTnkNuki
                lblSetumei.Text = "【単価(税抜)】この数量（" & strFrom & "＜売上数量≦ " & strTo & "）の税抜単価になります"
            Case enmCol.UriTnkKomi
                lblSetumei.Text = "【単価(税込)】この数量（" & strFrom & "＜売上数量≦ " & strTo & "）の税込単価になります"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
    ''' <summary>
    ''' マスタ検索コントロール選択時に説明文を表示
    ''' （KeyDownの時にも、Enterイベントを発生させている←かなり無理やりな気もする）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtTokskCd.Enter, txtNounyuCd.Enter, txtHinCd.Enter _
                                                                      , cboTnkFl.Enter, btnKakutei.Enter
        ' The help text is chosen by the sender's Name; a name not listed falls through and blanks
        ' the label.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "txtTokskCd"
                Me.lblSetumei.Text = "【得意先】単価を設定する得意先を指定してください。必須入力です"
                Exit Sub

            Case "txtNounyuCd"
                Me.lblSetumei.Text = "【納入先】単価を設定する納入先を指定してください。指定しないこともできます"
                Exit Sub

            Case "txtHinCd"
                Me.lblSetumei.Text = "【商品】単価を設定する商品を指定してください。必須入力です"
                Exit Sub

            Case "cboTnkFl"
                Me.lblSetumei.Text = "【単価区分】単価を設定する単価区分を選択してください"
                Exit Sub

            Case "btnKakutei"
                Me.lblSetumei.Text = "【単価入力へ進む】クリックすると数量別単価を表示します"
                Exit Sub

            Case Else


        End Select
        Me.lblSetumei.Text = ""
    End Sub
    ''' <summary>
    ''' ボタンフォーカス取得時に説明文を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' Same scheme for the footer buttons; F7, F8, F9 and F11 get an empty help line.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
                Exit Sub

            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して得意先、納入先、商品指定に戻ります"
                Exit Sub

            Case "btnF7"
                Me.lblSetumei.Text = ""
                Exit Sub

            Case "btnF8"
                Me.lblSetumei.Text = ""
                Exit Sub

            Case "btnF9"
                Me.lblSetumei.Text = ""
                Exit Sub

            Case "btnF10"
                Me.lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
                Exit Sub

            Case "btnF11"
                Me.lblSetumei.Text = ""
                Exit Sub

            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
                Exit Sub

            Case Else

        End Select

        Me.lblSetumei.Text = ""
    End Sub

#End Region

#Region "前処理"

    ''' <summary>
    ''' Key presses in the floating editor go through the same navigation as keys pressed in the
    ''' grid.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow
        'キー入力のフックをかけスプレッドの標準操作を抑止
        FncItiranKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' 一覧のキー操作をフックする（スプレッドの標準操作による競合を防ぐ）
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim blnRtn As Boolean

        ' Tab from a control whose name starts with txtItiran or cboItiran moves focus to the
        ' control after spdMeisai in tab order and is consumed, so Tab leaves the grid area; every
        ' other key and control gets the base handling.
        If Mid(Me.ActiveControl.Name(), 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name(), 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                blnRtn = True
            Else
                blnRtn = MyBase.ProcessDialogKey(keyData)
            End If
        Else
            blnRtn = MyBase.ProcessDialogKey(keyData)
        End If

        Return blnRtn
    End Function
    ''' <summary>
    ''' 一覧でのキー操作（EditorホストからのActiveCellの移動）
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strMsg As String = ""
        Try
            '■ドロップダウン中
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            Dim intRow As Integer, intCol As Integer

            '■一覧移動処理
            Select Case e.KeyCode
                ' Only unmodified keys navigate; with Ctrl, Alt or Shift held the key is left
                ' unhandled.
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        '未入力 → 次項目へ移動
                        HideEditor()
                        ' The editor is committed before SubSearchNextCell picks the next cell
                        ' from the current one, and ShowEditor moves there.
                        SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, intRow, intCol)
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' At the grid edges the key is left unhandled: Up on row 0, Down on the
                        ' last row, Left or Home on column 0, Right or End on the last column.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow - 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow + 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        ' Left leaves the cell only when the caret is at position 0 with no
                        ' selection; otherwise it moves the caret inside the editor.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Hidden columns are skipped. Example: Left from ToSur (2) lands on DelBtn
                        ' (1); Left from DelBtn finds only hidden column 0, so intCol stays 1 and
                        ' the same cell is shown again.
                        For I As Integer = m_curCol - 1 To 0 Step -1
                            If spdMeisai.ActiveSheet.Columns(I).Visible = True Then
                                intCol = I
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            '現在文字のつづきがある場合、次項目へ移動しない。
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Right leaves the cell only when the caret is at the end of the text
                            ' with no selection.
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            '現在文字のつづきがある場合、次項目へ移動しない。
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Example: Right from UriTnkKomi (4) meets only the hidden Cnter column
                        ' (5), so intCol stays 4 and the same cell is shown again.
                        For I As Integer = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                            If spdMeisai.ActiveSheet.Columns(I).Visible = True Then
                                intCol = I
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            'すでに先頭の場合は処理を抑止
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow
                        ' Home goes to column 1, the delete checkbox, which is the first visible
                        ' column.
                        intCol = 1
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                            'すでに末尾の場合は処理を抑止
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            '現在文字のつづきがある場合、末尾へ移動しない
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            '現在文字のつづきがある場合、末尾へ移動しない
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        intRow = m_curRow
                        ' End goes to the tax-included price, the last visible column.
                        intCol = enmCol.UriTnkKomi
                        ShowEditor(intRow, intCol)
                    End If


            End Select

        Catch ex As Exception
            strMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returns whether the key was consumed, the same value left in e.Handled for the grid or
        ' editor.
        Return e.Handled
    End Function

    ''' <summary>
    ''' 得意先単位の単価登録状況初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg">処理中に発生したエラー内容</param>
    ''' <remarks></remarks>
    Private Sub InitControl(ByRef PO_ErrMsg As String)
        ' Only clears PO_ErrMsg; the save completion handler calls it before returning to Init
        ' mode.
        Try
            PO_ErrMsg = ""
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                                                                                        GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                                                                                        System.Reflection.MethodInfo.GetCurrentMethod().Name
        End Try
    End Sub

#End Region

#Region "フッターボタン押下"


    ''' <summary>
    ''' F5押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim blnWorkerStarted As Boolean = False

        Try

            ' A value still in the editor is written to its cell first so it is part of the save.
            HideEditor()
            lblSetumei.Text = ""

            Me.Enabled = False                                              'すべての入力機能捨て
            Me.Cursor = Cursors.WaitCursor                                  'カーソルを砂時計に変更
            Ani_ProgressRev1.StartDsp()                                     'プログレスDSP

            ' On a failed check FncErrCheck_Kousin has already shown the message and placed the
            ' editor on the offending cell; Exit Sub still runs the Finally below, which restores
            ' the form because no worker was started.
            If FncErrCheck_Kousin() < 0 Then
                Exit Sub
            End If

            ' From here the form stays disabled until bgWorkerKousin_RunWorkerCompleted re-enables
            ' it.
            blnWorkerStarted = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnWorkerStarted = False Then
                Me.Enabled = True                                               'すべての入力機能解除
                Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F6押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""
        Try
            '処理確認

            HideEditor()

            ' HideEditor above has already written the editor value. No puts the editor back; Yes
            ' returns to Init mode, which hides the grid without writing anything.
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "数量別売上単価登録", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.ToSur)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If


            '処理
            '★得意先単位の単価登録状況初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F7押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub
    ''' <summary>
    ''' F8押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>
    ''' F9押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' F10押下時
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Try
            ' Opens the output screen modally with the same codes and unit-price type; F10 shows
            ' InUse while it is open and is set back to CanUse in the Finally block.
            Dim frmPrint As New FRM_M56_002

            '検索項目を設定
            frmPrint.txtTokskCd.Text = txtTokskCd.Text
            frmPrint.txtTokskCd.CdCheck()
            frmPrint.txtNounyuCd.Text = txtNounyuCd.Text
            frmPrint.txtNounyuCd.CdCheck()
            frmPrint.txtHinCd.Text = txtHinCd.Text
            frmPrint.txtHinCd.CdCheck()

            '単価区分設定
            With frmPrint.cboTnkFl
                .Items.Clear()

                .AddList("数量", "P")
                .AddList("ｹｰｽ", "C")
                .AddList("重量", "K")

                .SelectedIndex = cboTnkFl.SelectedIndex
            End With

            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            frmPrint.ShowDialog(Me)

            '出力画面側で印刷実行後に証跡OpeLogが書き込まれず、INIファイルへの書き込み処理中に例外が発生するため。
            frmPrint.Dispose()


        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub
    ''' <summary>
    ''' F11押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "登録処理(F5)"

    Private Function FncErrCheck_Key() As Integer
        Dim intRtn As Integer = -255
        Dim strErrMsg As String = ""
        Try
            ' Customer and product are required, the delivery destination may be empty. On failure
            ' the message is shown, focus goes to the empty box and -255 is returned.
            If txtTokskCd.Text = "" Then
                MessageBox.Show("得意先を入力して下さい", "数量別売上単価登録", _
                                                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskCd
                Exit Try

            End If


            If txtHinCd.Text = "" Then
                MessageBox.Show("商品を入力して下さい", "数量別売上単価登録", _
                                                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinCd
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            ' This Finally block re-enables the form and stops the progress display only when the
            ' check fails. On success the form stays disabled until the display worker completes.
            If intRtn <> 0 Then
                Me.Enabled = True                                               'すべての入力機能解除
                Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
                Ani_ProgressRev1.EndDsp()
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
    ''' <summary>
    ''' 登録時エラーチェック（存在チェック以外)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Kousin() As Integer
        Dim intRtn As Integer = -255

        Dim strErrMsg As String = ""
        Dim IntErrRow As Integer = -1
        Dim IntErrCol As Integer = -1

        Try
            Dim I As Integer
            '追加行を除く全行
            With spdMeisai.ActiveSheet
                ' Rows up to RowCount - 2, so the blank bottom row is skipped; only rows that are
                ' new (counter -1) and not marked for deletion are checked.
                For I = 0 To .RowCount - 2
                    If CBool(.Cells(I, enmCol.DelBtn).Value) = False AndAlso CInt(.Cells(I, enmCol.Cnter).Value) = -1 Then
                        '追加行の場合
                        If CInt(.Cells(I, enmCol.ToSur).Value) = 0 Then
                            ' A blank quantity converts to 0, so a new row without a quantity
                            ' stops the save here.
                            strErrMsg = "売上数量を入力して下さい。"
                            IntErrRow = I
                            IntErrCol = enmCol.ToSur
                            Exit Try
                        End If
                        'その行より上に売上数量が等しい行が無いこと
                        For intWork As Integer = 0 To I - 1
                            ' Quantities are compared as displayed text. Example: a new row 3
                            ' showing 100 while row 1 also shows 100 is reported as a duplicate on
                            ' row 3.
                            If .Cells(intWork, enmCol.ToSur).Text = .Cells(I, enmCol.ToSur).Text Then
                                strErrMsg = "売上数量が重複しています"
                                IntErrRow = I
                                IntErrCol = enmCol.ToSur
                                Exit Try
                            End If
                        Next
                        ' The row below is checked too; I + 1 is at most RowCount - 1, the blank
                        ' bottom row, whose empty text doesn't match a filled quantity.
                        If .Cells(I + 1, enmCol.ToSur).Text = .Cells(I, enmCol.ToSur).Text Then
                            'その行の下に売上数量が等しい行が無いこと
                            strErrMsg = "売上数量が重複しています"
                            IntErrRow = I
                            IntErrCol = enmCol.ToSur
                            Exit Try
                        End If

                    End If
                Next
            End With

            intRtn = 0

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            ' On a row error the form is re-enabled, the editor is placed on the offending cell,
            ' the message is shown, and strErrMsg is cleared so it isn't shown twice; cursor and
            ' progress display are restored by SubF5Syori's Finally.
            If IntErrRow <> -1 And IntErrCol <> -1 Then
                Me.Enabled = True

                Me.ActiveControl = spdMeisai
                ShowEditor(IntErrRow, IntErrCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            ' Reached with text only when an exception occurred; IntErrRow is then still -1 and no
            ' cell is focused.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 数量別単価更新
    ''' </summary>
    ''' <returns>0:正常終了  -255:例外エラー</returns>
    ''' <remarks>※エラーチェックは事前に済ませた状態で</remarks>
    Private Function KousinTokskHinTnk() As Integer

        Dim strErrMsg As String = ""
        Dim I As Integer
        Dim WriteData As New List(Of CLS_M56_SurTnk.gtypSurTnk)
        Dim WK_WriteData As New CLS_M56_SurTnk.gtypSurTnk
        Dim intRtn As Integer = -255

        Try
            With spdMeisai.ActiveSheet
                ' Every row but the blank bottom one is turned into a command when flagged: new
                ' and not deleted gives Add, new and deleted gives nothing because it was never
                ' stored, stored and deleted gives Del except for the 9999999 top bracket, stored
                ' and not deleted gives Upd.
                For I = 0 To .RowCount - 2
                    WK_WriteData.Initialize()
                    If CInt(.Cells(I, enmCol.HenkoFlg).Value) = 1 Then
                        If .Cells(I, enmCol.Cnter).Text = "-1" Then
                            If Not CBool(.Cells(I, enmCol.DelBtn).Value) Then
                                WK_WriteData.KousinSiji = MstDef.defKousin.Add    'INSERT
                            End If
                        Else
                            If CBool(.Cells(I, enmCol.DelBtn).Value) Then
                                If CDec(.Cells(I, enmCol.ToSur).Value) <> 9999999 Then
                                    WK_WriteData.KousinSiji = MstDef.defKousin.Del    'DELETE
                                End If
                            Else
                                WK_WriteData.KousinSiji = MstDef.defKousin.Upd    'UPDATE
                            End If
                        End If
                    End If

                    ' A KousinSiji of 0 here stands for no command assigned above, and the row is
                    ' not written.
                    If WK_WriteData.KousinSiji <> 0 Then

                        ' The key values come from the fields captured by SubModeKakutei when the
                        ' list was displayed, not from the text boxes.
                        WK_WriteData.TOKSK_CD = m_tokskCd
                        WK_WriteData.NOUNYU_CD = m_nounyuCd
                        WK_WriteData.HIN_CD = m_hinCd
                        WK_WriteData.TANKA_FL = m_tankaFl

                        WK_WriteData.TO_SUR = CInt(.Cells(I, enmCol.ToSur).Value)

                        ' Deletes carry only the keys and quantity; Add and Upd also carry both
                        ' prices and the counter, which is -1 for Add and the stored value for
                        ' Upd.
                        If WK_WriteData.KousinSiji = MstDef.defKousin.Add Or WK_WriteData.KousinSiji = MstDef.defKousin.Upd Then
                            WK_WriteData.URI_TNK_NUKI = CDec(.Cells(I, enmCol.UriTnkNuki).Value)
                            WK_WriteData.URI_TNK_KOMI = CDec(.Cells(I, enmCol.UriTnkKomi).Value)

                            WK_WriteData.CNTER = CInt(.Cells(I, enmCol.Cnter).Value)
                        End If

                        WriteData.Add(WK_WriteData)
                    End If
                Next I
            End With

            ' All commands are written in one call; its message comes back in strErrMsg, is shown
            ' in Finally, and -255 is returned.
            If SurHinTnkWriteList(WriteData, strErrMsg) < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 数量別単価マスタ更新（リスト渡し）
    ''' </summary>
    ''' <param name="PI_WriteData">UPDATE用データ[in]</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ[out]</param>
    ''' <returns> 0:正常
    '''          -255:例外エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function SurHinTnkWriteList(ByRef PI_WriteData As List(Of CLS_M56_SurTnk.gtypSurTnk), ByRef PO_ErrMsg As String) As Integer
        Dim blnTransStart As Boolean
        Dim intRtn As Integer = -255
        Dim I As Integer
        Dim WK_WriteData As CLS_M56_SurTnk.gtypSurTnk
        Dim intWK_Rtn As Integer
        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list returns 0 without logging or opening a transaction, so a
            ' save with no changes still completes normally.
            If PI_WriteData Is Nothing Then
            ElseIf PI_WriteData.Count = 0 Then

            Else
                '操作ログ出力
                FK01_WriteOpeLog("更新", "得意先コード: " + Me.txtTokskCd.Text + ", 商品コード: " + Me.txtHinCd.Text)

                ' All commands run in one transaction on m_clsSurTnk.m_Com01 in list order, which
                ' is grid order, ascending quantity.
                If m_clsSurTnk.m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    blnTransStart = True
                    For I = 0 To PI_WriteData.Count - 1
                        WK_WriteData = PI_WriteData(I)

                        Select Case WK_WriteData.KousinSiji
                            Case MstDef.defKousin.Del
                                ' The first non-zero result leaves the loop with PO_ErrMsg from
                                ' the data class, and Finally rolls back because blnTransStart is
                                ' still True.
                                intWK_Rtn = m_clsSurTnk.FncDelete(WK_WriteData, False, PO_ErrMsg)
                                If intWK_Rtn <> 0 Then
                                    Exit Try
                                End If

                            Case MstDef.defKousin.Add
                                intWK_Rtn = m_clsSurTnk.FncInsert(WK_WriteData, False, PO_ErrMsg)
                                If intWK_Rtn <> 0 Then
                                    Exit Try
                                End If

                            Case MstDef.defKousin.Upd
                                intWK_Rtn = m_clsSurTnk.FncUpdate(WK_WriteData, False, PO_ErrMsg)
                                If intWK_Rtn <> 0 Then
                                    Exit Try
                                End If
                        End Select
                    Next I

                    ' blnTransStart is cleared only after Commit returns, so an exception thrown
                    ' by Commit also triggers the rollback in Finally.
                    m_clsSurTnk.m_Com01.Commit()
                    blnTransStart = False
                End If

            End If

            intRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                                   GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                                   System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If (intRtn <> 0) And blnTransStart = True Then
                m_clsSurTnk.m_Com01.RollBack()
                blnTransStart = False
            End If
        End Try
        Return intRtn
    End Function

    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Try
            ' e.Result starts at -255, so an exception, which is swallowed here, still reports
            ' failure to RunWorkerCompleted.
            e.Result = -255

            Dim intRtn As Integer = -255

            intRtn = KousinTokskHinTnk()

            e.Result = intRtn

        Catch ex As Exception

        End Try
    End Sub

#Region "BackgruoundWorker進捗通知"
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
        '今はしない。
    End Sub

#End Region

#Region "BackgruoundWorker完了通知"
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            ' -255 from the worker goes to FK01_FncToTopGamenEx with this window's handle and
            ' leaves the list on screen; any other result returns to Init mode, which hides the
            ' grid.
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            Else
                '★得意先単位の単価登録状況初期化
                InitControl(strErrMsg)

                '印刷用データ設定。（初期）画面表示。
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                                                                    GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                                                                    System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            ' The form, cursor and progress display are restored here on every path, ending the
            ' disabled period SubF5Syori started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#End Region

#Region "照会処理(F4)"

    Private Sub btnKakutei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKakutei.Click
        SubModeKakutei()
    End Sub
    ''' <summary>
    ''' Shared by btnKakutei and the product lookup. Disables the form, logs the search, checks the
    ''' required codes, captures the key values into fields and starts bgWorkerHyoji, which reads
    ''' those fields rather than the controls.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim strErrMsg As String = ""
        Dim blnWorkerStarted As Boolean = False

        Try
            lblSetumei.Text = ""

            Me.Enabled = False                                              'すべての入力機能捨て
            Me.Cursor = Cursors.WaitCursor                                  'カーソルを砂時計に変更
            Ani_ProgressRev1.StartDsp()                                     'プログレスDSP

            '操作ログ出力
            FK01_WriteOpeLog("検索", "得意先コード: " + Me.txtTokskCd.Text + ", 商品コード: " + Me.txtHinCd.Text)

            ' FncErrCheck_Key has already shown its message; the Finally below restores the form
            ' because the worker was not started.
            If FncErrCheck_Key() <> 0 Then
                Exit Sub
            End If

            m_tokskCd = txtTokskCd.Text
            m_nounyuCd = txtNounyuCd.Text
            m_hinCd = txtHinCd.Text
            ' Index 0 gives P, 1 gives C, and every other index, including -1 with nothing
            ' selected, gives K.
            If cboTnkFl.SelectedIndex = 0 Then
                m_tankaFl = "P"
            ElseIf cboTnkFl.SelectedIndex = 1 Then
                m_tankaFl = "C"
            Else
                m_tankaFl = "K"
            End If
            ' Once the worker is started, bgWorkerHyoji_RunWorkerCompleted is responsible for
            ' re-enabling the form.
            blnWorkerStarted = True
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnWorkerStarted = False Then
                Me.Enabled = True                                               'すべての入力機能解除
                Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

#Region "表示処理(BackGroundWorker)"
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try
            e.Result = -255

            Dim intRtn As Integer = -255

            '検索
            Call m_clsSurTnk.m_Joken.Initialize()
            ' The search conditions are reset and filled from the captured key fields; the
            ' unit-price type repeats the P/C/K choice, so any value other than P or C becomes K.
            m_clsSurTnk.m_Joken.TokskCd = m_tokskCd
            m_clsSurTnk.m_Joken.NounyuCd = m_nounyuCd
            m_clsSurTnk.m_Joken.HinCd = m_hinCd
            If m_tankaFl = "P" Then
                m_clsSurTnk.m_Joken.TankaFl = "P"
            ElseIf m_tankaFl = "C" Then
                m_clsSurTnk.m_Joken.TankaFl = "C"
            Else
                m_clsSurTnk.m_Joken.TankaFl = "K"
            End If

            ' GetTokskSurTnk fills m_surTnk, which the completion handler reads; return codes 0
            ' and 15 are both taken as success, any other code leaves e.Result at -255.
            intRtn = m_clsSurTnk.GetTokskSurTnk(m_surTnk, strErrMsg)
            Select Case intRtn
                Case 0, 15
                    e.Result = 0
                Case Else
                    Exit Try
            End Select

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "BackgruoundWorker進捗通知"
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As System.Object, ByVal e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
        '今はしない。
    End Sub
#End Region

#Region "BackgruoundWorker完了通知"
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""
        Dim I As Integer

        Try
            ' A failed read switches to InitErr, which hides pnl1 and sets the footer buttons out
            ' of use, and then calls FK01_FncToTopGamenEx.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            Else

                'スプレッド表示用にスプレッドを初期化して表示する
                With spdMeisai.ActiveSheet

                    ' RowCount is set to 0 first so rows from a previous display are dropped
                    ' before the new count is applied.
                    .RowCount = 0

                    .RowCount = m_surTnk.Count

                    If .RowCount <> 0 Then

                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        .Cells(0, enmCol.ToSur, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                        .Cells(0, enmCol.ToSur, .RowCount - 1, enmCol.ToSur).StyleName = C_STYLENAME_SUR
                        .Cells(0, enmCol.UriTnkNuki, .RowCount - 1, enmCol.UriTnkNuki).StyleName = C_STYLENAME_TANKA
                        .Cells(0, enmCol.UriTnkKomi, .RowCount - 1, enmCol.UriTnkKomi).StyleName = C_STYLENAME_TANKA


                        ' Only quantity, prices and counter are copied; HenkoFlg stays empty, so
                        ' loaded rows that are not edited are not written on save.
                        For I = 0 To m_surTnk.Count - 1
                            .Cells(I, enmCol.ToSur).Value = m_surTnk.Item(I).TO_SUR
                            .Cells(I, enmCol.UriTnkNuki).Value = m_surTnk.Item(I).URI_TNK_NUKI
                            .Cells(I, enmCol.UriTnkKomi).Value = m_surTnk.Item(I).URI_TNK_KOMI
                            .Cells(I, enmCol.Cnter).Value = m_surTnk.Item(I).CNTER
                        Next

                        If SetSpdCellLock(0, .RowCount - 1, strErrMsg) < 0 Then
                            Exit Try
                        End If

                    Else
                        ' With nothing stored, a top-bracket row (quantity 9999999, counter -1) is
                        ' created and flagged changed, so a save inserts it even if no other rows
                        ' are added.
                        If SpdAddRow(True) < 0 Then
                            Exit Try
                        End If
                        .RowHeader.Rows(0).BackColor = gcolorChangeRow '背景色変更

                        .Cells(0, enmCol.HenkoFlg).Value = 1
                        ' The quantity is set to text formatted with gstrFmtSurSyosuDisp,
                        ' replacing the numeric 9999999 SpdAddRow wrote.
                        .Cells(0, enmCol.ToSur).Value = Format(9999999D, gstrFmtSurSyosuDisp)
                        .Cells(0, enmCol.UriTnkNuki).Value = 0
                        .Cells(0, enmCol.UriTnkKomi).Value = 0
                        .Cells(0, enmCol.Cnter).Value = -1

                        If SetSpdCellLock(0, 0, strErrMsg) < 0 Then
                            Exit Try
                        End If
                    End If

                End With

                ' A blank bottom row is always appended; the loops that stop at RowCount - 2 rely
                ' on it being the last row.
                If SpdAddRow(False) < 0 Then
                    Exit Try
                End If

                Me.Enabled = True                                               'すべての入力機能解除
                Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
                Ani_ProgressRev1.EndDsp()

                '最初のセルにカーソルを移動
                spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                ' The grid is shown and the cursor starts on row 0's delete box, which has no
                ' editor, so focus goes to the grid itself.
                grpMeisai.Visible = True

                ShowEditor(0, enmCol.DelBtn)
                ShowSetumei(0, enmCol.DelBtn)

                ' Kakutei locks the key inputs and enables F5 and F6 for the loaded list.
                SubChangeMode(MyMode.Kakutei)

            End If

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            ' This Finally re-enables the form on every path, including the error path, so a
            ' display attempt never leaves the form disabled.
            Me.Enabled = True                                               'すべての入力機能解除
            Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region
#End Region

#Region "条件入力エリア操作(得意先コード/納入先コード/商品コード/単価区分)"
    ''' <summary>
    ''' マスタ検索コントロール操作中のキー操作による画面処理
    ''' ＜対象コントロール＞
    '''　・得意先検索コントロール
    '''　・商品検索コントロール
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd.KeyDown, txtHinCd.KeyDown
        Dim txt As Ctl_GcCdBox = CType(sender, Ctl_GcCdBox)

        ' Enter with a code moves to the next control; Enter on an empty box opens the lookup as
        ' if F4 had been pressed.
        If e.KeyCode = Keys.Enter Then
            If txt.Text <> "" Then
                Me.SelectNextControl(txt, True, True, True, True)
            Else
                txt.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' マスタ検索コントロールによる照会操作⇒得意先コード情報を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtTokskCd.SansyoSelected, txtNounyuCd.SansyoSelected
        Dim txt As Ctl_GcCdBox = CType(sender, Ctl_GcCdBox)

        ' After a customer or delivery lookup focus simply moves on; the product lookup has its
        ' own handler that also starts the search.
        Me.SelectNextControl(txt, True, True, True, True)
    End Sub
    ''' <summary>
    ''' 検索コントロールでの入力検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokskCd.Validated

        Dim strErrMsg As String = ""

        Try
            ' An empty code leaves the labels and the customer values held by m_clsSurTnk as they
            ' were.
            If txtTokskCd.Text = "" Then
                Exit Try
            End If

            ' An unknown code empties the box; the message GetOneToksk returned is shown by the
            ' Finally block.
            If m_clsToksk.GetOneToksk(txtTokskCd.Text, strErrMsg) <> 0 Then
                txtTokskCd.Text = ""
                Exit Try
            End If

            Select Case m_clsToksk.myData.TKA_SYURUI
                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    lblTkaSyurui.Text = "標準売上単価"
                Case FKDef.genmTokskTkaSyurui.UriTka1
                    lblTkaSyurui.Text = "売上単価1"
                Case FKDef.genmTokskTkaSyurui.UriTka2
                    lblTkaSyurui.Text = "売上単価2"
                Case FKDef.genmTokskTkaSyurui.UriTka3
                    lblTkaSyurui.Text = "売上単価3"
                Case FKDef.genmTokskTkaSyurui.UriTka4
                    lblTkaSyurui.Text = "売上単価4"
            End Select

            lblTkaKakeRate.Text = m_clsToksk.myData.TKA_KAKE_RATE & "%"      '掛率

            Select Case m_clsToksk.myData.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.SeiqSoto
                    lblTaxProcFl.Text = "請求時外税"
                Case FKDef.genmTaxProcFl.DenSoto
                    lblTaxProcFl.Text = "伝票毎外税"
                Case FKDef.genmTaxProcFl.DenUti
                    lblTaxProcFl.Text = "伝票毎内税"
                Case FKDef.genmTaxProcFl.Nasi
                    lblTaxProcFl.Text = "税計算なし"
            End Select

            ' The customer's rate, price type and rounding flag are copied into m_clsSurTnk, where
            ' SubRefresh_HanbTanka reads them.
            m_clsSurTnk.m_tokTKA_KAKE_RATE = m_clsToksk.myData.TKA_KAKE_RATE
            m_clsSurTnk.m_tokTKA_SYURUI = m_clsToksk.myData.TKA_SYURUI
            m_clsSurTnk.m_tokKNG_HSU_FL = m_clsToksk.myData.KNG_HSU_FL

            Call SubRefresh_HanbTanka()                                 '販売単価

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the unit-price type recalculates the standard price shown.
    ''' </summary>
    Private Sub cboTnkFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTnkFl.SelectedIndexChanged
        Call SubRefresh_HanbTanka()
    End Sub

    Private Sub txtHinCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinCd.SansyoSelected
        ' Validation runs directly with Nothing arguments, then the list is opened without waiting
        ' for Enter or btnKakutei.
        txtHinCd_Validated(Nothing, Nothing)

        '照会後、強制的に確定
        SubModeKakutei()
    End Sub
    ''' <summary>
    ''' 検索コントロールでの入力検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCd.Validated

        Dim strErrMsg As String = ""

        Try
            If txtHinCd.Text = "" Then
                Exit Try
            End If

            '商品マスタから情報取得
            m_hinInfo.Initialize(False)

            ' m_hinInfo is reset before the read; an unknown product empties the box and leaves
            ' m_hinInfo in its reset state.
            If m_clsHin.GetOneHin(txtHinCd.Text, m_hinInfo, strErrMsg) <> 0 Then
                txtHinCd.Text = ""
                Exit Try
            End If

            '税率マスタから税率取得（商品課税区分を基に)
            If m_clsKazei.GetZeirit(m_hinInfo.KAZEI_URICD, Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), m_zeirit, strErrMsg) <> 0 Then
                Exit Try
            End If

            lblTaniNm.Text = m_hinInfo.TANI_NM                          '単位
            ' The standard price is refreshed here after the tax rate has been read.
            Call SubRefresh_HanbTanka()                                 '販売単価

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Computes the customer's standard price for the selected product and unit-price type: the
    ''' product price picked by the customer's price type, times the customer's rate percent,
    ''' rounded with the customer's rounding flag, then shown tax-included or tax-excluded depending
    ''' on the customer's tax processing.
    ''' </summary>
    Private Sub SubRefresh_HanbTanka()
        Dim strErrMsg As String = ""

        Try
            '単価、単価区分、掛率、税率、税処理区分に対する動的なデータを更新する
            m_hanbTnk_Nuki = Nothing
            m_hanbTnk_Komi = Nothing
            lblHanbTnk.Text = ""

            ' Both codes must be present; otherwise the values stay 0 and the label stays blank.
            If txtTokskCd.Text = "" Or txtHinCd.Text = "" Then
                Exit Try
            End If

            '販売単価計算（掛率・単価区分を利用)

            Dim intWork As Integer

            With m_hinInfo


                ' Case type uses the product's case price for every customer price type in the
                ' enum range HyojunUri to UriTka4.
                If cboTnkFl.SelectedIndex = 1 Then
                    ' ｹｰｽ 時はこの計算を使うらしい
                    Select Case m_clsSurTnk.m_tokTKA_SYURUI
                        Case FKDef.genmTokskTkaSyurui.HyojunUri To FKDef.genmTokskTkaSyurui.UriTka4
                            m_hanbTnk_Nuki = .HURI_CASE_TNK_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .HURI_CASE_TNK_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case Else
                            m_hanbTnk_Nuki = Nothing
                            m_hanbTnk_Komi = Nothing
                    End Select

                ElseIf cboTnkFl.SelectedIndex = 0 Then
                    ' Quantity type picks the product price matching the customer's price type.
                    ' Example: HURI_TNK_NUKI 200 with rate 85 gives 200 × 85 / 100 = 170.
                    Select Case m_clsSurTnk.m_tokTKA_SYURUI
                        Case FKDef.genmTokskTkaSyurui.HyojunUri
                            m_hanbTnk_Nuki = .HURI_TNK_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .HURI_TNK_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case FKDef.genmTokskTkaSyurui.UriTka1
                            m_hanbTnk_Nuki = .URI_TNK1_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .URI_TNK1_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case FKDef.genmTokskTkaSyurui.UriTka2
                            m_hanbTnk_Nuki = .URI_TNK2_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .URI_TNK2_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case FKDef.genmTokskTkaSyurui.UriTka3
                            m_hanbTnk_Nuki = .URI_TNK3_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .URI_TNK3_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case FKDef.genmTokskTkaSyurui.UriTka4
                            m_hanbTnk_Nuki = .URI_TNK4_NUKI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                            m_hanbTnk_Komi = .URI_TNK4_KOMI * m_clsSurTnk.m_tokTKA_KAKE_RATE / 100
                        Case Else
                            m_hanbTnk_Nuki = Nothing
                            m_hanbTnk_Komi = Nothing
                    End Select
                End If
            End With


            ' For weight (index 2) neither branch sets a price, so both values are still 0 here
            ' and the label shows 0 in the price format.
            intWork = FK01.gKetaTANKA_SYOSU_DISP
            m_hanbTnk_Nuki = FK01.FK01_RoundDecimal(m_hanbTnk_Nuki, intWork, m_clsSurTnk.m_tokKNG_HSU_FL)
            m_hanbTnk_Komi = FK01.FK01_RoundDecimal(m_hanbTnk_Komi, intWork, m_clsSurTnk.m_tokKNG_HSU_FL)

            ' Customers with per-slip inclusive tax see the tax-included price; all other
            ' customers see the tax-excluded one.
            If m_clsToksk.myData.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                lblHanbTnk.Text = Format(m_hanbTnk_Komi, FK01.gstrFmtTankaSyosuDisp)
            Else
                lblHanbTnk.Text = Format(m_hanbTnk_Nuki, FK01.gstrFmtTankaSyosuDisp)
            End If

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
                GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
                System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnAllDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnAllDelete.Click
        Dim I As Integer
        With spdMeisai.ActiveSheet
            ' Marks every row except the blank bottom row for deletion and flags each as changed;
            ' the top-bracket row is greyed too, but KousinTokskHinTnk issues no delete for a
            ' quantity of 9999999.
            For I = 0 To .RowCount - 2
                .Cells(I, enmCol.DelBtn).Value = 1
                SetLineBackColor(I)
            Next
        End With
    End Sub

    Private Sub btnAllAlive_Click(sender As System.Object, e As System.EventArgs) Handles btnAllAlive.Click
        Dim I As Integer
        With spdMeisai.ActiveSheet
            ' Clearing every delete box still leaves every row flagged as changed, so a following
            ' save updates every stored row and inserts every new one.
            For I = 0 To .RowCount - 2
                .Cells(I, enmCol.DelBtn).Value = 0
                SetLineBackColor(I)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Bubble-sorts the rows by quantity ascending with MoveRow, with the form disabled while it
    ''' runs.
    ''' </summary>
    Private Sub SortSpread()
        Dim strErrMsg As String = ""

        Try
            Me.lblSetumei.Text = ""

            Me.Enabled = False 'すべての入力機能捨て
            Me.Cursor = Cursors.WaitCursor 'カーソルを砂時計に変更

            Ani_ProgressRev1.StartDsp() 'プログレスDSP

            Dim I As Integer 'Loop用
            Dim J As Integer 'Loop用

            With spdMeisai.ActiveSheet
                Dim count As Integer
                ' A bottom row without a quantity is left out so it stays last; a bottom row just
                ' filled takes part. Example: 100, 9999999, 50 (count 2): pass 1 swaps 9999999 and
                ' 50, pass 2 swaps 100 and 50, giving 50, 100, 9999999.
                If .Cells(.RowCount - 1, enmCol.ToSur).Value Is Nothing Then
                    count = .RowCount - 2
                Else
                    count = .RowCount - 1
                End If
                For J = 0 To count
                    For I = 0 To count - (1 + J)

                        If CDec(.Cells(I, enmCol.ToSur).Value) > CDec(.Cells(I + 1, enmCol.ToSur).Value) Then

                            '要素を入れ替える
                            .MoveRow(I, I + 1, True)

                        End If

                    Next
                Next
            End With

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodInfo. _
         GetCurrentMethod().ReflectedType.ToString() + vbCrLf + _
         System.Reflection.MethodInfo.GetCurrentMethod().Name
        Finally
            ' The form, cursor and progress display are restored on every path, including when
            ' CellUpdateFromEditor calls this during navigation.
            Me.Enabled = True                                               'すべての入力機能解除
            Me.Cursor = Cursors.Default                                     'カーソル矢印に戻す
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "数量別売上単価登録", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
