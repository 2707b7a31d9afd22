' Re-points the billing closing dates of one billing customer's sales and receipt records after
' that customer's closing-date settings are edited, and logs every decision to a text file.
' SimeYmdUpd_Seiq drives the run. It opens the log, then ReadUriData and ReadNykData load the
' records and mark each one in memory. Then it opens one transaction in which UpdateUriData,
' UpdateNykData, DeleteKaisyuYoteiData and the master update apply those marks. The module-level
' lists, progress form and log writer are shared state filled in that order, so the read steps
' must run before the update steps. A failure or a press of the cancel button rolls back the whole
' transaction, and the log footer records which outcome happened.
Option Strict On

Imports GrapeCity.Win.Editors

Module BillingClosingUpdater

#Region "メンバー定数宣言  ---------------------------------------------------------------------------------"

    ''' <summary>
    ''' Progress weights for the reading step: sales take the first 50 of 100 and receipts the next
    ''' 50, the same split as the literals passed to ShowProgress in ReadUriData and ReadNykData.
    ''' </summary>
    Private Enum enmBarHaibun_Reading   ' 進捗表示の分配値（読み込み中の分配）
        UriData = 50
        NykData = 50
    End Enum

    ''' <summary>
    ''' Progress weights for the updating step, summing to 100: sales 0-40, receipts 40-80,
    ''' collection-schedule deletion to 90 and the master update to 100, matching the literals used
    ''' in SimeYmdUpd_Seiq and the update methods.
    ''' </summary>
    Private Enum enmBarHaibun_Updating  ' 進捗表示の分配値（更新中の分配）
        UriData = 40
        NykData = 40
        KaisyuYoteiData = 10
        MstData = 10
    End Enum

#End Region

#Region "モジュール変数宣言  -------------------------------------------------------------------------------"

    '更新対象データ
    '   売上データ
    Private m_UriLst As New Generic.List(Of CLS_D11_Uri.gtypUriHd)
    '   入金データ
    Private m_NykLst As New Generic.List(Of ReceiptDataAccess.ReceiptHeader)

    ' 画面固有のメンバー  ---------------------
    Private m_frmSyori As FRM_COM09_001 = Nothing            ' 処理中フォーム
    ''' <summary>
    ''' Opened and closed inside SimeYmdUpd_Seiq; every WriteJikkouLog routine writes to it without
    ''' a null check, so they may only be called while it is open.
    ''' </summary>
    Private m_LogFile As System.IO.StreamWriter = Nothing   ' 実行ログファイル

#End Region

#Region "締日更新処理（FRM_C710）  -------------------------------------------------------------------------"

    ''' <summary>
    ''' Used only when g_Toksk.KousinSiji is Upd, to write the edited billing-customer master inside
    ''' the update transaction.
    ''' </summary>
    Public g_clsToksk As CLS_M32_Toksk                  ' マスタ処理クラス

    ''' <summary>
    ''' Sales header access; its m_Joken filter is reinitialised and refilled at the start of
    ''' ReadUriData on every run.
    ''' </summary>
    Public g_clsUri As CLS_D11_Uri                      ' 売上データ処理クラス
    ''' <summary>
    ''' Receipt counterpart of g_clsUri, filtered through m_Joken with MstSeqskCd instead of
    ''' SeqskCd.
    ''' </summary>
    Public ReceiptHeaderAccess As ReceiptDataAccess     ' 入金データ処理クラス

    ''' <summary>
    ''' Holds the edited master values; its CD selects the customer whose data is processed, and its
    ''' KousinSiji is set by SimeYmdUpd_Seiq, not by the caller.
    ''' </summary>
    Public g_Toksk As CLS_M32_Toksk.gtypToksk      ' 請求先マスタデータ

    ''' <summary>
    ''' Closing-date settings after the edit; ReadUriData and ReadNykData pass its SIME_YMD and
    ''' KET_MD to FK01_CalcSimeYmd for slips dated after the new first closing date, and the [変更後]
    ''' log line prints its SIME_YMD(1) to (3).
    ''' </summary>
    Public g_TokskSimeYmdChkArgs As FK01.gtypSimeYmdChkArgs           ' 請求先マスタの締日再計算用変数
    ''' <summary>
    ''' Snapshot from before the edit, compared field by field with g_Toksk to decide whether the
    ''' master row is rewritten.
    ''' </summary>
    Public g_TokskOld As typTokskOld                                                ' 請求先マスタの変更前情報

    ''' <summary>
    ''' The three closing days with their collection codes and the interim and final settlement
    ''' entries are compared against g_Toksk; the KAISYU_NM fields, SEIQ_SIM_YMD and
    ''' SEIQ_KAKUTEI_YMD are carried but not compared here.
    ''' </summary>
    Public Structure typTokskOld
        Public SIME_YMD1 As Integer
        Public KAISYU_CD1 As String
        Public KAISYU_NM1 As String

        Public SIME_YMD2 As Integer
        Public KAISYU_CD2 As String
        Public KAISYU_NM2 As String

        Public SIME_YMD3 As Integer
        Public KAISYU_CD3 As String
        Public KAISYU_NM3 As String

        Public CHUKET_MD As String
        Public CHUKET_KAISYU_CD As String
        Public CHUKET_KAISYU_NM As String
        Public HONKET_MD As String
        Public HONKET_KAISYU_CD As String
        Public HONKET_KAISYU_NM As String

        Public SEIQ_SIM_YMD As String
        Public SEIQ_KAKUTEI_YMD As String

        ''' <summary>
        ''' Old closing-date settings, read here only to print the [変更前] row of the log header.
        ''' </summary>
        Public SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    End Structure


    '   関数の機能   : 売上・入金の請求締日更新処理
    '   構文         : Function SimeYmdUpd_Seiq(ByRef PI_OwnerForm As Form, _
    '                                           ByRef PO_ErrMsg As String) _
    '                                        As Integer
    '   
    '   返り値       : 0   ...   OK
    '                  100 ...   キャンセルボタンの押下によるキャンセル
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : ２段階の処理から構成される。
    '                  １段階目では、更新対象となるデータを読み込み、更新内容(KousinSiji)を保持し、
    '                  更新後レイアウトを実行ログへと書き込む。
    '                  第２段階目では、保持した更新内容に従い更新を行う。
    '                  途中でエラーが発生した場合は、全更新処理をキャンセル（ロールバック）する。
    '                  キャンセルボタンが押下された場合もエラー扱いになる。
    Public Function SimeYmdUpd_Seiq(ByRef PI_OwnerForm As Form, _
                                    ByRef PO_ErrMsg As String) _
                                 As Integer

        ' Defaults to -255 so every GoTo PROC_EXIT and every caught exception returns the error
        ' code; only the explicit assignments below change it to 100 or 0.
        SimeYmdUpd_Seiq = -255

        Dim rtn As Integer
        Dim sysTime As String
        Dim TrStart As Boolean = False
        Dim LogFileNm As String = ""

        Try
            PO_ErrMsg = ""

            ' Both lists are emptied up front, so an early exit leaves no records from a previous
            ' run in module state.
            m_UriLst.Clear()
            m_NykLst.Clear()

            ' Only these ten fields decide the master action: if all equal their old values the
            ' master row is skipped, otherwise rewritten; the sales, receipt and
            ' collection-schedule steps below run either way.
            If (g_Toksk.SIME_YMD1 = g_TokskOld.SIME_YMD1) AndAlso _
               (g_Toksk.KAISYU_CD1 = g_TokskOld.KAISYU_CD1) AndAlso _
               (g_Toksk.SIME_YMD2 = g_TokskOld.SIME_YMD2) AndAlso _
               (g_Toksk.KAISYU_CD2 = g_TokskOld.KAISYU_CD2) AndAlso _
               (g_Toksk.SIME_YMD3 = g_TokskOld.SIME_YMD3) AndAlso _
               (g_Toksk.KAISYU_CD3 = g_TokskOld.KAISYU_CD3) AndAlso _
               (g_Toksk.CHUKET_MD = g_TokskOld.CHUKET_MD) AndAlso _
               (g_Toksk.CHUKET_KAISYU_CD = g_TokskOld.CHUKET_KAISYU_CD) AndAlso _
               (g_Toksk.HONKET_MD = g_TokskOld.HONKET_MD) AndAlso _
               (g_Toksk.HONKET_KAISYU_CD = g_TokskOld.HONKET_KAISYU_CD) Then
                g_Toksk.KousinSiji = MstDef.defKousin.Skip
            Else
                g_Toksk.KousinSiji = MstDef.defKousin.Upd
            End If

            ' The two labels give the progress form its two steps; ShowProgress calls pass 0 as
            ' the first argument while reading and 1 while updating.
            m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, _
                                          New String() {"対象データ読み込み", _
                                                        "対象データ更新"})

            '   実行ログファイルへの書出しのため、出力ファイルを開く
            Com05_PathBuild(FK01.gstrMyTmpDirNm, "マスタ締日変更_請求先[" & _
                            g_Toksk.CD.Trim & "]_" & _
                            Format(Now, "yyyyMMdd_HHmmss") & ".log", _
                            LogFileNm)
            ' The file name joins the customer code with a yyyyMMdd_HHmmss timestamp, so runs at
            ' least a second apart get separate files; append is False, so a same-second rerun for
            ' the same code overwrites the earlier log.
            m_LogFile = My.Computer.FileSystem.OpenTextFileWriter( _
                            LogFileNm, False, System.Text.Encoding.Default)

            ' The header is written before any data is read, so even a run that fails during
            ' reading leaves a log showing the old and new settings.
            WriteJikkouLog_Seqsk()

            '   売上データの読み込み
            rtn = ReadUriData(PO_ErrMsg)
            ' 15 means no sales records matched; that is not an error, so processing continues to
            ' the receipts.
            Select Case rtn
                Case 0, 15

                ' Cancel yields 100; any other code falls to Case Else and keeps -255, with
                ' PO_ErrMsg already filled by ReadUriData.
                Case 100
                    SimeYmdUpd_Seiq = 100
                    GoTo PROC_EXIT

                Case Else
                    GoTo PROC_EXIT

            End Select

            '   入金データの読み込み
            rtn = ReadNykData(PO_ErrMsg)
            ' Same handling for receipts: an empty result is accepted and the update step still
            ' runs.
            Select Case rtn
                Case 0, 15

                Case 100
                    SimeYmdUpd_Seiq = 100
                    GoTo PROC_EXIT

                Case Else
                    GoTo PROC_EXIT

            End Select


            '   更新用トランザクション開始
            If (FK01.gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            ' TrStart is the only signal the Finally block uses to decide on rollback, so it must
            ' be set right after BeginTrans succeeds and cleared right after Commit.
            TrStart = True

            '   データベースの現在日時を、新旧締日以外のデータ更新に使用
            sysTime = FK01.gcnnMain.GetSvrTime(False)

            '   売上データの更新
            rtn = UpdateUriData(sysTime, PO_ErrMsg)
            ' Any non-zero code stops the run; only 100 is reported as a cancel, everything else
            ' stays -255.
            If rtn <> 0 Then
                If rtn = 100 Then                   ' キャンセルボタン押下によるキャンセル？
                    SimeYmdUpd_Seiq = 100
                End If
                GoTo PROC_EXIT
            End If

            '   入金データの更新
            rtn = UpdateNykData(sysTime, PO_ErrMsg)
            If rtn <> 0 Then
                If rtn = 100 Then                   ' キャンセルボタン押下によるキャンセル？
                    SimeYmdUpd_Seiq = 100
                End If
                GoTo PROC_EXIT
            End If

            '   回収予定データの一括削除
            m_frmSyori.ShowProgress(1, 80, 100)    ' 8 / 10 = 80%
            rtn = DeleteKaisyuYoteiData(PO_ErrMsg)
            If rtn <> 0 Then
                GoTo PROC_EXIT
            End If

            '   請求先マスタの更新
            m_frmSyori.ShowProgress(1, 90, 100)    ' 9 / 10 = 90%

            ' Skipped when no compared field changed, yet the collection-schedule rows above are
            ' deleted regardless.
            If g_Toksk.KousinSiji = MstDef.defKousin.Upd Then

                rtn = g_clsToksk.FncUpdate(g_Toksk, False, PO_ErrMsg)

                If rtn <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            m_frmSyori.ShowProgress(1, 100, 100)   ' 10 / 10 = 100%

            '   更新終了
            FK01.gcnnMain.Commit()
            TrStart = False

            SimeYmdUpd_Seiq = 0


PROC_EXIT:
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message names
            ' SimeYmdUpd_Seiq rather than the method that threw; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        Finally
            '   更新が始まっていた場合、ロールバック
            If TrStart Then
                FK01.gcnnMain.RollBack()
                TrStart = False
            End If

            '   処理中フォームのクローズ
            Try
                ' Closing errors are swallowed so that the log footer and file close below still
                ' run.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            '   実行ログファイルへのフッター部書出し
            If m_LogFile IsNot Nothing Then
                ' Writes the outcome from the final return value: 0 completion, 100 cancellation,
                ' anything else an error with PO_ErrMsg. It follows the rollback, so its wording
                ' about changes being undone describes a rollback that has already happened.
                WriteJikkouLog_Finish(SimeYmdUpd_Seiq, PO_ErrMsg)
            End If

            '   実行ログファイルのクローズ
            Try
                ' Closing flushes the writer; failures are swallowed so they cannot replace the
                ' result already set.
                If m_LogFile IsNot Nothing Then
                    m_LogFile.Close()
                    m_LogFile = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '   関数の機能   : 売上データの読み込み
    '   構文         : Private Function ReadUriData(ByRef PO_ErrMsg As String) _
    '                                        As Integer
    '   
    '   返り値       : 0     ...   OK
    '                  15    ...   請求締日の対象データなし
    '                  100   ...   キャンセルボタンの押下によるキャンセル
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : 更新対象の売上データを読み込み、処理種別(KousinSiji)を決定する。
    Private Function ReadUriData(ByRef PO_ErrMsg As String) _
                                 As Integer
        ' Stays -255 unless the loop finishes (0), the query finds nothing (15) or the user
        ' cancels (100).
        ReadUriData = -255

        Dim rtn As Integer
        Dim UriHd As CLS_D11_Uri.gtypUriHd
        UriHd = New CLS_D11_Uri.gtypUriHd

        Dim OldSimeYmd As String

        Try
            PO_ErrMsg = ""

            m_UriLst.Clear()

            '   実行ログファイルへの書き出し
            WriteJikkouLog_Uri_ColumnHeader()

            ' Resets the reading bar; the sales half of this step runs from 0 to 50.
            m_frmSyori.ShowProgress(0, 0, 100)     ' 0 / 100 = 0%

            '   クエリー取得
            With g_clsUri.m_Joken
                ' The filter takes this customer's sales headers with a closing-date lower bound
                ' of g_Target.NextDay_Of_OldSimeYmd_Limit, so records not returned by it are never
                ' changed by this run.
                .Initialize()
                .SeqskCd = g_Toksk.CD.Trim
                .SimeYmd_Fr = g_Target.NextDay_Of_OldSimeYmd_Limit
            End With

            '   データ読込み
            rtn = g_clsUri.GetDenpyoLst(m_UriLst, PO_ErrMsg, False)
            ' 15 is passed up as no data; any other failure keeps -255 with PO_ErrMsg from
            ' GetDenpyoLst.
            If rtn <> 0 Then
                If rtn = 15 Then
                    ReadUriData = 15
                End If
                GoTo PROC_EXIT
            End If

            ' An empty list skips the loop, so the progress division by Count never runs with
            ' zero.
            For v = 0 To m_UriLst.Count - 1
                UriHd = m_UriLst(v)

                ' OldSimeYmd keeps the value before recalculation for the log line, since
                ' UriHd.SIME_YMD may be overwritten below.
                OldSimeYmd = UriHd.SIME_YMD

                ' Rows with this DEN_NO are not recalculated; they are only marked for deletion,
                ' which UpdateUriData carries out with DeleteOneDenpyo_IkkatuZei.
                If UriHd.DEN_NO = 999999999 Then        ' 締日マスタの場合、削除
                    UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                    ' キャンセルビットを未計算状態に
                    UriHd.CNTER_Jyu = -1
                    UriHd.CNTER_Tok = -1
                Else
                    Dim NewSimeYmd As String = ""

                    '   請求締日の再計算
                    If UriHd.DEN_YMD <= Com06_99toDD(MDL_Main.g_Target.NewSimeYmd_1st) Then
                        NewSimeYmd = Com06_DDto99(MDL_Main.g_Target.NewSimeYmd_1st)
                    Else
                        With g_TokskSimeYmdChkArgs
                            ' FK01_CalcSimeYmd returns its result through NewSimeYmd; a non-zero
                            ' code aborts the whole read with the failing DATA_NO in the message.
                            rtn = FK01.FK01_CalcSimeYmd(UriHd.DEN_YMD, _
                                                                      FKDef.genmSimeType.Tuki, _
                                                                      .SIME_YMD, _
                                                                      .KET_MD, _
                                                                      NewSimeYmd)
                        End With

                        If rtn <> 0 Then
                            PO_ErrMsg = "請求締日の算出に失敗しました。" & vbCrLf & _
                                        "（売上ヘッダ　データNo[" & UriHd.DATA_NO & "]）"
                            GoTo PROC_EXIT
                        End If

                        ' Passed through Com06_DDto99 so it has the same form as the other branch
                        ' and as the stored date compared below.
                        NewSimeYmd = Com06_DDto99(NewSimeYmd)
                    End If

                    ' 締日更新が必要な場合
                    If Com06_DDto99(UriHd.SIME_YMD) <> NewSimeYmd Then
                        UriHd.SIME_YMD = NewSimeYmd
                        UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        ' キャンセルビットを未計算状態に
                        UriHd.CNTER_Jyu = -1
                        UriHd.CNTER_Tok = -1
                    End If
                End If

                '   実行ログファイルへの書き出し
                WriteJikkouLog_Uri(UriHd, OldSimeYmd)

                '   リストへの書き戻し
                m_UriLst(v) = UriHd

                ' Sales fill 0-50 of the bar. Example: with 4 records, after the second (v = 1)
                ' the bar shows CInt(50 * 2 / 4) = 25.
                m_frmSyori.ShowProgress(0, CInt(50 * (v + 1) / m_UriLst.Count), 100)
                Application.DoEvents()
                ' Cancel is polled after each record is marked and logged, with DoEvents letting
                ' the form handle the click; only the in-memory list has changed at this point.
                If m_frmSyori.CancelClicked = True Then             ' キャンセルボタンクリック？
                    ReadUriData = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ReadUriData = 0

PROC_EXIT:
        Catch ex As Exception
            ' The message names ReadUriData through its own stack frame; the return stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        End Try
    End Function

    '   関数の機能   : 入金データの読み込み
    '   構文         : Private Function ReadNykData(ByRef PO_ErrMsg As String) _
    '                                        As Integer
    '   
    '   返り値       : 0     ...   OK
    '                  15    ...   請求締日の対象データなし
    '                  100   ...   キャンセルボタンの押下によるキャンセル
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : 更新対象の入金データを読み込み、処理種別(KousinSiji)を決定する。
    Private Function ReadNykData(ByRef PO_ErrMsg As String) _
                                 As Integer
        ' Mirrors ReadUriData for receipt headers, except that there is no deletion case and only
        ' CNTER_Tok is reset.
        ReadNykData = -255

        Dim rtn As Integer
        Dim NykHd As ReceiptDataAccess.ReceiptHeader
        NykHd = New ReceiptDataAccess.ReceiptHeader

        Dim OldSimeYmd As String

        Try
            PO_ErrMsg = ""

            m_NykLst.Clear()

            '   実行ログファイルへの書き出し
            WriteJikkouLog_Nyk_ColumnHeader()

            ' Receipts occupy the second half, 50 to 100, of the reading bar.
            m_frmSyori.ShowProgress(0, 50, 100)    ' 5 / 10 = 50%

            '   クエリー取得
            With ReceiptHeaderAccess.m_Joken
                ' Same closing-date lower bound as the sales query, with the customer code set
                ' through MstSeqskCd.
                .Initialize()
                .MstSeqskCd = g_Toksk.CD.Trim
                .SimeYmd_Fr = g_Target.NextDay_Of_OldSimeYmd_Limit
            End With

            '   データ読込み
            rtn = ReceiptHeaderAccess.GetDenpyoLst(m_NykLst, PO_ErrMsg, False)
            If rtn <> 0 Then
                If rtn = 15 Then
                    ReadNykData = 15
                End If
                GoTo PROC_EXIT
            End If

            For v = 0 To m_NykLst.Count - 1
                NykHd = m_NykLst(v)

                ' Kept for the log line before SIME_YMD may be overwritten.
                OldSimeYmd = NykHd.SIME_YMD

                '   請求締日の再計算
                Dim NewSimeYmd As String = ""

                ' Same rule as for sales: a slip dated on or before the new first closing date
                ' takes that date, later slips are calculated monthly.
                If NykHd.DEN_YMD <= Com06_99toDD(MDL_Main.g_Target.NewSimeYmd_1st) Then
                    NewSimeYmd = Com06_DDto99(MDL_Main.g_Target.NewSimeYmd_1st)
                Else
                    With g_TokskSimeYmdChkArgs
                        rtn = FK01.FK01_CalcSimeYmd(NykHd.DEN_YMD, _
                                                                  FKDef.genmSimeType.Tuki, _
                                                                  .SIME_YMD, _
                                                                  .KET_MD, _
                                                                  NewSimeYmd)
                    End With

                    ' A calculation failure stops the read with the receipt's DATA_NO in the
                    ' message and the return left at -255.
                    If rtn <> 0 Then
                        PO_ErrMsg = "請求締日の算出に失敗しました。" & vbCrLf & _
                                    "（入金ヘッダ　データNo[" & NykHd.DATA_NO & "]）"
                        GoTo PROC_EXIT
                    End If

                    NewSimeYmd = Com06_DDto99(NewSimeYmd)
                End If

                '   締日更新が必要な場合
                If Com06_DDto99(NykHd.SIME_YMD) <> NewSimeYmd Then
                    NykHd.SIME_YMD = NewSimeYmd
                    NykHd.KousinSiji = ReceiptDataAccess.EditKind.Update
                    ' キャンセルビットを未計算状態に
                    NykHd.CNTER_Tok = -1
                End If

                '   実行ログファイルへの書き出し
                WriteJikkouLog_Nyk(NykHd, OldSimeYmd)

                '   リストへの書き戻し
                m_NykLst(v) = NykHd

                ' Example: with 3 receipts, after the first the bar reads 50 + CInt(50 * 1 / 3) =
                ' 50 + 17 = 67.
                m_frmSyori.ShowProgress(0, 50 + CInt(50 * (v + 1) / m_NykLst.Count), 100)
                Application.DoEvents()
                ' Cancel here only abandons the in-memory list; the caller returns 100 before any
                ' transaction opens.
                If m_frmSyori.CancelClicked = True Then             ' キャンセルボタンクリック？
                    ReadNykData = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ReadNykData = 0


PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        End Try
    End Function

    '   関数の機能   : 売上データの更新
    '   構文         : Private Function UpdateUriData(ByVal PI_MntYmd As String, _
    '                                                 ByRef PO_ErrMsg As String) _
    '                                              As Integer
    '
    '   返り値       : 0     ...   OK
    '                  100   ...   キャンセルボタンの押下によるキャンセル
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : 売上データの更新を行う。
    '                  途中でエラーが発生した場合、その時点でエラー発生を返し、トランザクション
    '                  自体の制御は行わない。
    '                  キャンセルボタンが押下された場合は処理を中断し、100を返す。
    Private Function UpdateUriData( _
                        ByVal PI_MntYmd As String, _
                        ByRef PO_ErrMsg As String) _
                     As Integer
        ' When a later row fails, earlier rows' changes stay pending in the caller's transaction;
        ' SimeYmdUpd_Seiq rolls them back.
        UpdateUriData = -255

        Dim rtn As Integer

        Dim UriHd As CLS_D11_Uri.gtypUriHd
        UriHd = New CLS_D11_Uri.gtypUriHd

        Try
            PO_ErrMsg = ""

            ' Starts the updating bar at 0; sales use 0 to 40.
            m_frmSyori.ShowProgress(1, 0, 100)     ' 0 / 10 = 0%
            For v = 0 To m_UriLst.Count - 1
                UriHd = m_UriLst(v)

                ' Upd rewrites the header with PI_MntYmd as its maintenance time, Del removes the
                ' row, and any other value causes no call at all.
                Select Case UriHd.KousinSiji

                    Case CLS_D11_Uri.enmKouSiji.Upd
                        rtn = g_clsUri.UpdateOneDenpyo(UriHd, PI_MntYmd, False, PO_ErrMsg, False, True)
                        If rtn <> 0 Then
                            GoTo PROC_EXIT
                        End If

                    Case CLS_D11_Uri.enmKouSiji.Del
                        rtn = g_clsUri.DeleteOneDenpyo_IkkatuZei(UriHd, PI_MntYmd, False, PO_ErrMsg, False)
                        If rtn <> 0 Then
                            GoTo PROC_EXIT
                        End If

                End Select
                m_UriLst(v) = UriHd
                ' Example: with 3 records, after v = 0 the bar shows CInt(40 * 1 / 3) = 13.
                m_frmSyori.ShowProgress(1, CInt(40 * (v + 1) / m_UriLst.Count), 100)
                Application.DoEvents()

                ' A cancel after a row has been written still leaves that write in the
                ' transaction; the 100 return makes the caller roll it back.
                If m_frmSyori.CancelClicked = True Then             ' キャンセルボタンクリック？
                    UpdateUriData = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next
            UpdateUriData = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        End Try
    End Function

    '   関数の機能   : 入金データの更新
    '   構文         : Private Function UpdateNykData(ByVal PI_MntYmd As String, _
    '                                                 ByRef PO_ErrMsg As String) _
    '                                              As Integer
    '   
    '   返り値       : 0   ...   OK
    '                  100   ...   キャンセルボタンの押下によるキャンセル
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : 入金データの更新を行う。
    '                  途中でエラーが発生した場合、その時点でエラー発生を返し、トランザクション
    '                  自体の制御は行わない。
    '                  キャンセルボタンが押下された場合は処理を中断し、100を返す。
    Private Function UpdateNykData(ByVal PI_MntYmd As String,
                                   ByRef PO_ErrMsg As String) _
                                As Integer
        ' Same contract as UpdateUriData, for receipt headers, covering 40 to 80 of the updating
        ' bar.
        UpdateNykData = -255

        Dim rtn As Integer

        Dim NykHd As ReceiptDataAccess.ReceiptHeader
        NykHd = New ReceiptDataAccess.ReceiptHeader

        Try
            PO_ErrMsg = ""

            m_frmSyori.ShowProgress(1, 40, 100)    ' 4 / 10 = 40%

            For v = 0 To m_NykLst.Count - 1
                NykHd = m_NykLst(v)

                ' Only rows ReadNykData marked Update are written; all others are passed over.
                If NykHd.KousinSiji = ReceiptDataAccess.EditKind.Update Then

                    rtn = ReceiptHeaderAccess.UpdateOneDenpyo(NykHd, PI_MntYmd, False, PO_ErrMsg)
                    If rtn <> 0 Then
                        GoTo PROC_EXIT
                    End If

                End If

                m_NykLst(v) = NykHd

                ' Example: with 2 receipts, after the first the bar is 40 + CInt(40 * 1 / 2) = 60.
                m_frmSyori.ShowProgress(1, 40 + CInt(40 * (v + 1) / m_NykLst.Count), 100)
                Application.DoEvents()


                '   キャンセルボタンクリック？

                If m_frmSyori.CancelClicked = True Then
                    ' As with sales, rows already written stay in the open transaction until the
                    ' caller rolls back.
                    UpdateNykData = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next
            UpdateNykData = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        End Try
    End Function

    '   関数の機能   : 回収予定データの一括削除
    '   構文         : Private Function DeleteKaisyuYoteiData(ByRef PO_ErrMsg As String) _
    '                                        As Integer
    '   
    '   返り値       : 0   ...   OK
    '                  -255  ...   DBエラー
    '   
    '   機能説明     : 回収予定データから、一括で削除する。
    Private Function DeleteKaisyuYoteiData(ByRef PO_ErrMsg As String) _
                                           As Integer

        ' Runs after both update loops inside the same transaction, deleting the affected
        ' collection-schedule rows instead of recalculating them.
        DeleteKaisyuYoteiData = -255

        Dim sb As New Text.StringBuilder
        Dim rtn As Com01Def.Com01Err
        Dim DelCnt As Integer = 0

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            ' The filter takes this customer's rows with DATA_NO 0 whose closing date is strictly
            ' later than the old closing limit, restricted to the current company; each value has
            ' single quotes doubled so it stays inside its string literal.
            sb.AppendLine("DELETE FROM R13_KAISYU_YOTEI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SEQSK_CD = '" & Replace(g_Toksk.CD.Trim, "'", "''") & "' AND ")
            sb.AppendLine(" DATA_NO = 0 AND ")
            ' The strict comparison keeps rows on the old limit itself, matching the read queries
            ' that start at the day after it.
            sb.AppendLine(" SIME_YMD > '" & Replace(Com06_DDto99(g_Target.OldSimeYmd_Limit), "'", "''") & "' AND ")       ' 変更前最終締日より後
            sb.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            ' RunSql reports the affected row count through DelCnt, which is logged below; zero
            ' deleted rows still counts as success.
            rtn = FK01.gcnnMain.RunSql(sb.ToString, DelCnt)
            If rtn <> Com01Def.Com01Err.Ok Then
                ' A lock conflict gets its own message saying another process is working on the
                ' data; every other failure gets the generic update-failed text.
                If rtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(回収予定データ　請求先コード[" & g_Toksk.CD.Trim & "]　請求締日[" & g_Target.OldSimeYmd_Limit & "超])"
                Else
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf & _
                                "(回収予定データ　請求先コード[" & g_Toksk.CD.Trim & "]　請求締日[" & g_Target.OldSimeYmd_Limit & "超])"
                End If
                GoTo PROC_EXIT
            End If

            '   実行ログファイルへの書き出し
            WriteJikkouLog_KaisyuYotei(DelCnt)

            ' The log entry is written only after a successful delete, so a failed run's log has
            ' no collection-schedule section.
            DeleteKaisyuYoteiData = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        End Try
    End Function

    '   関数の機能   : 実行ログファイルへのヘッダの書出し
    '   構文         : Private Sub WriteJikkouLog_Seqsk()
    '   
    '   機能説明     : 実行ログファイルに、ヘッダ（どのマスタのどのレコードを、どう
    '                  変更したか）を書き出し。
    '
    Private Sub WriteJikkouLog_Seqsk()

        ' Needs m_LogFile open and g_Toksk, g_TokskOld and g_TokskSimeYmdChkArgs populated, since
        ' every line reads them without checks.
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 請求先マスタ　" & g_Toksk.CD.Trim & ":" & g_Toksk.RM.Trim)
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("最終締切日:" & g_Toksk.SEIQ_SIM_YMD & "  最終請求確定日:" & g_Toksk.SEIQ_KAKUTEI_YMD)
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("         <締日１(回収)> <締日２(回収)> <締日３(回収)> <中間決算(回収)> <本決算(回収)>")
        ' Old values come from g_TokskOld, including its own SimeYmdChkArgs; codes are padded to
        ' four characters so the before and after rows line up under the column headings.
        m_LogFile.WriteLine("[変更前]      " & g_TokskOld.SimeYmdChkArgs.SIME_YMD(1) & "(" & g_TokskOld.KAISYU_CD1.PadRight(4) & ")" & _
                                             "       " & g_TokskOld.SimeYmdChkArgs.SIME_YMD(2) & "(" & g_TokskOld.KAISYU_CD2.PadRight(4) & ")" & _
                                             "       " & g_TokskOld.SimeYmdChkArgs.SIME_YMD(3) & "(" & g_TokskOld.KAISYU_CD3.PadRight(4) & ")" & _
                                            "       " & g_TokskOld.CHUKET_MD.PadRight(4) & "(" & g_TokskOld.CHUKET_KAISYU_CD.PadRight(4) & ")" & _
                                             "     " & g_TokskOld.HONKET_MD.PadRight(4) & "(" & g_TokskOld.HONKET_KAISYU_CD.PadRight(4) & ")")
        ' New closing days come from g_TokskSimeYmdChkArgs, the same source the recalculation in
        ' the read methods uses.
        m_LogFile.WriteLine("[変更後]      " & g_TokskSimeYmdChkArgs.SIME_YMD(1) & "(" & g_Toksk.KAISYU_CD1.PadRight(4) & ")" & _
                                             "       " & g_TokskSimeYmdChkArgs.SIME_YMD(2) & "(" & g_Toksk.KAISYU_CD2.PadRight(4) & ")" & _
                                             "       " & g_TokskSimeYmdChkArgs.SIME_YMD(3) & "(" & g_Toksk.KAISYU_CD3.PadRight(4) & ")" & _
                                            "       " & g_Toksk.CHUKET_MD.PadRight(4) & "(" & g_Toksk.CHUKET_KAISYU_CD.PadRight(4) & ")" & _
                                             "     " & g_Toksk.HONKET_MD.PadRight(4) & "(" & g_Toksk.HONKET_KAISYU_CD.PadRight(4) & ")")

        m_LogFile.WriteLine("")
        ' Records the two boundary dates that the recalculation and the collection-schedule delete
        ' depend on.
        m_LogFile.WriteLine("変更後初回締日:" & g_Target.NewSimeYmd_1st & "  変更前最終締日:" & g_Target.OldSimeYmd_Limit)
    End Sub

    '   関数の機能   : 実行ログファイルへの売上データのカラム名の書出し
    '   構文         : Private Sub WriteJikkouLog_Uri_ColumnHeader()
    '   
    '   機能説明     : 実行ログファイルに、売上データの見出しとカラム名を書出し。
    '
    Private Sub WriteJikkouLog_Uri_ColumnHeader()

        ' Called once per run at the start of ReadUriData, before any record lines.
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 売上データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine(" <データNo>   <伝票No> <伝票日付> <旧請求締日> <新請求締日> <更新要否>")
    End Sub

    '   関数の機能   : 実行ログファイルへの売上データ読み込み結果の書出し
    '   構文         : Private Sub WriteJikkouLog_Uri(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd, _
    '                                                 ByVal PI_OldSimeYmd As String)
    '   
    '   機能説明     : 売上データの１レコードに対する処理種別(KousinSiji)を、
    '                  旧締日とともに書出します。
    '
    Private Sub WriteJikkouLog_Uri(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd, _
                                   ByVal PI_OldSimeYmd As String)

        ' Anything other than Del or Upd, including Skip, prints ----.
        Dim Kousu As String = "----"

        Select Case PI_UriHd.KousinSiji

            Case CLS_D11_Uri.enmKouSiji.Skip                                    ' Skip:処理なし

            Case CLS_D11_Uri.enmKouSiji.Del                                     ' Del:削除
                Kousu = "削除"

            Case CLS_D11_Uri.enmKouSiji.Upd                                     ' Upd:更新
                Kousu = "更新"

            Case Else

        End Select
        ' DATA_NO and DEN_NO are right-aligned in nine characters, so 42 becomes seven spaces then
        ' 42 and rows line up under the column header.
        m_LogFile.WriteLine(" " & CStr(PI_UriHd.DATA_NO).PadLeft(9) & _
                            "  " & CStr(PI_UriHd.DEN_NO).PadLeft(9) & _
                            "   " & PI_UriHd.DEN_YMD & _
                            "     " & PI_OldSimeYmd & _
                            "     " & PI_UriHd.SIME_YMD & _
                            "   " & Kousu)
    End Sub

    '   関数の機能   : 実行ログファイルへの入金データのカラム名の書出し
    '   構文         : Private Sub WriteJikkouLog_Nyk_ColumnHeader()
    '   
    '   機能説明     : 実行ログファイルに、入金データの見出しとカラム名を書出し。
    '
    Private Sub WriteJikkouLog_Nyk_ColumnHeader()

        ' Called once per run at the start of ReadNykData, after all sales lines.
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 入金データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine(" <データNo>   <伝票No> <伝票日付> <旧請求締日> <新請求締日> <更新要否>")
    End Sub

    '   関数の機能   : 実行ログファイルへの入金データ読み込み結果の書出し
    '   構文         : Private Sub WriteJikkouLog_Nyk(ByVal PI_NykHd As ReceiptDataAccess.ReceiptHeader, _
    '                                                 ByVal PI_OldSimeYmd As String)
    '   
    '   機能説明     : 入金データの１レコードに対する処理種別(KousinSiji)を、
    '                  旧締日とともに書出します。
    '
    Private Sub WriteJikkouLog_Nyk(ByVal PI_NykHd As ReceiptDataAccess.ReceiptHeader, _
                                   ByVal PI_OldSimeYmd As String)

        ' ReadNykData itself sets only Update, so changed receipts print 更新 and the rest print
        ' whatever their loaded KousinSiji maps to.
        Dim Kousu As String = "----"

        Select Case PI_NykHd.KousinSiji

            Case ReceiptDataAccess.EditKind.Skip                                    ' Skip:処理なし

            Case ReceiptDataAccess.EditKind.Del                                     ' Del:削除
                Kousu = "削除"

            Case ReceiptDataAccess.EditKind.Update                                     ' Upd:更新
                Kousu = "更新"

            Case Else

        End Select
        ' Same fixed-width layout as the sales lines, so both sections share one column header
        ' format.
        m_LogFile.WriteLine(" " & CStr(PI_NykHd.DATA_NO).PadLeft(9) & _
                            "  " & CStr(PI_NykHd.DEN_NO).PadLeft(9) & _
                            "   " & PI_NykHd.DEN_YMD & _
                            "     " & PI_OldSimeYmd & _
                            "     " & PI_NykHd.SIME_YMD & _
                            "   " & Kousu)

    End Sub

    '   関数の機能   : 実行ログファイルへの回収予定データ更新結果の書出し
    '   構文         : Private Sub WriteJikkouLog_KaisyuYotei(ByVal PI_DelCnt As Integer)
    '   
    '   機能説明     : 実行ログファイルに、回収予定データ更新の概要を書出し。
    '
    Private Sub WriteJikkouLog_KaisyuYotei(ByVal PI_DelCnt As Integer)

        ' Describes the delete conditions in words; the company code used by the SQL is not
        ' listed.
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("* 回収予定データ")
        m_LogFile.WriteLine("***********************************************************************")
        m_LogFile.WriteLine("以下の条件で回収予定データを一括削除しました。")
        m_LogFile.WriteLine("・請求先コード ＝ '" & g_Toksk.CD.Trim & "'")
        m_LogFile.WriteLine("・売上データNo ＝ 0")
        m_LogFile.WriteLine("・請求締日 ＞ '" & Com06_DDto99(g_Target.OldSimeYmd_Limit) & "'")
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("削除された件数は " & PI_DelCnt & " 件です。")
    End Sub

    '   関数の機能   : 実行ログファイルへの処理終了結果の書出し
    '   構文         : Private Sub WriteJikkouLog_Finish(ByVal PI_Kekka As Integer, _
    '                                                    ByVal PI_ErrMsg As String)
    '   
    '   機能説明     : 実行ログファイルに、処理終了報を書出し。
    '
    Private Sub WriteJikkouLog_Finish(ByVal PI_Kekka As Integer, _
                                      ByVal PI_ErrMsg As String)

        ' Called from the Finally block with the final return value and message, so it runs for
        ' success, cancel and error alike whenever the log file was opened.
        m_LogFile.WriteLine("")
        m_LogFile.WriteLine("")
        Select Case PI_Kekka

            Case 0
                m_LogFile.WriteLine("上記の更新処理を完了しました。")

            Case 100
                m_LogFile.WriteLine("キャンセルボタン押下により、上記の全ての更新処理は取り消されました。")

            Case Else
                ' The -255 result and any other code besides 0 and 100 end up here.
                m_LogFile.WriteLine("処理途中でエラーが発生したため、上記の全ての更新処理は取り消されました。")
                m_LogFile.WriteLine("【エラーの詳細】")
                m_LogFile.WriteLine("　" & PI_ErrMsg)

        End Select
    End Sub

#End Region

End Module
