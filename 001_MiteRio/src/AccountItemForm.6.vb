' Handles the delete checkbox and the detail dialog for account-item rows of a FarPoint spread,
' then turns edited items into an update list that a BackgroundWorker writes out. Each item
' occupies DanSuu consecutive sheet rows, so a row number maps to its item index by integer
' division, and m_SpdInfo.Fld(n) gives each field's row offset (Dan) and column (Retu). Edits set
' IsEdited on the voucher category and EdtFlg/DelChk on the item; MakeUpdLst later reads these
' flags, plus ExistFlg, to choose Add, Upd, Del or Skip. SubDataUpdate disables the form and
' starts bgwKousin, whose completion passes through the AfterBgwKousin event to SubAfterKousinBtn,
' which re-enables the form and shows messages. A second worker, bgwKick, starts an external
' program, waits for it to exit and ends in the same SubAfterKousinBtn.
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2
Imports FarPoint.Win.Spread

Imports CMM = MiteRio.MDL_Main

Partial Public Class AccountItemForm
    Inherits FRM_COM01_001

    ' バックグラウンド処理用



    ''' <summary>行の範囲のセルに対するdeleteチェック時の処理</summary>
    ''' <param name="PI_Sheet">対象のシート</param>
    ''' <param name="PI_FirstRow">spdInputの最初の行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_DelChk(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_FirstRow As Integer)

        Const THIS_PROC_NAME As String = "SpdInput_On_DelChk"

        Dim wErrMsg As String = ""
        Dim wDeleteChk As Boolean
        Dim w_Kmk As CLS_C84_Daijin.DaijinAccountItem = New CLS_C84_Daijin.DaijinAccountItem()

        Try
            With m_SpdInfo.Fld(4)
                ' Reads the delete checkbox at row offset Fld(4).Dan of the item's block. The item
                ' index below uses integer division: with DanSuu 2 and PI_FirstRow 6 it is 3, and
                ' with PI_FirstRow 7 it is still 3.
                wDeleteChk = GetCellValue_Boolean(PI_Sheet, PI_FirstRow + .Dan, .Retu)
            End With

            ' 科目配列インデックスをセット
            g_nKmkLstIdx = PI_FirstRow \ m_SpdInfo.DanSuu

            ' There are three cases. A ticked box marks the item deleted. A cleared box on an item
            ' whose KARI_KMK is blank reopens the detail dialog. Any other cleared box unmarks the
            ' item. Both marking branches also set IsEdited on the active sheet's category, so
            ' MakeUpdLst does not skip that category.
            If wDeleteChk = True Then
                'NOTDELETE→DELETE 可能な状態と判断する

                With VoucherCategories(SpreadControl.ActiveSheetIndex)
                    .IsEdited = True
                    ' The item is read into w_Kmk, changed, and written back to the same slot, so
                    ' the edit is stored in the list whichever way the element is held.
                    w_Kmk = .AccountItems(g_nKmkLstIdx)
                    w_Kmk.DelChk = True
                    w_Kmk.EdtFlg = True
                    .AccountItems(g_nKmkLstIdx) = w_Kmk
                End With

            ElseIf Trim(VoucherCategories(SpreadControl.ActiveSheetIndex).AccountItems(g_nKmkLstIdx).KARI_KMK) = "" Then
                '借方科目が空である（新規追加科目の半完成状態）と判断する
                'この状態でのDELETE解除描画をキャンセルできる

                'まず個別設定を出して
                If (Me.ShowKobetuGamen(PI_FirstRow, wErrMsg) <> 0) Then
                    'モーダルダイアログをキャンセルされた場合

                    'DELETE解除描画をキャンセル
                    SetCellValue_Boolean(PI_Sheet, _
                                         PI_FirstRow + m_SpdInfo.Fld(4).Dan, _
                                         m_SpdInfo.Fld(4).Retu, _
                                         True, _
                                         False)
                    ' A nonzero result is either 100 for a cancelled dialog or a negative code
                    ' with wErrMsg filled. It re-ticks the checkbox and leaves. Exit Sub still
                    ' runs Finally, which shows wErrMsg if the dialog failed. A result of 0 falls
                    ' through to the colouring below with the box cleared.
                    Exit Sub
                End If

            Else
                'DELETE→NOTDELETE に戻された場合

                'ExistFlgに基づく判断はしない。削除チェックを外したら、この行はdeleteしない

                With VoucherCategories(SpreadControl.ActiveSheetIndex)
                    ' ExistFlg is consulted only later, when MakeUpdLst turns DelChk into an
                    ' update instruction.
                    .IsEdited = True
                    w_Kmk = .AccountItems(g_nKmkLstIdx)
                    w_Kmk.DelChk = False
                    w_Kmk.EdtFlg = True
                    .AccountItems(g_nKmkLstIdx) = w_Kmk
                End With
            End If

            ' 目に見える形で変更する
            With m_SpdInfo
                ' Colours the block to the right of the checkbox: rows PI_FirstRow to
                ' PI_FirstRow+DanSuu-1 and columns Fld(4).Retu+1 to ColCnt_Dsp-1. For example,
                ' DanSuu 2, first row 6, Retu 3 and ColCnt_Dsp 15 cover rows 6–7 and columns 4–14.
                If wDeleteChk = True Then

                    'セット済み科目行に「delete」設定→編集不可にし、背景色を変える
                    '------------------------------------------------------
                    For ii1 As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        ' Every cell of that block is locked one by one before the block is
                        ' recoloured, so a deleted item cannot be typed over.
                        For jj1 As Integer = .Fld(4).Retu + 1 To .ColCnt_Dsp - 1
                            SetCellState_Editable(PI_Sheet, ii1, jj1, False)
                        Next
                    Next

                    PI_Sheet.Cells( _
                            PI_FirstRow, .Fld(4).Retu + 1, _
                            PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1 _
                        ).BackColor = SpdComm.spdDeathRowBackColor

                Else
                    '横固定を再開するには「ロックのかかった行に薄い色」の面倒な処理は必要ないハズ、
                    'この行の色を普通に戻せばよい

                    PI_Sheet.Cells( _
                            PI_FirstRow, .Fld(4).Retu + 1, _
                            PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1 _
                        ).BackColor = CtlDef.lockedBackColor
                End If
            End With

            ' Runs after the colouring. It re-reads the checkbox from the sheet rather than using
            ' wDeleteChk, so the Fld(3) cell follows whatever the sheet now holds.
            Call SpdSetCellState_OneLine(PI_Sheet, PI_FirstRow)

            '表示内容が変わると更新ボタンの状態も変わる
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            ' The message combines the exception text with the declaring type and method name.
            ' GetFrame(0) is this procedure's own frame. Finally shows the message in one dialog.
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If wErrMsg <> "" Then
                'エラーメッセージを表示して終了
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps an item's Fld(3) cell in step with its delete checkbox: locked and blank when ticked,
    ''' editable with the label 編集 when cleared. PI_FirstRow must be the first row of the item's
    ''' block, because both cells are found by adding their Dan offsets to it.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine( _
                                ByRef PI_Sheet As FarPoint.Win.Spread.SheetView, _
                                ByVal PI_FirstRow As Integer)

        Const THIS_PROC_NAME As String = "SpdSetCellState_OneLine"

        Dim wErrMsg As String = ""

        Dim wDelChk As Boolean

        Try
            With m_SpdInfo
                With .Fld(4)
                    wDelChk = GetCellValue_Boolean( _
                                        PI_Sheet _
                                        , PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(3)
                    '↓MODIFY 2016.02.02 大臣SP対応 隠し列削除
                    If wDelChk = True Then
                        SetCellState_Editable(PI_Sheet _
                                                        , PI_FirstRow + .Dan, .Retu, False)
                        SetCellValue_String(PI_Sheet _
                                          , PI_FirstRow + .Dan, .Retu, "", False)
                    Else
                        SetCellState_Editable(PI_Sheet _
                                                        , PI_FirstRow + .Dan, .Retu, True)
                        SetCellValue_String(PI_Sheet _
                                          , PI_FirstRow + .Dan, .Retu, "編集", False)
                    End If
                    '↑MODIFY 2016.02.02 大臣SP対応 隠し列削除
                End With
            End With
        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If wErrMsg <> "" Then
                'エラーメッセージを表示して終了
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 科目単位個別画面の表示
    ''' 入力対象科目行（レコード）が空白行（新規）の場合は、
    ''' modalダイアログの性質上ここでマスタ読み込みを小分けして行う必要があるため、
    ''' 対象の1科目をコントロールへセットする関数である事に注意すること。
    ''' </summary>
    ''' <param name="PI_FirstRow">
    ''' 入力対象科目行（レコード）の１行目の絶対番号
    ''' </param>
    ''' <param name="PO_ErrMsg">
    ''' 詳細エラーメッセージ
    ''' </param>
    ''' <returns>
    ''' 処理結果    0       : 全て設定された
    '''             100     : 科目単位個別画面がキャンセルされた
    '''             &lt;0      : 処理エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ShowKobetuGamen(ByVal PI_FirstRow As Integer, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_FNC_NAME As String = "ShowKobetuGamen"

        ' Starts at -255 so that an exception, which skips the later assignments, leaves a
        ' negative result. Only the complete path reaches 0.
        ShowKobetuGamen = -255

        Dim w_frmC84_002 As JournalEntryForm = Nothing
        Dim wStr As String

        Try

            PO_ErrMsg = ""

            ' 科目配列インデックスをセット
            g_nKmkLstIdx = PI_FirstRow \ m_SpdInfo.DanSuu

            'ロックコントロールへのキー操作はロックされる
            g_bC84_OkClick = False
            ' g_nKmkLstIdx is set before the dialog opens, and g_bC84_OkClick is reset to False.
            ' After ShowDialog returns, that flag alone separates confirm from cancel, so
            ' resetting it first stops a True left by an earlier run from counting.
            w_frmC84_002 = New JournalEntryForm(m_GamenKyoka.EditValue)
            w_frmC84_002.ShowDialog(Me)

            ' The form is disposed and cleared right after it closes. Finally disposes only a
            ' non-Nothing form, so it acts only when an exception came before this point.
            w_frmC84_002.Dispose()
            w_frmC84_002 = Nothing

            ' A cancelled dialog returns 100 and leaves every sheet cell unchanged.
            If g_bC84_OkClick = False Then
                '     中止されました。
                ShowKobetuGamen = 100    '処理中止

                Exit Function
            End If

            '設定値取得
            With m_SpdInfo

                ' Copies the item's fields back into the sheet at index g_nDenBnrIdx, one cell for
                ' each of Fld(5) to Fld(9). A flag of 1 becomes ■ and any other value becomes □.
                If VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KARI_BMN_FL = 1 Then
                    wStr = "■"
                Else
                    wStr = "□"
                End If
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, wStr, False)

                ' Codes are trimmed and then right-aligned to four characters. For example, "12 "
                ' becomes "  12", while a code of five or more characters is kept whole.
                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KARI_BMN.Trim.PadLeft(4)
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, wStr, False)
                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KARI_KMK.Trim.PadLeft(4)
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, wStr, False)

                If VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KARI_HJO_FL = 1 Then
                    wStr = "■"
                Else
                    wStr = "□"
                End If
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, wStr, False)

                '↓MODIFY 2013.09.12 検証結果修正
                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KARI_HJO.Trim.PadLeft(4)
                '↑MODIFY 2013.09.12 検証結果修正
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, wStr, False)

                ' The KASI fields repeat the same pattern in Fld(10) to Fld(14), mirroring the
                ' KARI fields above.
                If VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KASI_BMN_FL = 1 Then
                    wStr = "■"
                Else
                    wStr = "□"
                End If
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, wStr, False)

                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KASI_BMN.Trim.PadLeft(4)
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, wStr, False)
                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KASI_KMK.Trim.PadLeft(4)
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, wStr, False)

                If VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KASI_HJO_FL = 1 Then
                    wStr = "■"
                Else
                    wStr = "□"
                End If
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, wStr, False)


                '↓MODIFY 2013.09.12 検証結果修正
                wStr = VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).KASI_HJO.Trim.PadLeft(4)
                '↑MODIFY 2013.09.12 検証結果修正
                SetCellValue_String(SpreadControl.Sheets(g_nDenBnrIdx), PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, wStr, False)

            End With

            ShowKobetuGamen = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors from disposal are swallowed so they cannot replace the message already in
            ' PO_ErrMsg.
            If w_frmC84_002 IsNot Nothing Then
                Try
                    w_frmC84_002.Dispose()
                    w_frmC84_002 = Nothing

                Catch ex As Exception

                End Try
            End If
        End Try

    End Function

    ' //////////////////////////////////////////////
    ' 更新処理
    ' //////////////////////////////////////////////

    ''' <summary>更新処理</summary>
    ''' <remarks>現在のスレッドから[スレッドの処理](＝バックグラウンド処理)を
    ''' 呼び出す（分離する）まで。後は[スレッドの処理]がメインへイベントを投げてくる。
    ''' </remarks>
    Private Sub SubDataUpdate()

        Const THIS_PROC_NAME As String = "SubDataUpdate"

        Dim wErrMsg As String = ""

        Dim wRetc As Integer
        Dim wMsg As String = ""

        ' The focus targets stay at -1 and Nothing. They are handed to m_BgKousin only on the
        ' failure path in Finally.
        Dim wFo_Ctl As Control = Nothing
        Dim wFo_Row As Integer = -1
        Dim wFo_Col As Integer = -1
        ' Decides who ends the wait state. Once the worker has started, its completion chain does.
        ' Until then, Finally must call SubAfterKousinBtn itself.
        Dim wBgStartedFlg As Boolean = False


        ' The form is disabled from here until SubAfterKousinBtn runs. Every early exit and
        ' exception reaches Finally with wBgStartedFlg still False, so the form is re-enabled on
        ' each path.
        Try
            ' 更新ボタンが押された後は、更新処理終了までキー操作は一切受け付けない
            ' 設定⇔更新ボタンは無効のまま待ち状態へ移行する
            Me.Enabled = False

            ' 更新処理用更新リストを作る
            ' ====================================
            wRetc = Me.MakeUpdLst(wErrMsg)
            ' Any nonzero result stops here. A result of 15 means no edited item and gets a fixed
            ' message. A negative result keeps the exception text that MakeUpdLst wrote into
            ' wErrMsg. Finally reports either one through SubAfterKousinBtn.
            If wRetc <> 0 Then
                If wRetc = 15 Then
                    wErrMsg = "変更されていません。"
                End If

                Exit Sub
            End If

            '確認メッセージ
            If wMsg <> "" Then
                ' Button2 (No) is the default, so pressing Enter alone does not confirm.
                If MessageBox.Show( _
                        wMsg & "この内容で更新してもよろしいですか？", _
                        C_GAMEN_NAME, _
                        Windows.Forms.MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2 _
                    ) <> Windows.Forms.DialogResult.Yes Then
                    '「はい」が押されなかった場合は処理終了
                    Exit Sub
                End If
            End If

            ' バックグラウンド処理開始

            ' パラメータをセット
            With m_BgKousin
                ' Resetting first ensures no result or message from a previous run survives. The
                ' server time is taken here, on the UI thread, and handed to the worker as the
                ' maintenance date.
                .Initialize()

                .TaskType = bgKousinType.DataUpdate
                .MaintenanceDate = FK01.gcnnMain.GetSvrTime(False)
            End With

            'バックグラウンドワーカー・キックパラメータリセット
            m_BgKick.Initialize()

            ' This call returns at once; the write runs in bgwKousin_DoWork on another thread and
            ' reads _updateList and m_BgKousin. If the worker is still busy, this call throws and
            ' the Catch path reports the error.
            bgwKousin.RunWorkerAsync()
            wBgStartedFlg = True

        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Builds an Err result by hand, so SubAfterKousinBtn skips the mode change, re-enables
            ' the form and shows wErrMsg. The 15 case displays its "not changed" message this way.
            If wBgStartedFlg = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = wErrMsg

                    .FocusRow = wFo_Row
                    .FocusCol = wFo_Col
                    .FocusCtl = wFo_Ctl
                End With

                ' 処理後画面遷移等
                SubAfterKousinBtn()

            End If
        End Try
    End Sub

    ''' <summary>
    ''' 更新対象一覧作成処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>更新だけ（Add Upd Del）すればよい</remarks>
    Private Function MakeUpdLst(ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "MakeUpdLst"

        ' The result is -255 after an exception, 0 when at least one entry was listed, and 15 when
        ' none was.
        MakeUpdLst = -255

        Dim w_Kmk As CLS_C84_Daijin.DaijinAccountItem = New CLS_C84_Daijin.DaijinAccountItem()

        Try
            PO_ErrMsg = ""

            ' 更新済みでない科目を選別して追加する
            ' =========================================

            ' 更新情報一覧をクリア
            ' --------------------------------

            _updateList.Clear()

            ' Scans the categories at indexes 0 to 4, so VoucherCategories must hold at least five
            ' entries. A category whose IsEdited is False is skipped whole, even if some of its
            ' items carry EdtFlg.
            For ii_t As Integer = 0 To 4

                ' 科目一覧から変更のあったものを「追加一覧」に登録
                ' --------------------------------------------
                With VoucherCategories(ii_t)
                    If .IsEdited = True Then

                        For jj_t As Integer = 0 To .AccountItems.Count - 1
                            If .AccountItems(jj_t).EdtFlg = True Then
                                w_Kmk = .AccountItems(jj_t)

                                ' The decision table is: ticked and existing gives Del; ticked
                                ' with ExistFlg False gives Skip; cleared and existing gives Upd;
                                ' cleared with ExistFlg False gives Add.
                                If w_Kmk.DelChk = True Then
                                    If w_Kmk.ExistFlg = True Then
                                        w_Kmk.KousinSiji = CLS_C84_Daijin.enmKouSiji.Del
                                    Else
                                        w_Kmk.KousinSiji = CLS_C84_Daijin.enmKouSiji.Skip
                                    End If
                                Else
                                    If w_Kmk.ExistFlg = True Then
                                        w_Kmk.KousinSiji = CLS_C84_Daijin.enmKouSiji.Upd
                                    Else
                                        w_Kmk.KousinSiji = CLS_C84_Daijin.enmKouSiji.Add
                                    End If
                                End If

                                ' Skip entries are still added. A list holding only Skip entries
                                ' therefore returns 0 and starts the background write.
                                _updateList.Add(w_Kmk)
                            End If
                        Next
                    End If
                End With
            Next

            If _updateList.Count > 0 Then
                '更新対象有り
                MakeUpdLst = 0
            Else
                '更新対象無し
                MakeUpdLst = 15
            End If

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try
    End Function

    ''' <summary>
    ''' バックグラウンド処理本体
    ''' 完了時にイベントCompleatedが呼ばれる
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Const THIS_PROC_NAME As String = "bgwKousin_DoWork"

        Dim wRetc As Integer

        ' Runs on the worker thread and reports only through m_BgKousin. A TaskType other than
        ' DataUpdate leaves Result unchanged.
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataUpdate

                ' The ErrMsg field is passed as the message argument. SubAfterKousinBtn later
                ' shows whatever it holds.
                wRetc = m_clsDaijin.WriteFromList(_updateList, _
                                                     m_BgKousin.MaintenanceDate, _
                                                     True, _
                                                     m_BgKousin.ErrMsg)

                ' Maps the writer's code: -150 or -100 become Warikomi, 0 becomes Ok, and every
                ' other value becomes Err. SubAfterKousinBtn treats Warikomi like Ok for the mode
                ' change. AfterBgwKousin still treats it as not Ok and supplies a generic message
                ' if none was set.
                If wRetc = -150 OrElse wRetc = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf wRetc = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If
        End Select

    End Sub

    ''' <summary>
    ''' バックグラウンド処理のイベントを受けてRenew中の内容を随時更新する
    ''' 処理完了時毎バックグラウンド内から呼ばれる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' バックグラウンド処理終了時呼び出し（完了イベント）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' RunWorkerCompleted is raised on the form's thread when the worker was started from it,
        ' so the handler of this event can work with controls.
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_C84_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Const THIS_PROC_NAME As String = "FRM_C84_001_AfterBgwKousin"

        Dim wErrMsg As String = ""
        Dim wPostProcNg As Boolean = False

        Try
            ' メイン処理の後処理

            If m_BgKousin.Result <> bgKousinResult.Ok Then
                '正常終了以外はエラーである

                If m_BgKousin.ErrMsg = "" Then
                    ' This fallback ensures a failed or interrupted run always produces a visible
                    ' message, even when the writer set none.
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' An exception in this handler is appended to m_BgKick.ErrMsg, not to
            ' m_BgKousin.ErrMsg, so it appears in the second message box of SubAfterKousinBtn.
            If wErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg &= wErrMsg
            End If

            If wPostProcNg = False Then
                '最後の最後で事後処理を行う
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Asks the user to close another program's screen before going on, and repeats until
    ''' FK01_FncCheckHyojiPG reports 0. Code 15 brings the window behind hHandle to the front and
    ''' prompts. OK checks again; Cancel returns -255. Any other check code, a negative result from
    ''' FK01_FncToTopGamen, or an exception also returns -255.
    ''' </summary>
    Private Function CheckHyojiPG( _
                    ByVal PI_TargetPgId As String, _
                    ByVal PI_TargetPgNm As String, _
                    ByVal PI_SyoriNm As String, _
                    ByRef PO_ErrMsg As String _
                    ) As Integer
        Const THIS_PROC_NAME As String = "CheckHyojiPG"

        Dim hHandle As System.IntPtr
        Dim wMsg As String

        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""

            ' The condition 1 = 0 never ends the loop, so it is left only through Exit Do or Exit
            ' Function.
            Do
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hHandle, PO_ErrMsg)
                    Case 0
                        Exit Do

                    Case 15
                        '処理を中断し上位を探しに行く
                    Case Else
                        Exit Function
                End Select

                If FK01.FK01_FncToTopGamen(hHandle, PO_ErrMsg) < 0 Then
                    Exit Function
                End If

                wMsg = PI_TargetPgNm & "画面は表示中です。" _
                     & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf _
                     & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"
                If MessageBox.Show(wMsg, _
                                   C_GAMEN_NAME, _
                                   MessageBoxButtons.OKCancel, _
                                   MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    Exit Function
                End If
            Loop Until 1 = 0

            CheckHyojiPG = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' バックグラウンド処理本体
    ''' 他PGを起動する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Const THIS_PROC_NAME As String = "bgwKick_DoWork"

        Dim wErrMsg As String = ""
        Dim proc As System.Diagnostics.Process = Nothing

        Try
            Dim wCmdLine As String = m_BgKick.ExeCmdLine

            ' Starts ExeFullPath with ExeCmdLine as its argument string and keeps the Process
            ' object so this thread can wait on it.
            proc = System.Diagnostics.Process.Start(m_BgKick.ExeFullPath, wCmdLine)
            ' IsKickOk is True only while the started program runs. WaitForExit blocks this worker
            ' thread, not the UI, until the program closes.
            m_BgKick.IsKickOk = True

            '起動したPGが閉じられるまで待機する
            proc.WaitForExit()
            ' Both flags are cleared once the program has exited. An exception skips this clearing
            ' and leaves IsEntryOk as it was.
            m_BgKick.IsKickOk = False


            'PGが終了したらバックグラウンド処理は終了する

            m_BgKick.IsEntryOk = False      'CLEAR_PGID時にTagetに登録され
            'ているPGIDは無条件消去するのでここでのクリアは可否は問わない

        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Errors are appended to m_BgKick.ErrMsg with a blank line between them, so messages
            ' from several steps accumulate and SubAfterKousinBtn shows them together.
            If proc IsNot Nothing Then proc.Dispose()
            If wErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg &= wErrMsg
            End If
        End Try
    End Sub

    ''' <summary>
    ''' バックグラウンド処理問合せのイベント受信
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    ''' <summary>
    ''' バックグラウンド処理完了イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, _
                                           ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                           Handles bgwKick.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    ''' <summary>
    ''' バックグラウンドキック完了後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub FRM_C84_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Const THIS_PROC_NAME As String = "FRM_C84_001_AfterBgwKick"

        Dim wErrMsg As String = ""
        Dim wPostProcNg As Boolean = False

        Dim wTaskType As bgKickType

        Try
            ' Reached when DoWork ended with IsEntryOk still set and IsKickOk False. Both flags
            ' are cleared, and the registered id is removed through FK01_FncClear_PGID, whose
            ' message joins m_BgKick.ErrMsg. wErrMsg is then emptied so Finally does not append it
            ' a second time.
            If m_BgKick.IsEntryOk = True AndAlso m_BgKick.IsKickOk = False Then
                'ENTRYしていたがKICKが起動失敗した場合
                m_BgKick.IsKickOk = False
                m_BgKick.IsEntryOk = False      'CLEAR_PGID時にTagetに登録され
                'ているPGIDは無条件消去するのでここでのクリアは可否は問わない

                FK01.FK01_FncClear_PGID(m_BgKick.TagerPdId, wErrMsg)
                If wErrMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then
                        m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                    End If
                    m_BgKick.ErrMsg &= wErrMsg
                    wErrMsg = ""
                End If
            End If


            wTaskType = m_BgKick.TaskType

        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If wErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg &= wErrMsg
            End If


            If wPostProcNg = False Then
                '最後の最後で事後処理を行う
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub


    ''' <summary>更新バックグランドワーカー完了後の処理B</summary>
    ''' <remarks></remarks>
    Private Sub SubAfterKousinBtn()

        Const THIS_PROC_NAME As String = "SubAfterKousinBtn"

        Dim wErrMsg As String = ""

        Try
            ' Called after both workers and from the failure path of SubDataUpdate, so it reads
            ' m_BgKousin.Result from whichever update ran last. Ok and Warikomi return to
            ' key-input mode and queue focus on cboTenkiKbn. Err leaves the mode unchanged.
            Select Case m_BgKousin.Result
                ' 更新（成功・失敗）後の表示処理
                ' =======================================

                Case bgKousinResult.Ok, _
                    bgKousinResult.Warikomi
                    SubChangeMode(MyMode.KeyInp)

                    ' [キー入力] 上で全て終了
                    m_BgKousin.FocusCtl = cboTenkiKbn

            End Select

        Catch ex As Exception
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally

            ' Runs on every path. The form is brought to the front and re-enabled before focusing,
            ' because a control on a disabled form cannot take focus.
            Dim wHndl As System.IntPtr = Me.Handle
            FK01.FK01_FncToTopGamenEx(wHndl, "")

            Call MyBase.Show()      ' 画面の前面へ出す
            Me.Enabled = True

            Try
                If m_BgKousin.FocusCtl IsNot Nothing _
                        AndAlso m_BgKousin.FocusCtl.Enabled = True Then
                    m_BgKousin.FocusCtl.Focus()
                End If
                ' FocusCtl is cleared so a later call does not refocus a stale control. Errors
                ' from focusing are ignored.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' Up to two boxes appear. The first shows the update's own message; the second shows
            ' the kick messages joined with any error from this method.
            If m_BgKousin.ErrMsg <> "" Then
                'エラーメッセージを表示して終了
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The kick text comes first. For example, kick text "A" and local error "B" give "A",
            ' a blank line, then "B". With no local error, the kick text is shown alone.
            If wErrMsg = "" Then
                wErrMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                wErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf & wErrMsg
            End If

            If wErrMsg <> "" Then
                'エラーメッセージを表示して終了
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
