' Registers one purchase slip with its body rows in a single database unit of work:
' InsertOneDenpyo handles ordinary slips, and InsertOneDenpyo_IkkatuZei handles only slips whose
' DEN_NO is the 999999999 marker, and each rejects the other's kind. Both follow the same order:
' validate, optionally open a transaction through m_Com01, take a new DATA_NO from FK01_GetSaiban,
' lock rows, insert the header then the bodies, then write the R21/R22/R24 tables, optional
' settlement-schedule data and optional history logs. Every failure leaves through Exit Try, so
' the Finally block can roll back a transaction this call opened. When PI_CanCommit is False, the
' caller owns the transaction, and nothing here commits or rolls back.
Imports System.Data.SqlClient
Partial Public Class CLS_D31_Sir


    ''' <summary>
    ''' 仕入伝票１件を追加登録するサブシステム用公開関数（数字の伝票を発行する場合）
    ''' </summary>
    ''' <param name="PI_HdStruct">(INPUT) 仕入ヘッダ更新用構造体</param>
    ''' <param name="PI_MntYmd">(INPUT) 月度年月日</param>
    ''' <param name="PI_CanCommit">(INPUT) 本関数内でコミットまたはロールバックを行ってよいときTrue</param>
    ''' <param name="PO_ErrMsg">(OUTPUT) エラーメッセージ</param>
    ''' <param name="PO_DenNoMsg">(OUTPUT) 伝票Noの通知メッセージ：本関数内でデータベースへの登録(コミット)完了後に得られた伝票Noを通知する。\n
    '''                             （但し、本関数内でのコミット前（またはコミットやロールバックを行わないとき）にエラーが発生した場合は、空文字が返る）</param>
    ''' <param name="PO_SaiWrnMsg">(OUTPUT) 採番警告メッセージ：本関数内でデータベースへの登録(コミット)完了後に得られた警告メッセージを通知する。\n
    '''                             （但し、本関数内でのコミット前（またはコミットやロールバックを行わないとき）にエラーが発生した場合は、空文字が返る）</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">(INPUT) 発注入荷フラグを更新するときTrue</param>
    ''' <returns>0:正常終了, 0以外:エラーあり（失敗）</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String,
                                   ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                   ByRef PO_DenNoMsg As String, ByRef PO_SaiWrnMsg As String,
                                   Optional PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer
        ' Receives every output of the numbering call; DATA_NO becomes the slip key, and MAX_NO is
        ' compared with it after commit to build the range warning.
        Dim wkSaiban As New FK01.typSaiban
        Dim iRet As Integer
        Dim MeiCnter As Integer
        ' Stays -255 for every failure except lock or order-list results of -150/-100, which are
        ' copied so the caller can tell them apart; it becomes 0 only on the final success line.
        Dim RtnCode As Integer = -255   '(OUTPUT) 0:正常終了, 0以外:失敗 
        ' True only while a transaction opened by this call is still uncommitted; the Finally
        ' block rolls back only then, so it is reset right after Commit.
        Dim IsTransBegin As Boolean = False
        Dim wkBd, wkTgtBd As gtypSirBd
        ' Filled before any database write with the order headers (HDATA_NO plus record stamp
        ' CNTER) that this slip touches, so they can be locked and updated later inside the
        ' transaction.
        Dim TgtHtuUpdList As New List(Of typHtuUpd)

        wkBd = New gtypSirBd
        Try
            ' All outputs are cleared first, so an early exit returns empty slip-number and
            ' warning messages with only PO_ErrMsg set.
            PO_ErrMsg = ""
            PO_DenNoMsg = ""
            PO_SaiWrnMsg = ""

            ' The 999999999 slip number is reserved for InsertOneDenpyo_IkkatuZei, so it is
            ' refused here before anything is read or written.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "支払時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbCrLf &
                              "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf &
                              "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf &
                              vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo関数>"
                Exit Try
            End If

            '////////////////////////////////////////////////////////////////////////////////////
            '  発注データ更新用リストの作成
            '////////////////////////////////////////////////////////////////////////////////////=====
            iRet = MakeHtuUpdList(enmKouSiji.Add, PI_HdStruct, TgtHtuUpdList, PO_ErrMsg) '次019
            If iRet <> 0 Then
                If iRet = -100 Then
                    RtnCode = -100
                End If
                Exit Try
            End If

            '////////////////////////////////////////////////////////////////////////////////////
            '  『追加』更新用構造体の内容チェック：仕入ヘッダ
            '////////////////////////////////////////////////////////////////////////////////////=====
            Dim fl1 As Boolean = False

            ' The header must have both an order-receipt key (JDATA_NO) and JYU_NO, or neither.
            ' For example, JDATA_NO = 5 with a blank JYU_NO sets fl1 and rejects the slip.
            If (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") OrElse
               (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
                'OK
            Else
                fl1 = True
            End If

            If fl1 Then
                PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf &
                              "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、" &
                              "PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf &
                              vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo関数>"
                Exit Try
            End If

            '////////////////////////////////////////////////////////////////////////////////////
            '  『追加』更新用構造体の内容チェック：仕入ボディ
            '////////////////////////////////////////////////////////////////////////////////////=====
            For k As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Only rows marked Add are checked, using the header rule plus one more condition:
                ' an unlinked row must also have JMEI_SEQ = 0. For example, JDATA_NO = 0, blank
                ' JYU_NO and JMEI_SEQ = 3 is rejected.
                wkTgtBd = PI_HdStruct.Bd(k)
                Select Case wkTgtBd.KousinSiji
                    Case enmKouSiji.Add

                        Dim fl2 As Boolean = False
                        If (wkTgtBd.JDATA_NO <> 0 And wkTgtBd.JYU_NO.Trim <> "") OrElse
                           (wkTgtBd.JDATA_NO = 0 And wkTgtBd.JYU_NO.Trim = "" AndAlso
                            wkTgtBd.JMEI_SEQ = 0) Then
                            'OK
                        Else
                            fl2 = True
                        End If

                        If fl2 Then
                            PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                          "（PI_HdStruct.Bd(" & k & ").JDATA_NO = " & wkTgtBd.JDATA_NO & "、" &
                                          "PI_HdStruct.Bd(" & k & ").JYU_NO = '" & wkTgtBd.JYU_NO & "'" & vbCrLf &
                                          "　PI_HdStruct.Bd(" & k & ").JMEI_SEQ = " & wkTgtBd.JMEI_SEQ & "）" & vbCrLf &
                                          vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo関数>"
                            Exit Try
                        End If

                End Select
                wkTgtBd = New gtypSirBd
            Next

            ' The transaction opens only after every check has passed, so rejected input never
            ' opens one and never needs a rollback.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsTransBegin = True
            End If

            '採番処理
            '----------
            iRet = FK01.FK01_GetSaiban(True, "1", PI_HdStruct.DEN_YMD, wkSaiban.SAIBANHOU,
                                       wkSaiban.DATA_NO, wkSaiban.DEN_NO, PO_ErrMsg,
                                       wkSaiban.MIN_NO, wkSaiban.MAX_NO)
            ' FK01_GetSaiban with kind "1" and the slip date fills wkSaiban; a failure here
            ' already has its message in PO_ErrMsg.
            If iRet <> 0 Then Exit Try

            ' DATA_NO is written back into the caller's ByRef structure, and every later insert
            ' uses this key.
            PI_HdStruct.DATA_NO = wkSaiban.DATA_NO
            ' When the numbering method is Nyuryoku, the caller's own DEN_NO is kept unchanged.
            If wkSaiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then  '採番方法＝入力によるとき、採番処理中で伝票Noは採番されない
                PI_HdStruct.DEN_NO = wkSaiban.DEN_NO
            End If

            '発注ヘッダと発注ボディのロック処理
            '発注ヘッダと発注ボディの更新
            '------------------------------------------------------------------------------------------------------=====
            For n As Integer = 0 To TgtHtuUpdList.Count - 1
                ' Each order header is locked, checked against its stamp CNTER, and then updated
                ' in the same pass, before the supplier lock is taken.
                With TgtHtuUpdList(n)
                    iRet = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO,
                                           PO_ErrMsg, .CNTER) '次021
                End With
                ' -150 and -100 are returned to the caller as they are; any other non-zero lock
                ' result gives -255.
                Select Case iRet
                    Case -150, -100
                        RtnCode = iRet
                        Exit Try
                    Case 0
                        'NOP
                    Case Else
                        Exit Try
                End Select

                ' Runs only after this header's lock succeeded, inside the same transaction.
                With TgtHtuUpdList(n)
                    iRet = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, .HDATA_NO,
                                             PO_ErrMsg)                            '次024
                End With
                If iRet <> 0 Then
                    Exit Try
                End If
            Next

            '法人マスタのロック処理
            '----------------------==========
            iRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD,
                                  PO_ErrMsg, PI_HdStruct.CNTER_Sir)               '次021

            ' The supplier master is locked against PI_HdStruct.CNTER_Sir after all order headers,
            ' and is handled with the same -150/-100 rule.
            Select Case iRet
                Case -150, -100
                    RtnCode = iRet
                    Exit Try
                Case 0
                    'OK
                Case Else
                    Exit Try
            End Select

            ' Inserts the header under the new DATA_NO; PO_DenNoMsg is filled here and is cleared
            ' again in Finally if the work is later rolled back.
            iRet = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd,
                                     PO_DenNoMsg, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            For n As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Rows not marked Add are copied back unchanged and get no insert.
                wkBd = PI_HdStruct.Bd(n)

                Select Case wkBd.KousinSiji
                    Case enmKouSiji.Add

                        '枝番の自動採番
                        '----------------------------------------------------------------------------=====
                        If wkBd.LOT_NO.Trim <> "" AndAlso wkBd.LOT_RENBAN = 0 Then
                            ' A row with a LOT_NO but a LOT_RENBAN of 0 gets its lot serial number
                            ' from a "B" numbering call into wkBd.LOT_RENBAN, before the body
                            ' insert stores it.
                            iRet = FK01.FK01_GetSaiban_Oya(True, "B", 0, wkBd.LOT_RENBAN,
                                                           PO_ErrMsg, 0, 0)
                            If iRet <> 0 Then
                                Exit Try
                            End If
                        End If

                        ' Each body is stored under the header's DATA_NO, so this must run after
                        ' Insert_D31_SIR_HD.
                        iRet = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                 wkBd, PI_MntYmd, PO_ErrMsg)
                        If iRet <> 0 Then
                            Exit Try
                        End If

                        '発注入荷 の追加
                        '----------------
                        If wkBd.HMEI_SEQ > 0 Then
                            ' Only rows linked to an order line (HMEI_SEQ > 0) get a receipt
                            ' record. MeiCnter receives the current highest receipt number for
                            ' that line, and the new record uses MeiCnter + 1; for example, 2
                            ' gives receipt number 3.
                            iRet = GetNyuukaNoMax(PI_HdStruct.KAISYA_CD, wkBd.HDATA_NO, wkBd.HMEI_SEQ,
                                                  MeiCnter, 0, PO_ErrMsg)
                            If iRet <> 0 Then
                                Exit Try
                            End If

                            ' Callers that set the order-line receipt flag themselves pass False
                            ' and skip only this update; the receipt record below is still
                            ' inserted.
                            If PI_AutoUpdate_HtuNyuukaFl Then
                                iRet = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, wkBd.HDATA_NO, wkBd.HMEI_SEQ,
                                                         wkBd.NYUUKA_FL, PI_MntYmd, PO_ErrMsg)                           '次029
                                If iRet <> 0 Then
                                    Exit Try
                                End If
                            End If

                            ' Links the order line to this slip row through DATA_NO and MEI_SEQ
                            ' and carries its quantity, weight and amount.
                            iRet = Insert_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, wkBd.HDATA_NO, wkBd.HTU_NO,
                                                         wkBd.HMEI_SEQ, MeiCnter + 1,
                                                         PI_HdStruct.DATA_NO, wkBd.MEI_SEQ,
                                                         wkBd.SUR, wkBd.JUR, wkBd.KIN,
                                                         PI_MntYmd, PO_ErrMsg)
                            If iRet <> 0 Then
                                Exit Try
                            End If
                        End If

                End Select
                ' Writes the working copy back, so the caller's Bd list holds any LOT_RENBAN
                ' assigned above.
                PI_HdStruct.Bd(n) = wkBd
            Next


            'R21_SIRSHA への登録
            '--------------------
            iRet = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The R21, R22, R24, R31 and R33 writes take only the company code and the new
            ' DATA_NO, and run after the header and all bodies are inserted.
            If iRet <> 0 Then
                Exit Try
            End If

            'R22_SIHA への登録
            '--------------------
            iRet = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            'R24_SIRSHAMAE への登録
            '--------------------
            iRet = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            'R31_SOUKO_HIN への登録
            '------------------------
            iRet = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            'R33_LOT への登録
            '-------------------
            iRet = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            '「決済予定データ」を自動的に作り直して保存する
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then

                ' 「決済予定データを登録・更新する関数(InsertKesaiYoteiDataToDB関数)」は、 
                '      UPDATE（レコードが１件あるとき）と INSERT（レコードが存在しないとき）の両方の処理が可能です。

                iRet = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                PI_HdStruct.SIHSK_CD,
                                                PI_HdStruct.SIME_YMD,
                                                PI_HdStruct.GokeiKin_for_KesaiYoteiData,
                                                PI_HdStruct.UtiKaikKin_for_KesaiYoteiData,
                                                PI_HdStruct.UtiMihaKin_for_KesaiYoteiData,
                                                PI_HdStruct.KaisyuMstRec,
                                                PI_MntYmd, False, PO_ErrMsg,
                                                PI_HdStruct.DATA_NO)
                ' Runs only when the header asks for ReMake; the call can update an existing
                ' schedule record or insert a new one, and it is tied to this DATA_NO.
                If iRet <> 0 Then
                    Exit Try
                End If

            End If

            '履歴テーブルに書き込み
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History is written only when gunyRIREKI_KBN is Yes: the header log first, then
                ' the logs for all body rows, both with the Insert log kind.
                iRet = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd,
                                               PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
                iRet = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd,
                                               PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
            End If

            ' Commit happens only when this call owns the transaction; clearing IsTransBegin keeps
            ' the Finally block from rolling it back.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsTransBegin = False
            End If

            ' A MAX_NO of 0 skips the check. For example, MAX_NO = 999999 and DATA_NO = 960000
            ' leave 39999 numbers, which is under 50000, so the message reads "あと 39,999 件". It is
            ' built only on the success path.
            If wkSaiban.MAX_NO <> 0 AndAlso (wkSaiban.MAX_NO - wkSaiban.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                               "伝票分類＝仕入のデータNoが、" & vbCrLf &
                               "あと " & Format(wkSaiban.MAX_NO - wkSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf & "システム担当者に連絡して下さい。"
            End If

            RtnCode = 0    '(OUTPUT) 0:正常終了, 0以外:失敗 


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class and
            ' name; RtnCode stays -255.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' Reached on every exit, including Exit Try and exceptions. A transaction that is
            ' still open is rolled back, and the slip-number notice is cleared because the slip
            ' was not saved.
            If PI_CanCommit = True Then
                If IsTransBegin Then
                    m_Com01.RollBack()
                    IsTransBegin = False
                    PO_DenNoMsg = ""
                End If
            End If
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 仕入伝票１件を追加登録するサブシステム用公開関数（一括消費税用の伝票を発行する場合）
    ''' </summary>
    ''' <param name="PI_HdStruct">(INPUT) 仕入ヘッダ更新用構造体</param>
    ''' <param name="PI_MntYmd">(INPUT) 月度年月日</param>
    ''' <param name="PI_CanCommit">(INPUT) 本関数内でコミットまたはロールバックを行ってよいときTrue</param>
    ''' <param name="PO_ErrMsg">(OUTPUT) エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">(OUTPUT) 採番警告メッセージ：本関数内でデータベースへの登録(コミット)完了後に得られた警告メッセージを通知する。\n
    '''                             （但し、本関数内でのコミット前（またはコミットやロールバックを行わないとき）にエラーが発生した場合は、空文字が返る）</param>
    ''' <param name="PI_NeedSirskLock">(INPUT) 法人マスタのロック処理が事前に行われていないとき True
    '''                            (INPUT) 法人マスタのロック処理が事前に行われ、 PI_HdStruct.CNTER_Sir にレコードスタンプが返されているとき False</param>
    ''' <returns>0:正常終了, 0以外:エラーあり（失敗）</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String,
                       ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                       ByRef PO_SaiWrnMsg As String, Optional PI_NeedSirskLock As Boolean = True) As Integer
        ' Receives the numbering outputs; this path uses only DATA_NO for the header, and MAX_NO
        ' only for the warning.
        Dim wkSaiban As New FK01.typSaiban
        Dim iRet As Integer
        ' Stays -255 for every failure except the supplier-lock results -150/-100.
        Dim RtnCode As Integer = -255   '(OUTPUT) 0:正常終了, 0以外:失敗 
        Dim IsTransBegin As Boolean = False

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Only the 999999999 marker slip is accepted here; any other DEN_NO must go through
            ' InsertOneDenpyo.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" & vbCrLf &
                              "InsertOneDenpyo関数の方を利用してください。" & vbCrLf &
                              "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf &
                              vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            ' At least one body row is required, and more than one is allowed.
            If PI_HdStruct.Bd.Count < 1 Then            'ヘッダ１発行に２明細以上出力可　2014/09/11
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf &
                              "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCrLf &
                              vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            ' As in the ordinary path, the transaction opens only after validation and only when
            ' this call may commit.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsTransBegin = True
            End If

            '採番処理
            '----------
            iRet = FK01.FK01_GetSaiban(True, "1", PI_HdStruct.DEN_YMD, wkSaiban.SAIBANHOU,
                                       wkSaiban.DATA_NO, wkSaiban.DEN_NO, PO_ErrMsg,
                                       wkSaiban.MIN_NO, wkSaiban.MAX_NO)
            ' The same numbering kind "1" is used as for ordinary slips, so both kinds of slip
            ' share one DATA_NO sequence and one range limit.
            If iRet <> 0 Then Exit Try

            ' DEN_NO is not overwritten, so the header keeps the 999999999 marker.
            PI_HdStruct.DATA_NO = wkSaiban.DATA_NO
            'wkSaiban.DEN_NO の値は、支払時一括消費税伝票での仕入増加セットの採番のための
            'ワーク項目です

            If PI_NeedSirskLock Then
                'OK
            Else
                ' A caller that already locked the supplier and stored its stamp in CNTER_Sir
                ' passes False and jumps past the lock.
                GoTo L_ROCK_END
            End If

            '法人マスタのロック処理
            '----------------------==========
            iRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD,
                                  PO_ErrMsg, PI_HdStruct.CNTER_Sir)               '次021

            ' Same result rule as the ordinary path: -150/-100 are passed back, and any other
            ' non-zero value gives -255.
            Select Case iRet
                Case -150, -100
                    RtnCode = iRet
                    Exit Try
                Case 0
                    'OK
                Case Else
                    Exit Try
            End Select

L_ROCK_END:
            ' No order-list build, order-header lock or update happens on this path; an empty
            ' string stands in for the slip-number notice, whose result is thrown away.
            iRet = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd, "", PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            If PI_HdStruct.Bd.Count > 0 Then

                For n As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    ' Every body row is inserted as given, without the KousinSiji filter, lot
                    ' numbering or order-receipt handling of the ordinary path.
                    iRet = Insert_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                             PI_HdStruct.Bd(n), PI_MntYmd, PO_ErrMsg)
                    If iRet <> 0 Then
                        Exit Try
                    End If
                Next
            End If

            If iRet <> 0 Then
                Exit Try
            End If

            'R21_SIRSHA への登録
            '--------------------
            iRet = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' R21, R22 and R24 are written as for ordinary slips, keyed by the new DATA_NO.
            If iRet <> 0 Then
                Exit Try
            End If

            'R22_SIHA への登録
            '--------------------
            iRet = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            'R24_SIRSHAMAE への登録
            '--------------------
            iRet = Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            '「決済予定データを登録・更新する関数」を呼び出す
            '------------------------------------------------
            ' 一括消費税伝票では R31_SOUKO_HIN や R33_LOT への登録処理は存在しない

            ' 「決済予定データを登録・更新する関数(InsertKesaiYoteiDataToDB関数)」は、 
            '      UPDATE（レコードが１件あるとき）と INSERT（レコードが存在しないとき）の両方の処理が可能です。

            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Rebuilt only when the header asks for ReMake, with the same arguments as the
                ' ordinary path.
                iRet = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                PI_HdStruct.SIHSK_CD,
                                                PI_HdStruct.SIME_YMD,
                                                PI_HdStruct.GokeiKin_for_KesaiYoteiData,
                                                PI_HdStruct.UtiKaikKin_for_KesaiYoteiData,
                                                PI_HdStruct.UtiMihaKin_for_KesaiYoteiData,
                                                PI_HdStruct.KaisyuMstRec,
                                                PI_MntYmd, False, PO_ErrMsg,
                                                PI_HdStruct.DATA_NO)
                If iRet <> 0 Then
                    Exit Try
                End If
            End If

            ' History logging follows the same switch and order as the ordinary path: header log
            ' first, then all body logs.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                iRet = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd,
                                               PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
                iRet = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd,
                                               PO_ErrMsg)
                If iRet <> 0 Then
                    Exit Try
                End If
            End If

            '-----
            'コミット＆終了処理
            If PI_CanCommit = True Then
                ' Committed only when this call owns the transaction, and IsTransBegin is cleared
                ' so Finally leaves it alone.
                m_Com01.Commit()
                IsTransBegin = False
            End If

            ' Same near-limit check as the ordinary path: no warning when MAX_NO is 0, and a
            ' warning when fewer than 50000 numbers remain.
            If wkSaiban.MAX_NO <> 0 AndAlso (wkSaiban.MAX_NO - wkSaiban.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                               "伝票分類＝仕入のデータNoが、" & vbCrLf &
                               "あと " & Format(wkSaiban.MAX_NO - wkSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf & "システム担当者に連絡して下さい。"
            End If

            RtnCode = 0    '(OUTPUT) 0:正常終了, 0以外:失敗 


        Catch ex As Exception
            ' The message ends with this method's class and name, taken from the current stack
            ' frame; RtnCode stays -255.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' Rolls back any transaction this call opened and did not commit; there is no
            ' slip-number output to clear here.
            If PI_CanCommit = True Then
                If IsTransBegin Then
                    m_Com01.RollBack()
                    IsTransBegin = False
                End If
            End If
        End Try

        Return RtnCode

    End Function

End Class
