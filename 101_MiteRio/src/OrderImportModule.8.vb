' Registers imported order slips and bulk-deletes imported orders, showing progress and honouring
' Cancel through an FRM_COM09_001 progress form. InsertJyuDataFromList walks the module-level
' _orderHeaders list and inserts each slip through SlipImportHelpers.g_clsJyu with one shared
' server time, counting writes in m_SyoriCnt. DataDeleteJyu first runs the query built by
' MakeSqlJyuSyukka_Check. If any matching order has shipment rows, it writes an error log and
' deletes nothing. Otherwise it fetches the targets and deletes them in one transaction, which is
' rolled back unless every deletion finishes. Results come back as integer codes, with a message
' in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text


Partial Module OrderImportModule

    '----定型-------------------------------
    'エラー

    '処理件数


    Private Function InsertJyuDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' -255 stays the result for any exit without its own code, such as an insert result other
        ' than 0, -100 or -150, or an exception.
        Dim RtnCode As Integer = -255
        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            '受注伝票登録処理

            'サーバー日時を取得
            Dim svrTime As String = FK01.gcnnMain.GetSvrTime(False)

            ' Phase 2 of the progress form is sized to the header count; an empty list skips the
            ' loop and returns 0.
            PI_frmSyori.ShowProgress(2, 0, _orderHeaders.Count)

            For ii As Integer = 0 To _orderHeaders.Count - 1

                ' Every slip is inserted with the same server timestamp taken before the loop. No
                ' transaction is opened here, so slips inserted before a failure or cancel are not
                ' undone by this function.
                Select Case SlipImportHelpers.g_clsJyu.InsertOneDenpyo(_orderHeaders(ii), svrTime, False, PO_ErrMsg, "", PO_SaiWrnMsg)
                    Case 0
                        '正常時
                    Case -100
                        'エラー（データベース排他）時
                        RtnCode = -100
                        Exit Try
                    Case -150
                        'エラー（データベース排他）時
                        RtnCode = -150
                        Exit Try
                    Case Else
                        ' Any other code leaves RtnCode at -255, and PO_ErrMsg holds whatever
                        ' InsertOneDenpyo put there.
                        Exit Try
                End Select

                '登録処理件数
                PI_frmSyori.ShowProgress(2, ii + 1, _orderHeaders.Count)
                ' DoEvents lets a click on the Cancel button be processed before CancelClicked is
                ' read.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    RtnCode = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                ' The count is raised only after the cancel check, so a slip inserted just before
                ' a cancel is not counted.
                m_SyoriCnt.WriteCnt += 1

            Next
            RtnCode = 0
        Catch ex As Exception
            ' Frame 0 is this method itself, so the message names the module type and this method
            ' rather than the place the exception arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try
        Return (RtnCode)
    End Function


    ''' <summary>
    ''' 受注伝票の一括削除（出荷済の受注伝票がある場合はエラーログを作成）
    ''' </summary>
    ''' <param name="PI_OwnerForm">親フォーム</param>
    ''' <param name="PI_ErrLogFullPath">エラーログファイルのパス</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 15:データ無し, -50:出荷済データあり, 100:中止, 他:異常終了</returns>
    Public Function DataDeleteJyu(ByVal PI_OwnerForm As Form,
                                  ByVal PI_ErrLogFullPath As String,
                                  ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255  '関数戻り値
        Dim Ret As Integer                   '内部Function戻り値
        Dim iRet As Com01Def.Com01Err
        Dim strSvrDate As String       'サーバー日付
        Dim IsTran As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim ds As DataSet = Nothing


        Try
            PO_ErrMsg = ""

            ' The list is cleared first so the error log holds only rows found in this run.
            m_ImpErrLst.Clear()

            ' There are two progress phases: phase 0 steps twice (after the shipment check and
            ' after the target fetch), and phase 1 steps once per deleted slip.
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "受注データの削除"})
            frmSyori.ShowProgress(0, 0, 2)

            '削除データ読込み
            '
            strSvrDate = FK01.gcnnMain.GetSvrTime(False)


            Dim strSql As String = MakeSqlJyuSyukka_Check(PO_ErrMsg)
            ds = New DataSet
            ' Going by the branches below, Ok means the check query returned shipped orders and
            ' Inv means it found none; any other result falls to Case Else.
            iRet = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            Select Case iRet
                Case Com01Def.Com01Err.Ok '出荷済データが存在する場合
                    '出荷済フラグONの受注番号を抽出し、エラーリストに追加
                    For ii As Integer = 0 To ds.Tables(0).Rows.Count - 1

                        '削除データ取込みエラーリストに追加
                        '
                        SlipImportHelpers.AddToImpDataErrLst_Delete(m_ImpErrLst, _
                                                  "受注番号:" & ds.Tables(0).Rows(ii).Item("JYU_NO").ToString.Trim, _
                                                  "売上が発生しているため、このデータを削除できません。")
                    Next

                    'エラーログファイルの作成
                    '
                    If SlipImportHelpers.MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                        'パラメーター不正
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbCrLf & _
                                  "エラーログを作成できませんでした。"
                    Else
                        ' The message goes into g_Errmsg and -50 is returned whether or not the
                        ' log file was written; nothing is deleted in this branch.
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbCrLf & _
                                  "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                    End If
                    g_Errmsg.Add(m_OneErrMsg)
                    RtnCode = -50
                Case Com01Def.Com01Err.Inv
                    '出荷済データが存在しない場合は戻り値を正常終了を設定
                    '削除処理続行
                    frmSyori.CountUp(0)
                    Application.DoEvents()
                    If frmSyori.CancelClicked = True Then
                        RtnCode = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    '削除対象データ取得
                    Dim lstJyuHd As New List(Of CLS_D06_Jyu.gtypJyuHd)
                    Ret = SlipImportHelpers.g_clsJyu.GetDenpyoLst(lstJyuHd, PO_ErrMsg, True)
                    Select Case Ret
                        Case 0


                        Case 15    ' 該当データ無し

                            RtnCode = 15
                            PO_ErrMsg = "指定した条件に一致する一括削除対象の受注伝票が存在しません。"
                            Exit Try

                        ' RtnCode stays at -255 on this path.
                        Case Else '  異常終了

                            PO_ErrMsg = "一括削除対象の受注伝票の検索に失敗しました。"
                            Exit Try

                    End Select
                    frmSyori.CountUp(0)
                    Application.DoEvents()
                    If frmSyori.CancelClicked = True Then
                        RtnCode = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    'トランザクション開始
                    '
                    iRet = FK01.gcnnMain.BeginTrans
                    ' IsTran is set only after BeginTrans succeeds, so Finally rolls back only a
                    ' transaction this call opened.
                    If iRet <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "トランザクションの開始に失敗しました。"
                        Exit Try
                    Else
                        IsTran = True
                    End If

                    'データ削除
                    '
                    frmSyori.ShowProgress(1, 0, lstJyuHd.Count)
                    ' A failed deletion or a cancel exits while IsTran is still True, so every
                    ' deletion made in this loop is rolled back in Finally.
                    For ii As Integer = 0 To lstJyuHd.Count - 1

                        Ret = SlipImportHelpers.g_clsJyu.DeleteOneDenpyo(lstJyuHd(ii), strSvrDate, False, PO_ErrMsg)
                        If Ret <> 0 Then
                            '失敗（PO_ErrMsgは設定済）
                            Exit Try
                        End If

                        frmSyori.ShowProgress(1, ii + 1, lstJyuHd.Count)
                        Application.DoEvents()
                        If frmSyori.CancelClicked = True Then
                            RtnCode = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                    lstJyuHd.Clear()

                    'コミット
                    '
                    FK01.gcnnMain.Commit()
                    ' Clearing IsTran after Commit stops Finally from rolling back the committed
                    ' work.
                    IsTran = False

                    RtnCode = 0

                Case Else
                    ' RtnCode stays at -255 here.
                    PO_ErrMsg = "一括削除対象の受注出荷履歴の検索に失敗しました。"

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            ' Runs on every exit path; IsTran is True only when the Try block was left between
            ' BeginTrans and Commit.
            If IsTran Then
                FK01.gcnnMain.RollBack()
                IsTran = False
            End If

            ' Cleanup failures are swallowed so they cannot replace the return code or message
            ' already set.
            Try
                If Not frmSyori Is Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch
            End Try
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch
            End Try
        End Try
        Return RtnCode
    End Function

    ''' <summary>
    ''' 出荷履歴のある削除対象受注伝票を抽出するSQLを作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>SQL文</returns>
    Private Function MakeSqlJyuSyukka_Check(ByRef PO_ErrMsg As String) As String
        Dim strSql As New StringBuilder
        strSql.Length = 0
        ' DISTINCT gives one row per order even when several of its lines have shipment rows. The
        ' inner joins keep only orders with at least one D08_JYU_SYUKKA row.
        strSql.AppendLine("SELECT DISTINCT ")
        strSql.AppendLine(" JH.KAISYA_CD, ")
        strSql.AppendLine(" JH.JDATA_NO, ")
        strSql.AppendLine(" JH.JYU_NO ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D06_JYU_HD AS JH ")
        strSql.AppendLine("INNER JOIN D07_JYU_BD AS JB ON ")
        strSql.AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
        strSql.AppendLine("  JH.JDATA_NO = JB.JDATA_NO) ")
        strSql.AppendLine("INNER JOIN D08_JYU_SYUKKA AS JS ON ")
        strSql.AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
        strSql.AppendLine("  JB.JMEI_SEQ = JS.JMEI_SEQ AND ")
        strSql.AppendLine("  JB.JDATA_NO = JS.JDATA_NO) ")

        strSql.AppendLine("WHERE ")

        With SlipImportHelpers.g_clsJyu.m_Joken
            ' Each optional filter ends in AND. The IMPORT_FL and KAISYA_CD conditions always
            ' follow, so the WHERE clause is complete even when no filter is set.
            If .JyuNo_Fr <> "" Then
                ' The order number is trimmed, left-padded with spaces to 9 characters and matched
                ' exactly; for example, "123" becomes six spaces followed by "123".
                strSql.AppendLine(" JH.JYU_NO = '" & Com06.Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .Trk_Ymd_Fr <> "" Then
                ' The dates are compared as quoted strings, so the range ends must use the same
                ' text format as TRK_YMD for the comparison to order correctly.
                strSql.AppendLine(" JH.TRK_YMD >= '" & Com06.Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                strSql.AppendLine(" JH.TRK_YMD <= '" & Com06.Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If
        End With

        ' Builds "JH.IMPORT_FL = 1", which limits the check to imported orders.
        strSql.AppendLine(" JH.IMPORT_FL = " & 1 & " AND ")
        ' Restricts rows to the current company code held in FK01.gstrKaiCd.
        strSql.AppendLine(" JH.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")

        strSql.AppendLine("ORDER BY ")
        strSql.AppendLine(" JH.JDATA_NO ASC ")

        Return strSql.ToString

    End Function

End Module
