' Loads the billing destinations in one deposit group and totals what each of them is owed.
' GetNyukinGrp fills the shared table dtSeqsk with the selected source destination first, then the
' others in the group, and sets each row's new closing date. GetSeqGaku must run after it: it
' writes SEIQ_KIN, and optionally FURIKAE_KIN, into those same rows. Both functions read m_Joken,
' and GetNyukinGrp also reads m_NykMoto, so these must be set before the calls. Each function
' returns 0 on success and -255 on failure, with the reason in PO_ErrMsg.
Imports System.Text

Module MDL_D72_001

    Public dtSeqsk As New DataTable  '同じ入金先グループの請求先データを保持するテーブル
    ''' <summary>
    ''' 同じ入金グループの請求先を取得する
    ''' </summary>
    Public Function GetNyukinGrp(ByRef PO_ErrMsg As String) As Integer
        ' ret becomes 0 only after every step succeeds, so an Exit Try or an exception leaves it
        ' at -255.
        Dim ret As Integer = -255
        Dim SQL As New StringBuilder
        Dim ds As DataSet = Nothing   'DataSet
        Try

            'メッセージ文字列の初期化
            PO_ErrMsg = ""
            ds = New DataSet()
            ' Pass 0 selects only the source destination and pass 1 selects the rest of the group,
            ' ordered by code. Both passes fill the table named seqsk, and the code after the loop
            ' reads ds.Tables(0) as the whole list.
            For i As Integer = 0 To 1   '1回目元の請求先以降の請求先集計
                ' Clearing the builder keeps the second pass from appending its text to the first
                ' query.
                SQL.Length = 0
                SQL.AppendLine("SELECT ")
                SQL.AppendLine(" M32.SEQSK_CD, ")
                SQL.AppendLine(" M32.TOKSK_NM1, ")
                SQL.AppendLine(" M32.TOKSK_NM2, ")
                SQL.AppendLine(" M32.TOKSK_RM, ")
                SQL.AppendLine(" M32.SEIQ_SIM_YMD, ")
                SQL.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
                SQL.AppendLine(" M32.EIG_TNT_CD, ")
                SQL.AppendLine(" M32.SIME_TYPE, ")
                SQL.AppendLine(" M32.SIME_YMD1, ")
                SQL.AppendLine(" M32.SIME_YMD2, ")
                SQL.AppendLine(" M32.SIME_YMD3, ")
                SQL.AppendLine(" M32.CHUKET_MD, ")
                SQL.AppendLine(" M32.HONKET_MD, ")
                SQL.AppendLine(" M32.SEIQ_FL, ")
                SQL.AppendLine(" M32.CNTER AS CNTER_Tok, ")
                SQL.AppendLine(" ISNULL(M28.BUKA_CD,'') AS BUKA_CD, ")
                SQL.AppendLine(" ISNULL(M28.JIGYOU_CD,'') AS JIGYOU_CD, ")
                SQL.AppendLine(" ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, ")
                SQL.AppendLine(" ISNULL(M23.KAISYU_NM,'') AS KAISYU_NM, ")
                SQL.AppendLine(" ISNULL(D71.DATA_NO,0) AS KO_DATA_NO, ")
                SQL.AppendLine(" ISNULL(D71.TOTAL_KIN,0) AS KO_TOTAL_KIN, ")
                SQL.AppendLine(" ISNULL(D71.TENSO_FL,0) AS KO_TENSO_FL, ")
                SQL.AppendLine(" ISNULL(M63.ST_SEZN_YMD,'') AS ST_SEZN_YMD, ")
                SQL.AppendLine(" ISNULL(M63.ST_SEZN_KIN,0) AS ST_SEZN_KIN, ")
                ' The fixed slip type 660 and the zero or blank placeholder columns give the later
                ' steps fields to write SIME_YMD_NEW, SEIQ_KIN and FURIKAE_KIN into.
                SQL.AppendLine(" '660'AS DENKU_CD, ")
                SQL.AppendLine(" ISNULL(C06.DENKU_RM,0) AS DENKU_RM, ")
                SQL.AppendLine(" '' AS SIME_YMD_NEW, ")
                SQL.AppendLine(" CAST('0' AS DECIMAL(" & 11 & ", 0)) AS SEIQ_KIN, ")
                SQL.AppendLine(" CAST('0' AS DECIMAL(" & 11 & ", 0)) AS FURIKAE_KIN ")
                SQL.AppendLine("FROM ")
                SQL.AppendLine("M32_TOKSK AS M32 ")
                SQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
                SQL.AppendLine(" M63.SEQSK_CD = M32.SEQSK_CD AND ")
                SQL.AppendLine(" M63.KAISYA_CD = '" & gstrKaiCd & "' ")

                SQL.AppendLine("LEFT JOIN M23_KAISYU AS M23 ON ")
                SQL.AppendLine(" M23.KAISYU_CD = M32.KAISYU_CD1 AND ")
                SQL.AppendLine(" M23.LINE_NO = 1 AND ")
                SQL.AppendLine(" M23.KAISYA_CD = '" & gstrKaiCd & "' ")

                SQL.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
                SQL.AppendLine(" M29.TAN_CD = M32.EIG_TNT_CD AND ")
                SQL.AppendLine(" M29.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("LEFT JOIN M28_BUKA AS M28 ON ")
                SQL.AppendLine(" M28.BUKA_CD = M29.BUKA_CD AND ")
                SQL.AppendLine(" M28.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
                SQL.AppendLine(" M20.JIGYOU_CD = M28.JIGYOU_CD AND ")
                SQL.AppendLine(" M20.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
                SQL.AppendLine(" C06.DENKU_CD = '660' AND ")
                SQL.AppendLine(" C06.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Matches a deposit header whose parent number is the selected deposit's DATA_NO
                ' for this destination. When there is none, KO_DATA_NO is 0, and GetSeqGaku uses
                ' that to tell that no child deposit exists.
                SQL.AppendLine("LEFT JOIN D71_NYUKN_HD AS D71 ON ")
                SQL.AppendLine(" D71.FURI_OYA_DATA_NO = " & m_NykMoto.DATA_NO & " AND ")
                SQL.AppendLine(" D71.SEQSK_CD = M32.SEQSK_CD AND ")
                SQL.AppendLine(" D71.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("WHERE ")
                If i = 0 Then
                    SQL.AppendLine(" M32.SEQSK_CD = '" & Com06_ForSql(m_Joken.SeqskCd_Moto, False) & "' AND ")
                Else
                    SQL.AppendLine(" M32.SEQSK_CD <> '" & Com06_ForSql(m_Joken.SeqskCd_Moto, False) & "' AND ")
                End If
                ' Only parent records in use, in the same deposit group kind and for the current
                ' company, are taken.
                SQL.AppendLine(" M32.OYA_FL = " & 1 & " AND ")
                SQL.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Com06_ForSql(m_Joken.NyukinGrpKbn, False) & "' AND ")
                SQL.AppendLine(" (M32.SIYO_KBN = " & 1 & ") AND ")
                SQL.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("ORDER BY M32.SEQSK_CD ")

                ' Any nonzero result counts as failure here, while GetSeqGaku treats only a
                ' negative result as failure.
                If gcnnMain.ExecuteAdapter(SQL.ToString, ds, "seqsk") <> 0 Then
                    PO_ErrMsg = "同じ入金グループの請求先データ取得に失敗しました"
                    Exit Try
                End If

            Next

            dtSeqsk = ds.Tables(0)
            For i As Integer = 0 To dtSeqsk.Rows.Count - 1
                Dim row As DataRow = dtSeqsk.Rows(i)
                ' Index 0 is left blank so that closing days 1 to 3 sit at indexes 1 to 3. Each
                ' day is padded to two digits, so "5" becomes "05".
                Dim SimeYmd() As String = {"", CStr(row("SIME_YMD1")).PadLeft(2, "0"c), CStr(row("SIME_YMD2")).PadLeft(2, "0"c), CStr(row("SIME_YMD3")).PadLeft(2, "0"c)}
                Dim KessanMd() As String = {CStr(row("CHUKET_MD")), CStr(row("HONKET_MD"))}
                Dim SimeYmd_New As String = ""
                ' The new closing date comes back through SimeYmd_New. It is derived from the
                ' source slip date, the closing type, the closing days and the interim and
                ' year-end month-days.
                Call FK01_CalcSimeYmd(m_Joken.DenYmd_Moto, CType(row("SIME_TYPE"), genmSimeType), SimeYmd, KessanMd, SimeYmd_New)
                dtSeqsk.Rows(i)("SIME_YMD_NEW") = Com06_DDto99(SimeYmd_New)

            Next
            ret = 0

        Catch ex As Exception
            Dim StMsgTtl As String
            Dim ST As New StackTrace()
            ' The message combines the exception text with the class and method of the current
            ' stack frame.
            StMsgTtl = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
            PO_ErrMsg = StMsgTtl

        Finally
            'DataSetの解放
            Try
                ' Errors while disposing are swallowed so they cannot replace the result already
                ' decided.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try
        Return ret
    End Function
    ''' <summary>
    ''' 引数に渡された請求先の集計を行う
    ''' </summary>
    Public Function GetSeqGaku(ByVal PI_SimeYmd As String, ByVal PI_SetFurikaeKin As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Dim SQL As New StringBuilder
        Dim ds As DataSet = Nothing   'DataSet
        
        Try
            'メッセージ文字列の初期化
            PO_ErrMsg = ""
            ' One query runs per row of dtSeqsk. An empty table leaves nothing to do and returns
            ' 0.
            For i As Integer = 0 To dtSeqsk.Rows.Count - 1
                Dim row As DataRow = dtSeqsk.Rows(i)
                SQL.Length = 0
                SQL.AppendLine("SELECT ")
                SQL.AppendLine(" RUI.SEQSK_CD, ")
                ' Slip category 6 adds its own tax ZEI, and other rows add IKKATUZEI instead. A
                ' destination with no rows gets no result row rather than a 0 total.
                SQL.AppendLine(" IsNull(SUM(CASE RUI.DEN_BNR_CD WHEN  '6' THEN (RUI.ZEIOFF + RUI.ZEI)  ELSE (RUI.ZEIOFF + RUI.IKKATUZEI) END),0) AS SEIQ_KIN ")
                SQL.AppendLine("FROM ")
                SQL.AppendLine("R12_SEIQ AS RUI ")
                SQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
                SQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
                SQL.AppendLine("WHERE ")
                SQL.AppendLine(" RUI.SEQSK_CD = '" & Com06_ForSql(CType(row.Item("SEQSK_CD"), String).Trim, False) & "' AND ")
                ' The range excludes the balance date and includes the closing date, so amounts
                ' already in the starting balance are not counted twice.
                SQL.AppendLine(" RUI.SEIQ_YMD > '" & Com06_DDto99(CType(row.Item("ST_SEZN_YMD"), String).Trim) & "' AND ")
                SQL.AppendLine(" RUI.SEIQ_YMD <= '" & Com06_DDto99(PI_SimeYmd) & "' AND ")
                SQL.AppendLine(" (RUI.DEN_BNR_CD = '6' OR ")
                SQL.AppendLine("  RUI.DEN_BNR_CD = '5' OR ")
                SQL.AppendLine("  RUI.DENKU_CD = '961' OR ")
                SQL.AppendLine("  RUI.DENKU_CD = '991') AND ")
                SQL.AppendLine(" RUI.KEIJO_FL = " & 1 & " AND ")
                SQL.AppendLine(" RUI.KEIJO_FL = " & 1 & " AND ")
                SQL.AppendLine(" DN.GENKAKE_FL = " & 1 & " AND ")
                SQL.AppendLine(" RUI.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("GROUP BY RUI.SEQSK_CD ")
                ds = New DataSet()
                ' Only a negative result is treated as a failed query.
                If gcnnMain.ExecuteAdapter(SQL.ToString, ds, "") < 0 Then
                    PO_ErrMsg = "請求額の取得に失敗しました（請求先コード[" & CType(row.Item("SEQSK_CD"), String).Trim & "])"
                    Exit Try
                End If
                ' For example, ST_SEZN_KIN 1000 and summed billing 500 give SEIQ_KIN 1500. With no
                ' result row, SEIQ_KIN is just 1000.
                If ds.Tables(0).Rows.Count > 0 Then
                    row("SEIQ_KIN") = CDec(row("ST_SEZN_KIN")) + CDec(ds.Tables(0).Rows(0).Item("SEIQ_KIN"))

                Else
                    row("SEIQ_KIN") = CDec(row("ST_SEZN_KIN"))
                End If

                ' When the flag is false, FURIKAE_KIN keeps whatever value the table already
                ' holds.
                If PI_SetFurikaeKin = True Then
                    If CInt(row("KO_DATA_NO")) <> 0 Then
                        row("FURIKAE_KIN") = row("KO_TOTAL_KIN")
                    Else
                        row("FURIKAE_KIN") = 0
                    End If
                End If

            Next

            ' An exit partway through the loop leaves the earlier rows already updated, and still
            ' returns -255.
            ret = 0

        Catch ex As Exception
            Dim StMsgTtl As String
            Dim ST As New StackTrace()
            StMsgTtl = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
            PO_ErrMsg = StMsgTtl

        Finally
            'DataSetの解放
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try
        Return ret
    End Function

    '選択条件用構造体
    Public Structure Joken
        Dim SeqskCd_Moto As String      '選択した請求先（元）
        Dim NyukinGrpKbn As String      '入金グループ区分
        Dim DenYmd_Moto As String  '元伝票の年月日
        Dim Syukei_SeiqYmd As String   '集計日付
        Public Sub Initialize()
            Me.SeqskCd_Moto = ""
            Me.NyukinGrpKbn = ""
            Me.DenYmd_Moto = ""
            Me.Syukei_SeiqYmd = ""
        End Sub
    End Structure
End Module
