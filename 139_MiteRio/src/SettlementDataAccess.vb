' Reads and deletes scheduled collection rows (R13_KAISYU_YOTEI) for billing customers and
' scheduled payment rows (R23_KESAI_YOTEI) for suppliers, and looks up the customer and supplier
' names, all scoped to the company code in gstrKaiCd. Each function builds a SQL string, runs it
' through gcnnMain and returns RTN_OK only after the last step succeeds. On any failure it returns
' RTN_ERR and puts a message in PO_ErrMsg. GetSeqskNm supplies the payment group code that
' GetKaisyuData takes as PI_NyukinGrpKbn, so the name lookup runs first when group-wide collection
' data is wanted.
Option Strict Off
Option Explicit On

Imports System.Text

Public Module SettlementDataAccess
    '-------------------------------------------------------------------------------
    ' 機能      : 請求先名を取得する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function GetSeqskNm(ByVal PI_SeqskCd As String, ByRef PO_SeqskNm As String, ByRef PO_NyukinGrpKbn As String, ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim MyDS As DataSet = Nothing
        ' Starts as RTN_ERR and becomes RTN_OK only at the end of the Try, so an Exit Try or an
        ' exception leaves the error code in place.
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""
            ' PO_NyukinGrpKbn is not cleared here, so when no row matches it keeps whatever value
            ' the caller passed in.
            PO_SeqskNm = ""

            '請求先名を取得
            Record.Length = 0
            Record.Append("SELECT TOKSK_NM1, TOKSK_NM2, NYUKIN_GRP_KBN FROM M32_TOKSK ")
            Record.Append("WHERE ")
            ' Each embedded value has its single quotes doubled, so a code such as O'K becomes
            ' 'O''K' and stays inside one SQL literal.
            Record.Append(" TOKSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            Record.Append(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            MyDS = New DataSet
            If gcnnMain.ExecuteAdapter(Record.ToString, MyDS, "") < 0 Then
                PO_ErrMsg = "請求先名の取得に失敗しました"
                Exit Try
            End If
            If MyDS.Tables(0).Rows.Count > 0 Then
                ' Only the first row is used, and the two name parts are joined with one space.
                ' NM1 "ABC" with an empty NM2 gives "ABC " with a trailing space. No match leaves
                ' PO_SeqskNm empty and still returns RTN_OK.
                PO_SeqskNm = MyDS.Tables(0).Rows(0)("TOKSK_NM1").ToString & " " & MyDS.Tables(0).Rows(0)("TOKSK_NM2").ToString
                PO_NyukinGrpKbn = MyDS.Tables(0).Rows(0)("NYUKIN_GRP_KBN").ToString.Trim()
            End If

            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            ' Frame 0 is this function, so the message ends with the module type and the function
            ' name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' The inner Try discards any exception from Dispose, so cleanup cannot replace the
            ' result already set in func_ret.
            Try
                If Not MyDS Is Nothing Then MyDS.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return func_ret
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 回収予定データを取得する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function GetKaisyuData(ByVal PI_SeqskCd As String, ByVal PI_NyukinGrpKbn As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '回収予定を取得
            Record.Length = 0
            Record.Append("SELECT YOTE.*, ")
            Record.Append(" IsNull(H.DEN_NO, 0) AS DEN_NO, ")
            ' Maps the numeric KAISYU_SYU_FL to a display label: for example 3 gives '手形', and any
            ' value outside 1–5, or NULL, gives '指定無し'.
            Record.Append(" CASE YOTE.KAISYU_SYU_FL WHEN " & 1 & " THEN '振込' WHEN " & 2 & " THEN '現金' WHEN " & 3 & " THEN '手形' WHEN " & 4 & " THEN '小切手' WHEN " & 5 & " THEN '口振' ELSE '指定無し' END AS KAISYU_SYU_NM, ")
            ' Fixed zeros keep the columns the same as the ones GetKesaiData reads from
            ' R23_KESAI_YOTEI, so one grid layout can show either result.
            Record.Append(" 0 AS UTI_KAIK_KIN, ")
            Record.Append(" 0 AS UTI_MIHA_KIN ")
            ' The same nonblank test appears three times: here for the remarks column, below for
            ' the M32 join, and again for the WHERE choice. All three must agree, because SEQSK_RM
            ' and the group filter depend on the M32 alias existing.
            If PI_NyukinGrpKbn.Trim() <> "" Then
                '請求先備考
                Record.Append(" , IsNull(M32.TOKSK_RM,'') AS SEQSK_RM ")
            End If
            Record.Append("FROM ")
            Record.Append(" R13_KAISYU_YOTEI AS YOTE ")
            Record.Append(" LEFT JOIN D11_URI_HD AS H ON ")
            Record.Append(" H.DATA_NO = YOTE.DATA_NO AND H.KAISYA_CD = YOTE.KAISYA_CD ")
            If PI_NyukinGrpKbn.Trim() <> "" Then
                '入金グループ区分で絞り込むため請求先を結合
                Record.Append(" LEFT JOIN M32_TOKSK AS M32 ON ")
                Record.Append("  M32.TOKSK_CD = YOTE.SEQSK_CD AND M32.KAISYA_CD = YOTE.KAISYA_CD ")
            End If
            Record.Append("WHERE ")

            If PI_NyukinGrpKbn.Trim() <> "" Then
                '入金グループ区分が指定されている場合は同じグループの全て取得
                Record.Append(" M32.NYUKIN_GRP_KBN = '" & Replace(PI_NyukinGrpKbn, "'", "''") & "' AND ")
            Else
                '引数の請求先のみ
                Record.Append(" YOTE.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            End If

            Record.Append(" YOTE.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' Newest closing date first, then the highest data number; rows sharing both sort by
            ' collection type 1 to 5.
            Record.Append("ORDER BY YOTE.SIME_YMD DESC, YOTE.DATA_NO DESC, YOTE.KAISYU_SYU_FL ASC ")

            ' Any DataSet the caller passed in is disposed and replaced. When ExecuteAdapter
            ' fails, the caller still receives the new, possibly unfilled DataSet along with
            ' RTN_ERR.
            If PO_ds Is Nothing = False Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet
            If gcnnMain.ExecuteAdapter(Record.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                Exit Try
            End If


            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        Return func_ret
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 回収予定データを物理削除する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function DeleteKaisyuData(ByVal PI_SeqskCd As String, ByVal PI_DataNo As Integer, _
                               ByVal PI_SimeYmd As String, _
                               ByVal PI_KaisyuYmd As String, ByVal PI_KaisyuSyuFl As genmKaisyuSyuFl, _
                               ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '回収予定を物理削除
            Record.Length = 0
            ' The row is matched on customer, data number, closing date, collection date,
            ' collection type and company together. A call whose values match no row changes
            ' nothing.
            Record.Append("DELETE FROM R13_KAISYU_YOTEI ")
            Record.Append("WHERE ")
            Record.Append(" SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            ' The integer and enum arguments are inserted without quotes. PI_KaisyuSyuFl is
            ' concatenated as its underlying number, matching the numeric KAISYU_SYU_FL column.
            Record.Append(" DATA_NO = " & PI_DataNo & " AND ")
            Record.Append(" SIME_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND ")
            Record.Append(" KAISYU_YMD = '" & Replace(PI_KaisyuYmd, "'", "''") & "' AND ")
            Record.Append(" KAISYU_SYU_FL = " & PI_KaisyuSyuFl & " AND ")
            Record.Append(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' Only a negative result from RunSql counts as failure, so a delete that affects no
            ' rows still returns RTN_OK.
            If gcnnMain.RunSql(Record.ToString, 0) < 0 Then
                PO_ErrMsg = "回収予定データの削除に失敗しました"
                Exit Try
            End If

            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        Return func_ret
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 支払先名を取得する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function GetSihskNm(ByVal PI_SihskCd As String, ByRef PO_SihskNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim MyDS As DataSet = Nothing
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""
            PO_SihskNm = ""

            '支払先名を取得
            Record.Length = 0
            Record.Append("SELECT SIRSK_NM1, SIRSK_NM2 FROM M42_SIRSK ")
            Record.Append("WHERE ")
            Record.Append(" SIRSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            Record.Append(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            MyDS = New DataSet
            If gcnnMain.ExecuteAdapter(Record.ToString, MyDS, "") < 0 Then
                PO_ErrMsg = "支払先名の取得に失敗しました"
                Exit Try
            End If
            If MyDS.Tables(0).Rows.Count > 0 Then
                ' Works like the customer name lookup but reads from M42_SIRSK using the SIRSK
                ' columns. An empty result leaves PO_SihskNm as "" and still returns RTN_OK.
                PO_SihskNm = MyDS.Tables(0).Rows(0)("SIRSK_NM1").ToString & " " & MyDS.Tables(0).Rows(0)("SIRSK_NM2").ToString
            End If

            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Try
                If Not MyDS Is Nothing Then MyDS.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return func_ret
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 決済予定データを取得する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function GetKesaiData(ByVal PI_SihskCd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '決済予定を取得
            Record.Length = 0
            ' The supplier version of GetKaisyuData: it filters only on SIHSK_CD, has no group
            ' mode, and joins the purchase header D31_SIR_HD for DEN_NO, which is 0 when no header
            ' matches.
            Record.Append("SELECT YOTE.*, ")
            Record.Append(" IsNull(H.DEN_NO, 0) AS DEN_NO, ")
            Record.Append(" CASE YOTE.KAISYU_SYU_FL WHEN " & 1 & " THEN '振込' WHEN " & 2 & " THEN '現金' WHEN " & 3 & " THEN '手形' WHEN " & 4 & " THEN '小切手' WHEN " & 5 & " THEN '口振' ELSE '指定無し' END AS KAISYU_SYU_NM, ")
            ' Unlike the collection query, these amounts come from the table itself rather than
            ' fixed zeros.
            Record.Append(" YOTE.UTI_KAIK_KIN, ")
            Record.Append(" YOTE.UTI_MIHA_KIN ")
            Record.Append("FROM ")
            Record.Append(" R23_KESAI_YOTEI AS YOTE ")
            Record.Append(" LEFT JOIN D31_SIR_HD AS H ON ")
            Record.Append(" H.DATA_NO = YOTE.DATA_NO AND H.KAISYA_CD = YOTE.KAISYA_CD ")

            Record.Append("WHERE ")
            Record.Append(" YOTE.SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            Record.Append(" YOTE.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            Record.Append("ORDER BY YOTE.SIME_YMD DESC, YOTE.DATA_NO DESC, YOTE.KAISYU_SYU_FL ASC ")

            ' As in GetKaisyuData, the caller's DataSet is disposed and replaced before the query
            ' runs.
            If PO_ds Is Nothing = False Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet
            If gcnnMain.ExecuteAdapter(Record.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "決済予定データの読み込みに失敗しました"
                Exit Try
            End If


            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        Return func_ret
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 決済予定データを物理削除する
    '
    ' 返り      : 0=正常、以外は異常
    '-------------------------------------------------------------------------------
    Public Function DeleteKesaiData(ByVal PI_SihskCd As String, ByVal PI_DataNo As Integer, _
                               ByVal PI_SimeYmd As String, _
                               ByVal PI_KaisyuYmd As String, ByVal PI_KaisyuSyuFl As genmKaisyuSyuFl, _
                               ByRef PO_ErrMsg As String) As Integer
        Dim Record As New StringBuilder
        Dim func_ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '決済予定を物理削除
            Record.Length = 0
            ' Uses the same six-column match as DeleteKaisyuData, with the supplier code in place
            ' of the customer code.
            Record.Append("DELETE FROM R23_KESAI_YOTEI ")
            Record.Append("WHERE ")
            Record.Append(" SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            Record.Append(" DATA_NO = " & PI_DataNo & " AND ")
            Record.Append(" SIME_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND ")
            Record.Append(" KAISYU_YMD = '" & Replace(PI_KaisyuYmd, "'", "''") & "' AND ")
            Record.Append(" KAISYU_SYU_FL = " & PI_KaisyuSyuFl & " AND ")
            Record.Append(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' As in DeleteKaisyuData, only a negative RunSql result is an error.
            If gcnnMain.RunSql(Record.ToString, 0) < 0 Then
                PO_ErrMsg = "決済予定データの削除に失敗しました"
                Exit Try
            End If

            '処理終了
            func_ret = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        Return func_ret
    End Function

End Module
