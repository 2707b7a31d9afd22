''' <summary>
''' Lets the user search billing destinations in M32_TOKSK for an entered closing date and stamp the
''' chosen ones as confirmed for that date. A search starts from btnSearch or F1 and runs through
''' ErrCheck_Joken, MakeSqlRead_from_Mst, MakeSqlRead and ReadData into m_Result. SpdDataSetting
''' then copies m_Result row by row into spd1_Main, and every row is preselected. F5 runs
''' SubSimeSyori, which maps the grid selection back to m_Result by row index, then locks and
''' updates each destination inside one transaction that is committed only after the loop has
''' covered every selected destination. SubChangeMode switches the layout between condition entry
''' and results, and window placement and column widths are kept in an ini file from FormClosing to
''' the next Load.
''' </summary>
Public Class FRM_LU13_001

    '----------------------------------------------------------------
    '　定　数　定　義
    '----------------------------------------------------------------
#Region "定　数　定　義"
    ''' <summary>
    ''' Title for every message box on this form; SubSimeSyori also passes it to the progress form.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "請求確定処理"

    '最小列幅
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
#End Region

    '----------------------------------------------------------------
    '　変　数　定　義
    '----------------------------------------------------------------
#Region "変　数　定　義"
    ''' <summary>モード種別</summary>
    ''' <remarks></remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' SubChangeMode gives each value its own layout: InitErr hides every group, Joken opens
        ''' only the condition groups, and Kekka shows the results with the conditions locked.
        ''' </summary>
        InitErr = 0         '初期処理エラー
        Joken = 1           '検索条件入力
        Kekka = 2           '検索結果表示
    End Enum

    ''' <summary>請求先IDX</summary>
    ''' <remarks></remarks>
    Private Enum colIdx
        ''' <summary>
        ''' SEQSK_CD starts at 0 so each member equals its grid column index. RestoreColWidth and
        ''' SaveColWidth key their ini entries by "ColWidth_" plus the member name, so renaming a
        ''' member loses that column's saved width.
        ''' </summary>
        SEQSK_CD = 0                '[0]請求先コード
        SEQSK_NM1                   '[1]請求名１
        SEQSK_NM2                   '[2]請求名２
        SEIQ_SIM_YMD                '[3]最終請求締日
        SEIQ_KAKUTEI_YMD            '[4]最終請求確定日
        KAKUTEI_TIME                '[5]最終請求確定日時
        SIME_GO_HENKO_FL            '[6]締切後の変更
        NYUKIN_GRP_KBN              '[7]入金ｸﾞﾙｰﾌﾟ

        ''' <summary>
        ''' ColCnt must stay last, because its value is the count of members before it and sets both
        ''' ColumnCount and the bounds of the width loops, so a column added above it is picked up
        ''' by all three.
        ''' </summary>
        ColCnt
    End Enum

    ''' <summary>
    ''' Spread検索結果作業領域
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Structure typResult
        ''' <summary>
        ''' One search row. ReadData fills it from the joined query, and SEQSK_RM is not shown in
        ''' the grid but names the destination in SubSimeSyori's skip message. Because this is a
        ''' Structure, adding an entry to m_SelLst copies it out of m_Result.
        ''' </summary>
        Dim SEQSK_CD As String          '請求先コード
        Dim SEQSK_NM1 As String         '請求先名1
        Dim SEQSK_NM2 As String         '請求先名2
        Dim SEQSK_RM As String          '請求先略称
        Dim SEIQ_SIM_YMD As String      '請求締日
        Dim SEIQ_KAKUTEI_YMD As String  '請求確定日
        Dim KAKUTEI_TIME As String      '確定時刻
        ''' <summary>
        ''' SpdDataSetting and the pre-check in SubSimeSyori both test this copy for the value 1; it
        ''' is the value as fetched by the search, not the live one.
        ''' </summary>
        Dim SIME_GO_HENKO_FL As Integer '締後変更FL
        Dim NYUKIN_GRP_KBN As String    '入金グループ区分
        Dim CNTER As Integer            '検索結果FLG
        ''' <summary>
        ''' ReadData calls this before assigning the fields, so any field it does not set keeps
        ''' these defaults; CNTER starts at -1 rather than 0.
        ''' </summary>
        Sub Initialize()
            Me.SEQSK_CD = ""
            Me.SEQSK_NM1 = ""
            Me.SEQSK_NM2 = ""
            Me.SEQSK_RM = ""
            Me.SEIQ_SIM_YMD = ""
            Me.SEIQ_KAKUTEI_YMD = ""
            Me.KAKUTEI_TIME = ""
            Me.SIME_GO_HENKO_FL = 0
            Me.NYUKIN_GRP_KBN = ""
            Me.CNTER = -1
        End Sub
    End Structure

    ''' <summary>詳細条件ペインの表示サイズ（通常）</summary>
    Private m_nGrpJoken2Height_Disp As Integer = 197
    ''' <summary>詳細条件ペインの表示サイズ（縮小）</summary>
    Private m_nGrpJoken2Height_Hide As Integer = 20

    ''' <summary>モード</summary>
    Private m_Mode As MyMode

    ''' <summary>詳細条件表示フラグ</summary>
    Private m_IsDispJoken2 As Boolean = True

    ''' <summary>売上データアクセサリ</summary>
    Private m_clsUri As CLS_D11_Uri

    ''' <summary>検索結果情報</summary>
    Private m_Result() As typResult

    ''' <summary>選択されている請求先 </summary>
    Private m_SelLst As New List(Of typResult)

    ''' <summary>選択されている締処理区分</summary>
    Private m_nSimeType As FKDef.genmSimeType = FKDef.genmSimeType.Tuki

#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' 画面イベント　初期処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        ' Any failure here, including the permission check's early Return, leaves strErrMsg set.
        ' The Finally block then shows the message and marks the form's DialogResult as Abort; on
        ' success the message stays empty and Finally does nothing.
        Try
            'フォームタイトル表示
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            '権限チェック
            If FK01.FK01_Kengen_CanExecute(-1) = False Then
                ' The Return below still passes through Finally, so this text is what the user
                ' sees before the form is marked Abort.
                strErrMsg = "請求確定処理の実行権限がありません。"
                Return
            End If


            '検索結果Spread初期処理
            '--------------------------------------------------------------------------------------------------
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            '[Spread共通] フォーカス矩形表示
            SpdComm.SetFocusIndicator(spd1)
            '[Spread共通] DELETE-->クリア, ALT+W-->列幅自動調整 の設定
            SpdComm.ChangeInputmap(spd1)

            '[Spread] shtMainシート初期値設定
            With spd1_Main
                '列ヘッダー設定
                .Columns(-1).Resizable = True
                ' Users may widen or narrow columns, but row heights, the row header and the
                ' column header rows are fixed, and rows stay at 20.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '動作モード設定
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
                ' ExtendedSelect lets the user build several selection ranges with Shift and Ctrl;
                ' SubSimeSyori reads each range back through GetSelections and merges them.
                .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
                ' SpdDataSetting fills the sheet cell by cell, so data binding and its automatic
                ' columns, cell types and widths stay off, and the column count comes from colIdx
                ' instead.
                .AutoGenerateColumns = False                            '列を自動生成しない
                .DataAutoCellTypes = False                              '自動設定機能は使用しない
                .DataAutoSizeColumns = False                            '列幅は自動調整しない
                .ColumnCount = colIdx.ColCnt                            '列数設定

                'グリッドのデータソース解除
                .DataSource = Nothing
                ' The sheet starts empty; rows appear only after a search that succeeds.
                .RowCount = 0
            End With

            'フォーム共通クラス インスタンス
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            '詳細条件ペイン表示サイズ
            m_nGrpJoken2Height_Disp = grpJoken2.Height

        Catch ueEx As System.Exception
            ' GetFrame(0) of a fresh StackTrace is the running method, so the message names this
            ' class and the method that failed. Every other Catch on the form builds its message
            ' the same way before handing it to a message box or PO_ErrMsg.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面ロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU13_001_Load(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim strWork As String = ""
        ' Set to True only when initialization reaches its end. Finally switches to InitErr mode
        ' whenever it is still False, which covers every early Return as well as exceptions.
        Dim bInitErr As Boolean = False

        Try
            '画面をアクティブにする
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' Each early Return keeps whatever message the failing call wrote into strErrMsg,
                ' and Finally shows it after switching to InitErr.
                Return
            End If
            '初期処理 コントロールプロパティ設定
            SetNrmCtlProperty()

            ' A nonzero result leaves the error text in strErrMsg, which Finally reports.
            If SetShortcutsAll(strErrMsg) <> 0 Then
                Return
            End If
            'フォーム共通クラスのインスタンス
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)


            ' cboJigyou must be filled here before InitJoken selects an entry in it by
            ' FK01.gstrInpJigyou; a negative result stops loading.
            If FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou) < 0 Then
                Return
            End If


            '得意先見出し表示
            lblTokskKbn1.Text = FK01.gstrTOKSK_KBN1
            ' The five headings come from FK01 globals, so the labels name the fields that
            ' txtTokskKbn1 to txtTokskKbn5 filter in MakeSqlRead_from_Mst.
            lblTokskKbn2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbn3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbn4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbn5.Text = FK01.gstrTOKSK_KBN5

            'フォームの状態復元
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 Then
                ' FormClosing writes WindowState as the number of the enum, so a missing or
                ' non-numeric entry leaves the designer state in place.
                If IsNumeric(strWork) Then
                    Select Case CType(CType(strWork, Integer), System.Windows.Forms.FormWindowState)
                        Case FormWindowState.Minimized      '最小化（Activatedの最後のほうに移動）
                        Case FormWindowState.Maximized      '最大化
                            Me.WindowState = FormWindowState.Maximized
                        Case Else                           '復元
                            ' Position and size are applied only for the normal state. Each key is
                            ' read on its own, so a missing or non-numeric key keeps the current
                            ' value while the others still apply.
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 Then
                                If IsNumeric(strWork) Then
                                    Me.Left = CType(strWork, Integer)
                                End If
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 Then
                                If IsNumeric(strWork) Then
                                    Me.Top = CType(strWork, Integer)
                                End If
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 Then
                                If IsNumeric(strWork) Then
                                    Me.Width = CType(strWork, Integer)
                                End If
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 Then
                                If IsNumeric(strWork) Then
                                    Me.Height = CType(strWork, Integer)
                                End If
                            End If
                    End Select
                End If
            End If

            '検索結果Spread 列幅復元
            Call RestoreColWidth()

            '検索条件初期化
            If InitJoken(strErrMsg) <> 0 Then
                Return
            End If

            '検索条件入力モードへ移行
            SubChangeMode(MyMode.Joken)
            ' Reached only when every step above succeeded; SubChangeMode has already enabled the
            ' condition groups for input.
            bInitErr = True

        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' A failed load always ends in InitErr, with all three groups hidden and F5 to F11 out
            ' of use; SubChangeMode never changes F12.
            If bInitErr = False Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strErrMsg <> "" Then
                ' The form is shown first so the error box appears over a visible form rather than
                ' during a hidden Load.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Enabledプロパティ変更イベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub FRM_LU13_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Every Me.Enabled = False in SubSearchData and SubSimeSyori lands here to show the wait
        ' cursor and start Ani_ProgressRev1, and their Finally blocks set Enabled back to True,
        ' which stops both. A new long-running path must re-enable the form on every exit, or the
        ' form stays locked with the animation running.
        If Me.Enabled = True Then
            '終了
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            '開始
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    ''' <summary>
    ''' 画面イベント　キー押下時 ショートカットキー処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU13_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' K opens the confirmed-data search through btnKakutei_Click and F1 runs the search, each
        ' only while its button is enabled; other keys pass on unchanged.
        Select Case e.KeyCode

            Case (Keys.K)
                Dim neCtl As New Control
                ' When a Ctl_GcCdBox has focus the handler returns before setting Handled, so the
                ' K keystroke reaches that control as normal input.
                If TypeOf Me.ActiveControl Is Ctl_GcCdBox Then Return
                If btnKakutei.Enabled = False Then Return

                e.Handled = True
                btnKakutei.Focus()
                ' Nothing is passed for sender and e, which btnKakutei_Click does not read.
                btnKakutei_Click(Nothing, Nothing)
            Case Keys.F1
                If btnSearch.Enabled = False Then Return
                e.Handled = True
                btnSearch.Focus()
                ' Focus moves to btnSearch first, so the control being left validates before the
                ' search reads its value, much as a mouse click on the button would.
                SubSearchData()
            Case Else
        End Select


    End Sub

    ''' <summary>
    ''' PG終了（フォームクローズ）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' フォームクローズ時の処理を記述する
    ''' </remarks>
    Private Sub FRM_LU13_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every error is swallowed, so a failure while saving state can never keep the form from
        ' closing.
        Try
            FK01.FK01_WriteOpeLog("終了", "")
            '検索結果Spread 列幅保存
            Call SaveColWidth()
            'フォームの状態保存
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
            ' Left, Top, Width and Height are saved even when the form is maximized, but Load
            ' reads them back only for the normal state.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "コントロールイベント"
    ''' <summary>
    ''' 通常コントロールフォーカスイン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 項目説明表示
    ''' </remarks>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                    Handles _
                        txtSimeYmd.GotFocus, _
                        txtSeqskCd_Fr.GotFocus, _
                        txtSeqskCd_To.GotFocus, _
                        txtTokskBnr.GotFocus, _
                        cboJigyou.GotFocus, _
                        txtTanCd.GotFocus, _
                        btnSearch.GotFocus, _
                        txtTokskKbn1.GotFocus, _
                        txtTokskKbn2.GotFocus, _
                        txtTokskKbn3.GotFocus, _
                        txtTokskKbn4.GotFocus, _
                        txtTokskKbn5.GotFocus, _
                        btnAll.GotFocus, _
                        btnNone.GotFocus, _
                        spd1.GotFocus, _
                        radSimeType_Syuu.GotFocus, _
                        radSimeType_Tuki.GotFocus, _
                        btnF5.GotFocus, _
                        btnF6.GotFocus, _
                        btnF7.GotFocus, _
                        btnF8.GotFocus, _
                        btnF9.GotFocus, _
                        btnF10.GotFocus, _
                        btnF11.GotFocus, _
                        btnF12.GotFocus

        ' Every control in the Handles list refreshes lblSetumei by its Name, so a new control
        ' needs an entry both in this list and in ShowSetumei to show a description.
        ShowSetumei(CType(sender, Control).Name)
        '日付の場合、テキスト全選択
        If TypeOf sender Is Ctl_GcColorDate Then
            Dim cnt As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            ' With no value there is nothing to select, so the caret stays where the control put
            ' it.
            If IsNothing(cnt.Value) = False Then
                '月にフォーカス
                cnt.SelectionStart = 4
                cnt.SelectionLength = 2
            End If
            cnt = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 普通コンボボックス入力制限
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, _
                                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                            Handles _
                            cboJigyou.KeyDown
        ' While the list is dropped down, Back and Delete are left to the dropdown.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return
        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                ' Handled is set before the Enabled and ReadOnly test, so these keys never edit
                ' the text, even on a locked combo.
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    '先頭項目以外からの場合、入力されてる文字を消して、先頭項目を選択
                    If .Enabled = True AndAlso .ReadOnly = False Then
                        ' Only a move away from another entry counts as a change; Delete pressed
                        ' while entry 0 is already selected leaves Modified untouched.
                        If .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' [btnSearch]押下処理(検索実行)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SubSearchData()
    End Sub

    ''' <summary>
    ''' [締区分]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radSimeType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSimeType_Syuu.Click, radSimeType_Tuki.Click
        ' The type comes from the radio's name, and any other name, radSimeType_Tuki included,
        ' gives Tuki. MakeSqlRead_from_Mst reads m_nSimeType when the query is built, so a change
        ' takes effect on the next search.
        Select Case CType(sender, Control).Name
            Case "radSimeType_Syuu"
                m_nSimeType = FKDef.genmSimeType.Syu
            Case Else
                m_nSimeType = FKDef.genmSimeType.Tuki
        End Select
    End Sub

    ''' <summary>
    ''' [txtSeqskCd_Fr]フォーカスロスト時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeqskCd_Fr_Validated(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles txtSeqskCd_Fr.Validated
        With txtSeqskCd_Fr
            ' Runs only after a real edit, and clears Modified so the same sync is not repeated on
            ' the next focus loss.
            If .Modified Then
                ' Trimmed text is compared as strings, not numbers: a From of "2" against a To of
                ' "10" counts as greater, and any non-empty From beats an empty To. In those cases
                ' To is overwritten with From and the name label is copied with it.
                If Trim(txtSeqskCd_Fr.Text) > Trim(txtSeqskCd_To.Text) Then
                    txtSeqskCd_To.Text = txtSeqskCd_Fr.Text
                    ' To is marked unmodified because its text came from here, not from the user.
                    txtSeqskCd_To.Modified = False
                    lblSeqskRm_To.Text = lblSeqskRm_Fr.Text
                End If
                .Modified = False
            End If
        End With
    End Sub


    ''' <summary>
    ''' [txtTokskKbn5]EnterKeyDown時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Enter押下時、検索ボタンにフォーカス移動
    ''' Shift+Enter押下時、前のコントロールにフォーカス移動
    ''' </remarks>
    Private Sub txtTokskKbn5_KeyDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) _
                                            Handles _
                                            txtTokskKbn5.KeyDown
        ' A dropped-down list keeps Enter for its own selection.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Shift+Enter steps backward through tab stops, descends into nested containers
                ' and wraps at the ends; plain Enter jumps straight to the search button.
                If e.Shift = True Then
                    '↑
                    Me.SelectNextControl(CType(sender, Control), False, True, True, True)

                Else    '↓
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' btnAll検索結果選択処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAll_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnAll.Click

        ' Selects the whole grid through SelectRowsAllOrNone, so F5 afterwards confirms every
        ' listed destination.
        SelectRowsAllOrNone(True)

    End Sub

    ''' <summary>
    ''' btnNone検索結果選択解除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNone_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnNone.Click

        ' Clears every range, so F5 right after this reports that nothing is selected.
        SelectRowsAllOrNone(False)

    End Sub

    ''' <summary>
    ''' [検索結果]カラム幅変動時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, _
                                        ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) _
                                             Handles spd1.ColumnWidthChanged
        ' e.ColumnList can hold several ranges when a block of columns is resized at once; only
        ' visible columns are pushed up to C_DISPCOL_WIDTH_MIN, and hidden ones keep their width.
        With spd1_Main
            Dim CWExtents As FarPoint.Win.Spread.ColumnWidthChangeExtents
            For Each CWExtents In e.ColumnList
                For colIndex As Integer = CWExtents.FirstColumn To CWExtents.LastColumn
                    Dim Column As FarPoint.Win.Spread.Column = .Columns(colIndex)
                    If Column.Visible = True Then
                        If Column.Width < C_DISPCOL_WIDTH_MIN Then Column.Width = C_DISPCOL_WIDTH_MIN
                    End If
                    Column = Nothing
                Next colIndex
            Next CWExtents
        End With

    End Sub


#End Region

#Region "F5-F12処理"
    ''' <summary>実行処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' SubChangeMode marks F5 usable only in Kekka mode, while results are on screen.
        SubSimeSyori()
    End Sub
    ''' <summary>取消処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        ' Returns to condition entry without clearing spd1_Main; the hidden rows stay until the
        ' next search resets RowCount.
        SubChangeMode(MyMode.Joken)
        ' Focus lands on the first tab stop inside pnlJoken1, the same place a failed search
        ' leaves it.
        Me.SelectNextControl(pnlJoken1, True, True, True, True)
    End Sub
    ''' <summary>F7処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub
    ''' <summary>F8処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>F9処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>F10処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
    End Sub
    ''' <summary>F11処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region "初期処理"
    ''' <summary>
    ''' コントロール初期処理
    ''' </summary>
    ''' <remarks>
    ''' コントロールのプロパティに独自プロパティを設定する場合には、ここに記述する。
    ''' </remarks>
    Private Sub SetNrmCtlProperty()
        '確定する請求締切日
        With txtSimeYmd
            ' Limits the date range that txtSimeYmd accepts; an empty value is still possible and
            ' is rejected by ErrCheck_Joken.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


    End Sub


    ''' <summary>
    ''' ショートカットキーをまとめて設定(コントロール以外)
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays as the result when an exception occurs, and the exception text goes back
        ' through PO_ErrMsg.
        Dim nRtn As Integer = -255
        Dim sAryCtlNm As New List(Of String)
        Try


            PO_ErrMsg = ""

            '単一コントロール（Appearance設定のみ）
            sAryCtlNm.Clear()
            ' txtTokskKbn5 is set up on its own with its appearance only, and its name goes into
            ' the list handed to the bulk call, so its Enter key is handled by
            ' txtTokskKbn5_KeyDown.
            sAryCtlNm.Add(txtTokskKbn5.Name)
            CtlDef.SetShortcuts_Control(txtTokskKbn5, GcShortcut1, Nothing, False)

            '一括設定
            CtlDef.SetShortcuts(Me, GcShortcut1, sAryCtlNm.ToArray, True)

            nRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn


    End Function


    ''' <summary>
    ''' 検索結果Spread(spd1_Main)列幅復元
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RestoreColWidth()

        Dim strErrMsg As String = ""
        Dim strWork As String = ""

        Try
            ' Walks every colIdx column. Hidden columns are skipped, and a saved value is applied
            ' only when it is numeric and at least C_DISPCOL_WIDTH_MIN; errors are shown but do
            ' not stop loading.
            For cnt As Integer = 0 To colIdx.ColCnt - 1
                Dim col As FarPoint.Win.Spread.Column = spd1_Main.Columns(cnt)
                If col.Visible = True Then
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" + CType(cnt, colIdx).ToString, strWork) = 0 Then
                        If IsNumeric(strWork) Then
                            If CType(strWork, Integer) >= C_DISPCOL_WIDTH_MIN Then
                                col.Width = CType(strWork, Integer)
                            End If
                        End If
                    End If
                End If
                col = Nothing
            Next cnt

        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' 検索結果Spread(spd1_Main)列幅保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveColWidth()
        For cnt As Integer = 0 To colIdx.ColCnt - 1
            ' Writes every column, hidden ones included, under the same "ColWidth_" plus enum name
            ' keys that RestoreColWidth reads.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" + CType(cnt, colIdx).ToString, CType(spd1_Main.Columns(cnt).Width, String))
        Next
    End Sub


    ''' <summary>
    ''' 検索条件初期処理(初期表示項目初期化)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks>
    ''' ※この処理に記載する内容
    ''' コントロール値の初期化
    ''' </remarks>
    Private Function InitJoken(ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255
        Dim strWork As String = ""

        Try
            PO_ErrMsg = ""

            '確定する請求締切日
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", strWork) = 0 And strWork <> "" Then
                ' The date is read from the FRM_LU10_001 section of this program's ini file. VB's
                ' And evaluates both tests, and either a failed read or an empty value falls
                ' through to the default below.
                txtSimeYmd.Text = strWork
            Else
                ' The default is the current year and month, formatted with the invariant culture
                ' so the digits do not depend on regional settings, followed by "99" and passed
                ' through Com06_99toDD.
                txtSimeYmd.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If


            '請求先
            With txtSeqskCd_Fr
                ' Each code box is cleared and then CdCheck is called, so no code from a previous
                ' run survives.
                .Text = "" : .CdCheck()
            End With

            With txtSeqskCd_To
                .Text = "" : .CdCheck()
            End With

            '得意先分類	
            With txtTokskBnr
                .Text = "" : .CdCheck()
            End With

            '請求先事業所
            With cboJigyou

                ' Selects the cboJigyou entry matching FK01.gstrInpJigyou; ErrCheck_Joken later
                ' compares the same global with the selected entry's Tag.
                FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)

                '請求先営業担当者
                With txtTanCd
                    .Text = "" : .CdCheck()
                End With

                With cboNyukinGrpKbn
                    .Items.Clear()
                End With
                ' The payment-group combo is emptied, refilled and set to its first entry.
                ' MakeSqlRead_from_Mst adds a group filter only when the selected entry's text is
                ' not blank.
                FK04.FK04_SetCombo_NyukinGrp(True, PO_ErrMsg, cboNyukinGrpKbn)
                cboNyukinGrpKbn.SelectedIndex = 0

                '得意先区分1～5
                txtTokskKbn1.Text = ""
                txtTokskKbn2.Text = ""
                txtTokskKbn3.Text = ""
                txtTokskKbn4.Text = ""
                txtTokskKbn5.Text = ""
            End With


            nRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn

    End Function


    ''' <summary>
    ''' モード毎コントロール状態設定
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks>
    ''' ※モードの定義は、画面毎に異なるため、ここではコメントは記述しない。
    ''' ※この処理に記述する内容
    ''' 　モード毎にコントロールのプロパティを設定する。
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try

            ' Joken and Kekka both show the condition groups. Joken unlocks their inputs, while
            ' Kekka locks them and reveals grpKekka, so the conditions that produced the results
            ' cannot be edited until F6 goes back to Joken.
            Select Case PI_Mode

                Case MyMode.InitErr

                    With grpJoken1
                        .Enabled = False : .Visible = False
                    End With

                    With grpJoken2
                        .Enabled = False : .Visible = False
                    End With

                    With grpKekka
                        .Enabled = False : .Visible = False
                    End With

                    ' InitErr and Joken set F5 to F11 out of use, and only Kekka turns F5 and F6
                    ' on. F12 is left to whatever state it already has.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Joken

                    With grpJoken1
                        .Enabled = True : .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken1, True)

                    With grpJoken2
                        .Enabled = True : .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken2, True)

                    With grpKekka
                        .Enabled = False : .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Kekka

                    With grpJoken1
                        .Enabled = True : .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken1, False)

                    With grpJoken2
                        .Enabled = True : .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken2, False)

                    With grpKekka
                        .Enabled = True : .Visible = True
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown mode is reported through Finally, yet m_Mode is still assigned
                    ' below.
                    strErrMsg = "入力パラメータが不正です。" + vbCrLf _
                                + "PI_Mode = " + CType(PI_Mode, String) + "  " _
                                + "SubChangeModeプロシージャ"
            End Select
            m_Mode = PI_Mode
        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 指定コンテナ配下の関連コントロールを一括して使用可/不可とする
    ''' </summary>
    ''' <param name="PI_Container">コンテナコントロール</param>
    ''' <param name="PI_ChildEnabled">True:使用可能、False:使用不可とする</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Only input controls and buttons are switched, and labels keep their state. Panels and
        ' group boxes are not disabled themselves; instead they are searched recursively, so
        ' nested inputs at any depth follow PI_ChildEnabled while the containers stay enabled.
        For Each ctl As Control In PI_Container.Controls
            Select Case True
                Case TypeOf (ctl) Is Ctl_GcColorText, _
                     TypeOf (ctl) Is Ctl_GcColorNum, _
                     TypeOf (ctl) Is Ctl_GcColorDate, _
                     TypeOf (ctl) Is Ctl_GcColorCombo, _
                     TypeOf (ctl) Is Ctl_GcCdBox, _
                     TypeOf (ctl) Is Ctl_ColorCheck, _
                     TypeOf (ctl) Is Ctl_ColorRadio, _
                     TypeOf (ctl) Is Button
                    ctl.Enabled = PI_ChildEnabled
                Case TypeOf (ctl) Is Panel, TypeOf (ctl) Is GroupBox
                    Dim ss As String = ctl.Name
                    If ctl.HasChildren Then
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
                Case Else
            End Select
        Next ctl
    End Sub

    ''' <summary>
    ''' パネルEnabled切り替え
    ''' </summary>
    ''' <param name="PI_Panel"></param>
    ''' <param name="PI_Enabled"></param>
    ''' <remarks></remarks>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        ' Disabling also paints the panel with CtlDef.lockedBackColor, and enabling restores a
        ' transparent background, so a locked panel is visible as such.
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

#End Region

#Region "画面内部処理"
    ''' <summary>
    ''' 項目説明文の表示・更新処理
    ''' </summary>
    ''' <param name="PI_CtrlName">フォーカスインしたコントロールのName</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        ' Cleared first, so a control without a case below, such as F7 to F11, leaves the
        ' description blank.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case radSimeType_Syuu.Name, radSimeType_Tuki.Name
                lblSetumei.Text = "【締区分】請求確定する請求先の締区分を選択します"

            Case txtSimeYmd.Name
                lblSetumei.Text = "【確定する請求締切日】確定処理を行う伝票の請求締日を入力します。必須項目です"

            Case btnSearch.Name
                lblSetumei.Text = "【検索】検索条件および詳細条件に該当する請求先を検索し検索結果に表示します"
            Case txtSeqskCd_Fr.Name, txtSeqskCd_To.Name
                lblSetumei.Text = "【請求先】締切対象の請求先をコードで範囲指定します"
            Case txtTokskBnr.Name
                lblSetumei.Text = "【得意先分類】締切対象の請求先の得意先分類を指定します"
            Case cboJigyou.Name
                lblSetumei.Text = "【請求先事業所】締切対象の請求先の事業所を指定します"
            Case txtTanCd.Name
                lblSetumei.Text = "【請求先営業担当者】締切対象の請求先の営業担当者を指定します"
            Case txtTokskKbn1.Name, _
                 txtTokskKbn2.Name, _
                 txtTokskKbn3.Name, _
                 txtTokskKbn4.Name, _
                 txtTokskKbn5.Name
                lblSetumei.Text = "【得意先区分】締切対象の請求先の得意先区分を指定します"
            Case btnAll.Name
                lblSetumei.Text = "【全て選択】検索結果に表示されている請求先を全て選択状態にします"
            Case btnNone.Name
                lblSetumei.Text = "【全て解除】検索結果に表示されている請求先を全て選択解除します"

            Case spd1.Name
                lblSetumei.Text = "【検索結果】検索条件に該当する請求先が一覧表示されます。"
            Case btnF5.Name
                lblSetumei.Text = "【実行】検索結果で選択した請求先について、請求確定処理を行います"
            Case btnF6.Name
                lblSetumei.Text = "【取消】確定処理を行わずに検索条件入力に戻ります"
            Case btnF7.Name     'NOP
            Case btnF8.Name     'NOP
            Case btnF9.Name     'NOP
            Case btnF10.Name    'NOP
            Case btnF11.Name    'NOP
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub

    ''' <summary>
    ''' データ検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubSearchData()

        Dim strErrMsg As String = ""
        Dim nFocusCtl As Control = Nothing

        Try

            ' Disabling the form starts the wait cursor through EnabledChanged; Finally always
            ' turns it off again.
            Me.Enabled = False

            ' Old rows are removed before validation, so a failed search leaves an empty grid
            ' rather than stale results that F5 could still act on.
            spd1_Main.RowCount = 0


            'エラーチェック
            If ErrCheck_Joken(nFocusCtl, strErrMsg) <> 0 Then
                ' ErrCheck_Joken may have set nFocusCtl to the faulty input, and Finally puts the
                ' cursor there.
                Exit Try
            End If

            ' The log records only the date, the code range and the office text, not the other
            ' filters.
            FK01.FK01_WriteOpeLog("検索", _
                                  "確定する請求締切日: " & txtSimeYmd.Text & ", " & _
                                  "請求先コード: " & _
                                  txtSeqskCd_Fr.Text & " ～ " & _
                                  txtSeqskCd_To.Text & ", " & _
                                  "請求先事業所: " & _
                                  cboJigyou.Text)


            'データ読込
            Dim nRet As Integer = ReadData(strErrMsg)
            ' ReadData returns 15 when ExecuteAdapter reports Com01Err.Inv, which this screen
            ' treats as no matching destination; any other nonzero result already carries its own
            ' message.
            If nRet = 15 Then
                strErrMsg = "この条件に合う請求先がありません。"
                Exit Try
            ElseIf nRet <> 0 Then
                Exit Try
            End If


            'データ設定
            If SpdDataSetting(strErrMsg) <> 0 Then
                Exit Try
            End If

            '全て選択
            SelectRowsAllOrNone(True)


            '検索結果モードへ
            SubChangeMode(MyMode.Kekka)

            ' Focus goes to the grid only on success. On failure nFocusCtl is either the control
            ' chosen by ErrCheck_Joken or Nothing.
            nFocusCtl = spd1

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' The form is re-enabled before any focus change, because a disabled form cannot give
            ' focus to its controls.
            Me.Enabled = True

            Try
                If nFocusCtl IsNot Nothing Then
                    If nFocusCtl.Enabled = True Then
                        nFocusCtl.Focus()
                    End If
                    nFocusCtl.Focus()
                Else
                    'フォーカスを検索条件入力項目一番上に移動
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    ' With no control chosen, focus moves to the first tab stop inside pnlJoken1.
                    ' Focus errors are swallowed so that the message below is still shown.
                    Me.ActiveControl.Focus()
                End If
                nFocusCtl = Nothing
            Catch
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 検索条件入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラーコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255

        Try

            ' Outputs are reset, so success returns Nothing and an empty message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '確定する請求締切日
            If txtSimeYmd.Value.HasValue = False Then

                ' An empty date box has no Value, and focus is sent back to it.
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締切日を入力して下さい。"
                Exit Try

            End If

            '請求先
            If Trim(txtSeqskCd_Fr.Text) <> "" AndAlso _
                Trim(txtSeqskCd_To.Text) <> "" Then

                ' The range is checked only when both ends are filled. This compares the untrimmed
                ' text as strings, and on failure focus goes to the To box.
                If txtSeqskCd_Fr.Text > txtSeqskCd_To.Text Then
                    PO_FocusCtl = txtSeqskCd_To
                    PO_ErrMsg = "請求先の範囲指定が不正です。"
                    Exit Try
                End If
            End If

            '請求先事業所
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The office warning applies only when gunyKNSK_INIT_JIGYOU is LoginJigyou and the
                ' trimmed Tag of the selected entry differs from the trimmed gstrInpJigyou.
                If Trim(CType(cboJigyou.SelectedItem.Tag, String)) <> _
                        Trim(gstrInpJigyou) Then
                    Dim tmpMsg As String
                    tmpMsg = "ログイン担当者の事業所と異なる事業所の締切確定をしようとしています。" _
                                & vbCrLf & "続けますか？"

                    ' No is the default button, and any answer other than Yes cancels the search.
                    If MessageBox.Show(tmpMsg, C_GAMEN_NAME, _
                                      MessageBoxButtons.YesNo, _
                                      MessageBoxIcon.Question, _
                                      MessageBoxDefaultButton.Button2 _
                                      ) <> Windows.Forms.DialogResult.Yes Then
                        'NOだったらreturn
                        PO_FocusCtl = cboJigyou
                        ' Cancelling leaves PO_ErrMsg empty and the result at -255, so
                        ' SubSearchData stops without a message and focuses cboJigyou.
                        Exit Try
                    End If
                End If

            End If


            nRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        Return nRtn

    End Function


    ''' <summary>
    ''' データ検索（データ取得）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData(ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255
        Dim nErrNum As Com01Def.Com01Err

        Dim strSql As String = ""
        Dim strSqlFromMst As String = ""
        Dim dsUris As DataSet = Nothing
        Try

            PO_ErrMsg = ""

            ' m_Result is cleared before anything else, so after a failure it is Nothing rather
            ' than the previous results.
            m_Result = Nothing

            ' The master subquery is built first because MakeSqlRead embeds it as Z1; either
            ' builder failing leaves its message in PO_ErrMsg.
            If MakeSqlRead_from_Mst(strSqlFromMst, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If MakeSqlRead(strSqlFromMst, strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If


            '請求先データ読込
            dsUris = New DataSet
            nErrNum = gcnnMain.ExecuteAdapter(strSql, dsUris, "")

            If nErrNum <> 0 Then
                ' Com01Err.Inv becomes the result 15 with no message, and SubSearchData turns that
                ' into its no-match text; every other code is reported as a read failure.
                If nErrNum = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "売上データ、得意先マスタの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            '検索結果バッファ初期化
            ReDim m_Result(dsUris.Tables(0).Rows.Count - 1)

            ' m_Result gets one entry per returned row, kept in the query's ORDER BY order.
            With dsUris.Tables(0)
                For i As Integer = 0 To .Rows.Count() - 1
                    Dim dr As DataRow = .Rows(i)

                    '検索結果を作業域へ格納
                    With Me.m_Result(i)
                        ' Each string column is cast and trimmed, apart from NYUKIN_GRP_KBN, which
                        ' is copied as is. A DBNull in any column makes the cast throw, and the
                        ' Catch reports it.
                        .Initialize()
                        .SEQSK_CD = CType(dr.Item("SEQSK_CD"), String).Trim()
                        .SEQSK_NM1 = CType(dr.Item("TOKSK_NM1"), String).Trim()
                        .SEQSK_NM2 = CType(dr.Item("TOKSK_NM2"), String).Trim()
                        .SEQSK_RM = CType(dr.Item("TOKSK_RM"), String).Trim()
                        .SEIQ_SIM_YMD = CType(dr.Item("SEIQ_SIM_YMD"), String).Trim()
                        .SEIQ_KAKUTEI_YMD = CType(dr.Item("SEIQ_KAKUTEI_YMD"), String).Trim()
                        .KAKUTEI_TIME = CType(dr.Item("KAKUTEI_TIME"), String).Trim()
                        .SIME_GO_HENKO_FL = CType(dr.Item("SIME_GO_HENKO_FL"), Integer)
                        .NYUKIN_GRP_KBN = CType(dr.Item("NYUKIN_GRP_KBN"), String)
                        .CNTER = CType(dr.Item("CNTER"), Integer)

                    End With
                Next
            End With


            nRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Try
                ' The DataSet is disposed on every path; the values already copied into m_Result
                ' do not depend on it.
                If dsUris IsNot Nothing Then
                    dsUris.Dispose()
                    dsUris = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' 検索SQL作成
    ''' </summary>
    ''' <param name="PI_SqlFromMst">得意先マスタ部のSQL文</param>
    ''' <param name="PO_Sql">SQL文</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByVal PI_SqlFromMst As String _
                                 , ByRef PO_Sql As String _
                                 , ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255
        Dim strSql As New System.Text.StringBuilder

        Try
            ' Outputs are reset first, so a failure returns an empty SQL string together with the
            ' exception text.
            PO_Sql = ""
            PO_ErrMsg = ""


            ''''------------------------------------------------------------
            '''' 検索SQL文章作成
            ''''  得意先マスタ：請求先単位
            ''''------------------------------------------------------------
            strSql.Length = 0
            ' Each key from the Z1 subquery is joined back to M32_TOKSK on company and on SEQSK_CD
            ' equal to TOKSK_CD, so the names, dates, flags and CNTER come from the destination's
            ' own row.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" Z1.SEQSK_CD, ")
            strSql.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, M32.TOKSK_RM, ")
            strSql.AppendLine(" M32.SEIQ_SIM_YMD, ")
            strSql.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
            strSql.AppendLine(" M32.KAKUTEI_TIME, ")

            strSql.AppendLine(" M32.SIME_GO_HENKO_FL, ")
            strSql.AppendLine(" M32.NYUKIN_GRP_KBN, ")
            strSql.AppendLine(" M32.CNTER ")

            strSql.AppendLine("FROM ")
            strSql.AppendLine(" (")
            strSql.AppendLine(PI_SqlFromMst)
            strSql.AppendLine(" ) AS Z1 ")
            strSql.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            strSql.AppendLine("  (Z1.KAISYA_CD = M32.KAISYA_CD AND ")
            strSql.AppendLine("   Z1.SEQSK_CD = M32.TOKSK_CD) ")

            ' Sorting by SEQSK_CD fixes the row order that m_Result and the grid share.
            strSql.AppendLine("ORDER BY ")
            strSql.AppendLine(" Z1.SEQSK_CD ")

            PO_Sql = strSql.ToString
            nRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' 検索SQL作成 得意先マスタ部
    ''' </summary>
    ''' <param name="PO_Sql">SQL文</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead_from_Mst(ByRef PO_Sql As String _
                                 , ByRef PO_ErrMsg As String) As Integer


        Dim nRtn As Integer = -255
        Dim strSql As New System.Text.StringBuilder

        Try
            PO_Sql = ""
            PO_ErrMsg = ""


            ''''------------------------------------------------------------
            '''' 検索SQL文章作成
            ''''  得意先マスタ部　請求先のみを取得 
            ''''------------------------------------------------------------

            strSql.Length = 0
            ' Every condition below is appended with a trailing AND, and the fixed KAISYA_CD
            ' clause at the end closes the chain. A new optional filter needs the same trailing
            ' AND and must go before that clause.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" M32.KAISYA_CD, M32.SEQSK_CD ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" M32_TOKSK AS M32 ")
            strSql.AppendLine("WHERE ")
            ' Only rows whose SEQSK_CD equals their own TOKSK_CD qualify, so each billing
            ' destination appears once.
            strSql.AppendLine(" M32.SEQSK_CD = M32.TOKSK_CD AND ")
            strSql.AppendLine(" M32.SIYO_KBN <> " & CStr(0) & " AND ")
            strSql.AppendLine(" M32.GENKAKE_FL IN (" & CStr(1) & ", " & CStr(3) & ") AND ")
            ' CStr writes m_nSimeType as its number, so only destinations of the chosen closing
            ' type are returned.
            strSql.AppendLine(" M32.SIME_TYPE = " & CStr(m_nSimeType) & " AND ")

            '締日または中間決算日・本決算日が一致する請求先
            If m_nSimeType = FKDef.genmSimeType.Syu Then
                strSql.AppendLine(" (")
                ' For weekly closing, SIME_YMD1 is matched against a code chosen from the entered
                ' date's weekday: Monday gives 91 and so on up to Saturday 96, while the Else
                ' branch covers Sunday with 97.
                Select Case txtSimeYmd.Value.Value.DayOfWeek
                    Case DayOfWeek.Monday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("91") & ")")
                    Case DayOfWeek.Tuesday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("92") & ")")
                    Case DayOfWeek.Wednesday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("93") & ")")
                    Case DayOfWeek.Thursday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("94") & ")")
                    Case DayOfWeek.Friday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("95") & ")")
                    Case DayOfWeek.Saturday
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("96") & ")")
                    Case Else
                        strSql.AppendLine("(M32.SIME_YMD1 = " & ("97") & ")")
                End Select

                ' Either closing type also accepts a match on CHUKET_MD or HONKET_MD against
                ' characters 4 to 7 of the Com06_DDto99 string of the entered date, all inside one
                ' parenthesised OR group.
                strSql.AppendLine(" OR (M32.CHUKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
                strSql.AppendLine(" OR (M32.HONKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
                strSql.AppendLine(") AND ")
            Else
                strSql.AppendLine(" (")
                ' For monthly closing, characters 6 and 7 of that string go through CInt, so a day
                ' part of "05" is compared as 5 against SIME_YMD1, SIME_YMD2 and SIME_YMD3.
                strSql.AppendLine("(M32.SIME_YMD1 = " & CStr(CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2))) & ") OR ")
                strSql.AppendLine("(M32.SIME_YMD2 = " & CStr(CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2))) & ") OR ")
                strSql.AppendLine("(M32.SIME_YMD3 = " & CStr(CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2))) & ")")

                strSql.AppendLine(" OR (M32.CHUKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
                strSql.AppendLine(" OR (M32.HONKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
                strSql.AppendLine(") AND ")

            End If
            If Trim(txtSeqskCd_Fr.Text) <> "" Then
                ' Each text filter is added only when its box is not blank, and its text goes
                ' through Com06_ForSql before it is quoted.
                strSql.AppendLine(" M32.TOKSK_CD >= '" & Com06_ForSql(txtSeqskCd_Fr.Text, False) & "' AND ")
            End If
            If Trim(txtSeqskCd_To.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_CD <= '" & Com06_ForSql(txtSeqskCd_To.Text, False) & "' AND ")
            End If
            If Trim(txtTokskBnr.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_BNR_CD1 = '" & Com06_ForSql(txtTokskBnr.Text, False) & "' AND ")
            End If
            If Trim(CType(cboJigyou.SelectedItem.Tag, String)) <> "" Then
                ' The office filter uses the selected entry's trimmed Tag; a blank Tag means that
                ' no office filter is added.
                strSql.AppendLine(" M32.JIGYOU_CD = '" & Trim(CType(cboJigyou.SelectedItem.Tag, String)) & "' AND ")
            End If
            If Trim(txtTanCd.Text) <> "" Then
                strSql.AppendLine(" M32.EIG_TNT_CD = '" & Com06_ForSql(txtTanCd.Text, False) & "' AND ")
            End If

            ' The payment-group filter compares the visible item text, not a Tag.
            If Trim(cboNyukinGrpKbn.SelectedItem.Text) <> "" Then
                strSql.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Com06_ForSql(cboNyukinGrpKbn.SelectedItem.Text.Trim(), False) & "' AND ")
            End If

            If Trim(txtTokskKbn1.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_KBN1 = '" & Com06_ForSql(txtTokskKbn1.Text, False) & "' AND ")
            End If
            If Trim(txtTokskKbn2.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_KBN2 = '" & Com06_ForSql(txtTokskKbn2.Text, False) & "' AND ")
            End If
            If Trim(txtTokskKbn3.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_KBN3 = '" & Com06_ForSql(txtTokskKbn3.Text, False) & "' AND ")
            End If
            If Trim(txtTokskKbn4.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_KBN4 = '" & Com06_ForSql(txtTokskKbn4.Text, False) & "' AND ")
            End If
            If Trim(txtTokskKbn5.Text) <> "" Then
                strSql.AppendLine(" M32.TOKSK_KBN5 = '" & Com06_ForSql(txtTokskKbn5.Text, False) & "' AND ")
            End If
            '請求締年月以降かつ
            strSql.AppendLine(" M32.SEIQ_SIM_YMD >= '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ")
            '請求確定日が締年月より過去
            strSql.AppendLine(" M32.SEIQ_KAKUTEI_YMD < '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ")

            ' With the two date clauses above, a destination is listed when its last closing date
            ' is at or after the entered date but its confirmation date is still before it. Once
            ' Update_M32_TOKSK stores the entered date as SEIQ_KAKUTEI_YMD, the same search no
            ' longer returns that destination.
            strSql.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")

            PO_Sql = strSql.ToString
            nRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' Spreadにデータ表示(shtMainシート)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks>
    ''' 予めデータをm_Resultに格納しておくこと
    ''' </remarks>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' m_Result must already hold a successful ReadData result; RowCount comes from its
            ' length, and row i receives m_Result(i).
            spd1_Main.RowCount = m_Result.Length

            For i As Integer = 0 To m_Result.Length - 1

                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SEQSK_CD), m_Result(i).SEQSK_CD, False)             '請求先コード
                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SEQSK_NM1), m_Result(i).SEQSK_NM1, False)             '請求名１
                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SEQSK_NM2), m_Result(i).SEQSK_NM2, False)             '請求名２
                ' Both date columns pass the stored string through Com06_99toDD and Com06_DayFmt
                ' for display, while m_Result keeps the raw strings used in comparisons.
                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SEIQ_SIM_YMD), _
                                            Com06_DayFmt(Com06_99toDD(m_Result(i).SEIQ_SIM_YMD)), False)                  '最終請求締日
                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SEIQ_KAKUTEI_YMD), _
                                            Com06_DayFmt(Com06_99toDD(m_Result(i).SEIQ_KAKUTEI_YMD)), False)              '最終請求確定日
                ' Rows whose last closing date differs from the entered date turn orange-red.
                ' Because the query keeps only dates at or after the entered one, a red row has
                ' already been closed through a later date.
                If Com06_DDto99(txtSimeYmd.Text) <> Com06_DDto99(m_Result(i).SEIQ_SIM_YMD) Then
                    spd1_Main.Rows(i).ForeColor = Color.OrangeRed
                Else
                    spd1_Main.Rows(i).ForeColor = Color.Black
                End If
                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.KAKUTEI_TIME), m_Result(i).KAKUTEI_TIME, False)         '確定時刻

                ' Only the value 1 shows "あり" and every other value shows "なし", whereas
                ' Lock_M32_TOKSK treats any value above 0 as a change.
                If m_Result(i).SIME_GO_HENKO_FL = 1 Then
                    SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SIME_GO_HENKO_FL), "あり", False)     '締切後の変更
                Else
                    SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.SIME_GO_HENKO_FL), "なし", False)     '締切後の変更
                End If

                SpdComm.SetCellValue_String(spd1_Main, i, CInt(colIdx.NYUKIN_GRP_KBN), m_Result(i).NYUKIN_GRP_KBN, False)     '入金ｸﾞﾙｰﾌﾟ

            Next i

            nRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' 検索結果全て選択/選択解除
    ''' </summary>
    ''' <param name="PI_Select">True:全て選択、False:全て選択解除</param>
    ''' <remarks></remarks>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim strErrMsg As String = ""

        Try
            With spd1_Main
                If PI_Select = True Then
                    '全て選択
                    '一度クリアしてから全体を選択
                    .Models.Selection.ClearSelection()
                    ' Clearing first drops any ranges the user drew earlier. With no rows nothing
                    ' is added, so an empty grid ends with no selection.
                    If .RowCount > 0 Then
                        ' A single range from cell (0,0) covering RowCount rows and ColumnCount
                        ' columns selects the whole sheet.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    '全て選択解除
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' 締切処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubSimeSyori()

        Dim strErrMsg As String = ""
        Dim nRetC As Integer
        Dim strNenGetsuhi As String
        Dim bTran As Boolean = False
        Dim uc As Control = Nothing
        Dim frm As FRM_COM09_001 = Nothing

        Try

            ' The progress form is built before the form is disabled, and Finally closes it on
            ' every path.
            frm = New FRM_COM09_001(Me, True, New String() {C_GAMEN_NAME})
            Me.Enabled = False

            '選択されている請求先一覧を作成
            m_SelLst.Clear()
            ' Selected rows are mapped back to m_Result by row index. This holds only while spread
            ' row i is m_Result(i), as SpdDataSetting writes it and the ORDER BY in MakeSqlRead
            ' fixes it. Each selection range adds its rows, and a row covered by two ranges is
            ' added only once.
            Dim rngs() As FarPoint.Win.Spread.Model.CellRange = spd1_Main.GetSelections
            Dim lstSelRows As New List(Of Integer)
            For Each rng As FarPoint.Win.Spread.Model.CellRange In rngs
                For nRow As Integer = rng.Row To rng.Row + rng.RowCount - 1
                    If Not lstSelRows.Contains(nRow) Then
                        lstSelRows.Add(nRow)
                        m_SelLst.Add(m_Result(nRow))
                    End If
                Next nRow
            Next rng

            '選択されている請求先がない場合はエラー
            If m_SelLst.Count < 1 Then
                strErrMsg = "選択されていません。"
                Exit Try
            End If

            '入力値チェック
            For i As Integer = 0 To m_SelLst.Count - 1
                '最終締切後に入力変更している請求先がないか確認
                If m_SelLst(i).SIME_GO_HENKO_FL = 1 Then
                    ' This pre-check uses the flag as it was fetched by the search. It stops the
                    ' whole run before any lock is taken if even one selected destination has the
                    ' value 1.
                    strErrMsg = "最終締切後に伝票更新している請求先があります" & vbCrLf & _
                                "「締切後の変更」が「あり」となっている請求先の請求締切処理を再度行ってから確定処理をしてください" & vbCrLf & vbCrLf
                    Exit Try
                End If
            Next i

            ' Only the first selected code and the count are logged, not the whole list.
            FK01.FK01_WriteOpeLog("実行", _
                                  "確定請求締切日: " & _
                                  txtSimeYmd.Text & ", " & _
                                  "１行目の請求先コード: " & _
                                  m_SelLst(0).SEQSK_CD & ", " & _
                                  "指定請求先件数: " & CStr(m_SelLst.Count))

            '最終請求確定日時（現在の年月日時分秒）を取得
            strNenGetsuhi = gcnnMain.GetSvrTime(False)
            ' The server time is read once before the loop, so every destination confirmed in this
            ' run gets the same KAKUTEI_TIME and MNT_YMD.
            If gcnnMain.BeginTrans <> 0 Then
                strErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From here until Commit, bTran tells Finally to roll back, so any Exit Try or
            ' exception undoes all updates made so far.
            bTran = True
            frm.ShowProgress(0, 0, m_SelLst.Count)

            For li_Cnt As Integer = 0 To m_SelLst.Count - 1

                ' The lock call re-reads the flag inside the open transaction; 100 means the
                ' destination's slips changed after the search.
                nRetC = Lock_M32_TOKSK(m_SelLst(li_Cnt).SEQSK_CD, True, strErrMsg)

                'ロック＆最終請求締後変更チェックの結果、スキップ対象だった場合の処理
                If nRetC = 100 Then
                    ' A skipped destination is named by its short name, and the loop moves on.
                    ' strErrMsg is cleared so the skip does not count as a failure at the end.
                    strErrMsg = strErrMsg & vbCrLf & m_SelLst(li_Cnt).SEQSK_RM & "の確定処理をスキップします"
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK)
                    strErrMsg = ""
                ElseIf nRetC <> 0 Then
                    ' Any other lock result ends the run, and Finally rolls back every destination
                    ' already updated.
                    Exit Try
                Else
                    nRetC = Update_M32_TOKSK(m_SelLst(li_Cnt).SEQSK_CD, Trim(txtSimeYmd.Text), strNenGetsuhi, strErrMsg)
                    If nRetC <> 0 Then
                        Exit Try
                    End If
                End If

                ' The progress count includes skipped destinations.
                frm.ShowProgress(0, li_Cnt + 1, m_SelLst.Count)

                ' DoEvents lets the progress form handle a cancel click. Cancel is checked after
                ' each destination and rolls back the whole run, not just the remaining
                ' destinations.
                Application.DoEvents()
                If frm.CancelClicked Then
                    strErrMsg = "処理を中止しました。" & vbCrLf & "（すべての更新を取り消しました。）"
                    Exit Try
                End If

            Next

            ' bTran turns False right after Commit, so Finally does not roll back a committed
            ' transaction.
            gcnnMain.Commit()
            bTran = False
            '初期画面に移行
            SubChangeMode(MyMode.Joken)
            ' After success the screen returns to Joken and focus goes to txtSimeYmd; the results
            ' are not searched again.
            uc = txtSimeYmd

        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If bTran = True Then
                ' Reached after any failure, exception or cancel that left the transaction open.
                gcnnMain.RollBack()
                bTran = False
            End If

            Try
                If frm IsNot Nothing Then
                    frm.Close()
                    frm = Nothing
                End If
            Catch ex2 As Exception
            End Try

            Me.Enabled = True

            Try
                ' A Panel or GroupBox target instead gives focus to its first tab stop. Errors
                ' while moving focus are swallowed so the message below still shows.
                If uc IsNot Nothing AndAlso uc.Enabled Then
                    Select Case True
                        Case TypeOf uc Is Panel, TypeOf uc Is GroupBox
                            Me.SelectNextControl(uc, True, True, True, True)
                            Me.ActiveControl.Focus()
                        Case Else
                            uc.Focus()
                    End Select
                Else
                    'フォーカスを検索条件入力項目一番上に移動
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                uc = Nothing
            Catch ex3 As Exception
            End Try

            ' Pre-check, lock, update and cancel messages all reach the user here, after the
            ' rollback and after the form is enabled again.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 現在のデータをロックにより固定し他ユーザーの変更を防ぐ
    ''' </summary>
    ''' <param name="PI_SeqskCd">ロック対象データの請求先コード</param>
    ''' <param name="PI_SimegoHenkoCheck">締め後変更チェックを行う場合True、行わない場合False</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <remarks></remarks>
    Public Function Lock_M32_TOKSK(ByVal PI_SeqskCd As String, ByVal PI_SimegoHenkoCheck As Boolean, _
                          ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the row is locked and unchanged, 100 when the requested flag check finds
        ' a value above 0, and -255 on a lock error, a read failure or an exception, each with
        ' PO_ErrMsg set.
        Dim nRet As Integer = -255

        Try

            PO_ErrMsg = ""


            Dim sql As String = ""
            Dim nErrNum As Com01Def.Com01Err

            'Select条件
            sql += "SELECT SIME_GO_HENKO_FL FROM M32_TOKSK WITH (UPDLOCK) "

            'Where条件
            sql += "WHERE "
            ' The SELECT carries UPDLOCK, which in SQL Server holds an update lock on the row
            ' until the transaction begun in SubSimeSyori ends, so the flag cannot change between
            ' this check and Update_M32_TOKSK. The row is picked by code, OYA_FL 1 and company.
            sql += " SEQSK_CD = '" + Com06_ForSql(PI_SeqskCd, False) + "' AND "
            sql += " OYA_FL = " & CStr(1) & " AND "
            sql += " KAISYA_CD = '" + gstrKaiCd + "' "


            'データアダプター
            Dim ds As New DataSet
            nErrNum = gcnnMain.ExecuteAdapter(sql, ds, "")
            ' A lock conflict gets its own message telling the user that another session, or this
            ' one, is processing the destination.
            If nErrNum = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、ロック処理ができませんでした。" + vbCrLf + _
                            "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Try
            ElseIf nErrNum <> 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。" + vbCrLf + _
                            "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Try
            End If
            ' The flag of the first returned row is tested only when PI_SimegoHenkoCheck is True,
            ' and SubSimeSyori always passes True.
            With ds.Tables(0)
                '検索後に伝票更新された請求先はスキップする
                If PI_SimegoHenkoCheck AndAlso CType(.Rows(0).Item("SIME_GO_HENKO_FL"), Integer) > 0 Then
                    PO_ErrMsg = "請求先コード[" & PI_SeqskCd & "] は検索後に売上伝票または入金伝票が更新されています"
                    nRet = 100
                    Exit Try
                End If
            End With

            nRet = 0
        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' データ更新
    ''' </summary>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_KakuteiYmd">確定請求締切日</param>
    ''' <param name="PI_MntYmd">メンテナンス日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function Update_M32_TOKSK(ByVal PI_SeqskCd As String, ByVal PI_KakuteiYmd As String, ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim nRet As Integer = -255

        Dim nRows As Integer

        Try

            PO_ErrMsg = ""

            Dim sql As String = ""
            Dim nErrNum As Com01Def.Com01Err

            'update条件
            sql += "UPDATE M32_TOKSK "
            sql += "SET "
            ' The entered date is stored through Com06_DDto99, the same conversion the search
            ' compares against, and KAKUTEI_TIME and MNT_YMD both take the server time passed in.
            sql += " SEIQ_KAKUTEI_YMD = '" + Com06_DDto99(PI_KakuteiYmd) + "', "
            sql += " KAKUTEI_TIME = '" + PI_MntYmd + "', "
            sql += " MNT_YMD = '" + PI_MntYmd + "', "
            ' CNTER goes up by one on each confirmation.
            sql += " CNTER = CNTER + 1 "
            'Where条件
            sql += "WHERE "
            ' The WHERE matches every row of the company with this SEQSK_CD, not only the row
            ' whose TOKSK_CD equals it.
            sql += " SEQSK_CD = '" + Com06_ForSql(PI_SeqskCd, False) + "' AND "
            sql += " KAISYA_CD = '" + gstrKaiCd + "' "

            nErrNum = gcnnMain.RunSql(sql, nRows)

            If nErrNum = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + _
                            "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Try
            ElseIf nErrNum <> 0 Then
                PO_ErrMsg = "得意先マスタの更新に失敗しました。" + vbCrLf + _
                            "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Try
            End If
            ' Zero affected rows counts as failure, which makes SubSimeSyori roll back the whole
            ' run.
            If nRows = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" + vbCrLf + _
                                "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                Exit Try
            End If


            nRet = 0
        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' 請求確定済みデータの検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKakutei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKakutei.Click
        Dim strErrMsg As String = ""
        Dim frm As FRM_LU13_002 = Nothing

        Try
            ' FRM_LU13_002 is shown modally and disposed here when it returns normally. Finally
            ' disposes it only when an exception skipped that step, since frm is then still set.
            frm = New FRM_LU13_002
            frm.ShowDialog(Me)
            frm.Dispose()
            frm = Nothing

        Catch ueEx As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ueEx.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            If frm IsNot Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
