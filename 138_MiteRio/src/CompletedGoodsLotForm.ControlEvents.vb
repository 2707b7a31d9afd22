' Collects the on-screen search conditions, output-column layout and page settings into the shared
' m_Joken object, and saves or deletes them as named user conditions. The save buttons run
' ErrCheck, then SetSyosaiJoken to refill m_Joken from the controls, then UpdateJokenDB, which
' wraps SaveUserJoken in a transaction on FK01.gcnnMain. The spdOutputItem grid holds the output
' columns: each cell's Tag is an item ID, and the column-editing handlers call ClearIniWidth after
' changing the layout. The Validated handlers raise a range's "To" value when it falls below its
' "From" value. Most handlers catch exceptions into a message string and show it in Finally.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class CompletedGoodsLotForm
    Inherits System.Windows.Forms.Form

#Region "設定処理"
    ''' <summary>
    ''' Clears m_Joken and refills every field from the controls. Returns 0 on success. On any
    ''' exception it returns -255 and puts the message in PO_ErrMsg. For example, a combo with no
    ''' selected item makes SelectedItem.Text throw a NullReferenceException, which ends up here.
    ''' </summary>
    Private Function SetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer
        ' Starts as failure, so only reaching the end of the With block turns the result into 0.
        Dim strRtn As Integer = -255
        Try
            '条件クリア
            m_Joken.Initialize()

            With m_Joken
                '条件設定
                .JokenNm = cboJoken.SelectedItem.Text
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .GokeiOn(1) = chkGokeiOn1.Checked
                .GokeiOn(2) = chkGokeiOn2.Checked
                .GokeiOn(3) = chkGokeiOn3.Checked
                ' Only the label's prefix matters: any text beginning with "合計表" sets the flag,
                ' and every other text clears it.
                If lblSyukeiType.Text.StartsWith("合計表") Then
                    .SyukeiGokei = True
                Else
                    .SyukeiGokei = False
                End If
                ' The label must hold integer text. Non-numeric text makes CInt throw, and the
                ' method returns -255.
                .GokeiType = CType(CInt(lblGokeiType.Text), enmGokeiType)
                ' Only the exact full-width text "２行形式" gives two lines. Any other label text
                ' falls back to one line.
                If lblLineCount.Text = "２行形式" Then
                    .LineCount = 2
                Else
                    .LineCount = 1
                End If
                .MeisaiMemo = chkMeisaiMemoOn.Checked
                ' Index 0 holds the grand-total flag, apart from the per-key flags at indexes 1 to
                ' 3.
                .GokeiOn(0) = chkSouGokeiOn.Checked

                'スプレッドの順に列を追加していく
                With spdOutputItem.ActiveSheet
                    For intColNo As Integer = 0 To .ColumnCount - 1
                        m_Joken.AddHyoji(1, MakeCellDef(.Cells(0, intColNo).Tag.ToString))
                        ' Relies on LineCount having been set above. The second grid row is
                        ' skipped when the report uses one line.
                        If m_Joken.LineCount = 2 Then
                            m_Joken.AddHyoji(2, MakeCellDef(.Cells(1, intColNo).Tag.ToString))
                        End If
                    Next
                End With

                '抽出画面
                .DenNoFr = txtDenNoFr.Text    '伝票Fr（生産）
                .DenNoTo = txtDenNoTo.Text    '伝票To（生産）

                .KanseiHinCd = txtKanseiHinCd.Text    '製品コード
                .KanseiHinmei_Like = txtKanseiHinmei.Text    '製品名
                .KanseiHinNm2_Like = txtKanseiKikaku.Text    '規格

                .LotNo = txtLotNo.Text    'ロットNo
                .LotRenbanFr = txtLotRenbanFr.Text    '連番Fr
                .LotRenbanTo = txtLotRenbanTo.Text    '連番To

                ' Date and memo texts are trimmed before storing, while most other text fields are
                ' stored as typed.
                .SellByYmdFr = Trim(txtSellbyYmdFr.Text)    '賞味期限Fr（生産）
                .SellByYmdTo = Trim(txtSellByYmdTo.Text)    '賞味期限To（生産）

                ' The combo item's Tag carries the code, and the visible text is not used.
                .JigyouCd = CType(cboJigyou.SelectedItem.Tag, String)   '事業所
                .BukaCd = txtBukaCd.Text    '部
                .TanCd = txtTanCd.Text    '担当

                .KanseiSoukoCd = Me.txtKanseiSouko.Text    '製品の倉庫(生産)

                .Memo_Like = Trim(txtMemo.Text)    'メモ

                .KanseiSurFr = txtKanseiSurFr.Text    '数量Fr（生産）
                .KanseiSurTo = txtKanseiSurTo.Text    '数量To（生産）
                .UkeTankaFr = txtUkeTankaFr.Text    '受入単価Fr（生産）
                .UkeTankaTo = txtUkeTankaTo.Text    '受入単価To（生産）
                .UkeKinFr = txtUkeKinFr.Text    '受入金額Fr（生産）
                .UkeKinTo = txtUkeKinTo.Text    '受入金額To（生産）

                .InpmanCd = txtInpman.Text    '作成者

                .ChgYmdFr = Trim(txtChgYmdFr.Text)    '納期日From
                .ChgYmdTo = Trim(txtChgYmdTo.Text)    '納期日To

                .DenkuCd = CType(cboDenkuRm.SelectedItem.Tag, String)    '伝区

                .SoukoCd = txtSoukoCd.Text    '倉庫
                .HinCd = txtHinCd.Text    '品目コード
                .Hinmei_Like = txtHinmei.Text    '品目名
                .HinNm2_Like = txtKikaku.Text    '規格

                .LotNo_FM = txtLotNo_FM.Text    'ロットNo
                .LotRenbanFr_FM = txtLotRenbanFr_FM.Text    '連番Fr
                .LotRenbanTo_FM = txtLotRenbanTo_FM.Text    '連番To

                .SellByYmdFr_FM = Trim(txtSellbyYmdFr_FM.Text)    '賞味期限Fr（副産物）
                .SellByYmdTo_FM = Trim(txtSellbyYmdTo_FM.Text)    '賞味期限To（副産物）

                .KouseiSurFr = txtKouseiSurFr.Text    '構成数量Fr
                .KouseiSurTo = txtKouseiSurTo.Text    '構成数量To
                .SurFr = txtSurFr.Text    '数量Fr（副産物）
                .SurTo = txtSurTo.Text    '数量To（副産物）

                .HinSyuCd = CType(cboHinSyuRm.SelectedItem.Tag, String)    '品種(副産物)

                .TankaFr = txtTankaFr.Text       '単価Fr（副産物）
                .TankaTo = txtTankaTo.Text       '単価To（副産物）
                .KinFr = txtKinFr.Text    '金額Fr（副産物）
                .KinTo = txtKinTo.Text    '金額To（副産物）

                .Bikou_Like = txtBikou.Text    '備考
                ' Three-state value: "1" or "0" from the two radio buttons, and "" when neither is
                ' checked.
                If radMarkAri.Checked Then
                    .Mark = "1"
                ElseIf radMarkNasi.Checked Then
                    .Mark = "0"
                Else
                    .Mark = ""
                End If

                .HinKbn1 = txtHinKbn1.Text   '品目区分１
                .HinKbn2 = txtHinKbn2.Text   '品目区分２
                .HinKbn3 = txtHinKbn3.Text   '品目区分３
                .HinKbn4 = txtHinKbn4.Text   '品目区分４
                .HinKbn5 = txtHinKbn5.Text   '品目区分５
                .HinBnrCd1 = txtHinBnrCd1.Text   '品目分類１
                .HinBnrCd2 = txtHinBnrCd2.Text   '品目分類２
                .HinBnrCd3 = txtHinBnrCd3.Text   '品目分類３
                .HinBnrCd4 = txtHinBnrCd4.Text   '品目分類４
                .HinBnrCd5 = txtHinBnrCd5.Text   '品目分類５
                .HinBnrCd6 = txtHinBnrCd6.Text   '品目分類６

                '範囲外条件
                .KaiPage = chkKaiPage.Checked   '任意改ページ
                .DesignSheetNm = txtDesignSheetNm.Text.Trim()    'デザインシート名
                ' Stores the entered count plus one, so an entry of 30 is saved as 31. An empty
                ' field makes Value.Value throw, which returns -255.
                .PageRowCount = Convert.ToInt32(txtPageRowCount.Value.Value) + 1    '１ページに表示する行数
                .DataStartLine = Convert.ToInt32(txtDataStartLine.Value.Value)    'データ開始行
            End With

            strRtn = 0

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message shows the error text, a blank line, the
            ' declaring type and the method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
        Return strRtn
    End Function
#End Region
#Region "ＵＩイベント処理"
    ''' <summary>
    ''' Overwrites the selected condition. Checks run before the form is disabled. Every Exit Sub
    ''' still passes through Finally, which re-enables the form and shows any message that ErrCheck
    ''' or SetSyosaiJoken wrote into strErrMsg.
    ''' </summary>
    Private Sub btnHozonUwagaki_Click(sender As Object, e As EventArgs) Handles btnHozonUwagaki.Click
        Dim strErrMsg As String = ""
        Try
            'エラーチェック
            If ErrCheck(strErrMsg) < 0 Then Exit Sub

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '条件設定
            If SetSyosaiJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            'ファンクションログ出力
            FK01.FK01_WriteOpeLog("条件上書", cboJoken.SelectedItem.Text)

            '条件をテーブルに保存
            UpdateJokenDB(cboJoken.SelectedItem.Text, m_Joken, strErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current settings under a new name. It reads the existing user condition names and
    ''' stops at 20. It then asks for a name, rejects names of default conditions and names already
    ''' registered, and selects the new name before filling and saving m_Joken.
    ''' </summary>
    Private Sub btnHozonNamae_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click
        Dim strErrMsg As String = ""
        Try
            Dim alJokenNm As New List(Of String)
            Dim strRtn As Integer = FK12_Joken.ReadJokenNm(alJokenNm, strErrMsg)
            If strRtn < 0 Then Exit Sub

            '既存のユーザ定義条件数をチェック
            If alJokenNm.Count = 20 Then
                MessageBox.Show("ユーザが登録できる条件は" & 20 & "個までです" _
                                    , "生産明細表" _
                                    , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '上書き先の条件名取得
            Dim strInputJokenNm As String = InputBox("条件名を入力してください（２０文字まで）" _
                                       , "条件保存" _
                                       , Me.cboJoken.SelectedItem.Text)
            ' Trims the name and keeps at most 20 characters. For example, "  ABC  " becomes
            ' "ABC", and a 25-character name keeps its first 20.
            strInputJokenNm = Strings.Left(Trim(strInputJokenNm), 20)
            If strInputJokenNm = "" Then Exit Sub

            '条件№を取得
            Dim intNo As Integer
            strRtn = FK12_Joken.GetJokenNo(strInputJokenNm, intNo, strErrMsg)
            If strRtn < 0 Then Exit Sub

            '新規追加の場合
            If strRtn = 15 Then
                ' Compares exact, case-sensitive text against each default condition name.
                For intCnt As Integer = 0 To m_defaultJoken.Count - 1
                    If strInputJokenNm = m_defaultJoken(intCnt) Then
                        '同じ条件名は登録できない（初期表示条件は除外）
                        MessageBox.Show("同じ条件名で登録はできません" _
                                                , "生産明細表" _
                                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Next
                'エラーチェック
                strRtn = ErrCheck(strErrMsg)
                If strRtn < 0 Then Exit Sub
            Else
                '同じ条件名が既に登録されている場合
                MessageBox.Show("同じ条件名が既に登録されています" _
                                               , "生産明細表" _
                                               , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力された条件名をコンボに追加して選択
            'コンボ初期化
            cboJoken.Items.Clear()
            '選択値を追加
            cboJoken.AddList(strInputJokenNm, "")
            cboJoken.SelectedIndex = 0     '★コンボが変化する
            ' A user condition is now selected, so overwrite and delete become available.
            btnHozonUwagaki.Enabled = True
            btnHozonSakujo.Enabled = True

            '条件設定
            If SetSyosaiJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            'ファンクションログ出力
            FK01.FK01_WriteOpeLog("条件保存", strInputJokenNm)

            '条件をテーブルに保存
            strRtn = UpdateJokenDB(strInputJokenNm, m_Joken, strErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, logs the action, and deletes the selected condition from the
    ''' database. It then switches the screen to the first default condition. m_defaultJoken must
    ''' hold at least one entry.
    ''' </summary>
    Private Sub btnHozonSakujo_Click(sender As Object, e As EventArgs) Handles btnHozonSakujo.Click
        Dim strErrMsg As String = ""
        Try
            If MessageBox.Show("選択中の帳票種類を削除してもよろしいですか" _
                               , "生産明細表" _
                               , MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ファンクションログ
            FK01.FK01_WriteOpeLog("条件削除", cboJoken.SelectedItem.Text)

            '条件をDBから削除
            If FK12_Joken.DeleteJokenFromDB(Me.cboJoken.SelectedItem.Text, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' Runs only when DeleteJokenFromDB returned zero or more.
            JokenSelectChanged(m_defaultJoken(0))

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Saves PI_Joken inside a transaction and returns 0 on success or -255 on failure. The saved
    ''' name comes from m_Joken.JokenNm, not from PI_JokenNm. Errors are shown from the local
    ''' strErrMsg, and PO_ErrMsg is left as passed in.
    ''' </summary>
    Private Function UpdateJokenDB(ByVal PI_JokenNm As String _
                                     , ByRef PI_Joken As Joken _
                                     , ByRef PO_ErrMsg As String _
                                     ) As Integer
        Dim bolTrans As Boolean
        Dim strErrMsg As String = ""
        Dim strRtn As Integer = -255
        Try
            ' A nonzero return means the transaction did not start. Exit Try goes to Finally with
            ' bolTrans still False, so no rollback is attempted.
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                strErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Marks an open transaction, so Finally rolls back only a transaction this method
            ' began.
            bolTrans = True

            '条件の保存
            If SaveUserJoken(m_Joken.JokenNm, PI_Joken, strErrMsg) < 0 Then
                Exit Try
            End If
            FK01.gcnnMain.Commit()
            ' Cleared after the commit so that Finally does not roll back committed work.
            bolTrans = False
            strRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            ' Not binds looser than =, so this reads (Not (strRtn = 0)) And bolTrans. A failed
            ' SaveUserJoken leaves strRtn at -255 with bolTrans True, which triggers the rollback.
            If Not strRtn = 0 And bolTrans = True Then
                FK01.gcnnMain.RollBack()
                bolTrans = False
            End If
            ' Restores the form and cursor here as well, before the caller's own Finally runs.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return strRtn
    End Function
    ''' <summary>
    ''' Cancels the drop-down and treats it as an F4 press, so the drop-down button opens the lookup
    ''' dialog instead.
    ''' </summary>
    Private Sub txtMitNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        e.Cancel = True
        txtMitNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub
    ''' <summary>
    ''' On Space or F4 in a read-write slip-number box, this closes any open production lookup and
    ''' opens a new one. When the lookup returns 0, it pastes the first record's DEN_NO. Other keys
    ''' pass through untouched.
    ''' </summary>
    Private Sub txtMitNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown
        Dim strErrMsg As String = ""
        Try
            ' The sender must be a Ctl_GcColorText. Any other type makes the cast throw, and the
            ' error is shown below.
            Dim txtCtl As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If txtCtl.ReadOnly = True Then
                Exit Sub
            End If
            ' ShowSansyo fills this list, and index 0 is read only when the call returns 0.
            Dim arrPrdInfo = New List(Of FK03Prd.ProductionRecord)
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    ' Marks the key as handled so a Space press is not also typed into the box.
                    e.Handled = True
                    '任意照会を閉じる
                    FK03Prd.EndSansyo()
                    '任意照会を表示
                    If FK03Prd.ShowSansyo(Me, arrPrdInfo, False, False, FK03Prd.genmFK03PrdInitialCond_LogData.OutOfUse, "", False) = 0 Then
                        'テキストへ貼付
                        txtCtl.Text = arrPrdInfo(0).DEN_NO.ToString
                    End If
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Compares the texts as strings, not numbers. For example, From "100" and To "99" leaves To
    ''' unchanged, because "99" sorts after "100". An empty To sorts first, so it receives From.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        If txtDenNoTo.Text < Me.txtDenNoFr.Text Then
            txtDenNoTo.Text = Me.txtDenNoFr.Text
        End If
    End Sub
    ''' <summary>
    ''' Same drop-down redirect as the slip-number boxes, aimed at the order-number lookup below.
    ''' </summary>
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs)
        e.Cancel = True
        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub
    ''' <summary>
    ''' Follows the txtMitNo_KeyDown pattern but opens the order lookup with any shipping state and
    ''' pastes the first result's JYU_NO.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs)
        Dim strErrMsg As String = ""
        Try
            Dim txtCtl As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If txtCtl.ReadOnly = True Then
                Exit Sub
            End If
            Dim arrInfo = New List(Of FK03Jyu.gtypFK03Jyu)
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    e.Handled = True
                    '任意照会を閉じる
                    FK03Jyu.EndSansyo()
                    '任意照会を表示
                    If FK03Jyu.ShowSansyo(Me, arrInfo, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                        'テキストへ貼付
                        txtCtl.Text = arrInfo(0).JYU_NO
                    End If
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Inside the nested With, .Text refers to txtChgYmdTo, the innermost target. Trimmed texts are
    ''' compared as strings, so an empty To always takes the From value.
    ''' </summary>
    Private Sub txtChgYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated
        With txtChgYmdFr
            With txtChgYmdTo
                If Trim(.Text) < Trim(txtChgYmdFr.Text) Then
                    .Text = txtChgYmdFr.Text
                End If
            End With
        End With
    End Sub
    ''' <summary>
    ''' Same rule for the finished-goods sell-by range. .Text refers to txtSellByYmdTo.
    ''' </summary>
    Private Sub txtSellByYmdFr_Validated(sender As Object, e As EventArgs) Handles txtSellbyYmdFr.Validated
        With txtSellbyYmdFr
            With txtSellByYmdTo
                If Trim(.Text) < Trim(txtSellbyYmdFr.Text) Then
                    .Text = txtSellbyYmdFr.Text
                End If
            End With
        End With
    End Sub
    ''' <summary>
    ''' Same rule for the by-product sell-by range. .Text refers to txtSellbyYmdTo_FM.
    ''' </summary>
    Private Sub txtSellByYmdFr_FM_Validated(sender As Object, e As EventArgs) Handles txtSellbyYmdFr_FM.Validated
        With txtSellbyYmdFr_FM
            With txtSellbyYmdTo_FM
                If Trim(.Text) < Trim(txtSellbyYmdFr_FM.Text) Then
                    .Text = txtSellbyYmdFr_FM.Text
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' Shared handler for seven numeric From boxes. It maps the sender to its To box and compares
    ''' numeric values. From 50 with To 30 sets To to 50, and From 50 with an empty To also gives
    ''' 50. An empty From changes nothing.
    ''' </summary>
    Private Sub txtSurFr_Validated(sender As Object, e As EventArgs) _
                Handles txtSurFr.Validated, txtTankaFr.Validated, txtKinFr.Validated _
                       , txtKouseiSurFr.Validated, txtUkeTankaFr.Validated, txtUkeKinFr.Validated _
                       , txtKanseiSurFr.Validated
        Dim strErrMsg As String = ""
        Try
            Dim numFr As Ctl_GcColorNum = Nothing
            Dim numTo As Ctl_GcColorNum = Nothing
            If sender Is txtKouseiSurFr Then
                numFr = txtKouseiSurFr
                numTo = txtKouseiSurTo
            ElseIf sender Is txtSurFr Then
                numFr = txtSurFr
                numTo = txtSurTo
            ElseIf sender Is txtTankaFr Then
                numFr = txtTankaFr
                numTo = txtTankaTo
            ElseIf sender Is txtKinFr Then
                numFr = txtKinFr
                numTo = txtKinTo
            ElseIf sender Is txtKanseiSurFr Then
                numFr = txtKanseiSurFr
                numTo = txtKanseiSurTo
            ElseIf sender Is txtUkeTankaFr Then
                numFr = txtUkeTankaFr
                numTo = txtUkeTankaTo
            ElseIf sender Is txtUkeKinFr Then
                numFr = txtUkeKinFr
                numTo = txtUkeKinTo
            Else
                ' An unmapped sender leaves without changes. Finally still runs, with no message
                ' to show.
                Exit Sub
            End If
            If numFr.Value IsNot Nothing Then
                If numTo.Value IsNot Nothing Then
                    If numTo.Value.Value < numFr.Value.Value Then
                        ' Copies the text, not the value, so the To box shows the same entry as
                        ' From.
                        numTo.Text = numFr.Text
                    End If
                Else
                    numTo.Text = numFr.Text
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the item picker. On OK, the active cell's Tag gets the chosen item ID, which
    ''' SetSyosaiJoken later reads, and the Text gets its name, or is blanked when the ID is empty.
    ''' The column is then resized to fit and the stored widths are cleared.
    ''' </summary>
    Private Sub btnSelectOutput_Click(sender As Object, e As EventArgs) Handles btnSelectOutput.Click
        Dim frm = New FRM_LZ62_003
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            With spdOutputItem.ActiveSheet
                .ActiveCell.Tag = frm.m_koumokuID
                If frm.m_koumokuID <> "" Then
                    .ActiveCell.Text = frm.m_koumokuNm
                Else
                    .ActiveCell.Text = ""
                End If
                '幅変更
                .Columns(.ActiveColumnIndex).Width = .Columns(.ActiveColumnIndex).GetPreferredWidth()
                ClearIniWidth()
            End With
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Swaps the active column with its left neighbour and keeps it active, so repeated clicks keep
    ''' moving the same column. At column 0, the Exit Sub skips ClearIniWidth.
    ''' </summary>
    Private Sub btnMoveLeft_Click(sender As Object, e As EventArgs) Handles btnMoveLeft.Click
        Dim strErrMsg As String = ""
        Try
            With spdOutputItem.ActiveSheet
                Dim intColNo As Integer = .ActiveColumnIndex
                If intColNo = 0 Then Exit Sub
                .MoveColumn(intColNo, intColNo - 1, True)
                .SetActiveCell(.ActiveRowIndex, intColNo - 1)
            End With
            ClearIniWidth()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the left move. The last column cannot move further, and then ClearIniWidth is
    ''' skipped.
    ''' </summary>
    Private Sub btnMoveRight_Click(sender As Object, e As EventArgs) Handles btnMoveRight.Click
        Dim strErrMsg As String = ""
        Try
            With spdOutputItem.ActiveSheet
                Dim intColNo As Integer = .ActiveColumnIndex
                If intColNo = .ColumnCount - 1 Then Exit Sub
                .MoveColumn(intColNo, intColNo + 1, True)
                .SetActiveCell(.ActiveRowIndex, intColNo + 1)
            End With
            ClearIniWidth()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a blank column right of the active one. Its Text and Tag are set to "" so that
    ''' SetSyosaiJoken's Tag.ToString works. For example, going from 2 columns to 3 enables the
    ''' delete button.
    ''' </summary>
    Private Sub btnAddColumn_Click(sender As Object, e As EventArgs) Handles btnAddColumn.Click
        Dim strErrMsg As String = ""
        Try
            With spdOutputItem.ActiveSheet
                Dim intNewCol As Integer = .ActiveColumnIndex + 1
                ' With no active column, the index is -1 and nothing is added, but ClearIniWidth
                ' still runs.
                If .ActiveColumnIndex >= 0 And .ActiveColumnIndex <= .ColumnCount - 1 Then
                    .AddColumns(intNewCol, 1)
                    '初期化
                    For intRow As Integer = 0 To .RowCount - 1
                        .Cells(intRow, intNewCol).Text = ""
                        .Cells(intRow, intNewCol).Tag = ""
                    Next
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If
                End If
            End With
            ClearIniWidth()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' After a Yes, this removes the active column and updates the delete button. Going from 3
    ''' columns to 2 disables the button, so it cannot take the grid below 2 columns.
    ''' </summary>
    Private Sub btnDelColumn_Click(sender As Object, e As EventArgs) Handles btnDelColumn.Click
        Dim strErrMsg As String = ""
        Try
            If MessageBox.Show("選択中の列を削除してもよろしいですか" _
                               , "生産明細表" _
                               , MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                With spdOutputItem.ActiveSheet
                    If .ActiveColumnIndex >= 0 Then
                        .RemoveColumns(.ActiveColumnIndex, 1)
                    End If
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If
                    ClearIniWidth()
                End With
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "生産明細表" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a data cell opens the item picker for it. Header clicks are ignored.
    ''' </summary>
    Private Sub spdOutputItem_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdOutputItem.CellDoubleClick
        If Not e.ColumnHeader And Not e.RowHeader Then
            btnSelectOutput_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Context-menu entries reuse the button handlers. Those handlers ignore sender and e, so
    ''' passing Nothing is fine.
    ''' </summary>
    Private Sub menuItemChange_Click(sender As Object, e As EventArgs) Handles menuItemChange.Click
        btnSelectOutput_Click(Nothing, Nothing)
    End Sub
    Private Sub menuItemToLeft_Click(sender As Object, e As EventArgs) Handles menuItemToLeft.Click
        btnMoveLeft_Click(Nothing, Nothing)
    End Sub
    Private Sub menuItemToRight_Click(sender As Object, e As EventArgs) Handles menuItemToRight.Click
        btnMoveRight_Click(Nothing, Nothing)
    End Sub
#End Region
End Class
