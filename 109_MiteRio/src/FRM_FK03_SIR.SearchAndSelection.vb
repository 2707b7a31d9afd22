' Runs the search screen's query and hands its rows back to the calling screen. ErrCheck_Joken
' validates and trims the entry fields and fills m_JokenFk03Sir, then SearchData builds m_sSql and
' starts bgwKnsk, which fills m_ds off the UI thread; bgwKnsk_RunWorkerCompleted copies m_ds into
' spd1_Main. SelectData copies the chosen rows into FK03Sir.m_SansyoInfo.SelLst and closes the
' form. DenpyoHyouji starts the C_SIRDSP_EXENAME program as a separate process after a display
' check and a PGID exclusive entry, then bgwKick polls until that program reports ready. The form
' stays disabled from each start until the matching completion handler, or the starter's Finally,
' enables it again.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

Imports Com
Imports Com01Def
Imports Com06Grid


Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

#Region " 検索結果一覧（バックグラウンド処理） "
    '----------------------------------------------------------------------
    '   検索結果一覧（バックグラウンド処理）
    '----------------------------------------------------------------------

    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255, so any early Exit Function or exception reports failure. Only
        ' reaching the end sets 0, and SearchData only tests for a nonzero result.
        ErrCheck_Joken = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '-- トリム
            txtSirskCd.Text = txtSirskCd.Text.Trim
            txtSirskNm_Like.Text = txtSirskNm_Like.Text.Trim
            txtHtuNo_Fr.Text = txtHtuNo_Fr.Text.Trim
            txtHtuNo_To.Text = txtHtuNo_To.Text.Trim
            txtChokusoCd.Text = txtChokusoCd.Text.Trim
            txtBukaCd.Text = txtBukaCd.Text.Trim
            txtTanCd.Text = txtTanCd.Text.Trim
            txtTekiNm_Like.Text = txtTekiNm_Like.Text.Trim
            txtBikou_Like.Text = txtBikou_Like.Text.Trim
            txtHinCd.Text = txtHinCd.Text.Trim
            txtKenmei_Like.Text = txtKenmei_Like.Text.Trim
            txtHinNm_Like.Text = txtHinNm_Like.Text.Trim
            txtInpmanCd.Text = txtInpmanCd.Text.Trim


            '*********************************
            '***** ここからエラーチェック開始 *****
            '*********************************

            '伝票Noの範囲からF→T逆転
            If txtDenNo_Fr.Text <> "" AndAlso txtDenNo_To.Text <> "" Then
                ' CInt compares the two numbers as numbers, so "9" to "10" is accepted. The check
                ' runs only when both ends are filled in, and focus goes to the To box.
                If CInt(txtDenNo_Fr.Text) > CInt(txtDenNo_To.Text) Then
                    PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenNo_To
                    Exit Function
                End If
            End If

            '伝票タイプ = 該当なし
            If chkSirDenType_Normal.Checked = False AndAlso chkSirDenType_ImportCost.Checked = False AndAlso chkSirDenType_ExportCost.Checked = False Then
                ' With all three type boxes off, no row could match, so the search is refused
                ' before any SQL is built.
                PO_ErrMsg = "伝票タイプが全てOFFだと該当するデータはありません。"
                PO_FocusCtl = Me.chkSirDenType_Normal
                Exit Function
            End If

            '仕入日の範囲指定が逆転
            If Trim(txtDenYmd_Fr.Text) <> "" AndAlso Trim(txtDenYmd_To.Text) <> "" Then
                ' The two entries are compared as strings, not parsed dates. With text of equal
                ' width written year first, string order matches date order.
                If txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                    PO_ErrMsg = "仕入日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenYmd_To
                    Exit Function
                End If
            End If

            '明細発注Noの範囲からF→T逆転
            If txtHtuNo_Fr.Text <> "" AndAlso txtHtuNo_To.Text <> "" Then
                ' PadLeft(9) right-aligns both values so that the string comparison orders them
                ' like numbers. For example, "95" against "120" becomes "       95" against "
                ' 120"; a space sorts before "1", so 95 < 120 passes. Unpadded, "95" > "120" would
                ' wrongly fail.
                If txtHtuNo_Fr.Text.PadLeft(9) > txtHtuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "明細発注Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtHtuNo_To
                    Exit Function
                End If
            End If

            '伝票金額の範囲からF→T逆転
            If txtDenpyoKin_Fr.Text <> "" AndAlso txtDenpyoKin_To.Text <> "" Then
                ' CDec allows decimal amounts in the range check.
                If CDec(txtDenpyoKin_Fr.Text) > CDec(txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenpyoKin_To
                    Exit Function
                End If
            End If

            '-------------------------------------------------------------------------------
            '   検索条件の設定
            '-------------------------------------------------------------------------------
            '-- 検索条件構造体の初期化
            Call m_JokenFk03Sir.Initialize()

            '-- 検索条件構造体にセット
            With m_JokenFk03Sir
                ' The structure was reinitialized just above, so any field left unassigned here,
                ' such as JIGYOU_CD when no office is chosen, keeps its initial value rather than
                ' the previous search's value.
                .DEN_NO_from = txtDenNo_Fr.Text
                .DEN_NO_to = txtDenNo_To.Text
                .DEN_YMD_from = txtDenYmd_Fr.Text
                .DEN_YMD_to = txtDenYmd_To.Text
                .SIRSK_CD = Trim(txtSirskCd.Text)
                .SIRSK_NM_like = Trim(txtSirskNm_Like.Text)
                .KEIJO_on = radKeijoFl_Sumi.Checked
                .KEIJO_off = radKeijoFl_Mi.Checked
                .HTU_NO_from = txtHtuNo_Fr.Text
                .HTU_NO_to = txtHtuNo_To.Text
                .LastChgYmd_from = txtLastChgYmd_Fr.Text
                .SIR_DEN_TYPE_normal = chkSirDenType_Normal.Checked
                .SIR_DEN_TYPE_importCost = chkSirDenType_ImportCost.Checked
                .SIR_DEN_TYPE_exportCost = chkSirDenType_ExportCost.Checked
                .HAIFU_SAKI_DEN_NO = txtHaifuSakiDenNo.Text.Trim
                .HAIFU_SUMI_FL = chkHaifuZumiJogai.Checked
                .CHOKUSO_CD = Trim(txtChokusoCd.Text)
                '事業所の選択があれば条件に入れる
                If cboJigyou.SelectedIndex > 0 Then
                    ' Index 0 of cboJigyou is treated as no filter; any other item supplies its
                    ' Tag as the code.
                    .JIGYOU_CD = Trim(CStr(cboJigyou.SelectedItem.Tag))
                End If
                .BUKA_CD = Trim(txtBukaCd.Text)
                .TAN_CD = Trim(txtTanCd.Text)
                .TEKI_NM_like = Trim(txtTekiNm_Like.Text)
                .KENMEI_like = Trim(txtKenmei_Like.Text)
                .TOTAL_KIN_from = Trim(txtDenpyoKin_Fr.Text)
                .TOTAL_KIN_to = Trim(txtDenpyoKin_To.Text)
                .HIN_CD = Trim(txtHinCd.Text)
                .HIN_NM1_like = Trim(txtHinNm_Like.Text)
                .BIKOU_like = Trim(txtBikou_Like.Text)
                .MARK_on = chkMarkAri.Checked
                .MARK_off = chkMarkNasi.Checked
                .LOT_NO = txtLotNo.Text.Trim
                .LOT_RENBAN = txtLotRenban.Text.Trim
                .INPMAN = Trim(txtInpmanCd.Text)
                ' topN only mirrors whether gunyDEN_SEARCH_TOP is nonzero; zero means no top-N
                ' limit.
                If gunyDEN_SEARCH_TOP = 0 Then
                    .topN = False
                Else
                    .topN = True
                End If
                .LogData_Include = Me.radLogData_Include.Checked
                '-- ソート
                If Me.radSortField_DenYmd.Checked = True Then
                    .SortField = genmFK03SirSort.DEN_YMD
                ElseIf Me.radSortField_ChgYmd.Checked = True Then
                    .SortField = genmFK03SirSort.CHG_YMD
                Else
                    .SortField = genmFK03SirSort.DEN_NO
                End If
                If Me.radSortOrder_Desc.Checked = True Then
                    .SortAsc = False
                Else
                    .SortAsc = True
                End If
            End With

            ErrCheck_Joken = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message carries this class and
            ' method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '--------------------------------------------------------------------------------
    '   機能      : 検索ボタンクリック処理
    '   説明      : 条件指定をもとにデータを読込んでスプレッドに表示する
    '-------------------------------------------------------------------------------
    Private Sub SearchData(Optional PI_RefreshOnly As Boolean = False)
        Dim sErrMsg As String = ""
        Dim oFocusCtl As Control = Nothing
        Dim BgWorkStart As Boolean = False
        Try
            ' Disabling the whole form blocks a second search while the worker runs. It is enabled
            ' again either in the Finally below, when the worker never started, or in
            ' bgwKnsk_RunWorkerCompleted.
            Me.Enabled = False
            ' Kept in a field because the completion handler reads it to decide whether to keep
            ' the previously active row.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            '------  検索結果クリア  ------
            spd1_Main.RowCount = 0

            ' A refresh skips validation and SQL building and reruns the stored m_sSql, so it
            ' reloads the earlier conditions even if the screen fields have changed since.
            If Not m_RefreshOnly_On_Knsk Then
                '-- 検索条件のエラーチェック
                If ErrCheck_Joken(oFocusCtl, sErrMsg) <> 0 Then Exit Try

                '-- SELECT文の生成
                If MakeSqlRead_FK03Sir(m_sSql, sErrMsg) <> 0 Then Exit Try
            End If

            '「伝票一覧の最大表示件数」が0なら上位句は付加しない
            If gunyDEN_SEARCH_TOP = 0 Then
                Me.lblSrsrchTop.Text = ""
            Else
                ' For example, a limit of 1500 shows "上位1,500件まで表示".
                Me.lblSrsrchTop.Text = "上位" & gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If
            '----------------------------------------
            '  SELECT実行
            '----------------------------------------
            If m_ds IsNot Nothing Then
                ' The old DataSet is disposed and a new one is created before the worker starts,
                ' because bgwKnsk_DoWork fills m_ds in place.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()
            ' RunWorkerAsync raises InvalidOperationException if the worker is still busy; the
            ' disabled form keeps that from being triggered by the user.
            bgwKnsk.RunWorkerAsync()        'BG処理開始 ⇒ 処理は「bgwKnsk_DoWork」へ
            ' Set only after the worker has started; it tells Finally to leave the form disabled
            ' for the completion handler.
            BgWorkStart = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If BgWorkStart = False Then
                '   バックグラウンド処理を起動しない時
                '   （起動する時は、完了処理の方で再度フォームコントロールを操作可能とする）
                Try
                    ' On any failure before the worker starts, the grid, data, SQL and select
                    ' button are reset, so a stale result can't be selected.
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch
                End Try
                Me.Enabled = True

                Try
                    If oFocusCtl IsNot Nothing Then
                        ' If the control to focus sits in a panel whose name starts with pnlJoken2
                        ' and that panel is hidden, DispJoken2(True) shows it first so that Focus
                        ' can reach it.
                        If oFocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso m_IsDispJoken2 = False Then
                            DispJoken2(True)
                        End If
                        If oFocusCtl.Enabled Then oFocusCtl.Focus()
                    End If
                    oFocusCtl = Nothing
                Catch
                End Try

                ' The message is shown after focus has moved, so focus lands on the offending
                ' field when the box closes.
                If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    '   メインスプレッド行全選択/解除
    '----------------------------------------------------------------------
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim sErrMsg As String = ""
        Try
            With Me.spd1_Main
                If PI_Select = True Then
                    '   全て選択
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        ' One range covering every row and column; SelectData then walks this
                        ' single range from row 0 to RowCount-1. An empty sheet gets no range.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    '   全て解除
                    .Models.Selection.ClearSelection()
                End If
            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '   機能      : 選択ボタンクリック処理
    '   説明      : 連結画面へ返すために構造体に値をセットする処理
    '-------------------------------------------------------------------------------
    Private Sub SelectData()
        Dim sErrMsg As String = ""
        Dim SelData As gtypFK03Sir = Nothing
        Try
            '-- 既存選択データのクリア
            FK03Sir.m_SansyoInfo.SelLst.Clear()


            If m_InitialCond.CanMultiSelect Then
                '--------------------------------------------------------------------------------
                '   複数行選択モード
                '--------------------------------------------------------------------------------
                With spd1_Main
                    ' No data or no selected range means nothing is returned and the form stays
                    ' open.
                    If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse .SelectionCount = 0 Then
                        Exit Sub
                    End If

                    For Each rng As CellRange In .GetSelections()
                        ' Sheet row i is read as m_ds.Tables(0).Rows(i), relying on the completion
                        ' handler having filled the grid in data order. Rows are added range by
                        ' range, each from top to bottom.
                        For i As Integer = rng.Row To rng.Row + rng.RowCount - 1
                            Call FK03Sir.SetToStruct(m_ds.Tables(0).Rows(i), SelData)
                            FK03Sir.m_SansyoInfo.SelLst.Add(SelData)
                        Next
                    Next
                End With

            Else
                '--------------------------------------------------------------------------------
                '   単一行選択モード
                '--------------------------------------------------------------------------------
                With spd1_Main
                    If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse .ActiveRowIndex < 0 Then
                        Exit Sub
                    End If

                    ' In single-select mode only the active row is returned, whatever else is
                    ' highlighted.
                    Call FK03Sir.SetToStruct(m_ds.Tables(0).Rows(.ActiveRowIndex), SelData)
                    FK03Sir.m_SansyoInfo.SelLst.Add(SelData)
                End With
            End If


            If FK03Sir.m_SansyoInfo.SelLst.Count > 0 Then
                ' IsSelected is set before Close, so the caller sees it once the form has closed;
                ' with an empty list the form stays open.
                FK03Sir.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '   機能      : 伝票表示ボタンクリック処理
    '   返り値    : 
    '   機能説明  : 仕入参照画面を表示する
    '   備考      : 
    '-------------------------------------------------------------------------------
    Private Sub DenpyoHyouji()
        Dim sErrMsg As String = ""
        Dim nRet As Integer
        Dim SirDenNo As String = ""         '仕入伝票No
        Dim sExeName As String = ""         '起動するEXE名
        Dim sArg As String = ""             '起動時の引数
        Dim pnow As String = ""             'PGID
        Dim oname As String = ""            '排他中のPGネーム

        ' entry_Flg records that the exclusive entry is held, and bgwKickedFlg records that the
        ' process started. Finally releases the entry only when it is held and no process started.
        Dim bgwKickedFlg As Boolean = False          'BG処理の起動実行フラグ(キックPG起動済かどうかの判断で使用)
        Dim entry_Flg As Boolean = False             '排他エントリーフラグ(キックPG起動失敗時に排他クリア時の判断で使用)
        Dim WorkFlg As Boolean = False               '作業終了フラグ

        Dim nCaller As IntPtr                        'フォームオブジェクトのハンドル

        Try
            Me.Enabled = False

            ' Without data or an active row there is nothing to show, and Finally simply enables
            ' the form again.
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then
                Exit Try
            End If

            '-- 選択行の仕入伝票Noを取得
            SirDenNo = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex).Item("DATA_NO"))

            '-- 仕入参照のパスを取得
            Com05_PathBuild(gstrExeDirNm, C_SIRDSP_EXENAME, sExeName)
            '-- 仕入参照へ渡す諸元作成（スペース区切りで各項目を記述）
            '-- 会社コード INP マン 端末 端末名 参照(0) 仕入伝票No
            sArg = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & 0 & " " & SirDenNo

            '-- 起動前チェック（二重起動防止 及び 他が起動時に自分も居る場合は後出し）
            If CheckHyojiPG(C_SIRDSP_PGID, "仕入参照", "詳細表示", sErrMsg) <> 0 Then Exit Try

            '-- 自身の再度表示が発生しているかもしれないので最前面に移動
            nCaller = Me.Handle
            ' A negative result aborts the launch before the exclusive entry is taken.
            If FK01_FncToTopGamen(nCaller, sErrMsg) < 0 Then Exit Try

            '-- 起動前に排他を掛ける
            nRet = FK01_FncEntry_PGID(C_SIRDSP_PGID, pnow, oname, sErrMsg, False)
            ' A positive result means another terminal holds the entry, and the message is built
            ' here from oname. A negative result means the function has already set sErrMsg.
            ' Either way no entry was taken, so nothing needs clearing.
            If nRet <> 0 Then
                '-- 排他エラー処理
                If nRet > 0 Then
                    sErrMsg = "他の端末で 『" & oname & "』 が起動されているため、" & vbCrLf & _
                                  "この端末で 『仕入参照』 を起動することはできません。"
                End If
                'sErrMsgには関数の中でセット済み    
                '起動もしていないのでFK01_FncClear_PGID()のコールは無し
                Exit Try
            End If
            '-- 排他を掛けたのでフラグON
            entry_Flg = True

            '-- 仕入参照の起動  別プロセスとして起動し処理はバックグラウンドで行わせる.
            If System.Diagnostics.Process.Start(sExeName, sArg) Is Nothing Then        '起動失敗時Nothing
                sErrMsg = "『" & "仕入参照" & "』の起動に失敗しました。"
                Exit Try
            End If
            bgwKickedFlg = True

            ' The form stays disabled; bgwKick_RunWorkerCompleted enables it once polling ends.
            bgwKick.RunWorkerAsync()        'BG処理開始 ⇒ 処理は「bgwKick_DoWork」へ
            WorkFlg = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' WorkFlg stays False on every path that fails before polling begins. The form is
            ' brought forward and enabled here, and the error is shown before the entry is
            ' released.
            If WorkFlg = False Then
                '起動したキックPGが起動時にすぐ終了する場合があるが、画面側が追い付かない場合の処置なので問題なし。
                nCaller = Me.Handle
                FK01_FncToTopGamen(nCaller, "")
                Me.Enabled = True
                If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'キックPG起動失敗時排他クリア
                If entry_Flg Then
                    If bgwKickedFlg = False Then
                        ' sErrMsg is reused, so a failed release shows its own message after the
                        ' launch error.
                        nRet = FK01_FncClear_PGID(C_SIRDSP_PGID, sErrMsg)
                        If nRet <> 0 Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub

    '===================================================
    '   機能      : バックグラウンド処理（検索処理）
    '   返り値    : なし
    '   機能説明  : データセットに検索結果を取得する
    '   備考      : 検索条件のエラーチェックは済んでいる
    '===================================================
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            ' The completion handler treats -255 as failure, so this default stands unless the
            ' SELECT returns Ok or Inv. Inv is passed on as a non-failure and reaches the grid
            ' fill.
            e.Result = Com01Err.Err
            ' m_sBgErrMsg is shared by both workers. It is written on the worker thread and read
            ' by the UI thread only after completion.
            m_sBgErrMsg = ""

            'SELECT実行
            Select Case gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Err.Ok
                    e.Result = Com01Err.Ok
                Case Com01Err.Inv
                    e.Result = Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Sub

    ''' <summary>
    ''' No progress is reported, so this handler does nothing.
    ''' </summary>
    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    'データ検索終了後処理
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Dim WorkFlg As Boolean = False               '作業終了フラグ
        Try
            'BG処理が失敗（例外発生等）の場合
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try            '不具合対応（Q114）
            End If

            '--------  明細部の検索結果を表示  --------
            spd1_Main.RowCount = 0
            ' Resetting to 0 first drops old cell values before the new row count is applied.
            spd1_Main.RowCount = m_ds.Tables(0).Rows.Count

            For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                With Me.spd1_Main
                    Dim oDr As DataRow = m_ds.Tables(0).Rows(i)

                    ' Any nonzero LOG_FL shows the mark, while KEIJO_FL shows it only when exactly
                    ' 1.
                    If CInt(oDr.Item("LOG_FL")) = 0 Then
                        .Cells(i, 0).Value = ""
                    Else
                        .Cells(i, 0).Value = "■"
                    End If
                    .Cells(i, 1).Value = CStr(oDr.Item("DEN_NO"))
                    .Cells(i, 2).Value = Com06_DayFmt(CStr(oDr.Item("DEN_YMD")))
                    .Cells(i, 3).Value = CStr(oDr.Item("SIR_DEN_TYPE_NM"))
                    If CInt(oDr.Item("KEIJO_FL")) = 1 Then
                        .Cells(i, 4).Value = "■"
                    Else
                        .Cells(i, 4).Value = ""
                    End If
                    .Cells(i, 5).Value = CStr(oDr.Item("SIRSK_CD"))
                    .Cells(i, 6).Value = CStr(oDr.Item("SIRSK_NM1"))
                    .Cells(i, 7).Value = CStr(oDr.Item("KENMEI"))
                    .Cells(i, 8).Value = CStr(oDr.Item("CHOKUSO_NM1"))
                    .Cells(i, 9).Value = CStr(oDr.Item("TAN_RM"))
                    .Cells(i, 10).Value = CStr(oDr.Item("HAIFU_SAKI_DEN_NO"))
                    .Cells(i, 11).Value = CStr(oDr.Item("TEKI_NM1"))
                    .Cells(i, 12).Value = Com06_DayFmt(Com06_99toDD(CStr(oDr.Item("SIME_YMD"))))
                    ' LINE_CNT and TOTAL_KIN are stored as numbers rather than text, unlike the
                    ' other columns.
                    .Cells(i, 13).Value = CInt(oDr.Item("LINE_CNT"))
                    .Cells(i, 14).Value = CDec(oDr.Item("TOTAL_KIN"))
                    .Cells(i, 15).Value = CStr(oDr.Item("INPMAN_RM"))
                    ' CHG_YMD is shown as stored, without Com06_DayFmt.
                    .Cells(i, 16).Value = CStr(oDr.Item("CHG_YMD"))
                End With
            Next

            '-- 単一行選択モードであれば１行目フォーカス
            With Me.spd1_Main
                If .RowCount > 0 Then
                    ' In multi-select mode every row is preselected, so the select button returns
                    ' all results unless the user narrows the selection.
                    If m_InitialCond.CanMultiSelect Then
                        Call SelectRowsAllOrNone(True)
                    Else
                        ' A refresh keeps the previous active row index when one was recorded; a
                        ' new search, or no recorded row, starts at row 0.
                        If Not m_RefreshOnly_On_Knsk OrElse m_nSelectRowIdx < 0 Then
                            m_nSelectRowIdx = 0
                        End If
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' The select button is usable only when rows exist; the failure path below also
            ' disables it.
            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            '-------------------------------------------------------------------------------
            '   ここまでにエラーが無ければ次の処理へ
            '-------------------------------------------------------------------------------
            WorkFlg = True          'バックグラウンド処理実行までは行けた
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                'エラー時のクリア処理
                If WorkFlg = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch
            End Try
            ' Ends the disabling that SearchData began before starting the worker.
            Me.Enabled = True
            Me.Show()

            Try
                '   閉じるボタンにフォーカスが残ってしまう件への暫定対応
                '   -----------------------
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    '   ボタンにフォーカスが残らない様に、
                    '   最後に検索条件１にフォーカスを持たせておく
                    '   -----------------------
                    Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch
            End Try

            ' The error is shown last, after the form is enabled and focus has been placed.
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '===================================================
    '   機能      : 仕入参照の起動後の待機処理（キック後処理）
    '   返り値    : なし
    '   機能説明  : 起動したPGが待機状態に入るまでポーリングする
    '   備考      : 
    '===================================================
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            ' -255 stands unless the loop ends normally. An unexpected ReadPgHandle code leaves
            ' through Exit Sub with -255 and whatever message that function left in m_sBgErrMsg.
            e.Result = -255
            m_sBgErrMsg = ""
            Dim nCntr As Integer = 0            'ポーリングの回数
            Do
                ' Polls every 100 ms: 0 means ready, and 15 means the launched program is still
                ' busy.
                Sleep(100)

                Select Case ReadPgHandle(C_SIRDSP_PGID, m_sBgErrMsg)
                    Case 0          '正常に待機状態に入った
                        Exit Do
                    Case 15         '起動したPGが処理中の場合
                        nCntr += 1
                        ' After 501 busy polls, about 50 seconds of sleeping, the loop gives up
                        ' but still reports success, so the screen is enabled again.
                        If nCntr > 500 Then     '50sec経過
                            'タイムオーバーでも無視して抜ける
                            Exit Do            '不具合対応（Q114）
                        End If
                    Case Else
                        Exit Sub                'BG処理側ではエラーメッセージを作らない
                End Select
            Loop

            e.Result = 0            '正常終了
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Sub

    ''' <summary>
    ''' No progress is reported, so this handler does nothing.
    ''' </summary>
    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    '===================================================
    '   機能      : 仕入参照の起動後の終了処理（キック後処理）
    '   返り値    : なし
    '   機能説明  : 起動した画面の待機が終わったら画面を再使用可に戻す
    '   備考      : 
    '===================================================
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Try
            ' Any result other than 0 counts as failure; the message from the worker is preferred
            ' over the generic one.
            If CInt(e.Result) <> 0 Then

                'BG処理が失敗（例外発生等）の場合
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try            '不具合対応（Q114）
            End If

            '-----------------------------------------
            '   正常終了時
            '-----------------------------------------

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '----------------------------------------------------------------------------
            '   最終処理
            '----------------------------------------------------------------------------
            Me.Enabled = True
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region


#Region " 詳細表示 "
    '----------------------------------------------------------------------
    '   詳細表示
    '----------------------------------------------------------------------
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                                  ByVal PI_TargetPgNm As String, _
                                  ByVal PI_SyoriNm As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        '　機能：対象PGの表示中チェック
        '　引数：(O)  エラーメッセージ
        '　戻値：(O)  -255:エラー  0:正常
        Dim lRet As Integer         'FK01_FncCheckHyojiPG()の戻値
        ' hWnd is passed to FK01_FncCheckHyojiPG and then used as the window to bring forward when
        ' it returns 15.
        Dim hWnd As IntPtr          '表示中の画面のハンドル
        '------------------------------------------------------------------------------------------
        Dim nAnswer As DialogResult     'MessageBoxの戻値

        ' -255 is returned for errors and also when the user presses Cancel; only a check that
        ' finds the program not shown returns 0.
        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""

            ' Example: the first check returns 15, the shown window is brought forward and the
            ' user presses OK, so the check runs again. If it now returns 0, the function returns
            ' 0; pressing Cancel instead ends the loop with -255 and an empty message.
            Do
                lRet = FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)

                If lRet = 0 Then
                    '表示中でなければ正常終了
                    CheckHyojiPG = 0
                    Exit Do
                ElseIf lRet = 15 Then
                    '表示中の画面を最前面へ
                    If FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then Exit Function
                Else
                    'エラー
                    Exit Function
                End If

                nAnswer = MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                                   PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                            C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            Loop While nAnswer <> DialogResult.Cancel

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function
#End Region


End Class    '---<  End of Class FRM_FK03_SIR  >---
