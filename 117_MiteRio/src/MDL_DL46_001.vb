' Builds and runs the queries for issuing purchase orders: GetData_Denpyo lists order headers that
' match the search conditions in m_Joken, and GetData_Meisai then reads the printable lines for
' the headers placed in m_dtPrintOn. GetData_Denpyo calls SubMakeJokenSql, which turns m_Joken
' into a chain of WHERE clauses in the shared m_JokenSql; GetData_Denpyo then closes that chain
' with the company condition. UpdateFl_DenhaGaiFl sets the issued flag that the HakkoKbn filter
' reads, so an issued order moves from the Yet list to the Already list. ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu load and save the consignee block and print options under "DL46", using matching
' text encodings. The data functions return 0 on success and -255 on failure, with the reason in
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text
Module MDL_DL46_001

	''' <summary>
	''' Filled only by SubMakeJokenSql, which clears it first; every clause it holds ends in AND, so
	''' whoever appends it must follow it with one more condition.
	''' </summary>
	Public m_JokenSql As New StringBuilder     ''伝票絞込用
    
	''' <summary>
	''' Selects the DENHA_GAI_FL filter in SubMakeJokenSql: Yet adds '0', Already adds '1', and All
	''' adds no clause.
	''' </summary>
	Public Enum enmHakkoKbn
		All = 0
		Yet = 1
		Already = 2
	End Enum
	
	''' <summary>
	''' Stored in the settings table as its integer text; for example, Zero is written as "1" and
	''' read back with CInt.
	''' </summary>
	Public Enum enmInjiDecimalZero
		Nasi = 0
		Zero = 1
	End Enum
	
	''' <summary>
	''' Selects the CHECK_MK filter on order lines: MarkOn adds 1, MarkOff adds 0, and All adds no
	''' clause.
	''' </summary>
	Public Enum enmMark
		All = 0
		MarkOn = 1
		MarkOff = 2
	End Enum
    
	''' <summary>
	''' Holds both the search conditions read by SubMakeJokenSql and the print settings that
	''' ReadUnyo_Kyoyu and WriteUnyo_Kyoyu exchange with the settings table; an empty search string
	''' means that field adds no filter.
	''' </summary>
	Public Structure Joken
		Dim HakkoKbn As enmHakkoKbn		'PO発行済区分
		Dim HDataNo As String			'伝票№
		Dim ChgYmdFr As String			'変更日
		Dim ChgYmdTo As String
		
		Dim Consignnee_Nm1 As String
		Dim Consignnee_Nm2 As String
		Dim Consignnee_Adr1 As String
		Dim Consignnee_Adr2 As String
		Dim Consignnee_Adr3 As String
		Dim Consignnee_Adr4 As String
		Dim Consignnee_Tel As String
		Dim Consignnee_Fax As String	''ファックス
		
		Dim UseSignGazo As Boolean		'署名を使用する
		Dim SurInjiDecZero As enmInjiDecimalZero	'数量印字時　少数部ゼロ印字
		Dim JurInjiDecZero As enmInjiDecimalZero	'受量印字時　少数部ゼロ印字
		Dim TankaInjiDecZero As enmInjiDecimalZero	'単価印字時　少数部ゼロ印字
		Dim InjiHinCd As Boolean		'品コード印字
		Dim InjiHinNm2 As Boolean		'品名２行目印字
		
		Dim HtuNoFr As String			'発注№
		Dim HtuNoTo As String
		Dim HtuYmdFr As String			'発行日
		Dim HtuYmdTo As String
		Dim JyuNoFr As String			'受注№
		Dim JyuNoTo As String
		
		Dim SirskCd As String			'仕入先コード
		Dim SirskNm_Like As String		'仕入先名に含む
		
		Dim JigyouCd As String			'事業部コード
		Dim BukaCd As String			'部課コード
		Dim TanCd As String				'担当者コード
		
		Dim Tekiyou_Like As String		'伝票摘要に含む
		
		Dim HinCd As String				'品名コード
		Dim HinNm_Like As String		'品名及び規格に含む
		
		Dim Kenmei_Like As String		'件名に含む
		Dim Bikou_Like As String		'明細備考に含む
		Dim Mark As enmMark				'詳細Mark
		
		Dim Inpman As String			'入力者
		Dim SortSirskCd As Boolean      'ソート（仕入先）
		
		''' <summary>
		''' Resets the conditions to unissued orders and any mark, sets print options to their
		''' defaults, and takes the division from the login only when gunyKNSK_INIT_JIGYOU asks for
		''' it.
		''' </summary>
		Public Sub Initialize()
			Me.HakkoKbn = enmHakkoKbn.Yet
			Me.HDataNo = ""
			Me.ChgYmdFr = ""
			Me.ChgYmdTo = ""
			Me.Consignnee_Nm1 = ""
			Me.Consignnee_Nm2 = ""
			Me.Consignnee_Adr1 = ""
			Me.Consignnee_Adr2 = ""
			Me.Consignnee_Adr3 = ""
			Me.Consignnee_Adr4 = ""
			Me.Consignnee_Tel = ""
			Me.Consignnee_Fax = ""
			Me.UseSignGazo = False
			Me.SurInjiDecZero = enmInjiDecimalZero.Nasi
			Me.JurInjiDecZero = enmInjiDecimalZero.Nasi
			Me.TankaInjiDecZero = enmInjiDecimalZero.Nasi
			Me.InjiHinCd = True
			Me.InjiHinNm2 = True
			
			' Runs after the print defaults are set, so stored values read into m_Joken replace
			' them; it writes to m_Joken rather than Me, so the loaded values reach this instance
			' only when Initialize runs on m_Joken.
			ReadUnyo_Kyoyu()
			
			Me.HtuNoFr = ""
			Me.HtuNoTo = ""
			Me.HtuYmdFr = ""
			Me.HtuYmdTo = ""
			Me.JyuNoFr = ""
			Me.JyuNoTo = ""
			
			Me.SirskCd = ""
			Me.SirskNm_Like = ""
			
			'初期表示事業部
			If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
				' With LoginJigyou, the division filter starts as the login division, so the list
				' opens already narrowed to it; otherwise it starts empty and adds no division
				' clause.
				Me.JigyouCd = gstrInpJigyou
			Else
				Me.JigyouCd = ""
			End If
			
			Me.BukaCd = ""
			Me.TanCd = ""
			
			Me.Tekiyou_Like = ""
			
			Me.HinCd = ""
			Me.HinNm_Like = ""
			
			Me.Kenmei_Like = ""
			Me.Bikou_Like = ""
			Me.Mark = enmMark.All
			
			Me.Inpman = ""

			Me.SortSirskCd = False
		End Sub
	End Structure
	
	''=========================================================================
	''処 理 名 : 伝票データ取得
	''=========================================================================
	Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
		
		Dim SQL As New StringBuilder
		
		
		' Stays -255 unless every step completes; both a failed load and an exception leave it
		' there.
		GetData_Denpyo = -255
		
		Try
			
			PO_ErrMsg = ""
			
			SQL.Length = 0
			SQL.AppendLine("SELECT A.* FROM ")
			SQL.AppendLine("(")
			' DISTINCT is needed because joining each header to its D22 lines yields one row per
			' line; since only header and staff columns are selected, the rows collapse back to
			' one per order.
			SQL.AppendLine("SELECT DISTINCT ")
			SQL.AppendLine(" H.DEN_YMD, ")
			SQL.AppendLine(" H.HDATA_NO, ")
			SQL.AppendLine(" H.HTU_NO, ")
			SQL.AppendLine(" H.SIRSK_CD, ")
			SQL.AppendLine(" H.SIRSK_NM1, ")
			SQL.AppendLine(" H.CHOKUSO_NM1, ")
			SQL.AppendLine(" H.JYU_NO, ")
			SQL.AppendLine(" H.NOUKI_YMD, ")
			SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
			SQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
			SQL.AppendLine("FROM ")
			SQL.AppendLine(" D21_HTU_HD AS H ")
			' The INNER JOINs drop headers that have no lines or whose supplier is missing from
			' M42; the staff LEFT JOINs keep the order and give an empty name through IsNull.
			SQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
			''絞込条件
			SubMakeJokenSql(PO_ErrMsg)
			
			' SubMakeJokenSql runs just before this and refills m_JokenSql, so the appended
			' clauses reflect the current m_Joken; its return value is not checked.
			SQL.AppendLine("WHERE ")
			SQL.Append(m_JokenSql)
			' Closes the chain from m_JokenSql, in which every clause ends in AND, so this
			' condition must stay last.
			SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
			
			SQL.AppendLine(") AS A ")
			
			SQL.AppendLine(" ORDER BY ")
			' Sorting is done on the outer query over the DISTINCT set: newest date first, then
			' order number descending.
			SQL.AppendLine(" A.DEN_YMD DESC, A.HTU_NO DESC ")
			
			'読込
			
			Try
				' Drops any table left from an earlier search so the fill starts from an empty
				' "Denpyo"; the exception raised when no such table exists is ignored.
				PO_ds.Tables.Remove("Denpyo")
			Catch ex As Exception
				
			End Try
			
			' A negative result from ExecuteAdapter counts as failure; Exit Try leaves the result
			' at -255 with the message set.
			If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "Denpyo") < 0 Then
				PO_ErrMsg = "伝票データの読み込みに失敗しました"
				Exit Try
			End If
			
			'伝票データ
			m_dtDenpyo = PO_ds.Tables("Denpyo")
			
			GetData_Denpyo = 0
			
		Catch ex As Exception
			' GetFrame(0) is the frame of this method, so the message adds the module and method
			' name after the exception text.
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
	End Function
    
	''' <summary>
	''' Returns 0 whenever it finishes and never sets PO_ErrMsg. Clauses appear in a fixed order,
	''' and a filter whose field is empty, or whose enum value is All, adds nothing.
	''' </summary>
	Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
		
		Dim DS As New DataSet
		
		m_JokenSql.Length = 0
		
		SubMakeJokenSql = -255
		
		
		' The first two clauses are added to every search: only suppliers with GAIKOKU_FL 1, and
		' only lines whose DENKU_CD is not 091.
		With m_Joken
			
			'外国仕入先　＝　一覧性保持の為
			m_JokenSql.AppendLine(" SK.GAIKOKU_FL = " & 1 & " AND ")
			
			'経費 ﾊｰﾄﾞ取引以外
			m_JokenSql.AppendLine(" B.DENKU_CD <> 091 AND ")
			
			If .HDataNo <> "" Then
				' Doubling each single quote keeps the value inside the SQL string literal; every
				' exact-match code below is handled the same way.
				m_JokenSql.AppendLine(" H.HDATA_NO = '" & .HDataNo.Replace("'", "''") & "' AND ")
			End If
			
			'-----------------------------------------
			'発行済区分
			'----------------------------------------------
			
			Select Case .HakkoKbn
				Case enmHakkoKbn.Yet
					m_JokenSql.AppendLine(" H.DENHA_GAI_FL = '0' AND ")
					
				Case enmHakkoKbn.Already
					m_JokenSql.AppendLine(" H.DENHA_GAI_FL = '1' AND ")
					
			End Select
			
			'変更日-----------------------------
			If .ChgYmdFr <> "" Then
				' The from and to dates get 00:00:00 and 23:59:59, so a range of a single date
				' covers that whole day of CHG_YMD.
				m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' " & " AND ")
			End If
			
			If .ChgYmdTo <> "" Then
				m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' " & " AND ")
			End If
			
			
			'発注№
			If .HtuNoFr.Trim <> "" Then
				' Numbers are right-aligned to nine characters with spaces, so "99" becomes seven
				' spaces plus "99" and sorts before a padded "100" when stored numbers use the
				' same width; JYU_NO below is treated the same way.
				m_JokenSql.AppendLine(" H.HTU_NO >= '" & Com06_ForSql(Trim(.HtuNoFr).PadLeft(9), False) & "' AND ")
			End If
			
			If .HtuNoTo.Trim <> "" Then
				m_JokenSql.AppendLine(" H.HTU_NO <= '" & Com06_ForSql(Trim(.HtuNoTo).PadLeft(9), False) & "' AND ")
			End If
			
			If .HtuYmdFr <> "" Then
				' The issue-date range compares DEN_YMD with the text exactly as entered, without
				' the day formatting applied to CHG_YMD.
				m_JokenSql.AppendLine(" H.DEN_YMD >= '" & .HtuYmdFr.Replace("'", "''") & "' AND ")
			End If
			
			If .HtuYmdTo <> "" Then
				m_JokenSql.AppendLine(" H.DEN_YMD <= '" & .HtuYmdTo.Replace("'", "''") & "' AND ")
			End If
			
			'受注№
			If .JyuNoFr.Trim <> "" Then
				m_JokenSql.AppendLine(" H.JYU_NO >= '" & Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
			End If
			
			If .JyuNoTo.Trim <> "" Then
				m_JokenSql.AppendLine(" H.JYU_NO <= '" & Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")
			End If
			
			'仕入先
			If .SirskCd <> "" Then
				m_JokenSql.AppendLine(" H.SIRSK_CD = '" & .SirskCd.Replace("'", "''") & "' AND ")
			End If
			
			If .SirskNm_Like <> "" Then
				' Matching ignores case because both sides pass through LOWER, and N'' keeps the
				' pattern Unicode; a supplier matches when the text appears in either name column,
				' and the other contains filters follow the same pattern.
				m_JokenSql.AppendLine(" (LOWER(H.SIRSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.SirskNm_Like, False) & "%') OR " & " LOWER(H.SIRSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.SirskNm_Like, False) & "%')) AND ")
			End If
			
			'事業部コード
			If .JigyouCd <> "" Then
				m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' AND ")
			End If
			
			'部課
			If .BukaCd <> "" Then
				m_JokenSql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
			End If
			
			'発注者
			If .TanCd <> "" Then
				m_JokenSql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
			End If
			
			'摘要
			If .Tekiyou_Like <> "" Then
				m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
			End If
			
			'-----------------------------------------
			'品名コード
			
			If .HinCd <> "" Then
				
				' Line-level filters test B columns, so an order is listed when at least one of
				' its lines matches.
				m_JokenSql.AppendLine(" B.HIN_CD = '" & .HinCd.Replace("'", "''") & "' AND ")
			End If
			
			'品名及び規格に含む
			If .HinNm_Like <> "" Then
				m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " & " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
			End If
			
			
			'件名に含む
			If .Kenmei_Like <> "" Then
				m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
			End If
			
			'備考に含む
			If .Bikou_Like <> "" Then
				m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
			End If
			
			'check_mk
			Select Case .Mark
				Case enmMark.MarkOn
					' The mark is tested on B.CHECK_MK, so an order is kept when any one of its
					' lines carries the requested mark.
					m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
				Case enmMark.MarkOff
					m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
			End Select

			''入力担当者
			If .Inpman <> "" Then
				m_JokenSql.AppendLine(" H.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
			End If

		End With
		
		SubMakeJokenSql = 0
        
	End Function
    
	''=========================================================================
	''処 理 名 : 明細データ取得
	''=========================================================================
	Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
		
		Dim SQL As New StringBuilder
		
		
		GetData_Meisai = -255
		
		Try
			
			PO_ErrMsg = ""
			
			SQL.Length = 0
			' Returns one row per line, repeating the header, supplier address, consignee and
			' staff columns on every row of the same order.
			SQL.AppendLine("SELECT ")
			SQL.AppendLine(" H.DEN_YMD, ")
			SQL.AppendLine(" H.HDATA_NO, ")
			SQL.AppendLine(" H.HTU_NO, ")
			
			SQL.AppendLine(" H.SIRSK_NM1, ")
			SQL.AppendLine(" H.SIRSK_NM2, ")
			SQL.AppendLine(" SK.ADR1 AS SIRSK_ADR1, ")
			SQL.AppendLine(" SK.ADR2 AS SIRSK_ADR2, ")
			SQL.AppendLine(" SK.ADR3 AS SIRSK_ADR3, ")
			SQL.AppendLine(" SK.ADR4 AS SIRSK_ADR4, ")
			SQL.AppendLine(" SK.TELNO AS SIRSK_TEL, ")
			SQL.AppendLine(" SK.FAXNO AS SIRSK_FAX, ")

			SQL.AppendLine(" H.GOTANTOU, ")
            
			SQL.AppendLine(" H.CHOKUSO_NM1, ")
			SQL.AppendLine(" H.CHOKUSO_NM2, ")
			SQL.AppendLine(" H.ADR1 AS CHOKUSO_ADR1, ")
			SQL.AppendLine(" H.ADR2 AS CHOKUSO_ADR2, ")
			SQL.AppendLine(" H.ADR3 AS CHOKUSO_ADR3, ")
			SQL.AppendLine(" H.ADR4 AS CHOKUSO_ADR4, ")
			SQL.AppendLine(" H.TELNO AS CHOKUSO_TEL, ")
			SQL.AppendLine(" H.FAXNO AS CHOKUSO_FAX, ")
			
			SQL.AppendLine(" H.NOUKI_YMD, ")
			SQL.AppendLine(" H.SHIP_VIA, ")
			SQL.AppendLine(" H.TEKI_NM1, ")
			SQL.AppendLine(" H.TEKI_NM2, ")
			SQL.AppendLine(" H.TUKA_CD, ")
			
			SQL.AppendLine(" B.DENKU_CD, ")
			SQL.AppendLine(" B.LINE_NO, ")
			SQL.AppendLine(" B.G_TANKA_FL, ")
			SQL.AppendLine(" B.JUR, ")
			SQL.AppendLine(" B.SUR, ")
			SQL.AppendLine(" B.TANI_NM, ")
			SQL.AppendLine(" B.HIN_CD, ")
			SQL.AppendLine(" B.HIN_NM1, ")
			SQL.AppendLine(" B.KIKAKU, ")
			SQL.AppendLine(" B.GAI_TANKA, ")
			SQL.AppendLine(" B.GAI_KIN, ")
			SQL.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")
			
			SQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
			SQL.AppendLine(" IsNull(TN.ALPHA_NM, '') AS ALPHA_NM, ")
			
			' Supplier-specific print codes and names come from M10, matched by supplier and item
			' code; where there is no match they read as empty strings.
			SQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
			SQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
			SQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
			
			SQL.AppendLine(" IsNull(TN.GAZO_FILE_NM, '') AS GAZO_FILE_NM, ")

			' A missing currency row gives 0 digits and an empty symbol instead of NULL.
			SQL.AppendLine(" IsNull(TU.TANKA_KETA, 0) AS TANKA_KETA, ")
			SQL.AppendLine(" IsNull(TU.KIN_KETA, 0) AS KIN_KETA, ")
			SQL.AppendLine(" IsNull(TU.TUKA_KIGO, '') AS TUKA_KIGO ")
			
			SQL.AppendLine("FROM ")
			SQL.AppendLine(" D21_HTU_HD AS H ")
			SQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M65_TUKA AS TU ON TU.TUKA_CD = H.TUKA_CD AND TU.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
			
			SQL.AppendLine("WHERE ")
			
			'経費 ﾊｰﾄﾞ取引以外
			SQL.AppendLine(" B.DENKU_CD <> 091 AND ")
            
			' Besides lines with DENKU_CD 091, the line whose number equals gunyTAX_LAST_LINE_NO
			' is also left out.
			SQL.AppendLine(" B.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")

			'印字対象伝票
			Dim StrHDataNo As String = ""
			' Joins the HDATA_NO of every row in m_dtPrintOn with commas, so rows 101 and 105 give
			' "101,105"; the values go in unquoted, and with no rows the string stays empty and
			' the clause reads IN ().
			For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
				If i = 0 Then
					StrHDataNo = m_dtPrintOn.Rows(i)("HDATA_NO")
				Else
					StrHDataNo &= "," & CStr(m_dtPrintOn.Rows(i)("HDATA_NO"))
				End If
			Next
			SQL.AppendLine(" (H.HDATA_NO IN (" & StrHDataNo & ")) AND  ")
            
			SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
			SQL.AppendLine(" ORDER BY ")
			' Orders come newest first by date and header number, with each order's lines kept
			' together in ascending LINE_NO.
			SQL.AppendLine(" H.DEN_YMD DESC, H.HDATA_NO DESC, B.LINE_NO ASC ")
			
			'読込
			
			Try
				' As with "Denpyo", the old "Meisai" table is dropped first, and the error for a
				' missing table is ignored.
				PO_ds.Tables.Remove("Meisai")
			Catch ex As Exception
				
			End Try
			
			If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "Meisai") < 0 Then
				PO_ErrMsg = "明細データの読み込みに失敗しました"
				Exit Try
			End If
			
			'明細データ
			m_dtMeisai = PO_ds.Tables("Meisai")
			
			GetData_Meisai = 0
			
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
	End Function
    
	''======================================================================
	''処 理 名 : 伝票発行済みフラグ更新
	''======================================================================
	Public Function UpdateFl_DenhaGaiFl(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
		
		'伝票データの伝票発行済みフラグをたてる
		Dim strSQL As New System.Text.StringBuilder
		
		UpdateFl_DenhaGaiFl = -255
		
		Try
			
			PO_ErrMsg = ""
			
			strSQL.Length = 0
			' Setting DENHA_GAI_FL to 1 moves the order from the Yet filter to the Already filter
			' in SubMakeJokenSql; the Integer number goes in unquoted.
			strSQL.AppendLine("UPDATE D21_HTU_HD SET DENHA_GAI_FL = 1 WHERE HDATA_NO = " & PI_HDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
			
			' Any nonzero result from RunSql counts as failure and leaves the result at -255.
			If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
				PO_ErrMsg = "PURCHASE ORDER発行ﾌﾗｸﾞの更新に失敗しました"
				Exit Try
			End If
			
			UpdateFl_DenhaGaiFl = 0
			
		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
		
	End Function
    
	''==========================================================
	''処 理 概 要 : 共　印字設定　読込
	''==========================================================
	Public Sub ReadUnyo_Kyoyu()
		
		' Each value is read by key under "DL46", and strWork is reset before every read, so a key
		' that returns nothing reads as empty; strErrMsg is never checked, and the outer Catch
		' swallows any exception, leaving the remaining fields unchanged.
		Dim strWork As String
		Dim strErrMsg As String
		
		strErrMsg = ""
		
		Try
			
			'//運用テーブル（印字設定）から相手先取得
            
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_NM1", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Nm1 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_NM2", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Nm2 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_ADR1", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Adr1 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_ADR2", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Adr2 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_ADR3", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Adr3 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_ADR4", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Adr4 = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_TEL", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Tel = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "CONSIGNNEE_FAX", strWork, strErrMsg, "", "", "")
			m_Joken.Consignnee_Fax = strWork
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "USE_SIGN_GAZO", strWork, strErrMsg, "", "", "")
			
			' Only "1" turns the signature image on; an empty or other value leaves it off.
			If strWork = "1" Then
				m_Joken.UseSignGazo = True
			Else
				m_Joken.UseSignGazo = False
			End If
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "SUR_INJI_DEC_ZERO", strWork, strErrMsg, "", "", "")
			' CInt throws on an empty or non-numeric value, and this inner Catch keeps the field's
			' earlier value so the remaining keys still load; any integer is stored into the enum
			' as is.
			Try
				m_Joken.SurInjiDecZero = CInt(strWork)
			Catch ex As Exception
				
			End Try
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "JUR_INJI_DEC_ZERO", strWork, strErrMsg, "", "", "")
			Try
				m_Joken.JurInjiDecZero = CInt(strWork)
			Catch ex As Exception
				
			End Try
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "TANKA_INJI_DEC_ZERO", strWork, strErrMsg, "", "", "")
			Try
				m_Joken.TankaInjiDecZero = CInt(strWork)
			Catch ex As Exception
				
			End Try
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "INJI_HIN_CD", strWork, strErrMsg, "", "", "")
			' Unlike the signature flag, only "0" turns these options off, so an empty value
			' leaves item code and second-name printing on.
			If strWork = "0" Then
				m_Joken.InjiHinCd = False
			Else
				m_Joken.InjiHinCd = True
			End If
			
			strWork = ""
			FK01_GetUnyoInfoOne("DL46", "", "INJI_HIN_NM2", strWork, strErrMsg, "", "", "")
			If strWork = "0" Then
				m_Joken.InjiHinNm2 = False
			Else
				m_Joken.InjiHinNm2 = True
			End If
			
		Catch ex As Exception
		End Try
		
	End Sub

	''======================================================================
	''処 理 概 要 : 運用テーブルへ書き込む
	''======================================================================
	Public Sub WriteUnyo_Kyoyu()
		
		Dim strErrMsg As String
		strErrMsg = ""
		
		' Writes every key that ReadUnyo_Kyoyu reads, in the encoding it expects, so a save
		' followed by a load returns the same settings; write errors go to strErrMsg, which is not
		' checked, and exceptions are swallowed.
		Try
			
			'----------------------------------------------------------
			'//名称書込み
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_NM1", m_Joken.Consignnee_Nm1, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_NM2", m_Joken.Consignnee_Nm2, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_ADR1", m_Joken.Consignnee_Adr1, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_ADR2", m_Joken.Consignnee_Adr2, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_ADR3", m_Joken.Consignnee_Adr3, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_ADR4", m_Joken.Consignnee_Adr4, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_TEL", m_Joken.Consignnee_Tel, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "CONSIGNNEE_FAX", m_Joken.Consignnee_Fax, strErrMsg, True, True, "", "", "", "")
			
			If m_Joken.UseSignGazo Then
				' Booleans are saved as "1" or "0", matching the tests on read.
				Call FK01_WriteUnyoInfo("DL46", "", "USE_SIGN_GAZO", "1", strErrMsg, True, True, "", "", "", "")
			Else
				Call FK01_WriteUnyoInfo("DL46", "", "USE_SIGN_GAZO", "0", strErrMsg, True, True, "", "", "", "")
			End If
			
			' Enums are saved as their integer text, so Zero is written as "1", matching the CInt
			' on read.
			Call FK01_WriteUnyoInfo("DL46", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
			Call FK01_WriteUnyoInfo("DL46", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
			
			If m_Joken.InjiHinCd Then
				Call FK01_WriteUnyoInfo("DL46", "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
			Else
				Call FK01_WriteUnyoInfo("DL46", "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
			End If
			
			If m_Joken.InjiHinNm2 Then
				Call FK01_WriteUnyoInfo("DL46", "", "INJI_HIN_NM2", "1", strErrMsg, True, True, "", "", "", "")
			Else
				Call FK01_WriteUnyoInfo("DL46", "", "INJI_HIN_NM2", "0", strErrMsg, True, True, "", "", "", "")
			End If
			
		Catch ex As Exception
		End Try
		
	End Sub
    
End Module
