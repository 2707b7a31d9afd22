''' <summary>
''' Builds a display data set of summed ZEIOFF amounts and SUR quantities from D31_SIR_HD headers
''' and D32_SIR_BD details, grouped by one or two keys for one or two date periods. GetData is the
''' entry point: it calls GetData_Kikan once per period, and GetData_Kikan assembles its SQL from
''' fragments written by the one MakeSql_ routine that m_Joken.Tyohyo selects. The period results
''' are merged, and Make_HyojiTbl turns them into rows with period-prefixed columns plus subtotal
''' and grand-total rows. The conditions in m_Joken and the current output table in m_dtNow are
''' shared state, so Make_HyojiNewRow and Add_HyojiKeiRow only work while Make_HyojiTbl has m_dtNow
''' set. Each function returns 0 on success, or -255 with PO_ErrMsg filled.
''' </summary>
Module MDL_LS43_001

	''' <summary>
	''' Fills PO_ds with the finished display tables, appending after any tables it already holds.
	''' It stops at the first step that returns a negative value or at a cancel, and then leaves
	''' -255 and the message set by that step.
	''' </summary>
	Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		Dim vntSql As New System.Text.StringBuilder
		' -255 stays the result unless every step reaches the end of the Try block.
		GetData = -255
		Dim vntRtn As New DataSet

		Try

			PO_ErrMsg = ""

			' Hyoji_HinType becomes True for every report type except Sirsk; GetData_Kikan reads
			' it to choose its HAVING clause.
			If m_Joken.Tyohyo = enmTyohyo.Hin Or m_Joken.Tyohyo = enmTyohyo.HinBnr Or
				 m_Joken.Tyohyo = enmTyohyo.HinBnrHin Or m_Joken.Tyohyo = enmTyohyo.SirHin Or
				 m_Joken.Tyohyo = enmTyohyo.HinSir Or m_Joken.Tyohyo = enmTyohyo.HinLot Then
				m_Joken.Hyoji_HinType = True
			Else
				m_Joken.Hyoji_HinType = False
			End If

			If GetData_Kikan(1, vntRtn, PO_ErrMsg) < 0 Then
				Exit Try
			End If

			m_frmSyori.CountUp(0)
			' DoEvents lets the progress form process pending clicks, so CancelClicked can turn
			' True between the two queries.
			Application.DoEvents()

			If m_frmSyori.CancelClicked Then
				PO_ErrMsg = "処理を中止しました。"
				Exit Try
			End If

			' Period 2 is queried only on request; without it the period 2 columns of the output
			' stay at zero.
			If m_Joken.UseKikan2 Then

				If GetData_Kikan(2, vntRtn, PO_ErrMsg) < 0 Then
					Exit Try
				End If

				m_frmSyori.CountUp(0)
				Application.DoEvents()

				If m_frmSyori.CancelClicked Then
					PO_ErrMsg = "処理を中止しました。"
					Exit Try
				End If

				' Folds the period 2 rows into table 0 so Make_HyojiTbl reads both periods from
				' one table; the merge expects the second GetData_Kikan call to have added a
				' second table to vntRtn.
				vntRtn.Tables(0).Merge(vntRtn.Tables(1))

			End If

			' Make_HyojiTbl builds new DataTables, so the tables added to PO_ds are not vntRtn's
			' tables, which are disposed below.
			If Make_HyojiTbl(vntRtn, PO_ds, PO_ErrMsg) < 0 Then
				Exit Try
			End If

			GetData = 0

		Catch ex As Exception

			' Frame 0 of a new StackTrace is the current method, so the message names the class
			' and method where the exception was caught.
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

		Finally

			' Disposal errors are swallowed so they cannot replace the result or message already
			' set.
			If vntRtn IsNot Nothing Then
				Try
					vntRtn.Dispose()
					vntRtn = Nothing
				Catch ex As Exception
				End Try
			End If

		End Try

	End Function

	''' <summary>
	''' Runs the summary query for one period (1 or 2), selecting that period's date bounds, and
	''' passes the period number to ExecuteAdapter with the result set.
	''' </summary>
	Private Function GetData_Kikan(PI_KikanNo As Integer,
																 ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		Dim vntSql As New System.Text.StringBuilder
		GetData_Kikan = -255

		Dim vntColSql As New System.Text.StringBuilder
		Dim vntJoinHdSql As New System.Text.StringBuilder
		Dim vntGroupSql As New System.Text.StringBuilder
		Dim vntJoinNmSql As New System.Text.StringBuilder
		Dim vntNmColSql As New System.Text.StringBuilder
		Dim vntJokenSql As New System.Text.StringBuilder

		Try

			PO_ErrMsg = ""
			vntSql.Length = 0
			vntColSql.Length = 0
			vntJoinHdSql.Length = 0
			vntGroupSql.Length = 0
			vntJoinNmSql.Length = 0
			vntJokenSql.Length = 0

			' Exactly one builder fills the six fragments; for a Tyohyo value outside the enum
			' they stay empty and the SQL is left incomplete.
			Select Case m_Joken.Tyohyo

				Case enmTyohyo.Sirsk
					MakeSql_Sirsk(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.Hin
					MakeSql_Hin(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.HinBnr
					MakeSql_HinBnr(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.SirHin
					MakeSql_SirHin(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.HinSir
					MakeSql_HinSir(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.HinBnrHin
					MakeSql_HinBnrHin(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

				Case enmTyohyo.HinLot
					MakeSql_HinLot(vntColSql, vntJoinHdSql, vntGroupSql, vntJoinNmSql, vntNmColSql, vntJokenSql)

			End Select

			vntSql.AppendLine("SELECT ")
			' Tags every row with its period number so the rows can still be told apart after the
			' merge in GetData.
			vntSql.AppendLine(PI_KikanNo & " AS KIKAN_NO, ")
			vntSql.AppendLine("A.SYUKEI_1, ")
			vntSql.AppendLine("A.SYUKEI_2, ")
			vntSql.AppendLine(vntNmColSql.ToString)

			vntSql.AppendLine("A.DENKU_CD, ")
			vntSql.AppendLine("IsNull(SUR, 0) AS SUR, ")
			vntSql.AppendLine("IsNull(ZEIOFF, 0) AS ZEIOFF ")
			vntSql.AppendLine("FROM ")
			' The inner query A sums per key and DENKU_CD; the outer query then attaches display
			' names by joining master tables on A's keys.
			vntSql.AppendLine("(SELECT ")
			vntSql.AppendLine(vntColSql.ToString)
			vntSql.AppendLine(" B.DENKU_CD, ")
			vntSql.AppendLine(" SUM(B.SUR) AS SUR, ")
			vntSql.AppendLine(" SUM(B.ZEIOFF) AS ZEIOFF ")
			vntSql.AppendLine("FROM ")
			vntSql.AppendLine(" D31_SIR_HD AS H ")
			vntSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO" & " AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
			vntSql.AppendLine(vntJoinHdSql.ToString)
			vntSql.AppendLine("WHERE ")
			' Every optional condition below ends in " AND ", so the KAISYA_CD condition without
			' AND must stay last in the WHERE clause.
			vntSql.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")

			' An empty bound is simply left out, e.g. KikanFr "" with KikanTo set gives only the
			' upper date limit.
			If PI_KikanNo = 1 Then
				If m_Joken.KikanFr <> "" Then vntSql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr) & "' AND ")
				If m_Joken.KikanTo <> "" Then vntSql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
			Else
				If m_Joken.KikanFr2 <> "" Then vntSql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr2) & "' AND ")
				If m_Joken.KikanTo2 <> "" Then vntSql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo2) & "' AND ")
			End If

			' Key range conditions from the MakeSql_ builder, each already ending in " AND ".
			vntSql.AppendLine(vntJokenSql.ToString)

			If m_Joken.JigyouCd <> "" Then vntSql.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND ")

			vntSql.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
			' Grouping by DENKU_CD as well as the keys gives one row per key and DENKU_CD, which
			' Make_HyojiTbl sorts into its amount columns.
			vntSql.AppendLine("GROUP BY DENKU_CD, " & vntGroupSql.ToString & " ")

			' For the item-based reports a group is dropped only when both sums are zero; for
			' Sirsk it is dropped whenever the amount sum is zero, even if the quantity is not.
			If m_Joken.Hyoji_HinType Then
				vntSql.AppendLine("HAVING NOT (SUM(SUR) = 0 AND SUM(ZEIOFF) = 0) ")
			Else
				vntSql.AppendLine("HAVING NOT (SUM(ZEIOFF) = 0) ")
			End If

			vntSql.AppendLine(") AS A ")
			vntSql.AppendLine(vntJoinNmSql.ToString)

			' A negative return from ExecuteAdapter is treated as failure, giving a fixed message
			' and leaving -255.
			If gcnnMain.ExecuteAdapter(vntSql.ToString, PO_ds, PI_KikanNo) < 0 Then PO_ErrMsg = "データの読み込みに失敗しました" : Exit Try

			GetData_Kikan = 0

		Catch ex As Exception

			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

		End Try

	End Function

	''' <summary>
	''' Doubles single quotes for use inside a SQL string literal, e.g. O'Neil becomes O''Neil;
	''' Nothing becomes an empty string.
	''' </summary>
	Private Function SqlStr(ByVal PI_Value As String) As String

		If PI_Value Is Nothing Then Return ""
		Return PI_Value.Replace("'", "''")

	End Function

	''' <summary>
	''' Each MakeSql_ builder fills the same six fragments: key columns for A, extra detail joins,
	''' GROUP BY keys, name joins, name columns, and key range conditions ending in " AND ".
	''' </summary>
	Private Sub MakeSql_Sirsk(ByRef PO_Col As System.Text.StringBuilder,
												 ByRef PO_JoinDt As System.Text.StringBuilder,
												 ByRef PO_Group As System.Text.StringBuilder,
												 ByRef PO_JoinNm As System.Text.StringBuilder,
												 ByRef PO_NmCol As System.Text.StringBuilder,
												 ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" H.SIRSK_CD AS SYUKEI_1, ")
		' An empty SYUKEI_2 keeps the column set the same across all report types, so
		' Make_HyojiTbl can read every result the same way.
		PO_Col.AppendLine(" '' AS SYUKEI_2, ")

		PO_Group.Append(" H.SIRSK_CD ")

		PO_JoinNm.AppendLine(" LEFT JOIN M42_SIRSK AS M1 ON A.SYUKEI_1 = M1.SIRSK_CD" & " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_NmCol.AppendLine(" IsNull(M1.SIRSK_NM1, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

		' The emptiness test uses the trimmed value, but the value placed in the SQL is the
		' untrimmed one.
		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")

	End Sub

	''' <summary>
	''' Groups by item code alone and names each group from M52_HIN.
	''' </summary>
	Private Sub MakeSql_Hin(ByRef PO_Col As System.Text.StringBuilder,
													ByRef PO_JoinDt As System.Text.StringBuilder,
													ByRef PO_Group As System.Text.StringBuilder,
													ByRef PO_JoinNm As System.Text.StringBuilder,
													ByRef PO_NmCol As System.Text.StringBuilder,
													ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
		PO_Col.AppendLine(" '' AS SYUKEI_2, ")

		PO_Group.Append(" B.HIN_CD ")

		PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")

	End Sub

	''' <summary>
	''' Groups by one item category column picked by HinBnrNo, so a HinBnrNo of 1 gives
	''' HN.HIN_BNR_CD1.
	''' </summary>
	Private Sub MakeSql_HinBnr(ByRef PO_Col As System.Text.StringBuilder,
														 ByRef PO_JoinDt As System.Text.StringBuilder,
														 ByRef PO_Group As System.Text.StringBuilder,
														 ByRef PO_JoinNm As System.Text.StringBuilder,
														 ByRef PO_NmCol As System.Text.StringBuilder,
														 ByRef PO_Joken As System.Text.StringBuilder)

		' Items without a master row or category value get an empty-string key instead of NULL.
		PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", '') AS SYUKEI_1, ")
		PO_Col.AppendLine(" '' AS SYUKEI_2, ")

		' The category code is only on the item master, so this join has to go into the inner
		' query, ahead of the WHERE clause.
		PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_Group.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " ")

		' HIN_BNR_KBN is compared with the same HinBnrNo, so the name comes from the same category
		' level as the code.
		PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD" & " AND M1.HIN_BNR_KBN = '" & m_Joken.HinBnrNo & "'" & " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")

		PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")

	End Sub

	''' <summary>
	''' Two-level grouping with H.SIRSK_CD as the first key and B.HIN_CD as the second.
	''' </summary>
	Private Sub MakeSql_SirHin(ByRef PO_Col As System.Text.StringBuilder,
														 ByRef PO_JoinDt As System.Text.StringBuilder,
														 ByRef PO_Group As System.Text.StringBuilder,
														 ByRef PO_JoinNm As System.Text.StringBuilder,
														 ByRef PO_NmCol As System.Text.StringBuilder,
														 ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" H.SIRSK_CD AS SYUKEI_1, ")
		PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")

		PO_Group.Append(" H.SIRSK_CD, B.HIN_CD ")

		PO_JoinNm.AppendLine(" LEFT JOIN M42_SIRSK AS M1 ON A.SYUKEI_1 = M1.SIRSK_CD" & " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
		PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD" & " AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_NmCol.AppendLine(" IsNull(M1.SIRSK_NM1, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') AS SYUKEI_NM_2, ")

		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
		' The second pair of range fields limits the second key, here B.HIN_CD.
		If m_Joken.TitleCdFr2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
		If m_Joken.TitleCdTo2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")

	End Sub

	''' <summary>
	''' Same keys as MakeSql_SirHin but in the opposite order, with B.HIN_CD first.
	''' </summary>
	Private Sub MakeSql_HinSir(ByRef PO_Col As System.Text.StringBuilder,
														 ByRef PO_JoinDt As System.Text.StringBuilder,
														 ByRef PO_Group As System.Text.StringBuilder,
														 ByRef PO_JoinNm As System.Text.StringBuilder,
														 ByRef PO_NmCol As System.Text.StringBuilder,
														 ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
		PO_Col.AppendLine(" H.SIRSK_CD AS SYUKEI_2, ")

		PO_Group.Append(" B.HIN_CD, H.SIRSK_CD ")

		PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD" & " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
		PO_JoinNm.AppendLine(" LEFT JOIN M42_SIRSK AS M2 ON A.SYUKEI_2 = M2.SIRSK_CD" & " AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")


		PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" IsNull(M2.SIRSK_NM1, '') AS SYUKEI_NM_2, ")

		' The range fields keep their column, not their position: TitleCdFr2/To2 still limit
		' B.HIN_CD and TitleCdFr/To still limit H.SIRSK_CD, even though the key order is reversed.
		If m_Joken.TitleCdFr2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
		If m_Joken.TitleCdTo2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" H.SIRSK_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")

	End Sub
	''' <summary>
	''' Groups by item category (picked by HinBnrNo) and then by item code inside each category.
	''' </summary>
	Private Sub MakeSql_HinBnrHin(ByRef PO_Col As System.Text.StringBuilder,
																ByRef PO_JoinDt As System.Text.StringBuilder,
																ByRef PO_Group As System.Text.StringBuilder,
																ByRef PO_JoinNm As System.Text.StringBuilder,
																ByRef PO_NmCol As System.Text.StringBuilder,
																ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", '') AS SYUKEI_1, ")
		PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")

		PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_Group.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", B.HIN_CD ")

		PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD " &
												 " AND M1.HIN_BNR_KBN = '" & m_Joken.HinBnrNo & "'" &
												 " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
		' The second name joins both item name fields with a space, and each part is empty when
		' NULL.
		PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') + ' ' + IsNull(M2.HIN_NM2, '') AS SYUKEI_NM_2, ")

		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
		If m_Joken.TitleCdFr2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
		If m_Joken.TitleCdTo2.Trim <> "" Then PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")

	End Sub
	''' <summary>
	''' Groups by item code and then lot number; lots have no name join, so SYUKEI_NM_2 stays empty.
	''' </summary>
	Private Sub MakeSql_HinLot(ByRef PO_Col As System.Text.StringBuilder,
														 ByRef PO_JoinDt As System.Text.StringBuilder,
														 ByRef PO_Group As System.Text.StringBuilder,
														 ByRef PO_JoinNm As System.Text.StringBuilder,
														 ByRef PO_NmCol As System.Text.StringBuilder,
														 ByRef PO_Joken As System.Text.StringBuilder)

		PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
		PO_Col.AppendLine(" B.LOT_NO AS SYUKEI_2, ")

		PO_Group.Append(" B.HIN_CD, B.LOT_NO ")

		PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD" & " AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

		PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') + ' ' + IsNull(M1.HIN_NM2, '') AS SYUKEI_NM_1, ")
		PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

		If m_Joken.TitleCdFr.Trim <> "" Then PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
		If m_Joken.TitleCdTo.Trim <> "" Then PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")

		' The second range pair limits the lot number as text, using a string comparison.
		If m_Joken.TitleCdFr2.Trim <> "" Then PO_Joken.Append(" B.LOT_NO >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
		If m_Joken.TitleCdTo2.Trim <> "" Then PO_Joken.Append(" B.LOT_NO <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")

	End Sub

	''' <summary>
	''' Pivots the merged query rows into one display row per key pair, with the period 1 and 2
	''' amounts side by side, subtotal rows per first key for the two-key reports, and a final
	''' grand-total row.
	''' </summary>
	Private Function Make_HyojiTbl(ByRef PI_dsTmp As DataSet, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		Const CLM_S_1 = "SYUKEI_1"
		Const CLM_S_2 = "SYUKEI_2"
		Const CLM_S_N_1 = "SYUKEI_NM_1"
		Const CLM_S_N_2 = "SYUKEI_NM_2"
		Const CLM_SOU_SIR = "_SOU_SIR"
		Const CLM_HEN = "_HEN"
		Const CLM_NEB = "_NEB"
		Const CLM_JUN = "_JUN_SIR"
		Const CLM_SUR = "_SUR_SIR"

		Make_HyojiTbl = -255

		Dim vntNow As String, vntDenkuCd As String
		Dim vntK1 As New typKei, vntK2 As New typKei

		Try

			PO_ErrMsg = ""

			vntK1.Initialize()
			vntK2.Initialize()

			Dim vntdt As New DataTable
			vntdt.TableName = "Hyoji"

			vntdt.Columns.Add(CLM_S_1, GetType(String))
			vntdt.Columns.Add(CLM_S_2, GetType(String))
			vntdt.Columns.Add(CLM_S_N_1, GetType(String))
			vntdt.Columns.Add(CLM_S_N_2, GetType(String))

			' Amount columns are named by period number plus a suffix, e.g. 1_SOU_SIR and
			' 2_SOU_SIR; the loop below builds these names from KIKAN_NO.
			vntdt.Columns.Add("1" & CLM_SOU_SIR, GetType(Decimal))
			vntdt.Columns.Add("1" & CLM_HEN, GetType(Decimal))
			vntdt.Columns.Add("1" & CLM_NEB, GetType(Decimal))
			vntdt.Columns.Add("1" & CLM_JUN, GetType(Decimal))
			vntdt.Columns.Add("1" & CLM_SUR, GetType(Decimal))

			vntdt.Columns.Add("2" & CLM_SOU_SIR, GetType(Decimal))
			vntdt.Columns.Add("2" & CLM_HEN, GetType(Decimal))
			vntdt.Columns.Add("2" & CLM_NEB, GetType(Decimal))
			vntdt.Columns.Add("2" & CLM_JUN, GetType(Decimal))
			vntdt.Columns.Add("2" & CLM_SUR, GetType(Decimal))

			' m_dtNow must point at the table being filled before Make_HyojiNewRow is called,
			' because that function takes its schema from m_dtNow.
			m_dtNow = vntdt

			' Sorting by both keys and then period makes the rows for one key pair arrive
			' together, so a change in key marks the end of a group.
			Dim vndrByPara() As DataRow = PI_dsTmp.Tables(0).Select("", CLM_S_1 & " ASC, " & CLM_S_2 & " ASC, KIKAN_NO ASC ")
			vntNow = "" : Dim vntKeyS2 As String = ""

			For Ix = 0 To vndrByPara.Length - 1

				' Tyohyo above 2 is SirHin, HinSir, HinBnrHin or HinLot, the two-key reports,
				' which get a subtotal each time the first key changes.
				If Ix <> 0 AndAlso m_Joken.Tyohyo > 2 Then
					'2017.06.06
					If vntNow <> CStr(vndrByPara(Ix)(CLM_S_1)) Then
						' The subtotal takes its key from the previous source row, the last one of
						' the group that just ended.
						Add_HyojiKeiRow(vndrByPara(Ix - 1), vntK1)
						If m_Joken.Tyohyo > 2 Then
							' For one sheet per first key, the finished table goes into PO_ds and
							' an empty copy of its schema takes over; a new detail row always
							' follows, so the subtotal stays on the old sheet.
							If m_Joken.KaiSheet Then
								PO_ds.Tables.Add(m_dtNow)
								vntdt = vntdt.Clone
								' The name is the table count after adding, e.g. "1" after the
								' first sheet when PO_ds started empty.
								vntdt.TableName = PO_ds.Tables.Count
								m_dtNow = vntdt
							End If
						End If

						' Only the subtotal is reset here; vntK2 keeps adding up for the grand
						' total.
						vntK1.Initialize()
					End If

				End If

				' A new display row starts whenever either key changes, so rows of different
				' DENKU_CD and period for the same key pair add into one row.
				If Ix = 0 OrElse vntNow <> CStr(vndrByPara(Ix)(CLM_S_1)) Or vntKeyS2 <> CStr(vndrByPara(Ix)(CLM_S_2)) Then

					Dim vndrNew As DataRow = Make_HyojiNewRow()

					vndrNew(CLM_S_1) = CStr(vndrByPara(Ix)(CLM_S_1))       'コード
					vndrNew(CLM_S_2) = CStr(vndrByPara(Ix)(CLM_S_2))       'コード
					vndrNew(CLM_S_N_1) = CStr(vndrByPara(Ix)(CLM_S_N_1))   '名称1
					vndrNew(CLM_S_N_2) = CStr(vndrByPara(Ix)(CLM_S_N_2))   '名称2

					vntdt.Rows.Add(vndrNew)

					vntNow = vndrByPara(Ix)(CLM_S_1)
					vntKeyS2 = vndrByPara(Ix)(CLM_S_2)

				End If

				' The last row of vntdt is always the current key pair's detail row, because any
				' subtotal row is followed by a new detail row before this point.
				Dim vnlKikan As Int32 = vntdt.Rows.Count - 1 : Dim vnlKnsk As Int32 = vndrByPara(Ix)("KIKAN_NO")
				Dim vnlZei As Decimal = vndrByPara(Ix)("ZEIOFF") : Dim vnlSur As Decimal = vndrByPara(Ix)("SUR")
				vntDenkuCd = vndrByPara(Ix)("DENKU_CD")

				' DENKU_CD picks the amount column: 110, 120 and 130 go to SOU_SIR, 111, 121 and
				' 131 go to HEN, and any other code goes to NEB.
				Select Case vntDenkuCd

					Case "110", "120", "130"

						vntdt.Rows(vnlKikan)(vnlKnsk & CLM_SOU_SIR) += vnlZei
						vntK1.SouSir(vnlKnsk) += vnlZei : vntK2.SouSir(vnlKnsk) += vnlZei

					Case "111", "121", "131"

						vntdt.Rows(vnlKikan)(vnlKnsk & CLM_HEN) += CDec(vndrByPara(Ix)("ZEIOFF"))
						vntK1.Henhin(vnlKnsk) += vnlZei : vntK2.Henhin(vnlKnsk) += vnlZei

					Case Else

						vntdt.Rows(vnlKikan)(vnlKnsk & CLM_NEB) += vnlZei
						vntK1.Nebiki(vnlKnsk) += vnlZei : vntK2.Nebiki(vnlKnsk) += vnlZei

				End Select

				' Every amount also goes into JUN_SIR, e.g. period 1 rows of 1000 under code 110
				' and 300 under code 111 give 1_SOU_SIR 1000, 1_HEN 300 and 1_JUN_SIR 1300.
				vntdt.Rows(vnlKikan)(vnlKnsk & CLM_JUN) += vnlZei
				vntK1.JunSir(vnlKnsk) += vnlZei : vntK2.JunSir(vnlKnsk) += vnlZei

				vntdt.Rows(vnlKikan)(vnlKnsk & CLM_SUR) += vnlSur
				vntK1.SurSir(vnlKnsk) += vnlSur : vntK2.SurSir(vnlKnsk) += vnlSur

			Next

			' Closes the last group's subtotal, which the loop only writes when a following key is
			' seen; with no rows at all it is skipped.
			If m_Joken.Tyohyo > 2 AndAlso m_dtNow.Rows.Count <> 0 Then
				Dim vndrBefore As DataRow = m_dtNow.Rows(m_dtNow.Rows.Count - 1)
				Add_HyojiKeiRow(vndrBefore, vntK1)
			End If

			' The grand total is always added, with zeros when there were no rows, and when sheets
			' are split it goes only on the last sheet.
			Add_HyojiKeiRow(Nothing, vntK2)

			PO_ds.Tables.Add(m_dtNow)
			Make_HyojiTbl = 0

		Catch ex As Exception

			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

		End Try

	End Function

	''' <summary>
	''' Table currently being filled; Make_HyojiTbl replaces it for each new sheet, and the two
	''' helpers below add rows to it.
	''' </summary>
	Private m_dtNow As DataTable

	''' <summary>
	''' Creates a detached row in m_dtNow's schema with empty text and zero amounts, so the +=
	''' additions in Make_HyojiTbl start from a number.
	''' </summary>
	Private Function Make_HyojiNewRow() As DataRow

		Const CLM_S_1 = "SYUKEI_1"
		Const CLM_S_2 = "SYUKEI_2"
		Const CLM_S_N_1 = "SYUKEI_NM_1"
		Const CLM_S_N_2 = "SYUKEI_NM_2"
		Const CLM_SOU_SIR = "_SOU_SIR"
		Const CLM_HEN = "_HEN"
		Const CLM_NEB = "_NEB"
		Const CLM_JUN = "_JUN_SIR"
		Const CLM_SUR = "_SUR_SIR"

		Dim vndrNew As DataRow = m_dtNow.NewRow

		vndrNew(CLM_S_1) = ""
		vndrNew(CLM_S_2) = ""
		vndrNew(CLM_S_N_1) = ""
		vndrNew(CLM_S_N_2) = ""

		For Ix = 1 To 2
			vndrNew(Ix & CLM_SOU_SIR) = 0
			vndrNew(Ix & CLM_HEN) = 0
			vndrNew(Ix & CLM_NEB) = 0
			vndrNew(Ix & CLM_JUN) = 0
			vndrNew(Ix & CLM_SUR) = 0
		Next

		Return vndrNew

	End Function

	''' <summary>
	''' Appends a total row to m_dtNow using the sums in PI_Kei; passing Nothing gives the grand
	''' total, and any other row gives a subtotal keyed by that row's SYUKEI_1.
	''' </summary>
	Private Sub Add_HyojiKeiRow(ByRef PI_dr As DataRow, ByRef PI_Kei As typKei)

		Const CLM_S_1 = "SYUKEI_1"
		Const CLM_S_2 = "SYUKEI_2"
		Const CLM_S_N_1 = "SYUKEI_NM_1"
		Const CLM_S_N_2 = "SYUKEI_NM_2"
		Const CLM_SOU_SIR = "_SOU_SIR"
		Const CLM_HEN = "_HEN"
		Const CLM_NEB = "_NEB"
		Const CLM_JUN = "_JUN_SIR"
		Const CLM_SUR = "_SUR_SIR"
		Const CLM_KEI_1 = "合　計"
		Const CLM_KEI_2 = "総合計"

		Dim vndrNew As DataRow = Make_HyojiNewRow()

		If PI_dr Is Nothing Then
			vndrNew(CLM_S_1) = ""
			vndrNew(CLM_S_2) = ""
			' On split sheets of two-key reports the grand-total label goes in the second name
			' column, the same place as the subtotal labels.
			If m_Joken.Tyohyo > 2 AndAlso m_Joken.KaiSheet Then
				vndrNew(CLM_S_N_1) = ""
				vndrNew(CLM_S_N_2) = "* " & CLM_KEI_2 & " *"
			Else
				vndrNew(CLM_S_N_1) = "* " & CLM_KEI_2 & " *"
				vndrNew(CLM_S_N_2) = ""
			End If
		Else
			' Only the first key is copied, so a subtotal row sorts with its group by code but
			' shows no second key.
			vndrNew(CLM_S_1) = CStr(PI_dr(CLM_S_1))
			vndrNew(CLM_S_2) = ""
			vndrNew(CLM_S_N_1) = ""
			vndrNew(CLM_S_N_2) = "* " & CLM_KEI_1 & " *"
		End If

		' Index 1 and 2 of each typKei array are the two periods; index 0 is not read here.
		For Ix = 1 To 2

			vndrNew(Ix & CLM_SOU_SIR) = PI_Kei.SouSir(Ix)
			vndrNew(Ix & CLM_HEN) = PI_Kei.Henhin(Ix)
			vndrNew(Ix & CLM_NEB) = PI_Kei.Nebiki(Ix)
			vndrNew(Ix & CLM_JUN) = PI_Kei.JunSir(Ix)
			vndrNew(Ix & CLM_SUR) = PI_Kei.SurSir(Ix)

		Next

		' The row is added to whatever table m_dtNow holds at the time of the call.
		m_dtNow.Rows.Add(vndrNew)

	End Sub

	''' <summary>
	''' Report types; values above 2 are the two-key reports, which get subtotals in Make_HyojiTbl.
	''' </summary>
	Public Enum enmTyohyo As Integer
		Sirsk = 0
		Hin = 1
		HinBnr = 2
		SirHin = 3
		HinSir = 4
		HinBnrHin = 5
		HinLot = 6
	End Enum

	''' <summary>
	''' Search and layout conditions read by every query builder and by Make_HyojiTbl.
	''' </summary>
	Public Structure Joken
		Public Tyohyo As enmTyohyo
		''' <summary>
		''' GetData recomputes this from Tyohyo before every run, so a value set elsewhere is
		''' overwritten.
		''' </summary>
		Public Hyoji_HinType As Boolean

		Public KikanFr As String
		Public KikanTo As String
		Public KikanFr2 As String
		Public KikanTo2 As String
		Public UseKikan2 As Boolean

		''' <summary>
		''' Number appended to HIN_BNR_CD to pick the category column, and also compared with
		''' HIN_BNR_KBN; Initialize sets it to 1.
		''' </summary>
		Public HinBnrNo As Integer
		Public JigyouCd As String
		Public SirskBnrCd As String

		Public HinBnrCd1 As String

		''' <summary>
		''' The range fields must not be Nothing before a query is built, because the MakeSql_
		''' builders call Trim on them; Initialize sets them to "".
		''' </summary>
		Public TitleCdFr As String
		Public TitleNmFr As String
		Public TitleCdTo As String
		Public TitleNmTo As String

		Public TitleCdFr2 As String
		Public TitleNmFr2 As String
		Public TitleCdTo2 As String
		Public TitleNmTo2 As String

		Public Jogai_0 As Boolean
		Public chkKikan2 As Boolean
		Public KaiSheet As Boolean

		Public Sub Initialize()

			Tyohyo = enmTyohyo.Sirsk
			Hyoji_HinType = False

			KikanFr = "" : KikanTo = "" : KikanFr2 = "" : KikanTo2 = "" : UseKikan2 = False
			HinBnrNo = 1

			' The default JigyouCd is the input one only when the global setting says to use the
			' login value; otherwise the JigyouCd filter is left out.
			If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
				JigyouCd = gstrInpJigyou
			Else
				JigyouCd = ""
			End If

			SirskBnrCd = "" : HinBnrCd1 = ""

			TitleCdFr = "" : TitleNmFr = "" : TitleCdTo = "" : TitleNmTo = ""
			TitleCdFr2 = "" : TitleNmFr2 = "" : TitleCdTo2 = "" : TitleNmTo2 = ""

			chkKikan2 = False : Jogai_0 = True : KaiSheet = False

		End Sub

	End Structure

	''' <summary>
	''' Running sums for one total row, indexed by period number 1 or 2.
	''' </summary>
	Public Structure typKei

		Public SouSir() As Decimal
		Public Henhin() As Decimal
		Public Nebiki() As Decimal
		Public JunSir() As Decimal
		Public SurSir() As Decimal

		Public Sub Initialize()

			' ReDim with an upper bound of 2 gives indices 0 to 2, so index 2 (period 2) is valid;
			' Initialize has to run before any addition, because the arrays are Nothing until
			' then.
			ReDim SouSir(2)
			ReDim Henhin(2)
			ReDim Nebiki(2)
			ReDim JunSir(2)
			ReDim SurSir(2)

			For Ix = 0 To 2
				SouSir(Ix) = 0
				Henhin(Ix) = 0
				Nebiki(Ix) = 0
				JunSir(Ix) = 0
				SurSir(Ix) = 0
			Next

		End Sub

	End Structure

End Module
