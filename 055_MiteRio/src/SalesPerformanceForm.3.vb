' Builds and runs the sales performance screen's spreadsheet: styles the grid, checks the search
' conditions, fetches the summary data and writes it into one sheet per result table. The search
' button drives the main flow in this order: disable the form, validate with FncErrCheck, load
' m_Joken and m_ds in GetJissekiData, then render with ShowData while the progress form m_frmSyori
' shows progress and offers cancel. The detail button reopens the search after a dialog is
' confirmed. Every routine reports its own errors in a message box and returns RTN_OK or RTN_ERR,
' so callers only test the result.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------------------------
    '機能：スプレッドの見出し等の設定を行う
    '引数：なし
    '戻値：0=正常終了、0以外=異常終了
    '-----------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        ' strErrMsg is passed to every style helper; whatever text it holds when Finally runs is
        ' shown once there.
        Dim strErrMsg As String = ""
        ' The result stays RTN_ERR unless every step below finishes, so any early Exit Try reports
        ' failure.
        Dim intRetCd As Integer = RTN_ERR

        Try

            '---------------------------------------------------
            '共通設定
            '---------------------------------------------------
            'フォーカスインデケータの設定
            SpdComm.SetFocusIndicator(SpreadView)

            '入力マップの設定（×エンターマップ／○Ｘ方向マップ）
            '※スプレッド自身にフォーカスの在る場合はＸ方向マップ、何もない場合はエンターマップ
            SpdComm.ChangeInputmap(SpreadView)

            '操作モードをオリジナルに設定（行選択不可）
            spd1_Sheet1.OperationMode = OperationMode.Normal

            '行ヘッダを非表示
            spd1_Sheet1.RowHeader.Visible = False

            '---------------------------------------------------
            'スタイルの設定
            '---------------------------------------------------
            '文字（左寄せ、中央）
            If SpdComm.AddNamedStyle_Text(SpreadView, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try skips the remaining styles and the header colours but still runs
                ' Finally, so the message is shown.
                Exit Try
            End If

            '文字（右寄せ、中央）
            If SpdComm.AddNamedStyle_Text(SpreadView, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '通貨(整数部14桁、小数部0桁、マイナス）
            If SpdComm.AddNamedStyle_Currency(SpreadView, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                ' The currency style allows 0 decimals and a range of plus or minus 14 nines, so
                ' whole amounts up to 99,999,999,999,999 fit.
                Exit Try
            End If
            '率(整数部14桁、小数部1桁、マイナス）
            If SpdComm.AddNamedStyle_Currency(SpreadView, C_STYLENAME_RITU, 1, -99999999999999.9, 99999999999999.9, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                ' The rate style has the same range with one decimal; ShowData applies it only to
                ' the upper row of columns 5 and 9.
                Exit Try
            End If
            '---------------------------------------------------
            '明細部 表示設定
            '---------------------------------------------------
            '売上
            spd1_Sheet1.ColumnHeader.Columns(1).BackColor = FK01.gcolorLightBlue
            '前期
            spd1_Sheet1.ColumnHeader.Columns(6, 9).BackColor = FK01.gcolorLightBlue

            ' Reached only when all four named styles were registered; ShowData relies on these
            ' style names.
            intRetCd = RTN_OK

        Catch ex As Exception
            ' GetFrame(0) is the frame of the current method, so the message names this class and
            ' method, not the caller.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' The caption "売上実績表" is shared by every message box on this screen.
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRetCd

    End Function

    '-----------------------------------------------------------------------------------------
    '機能：詳細ボタン押下時処理
    '引数：sender   : イベント作成先
    '　　：e        : イベント発生時のオブジェクト
    '戻値：なし
    '-----------------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Holds only an exception text; a cancelled dialog leaves it empty, so nothing is shown.
        Dim strErrMsg As String = ""
        Dim frm As DetailForm = Nothing

        Try
            ' The detail dialog is modal with this form as owner, so the search screen stays
            ' blocked until it closes.
            frm = New DetailForm
            ' Any result other than OK, such as closing the dialog, ends here and keeps the
            ' current grid.
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            ' Reruns the full search with null arguments, so the grid is rebuilt with the current
            ' conditions after the dialog is confirmed.
            btnSearch_Click(Nothing, Nothing)


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' Restores input in case the failure happened inside the search after it had disabled
            ' the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The dialog is disposed in Finally whether it was confirmed, cancelled or failed.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    '機能：検索ボタン押下時処理
    '引数：sender   : イベント作成先
    '　　：e        : イベント発生時のオブジェクト
    '戻値：なし
    '-----------------------------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Only exceptions and the zero-result case set this; the helper routines show their own
        ' messages.
        Dim strErrMsg As String = ""

        Try

            '------------------------------
            '画面コントロールの入力制限
            '------------------------------
            Me.Enabled = False
            ' The form is locked, the grid hidden and the F10 and F11 keys disabled before any
            ' check, so the old result can't be used while a new one is built.
            Me.Cursor = Cursors.WaitCursor
            Me.SpreadView.Visible = False
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
            ' m_mode returns to Init here and moves to Display only after a successful render.
            m_mode = MyMode.Init

            ' FncErrCheck has already shown its message, so this just stops; Finally re-enables
            ' the form.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The operation log records the chosen report and period 1 before any data is read.
            FK01_WriteOpeLog("集計", cboTyohyo.Text & ", 期間1: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text)

            '----------------------
            '進捗表示
            '----------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            ' The progress form is created with two stage labels, one for fetching and one for
            ' showing, and its bar is reset before the fetch.
            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------
            'データ取得
            '----------------------
            If GetJissekiData() < 0 Then
                ' GetJissekiData shows its own error, so this only exits.
                Exit Sub
            ElseIf m_ds.Tables(0).Rows.Count <= 1 Then
                ' A first table with one row or fewer is treated as empty; ShowData paints the
                ' last record of each sheet in the total colours.
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            '--------------------------------
            'スプレッドに集計結果を表示する
            '--------------------------------
            If ShowData() < 0 Then
                ' ShowData has already reported failure or cancellation; the grid stays hidden.
                Exit Sub
            End If

            ' The grid is shown only after it is fully built.
            Me.SpreadView.Visible = True
            ' Activating column 1 and scrolling it to the top left first resets the scroll
            ' position.
            Me.SpreadView.ActiveSheet.SetActiveCell(0, 1)
            Me.SpreadView.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            ' The cursor then moves back to the first cell, and Nearest scrolls no further.
            Me.SpreadView.ActiveSheet.SetActiveCell(0, 0)
            Me.SpreadView.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Called with the form handle before the progress form closes; Finally makes the same
            ' call on paths that end early.
            FK01_FncToTopGamen(Me.Handle, strErrMsg)

            '------------------
            '後処理
            '------------------
            m_frmSyori.Close()
            ' Clearing the field marks the progress form as closed, so Finally does not close it
            ' again.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '------------------------------
            '画面モードを「表示」に変える
            '------------------------------
            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            ' The exception text goes to Finally, which shows it after the form is unlocked.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            ' This inner Try ignores any failure while closing the progress form, so the form is
            ' still unlocked and the message still shown.
            Try
                ' m_frmSyori is still set only when the search ended early, by error, cancellation
                ' or zero results.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            ' Unlocking here covers every exit path, including the early Exit Sub after a failed
            ' check.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Shows the zero-result text or the exception text; the helper routines' messages were
            ' already shown.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '-----------------------------------------------------------------------------------------
    '機能：エラーチェックを行う
    '引数：なし
    '戻値：0=正常終了、0以外=異常終了
    '-----------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Returns RTN_ERR for a bad range or an exception, and RTN_OK only after both region
        ' checks pass.
        Dim intRtn As Integer = RTN_ERR
        ' Range errors are shown inside the regions; this text reaches Finally only from the Catch
        ' block.
        Dim strErrMsg As String = ""

        Try

#Region " 期間入力チェック "

            '期間１（自）＞（至）の場合、エラーとする
            If txtKikanTo.Text <> "        " AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ' Dates are compared as strings, so both fields must have the same fixed-width
                ' format; "12345678" > "12345600" fails. A To value of eight spaces means empty
                ' and skips the check.
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間1の範囲指定が不正です"
            ElseIf chkKikanSiyo.Checked AndAlso txtKikanTo2.Text <> "        " AndAlso txtKikanFr2.Text > txtKikanTo2.Text Then
                '期間２（自）＞（至）の場合、エラーとする
                Me.ActiveControl = txtKikanTo2
                strErrMsg = "期間2の範囲指定が不正です"
            End If

            If strErrMsg <> "" Then
                ' The form is unlocked before the message so the focus set above takes effect and
                ' the user can correct the field.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Clearing the text stops Finally from showing the same message a second time.
                strErrMsg = ""
                Exit Function
            End If

#End Region

#Region " タイトルコード（自）とタイトルコード（至）のチェック "

            'タイトルコードコード（自）＞（至）の場合、エラーとする
            If Trim(txtTitleCdFr.Text) <> "" And Trim(txtTitleCdTo.Text) <> "" AndAlso txtTitleCdFr.Text > txtTitleCdTo.Text Then

                '該当のコントロールにフォーカスをセット
                Me.ActiveControl = txtTitleCdFr
                ' Both title codes must be non-blank after trimming; the comparison itself uses
                ' the untrimmed text as an ordinal string order.
                strErrMsg = lblTitle.Text & "の範囲指定が不正です"

            ElseIf Trim(txtTitleCdFr2.Text) <> "" And Trim(txtTitleCdTo2.Text) <> "" AndAlso txtTitleCdFr2.Text > txtTitleCdTo2.Text Then
                'タイトルコード２（自）＞（至）の場合、エラーとする

                '該当のコントロールにフォーカスをセット
                Me.ActiveControl = txtTitleCdFr2
                ' Title code 2 is checked only when range 1 passed; the label text names the field
                ' in the message.
                strErrMsg = lblTitle2.Text & "の範囲指定が不正です"

            End If

            If strErrMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
                Exit Function
            End If
#End Region


            ' Reached only when neither region found an error.
            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '-----------------------------------------------------------------------------------------
    '機能：データ取得
    '引数：なし
    '戻値：0=正常終了、0以外=異常終了
    '-----------------------------------------------------------------------------------------
    Private Function GetJissekiData() As Integer
        ' GetData can set this text; it is shown once in Finally.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = RTN_ERR

        Try

            ' m_Joken is filled from the controls before the fetch; ShowData reads UseKikan2,
            ' Hyoji_HinType, Tyohyo and KaiSheet from it afterwards.
            With m_Joken
                ' The combo index is cast straight to the report type, so the item order must
                ' match the enum order.
                .Tyohyo = CType(cboTyohyo.SelectedIndex, SalesSummaryReport.ReportType)
                .HinBnrNo = cboHinBnr.SelectedIndex
                ' Title codes and names are trimmed, but period texts are kept as typed, so the
                ' blank value of eight spaces passes through unchanged.
                .TitleCdFr = Trim(txtTitleCdFr.Text)
                .TitleNmFr = Trim(lblTitleRmFr.Text)
                .TitleCdTo = Trim(txtTitleCdTo.Text)
                .TitleNmTo = Trim(lblTitleRmTo.Text)
                .TitleCdFr2 = Trim(txtTitleCdFr2.Text)
                .TitleNmFr2 = Trim(lblTitleRmFr2.Text)
                .TitleCdTo2 = Trim(txtTitleCdTo2.Text)
                .TitleNmTo2 = Trim(lblTitleRmTo2.Text)
                .KikanFr = txtKikanFr.Text
                .KikanTo = txtKikanTo.Text
                .KikanFr2 = txtKikanFr2.Text
                .KikanTo2 = txtKikanTo2.Text
                .UseKikan2 = Me.chkKikanSiyo.Checked
                ' The business code comes from the selected item's Tag; with no selection this
                ' raises an exception that Catch turns into a message.
                .JigyouCd = cboJigyou.SelectedItem.Tag.ToString
            End With

            ' The previous result is disposed before a new set is made, so m_ds always holds only
            ' the latest search.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            ' GetData fills m_ds; a negative return leaves intRtn at RTN_ERR.
            If SalesSummaryReport.GetData(m_ds, strErrMsg) < 0 Then
                Exit Try
            End If

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                Dim msgButton As MessageBoxButtons = MessageBoxButtons.OK
                Dim msgIcon As MessageBoxIcon = MessageBoxIcon.Exclamation

                MessageBox.Show(strErrMsg, "売上実績表", msgButton, msgIcon)
            End If
        End Try

        Return intRtn

    End Function

    '-----------------------------------------------------------------------------------------
    '機能：スプレッドの表にデータを表示する
    '引数：なし
    '戻値：0=正常終了、0以外=異常終了
    '-----------------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        ' Set by a failed sheet copy, by cancellation or by an exception, and shown once in
        ' Finally.
        Dim strErrMsg As String = ""
        ' Spread row where the next record is written; each record takes two rows.
        Dim intRowStartPos As Integer = 0
        Dim dt As DataTable
        ' Stays RTN_ERR unless every table is rendered without cancellation.
        Dim intRtn As Integer = RTN_ERR

        ' Sheets are removed from the last index down so earlier indexes stay valid; sheet 0 is
        ' kept as the template for copies.
        Try
            'Spreadシート数分ループ（コピー用シート作成のため、連番逆順）
            For i As Integer = SpreadView.Sheets.Count - 1 To 1 Step -1
                '2番目以降のシートがある場合は削除
                SpreadView.Sheets.RemoveAt(i)
            Next

            ' The headings are set on sheet 0 before any copy, so every cloned sheet inherits
            ' them.
            SetTiltle_Spread()

            'データのあるシート数分ループ
            For n As Integer = 0 To m_ds.Tables.Count - 1
                dt = m_ds.Tables(n)
                ' The first table reuses sheet 0; later tables get copies of it.
                If n = 0 Then
                    ' Names longer than C_DSN_START_ROW characters are cut to that length; with a
                    ' limit of 10, a 15-character name keeps its first 10.
                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > C_DSN_START_ROW Then
                        spd1_Sheet1.SheetName = SpdComm.CheckSameSheetNm(SpreadView, CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, C_DSN_START_ROW), False, 0)
                    ElseIf CStr(dt.Rows(0)("SYUKEI_NM_1")) = "" Then
                        ' An empty name becomes one full-width space, since a blank sheet name is
                        ' not used here; only sheet 0 gets this case.
                        spd1_Sheet1.SheetName = "　"
                    Else
                        spd1_Sheet1.SheetName = SpdComm.CheckSameSheetNm(SpreadView, CStr(dt.Rows(0)("SYUKEI_NM_1")), False, 0)
                    End If

                Else
                    Dim cp As SheetView = Nothing
                    'シート名に一意な値を付加する為，複数シートを同時に利用するときは必ず
                    'オブジェクトのコピーを作成する（SheetView.Clone()で該当シートの複製は可能）
                    cp = DirectCast(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(SpreadView.Sheets(0), "CopySheet"), "CopySheet"), SheetView)

                    ' A failed copy stops rendering with a message; sheets already built stay in
                    ' the control.
                    If cp Is Nothing Then
                        'シートのコピーに失敗しました
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If
                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > C_DSN_START_ROW Then
                        cp.SheetName = SpdComm.CheckSameSheetNm(SpreadView, CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, C_DSN_START_ROW), False, 0)
                    Else
                        cp.SheetName = SpdComm.CheckSameSheetNm(SpreadView, CStr(dt.Rows(0)("SYUKEI_NM_1")), False, 0)
                    End If
                    ' The new sheet is added last, so index Sheets.Count - 1 below is always the
                    ' sheet for table n.
                    SpreadView.Sheets.Add(cp)
                    ' Row placement restarts at the top of each new sheet.
                    intRowStartPos = 0
                End If
                ' Despite its name, SPDROW is a sheet index: the last sheet, built just now.
                Dim SPDROW As Integer = SpreadView.Sheets.Count - 1
                With SpreadView.Sheets(SPDROW)
                    '指定シートの行数再設定
                    .RowCount = 0
                    ' Clearing to zero first drops old rows; two rows per record, so 3 records
                    ' give 6 rows, record ii at rows 2*ii and 2*ii+1.
                    .RowCount = dt.Rows.Count * 2
                    '集計キー2の前までの列
                    .Cells(0, 0, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT
                    '数値列
                    .Cells(0, 2, .RowCount - 1, 9).StyleName = C_STYLENAME_CURRENCY

                    '率の書式を設定
                    For i As Integer = 0 To .RowCount - 1 Step 2
                        ' Only the upper row of each pair holds the gross-profit rate in columns 5
                        ' and 9; the lower row keeps the currency style for the profit amount.
                        .Cells(i, 5).StyleName = C_STYLENAME_RITU
                        .Cells(i, 9).StyleName = C_STYLENAME_RITU
                    Next


                    '明細
                    For ii As Integer = 0 To dt.Rows.Count - 1
                        Dim dr As DataRow = dt.Rows(ii)

                        ' Records whose second name ends with "合計 *" are subtotal lines: both rows
                        ' turn gray and the name is not indented.
                        If CStr(dr("SYUKEI_NM_2")).EndsWith("合計 *") Then
                            .Rows(intRowStartPos, intRowStartPos + 1).BackColor = Color.LightGray
                        End If

                        '集計キー１の変わり目毎に設定（２行表示があるため）
                        If (ii = 0 OrElse CStr(dt.Rows(ii - 1)("SYUKEI_1")) <> CStr(dr("SYUKEI_1"))) Then
                            .Cells(intRowStartPos, 0).Text = CStr(dr("SYUKEI_1"))
                            .Cells(intRowStartPos + 1, 0).Text = "　" & CStr(dr("SYUKEI_NM_1"))
                        End If
                        .Cells(intRowStartPos, 1).Text = CStr(dr("SYUKEI_2"))
                        If CStr(dr("SYUKEI_NM_2")).EndsWith("合計 *") Then
                            .Cells(intRowStartPos + 1, 1).Text = CStr(dr("SYUKEI_NM_2"))
                        Else
                            .Cells(intRowStartPos + 1, 1).Text = "　" & CStr(dr("SYUKEI_NM_2"))
                        End If

                        '前年対比の表示設定(集計単位1行目→数量、2行目→金額）
                        If m_Joken.Hyoji_HinType Then
                            '売上
                            .Cells(intRowStartPos, 2).Value = CDec(dr("1_SUR_URI"))
                            .Cells(intRowStartPos + 1, 2).Value = CDec(dr("1_URI"))
                            '返品
                            .Cells(intRowStartPos, 3).Value = CDec(dr("1_SUR_HEN"))
                            .Cells(intRowStartPos + 1, 3).Value = CDec(dr("1_URI_IGAI"))
                            '純売上
                            .Cells(intRowStartPos, 4).Value = CDec(dr("1_SUR_JUN"))
                            .Cells(intRowStartPos + 1, 4).Value = CDec(dr("1_JUN_URI"))
                            '粗利率
                            .Cells(intRowStartPos, 5).Value = Me.Calc_ArariRitu(CDec(dr("1_ARA")), CDec(dr("1_JUN_URI")))
                            '粗利
                            .Cells(intRowStartPos + 1, 5).Value = CDec(dr("1_ARA"))

                            ' Period 2 values fill columns 6 to 9 only when it was used; otherwise
                            ' those cells stay empty.
                            If m_Joken.UseKikan2 Then
                                '売上
                                .Cells(intRowStartPos, 6).Value = CDec(dr("2_SUR_URI"))
                                .Cells(intRowStartPos + 1, 6).Value = CDec(dr("2_URI"))
                                '返品
                                .Cells(intRowStartPos, 7).Value = CDec(dr("2_SUR_HEN"))
                                .Cells(intRowStartPos + 1, 7).Value = CDec(dr("2_URI_IGAI"))
                                '純売上
                                .Cells(intRowStartPos, 8).Value = CDec(dr("2_SUR_JUN"))
                                .Cells(intRowStartPos + 1, 8).Value = CDec(dr("2_JUN_URI"))
                                '粗利率
                                .Cells(intRowStartPos, 9).Value = Me.Calc_ArariRitu(CDec(dr("2_ARA")), CDec(dr("2_JUN_URI")))
                                '粗利
                                .Cells(intRowStartPos + 1, 9).Value = CDec(dr("2_ARA"))
                            End If
                        Else
                            '売上
                            .Cells(intRowStartPos + 1, 2).Value = CDec(dr("1_URI"))
                            '返品
                            .Cells(intRowStartPos, 3).Value = CDec(dr("1_HEN"))
                            '値引き
                            .Cells(intRowStartPos + 1, 3).Value = CDec(dr("1_NEB"))
                            '計
                            .Cells(intRowStartPos, 4).Value = CDec(dr("1_KEI"))
                            '純売上
                            .Cells(intRowStartPos + 1, 4).Value = CDec(dr("1_JUN_URI"))
                            '粗利率
                            .Cells(intRowStartPos, 5).Value = Me.Calc_ArariRitu(CDec(dr("1_ARA")), CDec(dr("1_JUN_URI")))
                            '粗利
                            .Cells(intRowStartPos + 1, 5).Value = CDec(dr("1_ARA"))

                            If m_Joken.UseKikan2 Then
                                '売上
                                .Cells(intRowStartPos + 1, 6).Value = CDec(dr("2_URI"))
                                '返品
                                .Cells(intRowStartPos, 7).Value = CDec(dr("2_HEN"))
                                '値引き
                                .Cells(intRowStartPos + 1, 7).Value = CDec(dr("2_NEB"))
                                '計
                                .Cells(intRowStartPos, 8).Value = CDec(dr("2_KEI"))
                                '純売上
                                .Cells(intRowStartPos + 1, 8).Value = CDec(dr("2_JUN_URI"))
                                '粗利率
                                .Cells(intRowStartPos, 9).Value = Me.Calc_ArariRitu(CDec(dr("2_ARA")), CDec(dr("2_JUN_URI")))
                                '粗利
                                .Cells(intRowStartPos + 1, 9).Value = CDec(dr("2_ARA"))
                            End If
                        End If

                        ' When the next record has the same first key, the line starts at column
                        ' 1, leaving column 0 open so the group reads as one block; at the last
                        ' record or a key change it starts at column 0 and spans every column.
                        If ((ii <> dt.Rows.Count - 1) AndAlso (CStr(dr("SYUKEI_1")) = CStr(dt.Rows(ii + 1)("SYUKEI_1")))) Then
                            SpdWriteKeisen(intRowStartPos, 1, 2, .ColumnCount - 1, False, False, False, True, False, False)
                        Else
                            SpdWriteKeisen(intRowStartPos, 0, 2, .ColumnCount, False, False, False, True, False, False)
                        End If

                        ' Each record advances the bar once; DoEvents lets the progress form
                        ' handle a cancel click between records.
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            ' Cancelling leaves the partly built sheet and returns RTN_ERR, so the
                            ' search keeps the grid hidden.
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        ' Moves to the next pair of rows.
                        intRowStartPos += 2
                    Next
                    ' The last two rows of every sheet, the final record, get the total colours,
                    ' replacing any gray set above.
                    With .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1)
                        .BackColor = FK01.gcolorGokeiBack
                        .ForeColor = FK01.gcolorGokeiFore
                    End With
                End With
            Next

            '契約別で契約総枚数を表示する場合、行ビュー枚数を変更する
            If m_Joken.Tyohyo > SalesSummaryReport.ReportType.Tanto AndAlso m_Joken.KaiSheet = True Then
                ' For report types after Tanto with KaiSheet set, the last sheet keeps its bottom
                ' four rows, two records, frozen and in the total colours.
                With SpreadView.Sheets(SpreadView.Sheets.Count - 1)
                    '枚数行数分数量行と金額行の4行を下部固定にする
                    .FrozenTrailingRowCount = 4
                    .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End With
            End If

            '------------------------------
            '画面モードを「表示」に変える
            '------------------------------
            SubChangeMode(MyMode.Display)

            ' Reached only when every table was rendered and the user did not cancel.
            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' Covers a failed copy, a cancellation and exceptions such as a missing column or
                ' a value CDec can't convert.
                MessageBox.Show(strErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

End Class
