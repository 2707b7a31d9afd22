' Validates the search conditions typed on the form, copies them into m_JokenFk03Uri, and runs the
' resulting SQL on the bgwKnsk worker. The worker fills m_ds, and the grid spd1_Main is built from
' it row for row. That shared row order lets SelectData return the chosen rows to the caller
' through FK03Uri.m_SansyoInfo, and lets DenpyoHyouji start the separate detail program for the
' active row. The form is disabled for as long as a worker runs, and only that worker's
' RunWorkerCompleted handler enables it again. The fields m_ds, m_sSql and m_sBgErrMsg carry data
' and errors between the UI thread and the workers.
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK03_URI
    Inherits Form

    ''' <summary>
    ''' 画面入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">  ==> フォーカス移動先コントロール</param>
    ''' <param name="PO_ErrMsg">    ==> エラーメッセージ</param>
    ''' <returns>0=OK, -255=エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control,
                             ByRef PO_ErrMsg As String) As Integer

        ' Starts as an error so that every early Exit Function, and any exception, returns
        ' C_ERROR; C_OK is set only after all checks pass and the condition struct is filled.
        ErrCheck_Joken = C_ERROR

        Try

            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '前後空白削除の処理
            txtTokskCd.Text = txtTokskCd.Text.Trim
            txtTokskNm_Like.Text = txtTokskNm_Like.Text.Trim
            ' The trimmed values are written back into the text boxes, so the range checks and the
            ' condition struct below see them without surrounding spaces.
            txtJyuNo_Fr.Text = txtJyuNo_Fr.Text.Trim
            txtJyuNo_To.Text = txtJyuNo_To.Text.Trim
            txtNounyuCd.Text = txtNounyuCd.Text.Trim
            txtGotantou_Like.Text = txtGotantou_Like.Text.Trim
            txtBukaCd.Text = txtBukaCd.Text.Trim
            txtTanCd.Text = txtTanCd.Text.Trim
            txtTekiNm_Like.Text = txtTekiNm_Like.Text.Trim
            txtBikou_Like.Text = txtBikou_Like.Text.Trim
            txtHinCd.Text = txtHinCd.Text.Trim
            txtKenmei_Like.Text = txtKenmei_Like.Text.Trim
            txtHinNm_Like.Text = txtHinNm_Like.Text.Trim
            txtTokskTno.Text = txtTokskTno.Text.Trim
            txtInpmanCd.Text = txtInpmanCd.Text.Trim

            '伝票番号が両方入ってる場合、大小チェック(伝票日付も同様)
            If txtDenNo_Fr.Text <> "" _
            AndAlso txtDenNo_To.Text <> "" _
            AndAlso CInt(txtDenNo_Fr.Text) > CInt(txtDenNo_To.Text) Then
                ' Reached only when both bounds are filled and the start is larger, e.g. 120 to
                ' 35; focus goes to the upper bound. A non-numeric entry makes CInt throw, and the
                ' Catch below reports it instead.
                PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                PO_FocusCtl = txtDenNo_To
                Exit Function
            End If

            ' Dates are compared as plain strings, so the check orders them correctly only when
            ' both boxes use the same fixed-width, year-first layout.
            If Not (Trim(txtDenYmd_Fr.Text) = "") _
            AndAlso Not (Trim(txtDenYmd_To.Text) = "") _
            AndAlso txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                PO_ErrMsg = "売上日の範囲指定が不正です。"
                PO_FocusCtl = txtDenYmd_To
                Exit Function
            End If

            '受注番号（先頭9桁）が両方入ってる場合、大小チェック(文字列比較だけど数値の場合問題なし)
            If txtJyuNo_Fr.Text <> "" _
            AndAlso txtJyuNo_To.Text <> "" _
            AndAlso txtJyuNo_Fr.Text.PadLeft(9) > txtJyuNo_To.Text.PadLeft(9) Then
                ' PadLeft(9) right-aligns both numbers before the string comparison. For example,
                ' "95" and "120" become "       95" and "      120", and the space sorts before
                ' "1", so 95 < 120 as expected; unpadded, "95" > "120".
                PO_ErrMsg = "明細受注Noの範囲指定が不正です。"
                PO_FocusCtl = txtJyuNo_To
                Exit Function
            End If

            '伝票金額
            If txtDenpyoKin_Fr.Text <> "" _
            AndAlso txtDenpyoKin_To.Text <> "" _
            AndAlso CDec(txtDenpyoKin_Fr.Text) > CDec(txtDenpyoKin_To.Text) Then
                ' Amounts are compared as Decimal, so "1000" vs "999.5" is judged by value, not
                ' text.
                PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                PO_FocusCtl = txtDenpyoKin_To
                Exit Function
            End If

            '検索条件設定
            m_JokenFk03Uri.Initialize()
            ' The struct is filled only after every range check has passed; MakeSqlRead_FK03Uri
            ' reads it next in SearchData.
            With m_JokenFk03Uri
                .DEN_NO_from = txtDenNo_Fr.Text
                .DEN_NO_to = txtDenNo_To.Text
                .JYU_NO_from = txtJyuNo_Fr.Text
                .JYU_NO_to = txtJyuNo_To.Text
                .DEN_YMD_from = txtDenYmd_Fr.Text
                .DEN_YMD_to = txtDenYmd_To.Text
                .TOKSK_CD = Trim(txtTokskCd.Text)
                .TOKSK_NM_like = Trim(txtTokskNm_Like.Text)
                ' Both flags come from separate radio buttons, so when neither is checked both
                ' stay False.
                .KEIJO_on = radKeijoFl_Sumi.Checked
                .KEIJO_off = radKeijoFl_Mi.Checked
                .LastChgYmd_from = txtLastChgYmd_Fr.Text
                .HAIFU_SUMI_FL = chkHaifuZumiJogai.Checked

                .NOUNYU_CD = Trim(txtNounyuCd.Text)
                .GOTANTOU_like = Trim(txtGotantou_Like.Text)

                '事業所コンボボックス指定
                If cboJigyou.SelectedIndex > 0 Then
                    ' Index 0 is treated as "not specified"; only a real entry passes its Tag on,
                    ' trimmed.
                    .JIGYOU_CD = Trim(cboJigyou.SelectedItem.Tag)
                End If

                .BUKA_CD = Trim(txtBukaCd.Text)
                .TAN_CD = Trim(txtTanCd.Text)
                .TEKI_NM_like = Trim(txtTekiNm_Like.Text)
                .TOKSK_TNO = Trim(txtTokskTno.Text)
                .KENMEI_like = Trim(txtKenmei_Like.Text)
                .TOTAL_KIN_from = Trim(txtDenpyoKin_Fr.Text)
                .TOTAL_KIN_to = Trim(txtDenpyoKin_To.Text)

                .HIN_CD = Trim(txtHinCd.Text)
                .HIN_NM1_like = Trim(txtHinNm_Like.Text)
                .BIKOU_like = Trim(txtBikou_Like.Text)
                .LOT_NO = Trim(txtLotNo.Text)
                .LOT_RENBAN = Trim(txtLotRenban.Text)
                .MARK_on = chkMarkAri.Checked
                .MARK_off = chkMarkNasi.Checked
                .INPMAN = Trim(txtInpmanCd.Text)

                '上位レコード数設定
                If gunyDEN_SEARCH_TOP = 0 Then
                    ' A limit of 0 means no row cap, matching the row-count logic in
                    ' bgwKnsk_RunWorkerCompleted.
                    .topN = False
                Else
                    .topN = True
                End If

                .LogData_Include = radLogData_Include.Checked

                'ソート項目設定
                If radSortField_DenYmd.Checked Then
                    .SortField = genmFK03UriSort.DEN_YMD

                ElseIf radSortField_ChgYmd.Checked Then
                    .SortField = genmFK03UriSort.CHG_YMD

                Else
                    ' Slip number is the fallback sort whenever neither date sort radio is
                    ' checked.
                    .SortField = genmFK03UriSort.DEN_NO     '売上日 -> 伝票Noに変更（要望）

                End If

                '昇降順設定
                If radSortOrder_Desc.Checked Then
                    ' Ascending is the default; only the Desc radio turns it off.
                    .SortAsc = False
                Else
                    .SortAsc = True
                End If

            End With

            ErrCheck_Joken = C_OK

        Catch ex As Exception

            ' Frame 0 is this method, so the message shows the exception text plus this class and
            ' method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' データ検索/更新
    ''' </summary>
    ''' <param name="PI_RefreshOnly">True=画面更新ボタンから、False=検索ボタンから呼ばれた</param>
    ''' <remarks></remarks>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        Dim sErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        ' Once the worker has started, Finally must leave the form disabled, because
        ' bgwKnsk_RunWorkerCompleted enables it again.
        Dim bgWkStarted As Boolean = False


        Try

            ' Disabling the whole form blocks a second search while one runs; RunWorkerAsync would
            ' throw if bgwKnsk were still busy.
            Me.Enabled = False

            ' Kept in a field because bgwKnsk_RunWorkerCompleted uses it to decide whether to keep
            ' the previously selected row.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            spd1_Main.RowCount = 0

            '検索ボタンから呼ばれた場合、入力チェック~SQL作成まで行う
            '更新ボタンから呼ばれた場合、SQL作成は行わない
            If m_RefreshOnly_On_Knsk = False Then

                ' On a refresh both steps are skipped and the last built m_sSql is run again.
                If ErrCheck_Joken(FocusCtl, sErrMsg) <> C_OK Then
                    ' Exit Sub still runs Finally, which shows sErrMsg and moves focus to
                    ' FocusCtl.
                    Exit Sub
                End If

                'SQL作成
                If MakeSqlRead_FK03Uri(m_sSql, sErrMsg) <> C_OK Then
                    Exit Sub
                End If

            End If

            If gunyDEN_SEARCH_TOP = 0 Then
                lblSrsrchTop.Text = ""
            Else
                '上位〇件までを画面に表示する
                lblSrsrchTop.Text = "上位" & gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If

            ' The previous result set is disposed and replaced by an empty DataSet that the worker
            ' fills.
            If (m_ds Is Nothing) = False Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            bgwKnsk.RunWorkerAsync()   'Worker実行
            bgWkStarted = True

            Exit Sub

        Catch ex As Exception

            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        Finally

            ' Runs only on validation failure, SQL build failure or exception; the grid and SQL
            ' are cleared so a later refresh has nothing stale to rerun or select.
            If bgWkStarted = False Then
                Try
                    '検索失敗の場合、スプレッド消去、選択ボタン無効化
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""

                    btnSelect.Enabled = False

                Catch ex As Exception
                    'キャッチしたら何もしない(ログも取らない)
                End Try

                Me.Enabled = True

                Try
                    If Not FocusCtl Is Nothing Then
                        '限定条件2に居たらそちらをOPENしておく
                        If FocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" _
                        AndAlso Not m_IsDispJoken2 Then
                            DispJoken2(True)
                        End If

                        If FocusCtl.Enabled Then
                            FocusCtl.Focus()
                        End If
                    End If

                    FocusCtl = Nothing

                Catch ex As Exception
                    'キャッチしたら何もしない(ログも取らない)
                End Try

                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' スプレッドの行を全選択/全解除する
    ''' </summary>
    ''' <param name="PI_Select">    ==> True=選択, False=解除</param>
    ''' <remarks></remarks>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim sErrMsg As String = ""


        Try

            With spd1_Main

                If PI_Select Then
                    '全選択
                    .Models.Selection.ClearSelection()
                    ' AddSelection(0, 0, RowCount, ColumnCount) covers every cell; it is skipped
                    ' for an empty grid.
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    '全解除
                    .Models.Selection.ClearSelection()
                End If

            End With

        Catch ex As Exception

            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 選択ボタン押下された場合
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()

        Dim sErrMsg As String = ""

        Dim typSelected As gtypFK03Uri
        typSelected = New gtypFK03Uri

        Try

            ' Cleared first, so an empty or failed selection leaves an empty list and IsSelected
            ' untouched.
            FK03Uri.m_SansyoInfo.SelLst.Clear()

            If m_InitialCond.CanMultiSelect Then
                '複数選択できる場合は「複数選択できる列の値」をすべてリストに追加する
                If m_ds Is Nothing _
                OrElse m_ds.Tables.Count = 0 _
                OrElse m_ds.Tables(0).Rows.Count = 0 _
                OrElse spd1_Main.SelectionCount = 0 Then
                    Exit Sub
                End If

                For Each rngSel In spd1_Main.GetSelections()
                    ' Grid row N was filled from m_ds row N, so each selected grid row index reads
                    ' the matching DataRow.
                    For intRno As Integer = rngSel.Row To (rngSel.Row + rngSel.RowCount - 1)

                        FK03Uri.SetToStruct(m_ds.Tables(0).Rows(intRno), typSelected)
                        FK03Uri.m_SansyoInfo.SelLst.Add(typSelected)

                    Next

                Next
            Else
                '単一選択の場合は選択行のみ
                If m_ds Is Nothing _
                OrElse m_ds.Tables.Count = 0 _
                OrElse m_ds.Tables(0).Rows.Count = 0 _
                OrElse spd1_Main.ActiveRowIndex < 0 Then
                    Exit Sub
                End If

                ' In single-select mode only the active row is returned, whatever else is
                ' highlighted.
                FK03Uri.SetToStruct(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex), typSelected)
                FK03Uri.m_SansyoInfo.SelLst.Add(typSelected)
            End If

            ' The form closes only when at least one row was collected; otherwise it stays open.
            If FK03Uri.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Uri.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception

            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 詳細情報参照
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DenpyoHyouji()
        Dim sErrMsg As String = ""
        Dim nRet As Integer

        Dim wkTargetNo As String = ""
        Dim wkFullPath As String = ""
        Dim wkCmd As String = ""

        Dim wkKaiCd As String = ""
        Dim wkPgNm As String = ""

        Dim bGamenEntry As Boolean = False
        Dim bBGStarted As Boolean = False
        Dim bHyojiStarted As Boolean = False


        Try

            ' Stays disabled if bgwKick is started; bgwKick_RunWorkerCompleted enables it again.
            Me.Enabled = False

            If m_ds Is Nothing _
            OrElse m_ds.Tables.Count = 0 _
            OrElse m_ds.Tables(0).Rows.Count = 0 _
            OrElse spd1_Main.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            'データ№取得
            wkTargetNo = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("DATA_NO"))

            '起動するプログラムの絶対ファイル名取得
            Call Com05_PathBuild(gstrExeDirNm, C_URIDSP_EXENAME, wkFullPath)


            'コマンドライン作成
            'コマンドライン=開催CD+入力者+端末+端末名+0+データ№
            wkCmd = gstrKaiCd & " " & gstrInpMan & " " &
                    gstrTanmatu & " " & gstrTanmatuName & " " &
                    CStr(0) & " " &
                    wkTargetNo

            '他PCで起動中ではないかチェック
            If CheckHyojiPG(C_URIDSP_PGID, "売上参照", "詳細表示", sErrMsg) <> 0 Then
                ' CheckHyojiPG returns non-zero both on error and when the user cancels.
                Exit Sub
            End If

            '全部署の起動中画面を最前面に
            If FK01_FncToTopGamen(Me.Handle, sErrMsg) < 0 Then
                Exit Sub
            End If

            'PGID情報登録
            nRet = FK01_FncEntry_PGID(C_URIDSP_PGID, wkKaiCd, wkPgNm, sErrMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    sErrMsg = "他の端末で 『" & wkPgNm & "』 が起動されているため、" & vbNewLine &
                                  "この端末で 『売上参照』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' Marks that the registration must be undone in Finally if the launch does not happen.
            bGamenEntry = True


            ' Process.Start returns Nothing when no new process was started.
            If Process.Start(wkFullPath, wkCmd) Is Nothing Then
                sErrMsg = "『売上参照』の起動に失敗しました。"
                Exit Sub
            End If
            bHyojiStarted = True

            ' bgwKick polls the program handle in the background while the form stays disabled.
            bgwKick.RunWorkerAsync()   'Worker実行
            bBGStarted = True
            Exit Sub

        Catch ex As Exception

            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        Finally

            ' Runs only when the polling worker was not started, i.e. on every failure path.
            If bBGStarted = False Then

                '全部署の起動中画面を最前面に
                FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '起動に失敗した場合、PGID情報をクリア
                If bGamenEntry = True And bHyojiStarted = False Then
                    nRet = FK01_FncClear_PGID(C_URIDSP_PGID, sErrMsg)
                    If nRet <> 0 Then
                        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub


#Region "BackgroundWork 表示データ検索用処理"

    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            '戻り値初期化
            e.Result = Com01Def.Com01Err.Err

            m_sBgErrMsg = ""

            ' Runs on the worker thread and fills m_ds from m_sSql; the form is disabled for the
            ' whole time.
            Select Case gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")

                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
                    ' Leaves e.Result as Err, so the completed handler shows m_sBgErrMsg.
                    Exit Sub

            End Select


        Catch ex As Exception
            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            m_sBgErrMsg = ex.Message &
                        vbNewLine & vbNewLine &
                        sf.GetMethod().ReflectedType.ToString &
                        vbNewLine &
                        sf.GetMethod().Name


        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

        Exit Sub
    End Sub

    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

        Dim sErrMsg As String = ""
        Dim bDispComplete As Boolean = False

        Try
            ' An error result jumps to Finally with bDispComplete False, which clears the grid,
            ' m_ds and m_sSql.
            If CInt(e.Result) = C_ERROR Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

                Exit Sub
            End If

            spd1_Main.RowCount = 0

            '上位n件までにつき行数セット
            If gunyDEN_SEARCH_TOP <> 0 AndAlso m_ds.Tables(0).Rows.Count > gunyDEN_SEARCH_TOP Then
                spd1_Main.RowCount = gunyDEN_SEARCH_TOP
            Else
                spd1_Main.RowCount = m_ds.Tables(0).Rows.Count
            End If

            Dim drSrc As DataRow

            ' The grid row index equals the DataTable row index, which SelectData and DenpyoHyouji
            ' rely on.
            For rno As Integer = 0 To (spd1_Main.RowCount - 1)

                drSrc = m_ds.Tables(0).Rows(rno)

                'LOG欄
                If CInt(drSrc("LOG_FL")) = 0 Then
                    spd1_Main.Cells(rno, 0).Value = ""
                Else
                    spd1_Main.Cells(rno, 0).Value = "■"
                End If

                '伝票No
                spd1_Main.Cells(rno, 1).Value = CInt(drSrc("DEN_NO"))

                '受注No
                spd1_Main.Cells(rno, 2).Value = CStr(drSrc("JYU_NO"))

                '売上日
                spd1_Main.Cells(rno, 3).Value = Com06.Com06_DayFmt(CStr(drSrc("DEN_YMD")))

                '計上済
                If CInt(drSrc("KEIJO_FL")) = 1 Then
                    spd1_Main.Cells(rno, 4).Value = "■"
                Else
                    spd1_Main.Cells(rno, 4).Value = ""
                End If

                '件名
                spd1_Main.Cells(rno, 5).Value = CStr(drSrc("KENMEI"))

                '得意先CD
                spd1_Main.Cells(rno, 6).Value = CStr(drSrc("TOKSK_CD"))

                '得意先名
                spd1_Main.Cells(rno, 7).Value = CStr(drSrc("TOKSK_NM1"))

                '納入先
                spd1_Main.Cells(rno, 8).Value = CStr(drSrc("NOUNYU_NM1"))

                '事業所
                spd1_Main.Cells(rno, 9).Value = CStr(drSrc("TAN_RM"))

                '摘要
                spd1_Main.Cells(rno, 10).Value = CStr(drSrc("TEKI_NM1"))

                '対象締日
                spd1_Main.Cells(rno, 11).Value =
                        Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(drSrc("SIME_YMD"))))

                '行数
                spd1_Main.Cells(rno, 12).Value = CInt(drSrc("LINE_CNT"))

                '伝票金額
                spd1_Main.Cells(rno, 13).Value = CDec(drSrc("TOTAL_KIN"))

                '入力者
                spd1_Main.Cells(rno, 14).Value = CStr(drSrc("INPMAN_RM"))

                '最終更新日
                spd1_Main.Cells(rno, 15).Value = CStr(drSrc("CHG_YMD"))

            Next

            With spd1_Main
                If .RowCount > 0 Then
                    If m_InitialCond.CanMultiSelect Then
                        '行全選択
                        Call SelectRowsAllOrNone(True)
                    Else
                        'アクティブ行に移動する
                        If Not m_RefreshOnly_On_Knsk OrElse m_nSelectRowIdx < 0 Then
                            m_nSelectRowIdx = 0
                        End If

                        .SetActiveCell(m_nSelectRowIdx, 0)
                        ' ShowActiveCell scrolls the active row into view on the spread control.
                        Me.spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' Selection is only possible when at least one row is displayed.
            If spd1_Main.RowCount > 0 Then
                btnSelect.Enabled = True
            Else
                btnSelect.Enabled = False
            End If

            bDispComplete = True

            Exit Sub

        Catch ex As Exception
            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            sErrMsg = ex.Message &
                        vbNewLine & vbNewLine &
                        sf.GetMethod().ReflectedType.ToString &
                        vbNewLine &
                        sf.GetMethod().Name


        Finally
            Try
                If bDispComplete = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""

                    btnSelect.Enabled = False
                End If

            Catch ex As Exception
                'キャッチしたら何もしない(ログも取らない)
            End Try

            '表示検索終了時処理
            Me.Enabled = True
            ' Re-enabled and shown on every outcome, since SearchData left the form disabled once
            ' the worker started.
            Me.Show()
            Try
                If (spd1_Main.RowCount > 0) Then
                    spd1.Focus()
                Else
                    ' With no rows, focus moves to the next tab stop after pnlJoken1 so that
                    ' conditions can be edited.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

            Catch ex As Exception
                'キャッチしたら何もしない(ログも取らない)
            End Try


            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub bgwKick_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Try
            '戻り値初期化
            e.Result = C_ERROR

            m_sBgErrMsg = ""

            Dim i As Integer = 0
            Dim nRet As Integer

            ' Polls every 100 ms. A result of 15 means "not cleared yet" and is retried; after 501
            ' such results, about 50 seconds, the loop stops.
            Do

                'レスポンス向上の為、100ms待機
                Sleep(100)

                nRet = ReadPgHandle(C_URIDSP_PGID, m_sBgErrMsg)
                If nRet = C_OK Then
                    'クリア完了
                    Exit Do

                ElseIf nRet = 15 Then
                    'まだクリアされていない・・
                    i += 1
                    If i > 500 Then
                        Exit Do
                    End If

                Else
                    ' Any other code ends with e.Result still C_ERROR and the message in
                    ' m_sBgErrMsg.
                    Exit Sub

                End If

            Loop

            ' Reached both when the clear is seen and when the retry count runs out.
            e.Result = C_OK

        Catch ex As Exception
            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            m_sBgErrMsg = ex.Message &
                        vbNewLine & vbNewLine &
                        sf.GetMethod().ReflectedType.ToString &
                        vbNewLine &
                        sf.GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

        Exit Sub
    End Sub

    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim sErrMsg As String = ""

        Try
            ' Any non-zero result shows the worker's message or a generic one.
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

                Exit Sub
            End If

        Catch ex As Exception
            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            sErrMsg = ex.Message &
                        vbNewLine & vbNewLine &
                        sf.GetMethod().ReflectedType.ToString &
                        vbNewLine &
                        sf.GetMethod().Name

        Finally

            '表示検索終了時処理
            Me.Enabled = True

            ' Finally enables the form in every case, ending the disabled period started in
            ' DenpyoHyouji.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 対象画面の表示中チェック
    ''' </summary>
    ''' <param name="PI_TargetPgId">  ==> 対象PGID</param>
    ''' <param name="PI_TargetPgNm">  ==> 対象画面名</param>
    ''' <param name="PI_SyoriNm">     ==> 処理名</param>
    ''' <param name="PO_ErrMsg">      ==> エラーメッセージ</param>
    ''' <returns>0=OK, -255=エラー/キャンセル</returns>
    ''' <remarks></remarks>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String,
                                  ByVal PI_TargetPgNm As String,
                                  ByVal PI_SyoriNm As String,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Filled by FK01_FncCheckHyojiPG when it reports 15, so the running screen can be brought
        ' to the front.
        Dim hGamen As IntPtr

        ' Only a check that reports "not displayed" sets C_OK; errors and Cancel return C_ERROR.
        CheckHyojiPG = C_ERROR

        Try

            PO_ErrMsg = ""

            Do
                Dim nRet As Integer = FK01_FncCheckHyojiPG(PI_TargetPgId, hGamen, PO_ErrMsg)
                If nRet = 0 Then
                    '表示中ではない
                    CheckHyojiPG = C_OK
                    Exit Function
                End If

                ' 15 means the target screen is displayed; any other non-zero code is an error
                ' with PO_ErrMsg from the call.
                If nRet <> 15 Then
                    Exit Function
                End If

                '表示中の画面を最前面に
                If FK01_FncToTopGamen(hGamen, PO_ErrMsg) < 0 Then
                    Exit Function
                End If

            Loop While MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" &
                                       PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbNewLine &
                                       PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                       C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.Cancel

        Catch ex As Exception

            '異常終了処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message &
                    vbNewLine & vbNewLine &
                    sf.GetMethod().ReflectedType.ToString &
                    vbNewLine &
                    sf.GetMethod().Name

        End Try

    End Function

End Class
