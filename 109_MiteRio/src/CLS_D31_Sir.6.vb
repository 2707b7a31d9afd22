' Deletes one purchase slip and all of its dependent rows, and rebuilds the payment-schedule rows
' for a supplier or a slip. DeleteOneDenpyo handles ordinary slips and relies on MakeHtuUpdList,
' which groups the linked order headers and detail sequences so each header can be locked and
' touched before the purchase rows go. DeleteOneDenpyo_IkkatuZei handles only the slip whose
' DEN_NO is 999999999, and has no order-data step. Each public method opens a transaction on
' m_Com01 only when PI_CanCommit is True; otherwise the caller owns commit and rollback and must
' act on the nonzero return. Failures come back as -255 by default, or as -100/-150 when a lock or
' concurrency check reports them.
Option Explicit On

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 伝票削除（１件）
    ''' </summary>
    ''' <param name="PI_HdStruct">I: [削除対象仕入伝票の]データNo</param>
    ''' <param name="PI_CanCommit">I: この関数内でコミットおよびロールバックを行うか否か</param>
    ''' <param name="PO_ErrMsg">O: エラーメッセージ</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">I: 発注ファイルの（「完納区分、発注数計欄、納入数欄、納入数計欄、納品日欄、NYUUKA_FL）の</param>
    '''                                         Pt 20230224  ↑完納区分を外しました。
    ''' <returns>0:成功, Else:失敗</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypSirHd, PI_MntYmd As String,
                                    PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                    Optional PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' -255 is the generic failure code: any Exit Try that does not set rtn returns it, and
        ' only full completion replaces it with 0.
        Dim rtn As Integer = -255
        Dim low_rtn As Integer

        ' Set only after BeginTrans succeeds and cleared only after Commit, so the Finally block
        ' rolls back exactly when a transaction this method opened is still open.
        Dim TransStart As Boolean = False

        ' Filled by MakeHtuUpdList with one entry per distinct order header, each holding the
        ' header's expected counter and the detail sequences this slip touches; the lock loop
        ' below walks it.
        Dim HtuUpdList As New List(Of typHtuUpd)    '発注データ排他プロセスで使用

        Try
            'ByRef 引数[PO_ErrMsg]初期化
            PO_ErrMsg = ""

            '事前チェック
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' DEN_NO 999999999 marks the lump-sum tax slip, which DeleteOneDenpyo_IkkatuZei
                ' deletes without order-data handling, so it is refused here with rtn still -255.
                PO_ErrMsg = "支払時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbCrLf _
                          & "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf _
                          & "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" _
                          & "PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf _
                          & vbCrLf & "<CLS_D31_Sir.DeleteOneDenpyo関数>"
                Exit Try
            End If

            '============================================================================================================================
            '■事前に、この後更新が予測される発注データに対して仮更新処理を行う
            '============================================================================================================================
            low_rtn = Me.MakeHtuUpdList(enmKouSiji.Del, PI_HdStruct, HtuUpdList, PO_ErrMsg)
            ' The list is built before any transaction starts, so a failure here needs no
            ' rollback; -100 (counter mismatch between rows pointing at the same order header) is
            ' passed to the caller, any other failure returns -255.
            If low_rtn <> 0 Then
                If low_rtn = -100 Then
                    rtn = -100
                End If
                Exit Try
            End If

            ' BeginTrans comes after list building and before the first lock, so every lock, log
            ' insert, update and delete below belongs to one unit of work that the Finally block
            ' can undo.
            If PI_CanCommit = True Then
                '仕入データ更新処理を行う上で、発注データ更新処理との矛盾が生じないよう、ここからトランザクション開始
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransStart = True
            End If

            ' Order headers are locked and touched before the supplier master and the purchase
            ' header, so the order rows this slip references are held before the purchase side is
            ' changed.
            For ii As Integer = 0 To HtuUpdList.Count - 1
                ' The lock checks the counter captured when the slip was read. -100 aborts with
                ' -100 returned. -150 is passed over: that header is neither updated nor does
                ' deletion stop. Any other nonzero aborts with -255.
                low_rtn = Me.Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, HtuUpdList(ii).HDATA_NO, PO_ErrMsg, HtuUpdList(ii).CNTER)
                If low_rtn <> 0 Then
                    If low_rtn = -100 Then
                        rtn = low_rtn
                        Exit Try
                    ElseIf low_rtn <> -150 Then
                        Exit Try
                    End If
                Else
                    ' Runs only after a successful lock of this header; a failure here aborts with
                    ' -255 and the open transaction is rolled back.
                    low_rtn = Me.Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, HtuUpdList(ii).HDATA_NO, PO_ErrMsg)
                    If low_rtn <> 0 Then Exit Try
                End If
            Next

            ' Supplier master lock, checked against CNTER_Sir. -150 or -100 are returned to the
            ' caller as they are; any other failure returns -255.
            low_rtn = Me.Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            If low_rtn <> 0 Then
                'エラー内容に応じた処理
                If low_rtn = -150 OrElse low_rtn = -100 Then
                    rtn = low_rtn
                End If
                Exit Try
            End If

            ' Purchase header lock against the slip's own counter CNTER; the same -150/-100
            ' pass-through applies, so the caller can tell a lock or concurrency result apart from
            ' a general failure.
            low_rtn = Me.Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If low_rtn <> 0 Then
                'エラー内容に応じた処理
                If low_rtn = -150 OrElse low_rtn = -100 Then
                    rtn = low_rtn
                End If
                Exit Try
            End If

            ' The history copies are written before the deletes in steps (4) and (5), because they
            ' read the header and body rows that those deletes remove.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '(1)仕入ヘッダ(FKD31_SIR_HD)削除時のバックアップ
                low_rtn = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If low_rtn <> 0 Then Exit Try

                '(2)仕入ボディ(FKD32_SIR_BD)削除時のバックアップ
                low_rtn = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If low_rtn <> 0 Then Exit Try
            End If

            '(3)発注ファイルの納入区分、発注数計欄、納入数欄、納入数計欄、納品日欄、NYUUKA_FL、(完納区分)の更新(UPDATE)
            If PI_AutoUpdate_HtuNyuukaFl Then
                ' When the flag is False, the order details are left as they are and only the
                ' purchase-side rows are removed.
                For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Bodies with HMEI_SEQ of 0 have no order detail to reset and are skipped.
                    If PI_HdStruct.Bd(ii).HMEI_SEQ > 0 Then
                        Dim kanouFl As genmNyuukaFl
                        With PI_HdStruct.Bd(ii)
                            ' The new status comes only from the *_Other fields, so this slip's
                            ' quantity no longer counts. Example: HtuSur 10, NyuukaCnt_Other 2,
                            ' NyuukaSur_Other 10 gives All; NyuukaSur_Other 6 gives Itibu;
                            ' NyuukaCnt_Other 0 gives Mi, whatever the quantity.
                            If .NyuukaCnt_Other > 0 Then
                                If .NyuukaSur_Other >= .HtuSur Then
                                    kanouFl = genmNyuukaFl.All
                                Else
                                    kanouFl = genmNyuukaFl.Itibu
                                End If
                            Else
                                kanouFl = genmNyuukaFl.Mi
                            End If
                        End With
                        ' Each order detail is rewritten with the status derived above and
                        ' PI_MntYmd. These updates run before the purchase rows are deleted and
                        ' inside the same transaction, so a later delete failure undoes them too.
                        low_rtn = Me.Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD,
                                                       PI_HdStruct.Bd(ii).HDATA_NO,
                                                       PI_HdStruct.Bd(ii).HMEI_SEQ,
                                                       kanouFl,
                                                       PI_MntYmd,
                                                       PO_ErrMsg)
                        If low_rtn <> 0 Then Exit Try
                    End If
                Next
            End If

            '(4)仕入ヘッダ(FKD31_SIR_HD)削除(DELETE)
            low_rtn = Me.Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The header is removed first, then the bodies and the dependent files in a fixed
            ' order. Each step stops on its first nonzero result, leaving the Finally block to
            ' roll back the earlier steps.
            If low_rtn <> 0 Then Exit Try

            '(5)仕入ボディ(FKD32_SIR_BD)削除(DELETE)
            low_rtn = Me.Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If low_rtn <> 0 Then Exit Try

            '(6)回収現金管理（相殺分）ファイル(FKD23_HTU_NYUUKA)削除(DELETE)
            low_rtn = Me.Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If low_rtn <> 0 Then Exit Try

            '(7)仕入集計仕入(FKR21_SIRSHA)削除(DELETE)
            low_rtn = Me.Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(8)仕入集計支払(FKR22_SIHA)削除(DELETE)
            low_rtn = Me.Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(9)仕入集計仕入前(FKR24_SIRSHAMAE)削除(DELETE)
            low_rtn = Me.Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(10)倉庫品ファイル(FKR31_SOUKO_HIN)削除(DELETE)
            low_rtn = Me.Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(11)ロット番号ファイル(FKR33_LOT)削除(DELETE)
            low_rtn = Me.Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(12)仕入消込ファイル(FKD36_SIR_KESI)削除(DELETE)
            low_rtn = Me.Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If low_rtn <> 0 Then Exit Try

            '(13)回収予定ファイル(FKR23_KESAI_YOTEI)削除(DELETE)
            low_rtn = Me.Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            ' Commit is reached only after all steps return 0. Clearing TransStart here keeps the
            ' Finally block from rolling back a committed transaction.
            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                TransStart = False
            End If

            ' When PI_CanCommit is False, 0 only means the changes were issued on the caller's
            ' transaction; nothing is committed here.
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method itself, so the message carries the
            ' exception text plus this class and method name. rtn stays -255.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs on every exit path: after an Exit Try, an exception or a normal finish.
            ' Rollback happens only if this method opened the transaction and did not commit it.
            If PI_CanCommit = True Then
                If TransStart = True Then
                    Call m_Com01.RollBack()
                    TransStart = False
                End If
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 伝票削除（支払時一括消費税１件）
    ''' </summary>
    ''' <param name="PI_HdStruct">I: [削除対象仕入伝票の]データNo</param>
    ''' <param name="PI_MntYmd">I: </param>
    ''' <param name="PI_CanCommit">I: この関数内でコミットおよびロールバックを行うか否か</param>
    ''' <param name="PO_ErrMsg">O: エラーメッセージ</param>
    ''' <param name="PI_NeedSirskLock">I: 仕入先マスタ排他の必要性(必要：True、不要：False)</param>
    ''' <returns>0:成功, Else:失敗</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, PI_MntYmd As String,
                                              PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                              Optional PI_NeedSirskLock As Boolean = True) As Integer

        ' Same return convention as DeleteOneDenpyo: -255 by default, -100/-150 from the locks, 0
        ' on success.
        Dim rtn As Integer = -255
        Dim low_rtn As Integer

        Dim TransStart As Boolean = False

        Try
            'ByRef 引数[PO_ErrMsg]初期化
            PO_ErrMsg = ""

            '事前チェック
            If PI_HdStruct.DEN_NO <> 999999999 Then
                ' The mirror of the guard in DeleteOneDenpyo: only the slip with DEN_NO 999999999
                ' may be deleted here, and any other slip returns -255 before a transaction is
                ' opened.
                PO_ErrMsg = "通常伝票の削除処理をこの関数で行うことはできません。" & vbCrLf _
                          & "DeleteOneDenpyo関数の方を利用してください。" & vbCrLf _
                          & "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" _
                          & "PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf _
                          & vbCrLf & "<CLS_D31_Sir.DeleteOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            ' There is no order-data step in this method, so the transaction begins right after
            ' the guard.
            If PI_CanCommit = True Then
                'ここからトランザクション開始
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransStart = True
            End If

            ' Callers that already hold the supplier master lock can pass False to skip it; when
            ' it runs, -150/-100 are returned unchanged.
            If PI_NeedSirskLock = True Then
                low_rtn = Me.Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                If low_rtn <> 0 Then
                    'エラー内容に応じた処理
                    If low_rtn = -150 OrElse low_rtn = -100 Then
                        rtn = low_rtn
                    End If
                    Exit Try
                End If
            End If

            ' The purchase header lock always runs, checked against CNTER.
            low_rtn = Me.Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If low_rtn <> 0 Then
                'エラー内容に応じた処理
                If low_rtn = -150 OrElse low_rtn = -100 Then
                    rtn = low_rtn
                End If
                Exit Try
            End If

            ' History copies are taken before the deletes for the same reason as in
            ' DeleteOneDenpyo: they read rows that the next steps remove.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '(1)仕入ヘッダ(FKD31_SIR_HD)削除時のバックアップ
                low_rtn = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If low_rtn <> 0 Then Exit Try

                '(2)仕入ボディ(FKD32_SIR_BD)削除時のバックアップ
                low_rtn = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If low_rtn <> 0 Then Exit Try
            End If

            '(3)仕入ヘッダ(FKD31_SIR_HD)削除(DELETE)
            low_rtn = Me.Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' This method deletes fewer files than DeleteOneDenpyo. There is no step for
            ' FKD23_HTU_NYUUKA, FKR31_SOUKO_HIN or FKR33_LOT.
            If low_rtn <> 0 Then Exit Try

            '(4)仕入ボディ(FKD32_SIR_BD)削除(DELETE)
            low_rtn = Me.Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If low_rtn <> 0 Then Exit Try

            '(5)仕入集計仕入(FKR21_SIRSHA)削除(DELETE)
            low_rtn = Me.Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' The three aggregate deletes here pass True where DeleteOneDenpyo passes False, so
            ' Delete_R21_SIRSHA, Delete_R22_SIHA and Delete_R24_SIRSHAMAE run with a different
            ' option for this slip type.
            If low_rtn <> 0 Then Exit Try

            '(6)仕入集計支払(FKR22_SIHA)削除(DELETE)
            low_rtn = Me.Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(7)仕入集計仕入前(FKR24_SIRSHAMAE)削除(DELETE)
            low_rtn = Me.Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            '(8)仕入消込ファイル(FKD36_SIR_KESI)削除(DELETE)
            low_rtn = Me.Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If low_rtn <> 0 Then Exit Try

            '(9)回収予定ファイル(FKR23_KESAI_YOTEI)削除(DELETE)
            low_rtn = Me.Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If low_rtn <> 0 Then Exit Try

            ' Commit and clear TransStart so the Finally block does not roll back.
            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                TransStart = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Rolls back only a transaction this method opened and left uncommitted.
            If PI_CanCommit = True Then
                If TransStart = True Then
                    Call m_Com01.RollBack()
                    TransStart = False
                End If
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 伝票データに対して、排他要否リストを作成する（仕入データ側で参照）
    ''' </summary>
    ''' <param name="PI_DenpyoSyori">I: 伝票処理区分</param>
    ''' <param name="PI_HdStruct">I: ヘッダデータ</param>
    ''' <param name="PO_HtuUpdList">O: 排他ロック対象とする発注ヘッダの仮更新リスト</param>
    ''' <param name="PO_ErrMsg">O: エラーの場合、エラーメッセージ</param>
    ''' <returns>0:Success else:Error</returns>
    ''' <remarks></remarks>
    Private Function MakeHtuUpdList(ByVal PI_DenpyoSyori As enmKouSiji, _
                                    ByRef PI_HdStruct As gtypSirHd, _
                                    ByRef PO_HtuUpdList As List(Of typHtuUpd), _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 on structural inconsistency or exception, -100 when two rows referencing
        ' the same order header carry different counters, and 0 otherwise.
        Dim rtn As Integer = -255

        ' One working record is reused for every entry added to the list, and Initialize is called
        ' before each use to reset it.
        Dim tmpHtuUpdRec As New typHtuUpd

        Try
            'ByRef 引数[PO_ErrMsg]初期化
            PO_ErrMsg = ""

            ' The output list is cleared first, so the result reflects only this slip.
            PO_HtuUpdList.Clear()
            ' The header-level order link is valid only when HDATA_NO and HTU_NO are both set. Its
            ' counter is registered first, so every body row that points at the same order header
            ' must match CNTER_Htu.
            If PI_HdStruct.HDATA_NO <> 0 And Trim(PI_HdStruct.HTU_NO) <> "" Then
                tmpHtuUpdRec.Initialize()
                tmpHtuUpdRec.HDATA_NO = PI_HdStruct.HDATA_NO
                tmpHtuUpdRec.CNTER = PI_HdStruct.CNTER_Htu
                PO_HtuUpdList.Add(tmpHtuUpdRec)
            Else
                ' Both empty means the slip has no header-level order link and is allowed. One set
                ' without the other is an inconsistency and returns -255.
                If Not (PI_HdStruct.HDATA_NO = 0 And Trim(PI_HdStruct.HTU_NO) = "") Then
                    PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf _
                              & "（PI_HdStruct.HDATA_NO = " & PI_HdStruct.HDATA_NO & "、" _
                              & "PI_HdStruct.HTU_NO = '" & PI_HdStruct.HTU_NO & "'）" & vbCrLf _
                              & vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                    Exit Try
                End If
            End If

            Dim ins_flag As Boolean
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ins_flag = False
                '処理対象のボディであるか否か
                Select Case PI_DenpyoSyori
                    ' Add mode looks only at rows marked Add. Upd mode looks at Upd, Add and Del
                    ' rows, so rows with any other instruction are skipped. Any other mode, such
                    ' as the Del used by DeleteOneDenpyo, takes every row.
                    Case enmKouSiji.Add
                        If PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Add Then
                            ins_flag = True
                        End If
                    Case enmKouSiji.Upd
                        Select Case PI_HdStruct.Bd(ii).KousinSiji
                            Case enmKouSiji.Upd, enmKouSiji.Add, enmKouSiji.Del
                                ins_flag = True
                        End Select
                    Case Else
                        ins_flag = True
                End Select

                If ins_flag Then
                    ' All three order keys set means the row is linked to an order detail. All
                    ' three empty means no link. Any mix fails with -255.
                    If PI_HdStruct.Bd(ii).HDATA_NO <> 0 And Trim(PI_HdStruct.Bd(ii).HTU_NO) <> "" And PI_HdStruct.Bd(ii).HMEI_SEQ <> 0 Then
                        '発注データの存在確認
                        Dim n As Integer = -1
                        Dim m As Integer = -1
                        ' Linear search for an existing entry with the same order header. n stays
                        ' -1 if this is the first row for that header.
                        For i As Integer = 0 To PO_HtuUpdList.Count - 1
                            If PO_HtuUpdList(i).HDATA_NO = PI_HdStruct.Bd(ii).HDATA_NO Then
                                n = i
                                Exit For
                            End If
                        Next i

                        ' The first row seen for a header creates its entry with that row's
                        ' CNTER_Htu.
                        If n = -1 Then
                            tmpHtuUpdRec.Initialize()
                            tmpHtuUpdRec.HDATA_NO = PI_HdStruct.Bd(ii).HDATA_NO
                            tmpHtuUpdRec.CNTER = PI_HdStruct.Bd(ii).CNTER_Htu
                            PO_HtuUpdList.Add(tmpHtuUpdRec)
                            n = PO_HtuUpdList.Count - 1
                        Else
                            ' Example: header 500 was registered with counter 3. A later row for
                            ' 500 carrying counter 4 returns -100, because the rows were read at
                            ' different versions of that order.
                            If PO_HtuUpdList(n).CNTER <> PI_HdStruct.Bd(ii).CNTER_Htu Then
                                rtn = -100
                                PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" _
                                          & vbCrLf & "(発注データヘッダ　データNo[" & PI_HdStruct.Bd(ii).HDATA_NO & "])"
                                Exit Try
                            End If
                        End If

                        '発注データ明細の存在確認
                        For i As Integer = 0 To PO_HtuUpdList(n).HMEI_SEQ.Count - 1
                            If PO_HtuUpdList(n).HMEI_SEQ(i) = PI_HdStruct.Bd(ii).HMEI_SEQ Then
                                m = i
                                Exit For
                            End If
                        Next i

                        ' A new sequence is appended to the header's entry. Example: rows 500/1
                        ' and 500/2 give one entry for 500 with sequences [1, 2].
                        If m = -1 Then
                            PO_HtuUpdList(n).HMEI_SEQ.Add(PI_HdStruct.Bd(ii).HMEI_SEQ)
                            m = PO_HtuUpdList(n).HMEI_SEQ.Count - 1
                        Else
                            '同じ発注データ明細を指定するデータが複数ある場合は、NGとする。(更新指示がSkipでないものと仮定)
                            PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" _
                                      & vbCrLf & "更新指示がSkipでない行で同一の発注明細SEQを設定している行が複数あります。" _
                                      & vbCrLf & "（HDATA_NO = " & PI_HdStruct.Bd(ii).HDATA_NO & "、" _
                                      & vbCrLf & "  HMEI_SEQ = " & PI_HdStruct.Bd(ii).HMEI_SEQ & "）" & vbCrLf _
                                      & vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                            ' A second row naming the same header and sequence is treated as an
                            ' inconsistency. It returns -255, not -100.
                            Exit Try
                        End If
                    ElseIf PI_HdStruct.Bd(ii).HDATA_NO = 0 And Trim(PI_HdStruct.Bd(ii).HTU_NO) = "" And PI_HdStruct.Bd(ii).HMEI_SEQ = 0 Then
                        '何もしない。
                    Else
                        ' Reached when the three order keys are partly filled. The message names
                        ' the row index and all three values.
                        PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" _
                                  & vbCrLf & "（PI_HdStruct.Bd(" & ii & ").HDATA_NO = " & PI_HdStruct.Bd(ii).HDATA_NO & "、" _
                                  & vbCrLf & "  PI_HdStruct.Bd(" & ii & ").HTU_NO = '" & PI_HdStruct.Bd(ii).HTU_NO & "、" _
                                  & vbCrLf & "  PI_HdStruct.Bd(" & ii & ").HMEI_SEQ = " & PI_HdStruct.Bd(ii).HMEI_SEQ & "）" & vbCrLf _
                                  & vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                        Exit Try
                    End If
                Else
                    'スキップ条件
                End If
            Next

            ' 0 is reached only after every qualifying row is grouped without conflict.
            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 回収予定データ作成　仕入集計データ取得後、画面上で作成している回収予定データをDBへ登録するメソッド
    ''' </summary>
    ''' <param name="PI_KaisyaCd">I: 会社コード</param>
    ''' <param name="PI_SihskCd">I: 支払先コード</param>
    ''' <param name="PI_SimeYmd">I: 支払締日(99月末）</param>
    ''' <param name="PI_SirKin">I: 仕入金額</param>
    ''' <param name="PI_UtiKaikKin">I: 内、回収対象金額</param>
    ''' <param name="PI_UtiMihaKin">I: 内、未払清算額</param>
    ''' <param name="PI_KaisyuMstRec">I: 得意先マスタレコード（項目：分割方法フラグ、基準金額、回収率、回収種別フラグ１、回収種別フラグ２、回収月１,２、回収日１,２）</param>
    ''' <param name="PI_MntYmd">I: 処理日(8ヶタ又は６ヶタ又は９９ヶタ)</param>
    ''' <param name="PI_CanCommit">I: この関数内でコミットおよびロールバックを行うか否か</param>
    ''' <param name="PO_ErrMsg">O: エラーの場合、エラーメッセージ</param>
    ''' <param name="PI_DataNo">I: データNo(省略可。省略した場合には全伝票")</param>
    ''' <returns>0:Success else:Error</returns>
    ''' <remarks></remarks>
    Public Function InsertKesaiYoteiDataToDB(PI_KaisyaCd As String,
                                             PI_SihskCd As String,
                                             PI_SimeYmd As String,
                                             PI_SirKin As Decimal,
                                             PI_UtiKaikKin As Decimal,
                                             PI_UtiMihaKin As Decimal,
                                             PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu,
                                             PI_MntYmd As String,
                                             PI_CanCommit As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional PI_DataNo As Integer = 0) As Integer

        ' -255 until the delete and every insert succeed.
        Dim rtn As Integer = -255
        Dim low_rtn As Integer

        ' Holds up to two schedule records: an optional split-off part using the type-2 settings,
        ' and a remainder using the type-1 settings.
        Dim KesaiYoteiList As New List(Of typKaisyuYotei)
        Dim tmpKesaiYoteiRec As New typKaisyuYotei
        ' Running balances. Each split-off part is subtracted, so the remainder record carries the
        ' exact leftover and the records add back to the inputs.
        Dim Sir_RestKin As Decimal, Uti_KaikKin As Decimal, Uti_MihaKin As Decimal
        Dim TransStart As Boolean = False

        Try
            'ByRef 引数[PO_ErrMsg]初期化
            PO_ErrMsg = ""

            ' Every record is built before the transaction begins, so a date-calculation failure
            ' exits without touching the database.
            KesaiYoteiList.Clear()
            ' A zero purchase amount builds no records. The existing schedule rows are still
            ' deleted below and none are inserted, so the schedule is cleared.
            If PI_SirKin <> 0 Then
                '(仮の値を設定）
                Sir_RestKin = PI_SirKin
                Uti_KaikKin = PI_UtiKaikKin
                Uti_MihaKin = PI_UtiMihaKin

                '消込予定処理用データ作成処理
                tmpKesaiYoteiRec.Initialize()
                tmpKesaiYoteiRec.KAISYA_CD = PI_KaisyaCd
                tmpKesaiYoteiRec.SIHSK_CD = PI_SihskCd
                tmpKesaiYoteiRec.DATA_NO = PI_DataNo
                ' The closing date is normalised with Com06_DDto99 before storage; the same
                ' conversion is applied to each computed collection date.
                tmpKesaiYoteiRec.SIME_YMD = Com06_DDto99(PI_SimeYmd)

                ' Values of HAIBUN_HOU_FL other than Over and Ritu build no split-off part, so the
                ' whole amount becomes a single type-1 record.
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                    Case genmHaibunHouFl.Over '金額超
                        ' Only the amount above KIJUN_KIN is split off. If PI_SirKin does not
                        ' exceed it, nothing is split and the whole amount falls to the remainder
                        ' record.
                        If PI_SirKin > PI_KaisyuMstRec.KIJUN_KIN Then
                            tmpKesaiYoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2 '回収種別フラグ２
                            tmpKesaiYoteiRec.KAISYU_KIN = PI_SirKin - PI_KaisyuMstRec.KIJUN_KIN '回収金額
                            ' The inner amounts are split in proportion to the part's share.
                            ' Example: PI_SirKin 150000, KIJUN_KIN 100000 gives a part of 50000;
                            ' PI_UtiKaikKin 90000 gives 90000*50000/150000 = 30000, rounded to
                            ' whole units.
                            tmpKesaiYoteiRec.UTI_KAIK_KIN = Com07_RoundDecimal(PI_UtiKaikKin * tmpKesaiYoteiRec.KAISYU_KIN / PI_SirKin, 0, Com07_RoundKbn.UpDown, False) '内、回収対象金額'Pt 20210128
                            tmpKesaiYoteiRec.UTI_MIHA_KIN = Com07_RoundDecimal(PI_UtiMihaKin * tmpKesaiYoteiRec.KAISYU_KIN / PI_SirKin, 0, Com07_RoundKbn.UpDown, False)      '内、未払清算額

                            '回収予定(回収日付)算出
                            low_rtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, tmpKesaiYoteiRec.KAISYU_YMD)
                            ' The type-2 month offset and day turn the closing date into this
                            ' part's collection date. A failure returns -255 with the inputs in
                            ' the message.
                            If low_rtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" _
                                          & vbCrLf & "(支払先コード[" & PI_SihskCd _
                                          & "]　支払締日[" & PI_SimeYmd _
                                          & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 _
                                          & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 _
                                          & "])"
                                Exit Try
                            Else
                                tmpKesaiYoteiRec.KAISYU_YMD = Com06_DDto99(tmpKesaiYoteiRec.KAISYU_YMD)
                                '消込予定データ作成済のため加算
                                KesaiYoteiList.Add(tmpKesaiYoteiRec)
                                ' The remainder record is left with 100000 and 60000 in the
                                ' example above.
                                Sir_RestKin = Sir_RestKin - tmpKesaiYoteiRec.KAISYU_KIN '仕入金額
                                Uti_KaikKin = Uti_KaikKin - tmpKesaiYoteiRec.UTI_KAIK_KIN '内、回収対象仕入金額
                                Uti_MihaKin = Uti_MihaKin - tmpKesaiYoteiRec.UTI_MIHA_KIN '内、未払清算額
                            End If
                        End If

                    Case genmHaibunHouFl.Ritu '率分割
                        ' A rate of zero or less builds no split-off part, so the full amount goes
                        ' to the remainder record.
                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                            tmpKesaiYoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2 '回収種別フラグ２
                            ' HAIBUN_RITU is a percentage. Example: PI_SirKin 100000 at 30 gives a
                            ' part of 30000, rounded to whole units; the inner amounts then split
                            ' 30000/100000 of their totals.
                            tmpKesaiYoteiRec.KAISYU_KIN = Com07_RoundDecimal(PI_SirKin * PI_KaisyuMstRec.HAIBUN_RITU / 100, 0, Com07_RoundKbn.UpDown, False) '回収金額
                            tmpKesaiYoteiRec.UTI_KAIK_KIN = Com07_RoundDecimal(PI_UtiKaikKin * tmpKesaiYoteiRec.KAISYU_KIN / PI_SirKin, 0, Com07_RoundKbn.UpDown, False) '内、回収対象仕入金額
                            tmpKesaiYoteiRec.UTI_MIHA_KIN = Com07_RoundDecimal(PI_UtiMihaKin * tmpKesaiYoteiRec.KAISYU_KIN / PI_SirKin, 0, Com07_RoundKbn.UpDown, False) '内、未払清算額

                            '回収予定(回収日付)算出
                            low_rtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, tmpKesaiYoteiRec.KAISYU_YMD)
                            If low_rtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" _
                                          & vbCrLf & "(支払先コード[" & PI_SihskCd _
                                          & "]　支払締日[" & PI_SimeYmd _
                                          & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 _
                                          & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 _
                                          & "])"
                                Exit Try
                            Else
                                tmpKesaiYoteiRec.KAISYU_YMD = Com06_DDto99(tmpKesaiYoteiRec.KAISYU_YMD)
                                '消込予定データ作成済のため加算
                                KesaiYoteiList.Add(tmpKesaiYoteiRec)
                                Sir_RestKin = Sir_RestKin - tmpKesaiYoteiRec.KAISYU_KIN '仕入残金額
                                Uti_KaikKin = Uti_KaikKin - tmpKesaiYoteiRec.UTI_KAIK_KIN '内、回収対象仕入金額
                                Uti_MihaKin = Uti_MihaKin - tmpKesaiYoteiRec.UTI_MIHA_KIN '内、未払清算額
                            End If
                        End If
                End Select

                ' With the Ritu method at 100, the remainder is 0 and only the type-2 record is
                ' stored. Otherwise the leftover amounts go into a type-1 record.
                If Sir_RestKin <> 0 Then  '金額超及び率分割の残金額が０でないとき
                    ' The working record is reused, so the company, supplier, data number and
                    ' closing date set earlier carry over. Only the type, amounts and date are
                    ' overwritten.
                    tmpKesaiYoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1 '回収種別フラグ１
                    tmpKesaiYoteiRec.KAISYU_KIN = Sir_RestKin '回収金額
                    tmpKesaiYoteiRec.UTI_KAIK_KIN = Uti_KaikKin '内、回収対象仕入金額
                    tmpKesaiYoteiRec.UTI_MIHA_KIN = Uti_MihaKin '内、未払清算額

                    '回収予定(回収日付)算出
                    low_rtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, tmpKesaiYoteiRec.KAISYU_YMD)

                    If low_rtn <> 0 Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" _
                                  & vbCrLf & "(支払先コード[" & PI_SihskCd _
                                  & "]　支払締日[" & PI_SimeYmd _
                                  & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 _
                                  & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 _
                                  & "])"
                        Exit Try
                    Else
                        tmpKesaiYoteiRec.KAISYU_YMD = Com06_DDto99(tmpKesaiYoteiRec.KAISYU_YMD)
                        '消込予定データ作成済のため加算
                        KesaiYoteiList.Add(tmpKesaiYoteiRec)
                    End If

                End If
            End If

            ' The transaction covers only the delete-then-insert pair, so a failed insert rolls
            ' back the delete when this method owns the transaction.
            If PI_CanCommit = True Then
                'ここからトランザクション開始
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TransStart = True
            End If

            '■回収予定ファイル削除(DELETE)
            If PI_DataNo = 0 Then   '支払先単位
                ' With PI_DataNo 0, every schedule row for the supplier and closing date is
                ' replaced. Otherwise only the rows for that slip are replaced.
                low_rtn = Me.Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_SihskCd, PI_SimeYmd, PO_ErrMsg)
            Else    'データNo単位
                low_rtn = Me.Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If
            If low_rtn <> 0 Then Exit Try

            '■回収予定ファイルへの追加(INSERT)
            If PI_SirKin <> 0 Then
                ' Inserts each prepared record with PI_MntYmd. The first failure exits, and the
                ' rollback undoes both the inserts so far and the delete.
                For ii As Integer = 0 To KesaiYoteiList.Count - 1
                    low_rtn = Me.Insert_R23_KESAI_YOTEI(KesaiYoteiList(ii), PI_MntYmd, PO_ErrMsg)
                    If low_rtn <> 0 Then Exit Try
                Next
            End If

            ' Commit and clear TransStart, so the Finally block leaves the committed work alone.
            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                TransStart = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If TransStart = True Then
                    Call m_Com01.RollBack()
                    TransStart = False
                End If
            End If
        End Try

        Return rtn
    End Function

End Class
