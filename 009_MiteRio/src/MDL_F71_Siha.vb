''' <summary>
''' Recalculates the payment closing date on every purchase and payment slip of one supplier after
''' that supplier's closing days change. It then saves the slips, clears matching settlement
''' schedule rows and saves the supplier master, all in one transaction. SimeYmdUpd_Siha drives the
''' run: ReadSirData and ReadShaData load the slips into m_SirLst and m_ShaLst and flag those whose
''' date differs. Then, inside the transaction, UpdateSirData, UpdateShaData, DeleteKesaiYoteiData
''' and the master update apply the changes in that order. The progress form and the text log are
''' opened and closed by SimeYmdUpd_Siha and used by every helper, so the helpers only work while it
''' is running. The steps return 0 for success, 100 when the user cancels and other values on error,
''' with the message in PO_ErrMsg.
''' </summary>
Module MDL_F71_Siha
    ''' <summary>
    ''' Master access object whose FncUpdate saves g_Sirsk at the end of the run; it and the two
    ''' service instances below must be set before SimeYmdUpd_Siha is called.
    ''' </summary>
    Public g_clsSirsk As CLS_M42_Sirsk
    ''' <summary>
    ''' Purchase slip service: ReadSirData resets and fills its m_Joken filter, and it reads,
    ''' updates and deletes the purchase headers.
    ''' </summary>
    Public PurchaseDataServiceInstance As CLS_D31_Sir
    ''' <summary>
    ''' Payment slip service, used by ReadShaData and UpdateShaData in the same way.
    ''' </summary>
    Public PaymentDataServiceInstance As CLS_D81_Sha

    ''' <summary>
    ''' Supplier master record holding the edited values; its CD selects the slips, and its
    ''' KousinSiji is set here to decide whether FncUpdate runs.
    ''' </summary>
    Public g_Sirsk As CLS_M42_Sirsk.gtypSirsk
    ''' <summary>
    ''' New closing-day arguments: SIME_YMD and KET_MD feed FK01_CalcSimeYmd for every slip dated
    ''' after the first new closing date, and SIME_YMD(1..3) are printed as the after-change line of
    ''' the log.
    ''' </summary>
    Public g_SirskSimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    ''' <summary>
    ''' Values before the edit, compared field by field against g_Sirsk to decide whether the master
    ''' needs saving.
    ''' </summary>
    Public g_SirskOld As typSirskOld

    ''' <summary>
    ''' Snapshot of the three closing day, collection code and name sets, the last closing date and
    ''' the closing-day arguments as they were before the change.
    ''' </summary>
    Public Structure typSirskOld
        Public SIME_YMD1 As Integer
        Public KAISYU_CD1 As String
        Public KAISYU_NM1 As String
        Public SIME_YMD2 As Integer
        Public KAISYU_CD2 As String
        Public KAISYU_NM2 As String
        Public SIME_YMD3 As Integer
        Public KAISYU_CD3 As String
        Public KAISYU_NM3 As String
        Public SHA_SIM_YMD As String
        Public SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    End Structure

#Region "定数定義"
    'プログレスバー配分
    '１）データ読み込み
    Private Enum enmBarHaibun_Reading
        ''' <summary>
        ''' Progress share of the reading stage: purchase slips fill 0 to 50 of the bar and payment
        ''' slips 50 to 100.
        ''' </summary>
        SirData = 50    '仕入データ
        ShaData = 50    '支払データ
    End Enum
    '２）更新処理
    Private Enum enmBarHaibun_Updating
        ''' <summary>
        ''' Progress shares of the updating stage, adding to 100: purchase slips reach 40, payment
        ''' slips 80, the settlement schedule delete 90, and the master save ends at 100.
        ''' </summary>
        SirData = 40            '仕入データ
        ShaData = 40            '支払データ
        KesaiYoteiData = 10     '決済予定データ
        MstData = 10            '支払先マスタ［←処理最後で"戻れない"状態なので、未更新時にキャンセルされ得る場面はない］
    End Enum
#End Region


#Region "変数定義"
    ''' <summary>
    ''' Purchase headers loaded by ReadSirData, flagged in place and consumed by UpdateSirData;
    ''' cleared at the start of each run.
    ''' </summary>
    Private m_SirLst As New List(Of CLS_D31_Sir.gtypSirHd)
    ''' <summary>
    ''' Payment headers, loaded by ReadShaData and consumed by UpdateShaData in the same way.
    ''' </summary>
    Private m_ShaLst As New List(Of CLS_D81_Sha.gtypShaHd)
    ''' <summary>
    ''' Progress form with a cancel button; SimeYmdUpd_Siha creates and closes it, so it is Nothing
    ''' outside a run.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Run log writer; opened and closed by SimeYmdUpd_Siha and written by every WriteJikkouLog_
    ''' routine.
    ''' </summary>
    Private m_LogFile As System.IO.StreamWriter = Nothing
#End Region

    ' ===============================================================================
    '   機能：　締日変更に伴う、仕入／支払伝票の支払締日更新処理
    ' 　仮引：　（I ) PI_OwnerForm      : オーナーフォーム
    '           （O ) PO_ErrMsg        : エラーの時 エラーメッセージ
    ' 　戻値：　0           : 正常
    '           100         : キャンセルによる中止
    '           上記以外    : エラー
    ' ===============================================================================
    Public Function SimeYmdUpd_Siha(ByRef PI_OwnerForm As Form _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer
        ' Runs the whole closing-date change for g_Sirsk. Reading happens before the transaction
        ' begins, so a cancel or error while reading changes nothing in the database. Everything
        ' from the first slip update through the master save runs in one transaction that is
        ' committed only at the end. Any early exit leaves that transaction open, and Finally
        ' rolls it back, so a cancel during updating undoes all slip changes already written.
        Const FUNCTION_NAME As String = "SimeYmdUpd_Siha"
        ' Stays -255 on any error path that does not set it; only a cancel sets 100 and only a
        ' full run reaches 0.
        Dim intRtn As Integer = -255
        Dim intSubRtn As Integer
        Dim strCurDateTime As String
        Dim blnTrans As Boolean = False
        Dim strLogFileNm As String = ""

        Try

            PO_ErrMsg = ""
            m_SirLst.Clear()
            m_ShaLst.Clear()

            '支払先マスタの更新要否判定
            If g_Sirsk.SIME_YMD1 = g_SirskOld.SIME_YMD1 AndAlso _
               g_Sirsk.KAISYU_CD1 = g_SirskOld.KAISYU_CD1 AndAlso _
               g_Sirsk.SIME_YMD2 = g_SirskOld.SIME_YMD2 AndAlso _
               g_Sirsk.KAISYU_CD2 = g_SirskOld.KAISYU_CD2 AndAlso _
               g_Sirsk.SIME_YMD3 = g_SirskOld.SIME_YMD3 AndAlso _
               g_Sirsk.KAISYU_CD3 = g_SirskOld.KAISYU_CD3 Then

                'Ｍ締日が未変更の時、支払先マスタは更新しない
                g_Sirsk.KousinSiji = MstDef.defKousin.Skip
            Else
                ' Any change to a closing day or collection code marks the master for saving;
                ' collection names are not compared, so a change of name alone leaves it skipped.
                g_Sirsk.KousinSiji = MstDef.defKousin.Upd
            End If

            ' Two stages are shown, reading then updating; the ShowProgress calls pass 0
            ' throughout reading and 1 throughout updating.
            m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"対象データ読み込み", "対象データ更新"})

            ' The log name carries the supplier code and the start time to the second, formatted
            ' as yyyyMMdd_HHmmss, so each run writes its own file in the temp folder.
            Call Com05.Com05_PathBuild( _
                FK01.gstrMyTmpDirNm, _
                "マスタ締日変更_支払先[" & g_Sirsk.CD.Trim & "]_" & Format(Now(), "yyyyMMdd_HHmmss") & ".log", _
                strLogFileNm _
                )
            ' False means an existing file of the same name is overwritten rather than appended
            ' to; the system default encoding is used.
            m_LogFile = My.Computer.FileSystem.OpenTextFileWriter(strLogFileNm, False, System.Text.Encoding.Default)

            ' The master heading and the before and after closing days go first, so the log shows
            ' them even if reading fails.
            Call WriteJikkouLog_Sihsk() '対象支払先マスタレコード書込み

            '仕入データ読込み
            intSubRtn = ReadSirData(PO_ErrMsg)
            ' 15 from a read is treated like 0 and the run goes on to the next step.
            Select Case intSubRtn
                Case 0, 15
                Case 100
                    intRtn = 100
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select

            '支払データ読込み
            intSubRtn = ReadShaData(PO_ErrMsg)
            Select Case intSubRtn
                Case 0, 15
                Case 100
                    intRtn = 100
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select


            ' Started only after both lists are fully read and flagged; blnTrans then tells
            ' Finally that a rollback is owed.
            If FK01.gcnnMain.BeginTrans() <> 0 Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : GoTo exit_err
            blnTrans = True

            ' One server time is taken and passed to every slip update, so all rows changed in
            ' this run carry the same maintenance time.
            strCurDateTime = FK01.gcnnMain.GetSvrTime(False)
            '------------------------------------------------------------（伝票別更新）
            '仕入データ更新
            intSubRtn = UpdateSirData(strCurDateTime, PO_ErrMsg)
            Select Case intSubRtn
                Case 0
                Case 100
                    intRtn = 100
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select
            '支払データ更新 
            intSubRtn = UpdateShaData(strCurDateTime, PO_ErrMsg)
            Select Case intSubRtn
                Case 0
                Case 100
                    intRtn = 100
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select
            '------------------------------------------------------------（一括更新）
            m_frmSyori.ShowProgress(1, (enmBarHaibun_Updating.SirData + enmBarHaibun_Updating.ShaData) _
                                        , 100 _
                                        )
            '決済予定データ削除
            intSubRtn = DeleteKesaiYoteiData(PO_ErrMsg)
            ' Only 0 counts as success here; DeleteKesaiYoteiData never returns 100.
            If intSubRtn <> 0 Then GoTo exit_err
            '------------------------------------------------------------（マスタ）
            m_frmSyori.ShowProgress(1, enmBarHaibun_Updating.SirData + enmBarHaibun_Updating.ShaData _
                                        + enmBarHaibun_Updating.KesaiYoteiData _
                                        , 100 _
                                        )
            '支払先マスタ更新
            If g_Sirsk.KousinSiji = MstDef.defKousin.Upd Then
                ' Saved last and inside the same transaction, so an earlier failure or cancel
                ' never leaves the master changed without its slips.
                intSubRtn = g_clsSirsk.FncUpdate(g_Sirsk, False, PO_ErrMsg)
                If intSubRtn <> 0 Then
                    GoTo exit_err
                End If
            End If

            m_frmSyori.ShowProgress(1, 100, 100)

            ' Clearing blnTrans right after the commit stops Finally from rolling back a committed
            ' transaction.
            FK01.gcnnMain.Commit() : blnTrans = False

            intRtn = 0
' Every GoTo exit_err lands here, skipping the commit and leaving intRtn at 100 or -255.
exit_err:
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the module and function name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' Runs before the finish line is logged, so the log's message that all updates were
            ' undone is already true when written.
            If blnTrans = True Then FK01.gcnnMain.RollBack() : blnTrans = False

            Try
                ' The close is wrapped so that a failure there cannot stop the log from being
                ' finished and closed.
                If Not (m_frmSyori Is Nothing) Then m_frmSyori.Close() : m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            '実行ログファイルレコード書込み
            If m_LogFile IsNot Nothing Then
                ' Written with the final code, so the log ends with success, cancel, or error plus
                ' its message.
                Call WriteJikkouLog_Finish(intRtn, PO_ErrMsg)
            End If

            Try
                If m_LogFile IsNot Nothing Then
                    m_LogFile.Close()
                    m_LogFile = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Loads this supplier's purchase headers, filtered by supplier code with SimeYmd_Fr set to
    ''' g_Target.NextDay_Of_OldSimeYmd_Limit, and works out each header's new payment closing date.
    ''' A header whose DEN_NO is 999999999 is flagged Del without a new date. Any other header gets
    ''' NewSimeYmd_1st when its DEN_YMD is on or before that date, otherwise the date
    ''' FK01_CalcSimeYmd returns for DEN_YMD under the new rules. It is flagged Upd only if that
    ''' date differs from its stored SIME_YMD. Returns 0, 15 as passed from GetDenpyoLst, 100 on
    ''' cancel, else -255.
    ''' </summary>
    Private Function ReadSirData(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "ReadSirData"
        Dim intRtn As Integer = -255
        Dim intSubRtn As Integer
        Dim udtSirHd As New CLS_D31_Sir.gtypSirHd
        Dim strOldSimeYmd As String
        Dim strNewSimeYmd As String
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""
            ' Cleared again here so that a repeated call never appends to an earlier list.
            m_SirLst.Clear()

            '○対象データ読込み
            Call WriteJikkouLog_Sir_ColumnHeader() '仕入データレコード見出し書込み
            m_frmSyori.ShowProgress(0, 0, 100)

            ' Initialize resets the shared filter first, so no condition from an earlier query
            ' carries into this one.
            With PurchaseDataServiceInstance.m_Joken
                .Initialize()
                .SihskCd = g_Sirsk.CD.Trim    '支払先コード
                .SimeYmd_Fr = g_Target.NextDay_Of_OldSimeYmd_Limit
            End With

            intSubRtn = PurchaseDataServiceInstance.GetDenpyoLst(
                            m_SirLst, PO_ErrMsg, False _
                            )
            Select Case intSubRtn
                Case 0
                ' With 15 the loop is skipped and 15 is passed straight up.
                Case 15
                    intRtn = 15
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select

            '○更新要否＆支払締日を再算出
            For intCnt = 0 To m_SirLst.Count - 1

                udtSirHd = m_SirLst.Item(intCnt)

                strOldSimeYmd = udtSirHd.SIME_YMD
                ' This DEN_NO value is only flagged for deletion; no new closing date is computed,
                ' so the log shows the same old and new date.
                If udtSirHd.DEN_NO = 999999999 Then
                    'ゼロ伝票の場合
                    udtSirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del

                    udtSirHd.CNTER_Htu = -1
                    udtSirHd.CNTER_Jyu = -1
                    udtSirHd.CNTER_Sir = -1

                Else
                    ' Reset so that a value from the previous header is never reused.
                    strNewSimeYmd = ""
                    ' With NewSimeYmd_1st as D, a slip dated on or before D goes straight to D,
                    ' and FK01_CalcSimeYmd is used only for later slips.
                    If udtSirHd.DEN_YMD <= Com06.Com06_99toDD(g_Target.NewSimeYmd_1st) Then
                        '旧締日最終日～新締日初回日の間 ⇒ 変更後初回支払締日
                        strNewSimeYmd = Com06.Com06_DDto99(g_Target.NewSimeYmd_1st)
                    Else
                        '上記以外（新締日２回目～）
                        intSubRtn = FK01.FK01_CalcSimeYmd( _
                                    udtSirHd.DEN_YMD _
                                    , FKDef.genmSimeType.Tuki _
                                    , g_SirskSimeYmdChkArgs.SIME_YMD _
                                    , g_SirskSimeYmdChkArgs.KET_MD _
                                    , strNewSimeYmd _
                                    )
                        If intSubRtn <> 0 Then
                            PO_ErrMsg = "支払締日の算出に失敗しました。" & vbCrLf & _
                                        "（仕入ヘッダ" & ChrW(12288) & "データNo[" & udtSirHd.DATA_NO & "]）"
                            GoTo exit_err
                        End If

                        ' Both sides of the comparison below go through Com06_DDto99, so stored
                        ' and computed dates are checked in the same form.
                        strNewSimeYmd = Com06.Com06_DDto99(strNewSimeYmd)
                    End If

                    ' Headers whose date is unchanged keep the flag they were read with, and
                    ' UpdateSirData passes over them.
                    If Com06.Com06_DDto99(udtSirHd.SIME_YMD) <> strNewSimeYmd Then
                        udtSirHd.SIME_YMD = strNewSimeYmd
                        udtSirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd

                        ' These counters are set to -1 only on headers that are being rewritten.
                        udtSirHd.CNTER_Htu = -1
                        udtSirHd.CNTER_Jyu = -1
                        udtSirHd.CNTER_Sir = -1
                    End If
                End If

                Call WriteJikkouLog_Sir(udtSirHd, strOldSimeYmd) '仕入データレコード書込み
                ' Stores the header back at the same index so UpdateSirData sees the new flag and
                ' date.
                m_SirLst.Item(intCnt) = udtSirHd

                ' With 4 headers, the bar shows CInt(50 * 2 / 4) = 25 after the second; after the
                ' first, 50 * 1 / 4 = 12.5 becomes 12 because CInt rounds halves to even. Count
                ' cannot be 0 here, since the loop body only runs when at least one header exists.
                m_frmSyori.ShowProgress(0, _
                                        CInt(enmBarHaibun_Reading.SirData * (intCnt + 1) / m_SirLst.Count) _
                                        , 100 _
                                        )
                ' Lets the form handle a pending cancel click before the flag is read.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    ' Nothing has been written yet, so a cancel here only stops the run.
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"

                    GoTo exit_err
                End If
            Next intCnt

            intRtn = 0
exit_err:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Works like ReadSirData for payment headers filtered by MstSihskCd. There is no DEN_NO check,
    ''' so no payment header is flagged Del, and only CNTER_Sir is set to -1 on changed headers.
    ''' </summary>
    Private Function ReadShaData(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "ReadShaData"
        Dim intRtn As Integer = -255
        Dim intSubRtn As Integer
        Dim udtShaHd As New CLS_D81_Sha.gtypShaHd
        Dim strOldSimeYmd As String
        Dim strNewSimeYmd As String
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""
            m_ShaLst.Clear()

            '○対象データ読込み
            Call WriteJikkouLog_Sha_ColumnHeader() '支払データレコード見出し書込み
            ' Stage 0 resumes at 50, where purchase reading ended.
            m_frmSyori.ShowProgress(0, (enmBarHaibun_Reading.SirData) _
                                        , 100 _
                                        )

            With PaymentDataServiceInstance.m_Joken
                .Initialize()
                .MstSihskCd = g_Sirsk.CD.Trim    '支払先コード
                .SimeYmd_Fr = g_Target.NextDay_Of_OldSimeYmd_Limit
            End With

            intSubRtn = PaymentDataServiceInstance.GetDenpyoLst(
                          m_ShaLst, PO_ErrMsg, False _
                          )
            Select Case intSubRtn
                Case 0
                Case 15
                    intRtn = 15
                    GoTo exit_err
                Case Else
                    GoTo exit_err
            End Select

            '○更新要否＆支払締日を再算出
            For intCnt = 0 To m_ShaLst.Count - 1

                udtShaHd = m_ShaLst.Item(intCnt)

                strOldSimeYmd = udtShaHd.SIME_YMD
                strNewSimeYmd = ""
                If udtShaHd.DEN_YMD <= Com06.Com06_99toDD(g_Target.NewSimeYmd_1st) Then
                    '旧締日最終日～新締日初回日の間 ⇒ 変更後初回支払締日
                    strNewSimeYmd = Com06.Com06_DDto99(g_Target.NewSimeYmd_1st)
                Else
                    '上記以外（新締日２回目～）
                    intSubRtn = FK01.FK01_CalcSimeYmd( _
                                udtShaHd.DEN_YMD _
                                , FKDef.genmSimeType.Tuki _
                                , g_SirskSimeYmdChkArgs.SIME_YMD _
                                , g_SirskSimeYmdChkArgs.KET_MD _
                                , strNewSimeYmd _
                                )
                    If intSubRtn <> 0 Then
                        PO_ErrMsg = "支払締日の算出に失敗しました。" & vbCrLf & _
                                    "（支払ヘッダ" & ChrW(12288) & "データNo[" & udtShaHd.DATA_NO & "]）"
                        GoTo exit_err
                    End If

                    strNewSimeYmd = Com06.Com06_DDto99(strNewSimeYmd)
                End If

                If Com06.Com06_DDto99(udtShaHd.SIME_YMD) <> strNewSimeYmd Then
                    udtShaHd.SIME_YMD = strNewSimeYmd
                    udtShaHd.KousinSiji = CLS_D81_Sha.enmKouSiji.Upd

                    udtShaHd.CNTER_Sir = -1
                End If

                Call WriteJikkouLog_Sha(udtShaHd, strOldSimeYmd) '支払データレコード書込み

                m_ShaLst.Item(intCnt) = udtShaHd

                ' With 3 payment headers, the bar shows 50 + CInt(50 * 1 / 3) = 50 + 17 = 67 after
                ' the first.
                m_frmSyori.ShowProgress(0, _
                                        (enmBarHaibun_Reading.SirData + _
                                        CInt(enmBarHaibun_Reading.ShaData * (intCnt + 1) / m_ShaLst.Count)) _
                                        , 100 _
                                        )
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"

                    GoTo exit_err
                End If
            Next intCnt

            intRtn = 0
exit_err:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Applies the flags set by ReadSirData: Upd headers go to UpdateOneDenpyo, Del headers go to
    ''' DeleteOneDenpyo_IkkatuZei, and other headers are left alone. All writes carry PI_MntYmd and
    ''' rely on the transaction opened by SimeYmdUpd_Siha, which rolls them back on any non-zero
    ''' return. The first failing call stops the loop and returns -255 with that call's message.
    ''' </summary>
    Private Function UpdateSirData(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "UpdateSirData"
        Dim intRtn As Integer = -255
        Dim intSubRtn As Integer
        Dim udtSirHd As New CLS_D31_Sir.gtypSirHd
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""

            ' Stage 1 starts at 0.
            m_frmSyori.ShowProgress(1, 0, 100)
            For intCnt = 0 To m_SirLst.Count - 1

                udtSirHd = m_SirLst.Item(intCnt)
                If udtSirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd Then
                    intSubRtn = PurchaseDataServiceInstance.UpdateOneDenpyo( _
                                        udtSirHd _
                                        , PI_MntYmd _
                                        , False _
                                        , PO_ErrMsg _
                                        , False _
                                        )
                    ' Success jumps to NextDen to skip the Del test; failure leaves the loop with
                    ' intRtn still -255 and the service's message in PO_ErrMsg.
                    If intSubRtn = 0 Then GoTo NextDen Else GoTo LoopOut
                ElseIf udtSirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del Then
                    intSubRtn = PurchaseDataServiceInstance.DeleteOneDenpyo_IkkatuZei( _
                                        udtSirHd _
                                        , PI_MntYmd _
                                        , False _
                                        , PO_ErrMsg _
                                        , False _
                                        )
                    ' Success falls through to NextDen, as in the Upd branch.
                    If intSubRtn <> 0 Then GoTo LoopOut
                End If
NextDen:
                '----------------------------------------------------------------------------------------------------
                m_SirLst.Item(intCnt) = udtSirHd
                ' With 5 headers, the bar shows CInt(40 * 3 / 5) = 24 after the third.
                m_frmSyori.ShowProgress(1, _
                                        CInt(enmBarHaibun_Updating.SirData * (intCnt + 1) / m_SirLst.Count) _
                                        , 100 _
                                        )
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    ' The run ends with 100, and the caller rolls back everything this loop has
                    ' already written.
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"

                    GoTo LoopOut
                End If
            Next intCnt

            intRtn = 0
LoopOut:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function
    ''' <summary>
    ''' Applies the Upd flags from ReadShaData through UpdateOneDenpyo; no other flag is acted on.
    ''' Progress, cancel and failure are handled as in UpdateSirData, with the bar picking up at 40.
    ''' </summary>
    Private Function UpdateShaData(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "UpdateShaData"
        Dim intRtn As Integer = -255
        Dim intSubRtn As Integer
        Dim udtShaHd As New CLS_D81_Sha.gtypShaHd
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""

            ' Stage 1 resumes at 40, where purchase updating ended.
            m_frmSyori.ShowProgress(1, enmBarHaibun_Updating.SirData, 100)
            For intCnt = 0 To m_ShaLst.Count - 1

                udtShaHd = m_ShaLst.Item(intCnt)
                If udtShaHd.KousinSiji = CLS_D81_Sha.enmKouSiji.Upd Then
                    intSubRtn = PaymentDataServiceInstance.UpdateOneDenpyo( _
                                        udtShaHd _
                                        , PI_MntYmd _
                                        , False _
                                        , PO_ErrMsg _
                                        )
                    If intSubRtn <> 0 Then GoTo LoopOut
                End If
                '----------------------------------------------------------------------------------------------------
                m_ShaLst.Item(intCnt) = udtShaHd
                ' With 2 headers, the bar shows 40 + CInt(40 * 1 / 2) = 60 after the first.
                m_frmSyori.ShowProgress(1, _
                                        (enmBarHaibun_Updating.SirData + _
                                        CInt(enmBarHaibun_Updating.ShaData * (intCnt + 1) / m_ShaLst.Count)) _
                                        , 100 _
                                        )
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"

                    GoTo LoopOut
                End If
            Next intCnt

            intRtn = 0
LoopOut:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Deletes, in one statement, this supplier's rows in R23_KESAI_YOTEI for the current company
    ''' that have DATA_NO 0 and SIME_YMD after the old closing limit, then logs how many rows were
    ''' removed. A lock error and any other non-zero result both return -255, but with different
    ''' messages.
    ''' </summary>
    Private Function DeleteKesaiYoteiData(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "DeleteKesaiYoteiData"
        Dim intRtn As Integer = -255
        Dim sql As New System.Text.StringBuilder
        Dim db_err As Com01Def.Com01Err
        Dim lngRecCnt As Integer = 0

        Try
            PO_ErrMsg = ""

            '決済予定データ削除[仕入データ№が 0]
            sql.Length = 0
            sql.AppendLine("DELETE FROM R23_KESAI_YOTEI ")
            sql.AppendLine("WHERE ")
            ' Single quotes in each value are doubled so the value stays inside its SQL string
            ' literal.
            sql.AppendLine(" SIHSK_CD = '" & Replace(g_Sirsk.CD.Trim, "'", "''") & "' AND ")
            sql.AppendLine(" DATA_NO = 0 AND ")
            ' The limit goes through Com06_DDto99 before the comparison, the same form the log
            ' prints; the error messages below show the raw value.
            sql.AppendLine(" SIME_YMD > '" & Replace(Com06.Com06_DDto99(g_Target.OldSimeYmd_Limit), "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            ' lngRecCnt receives the number of deleted rows, which may be 0.
            db_err = FK01.gcnnMain.RunSql(sql.ToString, lngRecCnt)
            ' The count is written to the log only when the result is 0; a failed delete leaves no
            ' section for it in the log.
            Select Case db_err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(決済予定データ" & ChrW(12288) & _
                                "支払先コード[" & g_Sirsk.CD.Trim & "]" & ChrW(12288) & _
                                "支払締日[" & g_Target.OldSimeYmd_Limit & "超])"
                    GoTo exit_err
                Case 0
                Case Else
                    PO_ErrMsg = "決済予定データの更新に失敗しました。" & vbCrLf & _
                                "(決済予定データ" & ChrW(12288) & _
                                "支払先コード[" & g_Sirsk.CD.Trim & "]" & ChrW(12288) & _
                                "支払締日[" & g_Target.OldSimeYmd_Limit & "超])"
                    GoTo exit_err
            End Select

            '実行ログファイルレコード書込み
            Call WriteJikkouLog_KaisyuYotei(lngRecCnt)

            intRtn = 0
exit_err:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Writes the log heading: supplier code and name, the last closing date, and the three closing
    ''' days with collection codes before and after the change. It ends with the first new and last
    ''' old closing dates from g_Target. The before line takes its days from
    ''' g_SirskOld.SimeYmdChkArgs and the after line from g_SirskSimeYmdChkArgs.
    ''' </summary>
    Private Sub WriteJikkouLog_Sihsk()
        '【支払先マスタ】
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 支払先マスタ　" & g_Sirsk.CD.Trim & ":" & g_Sirsk.RM.Trim)
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("最終締切日:" & g_Sirsk.SHA_SIM_YMD)
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("         <締日１(回収)> <締日２(回収)> <締日３(回収)>")
        With g_SirskOld
            ' PadRight(4) keeps the collection codes at a fixed width so the before and after
            ' lines stay aligned under the heading.
            m_LogFile.WriteLine("[変更前]      " & .SimeYmdChkArgs.SIME_YMD(1) & "(" & .KAISYU_CD1.PadRight(4) & ")       " & .SimeYmdChkArgs.SIME_YMD(2) & "(" & .KAISYU_CD2.PadRight(4) & ")       " & .SimeYmdChkArgs.SIME_YMD(3) & "(" & .KAISYU_CD3.PadRight(4) & ")")
        End With
        With g_Sirsk
            m_LogFile.WriteLine("[変更後]      " & g_SirskSimeYmdChkArgs.SIME_YMD(1) & "(" & .KAISYU_CD1.PadRight(4) & ")       " & g_SirskSimeYmdChkArgs.SIME_YMD(2) & "(" & .KAISYU_CD2.PadRight(4) & ")       " & g_SirskSimeYmdChkArgs.SIME_YMD(3) & "(" & .KAISYU_CD3.PadRight(4) & ")")
        End With
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("変更後初回締日:" & g_Target.NewSimeYmd_1st & "  変更前最終締日:" & g_Target.OldSimeYmd_Limit)

    End Sub

    ''' <summary>
    ''' Opens the purchase section; the column heading matches the field order written by
    ''' WriteJikkouLog_Sir.
    ''' </summary>
    Private Sub WriteJikkouLog_Sir_ColumnHeader()
        '【仕入データ】
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 仕入データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine(" <データNo>   <伝票No> <伝票日付> <旧支払締日> <新支払締日> <更新要否>")

    End Sub

    ''' <summary>
    ''' Writes one purchase header per line: data and slip numbers padded left to 9 characters, the
    ''' slip date, the closing date as read, the closing date now held, and the action. The action
    ''' is "----" for any flag other than Del or Upd.
    ''' </summary>
    Private Sub WriteJikkouLog_Sir(ByVal PI_SirHd As CLS_D31_Sir.gtypSirHd, ByVal PI_OldSimeYmd As String)
        Dim strKoushinYouhi As String = "----"

        With PI_SirHd
            Select Case .KousinSiji
                Case CLS_D31_Sir.enmKouSiji.Del
                    strKoushinYouhi = "削除"
                Case CLS_D31_Sir.enmKouSiji.Upd
                    strKoushinYouhi = "更新"
                Case Else
            End Select

            m_LogFile.WriteLine(" " & CStr(.DATA_NO).PadLeft(9) & _
                                "  " & CStr(.DEN_NO).PadLeft(9) & _
                                "   " & .DEN_YMD & _
                                "     " & PI_OldSimeYmd & _
                                "     " & .SIME_YMD & _
                                "   " & strKoushinYouhi _
                                )
        End With
    End Sub

    ''' <summary>
    ''' Opens the payment section with the same column heading as the purchase section.
    ''' </summary>
    Private Sub WriteJikkouLog_Sha_ColumnHeader()
        '【支払データ】
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 支払データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine(" <データNo>   <伝票No> <伝票日付> <旧支払締日> <新支払締日> <更新要否>")

    End Sub

    ''' <summary>
    ''' Same line layout as WriteJikkouLog_Sir, for a payment header.
    ''' </summary>
    Private Sub WriteJikkouLog_Sha(ByVal PI_ShaHd As CLS_D81_Sha.gtypShaHd, ByVal PI_OldSimeYmd As String)
        Dim strKoushinYouhi As String = "----"

        With PI_ShaHd
            Select Case .KousinSiji
                Case CLS_D81_Sha.enmKouSiji.Del
                    strKoushinYouhi = "削除"
                Case CLS_D81_Sha.enmKouSiji.Upd
                    strKoushinYouhi = "更新"
                Case Else
            End Select

            m_LogFile.WriteLine(" " & CStr(.DATA_NO).PadLeft(9) & _
                                "  " & CStr(.DEN_NO).PadLeft(9) & _
                                "   " & .DEN_YMD & _
                                "     " & PI_OldSimeYmd & _
                                "     " & .SIME_YMD & _
                                "   " & strKoushinYouhi _
                                )
        End With
    End Sub

    ''' <summary>
    ''' Records the conditions of the settlement schedule delete and the row count PI_DelCnt
    ''' returned by RunSql.
    ''' </summary>
    Private Sub WriteJikkouLog_KaisyuYotei(ByVal PI_DelCnt As Integer)
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 決済予定データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("以下の条件で決済予定データを一括削除しました。")
        m_LogFile.WriteLine("・支払先コード ＝ '" & g_Sirsk.CD.Trim & "'")
        m_LogFile.WriteLine("・仕入データNo ＝ 0")
        ' Prints the limit in the same converted form used in the WHERE clause.
        m_LogFile.WriteLine("・支払締日 ＞ '" & Com06.Com06_DDto99(g_Target.OldSimeYmd_Limit) & "'")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("削除された件数は " & PI_DelCnt & " 件です。")
    End Sub

    ''' <summary>
    ''' Ends the log with the result: 0 means completed, 100 means cancelled, and any other code
    ''' means an error followed by PI_ErrMsg. The cancel and error lines say all updates were
    ''' undone, which holds because the caller rolls back before calling this.
    ''' </summary>
    Private Sub WriteJikkouLog_Finish(ByVal PI_Kekka As Integer, ByVal PI_ErrMsg As String)
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")

        Select Case PI_Kekka
            Case 0
                m_LogFile.WriteLine("上記の更新処理を完了しました。")

            Case 100
                m_LogFile.WriteLine("キャンセルボタン押下により、上記の全ての更新処理は取り消されました。")

            Case Else
                m_LogFile.WriteLine("処理途中でエラーが発生したため、上記の全ての更新処理は取り消されました。")
                m_LogFile.WriteLine("【エラーの詳細】")
                m_LogFile.WriteLine("　" & PI_ErrMsg)

        End Select

    End Sub

End Module
