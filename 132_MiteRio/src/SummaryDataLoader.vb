' Builds the totals behind the daily transaction report. GetData calls one query builder per data
' category in a fixed order: sales, purchases, receipts, payments, stock movements, production.
' Each builder runs its SQL through FK01.gcnnMain.ExecuteAdapter into the same DataSet, under a
' table name made from the numeric enmDataType value, such as "0" for sales. All filters come from
' the module-level m_Joken, and progress and cancellation go through m_frmSyori, so both must be
' set before GetData is called. Each function returns 0 on success and -255 on failure, with the
' reason in PO_ErrMsg.
Option Explicit On
Option Strict On

Module SummaryDataLoader
    ''' <summary>検索条件</summary>
    Public Structure Joken
        ''' <summary>伝票日付開始</summary>
        Public SlipDateFrom As String
        ''' <summary>伝票日付終了</summary>
        Public SlipDateTo As String
        ''' <summary>取引区分</summary>
        Public Torihiki As enmJokenTorihiki
        ''' <summary>事業名</summary>
        Public BusinessName As String
        ''' <summary>事業コード</summary>
        Public BusinessCode As String
        ''' <summary>行毎消費税か</summary>
        Public LineTax As Boolean

        ''' <summary>検索条件初期化</summary>
        Public Sub Initialize()
            Me.SlipDateFrom = ""
            Me.SlipDateTo = ""
            Me.Torihiki = enmJokenTorihiki.All
            Me.BusinessName = ""
            ' The business code is prefilled with the login business only when the shared setting
            ' asks for it. Otherwise it stays empty, and an empty code adds no business filter to
            ' any query.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.BusinessCode = FK01.gstrInpJigyou
            Else
                Me.BusinessCode = ""
            End If
            Me.LineTax = False
        End Sub
    End Structure

    ''' <summary>取引区分</summary>
    Enum enmJokenTorihiki
        ''' <summary>
        ''' Kake, Cash and Advance become GENKAKE_FL 1, 2 and 3 in the sales and purchase filters.
        ''' All adds no condition.
        ''' </summary>
        All = 0
        Kake = 1
        Cash = 2
        Advance = 3
    End Enum

    ''' <summary>取得データ区分</summary>
    Enum enmDataType
        ''' <summary>
        ''' These values double as DataSet table names: each builder passes CStr of its type, which
        ''' yields the numeric text, so sales land in table "0" and production in table "5". ListEnd
        ''' gets no query here.
        ''' </summary>
        Uri = 0
        Purchase
        Receipt
        Payment
        StockMove
        Production
        ListEnd
    End Enum

    ''' <summary>SQL文字列リテラル用に単一引用符をエスケープする</summary>
    ''' <param name="value">対象文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function SqlStr(ByVal value As String) As String
        ' Doubles each single quote so that a value can sit inside a '...' literal; for example,
        ' ab'c becomes ab''c.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>データを取得する</summary>
    ''' <param name="PO_ds">取得データセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時のメッセージ</param>
    ''' <returns>0=OK 0以外=エラー</returns>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sb As New System.Text.StringBuilder
        Const conGetMain As Integer = 5

        ' Stays -255 unless all six categories finish. A failed step or a cancel leaves it
        ' unchanged and returns with PO_ErrMsg set.
        GetData = -255

        Try
            PO_ErrMsg = ""

            ' 進捗状況対応
            m_frmSyori.SetBarValue(conGetMain, 0, 0)

            '' 取得データ区分毎にデータ取得
            ''-- 売上
            ''----------
            If GetData_UriSir(enmDataType.Uri, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form repaint and register a Cancel click between queries.
            ' A cancel is noticed only at these points, never while a query is running.
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                ' A cancel keeps the tables already filled in PO_ds but still returns -255.
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ''-- 仕入
            ''----------
            If GetData_UriSir(enmDataType.Purchase, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ''-- 入金
            ''----------
            If GetData_NknSha(enmDataType.Receipt, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ''-- 支払
            ''----------
            If GetData_NknSha(enmDataType.Payment, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ''-- 入出庫
            ''----------
            If GetData_Nsk(enmDataType.StockMove, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ''-- 生産
            ''----------
            If GetData_Prd(enmDataType.Production, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' 進捗状況対応
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルボタン押下時の処理
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Reached only when every category has succeeded and no cancel was seen.
            GetData = 0

        Catch ex As Exception
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this function itself, so the message carries the module type and this
            ' method's name rather than the throwing method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod().ReflectedType.ToString() & vbCrLf & Sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>データを取得する(売上、仕入)</summary>
    ''' <param name="PI_Type">取得データ区分</param>
    ''' <param name="PO_ds">取得データセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時のメッセージ</param>
    ''' <returns>0=OK 0以外=エラー</returns>
    Private Function GetData_UriSir(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sb As New System.Text.StringBuilder

        GetData_UriSir = -255

        Try
            PO_ErrMsg = ""

            Sb.Length = 0

            ' The outer query sums both columns per DENKU_CD over a UNION ALL of two passes over
            ' the same header/body join. The parentheses opened here and by each pass are closed
            ' by ") UNION ALL " between the passes and by ")) AS A" after the loop.
            Sb.AppendLine("SELECT DENKU_CD, SUM(ZEIOFF) AS ZEIOFF, SUM(ZEI) AS ZEI FROM (")

            For i As Integer = 0 To 1 'データを２回繰り返し
                'データの区切り？
                If i <> 0 Then Sb.AppendLine(") UNION ALL ")
                Sb.AppendLine("( SELECT ")
                If i = 0 Then
                    ' Pass 0 keeps each body row's own DENKU_CD and puts its amount in ZEIOFF,
                    ' with ZEI set to 0.
                    Sb.AppendLine("  B.DENKU_CD, ") '' 伝票区分
                    Sb.AppendLine("  B.ZEIOFF, ") 'してないとき消費税
                    Sb.AppendLine("  0 AS ZEI ") 'してるとき消費税
                Else
                    ' Pass 1 emits one more row per body line, relabelled by the header's
                    ' GENKAKE_FL and carrying tax only. Values 1, 2 and anything else become 510,
                    ' 520 and 530 for sales, or 110, 120 and 130 for purchases. Example: a sales
                    ' line with DENKU_CD X, ZEIOFF 1000, tax 80 and GENKAKE_FL 2 adds 1000 to X's
                    ' ZEIOFF and 80 to 520's ZEI.
                    If PI_Type = enmDataType.Uri Then
                        Sb.AppendLine("  (CASE H.GENKAKE_FL " &
                                      " WHEN 1 THEN '510' " &
                                      " WHEN 2 THEN '520' " &
                                      " ELSE '530' " &
                                      "END) AS DENKU_CD, ")
                    Else
                        Sb.AppendLine("  (CASE H.GENKAKE_FL " &
                                      " WHEN 1 THEN '110' " &
                                      " WHEN 2 THEN '120' " &
                                      " ELSE '130' " &
                                      "END) AS DENKU_CD, ")
                    End If
                    Sb.AppendLine("  0 AS ZEIOFF, ") 'していないとき消費税
                    ' LineTax selects the per-line tax column B.ZEI; otherwise B.IKKATUZEI is
                    ' used. Either way the value is summed once per body row.
                    If m_Joken.LineTax = True Then
                        Sb.AppendLine(" B.ZEI ") 'してるとき消費税
                    Else
                        Sb.AppendLine(" B.IKKATUZEI ") 'してるとき消費税
                    End If
                End If
                Sb.AppendLine(" FROM ")
                If PI_Type = enmDataType.Uri Then
                    Sb.AppendLine(" D11_URI_HD AS H ")
                    ' The company code is checked on the body in the join and on the header in the
                    ' last WHERE condition.
                    Sb.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
                Else
                    Sb.AppendLine(" D31_SIR_HD AS H ")
                    Sb.AppendLine(" INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
                End If
                Sb.AppendLine("WHERE ")
                ' Only headers with KEIJO_FL = 1 are counted. Every condition appended after this
                ' one ends in AND, and the company condition closes the clause, so it must stay
                ' last.
                Sb.AppendLine(" H.KEIJO_FL = 1 AND ")
                ' Kake, Cash and Advance restrict GENKAKE_FL; All adds nothing.
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        Sb.AppendLine(" H.GENKAKE_FL = 1 AND ")
                    Case enmJokenTorihiki.Cash
                        Sb.AppendLine(" H.GENKAKE_FL = 2 AND ")
                    Case enmJokenTorihiki.Advance
                        Sb.AppendLine(" H.GENKAKE_FL = 3 AND ")
                End Select
                ' Dates are compared as strings, so both bounds must use the same format as
                ' DEN_YMD. An empty bound leaves that side of the range open.
                If m_Joken.SlipDateFrom <> "" Then
                    Sb.AppendLine(" H.DEN_YMD >='" & SqlStr(m_Joken.SlipDateFrom) & "' AND ")
                End If
                If m_Joken.SlipDateTo <> "" Then
                    Sb.AppendLine(" H.DEN_YMD <='" & SqlStr(m_Joken.SlipDateTo) & "' AND ")
                End If
                If m_Joken.BusinessCode <> "" Then
                    Sb.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.BusinessCode) & "' AND ")
                End If
                Sb.AppendLine(" H.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
            Next
            Sb.AppendLine(")) AS A  ")
            Sb.AppendLine("GROUP BY DENKU_CD ")

            If FK01.gcnnMain.ExecuteAdapter(Sb.ToString, PO_ds, CStr(PI_Type)) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（売上、仕入）"
                Exit Try
            End If

            GetData_UriSir = 0

        Catch ex As Exception
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod().ReflectedType.ToString() & vbCrLf & Sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>データを取得する（入金、支払)</summary>
    ''' <param name="PI_Type">取得データ区分</param>
    ''' <param name="PO_ds">取得データセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時のメッセージ</param>
    ''' <returns>0=OK 0以外=エラー</returns>
    Private Function GetData_NknSha(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sb As New System.Text.StringBuilder

        GetData_NknSha = -255

        Try
            PO_ErrMsg = ""

            ' With the Cash filter no query runs for receipts or payments and the function returns
            ' 0. In that case PO_ds gets no table "2" or "3" at all.
            If m_Joken.Torihiki = enmJokenTorihiki.Cash Then GoTo ExitSub

            Sb.Length = 0

            Sb.AppendLine("SELECT ")
            Sb.AppendLine(" B.DENKU_CD, ") '' 伝票区分
            Sb.AppendLine(" SUM(KIN) AS KIN ")
            Sb.AppendLine("FROM ")
            If PI_Type = enmDataType.Receipt Then
                Sb.AppendLine(" D71_NYUKN_HD AS H ")
                Sb.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
            Else
                Sb.AppendLine(" D81_SHA_HD AS H ")
                Sb.AppendLine(" INNER JOIN D82_SHA_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
            End If
            Sb.AppendLine("WHERE ")
            ' Kake accepts header kinds 0 and 2, and Advance accepts 1 and 2, so kind 2 matches
            ' both. All adds no kind filter, and Cash never reaches this point.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    If PI_Type = enmDataType.Receipt Then
                        Sb.AppendLine(" (H.NYUDEN_SYU_FL = 0 OR " & _
                                      " H.NYUDEN_SYU_FL = 2) AND ")
                    Else
                        Sb.AppendLine(" (H.SHADEN_SYU_FL = 0 OR " & _
                                      " H.SHADEN_SYU_FL = 2) AND ")
                    End If
                Case enmJokenTorihiki.Advance
                    If PI_Type = enmDataType.Receipt Then
                        Sb.AppendLine(" (H.NYUDEN_SYU_FL = 1 OR " & _
                                      " H.NYUDEN_SYU_FL = 2) AND ")
                    Else
                        Sb.AppendLine(" (H.SHADEN_SYU_FL = 1 OR " & _
                                      " H.SHADEN_SYU_FL = 2) AND ")
                    End If
            End Select
            ' As in the sales query, each optional condition ends in AND, so the company condition
            ' below must remain the last one in the clause.
            If m_Joken.SlipDateFrom <> "" Then
                Sb.AppendLine(" H.DEN_YMD >='" & SqlStr(m_Joken.SlipDateFrom) & "' AND ")
            End If
            If m_Joken.SlipDateTo <> "" Then
                Sb.AppendLine(" H.DEN_YMD <='" & SqlStr(m_Joken.SlipDateTo) & "' AND ")
            End If
            If m_Joken.BusinessCode <> "" Then
                Sb.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.BusinessCode) & "' AND ")
            End If
            Sb.AppendLine(" H.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
            ' Amounts are grouped by the body's DENKU_CD, giving one row per slip category found.
            Sb.AppendLine("GROUP BY B.DENKU_CD ")

            If FK01.gcnnMain.ExecuteAdapter(Sb.ToString, PO_ds, CStr(PI_Type)) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（入金、支払）"
                Exit Try
            End If

ExitSub:
            GetData_NknSha = 0

        Catch ex As Exception
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod().ReflectedType.ToString() & vbCrLf & Sf.GetMethod().Name
        End Try
    End Function
    ''' <summary>データを取得する（入出庫)</summary>
    ''' <param name="PI_Type">取得データ区分</param>
    ''' <param name="PO_ds">取得データセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時のメッセージ</param>
    ''' <returns>0=OK 0以外=エラー</returns>
    Private Function GetData_Nsk(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sb As New System.Text.StringBuilder

        GetData_Nsk = -255

        Try
            PO_ErrMsg = ""

            Sb.Length = 0

            ' Four single-row aggregates joined by UNION ALL produce the fixed codes 713_IN, 711,
            ' 713_OUT and 712. With no GROUP BY, each part returns a row even when nothing
            ' matches, and IsNull turns that empty sum into 0. The Torihiki filter is not applied
            ' here.
            For i As Integer = 0 To 3
                'データの区切り？
                If i <> 0 Then Sb.AppendLine(") UNION ALL ")
                Sb.AppendLine(" (SELECT ")
                Select Case i
                    Case 0
                        '-- 振替（713）
                        Sb.AppendLine("  '713_IN' AS DENKU_CD, ")
                        Sb.AppendLine("  IsNull(SUM(KIN), 0) AS KIN ")
                    Case 1
                        Sb.AppendLine("  '711' AS DENKU_CD, ")
                        Sb.AppendLine("  IsNull(SUM(KIN), 0) AS KIN ")
                    Case 2
                        Sb.AppendLine("  '713_OUT' AS DENKU_CD, ")
                        ' Outgoing parts are negated; for example, matching amounts 300 and 200
                        ' give KIN -500.
                        Sb.AppendLine("  (IsNull(SUM(KIN), 0) * -1) AS KIN ")
                    Case 3
                        Sb.AppendLine("  '712' AS DENKU_CD, ")
                        Sb.AppendLine("  (IsNull(SUM(KIN), 0) * -1) AS KIN ")
                End Select
                Sb.AppendLine(" FROM ")
                Sb.AppendLine("  D41_NYUSYU_HD AS H ")
                Sb.AppendLine("  INNER JOIN D42_NYUSYU_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                Sb.AppendLine(" WHERE ")
                If m_Joken.SlipDateFrom <> "" Then
                    Sb.AppendLine("  H.DEN_YMD >='" & SqlStr(m_Joken.SlipDateFrom) & "' AND ")
                End If
                If m_Joken.SlipDateTo <> "" Then
                    Sb.AppendLine("  H.DEN_YMD <='" & SqlStr(m_Joken.SlipDateTo) & "' AND ")
                End If
                If m_Joken.BusinessCode <> "" Then
                    Sb.AppendLine("  H.JIGYOU_CD = '" & SqlStr(m_Joken.BusinessCode) & "' AND ")
                End If
                Select Case i
                    Case 0
                        '-- 振替（713）
                        Sb.AppendLine("  H.DENKU_CD = '713' AND ")
                        Sb.AppendLine("  B.SUR < 0 AND ")
                    Case 1
                        ' Body rows with code 710 meet both the 711 and the 712 conditions, so
                        ' their amount appears once as a positive value and once negated.
                        Sb.AppendLine("  (B.DENKU_CD = '711' OR  B.DENKU_CD = '710') AND ")
                    Case 2
                        Sb.AppendLine("  H.DENKU_CD = '713' AND ")
                        Sb.AppendLine("  B.SUR >= 0 AND ")
                    Case Else
                        Sb.AppendLine("  (B.DENKU_CD = '712' OR  B.DENKU_CD = '710') AND ")
                End Select
                Sb.AppendLine("  H.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")
            Next
            ' Closes the last part. The first part opens with its own parenthesis, and there is no
            ' outer SELECT around the union.
            Sb.AppendLine(")")

            If FK01.gcnnMain.ExecuteAdapter(Sb.ToString, PO_ds, CStr(PI_Type)) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（入出庫）"
                Exit Try
            End If

            GetData_Nsk = 0

        Catch ex As Exception
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod().ReflectedType.ToString() & vbCrLf & Sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>データを取得する（生産)</summary>
    ''' <param name="PI_Type">取得データ区分</param>
    ''' <param name="PO_ds">取得データセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時のメッセージ</param>
    ''' <returns>0=OK 0以外=エラー</returns>
    Private Function GetData_Prd(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sb As New System.Text.StringBuilder

        GetData_Prd = -255

        Try
            PO_ErrMsg = ""

            Sb.Length = 0

            Sb.AppendLine("SELECT ")
            ' Returns one fixed row, A10, holding the summed header KIN; IsNull gives 0 when
            ' nothing matches.
            Sb.AppendLine(" 'A10' AS DENKU_CD, ")
            Sb.AppendLine(" IsNull(SUM(H.KIN), 0) AS KIN ")
            Sb.AppendLine("FROM ")
            Sb.AppendLine(" D61_PRD_HD AS H ")
            Sb.AppendLine("WHERE ")
            ' Only records with PRD_STATE = 2 are counted. The date range is applied to END_YMD
            ' instead of DEN_YMD, and no Torihiki filter is used.
            Sb.AppendLine(" H.PRD_STATE = 2 AND ")
            If m_Joken.SlipDateFrom <> "" Then
                Sb.AppendLine(" H.END_YMD >='" & SqlStr(m_Joken.SlipDateFrom) & "' AND ")
            End If
            If m_Joken.SlipDateTo <> "" Then
                Sb.AppendLine(" H.END_YMD <='" & SqlStr(m_Joken.SlipDateTo) & "' AND ")
            End If
            If m_Joken.BusinessCode <> "" Then
                Sb.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.BusinessCode) & "' AND ")
            End If
            Sb.AppendLine(" H.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")

            If FK01.gcnnMain.ExecuteAdapter(Sb.ToString, PO_ds, CStr(PI_Type)) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（生産）"
                Exit Try
            End If

            GetData_Prd = 0

        Catch ex As Exception
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod().ReflectedType.ToString() & vbCrLf & Sf.GetMethod().Name
        End Try
    End Function
End Module
