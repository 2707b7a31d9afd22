' Handles the update and delete buttons of the sales slip form, in a regular form and a lump-sum
' consumption tax form (the "_IkkatuZei" variants). Each of the four methods disables the form,
' checks the billing close state in m_Seqsk against the slip's closing date, and builds a warning
' text. It then asks the user to confirm and hands the work to bgwKousin through the shared
' m_BgKousin record. Any exit that does not start the worker, whether by failed check, cancel or
' exception, ends in the Finally block, which fills m_BgKousin with an error result and calls
' SubAfterKousinBtn. So each path, started or not, leaves a result in m_BgKousin.
Imports GrapeCity.Win.Editors
Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "グローバル変数（フォーム内）"

#End Region

#Region "サブ・ファンクション（フォーム内）"
#Region "サブ（更新）"

    '****************************************
    '*　更新（登録・修正）
    '*  ①セル項目をすべて構造体に転記し
    '*　②エラーチェックして
    '*　③表示項目と共に構造体にもエラーコードとエラーメッセージをセット
    '*　　端数処理後の単価もセット
    '****************************************
    Private Sub SubDataUpdate()
        ' Holds the text shown on failure: callees and the checks below write into it, and the
        ' Finally block copies it into m_BgKousin.ErrMsg. It stays empty when the user simply
        ' answers No.
        Dim sMsgText As String = ""
        Dim nRetCd As Integer
        Dim sMsgWarn As String = ""
        ' These three are handed to ErrCheck_2 and then copied into m_BgKousin in Finally. Nothing
        ' else here changes them, so they keep Nothing and -1 unless that call assigns them.
        Dim focusCtl As System.Windows.Forms.Control = Nothing
        Dim focusRow As Integer = -1
        Dim focusCol As Integer = -1
        ' Set True only after RunWorkerAsync returns. Finally reads it to decide whether to report
        ' an error. Exit Sub inside Try still runs Finally, so each early return below passes
        ' through that report.
        Dim bgKousinStarted As Boolean = False

        Try
            ' Reset first so that no value from an earlier run survives when the checkbox test
            ' near the end does not assign a new one.
            m_nSokudenType = enmSokudenType.None

            '### 1. セルからのデータ収集（スプレッド⇒フォーム上の部品へ転記）
            '２０２１／９／１０　分かりにくいので、画面上のすべての編集部品を最新値に更新する
            CellUpdateFromEditor(btnF5)

            '２０２１／７／１６　ログ追加
            Me.Enabled = False
            ' The operation log is written before any check, so an entry appears even when the
            ' update is later refused or cancelled.
            Call FK01.FK01_WriteOpeLog("修正", "売上No: " & txtDenNo.Text & ", " &
                                        "得意先コード: " & txtTokskCd.Text & ", " &
                                        "伝票日付: " & txtDenYmd.Text.Trim)

            '### 2. 入力ずみ新データを構造体へ (m_uriNew)
            nRetCd = ReadSpdToList(sMsgText)
            ' Each step returns nonzero to stop. The message then in sMsgText becomes the error
            ' message in Finally. The order matters: the grid is read into the new-data structure
            ' before it is checked, and header controls and detail lists are read only after the
            ' check passes.
            If (nRetCd <> 0) Then Exit Sub
            '### 3. エラーチェック
            nRetCd = ErrCheck_2(focusCtl, focusRow, focusCol, sMsgText)
            If (nRetCd <> 0) Then Exit Sub
            nRetCd = ReadHdControlsToStruct(sMsgText)
            If (nRetCd <> 0) Then Exit Sub
            nRetCd = UpdateBdList(sMsgText)
            If (nRetCd <> 0) Then Exit Sub

            '新しい集計伝票データから回収予定データを再作成するかしないのかの判定
            '回収予定データを再作成する場合は、回収方法マスタレコードを読む
            If m_UriNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso
               m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso
               m_UriNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                ' The collection schedule is rebuilt only for credit sales to a customer with
                ' per-slip closing whose slip is already booked. Every other combination takes the
                ' Else branch and only deletes.
                m_UriNew.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake
                ' The base amount is the detail total minus the KIN_Neb total. With exclusive
                ' per-slip or per-line tax, the on-screen tax sum is added. Example: KIN 10000,
                ' KIN_Neb 500, tax 950 gives 10450.
                m_UriNew.GokeiKin_for_KaisyuYoteiData = m_BdTotal.KIN - m_BdTotal.KIN_Neb
                '２０２１／６／２９　得意先元帳と同じ挙動にする
                If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) Then
                    m_UriNew.GokeiKin_for_KaisyuYoteiData += txtZeiSum.Value.Value
                End If

                m_UriNew.KaisyuMstRec.Initialize()
                ' Looks up the collection method record for m_sKaisyuCd whose amount range fits
                ' the total. The record is cleared first so a failed lookup leaves no stale data.
                nRetCd = m_clsKaisyu.GetOneKaisyu(m_sKaisyuCd, m_UriNew.GokeiKin_for_KaisyuYoteiData, m_UriNew.KaisyuMstRec, sMsgText)
                If nRetCd <> 0 Then
                    ' Only code 15 has its own message: no record covers this amount for this
                    ' method code. For other nonzero codes, sMsgText keeps whatever GetOneKaisyu
                    ' wrote into it.
                    If nRetCd = 15 Then
                        sMsgText = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf &
                        "都度締切の回収予定データを作成できません。" & vbCrLf &
                        "（回収方法コード[" & m_sKaisyuCd & "]　対象金額[" & CStr(m_UriNew.GokeiKin_for_KaisyuYoteiData) & "]）" & vbCrLf & vbCrLf &
                        "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf &
                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf &
                        "範囲内になるデータが登録されているか確認して下さい。"
                    End If
                    Exit Sub
                End If
            Else
                '追加処理なし
                m_UriNew.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                ' A zero amount and a cleared record go with DeleteOnly, so nothing from a
                ' previous decision is carried into the background update.
                m_UriNew.GokeiKin_for_KaisyuYoteiData = 0
                m_UriNew.KaisyuMstRec.Initialize()
            End If

            '確定処理済みの場合は更新不可
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                '請求確定済み
                Dim str_D11_07_04_C As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                ' The comparison below is between strings, so it orders dates correctly only when
                ' both sides share the same fixed-width digit layout. For example, confirmed
                ' "20240531" against a screen closing date "20240520" compares greater, and the
                ' save is refused.
                Dim str_D11_07_03_D As String = txtSimeYmd.Text
                Dim str_D11_07_05_G As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                'ｲｺｰﾙ　確定日付 >= 締日付
                If str_D11_07_04_C >= str_D11_07_03_D Then
                    sMsgText &= str_D11_07_05_G & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If
            '締日の変更前と変更後の比較
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                ' E is the customer's latest billing close date, H the slip's closing date before
                ' editing, and F is H formatted with slashes for the messages.
                Dim str_D11_07_03_E As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim str_D11_07_02_H As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim str_D11_07_03_F As String = Com06.ToYMDFormat(str_D11_07_02_H, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Dim str_D11_05_01_I As String = txtSimeYmd.Text
                ' The display text of the closing-date editor is used only inside messages, so the
                ' user sees the date as the control shows it.
                Dim str_D11_05_01_H As String = CType(txtSimeYmd, FieldsEditorControl).DisplayText
                '変更前請求締日の該当日付が請求締切済みの場合の処理
                Select Case str_D11_07_03_E
                    ' The single Case is an If: warn only when the latest close is on or after the
                    ' old closing date, meaning that period is already closed.
                    Case Is >= str_D11_07_02_H
                        ' On an exact match, SEIQ_FL and SEK_PRN_FL choose the wording, which says
                        ' whether the invoice was printed and whether it must be reprinted. When
                        ' the close lies after the old date, only SEK_PRN_FL is consulted.
                        If str_D11_07_03_E = str_D11_07_02_H Then
                            If m_Seqsk.SEIQ_FL = 1 Then
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'A1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    'B1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'C1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    'D1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書未発行です。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                End If
                            End If
                        Else
                            ' Here the close date is later than the slip's old closing date. The
                            ' wording depends only on whether SEK_PRN_FL is zero.
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                'C2
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                'E3
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                            End If
                        End If
                End Select
                '変更後請求締日の該当日付が請求締切済みの場合の処理
                If str_D11_07_02_H <> str_D11_05_01_I Then
                    ' When the closing date is being changed, the same test runs against the new
                    ' screen date, so both the period left and the period entered can produce
                    ' warnings.
                    Select Case str_D11_07_03_E
                        Case Is >= str_D11_05_01_I
                            If str_D11_07_03_E = str_D11_05_01_I Then
                                If m_Seqsk.SEIQ_FL = 1 Then
                                    If m_Seqsk.SEK_PRN_FL = 0 Then
                                        'A2
                                        sMsgWarn &= str_D11_05_01_H & "の請求締切済みです。" & vbCrLf &
                         "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        'B2
                                        sMsgWarn &= str_D11_05_01_H & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                         "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                    End If
                                Else
                                    If m_Seqsk.SEK_PRN_FL = 0 Then
                                        'C3
                                        sMsgWarn &= str_D11_05_01_H & "の請求締切済みです。" & vbCrLf &
                         "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        'D3
                                        sMsgWarn &= str_D11_05_01_H & "の請求締切済み、請求書未発行です。" & vbCrLf &
                         "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理を行って下さい。）" & vbCrLf
                                    End If
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'C4
                                    sMsgWarn &= str_D11_05_01_H & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    'D4
                                    sMsgWarn &= str_D11_05_01_H & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_05_01_H & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                End If
                            End If
                    End Select
                    If sMsgWarn <> "" Then
                        ' The prefix goes in front of everything gathered so far, including the
                        ' old-date warnings from the first block. It is added only when at least
                        ' one warning exists.
                        sMsgWarn = "請求締日を" & str_D11_07_03_F & "から" & str_D11_05_01_H & "へ変更しようとしています。" & vbCrLf & sMsgWarn
                    End If
                End If
            End If

            ' Adds a blank line to separate the close-state warnings from the transfer warning
            ' that may follow.
            If (sMsgWarn <> "") Then sMsgWarn &= vbCrLf

            ' Slips already transferred always get a warning. The wording depends on the global
            ' red/black slip setting: either red and black slips are issued, or the user is told
            ' to correct the accounting data by hand.
            If (m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                sMsgWarn &= "転記済みのデータを更新しようとしています。" & vbCrLf
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    sMsgWarn &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    sMsgWarn &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                sMsgWarn &= vbCrLf
            End If

            If (sMsgWarn <> "") Then
                ' The dialog appears only when there is a warning; otherwise the update goes ahead
                ' silently. Button2 (No) is the default, so pressing Enter cancels. Cancelling
                ' leaves through Finally as an error result with an empty message.
                If (MessageBox.Show(sMsgWarn & "この内容で更新してもよろしいですか？",
                                    C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 _
                                    ) <> System.Windows.Forms.DialogResult.Yes) Then
                    Exit Sub
                End If
            End If

            ' Quick print is chosen only when the box is ticked and the user has permission for
            ' the matching report. Customers with GAIKOKU_FL Soto get the GaiLstUri kind, all
            ' others get NhnLst, and without permission it stays None.
            If chkSokuden_NhnLst.Checked Then
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstUri) Then
                        m_nSokudenType = enmSokudenType.GaiLstUri
                    End If
                Else
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) Then
                        m_nSokudenType = enmSokudenType.NhnLst
                    End If
                End If
            End If

            ' The record is cleared and filled before RunWorkerAsync, so it is complete before the
            ' worker starts. MntYmd takes the time from the main connection's GetSvrTime, not from
            ' the local clock.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync throws if the worker is already busy. bgKousinStarted then stays
            ' False and Finally reports the exception text.
            bgwKousin.RunWorkerAsync()
            bgKousinStarted = True
        Catch ex As Exception
            Dim msg As String = ex.Message
            ' Frame 0 of a fresh StackTrace is this method, so the message names the form type and
            ' the method where the exception was caught.
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsgText = msg & vbCrLf & vbCrLf &
                stk.GetMethod().ReflectedType.ToString & vbCrLf &
                stk.GetMethod().Name
        Finally
            ' Reached on every failed check, cancel or exception. The error result carries the
            ' collected message and focus data to SubAfterKousinBtn, the only follow-up on these
            ' paths.
            If bgKousinStarted = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = sMsgText
                    .FocusRow = focusRow
                    .FocusCol = focusCol
                    .FocusCtl = focusCtl
                End With

                Call SubAfterKousinBtn()
            End If
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Lump-sum tax version of the update: it reads the grid with its own reader and fills the new
    ''' slip structure with UpdateUriNewStruct_IkkatuZei. ErrCheck_2, the header read, the log
    ''' entry, the new-closing-date check and the quick-print choice are all skipped. The focus
    ''' variables are never assigned here, so an error always carries -1 and Nothing.
    ''' </summary>
    Private Sub SubDataUpdate_IkkatuZei()
        Dim sMsgText As String = ""
        Dim sMsgWarn As String = ""
        Dim nRetCd As Integer
        Dim focusCtl As System.Windows.Forms.Control = Nothing
        Dim focusRow As Integer = -1
        Dim focusCol As Integer = -1
        Dim bgKousinStarted As Boolean = False

        Try
            m_nSokudenType = enmSokudenType.None

            '### 1. セルからのデータ収集（スプレッド⇒フォーム上の部品へ転記）
            '２０２１／９／１０　分かりにくいので、画面上のすべての編集部品を最新値に更新する
            CellUpdateFromEditor(btnF5)

            Me.Enabled = False

            '### 2. 入力ずみ新データを構造体へ (m_uriNewType)
            nRetCd = ReadSpdToList_IkkatuZei(sMsgText)
            ' A nonzero return stops before any check. Finally then reports the message the reader
            ' left in sMsgText.
            If (nRetCd <> 0) Then Exit Sub

            nRetCd = UpdateUriNewStruct_IkkatuZei(sMsgText)
            If (nRetCd <> 0) Then Exit Sub

            '２０２２／１／２８　一括消費税のみの場合は、様々な場合に falseにしないと残ってしまう恐れあり
            '回収予定データの再作成は行わない
            With m_UriNew
                ' Uses None instead of DeleteOnly, so this path neither rebuilds nor deletes
                ' collection schedule data. Amount and record are still cleared.
                .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.None
                .GokeiKin_for_KaisyuYoteiData = 0
                .KaisyuMstRec.Initialize()
            End With

            '確定処理済みの場合は更新不可
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                '請求確定済み
                Dim str_D11_07_04_C As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                ' Same confirmed-billing test as the regular update: a string comparison of the
                ' converted confirm date against the screen closing date.
                Dim str_D11_07_03_D As String = txtSimeYmd.Text
                Dim str_D11_07_05_G As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                'ｲｺｰﾙ　確定日付 >= 締日付
                If str_D11_07_04_C >= str_D11_07_03_D Then
                    sMsgText &= str_D11_07_05_G & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If
            '締日の請求締切状況の確認
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                ' Only the old closing date is checked here. This path has no comparison against a
                ' changed closing date.
                Dim str_D11_07_03_E As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim str_D11_07_02_H As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim str_D11_07_03_F As String = Com06.ToYMDFormat(str_D11_07_02_H, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                '変更前請求締日の該当日付が請求締切済みの場合の処理
                Select Case str_D11_07_03_E
                    ' Same branches and wording as the regular update's first block. E on or after
                    ' H means the slip's old period is already closed.
                    Case Is >= str_D11_07_02_H
                        If str_D11_07_03_E = str_D11_07_02_H Then
                            If m_Seqsk.SEIQ_FL = 1 Then
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'A1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    'B1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'C1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    'D1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書未発行です。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                                End If
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                'C2
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                'E3
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                            End If
                        End If
                End Select
            End If

            ' Separates the close warnings from the transfer warning, as in the regular update.
            If (sMsgWarn <> "") Then sMsgWarn &= vbCrLf

            ' The transfer warning follows the same rule as the regular update, with its wording
            ' chosen by the global red/black slip setting.
            If (m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                sMsgWarn &= "転記済みのデータを更新しようとしています。" & vbCrLf
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    sMsgWarn &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    sMsgWarn &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                sMsgWarn &= vbCrLf
            End If

            ' As in the regular update, the question is asked only when a warning exists, and No
            ' is the default button.
            If (sMsgWarn <> "") Then
                If (MessageBox.Show(sMsgWarn & "この内容で更新してもよろしいですか？",
                                    C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 _
                                    ) <> System.Windows.Forms.DialogResult.Yes) Then
                    Exit Sub
                End If
            End If

            ' The task type tells the shared worker to run the lump-sum tax update instead of the
            ' regular one.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate_IkkatuZei
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            bgKousinStarted = True
        Catch ex As Exception
            Dim msg As String = ex.Message
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsgText = msg & vbCrLf & vbCrLf &
                stk.GetMethod().ReflectedType.ToString & vbCrLf &
                stk.GetMethod().Name
        Finally
            ' As in the regular update, the error record keeps the lump-sum task type, so the
            ' follow-up can tell which action failed.
            If bgKousinStarted = False Then

                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = sMsgText
                    .FocusRow = focusRow
                    .FocusCol = focusCol
                    .FocusCtl = focusCtl
                End With

                Call SubAfterKousinBtn()
            End If
        End Try
        Return
    End Sub

    '****************************************
    '*　削除
    '****************************************
    Private Sub SubDataDelete()
        ' Deletion works on the stored slip (m_UriOld) and the screen closing date. Unlike the
        ' updates, it always asks for confirmation, even without warnings.
        Dim sMsgText As String = ""
        Dim sMsgWarn As String = ""
        Dim focusCtl As System.Windows.Forms.Control = Nothing
        Dim focusRow As Integer = -1
        Dim focusCol As Integer = -1
        Dim bgKousinStarted As Boolean = False

        Try
            ' Reset so that deletion never triggers a quick print left over from an earlier
            ' update.
            m_nSokudenType = enmSokudenType.None

            '２０２１／１０／１２　スプレッドから部品へ値を収集する必要はない
            Me.Enabled = False

            '２０２１／７／１６　ログ追加
            Call FK01.FK01_WriteOpeLog("削除", "売上No: " & txtDenNo.Text & ", " &
                                        "得意先コード: " & txtTokskCd.Text & ", " &
                                        "伝票日付: " & txtDenYmd.Text.Trim)

            '２０２１／１０／１４　画面編集の途中のデータで ｵﾘﾀﾞｰﾄﾞｸ のレコード情報を読まないように修正
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
            '納品書発行済みなら警告の表示のみ
            If m_UriOld.DEN_FL = 1 OrElse m_UriOld.INVOICE_FL = 1 Then
                ' A printed delivery note or invoice only adds a warning. The user can still
                ' confirm the deletion.
                sMsgWarn &= "納品書発行済みですので、通常は削除すべきではありません。" & vbCrLf & vbCrLf
            End If
            ' The confirmed-billing rule is the same as for updates and blocks deletion outright.
            ' The message text is shared with the update path.
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                '請求確定済み
                Dim str_D11_07_04_C As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim str_D11_07_03_D As String = txtSimeYmd.Text
                Dim str_D11_07_05_G As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                'ｲｺｰﾙ　確定日付 >= 締日付
                If str_D11_07_04_C >= str_D11_07_03_D Then
                    sMsgText &= str_D11_07_05_G & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If
            '締日の請求締切状況の確認
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                Dim str_D11_07_03_E As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                ' The close-state warnings here end with two line breaks each, so no separate
                ' blank line is added before the transfer warning.
                Dim str_D11_07_02_H As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim str_D11_07_03_F As String = Com06.ToYMDFormat(str_D11_07_02_H, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                '変更前請求締日の該当日付が請求締切済みの場合の処理
                Select Case str_D11_07_03_E
                    Case Is >= str_D11_07_02_H
                        If str_D11_07_03_E = str_D11_07_02_H Then
                            If m_Seqsk.SEIQ_FL = 1 Then
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'A1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    'B1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'C1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    'D1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書未発行です。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                'C2
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                'E3
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If
                End Select
            End If

            ' Transferred slips get a deletion-specific warning: either a red slip is issued, or
            ' the accounting data must be deleted by hand, depending on the global setting.
            If (m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                sMsgWarn &= "転記済みのデータを削除しようとしています。" & vbCrLf
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    sMsgWarn &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    sMsgWarn &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                sMsgWarn &= vbCrLf
            End If


            ' The dialog is shown even when sMsgWarn is empty. The deletion instruction set on
            ' m_UriOld earlier stays in place whether the user answers Yes or No.
            If MessageBox.Show(
                sMsgWarn & "この伝票を削除してもよろしいですか？",
                C_GAMEN_NAME,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2
                ) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' The work is handed to bgwKousin with the delete task type and the server time, in
            ' the same order as the updates.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            bgKousinStarted = True
        Catch ex As Exception
            Dim msg As String = ex.Message
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsgText = msg & vbCrLf & vbCrLf &
                stk.GetMethod().ReflectedType.ToString & vbCrLf &
                stk.GetMethod().Name
        Finally
            ' The follow-up error report for deletion. Focus data is always -1 and Nothing,
            ' because no check in this method sets it.
            If bgKousinStarted = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = sMsgText
                    .FocusRow = focusRow
                    .FocusCol = focusCol
                    .FocusCtl = focusCtl
                End With

                Call SubAfterKousinBtn()
            End If
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Lump-sum tax deletion: it has no log entry and no warning about printed delivery notes. The
    ''' confirmed-billing block, close-state warnings, transfer warning and confirmation work as in
    ''' the regular delete.
    ''' </summary>
    Private Sub SubDataDelete_IkkatuZei()
        Dim sMsgText As String = ""
        Dim sMsgWarn As String = ""
        Dim focusCtl As System.Windows.Forms.Control = Nothing
        Dim focusRow As Integer = -1
        Dim focusCol As Integer = -1
        Dim bgKousinStarted As Boolean = False

        Try
            m_nSokudenType = enmSokudenType.None

            Me.Enabled = False
            ' Marking the stored slip for deletion happens before the checks, so the mark stays
            ' after a refused or cancelled delete.
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del

            ' A confirm date on or after the screen closing date blocks the deletion before any
            ' question is asked.
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                '請求確定済み
                Dim str_D11_07_04_C As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim str_D11_07_03_D As String = txtSimeYmd.Text
                Dim str_D11_07_05_G As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                'ｲｺｰﾙ　確定日付 >= 締日付
                If str_D11_07_04_C >= str_D11_07_03_D Then
                    sMsgText &= str_D11_07_05_G & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If
            '締日の請求締切状況の確認
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                ' Only the old closing date is compared with the latest billing close.
                Dim str_D11_07_03_E As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim str_D11_07_02_H As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim str_D11_07_03_F As String = Com06.ToYMDFormat(str_D11_07_02_H, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                '変更前請求締日の該当日付が請求締切済みの場合の処理
                Select Case str_D11_07_03_E
                    Case Is >= str_D11_07_02_H
                        If str_D11_07_03_E = str_D11_07_02_H Then
                            If m_Seqsk.SEIQ_FL = 1 Then
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'A1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書発行済みです。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    'C1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    'D1
                                    sMsgWarn &= str_D11_07_03_F & "の請求締切済み、請求書未発行です。" & vbCrLf &
                     "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                'C2
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                'E3
                                sMsgWarn &= str_D11_07_03_F & "の請求締切済みです。" & vbCrLf &
                 "（[はい]を押下した場合は、再度" & str_D11_07_03_F & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If
                End Select
            End If

            ' The transfer warning wording depends on the global red/black slip setting, as in the
            ' regular delete.
            If (m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi) Then
                sMsgWarn &= "転記済みのデータを削除しようとしています。" & vbCrLf
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    sMsgWarn &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    sMsgWarn &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                sMsgWarn &= vbCrLf
            End If

            ' The question is always asked, and No is the default button.
            If (MessageBox.Show(sMsgWarn & "この伝票を削除してもよろしいですか？",
                                C_GAMEN_NAME,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2
                ) <> System.Windows.Forms.DialogResult.Yes) Then
                Exit Sub
            End If

            ' The lump-sum delete task type selects the matching branch of the shared worker.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete_IkkatuZei
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            bgKousinStarted = True
        Catch ex As Exception
            Dim msg As String = ex.Message
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsgText = msg & vbCrLf & vbCrLf &
                stk.GetMethod().ReflectedType.ToString & vbCrLf &
                stk.GetMethod().Name
        Finally
            ' If the worker was not started, an error result with the lump-sum delete task type
            ' goes to SubAfterKousinBtn.
            If bgKousinStarted = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = sMsgText
                    .FocusRow = focusRow
                    .FocusCol = focusCol
                    .FocusCtl = focusCtl
                End With

                Call SubAfterKousinBtn()
            End If
        End Try
        Return
    End Sub

#End Region

#End Region

End Class
