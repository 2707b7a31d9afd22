' Maintains customer-specific product unit prices on this screen. SubModeKakutei checks the
' customer key and copies the header inputs into module fields. bgWorkerHyoji then loads the price
' rows into m_tokskTnk, and its completion handler draws them into spdMeisai. Edited rows carry
' HenkoFlg = 1, from manual edits or from the bulk rate button. KousinTokskHinTnk turns those rows
' into add, update or delete entities and writes them in one transaction through
' TokskHinTnkWriteList, running under bgWorkerKousin. The write uses the customer code and unit
' type captured at confirm time, so confirmation must come before any update.
Partial Public Class FRM_M54_001

    Inherits FRM_COM01_001 'CKYカスタムフォーム設定時コメントアウト

    ''----- 定数定義 -----''
    'コントロール用 Style 名称


    ''----- モジュールスコープ変数 -----''


#Region "明細エディットモードを呼び出す"

    ''' <summary>
    ''' 明細エディットモードを呼び出す
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' An empty strErrMsg means success; the Finally block shows a message only when it has
        ' been filled by the Catch.
        Dim strErrMsg As String = ""

        Try

            'KEY情報保存
            Dim frmSend As New FRM_M54_002
            ' The child form gets this form's customer code, and both product code boxes are
            ' blanked; CdCheck runs after each text assignment so the child's fields are processed
            ' with the new values.
            frmSend.txtTokskCd.Text = txtTokskCd.Text
            frmSend.txtTokskCd.CdCheck()
            frmSend.txtCd1.Text = ""
            frmSend.txtCd1.CdCheck()
            frmSend.txtCd2.Text = ""
            frmSend.txtCd2.CdCheck()
            frmSend.chkUseKakeRate.Checked = chkUseKakeRate.Checked
            ' The combo is rebuilt with the same entries in the same order that SubModeKakutei
            ' maps (0 = P, 1 = C, 2 = K), so copying SelectedIndex carries the selected unit type
            ' across.
            With frmSend.cboTnkFl
                .Items.Clear()
                .AddList("数量", "P")
                .AddList("ｹｰｽ", "C")
                .AddList("重量", "K")
                .SelectedIndex = cboTnkFl.SelectedIndex
            End With

            'ボタンを押せない様にする
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

            '別画面を開き
            frmSend.ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly once the modal loop returns.
            frmSend.Dispose()

        Catch ex As Exception
            ' A fresh StackTrace starts at the current method, so frame 0 names this method and
            ' its type in the error text.
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            ' The Finally block always re-enables F10, even after an exception, pairing with the
            ' InUse call made before the dialog opened.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'ボタンを押せる様にする
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try

    End Sub
#End Region

#Region "一括編集モードを呼び出す"

    ''' <summary>
    ''' 一括編集モードを呼び出す
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub
#End Region

#Region "入力チェック(検索処理用)"
    ''' <summary>
    ''' 入力チェック(検索処理用)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Key() As Integer

        Dim strErrMsg As String = ""

        Try
            ' The result starts as -255 and becomes 0 only after the customer code passes. For
            ' example, a blank code shows the prompt, focuses txtTokskCd and returns -255.
            FncErrCheck_Key = -255
            If txtTokskCd.Text = "" Then
                MessageBox.Show("得意先を入力して下さい", "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskCd
                Return FncErrCheck_Key
            End If
            FncErrCheck_Key = 0
        Catch ex As Exception
            ' An exception leaves the result at -255 and fills strErrMsg for the Finally block to
            ' display.
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "入力チェック(更新処理用)"
    ''' <summary>
    ''' 入力チェック(更新処理用)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Kousin() As Integer

        Dim strErrMsg As String = ""
        Dim i As Integer
        ' Row and column stay -1 unless a specific cell is at fault; the Finally block uses them
        ' to put the user on that cell.
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim sprTmp As FarPoint.Win.Spread.SheetView

        Try

            ' Every early Exit Try leaves -255; only reaching the end of the checks sets 0.
            FncErrCheck_Kousin = -255

            sprTmp = spdMeisai.ActiveSheet
            ' This test reads the checkbox directly, while the loop below reads m_allHin captured
            ' at confirm time. An empty grid fails only when all-products is off, and focus goes
            ' to row 0, column index 2.
            If chkAllHin.Checked = False AndAlso sprTmp.RowCount = 0 Then
                strErrMsg = "明細を1行以上入力して下さい。"
                intErrRow = 0
                intErrCol = 2
                Exit Try
            End If

            ' In all-products mode no row checks run. Otherwise the loop stops at RowCount - 2,
            ' skipping the last row, which is the row SpdAddRow appends after loading.
            If Not m_allHin Then
                'マスタのエラーチェック(一行目からスタートなのを注意)
                For i = 0 To sprTmp.RowCount - 2

                    ' Rows flagged for deletion are ignored, and only rows whose counter is -1
                    ' (new rows) are checked. Rows loaded from the database are never validated
                    ' here.
                    If Not CBool(sprTmp.Cells(i, enmCol.DelBtn).Value) Then
                        If CInt(sprTmp.Cells(i, enmCol.Cnter).Value) = -1 Then   'カウンターが-1だったら新規行

                            '空欄の場合
                            If sprTmp.Cells(i, enmCol.HinCd).Text = "" Then
                                ' A new row without a product code fails, and the editor opens on
                                ' that row.
                                strErrMsg = "商品ｺｰﾄﾞを入力して下さい。"
                                intErrRow = i
                                intErrCol = 2
                                Exit Try
                            End If

                            '入力されたカウンターより上に重複がないか調べる(他スプレッドアプリの実装の場合、このチェックは不要かも)
                            For ii As Integer = 0 To i - 1
                                ' Each new row is compared with every row above it, including
                                ' loaded and deleted ones. For example, row 0 holding A and new
                                ' row 3 holding A fail at row 3; two new rows with the same code
                                ' fail at the lower one.
                                If sprTmp.Cells(ii, enmCol.HinCd).Text = sprTmp.Cells(i, enmCol.HinCd).Text Then
                                    strErrMsg = "商品ｺｰﾄﾞが重複しています"
                                    intErrRow = i
                                    intErrCol = 2
                                    Exit Try
                                End If
                            Next

                        End If
                    End If
                Next
            End If

            ' Only the local reference is cleared; the sheet itself stays in use.
            sprTmp = Nothing
            FncErrCheck_Kousin = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            ' For a cell error the form is enabled, the grid focused and the editor opened before
            ' the message. strErrMsg is then cleared so it is not shown a second time below.
            ' Exceptions leave row and column at -1 and reach only the plain message.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "Sprのデータ(得意先別商品単価)を更新する"
    ''' <summary>
    ''' Sprのデータ(得意先別商品単価)を更新する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinTokskHinTnk() As Integer

        Dim strRtnMsg As String = ""
        Dim reg As Integer
        ' The list holds only rows that need a database write, in grid order.
        Dim lstTokTnk As List(Of CLS_M54_TokskTnk.gtypTokskTnk) = New List(Of CLS_M54_TokskTnk.gtypTokskTnk)
        Dim typTokTnk As CLS_M54_TokskTnk.gtypTokskTnk

        Try
            KousinTokskHinTnk = -255

            '--- SPREADからEntityに編集する ---'
            Dim sprTmp As FarPoint.Win.Spread.SheetView = spdMeisai.ActiveSheet

            Dim MeisaiCnt As Integer

            ' In all-products mode every row is processed (last index RowCount - 1). Otherwise the
            ' appended last row is excluded; for example, 5 rows process indexes 0 to 3.
            If m_allHin Then
                MeisaiCnt = sprTmp.RowCount - 1
            Else
                MeisaiCnt = sprTmp.RowCount - 2      'スプレッド行数分ループ
            End If

            For reg = 0 To MeisaiCnt
                ' The entity is reset for each row so fields from the previous row do not carry
                ' over.
                typTokTnk.Initialize()

                ' Only changed rows get an instruction. A new row (counter text -1) that is not
                ' deleted becomes Add, and a new row that is deleted gets none because it never
                ' reached the database. An existing row becomes Del when deleted and Upd
                ' otherwise.
                If CInt(sprTmp.Cells(reg, enmCol.HenkoFlg).Value) = 1 Then
                    If sprTmp.Cells(reg, enmCol.Cnter).Text = "-1" Then
                        If Not CBool(sprTmp.Cells(reg, enmCol.DelBtn).Value) Then
                            typTokTnk.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        If CBool(sprTmp.Cells(reg, enmCol.DelBtn).Value) Then
                            typTokTnk.KousinSiji = MstDef.defKousin.Del
                        Else
                            typTokTnk.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If
                End If

                'ここまでで「追加・更新・削除」のいずれかに設定されている
                If typTokTnk.KousinSiji <> MstDef.defKousin.Skip Then
                    ' The keys come from m_tokskCd and m_tankaFl captured at confirm time, not
                    ' from the header controls, so header edits made after loading do not redirect
                    ' the write.
                    typTokTnk.TOKSK_CD = m_tokskCd
                    typTokTnk.HIN_CD = sprTmp.Cells(reg, enmCol.HinCd).Text
                    typTokTnk.TANKA_FL = m_tankaFl
                    ' Deletes carry only the keys. Adds and updates also carry rate, both prices
                    ' and the loaded counter.
                    If typTokTnk.KousinSiji = MstDef.defKousin.Add Or typTokTnk.KousinSiji = MstDef.defKousin.Upd Then
                        ' CInt or CDec of an empty (Nothing) cell gives 0, while non-numeric text
                        ' throws and is reported by the Catch.
                        typTokTnk.KAKE_RATE = CInt(sprTmp.Cells(reg, enmCol.KakeRate).Value)
                        typTokTnk.URI_TNK_NUKI = CDec(sprTmp.Cells(reg, enmCol.UriTnkNuki).Value)
                        typTokTnk.URI_TNK_KOMI = CDec(sprTmp.Cells(reg, enmCol.UriTnkKomi).Value)
                        typTokTnk.CNTER = CInt(sprTmp.Cells(reg, enmCol.Cnter).Value)
                    End If
                    lstTokTnk.Add(typTokTnk)
                End If
            Next

            sprTmp = Nothing 'リソース解放

            'Entityの状態に基づき更新を実行する
            If TokskHinTnkWriteList(lstTokTnk, strRtnMsg) < 0 Then
                Exit Try
            End If

            KousinTokskHinTnk = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strRtnMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "Entityの状態に基づいたDB書込み処理"
    ''' <summary>
    ''' Entityの状態に基づいたデータ更新処理
    ''' </summary>
    ''' <param name="PI_WriteData"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TokskHinTnkWriteList(ByRef PI_WriteData As List(Of CLS_M54_TokskTnk.gtypTokskTnk), ByRef PO_ErrMsg As String) As Integer

        Dim blnTrans As Boolean
        Dim i As Integer
        Dim rtn As Integer
        Dim typData As CLS_M54_TokskTnk.gtypTokskTnk
        Try
            ' The result starts at -255 and PO_ErrMsg is cleared, so a stale message from the
            ' caller is never reported.
            TokskHinTnkWriteList = -255
            PO_ErrMsg = ""

            '念のため引数チェック
            If PI_WriteData Is Nothing Then : Return 0 : End If
            If PI_WriteData.Count = 0 Then : Return 0 : End If

            'トランザクション開始
            If m_clsTokTnk.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' blnTrans records that a transaction is open, so the Finally block rolls back only
            ' what was started and not committed.
            blnTrans = True

            'データ更新処理
            For i = 0 To PI_WriteData.Count - 1
                ' Entries are written in list order, and the first non-zero return stops the loop
                ' with -255, so all earlier writes in this run are rolled back. The operation log
                ' is written before each call, so a failed write still leaves a log entry.
                typData = PI_WriteData(i)
                Select Case typData.KousinSiji

                    Case MstDef.defKousin.Del
                        ' The log names the customer from the text box, while the entity carries
                        ' m_tokskCd captured at confirm time.
                        FK01.FK01_WriteOpeLog("削除", "得意先コード: " & txtTokskCd.Text & ", 商品コード: " & typData.HIN_CD)
                        rtn = m_clsTokTnk.FncDelete(typData, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("追加", "得意先コード: " & txtTokskCd.Text & ", 商品コード: " & typData.HIN_CD)
                        rtn = m_clsTokTnk.FncInsert(typData, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("更新", "得意先コード: " & txtTokskCd.Text & ", 商品コード: " & typData.HIN_CD)
                        rtn = m_clsTokTnk.FncUpdate(typData, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Try
                        End If
                End Select

            Next

            ' Commit is reached only after every entry succeeded. blnTrans is cleared afterwards
            ' so the Finally block leaves the committed work alone.
            m_clsTokTnk.m_Com01.Commit()
            blnTrans = False

            TokskHinTnkWriteList = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            'エラー時の処理
            If TokskHinTnkWriteList <> 0 And blnTrans Then
                ' Rollback covers both Exit Try failures and exceptions, because either way the
                ' result is still -255 while the transaction is open.
                m_clsTokTnk.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function

#End Region

#Region "商品単価更新処理別スレッドと終了後処理"

    ''' <summary>
    ''' Runs the grid-to-database update off the UI thread. e.Result stays -255 if anything throws,
    ''' since the exception is swallowed here.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Try
            e.Result = -255

            Dim intRtn As Integer = -255
            intRtn = KousinTokskHinTnk()

            e.Result = intRtn

        Catch ex As Exception
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strErrMSG As String = ""

        Try
            ' KousinTokskHinTnk returns only 0 or -255. On -255, FK01_FncToTopGamenEx is called
            ' with this form's handle; on 0, the screen is cleared and put back to the Init mode.
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMSG)
            Else
                'クリア
                InitControl(strErrMSG)
                'マスタメンテの場合、キーがクリアされた状態なので"初期"に変更
                Call SubChangeMode(MyMode.Init)
            End If


        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMSG = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            '更新終了後処理
            Me.Enabled = True
            ' The form, cursor and progress animation are restored on every path, because the
            ' update path disabled them before the worker ran.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()   '終了
            'ここまで

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "掛率一括設定クリック"

    ''' <summary>
    ''' Applies txtTokskRate to the rate of every row that has a product code, including deleted
    ''' rows and a filled trailing row. Setting HenkoFlg to 1 makes KousinTokskHinTnk write those
    ''' rows on the next update.
    ''' </summary>
    Private Sub btnSetAllRate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetAllRate.Click

        Dim strErrMsg As String = ""

        Try

            Dim msgRet As Integer = MessageBox.Show("表示されている商品の掛率を全て" & txtTokskRate.Text & "％で設定しますか？", "得意先別商品単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            ' Answering No exits before the form is disabled; the Finally block still runs but has
            ' nothing to restore.
            If msgRet = DialogResult.No Then Exit Sub

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            With spdMeisai.ActiveSheet


                For i As Integer = 0 To .RowCount - 1

                    '未入力の行は設定しない
                    If .Cells(i, enmCol.HinCd).Text <> "" Then
                        .Cells(i, enmCol.KakeRate).Value = txtTokskRate.Value
                        .Cells(i, enmCol.HenkoFlg).Value = 1
                        ' The row header color marks the row as changed, just as HenkoFlg does for
                        ' the write logic.
                        .RowHeader.Rows(i).BackColor = gcolorChangeRow
                    End If

                Next i

            End With

            ' The bulk rate is mirrored into txtItiranRate after the rows are updated.
            txtItiranRate.Value = txtTokskRate.Value

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The UI is restored only if this handler disabled it, so the No answer does not touch
            ' the busy-state controls.
            If Me.Enabled = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub


#End Region

#Region "実行ボタンクリック"

    ''' <summary>
    ''' The button and the lookup selection share one confirm routine.
    ''' </summary>
    Private Sub btnKakutei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKakutei.Click
        SubModeKakutei()
    End Sub

    'SubFncCom01_KakuteiのCKYコメントアウトの代わり
    Private Sub SubModeKakutei()

        Dim strErrMsg As String = ""
        ' Once the loading worker starts, restoring the UI belongs to
        ' bgWorkerHyoji_RunWorkerCompleted. The Finally block restores it only when the routine
        ' ends earlier, through a failed key check or an exception.
        Dim blnStateBackGroundMode As Boolean = False

        Try
            'メッセージクリア
            lblSetumei.Text = ""

            'エディットモード用コントロールのOn/Off
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'エラーチェック
            If FncErrCheck_Key() <> 0 Then
                Exit Try
            End If

            ' These fields hold the header values for the worker query and the later write, so
            ' both use the values present at confirm time.
            m_tokskCd = txtTokskCd.Text
            ' Index 0 maps to P, 1 to C, and any other value, including -1 for no selection, falls
            ' to K.
            If cboTnkFl.SelectedIndex = 0 Then
                m_tankaFl = "P"
            ElseIf cboTnkFl.SelectedIndex = 1 Then
                m_tankaFl = "C"
            Else
                m_tankaFl = "K"
            End If

            If chkAllHin.Checked = True Then
                m_allHin = True
            Else
                m_allHin = False
            End If

            If chkUseKakeRate.Checked Then
                m_useKakeRate = True
            Else
                m_useKakeRate = False
            End If

            ' The currency looked up for lblTukaCd is kept in m_typTuka; the completion handler
            ' compares its code with JPY to choose the foreign-price style.
            FK02.FK02_Search_Tuka(lblTukaCd.Text, False, "")
            m_typTuka = FK02.gusrFK02_Tuka

            '背景処理を開始
            blnStateBackGroundMode = True
            ' The flag is set before the worker starts so that an exception from this call leaves
            ' the UI restore to the completion handler path.
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '背景処理を行っていない場合のみ
            If blnStateBackGroundMode = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()   '終了
            End If
        End Try

    End Sub
#End Region

#Region "確定後処理別スレッドと終了後処理"
    ''' <summary>
    ''' Fills the query conditions from the captured fields, plus the current sort order, and loads
    ''' the rows into m_tokskTnk. e.Result becomes 0 only on success.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try
            e.Result = -255

            '別スレッドの処理
            Dim intRtn As Integer = -255

            'マスター情報を取得
            With m_clsTokTnk.m_Joken
                .Initialize()
                .TokskCd = m_tokskCd
                .TankaFl = m_tankaFl
                .AllHin = m_allHin
                .UseKakeRate = m_useKakeRate
                .Junjo = cboSortOrder.SelectedIndex
            End With
            ' Return 0 is success. Return 15 is a failure only in all-products mode, where a
            ' message is shown; otherwise the empty result is accepted and the grid gets just the
            ' appended row. Any other non-zero value fails with the message from GetTokskTnk.
            intRtn = m_clsTokTnk.GetTokskTnk(m_tokskTnk, strErrMsg)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    If m_allHin Then
                        MessageBox.Show("商品マスタにデータが登録されていません", "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                    '全商品表示以外の場合はメッセージを表示しない
                Else
                    Exit Try
                End If
            End If

            ' Reached only on success, so a negative result tells the completion handler to
            ' abandon the screen.
            e.Result = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            '別スレッドでエラーがある場合
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Draws the loaded rows into the grid, applies styles and locks, adds the entry row and
    ''' switches to Kakutei mode. Any negative worker result switches to InitErr instead.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMSG As String = ""

        Dim intLoop1 As Integer

        Try
            ' Failure switches to InitErr mode first, then calls FK01_FncToTopGamenEx with this
            ' form's handle.
            If CInt(e.Result) < 0 Then
                '初期化エラーモードに変更
                Call SubChangeMode(MyMode.InitErr)

                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMSG)
                Exit Try
            End If

            'データセット
            spdMeisai.ActiveSheet.RowCount = 0
            ' The sheet is emptied first so no rows from the previous load survive, then sized so
            ' row i matches element i of m_tokskTnk.
            spdMeisai.ActiveSheet.RowCount = m_tokskTnk.Count
            ' Both price columns take their header from lblTkaSyurui with a yen suffix.
            spdMeisai.ActiveSheet.Columns(enmCol.HanbTnkKomi).Label = lblTkaSyurui.Text & "(円)"
            spdMeisai.ActiveSheet.Columns(enmCol.HanbTnkNuki).Label = lblTkaSyurui.Text & "(円)"

            'セルスタイル設定
            If spdMeisai.ActiveSheet.RowCount <> 0 Then
                'スタイル設定
                spdMeisai.ActiveSheet.Cells(0, 1, spdMeisai.ActiveSheet.RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                ' All ranges end at RowCount - 1, which is why styling runs only when rows exist.
                ' The wide text style from column 2 is set first, and the narrower rate (8) and
                ' price (9 to 14) styles then override it, so this order matters.
                spdMeisai.ActiveSheet.Cells(0, 2, spdMeisai.ActiveSheet.RowCount - 1, spdMeisai.ActiveSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                spdMeisai.ActiveSheet.Cells(0, 8, spdMeisai.ActiveSheet.RowCount - 1, 8).StyleName = C_STYLENAME_RATE
                spdMeisai.ActiveSheet.Cells(0, 9, spdMeisai.ActiveSheet.RowCount - 1, 14).StyleName = C_STYLENAME_TANKA
                ' For any currency other than JPY, column 11 switches to the foreign-price style
                ' after SetGaiTankaStyle runs.
                If Not m_typTuka.TUKA_CD = "JPY" Then
                    SetGaiTankaStyle()
                    spdMeisai.ActiveSheet.Cells(0, 11, spdMeisai.ActiveSheet.RowCount - 1, 11).StyleName = C_STYLENAME_GAI_TANKA
                End If

                '枠の修正（Chg2015/11/26）
                spdMeisai.ActiveSheet.Cells(0, 12, spdMeisai.ActiveSheet.RowCount - 1, 12).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                ' Column 12 gets a line on its left edge and column 14 a line on its right edge,
                ' framing columns 12 to 14.
                spdMeisai.ActiveSheet.Cells(0, 14, spdMeisai.ActiveSheet.RowCount - 1, 14).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)

                '1行ずつ制御する
                '内部変数に格納したデータをスプレッドに反映する 
                For intLoop1 = 0 To m_tokskTnk.Count - 1
                    ' Text fields are trimmed before display, and numeric fields are assigned as
                    ' loaded.
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HinCd).Text = Trim(m_tokskTnk(intLoop1).HIN_CD)      '商品コード
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HinRm).Text = Trim(m_tokskTnk(intLoop1).HIN_RM)      '商品略名
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HinNm2).Text = Trim(m_tokskTnk(intLoop1).HIN_NM2)      '商品名
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HinBnrNm).Text = Trim(m_tokskTnk(intLoop1).HIN_BNR_NM1)     '分類名称
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.TaniNm).Text = Trim(m_tokskTnk(intLoop1).TANI_NM)    'TANI_NMに単位CDが入ってくる
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.KazeiUriRm).Text = Trim(m_tokskTnk(intLoop1).KAZEI_URIRM)    '消費税区分
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.KakeRate).Value = m_tokskTnk(intLoop1).KAKE_RATE
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HuriTnkNuki).Value = m_tokskTnk(intLoop1).HURI_TNK_NUKI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HanbTnkNuki).Value = m_tokskTnk(intLoop1).HANB_TNK_NUKI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.UriTnkNuki).Value = m_tokskTnk(intLoop1).URI_TNK_NUKI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HuriTnkKomi).Value = m_tokskTnk(intLoop1).HURI_TNK_KOMI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.HanbTnkKomi).Value = m_tokskTnk(intLoop1).HANB_TNK_KOMI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.UriTnkKomi).Value = m_tokskTnk(intLoop1).URI_TNK_KOMI
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.KazeiUriCd).Text = Trim(m_tokskTnk(intLoop1).KAZEI_URICD) '消費税区分コード
                    spdMeisai.ActiveSheet.Cells(intLoop1, enmCol.Cnter).Value = m_tokskTnk(intLoop1).CNTER           '楽観的排他用に格納


                Next

                ' Lock setup covers only the loaded rows, before the entry row is appended. A
                ' negative return aborts with its message.
                If SetSpdCellLock(0, spdMeisai.ActiveSheet.RowCount - 1, strErrMSG) < 0 Then Exit Try

            End If

            'スプレッドに空行追加
            If m_allHin = False Then
                ' Outside all-products mode one row is appended after the data, which is why the
                ' checks and the update stop at RowCount - 2.
                If SpdAddRow() < 0 Then Exit Try
            End If

            'エディットモード用コントロールのOn/Off
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()   '終了

            'コントロールの設定
            spdMeisai.ActiveSheet.SetActiveCell(0, 4)
            ' Showing (0,4) at the top left first scrolls the grid to its start; selecting (0,1)
            ' afterwards leaves the first row's delete column active without scrolling again.
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMeisai.ActiveSheet.SetActiveCell(0, 1)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            grpMeisai.Visible = True

            ' The editor and description open on row 0, column 1.
            Call ShowEditor(0, 1)
            'ロックされている列を選択するとShowSetumei内部でエラー発生
            Call ShowSetumei(0, 1)

            ' Kakutei mode is set only when every step above succeeded.
            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            strErrMSG = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod().Name

        Finally
            'エディットモード用コントロールのOn/Off
            Me.Enabled = True
            ' The Finally block repeats the restore so that error exits also re-enable the form;
            ' on success it has already been done above.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()   '終了
            'ここまで

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "KeyDown  （得意先コードテキストボックス）"

    Private Sub txtTokskCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown

        ' Enter with a code moves focus on; Enter on an empty box opens the lookup as if F4 had
        ' been pressed.
        If e.KeyCode = Keys.Enter Then
            If txtTokskCd.Text <> "" Then
                '実行ボタンへ移動
                SelectNextControl(txtTokskCd, True, True, True, True)
            Else
                txtTokskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

#End Region

#Region "参照"

    ''' <summary>
    ''' txtTokskCD(得意先コードテキストボックス）参照イベント呼び出し
    ''' </summary>
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtTokskCd.SansyoSelected
        ' After a lookup choice the Validated handler runs with Nothing arguments, and the grid
        ' loads at once without pressing the execute button.
        txtTokskCd_Validated(Nothing, Nothing)
        SubModeKakutei()
    End Sub

#End Region

End Class
