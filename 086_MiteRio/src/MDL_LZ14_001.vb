' Builds and runs the SQL behind a per-lot stock ledger. GetData joins eight row sources into one
' result with UNION: purchases, sales, finished and consumed production, warehouse receipts and
' issues, and via-warehouse receipts and issues. GetZandaka works out each lot's opening and
' closing balance. Every builder reads the same shared filter values in m_Joken and the company
' code gstrKaiCd, so the caller must set both before calling either entry point. Each query goes
' through gcnnMain.ExecuteAdapter into the caller's DataSet. Both entry points return 0 on success
' and -255 otherwise, with the reason left in PO_ErrMsg.
Option Explicit On
Imports Microsoft.VisualBasic

Module MDL_LZ14_001

#Region "Publicメソッド"
	''' <summary>データ取得</summary>
	Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		' One builder collects the whole statement: an outer SELECT over a derived table ZK that
		' holds the eight branch queries.
		Dim L_sb As New System.Text.StringBuilder
		' -255 is the failure result. It is replaced only when execution reaches the success
		' assignment, so an early Exit Try and a caught exception both return it.
		GetData = -255

		Try
			PO_ErrMsg = ""
			L_sb.Length = 0

			'データセットクリア
			PO_ds.Tables.Clear()

			' In a UNION, columns match by position and take their names from the first branch.
			' All eight builders must therefore emit the same number of columns in the same order.
			' For example, the receipt branch's third column is aliased NYUSOUKO_CD, but in ZK it
			' is still called SOUKO_CD because the purchase branch comes first.
			L_sb.AppendLine("SELECT ZK.* FROM")
			L_sb.AppendLine(" (")

			L_sb.AppendLine(" (")
			L_sb.AppendLine(SubMakeSql_GetSir)
			L_sb.AppendLine(") ")
			' Plain UNION, not UNION ALL, drops rows that are identical in every column. Rows from
			' different branches never merge, because each branch stamps its own DATA_TYPE. Two
			' identical rows from the same branch would collapse into one.
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetUri)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetPrd_Kansei)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetPrd_Buhin)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetNsk_Nyuko)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetNsk_Syuko)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetNsk_KeiyuNyuko)
			L_sb.AppendLine(") ")
			L_sb.AppendLine("UNION  (")
			L_sb.AppendLine(SubMakeSql_GetNsk_KeiyuSyuko)
			L_sb.AppendLine(") ")
			L_sb.AppendLine(" ) AS ZK ")

			' A negative result from ExecuteAdapter counts as failure. Exit Try then skips the
			' success assignment, so the caller gets -255 and the load-failure message. The
			' statement has no ORDER BY, so row order is left to the database.
			If gcnnMain.ExecuteAdapter(L_sb.ToString, PO_ds, "") < 0 Then
				PO_ErrMsg = "商品Lot台帳データの読み込みに失敗しました"
				Exit Try
			End If

			GetData = 0

		Catch ex As Exception
			' Frame 0 of a fresh StackTrace is the current method. The message therefore ends with
			' this module's type name and GetData.
			Dim stTrace As New StackTrace
			Dim stFrame As StackFrame = stTrace.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
						 + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf _
						 + stFrame.GetMethod().Name
		End Try

	End Function
	''' <summary>仕入抽出sql生成</summary>
	Public Function SubMakeSql_GetSir() As String
		' Purchase lines become incoming movements: quantities go into IN_SUR and IN_JUR, and the
		' OUT_ and ZAN_ columns are Null. The result is returned as text for GetData to wrap in
		' parentheses and join with UNION.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		' Each branch stamps fixed SORT_KEY and DATA_TYPE literals so rows can be told apart after
		' the UNION. Sales and both production branches share SORT_KEY 2, and the issue branch and
		' both via-warehouse branches share 4.
		L_sb.AppendLine(" 1 AS SORT_KEY,")
		L_sb.AppendLine(" '1' AS DATA_TYPE,")
		L_sb.AppendLine(" B.SOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")

		' When the stock reference setting is HaitYmd, a header with an empty HAIT_YMD is dated by
		' DEN_YMD, and any other header by HAIT_YMD. The period filter further down uses the same
		' rule, so the displayed date and the filtered date always agree.
		If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
			L_sb.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
		Else
			L_sb.AppendLine(" H.DEN_YMD AS YMD, ")

		End If
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		L_sb.AppendLine(" SK.SIRSK_RM AS SAKI_NM,")
		' When G_TANKA_FL is 'K' the price comes from JUR_HAIFU_TANKA, otherwise from HAIFU_TANKA.
		' The raw line price is kept separately as SIR_TANKA.
		L_sb.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.JUR_HAIFU_TANKA ")
		L_sb.AppendLine("       ELSE B.HAIFU_TANKA END) AS TANKA,")
		L_sb.AppendLine(" B.TANKA AS SIR_TANKA,")
		' The amount adds the allocated cost to the line amount. For example, KIN 1000 and
		' HAIFU_KIN 50 give 1050. If either column is Null, SQL addition makes the sum Null.
		L_sb.AppendLine(" B.KIN + B.HAIFU_KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		' Incoming rows fill only the IN_ pair. The ZAN_ columns are Null in every branch, so the
		' UNION itself computes no running balance.
		L_sb.AppendLine(" B.SUR AS IN_SUR,")
		L_sb.AppendLine(" B.JUR AS IN_JUR,")
		L_sb.AppendLine(" Null AS OUT_SUR,")
		L_sb.AppendLine(" Null AS OUT_JUR,")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D31_SIR_HD AS H ")

		' The company code goes into the join condition, not only the WHERE clause. All joins here
		' are INNER except HNB1, so a line with no matching item, supplier, warehouse or
		' slip-category row is dropped from the ledger.
		L_sb.AppendLine(" INNER JOIN D32_SIR_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M42_SIRSK AS SK ON " & _
						" SK.SIRSK_CD = H.SIRSK_CD AND" & _
						" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = B.SOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		' Only slip categories whose ZAIK_FUGO is non-zero pass this join. Lines of any other
		' category never reach the result.
		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")
		' A LOT_RENBAN of 0 excludes a line. Every branch and both balance subqueries apply the
		' same test, so only lot-numbered stock appears.
		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
			' Mirrors the YMD choice above. Headers with an empty HAIT_YMD are tested on DEN_YMD,
			' and the rest on HAIT_YMD. BETWEEN includes both bounds. Quotes in the bounds are
			' doubled before they go into the literal.
			L_sb.AppendLine(" ((H.HAIT_YMD = '' AND " & _
						   " (H.DEN_YMD  BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "')) OR (H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "'))) AND ")
		Else
			L_sb.AppendLine(" (H.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
		End If

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			' Each optional filter is added only when its m_Joken value is non-empty, and each
			' ends with AND. Leaving a field empty therefore widens the result instead of matching
			' empty codes.
			L_sb.AppendLine(" B.SOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			' This branch passes the item classes through Com06_ForSql with False. The other
			' branches use Replace to double quotes.
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4 = '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
		End If

		' The company clause must stay last and unconditional. Every optional clause before it
		' ends with AND, so this clause is what completes the WHERE expression.
		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>売上抽出sql生成</summary>
	Public Function SubMakeSql_GetUri() As String
		' Sales lines become outgoing movements in OUT_SUR and OUT_JUR, priced straight from
		' B.TANKA. SIR_TANKA is Null. Unlike the purchase branch, TANKA_FL comes from B.TANKA_FL
		' rather than repeating G_TANKA_FL.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 2 AS SORT_KEY,")
		L_sb.AppendLine(" '5' AS DATA_TYPE,")
		L_sb.AppendLine(" B.SOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")

		If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
			L_sb.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
		Else
			L_sb.AppendLine(" H.DEN_YMD AS YMD, ")

		End If
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		' The counterparty name comes from the customer master through an INNER JOIN, so a sales
		' header whose TOKSK_CD has no master row for this company is left out.
		L_sb.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")
		L_sb.AppendLine(" B.TANKA AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.TANKA_FL AS TANKA_FL,")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
		L_sb.AppendLine(" Null AS IN_SUR,")
		L_sb.AppendLine(" Null AS IN_JUR,")
		L_sb.AppendLine(" B.SUR AS OUT_SUR,")
		L_sb.AppendLine(" B.JUR AS OUT_JUR,")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D11_URI_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D12_URI_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M32_TOKSK AS TK ON " & _
						" TK.TOKSK_CD = H.TOKSK_CD AND" & _
						" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = B.SOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")
		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
			L_sb.AppendLine(" ((H.HAIT_YMD = '' AND " & _
						   " (H.DEN_YMD  BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "')) OR (H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "'))) AND ")
		Else
			L_sb.AppendLine(" (H.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
		End If

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			L_sb.AppendLine(" B.SOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード


		Return L_sb.ToString
	End Function

	''' <summary>生産　完成品抽出sql生成</summary>
	Public Function SubMakeSql_GetPrd_Kansei() As String
		' Finished production comes from the header row alone. It records the product as
		' KANSEIHIN_CD with incoming quantities, dates it by END_YMD, fixes LINE_NO at 1 and BIKOU
		' at empty, and shows the warehouse short name as SAKI_NM.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 2 AS SORT_KEY,")
		L_sb.AppendLine(" 'A10' AS DATA_TYPE,")
		L_sb.AppendLine(" H.SOUKO_CD, ")
		L_sb.AppendLine(" H.KANSEIHIN_CD AS HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		L_sb.AppendLine(" H.END_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" 1 AS LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		L_sb.AppendLine(" SO.SOUKO_RM AS SAKI_NM,")
		L_sb.AppendLine(" H.TANKA AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" H.KIN AS KIN,")
		L_sb.AppendLine(" H.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" H.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" H.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" H.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" H.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" H.SUR AS IN_SUR,")
		L_sb.AppendLine(" H.JUR AS IN_JUR,")
		L_sb.AppendLine(" Null AS OUT_SUR,")
		L_sb.AppendLine(" Null AS OUT_JUR,")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" '' AS BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D61_PRD_HD AS H ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = H.KANSEIHIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = H.SOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		' The slip category is the fixed code 'A10', not a column value. This join applies no
		' ZAIK_FUGO test, so it only supplies DENKU_RM and drops the row if that code has no
		' category row.
		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
		L_sb.AppendLine(" DN.DENKU_CD = 'A10' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")
		' Only headers whose PRD_STATE equals genmPrdState.Finish count. The enum value goes into the
		' SQL as its number.
		L_sb.AppendLine(" H.PRD_STATE = " & FKDef.genmPrdState.Finish & " AND ")
		L_sb.AppendLine(" H.LOT_RENBAN <> 0 AND ")
		L_sb.AppendLine(" (H.END_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			L_sb.AppendLine(" H.SOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			' The item filter is tested against the finished product code, because this branch has
			' no body HIN_CD.
			L_sb.AppendLine(" H.KANSEIHIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" H.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>生産 部品抽出sql生成</summary>
	Public Function SubMakeSql_GetPrd_Buhin() As String
		' Consumed parts come from the production body lines. They are outgoing quantities in
		' OUT_SUR and OUT_JUR, dated by the header's START_YMD, so a part is taken out on the day
		' production starts.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 2 AS SORT_KEY,")
		L_sb.AppendLine(" 'A11' AS DATA_TYPE,")
		L_sb.AppendLine(" B.SOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		L_sb.AppendLine(" H.START_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		L_sb.AppendLine(" SO.SOUKO_RM AS SAKI_NM,")
		L_sb.AppendLine(" B.TANKA AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" Null AS IN_SUR,")
		L_sb.AppendLine(" Null AS IN_JUR,")
		L_sb.AppendLine(" B.SUR AS OUT_SUR,")
		L_sb.AppendLine(" B.JUR AS OUT_JUR,")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D61_PRD_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D62_PRD_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = B.SOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")
		' Any PRD_STATE at or above genmPrdState.Start counts here, while the finished-goods branch
		' takes only genmPrdState.Finish.
		L_sb.AppendLine(" H.PRD_STATE >= " & FKDef.genmPrdState.Start & " AND ")
		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		L_sb.AppendLine(" (H.START_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			L_sb.AppendLine(" B.SOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>入庫抽出sql生成</summary>
	Public Function SubMakeSql_GetNsk_Nyuko() As String
		' Receipt and transfer lines from the in/out tables become incoming movements dated by
		' IN_YMD. The WHERE clause further down keeps only body categories 710 and 711.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 3 AS SORT_KEY,")
		L_sb.AppendLine(" '711' AS DATA_TYPE,")
		' When the header category is '714', the warehouse is the body's SOUKO_CD, otherwise the
		' header's NYUSOUKO_CD. The alias here differs from other branches, but the UNION result
		' still calls this column SOUKO_CD.
		L_sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END AS NYUSOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		L_sb.AppendLine(" H.IN_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		' A header of category 714 gets the transfer label. Otherwise a 710 line names its source
		' warehouse, and any other line gets the plain receipt label. IsNull turns a missing
		' warehouse name into '', because adding a Null string would make the whole label Null.
		L_sb.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
		L_sb.AppendLine(" (CASE B.DENKU_CD  WHEN '710' THEN '（' + IsNull(SO_SYU.SOUKO_RM, '') +'から入庫）'  ELSE '（入庫）' END) END AS SAKI_NM, ")
		' When G_TANKA_FL is 'K' the price comes from TANKA_JUR, otherwise from TANKA. The issue
		' and via-warehouse branches use the same rule.
		L_sb.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA_JUR ")
		L_sb.AppendLine("       ELSE B.TANKA END) AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" B.SUR AS IN_SUR,")
		L_sb.AppendLine(" B.JUR AS IN_JUR,")
		L_sb.AppendLine(" Null AS OUT_SUR, ")
		L_sb.AppendLine(" Null AS OUT_JUR, ")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D41_NYUSYU_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		' SO is a LEFT JOIN on H.NYUSOUKO_CD, even for rows whose warehouse comes from B.SOUKO_CD.
		' Without an office filter a missing master row keeps the line. With SokJigyouCd set, a
		' Null JIGYOU_CD fails the test and the line is dropped.
		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = H.NYUSOUKO_CD AND" & _
						" SO.KAISYA_CD = H.KAISYA_CD ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
						" SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND" & _
						" SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")

		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		' Body categories other than 710 and 711 are excluded here, even when their ZAIK_FUGO is
		' non-zero.
		L_sb.AppendLine(" (B.DENKU_CD= '710' OR ")
		L_sb.AppendLine("  B.DENKU_CD= '711') AND ")
		L_sb.AppendLine(" (H.IN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			' The CASE from the select list is written out again because a SELECT alias cannot be
			' used in the same query's WHERE clause. This keeps the warehouse filter on the same
			' value the row displays.
			L_sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END ='" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>出庫抽出sql生成</summary>
	Public Function SubMakeSql_GetNsk_Syuko() As String
		' Issue, transfer and count-difference lines become outgoing movements dated by OUT_YMD.
		' The warehouse is the body SOUKO_CD for header category '714', otherwise the header's
		' SYUSOUKO_CD.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 4 AS SORT_KEY,")
		L_sb.AppendLine(" '712' AS DATA_TYPE,")
		L_sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END AS SYUSOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		L_sb.AppendLine(" H.OUT_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		L_sb.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
		' Unless the header is category 714, a 710 line names its destination warehouse, a 712
		' line gets the plain issue label, and anything else, which the WHERE clause limits to
		' 713, gets the stock-count-difference label.
		L_sb.AppendLine(" (CASE B.DENKU_CD  WHEN '710' THEN '（' + IsNull(SO_NYU.SOUKO_RM,'') +'へ出庫）'  WHEN '712' THEN '（出庫）'  ELSE '（棚卸差異）' END) END AS SAKI_NM, ")
		L_sb.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA_JUR ")
		L_sb.AppendLine("       ELSE B.TANKA END) AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" Null AS IN_SUR,")
		L_sb.AppendLine(" Null AS IN_JUR,")
		L_sb.AppendLine(" B.SUR AS OUT_SUR, ")
		L_sb.AppendLine(" B.JUR AS OUT_JUR, ")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D41_NYUSYU_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		' Here SO follows the source warehouse SYUSOUKO_CD, so the office filter applies to the
		' issuing side. SO_NYU is joined only to supply the destination name for the label.
		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = H.SYUSOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
						" SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND" & _
						" SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")

		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		' Category 710 lines appear in both the receipt and issue branches, giving one incoming
		' row and one outgoing row per transfer line, each in its own warehouse and on its own
		' date.
		L_sb.AppendLine(" (B.DENKU_CD= '710' OR ")
		L_sb.AppendLine("  B.DENKU_CD= '712' OR ")
		L_sb.AppendLine("  B.DENKU_CD= '713') AND ")
		L_sb.AppendLine(" (H.OUT_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			L_sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END ='" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>経由入庫抽出sql生成</summary>
	Public Function SubMakeSql_GetNsk_KeiyuNyuko() As String
		' A 710 transfer whose IN_YMD and OUT_YMD differ also produces a row at IDOSOUKO_CD. This
		' branch emits its incoming half, dated IN_YMD, with IN_ quantities.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 4 AS SORT_KEY,")
		L_sb.AppendLine(" '711_KeiyuIn' AS DATA_TYPE,")
		L_sb.AppendLine(" H.IDOSOUKO_CD AS SOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		L_sb.AppendLine(" H.IN_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		' The label shows the source and destination warehouse names around an arrow. IsNull keeps
		' the label when either warehouse master is missing.
		L_sb.AppendLine(" '経由入(' + IsNull(SO_SYU.SOUKO_RM, '') + '→' + IsNull(SO_NYU.SOUKO_RM, '') +')' AS SAKI_NM, ")
		L_sb.AppendLine(" (CASE WHEN B.G_TANKA_FL ='K' THEN B.TANKA_JUR ")
		L_sb.AppendLine("       ELSE B.TANKA END) AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" B.SUR AS IN_SUR,")
		L_sb.AppendLine(" B.JUR AS IN_JUR,")
		L_sb.AppendLine(" Null AS OUT_SUR, ")
		L_sb.AppendLine(" Null AS OUT_JUR, ")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D41_NYUSYU_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		' Like the matching issue branch, SO_SYU and SO_NYU are left joins, so a line whose source
		' or destination warehouse is missing from M50 is kept.
		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = H.IDOSOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
						" SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND" & _
						" SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
						" SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND" & _
						" SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")

		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		' Only transfer lines of category 710 spanning two different days qualify. A same-day
		' transfer produces no via-warehouse rows.
		L_sb.AppendLine(" B.DENKU_CD= '710' AND ")
		L_sb.AppendLine(" H.IN_YMD <> H.OUT_YMD AND ")
		L_sb.AppendLine(" (H.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			' The warehouse filter tests IDOSOUKO_CD, the row's SOUKO_CD. The office filter goes
			' through IDOSOUKO_CD via SO.
			L_sb.AppendLine(" H.IDOSOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>経由出庫抽出sql生成</summary>
	Public Function SubMakeSql_GetNsk_KeiyuSyuko() As String
		' This is the outgoing counterpart of the via-warehouse receipt. The same qualifying
		' transfer lines give a row at IDOSOUKO_CD with OUT_ quantities. Each such transfer line
		' therefore shows one receipt row and one issue row at that warehouse.
		Dim L_sb As New System.Text.StringBuilder

		L_sb.Length = 0

		L_sb.AppendLine("SELECT")

		L_sb.AppendLine(" 4 AS SORT_KEY,")
		L_sb.AppendLine(" '712_KeiyuOut' AS DATA_TYPE,")
		L_sb.AppendLine(" H.IDOSOUKO_CD AS SOUKO_CD, ")
		L_sb.AppendLine(" B.HIN_CD, ")
		L_sb.AppendLine(" '' AS HIN_KM, ")
		' The row's displayed date is OUT_YMD, while the period filter below tests DEN_YMD. A row
		' can therefore pass the filter yet show a date outside the period.
		L_sb.AppendLine(" H.OUT_YMD AS YMD, ")
		L_sb.AppendLine(" H.DATA_NO,")
		L_sb.AppendLine(" H.DEN_NO,")
		L_sb.AppendLine(" B.LINE_NO,")
		L_sb.AppendLine(" DN.DENKU_RM,")
		L_sb.AppendLine(" '経由出(' + IsNull(SO_SYU.SOUKO_RM, '') + '→' + IsNull(SO_NYU.SOUKO_RM, '') +')' AS SAKI_NM, ")
		L_sb.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA_JUR ")
		L_sb.AppendLine("       ELSE B.TANKA END) AS TANKA,")
		L_sb.AppendLine(" Null AS SIR_TANKA,")
		L_sb.AppendLine(" B.KIN AS KIN,")
		L_sb.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
		L_sb.AppendLine(" B.LOT_NO AS LOT_NO,")
		L_sb.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
		L_sb.AppendLine(" B.G_TANKA_FL AS TANKA_FL, ")
		L_sb.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL, ")
		L_sb.AppendLine(" Null AS IN_SUR,")
		L_sb.AppendLine(" Null AS IN_JUR,")
		L_sb.AppendLine(" B.SUR AS OUT_SUR, ")
		L_sb.AppendLine(" B.JUR AS OUT_JUR, ")
		L_sb.AppendLine(" Null AS ZAN_SUR,")
		L_sb.AppendLine(" Null AS ZAN_JUR,")
		L_sb.AppendLine(" B.BIKOU ")

		L_sb.AppendLine("FROM ")
		L_sb.AppendLine(" D41_NYUSYU_HD AS H ")

		L_sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
						" B.DATA_NO = H.DATA_NO AND" & _
						" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
						" HN.HIN_CD = B.HIN_CD AND" & _
						" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
		L_sb.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
		L_sb.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
		L_sb.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
						" SO.SOUKO_CD = H.IDOSOUKO_CD AND" & _
						" SO.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
						" SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND" & _
						" SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
						" SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND" & _
						" SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
						" DN.ZAIK_FUGO <> 0 AND ")
		L_sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND" & _
						" DN.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_sb.AppendLine("WHERE")

		L_sb.AppendLine(" B.LOT_RENBAN <> 0 AND ")
		L_sb.AppendLine(" B.DENKU_CD= '710' AND ")
		L_sb.AppendLine(" H.IN_YMD <> H.OUT_YMD AND ")
		' As on the receipt side, the period is matched on DEN_YMD and the warehouse filter on
		' IDOSOUKO_CD.
		L_sb.AppendLine(" (H.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

		'-------倉庫
		If m_Joken.SoukoCd <> "" Then
			L_sb.AppendLine(" H.IDOSOUKO_CD = '" & Replace(m_Joken.SoukoCd, "'", "''") & "' AND")
		End If

		'-------作業実行事業所
		If m_Joken.SokJigyouCd <> "" Then
			L_sb.AppendLine(" SO.JIGYOU_CD = '" & Replace(m_Joken.SokJigyouCd, "'", "''") & "' AND")
		End If

		'-------品コード
		If m_Joken.HinCd <> "" Then
			L_sb.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
		End If

		'-------ロット番号
		If m_Joken.LotNo <> "" Then
			L_sb.AppendLine(" B.LOT_NO = '" & Replace(m_Joken.LotNo, "'", "''") & "' AND")
		End If

		'-------品区分1
		If m_Joken.HinKbn1 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN1 = '" & Replace(m_Joken.HinKbn1, "'", "''") & "' AND")
		End If

		'-------品区分2
		If m_Joken.HinKbn2 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN2 = '" & Replace(m_Joken.HinKbn2, "'", "''") & "' AND")
		End If

		'-------品区分3
		If m_Joken.HinKbn3 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN3 = '" & Replace(m_Joken.HinKbn3, "'", "''") & "' AND")
		End If

		'-------品区分4
		If m_Joken.HinKbn4 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN4= '" & Replace(m_Joken.HinKbn4, "'", "''") & "' AND")
		End If

		'-------品区分5
		If m_Joken.HinKbn5 <> "" Then
			L_sb.AppendLine(" HN.HIN_KBN5 = '" & Replace(m_Joken.HinKbn5, "'", "''") & "' AND")
		End If

		L_sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

		Return L_sb.ToString
	End Function

	''' <summary>残高取得</summary>
	Public Function GetZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		' Builds one row per company, warehouse, item and lot with the closing balance up to
		' KikanTo and the opening balance before KikanFr, plus lot, supplier, item and warehouse
		' details. It returns -255 on any failure, like GetData.
		Dim L_sb As New System.Text.StringBuilder
		GetZandaka = -255

		Try
			PO_ErrMsg = ""
			L_sb.Length = 0

			' Names, purchase quantities and the opening balance are wrapped in ISNULL, so a lot
			' missing from a left-joined source shows '' or 0 rather than Null. R33 columns are
			' not wrapped and stay Null when the lot row is absent.
			L_sb.AppendLine("SELECT  ")
			L_sb.AppendLine("TO_ZAIKO.SOUKO_CD, ")
			L_sb.AppendLine("TO_ZAIKO.HIN_CD, ")
			L_sb.AppendLine("TO_ZAIKO.LOT_RENBAN, ")
			L_sb.AppendLine("R33.LOT_NO, ")
			L_sb.AppendLine("R33.LOT_IN_YMD, ")
			L_sb.AppendLine("ISNULL(M42.SIRSK_CD,'') AS SIRSK_CD, ")
			' A lot with no purchase supplier, because its R33 row is not a purchase lot or no
			' supplier row matched, shows the fixed receipt label as SIRSK_NM1 and an empty
			' SIRSK_CD.
			L_sb.AppendLine("CASE ISNULL(M42.SIRSK_CD,'') WHEN '' THEN '入庫' ELSE ISNULL(M42.SIRSK_NM1,'') END AS SIRSK_NM1, ")
			L_sb.AppendLine("ISNULL(D32.SUR,0) AS SIR_SUR,ISNULL(D32.JUR,0) AS SIR_JUR, ")
			L_sb.AppendLine("R33.SELL_BY_YMD, ")
			L_sb.AppendLine("R33.G_TANKA_FL, ")
			L_sb.AppendLine("ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, ")
			L_sb.AppendLine("ISNULL(M52.HIN_NM,'') AS HIN_NM, ")
			L_sb.AppendLine("ISNULL(M52.HIN_NM2,'') AS KIKAKU, ")
			L_sb.AppendLine("ISNULL(M52.HIN_RM,'') AS HIN_RM, ")
			L_sb.AppendLine("R33.LOT_GENTANKA_SUR, ")
			L_sb.AppendLine("R33.LOT_GENTANKA_JUR, ")
			L_sb.AppendLine("ISNULL(FR_ZAIKO.START_ZAN_SUR,0) AS START_ZAN_SUR,  ")
			L_sb.AppendLine("ISNULL(FR_ZAIKO.START_ZAN_JUR,0) AS START_ZAN_JUR,  ")
			L_sb.AppendLine("TO_ZAIKO.END_ZAN_SUR, ")
			L_sb.AppendLine("TO_ZAIKO.END_ZAN_JUR ")

			L_sb.AppendLine("FROM  ")

			' TO_ZAIKO drives the result. Only lots with at least one movement on or before
			' KikanTo are listed. A lot whose first movement comes after KikanTo does not appear.
			L_sb.AppendLine("( ")
			L_sb.AppendLine("SELECT  ")
			L_sb.AppendLine("KAISYA_CD,  ")
			L_sb.AppendLine("SOUKO_CD, ")
			L_sb.AppendLine("HIN_CD, ")
			L_sb.AppendLine("LOT_RENBAN, ")
			L_sb.AppendLine("SUM(SUR) AS END_ZAN_SUR, ")
			L_sb.AppendLine("SUM(JUR) AS END_ZAN_JUR ")
			L_sb.AppendLine("FROM R31_SOUKO_HIN   ")
			L_sb.AppendLine("WHERE  ")
			L_sb.AppendLine("LOT_RENBAN<>0 AND ")
			' The closing balance sums every movement up to and including KikanTo. For example,
			' with SUR rows of 10 before KikanFr and 5 and -3 inside the period, END_ZAN_SUR is
			' 12.
			L_sb.AppendLine("INOUT_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
			L_sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
			L_sb.AppendLine("GROUP BY  ")
			L_sb.AppendLine("KAISYA_CD,  ")
			L_sb.AppendLine("SOUKO_CD, ")
			L_sb.AppendLine("HIN_CD, ")
			L_sb.AppendLine("LOT_RENBAN ")
			L_sb.AppendLine(") AS TO_ZAIKO ")

			' FR_ZAIKO is a LEFT JOIN, so a lot with no movement before KikanFr still appears, and
			' its opening balance becomes 0 through ISNULL.
			L_sb.AppendLine("LEFT JOIN ")
			L_sb.AppendLine("( ")
			L_sb.AppendLine("SELECT  ")
			L_sb.AppendLine("SOUKO_CD, ")
			L_sb.AppendLine("HIN_CD, ")
			L_sb.AppendLine("LOT_RENBAN, ")
			L_sb.AppendLine("SUM(SUR) AS START_ZAN_SUR, ")
			L_sb.AppendLine("SUM(JUR) AS START_ZAN_JUR ")
			L_sb.AppendLine("FROM R31_SOUKO_HIN   ")
			L_sb.AppendLine("WHERE ")
			L_sb.AppendLine("LOT_RENBAN<>0 AND ")
			' The strict < excludes movements dated KikanFr itself. In the example above,
			' START_ZAN_SUR is 10, and the 5 received on KikanFr counts only toward the closing
			' balance.
			L_sb.AppendLine("INOUT_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
			L_sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
			L_sb.AppendLine("GROUP BY  ")
			L_sb.AppendLine("SOUKO_CD, ")
			L_sb.AppendLine("HIN_CD, ")
			L_sb.AppendLine("LOT_RENBAN ")
			L_sb.AppendLine(") AS FR_ZAIKO ON ")
			L_sb.AppendLine("TO_ZAIKO.SOUKO_CD = FR_ZAIKO.SOUKO_CD AND ")
			L_sb.AppendLine("TO_ZAIKO.HIN_CD = FR_ZAIKO.HIN_CD AND ")
			L_sb.AppendLine("TO_ZAIKO.LOT_RENBAN =FR_ZAIKO.LOT_RENBAN ")

			L_sb.AppendLine(" ")
			' Lot details come from R33 by LOT_RENBAN and company. No matching row leaves LOT_NO,
			' LOT_IN_YMD, SELL_BY_YMD and the cost prices Null without dropping the balance row.
			L_sb.AppendLine("LEFT JOIN R33_LOT AS R33 ON ")
			L_sb.AppendLine("TO_ZAIKO.LOT_RENBAN = R33.LOT_RENBAN AND ")
			L_sb.AppendLine("R33.KAISYA_CD = '" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")
			' The purchase header and body are joined only when the lot's DEN_BNR_CD is '1'. Lots
			' from other sources get no supplier and purchase quantity 0.
			L_sb.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
			L_sb.AppendLine("R33.DEN_BNR_CD ='1' AND ")
			L_sb.AppendLine("D31.DATA_NO = R33.DATA_NO AND ")
			L_sb.AppendLine("D31.KAISYA_CD ='" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")
			L_sb.AppendLine("LEFT JOIN D32_SIR_BD AS D32 ON ")
			L_sb.AppendLine("R33.DEN_BNR_CD ='1' AND ")
			L_sb.AppendLine("D32.DATA_NO = R33.DATA_NO AND  ")
			L_sb.AppendLine("D32.MEI_SEQ =R33.MEI_SEQ AND ")
			L_sb.AppendLine("D32.KAISYA_CD ='" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")
			L_sb.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
			L_sb.AppendLine("M42.SIRSK_CD = D31.SIRSK_CD AND ")
			L_sb.AppendLine("M42.KAISYA_CD ='" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")
			L_sb.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
			L_sb.AppendLine("M52.HIN_CD = TO_ZAIKO.HIN_CD AND ")
			L_sb.AppendLine("M52.KAISYA_CD = '" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")
			L_sb.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
			L_sb.AppendLine("M50.SOUKO_CD = TO_ZAIKO.SOUKO_CD AND ")
			L_sb.AppendLine("M50.KAISYA_CD ='" & gstrKaiCd & "' ")
			L_sb.AppendLine(" ")

			' The optional filters below follow the same pattern as the ledger builders: each is
			' added only for a non-empty m_Joken field and ends with AND. Here the warehouse,
			' office and item classes are tested on the balance row and its masters.
			L_sb.AppendLine(" WHERE ")

			With m_Joken
				If .SoukoCd <> "" Then
					L_sb.AppendLine(" TO_ZAIKO.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND ")
				End If

				If .SokJigyouCd <> "" Then
					L_sb.AppendLine(" M50.JIGYOU_CD = '" & Replace(.SokJigyouCd, "'", "''") & "' AND ")
				End If

				If .HinCd <> "" Then
					L_sb.AppendLine(" TO_ZAIKO.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND ")
				End If

				If .HinKbn1 <> "" Then
					L_sb.AppendLine(" M52.HIN_KBN1 = '" & Replace(.HinKbn1, "'", "''") & "' AND ")
				End If

				If .HinKbn2 <> "" Then
					L_sb.AppendLine(" M52.HIN_KBN2 = '" & Replace(.HinKbn2, "'", "''") & "' AND ")
				End If

				If .HinKbn3 <> "" Then
					L_sb.AppendLine(" M52.HIN_KBN3 = '" & Replace(.HinKbn3, "'", "''") & "' AND ")
				End If

				If .HinKbn4 <> "" Then
					L_sb.AppendLine(" M52.HIN_KBN4 = '" & Replace(.HinKbn4, "'", "''") & "' AND ")
				End If

				If .HinKbn5 <> "" Then
					L_sb.AppendLine(" M52.HIN_KBN5 = '" & Replace(.HinKbn5, "'", "''") & "' AND ")
				End If

				If .LotNo <> "" Then
					' The lot number is a partial LIKE match here, while every ledger branch
					' requires an exact LOT_NO. Quotes are doubled, but % and _ in the input still
					' act as wildcards.
					L_sb.AppendLine(" R33.LOT_NO LIKE '%" & Replace(.LotNo, "'", "''") & "%' AND ")
				End If

			End With


			' This unconditional company clause completes the chain of AND-terminated filters, so
			' it must stay last in the WHERE clause.
			L_sb.AppendLine(" TO_ZAIKO.KAISYA_CD ='" & gstrKaiCd & "'  ")

			' Rows are ordered by item, then warehouse, then lot number, with LOT_RENBAN breaking
			' ties between lots that share a number.
			L_sb.AppendLine("ORDER BY  ")
			L_sb.AppendLine("TO_ZAIKO.HIN_CD,TO_ZAIKO.SOUKO_CD,R33.LOT_NO,TO_ZAIKO.LOT_RENBAN ")

			' Same failure handling as GetData: a negative adapter result sets the balance-failure
			' message and leaves -255. The DataSet's tables are not cleared first.
			If gcnnMain.ExecuteAdapter(L_sb.ToString, PO_ds, "") < 0 Then
				PO_ErrMsg = "残高の取得に失敗しました"
				Exit Try
			End If

			GetZandaka = 0

		Catch ex As Exception
			Dim stTrace As New StackTrace
			Dim stFrame As StackFrame = stTrace.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
						 + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf _
						 + stFrame.GetMethod().Name
		End Try

	End Function
#End Region

#Region "Public変数"
	''' <summary>
	''' A module member, so one StringBuilder instance is created for the module and shared by every
	''' caller.
	''' </summary>
	Public m_JokenSql As New System.Text.StringBuilder
#End Region

#Region "構造体"
	''' <summary>
	''' Holds the filter values the query builders read through m_Joken. The period bounds are
	''' always used. Every other string field adds a clause only when non-empty. The four Boolean
	''' flags are only reset here.
	''' </summary>
	Public Structure Joken
		Public KikanFr As String
		Public KikanTo As String
		Public SoukoCd As String
		Public HinCd As String
		Public LotNo As String
		Public SokJigyouCd As String
		Public HinKbn1 As String
		Public HinKbn2 As String
		Public HinKbn3 As String
		Public HinKbn4 As String
		Public HinKbn5 As String
		Public Jogai_Hassei0 As Boolean				'発生量0は除外
		Public Jogai_StartZan0 As Boolean			'期首残0は除外
		Public Jogai_EndZan0 As Boolean				'期末残0は除外
		Public Jogai_All0 As Boolean					'全て0は除外

		''' <summary>
		''' Resets every string to empty and every flag to False. Each optional clause in the
		''' builders and GetZandaka is then skipped until the caller assigns a value.
		''' </summary>
		Public Sub Initialize()
			KikanFr = ""
			KikanTo = ""
			SoukoCd = ""
			HinCd = ""
			LotNo = ""
			SokJigyouCd = ""
			HinKbn1 = ""
			HinKbn2 = ""
			HinKbn3 = ""
			HinKbn4 = ""
			HinKbn5 = ""
			Jogai_Hassei0 = False
			Jogai_StartZan0 = False
			Jogai_EndZan0 = False
			Jogai_All0 = False
		End Sub
	End Structure
#End Region

End Module
