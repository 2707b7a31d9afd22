''' <summary>
''' Shows one company's fiscal years in a spread grid, one row per year, and lets the user add the
''' next year or delete the latest one. Load restores the window layout from an ini file and calls
''' FncShowItiran, which reads the years for m_kaisyaCd into m_hanbData, fills the grid and runs
''' SetSpdCellLock so that only the delete check box on the last row stays editable. Ticking that
''' box locks and recolours the row through SetLineBackColor, and btnDelete_Click then deletes every
''' ticked year and reloads. btnAdd_Click derives the next year from the last row into the shared
''' MDL_M02_Main.m_usrHanb record, lets NewCompanyYearForm confirm it and inserts it before
''' reloading. Cell moves go through ShowEditor, which keeps m_curRow, m_curCol and the help label
''' in step, and FncItiranKeyDown steers the Enter, arrow, Home and End keys through it.
''' </summary>
Public Class SalesYearForm
    ''' <summary>
    ''' Name under which SetSpdDefine registers the check box style; FncShowItiran assigns it to the
    ''' last row's delete cell, so both must use this same constant.
    ''' </summary>
    Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Name of the text style registered in SetSpdDefine and applied by FncShowItiran to every
    ''' column from SetlYmd to the last one.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>
    ''' Grid column indexes in display order. SetSpdDefine sets 18 columns to match these 18
    ''' members, and the case numbers in ShowSetumei follow the same values, so inserting or moving
    ''' a member means changing both.
    ''' </summary>
    Public Enum enmCol
        DelBtn = 0
        SetlYmd
        Kisu
        FromYmd
        ToYmd
        MonSimymd1
        MonSimymd2
        MonSimymd3
        MonSimymd4
        MonSimymd5
        MonSimymd6
        MonSimymd7
        MonSimymd8
        MonSimymd9
        MonSimymd10
        MonSimymd11
        MonSimymd12
        ''' <summary>
        ''' Hidden column holding the CNTER value of each loaded record; because it is the last
        ''' column, Right and End navigation treat MonSimymd12 as the last reachable one.
        ''' </summary>
        Cnter
    End Enum

    ''' <summary>
    ''' Company code passed to every read, insert and delete; it is public, so the caller must set
    ''' it before the form loads, because Load reads the grid data with it.
    ''' </summary>
    Public m_kaisyaCd As String
    ''' <summary>
    ''' Records loaded by FncShowItiran; row i of the grid is filled from item i, so the grid order
    ''' is the order GetHanbNdo returns.
    ''' </summary>
    Private m_hanbData As List(Of CLS_C02_HanbNdo.gtypHanbNdo)
    ''' <summary>
    ''' Last cell recorded by ShowEditor. Keyboard navigation computes its next cell from these, and
    ''' ShowEditor only rewrites the help label when the target differs from them; both start at 0
    ''' and FncShowItiran does not reset them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer

    ''' <summary>表示のマウスによるものかどうか保管フラグ</summary>
    ''' <remarks>ShowEditorを報告するとユンザーの操作中に戻ってしまう為現在の状態を保管</remarks>
    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Sizes the panel and grid to the form and defines the grid columns; m_hanbData is created
    ''' only after SetSpdDefine returns 0, and any exception is shown and sets DialogResult to
    ''' Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Const THIS_METHOD_NAME As String = "New()"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""

        Try
            '*****************************************************
            ' 画面上のコントロールを編集
            ' 処理概要：
            ' 1. パネルとスプレッドを画面いっぱいに表示
            '*****************************************************
            pnl1.Dock = DockStyle.Fill
            spdMain.Dock = DockStyle.Fill

            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            m_hanbData = New List(Of CLS_C02_HanbNdo.gtypHanbNdo)

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved window layout, then loads the grid. The WindowState key holds CStr of the
    ''' enum, which is its number, and it is compared the same way FormClosing wrote it. Maximized
    ''' restores only the state; Minimized restores nothing, so the form keeps its default size and
    ''' position; any other state restores each of width, height, top and left whose key reads back
    ''' with result 0 and a non-empty value.
    ''' </summary>
    Private Sub FRM_M02_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Const THIS_METHOD_NAME As String = "Form_Load"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""
        Dim sIniDat As String = ""

        Try

            '-------------------------------------------------------------------------------
            '   位置・サイズを復元
            '-------------------------------------------------------------------------------
            '   復元する値をiniファイルから読込み
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sIniDat) = 0 And sIniDat <> "" Then
                '   復元する最大化指定の読込み
                If sIniDat = CStr(FormWindowState.Maximized) Then
                    '   最大化復元
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sIniDat <> CStr(FormWindowState.Minimized) Then
                    '   最大化・最小化以外ではサイズ復元
                    '   Width
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sIniDat) = 0 And sIniDat <> "" Then
                        ' CType throws on a non-numeric stored value; the Catch then shows the
                        ' error and FncShowItiran below is skipped, since it sits in the same Try.
                        Me.Width = CType(sIniDat, Integer)
                    End If

                    '   Height
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sIniDat) = 0 And sIniDat <> "" Then
                        Me.Height = CType(sIniDat, Integer)
                    End If

                    '   top
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sIniDat) = 0 And sIniDat <> "" Then
                        Me.Top = CType(sIniDat, Integer)
                    End If

                    '   Left
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sIniDat) = 0 And sIniDat <> "" Then
                        Me.Left = CType(sIniDat, Integer)
                    End If
                End If
            End If

            ' Runs only after the layout is restored; its own Try shows load errors and disables
            ' btnAdd.
            FncShowItiran()

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the five layout keys that Load reads back. Width, height, top and left are saved even
    ''' when the form is maximized or minimized, but Load ignores them for those two states.
    ''' </summary>
    Private Sub FRM_M02_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '   位置・サイズをiniファイルに保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    ''' <summary>
    ''' Escape is routed to btnClose_Click, so closing this way also goes through FormClosing and
    ''' saves the layout.
    ''' </summary>
    Private Sub FRM_M02_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.btnClose_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>スプレッド項目定義</summary>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Const THIS_METHOD_NAME As String = "SetSpdDefine"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""
        ' Stays -255 unless every step below completes; the constructor treats any nonzero value
        ' as failure and stops initialising.
        Dim returnCode As Integer = -255

        Try
            With spdMain
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

                '２重罫線
                SpdComm.SetFocusIndicator(spdMain)

                '入力モードの定義付
                SpdComm.ChangeInputmap(spdMain)

                ' Together with the single-cell selection policy below, the user can select only
                ' one cell at a time.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                .ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                ' Locks the delete column as a whole; SetSpdCellLock later marks the last row's
                ' delete cell editable again so its check box can be clicked.
                .ActiveSheet.Columns(enmCol.DelBtn).Locked = True

                With .ActiveSheet.Models.Selection
                    '  SelectionPolicyは、セル選択時の動き
                    '  SelectionUnitは、選択時の範囲
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                .ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '-------------------------------------------------------------------------------
                '   Spreadで使用するStyleをあらかじめ定義
                '-------------------------------------------------------------------------------
                '   スタイル定義
                If SpdComm.AddNamedStyle_CheckBox(spdMain, C_STYLENAME_DELCHK, errMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, errMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                With .ActiveSheet
                    ' 18 columns, one per enmCol member (DelBtn = 0 up to Cnter = 17). Rows stay
                    ' at 0 until FncShowItiran sizes the sheet to the loaded data.
                    .ColumnCount = 18
                    .RowCount = 0

                    ' Cnter stays loaded but hidden; the Left and Right key handlers skip hidden
                    ' columns when looking for the next cell.
                    .Columns(enmCol.Cnter).Visible = False

                End With
            End With

            returnCode = 0
        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return returnCode

    End Function

    ''' <summary>指定行を入力可とする</summary>
    ''' <param name="PI_FirstRow">ロックを外す開始行</param>
    ''' <param name="PI_LastRow">ロックを外す終了行（指定行まで実行）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常、0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer _
                                   , ByVal PI_LastRow As Integer _
                                   , ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SetSpdCellLock"

        ' Returns 0 on success or -255 after an exception, which is reported only through
        ' PO_ErrMsg; callers test for a negative result and show the message themselves.
        Dim returnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The three passes below run in order. First every column of the given rows becomes
            ' editable; then DelBtn through MonSimymd12 (columns 0 to 16) become uneditable and
            ' skipped, leaving only the hidden Cnter editable; then the delete cell of the sheet's
            ' last row is made editable again. Example: for rows 0 to 4, only cell (4, DelBtn)
            ' ends up open to the user. Reversing the passes would lock that check box again.
            Dim iCol As Integer

            '―――――――――――――――――――――――――――――――――――――――――――
            ' 編集可項目は、最初に編集可にしておく
            ' 　　(使用不可、表示項目は個別に制御を行う)
            '　　 ※２重罫線対応
            '―――――――――――――――――――――――――――――――――――――――――――
            'セル属性を一括設定
            SpdComm.SetCellState(spdMain.ActiveSheet _
                                     , PI_FirstRow _
                                     , enmCol.DelBtn _
                                     , PI_LastRow _
                                     , spdMain.ActiveSheet.ColumnCount - 1 _
                                     , SpdComm.genmCellState.Editable_NoSkip)
            '―――――――――――――――――――――――――――――――――
            ' 項目個別には使用不可を設定
            '　　※２重罫線対応
            '―――――――――――――――――――――――――――――――――
            iCol = enmCol.DelBtn

            'セル属性を設定
            SpdComm.SetCellState(spdMain.ActiveSheet _
                                     , PI_FirstRow _
                                     , iCol _
                                     , PI_LastRow _
                                     , enmCol.MonSimymd12 _
                                     , SpdComm.genmCellState.UnEditable_Skip)

            '-------------------------------------------------------------------------------
            '   最終行（最新の年度）の削除チェックだけは入力可とする
            '   (削除チェックのスタイルは最終行だけに付く。保護されたシートではロックされたチェックは押せない)
            '-------------------------------------------------------------------------------
            Dim iStatusRow As Integer = spdMain.ActiveSheet.RowCount - 1
            ' The third pass always targets the sheet's last row, not PI_LastRow, so a single-row
            ' call from SetLineBackColor still reopens the last row's check box. With zero rows
            ' this index would be -1, and FncShowItiran calls this only when RowCount is not 0.
            iCol = enmCol.DelBtn

            SpdComm.SetCellState(spdMain.ActiveSheet _
                                     , iStatusRow _
                                     , iCol _
                                     , SpdComm.genmCellState.Editable_NoSkip)

            returnCode = 0
        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        End Try


        Return returnCode

    End Function

    '----------------------------------------------------------------------
    '   メソッド　：背景色の設定
    '   処理概要　：選択した行に背景色の設定をする
    '   引数　　　：PI_Row          対象行
    '   戻り値　　：なし
    '----------------------------------------------------------------------
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Const THIS_METHOD_NAME As String = "SetLineBackColor"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""

        Try
            Dim sht As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            ' A ticked delete box locks SetlYmd through the last column of the row and paints them
            ' with SpdComm.spdDeathRowBackColor. An unticked box reruns SetSpdCellLock on just
            ' that row, so its cell states return to those set after loading.
            If CBool(sht.Cells(PI_Row, enmCol.DelBtn).Value) = True Then
                SpdComm.SetCellState(spdMain.ActiveSheet _
                                       , PI_Row _
                                       , enmCol.SetlYmd _
                                       , PI_Row _
                                       , sht.ColumnCount - 1 _
                                       , SpdComm.genmCellState.UnEditable_Skip)
                sht.Cells(PI_Row, enmCol.SetlYmd, PI_Row, sht.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
            Else
                ' A negative result leaves through Exit Sub inside the Try, so the Finally still
                ' shows the message SetSpdCellLock put in errMsg.
                If SetSpdCellLock(PI_Row, PI_Row, errMsg) < 0 Then
                    Exit Sub
                End If

            End If

            sht = Nothing

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Picks the help text for lblSetumei from the column alone; PI_Row does not affect it. The
    ''' case numbers equal the enmCol values, so column 17 (the hidden Cnter) and any out-of-range
    ''' column clear the label.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case 0
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 1
                lblSetumei.Text = "【決算年月日】決算年月日です。末日は99です"
            Case 2
                lblSetumei.Text = "【期数】何期目かを示す通し番号です"
            Case 3
                lblSetumei.Text = "【西暦自年月日】この決算期の開始年月日です"
            Case 4
                lblSetumei.Text = "【西暦至年月日】この決算期の終了年月日です"
            Case 5
                lblSetumei.Text = "【月次締切日 １月目】この決算の１月目の月次締切日です。末日は99です"
            Case 6
                lblSetumei.Text = "【月次締切日 ２月目】この決算の２月目の月次締切日です。末日は99です"
            Case 7
                lblSetumei.Text = "【月次締切日 ３月目】この決算の３月目の月次締切日です。末日は99です"
            Case 8
                lblSetumei.Text = "【月次締切日 ４月目】この決算の４月目の月次締切日です。末日は99です"
            Case 9
                lblSetumei.Text = "【月次締切日 ５月目】この決算の５月目の月次締切日です。末日は99です"
            Case 10
                lblSetumei.Text = "【月次締切日 ６月目】この決算の６月目の月次締切日です。末日は99です"
            Case 11
                lblSetumei.Text = "【月次締切日 ７月目】この決算の７月目の月次締切日です"
            Case 12
                lblSetumei.Text = "【月次締切日 ８月目】この決算の８月目の月次締切日です"
            Case 13
                lblSetumei.Text = "【月次締切日 ９月目】この決算の９月目の月次締切日です"
            Case 14
                lblSetumei.Text = "【月次締切日 10月目】この決算の10月目の月次締切日です"
            Case 15
                lblSetumei.Text = "【月次締切日 11月目】この決算の11月目の月次締切日です"
            Case 16
                lblSetumei.Text = "【月次締切日 12月目】この決算の12月目の月次締切日です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Raised by the check box cell; SetLineBackColor reads the box's new value and locks or
    ''' restores the row to match.
    ''' </summary>
    Private Sub spdMain_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMain.ButtonClicked
        SetLineBackColor(e.Row)
        ' Clicking a check box enables adding again, including after a load error had disabled it,
        ' and deleting the ticked year.
        btnAdd.Enabled = True
        btnDelete.Enabled = True
    End Sub

    ''' <summary>
    ''' Focus returning to the grid redisplays the help for the last cell ShowEditor recorded, since
    ''' m_curRow and m_curCol still point at it.
    ''' </summary>
    Private Sub spdMain_Enter(sender As Object, e As EventArgs) Handles spdMain.Enter
        '表示がユーザーの操作で無い事を明示
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Every cell entry, by mouse or keyboard, is routed through ShowEditor, so m_curRow and
    ''' m_curCol follow the active cell.
    ''' </summary>
    Private Sub spdMain_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        '表示がユーザーの操作で無い事を明示
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' FncItiranKeyDown sets e.Handled itself for the keys it takes over, which keeps the grid from
    ''' also acting on them.
    ''' </summary>
    Private Sub spdMain_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMain.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMain_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMain.LeaveCell
        '表示がユーザーの操作で無い事を明示
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spdMain_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMain.MouseDown
        '表示がユーザーのマウス操作である事を明示
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Moves the active cell to (PI_Row, PI_Col) and scrolls it into view. An out-of-range target
    ''' is ignored without a message, but the Finally still returns focus to spdMain.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Const THIS_METHOD_NAME As String = "ShowEditor"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""

        Try
            If PI_Row < 0 _
            Or PI_Row >= spdMain.ActiveSheet.RowCount _
            Or PI_Col < 0 _
            Or PI_Col >= spdMain.ActiveSheet.ColumnCount Then
                Exit Sub
            End If

            '説明文表示
            If (m_curCol = PI_Col And m_curRow = PI_Row) = False Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            spdMain.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)


        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Runs on every exit, including the early return for an out-of-range cell, so the grid
            ' keeps focus after a key or a click.
            Me.ActiveControl = spdMain
        End Try
    End Sub

    ''' <summary>
    ''' Takes over Enter, the arrow keys, Home and End only when no Control, Alt or Shift is held;
    ''' any other key or combination passes through with e.Handled unchanged. Each move starts from
    ''' m_curRow and m_curCol, not from the grid's own active cell, and goes through ShowEditor.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Const THIS_METHOD_NAME As String = "FncItiranKeyDown"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""
        Dim newRow As Integer
        Dim newCol As Integer
        Dim i As Integer

        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        e.Handled = True
                        ' SpdComm.SubSearchNextCell is given the recorded cell together with
                        ' newRow and newCol, which ShowEditor then uses; a result outside the
                        ' sheet is ignored there.
                        SpdComm.SubSearchNextCell(spdMain.ActiveSheet, m_curRow, m_curCol, newRow, newCol)
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.Up
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' At the top row the key is left unhandled, so the grid's own Up handling
                        ' applies; Down does the same at the last row.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        newRow = m_curRow - 1
                        newCol = m_curCol
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.Down
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curRow = spdMain.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        newRow = m_curRow + 1
                        newCol = m_curCol
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.Left
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        '半角(NOIME)でデータ入力（からの状態）でもカーソルキーを
                        '停止させるには(ドットプロパティのtextボックスを使用する時)
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            ' For a GcTextBox or GcNumber sender, Left moves to another cell only
                            ' when the caret is at position 0 with nothing selected; otherwise
                            ' Exit Try leaves the key to the editor, so the caret moves inside the
                            ' text.
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim num As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If num.SelectionStart = 0 And num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        ' Scans leftwards for the nearest visible column; if none is found, newCol
                        ' stays the current column and the key is still consumed.
                        e.Handled = True
                        newRow = m_curRow
                        newCol = m_curCol
                        For i = m_curCol - 1 To 0 Step -1
                            If spdMain.ActiveSheet.Columns(i).Visible = True Then
                                newCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.Right
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = spdMain.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        '半角(NOIME)でデータ入力（からの状態）でもカーソルキーを
                        '停止させるには(ドットプロパティのtextボックスを使用する時)
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            ' Right mirrors Left: the caret must be at the end of the text with no
                            ' selection, e.g. SelectionStart 4 for text of length 4, before the
                            ' cell changes.
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim num As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If num.SelectionStart = num.Text.Length And num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        newRow = m_curRow
                        newCol = m_curCol
                        ' From MonSimymd12 (16) the only column to the right is the hidden Cnter
                        ' (17), so newCol stays 16 and the key is consumed without moving.
                        For i = m_curCol + 1 To spdMain.ActiveSheet.Columns.Count - 1
                            If spdMain.ActiveSheet.Columns(i).Visible = True Then
                                newCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.Home
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        '半角(NOIME)でデータ入力（からの状態）でもHomeキーを
                        '停止させるには(ドットプロパティのtextボックスを使用する時)
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim num As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If num.SelectionStart = 0 And num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        newRow = m_curRow
                        ' Home goes to column 0, the delete check box column, of the same row.
                        newCol = 0
                        ShowEditor(newRow, newCol)
                    End If
                Case Keys.End
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = spdMain.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        '半角(NOIME)でデータ入力（からの状態）でもEndキーを
                        '停止させるには(ドットプロパティのtextボックスを使用する時)
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim num As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If num.SelectionStart = num.Text.Length And num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        newRow = m_curRow
                        ' End targets MonSimymd12 rather than ColumnCount - 1, because the last
                        ' column is the hidden Cnter; from column 16 it selects the same cell
                        ' again.
                        newCol = enmCol.MonSimymd12
                        ShowEditor(newRow, newCol)
                    End If
            End Select

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '-------------------------------------------------------------------------------
        '   KeyDownイベントの"e.Handled"変数を返し、呼び出しもとのイベント処理には
        '   引き渡さず完了とすることでカーソルキーを押した時に別の動作にならない処置。
        '   この関数の処理は特定条件下でのカーソルキー押下時の処理変更のみ行う。
        '-------------------------------------------------------------------------------
        Return (e.Handled)

    End Function

    Private Function FncShowItiran() As Integer
        Const THIS_METHOD_NAME As String = "ShowItiran"
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""
        Dim returnCode As Integer = -255

        Try
            ' The sheet is emptied before reading, so a failed GetHanbNdo leaves an empty grid,
            ' returns -255 and has btnAdd disabled by the Finally.
            spdMain.ActiveSheet.RowCount = 0

            ' GetHanbNdo receives m_hanbData and the company code; a negative result means
            ' failure, with the text in errMsg.
            If MDL_M02_Main.m_clsHanbNdo.GetHanbNdo(m_hanbData, errMsg, m_kaisyaCd) < 0 Then
                Exit Try
            End If

            With spdMain.ActiveSheet
                .RowCount = 0
                ' One grid row per record; the row count must be set before the style and value
                ' assignments below, which address rows 0 to RowCount - 1.
                .RowCount = m_hanbData.Count
                If .RowCount <> 0 Then
                    ' Delete cells on earlier rows get no style and hold no value, so
                    ' btnDelete_Click's CBool reads them as False.
                    .Cells(.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    ' Applies the text style to every column after DelBtn on all rows, including
                    ' the hidden Cnter.
                    .Cells(0, enmCol.SetlYmd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    For i = 0 To m_hanbData.Count - 1
                        ' Each date field is trimmed before display; btnAdd_Click later reads
                        ' these texts back to build the next year.
                        .Cells(i, enmCol.SetlYmd).Text = Trim(m_hanbData(i).SETL_YMD)
                        ' Kisu is stored through Value rather than Text, and btnAdd_Click converts
                        ' that Value with CType and adds 1 for the next year.
                        .Cells(i, enmCol.Kisu).Value = m_hanbData(i).KISU
                        .Cells(i, enmCol.FromYmd).Text = Trim(m_hanbData(i).FROM_YMD)
                        .Cells(i, enmCol.ToYmd).Text = Trim(m_hanbData(i).TO_YMD)
                        .Cells(i, enmCol.MonSimymd1).Text = Trim(m_hanbData(i).MON_SIMYMD_1)
                        .Cells(i, enmCol.MonSimymd2).Text = Trim(m_hanbData(i).MON_SIMYMD_2)
                        .Cells(i, enmCol.MonSimymd3).Text = Trim(m_hanbData(i).MON_SIMYMD_3)
                        .Cells(i, enmCol.MonSimymd4).Text = Trim(m_hanbData(i).MON_SIMYMD_4)
                        .Cells(i, enmCol.MonSimymd5).Text = Trim(m_hanbData(i).MON_SIMYMD_5)
                        .Cells(i, enmCol.MonSimymd6).Text = Trim(m_hanbData(i).MON_SIMYMD_6)
                        .Cells(i, enmCol.MonSimymd7).Text = Trim(m_hanbData(i).MON_SIMYMD_7)
                        .Cells(i, enmCol.MonSimymd8).Text = Trim(m_hanbData(i).MON_SIMYMD_8)
                        .Cells(i, enmCol.MonSimymd9).Text = Trim(m_hanbData(i).MON_SIMYMD_9)
                        .Cells(i, enmCol.MonSimymd10).Text = Trim(m_hanbData(i).MON_SIMYMD_10)
                        .Cells(i, enmCol.MonSimymd11).Text = Trim(m_hanbData(i).MON_SIMYMD_11)
                        .Cells(i, enmCol.MonSimymd12).Text = Trim(m_hanbData(i).MON_SIMYMD_12)
                        .Cells(i, enmCol.Cnter).Value = m_hanbData(i).CNTER

                    Next

                    'セルプロテクト
                    If SetSpdCellLock(0, .RowCount - 1, errMsg) < 0 Then
                        Exit Try
                    End If

                End If
            End With

            'スプレッドのフォーカス設定
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            ' Runs even when no rows were loaded. ShowSetumei below then sets the delete column's
            ' help text without updating m_curRow and m_curCol.
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '項目説明
            ShowSetumei(0, 0)

            ' Focus returns to the grid after each reload, including the reloads from btnAdd_Click
            ' and btnDelete_Click.
            Me.ActiveControl = spdMain

            returnCode = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            'エラー時はMouseを標準状態へ
            Me.Enabled = True
            ' Resets the form's enabled state and the cursor on every exit, whether the load
            ' succeeded or failed.
            Me.Cursor = Cursors.Default

            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnAdd.Enabled = False
            End If
        End Try

        Return returnCode
    End Function

    ''' <summary>
    ''' Builds the next fiscal year from the last grid row, the latest year, in the shared
    ''' MDL_M02_Main.m_usrHanb, which is cleared by Initialize first. The dialog then decides
    ''' whether the record is inserted.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Const THIS_METHOD_NAME As String = "btnAdd_Click"
        Const MSG_TITLE As String = "会社登録"
        Dim dr As DialogResult
        Dim frm As NewCompanyYearForm = Nothing
        Dim errMsg As String = ""

        Try
            Dim sht As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            Dim iRow As Integer = sht.RowCount - 1
            frm = New NewCompanyYearForm

            MDL_M02_Main.m_usrHanb.Initialize()
            ' SETL_YMD is seeded from the last row's text before conversion; its month-and-day
            ' part, Mid from position 5 for 4 characters, is carried into the new year below.
            MDL_M02_Main.m_usrHanb.SETL_YMD = sht.Cells(iRow, enmCol.SetlYmd).Text

            '前決算の至年月日を引き渡す
            frm.m_zenToYmd = Trim(sht.Cells(iRow, enmCol.ToYmd).Text)

            '新決算の自年月日 = 前決算の決算年月日の翌日
            '新決算の決算年月日 = 前決算の決算年月日の1年後
            '新決算の至年月日 = 新決算の決算年月日（末日99は日付に変換）

            '前決算の決算年月日を日付に変換
            Dim sSetlYmdYMD As String = Com06.Com06_99toDD(MDL_M02_Main.m_usrHanb.SETL_YMD)
            ' Reformats the converted yyyyMMdd string as yyyy/MM/dd for Com06_ToDate. For example,
            ' 20240331 becomes 2024/03/31, which then moves one day forward to give FROM_YMD
            ' 20240401.
            sSetlYmdYMD = Strings.Left(sSetlYmdYMD, 4) & "/" & Mid(sSetlYmdYMD, 5, 2) & "/" & Mid(sSetlYmdYMD, 7, 2)
            Dim dtTemp As DateTime = Com06.Com06_ToDate(sSetlYmdYMD, Com06.DATESTR_TYPE.YMD)
            '次の日にずらす
            dtTemp = DateAdd(DateInterval.Day, 1, dtTemp)

            '新決算の自年月日を設定
            MDL_M02_Main.m_usrHanb.FROM_YMD = dtTemp.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Dim iYMD As Integer
            ' The new settlement date keeps the stored month and day, including a day of 99, and
            ' adds 1 only to the year taken from the converted date. A stored 20240399 becomes
            ' 20250399, and TO_YMD is the 99 conversion of that value.
            iYMD = CType(Strings.Left(sSetlYmdYMD, 4), Integer) + 1
            MDL_M02_Main.m_usrHanb.SETL_YMD = iYMD & Mid(MDL_M02_Main.m_usrHanb.SETL_YMD, 5, 4)
            MDL_M02_Main.m_usrHanb.TO_YMD = Com06.Com06_99toDD(MDL_M02_Main.m_usrHanb.SETL_YMD)

            ' KISU is the last row's Kisu value plus 1; for example, 12 gives 13.
            MDL_M02_Main.m_usrHanb.KISU = CType(sht.Cells(iRow, enmCol.Kisu).Value, Integer) + 1

            sht = Nothing

            ' The dialog receives the previous TO_YMD through m_zenToYmd; on OK, m_usrHanb as it
            ' stands after the dialog is inserted. Cancel leaves without reloading, and a failed
            ' insert leaves through Exit Sub, whose message the Finally shows.
            dr = frm.ShowDialog(Me)
            If dr = Windows.Forms.DialogResult.OK Then
                If MDL_M02_Main.m_clsHanbNdo.FncInsert(MDL_M02_Main.m_usrHanb, True, errMsg, m_kaisyaCd) < 0 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            FncShowItiran()

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name

            'エラー時はMouseを標準状態へ
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If frm Is Nothing = False Then
                ' Runs on every exit path, including the Exit Sub branches above, so the dialog
                ' created above is disposed however the sub ends.
                frm.Dispose()
                frm = Nothing
            End If
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Const MSG_TITLE As String = "会社登録"
        Dim errMsg As String = ""

        Try
            ' Answering No returns focus to the grid and deletes nothing; Yes is the default
            ' button.
            If MessageBox.Show("チェックをつけた決算年月日を削除してよろしいですか？" _
                               , MSG_TITLE _
                               , MessageBoxButtons.YesNo _
                               , MessageBoxIcon.Question _
                               , MessageBoxDefaultButton.Button1) = DialogResult.No Then
                Me.ActiveControl = spdMain
                Exit Sub
            End If

            Dim sht As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

            '--------------------------------------------------------------------------------
            '   チェックされた行のデータを削除
            '--------------------------------------------------------------------------------
            For i = 0 To sht.RowCount - 1
                ' Every row is tested, not just the last one. Deletion is keyed on the row's
                ' SetlYmd text together with m_kaisyaCd.
                If CBool(sht.Cells(i, enmCol.DelBtn).Value) = True Then
                    If MDL_M02_Main.m_clsHanbNdo.FncDelete(sht.Cells(i, enmCol.SetlYmd).Text, True, errMsg, m_kaisyaCd) < 0 Then
                        ' The first failed delete stops the loop and skips the reload; rows
                        ' deleted before it stay deleted, and the Finally shows errMsg.
                        Exit Sub
                    End If
                End If

            Next

            sht = Nothing

            ' Reloads from the data, so the new last row gets the check box style and becomes the
            ' only deletable year.
            FncShowItiran()

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name

            'エラー時はMouseを標準状態へ
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which saves the window layout to the ini file.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
