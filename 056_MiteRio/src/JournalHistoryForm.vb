''' <summary>
''' Shows the journal-creation update history for the current company in a read-only grid. The
''' constructor runs MyInitialize, which sets up the grid and then calls SpdDataSetting to load rows
''' from C33_KOUSIN newest first. SpdDataSetting turns each stored code into display text. Errors
''' are passed back up as a ByRef message string rather than thrown. The constructor shows any
''' non-empty message as a warning and sets the dialog result to Abort.
''' </summary>
Public Class JournalHistoryForm

    '========================================================================================
    ' クラス内変数宣言
    '========================================================================================
    Private Const C_GAMEN_NAME As String = "仕訳作成履歴参照"
    ''' <summary>
    ''' Column positions in the grid, in display order. ColCnt is not a column: it equals the number
    ''' of members before it, so adding a member above it widens the grid automatically.
    ''' </summary>
    Private Enum colIdx
        UPDATE_YMD = 0
        OUT_KBN
        SYUTU_KJN
        KIKAN_FRM
        KIKAN_TO
        TENKIKBN_URI ' 売上転記
        TENKIKBN_NYK ' 入金転記
        TENKIKBN_SIR ' 仕入転記
        TENKIKBN_SHA ' 支払転記
        ColCnt
    End Enum

    '========================================================================================
    ' プロセス
    '========================================================================================

#Region "コンストラクタメソッド"

    ''' <summary>
    ''' <para>[機能]: </para>
    ''' <para>[戻り値]: </para>
    ''' <para>[備 考]: </para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Stays empty on success. The Finally block treats any text here as a failure, whether it
        ' came from MyInitialize or from the Catch below.
        Dim strErrMsg As String = ""

        Try
            ' 初期表示設定処理
            Me.MyInitialize(strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a trace built inside the Catch is this constructor, so the message ends
            ' with this form's type name and the method name after a blank line. The other methods
            ' build their messages the same way.
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' MyInitialize's return code is not checked here. A non-empty message alone
                ' decides that the dialog result becomes Abort.
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' <para>[機能]: 初期処理</para>
    ''' <para>[戻り値]: インテグリティ</para>
    ''' <para>[備 考]: </para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code, and only the final step of the Try changes it to 0. Any Exit
        ' Try or exception therefore returns -255.
        MyInitialize = -255

        Try

            PO_ErrMsg = ""

            'Spread設定
            HistorySpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never '指定したシートがタブの幅を超える場合であってもシートタブを非表示にする
            SpdComm.SetFocusIndicator(HistorySpread) 'フォーカスインジケータ設定
            SpdComm.ChangeInputmap(HistorySpread)

            With spd1_Main
                ' An index of -1 applies the setting to every column or row, so the user cannot
                ' resize any part of the grid.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                HistorySpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly

                ' Automatic column generation and cell typing are turned off because cells are
                ' filled one by one by SpdDataSetting, not by binding a source.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                ' Gives 9 columns, one for each colIdx member before ColCnt.
                .ColumnCount = colIdx.ColCnt
                .DataSource = Nothing
                .RowCount = 0
            End With

            ' The same company code shown here is used as the filter in SpdDataSetting's query.
            CompanyCodeLabel.Text = FK01.gstrKaiCd
            CompanyNameLabel.Text = FK01.gstrKaiMei

            ' The load is treated as failed only on a negative result. A positive code, such as
            ' the 15 returned by SpdDataSetting, still lets initialisation finish with 0.
            If Me.SpdDataSetting(PO_ErrMsg) < 0 Then Exit Try

            MyInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' <para>[機能]: キー操作制御(キーダウン)</para>
    ''' <para>[戻り値]: </para>
    ''' <para>[備 考]: </para>
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_F23_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape '閉じる(ESC)

                ' Escape closes the form only while the Close button is enabled. Focus moves to
                ' the button first, and e.Handled stops the key from being processed further.
                If btnClose.Enabled = True Then '活性・非活性判定
                    e.Handled = True
                    btnClose.Focus()
                    Me.Close()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' <para>[機能]: [閉じる]ボタン押下</para>
    ''' <para>[戻り値]: </para>
    ''' <para>[備 考]: </para>
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click

        '画面を閉じる
        Me.Close()

    End Sub


    ''' <summary>
    ''' <para>[機能]: スプレッド初期設定処理</para>
    ''' <para>[戻り値]: インテグリティ</para>
    ''' <para>[備 考]: </para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same convention as MyInitialize: -255 unless the whole load completes, then 0.
        SpdDataSetting = -255

        Dim errCode As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim jknOutKbn As String
        Dim jknDate As String
        Dim jknTenkiGrp As String

        Try

            PO_ErrMsg = ""

            ' The grid is cleared before the query, so any early exit leaves it empty and no old
            ' rows remain.
            spd1_Main.RowCount = 0

            '------------------------------------------------
            'SQL文設定
            '------------------------------------------------
            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SKR.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C33_KOUSIN AS SKR "
            strSQL = strSQL & "WHERE "
            ' Single quotes in the company code are doubled, so the value stays inside the SQL
            ' string literal.
            strSQL = strSQL & " SKR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & "ORDER BY"
            strSQL = strSQL & " SKR.UPDATE_YMD DESC "

            ds = New DataSet

            errCode = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If errCode <> 0 Then
                ' For the Inv error the function returns 15 with no message, and the grid keeps
                ' the zero rows set above. The Finally block still disposes the DataSet.
                If errCode = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Rows are created before the loop so each SetCellValue_String call targets an
            ' existing row. Each grid row matches the result row with the same index, newest
            ' update first.
            spd1_Main.RowCount = ds.Tables(0).Rows.Count

            Dim rowIdx As Integer

            For rowIdx = 0 To ds.Tables(0).Rows.Count - 1

                Dim dsLoopRow As DataRow
                dsLoopRow = ds.Tables(0).Rows(rowIdx)

                ' Formatting uses the invariant culture, so the slashes and colons stay fixed
                ' whatever the machine's regional settings are.
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.UPDATE_YMD, CDate(dsLoopRow("UPDATE_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo), False)

                '出力区分
                Select Case CInt(dsLoopRow("OUTKBN"))
                    ' Only the value 1 shows as transferred. Every other value, including
                    ' unexpected ones, falls to the untransferred text.
                    Case 1
                        jknOutKbn = "転記済分"
                    Case Else
                        jknOutKbn = "未転記分"
                End Select
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.OUT_KBN, jknOutKbn, False)

                '出力基準
                Select Case CInt(dsLoopRow("SYUTUKJN"))
                    ' 0 selects slip date; any other value shows closing date.
                    Case 0
                        jknDate = "伝票日付"
                    Case Else
                        jknDate = "締日"
                End Select
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.SYUTU_KJN, jknDate, False)

                '期間(FROM～TO)
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.KIKAN_FRM, Com06.ToYMDFormat(dsLoopRow("KIKAN_FROM"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.KIKAN_TO, Com06.ToYMDFormat(dsLoopRow("KIKAN_TO"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)

                '転記単位：売上転記
                Select Case CInt(dsLoopRow("TENKIKBN_URI"))
                    ' Each transfer-unit column uses the same mapping. Sales and deposits label
                    ' the per-partner grouping 得意先別, while purchases and payments label it 仕入先別.
                    ' Any value outside the four known members shows "no output".
                    Case DepositJournalLoader.genmTenkiKbn.Denpyo ' 伝票転記
                        jknTenkiGrp = "伝票転記"
                    Case DepositJournalLoader.genmTenkiKbn.DayGrp
                        jknTenkiGrp = "日別転記"
                    Case DepositJournalLoader.genmTenkiKbn.ToriskGrp
                        jknTenkiGrp = "得意先別"
                    Case DepositJournalLoader.genmTenkiKbn.Gokei
                        jknTenkiGrp = "合計転記"
                    Case Else ' 指定なし（出力なし）
                        jknTenkiGrp = "出力なし"
                End Select
                '相手科目を1行にする時の複合チェック
                If CInt(dsLoopRow("FUKUGOU_URI")) = 1 Then
                    jknTenkiGrp &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.TENKIKBN_URI, jknTenkiGrp, False)

                '転記単位：入金転記
                Select Case CInt(dsLoopRow("TENKIKBN_NYK"))
                    Case DepositJournalLoader.genmTenkiKbn.Denpyo ' 伝票転記
                        jknTenkiGrp = "伝票転記"
                    Case DepositJournalLoader.genmTenkiKbn.DayGrp
                        jknTenkiGrp = "日別転記"
                    Case DepositJournalLoader.genmTenkiKbn.ToriskGrp
                        jknTenkiGrp = "得意先別"
                    Case DepositJournalLoader.genmTenkiKbn.Gokei
                        jknTenkiGrp = "合計転記"
                    Case Else ' 指定なし（出力なし）
                        jknTenkiGrp = "出力なし"
                End Select
                '相手科目を1行にする時の複合チェック
                If CInt(dsLoopRow("FUKUGOU_NYK")) = 1 Then
                    jknTenkiGrp &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.TENKIKBN_NYK, jknTenkiGrp, False)

                '転記単位：仕入転記
                Select Case CInt(dsLoopRow("TENKIKBN_SIR"))
                    Case DepositJournalLoader.genmTenkiKbn.Denpyo ' 伝票転記
                        jknTenkiGrp = "伝票転記"
                    Case DepositJournalLoader.genmTenkiKbn.DayGrp
                        jknTenkiGrp = "日別転記"
                    Case DepositJournalLoader.genmTenkiKbn.ToriskGrp
                        jknTenkiGrp = "仕入先別"
                    Case DepositJournalLoader.genmTenkiKbn.Gokei
                        jknTenkiGrp = "合計転記"
                    Case Else ' 指定なし（出力なし）
                        jknTenkiGrp = "出力なし"
                End Select
                '相手科目を1行にする時の複合チェック
                If CInt(dsLoopRow("FUKUGOU_SIR")) = 1 Then
                    jknTenkiGrp &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.TENKIKBN_SIR, jknTenkiGrp, False)

                '転記単位：支払転記
                Select Case CInt(dsLoopRow("TENKIKBN_SHA"))
                    Case DepositJournalLoader.genmTenkiKbn.Denpyo ' 伝票転記
                        jknTenkiGrp = "伝票転記"
                    Case DepositJournalLoader.genmTenkiKbn.DayGrp
                        jknTenkiGrp = "日別転記"
                    Case DepositJournalLoader.genmTenkiKbn.ToriskGrp
                        jknTenkiGrp = "仕入先別"
                    Case DepositJournalLoader.genmTenkiKbn.Gokei
                        jknTenkiGrp = "合計転記"
                    Case Else ' 指定なし（出力なし）
                        jknTenkiGrp = "出力なし"
                End Select
                '相手科目を1行にする時の複合チェック
                If CInt(dsLoopRow("FUKUGOU_SHA")) = 1 Then
                    jknTenkiGrp &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, rowIdx, colIdx.TENKIKBN_SHA, jknTenkiGrp, False)

            Next

            ' Reached only after every row is filled. An exception partway through leaves the rows
            ' already written in the grid and returns -255 with the message.
            SpdDataSetting = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally

            ' The inner Try stops an error during disposal from replacing the result or message
            ' already set above.
            Try
                'DataSetのメモリ解放
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

End Class
