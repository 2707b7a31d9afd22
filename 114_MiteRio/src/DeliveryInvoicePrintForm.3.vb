' Lists sales slips for delivery invoice printing, and when launched for a direct sale slip it
' runs a search and may print that one slip without showing the form. A search runs FncErrCheck,
' then ReadData to load m_Joken and _dataSet, then an optional WebReport user filter over
' m_dtDenpyo, then ShowData to fill spdBody_Sheet1. The shared m_frmSyori progress window is
' opened before the read and closed at the end. The load handler, the F1 key and an OK from the
' detail dialog all lead to btnSearch_Click. Most routines collect their error text in a local
' strErrMsg and show it once in Finally, and every function here returns 0 on success and -255
' otherwise.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

#Region "フォームイベント"

    '==========================================================================
    ' フォームロード処理
    '==========================================================================
    Private Sub FRM_DL11_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Filled by the catch block or by a failed step, then shown by Finally, which also
        ' switches the screen to the error mode.
        Dim strErrMsg As String = ""
        Dim nRet As Integer

        Try

            '-----------------------------------------------
            ' アクティブフォームの設定
            '-----------------------------------------------
            nRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            ' A negative result ends loading quietly, unless the callee put text into strErrMsg,
            ' in which case Finally shows it.
            If nRet < 0 Then
                Exit Sub
            End If

            '-----------------------------------------------
            ' ショートカットキーの設定
            '-----------------------------------------------
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '-----------------------------------------------------------------------
            ' 売上即伝の場合
            ' airOrderから呼び出し対応 ここから
            '-----------------------------------------------------------------------
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "売上即伝" Then

                ' Length > 3 guarantees that index 3 exists. A blank slip number is set as the
                ' error text, so Finally shows it and switches to the error mode instead of
                ' running a search.
                If FK01.gstrAddParam(3).Trim = "" Then
                    strErrMsg = "即伝発行する売上データNoが指定されていません"
                    Exit Sub
                End If
                SubChangeMode(MyMode.InitErr)
                m_sokuden = True ' 即伝画面から起動

                ' The direct-slip path runs hidden. It forces the issue filter and the posting
                ' filter to "all" so the given data number is found whatever its state.
                Me.Visible = False
                Dim prevCkPreview As Boolean

                m_Joken.DataNo = FK01.gstrAddParam(3)
                rdoHakkoAll.Checked = True
                radKeijoAll.Checked = True

                ' The user's own preview setting is saved here and restored before Close.
                ' FormClosing writes chkPreview to the INI file, so the SokudenPreviewOn override
                ' must not persist.
                prevCkPreview = chkPreview.Checked
                If m_Joken.SokudenPreviewOn Then
                    chkPreview.Checked = True
                Else
                    chkPreview.Checked = False
                End If

                ' 表示ボタン応答
                Call btnSearch_Click(Nothing, Nothing)

                'WebReport納品書：データ作成後に売上即伝の処理を行う。

                'FK拡張 電子帳簿保存納品書:
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    ' A failed WebReport connection only warns the user; printing can still go
                    ' ahead below.
                    If MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg) <> 0 Then
                        MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf & "アップロード処理はスキップします。", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    '2019.1.31 インヴォイス制度対応
                    ElseIf m_dtDenpyo.Rows.Count > 0 AndAlso MDL_FK30_WebReport.GetWRUser(CStr(m_dtDenpyo.Rows(0).Item("WR_USER_NAME")).Trim, strErrMsg) = 0 Then
                        If m_Joken.WrOn_Nouhin_Sd Or m_Joken.WrOn_NouhinHikae_Sd Or m_Joken.WrOn_Seikyu_Sd Or m_Joken.WrOn_3ren_Sd Then
                            ' Yes runs the upload through SubF7Syori and leaves m_PriSkipFl as it
                            ' is. No asks whether to print anyway, and a second No sets
                            ' m_PriSkipFl to 1 so the print below is skipped.
                            If MessageBox.Show("電子帳簿「納品書」関連をアップロードしますか？", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                SubF7Syori()
                            Else
                                If Not MessageBox.Show("続けて印刷処理を行いますか？？", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    m_PriSkipFl = 1
                                Else
                                    m_PriSkipFl = 0
                                End If
                            End If
                        Else
                            m_PriSkipFl = 0
                        End If
                    End If
                End If

                ' Printing through SubF10Syori runs only when m_PriSkipFl is 0.
                If Not m_PriSkipFl = 0 Then

                Else
                    ' 印刷ボタン応答
                    Call SubF10Syori()
                End If

                ' Restored before Close, because Close raises FormClosing, which stores the
                ' preview flag.
                chkPreview.Checked = prevCkPreview

                Call Me.Close()
                Exit Sub
            End If
            '---------------------------------------------------------
            ' airOrderから呼び出し対応 ここまで
            '---------------------------------------------------------

            SubChangeMode(MyMode.Init)

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                ' A new StackTrace built inside Catch has the current method at frame 0. The
                ' message therefore names this handler and its class, not the place where the
                ' exception was thrown. The same holds for every catch block in this class.
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After any reported error the screen is left in the error mode.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    '==========================================================================
    ' フォームクロース処理
    '==========================================================================
    Private Sub FRM_DL11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '-----------------------------------------------
        ' 操作ログ出力
        '-----------------------------------------------
        Call FK01.FK01_WriteOpeLog("終了", "")

        '-----------------------------------------------
        ' フォーム位置・スタイル保持
        '-----------------------------------------------
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position go under the form's name in the program INI. WindowState is written
        ' with CStr, which gives the enum's numeric value.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Stored as "1" or "0". On the direct-slip path this is the value restored in the load
        ' handler, not the temporary override.
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' 条件をiniFile へ保存
        Call WriteIni()       'INIファイルの書き込み

    End Sub

    '==========================================================================
    ' キー押下処理
    '==========================================================================
    Private Sub FRM_DL11_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' コンボボックス判定
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        ' During a search the form is disabled, so F1 pressed while a search is running is
        ' ignored.
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            ' F1 is the only key handled. Marking it handled stops other handlers from processing
            ' the same key press.
            Case Keys.F1

                ' イベントの多重処理を防止
                e.Handled = True

                ' 検索ボタン応答処理
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

#End Region

#Region "別画面"

    '==========================================================================
    ' セル属性定義
    '==========================================================================
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        Dim nRet As Integer

        ' Any step that fails leaves -255 as the result. Only a full run reaches Return 0.
        SetSpdDefine = -255

        Try

            '-----------------------------------------------
            ' スプレッドの共通設定
            '-----------------------------------------------
            spdBody.TabStripPlacement = TabStripPlacement.Top

            'フォーカスインジケータの設定
            SpdComm.SetFocusIndicator(spdBody)

            'IMEの設定
            SpdComm.ChangeInputmap(spdBody)

            ' 列行サイズを変更可能にする
            spdBody_Sheet1.Columns.Default.Resizable = True
            ' Only columns may be resized; rows keep a fixed height.
            spdBody_Sheet1.Rows.Default.Resizable = False
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            ' One frozen column keeps column 0, which ShowData fills with the sale date, in view
            ' while scrolling sideways.
            spdBody_Sheet1.FrozenColumnCount = 1

            spdBody_Sheet1.RowHeader.Visible = False

            ' 文字列
            nRet = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            ' A style that fails to register ends setup at once. The helper's text in strErrMsg is
            ' shown by Finally and the later styles are not added.
            If nRet <> 0 Then Exit Try

            ' 文字列・右寄せ
            nRet = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If nRet <> 0 Then Exit Try

            ' 文字列・中央寄せ
            nRet = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If nRet <> 0 Then Exit Try

            ' 数字・金額 
            nRet = SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, +99999999999999, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional)
            If nRet <> 0 Then Exit Try

            ' All four named styles exist from here on. ShowData assigns C_STYLENAME_TEXT and
            ' C_STYLENAME_TEXT_RIGHT by name.
            Return 0

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

#Region "ボタンコントロールイベント"

    '==========================================================================
    ' 詳細ボタン応答
    '==========================================================================

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strErrMsg As String = ""
        Dim frmSyosai As DetailForm = Nothing

        Try

            ' The detail dialog is created on each click and disposed in Finally, whatever the
            ' outcome.
            frmSyosai = New DetailForm

            '-----------------------------------------------
            ' フォームの表示
            '-----------------------------------------------
            ' モダールでフォーム表示
            If frmSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Try

            ' 表示ボタン応答
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

            '-----------------------------------------------
            ' フォーム表示解除
            '-----------------------------------------------
            ' フォームを有効にする
            Me.Enabled = True
            ' マウスポインタを元に戻す
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                ' Disposal follows the message, so the dialog is released even after an exception.
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '-----------------------------------------------
            ' 子画面の破棄
            '-----------------------------------------------
            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If

        End Try

    End Sub

    '==========================================================================
    ' 画面表示ボタン応答
    '==========================================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""
        Dim nRet As Integer

        Dim strTmp As String
        Dim s_blnFl As Boolean

        Dim dtWork As DataTable

        Try

            '-----------------------------------------------
            ' メンバー変数。クリア
            '-----------------------------------------------
            Me.Enabled = False
            ' The form stays disabled with a wait cursor until the end of the search. Finally
            ' restores both on every exit path.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' 合計枚数行を設定
            Panel2.Visible = False

            ' Comparing True to each Checked value works out the log label: issued, all, or
            ' otherwise not yet issued.
            s_blnFl = True
            If s_blnFl = rdoHakkoAlready.Checked Then
                strTmp = "発行済"
            Else
                If s_blnFl = rdoHakkoAll.Checked Then
                    strTmp = "全て"
                Else
                    strTmp = "未発行"
                End If
            End If

            ' 操作ログ出力
            Call FK01.FK01_WriteOpeLog("検索", _
                        "発行区分" & strTmp & ", " _
                        & "更新日: " & ChangeDateFromBox.Text & " ～ " & ChangeDateToBox.Text & ", " _
                        & "得意先コード: " & txtTokskCd.Text _
                        )

            '-----------------------------------------------
            ' エラーチェック
            '-----------------------------------------------
            nRet = FncErrCheck()
            ' FncErrCheck has already shown its own message and moved focus, so the search just
            ' stops here.
            If nRet < 0 Then Exit Try

            ' The grid stays hidden while it is refilled and is shown again only when data is
            ' displayed.
            spdBody.Visible = False

            '-----------------------------------------------
            ' 処理状況画面の表示
            '-----------------------------------------------
            ' 処理状況画面が未表示の場合
            If m_frmSyori Is Nothing Then
                ' The progress window has two stages, fetching and displaying. It is created only
                ' if none is open, and both the Try body and Finally close it.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '-----------------------------------------------
            ' データの取得
            '-----------------------------------------------
            nRet = ReadData()
            ' Any failure in ReadData has already been reported there.
            If nRet < 0 Then Exit Try

            'WebReport納品書:指定のユーザーのデータのみに絞る
            'FK拡張 電子帳簿保存納品書:
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkWRRenkei.Checked Then
                ' The rows are copied out and the table is cleared. Clear removes rows but keeps
                ' the columns, so ImportRow below can copy back only the rows that pass the
                ' filter.
                dtWork = m_dtDenpyo.Copy
                m_dtDenpyo.Clear()
                nRet = MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg)
                ' If the connection fails, m_dtDenpyo stays empty and the connection error text is
                ' shown by Finally.
                If nRet <> 0 Then
                    Exit Try
                End If

                For rIdx As Integer = 0 To dtWork.Rows.Count - 1
                    nRet = MDL_FK30_WebReport.GetWRUser(CStr(dtWork.Rows(rIdx).Item("WR_USER_NAME")), strErrMsg)
                    ' A result of 15 drops the row and goes on, a negative result aborts the
                    ' search, and any other value keeps the row. For example, results 0, 15 and 0
                    ' over three rows leave two rows.
                    If nRet = 15 Then
                        Continue For
                    ElseIf nRet < 0 Then
                        Exit Try
                    Else
                        m_dtDenpyo.ImportRow(dtWork.Rows(rIdx))
                    End If
                Next

            End If

            'データが0件の場合
            If m_dtDenpyo.Rows.Count < 1 Then
                ' Zero rows is not treated as a failure in the code, but the message goes through
                ' strErrMsg so Finally shows it. Focus returns to whichever issue option is
                ' checked, so the user can widen the search.
                strErrMsg = "集計結果は０件でした。"

                s_blnFl = True
                If s_blnFl = rdoHakkoAlready.Checked Then
                    Me.ActiveControl = rdoHakkoAlready
                Else
                    If s_blnFl = rdoHakkoAll.Checked Then
                        Me.ActiveControl = rdoHakkoAll
                    Else
                        Me.ActiveControl = rdoHakkoYet
                    End If
                End If
                Exit Try
            End If

            If m_dtDenpyo.Rows.Count <> 0 Then
                ' The custom format adds thousands separators, so 1234 rows show as "1,234 件".
                lblDataCnt.Text = (m_dtDenpyo.Rows.Count).ToString("#,##0 件")

                '-----------------------------------------------
                ' データを設定する
                '-----------------------------------------------
                ' 処理状況に表示
                If Not m_frmSyori Is Nothing Then
                    ' The progress maximum becomes the row count, and ShowData advances it once
                    ' per row.
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                nRet = ShowData()
                If nRet < 0 Then Exit Try

                '-----------------------------------------------
                ' カーソル移動
                '-----------------------------------------------
                spdBody.Visible = True                              ' 表示OFFにしていたので必ず表示する

                ' The first jump scrolls the view to the top-left of row 0. The second puts the
                ' active cell on column 0 without scrolling again.
                spdBody.ActiveSheet.SetActiveCell(0, 1)             ' 最初の行に移動
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                spdBody.ActiveSheet.SetActiveCell(0, 0)             ' ACTセルを先頭に移動
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            '-----------------------------------------------
            ' 処理状況の終了
            '-----------------------------------------------
            If Not m_frmSyori Is Nothing Then
                ' Returning the main screen to the front is skipped on the direct-slip path, where
                ' this form is hidden.
                If m_sokuden = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)
                End If
                m_frmSyori.Close()
                ' Clearing the field lets the Finally block see that the window is already closed.
                m_frmSyori = Nothing
            End If

            ' For not-yet-issued slips every row is selected, ready for printing. Otherwise only
            ' row 0 is selected, one row by six columns, which covers columns 0 to 5.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 6)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Display mode is set only when the search gets this far; every early exit skips it.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' 処理状況の終了
            '-----------------------------------------------
            ' 処理状況表示が表示されている場合
            Try
                ' This cleanup runs again for early exits. Its own errors are swallowed so they
                ' cannot hide strErrMsg.
                If Not m_frmSyori Is Nothing Then
                    If m_sokuden = False Then
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' These lines run on every path, including the zero-rows and validation exits, so the
            ' form never stays disabled.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' ｴﾗｰ発生時
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '==========================================================================
    ' エラーチェック
    '==========================================================================
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""

        ' -255 is kept for any failed range check or exception; only Return 0 marks valid input.
        FncErrCheck = -255

        Try

            '-----------------------------------------------
            ' 売上日
            '-----------------------------------------------
            ' DatePickerからも変更通知をもらっていたがNGなため
            txtDenYmdFr_Validated(txtDenYmdFr, Nothing)
            txtDenYmdFr_Validated(ChangeDateFromBox, Nothing)

            txtTokskCd.CdCheck()

            ' 売上日
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' Dates are compared as strings, so the order holds only when both boxes use the
                ' same fixed-width text. A failed range check shows its own message and leaves
                ' strErrMsg empty, so Finally adds nothing.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("売上日の範囲指定が不正です", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' 更新日
            If Trim(ChangeDateFromBox.Text) <> "" And Trim(ChangeDateToBox.Text) <> "" Then
                ' This range check works the same way as the sale date check: focus goes to the To
                ' box and the function returns -255.
                If ChangeDateFromBox.Text > ChangeDateToBox.Text Then
                    Me.ActiveControl = ChangeDateToBox
                    MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' 伝票No
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                ' Slip numbers are compared as numbers. Text that CInt cannot convert throws, the
                ' catch reports it, and the result stays -255.
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("伝票Noの範囲指定が不正です", C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            Return 0

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '==========================================================================
    ' データ取得
    '==========================================================================
    Private Function ReadData() As Integer

        Dim strErrMsg As String = ""

        ' The result stays -255 unless the data load completes and the user has not cancelled.
        ReadData = -255

        Try

            '-----------------------------------------------
            ' 条件の設定
            '-----------------------------------------------
            Select Case True
                ' Select Case True takes the first checked option. If none is checked, the earlier
                ' HakkoKbn value in m_Joken is kept.
                Case rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = SalesPrintData.IssueStatus.All
                Case rdoHakkoYet.Checked
                    m_Joken.HakkoKbn = SalesPrintData.IssueStatus.Yet
                Case rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = SalesPrintData.IssueStatus.Already
            End Select

            Select Case True
                ' The posting filter is chosen in the same way, from the first checked option.
                Case radKeijoAll.Checked
                    m_Joken.KeijoFl = SalesPrintData.PostingFlag.All
                Case AccountedOnRadio.Checked
                    m_Joken.KeijoFl = SalesPrintData.PostingFlag.FlgOn
                Case radKeijoOff.Checked
                    m_Joken.KeijoFl = SalesPrintData.PostingFlag.FlgOff
            End Select

            ' 売上日From
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim

            ' 売上日To
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim

            ' 更新日From
            m_Joken.ChgYmdFr = ChangeDateFromBox.Text.Trim

            ' 更新日To
            m_Joken.ChgYmdTo = ChangeDateToBox.Text.Trim

            'WebReport納品書:WebReport納品書連携のみ対象とする
            'FK拡張 電子帳簿保存納品書:
            m_Joken.WRRenkeiOnly = chkWRRenkei.Checked

            ' 伝票NoFrom
            m_Joken.DenNoFr = txtDenNoFr.Text.Trim

            ' 伝票NoTo
            m_Joken.DenNoTo = txtDenNoTo.Text.Trim

            ' 得意先コード
            m_Joken.TokskCd = txtTokskCd.Text.Trim

            ' The business code comes from the Tag of the selected combo item. With no item
            ' selected, the exception is caught and reported here.
            m_Joken.JigyouCd = CType(BusinessCombo.SelectedItem.Tag, String).Trim

            If Not m_frmSyori Is Nothing Then
                ' The progress bar is reset to a single step for the fetch stage.
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' The previous DataSet is disposed and replaced, so results from an earlier search
            ' cannot carry over into this one.
            If Not _dataSet Is Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            ' GetData_Denpyo reads the conditions from m_Joken set above. btnSearch_Click then
            ' reads m_Joken's rows through m_dtDenpyo.
            _dataSet = New DataSet() ' データセットを作り直す

            '-----------------------------------------------
            ' データを取得する
            '-----------------------------------------------
            If SalesPrintData.GetData_Denpyo(_dataSet, strErrMsg) < 0 Then Exit Try

            '-----------------------------------------------
            ' 件数を表示する
            '-----------------------------------------------
            ' 処理状況を表示する
            If Not m_frmSyori Is Nothing Then

                ' 処理状況に表示
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress window repaint and register a Cancel click before the
                ' flag is checked.
                Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    ' Cancelling after the fetch still returns -255, so the search stops before
                    ' anything is shown.
                    Exit Try
                End If
            End If

            Return 0

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '==========================================================================
    ' データ表示
    '==========================================================================
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""

        Dim dr As DataRow

        ' ShowData is called only with at least one row, so RowCount - 1 below is never negative.
        ShowData = -255

        Try
            With spdBody_Sheet1
                '-----------------------------------------------
                ' データを表示する
                '-----------------------------------------------
                .RowCount = m_dtDenpyo.Rows.Count
                ' Every cell first gets the left-aligned text style; then column 1, the slip
                ' number, is switched to right alignment.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT

                For i As Integer = 0 To m_dtDenpyo.Rows.Count - 1

                    dr = m_dtDenpyo.Rows(i)
                    ' 売上日
                    .Cells(i, 0).Text = Com06.Com06_DayFmt(dr.Item("DEN_YMD").ToString())

                    ' 伝票No
                    .Cells(i, 1).Text = dr.Item("DEN_NO").ToString

                    ' 得意先名
                    .Cells(i, 2).Text = dr.Item("TOKSK_NM1").ToString()

                    ' 納品先名
                    .Cells(i, 3).Text = dr.Item("NOUNYU_NM1").ToString()

                    ' 品名
                    If CType(dr.Item("HIN_NM1_Line2"), String).Trim = "" Then
                        .Cells(i, 4).Text = CType(dr.Item("HIN_NM1_Line1"), String).Trim
                    Else
                        .Cells(i, 4).Text = CType(dr.Item("HIN_NM1_Line1"), String).Trim & "," & CType(dr.Item("HIN_NM1_Line2"), String).Trim & "･･･"
                    End If

                    .Cells(i, 5).Text = dr.Item("TAN_RM").ToString()

                    .Cells(i, 6).Text = dr.Item("INPMAN_RM").ToString()


                    '-----------------------------------------------
                    ' 件数を表示する
                    '-----------------------------------------------
                    ' 処理状況を表示する
                    If Not m_frmSyori Is Nothing Then

                        ' 処理状況に表示
                        m_frmSyori.CountUp(1)
                        ' Yielding once per row keeps the Cancel button responsive during a long
                        ' fill.
                        Application.DoEvents()

                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            ' A cancel leaves the rows filled so far in the grid. The caller stops
                            ' on -255, so the grid stays hidden.
                            Exit Try
                        End If
                    End If

                Next

            End With

            ' The display mode is set here and again by btnSearch_Click after the cursor has been
            ' placed.
            SubChangeMode(MyMode.Hyoji)

            Return 0

        Catch ex As Exception

            '-----------------------------------------------
            ' 例外エラーの場合
            '-----------------------------------------------
            ' ｴﾗｰﾒｯｾｰｼﾞ設定
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            '-----------------------------------------------
            ' ｴﾗｰ表示
            '-----------------------------------------------
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

End Class
