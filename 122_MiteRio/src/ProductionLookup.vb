' Provides a production-slip lookup: a cached search dialog that returns the rows the user picked,
' and a SQL builder that reads production headers, optionally merged with their log copies.
' ShowSansyo creates the dialog once and reuses it, resetting the shared m_SansyoInfo before each
' showing and reading the selection from it afterwards; EndSansyo must be called to really close
' and release the dialog. The filter conditions live in the shared m_JokenFk03Prd, so whoever
' calls MakeSqlRead_FK03Prd must fill that structure first, as GetDenpyoLstWithLog does for a
' single slip number. Query results are mapped row by row into ProductionRecord values by
' SetToStruct.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Globalization

Public Module FK03Prd
	Private Const C_MODULE_NAME As String = "FK03Prd"
	''' <summary>
	''' Cached dialog instance; it survives between ShowSansyo calls and is released only by
	''' EndSansyo or by a failed ShowSansyo.
	''' </summary>
	Public m_SansyoForm As ProductionSearchForm
	''' <summary>
	''' Selection result shared with the dialog; reset at the start of every ShowSansyo call.
	''' </summary>
	Public m_SansyoInfo As gtypFK03PrdInfo
	''' <summary>
	''' Filter conditions read by MakeSqlRead_FK03Prd; shared module state, so every call that
	''' builds SQL sees whatever was last stored here.
	''' </summary>
	Public m_JokenFk03Prd As gtypFK03Prd_Joken

	''' <summary>
	''' Returns 0 when m_SansyoInfo reports a selection (PO_SelLst then refers to its list), 100
	''' when the dialog closed without one, and -255 on abort or exception. The initial-condition
	''' arguments only take effect when the dialog is first created; later calls reuse the existing
	''' form with its earlier settings.
	''' </summary>
	Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of ProductionRecord),
														Optional PI_CanMultiSelect As Boolean = False, Optional PI_CanUseDenpyoHyouji As Boolean = False,
														Optional PI_InitialCond_LogData As genmFK03PrdInitialCond_LogData = genmFK03PrdInitialCond_LogData.OutOfUse,
														Optional PI_Default_KanseihinCd As String = "",
														Optional PI_IsLock_KanseihinCd As Boolean = False) As Int32
		Dim wlog As String = ""
		Dim wrc As Int32 = -255

		Try
			wlog = ""
			PO_SelLst.Clear()
			' Must run before ShowDialog so a selection left over from the previous showing is not
			' reported again.
			m_SansyoInfo.Initialize()

			If m_SansyoForm Is Nothing Then
				Dim wInitData As gtypFK03PrdInitialCond  '初期データEntry
				With wInitData
					.Default_KanseihinCd = Trim(PI_Default_KanseihinCd)
					.IsLock_KanseihinCd = PI_IsLock_KanseihinCd
					.CanMultiSelect = PI_CanMultiSelect
					.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
					.Default_LogData = PI_InitialCond_LogData
				End With
				m_SansyoForm = New ProductionSearchForm(wInitData)  '後処理は呼出元で行う。EndSansyoをCallする
				' A constructor that set Abort leaves wrc at -255, so the Finally block disposes
				' the half-built form and the next call creates it again.
				If m_SansyoForm.DialogResult = DialogResult.Abort Then
					Exit Try
				End If
			End If
			' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
			Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
			m_SansyoForm.ShowDialog(PI_OwnerForm)
			wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)

			If m_SansyoInfo.IsSelected Then
				' Hands the caller the list object itself; the next Initialize allocates a new
				' list, so this one is not cleared by a later showing.
				PO_SelLst = m_SansyoInfo.SelLst
				wrc = 0
			Else
				wrc = 100
			End If
			Exit Try
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			wlog = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
			Exit Try
		Finally
			' Only a failed or aborted showing throws the form away; the 0 and 100 cases keep it
			' cached for reuse.
			If wrc < 0 Then
				Try
					m_SansyoForm.Dispose()
					m_SansyoForm = Nothing
				Catch ex As Exception
				End Try
			End If
			If wlog <> "" Then
				MessageBox.Show(wlog, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try
		Return wrc
	End Function


	''' <summary>
	''' Releases the cached dialog; errors during close or dispose are swallowed so this can be
	''' called at any time, including when no dialog exists.
	''' </summary>
	Public Sub EndSansyo()
		Try
			If m_SansyoForm IsNot Nothing Then
				' Set before Close so the flag is already true while the form processes the close
				' request, instead of it being treated as a hide.
				m_SansyoInfo.LetFormClose = True
				m_SansyoForm.Close()
				m_SansyoForm.Dispose()
				m_SansyoForm = Nothing
			End If
		Catch ex As Exception
		End Try
	End Sub


	'************************************************************************************************
	'* 機能        : 生産データ（ログを含む）を取得する
	'* 機能説明     : 伝票番号を指定して生産データ（ログを含む）を取得する
	'************************************************************************************************
	Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Int32,
																			ByRef PO_DataList As List(Of ProductionRecord), ByRef PO_ErrMsg As String) As Int32
		Dim wSql As String
		Dim wrc As Int32 = -255
		Dim rc As Com01Def.Com01Err
		Dim wDs As DataSet = Nothing
		Dim wDr As DataRow
		Dim FK03PrdStr As New ProductionRecord
		Try
			PO_ErrMsg = ""
			If PO_DataList Is Nothing Then
				PO_ErrMsg = "生産データを設定するリストがNothingです"
				Exit Try
			End If

			'データ取得SQLを作成します。
			PO_DataList.Clear()
			With m_JokenFk03Prd
				.Initialize()
				' Equal from/to bounds turn the range filter into an exact slip-number match, e.g.
				' 1234 gives DEN_NO >= 1234 AND DEN_NO <= 1234.
				.DEN_NO_from = CStr(PI_DenNo)
				.DEN_NO_to = CStr(PI_DenNo)
				.LogData_Include = True
				' No TOP limit, and log rows are included, so every current and log row for the
				' slip is returned.
				.topN = False
			End With

			wSql = ""
			If MakeSqlRead_FK03Prd(wSql, PO_ErrMsg) <> 0 Then
				Exit Try
			End If
			wDs = New DataSet
			rc = FK01.gcnnMain.ExecuteAdapter(wSql, wDs, "")
			If rc <> Com01Def.Com01Err.Ok Then
				If rc = Com01Def.Com01Err.Inv Then
					wrc = 15
				Else
					PO_ErrMsg = "生産データの読み込みに失敗しました。"
				End If
				Exit Try
			End If

			'データをセットする。
			With wDs.Tables(0)
				For i As Int32 = 0 To .Rows.Count - 1
					wDr = .Rows(i)
					' ProductionRecord is a structure, so Add stores a copy and reusing one
					' variable for every row is harmless; SetToStruct re-initialises it each time.
					SetToStruct(wDr, FK03PrdStr)
					'生産データ数分ループする
					PO_DataList.Add(FK03PrdStr)
				Next
			End With
			wrc = 0
			Exit Try
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
			Exit Try
		Finally
			Try
				If wDs IsNot Nothing Then
					wDs.Dispose()
					wDs = Nothing
				End If
			Catch ex As Exception
			End Try
		End Try
		Return wrc
	End Function

	''' <summary>
	''' Returns 0 with the finished SQL in PO_Sql, or -255 with PO_Sql empty and PO_ErrMsg set. The
	''' first loop pass builds the query on the current tables; the second builds the same query on
	''' the log tables only when LogData_Include is set. The two are then combined with UNION ALL or
	''' used alone, and an outer ORDER BY is added.
	''' </summary>
	Public Function MakeSqlRead_FK03Prd(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Int32
		Dim WkSql As New StringBuilder
		Dim wrc As Int32 = -255
		Dim wSqlD45 As String = ""
		Dim wSqlDR45 As String = ""
		Dim wSqlOp As New StringBuilder
		Try
			PO_Sql = ""
			PO_ErrMsg = ""

			Dim wSelLst As New List(Of String)
			' The select list is driven by the enum member names, so renaming, adding or
			' reordering members changes the generated SQL.
			For Each wColNm In [Enum].GetNames(GetType(colIdx_FK03Prd))
				If wColNm = "ListEnd" OrElse wColNm = "ColCnt" Then
					Continue For
				End If
				wSelLst.Add(wColNm)
			Next

			Dim iWk_1 As Int32 = 0
			Do
				Dim wSqlHeader As String = ""
				Dim wSqlBody As String = ""
				If iWk_1 = 0 Then
					wSqlHeader = "D61_PRD_HD"  '直接更新用テーブル=現在のデータ
					wSqlBody = "D62_PRD_BD"
				Else
					wSqlHeader = "DR61_PRD_HD_LOG"   '過去のデータ
					wSqlBody = "DR62_PRD_BD_LOG"
					'ログ参照可 and ログ参照オン時 以外は処理終了
					If m_JokenFk03Prd.LogData_Include Then
						' Empties the builder so the log-table query does not start with the
						' current-table text.
						WkSql.Length = 0
					Else
						wSqlDR45 = ""
						Exit Do
					End If
				End If
				With WkSql
					'ヘッダー部
					If m_JokenFk03Prd.topN Then
						.AppendLine("SELECT DISTINCT TOP " & CStr(FK01.gunyDEN_SEARCH_TOP) & "  ")
					Else
						.AppendLine("SELECT DISTINCT  ")
					End If
					'Select列の指定
					For i As Int32 = 0 To wSelLst.Count - 1
						' Only names starting with D61_ become header columns, e.g. D61_DEN_NO
						' gives " HD.DEN_NO,"; the other enum names are supplied by the computed
						' aliases that follow.
						Dim wColNm As String = wSelLst(i).Replace("D61_", "")
						If wSelLst(i).StartsWith("D61_") Then
							.AppendLine(" HD." & wColNm & ",")
						End If
					Next
					If iWk_1 = 0 Then
						' Current rows get LOG_FL 0 so both UNION arms have the same column list
						' and rows can be told apart.
						.AppendLine(" 0 AS LOG_FL, ")
					Else
						.AppendLine(" HD." & "LOG_FL AS LOG_FL, ")
					End If

					.AppendLine(" ISNULL(D07.LINE_NO, 0) AS JLINE_NO, ")
					.AppendLine(" ISNULL(D07.SUR, 0) AS JYU_SUR, ")
					.AppendLine(" ISNULL(M52_H.HIN_NM, '') AS KANSEIHIN_NM1, ")
					.AppendLine(" ISNULL(M52_H.HIN_NM2, '') AS KANSEIHIN_KIKAKU, ")
					.AppendLine(" ISNULL(M52_H.KNG_HSU_FL, " & CStr(0) & ") AS KANSEIHIN_KNG_HSU_FL, ")
					.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
					.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
					.AppendLine("FROM ")

					' ヘッダー部(D61_生産データ)
					.AppendLine(" " & wSqlHeader & " AS HD ")

					' Condition lines that reference BD further down are guarded by the same
					' fields IsNeedBdJoin tests, so the BD alias exists whenever it is used.
					If m_JokenFk03Prd.IsNeedBdJoin Then
						' 明細部(D62_生産データ)
						.AppendLine(" INNER JOIN " & wSqlBody & " AS BD ON ")
						.AppendLine("   BD.DATA_NO = HD.DATA_NO AND ")
						If iWk_1 <> 0 Then
							' Log detail rows are matched on MNT_YMD as well as DATA_NO, so each
							' header log copy joins only its own detail copy.
							.AppendLine(" BD.MNT_YMD = HD.MNT_YMD AND ")
						End If
						.AppendLine("   BD.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
					End If

					' 明細部(D07_受注データ)
					.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
					.AppendLine("   D07.JDATA_NO  = HD.JDATA_NO  AND ")
					.AppendLine("   D07.JMEI_SEQ = HD.JMEI_SEQ AND ")
					.AppendLine("   D07.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					' 品名マスター（M52_品名)
					.AppendLine(" LEFT JOIN M52_HIN AS M52_H ON ")
					.AppendLine("   M52_H.HIN_CD = HD.KANSEIHIN_CD AND ")
					.AppendLine("   M52_H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					' 担当者マスター（M29_担当者）:担当者
					.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
					.AppendLine("   TN1.TAN_CD = HD.TAN_CD AND ")
					.AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					' 事業所マスター（M20_事業所）:
					.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
					.AppendLine("   JG.JIGYOU_CD = HD.JIGYOU_CD AND ")
					.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					' 担当者マスター（M29_担当者）:入力者
					.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
					.AppendLine("   TN2.TAN_CD = HD.INPMAN AND ")
					.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					'Where部
					.AppendLine("WHERE ")

					If iWk_1 <> 0 Then
						'ログデータのスクリプトにログ区分の制約を追加する
						.AppendLine(" HD.LOG_FL = " & CStr(4) & " AND ")
					End If

					'ヘッダー部
					If m_JokenFk03Prd.IsNeedBdJoin Then
					End If

					' Every condition ends in " AND "; the company-code condition appended last
					' closes the chain, so the WHERE clause is valid even when no filter is set.
					If m_JokenFk03Prd.DEN_NO_from.Trim <> "" Then
						' A non-numeric value turns into NULL via ToSqlNum, and a comparison with
						' NULL matches no rows, e.g. "abc" yields HD.DEN_NO >= NULL.
						.AppendLine(" HD.DEN_NO >= " & ToSqlNum(m_JokenFk03Prd.DEN_NO_from.Trim) & " AND ")
					End If
					If m_JokenFk03Prd.DEN_NO_to.Trim <> "" Then
						.AppendLine(" HD.DEN_NO <= " & ToSqlNum(m_JokenFk03Prd.DEN_NO_to.Trim) & " AND ")
					End If

					If m_JokenFk03Prd.DEN_YMD_from.Trim <> "" Then
						.AppendLine(" HD.DEN_YMD >= '" & ToSqlStr(m_JokenFk03Prd.DEN_YMD_from.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.DEN_YMD_to.Trim <> "" Then
						.AppendLine(" HD.DEN_YMD <= '" & ToSqlStr(m_JokenFk03Prd.DEN_YMD_to.Trim) & "' AND ")
					End If

					If m_JokenFk03Prd.KANSEIHIN_CD.Trim <> "" Then
						.AppendLine(" HD.KANSEIHIN_CD = '" & ToSqlStr(m_JokenFk03Prd.KANSEIHIN_CD.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.JYU_NO.Trim <> "" Then
						' Slip-order numbers are compared right-aligned to nine characters, e.g.
						' "123" becomes six spaces followed by "123".
						.AppendLine(" HD.JYU_NO = '" & ToSqlStr(m_JokenFk03Prd.JYU_NO.Trim.PadLeft(9)) & "' AND ")
					End If
					If m_JokenFk03Prd.MEMO_Like.Trim <> "" Then
						.AppendLine(" HD.MEMO LIKE '%" & ToSqlStr(m_JokenFk03Prd.MEMO_Like.Trim) & "%' AND ")
					End If
					If m_JokenFk03Prd.LastChgYmd_from.Trim <> "" Then
						' Only a start bound exists; the formatted date gets " 00:00:00" appended
						' so the whole first day is included.
						.AppendLine(" HD.CHG_YMD >= '" & ToSqlStr(Com06.Com06_DayFmt(m_JokenFk03Prd.LastChgYmd_from.Trim)) & " 00:00:00' AND ")
					End If

					If m_JokenFk03Prd.JIGYOU_CD.Trim <> "" Then
						.AppendLine(" HD.JIGYOU_CD = '" & ToSqlStr(m_JokenFk03Prd.JIGYOU_CD.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.BUKA_CD.Trim <> "" Then
						.AppendLine(" HD.BUKA_CD = '" & ToSqlStr(m_JokenFk03Prd.BUKA_CD.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.TAN_CD.Trim <> "" Then
						.AppendLine(" HD.TAN_CD = '" & ToSqlStr(m_JokenFk03Prd.TAN_CD.Trim) & "' AND ")
					End If

					'明細部
					If m_JokenFk03Prd.HIN_CD.Trim <> "" Then
						.AppendLine(" BD.HIN_CD = '" & ToSqlStr(m_JokenFk03Prd.HIN_CD.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.HIN_NM1_like.Trim <> "" Then
						' One specific character is turned into a space before splitting, so it
						' also separates keywords. Each non-empty keyword adds its own clause, and
						' the clauses are ANDed: "bolt m6" requires both words, each in HIN_NM1 or
						' KIKAKU.
						For Each wKey In Trim(m_JokenFk03Prd.HIN_NM1_like.Replace(Chr(-32448), " "c)).Split(" "c)
							If Trim(wKey) <> "" Then
								.AppendLine(" ((LOWER(BD.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(wKey), False) & "%') COLLATE Japanese_CI_AI ) " &
														" OR (LOWER(BD.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(wKey), False) & "%') COLLATE Japanese_CI_AI )) AND ")
							End If
						Next
					End If
					If m_JokenFk03Prd.LOT_NO.Trim <> "" Then
						.AppendLine(" BD.LOT_NO = '" & ToSqlStr(m_JokenFk03Prd.LOT_NO.Trim) & "' AND ")
					End If
					If m_JokenFk03Prd.LOT_RENBAN.Trim <> "" Then
						.AppendLine(" BD.LOT_RENBAN = " & ToSqlNum(m_JokenFk03Prd.LOT_RENBAN.Trim) & " AND ")
					End If
					If m_JokenFk03Prd.BIKOU_like.Trim <> "" Then
						.AppendLine(" (LOWER(BD.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Prd.BIKOU_like), False) & "%') OR " &
																"LOWER(BD.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Prd.BIKOU_like), False) & "%')) AND ")
					End If
					If m_JokenFk03Prd.TOTAL_KIN_from.Trim <> "" Then
						' Commas are removed first, e.g. "1,200" becomes 1200.
						.AppendLine(" HD.KIN >= " & ToSqlNum(m_JokenFk03Prd.TOTAL_KIN_from.Replace(",", "")) & "  AND ")
					End If
					If m_JokenFk03Prd.TOTAL_KIN_to.Trim <> "" Then
						.AppendLine(" HD.KIN <= " & ToSqlNum(m_JokenFk03Prd.TOTAL_KIN_to.Replace(",", "")) & "  AND ")
					End If
					' Both flags true, which is the Initialize default, means no mark filter. Both
					' false also adds nothing, because neither Case matches. Only exactly one true
					' flag adds a CHECK_MK condition.
					If Not (m_JokenFk03Prd.MARK_on AndAlso m_JokenFk03Prd.MARK_off) Then
						Select Case True
							Case m_JokenFk03Prd.MARK_on
								.AppendLine(" BD.CHECK_MK = 1 AND ")
							Case m_JokenFk03Prd.MARK_off
								.AppendLine(" BD.CHECK_MK = 0 AND ")
							Case Else
								'条件設定なし
						End Select
					End If

					If m_JokenFk03Prd.INPMAN.Trim <> "" Then
						.AppendLine(" HD.INPMAN = '" & ToSqlStr(m_JokenFk03Prd.INPMAN.Trim) & "' AND ")
					End If

					.AppendLine(" HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

					' SQL Server accepts ORDER BY inside a derived table only together with TOP.
					' Here each arm keeps its own best N rows in the requested order before the
					' outer query takes the top N of the union.
					If m_JokenFk03Prd.topN AndAlso m_JokenFk03Prd.LogData_Include Then
						'各明細（D45、DR45）毎にTopN取得の為、最後にORDER BY
						.AppendLine("ORDER BY ")
						Select Case m_JokenFk03Prd.SortField
							Case genmFK03PrdSort.DEN_YMD
								If m_JokenFk03Prd.SortAsc = False Then
									.AppendLine(" HD.DEN_YMD DESC, HD.DEN_NO DESC ")
								Else
									.AppendLine(" HD.DEN_YMD ASC, HD.DEN_NO ASC ")
								End If
							Case genmFK03PrdSort.CHG_YMD
								If m_JokenFk03Prd.SortAsc = False Then
									.AppendLine(" HD.CHG_YMD DESC, HD.DEN_NO DESC ")
								Else
									.AppendLine(" HD.CHG_YMD ASC, HD.DEN_NO ASC ")
								End If
							Case Else
								If m_JokenFk03Prd.SortAsc = False Then
									.AppendLine(" HD.DEN_NO DESC ")
								Else
									.AppendLine(" HD.DEN_NO ASC ")
								End If
						End Select
					End If

					If iWk_1 = 0 Then
						wSqlD45 = .ToString
					Else
						wSqlDR45 = .ToString
					End If
				End With

				iWk_1 += 1

				'ログ参照可 and ログ参照オン時 以外は処理終了 ※ない場合はD45のみSQLを生成する様にする
			Loop While iWk_1 <= 1

			' UNION ALL keeps duplicates, so a row present in both the current and log tables can
			' appear twice, told apart by LOG_FL.
			If m_JokenFk03Prd.LogData_Include Then

				WkSql.Length = 0
				If m_JokenFk03Prd.topN Then
					WkSql.AppendLine("SELECT TOP " & CStr(FK01.gunyDEN_SEARCH_TOP) & " ")
				Else
					WkSql.AppendLine("SELECT ")
				End If

				'結合部
				WkSql.AppendLine(" HDA.* ")
				WkSql.AppendLine("FROM ")
				WkSql.AppendLine(" (")
				WkSql.AppendLine("(" & wSqlD45 & ")")
				WkSql.AppendLine(" UNION ALL ")
				WkSql.AppendLine("(" & wSqlDR45 & ")")
				WkSql.AppendLine(" ) AS HDA ")

				WkSql.AppendLine("ORDER BY ")
				Select Case m_JokenFk03Prd.SortField
					Case genmFK03PrdSort.DEN_YMD
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HDA.DEN_YMD DESC, HDA.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HDA.DEN_YMD ASC, HDA.DEN_NO ASC ")
						End If
					Case genmFK03PrdSort.CHG_YMD
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HDA.CHG_YMD DESC, HDA.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HDA.CHG_YMD ASC, HDA.DEN_NO ASC ")
						End If
					Case Else
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HDA.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HDA.DEN_NO ASC ")
						End If
				End Select
			Else
				' Without log data the current-table query is used alone, and its ORDER BY is
				' appended here rather than inside the loop.
				WkSql.Length = 0
				WkSql.AppendLine(wSqlD45)

				WkSql.AppendLine("ORDER BY ")
				Select Case m_JokenFk03Prd.SortField
					Case genmFK03PrdSort.DEN_YMD
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HD.DEN_YMD DESC, HD.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HD.DEN_YMD ASC, HD.DEN_NO ASC ")
						End If
					Case genmFK03PrdSort.CHG_YMD
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HD.CHG_YMD DESC, HD.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HD.CHG_YMD ASC, HD.DEN_NO ASC ")
						End If
					Case Else
						If m_JokenFk03Prd.SortAsc = False Then
							WkSql.AppendLine(" HD.DEN_NO DESC ")
						Else
							WkSql.AppendLine(" HD.DEN_NO ASC ")
						End If
				End Select
			End If

			PO_Sql = WkSql.ToString
			wrc = 0
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
		Return wrc
	End Function

	''' <summary>
	''' Doubles single quotes so the value stays inside its SQL string literal, e.g. O'Neil becomes
	''' O''Neil.
	''' </summary>
	Private Function ToSqlStr(ByVal PI_Val As String) As String
		Return PI_Val.Replace("'", "''")
	End Function

	''' <summary>
	''' Parses with invariant culture and writes the number back in invariant form; anything
	''' unparsable, including an empty string, becomes the literal NULL.
	''' </summary>
	Private Function ToSqlNum(ByVal PI_Val As String) As String
		Dim wVal As Decimal
		If Decimal.TryParse(PI_Val, NumberStyles.Number, CultureInfo.InvariantCulture, wVal) Then
			Return wVal.ToString(CultureInfo.InvariantCulture)
		End If
		Return "NULL"
	End Function

	'************************************************************************************************
	'* 機能        : 生産ヘッダテーブルの１レコードを構造体にセットする
	'* 機能説明     : 生産ヘッダテーブルの１レコードを構造体にセットする
	'************************************************************************************************
	Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As ProductionRecord)
		PO_Struct.Initialize()

		PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
		PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
		PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
		PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
		PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim()
		PO_Struct.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
		PO_Struct.KANSEIHIN_CD = CStr(PI_dr("KANSEIHIN_CD")).Trim()
		PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
		PO_Struct.KANSEIHIN_NM1 = CStr(PI_dr("KANSEIHIN_NM1")).Trim()
		PO_Struct.KANSEIHIN_KIKAKU = CStr(PI_dr("KANSEIHIN_KIKAKU")).Trim()
		PO_Struct.KANSEIHIN_KNG_HSU_FL = CType(CType(PI_dr("KANSEIHIN_KNG_HSU_FL"), Int32), FKDef.genmKngHsuFl)
		PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim()
	End Sub

	''' <summary>
	''' Search conditions: an empty string field means no condition. The flags default to no mark
	''' filter, TOP N on, log data off, and sort by slip number ascending.
	''' </summary>
	Public Structure gtypFK03Prd_Joken
		Public DEN_NO_from As String
		Public DEN_NO_to As String
		Public DEN_YMD_from As String
		Public DEN_YMD_to As String
		Public KANSEIHIN_CD As String
		Public JYU_NO As String
		Public MEMO_Like As String
		Public LastChgYmd_from As String
		Public JIGYOU_CD As String
		Public BUKA_CD As String
		Public TAN_CD As String
		Public TOTAL_KIN_from As String
		Public TOTAL_KIN_to As String
		Public INPMAN As String
		Public HIN_CD As String
		Public HIN_NM1_like As String
		Public LOT_NO As String
		Public LOT_RENBAN As String
		Public BIKOU_like As String
		Public MARK_on As Boolean
		Public MARK_off As Boolean
		Public topN As Boolean
		Public LogData_Include As Boolean
		Public SortField As genmFK03PrdSort
		Public SortAsc As Boolean
		Public Sub Initialize()
			DEN_NO_from = ""
			DEN_NO_to = ""
			DEN_YMD_from = ""
			DEN_YMD_to = ""
			KANSEIHIN_CD = ""
			JYU_NO = ""
			MEMO_Like = ""
			LastChgYmd_from = ""
			JIGYOU_CD = ""
			BUKA_CD = ""
			TAN_CD = ""
			TOTAL_KIN_from = ""
			TOTAL_KIN_to = ""
			INPMAN = ""
			HIN_CD = ""
			HIN_NM1_like = ""
			LOT_NO = ""
			LOT_RENBAN = ""
			BIKOU_like = ""
			MARK_on = True
			MARK_off = True
			topN = True
			LogData_Include = False
			SortField = genmFK03PrdSort.DEN_NO
			SortAsc = True
		End Sub
		''' <summary>
		''' True when any detail-level condition is set, including a mark filter where exactly one
		''' of MARK_on and MARK_off is true.
		''' </summary>
		Public Function IsNeedBdJoin() As Boolean
			Return Me.HIN_CD.Trim <> "" OrElse Me.HIN_NM1_like.Trim <> "" OrElse Me.LOT_NO.Trim <> "" OrElse Me.LOT_RENBAN.Trim <> "" OrElse Me.BIKOU_like.Trim <> "" _
						OrElse Me.MARK_on <> Me.MARK_off
		End Function
	End Structure

	''' <summary>
	''' One result row; its fields match the column names read in SetToStruct.
	''' </summary>
	Public Structure ProductionRecord
		Public DEN_NO As Int32
		Public DATA_NO As Int32
		Public DEN_YMD As String
		Public JYU_NO As String
		Public JDATA_NO As Int32
		Public JMEI_SEQ As Int32
		Public KANSEIHIN_CD As String
		Public LOG_FL As FKDef.genmLogKbn
		Public KANSEIHIN_NM1 As String
		Public KANSEIHIN_KIKAKU As String
		Public KANSEIHIN_KNG_HSU_FL As FKDef.genmKngHsuFl
		Public TAN_RM As String
		Public Sub Initialize()
			DEN_NO = 0
			DATA_NO = 0
			DEN_YMD = ""
			JDATA_NO = 0
			JYU_NO = ""
			JMEI_SEQ = 0
			KANSEIHIN_CD = ""
			LOG_FL = CType(0, FKDef.genmLogKbn)
			KANSEIHIN_NM1 = ""
			KANSEIHIN_KIKAKU = ""
			KANSEIHIN_KNG_HSU_FL = FKDef.genmKngHsuFl.Down
			TAN_RM = ""
		End Sub
	End Structure

	''' <summary>
	''' Shared between ShowSansyo and the dialog; Initialize allocates a new list rather than
	''' clearing the old one.
	''' </summary>
	Public Structure gtypFK03PrdInfo
		Public SelLst As List(Of ProductionRecord)
		Public IsSelected As Boolean
		Public LetFormClose As Boolean
		Public Sub Initialize()
			Me.SelLst = New List(Of ProductionRecord)
			Me.SelLst.Clear()
			Me.IsSelected = False
			Me.LetFormClose = False
		End Sub
	End Structure

	''' <summary>
	''' Member names drive the SELECT list in MakeSqlRead_FK03Prd; ColCnt and ListEnd are skipped
	''' there and never become columns.
	''' </summary>
	Public Enum colIdx_FK03Prd
		LOG_FL
		D61_DEN_NO
		D61_DEN_YMD
		D61_KANSEIHIN_CD
		KANSEIHIN_NM1
		TAN_RM
		D61_KIN
		D61_SUR
		D61_JUR
		D61_LINE_CNT
		INPMAN_RM
		D61_CHG_YMD
		ColCnt
		D61_DATA_NO
		D61_JYU_NO
		D61_JDATA_NO
		D61_JMEI_SEQ
		KANSEIHIN_KIKAKU
		KANSEIHIN_KNG_HSU_FL
		D61_MNT_YMD
		ListEnd
	End Enum

	Public Enum genmFK03PrdInitialCond_LogData
		OutOfUse
		Include
		Declude
	End Enum

	''' <summary>
	''' The sort switches in MakeSqlRead_FK03Prd treat DEN_NO through their Case Else branch.
	''' </summary>
	Public Enum genmFK03PrdSort
		DEN_YMD
		CHG_YMD
		DEN_NO
	End Enum

	''' <summary>
	''' Read only when ShowSansyo first creates the dialog.
	''' </summary>
	Public Structure gtypFK03PrdInitialCond
		Public Default_KanseihinCd As String
		Public IsLock_KanseihinCd As Boolean
		Public CanMultiSelect As Boolean
		Public CanUseDenpyoHyouji As Boolean
		Public Default_LogData As genmFK03PrdInitialCond_LogData
	End Structure

End Module
