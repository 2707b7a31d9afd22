' Maintains the slip-division (伝区) master list in a FarPoint Spread grid, saving additions,
' changes and deletions to the database in one transaction. On load, FncShowItiran clears the grid
' and starts bgWorkerHyoji: its DoWork fills m_denkuList through GetAllDenku, and its completion
' handler copies each record into a row, styles and locks the cells, and appends one blank row for
' new entries. Cells are not edited in place. Overlay controls (three text boxes and one combo)
' are placed over the active cell by ShowEditor, and HideEditor writes their value back through
' CellUpdateFromEditor; m_curRow, m_curCol and m_curEditor are the shared state of that cycle. F5
' validates rows with FncErrCheck on the UI thread, then bgWorkerKousin runs KousinDenku, which
' turns rows into add/update/delete records for DenkuWriteList and reloads the grid on success.
' Closing and F6 ask for confirmation only while btnF5 is enabled, which SubChangeMode switches
' when the list has been changed.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

''' <summary>
''' 伝区登録
''' </summary>
Public Class FRM_C06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Each style name is registered once in SetSpdDefine and then applied to cell ranges by
    ''' StyleName in the completion handler and in SpdAddRow, so a name must match in both places or
    ''' the cells keep no style.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk" 'セルスタイル名（チェックボックス：未チェック）
    Private Const C_STYLENAME_TEXT As String = "styText"     'セルスタイル名（テキスト出力）
    Private Const C_STYLENAME_YMD As String = "styYmd" 'セルスタイル名(年月日)
    ''' <summary>
    ''' Integer style applied only to the Cnter column. It is registered with a range of 0 to
    ''' 999999999, and the completion handler assigns CNTER through Value so this style formats it.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum" 'セルスタイル名(整数）

    '#--------------------------------------------
    '#   内部定数
    '#--------------------------------------------
    Public Enum enmCol
        ''' <summary>
        ''' Each member's value is the grid column index, and Cnter is last, so ColumnCount = Cnter
        ''' + 1 = 43. Every visible ...Nm column sits directly right of its hidden code column,
        ''' because combo editing reads and writes the code at m_curCol - 1. Inserting a column
        ''' between such a pair would make SetItiranCboList and CellUpdateFromEditor use the wrong
        ''' cell.
        ''' </summary>
        HenkoFlg = 0        '変更フラグ
        ''' <summary>
        ''' Checkbox column. On F5 a checked loaded row becomes a delete, and a checked new row is
        ''' skipped entirely by both FncErrCheck and KousinDenku.
        ''' </summary>
        DelBtn              '削除ﾎﾞﾀﾝ
        ''' <summary>
        ''' Code cell. It is editable only while the row's TrkYmd text is blank, that is, for rows
        ''' not yet saved.
        ''' </summary>
        Cd                  'コード
        DenBnrCd            '伝票分類ｺｰﾄﾞ
        DenBnrCdNm          '伝票分類ｺｰﾄﾞ
        Nm                  '名称
        Rm                  '略名
        ZeidenFl            'ZEIDEN_FL
        ZeidenFlNm          '税伝区区分
        TankaUpdFl          'TANKA_UPD_FL
        TankaUpdFlNm        '単価更新区分
        GyomuFl             'GYOMU_FL
        GyomuFlNm           '業務区分
        GenkakeFl           'GENKAKE_FL
        GenkakeFlNm         '現掛区分
        SurFugo             'SUR_FUGO
        SurFugoNm           '数量入力区分
        TankaFugo           'TANKA_FUGO
        TankaFugoNm         '単価入力区分
        KngFugo             'KNG_FUGO
        KngFugoNm           '金額入力区分
        BnrFugo             'BNR_FUGO
        BnrFugoNm           '分類(符号)
        UrikFugo            'URIK_FUGO
        UrikFugoNm          '売掛金(符号)
        KaikFugo            'KAIK_FUGO
        KaikFugoNm          '買掛金(符号)
        MukeFugo            'MUKE_FUGO
        MukeFugoNm          '前受金(符号)
        MharFugo            'MHAR_FUGO
        MharFugoNm          '前払金(符号)
        ZaikFugo            'ZAIK_FUGO
        ZaikFugoNm          '在庫(符号)
        SiwakeFl            'SIWAKE_FL
        SiwakeFlNm          '仕訳区分
        UtiwakeFl           'UTIWAKE_FL
        UtiwakeFlNm         '自動仕訳内訳転送
        SiyoKbn             'SIYO_KBN
        SiyoKbnNm           '使用区分
        ''' <summary>
        ''' A blank TrkYmd text is the single test the form uses to tell a new row from a loaded
        ''' one. SetSpdCellLock, ShowEditor, SetEditor, FncErrCheck and KousinDenku all rely on it,
        ''' so a loaded record must always show a non-blank registration date here.
        ''' </summary>
        TrkYmd              '登録日時
        MntYmd              '更新日時
        Inpman              '入力担当者
        Cnter               '更新回数
    End Enum

    '#--------------------------------------------
    '#   モジュールスコープ変数
    '#--------------------------------------------
    Dim m_denkuList As List(Of MDL_C06_001.typDenku)   '伝区リスト
    ''' <summary>
    ''' Cell the overlay editor belongs to. ShowEditor and SetItiranCboList set it, and key
    ''' handling, ResizeEditor, CellUpdateFromEditor and the help text read it. It keeps its last
    ''' value after HideEditor, so F6 and closing can restore the editor at the same place.
    ''' </summary>
    Dim m_curRow As Integer         'セルカーソル行
    Dim m_curCol As Integer         'セルカーソル列
    ''' <summary>
    ''' Nothing whenever no overlay is shown: on non-editable cells, on the code cell of saved rows,
    ''' after HideEditor, and while the cell is scrolled out of view.
    ''' </summary>
    Dim m_curEditor As Control      '現在編集中のコントロール
    ''' <summary>
    ''' When an editor is hidden by scrolling, m_curEditor is Nothing. This flag then still lets
    ''' LeftChange and TopChange call ResizeEditor, so the editor can reappear once the cell scrolls
    ''' back into view.
    ''' </summary>
    Dim m_editorHiddenByScroll As Boolean = False 'スクロールで表示範囲外になり編集中コントロールを隠した場合true
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell. While it is set,
    ''' spdMaster_Enter does not pull focus back into the old overlay, so the click can select a new
    ''' cell.
    ''' </summary>
    Dim m_SpdMouseDownFlg As Boolean = False 'マウスのクリックによるスプレッドのフォーカス移動の場合true

    ''' <summary>
    ''' These aliases of enmCol values are assigned in SetSpdDefine and used by the validation,
    ''' update and change-marking code.
    ''' </summary>
    Dim m_chgCol As Integer     '変更フラグのカラム番号
    Dim m_delCol As Integer     '削除ボタンのカラム番号
    Dim m_cdCol As Integer      'コードのカラム番号
    Dim m_nmCol As Integer      '名称のカラム番号
    Dim m_rmCol As Integer      '略名のカラム番号
    Dim m_trkCol As Integer     '登録日時のカラム番号

    ''' <summary>
    ''' Screen state recorded by SubChangeMode; the F-key availability set in that method is what
    ''' the rest of the form actually reads, through btnF5.Enabled.
    ''' </summary>
    Private Enum MyMode
        Init            '初期表示状態
        InitErr         '初期表示でエラーが発生し、使用できないかもしれない状態（CloseFormでチェックしない）
        ItiranChanged   '一覧変更（未登録ﾃﾞｰﾀ有り）
    End Enum
    Dim m_mode As MyMode

    ''' <summary>
    ''' Builds the form and prepares the grid. Any failure here shows a message and sets
    ''' DialogResult to Abort, which leaves the caller to decide whether to show the form.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        'タイトル(lblFrmTitle.Text)をフォームのタイトルに設定する。
        Dim strTitle As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""
            Me.m_curEditor = Nothing        '編集中コントロールを保持する変数を初期化

            '前面のコントロールを全て背面に移動する（配置された順に）
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid fills whatever space the docked panels leave.
            Me.spdMaster.Dock = DockStyle.Fill

            'スプレッドのデフォルトセル・カラム設定
            If SetSpdDefine() <> 0 Then Me.DialogResult = DialogResult.Abort : Exit Sub

            Me.m_denkuList = New List(Of MDL_C06_001.typDenku)
            MakeSentakuList()       'セレクトボックスや編集時のリスト（イベントが発生し、一覧側に「変更あり」が付加されないよう、初期化前に実行する）

            '未使用のテキストボックスを殺す
            Me.cboItiranCombo.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranNm.Visible = False
            Me.txtItiranRm.Visible = False

            '編集中コントロールの最大文字数設定
            txtItiranCd.MaxLength = 3
            txtItiranNm.MaxLength = 20
            txtItiranRm.MaxLength = 6

        Catch ex As Exception
            ' Frame 0 is the method that creates the StackTrace, so the message reads: exception
            ' text, a blank line, the declaring class, then this method's name. Every handler in
            ' the form builds its error text the same way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' The message is shown in Finally, so a failure in any step still reaches the user and
            ' aborts the form.
            If strTitle <> "" Then
                MessageBox.Show(strTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#Region "フォームイベントプロシージャ"
    '-------------------------------------------------------------------
    'フォームロード
    '-------------------------------------------------------------------
    Private Sub FRM_C06_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsgTitle As String = ""
        Dim pc_strTmpValue1 As String = ""

        Try
            'アクティブＰＧの更新
            Dim strPGID As String = gstrPgID
            Dim lnghWnd As IntPtr = Me.Handle
            If FK01_UpdateActivePG(strPGID, lnghWnd, strMsgTitle) < 0 Then
                '終了
                Exit Try
            End If

            'ウィンドウの位置を復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", pc_strTmpValue1) = 0 And pc_strTmpValue1 <> "" Then
                If pc_strTmpValue1 = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf pc_strTmpValue1 <> CStr(FormWindowState.Minimized) Then
                    '正常
                    '最小化では呼び出さない。（フォーカス移動時にエラーが発生するため）
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", pc_strTmpValue1) = 0 And pc_strTmpValue1 <> "" Then Me.Width = CInt(pc_strTmpValue1)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", pc_strTmpValue1) = 0 And pc_strTmpValue1 <> "" Then Me.Height = CInt(pc_strTmpValue1)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", pc_strTmpValue1) = 0 And pc_strTmpValue1 <> "" Then Me.Top = CInt(pc_strTmpValue1)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", pc_strTmpValue1) = 0 And pc_strTmpValue1 <> "" Then Me.Left = CInt(pc_strTmpValue1)

                End If
            End If

            '一覧を表示
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    'フォームクロース
    '-------------------------------------------------------------------
    Private Sub FRM_C06_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '一覧が改変されているときは確認する
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "伝区登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                '終了処理キャンセル
                e.Cancel = True
                ' Cancelling leaves the form open. The editor is shown again at the last cell,
                ' because focus handling during the close attempt may have hidden it; a negative
                ' row falls back to row 0's code cell.
                If Me.m_curRow < 0 Then
                    ShowEditor(0, enmCol.Cd)
                Else
                    ShowEditor(Me.m_curRow, Me.m_curCol)
                End If
                Exit Sub
            End If
        End If

        '終了ログ
        FK01_WriteOpeLog("終了", "")

        'ウィンドウの位置を保持
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    Private Sub FRM_C06_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub
#End Region

#Region "スプレッドセル状態設定用関数"
    '-------------------------------------------------------------------
    '　機能: スプレッドのデフォルトカラム設定
    '　引数: 
    '　戻値:  0             ：正常
    '      :  0以外        ：エラー
    '-------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        ' Returns 0 only after every style and column setting succeeds; otherwise ret stays -255
        ' and the constructor aborts the form.
        Dim strMsgTitle As String = ""
        Dim ret As Integer = -255
        Dim retStyle As Integer

        Try

            'スプレッド基本設定
            Me.spdMaster.TabStripPolicy = TabStripPolicy.Always          'シートタブ
            SpdComm.SetFocusIndicator(Me.spdMaster)                     'フォーカスインジケータ
            SpdComm.ChangeInputmap(spdMaster)                           'inputMap変更（Shift+Enter=Tab, Enter=TAB,飛ばない）
            ' Only one cell can be selected at a time, with no block selection, matching the
            ' single-overlay editing model.
            Me.spdMaster.SelectionBlockOptions = SelectionBlockOptions.None 'ブロック選択
            Me.spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1       '行列表示形式
            Dim shtSelModel As FarPoint.Win.Spread.Model.ISheetSelectionModel = Me.spdMaster.ActiveSheet.Models.Selection     '選択方法
            shtSelModel.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            shtSelModel.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            Me.spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            'ﾁｪｯｸﾎﾞｯｸｽ「削除」
            retStyle = SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, strMsgTitle, False, _
                                                 CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If retStyle <> 0 Then Exit Try

            retStyle = SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsgTitle, 255, True, _
                                             CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If retStyle <> 0 Then Exit Try

            '年月日
            retStyle = SpdComm.AddNamedStyle_DateTime(Me.spdMaster, C_STYLENAME_YMD, strMsgTitle, 1, True, _
                                    CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If retStyle <> 0 Then Exit Try

            '整数セル・カラムの設定
            retStyle = SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, strMsgTitle, _
                                           True, True, True, _
                                           CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No)
            If retStyle <> 0 Then Exit Try

            'セル種類の設定
            With Me.spdMaster.ActiveSheet

                '列数
                .ColumnCount = enmCol.Cnter + 1
                '行数は初期表示で設定する。
                .RowCount = 0

                '非表示項目設定
                .Columns(enmCol.HenkoFlg).Visible = False
                .Columns(enmCol.DenBnrCd).Visible = False
                .Columns(enmCol.ZeidenFl).Visible = False
                .Columns(enmCol.TankaUpdFl).Visible = False
                .Columns(enmCol.GyomuFl).Visible = False
                .Columns(enmCol.GenkakeFl).Visible = False
                .Columns(enmCol.SurFugo).Visible = False
                .Columns(enmCol.TankaFugo).Visible = False
                .Columns(enmCol.KngFugo).Visible = False
                .Columns(enmCol.BnrFugo).Visible = False
                .Columns(enmCol.UrikFugo).Visible = False
                .Columns(enmCol.KaikFugo).Visible = False
                .Columns(enmCol.MukeFugo).Visible = False
                .Columns(enmCol.MharFugo).Visible = False
                .Columns(enmCol.ZaikFugo).Visible = False
                .Columns(enmCol.SiwakeFl).Visible = False
                .Columns(enmCol.UtiwakeFl).Visible = False
                .Columns(enmCol.SiyoKbn).Visible = False

                '見出しが変わっているところ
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

            End With

            ' These aliases must be set before any editing or validation code runs, because they
            ' default to 0, which is the HenkoFlg column.
            m_chgCol = enmCol.HenkoFlg
            m_delCol = enmCol.DelBtn
            m_cdCol = enmCol.Cd
            m_nmCol = enmCol.Nm
            m_rmCol = enmCol.Rm
            m_trkCol = enmCol.TrkYmd

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function

    '-------------------------------------------------------------------
    '　機能: 行のセルを編集可能にし、実行時の状態に応じてロックする
    '　引数: 
    '　戻値:  0             ：正常
    '      :  0以外        ：エラー
    '-------------------------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Applied to a range of rows, but whether Cd is locked is decided from PI_FirstRow alone.
        ' Callers pass one row at a time. Errors come back in PO_ErrMsg for the caller to show.
        Dim colFrom, colTo As Integer
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""
            colFrom = enmCol.TrkYmd
            colTo = enmCol.Cnter

            '削除列以降を編集可能にする
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                '既存項目
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)
            End If

            '登録日時～更新回数はロックする
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, colFrom, PI_LastRow, colTo, SpdComm.genmCellState.UnEditable_Skip)

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return ret

    End Function
#End Region

    '-------------------------------------------------------------------
    '　機能:    ファンクションキーの使用可否と一覧入力状態を更新する
    '　引数:    Mode：処理内容
    '　戻値:    
    '-------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F-key buttons are switched per mode. InitErr hides the edit panel and disables F5 to
        ' F11. Init leaves only F6 usable. ItiranChanged only enables F5 and leaves the other
        ' buttons as they were. F12 is never touched here.
        Dim strMsgTitle As String = ""

        Try
            'ファンクションキーの表示と使用可否を更新する
            Select Case PI_Mode
                Case MyMode.InitErr
                    '編集領域非表示（全ボタン使用不可）
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    '初期処理完了時
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.ItiranChanged
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode shows a message but is still stored in m_mode.
                    strMsgTitle = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            Me.m_mode = PI_Mode

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region " 一覧表示処理 (Exeにて起動)"
    '-------------------------------------------------------------------
    '　機能: 画面を再表示する。
    '　引数: 
    '　戻値: 0             ：正常
    '      :  0以外        ：エラー
    '-------------------------------------------------------------------
    Private Function FncShowItiran() As Integer
        ' Returns 0 as soon as the worker starts, not when data is shown. The form stays disabled
        ' with the progress display running until bgWorkerHyoji_RunWorkerCompleted ends.
        Dim strMsgTitle As String = ""
        Dim ret As Integer = -255

        Try

            'ステータスバーにはメッセージを表示しない
            Me.lblSetumei.Text = ""
            '処理中はフォームを無効に
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'プログレスバーを表示
            Me.Ani_ProgressRev1.StartDsp()

            ' Dropping every row discards any unsaved edits, so F6 and the post-save reload both
            ' start from the database state.
            Me.spdMaster.ActiveSheet.RowCount = 0

            '別スレッドでデータを取得しながら、現在のスレッドはプログレスバーを表示する
            Me.bgWorkerHyoji.RunWorkerAsync()

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            ' Restoring the form here matters, because if RunWorkerAsync throws (for example while
            ' the worker is still busy), no completion handler will run to do it. The form then
            ' switches to InitErr.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return ret

    End Function

    '-------------------------------------------------------------------
    'データ取得スレッド開始
    '-------------------------------------------------------------------
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        ' Runs on the worker thread. e.Result starts at -255 and becomes 0 only when GetAllDenku
        ' does not return a negative value, and the completion handler tests exactly that sign.
        Dim strMsgTitle As String = ""

        Try
            e.Result = -255
            '伝区マスタデータ取得
            If GetAllDenku(Me.m_denkuList, strMsgTitle) < 0 Then
                '終了
                Exit Try
            End If
            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    'データ取得進捗報告
    '-------------------------------------------------------------------
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    '-------------------------------------------------------------------
    'データ取得完了時の処理
    '-------------------------------------------------------------------
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        ' Runs back on the UI thread once the load ends. It turns m_denkuList into rows, appends
        ' the blank entry row, and puts focus on row 0.
        Dim strMsgTitle As String = ""

        Try
            ' On a failed load the form switches to InitErr, which hides the edit panel. Finally
            ' still re-enables the form so it can be closed.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                '終了
                Exit Try
            End If

            Dim sht As SheetView = Me.spdMaster.ActiveSheet

            sht.ColumnCount = enmCol.Cnter + 1
            ' One row per record, in list order. With zero records the styling and locking block
            ' is skipped, and only SpdAddRow's blank row appears.
            sht.RowCount = Me.m_denkuList.Count 'データ件数
            If sht.RowCount <> 0 Then
                '削除列
                sht.Cells(0, enmCol.DelBtn, sht.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK

                'その他列
                sht.Cells(0, enmCol.Cd, sht.RowCount - 1, sht.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                '更新回数
                sht.Cells(0, enmCol.Cnter, sht.RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                For rowIdx As Integer = 0 To Me.m_denkuList.Count - 1
                    ' Code, name and abbreviation are stored trimmed. The later Trim comparison in
                    ' CellUpdateFromEditor and the duplicate-code checks then see the bare text.
                    ' DEN_BNR_CD is copied untrimmed.
                    sht.Cells(rowIdx, enmCol.Cd).Text = Trim(Me.m_denkuList.Item(rowIdx).DENKU_CD)
                    sht.Cells(rowIdx, enmCol.DenBnrCd).Text = Me.m_denkuList.Item(rowIdx).DEN_BNR_CD
                    ' Every flag is written twice: the code goes into the hidden column, and its
                    ' display name, looked up with GetValListNm in the list built by
                    ' MakeSentakuList, goes into the visible column. DEN_BNR_CD is passed as text
                    ' because its list also holds letter codes such as "A". The other flags go
                    ' through CInt and CStr.
                    sht.Cells(rowIdx, enmCol.DenBnrCdNm).Text = MstDef.GetValListNm(m_listDenBnrCd, Me.m_denkuList.Item(rowIdx).DEN_BNR_CD)
                    sht.Cells(rowIdx, enmCol.Nm).Text = Trim(Me.m_denkuList.Item(rowIdx).DENKU_NM)
                    sht.Cells(rowIdx, enmCol.Rm).Text = Trim(Me.m_denkuList.Item(rowIdx).DENKU_RM)
                    sht.Cells(rowIdx, enmCol.ZeidenFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).ZEIDEN_FL))
                    sht.Cells(rowIdx, enmCol.ZeidenFlNm).Text = MstDef.GetValListNm(m_listZeidenFl, CInt(Me.m_denkuList.Item(rowIdx).ZEIDEN_FL))
                    sht.Cells(rowIdx, enmCol.TankaUpdFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).TANKA_UPD_FL))
                    sht.Cells(rowIdx, enmCol.TankaUpdFlNm).Text = MstDef.GetValListNm(m_listTankaUpdFl, CInt(Me.m_denkuList.Item(rowIdx).TANKA_UPD_FL))
                    sht.Cells(rowIdx, enmCol.GyomuFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).GYOMU_FL))
                    sht.Cells(rowIdx, enmCol.GyomuFlNm).Text = MstDef.GetValListNm(m_listGyomuFl, CInt(Me.m_denkuList.Item(rowIdx).GYOMU_FL))
                    sht.Cells(rowIdx, enmCol.GenkakeFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).GENKAKE_FL))
                    sht.Cells(rowIdx, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(m_listGenkakeFl, CInt(Me.m_denkuList.Item(rowIdx).GENKAKE_FL))
                    sht.Cells(rowIdx, enmCol.SurFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).SUR_FUGO))
                    sht.Cells(rowIdx, enmCol.SurFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, CInt(Me.m_denkuList.Item(rowIdx).SUR_FUGO))
                    sht.Cells(rowIdx, enmCol.TankaFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).TANKA_FUGO))
                    sht.Cells(rowIdx, enmCol.TankaFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, CInt(Me.m_denkuList.Item(rowIdx).TANKA_FUGO))
                    sht.Cells(rowIdx, enmCol.KngFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).KNG_FUGO))
                    sht.Cells(rowIdx, enmCol.KngFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, CInt(Me.m_denkuList.Item(rowIdx).KNG_FUGO))
                    sht.Cells(rowIdx, enmCol.BnrFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).BNR_FUGO))
                    sht.Cells(rowIdx, enmCol.BnrFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).BNR_FUGO))
                    sht.Cells(rowIdx, enmCol.UrikFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).URIK_FUGO))
                    sht.Cells(rowIdx, enmCol.UrikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).URIK_FUGO))
                    sht.Cells(rowIdx, enmCol.KaikFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).KAIK_FUGO))
                    sht.Cells(rowIdx, enmCol.KaikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).KAIK_FUGO))
                    sht.Cells(rowIdx, enmCol.MukeFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).MUKE_FUGO))
                    sht.Cells(rowIdx, enmCol.MukeFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).MUKE_FUGO))
                    sht.Cells(rowIdx, enmCol.MharFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).MHAR_FUGO))
                    sht.Cells(rowIdx, enmCol.MharFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).MHAR_FUGO))
                    sht.Cells(rowIdx, enmCol.ZaikFugo).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).ZAIK_FUGO))
                    sht.Cells(rowIdx, enmCol.ZaikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, CInt(Me.m_denkuList.Item(rowIdx).ZAIK_FUGO))
                    sht.Cells(rowIdx, enmCol.SiwakeFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).SIWAKE_FL))
                    sht.Cells(rowIdx, enmCol.SiwakeFlNm).Text = MstDef.GetValListNm(m_listSiwakeFl, CInt(Me.m_denkuList.Item(rowIdx).SIWAKE_FL))
                    sht.Cells(rowIdx, enmCol.UtiwakeFl).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).UTIWAKE_FL))
                    sht.Cells(rowIdx, enmCol.UtiwakeFlNm).Text = MstDef.GetValListNm(m_listUtiwakeFl, CInt(Me.m_denkuList.Item(rowIdx).UTIWAKE_FL))
                    sht.Cells(rowIdx, enmCol.SiyoKbn).Text = CStr(CInt(Me.m_denkuList.Item(rowIdx).SIYO_KBN))
                    sht.Cells(rowIdx, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listSiyoKbn, CInt(Me.m_denkuList.Item(rowIdx).SIYO_KBN))
                    sht.Cells(rowIdx, enmCol.TrkYmd).Text = Me.m_denkuList.Item(rowIdx).TRK_YMD
                    sht.Cells(rowIdx, enmCol.MntYmd).Text = Me.m_denkuList.Item(rowIdx).MNT_YMD
                    sht.Cells(rowIdx, enmCol.Inpman).Text = Me.m_denkuList.Item(rowIdx).INPMAN
                    ' Value rather than Text keeps the count numeric, so the integer style formats
                    ' it and KousinDenku can read it back with CType to Integer.
                    sht.Cells(rowIdx, enmCol.Cnter).Value = Me.m_denkuList.Item(rowIdx).CNTER
                Next

                'セルの編集可否を設定
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.DelBtn, sht.RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.Cd, sht.RowCount - 1, sht.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.Cd, sht.RowCount - 1, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.TrkYmd, sht.RowCount - 1, enmCol.Cnter, SpdComm.genmCellState.UnEditable_Skip)

            End If

            '明示的にリリース
            sht = Nothing

            ' The trailing blank row is where new entries are typed. If adding it fails, the mode
            ' is left unchanged, and Finally only re-enables the form.
            If SpdAddRow() < 0 Then
                '終了
                Exit Try
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            ' The first two steps scroll the grid so row 0 is at the top-left. The active cell
            ' then moves to row 0's DelBtn, which SetEditor gives no overlay. As a result, the
            ' grid itself keeps focus.
            If Me.spdMaster.ActiveSheet.RowCount > 0 Then
                Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Rm)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                'この時点では「削除」にフォーカスをあわせる
                Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                ShowEditor(0, enmCol.DelBtn)
            End If
            ' Init disables F5, so a fresh load counts as having no unsaved changes for closing
            ' and F6.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' This runs on every path, so the form is never left disabled after a load, even when
            ' the load or SpdAddRow failed.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "スプレッドイベントプロシージャ"
    '-------------------------------------------------------------------
    '削除チェックボックスがクリック
    '-------------------------------------------------------------------
    Private Sub spdMaster_ButtonClicked(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        ' Any click on the delete checkbox, including unchecking it again, enables F5. Deletion is
        ' taken from the checkbox itself in KousinDenku, not from HenkoFlg.
        SetLineBackColor(e.Row)
        '一覧に入力があった場合、変更モードに変更
        SubChangeMode(MyMode.ItiranChanged)

    End Sub

    '-------------------------------------------------------------------
    '列幅変更時に編集中コントロールも同じ幅にする
    '-------------------------------------------------------------------
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged

        ' Keeps the overlay sized to its cell. If the cell is off-screen, ResizeEditor hides the
        ' overlay instead.
        ResizeEditor()

    End Sub

    '-------------------------------------------------------------------
    '行高さ変更時に編集中コントロールも同じ高さにする
    '-------------------------------------------------------------------
    Private Sub spdMaster_RowHeightChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged

        ResizeEditor()

    End Sub

    '-------------------------------------------------------------------
    '　機能:    スプレッドフォーカス時の処理
    '　引数:        
    '　戻値:    
    '-------------------------------------------------------------------
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter

        ' When focus reaches the grid by keyboard or code and an overlay is showing, focus is sent
        ' back into the overlay so typing goes there. After a mouse click the flag skips this, and
        ' the clicked cell's EnterCell decides instead.
        If Me.m_SpdMouseDownFlg = False AndAlso Me.m_curEditor IsNot Nothing AndAlso Me.m_curEditor.Visible AndAlso Me.m_curEditor.Enabled Then
            'spdMastarにフォーカスが移動し、編集中コントロールが選択状態でない場合
            'かつクリックされた場所が確定している場合
            '編集中コントロールにフォーカスを戻す
            Me.ActiveControl = Me.m_curEditor
        End If
        Me.m_SpdMouseDownFlg = False

        ' Refreshes the help text for the current cell whenever the grid gains focus, including
        ' after returning from the F-key buttons, whose Enter handler replaces it.
        ShowSetumei(m_curRow, m_curCol)

    End Sub

    '-------------------------------------------------------------------
    '　機能:    スプレッドのカーソル移動時の処理
    '　引数:        
    '　戻値:    
    '-------------------------------------------------------------------
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell

        ' Every cell change in the grid, by mouse or by the grid's own navigation, ends here and
        ' shows the overlay for the new cell.
        Me.m_SpdMouseDownFlg = False

        ShowEditor(e.Row, e.Column)

    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown

        ' Grid keys use the same navigation logic as the overlay controls, so arrow keys behave
        ' the same whether or not an editor is open.
        FncItiranKeyDown(sender, e)

    End Sub

    '-------------------------------------------------------------------
    '　機能:    スプレッドカーソルがセルから移動する場合に編集中コントロールを閉じ、データを反映する
    '　引数:        
    '　戻値:    
    '-------------------------------------------------------------------
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell

        ' LeaveCell fires before the active cell changes, so HideEditor still sees the old
        ' m_curRow and m_curCol and writes the value back to the right cell.
        Me.m_SpdMouseDownFlg = False
        HideEditor()

    End Sub
    '-------------------------------------------------------------------
    '横スクロール時に編集中コントロールも移動する
    '-------------------------------------------------------------------
    Private Sub spdMaster_LeftChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange

        ' Frozen columns do not move during horizontal scrolling, so only editors in scrolling
        ' columns need repositioning. The flag lets an editor hidden earlier by scrolling come
        ' back.
        If (Me.m_curEditor IsNot Nothing OrElse Me.m_editorHiddenByScroll) AndAlso Me.m_curCol >= Me.spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If

    End Sub
    '-------------------------------------------------------------------
    'マウスのクリック時にフラグを立てる
    '-------------------------------------------------------------------
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        Me.m_SpdMouseDownFlg = True
    End Sub
    '-------------------------------------------------------------------
    '縦スクロール時に編集中コントロールも移動する
    '-------------------------------------------------------------------
    Private Sub spdMaster_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange

        ' Same rule as horizontal scrolling: editors in frozen rows stay put, and scrolling rows
        ' are repositioned or restored.
        If (Me.m_curEditor IsNot Nothing OrElse Me.m_editorHiddenByScroll) AndAlso Me.m_curRow >= Me.spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If

    End Sub

    '-------------------------------------------------------------------
    'エディタを表示する
    '-------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Makes (PI_Row, PI_Col) the current cell and shows the overlay chosen by SetEditor over
        ' it, or leaves focus on the grid when the cell has no overlay.
        Dim strMsgTitle As String = ""

        Try

            ' An out-of-range cell changes nothing. Because this exit comes before m_curEditor is
            ' cleared, Finally puts focus back on the previous overlay if one was open.
            If PI_Row < 0 Or Me.spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or Me.spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            '位置が変わった場合のみ現在位置と説明文を更新
            If Not (Me.m_curCol = PI_Col And Me.m_curRow = PI_Row) Then
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            '編集中コントロール関連の変数をクリア
            Me.m_curEditor = Nothing
            Me.m_editorHiddenByScroll = False

            'フォーカスの確保
            '実行しないと、コンボボックスを開いたままカーソルが移動した場合、閉じない
            Me.spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '登録済みデータ行の「ｺｰﾄﾞ」には編集コントロールを表示しない
            If Me.spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text <> "" AndAlso PI_Col = m_cdCol Then
                Exit Try
            End If

            '現在のセル位置から編集用コントロールを設定
            SetEditor()
            If Me.m_curEditor Is Nothing Then Exit Try   'editorがNothingの場合

            'Comboがセットされていない場合はテキストからセット
            If Not TypeOf (Me.m_curEditor) Is Ctl_GcColorCombo Then
                Me.m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'コントロールを表示
            'セルのサイズ合わせ
            Dim rctCell As New Rectangle
            '左・上・幅・高さが含まれている
            rctCell = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, PI_Row, PI_Col)
            Me.m_curEditor.Top = rctCell.Top + 2
            Me.m_curEditor.Left = rctCell.Left + 2
            Me.m_curEditor.Width = rctCell.Width - 4
            Me.m_curEditor.Height = rctCell.Height - 4

            '表示する
            '　Hideされた状態でフォーカスを設定してもエラーにはならない（イベントが発生する）が、フォーカスは入らない
            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()
            Me.ActiveControl = Me.m_curEditor

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' This runs on every path, including after an error: focus goes to the overlay if one
            ' is set, otherwise to the grid.
            If Me.m_curEditor IsNot Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '編集中のコントロールのサイズを変更する
    '-------------------------------------------------------------------
    Private Sub ResizeEditor()

        'セルのサイズ合わせ
        Dim rctCell As New Rectangle
        ' Called on scrolling and on column or row resizing. It realigns the overlay with m_curRow
        ' and m_curCol, hides it when the cell leaves the visible area, and recreates it when the
        ' cell comes back.
        rctCell = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol)
        ' A rectangle with its left or top at or below zero is treated as off-screen. HideEditor
        ' still writes back the typed value before hiding, so scrolling never loses input. The
        ' flag is raised only if an editor was actually open.
        If rctCell.Left <= 0 Or rctCell.Top <= 0 Then
            '非表示範囲にされた場合、隠す
            If Me.m_curEditor IsNot Nothing Then Me.m_editorHiddenByScroll = True
            HideEditor()
            Exit Sub
        ElseIf Me.m_curEditor Is Nothing Then
            '一度非表示範囲になったが、再び表示範囲に戻った場合、非表示のため編集コントロールがクリアされている
            ShowEditor(Me.m_curRow, Me.m_curCol)
            Exit Sub
        End If

        ' Same 2-pixel inset as in ShowEditor, so resizing and first display line up identically.
        Me.m_curEditor.Top = rctCell.Top + 2
        Me.m_curEditor.Left = rctCell.Left + 2
        Me.m_curEditor.Width = rctCell.Width - 4
        Me.m_curEditor.Height = rctCell.Height - 4

    End Sub

    '-------------------------------------------------------------------
    '編集中のコントロールを設定
    '-------------------------------------------------------------------
    Private Sub SetEditor()
        '編集可能セル以外終了
        If Not SpdComm.GetCellState_Editable(Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol) Then
            Me.m_curEditor = Nothing
            Exit Sub
        End If

        Select Case Me.m_curCol
            Case enmCol.Cd
                ' A code overlay is given only while the row is unsaved. IME is disabled so only
                ' direct input reaches the code box, while the name and abbreviation boxes switch
                ' the IME to Hiragana.
                If Me.spdMaster.ActiveSheet.Cells(Me.m_curRow, enmCol.TrkYmd).Text = "" Then
                    'ｺｰﾄﾞ
                    Me.txtItiranCd.ImeMode = ImeMode.Disable
                    Me.m_curEditor = Me.txtItiranCd
                Else
                    '登録済みデータはｺｰﾄﾞを編集させない
                    Me.m_curEditor = Nothing
                End If
            Case enmCol.Nm
                '名称
                Me.txtItiranNm.ImeMode = ImeMode.Hiragana
                Me.m_curEditor = Me.txtItiranNm
            Case enmCol.Rm
                '略名
                Me.txtItiranRm.ImeMode = ImeMode.Hiragana
                Me.m_curEditor = Me.txtItiranRm
            Case enmCol.DenBnrCdNm, enmCol.ZeidenFlNm, enmCol.TankaUpdFlNm, enmCol.GyomuFlNm, enmCol.GenkakeFlNm, enmCol.SurFugoNm _
                , enmCol.TankaFugoNm, enmCol.KngFugoNm, enmCol.BnrFugoNm, enmCol.UrikFugoNm, enmCol.KaikFugoNm _
                , enmCol.MukeFugoNm, enmCol.MharFugoNm, enmCol.ZaikFugoNm, enmCol.SiwakeFlNm, enmCol.UtiwakeFlNm _
                , enmCol.SiyoKbnNm
                ' The combo's items are rebuilt on every visit, because one control serves all 17
                ' flag columns with different option lists.
                Call SetItiranCboList(Me.m_curRow, Me.m_curCol)
                Me.m_curEditor = Me.cboItiranCombo
            Case Else
                Me.m_curEditor = Nothing
        End Select

    End Sub

    '-------------------------------------------------------------------
    '編集中のコントロールを隠して内容を反映する
    '-------------------------------------------------------------------
    'PI_SpdFocus　省略可能。省略した、またはTrueが指定された場合、フォーカスをspdMasterに設定する
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Closes the current overlay, committing its value to the grid first. With no overlay open
        ' it does nothing at all, not even a focus change.
        Dim strMsgTitle As String = ""

        Try
            If Me.m_curEditor Is Nothing Then Exit Try

            '内容の反映
            CellUpdateFromEditor()

            'フォーカスの移動先をspdMastarに変更
            '（フォーカスが存在した場合のみイベントが発生する為）
            Me.ActiveControl = Me.spdMaster

            '編集中コントロールを隠す
            Me.m_curEditor.Hide()

            'スプレッドにフォーカス
            If PI_SpdFocus Then Me.ActiveControl = spdMaster

            '編集中コントロール関連の変数をクリア
            Me.m_curEditor = Nothing

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    'エディタ入力内容をセルに反映する
    '-------------------------------------------------------------------
    Private Sub CellUpdateFromEditor()
        ' Copies the overlay value into the grid only when it differs from the cell. A real change
        ' marks the row changed, keeps a blank row at the bottom, and enables F5.
        Dim strMsgTitle As String = ""
        Dim bolChangeFlg As Boolean = False

        Try
            If Me.m_curEditor Is Nothing Then Exit Try

            'テキストボックスやコンボボックスに入力がある場合はスプレッドのセルにデータが反映されないため
            '必ずフォーカスを移動してからデータを取得する
            Me.ActiveControl = Me.txtDummy
            Me.ActiveControl = Me.m_curEditor

            Dim cboWork As Ctl_GcColorCombo

            'スプレッドカレントシートオブジェクトの取得
            Dim sht As SheetView
            sht = Me.spdMaster.ActiveSheet

            '変更されているか確認
            If TypeOf (Me.m_curEditor) Is Ctl_GcColorCombo Then
                cboWork = CType(Me.m_curEditor, Ctl_GcColorCombo)
                If sht.Cells(Me.m_curRow, Me.m_curCol - 1).Text <> CStr(cboWork.SelectedItem.Tag) Then
                    '変更されている場合
                    bolChangeFlg = True
                    sht.Cells(Me.m_curRow, Me.m_curCol).Text = Me.m_curEditor.Text
                    sht.Cells(Me.m_curRow, Me.m_curCol - 1).Text = CStr(cboWork.SelectedItem.Tag)
                End If
            Else
                ' Text is compared trimmed on both sides, so adding only surrounding spaces does
                ' not count as a change, and the trimmed value is what gets stored.
                If Trim(sht.Cells(Me.m_curRow, Me.m_curCol).Text) <> Trim(Me.m_curEditor.Text) Then
                    '変更されている場合
                    bolChangeFlg = True
                    sht.Cells(Me.m_curRow, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                    ' A non-blank name is copied into a blank abbreviation. For example, entering
                    ' a name while Rm is empty sets Rm to the same trimmed text. An existing
                    ' abbreviation is never overwritten.
                    If Me.m_curCol = m_nmCol AndAlso (Trim(Me.m_curEditor.Text) <> "" And Trim(sht.Cells(Me.m_curRow, m_rmCol).Text) = "") Then
                        '名称が入力され、略名が未入力の場合、略名にも入力された内容を設定する
                        Me.txtItiranRm.Text = Trim(Me.m_curEditor.Text)
                        sht.Cells(Me.m_curRow, m_rmCol).Text = Me.txtItiranRm.Text
                    End If
                End If
            End If

            ' HenkoFlg "1" is what FncErrCheck and KousinDenku use to treat a loaded row as
            ' updated.
            If bolChangeFlg Then
                '変更扱い
                sht.Cells(Me.m_curRow, Me.m_chgCol).Value = "1"
                sht.RowHeader.Rows(Me.m_curRow).BackColor = gcolorChangeRow
                '追加処理
                If Me.m_curRow = sht.RowCount - 1 Then
                    SpdAddRow()
                End If

                '更新状態に遷移
                SubChangeMode(MyMode.ItiranChanged)
            End If

            '明示的にリリース
            sht = Nothing

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '　機能: 行のバックカラー切り替え
    '　引数:    PI_Row:行番号
    '　戻値:
    '-------------------------------------------------------------------
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Checked rows have Cd through the last column locked and greyed, while DelBtn (column 1)
        ' stays clickable so the mark can be undone. Unchecked rows go back through
        ' SetSpdCellLock, which restores editing and still keeps Cd locked on saved rows.
        Dim strMsgTitle As String = ""

        Try
            With Me.spdMaster.ActiveSheet
                '削除チェックの状態を確認する
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    '削除行をロック
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    'その他列を背景色グレーに変更
                    .Cells(PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    '行ヘッダの色も変更
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    'セルの編集可否を設定
                    If SetSpdCellLock(PI_Row, PI_Row, strMsgTitle) < 0 Then
                        Exit Try
                    End If
                End If

            End With

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '　機能: 末尾行への追加処理
    '       （項目に初期値を設定する）
    '　引数: 
    '　戻値: 0             ：正常
    '      :  0以外        ：エラー
    Private Function SpdAddRow() As Integer
        ' Appends one blank entry row with styles and default flag values, then locks it as a new
        ' row. Returns 0 on success, -255 on failure, with the message already shown.
        Dim strMsgTitle As String = ""
        Dim ret As Integer = -255

        Try
            Dim sht As SheetView = Me.spdMaster.ActiveSheet

            ' Adding at index RowCount places the row after the current last row, so rowIdx below
            ' is the new row.
            sht.AddRows(Me.spdMaster.ActiveSheet.RowCount, 1)

            Dim rowIdx As Integer = sht.RowCount - 1

            'セルスタイル設定
            sht.Cells(rowIdx, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
            sht.Cells(rowIdx, enmCol.Cd, rowIdx, sht.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            sht.Cells(rowIdx, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

            ' Each default sets both the hidden code and its display name from the same list.
            ' SurFugo, TankaFugo and KngFugo share one "0", and the six Kasan columns share the
            ' next "0". Changing one default therefore means splitting valWork.
            Dim valWork As String

            '仮初期値
            'DEN_BNR_CD
            valWork = "5"       '「5:売上」
            sht.Cells(rowIdx, enmCol.DenBnrCd).Text = valWork
            sht.Cells(rowIdx, enmCol.DenBnrCdNm).Text = MstDef.GetValListNm(m_listDenBnrCd, valWork)
            'ZEIDEN_FL
            valWork = CStr(0)   '「0:通常商品行」
            sht.Cells(rowIdx, enmCol.ZeidenFl).Text = valWork
            sht.Cells(rowIdx, enmCol.ZeidenFlNm).Text = MstDef.GetValListNm(m_listZeidenFl, valWork)
            'TANKA_UPD_FL
            valWork = CStr(0)   '「0:単価更新しない」
            sht.Cells(rowIdx, enmCol.TankaUpdFl).Text = valWork
            sht.Cells(rowIdx, enmCol.TankaUpdFlNm).Text = MstDef.GetValListNm(m_listTankaUpdFl, valWork)
            'GYOMU_FL
            valWork = CStr(1)   '「1:売上」
            sht.Cells(rowIdx, enmCol.GyomuFl).Text = valWork
            sht.Cells(rowIdx, enmCol.GyomuFlNm).Text = MstDef.GetValListNm(m_listGyomuFl, valWork)
            'GENKAKE_FL
            valWork = CStr(0)   '「0:無関係」
            sht.Cells(rowIdx, enmCol.GenkakeFl).Text = valWork
            sht.Cells(rowIdx, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(m_listGenkakeFl, valWork)
            'SUR_FUGO
            valWork = CStr(0)   '「0:不要」
            sht.Cells(rowIdx, enmCol.SurFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.SurFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, valWork)
            'TANKA_FUGO
            sht.Cells(rowIdx, enmCol.TankaFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.TankaFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, valWork)
            'KNG_FUGO
            sht.Cells(rowIdx, enmCol.KngFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.KngFugoNm).Text = MstDef.GetValListNm(m_listFugoHenkan, valWork)
            'BNR_FUGO
            valWork = CStr(0)   '「なし」
            sht.Cells(rowIdx, enmCol.BnrFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.BnrFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)
            'URIK_FUGO
            sht.Cells(rowIdx, enmCol.UrikFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.UrikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)
            'KAIK_FUGO
            sht.Cells(rowIdx, enmCol.KaikFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.KaikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)
            'MUKE_FUGO
            sht.Cells(rowIdx, enmCol.MukeFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.MukeFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)
            'MHAR_FUGO
            sht.Cells(rowIdx, enmCol.MharFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.MharFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)
            'ZAIK_FUGO
            sht.Cells(rowIdx, enmCol.ZaikFugo).Text = valWork
            sht.Cells(rowIdx, enmCol.ZaikFugoNm).Text = MstDef.GetValListNm(m_listKasanFugo, valWork)

            'SIWAKE_FL
            valWork = CStr(0)   '「0:自動仕訳なし」
            sht.Cells(rowIdx, enmCol.SiwakeFl).Text = valWork
            sht.Cells(rowIdx, enmCol.SiwakeFlNm).Text = MstDef.GetValListNm(m_listSiwakeFl, valWork)
            'UTIWAKE_FL
            valWork = CStr(0)   '「0:なし」
            sht.Cells(rowIdx, enmCol.UtiwakeFl).Text = valWork
            sht.Cells(rowIdx, enmCol.UtiwakeFlNm).Text = MstDef.GetValListNm(m_listUtiwakeFl, valWork)
            'SIYO_KBN
            valWork = CStr(1)   '「使用する」
            sht.Cells(rowIdx, enmCol.SiyoKbn).Text = valWork
            sht.Cells(rowIdx, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listSiyoKbn, valWork)
            ' A new row starts with an update count of 0, which KousinDenku passes as CNTER for
            ' the insert.
            sht.Cells(rowIdx, enmCol.Cnter).Text = "0"

            'セルの編集可否を設定
            If SetSpdCellLock(rowIdx, rowIdx, strMsgTitle) < 0 Then
                Exit Try
            End If

            '明示的にリリース
            sht = Nothing

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function

#End Region

#Region "フォーカスセル変更にともなって説明文を変更する"
    '-------------------------------------------------------------------
    '　機能:    カーソルの当たった場所に応じた説明文を表示する
    '　引数:        
    '　戻値:    
    '-------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Sets the status label from the column alone; the row is not used. Length hints are
        ' computed from the editors' MaxLength, so changing a limit in the constructor updates the
        ' text too.
        Dim intWork As Integer

        intWork = PI_Col
        Select Case intWork
            Case enmCol.DelBtn
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.Cd
                Me.lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & _
                    "文字まで指定できます。登録後の変更はできません"
            Case enmCol.DenBnrCdNm
                Me.lblSetumei.Text = "【伝票分類コード】リストから選択してください"
            Case enmCol.Nm
                Me.lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & _
                        txtItiranNm.MaxLength & "文字まで指定できます"
            Case enmCol.Rm
                Me.lblSetumei.Text = "【略名】全角" & txtItiranRm.MaxLength / 2 & "文字、半角" & _
                        txtItiranRm.MaxLength & "文字まで指定できます"
            Case enmCol.ZeidenFlNm
                Me.lblSetumei.Text = "【税伝区区分】リストから選択してください"
            Case enmCol.TankaUpdFlNm
                Me.lblSetumei.Text = "【単価更新区分】リストから選択してください"
            Case enmCol.GyomuFlNm
                Me.lblSetumei.Text = "【業務区分】リストから選択してください"
            Case enmCol.GenkakeFlNm
                Me.lblSetumei.Text = "【現掛区分】リストから選択してください"
            Case enmCol.SurFugoNm
                Me.lblSetumei.Text = "【数量入力区分】リストから選択してください"
            Case enmCol.TankaFugoNm
                Me.lblSetumei.Text = "【単価入力区分】リストから選択してください"
            Case enmCol.KngFugoNm
                Me.lblSetumei.Text = "【金額入力区分】リストから選択してください"
            Case enmCol.BnrFugoNm
                Me.lblSetumei.Text = "【分  類（符号）】リストから選択してください"
            Case enmCol.UrikFugoNm
                Me.lblSetumei.Text = "【売掛金（符号）】リストから選択してください"
            Case enmCol.KaikFugoNm
                Me.lblSetumei.Text = "【買掛金（符号）】リストから選択してください"
            Case enmCol.MukeFugoNm
                Me.lblSetumei.Text = "【前受金（符号）】リストから選択してください"
            Case enmCol.MharFugoNm
                Me.lblSetumei.Text = "【前払金（符号）】リストから選択してください"
            Case enmCol.ZaikFugoNm
                Me.lblSetumei.Text = "【在  庫（符号）】リストから選択してください"
            Case enmCol.SiwakeFlNm
                Me.lblSetumei.Text = "【仕訳区分】リストから選択してください"
            Case enmCol.UtiwakeFlNm
                Me.lblSetumei.Text = "【自動仕訳内訳転送】リストから選択してください"
            Case enmCol.SiyoKbnNm
                Me.lblSetumei.Text = "【使用区分】リストから選択してください"
            Case enmCol.TrkYmd
                Me.lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd
                Me.lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman
                Me.lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter
                Me.lblSetumei.Text = "【更新回数】更新された回数です"

            Case Else
                Me.lblSetumei.Text = ""
        End Select

    End Sub

#End Region

#Region "ファンクションボタンにカーソルが当たった場合の処理"
    '-------------------------------------------------------------------
    '　機能:    ファンクションボタンにカーソルが当たった場合の処理
    '　引数:    sender, e:   Form_Enterのパラメータに同じ
    '　戻値:    -
    '-------------------------------------------------------------------
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter

        ' The handler is shared by all eight buttons and keyed on the control name, so renaming a
        ' button sends it to the blank Else text.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = ""
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = ""
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub
#End Region

    '-------------------------------------------------------------------
    '　機能: 指定されたカラムの選択リストを表示するCBOコントロールの中身を設定する
    '　引数: 
    '　戻値: 
    '-------------------------------------------------------------------
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Fills the shared combo with the option list for PI_Col and preselects the item whose
        ' value matches the hidden code cell at PI_Col - 1. It also sets m_curRow and m_curCol,
        ' which SetEditor's caller has already set to the same values.
        Dim strMsgTitle As String = ""
        Dim i As Integer
        Dim listOption As List(Of MstDef.gtypValList) = Nothing

        Try

            'セル座標取得
            Me.m_curCol = PI_Col
            Me.m_curRow = PI_Row

            'リストのクリア
            Me.cboItiranCombo.Items.Clear()

            Select Case Me.m_curCol

                Case enmCol.DenBnrCdNm '伝票分類コード
                    listOption = m_listDenBnrCd
                Case enmCol.ZeidenFlNm '税伝区区分
                    listOption = m_listZeidenFl
                Case enmCol.TankaUpdFlNm '単価更新区分
                    listOption = m_listTankaUpdFl
                Case enmCol.GyomuFlNm '業務区分
                    listOption = m_listGyomuFl
                Case enmCol.GenkakeFlNm '現掛区分
                    listOption = m_listGenkakeFl
                ' The three input-sign columns share one list, and the six add/subtract sign
                ' columns share another, so editing MakeSentakuList changes all columns of a group
                ' at once.
                Case enmCol.SurFugoNm, enmCol.TankaFugoNm, enmCol.KngFugoNm '数量入力区分、単価入力区分、金額入力区分
                    listOption = m_listFugoHenkan
                Case enmCol.BnrFugoNm, enmCol.UrikFugoNm, enmCol.KaikFugoNm _
                        , enmCol.MukeFugoNm, enmCol.MharFugoNm, enmCol.ZaikFugoNm '分類(符号)、売掛金(符号)、買掛金(符号)、前受金(符号)、前払金(符号)、在庫(符号)
                    listOption = m_listKasanFugo
                Case enmCol.SiwakeFlNm '仕訳区分
                    listOption = m_listSiwakeFl
                Case enmCol.UtiwakeFlNm '自動仕訳内訳転送
                    listOption = m_listUtiwakeFl
                Case enmCol.SiyoKbnNm '使用区分
                    listOption = m_listSiyoKbn

            End Select

            ' If the column has no list, the combo is simply left empty.
            If listOption IsNot Nothing Then
                For i = 0 To listOption.Count - 1
                    Me.cboItiranCombo.AddList(listOption.Item(i).nm, listOption.Item(i).value)
                Next
            End If

            FK04_GetComboSelectIndex(CObj(Me.cboItiranCombo), spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '   編集中コントロールがコンボボックスで「▼」ボタンフォーカスが当たっている場合に
    '   下の行にフォーカス移動するため、この場合に移動を抑止してドロップダウンを閉じる
    '-------------------------------------------------------------------
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranNm.KeyDown, txtItiranRm.KeyDown, cboItiranCombo.KeyDown

        ' All four overlay controls send their keys to FncItiranKeyDown, the same routine the grid
        ' uses, so Enter and arrow keys move between cells from inside an overlay.
        FncItiranKeyDown(sender, e)

    End Sub

    '-------------------------------------------------------------------
    '　機能:   WindowsDefのメソッドをオーバーライドし、タブキーでのフォーカス移動は常にspdMastarの先頭に移動する
    '           （ただし、PG処理にてValidationを行った場合にフォーカスを戻していることが前提）
    '       例）編集用ボックスにカーソルがある場合、タブを押したのに次行の同じカラムに移動する
    '-------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' "txtItiran" and "cboItiran" are both nine characters long, so this matches txtItiranCd,
        ' txtItiranNm, txtItiranRm and cboItiranCombo. Plain Tab from one of them goes to the next
        ' control after spdMaster in tab order, wrapping around. Shift+Tab has a different keyData
        ' and takes the base behaviour.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
            Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            '編集用コントロールかどうかを
            'nameの先頭から9文字目までが一致するかどうかで判定する。
            Select Case keyData
                Case System.Windows.Forms.Keys.Tab
                    Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                    Return True
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    '-------------------------------------------------------------------
    '　機能: 編集中コントロールのKeyDownをフックして移動を抑止する
    '-------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Returns e.Handled. It is True only when this routine moved the cursor itself, and False
        ' leaves the key to the control or the grid.
        Dim strMsgTitle As String = ""
        Dim intSelRow, intSelCol As Integer

        Try
            '以下の際は何もしない
            '　コンボボックスのドロップダウンが開いている
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode

                Case Keys.Enter
                    ' Plain Enter commits the value, then moves to the cell SubSearchNextCell
                    ' returns from the current position. Enter with Ctrl, Alt or Shift is left to
                    ' default handling.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True

                        'とりあえずエディタを隠す
                        HideEditor()
                        'フォーカス移動すべき位置を検索（TabStopがあればTabStopの列、なければ次の編集可能セル）
                        SpdComm.SubSearchNextCell(Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol, intSelRow, intSelCol)

                        ShowEditor(intSelRow, intSelCol)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Row 0 has nothing above it, so the key is not handled and falls through
                        ' to the control's own behaviour.
                        If Me.m_curRow = 0 Then
                            'スプレッドの先頭行なので何もしない
                            Exit Try
                        End If

                        e.Handled = True

                        '上へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow - 1
                        intSelCol = Me.m_curCol
                        ShowEditor(intSelRow, intSelCol)
                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' No move past the last row, which is always the blank entry row kept by
                        ' CellUpdateFromEditor.
                        If Me.m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            'スプレッドの最終行なので何もしない
                            Exit Try
                        End If

                        e.Handled = True

                        '下へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow + 1
                        intSelCol = Me.m_curCol
                        ShowEditor(intSelRow, intSelCol)
                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左矢印キーの場合はｶｰｿﾙがテキストボックスの最左端にない場合は動作を抑止する
                        If Me.m_curCol = 0 Then
                            'スプレッドの先頭列なので何もしない
                            Exit Try
                        End If
                        ' In a text overlay, Left moves cells only when the caret is at position 0
                        ' with no selection; otherwise the key edits text as usual.
                        If TypeOf sender Is Ctl_GcColorText Then
                            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        '左へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow
                        intSelCol = Me.m_curCol
                        ' The scan skips hidden code columns to the nearest visible column on the
                        ' left. For example, from ZeidenFlNm (8), column 7 is hidden, so the
                        ' cursor lands on Rm (6). From DelBtn (1), column 0 is hidden, so the
                        ' cursor stays on DelBtn.
                        For colIdx As Integer = Me.m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(colIdx).Visible = True Then
                                intSelCol = colIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(intSelRow, intSelCol)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右矢印キーの場合はｶｰｿﾙがテキストボックスの最右端にない場合は動作を抑止する
                        If Me.m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            'スプレッドの最終列なので何もしない
                            Exit Try
                        End If
                        ' Right moves cells only when the caret is at the end of the text with
                        ' nothing selected.
                        If TypeOf sender Is Ctl_GcColorText Then
                            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        '右へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow
                        intSelCol = Me.m_curCol
                        ' The scan moves to the nearest visible column on the right. For example,
                        ' from Rm (6), hidden column 7 is skipped and the cursor lands on
                        ' ZeidenFlNm (8). With no visible column further right, the cursor stays
                        ' put.
                        For colIdx As Integer = Me.m_curCol + 1 To Me.spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(colIdx).Visible = True Then
                                intSelCol = colIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(intSelRow, intSelCol)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        'ｶｰｿﾙがテキストボックスの最左端にない場合は動作を抑止する
                        If Me.m_curCol = 0 Then
                            'スプレッドの先頭列なので何もしない
                            Exit Try
                        End If
                        ' Home uses the same caret-at-start rule as Left, extended to
                        ' Ctl_GcColorNum senders.
                        If TypeOf sender Is Ctl_GcColorText Then
                            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is Ctl_GcColorNum Then
                            Dim txt As Ctl_GcColorNum = CType(sender, Ctl_GcColorNum)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        '先頭の列へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow
                        ' Home always goes to the delete checkbox, the first visible column.
                        intSelCol = enmCol.DelBtn
                        ShowEditor(intSelRow, intSelCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        'ｶｰｿﾙがテキストボックスの最右端にない場合は動作を抑止する
                        If Me.m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            'スプレッドの最終列なので何もしない
                            Exit Try
                        End If
                        If TypeOf sender Is Ctl_GcColorText Then
                            Dim txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is Ctl_GcColorNum Then
                            Dim txt As Ctl_GcColorNum = CType(sender, Ctl_GcColorNum)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        '最終列へ移動
                        'とりあえずエディタを隠す
                        HideEditor()
                        intSelRow = Me.m_curRow
                        ' End goes to Cnter, which is locked, so ShowEditor opens no overlay there
                        ' and the grid keeps focus.
                        intSelCol = enmCol.Cnter
                        ShowEditor(intSelRow, intSelCol)
                    End If
            End Select

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled

    End Function

#Region "F5登録処理"
    '-------------------------------------------------------------------
    '　機能: F5ボタン押下時の処理
    '　引数: 
    '　戻値: 
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        ' Save flow: commit the open overlay, disable the form, validate, then hand the database
        ' write to bgWorkerKousin. The form stays disabled until that worker's completion handler,
        ' or the reload it starts, re-enables it.
        Dim strMsgTitle As String = ""
        Dim bolProcFlg As Boolean = False

        Try
            'とりあえずエディタを隠して内容を反映する
            HideEditor()

            'ステータスバーにはメッセージを表示しない
            Me.lblSetumei.Text = ""
            '処理中はフォームを無効に
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            'エラーチェック

            If FncErrCheck() < 0 Then
                '※１）エラーがあった場合、画面は操作可の状態でFncErrCheck内でメッセージ出力後終了
                Exit Try
            End If
            'エラーチェックOK
            bolProcFlg = True
            '更新に進む
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The form is restored here only when the worker was not started. Otherwise the
            ' worker's completion handler restores it.
            If bolProcFlg = False Then
                '※１）でエラーが発生した場合、ここに入る（bolProcFlg＝False)
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '　機能: F6ボタン押下時の処理（取消）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        ' Discards edits by reloading the grid from the database, after confirming only if unsaved
        ' changes exist (F5 enabled). Yes is the default here.
        Dim strMsgTitle As String = ""

        Try
            'とりあえずエディタを隠して内容を反映する
            HideEditor()

            ' HideEditor has already committed the open overlay, so edits made just before
            ' pressing F6 also count as unsaved changes.
            If btnF5.Enabled AndAlso MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "伝区登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                '取消処理キャンセル
                If Me.m_curRow < 0 Then
                    ShowEditor(0, enmCol.Cd)
                Else
                    ShowEditor(Me.m_curRow, Me.m_curCol)
                End If
                Exit Try
            End If

            '一覧再表示
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7 to F11 do nothing on this form, and SubChangeMode keeps them out of use in every mode
    ''' that sets them.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    '-------------------------------------------------------------------
    'エラーチェック
    '-------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Returns 0 when every row to be saved passes, otherwise -255. The first failing row stops
        ' the check, and the cursor is placed on the offending cell.
        Dim strMsgTitle As String = ""
        Dim ret As Integer
        Dim intRow, intRowFocus, intColFocus As Integer
        intRowFocus = -1
        intColFocus = -1   'フォーカスを当てるカラム番号
        ' Scratch record that receives the GetOneDenku lookup. Only the return code is used here.
        Dim typDenkuRec As New MDL_C06_001.typDenku      '伝区レコード
        Dim bolProcFlg, bolLineCheckTarget As Boolean
        ' Codes of the new rows accepted so far in this pass, used to catch two new rows with the
        ' same code.
        Dim listNewDenkuCd As New List(Of String)
        Dim result As Integer = -255
        Dim sht As SheetView

        Try

            sht = spdMaster.ActiveSheet

            'エラーチェック
            For intRow = 0 To sht.RowCount - 2 '最終行にカーソルを残すための行を除外するため行数-2
                bolProcFlg = False
                bolLineCheckTarget = False

                ' Unsaved rows that are not marked for deletion must have a code that is neither
                ' in the database nor repeated earlier in the grid. Unsaved rows marked for
                ' deletion are ignored.
                If sht.Cells(intRow, m_trkCol).Text = "" Then
                    '追加行の場合
                    If CType(sht.Cells(intRow, m_delCol).Value, Boolean) = False Then
                        '未削除の場合
                        bolLineCheckTarget = True
                        'コード入力チェック
                        If sht.Cells(intRow, m_cdCol).Text = "" Then
                            strMsgTitle = "伝区ｺｰﾄﾞを入力して下さい。"
                            intRowFocus = intRow
                            intColFocus = m_cdCol
                            Exit Try
                        End If
                        '存在チェック(SELECT)
                        '存在する場合は追加出来ない
                        ret = GetOneDenku(sht.Cells(intRow, m_cdCol).Text, typDenkuRec, strMsgTitle)
                        If ret < 0 Then
                            Exit Try
                        ElseIf ret = 0 Then
                            strMsgTitle = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。" & _
                                                vbCrLf & vbCrLf & _
                                                "画面に同じｺｰﾄﾞの伝区が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                                "一度画面を閉じてから再度開いて確認してください。"
                            intRowFocus = intRow
                            intColFocus = m_cdCol
                            Exit Try
                        End If

                        '一覧内ユニークチェック（画面表示中に追加されたものの確認）
                        If listNewDenkuCd.IndexOf(sht.Cells(intRow, m_cdCol).Text) <> -1 Then
                            strMsgTitle = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。"
                            intRowFocus = intRow
                            intColFocus = m_cdCol
                            Exit Try
                        End If
                        '未登録追加チェックOK
                        '追加コードを一覧に追加
                        listNewDenkuCd.Add(sht.Cells(intRow, m_cdCol).Text)
                    End If
                Else
                    '既存コードの行の場合
                    If CType(sht.Cells(intRow, m_delCol).Value, Boolean) = False Then
                        ' A saved row is checked only when it is not marked for deletion and
                        ' HenkoFlg is 1. Untouched saved rows are not revalidated.
                        If CType(sht.Cells(intRow, m_chgCol).Value, Integer) = 1 Then
                            '更新されている場合
                            bolLineCheckTarget = True
                        End If
                    End If
                End If

                ' Name and abbreviation are required for every row that will be inserted or
                ' updated.
                If bolLineCheckTarget Or bolProcFlg Then
                    '行がチェック対象（更新・追加）である場合、共通チェック

                    '名称入力チェック
                    If sht.Cells(intRow, m_nmCol).Text = "" Then
                        strMsgTitle = "伝区名を入力して下さい。"
                        intRowFocus = intRow
                        intColFocus = m_nmCol
                        Exit Try
                    End If

                    '略名入力チェック
                    If sht.Cells(intRow, m_rmCol).Text = "" Then
                        strMsgTitle = "伝区略名を入力して下さい。"
                        intRowFocus = intRow
                        intColFocus = m_rmCol
                        Exit Try
                    End If

                End If
            Next

            '明示的にリリース
            sht = Nothing

            result = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' A validation failure (both focus values set) re-enables the form, puts the overlay
            ' on the offending cell, and shows the message once, then clears it so the general
            ' message below does not repeat it. Database or runtime errors leave no focus target
            ' and only show the message.
            If intRowFocus <> -1 And intColFocus <> -1 Then
                Me.Enabled = True

                Me.spdMaster.Focus()
                'なぜかコンボボックスを開いたままフォーカス移動が起こる場合があるので、
                '明示的にエディタを表示する
                ShowEditor(intRowFocus, intColFocus)

                If strMsgTitle <> "" Then
                    MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsgTitle = ""   'このあとの処理で何も起こらないようにメッセージタイトルをクリアする
                End If
            End If
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        'チェック終了
        Return result

    End Function

    '-------------------------------------------------------------------
    '更新処理
    '-------------------------------------------------------------------
    Private Function KousinDenku() As Integer
        ' Runs from bgWorkerKousin_DoWork. It turns each row, except the trailing blank one, into
        ' at most one add, update or delete record, then writes them all through DenkuWriteList.
        ' Returns 0 or -255.
        Dim strMsgTitle As String = ""
        Dim intRow As Integer
        Dim typDenkuList As New List(Of MDL_C06_001.typDenku)      '伝区リスト
        Dim typDenkuRec As New MDL_C06_001.typDenku      '伝区レコード
        Dim result As Integer = -255
        Dim sht As SheetView

        Try

            sht = spdMaster.ActiveSheet

            '更新データ設定
            For intRow = 0 To sht.RowCount - 2 '最終行にカーソルを残すための行を除外するため行数-2
                Call typDenkuRec.Initialize()

                ' Decision per row: unsaved and not marked becomes Add; saved and marked becomes
                ' Del, even if also edited; saved with HenkoFlg 1 becomes Upd. Unsaved marked rows
                ' and untouched saved rows keep the KousinSiji set by Initialize.
                If sht.Cells(intRow, m_trkCol).Text = "" Then
                    '追加行の場合
                    If CType(sht.Cells(intRow, m_delCol).Value, Boolean) = False Then
                        '未削除の場合
                        typDenkuRec.KousinSiji = MstDef.defKousin.Add
                    End If
                Else
                    '追加行でない（更新対象の場合）かどうかで処理の分岐
                    If CType(sht.Cells(intRow, m_delCol).Value, Boolean) Then
                        '削除
                        typDenkuRec.KousinSiji = MstDef.defKousin.Del
                    ElseIf CType(sht.Cells(intRow, m_chgCol).Value, Integer) = 1 Then
                        '更新
                        typDenkuRec.KousinSiji = MstDef.defKousin.Upd
                    End If
                End If


                ' Only rows whose KousinSiji is non-zero become records.
                If CInt(typDenkuRec.KousinSiji) <> 0 Then
                    '更新対象が存在すれば処理実施

                    typDenkuRec.DENKU_CD = sht.Cells(intRow, enmCol.Cd).Text     '既存データの場合は既に値が設定されている
                    typDenkuRec.DEN_BNR_CD = sht.Cells(intRow, enmCol.DenBnrCd).Text
                    ' Delete records carry only the code and slip classification. The full field
                    ' set is read only for adds and updates.
                    If typDenkuRec.KousinSiji = MstDef.defKousin.Add Or _
                        typDenkuRec.KousinSiji = MstDef.defKousin.Upd Then

                        typDenkuRec.DENKU_NM = sht.Cells(intRow, enmCol.Nm).Text
                        typDenkuRec.DENKU_RM = sht.Cells(intRow, enmCol.Rm).Text
                        ' The hidden cells hold digit strings such as "1", which CType converts to
                        ' the numeric enum values.
                        typDenkuRec.ZEIDEN_FL = CType(sht.Cells(intRow, enmCol.ZeidenFl).Value, FKDef.genmZeidenFl)
                        typDenkuRec.TANKA_UPD_FL = CType(sht.Cells(intRow, enmCol.TankaUpdFl).Value, FKDef.genmTankaUpdFl)
                        typDenkuRec.GYOMU_FL = CType(sht.Cells(intRow, enmCol.GyomuFl).Value, FKDef.genmGyomuFl)
                        typDenkuRec.GENKAKE_FL = CType(sht.Cells(intRow, enmCol.GenkakeFl).Value, FKDef.genmGenKakeFl)
                        typDenkuRec.SUR_FUGO = CType(sht.Cells(intRow, enmCol.SurFugo).Value, FKDef.genmFugoHenkan)
                        typDenkuRec.TANKA_FUGO = CType(sht.Cells(intRow, enmCol.TankaFugo).Value, FKDef.genmFugoHenkan)
                        typDenkuRec.KNG_FUGO = CType(sht.Cells(intRow, enmCol.KngFugo).Value, FKDef.genmFugoHenkan)
                        typDenkuRec.BNR_FUGO = CType(sht.Cells(intRow, enmCol.BnrFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.URIK_FUGO = CType(sht.Cells(intRow, enmCol.UrikFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.KAIK_FUGO = CType(sht.Cells(intRow, enmCol.KaikFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.MUKE_FUGO = CType(sht.Cells(intRow, enmCol.MukeFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.MHAR_FUGO = CType(sht.Cells(intRow, enmCol.MharFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.ZAIK_FUGO = CType(sht.Cells(intRow, enmCol.ZaikFugo).Value, FKDef.genmKasanFugo)
                        typDenkuRec.SIWAKE_FL = CType(sht.Cells(intRow, enmCol.SiwakeFl).Value, FKDef.genmSiwakeFl)
                        typDenkuRec.UTIWAKE_FL = CType(sht.Cells(intRow, enmCol.UtiwakeFl).Value, FKDef.genmUtiwakeFl)
                        typDenkuRec.SIYO_KBN = CType(sht.Cells(intRow, enmCol.SiyoKbn).Value, FKDef.genmSiyoKbn)
                        '更新日時は未設定（=""）として処理する。
                        typDenkuRec.MNT_YMD = ""
                        typDenkuRec.INPMAN = gstrInpMan  '登録ユーザーに付け替える
                        typDenkuRec.CNTER = CType(sht.Cells(intRow, enmCol.Cnter).Value, Integer)
                    End If
                    'リストに追加
                    typDenkuList.Add(typDenkuRec)
                End If

            Next

            '明示的にリリース
            sht = Nothing

            'DBアップデート
            If DenkuWriteList(typDenkuList, strMsgTitle) < 0 Then
                '終了
                Exit Try
            End If

            result = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '更新終了
        Return result

    End Function

    '-------------------------------------------------------------------
    '　機能: 一覧データの保存を実行。
    '　引数: in    PI_WriteData        [I]対象：書き込み対象データリスト
    '　  out     PO_ErrMsg           [O]  ：エラーメッセージ
    '　戻値: 0             ：正常
    '      : 0以外        ：エラー
    '-------------------------------------------------------------------
    Private Function DenkuWriteList(ByRef PI_WriteData As List(Of MDL_C06_001.typDenku), ByRef PO_ErrMsg As String) As Integer
        ' Writes the records in list order (grid order) inside one transaction, so either all of
        ' them apply or a failure rolls all of them back. Returns 0 or -255, with the error in
        ' PO_ErrMsg.
        Dim CommitFlg As Boolean        'コミットすべきデータがあるか
        Dim rowIdx As Integer           'データ行数
        Dim denkuRec As MDL_C06_001.typDenku
        Dim ret As Integer
        Dim result As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            ' Nothing to write counts as success without opening a transaction, so the grid is
            ' still reloaded afterwards.
            If PI_WriteData Is Nothing Then
                result = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                result = 0
                Exit Try
            End If

            'トランザクションの開始
            If CInt(gcnnMain.BeginTrans) <> 0 Then
                'エラー
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                'ロールバック判定のため
                CommitFlg = True
            End If

            For rowIdx = 0 To PI_WriteData.Count - 1

                denkuRec = PI_WriteData.Item(rowIdx)

                'ログ出力
                Select Case denkuRec.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01_WriteOpeLog("登録", "削除, 伝区コード：" & denkuRec.DENKU_CD & ", 伝区分類コード:" & _
                            denkuRec.DEN_BNR_CD)

                        '削除の場合
                        ret = FncDelete(denkuRec.DENKU_CD, PO_ErrMsg)
                        If ret <> 0 Then
                            '削除エラー（トランザクションはFinallyでロールバック）
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add

                        FK01_WriteOpeLog("登録", "追加, 伝区コード：" & denkuRec.DENKU_CD & ", 伝区分類コード:" & _
                            denkuRec.DEN_BNR_CD)
                        '追加の場合
                        ret = FncInsert(denkuRec, PO_ErrMsg)
                        If ret <> 0 Then
                            '登録エラーorデータ重複（トランザクションはFinallyでロールバック）
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01_WriteOpeLog("登録", "更新, 伝区コード：" & denkuRec.DENKU_CD & ", 伝区分類コード:" & _
                            denkuRec.DEN_BNR_CD)
                        '更新の場合
                        ret = FncUpdate(denkuRec, PO_ErrMsg)
                        If ret <> 0 Then
                            '登録エラーorデータ重複（トランザクションはFinallyでロールバック）
                            Exit Try
                        End If
                End Select
            Next

            'コミット
            gcnnMain.Commit()
            CommitFlg = False

            result = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

            Exit Try
        Finally
            ' Any exit with result not 0 while the transaction is open rolls back every write made
            ' in this call.
            If result <> 0 And CommitFlg = True Then
                gcnnMain.RollBack()
                CommitFlg = False
            End If
        End Try

        Return result

    End Function

    '-------------------------------------------------------------------
    '更新処理スレッド開始
    '-------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        ' Runs on the worker thread. e.Result carries KousinDenku's 0 or -255 to the completion
        ' handler.
        Dim strMsgTitle As String = ""

        Try
            e.Result = -255

            Dim ret As Integer = -255

            '更新処理
            ret = KousinDenku()

            '戻り値設定
            e.Result = ret

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '更新処理スレッド進捗報告
    '-------------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    '-------------------------------------------------------------------
    '更新処理スレッド完了時
    '-------------------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strMsgTitle As String = ""

        Try
            ' A successful save reloads the grid, so new rows get their TrkYmd and the lock state
            ' of saved rows. A failed save keeps the edited grid so the user can correct it and
            ' press F5 again.
            If CInt(e.Result) <> -255 Then
                '一覧再表示
                FncShowItiran()
            End If

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsgTitle = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' When the reload worker is running, the form stays disabled and that worker's
            ' completion handler restores it. Otherwise it is restored here.
            If Not Me.bgWorkerHyoji.IsBusy Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
            If strMsgTitle <> "" Then
                MessageBox.Show(strMsgTitle, "伝区登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region " モジュール関数 "
    '-------------------------------------------------------------------
    ' 機能:   選択肢作成
    '-------------------------------------------------------------------
    Private Sub MakeSentakuList()
        ' Rebuilds every option list in place with Clear then Add. Each entry pairs a value with a
        ' display name, and the add order is the order shown in the combo. GetValListNm,
        ' SetItiranCboList and SpdAddRow's defaults all read these lists.
        Dim pc_typ As MstDef.gtypValList
        Dim xxlist As List(Of MstDef.gtypValList)

        '伝票分類コード
        xxlist = m_listDenBnrCd
        xxlist.Clear()

        ' Classification codes mix digits and letters ("A", "B", "C"), which is why this column is
        ' always handled as text and never passed through CInt.
        pc_typ.value = "0"     '発注
        pc_typ.nm = pc_typ.value & ":発注"
        xxlist.Add(pc_typ)
        pc_typ.value = "1"     '仕入
        pc_typ.nm = pc_typ.value & ":仕入"
        xxlist.Add(pc_typ)
        pc_typ.value = "3"    '支払
        pc_typ.nm = pc_typ.value & ":支払"
        xxlist.Add(pc_typ)
        pc_typ.value = "C"    '見積
        pc_typ.nm = pc_typ.value & ":見積"
        xxlist.Add(pc_typ)
        pc_typ.value = "4"     '受注
        pc_typ.nm = pc_typ.value & ":受注"
        xxlist.Add(pc_typ)
        pc_typ.value = "5"     '売上
        pc_typ.nm = pc_typ.value & ":売上"
        xxlist.Add(pc_typ)
        pc_typ.value = "6"      '入金
        pc_typ.nm = pc_typ.value & ":入金"
        xxlist.Add(pc_typ)
        pc_typ.value = "7"    '入出庫
        pc_typ.nm = pc_typ.value & ":入出庫"
        xxlist.Add(pc_typ)
        pc_typ.value = "8"    '返却
        pc_typ.nm = pc_typ.value & ":返却"
        xxlist.Add(pc_typ)
        pc_typ.value = "A"  '生産
        pc_typ.nm = pc_typ.value & ":生産"
        xxlist.Add(pc_typ)
        pc_typ.value = "B"  'ロット
        pc_typ.nm = pc_typ.value & ":ロット"
        xxlist.Add(pc_typ)
        pc_typ.value = "9"         '自動
        pc_typ.nm = pc_typ.value & ":自動"
        xxlist.Add(pc_typ)

        'ZEIDEN_FL
        xxlist = m_listZeidenFl
        xxlist.Clear()

        pc_typ.value = CStr(0)   '通常商品行
        pc_typ.nm = pc_typ.value & ":通常商品行"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)   '消費税行
        pc_typ.nm = pc_typ.value & ":消費税行"
        xxlist.Add(pc_typ)

        'TANKA_UPD_FL
        xxlist = m_listTankaUpdFl
        xxlist.Clear()

        pc_typ.value = CStr(0)   '単価更新しない
        pc_typ.nm = pc_typ.value & ":単価更新しない"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)   '取引先商品単価Mの最終単価更新する
        pc_typ.nm = pc_typ.value & ":取引先商品単価Mの最終単価更新する"
        xxlist.Add(pc_typ)

        'GYOMU_FL
        xxlist = m_listGyomuFl
        xxlist.Clear()

        pc_typ.value = CStr(1) '売上
        pc_typ.nm = pc_typ.value & ":売上"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(2)    '入金
        pc_typ.nm = pc_typ.value & ":入金"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(3)         '仕入
        pc_typ.nm = pc_typ.value & ":仕入"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(4)      '支払
        pc_typ.nm = pc_typ.value & ":支払"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(5)          '在庫
        pc_typ.nm = pc_typ.value & ":在庫"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(6)       '経費 
        pc_typ.nm = pc_typ.value & ":経費"
        xxlist.Add(pc_typ)

        'GENKAKE_FL
        xxlist = m_listGenkakeFl
        xxlist.Clear()

        pc_typ.value = CStr(0)   '無関係
        pc_typ.nm = pc_typ.value & ":無関係"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)  '掛
        pc_typ.nm = pc_typ.value & ":掛"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(2)   '現金
        pc_typ.nm = pc_typ.value & ":現金"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(3) '前受
        pc_typ.nm = pc_typ.value & ":前受"
        xxlist.Add(pc_typ)

        '符号変換
        xxlist = m_listFugoHenkan
        xxlist.Clear()

        pc_typ.value = CStr(0)     '0
        ' PadLeft(2) aligns the signed values: "0" becomes " 0:不要" and "-1" becomes "-1:－変換", so
        ' both names are the same width in the list.
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":不要"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)   '1
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":＋変換"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(-1)   '-１
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":－変換"
        xxlist.Add(pc_typ)

        '加算符号
        xxlist = m_listKasanFugo
        xxlist.Clear()

        pc_typ.value = CStr(0)     '0
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":なし"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)     '1
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":加算"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(-1)     '-１
        pc_typ.nm = pc_typ.value.PadLeft(2) & ":減算"
        xxlist.Add(pc_typ)

        'SIWAKE_FL
        xxlist = m_listSiwakeFl
        xxlist.Clear()

        pc_typ.value = CStr(0)     '0
        pc_typ.nm = pc_typ.value & ":自動仕訳なし"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)   '1
        pc_typ.nm = pc_typ.value & ":自動仕訳あり"
        xxlist.Add(pc_typ)

        'UTIWAKE_FL
        xxlist = m_listUtiwakeFl
        xxlist.Clear()

        ' List order is 0, 2, 1, 3 rather than numeric, so the combo shows the values in that
        ' order.
        pc_typ.value = CStr(0)     '0
        pc_typ.nm = pc_typ.value & ":なし"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(2)   '2
        pc_typ.nm = pc_typ.value & ":借方"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(1)   '1
        pc_typ.nm = pc_typ.value & ":貸方"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(3)  '3
        pc_typ.nm = pc_typ.value & ":両方"
        xxlist.Add(pc_typ)

        'SIYO_KBN
        xxlist = m_listSiyoKbn
        xxlist.Clear()
        ' Only this list's names omit the "value:" prefix, so its combo shows plain words.
        pc_typ.value = CStr(1)    '使用する
        pc_typ.nm = "使用する"
        xxlist.Add(pc_typ)
        pc_typ.value = CStr(0)   '使用しない
        pc_typ.nm = "使用しない"
        xxlist.Add(pc_typ)

    End Sub

#End Region

End Class
