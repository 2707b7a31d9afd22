' Rebuilds the consolidated consumption-tax slips and the collection-plan rows for the billing
' customers selected on this form, for the closing date in txtSimeYmd.
' UpdateIkkatuZeiDenpyo_Ikkatu deletes the existing tax slips, which carry slip number 999999999.
' It then reads per-customer, per-rate tax totals from the work table WLU10_SEIQ_SIME_2 and builds
' one new slip per customer through MakeUriStruct before inserting it. Insert_R13_KAISYU_YOTEI
' replaces R13_KAISYU_YOTEI rows with amounts summed per customer, priced through the customer's
' collection terms. UpdateUriStruct rewrites an existing slip header and its first body line in
' place. The methods share m_SelLst, txtSimeYmd, m_clsUri and the m_frmSyori progress form, and
' return 0 on success or -255 with PO_ErrMsg set.
Imports System.Text

Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    '売上データクラス

    ''' <summary>
    ''' 一括消費税伝票入力
    ''' </summary>
    ''' <param name="PI_GenkakeFl"></param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_SaiWrnMsg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateIkkatuZeiDenpyo_Ikkatu(
        ByVal PI_GenkakeFl As genmGenKakeFl,
        ByVal PI_MntYmd As String,
        ByRef PO_SaiWrnMsg As String,
        ByRef PO_ErrMsg As String) As Integer

        '返り値
        Dim intRtn As Integer = -255 '返り値

        ' intRet holds each callee's status, while intRtn stays -255 until the very end, so every
        ' early Return reports failure together with whatever message the callee wrote into
        ' PO_ErrMsg.
        Dim intRet As Integer

        ' Receives the existing consolidated tax slips found by GetDenpyoLst, each of which is
        ' deleted before new slips are built.
        Dim lstDenyo As New List(Of CLS_D11_Uri.gtypUriHd)
        ' A single header buffer is reused, first as the copy of each slip being deleted and then
        ' as the target that MakeUriStruct refills for every new slip.
        Dim OneUriHd As New CLS_D11_Uri.gtypUriHd

        Dim intProgressBarStep As Integer
        Try
            PO_SaiWrnMsg = ""
            PO_ErrMsg = ""

            ' Credit (Kake) passes use progress step 1 and any other kind uses step 2, so cash and
            ' credit runs advance separate bars.
            If PI_GenkakeFl = genmGenKakeFl.Kake Then
                intProgressBarStep = 1 '処理中プログレスバーステップ（売上掛）
            Else
                intProgressBarStep = 2 '処理中プログレスバーステップ（売上現金）
            End If


            '処理中プログレスバー表示
            m_frmSyori.ShowProgress(intProgressBarStep, 0, m_SelLst.Count)

            '売上伝票検索条件クラスの初期化
            With m_clsUri.m_Joken
                ' Initialize clears conditions left on the shared m_clsUri search object by
                ' earlier searches before the new ones are set.
                .Initialize() '初期化
                '消費税伝票（伝票No最大値）を取得する条件を設定する
                .DenNo_Fr = 999999999 '伝票No(自)
                .DenNo_To = .DenNo_Fr '伝票No(至)

                .GenkakeFl = PI_GenkakeFl '現金売上掛売上区分

                ' One selected customer is assigned as the bare code, while several are joined as
                ' a quoted comma list, e.g. A and B give 'A','B', so GetDenpyoLst receives two
                ' different formats.
                If m_SelLst.Count = 1 Then
                    .SeqskCd = m_SelLst(0).SEQSK_CD
                Else
                    For intCnt As Integer = 0 To m_SelLst.Count - 1
                        If intCnt <> 0 Then
                            .SeqskCd &= ","
                        End If
                        '得意先コード
                        .SeqskCd &= "'" & m_SelLst(intCnt).SEQSK_CD & "'"
                    Next
                End If

                ' The closing-date range is a single day, the date typed in txtSimeYmd.
                .SimeYmd_Fr = txtSimeYmd.Text
                .SimeYmd_To = .SimeYmd_Fr

            End With

            '削除対象の消費税伝票を取得する
            intRet = m_clsUri.GetDenpyoLst(lstDenyo, PO_ErrMsg, True)
            ' 0 means slips were found and each one is deleted; 15 means none exist, which is not
            ' an error and lets processing continue; any other code aborts.
            Select Case intRet
                Case 0
                    For intCnt As Integer = 0 To lstDenyo.Count - 1
                        Dim DelUriHd As CLS_D11_Uri.gtypUriHd = lstDenyo(intCnt)

                        '消費税伝票削除
                        OneUriHd = DelUriHd.Clone()
                        ' Each slip is marked Del and passed to DeleteOneDenpyo_IkkatuZei; the
                        ' first non-zero result stops the loop and returns -255, leaving any later
                        ' slips undeleted.
                        OneUriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        intRet = m_clsUri.DeleteOneDenpyo_IkkatuZei(OneUriHd, PI_MntYmd, False, PO_ErrMsg, False)

                        If intRet <> 0 Then
                            Return intRtn
                        End If
                    Next

                Case 15 '消費税伝票が無い場合
                Case Else
                    Return intRtn
            End Select

            ' The query sums tax per customer, tax rate and tax code from work rows with DATA_FL 2
            ' for this terminal and company, skipping rows where both amounts are zero; e.g. two
            ' rows at one rate and code with IKKATUZEI 100 and 50 and HASU_ZEI 1 and 0 become one
            ' row of 150 and 1.
            Dim sql As StringBuilder
            sql = New StringBuilder()
            sql.Length = 0
            sql.Append("SELECT ")
            sql.Append(" SEQSK_CD, ZEIRIT, KAZEI_CD, SUM(IKKATUZEI) AS IKKATUZEI, SUM(HASU_ZEI) AS HASU_ZEI ")
            sql.Append("FROM ")
            sql.Append(" WLU10_SEIQ_SIME_2 ")
            sql.Append("WHERE")
            sql.Append(" DATA_FL = 2 AND ")
            sql.Append(" NOT (IKKATUZEI = 0 AND HASU_ZEI = 0 ) AND ")
            ' GENKAKE_FL is compared with the enum's integer value, so only rows of this pass's
            ' cash or credit kind are summed.
            sql.Append(" GENKAKE_FL = " & CInt(PI_GenkakeFl) & " AND ")
            ' Single quotes in the terminal and company IDs are doubled so the SQL literals stay
            ' well formed.
            sql.Append(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sql.Append("GROUP BY SEQSK_CD, KAZEI_CD, ZEIRIT ")

            '消費税伝票データの内容を取得する
            Dim ds As New DataSet
            ' A negative result from ExecuteAdapter is treated as a read failure.
            If gcnnMain.ExecuteAdapter(sql.ToString, ds, "") < 0 Then
                PO_ErrMsg = "ワークテーブルの読み込みに失敗しました"
                Return intRtn
            End If

            ' With no tax rows, the old slips are already gone at this point and the method
            ' succeeds without inserting any.
            If ds.Tables(0).Rows.Count = 0 Then
                intRtn = 0
                Return intRtn
            End If

            ' The loop follows m_SelLst order; a customer with no summed rows gets no slip but
            ' still advances the progress bar.
            For intSelCnt As Integer = 0 To m_SelLst.Count - 1

                ' DataTable.Select filters the already loaded rows in memory, and quotes in the
                ' customer code are doubled for the filter expression.
                Dim dr2() As DataRow = ds.Tables(0).Select("SEQSK_CD = '" & Replace(m_SelLst(intSelCnt).SEQSK_CD, "'", "''") & "'")

                If dr2.Length > 0 Then
                    '消費税伝票データ作成
                    intRet = MakeUriStruct(m_SelLst(intSelCnt), PI_GenkakeFl, dr2, OneUriHd, PO_ErrMsg)
                    If intRet <> 0 Then
                        Return intRtn
                    End If

                    '消費税伝票データ登録
                    intRet = m_clsUri.InsertOneDenpyo_IkkatuZei(OneUriHd, PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, False)
                    If intRet <> 0 Then
                        Return intRtn
                    End If
                End If
                '処理中プログレスバーカウントアップ
                m_frmSyori.CountUp(intProgressBarStep)
                ' DoEvents lets the progress form repaint and register a Cancel click; cancelling
                ' returns -255 with the slips of processed customers kept.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました"
                    Return intRtn
                End If
            Next

            intRtn = 0

        Catch ex As Exception
            ' On an exception, the message is followed by the type and name of this method taken
            ' from stack frame 0, and intRtn remains -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                            & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                            & .GetMethod().Name
            End With

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 消費税回収予定データ作成 一括
    ''' </summary>
    ''' <param name="PI_MntYmd">処理年月</param>
    ''' <param name="PO_SaiWrnMsg">再計算警告メッセージ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常, -255=異常, 15=データ不足</returns>
    ''' <remarks></remarks>
    Private Function Insert_R13_KAISYU_YOTEI(
                                             ByVal PI_MntYmd As String,
                                             ByRef PO_SaiWrnMsg As String,
                                             ByRef PO_ErrMsg As String) As Integer

        '返り値
        Dim intRtn As Integer = -255 '返り値
        ' intRet holds callee results, while intRtn keeps -255 until the end so that any early
        ' Return reports failure.
        Dim intRet As Integer

        Dim sql As New StringBuilder
        Dim Kaisyu As New CLS_M23_Kaisyu.gtypKaisyu
        Dim err As Com01Def.Com01Err

        Dim strTokuId As String = ""
        ' The collection-plan pass always uses progress step 4.
        Dim intProgressBarStep As Integer = 4

        Try
            PO_SaiWrnMsg = ""
            PO_ErrMsg = ""

            Dim strSEQSK_CDs As String = "" '条件用の請求先コード一覧

            ' Builds a quoted, quote-escaped comma list of the selected codes for the IN clauses
            ' below, e.g. A and B give 'A','B'.
            For intCnt As Integer = 0 To m_SelLst.Count - 1
                If intCnt <> 0 Then
                    strSEQSK_CDs &= ","
                End If
                strSEQSK_CDs &= "'" & Replace(m_SelLst(intCnt).SEQSK_CD, "'", "''") & "'"
            Next

            sql.Length = 0

            '回収予定データを削除（対象 請求先で回収予定データは一旦すべて削除する
            sql.AppendLine("DELETE FROM R13_KAISYU_YOTEI ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" SEQSK_CD IN ")
            sql.AppendLine("   (SELECT SEQSK_CD FROM WLU10_SEIQ_SIME_2 ")
            sql.AppendLine("    WHERE ")
            sql.AppendLine("     DATA_FL = 1 AND ")
            sql.AppendLine("     TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            sql.AppendLine("     KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') AND ")
            ' Com06_DDto99 converts the screen date before it is compared with SIME_YMD; the same
            ' conversion is used in every date condition below and on the slips MakeUriStruct
            ' stores.
            sql.AppendLine(" SIME_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' A Com01Err.Inv result from RunSql returns 15 with no message; any other non-Ok
            ' result is reported as a delete failure.
            err = gcnnMain.RunSql(sql.ToString, 0)

            If err <> Com01Def.Com01Err.Ok Then
                If err = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                    Return intRtn
                End If
                PO_ErrMsg = "回収予定データ削除に失敗しました。"
                Return intRtn
            End If

            '請求先毎の合計金額と請求残高を取得する
            sql.Length = 0
            ' The outer query sums three UNION ALL parts per customer: tax-slip totals, totals of
            ' other posted slips, and the billing balance, with each part putting 0 in the column
            ' it does not supply.
            sql.AppendLine("SELECT ")
            sql.AppendLine("A.SEQSK_CD, ")
            sql.AppendLine("SUM(A.GOUKEI_KIN) AS GOUKEI_KIN, ")
            sql.AppendLine("SUM(A.SEIQ_ZAN) AS SEIQ_ZAN ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" ( ")
            '追加したまま計算していない場合は、D11のデータより合計金額を取得する
            If chkKaisyuOnly.Checked OrElse chkNotRecalc_IkkatuZei.Checked Then
                sql.AppendLine("SELECT  ")
                sql.AppendLine(" SEQSK_CD, SUM(ISNULL(ZEIOFF,0) + ISNULL(IKKATUZEI,0)) AS GOUKEI_KIN ")
                sql.AppendLine(" , 0 AS SEIQ_ZAN ")
                sql.AppendLine("FROM ")
                sql.AppendLine(" D11_URI_HD AS UH ")
                sql.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
                sql.AppendLine("   UB.DATA_NO = UH.DATA_NO  ")
                sql.AppendLine("   AND UB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" UH.SEQSK_CD IN (" & strSEQSK_CDs & ") AND ")
                sql.AppendLine(" UH.SIME_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
                sql.AppendLine(" UH.TAX_PROC_FL = " & genmTaxProcFl.SeiqSoto & " AND ")
                sql.AppendLine(" UH.GENKAKE_FL IN (" & genmGenKakeFl.Kake & "," & genmGenKakeFl.Mae & ") AND ")
                sql.AppendLine(" UH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                sql.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sql.AppendLine("GROUP BY ")
                sql.AppendLine(" UH.SEQSK_CD ")
            Else '実計算して登録していた時は、ワークテーブルのデータより合計金額を取得する
                sql.AppendLine("SELECT  ")
                ' Here ZEIOFF and IKKATUZEI are added per work row, and the outer SUM totals them
                ' per customer.
                sql.AppendLine(" SEQSK_CD, (ZEIOFF + IKKATUZEI) AS GOUKEI_KIN ")
                sql.AppendLine(" , 0 AS SEIQ_ZAN ")
                sql.AppendLine("FROM WLU10_SEIQ_SIME_2 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" DATA_FL = 2 AND ")
                sql.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            End If

            sql.AppendLine("UNION ALL ")

            '追加したデータを対象にする
            sql.AppendLine("SELECT  ")
            ' This part adds posted credit or advance slips whose tax processing is anything
            ' except SeiqSoto; IsNull turns a header without a matching body line into 0.
            sql.AppendLine(" UH.SEQSK_CD, IsNull((UB.ZEIOFF + UB.IKKATUZEI),0) AS GOUKEI_KIN ")
            sql.AppendLine(" , 0 AS SEIQ_ZAN ")
            sql.AppendLine("FROM  ")
            sql.AppendLine(" D11_URI_HD AS UH  ")
            sql.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            sql.AppendLine(" UB.DATA_NO = UH.DATA_NO AND ")
            sql.AppendLine(" UB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" UH.SEQSK_CD IN (" & strSEQSK_CDs & ") AND ")
            sql.AppendLine(" UH.SIME_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            sql.AppendLine(" UH.TAX_PROC_FL <> " & genmTaxProcFl.SeiqSoto & " AND ")
            sql.AppendLine(" UH.GENKAKE_FL IN (" & genmGenKakeFl.Kake & "," & genmGenKakeFl.Mae & ") AND ")
            sql.AppendLine(" UH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
            sql.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            sql.AppendLine("UNION ALL ")

            '請求残高を対象にする
            sql.AppendLine("SELECT  ")
            ' The balance is the M63 opening balance plus R12 bills posted after ST_SEZN_YMD up to
            ' the closing date; e.g. 10000 opening plus bills of 3000 and 2000 gives SEIQ_ZAN
            ' 15000.
            sql.AppendLine(" WK10_1.SEQSK_CD, ")
            sql.AppendLine(" 0 AS GOUKEI_KIN, ")
            sql.AppendLine("  (IsNull(M63.ST_SEZN_KIN, 0) + SUM(IsNull(R12.ZEIOFF + R12.IKKATUZEI, 0)) ) AS SEIQ_ZAN ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" WLU10_SEIQ_SIME_2 AS WK10_1 ")
            sql.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON")
            sql.AppendLine("  M63.SEQSK_CD = WK10_1.SEQSK_CD AND M63.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sql.AppendLine(" LEFT JOIN R12_SEIQ AS R12 ON ")
            sql.AppendLine("  R12.SEQSK_CD = M63.SEQSK_CD AND ")
            sql.AppendLine("  R12.SEIQ_YMD > M63.ST_SEZN_YMD AND ")
            sql.AppendLine("  R12.SEIQ_YMD <= '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            sql.AppendLine("  R12.KEIJO_FL = 1 AND ")
            sql.AppendLine("  R12.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine("  WK10_1.DATA_FL = 1 AND ")
            sql.AppendLine("  WK10_1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            sql.AppendLine("  WK10_1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' Grouping also by ST_SEZN_KIN lets the opening balance appear unaggregated beside the
            ' SUM of the R12 amounts.
            sql.AppendLine(" GROUP BY WK10_1.SEQSK_CD, M63.ST_SEZN_KIN ")
            sql.AppendLine(") AS A ")

            sql.AppendLine("GROUP BY SEQSK_CD  ")
            sql.AppendLine("ORDER BY SEQSK_CD  ")

            Dim ds As New DataSet
            ' As with the delete, Com01Err.Inv returns 15 without a message and any other failure
            ' reports a read error.
            err = gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
            If err <> Com01Def.Com01Err.Ok Then
                If err = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "請求締切ワークの読み込みに失敗しました"
                End If
                Return intRtn
            End If

            'プログレスバー表示
            m_frmSyori.ShowProgress(intProgressBarStep, 0, m_SelLst.Count)

            ' An empty result means there is nothing to plan, which counts as success.
            If ds.Tables(0).Rows.Count = 0 Then
                '0件の場合は正常終了
                intRtn = 0
                Return intRtn
            End If

            For intSelCnt As Integer = 0 To m_SelLst.Count - 1

                Dim dr2() As DataRow = ds.Tables(0).Select("SEQSK_CD = '" & Replace(m_SelLst(intSelCnt).SEQSK_CD, "'", "''") & "'")

                If dr2.Length > 0 Then
                    ' A customer whose total and balance are both zero gets no plan row but still
                    ' advances the progress bar.
                    If CDec(dr2(0).Item("GOUKEI_KIN")) <> 0 OrElse CDec(dr2(0).Item("SEIQ_ZAN")) <> 0 Then
                        ' FK01_CheckSimeYmd sets strTokuId; a result of 0 with a blank strTokuId
                        ' means no collection method exists for this closing date, so the method
                        ' stops with an explanatory message.
                        intRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SelLst(intSelCnt).SimeYmdChkArgs, strTokuId, "", PO_ErrMsg)
                        Select Case intRet
                            Case 0
                                '締日チェック結果が回収方法設定無しの場合
                                If strTokuId.Trim = "" Then
                                    '返り値をデータ不足にする
                                    PO_ErrMsg = "この締日に対応する回収方法が設定されていないため、" & vbCrLf _
                                            & "回収予定データを作成できません。" & vbCrLf _
                                            & "（請求先コード[" & m_SelLst(intSelCnt).SEQSK_CD.Trim & "]）" & vbCrLf _
                                            & vbCrLf & "一旦、この画面を終了し、[メニュー]→[得意先登録]で" & vbCrLf _
                                            & "得意先登録画面を開き、締日に対応する回収方法が" & vbCrLf _
                                            & "全て設定されているか確認して下さい。"
                                    Return intRtn
                                End If
                            ' -100 gets a message naming the customer, and any other non-zero code
                            ' returns with whatever message the check itself set.
                            Case -100
                                '締日チェック結果がエラーの場合
                                PO_ErrMsg = "得意先マスタの締日と売上伝票の請求締日が一致しないものがあります。" & vbCrLf _
                                                & "（請求先コード[" & m_SelLst(intSelCnt).SEQSK_CD.Trim & "]）" & vbCrLf _
                                                & vbCrLf & "一旦、この画面を終了し、[メニュー]→[売上入力]で" & vbCrLf _
                                                & "売上入力画面を開き、上記請求先の売上伝票の請求締日を" & vbCrLf _
                                                & "得意先マスタの締日と一致するよう修正して下さい。"
                                Return intRtn
                            Case Else
                                Return intRtn
                        End Select

                        ' GetOneKaisyu chooses the collection terms for strTokuId by the total
                        ' amount; 15 means no terms cover that amount, and its message is replaced
                        ' by one naming the code and amount.
                        intRet = m_clsKaisyu.GetOneKaisyu(strTokuId, CDec(dr2(0).Item("GOUKEI_KIN")), Kaisyu, PO_ErrMsg)
                        If intRet <> 0 Then
                            If intRet = 15 Then
                                '返り値をデータ不足にする
                                PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf _
                                                & "回収予定データを作成できません。" & vbCrLf _
                                                & "（回収方法コード[" & strTokuId & "]　" _
                                                & "対象金額[" & CDec(dr2(0).Item("GOUKEI_KIN")) & "]）" & vbCrLf _
                                                & vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf _
                                                & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" _
                                                & vbCrLf & "範囲内になるデータが登録されているか確認して下さい。"
                            End If
                            Return intRtn
                        End If
                        ' The plan row receives the company, customer, closing date, total, chosen
                        ' terms and balance; a failure stops the loop with earlier rows kept.
                        intRet = m_clsUri.InsertKaisyuYoteiDataToDB(gstrKaiCd, m_SelLst(intSelCnt).SEQSK_CD, txtSimeYmd.Text, CDec(dr2(0).Item("GOUKEI_KIN")), Kaisyu, PI_MntYmd, False, PO_ErrMsg, 0, CDec(dr2(0).Item("SEIQ_ZAN")))
                        If intRet <> 0 Then
                            Return intRtn
                        End If
                    End If
                End If

                ' Progress, DoEvents and the cancel check follow each customer, as in the tax-slip
                ' pass.
                m_frmSyori.CountUp(intProgressBarStep)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました"
                    Return intRtn
                End If
            Next

            intRtn = 0

        Catch ex As Exception
            ' The exception message is extended with this method's type and name, and -255 is
            ' returned.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                            & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                            & .GetMethod().Name
            End With

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 消費税伝票更新
    ''' </summary>
    ''' <param name="P_OneHd"></param>
    ''' <param name="PI_SelData"></param>
    ''' <param name="PI_GenkakeFl"></param>
    ''' <param name="PI_Zei"></param>
    ''' <param name="PI_IkkatuZei"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateUriStruct(
        ByRef P_OneHd As CLS_D11_Uri.gtypUriHd,
        ByVal PI_SelData As typResult,
        ByVal PI_GenkakeFl As genmGenKakeFl,
        ByVal PI_Zei As Decimal,
        ByVal PI_IkkatuZei As Decimal,
        ByRef PO_ErrMsg As String) As Integer

        '返り値
        Dim intRtn As Integer = -255 '返り値

        ' Working copy of the slip's first body line.
        Dim OneUriBd As New CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""

            ' The slip date is the closing date, and the settlement and monthly closing dates are
            ' then derived from it.
            P_OneHd.DEN_YMD = txtSimeYmd.Text '伝票日付 

            '決算日を計算する
            FK01_CalcKessanYmd(P_OneHd.DEN_YMD, P_OneHd.SETL_YMD)

            '月次締日を計算する
            FK01_CalcMonSimYmd(P_OneHd.DEN_YMD, P_OneHd.MON_SIMYMD)

            P_OneHd.TIKU_CD = PI_SelData.TIKU_CD '地区CD
            P_OneHd.SEQSK_CD = PI_SelData.SEQSK_CD '請求先コード 
            ' The customer code is set to the billing code, so the slip is filed under the billing
            ' customer itself.
            P_OneHd.TOKSK_CD = PI_SelData.SEQSK_CD '得意先コード 
            P_OneHd.TOKSK_NM1 = PI_SelData.SEQSK_NM1 'ＳＴ得意先名１ 
            P_OneHd.TOKSK_NM2 = PI_SelData.SEQSK_NM2  'ＳＴ得意先名２
            P_OneHd.GENKAKE_FL = PI_GenkakeFl '現金売掛区分 
            P_OneHd.TAX_PROC_FL = genmTaxProcFl.SeiqSoto '税処理区分
            P_OneHd.TAN_CD = PI_SelData.EIG_TNT_CD '営業担当者コード 
            P_OneHd.BUKA_CD = PI_SelData.M29_BUKA_CD '部課コード 
            P_OneHd.JIGYOU_CD = PI_SelData.M28_JIGYOU_CD '事業コード 
            P_OneHd.SIME_YMD = Com06_DDto99(txtSimeYmd.Text) '締日 
            P_OneHd.KEIJO_FL = genmKeijoFl.Sumi '計上区分
            P_OneHd.TEKI_NM1 = C_IKKATUZEI_TEKI_NM1 '摘要１
            '赤黒転記区分が有りで転送区分が済の場合、「変更」に置き換える
            If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari AndAlso _
                P_OneHd.TENSO_FL = genmTensoFl.Sumi Then
                P_OneHd.TENSO_FL = genmTensoFl.Henko '転送区分
            End If
            P_OneHd.SEIQ_FL = 0
            P_OneHd.INPMAN = gstrInpMan  '入力者 
            P_OneHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

            '明細情報
            OneUriBd = P_OneHd.Bd(0)

            OneUriBd.LINE_NO = gunyTAX_LAST_LINE_NO '行番号

            ' Advance (Mae) slips use division code 992 and every other kind uses 991, the same
            ' rule MakeUriStruct applies.
            If PI_GenkakeFl = genmGenKakeFl.Mae Then
                OneUriBd.DENKU_CD = "992" '伝区CD
            Else
                OneUriBd.DENKU_CD = "991" '伝区CD
            End If
            OneUriBd.HIN_CD = gunyZEI_CD   '品CD 
            OneUriBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI '品名１
            OneUriBd.HIN_SYU_CD = m_sHinSyuCd_Zei '品種CD 
            OneUriBd.KAZEI_CD = "" '課税CD 
            OneUriBd.ZEIRIT = 0 '税率
            OneUriBd.ZEI = PI_Zei '税金額
            OneUriBd.IKKATUZEI = PI_IkkatuZei '一括消費税
            OneUriBd.INPMAN = gstrInpMan  '入力者 
            OneUriBd.CNTER = -1  '中継伝票行番号
            OneUriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

            ' The edited line is stored back into Bd(0), so the change holds whether the element
            ' type is a value type or a reference type.
            P_OneHd.Bd(0) = OneUriBd

            intRtn = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                            & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                            & .GetMethod().Name
            End With

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 消費税伝票作成
    ''' </summary>
    ''' <param name="PI_SelData"></param>
    ''' <param name="PI_GenkakeFl"></param>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_OneHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeUriStruct(
        ByVal PI_SelData As typResult,
        ByVal PI_GenkakeFl As genmGenKakeFl,
        ByVal PI_dr() As DataRow,
        ByRef PO_OneHd As CLS_D11_Uri.gtypUriHd,
        ByRef PO_ErrMsg As String) As Integer

        '返り値
        Dim intRtn As Integer = -255 '返り値

        ' One body buffer is reused, and it is re-initialized for each row.
        Dim OneUriBd As New CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""

            ' Initialize resets the header passed in, so values from a previously built or deleted
            ' slip do not carry over.
            PO_OneHd.Initialize()

            PO_OneHd.KAISYA_CD = gstrKaiCd
            ' DATA_NO 0 together with the Add instruction marks a new slip, and the DEN_NO of
            ' 999999999 set below is what the deletion search looks for.
            PO_OneHd.DATA_NO = 0
            PO_OneHd.DEN_YMD = txtSimeYmd.Text '伝票日付 
            '決算日を計算する
            FK01_CalcKessanYmd(PO_OneHd.DEN_YMD, PO_OneHd.SETL_YMD)
            '月次締日を計算する
            FK01_CalcMonSimYmd(PO_OneHd.DEN_YMD, PO_OneHd.MON_SIMYMD)

            PO_OneHd.TIKU_CD = PI_SelData.TIKU_CD '地区CD
            PO_OneHd.DEN_NO = 999999999 '伝票NO
            PO_OneHd.SEQSK_CD = PI_SelData.SEQSK_CD '請求先コード 
            PO_OneHd.TOKSK_CD = PI_SelData.SEQSK_CD '得意先コード 
            PO_OneHd.TOKSK_NM1 = PI_SelData.SEQSK_NM1 'ＳＴ得意先名１ 
            PO_OneHd.TOKSK_NM2 = PI_SelData.SEQSK_NM2  'ＳＴ得意先名２
            PO_OneHd.GENKAKE_FL = PI_GenkakeFl '現金売掛区分 
            PO_OneHd.TAX_PROC_FL = genmTaxProcFl.SeiqSoto '税処理区分
            PO_OneHd.TAN_CD = PI_SelData.EIG_TNT_CD '営業担当者コード 
            PO_OneHd.BUKA_CD = PI_SelData.M29_BUKA_CD '部課コード 
            PO_OneHd.JIGYOU_CD = PI_SelData.M28_JIGYOU_CD '事業コード 
            PO_OneHd.SIME_YMD = Com06_DDto99(txtSimeYmd.Text) '締日 
            PO_OneHd.KEIJO_FL = genmKeijoFl.Sumi '計上区分
            PO_OneHd.TEKI_NM1 = C_IKKATUZEI_TEKI_NM1 '摘要１
            PO_OneHd.CHECK_FL = 1 'チェック済区分
            PO_OneHd.DEN_FL = 1 '伝票区分
            PO_OneHd.SEIQ_FL = 0
            PO_OneHd.INPMAN = gstrInpMan  '入力者 
            PO_OneHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' MEI_SEQ starts at 1 and LINE_NO at gunyTAX_LAST_LINE_NO, both rising by one per row;
            ' with two rows and a start of n, the lines get 1, 2 and n, n+1.
            Dim intMeiSeq As Integer = 1 '明細SEQ：１から
            Dim LineNo As Integer = gunyTAX_LAST_LINE_NO

            For intCnt As Integer = 0 To PI_dr.Length - 1

                OneUriBd.Initialize() '初期化
                OneUriBd.MEI_SEQ = intMeiSeq '明細SEQ
                intMeiSeq += 1
                OneUriBd.LINE_NO = LineNo '行番号
                LineNo += 1
                If PI_GenkakeFl = genmGenKakeFl.Mae Then
                    OneUriBd.DENKU_CD = "992" '伝区CD
                Else
                    OneUriBd.DENKU_CD = "991" '伝区CD
                End If
                OneUriBd.HIN_CD = gunyZEI_CD   '品CD 
                OneUriBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI '品名１
                OneUriBd.HIN_SYU_CD = m_sHinSyuCd_Zei '品種CD 
                ' Tax code, rate and both amounts come from one grouped row, with HASU_ZEI stored
                ' as ZEI; a conversion error lands in the Catch and returns -255.
                OneUriBd.KAZEI_CD = CStr(PI_dr(intCnt).Item("KAZEI_CD")) '課税CD 
                OneUriBd.ZEIRIT = CInt(PI_dr(intCnt).Item("ZEIRIT")) '税率
                OneUriBd.ZEI = CDec(PI_dr(intCnt).Item("HASU_ZEI")) '税金額
                OneUriBd.IKKATUZEI = CDec(PI_dr(intCnt).Item("IKKATUZEI"))  '一括消費税
                OneUriBd.INPMAN = gstrInpMan  '入力者 
                OneUriBd.CNTER = -1  '中継伝票行番号
                OneUriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                PO_OneHd.Bd.Add(OneUriBd)
            Next

            intRtn = 0

        Catch ex As Exception
            ' The exception message is extended with this method's type and name, and intRtn stays
            ' -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                            & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                            & .GetMethod().Name
            End With

        End Try

        Return intRtn

    End Function

End Class
