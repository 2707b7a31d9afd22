' Maintains, for one code entered in txtTokskCd, a per-product print code and dedicated name and
' second name (grid columns OuthinCd, HinNm and HinNm2) in a FarPoint Spread grid. Rows are loaded
' through m_clsHinInsatu, and changed rows are written back in one database transaction.
' SubChangeMode moves the screen between modes. In Init the selection inputs are open; btnKakutei
' or a lookup choice runs bgWorkerHyoji, which fills the grid and switches to Kakutei; F5 runs
' bgWorkerKousin to save and then returns to Init. Typing is done in floating text boxes that
' ShowEditor places over the current cell and HideEditor writes back through CellUpdateFromEditor,
' with m_curRow, m_curCol and m_curEditor as the shared cursor state. The hidden columns HenkoFlg
' and Cnter hold a changed flag and a counter, and a Cnter of -1 marks a row not yet stored.
Imports FarPoint.Win

Public Class FRM_M09_001
    Inherits FRM_COM01_001

    '標準ウィンドウ以降の定数設定領域
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Names of the check-box style (the line above) and the text style. SetSpdDefine registers
    ''' both, and SpdAddRow and bgWorkerHyoji_RunWorkerCompleted assign them to cells by these same
    ''' constants.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"

    'Form内変数宣言
    Private m_hinInsatu As New List(Of CLS_M09_HinInsatu.gtypHinInsatu)          '品目印刷マスタデータ
    ''' <summary>
    ''' Row and column of the cell the cursor and editor belong to. Only ShowEditor assigns them,
    ''' and only for coordinates inside the grid. Key navigation, ResizeEditor, SetEditor,
    ''' CellUpdateFromEditor and the name lookup all read these rather than the grid's active cell.
    ''' </summary>
    Private m_curRow As Integer                         '現在のRow
    Private m_curCol As Integer                         '現在のCol
    ''' <summary>
    ''' The floating text box over the current cell (txtItiranMstCd or txtItiranStr), or Nothing
    ''' when the cell has no editor. Handlers treat Nothing as meaning there is no pending text to
    ''' write back into the grid.
    ''' </summary>
    Private m_curEditor As Control                      '現在表示しているエディタコントロール
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell. This lets spdMeisai_Enter
    ''' tell focus gained by a click from focus gained by Tab, and only the Tab case sends focus on
    ''' to the editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False        'SpreadでMouseDownがあったかを表すフラグ

    'Spread列挙型
    Enum enmCol
        ''' <summary>
        ''' Column indexes of spdMeisai. SetSpdDefine sets ColumnCount to 9 to match 0 through 8.
        ''' SetSpdCellLock, SetLineBackColor and FncErrCheck_Kousin also use the bare numbers 1, 2
        ''' and 8 for DelBtn, HinCd and Cnter, so reordering columns means changing those literals
        ''' too.
        ''' </summary>
        HenkoFlg = 0
        DelBtn = 1
        HinCd = 2
        M52HinNm = 3
        M52HinNm2 = 4
        OuthinCd = 5
        HinNm = 6
        HinNm2 = 7
        ''' <summary>
        ''' Holds -1 for a row added by SpdAddRow, otherwise the CNTER value loaded from
        ''' m_hinInsatu. KousinHinInsatu sends it back with every queued row.
        ''' </summary>
        Cnter = 8
    End Enum

    '表示順
    Private Enum enmSort
        HinCd = 0
        OutHincd = 1
    End Enum

    ''' <summary>
    ''' 画面モード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mode As MyMode
    ''' <summary>
    ''' Values passed to SubChangeMode, which stores the last one in m_mode. Changed has no case
    ''' there, so passing it shows the invalid-parameter message and changes no controls.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Kakutei = 2
        Changed = 3
    End Enum

#Region "初期処理（コンストラクタ）"
    ''' <summary>
    ''' Prepares the grid and controls before the form is shown. Any exception is shown from the
    ''' Finally and sets DialogResult to Abort. If SetSpdDefine fails, it has already shown its own
    ''' message, and the early Exit Sub skips the rest of the setup below it.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Try

            'タイトル
            Me.Text = Me.lblFrmTitle.Text

            'その他初期値設定
            '------------------------------------------------------------------------------
            '   共通       
            '------------------------------------------------------------------------------
            'Editor用変数
            m_curEditor = Nothing

            '更新権限の必要な処理かを設定
            m_kengenUpd = FK01_Kengen_CanExecute(-1)
            '参照権限を取得
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            '------------------------------------------------------------------------------
            'ラベルを前面に表示
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMeisai.Dock = DockStyle.Fill

            'スプレッドの設定
            If SetSpdDefine() <> 0 Then Exit Sub

            '説明ラベルのドッキング設定
            lblSetumei.Dock = Windows.Forms.DockStyle.Fill

            'メイン初期設定
            txtItiranMstCd.Visible = False

            ' Both editor boxes start hidden. ShowEditor shows and positions them only when a user
            ' with update rights enters an editable cell.
            txtItiranStr.Visible = False

            'フォームを初期化
            txtTokskCd.Text = ""
            lblTokskNm1.Text = ""

            txtTokskCd.ReadOnly = False

            ' These defaults drive later behaviour. radTaisyoToksk selects the master type, labels
            ' and help texts. radSortHinCd selects the sort passed to GetHinInsatu. With chkAllHin
            ' off, the grid shows only stored rows plus one blank input row.
            radTaisyoToksk.Checked = True
            radSortHinCd.Checked = True
            chkAllHin.Checked = False

        Catch ex As Exception
            ' The error text is the exception message followed by the declaring type and name of
            ' frame 0 of a new stack trace, which is the method running this line. The same
            ' pattern is used by every handler in the class, and the text is shown from the
            ' Finally.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' FRM_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M09_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers the program as active, sets shortcuts with the three input boxes excluded or
        ' marked by name, restores the saved window placement from the program's INI file, and
        ' enters Init mode. If FK01_UpdateActivePG returns a negative value, the handler exits
        ' before the mode is set.
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""
        Try

            'アクティブページ更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            'ショートカットキー設定
            SetShortcuts(Me, GcShortcut1, New String() {"txtItiranMstCd", "txtItiranStr", "txtTokskCd"}, True)

            'フォームの位置を復元
            'ウィンドウ状態
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And
                strIniVal <> "" Then
                ' A saved Maximized state only maximizes the window and skips the size keys. A
                ' saved Minimized state is ignored, so the form opens at designer size. Any other
                ' state restores width, height, top and left, each only when its read returns 0
                ' and the value is non-empty; a non-numeric value makes CInt throw into the Catch.
                If strIniVal = CStr(Windows.Forms.FormWindowState.Maximized) Then
                    'ウィンドウ状態を最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniVal = CStr(Windows.Forms.FormWindowState.Minimized) Then
                    '処理なし(スルー)
                Else
                    '幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And
                        strIniVal <> "" Then
                        Me.Width = CInt(strIniVal)
                    End If

                    '高さ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And
                         strIniVal <> "" Then
                        Me.Height = CInt(strIniVal)
                    End If

                    'トップ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And
                       strIniVal <> "" Then
                        Me.Top = CInt(strIniVal)
                    End If

                    '左
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And
                        strIniVal <> "" Then
                        Me.Left = CInt(strIniVal)
                    End If
                End If
            End If

            'モード初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォーム終了時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' SubChangeMode makes F5 usable only in Kakutei with update rights, so the close
        ' confirmation is asked only while an editable list is shown. Answering No cancels the
        ' close and puts the editor back on the current cell, or on row 0, column 2 when m_curRow
        ' is negative.
        If btnF5.Enabled Then
            '未更新の場合
            If MessageBox.Show("終了してよろしいですか？", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 2)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        ' Reached on every close that was not cancelled. It logs the exit and stores state, size
        ' and position for the Load handler. The size is whatever the form reports at that moment,
        ' even when maximized.
        FK01_WriteOpeLog("終了", "")
        'フォームの位置を保存
        'ウィンドウ状態
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        'サイズ
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        'トップ
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        'レフト
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

    End Sub

#End Region

#Region "スプレッドの設定"
    ''' <summary>
    ''' Configures spdMeisai once, during construction: tab strip, focus look, IME input map,
    ''' single-cell selection, R1C1 references, the two named styles and an empty nine-column sheet.
    ''' The result stays -255 until the last step succeeds, so a style that fails to register or an
    ''' exception leaves -255. Errors are shown here, so the constructor only checks the result.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        SetSpdDefine = -255

        Try
            'SPREADの制御設定
            With spdMeisai
                'タブストップ
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

                'フォーカスイベント動作、色設定
                SpdComm.SetFocusIndicator(spdMeisai)

                'IMEハンドリング
                SpdComm.ChangeInputmap(spdMeisai)
            End With

            'SPREADの詳細設定
            With spdMeisai
                '選択モード(一行)を無効にする（6149で追加)
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
                '相対参照にする
                .ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                'セル選択動作
                With .ActiveSheet.Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                'Editモード(EditStyleダブルクリックで設定変更）
                .ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            End With

            '名前付スタイルの設定
            If SpdComm.AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, strErrMsg, False, _
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function


            '品名、規格・型番用スタイル
            If SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, strErrMsg, 255, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

            'ユーザ設定の短縮名称に変更
            With spdMeisai.ActiveSheet
                .ColumnHeader.Cells(0, CInt(enmCol.M52HinNm2)).Text = gstrKIKAKU_TITLE
                ' Nine columns match enmCol 0 to 8. RowCount 0 keeps the sheet empty until
                ' bgWorkerHyoji_RunWorkerCompleted fills it.
                .ColumnCount = 9
                .RowCount = 0
                '非表示
                .Columns(enmCol.HenkoFlg).Visible = False
                ' HenkoFlg and Cnter only carry state. The Left and Right loops in
                ' FncItiranKeyDown skip hidden columns, and Home and End jump to columns 1 and 7,
                ' so these columns are never reached by those keys.
                .Columns(enmCol.Cnter).Visible = False
            End With

            '戻り値設定
            SetSpdDefine = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Function

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


#End Region

#Region "セル操作に権限をかける"
    '************************************************************
    '　機能：セル操作に権限をかける
    '
    '　引数：PI_FirstRow       In     Integer      開始行
    '　　　：PI_LastRow        In        Integer      終了行
    '　　　：PO_ErrMsg         Out       String       エラーメッセージ
    '
    '　戻値：0=Ok
    '
    '　備考：無(Optional)
    '************************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Applies edit states to rows PI_FirstRow through PI_LastRow, but only for users with
        ' update rights; without them nothing changes and 0 is still returned. States go from
        ' broad to narrow so the later calls win: DelBtn editable, columns 2 to the last editable,
        ' then HinCd and the two M52 name columns locked. Errors are returned in PO_ErrMsg with
        ' -255 and are not shown here.
        Dim STR_CODE As Integer
        Dim END_CODE As Integer

        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""

            If m_kengenUpd Then

                '削除列
                '------------------------------------------------------------------------------
                '   ボタン
                '------------------------------------------------------------------------------
                '削除チェックは変更可能にする
                SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                ' Unlocking as well as marking the column editable lets the check box be clicked
                ' in the grid itself. SetEditor has no case for column 1, so no floating editor
                ' covers it.
                spdMeisai.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False

                '商品コード以降の列は変更可能にする
                SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                '商品コードの変更可否
                If chkAllHin.Checked Then
                    'チェックがある場合は常に変更不可
                    SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    '新規の場合は変更可、それ以外の場合は不可に設定
                    If (spdMeisai.ActiveSheet.Cells(PI_FirstRow, 8).Text <> "-1") Then
                        ' Whether HinCd is locked is decided from column 8 of PI_FirstRow alone
                        ' and applied to the whole range. For example, a row from SpdAddRow has
                        ' Cnter -1, so its code stays editable, while a loaded row with any other
                        ' counter gets its code locked. With chkAllHin checked, the code is locked
                        ' for every row regardless of the counter.
                        SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End If

                '商品品名は常に変更不可能にする
                STR_CODE = CInt(enmCol.M52HinNm)
                END_CODE = CInt(enmCol.M52HinNm2)
                ' Columns 3 and 4 hold the names copied from the code box by
                ' txtItiranMstCd_SansyoSelected, so the user never types into them.
                SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, STR_CODE, PI_LastRow, END_CODE, SpdComm.genmCellState.UnEditable_Skip)
            End If

            '戻り値設定
            SetSpdCellLock = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                    & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

#End Region

#Region "モード別処理"
    ''' <summary>
    ''' Sets control states for a screen mode and records it in m_mode. InitErr hides pnl1 and puts
    ''' F5 through F11 out of use. Init reopens the selection inputs and hides the grid. Kakutei
    ''' locks the selection inputs and enables only the function keys allowed by m_kengenUpd and
    ''' m_kengenHyj. m_mode is assigned after the Select, including for values that reach Case Else.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    'データ無し
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    'データの有無を知らない、検索ボタン表示
                    TargetSelectionGroup.Visible = True
                    grpMeisai.Visible = False

                    txtTokskCd.ReadOnly = False
                    radTaisyoToksk.Enabled = True
                    radTaisyoSirsk.Enabled = True
                    pnlTaisyo.BackColor = Color.Transparent
                    radSortHinCd.Enabled = True
                    radSortOutHincd.Enabled = True
                    pnlSort.BackColor = Color.Transparent
                    Me.chkAllHin.Enabled = True
                    Me.chkAllHin.BackColor = Color.Transparent
                    ' btnKakutei needs view or update rights, which is the same test
                    ' SubModeKakutei makes before loading. The copy button needs update rights.
                    If m_kengenHyj Or m_kengenUpd Then
                        btnKakutei.Enabled = True
                    Else
                        btnKakutei.Enabled = False
                    End If
                    If m_kengenUpd Then
                        btnCopy.Enabled = True
                    Else
                        btnCopy.Enabled = False
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' F10 follows view rights in both Init and Kakutei, and SubF10Syori opens the
                    ' FRM_M09_002 dialog.
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus starts in the code box. Pressing Enter there is handled by
                    ' txtTokskCd_KeyDown, which either moves on or opens the lookup.
                    ActiveControl = txtTokskCd

                Case MyMode.Kakutei
                    'データを取得済み、グリッドボタン表示

                    txtTokskCd.ReadOnly = True
                    radTaisyoToksk.Enabled = False
                    radTaisyoSirsk.Enabled = False
                    ' The locked colour shows that the target, sort and all-products option cannot
                    ' change while a list is loaded. F6 returns to Init to change them.
                    pnlTaisyo.BackColor = CtlDef.lockedBackColor
                    radSortHinCd.Enabled = False
                    radSortOutHincd.Enabled = False
                    pnlSort.BackColor = CtlDef.lockedBackColor
                    Me.chkAllHin.Enabled = False
                    Me.chkAllHin.BackColor = CtlDef.lockedBackColor
                    btnKakutei.Enabled = False
                    btnCopy.Enabled = False

                    ' Saving needs update rights. F6 (discard) is usable for every user in this
                    ' mode, so a view-only user can still leave the list.
                    If m_kengenUpd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown mode is only reported, and every control keeps its state.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "spdMeisai変更時（ボタンクリック）"

    ''' <summary>
    ''' Raised by the delete check box, the only button-type cell in the sheet. The row is marked
    ''' changed and then locked or unlocked according to the tick.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        'Rowにカラーを設定
        SetLineBackColor(e.Row)
    End Sub

#End Region

#Region "スプレッドのサイズ変更時"
    ''' <summary>
    ''' Resizing a column or row moves the current cell, so the floating editor is placed again over
    ''' it.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        'エディタの大きさ、位置を再設定
        ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        'エディタの大きさ、位置を再設定
        ResizeEditor()
    End Sub

#End Region

#Region "スプレッド上でフォーカスがあった場合（タブキーでスプレッドに移ってきた場合）"
    ''' <summary>
    ''' When focus arrives by Tab rather than by a click, it is passed on to the visible editor so
    ''' the user can type at once. After a click, the grid keeps focus and EnterCell decides what to
    ''' show. The help line is refreshed either way.
    ''' </summary>
    Private Sub spdMeisai_Enter(sender As Object, e As EventArgs) Handles spdMeisai.Enter

        'マウスクリックでフォーカスがあたったのではない場合
        If Me.m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                'Editorにフォーカスがあるようにする
                Me.ActiveControl = m_curEditor
            End If
        End If

        m_SpdMouseDownFlg = False

        '説明文をセット
        ShowSetumei(m_curRow, m_curCol)
    End Sub
#End Region

#Region "セル移動前(spd)"
    ''' <summary>
    ''' Any move into a cell, by mouse or keyboard, shows the editor for that cell. The click flag
    ''' is cleared so a later Enter is not mistaken for a click.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        'マウスクリックによる移動かを明示的に非フラグとする
        m_SpdMouseDownFlg = False

        'エディタの表示
        ShowEditor(e.Row, e.Column)
    End Sub
#End Region

#Region "セル移動時(spd)"
    ''' <summary>
    ''' Leaving a cell writes the editor's text into it and hides the editor.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        'マウスクリックによる移動かを明示的に非フラグとする
        m_SpdMouseDownFlg = False

        'エディタを非表示
        HideEditor(True)
    End Sub
#End Region

#Region "スクロール時"
    ''' <summary>
    ''' Horizontal scrolling only moves cells right of the frozen columns, so the editor over a
    ''' frozen cell keeps its position.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        '固定列以外の場合はエディタの位置を再設定
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' Vertical scrolling only moves rows below the frozen rows, so the editor over a frozen row
    ''' keeps its position.
    ''' </summary>
    Private Sub spdMeisai_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        '固定行以外の場合はエディタの位置を再設定
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub
#End Region

#Region "マウスダウン時"
    ''' <summary>
    ''' Read and cleared by spdMeisai_Enter to tell a click apart from Tab.
    ''' </summary>
    Private Sub spdMeisai_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMeisai.MouseDown
        'マウスクリックによる移動を表すフラグを立てる
        m_SpdMouseDownFlg = True
    End Sub
#End Region

#Region "エディタ制御"
    ''' <summary>
    ''' エディタの表示
    ''' </summary>
    ''' <param name="PI_Row">行</param>
    ''' <param name="PI_Col">列</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Moves the cursor to a cell and, for users with update rights, places the matching editor
        ' over it. Out-of-range coordinates are ignored and m_curRow and m_curCol keep their
        ' values, but the Finally still gives focus to the editor or the grid. The help line
        ' changes only when the cell really changes.
        Dim strErrMsg As String = ""

        Try
            '範囲外の場合は処理しない
            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            'セルが変わった場合は説明文を変更
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the cell moves, so that an early exit (no rights, or a cell without
            ' an editor) leaves no editor whose text HideEditor would later write into the new
            ' cell.
            m_curEditor = Nothing

            'アクティブセルを移動
            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '更新権限が無い場合はエディタを表示しない
            If Not m_kengenUpd Then Exit Sub

            'エディタを決定
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub

            'セルの値をエディタに反映
            If Not TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                ' Only text-type editors receive the cell text; a GcComboBox is skipped by this
                ' copy.
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタの大きさ、位置を設定
            Dim rect As Rectangle
            rect = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)
            ' The editor is inset 4 pixels from the top-left corner while its right edge stays on
            ' the cell's right edge. For example, a cell at Left 50 and Width 80 gives an editor
            ' at Left 54 and Width 76, which still ends at 130.
            m_curEditor.Top = rect.Top + 4
            m_curEditor.Left = rect.Left + 4
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディタの大きさ、位置を再設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        ' Recomputes the current cell's rectangle after a resize or scroll. A Left or Top of 0 or
        ' less is treated as the cell being out of view, so the editor's text is written back and
        ' the editor hidden. When the cell is back in view and no editor exists, ShowEditor
        ' rebuilds it, which also makes that cell active again.
        Dim rect As Rectangle

        rect = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)

        'セルが表示範囲外の場合はエディタを非表示
        If rect.Left <= 0 Or rect.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        'エディタが無い場合は表示する
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = rect.Top + 4
        m_curEditor.Left = rect.Left + 4
        m_curEditor.Width = rect.Width - 4
        m_curEditor.Height = rect.Height - 4
    End Sub

    ''' <summary>
    ''' 現在の列に対応するエディタを設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        '編集不可のセルはエディタ無し
        If SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            ' Cells locked by SetSpdCellLock or by a ticked delete box get no editor, so locked
            ' codes and deleted rows cannot be typed into.
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Only HinCd, OuthinCd, HinNm and HinNm2 get an editor, and every other column gets
        ' Nothing. txtItiranStr serves three columns, so MaxLength, ImeMode and Format are reset
        ' on every choice: 20 characters with IME off for OuthinCd, 40 with Hiragana IME for the
        ' two name columns.
        Select Case m_curCol
            Case CInt(enmCol.HinCd)
                m_curEditor = txtItiranMstCd
            Case CInt(enmCol.OuthinCd)
                ' Both branches set the same limit, so the selected target does not change it.
                If radTaisyoToksk.Checked Then
                    txtItiranStr.MaxLength = 20
                Else
                    txtItiranStr.MaxLength = 20
                End If
                txtItiranStr.ImeMode = ImeMode.Off
                txtItiranStr.Format = ""
                m_curEditor = txtItiranStr
            Case CInt(enmCol.HinNm)
                If radTaisyoToksk.Checked Then
                    txtItiranStr.MaxLength = 40
                Else
                    txtItiranStr.MaxLength = 40
                End If
                txtItiranStr.ImeMode = ImeMode.Hiragana
                txtItiranStr.Format = ""
                m_curEditor = txtItiranStr
            Case CInt(enmCol.HinNm2)
                If radTaisyoToksk.Checked Then
                    txtItiranStr.MaxLength = 40
                Else
                    txtItiranStr.MaxLength = 40
                End If
                txtItiranStr.ImeMode = ImeMode.Hiragana
                txtItiranStr.Format = ""
                m_curEditor = txtItiranStr
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' エディタの非表示
    ''' </summary>
    ''' <param name="PI_SpdFocus">スプレッドにフォーカスを移すか</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Writes the editor's text into the current cell, hides the editor and clears m_curEditor.
        ' Focus is moved to the grid before Hide so it does not stay on a control that is about to
        ' be hidden. With no editor, the call does nothing, so a second call in a row has no
        ' effect.
        Dim strErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub

            'エディタからセルに値を反映
            CellUpdateFromEditor()

            Me.ActiveControl = spdMeisai
            m_curEditor.Hide()
            If PI_SpdFocus Then
                Me.ActiveControl = spdMeisai
            End If
            m_curEditor = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディタの値をセルに反映
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        ' Writes the editor's text back only when it differs from the cell. A change marks the
        ' row, and for HinCd it also refreshes the names and may append a new input row.
        Dim strErrMsg As String = ""
        Dim blnChanged As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub

            '検証イベントを発生させる
            Me.ActiveControl = txtDummy
            ' Together with the move to txtDummy just above, this makes the editor lose and regain
            ' focus, so its validation events run before its Text is read.
            Me.ActiveControl = m_curEditor

            With spdMeisai.ActiveSheet
                If m_curEditor.Name = "txtItiranMstCd" Then
                    txtItiranMstCd.CdCheck()
                End If

                ' Columns OuthinCd through HinNm2 (5 to 7) are stored exactly as typed, spaces
                ' included. Other columns are trimmed before both comparing and storing. For
                ' example, a cell holding "A01" and an editor holding " A01 " count as unchanged
                ' in HinCd, but as changed in HinNm.
                Select Case m_curCol
                    Case CInt(enmCol.OuthinCd) To CInt(enmCol.HinNm2)
                        '印刷用コード、専用品名、専用規格はそのまま反映
                        If .Cells(m_curRow, m_curCol).Text <> m_curEditor.Text Then
                            blnChanged = True
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        End If
                    Case Else
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            blnChanged = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                End Select

                '変更があった場合
                If blnChanged Then
                    ' KousinHinInsatu selects rows by HenkoFlg = 1. The row header colour shows
                    ' the change to the user.
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = 1
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol
                        Case CInt(enmCol.HinCd)
                            txtItiranMstCd.CdCheck()
                            ' When the code box still holds text after CdCheck, the master names
                            ' are copied into columns 3 and 4. An emptied code clears those names
                            ' and all three print fields of the row.
                            If txtItiranMstCd.Text <> "" Then
                                '名称を反映
                                txtItiranMstCd_SansyoSelected(Nothing, Nothing)
                            Else
                                .Cells(m_curRow, enmCol.M52HinNm).Text = ""
                                .Cells(m_curRow, enmCol.M52HinNm2).Text = ""
                                .Cells(m_curRow, enmCol.OuthinCd).Text = ""
                                .Cells(m_curRow, enmCol.HinNm).Text = ""
                                .Cells(m_curRow, enmCol.HinNm2).Text = ""
                            End If

                            '最終行の場合は行を追加
                            If m_curRow = .RowCount - 1 Then
                                ' A code entered in the last row appends a blank row below it. For
                                ' example, with RowCount 3, a code typed in row 2 makes RowCount
                                ' 4.
                                SpdAddRow()
                            End If
                    End Select
                End If
            End With

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 変更行の色設定
    ''' </summary>
    ''' <param name="PI_Row">行</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Called after the delete box is clicked. It marks the row changed and sets its edit state
        ' from the tick. HenkoFlg is stored here as the string "1", while CellUpdateFromEditor
        ' stores the integer 1; KousinHinInsatu reads it with CInt, so both count as changed.
        Dim strErrMsg As String = ""

        Try
            With spdMeisai.ActiveSheet
                .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                .Cells(PI_Row, enmCol.HenkoFlg).Value = "1"

                ' A ticked row has columns 2 to the last locked and painted in the deleted-row
                ' colour. An unticked row gets the normal rules of SetSpdCellLock again.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    '削除行は変更不可にする
                    SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    'スプレッドの編集可否設定
                    If SetSpdCellLock(PI_Row, PI_Row, strErrMsg) < 0 Then Exit Sub
                End If
            End With

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行の追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer
        ' Appends one input row at the end of the sheet. Without update rights no row is added,
        ' but 0 is returned so callers carry on.
        Dim strErrMsg As String = ""

        SpdAddRow = -255

        Try
            '更新権限が無い場合は追加しない
            If Not m_kengenUpd Then
                SpdAddRow = 0
                Exit Function
            End If

            With spdMeisai.ActiveSheet
                .AddRows(.RowCount, 1)
                Dim intRow As Integer = .RowCount - 1
                ' The new row gets the check-box style on DelBtn and the text style elsewhere,
                ' then Cnter -1. SetSpdCellLock, FncErrCheck_Kousin and KousinHinInsatu all read
                ' -1 as a row not yet stored.
                .Cells(intRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                .Cells(intRow, 2, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                '新規行
                .Cells(intRow, enmCol.Cnter).Value = -1

                'スプレッドの編集可否設定
                If SetSpdCellLock(intRow, intRow, strErrMsg) < 0 Then Exit Function
            End With

            SpdAddRow = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Function
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "説明文"
    ''' <summary>
    ''' 明細の説明文を表示
    ''' </summary>
    ''' <param name="PI_Row">行</param>
    ''' <param name="PI_Col">列</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Shows the help line for a grid column. Texts for the print-code and dedicated-name
        ' columns change with the target radio. The print-code text also warns that clearing code,
        ' name and gstrKIKAKU_TITLE deletes the data.
        Select Case PI_Col
            Case CInt(enmCol.DelBtn)
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case CInt(enmCol.HinCd)
                lblSetumei.Text = "【商品ｺｰﾄﾞ】印刷用コードを設定する商品を選択してください"
            Case CInt(enmCol.M52HinNm)
                lblSetumei.Text = "【品名】品名です"
            Case CInt(enmCol.M52HinNm2)
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品の" & gstrKIKAKU_TITLE & "です"
            Case CInt(enmCol.OuthinCd)
                If radTaisyoToksk.Checked Then
                    lblSetumei.Text = "【印刷用商品コード】この得意先への見積書、納品書、請求書などに印字する商品コードを指定してください。"
                Else
                    lblSetumei.Text = "【印刷用商品コード】この仕入先への注文書などに印字する商品コードを指定してください。"
                End If
                lblSetumei.Text = lblSetumei.Text & "コード、品名、" & gstrKIKAKU_TITLE & "を全てクリアするとデータは削除されます。"
            Case CInt(enmCol.HinNm)
                If radTaisyoToksk.Checked Then
                    lblSetumei.Text = "【得意先専用品名】この得意先への受注、売上で表示する品名を入力してください"
                Else
                    lblSetumei.Text = "【仕入先専用品名】この仕入先への発注、仕入で表示する品名を入力してください"
                End If
            Case CInt(enmCol.HinNm2)
                If radTaisyoToksk.Checked Then
                    lblSetumei.Text = "【得意先専用" & gstrKIKAKU_TITLE & "】この得意先への受注、売上時で表示する" & gstrKIKAKU_TITLE & "を入力してください"
                Else
                    lblSetumei.Text = "【仕入先専用" & gstrKIKAKU_TITLE & "】この仕入先への発注、仕入時で表示する" & gstrKIKAKU_TITLE & "を入力してください"
                End If
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' 対象指定の各項目の説明文を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtTokskCd.Enter, btnKakutei.Enter, chkAllHin.Enter, radSortOutHincd.Enter, radSortHinCd.Enter, radTaisyoSirsk.Enter, radTaisyoToksk.Enter
        ' One handler for all selection controls. The control's Name picks the help text, and the
        ' code-box text follows the target radio.
        Select Case CType(sender, Control).Name
            Case "radTaisyoToksk", "radTaisyoSirsk"
                lblSetumei.Text = "【対象】得意先別の印刷用商品コードを登録するか仕入先別の印刷用商品コード、専用品名を登録するのか選択してください"
            Case "txtTokskCd"
                If radTaisyoToksk.Checked Then
                    lblSetumei.Text = "【得意先】印刷用商品コードを設定する得意先を指定してください"
                Else
                    lblSetumei.Text = "【仕入先】印刷用商品コードを設定する仕入先を指定してください"
                End If
            Case "radSortHinCd", "radSortOutHincd"
                lblSetumei.Text = "【表示順】表示する順序を選択してください"
            Case "chkAllHin"
                lblSetumei.Text = "【全商品表示する】チェックをONにすると印刷用商品コードが登録されていない商品も表示します。商品数によっては表示まで時間がかかります"
            Case "btnKakutei"
                lblSetumei.Text = "【コード入力へ進む】クリックすると商品を表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

#Region "キー押下時"
    ''' <summary>
    ''' キー押下時（スプレッドの場合のみ）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMeisai.KeyDown
        ' The grid and the two editor boxes share FncItiranKeyDown, so navigation works the same
        ' from either.
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' 明細のキーダウン<br/>
    ''' （各入力テキストボックスから呼ばれる)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranStr.KeyDown
        ' Enter in the code editor first runs CdCheck. If the box ends up empty, the lookup opens
        ' as if F4 were pressed, and the key is marked handled so the cursor does not move;
        ' otherwise normal grid navigation follows.
        Dim strErrMsg As String = ""

        Try
            'キー判定
            If Me.ActiveControl.Name = "txtItiranMstCd" And e.KeyCode = Keys.Enter Then
                'コードボックスの場合は名称チェックを行う
                txtItiranMstCd.CdCheck()
                If txtItiranMstCd.Text = "" Then
                    '名称なしの場合参照ボタンをコールする
                    e.Handled = True
                    txtItiranMstCd.ShowSansyo(New System.Windows.Forms.KeyEventArgs(CType(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys)))
                    Exit Sub
                End If
            End If
            FncItiranKeyDown(sender, e)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mid takes the first 9 characters of the focused control's name, so any control named
    ''' txtItiran… or cboItiran… counts as a grid editor. For those, Tab moves to the next control
    ''' after spdMeisai in tab order, leaving the grid, and every other dialog key keeps the base
    ''' behaviour.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            '一覧の場合はTabだけ有効にする
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' キー押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Moves the cursor for Enter, arrows, Home and End pressed without Ctrl, Alt or Shift.
        ' Each move writes the editor back first, then shows the editor at the target. Keys at the
        ' grid's edge, or with the caret inside the text, are left unhandled so the control's own
        ' behaviour applies. Returns whether the key was handled.
        Dim strErrMsg As String = ""
        Dim intCol As Integer
        Dim intRow As Integer

        Try

            'コンボボックスの場合、IMEがON状態、ドロップダウンリスト表示中は処理をしない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            ' An open drop-down skips all navigation, so the arrow keys still move within the
            ' list.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '移動処理
                        e.Handled = True
                        ' Writing back first can append a row (a code typed in the last row), and
                        ' the search for the next input cell runs after that.
                        HideEditor(True)
                        '次の入力先を検索
                        SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, intRow, intCol)
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Row 0 for Up, and the last row for Down, leave the key unhandled.
                        If m_curRow = 0 Then Exit Try
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow - 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then Exit Try
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow + 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then Exit Try
                        ' Left leaves the cell only when the caret is at position 0 with nothing
                        ' selected; otherwise it moves the caret inside the text. Right and End
                        ' use the mirror rule at the end of the text.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Searches leftwards for the nearest visible column. For example, from
                        ' HinCd (2), column 1 is visible and becomes the target. From DelBtn (1),
                        ' only hidden column 0 is left, so the column stays 1.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMeisai.ActiveSheet.Columns(i).Visible = True Then
                                intCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Searches rightwards for the nearest visible column. From HinNm2 (7),
                        ' column 8 is hidden, so the cursor stays on 7.
                        For i As Integer = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                            If spdMeisai.ActiveSheet.Columns(i).Visible = True Then
                                intCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        ' Home always goes to the delete column of the same row.
                        intCol = 1
                        ShowEditor(intRow, intCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If
                        '移動処理
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        ' End always goes to HinNm2, the last visible column.
                        intCol = CInt(enmCol.HinNm2)
                        ShowEditor(intRow, intCol)
                    End If
            End Select

            'コントロールをフォーカスがある状態で、コントロール↑↓←→はエディタ枠で処理する

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Lets callers see whether the key was consumed.
        Return e.Handled
    End Function

    ''' <summary>
    ''' 名称参照処理
    ''' </summary>
    ''' <param name="sender">ｺﾝﾄﾛｰﾙのobject型</param>
    ''' <param name="Cd">選択されたコード</param>
    ''' <remarks></remarks>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        ' Runs both when a lookup entry is chosen and when CellUpdateFromEditor calls it with
        ' Nothing arguments. It copies the code box's Nm1 and Nm2 into the two name columns, but
        ' only while the cursor is on HinCd.
        With spdMeisai.ActiveSheet
            Select Case m_curCol
                Case CInt(enmCol.HinCd)
                    .Cells(m_curRow, CInt(enmCol.M52HinNm)).Text = txtItiranMstCd.m_Nm1
                    .Cells(m_curRow, CInt(enmCol.M52HinNm2)).Text = txtItiranMstCd.m_Nm2
            End Select
        End With

    End Sub
#End Region

#Region "上部ボタンクリック時処理"
#Region "F5"

    ''' <summary>
    ''' Saves the grid. The pending edit is written back, the form is disabled with a wait cursor
    ''' and animation, the rows are validated, and then bgWorkerKousin runs the database write. Its
    ''' RunWorkerCompleted restores the form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim bytUsed As Boolean = False


        Try

            'エディタからセルに値を反映
            Me.HideEditor()

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' A failed check exits before bytUsed is set, so the Finally re-enables the form. On
            ' success, the worker's completion handler does that instead.
            If FncErrCheck_Kousin() < 0 Then
                Exit Sub
            End If
            bytUsed = True

            'バックグラウンド処理開始
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bytUsed = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

#End Region

#Region "F6"

    ''' <summary>
    ''' Discards the list after confirmation (default Yes). Answering No puts the editor back where
    ''' it was; answering Yes reopens the code box and returns to Init, which hides the grid.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        Try

            'エディタからセルに値を反映
            Me.HideEditor()

            If MessageBox.Show("表示内容を破棄してよろしいですか？", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                '処理を中断
                If m_curRow < 0 Then
                    ShowEditor(0, 2)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
            Me.txtTokskCd.ReadOnly = False

            '画面をデフォルトに戻す
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub


    Protected Overrides Sub SubF9Syori()

    End Sub


    ''' <summary>
    ''' Opens the FRM_M09_002 dialog, seeded with the current code and name and with its other code
    ''' fields cleared. F10 is set to InUse while the dialog is open and set back to CanUse in the
    ''' Finally, even after an error.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Try
            Dim frmEdit As New FRM_M09_002
            frmEdit.txtTokskCd.Text = Me.txtTokskCd.Text
            frmEdit.lblTokskRm.Text = Me.lblTokskNm1.Text
            frmEdit.txtCd1.Text = ""
            frmEdit.lblRm1.Text = ""
            frmEdit.txtCd2.Text = ""
            frmEdit.lblRm2.Text = ""

            '出力ボタンを一時的に押せなくする
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

            Call frmEdit.ShowDialog(Me)

            frmEdit.Dispose()
            frmEdit = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '出力ボタンを一時的に押せなくしたのを解除
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region


#Region "エラーチェック(キー入力)"
    ''' <summary>
    ''' Requires a code in txtTokskCd before loading. The message names the target selected by the
    ''' radios, and focus returns to the code box. Returns 0 when valid, -255 otherwise.
    ''' </summary>
    Private Function FncErrCheck_Key() As Integer

        FncErrCheck_Key = -255

        Dim strErrMsg As String = ""

        Try
            If Me.txtTokskCd.Text = "" Then
                If radTaisyoToksk.Checked Then
                    MessageBox.Show("得意先を入力して下さい", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("仕入先を入力して下さい", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Me.ActiveControl = Me.txtTokskCd
                Exit Try
            End If

            FncErrCheck_Key = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "エラーチェック(更新)"
    ''' <summary>
    ''' Validates the grid before saving. An empty grid without chkAllHin is rejected. A new,
    ''' undeleted row whose code repeats one in an earlier row is also rejected. On error, the
    ''' editor is moved to the offending cell and -255 is returned.
    ''' </summary>
    Private Function FncErrCheck_Kousin() As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim intActiveCol As Integer = -1         'フォーカスをセットするCol(エラー時に移動)
        Dim intActiveRow As Integer = -1         'フォーカスをセットするRow(エラー時に移動)
        Dim MaxRow As Integer

        FncErrCheck_Kousin = -255

        Try
            With Me.spdMeisai.ActiveSheet

                'Rowが0の場合
                If chkAllHin.Checked = False AndAlso .RowCount = 0 Then
                    strErrMsg = "明細を1行以上入力して下さい。"
                    intActiveRow = 0
                    intActiveCol = enmCol.HinCd
                    Exit Try
                End If

                'Row件数設定
                If chkAllHin.Checked = True Then
                    ' Without chkAllHin, the last row is the blank input row appended by
                    ' SpdAddRow, so it is left out. For example, RowCount 5 checks rows 0 to 3.
                    MaxRow = .RowCount - 1
                Else
                    MaxRow = .RowCount - 2
                End If

                '商品コードの重複チェック
                For i = 0 To MaxRow
                    ' Only new rows (Cnter -1) that are not ticked for deletion are checked, each
                    ' against every earlier row, ticked or not. For example, if row 0 is a stored
                    ' "A" and new row 2 is also "A", the error points to row 2, HinCd.
                    If CBool(.Cells(i, 1).Value) = False AndAlso CInt(.Cells(i, 8).Value) = -1 Then
                        For k As Integer = 0 To i - 1
                            If .Cells(i, 2).Text <> "" Then
                                If .Cells(k, 2).Text = .Cells(i, 2).Text Then
                                    strErrMsg = "商品ｺｰﾄﾞが重複しています"
                                    intActiveRow = i
                                    intActiveCol = enmCol.HinCd
                                    Exit Try
                                End If
                            End If
                        Next
                    End If
                Next

            End With

            FncErrCheck_Kousin = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            ' The form is re-enabled here because SubF5Syori disabled it, and focus has to reach
            ' the offending cell. The message is then cleared so the Finally does not show it a
            ' second time.
            If intActiveCol <> -1 And intActiveRow <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMeisai
                ShowEditor(intActiveRow, intActiveCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "品目印刷データの更新"
    ''' <summary>
    ''' Collects changed rows into update orders and passes them to HinInsatuWriteList. It runs on
    ''' bgWorkerKousin's thread and reads grid cells and controls directly. The same MaxRow rule as
    ''' FncErrCheck_Kousin leaves out the blank input row.
    ''' </summary>
    Private Function KousinHinInsatu() As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim RetryingList As New List(Of CLS_M09_HinInsatu.gtypHinInsatu)
        Dim HinInsatu_Retrying As New CLS_M09_HinInsatu.gtypHinInsatu
        Dim MaxRow As Integer

        KousinHinInsatu = -255

        Try
            With spdMeisai.ActiveSheet

                If chkAllHin.Checked = True Then
                    MaxRow = .RowCount - 1
                Else
                    MaxRow = .RowCount - 2
                End If

                For i = 0 To MaxRow
                    ' 初期化
                    HinInsatu_Retrying.Initialize()

                    '行が変更されたかを取得
                    If CInt(.Cells(i, enmCol.HenkoFlg).Value) = 1 Then
                        ' Only rows with HenkoFlg 1 are considered. An undeleted new row becomes
                        ' Add, and a new row ticked for deletion gets no instruction from this
                        ' block. A stored row becomes Del if ticked, otherwise Upd.
                        If .Cells(i, CInt(enmCol.Cnter)).Text = "-1" Then
                            If CBool(.Cells(i, enmCol.DelBtn).Value) = False Then
                                '追加
                                HinInsatu_Retrying.KousinSiji = defKousin.Add
                            End If
                        Else
                            If CBool(.Cells(i, enmCol.DelBtn).Value) = True Then
                                '削除
                                HinInsatu_Retrying.KousinSiji = defKousin.Del
                            Else
                                '更新
                                HinInsatu_Retrying.KousinSiji = defKousin.Upd
                            End If
                        End If
                        ' TOKSK_CD comes from the header code box, and the other fields come from
                        ' the row. Every queued order therefore belongs to the same code.
                        If HinInsatu_Retrying.KousinSiji <> defKousin.Skip Then
                            HinInsatu_Retrying.TOKSK_CD = txtTokskCd.Text             '得意先・仕入先コード
                            HinInsatu_Retrying.HIN_CD = .Cells(i, enmCol.HinCd).Text             '商品コード
                            HinInsatu_Retrying.OUTHIN_CD = .Cells(i, enmCol.OuthinCd).Text             '印刷用商品コード
                            HinInsatu_Retrying.HIN_NM = .Cells(i, enmCol.HinNm).Text            '品名  
                            HinInsatu_Retrying.HIN_NM2 = .Cells(i, enmCol.HinNm2).Text            '規格・型番  
                            HinInsatu_Retrying.CNTER = CInt(.Cells(i, enmCol.Cnter).Value)
                            'リトライリストに挿入
                            RetryingList.Add(HinInsatu_Retrying)
                        End If
                    End If
                Next
            End With

            ' A write failure leaves -255, and its message is shown by this method's Finally.
            If HinInsatuWriteList(RetryingList, strErrMsg) < 0 Then Exit Function

            '戻り値設定
            KousinHinInsatu = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Function

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "リストに書込"
    ''' <summary>
    ''' Writes all orders in one transaction. An empty or Nothing list returns 0 without opening
    ''' one. Every Exit Function leaves the result at -255, so the Finally rolls back anything
    ''' already written; after Commit, Transacted is cleared so no rollback follows.
    ''' </summary>
    Private Function HinInsatuWriteList(ByRef PI_WriteData As List(Of CLS_M09_HinInsatu.gtypHinInsatu), ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer
        Dim Transacted As Boolean
        Dim HinInsatu As CLS_M09_HinInsatu.gtypHinInsatu
        Dim strLogWork As String
        HinInsatuWriteList = -255
        Transacted = False
        strLogWork = ""
        If radTaisyoToksk.Checked Then
            strLogWork = "得意先別印刷用, 得意先コード: " & txtTokskCd.Text
        ElseIf radTaisyoSirsk.Checked Then
            strLogWork = "仕入先別印刷用, 仕入先コード: " & txtTokskCd.Text
        End If

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then Return 0
            If PI_WriteData.Count = 0 Then Return 0

            'トランザクション開始
            If m_clsHinInsatu.Db.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If

            Transacted = True

            '登録処理
            For i = 0 To PI_WriteData.Count - 1
                '構造体の中身を取得
                HinInsatu = PI_WriteData(i)

                ' Each order is logged with its action, target and product code before the
                ' matching delete, insert or update runs. A failing call stops the loop and
                ' triggers the rollback.
                Select Case HinInsatu.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("更新", "削除, " & strLogWork & ", 商品コード: " & HinInsatu.HIN_CD)
                        If m_clsHinInsatu.FncDelete(HinInsatu, False, PO_ErrMsg) <> 0 Then Exit Function

                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("更新", "追加, " & strLogWork & ", 商品コード: " & HinInsatu.HIN_CD)
                        If m_clsHinInsatu.FncInsert(HinInsatu, False, PO_ErrMsg) <> 0 Then Exit Function

                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("更新", "更新, " & strLogWork & ", 商品コード: " & HinInsatu.HIN_CD)
                        If m_clsHinInsatu.FncUpdate(HinInsatu, False, PO_ErrMsg) <> 0 Then Exit Function

                End Select
            Next

            m_clsHinInsatu.Db.Commit()
            Transacted = False
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Function

        Finally
            If HinInsatuWriteList <> 0 And Transacted = True Then
                m_clsHinInsatu.Db.RollBack()
                Transacted = False
            End If

        End Try
    End Function
#End Region

#Region "データ更新バックグラウンドワーカ"
    ''' <summary>
    ''' The result is preset to -255, so an exception inside KousinHinInsatu, which the empty Catch
    ''' swallows, still reaches RunWorkerCompleted as a failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        'Thread処理
        Try
            '処理結果に失敗をセット
            e.Result = -255
            Dim Ret As Integer = -255
            Ret = KousinHinInsatu()
            '処理結果にThreadの処理結果をセット
            e.Result = Ret
        Catch ex As Exception

        End Try
    End Sub
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
        '処理なし
    End Sub
    ''' <summary>
    ''' On -255 the program is returned to the top screen. Otherwise the form goes back to Init,
    ''' hiding the grid. In every case the Finally re-enables the form and stops the wait display
    ''' started by SubF5Syori.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            If CInt(e.Result) = -255 Then
                '更新に失敗した場合
                FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                'モードを変更
                SubChangeMode(MyMode.Init)

            End If
            Exit Sub
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "一覧表示ボタンクリック"
    ''' <summary>
    ''' Loads the list for the code in txtTokskCd.
    ''' </summary>
    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        'データ取得
        SubModeKakutei()
    End Sub
    ''' <summary>
    ''' Starts loading the list. It runs from btnKakutei and from a lookup choice in txtTokskCd, so
    ''' picking a code loads immediately. Without view and update rights it returns before touching
    ''' the form. The search is logged, and bgWorkerHyoji does the read.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim strErrMsg As String = ""
        Dim bytUsed As Boolean = False


        Try

            If (m_kengenUpd = False) And (m_kengenHyj = False) Then Exit Sub

            Me.lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' On a failed check, bytUsed is still False, so the Finally re-enables the form.
            ' FncErrCheck_Key has already shown its message.
            If FncErrCheck_Key() <> 0 Then
                Exit Sub
            End If

            '検索ログを記録
            Dim strLogWork As String = ""
            If radTaisyoToksk.Checked Then
                strLogWork = "得意先別印刷用, 得意先コード: " & txtTokskCd.Text
            ElseIf radTaisyoSirsk.Checked Then
                strLogWork = "仕入先別印刷用, 仕入先コード: " & txtTokskCd.Text
            End If
            FK01_WriteOpeLog("検索", strLogWork)

            bytUsed = True

            'バックグラウンド処理開始
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bytUsed = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

#End Region
#Region "品目印刷データの取得(表示)"

    ''' <summary>
    ''' Reads the rows for the code into m_hinInsatu, sorted by product code or by print code as the
    ''' radio selects. The result stays -255 unless the read succeeds.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strErrMsg As String = ""

        Try
            e.Result = -255
            Dim Ret As Integer = -255
            '読込
            If radSortHinCd.Checked Then
                Ret = m_clsHinInsatu.GetHinInsatu(chkAllHin.Checked, txtTokskCd.Text, "", "", m_hinInsatu, strErrMsg, CLS_M09_HinInsatu.enmSort.HinCd)
            Else
                Ret = m_clsHinInsatu.GetHinInsatu(chkAllHin.Checked, txtTokskCd.Text, "", "", m_hinInsatu, strErrMsg, CLS_M09_HinInsatu.enmSort.OutHinCd)
            End If
            If Ret <> 0 Then
                ' Result 15 is treated as no rows. With chkAllHin it is an error and the worker
                ' stops with -255. Without it the load counts as successful, so the user still
                ' gets the blank input row. Any other non-zero result stops with -255.
                If Ret = 15 Then
                    'データ無しの場合、全商品表示の時のみエラー
                    If chkAllHin.Checked Then
                        MessageBox.Show("商品マスタにデータが登録されていません", "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            e.Result = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                            & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' On failure, switches to InitErr and returns to the top screen. On success, fills the grid
    ''' from m_hinInsatu, relabels the dedicated columns for the target, sets edit states, adds the
    ''' input row, places the cursor and enters Kakutei.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            With Me.spdMeisai.ActiveSheet
                '失敗した場合
                If CInt(e.Result) < 0 Then
                    Call SubChangeMode(MyMode.InitErr)
                    Call FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                    Exit Sub
                End If

                '取得末部分の表示
                'データ表示
                .RowCount = 0
                ' Setting RowCount to 0 first clears rows and cell states left from an earlier
                ' list before the new count is applied.
                .RowCount = m_hinInsatu.Count

                '仕入先用、得意先用で専用品名・専用規格の項目名を変更
                If radTaisyoToksk.Checked Then
                    .ColumnHeader.Cells(0, enmCol.HinNm).Text = "得意先 専用品名"
                    .ColumnHeader.Cells(0, enmCol.HinNm2).Text = "得意先 専用" & gstrKIKAKU_TITLE
                Else
                    .ColumnHeader.Cells(0, enmCol.HinNm).Text = "仕入先 専用品名"
                    .ColumnHeader.Cells(0, enmCol.HinNm2).Text = "仕入先 専用" & gstrKIKAKU_TITLE
                End If

                '数があれば以下を実行
                If .RowCount <> 0 Then
                    ' Styles are applied to the whole block before values are written, and only
                    ' when there are rows, since RowCount - 1 would be -1 otherwise.
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    For i As Integer = 0 To m_hinInsatu.Count - 1
                        ' Product code and the two master names are trimmed; the print fields are
                        ' copied as stored, to match how CellUpdateFromEditor stores them
                        ' untrimmed.
                        .Cells(i, enmCol.HinCd).Text = Trim(m_hinInsatu(i).HIN_CD)
                        .Cells(i, enmCol.M52HinNm).Text = Trim(m_hinInsatu(i).M52_HIN_NM)
                        .Cells(i, enmCol.M52HinNm2).Text = Trim(m_hinInsatu(i).M52_HIN_NM2)
                        .Cells(i, enmCol.OuthinCd).Text = m_hinInsatu(i).OUTHIN_CD
                        .Cells(i, enmCol.HinNm).Text = m_hinInsatu(i).HIN_NM
                        .Cells(i, enmCol.HinNm2).Text = m_hinInsatu(i).HIN_NM2
                        .Cells(i, enmCol.Cnter).Value = m_hinInsatu(i).CNTER
                    Next

                    'スプレッドの編集可否設定
                    If SetSpdCellLock(0, .RowCount - 1, strErrMsg) < 0 Then
                        Exit Sub
                    End If
                End If

                '全体表示でない場合はRowを追加する
                If Not chkAllHin.Checked Then
                    ' Without chkAllHin, a blank row is appended for new codes. FncErrCheck_Kousin
                    ' and KousinHinInsatu leave that row out through MaxRow.
                    If SpdAddRow() < 0 Then Exit Sub
                End If
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                ' Activating column 4 and showing it at top-left scrolls the grid back to its
                ' start. The cursor is then moved to the delete column of row 0.
                spdMeisai.ActiveSheet.SetActiveCell(0, 4)
                spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMeisai.ActiveSheet.SetActiveCell(0, 1)
                spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                '抽出結果存在時に更新処理に進む
                grpMeisai.Visible = True
                ' ShowEditor records row 0, column 1 as the cursor. Column 1 has no floating
                ' editor, so focus stays on the grid.
                ShowEditor(0, 1)
                ShowSetumei(0, 1)
                SubChangeMode(MyMode.Kakutei)

            End With

            Exit Sub
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                            & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "得意先、仕入コード入力(キーダウン)"
    ''' <summary>
    ''' Enter runs CdCheck. A non-empty code moves focus to the next control, and an empty one opens
    ''' the lookup as if F4 were pressed.
    ''' </summary>
    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtTokskCd.CdCheck()
            If txtTokskCd.Text <> "" Then
                SelectNextControl(txtTokskCd, True, True, True, True)
            Else
                txtTokskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub
#End Region

#Region "得意先、仕入選択"
    ''' <summary>
    ''' Choosing an entry in the lookup loads the list at once.
    ''' </summary>
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtTokskCd.SansyoSelected
        SubModeKakutei()
    End Sub
#End Region

#Region "得意/仕入選択チェック"
    Private Sub radTaisyoToksk_CheckedChanged(sender As Object, e As EventArgs) Handles radTaisyoToksk.CheckedChanged, radTaisyoSirsk.CheckedChanged
        Dim strErrMsg As String = ""

        Try
            ' Both radios raise this handler on a switch, and only the one becoming checked acts.
            ' It clears the code and name, relabels the field, points the code box at the matching
            ' master and rebuilds m_clsHinInsatu with the new target flag, which later loads and
            ' writes use.
            If CType(sender, RadioButton).Checked = True Then

                txtTokskCd.Text = ""
                lblTokskNm1.Text = ""

                If CType(sender, RadioButton) Is radTaisyoToksk Then
                    lblToksk.Text = "得意先"
                    txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Else
                    lblToksk.Text = "仕入先"
                    txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                End If

                'コンストラクトを再実行
                m_clsHinInsatu = New CLS_M09_HinInsatu(gcnnMain, radTaisyoToksk.Checked)

            End If

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "印刷用商品ｺｰﾄﾞ登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' 複写ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Opens FRM_M09_003 as a modal dialog and disposes it when it closes. This form's list is
        ' not reloaded afterwards.
        Dim frmEdit As New FRM_M09_003
        Call frmEdit.ShowDialog()
        frmEdit.Dispose()
    End Sub

#Region "各ボタンの説明"
    ''' <summary>
    ''' ファンクションボタンの説明文を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' Help texts for the function buttons. F7, F8, F9 and F11 have none, matching
        ' SubChangeMode, which never makes them usable.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して対象指定に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

End Class
