''' <summary>
''' Shows one billing destination's invoice detail: header labels come from the data row passed to
''' the constructor, and the grid lists each fetched detail line with a grey subtotal row after each
''' voucher. The constructor restores the saved window state and size, fetches the details by the
''' destination code, then calls ShowData. The closing handler saves the same settings under the
''' same keys. Double-clicking a grid row starts the sales or receipt entry program for that
''' voucher, then polls the active-program table through ReadPgHandle until the new window is
''' registered or about five seconds pass.
''' </summary>
Public Class BillingDetailForm

    'クラス名
    '   BillingDetailForm.vb
    '
    'スーパークラス
    '   System.Windows.Forms.Form
    '
    'クラス概要
    '   請求明細の表示
    '
    '備考
    '   なし
    '

    ''' <summary>フォーム列挙体</summary>
    Private Enum enmCol
        ''' <summary>
        ''' Zero-based column indexes of spd1_Sheet1, used through CInt. The double-click handler
        ''' reads DenBnrCd and DataNo by the literal indexes 0 and 1, so these two must stay first.
        ''' </summary>
        DenBnrCd = 0
        DataNo
        Ymd
        DenNo
        DenkuNm
        Hinmei
        Kazei
        Zeirit
        Sur
        Tanka
        UriKin
        NyuKin
        TokskRm
        ListEnd
    End Enum

    ''' <summary>
    ''' Source of every header label in ShowData and of the SEQSK_CD used to fetch the details.
    ''' </summary>
    Private m_seqskDr As DataRow            ' 請求先マスタデータ行
    ''' <summary>
    ''' ShowData counts up and checks for cancel only while this is set.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing    ' 進行状況画面

    '=====================================================================================
    '   画面制御
    '=====================================================================================

#Region "画面制御"
    ''' <summary>
    ''' Data row of the billing destination to show. Reads from it throw if a listed column is
    ''' missing or DBNull, and the Catch below turns that into the error message and Abort result.
    ''' </summary>
    Public Sub New(ByRef PI_SeqskDr As DataRow)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strWk As String = ""

        Try

            ' 初期ウィンドウ表示位置を復元
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 _
                And strWk <> "" Then
                ' The state is saved by FormClosing in the same CType string form, so this
                ' comparison matches it. Size and position are applied only for a saved state that
                ' is neither Maximized nor Minimized.
                If strWk = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CType(FormWindowState.Minimized, String) Then
                    ' ウィンドウ幅を復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Width = CType(strWk, Integer)
                    End If
                    ' ウィンドウ高さを復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Height = CType(strWk, Integer)
                    End If
                    ' ウィンドウ上部位置を復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Top = CType(strWk, Integer)
                    End If
                    ' ウィンドウ左部位置を復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 _
                        And strWk <> "" Then
                        Me.Left = CType(strWk, Integer)
                    End If
                End If
            End If

            'spd初期化
            DetailSpread.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SpdComm.SetFocusIndicator(DetailSpread)
            SpdComm.ChangeInputmap(DetailSpread)
            spd1_Sheet1.Columns.Default.Resizable = True
            spd1_Sheet1.Rows.Default.Resizable = False

            'データセット
            m_seqskDr = PI_SeqskDr

            ' ShowData runs only when the detail fetch returns zero or more.
            If FK26.FK26_GetData_Meisai(CType(m_seqskDr("SEQSK_CD"), String), strErrMsg) < 0 Then
                ' Exit Sub still runs the Finally block, so any message the fetch put in strErrMsg
                ' is shown and the result becomes Abort.
                Exit Sub
            End If

            '明細表示
            ShowData()

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message ends with
            ' this class name and method name. The other handlers build their messages the same
            ' way.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An error during construction leaves the form created but marked Abort, for the
                ' caller to check.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームが閉じられるときの処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BillingDetailForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' ウィンドウ状態を保存
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))

        ' ウィンドウサイズ、位置を保存
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        ' Width, height and position are saved in every window state. On load they are applied
        ' only when the saved state was normal.
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

    End Sub

    ''' <summary>
    ''' フォームでキーが押されたときの処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BillingDetailForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown

    End Sub

#End Region

    '=====================================================================================
    '   入力チェック・画面遷移系
    '=====================================================================================

#Region "入力チェック・画面遷移系"
    ''' <summary>
    ''' Setting OK before Close makes a ShowDialog caller receive OK. FormClosing then saves the
    ''' window settings.
    ''' </summary>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

#End Region

    '============================================================================
    '   明細数を元に一覧へのデータの表示、請求金額の計算を行う
    ' <argument>なし</argument>
    ' <return>なし</return>
    '============================================================================
#Region "明細データ表示"
    ''' <summary>
    ''' Fills the header labels and the grid from m_seqskDr and DetailTable. Returns 0 on success
    ''' and -255 on an exception or cancel; it shows its own error message, so callers need not.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""    ' エラーメッセージ
        Dim intRtn As Integer = -255     '　戻り値
        Dim intRow As Integer           ' 行カウンタ

        Try

            ' Each CType on a DataRow value throws on DBNull, which ends the whole display in the
            ' Catch.
            lblSimeYmd.Text = Com06.Com06_DayFmt(FK26.gusrFK26_Joken.SimeYmd)
            lblSeqskCd.Text = CType(m_seqskDr("SEQSK_CD"), String)
            lblSeqskNm1.Text = CType(m_seqskDr("SEQSK_NM1"), String)
            lblSeqskNm2.Text = CType(m_seqskDr("SEQSK_NM2"), String)

            '前回請求額
            lblZenkai.BackColor = CtlDef.lockedBackColor
            ' Previous billing is the sum of two columns, e.g. ST_SEZN_KIN 5000 + ZENKAI 20000
            ' shows 25,000 as currency.
            lblZenkai.Text = Com06.ToCurrency(CType(m_seqskDr("ST_SEZN_KIN"), Decimal) + CType(m_seqskDr("ZENKAI"), Decimal))

            '今回入金額
            lblKonkaiNyu.BackColor = CtlDef.lockedBackColor
            lblKonkaiNyu.Text = Com06.ToCurrency(CType(m_seqskDr("NYU_KIN"), Decimal))

            '繰越金額
            lblKurikosi.BackColor = CtlDef.lockedBackColor
            lblKurikosi.Text = Com06.ToCurrency(CType(m_seqskDr("KURIKOSI"), Decimal))

            '売上額
            lblKonkaiUri_Nuki.BackColor = CtlDef.lockedBackColor
            ' URI_KIN already includes the lump tax, so the pre-tax amount is the difference:
            ' URI_KIN 11000 with IKKATUZEI 1000 shows 10,000.
            lblKonkaiUri_Nuki.Text = Com06.ToCurrency(CType(m_seqskDr("URI_KIN"), Decimal) - CType(m_seqskDr("IKKATUZEI"), Decimal))

            '消費税額
            lblKonkaiZei.BackColor = CtlDef.lockedBackColor
            lblKonkaiZei.Text = Com06.ToCurrency(CType(m_seqskDr("IKKATUZEI"), Decimal))

            '今回売上額
            lblKonkaiUri.BackColor = CtlDef.lockedBackColor
            lblKonkaiUri.Text = Com06.ToCurrency(CType(m_seqskDr("URI_KIN"), Decimal))
            '今回請求額
            lblKonkaiZan.BackColor = CtlDef.lockedBackColor
            lblKonkaiZan.Text = Com06.ToCurrency(CType(m_seqskDr("KONZAN"), Decimal))
            '発行区分
            lblHakkoKbn.BackColor = CtlDef.lockedBackColor
            ' Only the value 1 counts as issued; any other integer shows as not issued.
            If CType(m_seqskDr("SEIQ_FL"), Integer) = 1 Then
                lblHakkoKbn.Text = "発行済"
            Else
                lblHakkoKbn.Text = "未発行"
            End If
            '請求対象得意先締切日
            lblTokskSeiqSimYmd.Text = "(" & Com06.ToYMDFormat(Com06.Com06_99toDD(CType(m_seqskDr("SEIQ_SIM_YMD"), String)), Com06.FORMAT_DATE_TYPE.JP_MD) & "締切分)"
            '伝票集計事業所略名
            lblJigyoRm.BackColor = CtlDef.lockedBackColor
            lblJigyoRm.Text = CType(m_seqskDr("JIGYOU_RM"), String)

            'スプレッド初期化
            With spd1_Sheet1
                '非表示列設定
                .Columns(CInt(enmCol.DenBnrCd)).Visible = False
                ' DenBnrCd and DataNo stay hidden but still hold values per row for the
                ' double-click handler. TokskRm is hidden until the loop finds a second customer.
                .Columns(CInt(enmCol.DataNo)).Visible = False
                .Columns(CInt(enmCol.TokskRm)).Visible = False
                '行数の設定
                .RowCount = 0
                .RowCount = DetailTable.Rows.Count
                ' 小数桁数設定
                CType(.Columns(CInt(enmCol.Sur)).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = gKetaSUR_SYOSU_DISP
                ' Quantity and unit price use configured display decimals and assume those
                ' columns' cell type is CurrencyCellType, or the cast throws.
                CType(.Columns(CInt(enmCol.Tanka)).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = gKetaTANKA_SYOSU_DISP

                '行数ループ
                intRow = 0
                ' Running total of the current voucher, shared by sales and receipt lines despite
                ' its name. It is reset after each subtotal.
                Dim denTotalNyu As Decimal = 0                           ' 伝票合計（入金額）

                For i As Integer = 0 To DetailTable.Rows.Count - 1

                    ' 一明細行分読み込み
                    Dim drMeisai As DataRow = DetailTable.Rows(i)

                    If i <> 0 Then
                        ' Adjacent rows with different TOKSK_CD mean the list spans several
                        ' customers, so the customer name column is shown from then on.
                        If CType(DetailTable.Rows(i - 1)("TOKSK_CD"), String) <> CType(DetailTable.Rows(i)("TOKSK_CD"), String) Then
                            .Columns(CInt(enmCol.TokskRm)).Visible = True
                        End If
                    End If

                    '日付の初期表示
                    If i = 0 Then
                        ' Date, voucher number and customer name are written only on a voucher's
                        ' first line, here for the very first detail.
                        .Cells(intRow, CInt(enmCol.Ymd)).Text = Com06.Com06_DayFmt(CType(drMeisai("DEN_YMD"), String))
                        .Cells(intRow, CInt(enmCol.DenNo)).Text = CType(drMeisai("DEN_NO"), String)
                        .Cells(intRow, CInt(enmCol.TokskRm)).Text = CType(drMeisai("TOKSK_RM"), String)

                        '2行目以降
                    Else
                        '伝票合計行の表示
                        '1行前のデータとデータNoを比較
                        If CType(DetailTable.Rows(i - 1)("DATA_NO"), Integer) <> CType(DetailTable.Rows(i)("DATA_NO"), Integer) Then

                            '伝票合計表示
                            .AddRows(intRow, 1)
                            ' The row just inserted at intRow is the subtotal of the voucher that
                            ' ended with the previous detail. Vouchers are split only where
                            ' DATA_NO changes between adjacent rows, so the table must keep each
                            ' voucher's lines together or one voucher yields several subtotals.
                            .Rows(intRow).BackColor = System.Drawing.Color.LightGray
                            .Rows(intRow).ForeColor = System.Drawing.Color.Blue
                            ' The subtotal carries the finished voucher's category and DATA_NO, so
                            ' double-clicking it opens that voucher too.
                            .Cells(intRow, CInt(enmCol.DenBnrCd)).Value = CType(DetailTable.Rows(i - 1)("DEN_BNR_CD"), String)
                            .Cells(intRow, CInt(enmCol.DataNo)).Value = CType(DetailTable.Rows(i - 1)("DATA_NO"), Integer)
                            .Cells(intRow, CInt(enmCol.Hinmei)).Text = "伝票計"
                            ' Category "5" means a sales voucher, whose total goes in the sales
                            ' column; every other category goes in the receipt column.
                            If CType(.Cells(intRow, CInt(enmCol.DenBnrCd)).Value, String) = "5" Then
                                .Cells(intRow, CInt(enmCol.UriKin)).Value = denTotalNyu

                            Else
                                .Cells(intRow, CInt(enmCol.NyuKin)).Value = denTotalNyu
                            End If

                            '行数加算及び伝票合計額初期化
                            intRow += 1
                            ' The new voucher's first line now goes below the subtotal, with the
                            ' total starting again from zero.
                            denTotalNyu = 0

                            ' First line of the new voucher gets the date, voucher number and
                            ' customer name.
                            .Cells(intRow, CInt(enmCol.Ymd)).Text = Com06.Com06_DayFmt(CType(drMeisai("DEN_YMD"), String))
                            .Cells(intRow, CInt(enmCol.DenNo)).Text = CType(drMeisai("DEN_NO"), String)
                            .Cells(intRow, CInt(enmCol.TokskRm)).Text = CType(drMeisai("TOKSK_RM"), String)

                        End If

                    End If

                    '伝票分類・データNo
                    .Cells(intRow, CInt(enmCol.DenBnrCd)).Value = CType(drMeisai("DEN_BNR_CD"), String)
                    ' DATA_NO in hidden column 1 is what the double-click handler passes to the
                    ' entry program.
                    .Cells(intRow, CInt(enmCol.DataNo)).Value = CType(drMeisai("DATA_NO"), Integer)
                    '伝区

                    .Cells(intRow, CInt(enmCol.DenkuNm)).Text = CType(drMeisai("DENKU_RM"), String)
                    '品名
                    .Cells(intRow, CInt(enmCol.Hinmei)).Text = CType(drMeisai("HIN_NM1"), String) & " " & CType(drMeisai("KIKAKU"), String)

                    '売上用
                    If CType(.Cells(intRow, CInt(enmCol.DenBnrCd)).Value, String) = "5" Then

                        ' A line number at or above gunyTAX_LAST_LINE_NO is the voucher's tax
                        ' line: only its lump tax is shown and added, with no quantity or price.
                        If CType(drMeisai("LINE_NO"), Integer) >= gunyTAX_LAST_LINE_NO Then
                            '最終行の場合の処理
                            .Cells(intRow, (CInt(enmCol.UriKin))).Value = CType(drMeisai("IKKATUZEI"), Decimal)
                            '伝票合計額の計算
                            denTotalNyu += CType(drMeisai("IKKATUZEI"), Decimal)
                        Else
                            ' Ordinary sales line. E.g. lines of KIN 1000 and 2000 plus a tax line
                            ' of 300 give a voucher subtotal of 3300.
                            .Cells(intRow, (CInt(enmCol.Sur))).Value = CType(drMeisai("SUR"), Decimal)
                            .Cells(intRow, (CInt(enmCol.Tanka))).Value = CType(drMeisai("TANKA"), Decimal)
                            .Cells(intRow, (CInt(enmCol.UriKin))).Value = CType(drMeisai("KIN"), Decimal)
                            '伝票合計額の計算
                            denTotalNyu += CType(drMeisai("KIN"), Decimal)
                        End If

                        .Cells(intRow, CInt(enmCol.Kazei)).Text = CType(drMeisai("KAZEI_RM"), String)
                        .Cells(intRow, CInt(enmCol.Zeirit)).Value = CType(drMeisai("ZEIRIT"), Integer)


                    Else
                        ' Receipt-type lines show only their amount, in the receipt column.
                        .Cells(intRow, (CInt(enmCol.NyuKin))).Value = CType(drMeisai("KIN"), Decimal)
                        '伝票合計額の計算
                        denTotalNyu += CType(drMeisai("KIN"), Decimal)
                    End If

                    ' Advances past this detail. intRow stays ahead of i by the number of
                    ' subtotals inserted so far.
                    intRow += 1

                    '進行状況画面のカウントアップ
                    If Not m_frmSyori Is Nothing Then

                        ' DoEvents lets the progress screen process a click on its cancel button
                        ' before the flag is read.
                        Call m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()

                        '中止された時の戻り処理
                        If m_frmSyori.CancelClicked = True Then
                            ' Exit Try skips the final subtotal and leaves intRtn at -255. The
                            ' Finally block then shows this message, and the grid remains partly
                            ' filled.
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next

                '最終行の伝票計追加ロジック
                If DetailTable.Rows.Count > 0 Then

                    ' The loop inserts a subtotal only when DATA_NO changes, so the last voucher's
                    ' subtotal is added here from the last detail's values. An empty table gets no
                    ' rows at all.
                    .AddRows(intRow, 1)
                    .Rows(intRow).BackColor = System.Drawing.Color.LightGray
                    .Rows(intRow).ForeColor = System.Drawing.Color.Blue

                    .Cells(intRow, CInt(enmCol.DenBnrCd)).Value = CType(DetailTable.Rows(DetailTable.Rows.Count - 1)("DEN_BNR_CD"), String)
                    .Cells(intRow, CInt(enmCol.DataNo)).Value = CType(DetailTable.Rows(DetailTable.Rows.Count - 1)("DATA_NO"), Integer)
                    .Cells(intRow, CInt(enmCol.Hinmei)).Text = "伝票計"
                    If CType(.Cells(intRow, CInt(enmCol.DenBnrCd)).Value, String) = "5" Then
                        .Cells(intRow, CInt(enmCol.UriKin)).Value = denTotalNyu
                    Else
                        .Cells(intRow, CInt(enmCol.NyuKin)).Value = denTotalNyu
                    End If

                End If

            End With

            ' Reached only when the loop completed without cancel or exception.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Stays -255 after an exception or cancel.
        Return intRtn

    End Function

#End Region

    '=====================================================================================
    '   スプレッドイベント
    '=====================================================================================

#Region "スプレッドイベント"

    ''' <summary>明細スプレッドでのダブルクリック</summary>
    Private Sub DetailSpread_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) _
                                    Handles DetailSpread.CellDoubleClick

        Dim strErrMsg As String = ""    ' メッセージ出力用文字列
        Dim intRtn As Integer           ' 関数戻り値
        Dim lngHwndNyu As IntPtr        ' 入力画面ハンドル
        Dim intKengen As Integer        ' 操作権限
        Dim strCommandLine As String    ' 伝票入力の起動時パラメータ設定用
        Dim strExecPath As String       ' 起動するソースのパス
        Dim strPgid As String           ' プログラムＩＤ
        Dim strDenb As String           ' DENB指定（入力画面起動時の判定）
        Dim strLink As String           ' リンク先（出力メッセージ用）
        Dim strUsePgId As String        ' 起動中プログラムID
        Dim strUsePgName As String      ' 起動中プログラム名

        Try

            ' The form stays disabled with a wait cursor through the whole launch and wait loop;
            ' the Finally block restores both on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Hidden column 0 holds the voucher category, so category "5" opens sales entry and
            ' anything else opens receipt entry. This holds for subtotal rows as well.
            If Trim(spd1_Sheet1.Cells(e.Row, 0).Text) = "5" Then
                strPgid = "D11"
                strLink = "売上"
                strExecPath = "FkHb_D11.exe"
            Else

                strPgid = "D71"
                strLink = "入金"
                strExecPath = "FkHb_D71.exe"
            End If

            '起動するPG権限の取得
            intRtn = FK01.FK01_GetKengen(strPgid, gstrInpMan, intKengen, strErrMsg)
            ' A failed permission lookup ends here, and the Finally block shows whatever message
            ' the call returned.
            If intRtn <> 0 Then
                Exit Sub
            End If

            Dim strProgPath As String = ""
            'メニュープログラムフルパスを作成
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strExecPath, strProgPath)
            '起動するPG権限の取得
            If Not (FK01.FK01_Kengen_CanEdit(intKengen) Or FK01.FK01_Kengen_CanSyokai(intKengen)) Then
                '入力権限が無ければ、処理をしない
                Exit Sub
            End If

            ' Hidden column 1 holds DATA_NO. A row without one, such as a blank row, opens
            ' nothing.
            strDenb = Trim(spd1_Sheet1.Cells(e.Row, 1).Text)
            If strDenb = "" Then
                Exit Sub
            End If
            ' Space-separated arguments in a fixed order: company, input person, terminal,
            ' terminal name, "0", the literal mode word and the DATA_NO. The launched program must
            ' parse them in that order.
            strCommandLine = FK01.gstrKaiCd & " " & gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0" & " " & "即時修正 " & strDenb
            '入力画面を開く
            intRtn = FK01.FK01_FncCheckHyojiPG(strPgid, lngHwndNyu, strErrMsg)
            ' Negative means the check failed; 15 means that entry screen is already displayed.
            ' Either way nothing is launched.
            If intRtn < 0 Then
                '異常終了
                Exit Sub
            ElseIf intRtn = 15 Then
                MessageBox.Show(strLink & "入力画面は表示中です。先に" & strLink & "入力画面を閉じてください", "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            'PG起動権限チェック(起動中の画面を遷移して使用している場合を想定  使用中の画面に権限があるかチェック)
            strUsePgId = ""
            strUsePgName = ""
            ' A positive return means the program is in use elsewhere, and the message names the
            ' program found in use. A negative return exits with the callee's message.
            intRtn = FK01.FK01_FncEntry_PGID(strPgid, strUsePgId, strUsePgName, strErrMsg, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then  '入力権限無し
                    strErrMsg = "他の端末で 『" & strUsePgName & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & strLink & "入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'プロセス起動
            If System.Diagnostics.Process.Start(strProgPath, strCommandLine) Is Nothing Then
                ' A Nothing result from Process.Start means no new process was started.
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            Else

                '入力画面が開かれるまで待機
                Dim intWaitCount As Integer = 0
                ' Polls every 100 ms until the new program's window handle is registered.
                ' ReadPgHandle returns 15 while no row matches, so only 15 keeps waiting.
                Do

                    '待機
                    System.Threading.Thread.Sleep(100)

                    'データベースを読込
                    intRtn = ReadPgHandle(strPgid, strErrMsg)
                    If intRtn = 15 Then
                        '再度読込
                        intWaitCount = intWaitCount + 1
                        ' The loop gives up after the 51st unsuccessful poll, about 5.1 seconds,
                        ' without showing a message.
                        If intWaitCount > 50 Then
                            Exit Sub
                        End If
                    Else
                        ' Any return other than 15 ends the wait: 0 means the window is
                        ' registered; -255 means an error ReadPgHandle has already shown.
                        Exit Sub
                    End If
                Loop

            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Runs on every exit path, including the early Exit Sub branches, so the form is never
            ' left disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 該当PGの起動状況の読込
    ''' </summary>
    ''' <param name="PI_PgId"> チェック対象PGID</param>
    ''' <param name="PO_ErrMsg"> エラーメッセージ</param>
    ''' <returns> 成否</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when a row matches, 15 for the Inv result, and -255 on any error. Errors are
        ' shown here rather than handed back.
        Dim strSql As String                    ''<データ読込用SQL>

        Dim ds As System.Data.DataSet = Nothing
        Dim ErrCode As Com01Def.Com01Err

        '戻り値初期化
        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            ' An empty id after trimming returns -255, which ends the caller's wait loop.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            strSql = ""
            ' Only rows with a non-zero HWND for this program, terminal and company count, so a
            ' registered window handle means the program's window exists.
            strSql &= "SELECT HWND FROM C14_ACTIVE_PG "
            strSql &= " WHERE"
            strSql &= "   HWND <> 0 AND "
            ' Doubling single quotes keeps each value a single SQL string literal.
            strSql &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New System.Data.DataSet
            ' A negative code is a read failure. The Inv code is then mapped to 15, which the
            ' caller treats as "retry".
            ErrCode = gcnnMain.ExecuteAdapter(strSql, ds, "")
            If ErrCode < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            End If
            If ErrCode = Com01Def.Com01Err.Inv Then
                Return 15
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' The message is shown here and then cleared, so the caller receives an empty message
            ' and does not show it a second time.
            If PO_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(PO_ErrMsg, "請求一覧表", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

    End Function

#End Region

End Class
