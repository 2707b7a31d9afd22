' Updates one existing purchase slip and everything derived from it, inside a transaction that is
' optional. There are two entry points, split by the slip number 999999999: the normal path and
' the pay-time bulk consumption tax path. Each path validates the header structure, locks rows in
' a fixed order, rewrites the header, clears the per-slip work tables, applies the body rows, then
' rebuilds those work tables from what is now stored. Every step returns 0 on success, and any
' other value jumps to Exit_Function, where the Finally block rolls back only a transaction this
' function opened. The result is -100 or -150 when a lock or pre-check code is passed through,
' -255 for any other failure and 0 on success, with the message in PO_ErrMsg.
Imports FKCom.AnserDB
Imports FKCom.Docomo
Imports FKCom.gloAuth
Imports FKCom.MCommon
Imports FKCom.VB6
Imports FKCom.Util
Imports DllMCommon.MM01
Imports DllMCommon.MT01
Imports DllMCommon.FK01
Imports DllMCommon.Ctrl
Imports DllMCommon.MoneyC
Imports DllMCommon.Num
Imports DllMCommon.FKDef
Imports DllMCommon.FiltAllowInput
Imports DllMCommon.LoginInfo
Imports DllMCommon.MENU
Imports DllMCommon.Kameiten
Imports DllMCommon.DateUtil
Imports DllMCommon.SKCProc
Imports DllMCommon.DenpyoUtil
Imports DllMCommon.CCond
Imports DllMCommon.Bunbetu
Imports DllMCommon.Barai
Imports DllMCommon.KeiyakuKingaku
Imports DllMCommon.ChgWareki

Partial Public Class CLS_D31_Sir
#Region "INSERT/UPDATEレコード作成"
    ''' <summary>
    ''' 1伝票分のテーブルを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">ヘッダ構造体</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PI_CanCommit">Commit/RollBackを行う：true、行わない：false</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">発注仕入入荷フラグを自動更新する：true、しない：false</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 成功、
    '''          0以外 = 失敗</returns>
    ''' <remarks>UPDATEのみ</remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypSirHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer
        ' Starts at -255 so every early exit that does not set a specific code reports a generic
        ' failure; only the last step of the Try sets 0.
        Dim RtnCode As Integer = -255
        Dim Ret As Integer
        ' True only while this function owns an open transaction; the Finally block reads it to
        ' decide whether to roll back.
        Dim TransSt As Boolean = False

        Dim wBd As gtypSirBd = Nothing
        ' Filled by MakeHtuUpdList with the order headers this slip touches; each entry carries
        ' the order data number and the counter passed when locking it.
        Dim wHtuUpds As New List(Of typHtuUpd)
        ' Receives the highest existing link number for an order line before a new link row is
        ' added to it.
        Dim wHtuNyuukaNo As Integer

        Try
            PO_ErrMsg = ""

            '引数チェック
            If PI_HdStruct.DEN_NO = 999999999 Then
                '支払時一括消費税用の伝票ならエラー
                PO_ErrMsg = "支払時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                ' Slips numbered 999999999 must go through UpdateOneDenpyo_IkkatuZei, and that
                ' function rejects every other number, so the two paths never handle the same
                ' slip.
                GoTo Exit_Function
            End If

            '更新前チェック
            Ret = MakeHtuUpdList(enmKouSiji.Upd, PI_HdStruct, wHtuUpds, PO_ErrMsg)
            If Ret <> 0 Then
                ' A -100 from the pre-check is passed through to the caller; any other non-zero
                ' result leaves the generic -255.
                If Ret = -100 Then RtnCode = -100

                GoTo Exit_Function
            End If

            ' The header's order-received link must be consistent: JDATA_NO and JYU_NO are either
            ' both set or both empty. For example, JDATA_NO = 12 with a blank JYU_NO falls into
            ' the Else branch and fails before any lock or write.
            If (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") OrElse _
                (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
            Else
                '正常値ではないとき
                PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & _
                            "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                GoTo Exit_Function
            End If
            For intRow As Integer = 0 To PI_HdStruct.Bd.Count - 1
                wBd = PI_HdStruct.Bd(intRow)

                '更新区分別関数実行
                Select Case wBd.KousinSiji
                    Case enmKouSiji.Upd, enmKouSiji.Add
                        ' The same rule applies to each added or updated body row, and an unlinked
                        ' row must also have JMEI_SEQ = 0. Deleted and unchanged rows are not
                        ' checked. All rows are checked before the transaction starts, so a bad
                        ' row costs no database work.
                        If (wBd.JDATA_NO <> 0 And wBd.JYU_NO.Trim <> "") OrElse _
                           ((wBd.JDATA_NO = 0 And wBd.JYU_NO.Trim = "") AndAlso wBd.JMEI_SEQ = 0) Then
                        Else
                            '正常値ではないとき
                            PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                                        "（PI_HdStruct.Bd(" & intRow & ").JDATA_NO = " & wBd.JDATA_NO & _
                                        "、PI_HdStruct.Bd(" & intRow & ").JYU_NO = '" & wBd.JYU_NO & "'" & vbCrLf & _
                                        "　PI_HdStruct.Bd(" & intRow & ").JMEI_SEQ = " & wBd.JMEI_SEQ & "）" & vbCrLf & vbCrLf & _
                                        "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                            GoTo Exit_Function
                        End If
                    Case Else
                End Select
            Next intRow

            'トランザクションの開始
            If PI_CanCommit Then
                ' Runs only when the caller lets this function own the transaction; otherwise the
                ' caller must begin, commit and roll back around this call.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Exit_Function
                End If
                ' Set only after BeginTrans succeeded, so a failed start never triggers a rollback
                ' in Finally.
                TransSt = True
            End If

            For intHtuIdx As Integer = 0 To wHtuUpds.Count - 1

                '発注ヘッダＴＢＬ
                Ret = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, wHtuUpds(intHtuIdx).HDATA_NO, PO_ErrMsg, wHtuUpds(intHtuIdx).CNTER)
                ' A lock result of -150 skips the update of that order header and moves on to the
                ' next one. A -100 is returned to the caller, and any other non-zero result aborts
                ' with the generic code.
                If Ret <> -150 Then
                    If Ret = -100 Then
                        RtnCode = Ret
                        GoTo Exit_Function
                    ElseIf Ret <> 0 Then
                        '致命的エラー以外はロールバック後にエラーReturn
                        GoTo Exit_Function
                    End If

                    ' Runs only after the same order header was locked just above.
                    Ret = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, wHtuUpds(intHtuIdx).HDATA_NO, PO_ErrMsg)
                    If Ret <> 0 Then
                        '致命的エラー以外はロールバック後にエラーReturn
                        GoTo Exit_Function
                    End If
                End If
            Next
            '仕入先マスタ
            Ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier master is locked after the order headers and before the purchase
            ' header; -150 and -100 are handed to the caller unchanged.
            If Ret = -150 OrElse Ret = -100 Then
                '致命的エラー or タイムアウト
                RtnCode = Ret
                GoTo Exit_Function
            ElseIf Ret <> 0 Then
                '致命的エラー以外はロールバック後にエラーReturn
                GoTo Exit_Function
            End If

            '仕入ヘッダＴＢＬ
            Ret = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If Ret = -150 OrElse Ret = -100 Then
                '致命的エラー or タイムアウト
                RtnCode = Ret
                GoTo Exit_Function
            ElseIf Ret <> 0 Then
                '致命的エラー以外はロールバック後にエラーReturn
                GoTo Exit_Function
            End If

            ' The purchase header is rewritten only after both locks above succeeded.
            Ret = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（当月分）ワークTBL削除
            Ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-消費税別ワークTBL削除
            Ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（前月分）ワークTBL削除
            Ret = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '倉庫品別ワークの削除
            Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            'ロットの全削除
            Ret = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            'ロットは削除してから登録
            Ret = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '相殺予定データ削除
            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                ' Planned-offset data for this slip is deleted whenever the mode is not None, but
                ' it is rebuilt later only for ReMake, so any other mode leaves it removed.
                Ret = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            For intRow As Integer = 0 To PI_HdStruct.Bd.Count - 1
                wBd = PI_HdStruct.Bd(intRow)

                '更新区分別関数実行
                Select Case wBd.KousinSiji
                    ' For an added row, a lot number is drawn first if needed, then the body row
                    ' is inserted, then the link to the order line is created.
                    Case enmKouSiji.Add
                        '空のロットでなくて、DBに登録されていないロットの時＝新規のロット
                        If wBd.LOT_NO.Trim <> "" AndAlso wBd.LOT_RENBAN = 0 Then
                            ' A non-blank LOT_NO with LOT_RENBAN still 0 marks a lot not yet
                            ' registered; LOT_RENBAN is handed to the numbering call before the
                            ' row is stored.
                            Ret = FK01_GetSaiban_Oya(True, "B", genmSaibanHou.EikyuRenban, wBd.LOT_RENBAN, PO_ErrMsg, 0, 0)
                            If Ret <> 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                        Ret = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, wBd, PI_MntYmd, PO_ErrMsg)
                        If Ret <> 0 Then GoTo Exit_Function

                        '発注仕入連結データ作成（発注データと連結・明細行追加）
                        If wBd.HMEI_SEQ > 0 Then
                            '該当「発注データ内の、前回の最大仕入行No」の取得
                            Ret = GetNyuukaNoMax(PI_HdStruct.KAISYA_CD, wBd.HDATA_NO, wBd.HMEI_SEQ, wHtuNyuukaNo, 0, PO_ErrMsg)
                            If Ret <> 0 Then GoTo Exit_Function

                            ' When the caller turns automatic update off, the order line's
                            ' received flag is left as it is and only the link row is written.
                            If PI_AutoUpdate_HtuNyuukaFl Then
                                Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, wBd.HDATA_NO, wBd.HMEI_SEQ, wBd.NYUUKA_FL, PI_MntYmd, PO_ErrMsg)
                                If Ret <> 0 Then GoTo Exit_Function
                            End If
                            ' The new link row is numbered one past the current maximum for that
                            ' order line. For example, with links 1 to 3 already stored,
                            ' GetNyuukaNoMax returns 3 and this row gets 4.
                            Ret = Insert_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, wBd.HDATA_NO, wBd.HTU_NO, wBd.HMEI_SEQ, wHtuNyuukaNo + 1, _
                                                        PI_HdStruct.DATA_NO, wBd.MEI_SEQ, wBd.SUR, wBd.JUR, wBd.KIN, PI_MntYmd, PO_ErrMsg)
                            If Ret <> 0 Then GoTo Exit_Function
                        End If
                    Case enmKouSiji.Upd
                        '空のロットでなくて、DBに登録されていないロットの時＝新規のロット
                        If wBd.LOT_NO.Trim <> "" AndAlso wBd.LOT_RENBAN = 0 Then
                            Ret = FK01_GetSaiban_Oya(True, "B", genmSaibanHou.EikyuRenban, wBd.LOT_RENBAN, PO_ErrMsg, 0, 0)
                            If Ret <> 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                        ' Rewrites the existing body row after the same lot check used for added
                        ' rows.
                        Ret = Update_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, wBd, PI_MntYmd, PO_ErrMsg)
                        If Ret <> 0 Then GoTo Exit_Function

                        'データが更新されている時、発注仕入連結データの更新（最終行データのみ）
                        If wBd.HMEI_SEQ > 0 Then
                            If PI_AutoUpdate_HtuNyuukaFl Then
                                Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, wBd.HDATA_NO, wBd.HMEI_SEQ, wBd.NYUUKA_FL, PI_MntYmd, PO_ErrMsg)
                                If Ret <> 0 Then GoTo Exit_Function
                            End If
                            ' Only the existing link row is changed, found by this slip's DATA_NO
                            ' and the row's MEI_SEQ, so no new link number is needed.
                            Ret = Update_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, wBd.MEI_SEQ, wBd.SUR, wBd.JUR, wBd.KIN, PI_MntYmd, PO_ErrMsg)
                            If Ret <> 0 Then GoTo Exit_Function
                        End If
                    ' For a deleted row, the body row goes first, then the order line flag and the
                    ' link row, then the row's entries in D36_SIR_KESI.
                    Case enmKouSiji.Del
                        Ret = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, wBd.MEI_SEQ)
                        If Ret <> 0 Then GoTo Exit_Function

                        '発注仕入連結データの更新（明細行の削除）
                        If wBd.HMEI_SEQ > 0 Then
                            If PI_AutoUpdate_HtuNyuukaFl Then
                                ' The order line's received status is recomputed from the other
                                ' purchases still linked to it. For example, with 10 ordered:
                                ' other links holding 10 give All, other links holding 6 give
                                ' Itibu, and no other links give Mi.
                                Dim wNyuukaFl As genmNyuukaFl
                                '【発注ヘッダ】を修正
                                If wBd.NyuukaCnt_Other > 0 Then
                                    '他に連結している仕入があり、かつ（他の仕入数量＋今回の数量）≧発注数量の時、発注の入荷ステータスを「全て」とする
                                    If wBd.NyuukaSur_Other >= wBd.HtuSur Then
                                        wNyuukaFl = genmNyuukaFl.All
                                    Else
                                        wNyuukaFl = genmNyuukaFl.Itibu
                                    End If
                                Else
                                    '他に連結している仕入が無い時、発注の入荷ステータスを「未」とする
                                    wNyuukaFl = genmNyuukaFl.Mi
                                End If
                                Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, wBd.HDATA_NO, wBd.HMEI_SEQ, wNyuukaFl, PI_MntYmd, PO_ErrMsg)
                                If Ret <> 0 Then GoTo Exit_Function
                            End If

                            ' Removes only this row's link, keyed by this slip and the row's
                            ' MEI_SEQ.
                            Ret = Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, wBd.MEI_SEQ)
                            If Ret <> 0 Then GoTo Exit_Function
                        End If
                        'D36_SIR_KESI_TBL

                        Ret = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, wBd.MEI_SEQ)
                        If Ret <> 0 Then GoTo Exit_Function

                    Case Else
                        '処理なし
                End Select

                ' Writes the row back into the caller's list, so values set on wBd during this
                ' pass stay in the structure passed ByRef.
                PI_HdStruct.Bd(intRow) = wBd
            Next intRow

            '仕入-仕入先別（当月分）ワークTBL登録
            Ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-消費税別ワークTBL登録
            Ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（前月分）ワークTBL登録
            Ret = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '倉庫品別ワーク作成
            Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            'ロットの再作成
            Ret = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            ' For a slip whose KEIJO_FL is not Sumi, the slip's D36_SIR_KESI rows are deleted,
            ' with -1 passed in place of a row number.
            If PI_HdStruct.KEIJO_FL <> genmKeijoFl.Sumi Then
                '仕入消費税相殺マスタを再作成
                Ret = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            'ヘッダに金額が改訂されていれば仕入消費税相殺予定マスタを更新
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Only ReMake rebuilds the planned-offset data, from the totals carried in the
                ' header structure, for the payment supplier and closing date.
                Ret = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                            PI_HdStruct.GokeiKin_for_KesaiYoteiData, _
                                            PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, _
                                            PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                            PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            '履歴データ出力区分がOnの時ログテーブル作成
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                'ログテーブル（作成・更新後の仕入ヘッダレコード）
                Ret = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
                'ログテーブル（作成・更新後の仕入ボディレコード）
                Ret = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            'Commit
            If PI_CanCommit Then
                ' TransSt is cleared right after the commit so the Finally block does not roll
                ' back committed work.
                m_Com01.Commit()
                TransSt = False
            End If

            ' Reached only when every step above returned 0.
            RtnCode = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with the class and
            ' method name of this function; RtnCode stays -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Runs on every exit, including the GoTo jumps out of the Try, and rolls back only an
            ' open transaction this function started. When PI_CanCommit is False, the caller's
            ' transaction is left untouched.
            If PI_CanCommit AndAlso TransSt Then
                m_Com01.RollBack()
                TransSt = False
            End If
        End Try

Exit_Function:
        Return RtnCode

    End Function


    ''' <summary>
    ''' 1伝票分のテーブルを更新する 支払時一括消費税用伝票
    ''' </summary>
    ''' <param name="PI_HdStruct">ヘッダ構造体</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PI_CanCommit">Commit/RollBackを行う：true、行わない：false</param>
    ''' <param name="PI_NeedSirskLock">仕入先マスタのロックを行う：true、行わない：false</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 成功、
    '''          0以外 = 失敗</returns>
    ''' <remarks>UPDATEのみ</remarks>
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, _
                                              ByVal PI_MntYmd As String, _
                                              ByVal PI_CanCommit As Boolean, _
                                              ByRef PO_ErrMsg As String, _
                                              Optional ByVal PI_NeedSirskLock As Boolean = True) As Integer
        ' Same return convention as UpdateOneDenpyo: -255 unless a lock code or success replaces
        ' it.
        Dim RtnCode As Integer = -255
        Dim Ret As Integer
        Dim TransSt As Boolean = False

        Try
            PO_ErrMsg = ""

            '引数チェック
            If PI_HdStruct.DEN_NO <> 999999999 Then
                '支払時一括消費税用以外の伝票ならエラー
                PO_ErrMsg = "通常伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                            "UpdateOneDenpyo関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                ' Only slips numbered 999999999 are accepted here; every other slip belongs to
                ' UpdateOneDenpyo.
                GoTo Exit_Function
            End If
            ' At least one body row is required before anything is locked or written.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf & _
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & _
                            "'）" & vbCrLf & vbCrLf & _
                            "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                GoTo Exit_Function
            End If

            'トランザクションの開始
            If PI_CanCommit Then
                ' Transaction ownership follows the same rule as the normal path: it is begun here
                ' only when PI_CanCommit is True.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Exit_Function
                End If
                TransSt = True
            End If

            '仕入先マスタ
            If PI_NeedSirskLock Then
                ' When PI_NeedSirskLock is False, the supplier master is not locked here; when it
                ' is locked, -150 and -100 pass through unchanged.
                Ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                If Ret = -150 OrElse Ret = -100 Then
                    '致命的エラー or タイムアウト
                    RtnCode = Ret
                    GoTo Exit_Function
                ElseIf Ret <> 0 Then
                    '致命的エラー以外はロールバック後にエラーReturn
                    GoTo Exit_Function
                End If
            End If
            '仕入ヘッダＴＢＬ
            Ret = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If Ret = -150 OrElse Ret = -100 Then
                '致命的エラー or タイムアウト
                RtnCode = Ret
                GoTo Exit_Function
            ElseIf Ret <> 0 Then
                '致命的エラー以外はロールバック後にエラーReturn
                GoTo Exit_Function
            End If

            ' Unlike the normal path, no order headers are locked and no order-link, lot or
            ' warehouse-item tables are touched.
            Ret = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（当月分）ワークTBL削除
            Ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-消費税別ワークTBL削除
            Ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（前月分）ワークTBL削除
            Ret = Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '相殺予定データ削除
            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                ' As in the normal path, this is deleted for any mode other than None and rebuilt
                ' below only for ReMake.
                Ret = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            If PI_HdStruct.Bd.Count > 0 Then
                '仕入ボディＴＢＬ
                For intRow As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Every body row is rewritten as an update whatever its KousinSiji value; rows
                    ' are never added or deleted on this path.
                    Ret = Update_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(intRow), PI_MntYmd, PO_ErrMsg)
                    If Ret <> 0 Then GoTo Exit_Function
                Next intRow
            End If
            If Ret <> 0 Then GoTo Exit_Function


            '仕入-仕入先別（当月分）ワークTBL登録
            Ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-消費税別ワークTBL登録
            Ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            '仕入-仕入先別（前月分）ワークTBL登録
            Ret = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If Ret <> 0 Then GoTo Exit_Function

            'ヘッダに金額が改訂されていれば仕入消費税相殺予定マスタを更新
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Same planned-offset rebuild as the normal path, done only for ReMake.
                Ret = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                            PI_HdStruct.GokeiKin_for_KesaiYoteiData, _
                                            PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, _
                                            PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                            PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            '履歴データ出力区分がOnの時ログテーブル作成
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                'ログテーブル（更新後の仕入ヘッダレコード作成）
                Ret = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
                'ログテーブル（更新後の仕入ボディレコード作成）
                Ret = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If Ret <> 0 Then GoTo Exit_Function
            End If

            'Commit
            If PI_CanCommit Then
                ' The flag is cleared after the commit so the Finally block leaves the committed
                ' work alone.
                m_Com01.Commit()
                TransSt = False
            End If

            RtnCode = 0

        Catch ex As Exception
            ' On an exception, the message gets the class and method name and the result stays
            ' -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Rolls back on every exit path when this function opened the transaction and did not
            ' reach the commit.
            If PI_CanCommit AndAlso TransSt Then
                m_Com01.RollBack()
                TransSt = False
            End If
        End Try

Exit_Function:
        Return RtnCode
    End Function


#End Region
End Class
