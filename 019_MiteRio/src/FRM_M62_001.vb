' Maintenance screen for product-type records. A Spread grid lists every row loaded through
' CLS_M62_HinSyu, and small editor controls are laid over the active cell to edit it. Loading runs
' on bgWorkerHyoji: DoWork fills m_hinSyuData, then RunWorkerCompleted copies it into the grid,
' applies cell locks from the add, edit and delete rights, and appends a blank entry row. Edits
' flow from the overlay editor into the cells through CellUpdateFromEditor, which sets the hidden
' change-flag column and switches the mode so F5 becomes usable. F5 validates with FncErrCheck,
' then bgWorkerKousin turns the rows into add, update and delete instructions, writes them in one
' transaction and reloads the grid. The current cell and its editor are shared state in m_curRow,
' m_curCol and m_curEditor, kept in step by the grid's cell, scroll and key events.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' Function-key actions arrive through the overridden SubF5Syori to SubF11Syori; only F5 (save) and
''' F6 (reload) do any work on this screen.
''' </summary>
Public Class FRM_M62_001
    Inherits FRM_COM01_001

    '*******************************************************************************
    '*  商品種別登録
    '*******************************************************************************

    'Idx版      M62_HinSyu()
    'NM_IDX版   M62_HinSyu_Idx()
    '【概要】
    '１．生産管理において全てのスターテス（商品種別）を定義します
    '２．「在庫」「発注」「生産」「その他」から選択します

    '########################################
    'モード定義
    Private Enum MyMode
        ''' <summary>
        ''' Values passed to SubChangeMode, which records the last one in m_mode; Init leaves only
        ''' F6 usable, InitErr disables F5 to F11 and hides pnl1, and ItiranChanged enables F5 when
        ''' some write right is held.
        ''' </summary>
        Init = 0                        '初期
        InitErr = 1                     '初期時にエラー発生
        ItiranChanged = 2               '商品種別変更中
    End Enum

    ''' <summary>
    ''' Values are grid column indexes 0 to 28, matching ColumnCount = 29 in SetSpdDefine. Each name
    ''' column sits directly right of its hidden code column, and CellUpdateFromEditor and
    ''' SetItiranCboList rely on that by reading m_curCol - 1; for example HinSyuBnrNm (4) is paired
    ''' with HinSyuBnr (3).
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0     '変更ﾌﾗｸﾞ
        DelBtn = 1       '削除ボタン表示
        Cd = 2           'Ｃ：ｺｰﾄﾞ
        HinSyuBnr = 3    '商品種別分類
        HinSyuBnrNm = 4  '商品種別分類名称
        Nm = 5           '名称
        Rm = 6           '略名
        ''' <summary>
        ''' The six usage blocks take three columns each (hidden code, shown name, order), so the
        ''' order columns land on 9, 12, 15, 18, 21 and 24, the literal indexes used for the integer
        ''' style in RunWorkerCompleted and SpdAddRow.
        ''' </summary>
        SiyoJyu = 7     '使用可否(受注)
        SiyoJyuNm = 8   '使用可否(受注)名
        JunjoJyu = 9    '表示順(受注)
        SiyoUri = 10    '使用可否(売上)
        SiyoUriNm = 11  '使用可否(売上)名
        JunjoUri = 12   '表示順(売上)
        SiyoHtu = 13    '使用可否(発注)
        SiyoHtuNm = 14  '使用可否(発注)名
        JunjoHtu = 15   '表示順(発注)
        SiyoSir = 16    '使用可否(仕入)
        SiyoSirNm = 17  '使用可否(仕入)名
        JunjoSir = 18   '表示順(仕入)
        SiyoNsk = 19    '使用可否(入出庫)
        SiyoNskNm = 20  '使用可否(入出庫)名
        JunjoNsk = 21   '表示順(入出庫)
        SiyoPrd = 22    '使用可否(生産)
        SiyoPrdNm = 23  '使用可否(生産)名
        JunjoPrd = 24   '表示順(生産)
        ''' <summary>
        ''' TrkYmd also marks a row as saved: empty text means the row has never been written, and
        ''' that choice decides editability, which editor opens on Cd, the add-or-update instruction
        ''' and the validation path.
        ''' </summary>
        TrkYmd = 25      '登録日
        MntYmd = 26      '最終更新日
        Inpman = 27      '入力担当者
        Cnter = 28       '更新回数
    End Enum

    ''' <summary>
    ''' Only one sheet index is defined; every method works on spdMaster.ActiveSheet.
    ''' </summary>
    Public Enum enmSht
        Bnr = 0            '商品種別シート
    End Enum

    ''' <summary>
    ''' Used as the caption of every message box on this screen.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "商品種別登録"
    ''' <summary>
    ''' Style names are registered on spdMaster in SetSpdDefine and later applied to cell ranges by
    ''' name.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Filled by bgWorkerHyoji_DoWork through GetHinSyu and read on the UI thread in
    ''' RunWorkerCompleted, so its contents only reflect the latest load once that worker has
    ''' completed.
    ''' </summary>
    Private m_hinSyuData As List(Of CLS_M62_HinSyu.gtypHinSyu)
    ''' <summary>
    ''' One data-access object shared by loading, by FncErrCheck (which resets and reuses its
    ''' m_Joken search conditions for code lookups) and by the transactional write in
    ''' HinSyuWriteList.
    ''' </summary>
    Private m_clsHinSyu As CLS_M62_HinSyu

    ''' <summary>
    ''' Row and column of the cell the overlay editor belongs to; set by ShowEditor and
    ''' SetItiranCboList and read by ResizeEditor, CellUpdateFromEditor, the scroll handlers and key
    ''' navigation.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Control currently laid over the cell, or Nothing when the cell has no editor; HideEditor
    ''' commits its text and clears it, so leaving a cell must pass through HideEditor before the
    ''' current cell changes.
    ''' </summary>
    Private m_curEditor As Control

    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell, letting spdMaster_Enter tell
    ''' a mouse click from a keyboard arrival.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' These column indexes are copied from enmCol in SetSpdDefine and stay 0 until it runs.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer
    ''' <summary>
    ''' Last mode passed to SubChangeMode, stored even when the value was rejected.
    ''' </summary>
    Private m_mode As MyMode

    '*******************************************************************************
    '*  処理概要   ：  コンストラクタ
    '*******************************************************************************
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""

        Try
            'InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = Me.lblFrmTitle.Text

            lblSetumei.Text = ""
            m_curEditor = Nothing

            '権限取得
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)

            ' Sending the panels to the back makes them dock first, so the fill-docked grid takes
            ' only the space they leave.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMaster.Dock = DockStyle.Fill

            ' On failure SetSpdDefine has already shown its own message; the constructor then
            ' returns before the data object and the choice lists are created.
            If Me.SetSpdDefine() <> 0 Then Exit Sub

            m_clsHinsyu = New CLS_M62_HinSyu(gcnnMain)
            m_hinSyuData = New List(Of CLS_M62_HinSyu.gtypHinSyu)

            ' The choice lists must exist before any row is shown, because the grid fill,
            ' SpdAddRow and the combos look names up in them.
            MakeSentakuList()

            ' Every editor stays hidden until ShowEditor places one over a cell.
            Me.cboItiranCombo.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranNm.Visible = False
            Me.txtItiranRm.Visible = False
            Me.txtItiranJunjo.Visible = False

            ' These limits also feed the help text in ShowSetumei; for example 20 on txtItiranNm
            ' becomes 全角10文字、半角20文字.
            Me.txtItiranCd.MaxLength = 3
            Me.txtItiranNm.MaxLength = 20
            Me.txtItiranRm.MaxLength = 4


        Catch ex As Exception
            ' The message names the method of the first stack frame; the Finally block shows it
            ' and sets DialogResult to Abort.
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub


    '*******************************************************************************
    '*  処理概要   ：  ロード
    '*  機能説明   ：  ロード時の処理
    '*******************************************************************************
    Private Sub FRM_M62_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strErrMsg As String = ""
        Dim strVal As String = ""

        Try
            '一つの画面を複数起動される場合、対象がActiveである事が必要
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            '//画面のポジション・サイズ復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strVal) = 0 And strVal <> "" Then
                ' A saved maximized state restores maximized with no size applied; a saved
                ' minimized state restores nothing, so the designer size is used; any other state
                ' restores width, height, top and left, each only when its key was read and is
                ' non-empty.
                If strVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strVal <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal) = 0 And strVal <> "" Then
                        ' CInt throws on a non-numeric saved value, and the Catch turns that into
                        ' the message shown below.
                        Me.Width = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal) = 0 And strVal <> "" Then
                        Me.Height = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal) = 0 And strVal <> "" Then
                        Me.Top = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal) = 0 And strVal <> "" Then
                        Me.Left = CInt(strVal)
                    End If
                End If
            End If

            ' Starts the background load; the form stays disabled until
            ' bgWorkerHyoji_RunWorkerCompleted finishes.
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            ' Also shows any message the active-program check left in strErrMsg before its Exit
            ' Sub.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  フォームクロース時
    '*******************************************************************************
    Private Sub FRM_M62_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' F5 becomes usable only after an edit switches to ItiranChanged, so its Enabled state
        ' works as the unsaved-changes flag; with no changes the form closes without asking.
        If btnF5.Enabled = True Then
            ' Button2 is the default, so pressing Enter at this prompt answers No and keeps the
            ' screen open.
            If MessageBox.Show("終了してよろしいですか？", C_GAMEN_NAME, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' Cancelling puts the overlay editor back, falling back to the Cd cell of row 0
                ' when no current row is recorded.
                If m_curRow < 0 Then
                    Me.ShowEditor(0, enmCol.Cd)
                Else
                    Me.ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        ' The close is logged only after the prompt has been passed or skipped.
        FK01_WriteOpeLog("終了", "")

        '//画面のポジション・サイズ保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' Size and position are saved in every state, but Load applies them only when the saved
        ' state is neither maximized nor minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)

    End Sub

    Private Sub FRM_M62_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    End Sub

#Region " スプレッド初期設定 "
    '*******************************************************************************
    '*  処理概要   ：  スプレッド初期設定
    '*  戻り値      : 0=正常,0以外=エラー
    '*******************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim strRtn As String = ""
        ' Stays -255 unless every step succeeds; each style helper returns 0 on success and
        ' otherwise fills strRtn with its reason.
        Dim intRet As Integer = -255

        Try

            spdMaster.TabStripPolicy = TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster)

            '複数選択は1つだけ、行単位の選択に
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None
            ' R1C1 references with single selection of single cells keep exactly one active cell,
            ' which the overlay editor follows.
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = 0        '単一選択Ｃ
                .SelectionUnit = 0        'セル単位Ｃ
            End With
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            '#### スタイル、スプレッド設定 ####
            intRet = SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strRtn, _
                                                    False, CellHorizontalAlignment.Center, _
                                                    CellVerticalAlignment.Center)
            ' GoTo leaves the Try at once, so Finally shows strRtn and the function returns the
            ' helper's nonzero code.
            If intRet <> 0 Then GoTo Exit_Function
            intRet = SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strRtn, _
                                                    255, True, CellHorizontalAlignment.Left, _
                                                    CellVerticalAlignment.Center)
            If intRet <> 0 Then GoTo Exit_Function
            intRet = SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, strRtn, _
                                                    CellType.DateTimeFormat.LongDate, True, _
                                                    CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If intRet <> 0 Then GoTo Exit_Function
            ' This integer style is later applied to the six order columns and to the update
            ' counter.
            intRet = SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, _
                            0, 0, 999999999, False, strRtn, True, True, True, _
                            CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If intRet <> 0 Then GoTo Exit_Function

            'マスタシートの行列設定
            With spdMaster.ActiveSheet
                '行、列設定
                .ColumnCount = 29
                ' No rows exist yet; RunWorkerCompleted and SpdAddRow create them.
                .RowCount = 0

                ' Hidden columns (the change flag and each code column) still hold data that later
                ' code reads; only the name columns beside them are shown to the user.
                .Columns(enmCol.HenkoFlg).Visible = False
                With .Columns(enmCol.Cd)
                    .Label = "ｺｰﾄﾞ"
                    .Width = 50
                End With

                .Columns(enmCol.HinSyuBnr).Visible = False
                With .Columns(enmCol.HinSyuBnrNm)
                    .Label = "商品種別分類"
                    .Width = 100
                End With
                With .Columns(enmCol.Nm)
                    .Label = "名称"
                    .Width = 150
                End With
                With .Columns(enmCol.Rm)
                    .Label = "略名"
                    .Width = 50
                End With

                .Columns(enmCol.SiyoJyu).Visible = False
                With .Columns(enmCol.SiyoJyuNm)
                    .Label = "表示" & vbCrLf & "(受注)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoJyu)
                    .Label = "表示順" & vbCrLf & "(受注)"
                    .Width = 70
                End With
                .Columns(enmCol.SiyoUri).Visible = False
                With .Columns(enmCol.SiyoUriNm)
                    .Label = "表示" & vbCrLf & "(売上)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoUri)
                    .Label = "表示順" & vbCrLf & "(売上)"
                    .Width = 70
                End With

                .Columns(enmCol.SiyoHtu).Visible = False
                With .Columns(enmCol.SiyoHtuNm)
                    .Label = "表示" & vbCrLf & "(発注)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoHtu)
                    .Label = "表示順" & vbCrLf & "(発注)"
                    .Width = 70
                End With
                .Columns(enmCol.SiyoSir).Visible = False
                With .Columns(enmCol.SiyoSirNm)
                    .Label = "表示" & vbCrLf & "(仕入)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoSir)
                    .Label = "表示順" & vbCrLf & "(仕入)"
                    .Width = 70
                End With

                .Columns(enmCol.SiyoNsk).Visible = False
                With .Columns(enmCol.SiyoNskNm)
                    .Label = "表示" & vbCrLf & "(入出庫)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoNsk)
                    .Label = "表示順" & vbCrLf & "(入出庫)"
                    .Width = 70
                End With
                .Columns(enmCol.SiyoPrd).Visible = False
                With .Columns(enmCol.SiyoPrdNm)
                    .Label = "表示" & vbCrLf & "(生産)"
                    .Width = 100
                End With
                With .Columns(enmCol.JunjoPrd)
                    .Label = "表示順" & vbCrLf & "(生産)"
                    .Width = 70
                End With

                With .Columns(enmCol.TrkYmd)
                    .Label = "登録日時"
                    .Width = 100
                End With
                With .Columns(enmCol.MntYmd)
                    .Label = "更新日時"
                    .Width = 100
                End With
                With .Columns(enmCol.Inpman)
                    .Label = "入力担当者"
                    .Width = 95
                End With
                With .Columns(enmCol.Cnter)
                    .Label = "更新回数"
                    .Width = 60
                End With

                ' Editing and validation read these copies rather than enmCol directly, so
                ' changing the column layout means changing enmCol, which then flows through here.
                m_chgCol = enmCol.HenkoFlg
                m_delCol = enmCol.DelBtn
                m_cdCol = enmCol.Cd
                m_nmCol = enmCol.Nm
                m_rmCol = enmCol.Rm
                m_trkCol = enmCol.TrkYmd

            End With

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strRtn = ex.Message & vbCrLf & vbCrLf _
                      & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Exit_Function:
        Return intRet

    End Function

    '*******************************************************************************
    '*  処理概要   ：  スプレッドセルロック
    '*  戻り値      : 0=正常,0以外=エラー
    '*******************************************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer _
                                    , ByVal PI_LastRow As Integer _
                                    , ByRef PO_ErrMsg As String) As Integer

        Dim intLckTo As Integer
        Dim intLckFm As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The range TrkYmd (25) to Cnter (28) covers the audit columns, which are locked
            ' whenever the row is editable at all.
            intLckTo = enmCol.TrkYmd
            intLckFm = enmCol.Cnter

            '商品種別ｺｰﾄﾞ使用中(登録日時あり)の場合、コード、商品種別分類IDはロック
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") _
                Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                ' A row is editable when it is new and the add right is held, or saved and the
                ' edit right is held. For example, a saved row under the edit right opens columns
                ' 1 to 28, then relocks Cd (2) and columns 25 to 28.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)
                End If
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intLckTo, PI_LastRow, intLckFm, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' In every other case the whole row from the delete column on is locked, delete
                ' checkbox included, whatever the delete right.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        End Try

        ' Errors go back through PO_ErrMsg for the caller to show; nothing is displayed here.
        Return intRet

    End Function

#End Region

    '*******************************************************************************
    '*  処理概要   ：  モード変更
    '*******************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    ' Used after a failed load or a failed start of loading; with pnl1 hidden and
                    ' F5 to F11 out of use, only closing remains.
                    Me.pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' After a load only F6 (reload) is usable; F5 waits for the first edit.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranChanged

                    ' Other buttons keep their state; F5 stays out of use when no add, edit or
                    ' delete right is held.
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    ' Reached only with a value outside MyMode; the message is shown but m_mode is
                    ' still updated below.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  一覧最新表示
    '*  備考       : 指定された条件にてデータ再表示
    '*******************************************************************************
    Private Function FncShowItiran() As Integer
        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try

            lblSetumei.Text = ""

            ' The form stays disabled with the wait cursor and progress animation until a
            ' completion handler or an error path below re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '★一覧表クリア
            spdMaster.ActiveSheet.RowCount = 0

            'バックグラウンドワーカー スタート 
            bgWorkerHyoji.RunWorkerAsync()

            ' Returns 0 once the worker has started; the load result arrives later in
            ' RunWorkerCompleted.
            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
            ' Reached only when starting failed, for example RunWorkerAsync throwing because the
            ' worker is still busy, so the UI is restored here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failed start switches to InitErr so save and reload cannot be pressed on a
                ' half-cleared grid.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

        Return intRet

    End Function
    '*******************************************************************************
    '*  処理概要   ：  一覧最新表示
    '*  処理内容   ：  バックグランドワーカーメソッド実行
    '*******************************************************************************
    Private Sub bgWorkerHyoji_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            ' -255 tells RunWorkerCompleted the load failed; it becomes 0 only after GetHinSyu
            ' succeeds.
            e.Result = -255

            With m_clsHinSyu
                '１．条件クリア
                .m_Joken.Initialize()

                '２．検索条件
                '　２－２．検索、画面への表示
                If .GetHinSyu(m_hinSyuData, strErrMsg) < 0 Then
                    ' A negative GetHinSyu return is the failure case; Exit Try skips the success
                    ' result and Finally shows the message GetHinSyu returned.
                    Exit Try
                End If
            End With

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""
        Dim intCnt As Integer
        Dim intRow As Integer

        Try

            ' A failed load switches to InitErr; Finally still re-enables the form so the user can
            ' close it.
            If CInt(e.Result) < 0 Then
                Call SubChangeMode(MyMode.InitErr)
                Exit Try
            End If

            'SPREDクリア
            '権限がなければデータを表示しない
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                ' Without view, edit or delete rights no rows are filled, though SpdAddRow below
                ' still adds an entry row when the add right is held.
                MessageBox.Show("権限がないのでデータを表示できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                With spdMaster.ActiveSheet
                    .ColumnCount = 29
                    ' One grid row per record; every cell from Cd on gets the text style first,
                    ' then the six order columns and the counter are switched to the integer
                    ' style.
                    .RowCount = m_hinSyuData.Count
                    If .RowCount <> 0 Then

                        'スタイルIDを再設定＆ロック設定
                        .Cells(0, 1, .RowCount - 1, 1).StyleName = "styDelBtn"

                        .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        ' Columns 9, 12, 15, 18, 21 and 24 are JunjoJyu to JunjoPrd.
                        .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 12, .RowCount - 1, 12).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 15, .RowCount - 1, 15).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 21, .RowCount - 1, 21).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 24, .RowCount - 1, 24).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                        'リスト設定
                        For intCnt = 0 To m_hinSyuData.Count - 1
                            ' Record i goes to grid row i, so the grid keeps the order GetHinSyu
                            ' returned.
                            intRow = intCnt

                            '表示
                            .Cells(intRow, enmCol.Cd).Text = Trim(m_hinSyuData(intCnt).CD)

                            ' Each hidden code column keeps the raw value, and the column to its
                            ' right shows the matching list name found by GetValListNm.
                            .Cells(intRow, enmCol.HinSyuBnr).Text = m_hinSyuData(intCnt).HIN_SYU_BNR
                            .Cells(intRow, enmCol.HinSyuBnrNm).Text _
                                = GetValListNm(m_listHinSyuBnr, m_hinSyuData(intCnt).HIN_SYU_BNR)
                            .Cells(intRow, enmCol.Nm).Text = Trim(m_hinSyuData(intCnt).NM)
                            .Cells(intRow, enmCol.Rm).Text = Trim(m_hinSyuData(intCnt).RM)

                            .Cells(intRow, enmCol.SiyoJyu).Text = m_hinSyuData(intCnt).SIYO_JYU
                            .Cells(intRow, enmCol.SiyoJyuNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, m_hinSyuData(intCnt).SIYO_JYU)
                            ' Order columns are set through Value so the integer style formats
                            ' them, while codes and names are set through Text.
                            .Cells(intRow, enmCol.JunjoJyu).Value = m_hinSyuData(intCnt).JUNJO_JYU
                            .Cells(intRow, enmCol.SiyoUri).Text = m_hinSyuData(intCnt).SIYO_URI
                            .Cells(intRow, enmCol.SiyoUriNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, m_hinSyuData(intCnt).SIYO_URI)
                            .Cells(intRow, enmCol.JunjoUri).Value = m_hinSyuData(intCnt).JUNJO_URI
                            .Cells(intRow, enmCol.SiyoHtu).Text = m_hinSyuData(intCnt).SIYO_HTU
                            .Cells(intRow, enmCol.SiyoHtuNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, m_hinSyuData(intCnt).SIYO_HTU)
                            .Cells(intRow, enmCol.JunjoHtu).Value = m_hinSyuData(intCnt).JUNJO_HTU
                            .Cells(intRow, enmCol.SiyoSir).Text = m_hinSyuData(intCnt).SIYO_SIR
                            .Cells(intRow, enmCol.SiyoSirNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, m_hinSyuData(intCnt).SIYO_SIR)
                            .Cells(intRow, enmCol.JunjoSir).Value = CStr(m_hinSyuData(intCnt).JUNJO_SIR)
                            .Cells(intRow, enmCol.SiyoNsk).Text = CStr(m_hinSyuData(intCnt).SIYO_NSK)
                            .Cells(intRow, enmCol.SiyoNskNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, CInt(m_hinSyuData(intCnt).SIYO_NSK))
                            .Cells(intRow, enmCol.JunjoNsk).Value = m_hinSyuData(intCnt).JUNJO_NSK

                            .Cells(intRow, enmCol.SiyoPrd).Text = CStr(m_hinSyuData(intCnt).SIYO_PRD)
                            .Cells(intRow, enmCol.SiyoPrdNm).Text _
                                = GetValListNm(m_listHinSyuSiyo, CInt(m_hinSyuData(intCnt).SIYO_PRD))
                            .Cells(intRow, enmCol.JunjoPrd).Value = m_hinSyuData(intCnt).JUNJO_PRD
                            ' The TrkYmd text written here is what marks the row as saved for
                            ' every later check.
                            .Cells(intRow, enmCol.TrkYmd).Text = m_hinSyuData(intCnt).TRK_YMD
                            .Cells(intRow, enmCol.MntYmd).Text = m_hinSyuData(intCnt).MNT_YMD
                            .Cells(intRow, enmCol.Inpman).Text = m_hinSyuData(intCnt).INPMAN
                            .Cells(intRow, enmCol.Cnter).Value = m_hinSyuData(intCnt).CNTER


                        Next

                        '削除ボタン設定
                        If m_kengenDel = True Then
                            ' Delete checkboxes follow only the delete right.
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
                        Else
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                        End If

                        ' With the edit right, columns from Cd to the end open and then Cd and
                        ' TrkYmd to Cnter are relocked; without it the whole range from Cd on is
                        ' read-only.
                        If m_kengenEdt = True Then
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.TrkYmd, .RowCount - 1, enmCol.Cnter, SpdComm.genmCellState.UnEditable_Skip)
                        Else
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If

                    End If
                End With
            End If

            '空白行を追加する
            If SpdAddRow() < 0 Then Exit Sub

            ' Restored here and again in Finally, which also covers the Exit Sub after a failed
            ' SpdAddRow.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' Scrolls row 0 into view using the Rm cell, then moves the active cell to the delete
            ' column and opens its editor where rights allow.
            If spdMaster.ActiveSheet.RowCount > 0 Then
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Rm)
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                ShowEditor(0, enmCol.DelBtn)
            End If

            ' Init leaves F5 disabled, so a freshly loaded grid, entry row included, counts as
            ' unchanged.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#Region " Spread関連 "
    '*******************************************************************************
    '*  処理概要   ：  Spred変更中のイベント
    '*******************************************************************************
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        'ロウ背景色設定
        Call SetLineBackColor(e.Row)
        ' Any grid button click, such as ticking the delete checkbox, repaints the row and counts
        ' as a change that enables F5.
        SubChangeMode(MyMode.ItiranChanged)

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spred列幅変更時のイベント
    '*******************************************************************************
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Keeps the overlay editor aligned with its cell after a column or row is resized.
        ResizeEditor()
    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spred行高さ変更時のイベント
    '*******************************************************************************
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spred Enterイベント
    '*  機能説明   ：  Tabなどでのフォーカス来訪時に説明文を表示する
    '*******************************************************************************
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter

        'スプレッド上でMouseDownした場合
        If Me.m_SpdMouseDownFlg = False Then
            'フォーカス無しの場合、最後にEditorがあった行列にフォーカスを当てる
            If (Not Me.m_curEditor Is Nothing) Then
                ' On a keyboard arrival such as Tab into the grid, focus returns to the last
                ' overlay editor if it is still shown and enabled; after a mouse click EnterCell
                ' decides instead.
                If (Me.m_curEditor.Visible = True _
                    AndAlso (Me.m_curEditor.Enabled = True)) Then
                    Me.ActiveControl = Me.m_curEditor
                End If
            End If
        End If

        m_SpdMouseDownFlg = False

        ' The help text always follows the recorded current cell, whichever way focus arrived.
        Me.ShowSetumei(Me.m_curRow, Me.m_curCol)

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spredカレントセル変更時のイベント（フォーカス来訪）
    '*  機能説明   ：  スプレッド動作を切り替えるとエラーが出る場合あり
    '*******************************************************************************
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell

        m_SpdMouseDownFlg = False

        ' Each cell change opens the overlay editor for the new cell; LeaveCell has already
        ' committed and hidden the old one.
        Me.ShowEditor(e.Row, e.Column)

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spredキー押下時のイベント
    '*  機能説明   ：  動作設定ではｷｰ操作禁止のセルも入力されてしまうため、
    '*                 キー操作にて入力された場合はセルの変更を防ぐ
    '*******************************************************************************
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown

        Me.FncItiranKeyDown(sender, e)

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spredカレントセル変更時のイベント（フォーカス離脱）
    '*******************************************************************************
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell

        m_SpdMouseDownFlg = False

        ' Commits the editor text into the cell being left before the active cell moves.
        Me.HideEditor(True)

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spred横スクロール時のイベント
    '*******************************************************************************
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange

        If Not Me.m_curEditor Is Nothing Then
            ' Frozen columns do not scroll, so only an editor on a scrolling column needs to be
            ' moved.
            If Me.m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                Me.ResizeEditor()
            End If
        End If

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spredマウスダウン時のイベント
    '*******************************************************************************
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown

        ' Read by spdMaster_Enter to skip restoring the editor when focus came from a click.
        m_SpdMouseDownFlg = True

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  Spred縦スクロール時のイベント
    '*******************************************************************************
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange

        If Not Me.m_curEditor Is Nothing Then
            ' Same rule as LeftChange, for rows: an editor on a frozen row stays where it is.
            If Me.m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                Me.ResizeEditor()
            End If
        End If

    End Sub

#End Region

#Region " Spread関連 エディタ系プロシージャ "
    '*******************************************************************************
    '*  処理概要   ：  スプレッドにエディタを表示
    '*******************************************************************************
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim strErrMsg As String = ""

        Try
            ' Out-of-range targets, such as Down from the last row, are ignored; Finally still
            ' moves focus to the current editor or the grid.
            If PI_Row < 0 Or PI_Row >= Me.spdMaster.ActiveSheet.RowCount _
                    Or PI_Col < 0 Or PI_Col >= Me.spdMaster.ActiveSheet.ColumnCount Then
                Exit Sub
            End If

            'セル説明の表示
            If Me.m_curCol <> PI_Col _
                    Or Me.m_curRow <> PI_Row Then
                ' The help text is rebuilt only when the target cell differs from the last one.
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                Me.ShowSetumei(PI_Row, PI_Col)
            End If

            '_curEditorにEditorの参照をセットする
            Me.m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' Rights decide whether an editor opens: a new row needs the add right, a saved row
            ' needs the edit right and never opens on Cd, because a saved code cannot be changed.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If

            ' SetEditor chooses the control for the column, or leaves Nothing for locked or
            ' display-only cells.
            Me.SetEditor()

            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタのテキストを設定する
            If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                '_curEditorがcboEditItemの場合、SetEditor()した時点でUpdate())
            Else
                ' Combos were filled and positioned on the stored code by SetItiranCboList; every
                ' other editor copies the cell text.
                Me.m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタの位置と大きさを決定する
            Dim rctCell As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor sits inside the cell border, inset 2 pixels on every side: a cell at
            ' (100, 40) sized 60 x 20 gives an editor at (102, 42) sized 56 x 16.
            Me.m_curEditor.Top = rctCell.Top + 2
            Me.m_curEditor.Left = rctCell.Left + 2
            Me.m_curEditor.Width = rctCell.Width - 4
            Me.m_curEditor.Height = rctCell.Height - 4

            'エディタの表示と関連づけ
            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()
            Me.ActiveControl = Me.m_curEditor

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus ends on the editor when one is open and on the grid otherwise, including after
            ' the early exits above.
            If Not Me.m_curEditor Is Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If

        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  スプレッドのエディタリサイズ
    '*******************************************************************************
    Private Sub ResizeEditor()

        Dim rctCell As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol)

        ' A left or top of zero or less is treated as the cell having scrolled out of view, so the
        ' editor is hidden, which also commits its text.
        If rctCell.Left <= 0 Or rctCell.Top <= 0 Then
            '隠れている場合
            Me.HideEditor(True)
        Else
            ' When the cell becomes visible again with no editor, ShowEditor recreates it there.
            If Me.m_curEditor Is Nothing Then
                '見えてきた場合
                Me.ShowEditor(Me.m_curRow, Me.m_curCol)
            Else
                '表示中の場合
                Me.m_curEditor.Top = rctCell.Top + 2
                Me.m_curEditor.Left = rctCell.Left + 2
                Me.m_curEditor.Width = rctCell.Width - 4
                Me.m_curEditor.Height = rctCell.Height - 4
            End If
        End If

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  スプレッドのエディタセット（列単位）
    '*******************************************************************************
    Private Sub SetEditor()

        '//列単位での動作に対応
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol) = False Then
            '読み取り専用列に対しては
            Me.m_curEditor = Nothing
            Exit Sub
        End If

        ' Each editable column maps to one shared overlay control; m_curRow and m_curCol must
        ' already point at the target cell.
        Select Case Me.m_curCol
            Case enmCol.Cd
                ' Cd is editable only on rows not yet saved, with the IME disabled for half-width
                ' code entry.
                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                    txtItiranCd.ImeMode = ImeMode.Disable
                    Me.m_curEditor = Me.txtItiranCd
                Else
                    Me.m_curEditor = Nothing
                End If
            ' The combo is refilled for each cell so its selected item matches that row's hidden
            ' code column.
            Case enmCol.HinSyuBnrNm
                Call SetItiranCboList(m_curRow, m_curCol)
                Me.m_curEditor = Me.cboItiranCombo
            Case enmCol.Nm
                ' Name fields switch the IME to Hiragana for Japanese input.
                txtItiranNm.ImeMode = ImeMode.Hiragana
                Me.m_curEditor = Me.txtItiranNm
            Case enmCol.Rm
                txtItiranRm.ImeMode = ImeMode.Hiragana
                Me.m_curEditor = Me.txtItiranRm
            Case enmCol.SiyoJyuNm, enmCol.SiyoUriNm, enmCol.SiyoHtuNm, _
                 enmCol.SiyoSirNm, enmCol.SiyoNskNm, enmCol.SiyoPrdNm

                'コンボボックス選択
                Call SetItiranCboList(m_curRow, m_curCol)
                Me.m_curEditor = Me.cboItiranCombo

            ' All six order columns share one numeric editor, whose orgMinValue and orgMaxValue
            ' also appear in the help text.
            Case enmCol.JunjoJyu, enmCol.JunjoUri, enmCol.JunjoHtu, _
             enmCol.JunjoSir, enmCol.JunjoNsk, enmCol.JunjoPrd

                '数値入力
                Me.m_curEditor = Me.txtItiranJunjo

            Case Else
                Me.m_curEditor = Nothing

        End Select

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  スプレッドのエディタを隠す
    '*******************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim strErrMsg As String = ""

        Try
            ' With no editor open this returns at once, so repeated calls from LeaveCell, key
            ' handlers and F5/F6 do nothing after the first.
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Committing first writes the editor text while m_curRow and m_curCol still point at
            ' its cell.
            Me.CellUpdateFromEditor()

            '非表示の時コントロールの表示状態が変わりフォーカスを失ってしまう
            'アクティブコントロールがm_curEditorである場合、フォーカスを待避させる
            Me.ActiveControl = Me.spdMaster
            Me.m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = Me.spdMaster
            End If
            ' Clearing the reference ends the edit; later CellUpdateFromEditor and HideEditor
            ' calls then do nothing until ShowEditor runs again.
            Me.m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  エディタの内容をスプレッドに反映
    '*******************************************************************************
    Private Sub CellUpdateFromEditor()

        Dim strErrMsg As String = ""
        Dim blnHenkoFlg As Boolean = False

        Try
            'エディタがない場合更新の必要なし
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタのデータを反映する前に最新化
            Me.ActiveControl = Me.txtDummy
            ' Moving focus through txtDummy and back makes the editor finish its pending input
            ' before its Text is read.
            Me.ActiveControl = Me.m_curEditor

            Dim cboEditItem As GrapeCity.Win.Editors.GcComboBox
            With spdMaster.ActiveSheet
                If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    'コンボの中味が違う場合、参照コードも更新とする。
                    cboEditItem = CType(Me.m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    ' For a combo the test compares the hidden code column (m_curCol - 1) with the
                    ' Tag of the selected item; on HinSyuBnrNm (4) it reads column 3, and on a
                    ' difference both the name and the code are rewritten.
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboEditItem.SelectedItem.Tag) Then
                        blnHenkoFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cboEditItem.SelectedItem.Tag)
                    End If
                Else
                    ' Text editors compare trimmed values, so adding only leading or trailing
                    ' spaces is not a change.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnHenkoFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                        '商品種別名入力後、略名未入力の場合
                        If (m_curCol = m_nmCol) Then
                            ' Rm is filled from Nm only while Rm is blank: typing a name into a
                            ' row with an empty Rm copies the same trimmed text into Rm, while an
                            ' existing Rm is kept.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtItiranRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtItiranRm.Text
                            End If
                        End If

                    End If
                End If
                If blnHenkoFlg = True Then

                    ' FncErrCheck and KousinHinSyu read this flag to pick saved rows for update.
                    .Cells(Me.m_curRow, m_chgCol).Value = "1"        '変更フラグセット
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    ' Editing the last row turns the entry row into data, so a new blank row is
                    ' appended to keep one entry row at the end.
                    If m_curRow = .RowCount - 1 Then
                        SpdAddRow()
                    End If

                    ' The first committed change enables F5, which the close and reload prompts
                    ' read as unsaved work.
                    Call SubChangeMode(MyMode.ItiranChanged)
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

    '*******************************************************************************
    '*  処理概要   ：  ロウ背景色設定 
    '*******************************************************************************
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        Dim strErrMsg As String = ""

        Try

            With Me.spdMaster.ActiveSheet

                ' A ticked delete box locks the row from Cd to the last column and paints it with
                ' the delete colour, leaving only the checkbox usable.
                If CType(.Cells(PI_Row, enmCol.DelBtn).Value, Boolean) = True Then

                    '削除予定の場合
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                    .Cells(PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(Me.m_curRow).BackColor = FK01.gcolorChangeRow

                Else

                    ' An unticked box reapplies the normal locks through SetSpdCellLock; its error
                    ' text is shown by Finally.
                    If SetSpdCellLock(PI_Row, PI_Row, strErrMsg) < 0 Then Exit Sub

                End If

            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    '*******************************************************************************
    '*  処理概要   ：  スプレッドへの空き行の追加
    '*******************************************************************************
    Private Function SpdAddRow() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255
        Dim intRow As Integer

        Try

            ' Without the add right no entry row exists, which is why the FncErrCheck and
            ' KousinHinSyu loops drop the last row only when this right is held: 5 records plus
            ' the entry row give RowCount 6 and rows 0 to 4 are checked.
            If m_kengenAdd = False Then
                Return 0
            End If

            With spdMaster.ActiveSheet
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)
                intRow = .RowCount - 1
                ' The delete column gets the checkbox style and every column from Cd on gets the
                ' text style.
                .Cells(intRow, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(intRow, 2, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' The order-column styles are reapplied over all rows, not only the new one.
                .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 12, .RowCount - 1, 12).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 15, .RowCount - 1, 15).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 21, .RowCount - 1, 21).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 24, .RowCount - 1, 24).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                ' A new row defaults the classification and all six usage codes to "1", each shown
                ' with the name the list holds for "1"; every order is 255 and the update counter
                ' is 0.
                Dim strTmp As String = "1"
                .Cells(intRow, enmCol.HinSyuBnr).Text = strTmp
                .Cells(intRow, enmCol.HinSyuBnrNm).Text _
                    = GetValListNm(m_listHinSyuBnr, strTmp)

                strTmp = "1"
                .Cells(intRow, enmCol.SiyoJyu).Text = strTmp
                .Cells(intRow, enmCol.SiyoJyuNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)
                .Cells(intRow, enmCol.SiyoUri).Text = strTmp
                .Cells(intRow, enmCol.SiyoUriNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)
                .Cells(intRow, enmCol.SiyoHtu).Text = strTmp
                .Cells(intRow, enmCol.SiyoHtuNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)
                .Cells(intRow, enmCol.SiyoSir).Text = strTmp
                .Cells(intRow, enmCol.SiyoSirNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)
                .Cells(intRow, enmCol.SiyoNsk).Text = strTmp
                .Cells(intRow, enmCol.SiyoNskNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)
                .Cells(intRow, enmCol.SiyoPrd).Text = strTmp
                .Cells(intRow, enmCol.SiyoPrdNm).Text _
                    = GetValListNm(m_listHinSyuSiyo, strTmp)

                .Cells(intRow, enmCol.JunjoJyu).Value = 255
                .Cells(intRow, enmCol.JunjoUri).Value = 255
                .Cells(intRow, enmCol.JunjoHtu).Value = 255
                .Cells(intRow, enmCol.JunjoSir).Value = 255
                .Cells(intRow, enmCol.JunjoNsk).Value = 255
                .Cells(intRow, enmCol.JunjoPrd).Value = 255
                .Cells(intRow, enmCol.Cnter).Text = "0"

                ' With TrkYmd empty and the add right held, the new row opens for editing except
                ' TrkYmd to Cnter.
                If SetSpdCellLock(intRow, intRow, strErrMsg) < 0 Then
                    Exit Try
                End If


            End With

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        Return intRet

    End Function
#Region " コントロールに入った時に説明分を表示"
    ''' <summary>
    ''' Help text for the current column; lengths come from the editors' MaxLength, so Rm's 4 gives
    ''' 全角2文字、半角4文字, and order ranges come from txtItiranJunjo's orgMinValue and orgMaxValue.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Select Case PI_Col

            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case enmCol.Cd
                ' The length shown follows txtItiranCd.MaxLength, set to 3 in the constructor.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。" &
                    "登録後の変更はできません"

            Case enmCol.HinSyuBnrNm
                lblSetumei.Text = "【商品種別分類】発注を選択すると受注時に同時発注できます。受注No別原価計算の集計に使用します"

            Case enmCol.Nm
                lblSetumei.Text = "【名称】全角" & (txtItiranNm.MaxLength / 2) & "文字、半角" & _
                                    txtItiranNm.MaxLength & "文字まで指定できます"

            Case enmCol.Rm
                lblSetumei.Text = "【略名】全角" & (txtItiranRm.MaxLength / 2) & "文字、半角" & _
                                    txtItiranRm.MaxLength & "文字まで指定できます"

            Case enmCol.SiyoJyuNm
                lblSetumei.Text = "【表示(受注)】受注伝票で使用するかしないかを選択します"
            Case enmCol.JunjoJyu
                lblSetumei.Text = "【表示順(受注)】受注伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                      "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoUriNm
                lblSetumei.Text = "【表示(売上)】売上伝票で使用するかしないかを選択します"
            Case enmCol.JunjoUri
                lblSetumei.Text = "【表示順(売上)】売上伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                    "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoHtuNm
                lblSetumei.Text = "【表示(発注)】発注伝票で使用するかしないかを選択します"
            Case enmCol.JunjoHtu
                lblSetumei.Text = "【表示順(発注)】発注伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                    "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoSirNm
                lblSetumei.Text = "【表示(仕入)】仕入伝票で使用するかしないかを選択します"
            Case enmCol.JunjoSir
                lblSetumei.Text = "【表示順(仕入)】仕入伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                    "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoNskNm
                lblSetumei.Text = "【表示(入出庫)】入出庫伝票で使用するかしないかを選択します"
            Case enmCol.JunjoNsk
                lblSetumei.Text = "【表示順(入出庫)】入出庫伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                    "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoPrdNm
                lblSetumei.Text = "【表示(生産)】生産伝票で使用するかしないかを選択します"
            Case enmCol.JunjoPrd
                lblSetumei.Text = "【表示順(生産)】生産伝票での商品種別表示順の番号を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & _
                    "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"

            Case enmCol.TrkYmd
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    '*******************************************************************************
    '*  処理概要   ：  ファンクションボタンエンター時の説明文表示
    '*******************************************************************************
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF12.Enter, btnF11.Enter, btnF10.Enter, btnF9.Enter, btnF8.Enter, btnF7.Enter, btnF6.Enter, btnF5.Enter
        ' One handler for F5 to F12 entering focus; only save, cancel and close have help text,
        ' the rest clear it.
        Select Case DirectCast(sender, Control).Name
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
                lblSetumei.Text = ""
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

#End Region

    '*******************************************************************************
    '*  処理概要   ：  一覧選択コンボ作成
    '*******************************************************************************
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim strErrMsg As String = ""
        Dim intCnt As Integer
        Dim arlList As List(Of MstDef.gtypValList) = Nothing

        Try

            ' Also records the row and column as the current cell.
            Me.m_curCol = PI_Col
            Me.m_curRow = PI_Row
            Me.cboItiranCombo.Items.Clear()

            ' Columns without a list leave arlList Nothing, so the combo stays empty.
            Select Case Me.m_curCol

                Case enmCol.HinSyuBnrNm
                    arlList = m_listHinSyuBnr

                    '使用可否
                Case enmCol.SiyoJyuNm, enmCol.SiyoUriNm, enmCol.SiyoHtuNm, enmCol.SiyoSirNm, enmCol.SiyoNskNm, enmCol.SiyoPrdNm
                    arlList = m_listHinSyuSiyo

            End Select

            If Not arlList Is Nothing Then

                ' Items take the display name and the stored code in list order; then the item
                ' whose code matches the hidden column PI_Col - 1 is selected.
                For intCnt = 0 To arlList.Count - 1
                    cboItiranCombo.AddList(arlList(intCnt).nm, arlList(intCnt).value)
                Next
            End If
            'コントロール内の現在選択中の物のインデックス値を取得（表示用）
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  共通Form キーイベント
    '*  戻り値      : 処理済フラグ S禁止キー制御用
    '*  機能説明   ：  見た目コントロールでもTab操作を可能とする
    '*             ：  ドロップダウン表示中と判定できる場合はプロシージャを抜ける
    '*******************************************************************************
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranNm.KeyDown, txtItiranRm.KeyDown, cboItiranCombo.KeyDown, txtItiranJunjo.KeyDown, txtItiranJunjo.KeyDownArrow
        ' All overlay editors share the grid's navigation, so Enter, arrows, Home and End move
        ' between cells the same way from an editor as from the grid.
        Me.FncItiranKeyDown(sender, e)
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Names starting with the 9 characters txtItiran or cboItiran mark the overlay editors;
        ' Tab from them moves to the control after spdMaster in tab order, wrapping around,
        ' instead of the control after the editor.
        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
                Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then

            If keyData = Keys.Tab Then
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

            ' True tells WinForms the Tab key has been handled.
            Return True

        Else

            Return MyBase.ProcessDialogKey(keyData)

        End If

    End Function

    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean

        Dim strErrMsg As String = ""

        Dim intRowActive, intColActive As Integer

        Try

            'ドロップが降りている場合禁止
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                ' While a dropdown is open the keys belong to its list, so cell navigation is
                ' skipped.
                Exit Try
            End If

            Dim intCol As Integer

            Select Case e.KeyCode

                Case Keys.Enter 'ENTERキー
                    ' Only the bare key navigates; with Ctrl, Alt or Shift held the key is left to
                    ' the control.
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then
                        e.Handled = True 'キーイベントはこの時点で処理済みとする
                        ' The value is committed to the cell being left, then the editor opens at
                        ' the cell SubSearchNextCell returns in intRowActive and intColActive.
                        Me.HideEditor(True)
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol, intRowActive, intColActive)
                        Me.ShowEditor(intRowActive, intColActive)

                    End If

                Case Keys.Up 'cursor↑  
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then
                        ' Row 0 has nothing above it; the key is left unhandled.
                        If Me.m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        intRowActive = Me.m_curRow - 1   '一行前
                        intColActive = Me.m_curCol
                        Me.ShowEditor(intRowActive, intColActive)

                    End If

                Case Keys.Down 'cursor↓  
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then
                        ' On the last row, the entry row when the add right is held, Down does
                        ' nothing.
                        If Me.m_curRow = Me.spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        intRowActive = Me.m_curRow + 1   '一行後
                        intColActive = Me.m_curCol
                        Me.ShowEditor(intRowActive, intColActive)
                    End If

                Case Keys.Left 'cursor←  
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then
                        If Me.m_curCol = 0 Then
                            Exit Try
                        End If

                        ' Inside a text editor Left moves the caret until it sits at position 0
                        ' with nothing selected; only then does it move to the previous cell.
                        If (TypeOf sender Is GcTextBox) Then
                            Dim txtEdit As GcTextBox = TryCast(sender, GcTextBox)
                            If txtEdit.SelectionStart <> 0 Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Me.HideEditor(True)

                        intRowActive = Me.m_curRow
                        intColActive = Me.m_curCol
                        ' Scans left for the nearest visible column, skipping hidden code columns:
                        ' from HinSyuBnrNm (4) it passes HinSyuBnr (3) and lands on Cd (2); if
                        ' none is visible the editor reopens on the same column.
                        For intCol = Me.m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(intCol).Visible = True Then
                                intColActive = intCol
                                Exit For
                            End If
                        Next
                        Me.ShowEditor(intRowActive, intColActive)

                    End If

                Case Keys.Right 'cursor→  
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then
                        If Me.m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        ' Right leaves a text editor only when the caret is at the end of its text
                        ' with nothing selected.
                        If (TypeOf sender Is GcTextBox) Then
                            Dim txtEdit As GcTextBox = TryCast(sender, GcTextBox)
                            If txtEdit.SelectionStart <> txtEdit.Text.Length Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Me.HideEditor(True)

                        intRowActive = Me.m_curRow
                        intColActive = Me.m_curCol
                        ' Scans right for the nearest visible column, so from Cd (2) it skips
                        ' HinSyuBnr (3) and lands on HinSyuBnrNm (4).
                        For intCol = Me.m_curCol + 1 To Me.spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(intCol).Visible = True Then
                                intColActive = intCol
                                Exit For
                            End If
                        Next
                        Me.ShowEditor(intRowActive, intColActive)

                    End If

                Case Keys.Home 'Home
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then

                        If Me.m_curCol = 0 Then
                            Exit Try
                        End If

                        ' Home and End also check the caret of numeric editors (GcNumber), which
                        ' Left and Right do not.
                        If (TypeOf sender Is GcTextBox) Then
                            Dim txtEdit As GcTextBox = TryCast(sender, GcTextBox)
                            If txtEdit.SelectionStart <> 0 Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If

                        ElseIf (TypeOf sender Is GcNumber) Then
                            Dim txtEdit As GcNumber = TryCast(sender, GcNumber)
                            If txtEdit.SelectionStart <> 0 Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Me.HideEditor(True)

                        intRowActive = Me.m_curRow
                        ' Home goes to column 1, the delete checkbox; End below goes to Cnter, the
                        ' last column.
                        intColActive = 1
                        Me.ShowEditor(intRowActive, intColActive)

                    End If
                Case Keys.End 'End
                    'Ctrl Alt Shfit が押されていない場合
                    If (e.Control = False) AndAlso (e.Alt = False) AndAlso (e.Shift = False) Then

                        If Me.m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If (TypeOf sender Is GcTextBox) Then
                            Dim txtEdit As GcTextBox = TryCast(sender, GcTextBox)
                            If txtEdit.SelectionStart <> txtEdit.Text.Length Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If

                        ElseIf (TypeOf sender Is GcNumber) Then
                            Dim txtEdit As GcNumber = TryCast(sender, GcNumber)
                            If txtEdit.SelectionStart <> txtEdit.Text.Length Or txtEdit.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Me.HideEditor(True)

                        intRowActive = Me.m_curRow
                        ' ShowEditor on Cnter only moves the active cell, since that column is
                        ' always locked.
                        intColActive = enmCol.Cnter
                        Me.ShowEditor(intRowActive, intColActive)

                    End If


            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Tells the caller whether the key was consumed; ignored keys leave e.Handled False.
        Return e.Handled

    End Function

    '*******************************************************************************
    '*  処理概要   ：  F5押下処理（登録）
    '*******************************************************************************
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim blnStartKousin As Boolean = False

        Try

            'スプレッドの編集を終了する
            Me.HideEditor(True)

            lblSetumei.Text = ""

            ' The form is locked before validation; if the update worker does not start, Finally
            ' unlocks it again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' エラーチェック
            If FncErrCheck() < 0 Then
                ' Validation has already shown its message and moved the editor to the failing
                ' cell where one is known.
                Exit Sub
            End If

            ' From here re-enabling the form belongs to the update worker's completion path.
            blnStartKousin = True
            'エラーなし
            'バックグラウンドワーカー スタート 
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'バックグラウンドワーカー未起動の場合
            If blnStartKousin = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try
    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F6押下処理（取消）
    '*  機能説明   ：  画面表示時の状態に戻す
    '*******************************************************************************
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""
        Try

            ' Committing the open editor first makes btnF5.Enabled reflect even the last edit.
            Me.HideEditor(True)
            ' Here Button1 (Yes) is the default, unlike the close prompt.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", C_GAMEN_NAME, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    ' Declining leaves the edits in place and reopens the editor where it was.
                    If m_curRow < 0 Then
                        Me.ShowEditor(0, enmCol.Cd)
                    Else
                        Me.ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If

            'データ再表示
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F7押下処理
    '*******************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F8押下処理
    '*******************************************************************************
    Protected Overrides Sub SubF8Syori()
    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F9押下処理
    '*******************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F10押下処理
    '*******************************************************************************
    Protected Overrides Sub SubF10Syori()

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  F11押下処理
    '*******************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    '*******************************************************************************
    '*  処理概要   ：  エラーチェック
    '*  戻り値      : 0=正常,0以外=エラー
    '*******************************************************************************
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer
        Dim intRow As Integer
        Dim intSetRow As Integer = -1
        Dim intSetCol As Integer = -1
        Dim lstKensaku As New List(Of CLS_M62_HinSyu.gtypHinSyu)
        Dim blnUpdFg As Boolean
        Dim blnItiranTourokuFg As Boolean
        Dim lstWork As New List(Of String)
        Dim intRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                ' The final row is left out when add rights are held, since SpdAddRow keeps a
                ' blank entry row at the end. KousinHinSyu walks the same range, so the two loops
                ' must change together.
                For intRow = 0 To .RowCount - If(m_kengenAdd, 2, 1)

                    blnUpdFg = False
                    blnItiranTourokuFg = False

                    ' A new row (empty TrkYmd) not ticked for deletion must have a code that is
                    ' neither in the database nor repeated on an earlier row; ticked new rows are
                    ' skipped.
                    If .Cells(intRow, m_trkCol).Text = "" Then
                        'データなし

                        If CType(.Cells(intRow, m_delCol).Value, Boolean) = True Then
                            '削除フラグあり
                            '何もしない
                        Else
                            blnUpdFg = True

                            '登録（同じキーのデータが有るかチェック）
                            If .Cells(intRow, m_cdCol).Text = "" Then
                                strErrMsg = "商品種別ｺｰﾄﾞを入力して下さい。"    '画面定義ＰＤＦ 登録_入力漏れ＿コード
                                intSetRow = intRow
                                intSetCol = m_cdCol
                                Exit Try
                            End If

                            ' Conditions are reset so the lookup uses only this row's code.
                            m_clsHinSyu.m_Joken.Initialize()
                            '１．検索条件(コード)
                            m_clsHinSyu.m_Joken.Cd = .Cells(intRow, m_cdCol).Text
                            '２．検索
                            intRet = m_clsHinSyu.GetHinSyu(lstKensaku, strErrMsg)
                            If intRet < 0 Then
                                '検索エラー
                                Exit Try
                            End If

                            ' GetHinSyu returning 0 is taken as an existing record with this code,
                            ' a negative value as a failed search, and any other value lets the
                            ' row pass.
                            If intRet = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。" & _
                                             vbCrLf & vbCrLf & "画面に同じｺｰﾄﾞの商品種別が表示されていない場合は他の端末で登録された可能性があります。" & _
                                             vbCrLf & "一度画面を閉じてから再度開いて確認してください。"
                                intSetRow = intRow
                                intSetCol = m_cdCol
                                Exit Try
                            End If

                            '同一入力のチェック
                            If lstWork.IndexOf(.Cells(intRow, m_cdCol).Text) <> -1 Then
                                '同じコードを入力済み
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。"
                                intSetRow = intRow
                                intSetCol = m_cdCol
                                Exit Try
                            End If


                            ' A code is recorded only after passing both checks, so the second of
                            ' two rows with the same code gets the in-screen duplicate message;
                            ' IndexOf matches exactly and with case, so 0a1 and 0A1 both pass.
                            lstWork.Add(.Cells(intRow, m_cdCol).Text)

                        End If
                        'データなし---------------------------
                    Else
                        'データあり
                        If CType(.Cells(intRow, m_delCol).Value, Boolean) = True Then
                            '削除フラグあり
                            'チェックする項目なし

                        Else
                            '削除フラグなし
                            If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                '変更(登録)あり
                                blnUpdFg = True
                            End If
                        End If

                    End If

                    ' The name is required on every new or changed row; deleted rows and unchanged
                    ' saved rows are not checked.
                    If blnUpdFg = True Or blnItiranTourokuFg = True Then
                        'データ必須入力チェック

                        If .Cells(intRow, m_nmCol).Text = "" Then
                            strErrMsg = "商品種別名を入力して下さい。"
                            intSetRow = intRow
                            intSetCol = m_nmCol
                            Exit Try

                        End If
                    End If
                Next

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
           & st.GetFrame(0).GetMethod.Name

        Finally

            'エラーの場合
            If intSetRow <> -1 And intSetCol <> -1 Then

                ' For an error tied to a cell, the form is re-enabled, the editor opens on that
                ' cell and the message is shown once; strErrMsg is cleared so the general message
                ' below is not repeated.
                Me.Enabled = True

                Me.spdMaster.Focus()
                Me.ShowEditor(intSetRow, intSetCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            ' Errors without a cell, such as a failed search or an exception, are shown only here.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 only when every row passed; SubF5Syori starts the update only in that case.
        Return intRtn

    End Function

    '*******************************************************************************
    '*  処理概要   ：  画面内容から更新データを作成し更新
    '*  戻り値      : 0=正常,0以外=エラー
    '*******************************************************************************
    Private Function KousinHinSyu() As Integer

        Dim strErrMsg As String = ""
        Dim intRow As Integer
        Dim arlKousin As New List(Of CLS_M62_HinSyu.gtypHinSyu)
        Dim W_GtypHimSyu As New CLS_M62_HinSyu.gtypHinSyu
        Dim intRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For intRow = 0 To .RowCount - If(m_kengenAdd, 2, 1)

                    W_GtypHimSyu.Initialize()
                    ' Each row gives at most one instruction: Add for unsaved rows not ticked, Del
                    ' for saved ticked rows, Upd for saved rows whose change flag is 1; unsaved
                    ' ticked rows and unchanged saved rows send nothing.
                    If .Cells(intRow, m_trkCol).Text = "" Then
                        'データ登録されていない場合
                        If CType(.Cells(intRow, m_delCol).Value, Boolean) = True Then
                            '登録前に削除された場合
                            '何もしない
                        Else
                            W_GtypHimSyu.KousinSiji = defKousin.Add
                        End If
                    Else
                        'データ登録されている場合
                        If CType(.Cells(intRow, m_delCol).Value, Boolean) = True Then
                            W_GtypHimSyu.KousinSiji = defKousin.Del
                        Else
                            If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                W_GtypHimSyu.KousinSiji = defKousin.Upd
                            End If
                        End If
                    End If
                    '内容
                    If W_GtypHimSyu.KousinSiji <> 0 Then
                        ' Deletions carry only the code; adds and updates copy every editable
                        ' field from the grid.
                        W_GtypHimSyu.CD = .Cells(intRow, enmCol.Cd).Text
                        If (W_GtypHimSyu.KousinSiji = MstDef.defKousin.Add) Or _
                            (W_GtypHimSyu.KousinSiji = MstDef.defKousin.Upd) Then
                            W_GtypHimSyu.HIN_SYU_BNR = CInt(.Cells(intRow, enmCol.HinSyuBnr).Value)
                            W_GtypHimSyu.NM = .Cells(intRow, enmCol.Nm).Text
                            W_GtypHimSyu.RM = .Cells(intRow, enmCol.Rm).Text
                            W_GtypHimSyu.SIYO_JYU = CInt(.Cells(intRow, enmCol.SiyoJyu).Value)
                            W_GtypHimSyu.JUNJO_JYU = CInt(.Cells(intRow, enmCol.JunjoJyu).Text)
                            W_GtypHimSyu.SIYO_URI = CInt(.Cells(intRow, enmCol.SiyoUri).Value)
                            W_GtypHimSyu.JUNJO_URI = CInt(.Cells(intRow, enmCol.JunjoUri).Text)
                            W_GtypHimSyu.SIYO_HTU = CInt(.Cells(intRow, enmCol.SiyoHtu).Value)
                            W_GtypHimSyu.JUNJO_HTU = CInt(.Cells(intRow, enmCol.JunjoHtu).Text)
                            W_GtypHimSyu.SIYO_SIR = CInt(.Cells(intRow, enmCol.SiyoSir).Value)
                            W_GtypHimSyu.JUNJO_SIR = CInt(.Cells(intRow, enmCol.JunjoSir).Text)
                            W_GtypHimSyu.SIYO_NSK = CInt(.Cells(intRow, enmCol.SiyoNsk).Value)
                            W_GtypHimSyu.JUNJO_NSK = CInt(.Cells(intRow, enmCol.JunjoNsk).Text)
                            W_GtypHimSyu.SIYO_PRD = CInt(.Cells(intRow, enmCol.SiyoPrd).Value)
                            W_GtypHimSyu.JUNJO_PRD = CInt(.Cells(intRow, enmCol.JunjoPrd).Text)
                            ' MNT_YMD is sent blank, INPMAN takes gstrInpMan, and CNTER is the
                            ' counter shown in the grid, 0 for a new row.
                            W_GtypHimSyu.MNT_YMD = ""
                            W_GtypHimSyu.INPMAN = gstrInpMan
                            W_GtypHimSyu.CNTER = CInt(.Cells(intRow, enmCol.Cnter).Value)
                        End If
                        arlKousin.Add(W_GtypHimSyu)

                    End If
                Next

            End With

            ' HinSyuWriteList writes nothing for an empty list and returns 0; on failure the grid
            ' keeps the edits, since only a successful save reloads it.
            If HinSyuWriteList(arlKousin, strErrMsg) < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

#Region " 更新系プロシージャ "
    '*******************************************************************************
    '*  処理概要   ：  商品種別更新（１トランザクション）
    '*  戻り値      : 0=正常,0以外=エラー
    '*  機能説明   ：  商品種別の更新処理
    '*******************************************************************************
    Private Function HinSyuWriteList(ByRef PI_WriteData As List(Of CLS_M62_HinSyu.gtypHinSyu), ByRef PO_ErrMsg As String) As Integer

        Dim blnHinsyuTransAct As Boolean = False   'M62_HINSYU_Light用トランザクション
        Dim intCnt As Integer
        Dim intRet As Integer
        Dim W_GtypHinSyu As CLS_M62_HinSyu.gtypHinSyu
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                Return 0
            End If
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            ' All instructions run inside one transaction on m_Com01, in grid row order.
            If m_clsHinSyu.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Marks the transaction as open so Finally can roll it back after any failure.
            blnHinsyuTransAct = True

            For intCnt = 0 To PI_WriteData.Count - 1

                W_GtypHinSyu = PI_WriteData(intCnt)
                Select Case W_GtypHinSyu.KousinSiji
                    Case defKousin.Del
                        ' The operation log entry is written before each database call.
                        Call FK01_WriteOpeLog("更新", "削除, 商品種別コード：" & W_GtypHinSyu.CD)

                        intRet = m_clsHinSyu.FncDelete(W_GtypHinSyu.CD, False, PO_ErrMsg)
                        ' Any nonzero result stops the loop and Finally rolls back, so with rows
                        ' [update X, delete Y] a failed delete of Y also undoes the update of X.
                        If intRet <> 0 Then Exit Try

                    Case defKousin.Add
                        Call FK01_WriteOpeLog("更新", "追加, 商品種別コード：" & W_GtypHinSyu.CD)

                        intRet = m_clsHinSyu.FncInsert(W_GtypHinSyu, False, PO_ErrMsg)
                        If intRet <> 0 Then Exit Try

                    Case defKousin.Upd
                        Call FK01_WriteOpeLog("更新", "更新, 商品種別コード：" & W_GtypHinSyu.CD)

                        intRet = m_clsHinSyu.FncUpdate(W_GtypHinSyu, False, PO_ErrMsg)
                        If intRet <> 0 Then Exit Try

                End Select
            Next

            m_clsHinSyu.m_Com01.Commit()
            blnHinsyuTransAct = False

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            ' intRtn is still -255 on every failure path, exceptions included, and that is the
            ' test for rollback.
            If (intRtn) <> 0 And blnHinsyuTransAct = True Then
                '失敗で完了していない場合
                m_clsHinsyu.m_Com01.RollBack()
                blnHinsyuTransAct = False
            End If
        End Try

        Return intRtn

    End Function
#End Region

#Region " 更新系BGプロシージャ "
    '*******************************************************************************
    '*  処理概要   ：  更新処理
    '*  処理内容   ：  バックグランドワーカーメソッド実行
    '*******************************************************************************
    Private Sub bgWorkerKousin_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strErrMsg As String = ""

        Try
            e.Result = -255


            Dim intRet As Integer = -255
            ' KousinHinSyu shows its own messages; only its 0 or -255 result is passed on.
            intRet = KousinHinSyu()
            e.Result = intRet

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
              & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    Private Sub bgWorkerKousin_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Try
            ' Only a successful save reloads the grid, which also clears the change flags and
            ' disables F5 again; after a failure the edits stay in the grid.
            If CInt(e.Result) <> -255 Then
                'データ取得
                FncShowItiran()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                              & st.GetFrame(0).GetMethod.Name

        Finally
            ' Once the reload has started, its own completion handler re-enables the form, so this
            ' one leaves the form alone while bgWorkerHyoji is busy.
            If Not bgWorkerHyoji.IsBusy Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    '*******************************************************************************
    '*  処理概要   ：  初期選択リスト設定
    '*  機能説明   ：  画面表示中一括作成
    '*******************************************************************************
    Private Sub MakeSentakuList()

        Dim W_SenkuTbl As MstDef.gtypValList
        Dim W_listHinSyuBnr As List(Of MstDef.gtypValList)
        Dim W_listHinSyuSiyo As List(Of MstDef.gtypValList)


        '商品種別分類
        W_listHinSyuBnr = m_listHinSyuBnr
        ' W_listHinSyuBnr refers to the same list object as m_listHinSyuBnr, so clearing and
        ' adding here fills the shared list in place.
        W_listHinSyuBnr.Clear()
        ' Each entry stores the enum value as a string, which is what the hidden code columns hold
        ' and what the combo Tags and GetValListNm match against; the order of adds is the order
        ' shown in the combo.
        W_SenkuTbl.value = CStr(FKDef.genmHinSyuBnr.Zaiko)
        W_SenkuTbl.nm = "在庫"
        W_listHinSyuBnr.Add(W_SenkuTbl)

        W_SenkuTbl.value = CStr(FKDef.genmHinSyuBnr.Hattyu)
        W_SenkuTbl.nm = "発注"
        W_listHinSyuBnr.Add(W_SenkuTbl)

        W_SenkuTbl.value = CStr(FKDef.genmHinSyuBnr.Seisan)
        W_SenkuTbl.nm = "生産"
        W_listHinSyuBnr.Add(W_SenkuTbl)

        W_SenkuTbl.value = CStr(FKDef.genmHinSyuBnr.Sonota)
        W_SenkuTbl.nm = "他"
        W_listHinSyuBnr.Add(W_SenkuTbl)

        '使用可否
        W_listHinSyuSiyo = m_listHinSyuSiyo
        ' The usage list gets two entries, in the order they appear in all six usage combos.
        W_listHinSyuSiyo.Clear()
        W_SenkuTbl.value = CStr(FKDef.genmHinSyuSiyo.SiyoOn)
        W_SenkuTbl.nm = "使用する"
        W_listHinSyuSiyo.Add(W_SenkuTbl)

        W_SenkuTbl.value = CStr(FKDef.genmHinSyuSiyo.SiyoOff)
        W_SenkuTbl.nm = "使用しない"
        W_listHinSyuSiyo.Add(W_SenkuTbl)

    End Sub

End Class
