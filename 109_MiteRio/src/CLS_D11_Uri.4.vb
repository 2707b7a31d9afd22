' Adds one sales slip (a header and its body rows) inside a transaction, through two entry points
' chosen by DEN_NO: ordinary slips go to InsertOneDenpyo and slips with DEN_NO 999999999 (bulk
' consumption tax at billing) go to InsertOneDenpyo_IkkatuZei, and each rejects the other's case.
' Both take a new data number from FK01_GetSaiban, lock the customer master, write the header and
' then the bodies, then add the sales-payment, billing and pre-payment records, and optionally the
' collection-plan data and history rows. After a commit, both warn when the data number nears the
' top of its numbering range. The ordinary path also locks and updates the order headers and order
' details the slip was made from. Each method starts from -255 and returns 0 only after every step
' has returned 0, and any nonzero step leaves the Try so that Finally can roll back a transaction
' the method opened itself.
Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' トランザクション開始中において売上を１件だけCshaDBのテーブルに追加する関数です。
    ''' </summary>
    ''' <param name="PI_HdStruct">売上伝票構造体（通常伝票の追加時）</param>
    ''' <param name="PI_MntYmd">データ更新処理実行年月日</param>
    ''' <param name="PI_CanCommit">コミットOKフラグ</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージが戻ります。</param>
    ''' <param name="PO_DenNoMsg">追加した売上の伝票番号メッセージ（単独構成では「123」、複合構成では「10*」の形式で戻されます）</param>
    ''' <param name="PO_SaiWrnMsg">採番エラー寸前の場合に警告メッセージが戻ります。</param>
    ''' <param name="PI_AutoUpdate_JyuSyukkaFl">受注から売上データを出荷済フラグ更新処理</param>
    ''' <returns>0:正常終了 -255:異常終了 -100/-150:整合性エラーまたは排他ロック中</returns>
    ''' <remarks>
    ''' <para>PI_HdStruct.DEN_NO = 999999999（請求時一括消費税伝票の場合）は、この関数で処理できません。</para>
    ''' <para>こちらの場合は InsertOneDenpyo_IkkatuZei 関数を利用してください。</para>
    ''' </remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypUriHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    ByRef PO_DenNoMsg As String,
                                    ByRef PO_SaiWrnMsg As String,
                                    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True
                                    ) As Integer

        ' Filled by FK01_GetSaiban with the numbering method, data number, slip number and range
        ' bounds; MAX_NO is used again at the end for the near-limit warning.
        Dim Saiban_Struct As FK01.typSaiban

        Dim lngBodyCount As Integer

        Dim lngResult As Integer

        Dim lngI As Integer
        Dim lngJ As Integer

        ' Starts at -255 so that every Exit Try or exception returns failure, unless a step has
        ' already copied -100 or -150 into it; 0 is set only after the last step.
        Dim ret As Integer = -255

        ' True only while this call holds a transaction it opened and has not yet committed;
        ' Finally rolls back when it is True.
        Dim trn_exist As Boolean = False

        ' Filled by MakeJyuUpdList with the order headers (JDATA_NO with its CNTER) that must be
        ' locked and updated before the slip is written.
        Dim lst_JyuUpd As New List(Of typJyuUpd)

        ' Collects "JDATA_NO,JMEI_SEQ" keys of the order detail lines referenced by the bodies,
        ' each key once, for the single shipped-flag update after the body loop.
        Dim lstOya_JyuToUri As New List(Of String)

        Try

            lstOya_JyuToUri.Clear()

            PO_ErrMsg = ""
            PO_DenNoMsg = ""
            PO_SaiWrnMsg = ""

            ' A bulk-tax slip is refused here with a message that names the other function, and
            ' ret stays -255.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "請求時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbCrLf &
                            "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & vbCrLf &
                            "<CLS_D11_Uri.InsertOneDenpyo関数>"
                Exit Try
            End If

            ' This runs before any transaction is opened, so a -100 from it is returned with
            ' nothing to roll back; any other nonzero result returns -255.
            lngResult = MakeJyuUpdList(enmKouSiji.Add, PI_HdStruct, lst_JyuUpd, PO_ErrMsg)

            If lngResult <> 0 Then
                If lngResult = -100 Then
                    ret = -100
                End If
                Exit Try
            End If

            ' With PI_CanCommit False the caller owns the transaction, so this method never calls
            ' BeginTrans, Commit or RollBack and trn_exist stays False.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    trn_exist = True
                End If
            End If

            '採番・・・共通処理へ（排他制御は伝票単位のトランザクション内で行われる）
            lngResult = FK01.FK01_GetSaiban(True, "5", PI_HdStruct.DEN_YMD, Saiban_Struct.SAIBANHOU,
                                           Saiban_Struct.DATA_NO, Saiban_Struct.DEN_NO, PO_ErrMsg,
                                           Saiban_Struct.MIN_NO, Saiban_Struct.MAX_NO)
            If lngResult <> 0 Then
                Exit Try
            End If

            ' The new data number is written back into the ByRef header, so the later inserts and
            ' the caller both see it.
            PI_HdStruct.DATA_NO = Saiban_Struct.DATA_NO

            ' The slip number from numbering replaces DEN_NO only when the numbering method is not
            ' Nyuryoku; for Nyuryoku the DEN_NO supplied by the caller is kept.
            If Saiban_Struct.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = Saiban_Struct.DEN_NO
            End If

            For lngI = 0 To lst_JyuUpd.Count - 1

                ' Each order header is locked (with its CNTER) before it is updated; a lock result
                ' of -150 or -100 is returned unchanged, and any other failure returns -255.
                lngResult = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, lst_JyuUpd(lngI).JDATA_NO, PO_ErrMsg, lst_JyuUpd(lngI).CNTER) '出荷済フラグ更新

                If lngResult = -150 OrElse lngResult = -100 Then
                    ret = lngResult
                    Exit Try
                ElseIf lngResult <> 0 Then
                    Exit Try
                End If

                lngResult = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, lst_JyuUpd(lngI).JDATA_NO, PO_ErrMsg)

                If lngResult <> 0 Then
                    Exit Try
                End If

            Next lngI

            '得意先マスタのロック・・・共通処理へ
            lngResult = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            ' The customer lock result is mapped the same way: -150 and -100 pass through, and any
            ' other nonzero result gives -255.
            If lngResult = -150 OrElse lngResult = -100 Then
                ret = lngResult
                Exit Try
            ElseIf lngResult <> 0 Then
                Exit Try
            End If

            lngResult = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
            If lngResult <> 0 Then
                Exit Try
            End If

            'データ存在チェック・・・一旦削除（伝票単位のトランザクション内でロックがかかるため）

            '売上データヘッダの追加
            lngResult = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_DenNoMsg, PO_ErrMsg)
            If lngResult <> 0 Then
                Exit Try
            End If

            For lngJ = 0 To PI_HdStruct.Bd.Count - 1

                ' Only bodies marked Add are inserted; bodies with any other KousinSiji value are
                ' skipped without error.
                Select Case PI_HdStruct.Bd(lngJ).KousinSiji

                    Case enmKouSiji.Add
                        '売上データボディの追加
                        lngResult = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(lngJ), PI_MntYmd, PO_ErrMsg)
                        If lngResult <> 0 Then
                            Exit Try
                        End If

                        ' A positive JMEI_SEQ ties the body to an order detail line; bodies with
                        ' JMEI_SEQ 0 or less get no order-side updates.
                        If PI_HdStruct.Bd(lngJ).JMEI_SEQ > 0 Then
                            '出荷済フラグを更新する対象受注明細

                            Dim strBuf As String = PI_HdStruct.Bd(lngJ).JDATA_NO & "," & PI_HdStruct.Bd(lngJ).JMEI_SEQ

                            If lstOya_JyuToUri.IndexOf(strBuf) = -1 Then
                                lstOya_JyuToUri.Add(strBuf)
                            End If

                            '受注から売上データを作成した際の、出荷伝票の最大行Noの取得
                            With PI_HdStruct.Bd(lngJ)
                                ' lngBodyCount is used as the current highest shipping row number
                                ' for this order line, and the new D08 row gets lngBodyCount + 1,
                                ' so a highest row of 4 gives a new row of 5.
                                lngResult = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, lngBodyCount, 0, PO_ErrMsg)
                            End With
                            If lngResult <> 0 Then
                                Exit Try
                            End If

                            ' When PI_AutoUpdate_JyuSyukkaFl is False, the order detail is not
                            ' updated with this body's SYUKKA_FL, but the shipping row below and
                            ' the later flag update still run.
                            If PI_AutoUpdate_JyuSyukkaFl Then

                                '受注から売上データを作成した際の、受注明細データの更新
                                With PI_HdStruct.Bd(lngJ)
                                    lngResult = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, .SYUKKA_FL,
                                                                  PI_MntYmd, PO_ErrMsg)
                                End With
                                If lngResult <> 0 Then
                                    Exit Try
                                End If
                            End If

                            '受注から売上データを作成した際の、出荷伝票日付データの作成・更新
                            '（受注明細データから売上データを作成する場合にのみ行う）
                            With PI_HdStruct.Bd(lngJ)
                                lngResult = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JYU_NO, .JMEI_SEQ,
                                                                  lngBodyCount + 1, PI_HdStruct.DATA_NO, .MEI_SEQ,
                                                                  .SUR, .JUR, .KIN, PI_MntYmd, PO_ErrMsg)
                            End With
                            If lngResult <> 0 Then
                                Exit Try
                            End If
                        End If

                End Select

            Next lngJ

            ' Runs once, after all bodies have been written, over the collected keys; the list is
            ' empty when no body came from an order line.
            lngResult = Update_D07_JYU_BD_SYUKKA_FL(lstOya_JyuToUri, PO_ErrMsg)
            If lngResult <> 0 Then
                Exit Try
            End If

            ' A nonzero JDATA_NO on the header triggers the footer discount update for that order.
            If PI_HdStruct.JDATA_NO <> 0 Then
                lngResult = Update_D07_JYU_BD_FooterNebiki(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PI_MntYmd, PO_ErrMsg)
                If lngResult <> 0 Then
                    Exit Try
                End If
            End If

            '売上.売上入金データの追加
            lngResult = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            '売上.請求データの追加
            lngResult = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            '売上.売上入金前データの追加
            lngResult = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            '倉庫品データの追加
            lngResult = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            ' Collection-plan data is registered only when the header requests ReMake, with False
            ' and 0D passed as fixed arguments and the new DATA_NO attached.
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                '集計マスタ　登録処理
                lngResult = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD,
                                                      PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec,
                                                      PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0D)

                If lngResult <> 0 Then
                    Exit Try
                End If
            End If

            '売上データヘッダ（履歴）の追加
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History rows are written only when the global gunyRIREKI_KBN is Yes: first the
                ' header log, then every body log, both with the Insert log kind.
                lngResult = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)

                If lngResult <> 0 Then
                    Exit Try
                End If

                '売上データボディ（履歴）の追加
                lngResult = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)

                If lngResult <> 0 Then
                    Exit Try
                End If
            End If


            ' Clearing trn_exist after the commit stops Finally from rolling back data that has
            ' already been committed.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                trn_exist = False
            End If

            ' Checked after the commit, and it never changes ret; it is skipped when MAX_NO is 0.
            ' Example: MAX_NO 999999 and DATA_NO 960000 leave 39999, which is below 50000, so the
            ' warning shows "39,999".
            If Saiban_Struct.MAX_NO <> 0 AndAlso (Saiban_Struct.MAX_NO - Saiban_Struct.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                               "伝票分類＝売上のデータNoが、" & vbCrLf &
                               "あと " & Format((Saiban_Struct.MAX_NO - Saiban_Struct.DATA_NO), "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf & "システム担当者に連絡して下さい。"
            End If

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' class and method name after the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' A transaction that is still open at this point means some step failed or threw; it
            ' is rolled back and PO_DenNoMsg is cleared, so the caller gets no slip number for
            ' unsaved data.
            If PI_CanCommit = True Then
                If trn_exist = True Then
                    m_Com01.RollBack()
                    trn_exist = False
                    PO_DenNoMsg = ""
                End If
            End If

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' トランザクション開始中において売上を１件だけCshaDBのテーブルに追加する関数です。
    ''' </summary>
    ''' <param name="PI_HdStruct">売上伝票構造体（請求時一括消費税伝票の追加時）</param>
    ''' <param name="PI_MntYmd">データ更新処理実行年月日</param>
    ''' <param name="PI_CanCommit">コミットOKフラグ</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージが戻ります。</param>
    ''' <param name="PO_SaiWrnMsg">採番エラー寸前の場合に警告メッセージが戻ります。</param>
    ''' <returns>0:正常終了 -255:異常終了 -100/-150:排他ロックのエラー</returns>
    ''' <remarks>
    ''' <para>PI_HdStruct.DEN_NO = 999999999（請求時一括消費税伝票の場合）の時のみこの関数で処理できます。</para>
    ''' <para>それ以外の場合は InsertOneDenpyo 関数を利用してください。</para>
    ''' </remarks>
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd,
                                          ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                          ByRef PO_ErrMsg As String,
                                          ByRef PO_SaiWrnMsg As String,
                                          Optional ByVal PI_NeedTokskLock As Boolean = True
                                          ) As Integer

        Dim Saiban_Struct As FK01.typSaiban

        Dim lngResult As Integer

        Dim lngJ As Integer

        ' Same return convention as InsertOneDenpyo: -255 unless a lock result of -100 or -150 is
        ' copied in, and 0 only at the end.
        Dim ret As Integer = -255

        Dim trn_exist As Boolean = False

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' This path accepts only the bulk-tax slip number 999999999; any other value is
            ' refused with a message that names InsertOneDenpyo.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" & vbCrLf &
                            "InsertOneDenpyo関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & vbCrLf &
                            "<CLS_D11_Uri.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If


            ' At least one body is required; this check runs before any transaction is opened, so
            ' nothing needs to be rolled back.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf &
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCrLf & vbCrLf &
                            "<CLS_D11_Uri.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            ' As in the ordinary path, the transaction is opened here only when this method may
            ' commit.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    trn_exist = True
                End If
            End If

            'データNo採番・・・共通処理へ（排他制御は伝票単位のトランザクション内で行われる）
            lngResult = FK01.FK01_GetSaiban(True, "5", PI_HdStruct.DEN_YMD, Saiban_Struct.SAIBANHOU,
                                            Saiban_Struct.DATA_NO, Saiban_Struct.DEN_NO, PO_ErrMsg,
                                            Saiban_Struct.MIN_NO, Saiban_Struct.MAX_NO)

            If lngResult <> 0 Then
                Exit Try
            End If

            ' Only DATA_NO is taken from numbering; DEN_NO keeps the value 999999999, because this
            ' path never copies the numbered slip number.
            PI_HdStruct.DATA_NO = Saiban_Struct.DATA_NO

            ' The customer lock can be turned off with PI_NeedTokskLock; when it runs, -150 and
            ' -100 pass through as in the ordinary path. This path does no closing-date update.
            If PI_NeedTokskLock = True Then
                '得意先マスタのロック・・・共通処理へ
                lngResult = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
                If lngResult = -150 OrElse lngResult = -100 Then
                    ret = lngResult
                    Exit Try
                ElseIf lngResult <> 0 Then
                    Exit Try
                End If
            End If

            'データ存在チェック・・・納品整理内で重複OKなので行わない


            '売上データヘッダの追加
            lngResult = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, "", PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            '処理１．売上データボディの追加
            If PI_HdStruct.Bd.Count > 0 Then
                ' Every body is inserted whatever its KousinSiji, and none of them lead to
                ' order-side updates, unlike the ordinary path.
                For lngJ = 0 To PI_HdStruct.Bd.Count - 1

                    lngResult = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(lngJ), PI_MntYmd, PO_ErrMsg)
                    If lngResult <> 0 Then
                        Exit Try
                    End If

                Next lngJ
            End If

            '処理２．伝票番号採番処理は納品整理内で行っている

            '処理３．売上.売上入金データの追加
            lngResult = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            ' A failed sales-payment insert leaves the Try with ret still -255, and Finally rolls
            ' back the header and bodies already written.
            If lngResult <> 0 Then
                Exit Try
            End If

            '処理４．売上.請求データの追加
            lngResult = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            '処理４．売上.売上入金前データの追加
            lngResult = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)

            If lngResult <> 0 Then
                Exit Try
            End If

            ' After the pre-payment record, this path adds no warehouse-item record;
            ' collection-plan data is registered only on ReMake, as in the ordinary path.
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                '集計マスタ　登録処理
                lngResult = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD,
                                                      PI_HdStruct.GokeiKin_for_KaisyuYoteiData, PI_HdStruct.KaisyuMstRec,
                                                      PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO, 0D)

                If lngResult <> 0 Then
                    Exit Try
                End If
            End If


            '売上データヘッダ（履歴）の追加
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History rows depend on the same global switch and use the same
                ' header-then-bodies order as InsertOneDenpyo.
                lngResult = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)

                If lngResult <> 0 Then
                    Exit Try
                End If

                '売上データボディ（履歴）の追加
                lngResult = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)

                If lngResult <> 0 Then
                    Exit Try
                End If
            End If


            ' The commit happens only when this method opened the transaction; clearing trn_exist
            ' keeps Finally from rolling it back.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                trn_exist = False
            End If

            ' The same range warning as the ordinary path, computed from this call's DATA_NO after
            ' the commit.
            If Saiban_Struct.MAX_NO <> 0 AndAlso (Saiban_Struct.MAX_NO - Saiban_Struct.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                               "伝票分類＝売上のデータNoが、" & vbCrLf &
                               "あと " & Format((Saiban_Struct.MAX_NO - Saiban_Struct.DATA_NO), "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf & "システム担当者に連絡して下さい。"
            End If

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The error text ends with this method's class and name, taken from frame 0 of the
            ' stack trace.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Rolls back only a transaction this method opened and did not commit; there is no
            ' slip-number message here to clear.
            If PI_CanCommit = True Then
                If trn_exist = True Then
                    m_Com01.RollBack()
                    trn_exist = False
                End If
            End If

        End Try

        Return ret

    End Function

End Class
