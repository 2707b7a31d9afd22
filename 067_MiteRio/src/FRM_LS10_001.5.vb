' Builds per-tax-rate totals in the work table WLS10_SIHA_SIME_2, turns them into bulk-tax
' vouchers, and adds closing records to LS10_SIHA, for the entries in m_SelLst under the current
' gstrTanmatu and gstrKaiCd. MakeWLS10_SIHA_SIME_2 must run first. It writes one DATA_FL=1 row per
' selected entry, then DATA_FL=2 rows holding summed ZEIOFF/ZEI amounts, the rounded bulk tax and
' the fraction tax. UpdateIkkatuZeiDenpyo_Ikkatu deletes the existing bulk-tax vouchers and
' rebuilds them from the DATA_FL=2 rows. Insert_LS10_SIHA_Ikkatu reads the DATA_FL=1 rows. Every
' method shares the m_frmSyori progress/cancel dialog and returns RTN_OK only when it completes,
' otherwise a nonzero code plus a message.
Option Explicit On

Imports GrapeCity.Win.Editors

Imports MiteRio.CLS_D31_Sir
Imports MiteRio.CLS_D32_Sir

Imports MiteRio.FKDef

Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

#Region "メンバー変数"

#End Region

#Region "★一括処理（支払/請求/売上/受取）"
    ''' --------------------------------------------------------
    ''' <summary>
    ''' 消費税ワークテーブルに税率区分＆買掛/未払ごとの合計データを作成 ★一括処理（支払）
    ''' </summary>
    ''' <param name="PO_ErrMsg">   (OUT)エラーメッセージ</param>
    ''' <returns>0:正常　0以外:エラー</returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------
    Private Function MakeWLS10_SIHA_SIME_2(ByRef PO_ErrMsg As String) As Integer

        Dim strSQLw As New System.Text.StringBuilder            'SQL文
        Dim intSqlRet As Com01Def.Com01Err
        ' Result code. It stays -255 on cancel, exception or plain SQL failure, becomes 15 when
        ' RunSql reports Com01Err.Inv (with no message set), and becomes RTN_OK only after every
        ' step succeeds.
        Dim intRtn As Integer = -255

        Dim intCheck As Integer = 0
        ' Matches the six CountUp calls below, one after each SQL stage, so the bar reaches its
        ' end exactly when the last update finishes.
        Dim intMax As Integer = 6

        Try
            PO_ErrMsg = ""

            'プログレスバー設定
            m_frmSyori.ShowProgress(intCheck, 0, intMax)

            '（１）ワークテーブルクリア　START

            strSQLw.Length = 0
            ' Only this terminal's and company's rows are removed. The aggregate join below
            ' therefore sees only the rows this run inserts, and other terminals sharing the table
            ' are untouched.
            strSQLw.Append("DELETE FROM WLS10_SIHA_SIME_2 WHERE TANID = '" + gstrTanmatu + "' AND KAISYA_CD = '" + gstrKaiCd + "'")
            intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
            ' The clear and the per-entry inserts fail only on a negative RunSql result, while the
            ' later statements treat any nonzero result as a failure.
            If intSqlRet < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                GoTo Proc_End
            End If

            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                ' A cancel sets only the message and leaves intRtn at -255, so the caller sees it
                ' as a failed run.
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If

            ' Writes one DATA_FL=1 row per selected entry, copying CNTER into SIRSK_CNTER plus
            ' TAX_HSU_FL. The aggregate query reads SIHSK_CD and TAX_HSU_FL from these rows, so
            ' this loop must finish before it runs.
            For i As Integer = 0 To m_SelLst.Count - 1
                strSQLw.Length = 0
                strSQLw.AppendLine("INSERT INTO WLS10_SIHA_SIME_2 ")
                strSQLw.AppendLine("(TANID, KAISYA_CD, SIHSK_CD, DATA_FL, SIRSK_CNTER, TAX_HSU_FL) VALUES ")
                strSQLw.AppendLine("('" + gstrTanmatu + "','" + gstrKaiCd + "','" + m_SelLst(i).SIHSK_CD + "',1 ," + CStr(m_SelLst(i).CNTER) + "," + CStr(m_SelLst(i).TAX_HSU_FL) + ")")
                intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
                If intSqlRet < 0 Then
                    PO_ErrMsg = "ワークテーブルの支払先コード追加に失敗しました"
                    GoTo Proc_End
                End If
            Next
            '（１）ワークテーブルクリア　END

            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If

            '（２）４）５）６）７）作成 （ワーク）
            strSQLw.Length = 0
            ' Inserts the DATA_FL=2 rows into the same table that the SELECT reads as WK. At that
            ' moment the table holds only the DATA_FL=1 rows written above for this TANID and
            ' KAISYA_CD.
            strSQLw.AppendLine("INSERT INTO WLS10_SIHA_SIME_2 ")
            strSQLw.AppendLine("(TANID, KAISYA_CD,  ")
            strSQLw.AppendLine(" DATA_FL, ")
            strSQLw.AppendLine(" SIHSK_CD, ")
            strSQLw.AppendLine(" GENKAKE_FL, ")
            strSQLw.AppendLine(" TAX_HSU_FL,")
            strSQLw.AppendLine(" ZEIRIT, ")
            strSQLw.AppendLine(" KAZEI_CD, ")
            strSQLw.AppendLine(" ZEIOFF_KAIK, ")
            strSQLw.AppendLine(" ZEI_KAIK,  ")
            strSQLw.AppendLine(" ZEIOFF_MIHA, ")
            strSQLw.AppendLine(" ZEI_MIHA  ")
            strSQLw.AppendLine(" ) ")

            strSQLw.AppendLine(" -------②　税率別　金額集計　ここから")
            strSQLw.AppendLine(" SELECT ")
            strSQLw.AppendLine(" '" + gstrTanmatu + "','" + gstrKaiCd + "', ")
            ' Literal DATA_FL value 2 marks the aggregated rows. The later UPDATEs and the voucher
            ' query filter on it.
            strSQLw.AppendLine(" 2,")
            strSQLw.AppendLine("  A1.SIHSK_CD, ")
            strSQLw.AppendLine("  A1.GENKAKE_FL, ")
            strSQLw.AppendLine("  A1.TAX_HSU_FL, ")
            strSQLw.AppendLine("  A1.ZEIRIT, ")
            strSQLw.AppendLine("  A1.KAZEI_CD, ")
            strSQLw.AppendLine("  SUM(A1.ZEIOFF_KAIK) AS ZEIOFF_KAIK, ")
            strSQLw.AppendLine("  SUM(A1.ZEI_KAIK) AS ZEI_KAIK, ")
            strSQLw.AppendLine("  SUM(A1.ZEIOFF_MIHA) AS ZEIOFF_MIHA, ")
            strSQLw.AppendLine("  SUM(A1.ZEI_MIHA) AS ZEI_MIHA ")
            strSQLw.AppendLine(" FROM ")
            strSQLw.AppendLine(" ")
            strSQLw.AppendLine(" -------①　未払/買掛　金額集計　ここから")
            strSQLw.AppendLine(" (")
            strSQLw.AppendLine(" SELECT ")
            strSQLw.AppendLine(" A2.SIHSK_CD,")
            strSQLw.AppendLine(" A2.GENKAKE_FL, ")
            strSQLw.AppendLine(" A2.TAX_HSU_FL,")
            strSQLw.AppendLine(" A2.ZEIRIT AS ZEIRIT, ")
            strSQLw.AppendLine(" A2.KAZEI_CD AS KAZEI_CD, ")
            strSQLw.AppendLine(" SUM(A2.ZEIOFF_KAIK) AS ZEIOFF_KAIK, ")
            strSQLw.AppendLine(" SUM(A2.ZEI_KAIK)  AS ZEI_KAIK, ")
            strSQLw.AppendLine(" SUM(A2.ZEIOFF_MIHA) AS ZEIOFF_MIHA, ")
            strSQLw.AppendLine(" SUM(A2.ZEI_MIHA)  AS ZEI_MIHA")
            strSQLw.AppendLine(" FROM  ")
            strSQLw.AppendLine(" ")

            strSQLw.AppendLine(" (")

            ' Emits two subqueries joined by UNION: the first pass covers lines whose DENKU_CD
            ' differs from '114', the second covers only '114' lines.
            For i As Integer = 0 To 1
                If i = 1 Then
                    strSQLw.AppendLine(" ")
                    strSQLw.AppendLine(" UNION ")
                    strSQLw.AppendLine(" ")
                End If

                strSQLw.AppendLine(" (")

                strSQLw.AppendLine(" SELECT ")
                strSQLw.AppendLine(" WK.SIHSK_CD,")
                strSQLw.AppendLine(" SH.GENKAKE_FL, ")
                strSQLw.AppendLine(" WK.TAX_HSU_FL,")
                strSQLw.AppendLine(" SB.ZEIRIT AS ZEIRIT, ")
                strSQLw.AppendLine(" SB.KAZEI_CD AS KAZEI_CD, ")

                ' Each pass fills one column pair and zeroes the other, so a line is summed into
                ' either _KAIK or _MIHA, never both.
                If i = 0 Then
                    '未払いでない時、選択された締日の税集計をする
                    strSQLw.AppendLine(" SUM(SB.ZEIOFF) AS ZEIOFF_KAIK, ")
                    strSQLw.AppendLine(" SUM(SB.ZEI) AS ZEI_KAIK, ")
                    strSQLw.AppendLine(" 0 AS ZEIOFF_MIHA, ")
                    strSQLw.AppendLine("0 AS ZEI_MIHA ")
                Else
                    strSQLw.AppendLine(" 0 AS ZEIOFF_KAIK, ")
                    strSQLw.AppendLine("0 AS ZEI_KAIK, ")
                    strSQLw.AppendLine(" SUM(SB.ZEIOFF) AS ZEIOFF_MIHA, ")
                    strSQLw.AppendLine(" SUM(SB.ZEI) AS ZEI_MIHA ")
                End If

                strSQLw.AppendLine("FROM ")
                strSQLw.AppendLine(" WLS10_SIHA_SIME_2 AS WK ")
                strSQLw.AppendLine(" INNER JOIN D31_SIR_HD AS SH ON ")
                strSQLw.AppendLine("  (SH.SIHSK_CD = WK.SIHSK_CD AND ")
                strSQLw.AppendLine("   SH.KAISYA_CD = '" + gstrKaiCd + "') ")
                strSQLw.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
                strSQLw.AppendLine("  (SB.DATA_NO = SH.DATA_NO AND ")
                strSQLw.AppendLine("   SB.KAISYA_CD = '" + gstrKaiCd + "') ")
                strSQLw.AppendLine("WHERE ")

                If i = 0 Then
                    ' Splits the lines by DENKU_CD. A line coded '114' goes to
                    ' ZEIOFF_MIHA/ZEI_MIHA, and every other code goes to ZEIOFF_KAIK/ZEI_KAIK.
                    strSQLw.AppendLine(" SB.DENKU_CD <> '114' AND ")
                Else
                    strSQLw.AppendLine(" SB.DENKU_CD = '114' AND ")
                End If

                strSQLw.AppendLine(" WK.TANID = '" + gstrTanmatu + "' AND ")
                ' Headers must match the chosen closing date exactly. When txtKariSimeYmd has a
                ' value, DEN_YMD is also capped at that date, otherwise there is no upper bound.
                strSQLw.AppendLine(" SH.SIME_YMD = '" + Com06_DDto99(txtSimeYmd.Text) + "' AND ")
                If txtKariSimeYmd.Value IsNot Nothing Then strSQLw.AppendLine(" SH.DEN_YMD <= '" + txtKariSimeYmd.Text + "' AND ")
                strSQLw.AppendLine(" SH.TAX_PROC_FL = " + CStr(FKDef.genmTaxProcFl.SeiqSoto) + " AND ")
                strSQLw.AppendLine(" SH.GENKAKE_FL IN (" + CStr(FKDef.genmGenKakeFl.Kake) + ") AND ")
                strSQLw.AppendLine(" SH.KEIJO_FL = " + CStr(FKDef.genmKeijoFl.Sumi) + " AND ")
                ' Lines numbered at or above gunyTAX_LAST_LINE_NO are left out of the sums.
                ' UpdateIkkatuZeiDenpyo_Ikkatu passes the same value to MakeSirStruct_Bd as
                ' intLastLine.
                strSQLw.AppendLine(" SB.LINE_NO < " + (CStr(gunyTAX_LAST_LINE_NO)) + " AND ")
                strSQLw.AppendLine(" WK.KAISYA_CD = '" + gstrKaiCd + "' ")
                strSQLw.AppendLine("GROUP BY ")
                strSQLw.AppendLine(" WK.SIHSK_CD, ")
                strSQLw.AppendLine(" SH.GENKAKE_FL, ")
                strSQLw.AppendLine(" WK.TAX_HSU_FL, ")
                strSQLw.AppendLine(" SB.KAZEI_CD, ")
                strSQLw.AppendLine(" SB.ZEIRIT ")
                strSQLw.AppendLine(") ")
            Next

            strSQLw.AppendLine(" ) AS A2 ")
            strSQLw.AppendLine("  ")
            ' Merges the two UNION branches per key. Example: a 10% rate with normal lines ZEIOFF
            ' 1000/ZEI 100 and '114' lines ZEIOFF 500/ZEI 50 becomes one row: ZEIOFF_KAIK 1000,
            ' ZEI_KAIK 100, ZEIOFF_MIHA 500, ZEI_MIHA 50.
            strSQLw.AppendLine("GROUP BY ")
            strSQLw.AppendLine(" A2.SIHSK_CD, ")
            strSQLw.AppendLine(" A2.GENKAKE_FL, ")
            strSQLw.AppendLine(" A2.TAX_HSU_FL, ")
            strSQLw.AppendLine(" A2.KAZEI_CD, ")
            strSQLw.AppendLine(" A2.ZEIRIT ")
            strSQLw.AppendLine(" ")
            strSQLw.AppendLine(" ) AS A1 ")
            strSQLw.AppendLine(" -------①　未払/買掛　金額集計　ここまで")

            strSQLw.AppendLine(" ")

            ' Groups again on the same five keys, so each SIHSK_CD, GENKAKE_FL, TAX_HSU_FL,
            ' KAZEI_CD and ZEIRIT combination gets exactly one DATA_FL=2 row.
            strSQLw.AppendLine("GROUP BY ")
            strSQLw.AppendLine(" A1.SIHSK_CD, ")
            strSQLw.AppendLine(" A1.GENKAKE_FL, ")
            strSQLw.AppendLine(" A1.TAX_HSU_FL, ")
            strSQLw.AppendLine(" A1.KAZEI_CD, ")
            strSQLw.AppendLine(" A1.ZEIRIT ")
            strSQLw.AppendLine(" -------②　税率別　金額集計　ここまで")

            intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
            If intSqlRet <> 0 Then
                ' Com01Err.Inv maps to return code 15 and leaves PO_ErrMsg empty. Any other
                ' nonzero result sets a message and keeps -255.
                If intSqlRet = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                End If
                GoTo Proc_End
            End If

            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If


            '一括消費税　_KAIK/_MIHAの計算
            strSQLw.Length = 0
            ' Builds a single UPDATE with two SET clauses, IKKATUZEI_KAIK and IKKATUZEI_MIHA, each
            ' computed from its own ZEIOFF column.
            strSQLw.AppendLine("UPDATE WLS10_SIHA_SIME_2 SET ")

            For i As Integer = 0 To 1
                Dim strSuf As String

                If i = 0 Then
                    strSuf = "_KAIK"
                Else
                    strSuf = "_MIHA"
                End If

                ' The comma goes in front of the second clause only, so the SET list stays valid.
                If i = 1 Then strSQLw.AppendLine(" ,")

                strSQLw.AppendLine(" IKKATUZEI" + strSuf + " = (CASE TAX_HSU_FL")
                ' Rounding up: add 0.99 in the value's sign, round to 2 places, then truncate
                ' (ROUND with a third argument). ZEIOFF 1234 at 10% gives 123.4, then 124.39, then
                ' 124. For -1234 it gives -124.
                strSQLw.AppendLine(" WHEN " + CStr(FKDef.genmTaxHsuFl.Up) + " THEN ( ROUND(ROUND( (ZEIOFF" + strSuf + " * ZEIRIT / 100.0000) + (0.99) * SIGN(ZEIOFF" + strSuf + " * ZEIRIT / 100.0000), 2),0,1))  ")
                ' Truncation toward zero: ZEIOFF 1234 at 10% gives 123.4, which becomes 123. For
                ' -1234 it gives -123.
                strSQLw.AppendLine(" WHEN " + CStr(FKDef.genmTaxHsuFl.Down) + " THEN ( ROUND( (ZEIOFF" + strSuf + " * ZEIRIT / 100.0000) , 0, 1) )  ")
                ' Any other TAX_HSU_FL uses normal rounding: 123.4 becomes 123, and 123.5 becomes
                ' 124.
                strSQLw.AppendLine(" ELSE ( ROUND( (ZEIOFF" + strSuf + " * ZEIRIT / 100.0000) , 0) ) END) ")
            Next

            strSQLw.AppendLine("WHERE ")
            ' Only DATA_FL=2 rows carry ZEIOFF amounts and a rate, so the DATA_FL=1 rows are left
            ' alone.
            strSQLw.AppendLine(" DATA_FL = 2 AND ")
            strSQLw.AppendLine(" TANID = '" + gstrTanmatu + "' AND ")
            strSQLw.AppendLine(" KAISYA_CD = '" + gstrKaiCd + "' ")
            intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
            If intSqlRet <> 0 Then
                If intSqlRet = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "一括消費税の更新に失敗しました"
                End If
                GoTo Proc_End
            End If

            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If

            '一括消費税　買掛＋未払の合計
            strSQLw.Length = 0
            strSQLw.AppendLine("UPDATE WLS10_SIHA_SIME_2 SET ")
            ' Must run after the previous UPDATE, because it reads the two bulk-tax columns that
            ' UPDATE has just filled.
            strSQLw.AppendLine(" IKKATUZEI = (IKKATUZEI_KAIK + IKKATUZEI_MIHA)")
            strSQLw.AppendLine("WHERE ")
            strSQLw.AppendLine(" DATA_FL = 2 AND ")
            strSQLw.AppendLine(" TANID = '" + gstrTanmatu + "' AND ")
            strSQLw.AppendLine(" KAISYA_CD = '" + gstrKaiCd + "' ")
            intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
            If intSqlRet <> 0 Then
                If intSqlRet = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "一括消費税の更新に失敗しました(買掛+未払)"
                End If
                GoTo Proc_End
            End If

            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If


            '端数税::::::::::::

            strSQLw.Length = 0
            strSQLw.AppendLine("UPDATE WLS10_SIHA_SIME_2 SET ")
            ' Fraction tax is the bulk tax minus the line-level tax already recorded. Example:
            ' IKKATUZEI_KAIK 124 with ZEI_KAIK 123 gives HASU_ZEI_KAIK 1, and adding a MIHA side
            ' of 50 against 50 gives HASU_ZEI 1.
            strSQLw.AppendLine(" HASU_ZEI = (IKKATUZEI - ZEI_KAIK - ZEI_MIHA), ")
            strSQLw.AppendLine(" HASU_ZEI_KAIK = (IKKATUZEI_KAIK - ZEI_KAIK), ")
            strSQLw.AppendLine(" HASU_ZEI_MIHA = (IKKATUZEI_MIHA - ZEI_MIHA) ")
            strSQLw.AppendLine("WHERE ")
            strSQLw.AppendLine(" DATA_FL = 2 AND ")
            strSQLw.AppendLine(" TANID = '" + gstrTanmatu + "' AND ")
            strSQLw.AppendLine(" KAISYA_CD = '" + gstrKaiCd + "' ")

            intSqlRet = gcnnMain.RunSql(strSQLw.ToString)
            If intSqlRet <> 0 Then
                If intSqlRet = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "端数税の更新に失敗しました"
                End If
                GoTo Proc_End
            End If


            'プログレスバー１ステップ
            Call m_frmSyori.CountUp(intCheck)
            'ユーザーイベントを実行
            Application.DoEvents()
            '中止ボタンクリック確認
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました"
                GoTo Proc_End
            End If

            ' Reached only when all six stages succeed without a cancel.
            intRtn = RTN_OK

        Catch ex As Exception
            Dim objStFrm As StackFrame
            ' Frame 0 of a trace taken here is this method, so the message ends with the declaring
            ' type and this method's name. intRtn stays -255.
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        End Try

Proc_End:
        MakeWLS10_SIHA_SIME_2 = intRtn

        Exit Function
    End Function


    ''' --------------------------------------------------------
    ''' <summary>
    ''' 一括消費税のデータから、端数処理税額等、
    ''' 実際に「税」テーブルに書きこむ形の金額（D31,D32)に変換して更新
    ''' </summary>
    ''' <param name="PI_MntYmd">処理年月</param>
    ''' <param name="PO_SaiWrnMsg">(OUT)再検索が必要なワーニングメッセージ</param>
    ''' <returns>0:正常　0以外:エラー</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------
    Private Function UpdateIkkatuZeiDenpyo_Ikkatu( _
                    ByVal PI_MntYmd As String, _
                    ByRef PO_SaiWrnMsg As String, _
                    ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on any failure, cancel or exception, and becomes RTN_OK only at the end.
        Dim intRtn As Integer = -255
        Dim RtnSts As Integer

        Dim typSihHd = New List(Of CLS_D31_Sir.gtypSirHd)
        Dim sirHd As New CLS_D31_Sir.gtypSirHd
        Dim i As Integer, intTotalCnt As Integer

        Try
            PO_SaiWrnMsg = ""
            PO_ErrMsg = ""

            'ヘッダー部初期化
            sirHd.Initialize()

            intTotalCnt = 1
            ' The bar runs from 1 up to m_SelLst.Count. It advances once per selected entry that
            ' has work rows.
            m_frmSyori.ShowProgress(intTotalCnt, 0, m_SelLst.Count)


            ' Search conditions for GetDenpyoLst, which finds the existing bulk-tax vouchers to
            ' remove before new ones are written.
            With m_clsSir.m_Joken
                .Initialize()
                ' From and To are both set to the same fixed number, so the search covers only
                ' that single DenNo value.
                .DenNo_Fr = 999999999
                .DenNo_To = .DenNo_Fr
                .GenkakeFl = genmGenKakeFl.Kake

                ' A single entry is passed as the bare code. Several entries become a quoted,
                ' comma-joined list, e.g. codes 001 and 002 give '001','002'.
                If m_SelLst.Count = 1 Then
                    .SihskCd = m_SelLst(0).SIHSK_CD
                Else
                    For i = 0 To m_SelLst.Count - 1
                        If i <> 0 Then .SihskCd &= ","
                        .SihskCd &= "'" & m_SelLst(i).SIHSK_CD & "'"
                    Next
                End If

                ' Both the closing-date range and the voucher-date range collapse to the one date
                ' in txtSimeYmd.
                .SimeYmd_Fr = txtSimeYmd.Text
                .SimeYmd_To = .SimeYmd_Fr
                .DenYmd_Fr = txtSimeYmd.Text
                .DenYmd_To = .DenYmd_Fr

            End With


            'まず既存データを削除する
            RtnSts = m_clsSir.GetDenpyoLst(typSihHd, PO_ErrMsg, True)
            ' RTN_OK deletes every voucher found, 15 continues with nothing deleted, and any other
            ' status aborts with -255.
            Select Case RtnSts
                Case RTN_OK
                    For i = 0 To typSihHd.Count - 1
                        sirHd = typSihHd(i).Clone()

                        ' Each found voucher is marked for deletion and removed through
                        ' DeleteOneDenpyo_IkkatuZei. The first failure stops the whole run before
                        ' anything new is written.
                        sirHd.KousinSiji = enmKouSiji.Del

                        RtnSts = m_clsSir.DeleteOneDenpyo_IkkatuZei(sirHd, PI_MntYmd, False, PO_ErrMsg, False)
                        If RtnSts <> RTN_OK Then GoTo Proc_End

                    Next

                Case 15

                Case Else
                    GoTo Proc_End
            End Select

            Dim strSQL As New System.Text.StringBuilder
            Dim ds As DataSet

            strSQL.Length = 0
            ' Reads back the DATA_FL=2 totals. Grouping only by SIHSK_CD, KAZEI_CD and ZEIRIT adds
            ' together rows that differ in TAX_HSU_FL.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SIHSK_CD, ")

            strSQL.AppendLine(" ZEIRIT, KAZEI_CD, ")

            strSQL.AppendLine(" SUM(IKKATUZEI) AS IKKATUZEI, SUM(HASU_ZEI) AS HASU_ZEI, ")
            strSQL.AppendLine(" SUM(IKKATUZEI_KAIK) AS IKKATUZEI_KAIK, SUM(HASU_ZEI_KAIK) AS HASU_ZEI_KAIK, ")
            strSQL.AppendLine(" SUM(IKKATUZEI_MIHA) AS IKKATUZEI_MIHA, SUM(HASU_ZEI_MIHA) AS HASU_ZEI_MIHA ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" WLS10_SIHA_SIME_2 ")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" DATA_FL = 2 AND ")

            ' Only Kake rows are read, matching the genmGenKakeFl.Kake headers built below.
            strSQL.AppendLine(" GENKAKE_FL = " + CStr(FKDef.genmGenKakeFl.Kake) + " AND ")

            strSQL.AppendLine(" TANID = '" + gstrTanmatu + "' AND KAISYA_CD = '" & gstrKaiCd & "'")

            strSQL.AppendLine("GROUP BY SIHSK_CD, KAZEI_CD, ZEIRIT ")

            ds = New DataSet
            ' Only a negative result counts as a read failure.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                PO_ErrMsg = "ワークテーブルの読み込みに失敗しました"
                GoTo Proc_End
            End If

            ' With no rows, no vouchers are written and the loop is skipped, yet the method still
            ' returns RTN_OK.
            If ds.Tables(0).Rows.Count <> 0 Then

                '支払先数ループ
                For intSihLoop As Integer = 0 To m_SelLst.Count - 1

                    Dim drs() As DataRow

                    ' Picks this entry's rows out of the already-loaded table, so the database is
                    ' queried only once.
                    drs = ds.Tables(0).Select("SIHSK_CD = '" + m_SelLst(intSihLoop).SIHSK_CD + "'")

                    If drs.Length = 0 Then
                        ' Continue For also skips the CountUp and cancel check at the loop's end,
                        ' so entries without rows don't advance the bar.
                        Continue For

                    ElseIf drs.Length > 0 Then
                        '仕入データを登録していく

                        '初回 - 前回の最終確定行No + 1
                        Dim intBdLine As Integer = 1
                        '初回＜前回の最終確定行Noの時、初回 - 前回の最終確定行No + 1
                        Dim intLastLine As Integer = gunyTAX_LAST_LINE_NO

                        'ヘッダー部初期化
                        sirHd.Initialize()

                        'ヘッダー部
                        RtnSts = MakeSirStruct_Hd(m_SelLst(intSihLoop), genmGenKakeFl.Kake, sirHd, PO_ErrMsg)
                        ' Each SIHSK_CD gets its own header. Every detail line built below is
                        ' added to that header before it is inserted.
                        If RtnSts <> RTN_OK Then GoTo Proc_End

                        '取得件数分ループし、データを登録していく
                        For i = 0 To drs.Length - 1
                            Dim tyBdZeiLine As New typBdZeiLine

                            ' A row whose four amounts are all zero produces no line.
                            If CDec(drs(i)("IKKATUZEI_KAIK")) <> 0 _
                            OrElse CDec(drs(i)("HASU_ZEI_KAIK")) <> 0 _
                            OrElse CDec(drs(i)("IKKATUZEI_MIHA")) <> 0 _
                            OrElse CDec(drs(i)("HASU_ZEI_MIHA")) <> 0 Then

                                ' With no KAIK amounts, one line with class "997" is built from
                                ' the MIHA values.
                                If CDec(drs(i)("IKKATUZEI_KAIK")) = 0 AndAlso CDec(drs(i)("HASU_ZEI_KAIK")) = 0 Then
                                    '未払のみ

                                    'バインド部
                                    tyBdZeiLine.Initialize()
                                    tyBdZeiLine.KAZEI_CD = CStr(drs(i)("KAZEI_CD"))
                                    tyBdZeiLine.ZEIRIT = CInt(drs(i)("ZEIRIT"))
                                    ' ZEI receives the fraction tax (HASU_ZEI_*), while IKKATUZEI
                                    ' and MIHA_IKKATUZEI receive the rounded bulk tax.
                                    tyBdZeiLine.ZEI = CDec(drs(i)("HASU_ZEI_MIHA"))
                                    tyBdZeiLine.IKKATUZEI = CDec(drs(i)("IKKATUZEI_MIHA"))
                                    tyBdZeiLine.KAIK_IKKATUZEI = 0
                                    tyBdZeiLine.MIHA_IKKATUZEI = CDec(drs(i)("IKKATUZEI_MIHA"))

                                    '明細部
                                    RtnSts = MakeSirStruct_Bd(m_SelLst(intSihLoop), genmGenKakeFl.Kake, "997", intBdLine, intLastLine, tyBdZeiLine, sirHd, PO_ErrMsg)
                                    If RtnSts <> RTN_OK Then GoTo Proc_End

                                ElseIf CDec(drs(i)("IKKATUZEI_MIHA")) = 0 AndAlso CDec(drs(i)("HASU_ZEI_MIHA")) = 0 Then
                                    '買掛のみ

                                    'バインド部
                                    tyBdZeiLine.Initialize()
                                    tyBdZeiLine.KAZEI_CD = CStr(drs(i)("KAZEI_CD"))
                                    tyBdZeiLine.ZEIRIT = CInt(drs(i)("ZEIRIT"))
                                    tyBdZeiLine.ZEI = CDec(drs(i)("HASU_ZEI_KAIK"))
                                    tyBdZeiLine.IKKATUZEI = CDec(drs(i)("IKKATUZEI_KAIK"))
                                    tyBdZeiLine.KAIK_IKKATUZEI = CDec(drs(i)("IKKATUZEI_KAIK"))
                                    tyBdZeiLine.MIHA_IKKATUZEI = 0

                                    '明細部
                                    RtnSts = MakeSirStruct_Bd(m_SelLst(intSihLoop), genmGenKakeFl.Kake, "995", intBdLine, intLastLine, tyBdZeiLine, sirHd, PO_ErrMsg)
                                    If RtnSts <> RTN_OK Then GoTo Proc_End

                                Else
                                    '両方ある時
                                    Dim j As Integer

                                    'ここで逆転した自動仕訳ではなく、何もないもの（通常入力と同じもの）が作られる事になる
                                    For j = 0 To 1
                                        'バインド部
                                        tyBdZeiLine.Initialize()

                                        Dim strDenKClass As String


                                        ' When both sides are nonzero, two lines are built in a
                                        ' fixed order: "995" with the KAIK values first, then
                                        ' "997" with the MIHA values.
                                        If j = 0 Then
                                            '買掛
                                            strDenKClass = "995"
                                            tyBdZeiLine.KAZEI_CD = CStr(drs(i)("KAZEI_CD"))
                                            tyBdZeiLine.ZEIRIT = CInt(drs(i)("ZEIRIT"))
                                            tyBdZeiLine.ZEI = CDec(drs(i)("HASU_ZEI_KAIK"))
                                            tyBdZeiLine.IKKATUZEI = CDec(drs(i)("IKKATUZEI_KAIK"))
                                            tyBdZeiLine.KAIK_IKKATUZEI = CDec(drs(i)("IKKATUZEI_KAIK"))
                                            tyBdZeiLine.MIHA_IKKATUZEI = 0

                                        Else
                                            '未払
                                            strDenKClass = "997"
                                            tyBdZeiLine.KAZEI_CD = CStr(drs(i)("KAZEI_CD"))
                                            tyBdZeiLine.ZEIRIT = CInt(drs(i)("ZEIRIT"))
                                            tyBdZeiLine.ZEI = CDec(drs(i)("HASU_ZEI_MIHA"))
                                            tyBdZeiLine.IKKATUZEI = CDec(drs(i)("IKKATUZEI_MIHA"))
                                            tyBdZeiLine.KAIK_IKKATUZEI = 0
                                            tyBdZeiLine.MIHA_IKKATUZEI = CDec(drs(i)("IKKATUZEI_MIHA"))

                                        End If

                                        '明細部
                                        RtnSts = MakeSirStruct_Bd(m_SelLst(intSihLoop), genmGenKakeFl.Kake, strDenKClass, intBdLine, intLastLine, tyBdZeiLine, sirHd, PO_ErrMsg)
                                        If RtnSts <> RTN_OK Then GoTo Proc_End

                                    Next
                                End If

                            End If

                        Next

                        'データ書込
                        If sirHd.Bd.Count > 0 Then
                            ' The voucher is inserted only when at least one line was built. Any
                            ' re-search warning comes back through PO_SaiWrnMsg.
                            RtnSts = m_clsSir.InsertOneDenpyo_IkkatuZei(sirHd, PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, False)
                            If RtnSts <> RTN_OK Then GoTo Proc_End

                        End If

                    End If

                    'プログレスバー１ステップ
                    Call m_frmSyori.CountUp(intTotalCnt)
                    'ユーザーイベントを実行
                    Application.DoEvents()
                    '中止ボタンクリック確認
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました"
                        GoTo Proc_End
                    End If

                Next

            End If

            ' Reached only after every selected entry has been processed without error or cancel.
            intRtn = RTN_OK

        Catch ex As Exception
            Dim objStFrm As StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        End Try

Proc_End:
        ' Returns -255, a status from a helper routine, or RTN_OK. Only the message argument
        ' explains a failure.
        UpdateIkkatuZeiDenpyo_Ikkatu = intRtn

        Exit Function
    End Function

    ''' --------------------------------------------------------
    ''' <summary>
    ''' 締テーブル新規追加(一括消費税のレコード)
    ''' </summary>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------
    Private Function Insert_LS10_SIHA_Ikkatu(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the insert returns 0.
        Dim RtnSts As Integer = -255

        Try
            Dim SqlErr As Com01Def.Com01Err
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            ' Inserts one LS10_SIHA row per matching work row through a single INSERT ... SELECT,
            ' stamping PI_MntYmd into both TRK_YMD and MNT_YMD.
            strSQL = strSQL & "INSERT INTO LS10_SIHA ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " SIHSK_CD, "
            strSQL = strSQL & " EIG_TNT_CD, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " '" & gstrKaiCd & "', "
            strSQL = strSQL & " WK.SIHSK_CD, "
            strSQL = strSQL & " M42.EIG_TNT_CD, "
            strSQL = strSQL & " '" & PI_MntYmd & "', "
            strSQL = strSQL & " '" & PI_MntYmd & "', "
            strSQL = strSQL & " '" & gstrInpMan & "' "
            strSQL = strSQL & " FROM "
            strSQL = strSQL & " WLS10_SIHA_SIME_2 AS WK  "
            ' The inner join drops any work row whose SIHSK_CD has no M42_SIRSK row for this
            ' company. EIG_TNT_CD is taken from that master row.
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS M42 ON  "

            strSQL = strSQL & " M42.SIRSK_CD = WK.SIHSK_CD AND "
            strSQL = strSQL & " M42.KAISYA_CD = '" & gstrKaiCd & "'"

            strSQL = strSQL & "WHERE "
            ' Reads only the DATA_FL=1 rows, one per selected entry, so MakeWLS10_SIHA_SIME_2 must
            ' already have run for this terminal.
            strSQL = strSQL & " WK.DATA_FL = 1 AND "
            strSQL = strSQL & " WK.TANID = '" & gstrTanmatu & "' AND "
            strSQL = strSQL & " WK.KAISYA_CD = '" & gstrKaiCd & "' "



            SqlErr = gcnnMain.RunSql(strSQL)


            ' A duplicate primary key and a lock get their own messages. Only 0 counts as success,
            ' and any other result gets a generic message.
            Select Case SqlErr

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(支払締切ワーク)"
                    GoTo Proc_End

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(支払締切ワーク)"
                    GoTo Proc_End

                Case 0

                Case Else
                    PO_ErrMsg = "請求締切ワークの追加に失敗しました。" & vbCrLf & "(支払締切ワーク)"
                    GoTo Proc_End

            End Select

            RtnSts = RTN_OK

        Catch ex As Exception
            Dim objStFrm As StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name
        End Try

Proc_End:
        ' Returns RTN_OK on success, otherwise -255 with PO_ErrMsg set.
        Insert_LS10_SIHA_Ikkatu = RtnSts
        Exit Function

    End Function

#End Region

End Class
