' Computes a per-item average unit price and stock amount for one closing month, and stores them
' in M65_HIN_ZAIKO_TNK for the company in gstrKaiCd. MonthlyAverageTnk clears the WF10_ZAIKO_TNK
' work table. Inside one transaction it then deletes the month's M65 rows and fills the work table
' with up to three kinds of rows, each tagged with a DATA_KBN value: prior balance, receipts in
' the period and balance to date. InsertM65_HIN_ZAIKO_TNK groups those rows by item to insert unit
' prices, and UpdateM65_HIN_ZAIKO_TNK_KIN then prices the balance rows. The steps must run in this
' order because each one reads what the one before it wrote, and the month is handed on through
' m_SimeYM.
Option Explicit On

Imports System.Text
Imports System.Diagnostics

Module MonthlyStockModule

    ''' <summary>
    ''' Values written to WF10_ZAIKO_TNK.DATA_KBN, so that the three insert steps' rows for one item
    ''' can be told apart; the amount update reads only CurrentBalance rows.
    ''' </summary>
    Enum enmDataFl
        PriorBalance = 1  '前残在庫
        Ukeire = 2  '仕入入庫
        CurrentBalance = 3  '正味在庫
    End Enum

    ''' <summary>
    ''' Closing month set by MonthlyAverageTnk before any insert step runs; InsertM65_HIN_ZAIKO_TNK
    ''' reads it for ZAIKO_YM, so calling that function on its own would use whatever month was set
    ''' last.
    ''' </summary>
    Dim m_SimeYM As String = ""

    ''' <summary>
    ''' 月次在庫データ集計処理
    ''' </summary>
    ''' <param name="PI_SimeYM">処理年月</param>
    ''' <param name="PI_LansSimeYM">前回処理年月</param>
    ''' <param name="PI_NoticeMsg">通知メッセージ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>

    Public Function MonthlyAverageTnk(ByVal PI_OwnerForm As Form,
                                        ByVal PI_SimeYM As String,
                                        ByVal PI_LansSimeYM As String,
                                        ByVal PI_NoticeMsg As String,
                                        ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early Exit Function and on any exception; it becomes 0 only after
        ' the commit succeeds.
        MonthlyAverageTnk = -255
        Dim strSql As StringBuilder = New StringBuilder
        Dim strKikanFrom As String = ""

        Dim m_frmC01F10_000 As FRM_COM09_001 = Nothing
        ' True only while a transaction is open and not yet committed; the Finally block uses it
        ' to decide whether to roll back.
        Dim blnBeginTrans As Boolean = False

        Try
            ' Progress window, closed in the Finally block whether the run succeeds or fails.
            m_frmC01F10_000 = New FRM_COM09_001(PI_OwnerForm, True, {PI_NoticeMsg})

            PO_ErrMsg = ""
            m_SimeYM = PI_SimeYM

            strSql.Length = 0
            ' Runs before BeginTrans, so clearing the company's work rows is not undone by a later
            ' rollback.
            strSql.AppendLine("DELETE FROM WF10_ZAIKO_TNK WHERE KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Function
            End If

            'トランザクションの開始
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnBeginTrans = True

            strSql.Length = 0
            ' Removing the month's existing rows lets a rerun replace them; because this is inside
            ' the transaction, a failure restores them.
            strSql.AppendLine("DELETE FROM M65_HIN_ZAIKO_TNK WHERE KAISYA_CD ='" & SqlText(gstrKaiCd) & "' AND ZAIKO_YM ='" & SqlText(PI_SimeYM) & "' ")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫テーブルの削除に失敗しました"
                Exit Function
            End If

            '期首対応 2025/09/02 ================================
            '非表示設定された期首営業年月がある場合
            If gunyRECALCGENKA_END_YM <> "" And _
               Com06_99toDD(PI_SimeYM & gunyKESSAN_MD.Substring(2, 2)) > Com06_99toDD(gunyZAIKO_KAISI_YMD.Substring(0, 6) & gunyKESSAN_MD.Substring(2, 2)) Then
                '期首のある会社は前月在庫をとる

                'ワーク作成 (前残在庫)
                If InsertZenZanZaiko_For_ZaikoTabl(PI_LastMonth:=PI_LansSimeYM, PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

                '期間(仕入入庫用）
                strKikanFrom = g_strKikanFrom
            Else
                '期首のない会社は期首から基礎取得

                'ワーク作成 (前残在庫)
                If InsertZenZanZaiko_For_KaisiZaiko(PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

                '期間(仕入入庫用）
                strKikanFrom = gunyZAIKO_KAISI_YMD
                ' The receipts window starts on the day after the inventory start date, e.g.
                ' 20240331 becomes 20240401 through DateAdd's month rollover, since the start
                ' date's stock is already in the prior balance.
                strKikanFrom = Format(DateAdd("d", 1, CDate(Com06_DayFmt(strKikanFrom))), "yyyyMMdd")
            End If
            '===================================================

            '進捗バー
            m_frmC01F10_000.SetBarValue(6, 0, 1)

            'ワーク作成 (仕入入庫，返品)
            If InsertUkeire_For_SirNsk(PI_KikanFrom:=strKikanFrom, PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

            '進捗バー
            m_frmC01F10_000.SetBarValue(6, 0, 2)

            'ワーク作成 (正味在庫)
            If InsertKonZan_For_R31Ruikei(PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

            '進捗バー
            m_frmC01F10_000.SetBarValue(6, 0, 3)

            '---------------------------------------------------------------
            ' 在庫テーブルのUpdateを行う
            '---------------------------------------------------------------
            If InsertM65_HIN_ZAIKO_TNK(PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

            '---------------------------------------------------------------
            '在庫金額の更新
            '---------------------------------------------------------------

            '進捗バー
            m_frmC01F10_000.SetBarValue(6, 0, 4)

            ' Takes the same month as m_SimeYM, passed explicitly, and must run after
            ' InsertM65_HIN_ZAIKO_TNK because it reads the unit prices that step wrote.
            If UpdateM65_HIN_ZAIKO_TNK_KIN(PI_SimeYM, PO_ErrMsg:=PO_ErrMsg) <> 0 Then Exit Function

            'トランザクションのコミット------------------------------------------
            '進捗バー
            m_frmC01F10_000.SetBarValue(6, 0, 5)
            '------------------------------------------------------------------
            gcnnMain.Commit()
            ' Cleared right after Commit so that the Finally block does not roll back a committed
            ' transaction.
            blnBeginTrans = False

            MonthlyAverageTnk = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets the module's type
            ' name and this method's name appended; the same pattern is used in every function
            ' here.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            ' Reached on every early exit after BeginTrans and on exceptions, so no partial delete
            ' or insert of M65 rows survives a failed step.
            If blnBeginTrans = True Then
                gcnnMain.RollBack()
                blnBeginTrans = False
            End If

            ' A failure while closing the progress window is swallowed, so it cannot replace the
            ' return code or error message already set.
            Try
                If Not (m_frmC01F10_000 Is Nothing) Then
                    m_frmC01F10_000.Close()
                    m_frmC01F10_000 = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 前残在庫ワーク作成（期首在庫より）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function InsertZenZanZaiko_For_KaisiZaiko(ByRef PO_ErrMsg As String) As Integer

        ' Fills prior-balance work rows from the opening stock in R31_SOUKO_HIN when there is no
        ' previous month to carry from; it returns 0 on success and leaves -255 with PO_ErrMsg set
        ' otherwise.
        InsertZenZanZaiko_For_KaisiZaiko = -255
        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine(" INSERT INTO 　")
            strSql.AppendLine(" WF10_ZAIKO_TNK(　")
            strSql.AppendLine(" KAISYA_CD,　")
            strSql.AppendLine(" DATA_KBN,　")

            strSql.AppendLine(" HIN_CD,　")
            strSql.AppendLine(" ZEN_ZAN_SUR,　")
            strSql.AppendLine(" ZEN_ZAN_JUR,　")
            strSql.AppendLine(" ZEN_ZAN_KIN　")
            strSql.AppendLine(" )　")
            strSql.AppendLine(" SELECT 　")
            strSql.AppendLine(" '" & SqlText(gstrKaiCd) & "' AS KAISYA_CD,　")
            ' Concatenating the enum writes its numeric value, here 1, into the SQL text.
            strSql.AppendLine(" " & enmDataFl.PriorBalance & " AS DATA_KBN,　")

            strSql.AppendLine(" R31.HIN_CD,　")

            strSql.AppendLine(" SUM(R31.SUR) AS SUR,　")
            strSql.AppendLine(" SUM(R31.JUR) AS JUR,　")
            strSql.AppendLine(" SUM(R31.ZEIOFF) AS ZEIOFF　")

            strSql.AppendLine(" FROM R31_SOUKO_HIN AS R31　")

            strSql.AppendLine(" WHERE 　")
            ' Only rows with DATA_NO 0 are summed, which the summary describes as opening stock;
            ' they are grouped so that each item gets one prior-balance row.
            strSql.AppendLine(" R31.DATA_NO=0 AND　")

            strSql.AppendLine(" R31.KAISYA_CD='" & SqlText(gstrKaiCd) & "'　")
            strSql.AppendLine(" GROUP BY 　")
            strSql.AppendLine(" R31.HIN_CD　")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "ワークの追加に失敗しいました（前月在庫）"
                Exit Function
            End If

            InsertZenZanZaiko_For_KaisiZaiko = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 前残在庫ワーク作成（前月の在庫ファイルより）
    ''' </summary>
    ''' <param name="PI_LastMonth">前年月</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function InsertZenZanZaiko_For_ZaikoTabl(ByVal PI_LastMonth As String, ByRef PO_ErrMsg As String) As Integer

        ' Carries last month's closing quantities and ZAIKO_KIN amount forward as this month's
        ' prior balance, so the previous month must have been processed for its M65 rows to exist.
        InsertZenZanZaiko_For_ZaikoTabl = -255
        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine(" INSERT INTO 　")
            strSql.AppendLine(" WF10_ZAIKO_TNK(　")
            strSql.AppendLine(" KAISYA_CD,　")
            strSql.AppendLine(" DATA_KBN,　")

            strSql.AppendLine(" HIN_CD,　")
            strSql.AppendLine(" ZEN_ZAN_SUR,　")
            strSql.AppendLine(" ZEN_ZAN_JUR,　")
            strSql.AppendLine(" ZEN_ZAN_KIN　")
            strSql.AppendLine(" )　")
            strSql.AppendLine(" SELECT 　")
            strSql.AppendLine(" '" & SqlText(gstrKaiCd) & "' AS KAISYA_CD,　")
            strSql.AppendLine(" " & enmDataFl.PriorBalance & " AS DATA_KBN,　")

            strSql.AppendLine(" M63.HIN_CD,　")
            strSql.AppendLine(" M63.ZAIKO_SUR AS SUR,　")
            strSql.AppendLine(" M63.ZAIKO_JUR AS JUR,　")
            strSql.AppendLine(" M63.ZAIKO_KIN AS ZEIOFF　")

            ' The alias M63 refers to M65_HIN_ZAIKO_TNK itself, and the WHERE clause picks out the
            ' earlier month's rows.
            strSql.AppendLine(" FROM M65_HIN_ZAIKO_TNK AS M63　")

            strSql.AppendLine(" WHERE 　")
            strSql.AppendLine(" M63.ZAIKO_YM='" & SqlText(PI_LastMonth) & "' AND　")

            strSql.AppendLine(" M63.KAISYA_CD='" & SqlText(gstrKaiCd) & "'　")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "ワークの追加に失敗しいました（前月在庫）"
                Exit Function
            End If

            InsertZenZanZaiko_For_ZaikoTabl = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' 当月受入ワーク作成（仕入伝票・返品戻伝票）
    ''' </summary>
    ''' <param name="PI_KikanFrom">開始日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function InsertUkeire_For_SirNsk(ByVal PI_KikanFrom As String, ByRef PO_ErrMsg As String) As Integer

        ' Sums three receipt sources per item, limited to dates from PI_KikanFrom to g_strKikanTo,
        ' into one receipts work row each; the outer ISNULL(SUM(...),0) turns an all-null group
        ' into 0.
        InsertUkeire_For_SirNsk = -255
        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine(" INSERT INTO WF10_ZAIKO_TNK( ")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_KBN, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" UKEIRE_SUR, ")
            strSql.AppendLine(" UKEIRE_JUR, ")
            strSql.AppendLine(" UKEIRE_KIN) ")
            strSql.AppendLine(" SELECT  ")
            strSql.AppendLine(" '" & SqlText(gstrKaiCd) & "' AS KAISYA_CD, ")
            strSql.AppendLine(" " & enmDataFl.Ukeire & " AS DATA_KBN, ")
            strSql.AppendLine(" A.HIN_CD, ")
            strSql.AppendLine(" ISNULL(SUM(A.SUR),0) AS SUR, ")
            strSql.AppendLine(" ISNULL(SUM(A.JUR),0) AS JUR, ")
            strSql.AppendLine(" ISNULL(SUM(A.KIN),0) AS KIN ")
            strSql.AppendLine(" FROM ( ")
            strSql.AppendLine(" SELECT  ")
            strSql.AppendLine(" HIN_CD, ")
            ' For document types 112 and 122, quantity and weight are forced to 0 while the amount
            ' is kept, so these lines change the price numerator but not the divisor.
            strSql.AppendLine(" CASE WHEN D32.DENKU_CD IN('112','122') THEN 0 ELSE D32.SUR END AS SUR, ")
            strSql.AppendLine(" CASE WHEN D32.DENKU_CD IN('112','122') THEN 0 ELSE D32.JUR END AS JUR, ")
            ' The line amount includes HAIFU_KIN as well as ZEIOFF.
            strSql.AppendLine(" ZEIOFF + HAIFU_KIN AS KIN ")
            strSql.AppendLine(" FROM D32_SIR_BD AS D32 ")
            strSql.AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON  ")
            strSql.AppendLine(" D31.DATA_NO = D32.DATA_NO AND  ")
            strSql.AppendLine(" D31.KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")
            strSql.AppendLine(" WHERE  ")
            ' Only purchase lines that have a warehouse code and a line number below
            ' gunyTAX_LAST_LINE_NO count as receipts.
            strSql.AppendLine(" D32.SOUKO_CD <>'' AND  ")
            strSql.AppendLine(" D32.LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND  ")
            strSql.AppendLine(" D31.DEN_YMD >= '" & SqlText(PI_KikanFrom) & "' AND D31.DEN_YMD <= '" & SqlText(g_strKikanTo) & "' AND ")
            strSql.AppendLine(" D32.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

            '--------------------------------------------------------------
            '仕入入庫 (2033)
            '--------------------------------------------------------------
            strSql.AppendLine(" UNION ALL ")
            strSql.AppendLine(" SELECT  ")
            ' The column aliases in the UNION ALL branches do not matter, because the names come
            ' from the first SELECT (SUR, JUR, KIN).
            strSql.AppendLine(" R31.HIN_CD, ")
            strSql.AppendLine(" R31.SUR AS SUR, ")
            strSql.AppendLine(" R31.JUR AS JUR, ")
            strSql.AppendLine(" R31.ZEIOFF AS ZEIOFF ")
            strSql.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            ' The join matches only when R31.DEN_BNR_CD is '7'. Because the WHERE clause tests
            ' D41.DENKU_CD, rows with no matching header carry a null there and are dropped, so
            ' only 711 rows with a header whose type is not 710 are counted.
            strSql.AppendLine(" LEFT JOIN D41_NYUSYU_HD AS D41 ON  ")
            strSql.AppendLine(" R31.DEN_BNR_CD ='7' AND  ")
            strSql.AppendLine(" D41.DATA_NO =R31.DATA_NO AND  ")
            strSql.AppendLine(" D41.KAISYA_CD='" & SqlText(gstrKaiCd) & "'  ")
            strSql.AppendLine(" WHERE  ")
            strSql.AppendLine(" D41.DENKU_CD <> '710' AND  ")
            strSql.AppendLine(" R31.DENKU_CD IN('711') AND  ")
            strSql.AppendLine(" R31.INOUT_YMD >= '" & SqlText(PI_KikanFrom) & "' AND R31.INOUT_YMD <= '" & SqlText(g_strKikanTo) & "' AND ")
            strSql.AppendLine(" R31.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'   ")
            strSql.AppendLine(" UNION ALL ")

            '--------------------------------------------------------------
            '返品請求処理（戻：2033）
            '--------------------------------------------------------------
            strSql.AppendLine(" SELECT  ")
            strSql.AppendLine(" R31.HIN_CD, ")
            strSql.AppendLine(" R31.SUR AS SUR, ")
            strSql.AppendLine(" R31.JUR AS JUR, ")
            strSql.AppendLine(" R31.ZEIOFF AS ZEIOFF ")
            strSql.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine(" WHERE  ")
            ' The third source takes R31 rows of type A10 as they are, with no header check.
            strSql.AppendLine(" R31.DENKU_CD IN('A10') AND  ")
            strSql.AppendLine(" R31.INOUT_YMD >= '" & SqlText(PI_KikanFrom) & "' AND R31.INOUT_YMD <= '" & SqlText(g_strKikanTo) & "' AND ")
            strSql.AppendLine(" R31.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'   ")

            strSql.AppendLine(" ) AS A ")
            strSql.AppendLine(" GROUP BY ")
            strSql.AppendLine(" A.HIN_CD ")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "ワークの追加に失敗しました（当月受入）"
                Exit Function
            End If

            InsertUkeire_For_SirNsk = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 正味在庫ワーク作成（期首からの受払累計より）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function InsertKonZan_For_R31Ruikei(ByRef PO_ErrMsg As String) As Integer

        ' Sums every R31 movement per item from the inventory start date through g_strKikanTo, so
        ' the balance covers the whole span rather than only this month.
        InsertKonZan_For_R31Ruikei = -255
        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine(" INSERT INTO WF10_ZAIKO_TNK( ")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_KBN, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" KON_ZAN_SUR, ")
            strSql.AppendLine(" KON_ZAN_JUR, ")
            strSql.AppendLine(" KON_ZAN_KIN) ")
            strSql.AppendLine("SELECT  ")
            strSql.AppendLine("'" & SqlText(gstrKaiCd) & "' AS KAISYA_CD,  ")
            strSql.AppendLine(" " & enmDataFl.CurrentBalance & " AS DATA_KBN, ")
            strSql.AppendLine("R31.HIN_CD, ")
            strSql.AppendLine("SUM(R31.SUR) AS SUR, ")
            strSql.AppendLine("SUM(R31.JUR) AS JUR, ")
            strSql.AppendLine("SUM(R31.ZEIOFF) AS ZEIOFF ")
            strSql.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine("WHERE  ")
            ' The lower bound is gunyZAIKO_KAISI_YMD itself, not the day after as used for
            ' receipts.
            strSql.AppendLine("R31.INOUT_YMD>='" & SqlText(gunyZAIKO_KAISI_YMD) & "' AND ")
            strSql.AppendLine("R31.INOUT_YMD<='" & SqlText(g_strKikanTo) & "' AND ")
            strSql.AppendLine("R31.KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")
            strSql.AppendLine("GROUP BY  ")
            strSql.AppendLine("R31.HIN_CD")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "ワークの追加に失敗しいました（当月残高）"
                Exit Function
            End If

            InsertKonZan_For_R31Ruikei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 月次平均単価の計算
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function InsertM65_HIN_ZAIKO_TNK(ByRef PO_ErrMsg As String) As Integer

        ' Groups the work rows by item and inserts one M65 row per item for the month held in
        ' m_SimeYM.
        InsertM65_HIN_ZAIKO_TNK = -255
        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            ' No column list is given, so the SELECT's columns must match the M65_HIN_ZAIKO_TNK
            ' column order and count.
            strSql.AppendLine("INSERT INTO M65_HIN_ZAIKO_TNK ")
            strSql.AppendLine("SELECT  ")
            strSql.AppendLine("'" & SqlText(gstrKaiCd) & "' AS KAISYA_CD, ")
            strSql.AppendLine("A.HIN_CD, ")
            strSql.AppendLine("'" & SqlText(m_SimeYM) & "' AS ZAIKO_YM, ")
            ' Price per unit = (prior amount + receipt amount) / (prior quantity + receipt
            ' quantity), rounded to gKetaTANKA_SYOSU_CALC places; e.g. (1000 + 600) / (10 + 5) =
            ' 106.666… gives 106.67 at 2 places. A zero divisor becomes NULL through NULLIF, and
            ' ISNULL then yields 0 instead of a divide error.
            strSql.AppendLine("ROUND(ISNULL((ZEN_ZAN_KIN + UKEIRE_KIN) / NULLIF((ZEN_ZAN_SUR + UKEIRE_SUR),0),0)," & gKetaTANKA_SYOSU_CALC & ") AS SUR_ZAIKO_TANKA, ")
            ' The same formula with weight (JUR) as the divisor gives the weight-based price.
            strSql.AppendLine("ROUND(ISNULL((ZEN_ZAN_KIN + UKEIRE_KIN) / NULLIF((ZEN_ZAN_JUR + UKEIRE_JUR),0),0)," & gKetaTANKA_SYOSU_CALC & ") AS JUR_ZAIKO_TANKA, ")
            strSql.AppendLine("A.KON_ZAN_SUR, ")
            strSql.AppendLine("A.KON_ZAN_JUR, ")
            ' Writes 0 for the amount here; the ZAIKO_KIN amount is filled only by
            ' UpdateM65_HIN_ZAIKO_TNK_KIN afterwards.
            strSql.AppendLine("0 AS KON_ZAN_KIN, ")
            strSql.AppendLine("GETDATE() AS TRK_YMD, ")
            strSql.AppendLine("GETDATE() AS MNT_YMD, ")
            strSql.AppendLine("'" & SqlText(gstrInpMan) & "' AS INPMAN, ")
            strSql.AppendLine("1 AS CONTER ")
            strSql.AppendLine("FROM ( ")
            strSql.AppendLine("SELECT  ")
            ' SUM over the three DATA_KBN rows of one item merges the columns each step filled
            ' into one line per item.
            strSql.AppendLine("WK.HIN_CD, ")
            strSql.AppendLine("SUM(WK.ZEN_ZAN_SUR) AS ZEN_ZAN_SUR, ")
            strSql.AppendLine("SUM(WK.ZEN_ZAN_JUR) AS ZEN_ZAN_JUR, ")
            strSql.AppendLine("SUM(WK.ZEN_ZAN_KIN) AS ZEN_ZAN_KIN, ")
            strSql.AppendLine("SUM(WK.UKEIRE_SUR) AS UKEIRE_SUR, ")
            strSql.AppendLine("SUM(WK.UKEIRE_JUR) AS UKEIRE_JUR, ")
            strSql.AppendLine("SUM(WK.UKEIRE_KIN) AS UKEIRE_KIN, ")
            strSql.AppendLine("SUM(WK.KON_ZAN_SUR) AS KON_ZAN_SUR, ")
            strSql.AppendLine("SUM(WK.KON_ZAN_JUR) AS KON_ZAN_JUR, ")
            strSql.AppendLine("SUM(WK.KON_ZAN_KIN) AS KON_ZAN_KIN ")
            strSql.AppendLine("FROM  ")
            strSql.AppendLine("WF10_ZAIKO_TNK AS WK ")
            strSql.AppendLine("WHERE  ")
            strSql.AppendLine("KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")
            strSql.AppendLine("GROUP BY  ")
            strSql.AppendLine("WK.HIN_CD ")
            strSql.AppendLine(") AS A ")
            strSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
            strSql.AppendLine(" M52.HIN_CD = A.HIN_CD AND  ")
            strSql.AppendLine(" M52.KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫テーブルの作成に失敗しました"
                Exit Function
            End If

            InsertM65_HIN_ZAIKO_TNK = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 在庫テーブル (M65_HIN_ZAIKO_TNK) の在庫金額を更新
    ''' </summary>
    ''' <param name="PI_SimeYM">処理年月</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' 
    Private Function UpdateM65_HIN_ZAIKO_TNK_KIN(ByVal PI_SimeYM As String, ByRef PO_ErrMsg As String) As Integer

        ' Sets ZAIKO_KIN for every M65 row of the month to the balance-to-date quantity times the
        ' unit price just computed, rounded to whole units.
        UpdateM65_HIN_ZAIKO_TNK_KIN = -255

        Dim strSql As StringBuilder = New StringBuilder
        Try
            PO_ErrMsg = ""

            strSql.Length = 0
            strSql.AppendLine("UPDATE M65_HIN_ZAIKO_TNK 　")
            strSql.AppendLine("SET ZAIKO_KIN =ISNULL(S1.ZAIKO_KIN,0)　")
            strSql.AppendLine("FROM 　")
            strSql.AppendLine("M65_HIN_ZAIKO_TNK AS M65 　")
            strSql.AppendLine("LEFT JOIN (　")
            strSql.AppendLine("SELECT 　")
            strSql.AppendLine("A.HIN_CD, 　")
            strSql.AppendLine("SUM(ZAIKO_KIN) AS ZAIKO_KIN 　")
            strSql.AppendLine("FROM( 　")
            strSql.AppendLine("SELECT 　")
            strSql.AppendLine("WK.HIN_CD,　")
            ' When M52.ZAI_TANKA_FL is 'P', the quantity price is used; any other value, including
            ' NULL when the item has no M52 row, uses the weight price. E.g. KON_ZAN_SUR 12 ×
            ' 106.67 = 1280.04, which rounds to 1280.
            strSql.AppendLine("CASE M52.ZAI_TANKA_FL WHEN 'P' THEN　")
            strSql.AppendLine("ROUND(WK.KON_ZAN_SUR * M65.SUR_ZAIKO_TANKA,0)　")
            strSql.AppendLine("ELSE　")
            strSql.AppendLine("ROUND(WK.KON_ZAN_JUR * M65.JUR_ZAIKO_TANKA,0)　")
            strSql.AppendLine("END AS ZAIKO_KIN　")
            strSql.AppendLine("FROM WF10_ZAIKO_TNK AS WK　")
            ' The inner join limits pricing to items that received an M65 row for this month in
            ' the step before.
            strSql.AppendLine("INNER JOIN M65_HIN_ZAIKO_TNK AS M65 ON　")
            strSql.AppendLine("M65.HIN_CD = WK.HIN_CD AND　")
            strSql.AppendLine("M65.ZAIKO_YM ='" & SqlText(PI_SimeYM) & "' AND　")
            strSql.AppendLine("M65.KAISYA_CD ='" & SqlText(gstrKaiCd) & "' 　")
            strSql.AppendLine("LEFT JOIN M52_HIN AS M52 ON　")
            strSql.AppendLine("M52.HIN_CD = WK.HIN_CD AND 　")
            strSql.AppendLine("M52.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'　")
            strSql.AppendLine("WHERE 　")
            ' Only balance-to-date rows are priced; prior-balance and receipt rows are ignored
            ' here.
            strSql.AppendLine("WK.DATA_KBN= " & enmDataFl.CurrentBalance & " AND　")
            strSql.AppendLine("WK.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'　")
            strSql.AppendLine(") AS A 　")
            strSql.AppendLine("GROUP BY A.HIN_CD 　")
            strSql.AppendLine(") AS S1 ON 　")
            strSql.AppendLine("S1.HIN_CD = M65.HIN_CD AND 　")
            strSql.AppendLine("M65.ZAIKO_YM ='" & SqlText(PI_SimeYM) & "' AND 　")
            strSql.AppendLine("M65.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'　")
            ' Every M65 row of the month and company is updated; rows with no matching S1 total
            ' get 0 through ISNULL.
            strSql.AppendLine("WHERE 　")
            strSql.AppendLine("M65.ZAIKO_YM ='" & SqlText(PI_SimeYM) & "' AND 　")
            strSql.AppendLine("M65.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'　")

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫テーブルの更新に失敗しました（在庫金額）"
                Exit Function
            End If

            UpdateM65_HIN_ZAIKO_TNK_KIN = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープ
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        ' Doubles each single quote so that the value can sit inside a quoted SQL literal, e.g.
        ' a'b becomes a''b.
        Return Replace(value, "'", "''")
    End Function

End Module
