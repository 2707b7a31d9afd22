' Deletes a sales slip together with its dependent records, and rebuilds the collection schedule
' rows for an amount. DeleteOneDenpyo handles ordinary slips: MakeJyuUpdList gathers the order
' headers the slip refers to, and the method then works through those headers, the customer record
' and the sales header. It then writes optional history, resets order-line shipping flags and
' deletes rows across many tables. DeleteOneDenpyo_IkkatuZei runs a shorter sequence that accepts
' only slips whose DEN_NO is 999999999. The public methods share one shape: return 0 on success or
' -255 by default, put text in PO_ErrMsg, and open, commit or roll back the m_Com01 transaction
' only when PI_CanCommit is True.
Imports System.Data.SqlClient
Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' Deletes one ordinary sales slip described by PI_HdStruct. Order headers are handled first,
    ''' then the customer record, then the sales header, then history, then the order lines, then
    ''' the deletions, and last the follow-up updates. The first failing step ends the run through
    ''' ExitRtn, so later steps never run. -100 and -150 from the lock calls are passed back as they
    ''' are. Every other failure returns -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypUriHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) _
                            As Integer

        ' Stays -255 unless a -100 or -150 is passed through or every step succeeds, so any early
        ' GoTo without an explicit assignment reports -255.
        Dim RtnCode As Integer = -255
        Dim Ret As Integer

        ' True only between a successful BeginTrans made here and the Commit, which tells Finally
        ' whether this call has its own transaction to roll back.
        Dim IsTrans As Boolean = False
        Dim JyuUpdList As New List(Of typJyuUpd)
        ' Holds "JDATA_NO,JMEI_SEQ" strings without duplicates, built in the header loop and
        ' consumed after the deletions by Update_D07_JYU_BD_SYUKKA_FL.
        Dim JyuMeiKeyList As New List(Of String)
        Try
            JyuMeiKeyList.Clear()
            PO_ErrMsg = ""

            ' The message sends the caller to DeleteOneDenpyo_IkkatuZei, which accepts only this
            ' DEN_NO, so the two delete methods never handle the same slip.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "請求時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbNewLine & _
                            "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & vbNewLine & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine & _
                            vbNewLine & "<CLS_D11_Uri.DeleteOneDenpyo関数>"
                GoTo ExitRtn
            End If

            ' In Del mode MakeJyuUpdList treats every body row as a target, so the list holds each
            ' distinct order header named by the slip header or any linked body row. A -100 is
            ' kept as the return code; any other failure leaves -255.
            Ret = MakeJyuUpdList(enmKouSiji.Del, PI_HdStruct, JyuUpdList, PO_ErrMsg)
            If Ret <> 0 Then
                If Ret = -100 Then
                    RtnCode = -100
                End If
                GoTo ExitRtn
            End If

            ' The transaction starts only after the list is built, so a validation failure above
            ' exits without any database work or transaction.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo ExitRtn
                End If
                IsTrans = True
            End If

            For idx As Integer = 0 To JyuUpdList.Count - 1
                With JyuUpdList(idx)
                    ' Each header is handled with the CNTER value captured from the slip, so a
                    ' header changed since the slip was read can be reported through the return
                    ' code.
                    Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg, .CNTER)
                End With

                ' Keys pair every listed header with every body row's JMEI_SEQ. With headers 10
                ' and 20 and rows with JMEI_SEQ 1 and 2, the keys are "10,1", "10,2", "20,1" and
                ' "20,2". Rows with JMEI_SEQ 0 also add a key. IndexOf keeps repeats out.
                For bdIdx As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    Dim Key As String = JyuUpdList(idx).JDATA_NO & "," & PI_HdStruct.Bd(bdIdx).JMEI_SEQ
                    If JyuMeiKeyList.IndexOf(Key) = -1 Then
                        JyuMeiKeyList.Add(Key)
                    End If
                Next

                ' -150 runs neither the update nor an exit, so the loop goes on to the next
                ' header, and the keys for this header are already collected. -100 is returned as
                ' is. 0 runs Update_D06_JYU_HD. Any other value exits with -255.
                Select Case Ret
                    Case -150

                    Case -100
                        RtnCode = Ret
                        GoTo ExitRtn
                    Case 0
                        With JyuUpdList(idx)
                            Ret = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg)
                        End With
                        If Ret <> 0 Then
                            GoTo ExitRtn
                        End If
                    Case Else
                        GoTo ExitRtn
                End Select
            Next

            ' Only -100 and -150 reach the caller unchanged. Any other non-zero value exits with
            ' the default -255.
            Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            If Ret = -100 Or Ret = -150 Then
                RtnCode = Ret
                GoTo ExitRtn
            ElseIf Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' Same return handling as the customer step, using the slip header's own CNTER.
            Ret = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If Ret = -100 Or Ret = -150 Then
                RtnCode = Ret
                GoTo ExitRtn
            ElseIf Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' When FK01 turns history on, header and body history rows are written for this
            ' DATA_NO before Delete_D11_URI_HD and Delete_D12_URI_BD run with the same keys.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                Ret = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
                Ret = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
            End If

            ' The flag for each linked line comes only from SyukkaCnt_Other, SyukkaSur_Other and
            ' JyuSur. For example, with JyuSur 10 and SyukkaCnt_Other 1, a SyukkaSur_Other of 4
            ' gives Itibu and 10 or more gives All. A SyukkaCnt_Other of 0 gives Mi whatever the
            ' quantity. Rows with JMEI_SEQ 0 or below are skipped.
            If PI_AutoUpdate_JyuSyukkaFl = True Then
                For bdIdx As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    If PI_HdStruct.Bd(bdIdx).JMEI_SEQ > 0 Then
                        Dim SyukkaFl As FKDef.genmSyukkaFl
                        With PI_HdStruct.Bd(bdIdx)
                            If .SyukkaCnt_Other > 0 Then
                                If .SyukkaSur_Other >= .JyuSur Then
                                    SyukkaFl = FKDef.genmSyukkaFl.All
                                Else
                                    SyukkaFl = FKDef.genmSyukkaFl.Itibu
                                End If
                            Else
                                SyukkaFl = FKDef.genmSyukkaFl.Mi
                            End If
                        End With
                        With PI_HdStruct.Bd(bdIdx)
                            Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, SyukkaFl, PI_MntYmd, PO_ErrMsg)
                        End With
                        If Ret <> 0 Then
                            GoTo ExitRtn
                        End If
                    End If
                Next
            End If

            ' Runs for the slip's SIME_YMD before any row is deleted, and unlike the other calls
            ' it takes no company code.
            Ret = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' From here on each delete is keyed by KAISYA_CD and DATA_NO. If one fails after
            ' others have succeeded, the partial deletions are undone only by the Finally rollback
            ' when this call owns the transaction. Otherwise the caller must roll back.
            Ret = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' The D12, D08 and D16 deletes all receive -1 as their last argument, and the same
            ' value is used for D12 and D16 in DeleteOneDenpyo_IkkatuZei.
            Ret = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' The R11, R12 and R14 deletes get False here, while DeleteOneDenpyo_IkkatuZei passes
            ' True to the same three calls.
            Ret = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' Runs after the deletions, over the full key list built in the header loop, including
            ' keys for headers that returned -150.
            Ret = Update_D07_JYU_BD_SYUKKA_FL(JyuMeiKeyList, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' Runs only when the slip header itself names an order. Order headers reached only
            ' through body rows are not passed here.
            If PI_HdStruct.JDATA_NO <> 0 Then
                Ret = Update_D07_JYU_BD_FooterNebiki(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
            End If

            ' Clearing IsTrans after Commit stops the Finally block from rolling back work that is
            ' already committed.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsTrans = False
            End If

            '成功終了設定
            RtnCode = 0

            ' Leaving the Try block with GoTo still runs Finally before control reaches ExitRtn.
            GoTo ExitRtn

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text, the declaring
            ' type and the method name. RtnCode stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            'エラーログ書込み、メッセージ設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

            GoTo ExitRtn
        Finally
            ' When PI_CanCommit is False, nothing is rolled back here even on failure, and the
            ' caller's transaction is left as it is.
            If PI_CanCommit = True Then
                '本関数内で呼び出し側から受け取ったトランザクションをコミットしていない場合、本関数内でロールバック
                If IsTrans = True Then
                    m_Com01.RollBack()
                    IsTrans = False
                End If

            End If

        End Try
' The single exit point for both success and every failure path.
ExitRtn:

        Return RtnCode

    End Function

    '2021/09/13 R3消費税法対応改修 add start -------------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, _
                                       ByVal PI_MntYmd As String, _
                                       ByVal PI_CanCommit As Boolean, _
                                       ByRef PO_ErrMsg As String, _
                                       Optional ByVal PI_NeedTokskLock As Boolean = True) _
                               As Integer
    '    戻り値:0=正常、0以外はエラー
    '要　注:当関数内でのデータベース操作がトランザクション内で行われるように構成されている、
    '        または当関数内のデータベース操作をすべてキャンセルする場合は、
    '       本関数の呼び出し側からロールバック制御が必要。
    '    PI_CanCommit:本関数内でトランザクション開始操作を行う場合はTrue、呼び出し側に権限を委ねる場合はFalse。


        Dim RtnCode As Integer = -255
        ' Deletes a slip whose DEN_NO is 999999999. It uses the same transaction, lock-return and
        ' history handling as DeleteOneDenpyo, but it builds no order-header list. It does not
        ' touch order headers or order lines, and it does not call the D08 and R31 deletes or the
        ' closing D07 updates.
        Dim Ret As Integer

        Dim IsTrans As Boolean = False
        Try
            PO_ErrMsg = ""

            ' The reverse of the guard in DeleteOneDenpyo, so each slip is accepted by exactly one
            ' of the two methods.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の削除処理をこの関数で行うことはできません。" & vbNewLine & _
                            "DeleteOneDenpyo関数の方を利用してください。" & vbNewLine & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine & _
                            vbNewLine & "<CLS_D11_Uri.DeleteOneDenpyo_IkkatuZei関数>"
                GoTo ExitRtn
            End If

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo ExitRtn
                End If
                IsTrans = True
            End If

            ' Passing False skips the customer step entirely, so CNTER_Tok is not checked. The
            ' sales header step below always runs.
            If PI_NeedTokskLock = True Then
                Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
                If Ret = -100 Or Ret = -150 Then
                    RtnCode = Ret
                    GoTo ExitRtn
                ElseIf Ret <> 0 Then
                    GoTo ExitRtn
                End If
            End If

            Ret = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If Ret = -100 Or Ret = -150 Then
                RtnCode = Ret
                GoTo ExitRtn
            ElseIf Ret <> 0 Then
                GoTo ExitRtn
            End If

            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                Ret = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
                Ret = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
            End If

            ' As in DeleteOneDenpyo, this runs before the deletions and a failure stops everything
            ' after it.
            Ret = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.TOKSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' True is passed to the R11, R12 and R14 deletes here, where DeleteOneDenpyo passes
            ' False.
            Ret = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            Ret = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' Commit only when this call began the transaction. With PI_CanCommit False, the
            ' caller commits or rolls back all of the work above.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsTrans = False
            End If


            '成功終了設定
            RtnCode = 0

            GoTo ExitRtn

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            'エラーログ書込み、メッセージ設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

            GoTo ExitRtn
        Finally
            If PI_CanCommit = True Then
                '本関数内で呼び出し側から受け取ったトランザクションをコミットしていない場合、本関数内でロールバック
                If IsTrans = True Then
                    m_Com01.RollBack()
                    IsTrans = False
                End If

            End If

        End Try
ExitRtn:

        Return RtnCode

    End Function
    '2021/09/13 R3消費税法対応改修 add end ---------------------------------------------------------------------------------------

    Private Function MakeJyuUpdList(ByVal PI_DenpyoSyori As enmKouSiji, _
                                    ByRef PI_HdStruct As gtypUriHd, _
                                    ByRef PO_JyuUpdList As List(Of typJyuUpd), _
                                    ByRef PO_ErrMsg As String) _
                            As Integer

        ' Fills PO_JyuUpdList with the distinct order headers (JDATA_NO plus the CNTER to check)
        ' that the slip refers to. It also checks that every linked pair of JDATA_NO and JYU_NO is
        ' either fully set or fully empty. It returns 0, -100 when body rows disagree on a
        ' header's CNTER_Jyu, or -255 for an inconsistent structure or an exception.
        Dim RtnCode As Integer = -255
        Dim JyuUpd As typJyuUpd

        Try
            PO_ErrMsg = ""
            ' The list is cleared at entry, so what a caller passes in is discarded.
            PO_JyuUpdList.Clear()

            ' A header with both JDATA_NO and a non-blank JYU_NO contributes the first entry,
            ' using CNTER_Jyu. A header with both empty contributes nothing. Any mix is rejected
            ' below.
            If PI_HdStruct.JDATA_NO <> 0 And Trim(PI_HdStruct.JYU_NO) <> "" Then
                JyuUpd.Initialize()
                JyuUpd.JDATA_NO = PI_HdStruct.JDATA_NO
                JyuUpd.CNTER = PI_HdStruct.CNTER_Jyu
                PO_JyuUpdList.Add(JyuUpd)
            ElseIf Not (PI_HdStruct.JDATA_NO = 0 And Trim(PI_HdStruct.JYU_NO) = "") Then
                PO_ErrMsg = "売上ヘッダ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbNewLine & _
                            vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                GoTo ExitRtn
            End If

            ' Which body rows are checked depends on the mode. Add checks only rows marked Add.
            ' Upd checks rows marked Add, Upd or Del. Any other mode, including Del, checks every
            ' row.
            For bdIdx As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Dim IsTarget As Boolean
                IsTarget = False

                Select Case PI_DenpyoSyori
                    Case enmKouSiji.Add
                        If PI_HdStruct.Bd(bdIdx).KousinSiji = enmKouSiji.Add Then
                            IsTarget = True
                        End If
                    Case enmKouSiji.Upd
                        Select Case PI_HdStruct.Bd(bdIdx).KousinSiji
                            Case enmKouSiji.Add, enmKouSiji.Upd, enmKouSiji.Del
                                IsTarget = True
                        End Select
                    Case Else
                        IsTarget = True
                End Select

                If IsTarget = True Then
                    ' A row with a non-zero JMEI_SEQ must carry both JDATA_NO and a non-blank
                    ' JYU_NO, and otherwise the whole call fails with -255.
                    If PI_HdStruct.Bd(bdIdx).JMEI_SEQ <> 0 Then
                        If PI_HdStruct.Bd(bdIdx).JDATA_NO <> 0 And Trim(PI_HdStruct.Bd(bdIdx).JYU_NO) <> "" Then
                            Dim FoundIdx As Integer = -1
                            ' Linear search by JDATA_NO, so entries stay unique. The first row
                            ' seen for a header, or the slip header itself, fixes its CNTER.
                            For listIdx As Integer = 0 To PO_JyuUpdList.Count - 1
                                If PO_JyuUpdList(listIdx).JDATA_NO = PI_HdStruct.Bd(bdIdx).JDATA_NO Then
                                    FoundIdx = listIdx
                                    Exit For
                                End If
                            Next

                            If FoundIdx = -1 Then
                                JyuUpd.Initialize()
                                JyuUpd.JDATA_NO = PI_HdStruct.Bd(bdIdx).JDATA_NO
                                JyuUpd.CNTER = PI_HdStruct.Bd(bdIdx).CNTER_Jyu
                                PO_JyuUpdList.Add(JyuUpd)
                                FoundIdx = PO_JyuUpdList.Count - 1
                            Else
                                ' For example, if the header gives entry 50 with CNTER 3 and a
                                ' body row names 50 with CNTER_Jyu 4, the call returns -100 and
                                ' reports a concurrent update. If the row also has CNTER 3, it is
                                ' accepted.
                                If PO_JyuUpdList(FoundIdx).CNTER <> PI_HdStruct.Bd(bdIdx).CNTER_Jyu Then
                                    RtnCode = -100
                                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine & _
                                                "(受注データヘッダ　データNo[" & PI_HdStruct.Bd(bdIdx).JDATA_NO & "])"
                                    GoTo ExitRtn
                                End If
                            End If
                        Else
                            PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                        "（PI_HdStruct.Bd(" & bdIdx & ").JDATA_NO = " & PI_HdStruct.Bd(bdIdx).JDATA_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & bdIdx & ").JYU_NO = '" & PI_HdStruct.Bd(bdIdx).JYU_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & bdIdx & ").JMEI_SEQ = " & PI_HdStruct.Bd(bdIdx).JMEI_SEQ & "）" & vbNewLine & _
                                        vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                            GoTo ExitRtn
                        End If
                    Else
                        ' A row without JMEI_SEQ adds no entry, but its JDATA_NO and JYU_NO must
                        ' still be both set or both empty.
                        If Not (PI_HdStruct.Bd(bdIdx).JDATA_NO <> 0 And Trim(PI_HdStruct.Bd(bdIdx).JYU_NO) <> "") AndAlso _
                           Not (PI_HdStruct.Bd(bdIdx).JDATA_NO = 0 And Trim(PI_HdStruct.Bd(bdIdx).JYU_NO) = "") Then
                            PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbNewLine & _
                                        "（PI_HdStruct.Bd(" & bdIdx & ").JDATA_NO = " & PI_HdStruct.Bd(bdIdx).JDATA_NO & "、" & vbNewLine & _
                                        "  PI_HdStruct.Bd(" & bdIdx & ").JYU_NO = '" & PI_HdStruct.Bd(bdIdx).JYU_NO & "、" & vbNewLine & _
                                        vbNewLine & "<CLS_D11_Uri.MakeJyuUpdList関数>"
                            GoTo ExitRtn
                        End If
                    End If
                End If
            Next

            '成功終了設定
            RtnCode = 0

        Catch ex As Exception
            ' This Catch has no GoTo and falls through to ExitRtn. RtnCode is only set to 0 as the
            ' last statement of Try, so it is still -255 here.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            'エラーログ書込み、メッセージ設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        End Try
ExitRtn:

        Return RtnCode

    End Function

    ''' <summary>
    ''' Splits PI_UriKin into one or two collection schedule rows according to the collection master
    ''' record. It computes every amount and date before any database work, then replaces the
    ''' existing rows and inserts the new ones. When PI_DataNo is 0, the old rows are found by
    ''' billing customer and closing date; otherwise they are found by data number.
    ''' </summary>
    Public Function InsertKaisyuYoteiDataToDB(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_SeqskCd As String, _
                                              ByVal PI_SimeYmd As String, _
                                              ByVal PI_UriKin As Decimal, _
                                              ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu, _
                                              ByVal PI_MntYmd As String, _
                                              ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              Optional ByVal PI_DataNo As Integer = 0, _
                                              Optional ByVal PI_SeiqZan As Decimal = 0D) _
                                      As Integer

        Dim RtnCode As Integer = -255
        Dim Ret As Integer
        Dim YoteiList As New List(Of typKaisyuYotei)
        Dim Yotei As typKaisyuYotei
        Dim ZanKin As Decimal

        Dim IsTrans As Boolean = False
        Try
            PO_ErrMsg = ""
            YoteiList.Clear()

            ' ZanKin starts at the full amount, and whatever the optional second row takes is
            ' subtracted, so the last row receives the remainder.
            ZanKin = PI_UriKin

            ' These common fields are set once on Yotei and are not reset, so both rows carry the
            ' same company, customer, data number, closing date and balance. Only type, amount and
            ' date are overwritten per row.
            Yotei.Initialize()
            Yotei.KAISYA_CD = PI_KaisyaCd
            Yotei.SEQSK_CD = PI_SeqskCd
            Yotei.DATA_NO = PI_DataNo
            Yotei.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd)
            Yotei.SEIQ_ZAN = PI_SeiqZan

            ' Only the Over and Ritu modes can add the second row. Any other HAIBUN_HOU_FL value
            ' yields a single row holding the full amount.
            Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                Case FKDef.genmHaibunHouFl.Over
                    If PI_UriKin > PI_KaisyuMstRec.KIJUN_KIN Then
                        Yotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                        ' Over takes only the part above KIJUN_KIN. With PI_UriKin 100000 and
                        ' KIJUN_KIN 60000, this row gets 40000 and the final row gets 60000. When
                        ' PI_UriKin is at or below KIJUN_KIN, no second row is made.
                        Yotei.KAISYU_KIN = PI_UriKin - PI_KaisyuMstRec.KIJUN_KIN
                        Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, Yotei.KAISYU_YMD)
                        If Ret <> 0 Then
                            PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                                        "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                            GoTo ExitRtn
                        End If
                        Yotei.KAISYU_YMD = Com06.Com06_DDto99(Yotei.KAISYU_YMD)
                        YoteiList.Add(Yotei)
                        ZanKin = ZanKin - Yotei.KAISYU_KIN
                    End If
                Case FKDef.genmHaibunHouFl.Ritu
                    If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                        Yotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                        ' Ritu takes a percentage rounded to zero decimals with the UpDown kind.
                        ' With PI_UriKin 10000 and HAIBUN_RITU 30, this row gets 3000 and the
                        ' final row gets 7000. A rate of 0 or below makes no second row.
                        Yotei.KAISYU_KIN = CDec(Com07.COM07_RoundDecimal(PI_UriKin * PI_KaisyuMstRec.HAIBUN_RITU / 100, 0, Com07.Com07_RoundKbn.UpDown, False))
                        Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, Yotei.KAISYU_YMD)
                        If Ret <> 0 Then
                            PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                                        "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                            GoTo ExitRtn
                        End If
                        Yotei.KAISYU_YMD = Com06.Com06_DDto99(Yotei.KAISYU_YMD)
                        YoteiList.Add(Yotei)
                        ZanKin = ZanKin - Yotei.KAISYU_KIN
                    End If
            End Select

            ' The row using the first type, month and day is always appended last. It holds
            ' whatever is left, which can be zero when PI_UriKin is 0.
            Yotei.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
            Yotei.KAISYU_KIN = ZanKin
            Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, Yotei.KAISYU_YMD)
            If Ret <> 0 Then
                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                GoTo ExitRtn
            End If
            Yotei.KAISYU_YMD = Com06.Com06_DDto99(Yotei.KAISYU_YMD)
            YoteiList.Add(Yotei)

            ' The transaction opens only after both rows are computed, so a date calculation
            ' failure returns -255 without touching the database.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo ExitRtn
                End If
                IsTrans = True
            End If

            ' The existing rows are removed first, so the inserts below replace the schedule
            ' rather than add to it.
            If PI_DataNo = 0 Then
                Ret = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_SeqskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                Ret = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If
            If Ret <> 0 Then
                GoTo ExitRtn
            End If

            ' The rows are inserted in list order, with the optional second row before the
            ' remainder row. A failure stops the loop, and rows already inserted are undone only
            ' by the Finally rollback or by the caller.
            For idx As Integer = 0 To YoteiList.Count - 1
                Ret = Insert_R13_KAISYU_YOTEI(YoteiList(idx), PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then
                    GoTo ExitRtn
                End If
            Next

            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsTrans = False
            End If

            '成功終了設定
            RtnCode = 0

            GoTo ExitRtn

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            'エラーログ書込み、メッセージ設定
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

            GoTo ExitRtn
        Finally
            ' Same rule as the delete methods: roll back only a transaction this call began and
            ' did not commit.
            If PI_CanCommit = True Then
                '本関数内で呼び出し側から受け取ったトランザクションをコミットしていない場合、本関数内でロールバック
                If IsTrans = True Then
                    m_Com01.RollBack()
                    IsTrans = False
                End If

            End If

        End Try
ExitRtn:

        Return RtnCode

    End Function

End Class
