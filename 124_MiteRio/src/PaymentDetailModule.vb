' Builds and runs the SQL behind a payment detail report, a payment total report and a CSV-style
' export, all driven by the shared m_Joken condition, and saves and restores named conditions as
' key/value rows in C15_UNYO. A condition is filled either by SetDefaultJoken or by SetUserJoken,
' and both create display columns through MakeCellDef and AddHyoji; SaveUserJoken writes the
' condition back. GetData, GetGokeiData and GetExportData each combine a FROM clause with the
' WHERE text from MakeJokenSQL. MakeJokenSQL also refills the shared m_JokenPrms list, so the
' parameter array may be read only after that call. For the 消込残合計表 condition, a per-terminal work
' table is rebuilt and joined in first, and SetOtherValue inserts subtotal and grand-total rows
' into the grouped result.
Option Strict On
Option Explicit On

Imports System.Text

Module PaymentDetailModule

	''' <summary>
	''' How a report cell is laid out. MakeCellDef assigns RightTxt to number and line columns,
	''' Amount to the two money columns, ForeignUnitPrice to the rate and CenterTxt to the FB flag;
	''' every other column keeps LeftTxt from CellDef.Initialize.
	''' </summary>
	Public Enum enmCellType
		LeftTxt
		RightTxt
		CenterTxt
		Amount
		ForeignUnitPrice
	End Enum

	''' <summary>
	''' MakeCellDef sets day on date columns (payment, closing, issue and due dates); every other
	''' column stays none.
	''' </summary>
	Public Enum enmOutFormat
		none
		day
	End Enum
	''' <summary>
	''' All (-1) makes MakeJokenSQL skip the trade filter; any other value is written as its integer
	''' into H.SHADEN_SYU_FL = n. SaveUserJoken stores the value as text and SetUserJoken reads it
	''' back with CInt.
	''' </summary>
	Public Enum enmJokenTorihiki
		All = -1
		Kake = 0
		Mae = 1
		Furi = 2
	End Enum

	Public Structure CellDef
        ''' <summary>
        ''' X is the column's position within its line and Y is the line (0 for Hyoji_1, 1 for
        ''' Hyoji_2); only AddHyoji assigns them.
        ''' </summary>
        Dim pt As Point
        Dim ID As String
		Dim JpnNm As String
		Dim fieldNm As String
		Dim fieldSQL As String
		Dim cellType As enmCellType
		Dim cellWidth As Integer
		Dim format As enmOutFormat
		''' <summary>
		''' JpnNm starts as a single space rather than empty text, so a freshly initialized cell is
		''' not removed by GetData's trailing-empty-column trim, which only matches an exact empty
		''' string.
		''' </summary>
		Public Sub Initialize()
			pt = New Point(0, 0)
			ID = ""
			JpnNm = " "
			fieldNm = ""
			fieldSQL = ""
			cellType = enmCellType.LeftTxt
			cellWidth = 50
			format = enmOutFormat.none
		End Sub
	End Structure

	''' <summary>
	''' The full report condition held in m_Joken: sort keys, total switches, layout columns, every
	''' filter that MakeJokenSQL reads, and page settings. Each field except ColNm_Key, ColNm_KeyRm,
	''' ColNm_KeyIsDate and the Hyoji lists (saved as ID strings) round-trips through
	''' SaveUserJoken/SetUserJoken.
	''' </summary>
	Public Structure Joken
		Dim DenYmdFr As String
		Dim DenYmdTo As String
		''' <summary>
		''' Four slots each; GetData fills slots 1-3 with the result column names of the chosen sort
		''' code, name and date flag, and clears a slot's names when that key is unused.
		''' </summary>
		Dim ColNm_Key() As String
		Dim ColNm_KeyRm() As String
		Dim ColNm_KeyIsDate() As Boolean
		Dim JokenNm As String
		''' <summary>
		''' Key(1)..Key(3) hold the sort-key labels chosen in SetSortCombo's combos, and "" means
		''' the level is unused. None of the shown loops read slot 0.
		''' </summary>
		Dim Key() As String
		Dim GokeiOn() As Boolean
		Dim SyukeiGokei As Boolean
		''' <summary>
		''' 1 means a single-line layout; GetData then treats Hyoji_2 as absent, while any other
		''' value requires Hyoji_1 and Hyoji_2 to line up index for index.
		''' </summary>
		Dim LineCount As Integer
		Dim Hyoji_1 As List(Of CellDef)
		Dim Hyoji_2 As List(Of CellDef)
		Dim DenNoFr As String
		Dim DenNoTo As String
		Dim SimeYmd As String
		Dim JigyouCd As String
		Dim BukaCd As String
		Dim TanCd As String
		Dim SihskCd As String
		Dim Torihiki As enmJokenTorihiki
		Dim Tekiyou_Like As String
		Dim TukaCd As String
		Dim InpmanCd As String
		Dim ChgYmdFr As String
		Dim ChgYmdTo As String
		Dim DenkuCd As String
		Dim GetFuriTe As Boolean
		Dim KozaCd As String
		Dim TegNoFr As String
		Dim TegNoTo As String
		Dim TegYmdFr As String
		Dim TegYmdTo As String
		Dim KinFr As String
		Dim KinTo As String
		Dim MihaKinFr As String
		Dim MihaKinTo As String
		Dim Bikou_Like As String
		Dim Mark As String
		Dim TokskCd As String
		Dim SirskKbn1 As String
		Dim SirskKbn2 As String
		Dim SirskKbn3 As String
		Dim SirskKbn4 As String
		Dim SirskKbn5 As String
		Dim SirskBnrCd1 As String
		Dim SirskBnrCd2 As String
		Dim SirskBnrCd3 As String
		Dim SirskBnrCd4 As String
		Dim SirskBnrCd5 As String
		Dim SirskSime As String
		Dim SirJigyouCd As String
		Dim SirBukaCd As String
		Dim SirTanCd As String
		Dim GaikokuFl_Uti As Boolean
		Dim GaikokuFl_Soto As Boolean
		Dim KaiPage As Boolean
		Dim DesignSheetNm As String
		Dim PageRowCount As Integer
		Dim DataStartLine As Integer
		''' <summary>
		''' Resets every field to its unfiltered default. Callers rely on this before loading,
		''' because SetUserJoken and SetDefaultJoken only overwrite the fields they find or preset.
		''' </summary>
		Public Sub Initialize()
			DenYmdFr = ""
			DenYmdTo = ""
			ColNm_Key = New String() {"", "", "", ""}
			ColNm_KeyRm = New String() {"", "", "", ""}
			ReDim ColNm_KeyIsDate(3)
			JokenNm = ""
			Key = New String() {"", "", "", ""}
			' Total rows are on for the first two levels by default and off for the rest.
			GokeiOn = New Boolean() {True, True, False, False}
			SyukeiGokei = False
			LineCount = 1
			Hyoji_1 = New List(Of CellDef)
			Hyoji_2 = New List(Of CellDef)
			DenNoFr = ""
			DenNoTo = ""
			SimeYmd = ""
			JigyouCd = ""
			BukaCd = ""
			TanCd = ""
			SihskCd = ""
			' All means no restriction on the trade type column.
			Torihiki = enmJokenTorihiki.All
			Tekiyou_Like = ""
			TukaCd = ""
			InpmanCd = ""
			ChgYmdFr = ""
			ChgYmdTo = ""
			DenkuCd = ""
			' True keeps lines with denku 311 in the result; MakeJokenSQL excludes them only when
			' this is False.
			GetFuriTe = True
			KozaCd = ""
			TegNoFr = ""
			TegNoTo = ""
			TegYmdFr = ""
			TegYmdTo = ""
			KinFr = ""
			KinTo = ""
			MihaKinFr = ""
			MihaKinTo = ""
			Bikou_Like = ""
			Mark = ""
			TokskCd = ""
			SirskKbn1 = ""
			SirskKbn2 = ""
			SirskKbn3 = ""
			SirskKbn4 = ""
			SirskKbn5 = ""
			SirskBnrCd1 = ""
			SirskBnrCd2 = ""
			SirskBnrCd3 = ""
			SirskBnrCd4 = ""
			SirskBnrCd5 = ""
			SirskSime = ""
			SirJigyouCd = ""
			SirBukaCd = ""
			SirTanCd = ""
			' Both flags True means no domestic/foreign filter in MakeJokenSQL.
			GaikokuFl_Uti = True
			GaikokuFl_Soto = True
			KaiPage = False
			DesignSheetNm = ""
			' Rows per printed page and the first data row of the design sheet; SetDefaultJoken
			' overrides them per report.
			PageRowCount = 60
			DataStartLine = 8
		End Sub
		Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                ' The new column's X is the count before adding, so positions run 0, 1, 2... in
                ' insertion order.
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1
                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0

                If Hyoji_1.Count > 0 Then
                    Dim strBuff As String = ""
                    Dim intWidth As Integer

                    ' Reads the width from section 支払明細表_<m_Joken.JokenNm>_幅 with the column index
                    ' as the key. For example, the third column looks up key "2" under the report
                    ' name currently in m_Joken, so JokenNm must be set before columns are added.
                    Call Com05.Com05_IniGet(gstrMyPgIniFullPath, "支払明細表_" & m_Joken.JokenNm & "_幅", CStr(Hyoji_1.Count), strBuff)
                    If strBuff <> "" Then
                        Try
                            intWidth = 0
                            ' A non-numeric INI value makes CInt throw; the empty Catch leaves
                            ' intWidth at 0, so the default width is kept.
                            intWidth = CInt(strBuff)
                        Catch ex As Exception
                        End Try
                        ' Only a positive override replaces the width: "120" gives 120, while "0",
                        ' "-5" or "abc" keep the MakeCellDef width.
                        If intWidth > 0 Then
                            PI_cellDef.cellWidth = intWidth
                        End If
                    End If
                End If

                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub
	End Structure

	''' <summary>
	''' SQL fragments and result column names for one sort level, built by SetSortDef and read by
	''' GetData to extend the select list, the ORDER BY and the ColNm_Key arrays.
	''' </summary>
	Public Structure MeisaiSortDef
		Dim KeyCd_SQL As String
		Dim KeyNm_SQL As String
		Dim Sort_SQL As String
		Dim KeyCd_FieldNm As String
		Dim KeyNm_FieldNm As String
		Dim isDate As Boolean
		Public Sub Initialize()
			KeyCd_SQL = ""
			KeyNm_SQL = ""
			Sort_SQL = ""
			KeyCd_FieldNm = ""
			KeyNm_FieldNm = ""
			isDate = False
		End Sub
	End Structure

	''' <summary>
	''' Running total for one control-break level in SetOtherValue: it holds the key codes and names
	''' of the current group and the accumulated TARGET_KIN.
	''' </summary>
	Public Structure GoukeiStruct
		Dim Key1Cd As String
		Dim Key1Nm As String
		Dim Key2Cd As String
		Dim Key2Nm As String
		Dim Key3Cd As String
		Dim Key3Nm As String
		Dim Kin As Decimal

		''' <summary>
		''' Starts a new group with the given keys and a zero total; keys left out become "", which
		''' SetOtherValue's first comparison against a real row code relies on.
		''' </summary>
		Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "",
                              Optional ByVal PI_Key1Nm As String = "",
                              Optional ByVal PI_Key2Cd As String = "",
                              Optional ByVal PI_Key2Nm As String = "",
                              Optional ByVal PI_Key3Cd As String = "",
                              Optional ByVal PI_Key3Nm As String = "")

			Key1Cd = PI_Key1Cd
			Key1Nm = PI_Key1Nm
			Key2Cd = PI_Key2Cd
			Key2Nm = PI_Key2Nm
			Key3Cd = PI_Key3Cd
			Key3Nm = PI_Key3Nm
			Kin = 0
		End Sub

		Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)

			' Adds the row's TARGET_KIN to the running total. The column must hold a numeric
			' value, because CDec throws on DBNull and SetOtherValue then reports the exception.
			Kin += CDec(PI_DataRow("TARGET_KIN"))
		End Sub

		''' <summary>
		''' Fills a subtotal row: KEY_KEI_FL 1 marks it as a total, all six key columns get the
		''' group's values, and the name column of level PI_KeyNo is replaced by 計.
		''' </summary>
		Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)

            PO_DataRow("KEY_KEI_FL") = 1

            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm

            ' For example, a level-2 subtotal for supplier A and date D keeps KEY1_CD/KEY1_NM and
            ' KEY2_CD, but shows 計 in KEY2_NM. Any other PI_KeyNo leaves all names as stored.
            Select Case PI_KeyNo
				Case 1
                    PO_DataRow("KEY1_NM") = "計"
				Case 2
                    PO_DataRow("KEY2_NM") = "計"
				Case 3
                    PO_DataRow("KEY3_NM") = "計"
			End Select

            PO_DataRow("TARGET_KIN") = Kin
        End Sub
	End Structure

	''' <summary>
	''' Reads the detail rows for the current m_Joken into PO_ds. It builds the select list from
	''' fixed money columns, display columns and sort columns, takes FROM and WHERE from
	''' MakeJoinTblSQL and MakeJokenSQL, and orders by up to three sort keys. It returns 0 on
	''' success and -255 with PO_ErrMsg set on failure.
	''' </summary>
	Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		Dim sb As New StringBuilder
		Dim intRtn As Integer

		Dim sortDefList As New List(Of MeisaiSortDef)
		Dim listColValue As List(Of String)

		' Stays -255 unless every step completes; the failure paths exit without changing it.
		GetData = -255

		Try
			PO_ErrMsg = ""

			With m_Joken
				'********************************************************
				'* 出力項目より最後に出現した空項目への対応
				'********************************************************
				For ii As Integer = .Hyoji_1.Count - 1 To 0 Step -1
					' Walks from the last column backwards and stops at the first column with a
					' name, so only trailing empty columns are removed and inner spacers remain.
					If m_Joken.LineCount = 1 Then
						If .Hyoji_1(ii).JpnNm = "" Then
							.Hyoji_1.RemoveAt(ii)
							.Hyoji_2.Clear()
						Else
							Exit For
						End If
					Else
						' In two-line mode a position is removed only when both lines are empty
						' there; Hyoji_2 is indexed with the same ii, so it must have at least as
						' many entries as Hyoji_1.
						If .Hyoji_1(ii).JpnNm = "" And .Hyoji_2(ii).JpnNm = "" Then
							.Hyoji_1.RemoveAt(ii)
							.Hyoji_2.RemoveAt(ii)
						Else
							Exit For
						End If
					End If
				Next


				'****************************************************************
				'* 並べ替え項目のＳＱＬをセットする
				'****************************************************************
				Call SetSortDef(sortDefList)

				'****************************************************************
				'* 取得フィールドのＳＱＬを作成する
				'****************************************************************
				listColValue = New List(Of String)

                ' Both money columns are always selected, whatever the layout, because the 支払額 and
                ' 内未払額 cells have an empty fieldSQL and rely on these.
                listColValue.Add("B.KIN")
                listColValue.Add("B.MIHA_KIN")

				' KESI_ZAN refers to the KESI alias, which MakeJoinTblSQL joins only under this
				' same report name; the two conditions must stay in step.
				If .JokenNm = "消込残合計表" Then
					listColValue.Add("IsNull(KESI.SHA_KIN - KESI.KESI_KIN, 0) AS KESI_ZAN")
				End If

				For ii As Integer = 0 To .Hyoji_1.Count - 1
					Dim SQL As String = .Hyoji_1(ii).fieldSQL.Trim
					If SQL <> "" Then
						' Skips exact duplicates of the trimmed text, so two display cells with
						' the same SQL produce one select item; texts that differ only in spacing
						' or alias are both kept.
						If listColValue.IndexOf(SQL) < 0 Then
							listColValue.Add(SQL)
						End If
					End If
				Next

				For ii As Integer = 0 To .Hyoji_2.Count - 1
					Dim SQL As String = .Hyoji_2(ii).fieldSQL.Trim
					If SQL <> "" Then
						If listColValue.IndexOf(SQL) < 0 Then
							listColValue.Add(SQL)
						End If
					End If
				Next

				' Adds each sort level's code and name expressions so the ORDER BY columns and the
				' ColNm_Key names exist in the result; empty fragments (unused levels, date keys
				' without a name) are skipped.
				For ii As Integer = 0 To sortDefList.Count - 1

					Dim strColDef As String = sortDefList(ii).KeyCd_SQL.Trim
					If strColDef.Trim <> "" Then
						If listColValue.IndexOf(strColDef) < 0 Then
							listColValue.Add(strColDef)
						End If
					End If

					Dim str As String = sortDefList(ii).KeyNm_SQL.Trim
					If str <> "" Then
						If listColValue.IndexOf(str) < 0 Then
							listColValue.Add(str)
						End If
					End If
				Next

                sb.AppendLine("SELECT ")

                ' Header number and slip number always come first, and every later item is written
                ' with a leading comma.
                sb.AppendLine(" H.DATA_NO, H.DEN_NO ")
                For ii As Integer = 0 To listColValue.Count - 1
                    sb.AppendLine(" ," & listColValue(ii))
                Next


                sb.AppendLine("FROM ")
                ' MakeJokenSQL ends every condition with AND, and the company clause on the next
                ' line closes that chain.
                sb.AppendLine(MakeJoinTblSQL())

                '========Ｗｈｅｒｅ句================
                sb.AppendLine("WHERE " & MakeJokenSQL())
                ' Appended after MakeJokenSQL's text, so the WHERE is always at least "B.DENKU_CD
                ' <> '590' AND H.KAISYA_CD = ...".
                sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                'Order By句
				sb.AppendLine("ORDER BY ")

				' Level ii uses sortDefList(ii - 1) because SetSortDef adds exactly one entry per
				' level, in order 1 to 3, even for an unused key.
				For ii As Integer = 1 To 3
					If .Key(ii) = "" Then
						.ColNm_Key(ii) = ""
						.ColNm_KeyRm(ii) = ""
					Else
						If ii <> 1 Then
							sb.Append(", ")
						End If

						sb.Append(sortDefList(ii - 1).Sort_SQL & " ASC ")
						.ColNm_Key(ii) = sortDefList(ii - 1).KeyCd_FieldNm.Trim
						.ColNm_KeyRm(ii) = sortDefList(ii - 1).KeyNm_FieldNm.Trim
						' The date flag is set only for used levels; an unused level keeps
						' whatever flag the slot held before.
						.ColNm_KeyIsDate(ii) = sortDefList(ii - 1).isDate
					End If
				Next
				' Header number and line number always follow the chosen keys, so rows within a
				' group keep slip and line order. The leading comma assumes at least one sort key
				' was written.
				sb.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")
				'============================================================
				intRtn = gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "", m_JokenPrms.ToArray)
				' ExecuteAdapter is given m_JokenPrms after MakeJokenSQL has run above, so the @J
				' names in the WHERE text have matching values.
				If intRtn < 0 Then
					PO_ErrMsg = "支払データの読み込みに失敗しました"
					Exit Function
				End If
			End With
			GetData = 0
		Catch ex As Exception
			' Frame 0 of a trace taken inside this method names this method, so the message
			' carries the exception text, the declaring type and the method name.
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
		End Try
	End Function

	''' <summary>
	''' Appends one MeisaiSortDef per sort level 1 to 3, mapping each key label to its SQL column,
	''' name lookup and result column names. Callers pass an empty list, since GetData indexes
	''' entries 0 to 2 as levels 1 to 3.
	''' </summary>
	Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))

		Dim defRec As MeisaiSortDef

		For ii As Integer = 1 To 3
            ' Resetting to Nothing before Initialize keeps values from the previous level out of
            ' this record.
            defRec = Nothing
            defRec.Initialize()

            Select Case m_Joken.Key(ii)
				Case "支払先"
                    defRec.KeyCd_SQL = "H.SIRSK_CD"
                    defRec.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    defRec.Sort_SQL = "H.SIRSK_CD"
                    defRec.KeyCd_FieldNm = "SIRSK_CD"
                    defRec.KeyNm_FieldNm = "SIRSK_RM"
				' Date keys have no separate name column, so the name field repeats the code
				' field; SetOtherValue formats such keys as dates.
				Case "支払日"
                    defRec.KeyCd_SQL = "H.DEN_YMD"
                    defRec.KeyNm_SQL = ""
                    defRec.Sort_SQL = "H.DEN_YMD"
                    defRec.KeyCd_FieldNm = "DEN_YMD"
                    defRec.KeyNm_FieldNm = "DEN_YMD"
                    defRec.isDate = True
				Case "手形期日"
                    defRec.KeyCd_SQL = "B.TEG_YMD"
                    defRec.KeyNm_SQL = ""
                    defRec.Sort_SQL = "B.TEG_YMD"
                    defRec.KeyCd_FieldNm = "TEG_YMD"
                    defRec.KeyNm_FieldNm = "TEG_YMD"
                    defRec.isDate = True
				Case "口座"
                    defRec.KeyCd_SQL = "B.KOZA_CD"
                    defRec.KeyNm_SQL = "ISNULL(KZ.KOZA_NM, ' ') AS KOZA_NM"
                    defRec.Sort_SQL = "B.KOZA_CD"
                    defRec.KeyCd_FieldNm = "KOZA_CD"
                    defRec.KeyNm_FieldNm = "KOZA_NM"
				Case "担当者"
                    defRec.KeyCd_SQL = "H.TAN_CD"
                    defRec.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    defRec.Sort_SQL = "H.TAN_CD"
                    defRec.KeyCd_FieldNm = "TAN_CD"
                    defRec.KeyNm_FieldNm = "TAN_RM"
				Case "伝区"
                    defRec.KeyCd_SQL = "B.DENKU_CD"
                    defRec.KeyNm_SQL = "ISNULL(DN.DENKU_RM, ' ') AS DENKU_RM"
                    defRec.Sort_SQL = "B.DENKU_CD"
                    defRec.KeyCd_FieldNm = "DENKU_CD"
                    defRec.KeyNm_FieldNm = "DENKU_RM"
				Case "伝票No"
                    defRec.KeyCd_SQL = "H.DEN_NO"
                    defRec.KeyNm_SQL = ""
                    defRec.Sort_SQL = "H.DEN_NO"
                    defRec.KeyCd_FieldNm = "DEN_NO"
                    defRec.KeyNm_FieldNm = "DEN_NO"
				' The name column is computed from the flag: the value of FKDef.genmGaikokuFl.Soto
				' shows 海外 and anything else shows 国内.
				Case "国内/海外"
                    defRec.KeyCd_SQL = "SK.GAIKOKU_FL"
                    defRec.KeyNm_SQL = "(CASE SK.GAIKOKU_FL WHEN " & CStr(FKDef.genmGaikokuFl.Soto) & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                    defRec.Sort_SQL = "SK.GAIKOKU_FL"
                    defRec.KeyCd_FieldNm = "GAIKOKU_FL"
                    defRec.KeyNm_FieldNm = "GAIKOKU_FL_NM"
				Case "通貨"
                    defRec.KeyCd_SQL = "H.TUKA_CD"
                    defRec.KeyNm_SQL = ""
                    defRec.Sort_SQL = "H.TUKA_CD"
                    defRec.KeyCd_FieldNm = "TUKA_CD"
                    defRec.KeyNm_FieldNm = "TUKA_CD"
			End Select
            ' Added even when no case matched (an empty or unknown key), so list positions stay
            ' aligned with key levels.
            PO_sortDefList.Add(defRec)
        Next
	End Sub


	'MakeJokenSQL が詰めた抽出条件の値（呼び出し側が SQL と一緒に渡す）
	Private m_JokenPrms As New List(Of SqlClient.SqlParameter)

	Private Function JokenPrm(ByVal PI_Val As Object) As String
		m_JokenPrms.Add(New SqlClient.SqlParameter("@J" & m_JokenPrms.Count, PI_Val))
		Return "@J" & (m_JokenPrms.Count - 1)
	End Function

	''' <summary>
	''' Builds the WHERE body for the current m_Joken: every active filter is written as one line
	''' ending in AND, and values go through JokenPrm wherever it is used. The caller must append a
	''' final condition to close the chain, and must read m_JokenPrms after this call.
	''' </summary>
	Public Function MakeJokenSQL() As String

		Dim sb As New StringBuilder
		' Each build starts a fresh parameter list, so the array belongs to the SQL text built
		' most recently; calling this twice and using the first text with the second list would
		' mismatch names.
		m_JokenPrms.Clear()

		With m_Joken
            ' This denku is always excluded, and the fixed first term means the text is never
            ' empty.
            sb.AppendLine("B.DENKU_CD <> '590' AND ")

            '*伝票日付
            If .DenYmdFr <> "" Then sb.AppendLine("H.DEN_YMD >= " & JokenPrm(.DenYmdFr) & " AND ")
            ' Empty bounds add no condition, so a range may be open on either side: only DenYmdFr
            ' gives DEN_YMD >= that value.
            If .DenYmdTo <> "" Then sb.AppendLine("H.DEN_YMD <= " & JokenPrm(.DenYmdTo) & " AND ")
            '*伝票NO
            If .DenNoFr <> "" Then sb.AppendLine("H.DEN_NO >= " & JokenPrm(.DenNoFr) & " AND ")
            If .DenNoTo <> "" Then sb.AppendLine("H.DEN_NO <= " & JokenPrm(.DenNoTo) & " AND ")
            '* 締日
            If .SimeYmd <> "" Then sb.AppendLine("H.SIME_YMD = " & JokenPrm(Com06_DDto99(.SimeYmd)) & " AND ")
            '*事業所
            If .JigyouCd <> "" Then sb.AppendLine("H.JIGYOU_CD = " & JokenPrm(.JigyouCd) & " AND ")
            '*部課
            If .BukaCd <> "" Then sb.AppendLine("H.BUKA_CD = " & JokenPrm(.BukaCd) & " AND ")
            '*担当者
            If .TanCd <> "" Then sb.AppendLine("H.TAN_CD = " & JokenPrm(.TanCd) & " AND ")
            '*支払先
            If .SihskCd <> "" Then sb.AppendLine("H.SIHSK_CD = " & JokenPrm(.SihskCd) & " AND ")
            '* 取引
            If .Torihiki <> enmJokenTorihiki.All Then
                ' The enum's integer is written straight into the text; All (-1) never reaches
                ' this line.
                sb.AppendLine("H.SHADEN_SYU_FL = " & CInt(.Torihiki) & " AND ")
            End If
            '* 摘要
            If .Tekiyou_Like <> "" Then
                ' The two LIKE tests are wrapped in parentheses so the OR stays inside this term
                ' and does not split the AND chain. The text passes through Com06_ForSql instead
                ' of a parameter.
                sb.AppendLine("(H.TEKI_NM1 LIKE '%" & Com06_ForSql(.Tekiyou_Like, False) & "%' " &
                                " OR H.TEKI_NM2 LIKE '%" & Com06_ForSql(.Tekiyou_Like, False) & "%') AND ")
            End If


            If .TukaCd <> "" Then sb.AppendLine("H.TUKA_CD = " & JokenPrm(.TukaCd) & " AND ")

            If .InpmanCd <> "" Then sb.AppendLine("H.INPMAN = " & JokenPrm(.InpmanCd) & " AND ")

            ' Date-only bounds are stretched to whole days: ChgYmdFr gets 00:00:00 and ChgYmdTo
            ' gets 23:59:59, so an update late on the To date still matches.
            If .ChgYmdFr <> "" Then sb.AppendLine("H.CHG_YMD >= " & JokenPrm(Com06_DayFmt(.ChgYmdFr) & " 00:00:00") & " AND ")
            If .ChgYmdTo <> "" Then sb.AppendLine("H.CHG_YMD <= " & JokenPrm(Com06_DayFmt(.ChgYmdTo) & " 23:59:59") & " AND ")
            '*伝区
            If .DenkuCd <> "" Then sb.AppendLine("B.DENKU_CD = " & JokenPrm(.DenkuCd) & " AND ")

            '* 振込手数料取得
            If .GetFuriTe = False Then sb.AppendLine("B.DENKU_CD <> '311' AND ")

            '*口座
            If .KozaCd <> "" Then sb.AppendLine("B.KOZA_CD = " & JokenPrm(.KozaCd) & " AND ")
            '*手形番号
            If .TegNoFr <> "" Then sb.AppendLine("B.TEG_NO >= " & JokenPrm(.TegNoFr) & " AND ")
            If .TegNoTo <> "" Then sb.AppendLine("B.TEG_NO <= " & JokenPrm(.TegNoTo) & " AND ")
            '*手形期日
            If .TegYmdFr <> "" Then sb.AppendLine("B.TEG_YMD >= " & JokenPrm(.TegYmdFr) & " AND ")
            If .TegYmdTo <> "" Then sb.AppendLine("B.TEG_YMD <= " & JokenPrm(.TegYmdTo) & " AND ")
            '*支払額
            If .KinFr <> "" Then sb.AppendLine("B.KIN >= " & JokenPrm(CDec(.KinFr)) & " AND ")
            ' Amount bounds are converted with CDec before binding; non-numeric text throws here
            ' and the exception reaches the caller's Catch, so the query is never run.
            If .KinTo <> "" Then sb.AppendLine("B.KIN <= " & JokenPrm(CDec(.KinTo)) & " AND ")
            '*内未払額
            If .MihaKinFr <> "" Then sb.AppendLine("B.MIHA_KIN >= " & JokenPrm(CDec(.MihaKinFr)) & " AND ")
            If .MihaKinTo <> "" Then sb.AppendLine("B.MIHA_KIN <= " & JokenPrm(CDec(.MihaKinTo)) & " AND ")
            '*備考
            If .Bikou_Like <> "" Then sb.AppendLine(" LOWER(B.BIKOU) " & "LIKE " & "LOWER('%" & Com06_ForSql(.Bikou_Like, False) & "%') AND ")
            '* マーク
            If .Mark <> "" Then sb.AppendLine("B.CHECK_MK = " & .Mark & " AND ")
            '* 相殺得意先
            If .TokskCd <> "" Then sb.AppendLine("B.TOKSK_CD = " & JokenPrm(.TokskCd) & " AND ")
            '* 仕入先区分１
            If .SirskKbn1 <> "" Then sb.AppendLine("SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND ")
            '* 仕入先区分２
            If .SirskKbn2 <> "" Then sb.AppendLine("SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND ")
            '* 仕入先区分３
            If .SirskKbn3 <> "" Then sb.AppendLine("SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND ")
            '* 仕入先区分４
            If .SirskKbn4 <> "" Then sb.AppendLine("SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND ")
            '* 仕入先区分５
            If .SirskKbn5 <> "" Then sb.AppendLine("SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND ")
            '* 仕入先分類１
            If .SirskBnrCd1 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD1 = " & JokenPrm(.SirskBnrCd1) & " AND ")
            '* 仕入先分類２
            If .SirskBnrCd2 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD2 = " & JokenPrm(.SirskBnrCd2) & " AND ")
            '* 仕入先分類３
            If .SirskBnrCd3 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD3 = " & JokenPrm(.SirskBnrCd3) & " AND ")
            '* 仕入先分類４
            If .SirskBnrCd4 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD4 = " & JokenPrm(.SirskBnrCd4) & " AND ")
            '* 仕入先分類５
            If .SirskBnrCd5 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD5 = " & JokenPrm(.SirskBnrCd5) & " AND ")
            '* 仕入先締日
            If .SirskSime <> "" Then
                ' Both "0" and "00" are written as the literal '0'; any other closing day is bound
                ' as given.
                If .SirskSime = "0" Or .SirskSime = "00" Then
                    sb.AppendLine("SK.SIME_YMD1 = '0' AND ")
                Else
                    sb.AppendLine("SK.SIME_YMD1 = " & JokenPrm(.SirskSime) & " AND ")
                End If
            End If
            '* 仕入先事業所
            If .SirJigyouCd <> "" Then sb.AppendLine("SK.JIGYOU_CD = " & JokenPrm(.SirJigyouCd) & " AND ")
            '* 仕入先部課
            If .SirBukaCd <> "" Then sb.AppendLine("SirTN.BUKA_CD = " & JokenPrm(.SirBukaCd) & " AND ")
            '* 仕入先担当者
            If .SirTanCd <> "" Then sb.AppendLine("SK.EIG_TNT_CD = " & JokenPrm(.SirTanCd) & " AND ")
            '*国内/海外
            If .GaikokuFl_Uti = True And .GaikokuFl_Soto = True Then
                '*両方ＹＥＳ
            Else
                '* どちらかがNOの場合
                If .GaikokuFl_Uti Then
                    ' Only one flag is set here: Uti alone filters to domestic, Soto alone to
                    ' foreign. When both are False neither branch writes anything, so no
                    ' domestic/foreign filter applies.
                    sb.AppendLine("SK.GAIKOKU_FL = " & CInt(FKDef.genmGaikokuFl.Uti) & " AND ")
                Else
                    If .GaikokuFl_Soto Then
                        sb.AppendLine("SK.GAIKOKU_FL = " & CInt(FKDef.genmGaikokuFl.Soto) & " AND ")
                    End If
                End If
            End If
            '*****ここからは、消込残一覧表専用の抽出条件**************************************************
            If m_Joken.JokenNm = "消込残合計表" Then
                ' Keeps only payments with an uncleared balance; the KESI alias exists only when
                ' MakeJoinTblSQL adds the work-table join for this same report name.
                sb.AppendLine("KESI.SHA_KIN <> KESI.KESI_KIN AND ")
            End If

        End With
        ' The text still ends with AND, which the caller closes.
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the FROM body shared by GetData and MakeGoukeiSQL: payment header H, detail B and
    ''' the master lookups, each limited to the current company. The aliases used here are the ones
    ''' MakeJokenSQL, SetSortDef, MakeCellDef and MakeGoukeiSQL refer to.
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        Dim sb As New StringBuilder

        ' Header and detail are inner-joined, so the result has one row per detail line.
        sb.AppendLine("D81_SHA_HD AS H ")
        sb.AppendLine("INNER JOIN D82_SHA_BD AS B " &
                      "ON " &
                      " B.DATA_NO = H.DATA_NO AND " &
                      "B.KAISYA_CD = '" & gstrKaiCd & "' "
                     )

        ' The work table is joined only for this report, and only on the current terminal's rows.
        ' MakeWkTbl_Kesi must have filled it, which GetGokeiData does first.
        If m_Joken.JokenNm = "消込残合計表" Then
            sb.AppendLine("LEFT JOIN WLS04_SHA_KESI AS KESI ON ")
            sb.AppendLine(" KESI.SHA_DATA_NO = B.DATA_NO AND ")
            sb.AppendLine(" KESI.TANID = '" & gstrTanmatu & "' AND " & "KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

		' Supplier and denku masters are inner joins, so detail lines whose payee or denku has no
		' master row drop out of every report.
		sb.AppendLine("INNER JOIN M42_SIRSK AS SK " &
					  "ON " &
					  " SK.SIRSK_CD = H.SIHSK_CD AND " &
					  "SK.KAISYA_CD = '" & gstrKaiCd & "' "
					 )

		sb.AppendLine("INNER JOIN C06_DENKU AS DN " &
					  "ON " &
					  " DN.DENKU_CD = B.DENKU_CD AND " &
					  "DN.KAISYA_CD = '" & gstrKaiCd & "' "
					 )

		' Five aliases, SKB1 to SKB5, each join the classification master on its own kind number
		' and code slot; for example SKB3 matches SIRSK_BNR_KBN '3' with SK.SIRSK_BNR_CD3.
		For ii As Integer = 1 To 5
			sb.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & CStr(ii) & " " &
							"ON " &
							" SKB" & CStr(ii) & ".SIRSK_BNR_KBN = '" & CStr(ii) & "' AND " &
							" SKB" & CStr(ii) & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & CStr(ii) & " AND " &
							"SKB" & CStr(ii) & ".KAISYA_CD = '" & gstrKaiCd & "' "
						 )
		Next

        ' Name lookups are left joins, so a missing staff, account or customer row gives NULL
        ' names; the select expressions wrap most of them in ISNULL.
        sb.AppendLine("LEFT JOIN M29_TANTO AS TN " &
                      "ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                     )

        sb.AppendLine("LEFT JOIN M24_KOZA AS KZ " &
                      "ON " &
                      " KZ.KOZA_CD = B.KOZA_CD AND " &
                      "KZ.KAISYA_CD = '" & gstrKaiCd & "' "
                     )

		sb.AppendLine("LEFT JOIN M32_TOKSK AS TK " &
					  "ON " &
					  " TK.TOKSK_CD = B.TOKSK_CD AND " &
					  "TK.KAISYA_CD = '" & gstrKaiCd & "' "
					 )

		' A second alias on the staff master reaches the supplier's sales staff, which the
		' SirBukaCd filter in MakeJokenSQL needs.
		sb.AppendLine("LEFT JOIN M29_TANTO AS SirTN ON SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")

		Return sb.ToString
	End Function

	''' <summary>
	''' Rebuilds this terminal's rows in WLS04_SHA_KESI: one row per payment DATA_NO, with the
	''' summed payment amount and the summed clearing amount. It returns 0 on success and -255 with
	''' PO_ErrMsg set when either statement fails.
	''' </summary>
	Public Function MakeWkTbl_Kesi(ByRef PO_ErrMsg As String) As Integer
		Dim sb As New StringBuilder
		Dim intRtn As Integer

		MakeWkTbl_Kesi = -255

		Try
			PO_ErrMsg = ""

			'============================================================
			'＊支払消込ワークを削除
			sb.AppendLine("DELETE FROM WLS04_SHA_KESI WHERE")
			' Deleting by terminal and company first means the insert below does not add to rows
			' left from an earlier run, and other terminals' rows are untouched.
			sb.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The affected-row count is not needed, so 0 is passed.
            intRtn = gcnnMain.RunSql(sb.ToString, 0)
			If intRtn < 0 Then
				PO_ErrMsg = "支払消込ワークの削除に失敗しました"
				Exit Function
			End If
			'============================================================

			'============================================================
			'＊支払消込ワークを更新
			sb.Length = 0
			' For example, DATA_NO 10 with detail amounts 1000 and 500 and clearings of 300 and
			' 200 gives SHA_KIN 1500 and KESI_KIN 500; the report later shows a remainder of 1000.
			sb.AppendLine("INSERT INTO WLS04_SHA_KESI (")
            sb.AppendLine(" TANID, KAISYA_CD, ")
            sb.AppendLine(" SHA_DATA_NO, ")
			sb.AppendLine(" SHA_KIN, ")
			sb.AppendLine(" KESI_KIN ")
			sb.AppendLine(" ) ")

			sb.AppendLine(" SELECT ")
            sb.AppendLine(" '" & gstrTanmatu & "', ")
            sb.AppendLine(" '" & gstrKaiCd & "', ")
			sb.AppendLine(" NYK.NYUKN_DATA_NO, ")
			sb.AppendLine(" NYK.KIN, ")
			' A payment with no clearing rows comes out of the left join as NULL and is stored as
			' 0, so its whole amount counts as uncleared.
			sb.AppendLine(" IsNull(KESI.KESI_KIN, 0) ")

			sb.AppendLine("FROM")
			' Detail amounts are summed per DATA_NO before joining, so a payment with many lines
			' yields one work row.
			sb.AppendLine("(SELECT DATA_NO AS NYUKN_DATA_NO, SUM(KIN) AS KIN FROM D82_SHA_BD")
            sb.AppendLine("WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
			sb.AppendLine("GROUP BY DATA_NO ")
			sb.AppendLine(") AS NYK ")
			sb.AppendLine("LEFT JOIN ")
			' Clearing amounts are grouped by NYUKN_DATA_NO, which is matched against the payment
			' DATA_NO.
			sb.AppendLine("(SELECT NYUKN_DATA_NO, SUM(KESI_KIN) AS KESI_KIN FROM D16_URI_KESI")
            sb.AppendLine("WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
			sb.AppendLine("GROUP BY NYUKN_DATA_NO ")
			sb.AppendLine(") AS KESI ON ")
			sb.AppendLine("KESI.NYUKN_DATA_NO = NYK.NYUKN_DATA_NO ")

			intRtn = gcnnMain.RunSql(sb.ToString, 0)

			If intRtn < 0 Then
				PO_ErrMsg = "支払消込ワークの更新に失敗しました"
				Exit Function
			End If

			'============================================================


			MakeWkTbl_Kesi = 0
		Catch ex As Exception
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
		End Try
	End Function

	''' <summary>
	''' Runs the grouped total query and then adds subtotal and grand-total rows. For 消込残合計表 the
	''' clearing work table is rebuilt first, because the join and the uncleared filter read it.
	''' </summary>
	Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

		Dim intRtn As Integer
		GetGokeiData = -255

		Try
			PO_ErrMsg = ""

			' A work-table failure has already set PO_ErrMsg, so the method leaves with -255 and
			' no query runs.
			If m_Joken.JokenNm = "消込残合計表" Then
				intRtn = MakeWkTbl_Kesi(PO_ErrMsg)
				If intRtn < 0 Then
					Exit Function
				End If
			End If

			' Arguments are evaluated left to right, so MakeGoukeiSQL (which calls MakeJokenSQL)
			' refills m_JokenPrms before ToArray reads it.
			intRtn = gcnnMain.ExecuteAdapter(MakeGoukeiSQL, PO_ds, "", m_JokenPrms.ToArray)
			If intRtn < 0 Then
				PO_ErrMsg = "支払データの読み込みに失敗しました"
				Exit Function
			Else
				' An empty result gets no total rows at all, not even the grand total.
				If PO_ds.Tables(0).Rows.Count > 0 Then
					intRtn = SetOtherValue(PO_ds.Tables(0), PO_ErrMsg)
					If intRtn < 0 Then
						Exit Function
					End If
				End If
			End If

			GetGokeiData = 0
		Catch ex As Exception
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
		End Try
	End Function

	''' <summary>
	''' Returns a two-level query: the inner select maps each sort level to KEY&lt;n&gt;_CD and
	''' KEY&lt;n&gt;_NM and carries B.KIN as TARGET_KIN, and the outer select sums TARGET_KIN per
	''' key combination. Column order is KEY_KEI_FL, KEY1..3 pairs, TARGET_KIN, which
	''' SetOtherValue's positional Rows.Add relies on.
	''' </summary>
	Public Function MakeGoukeiSQL() As String
		Dim sb As New StringBuilder

        With m_Joken

            '***************************
            '*合計取得
            '***************************
            sb.AppendLine("SELECT 0 AS KEY_KEI_FL, ")

            ' KEY_KEI_FL is 0 on every grouped row; SetOtherValue marks inserted subtotals with 1.
            sb.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
            sb.AppendLine(" SUM(A.TARGET_KIN) AS TARGET_KIN ")

            sb.AppendLine("FROM ")
            sb.AppendLine("(SELECT ")

            ' Unused or unknown levels become the constant ' ' for code and name, so the GROUP BY
            ' and ORDER BY always see all six key columns.
            For ii As Integer = 1 To 3
                Dim Key1 As String = ""
                Dim CDSql As String = ""
                Dim NMSql As String = ""

                Key1 = .Key(ii)
                Select Case Key1
                    Case "支払先"
                        CDSql = "H.SIHSK_CD"
                        NMSql = "IsNull(SK.SIRSK_RM, ' ')"
                    Case "支払日"
                        CDSql = "H.DEN_YMD"
                        NMSql = ""
                    Case "手形期日"
                        CDSql = "B.TEG_YMD"
                        NMSql = ""
                    Case "口座"
                        CDSql = "B.KOZA_CD"
                        NMSql = "IsNull(KZ.KOZA_NM, ' ')"
                    Case "担当者"
                        CDSql = "H.TAN_CD"
                        NMSql = "IsNull(TN.TAN_RM, ' ')"
                    Case "伝区"
                        CDSql = "B.DENKU_CD"
                        NMSql = "IsNull(DN.DENKU_RM, ' ')"
                    Case "伝票No"
                        ' Slip numbers are right-aligned into nine characters so text order
                        ' matches numeric order: 9 becomes eight spaces plus 9 and sorts before
                        ' 12, which has only seven.
                        CDSql = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)"
                        NMSql = ""
                    Case "国内/海外"
                        CDSql = "(CASE SK.GAIKOKU_FL WHEN " & CStr(FKDef.genmGaikokuFl.Soto) & " THEN '海外' ELSE '国内' END)"
                        NMSql = ""
                    Case "通貨"
                        CDSql = "H.TUKA_CD"
                        NMSql = ""
                    Case Else
                        CDSql = ""
                        NMSql = ""
                End Select
                ' Date keys are grouped on the raw stored value; SetOtherValue formats them after
                ' the query.
                If CDSql = "" Then
                    sb.AppendLine(" ' ' AS KEY" & CStr(ii) & "_CD, ")
                Else
                    sb.AppendLine(" " & CDSql & " AS KEY" & CStr(ii) & "_CD, ")
                End If
                If NMSql = "" Then
                    sb.AppendLine(" ' ' AS KEY" & CStr(ii) & "_NM, ")
                Else
                    sb.AppendLine(" " & NMSql & " AS KEY" & CStr(ii) & "_NM, ")
                End If

            Next
            ' Amounts are summed outside, so one grouped row is the total of every detail line
            ' with the same keys.
            sb.AppendLine(" (B.KIN) AS TARGET_KIN ")
            '*****ここからは、消込残一覧表専用の抽出項目**************************************************
            If m_Joken.JokenNm = "消込残合計表" Then
                sb.AppendLine(", IsNull(KESI.SHA_KIN - KESI.KESI_KIN, 0) AS KESI_ZAN ")
            End If

            sb.AppendLine("FROM ")
            sb.AppendLine(MakeJoinTblSQL())

            sb.AppendLine("WHERE " & MakeJokenSQL())
            sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The WHERE and the company condition above sit inside the derived table, so filtering
            ' happens before grouping.
            sb.AppendLine(") AS A ")

            ' Names are grouped with codes, so one code that appears with two different names
            ' gives two rows.
            sb.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
            sb.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        End With

        Return sb.ToString
	End Function

	''' <summary>
	''' Walks the grouped rows in key order, formats date keys and inserts a subtotal row each time
	''' a key group ends. It then appends the final subtotals and a grand total, and updates the
	''' progress bar and checks for cancel on each row.
	''' </summary>
	Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
		Dim dr As DataRow
		Dim gokei1 As GoukeiStruct
		Dim gokei2 As GoukeiStruct
		Dim gokei3 As GoukeiStruct

		SetOtherValue = -255

		Try
            ' All three totals start with empty keys; the first row never emits a subtotal because
            ' of the ii <> 0 checks.
            gokei3.Initialize()
			gokei1.Initialize()
			gokei2.Initialize()

			With m_Joken

				Dim ii = 0
				' Rows.Count is re-read on every pass, so inserted subtotal rows extend the loop's
				' bound. Each insert also advances ii, so inserted rows are stepped over rather
				' than processed.
				Do While ii < PO_dt.Rows.Count
					dr = PO_dt.Rows(ii)

					'* 編集
					For jj As Integer = 1 To 3
						' Only date keys are edited; the ' ' placeholder from MakeGoukeiSQL trims
						' to "" and is reset to a single space.
						If m_Joken.Key(jj) = "支払日" Or m_Joken.Key(jj) = "手形期日" Then
							'* 支払日
							If dr("KEY" & CStr(jj) & "_CD").ToString.Trim = "" Then
                                dr("KEY" & CStr(jj) & "_CD") = " "
                            Else
                                ' A stored date value is converted and formatted for display;
                                ' comparisons below then use the formatted text, and the totals
                                ' store it.
                                dr("KEY" & CStr(jj) & "_CD") = Com06_DayFmt(Com06_99toDD(dr("KEY" & CStr(jj) & "_CD").ToString))
                            End If
						End If
					Next

					' With three levels, gokei2 breaks on any change of key 1 or key 2, so a key-1
					' change also closes the level-2 group.
					If .Key(3) <> "" Then
						'* 3つ目のキーがある時
						If CStr(dr("KEY1_CD")) <> gokei2.Key1Cd Or CStr(dr("KEY2_CD")) <> gokei2.Key2Cd Then
							'*キー1,2が変わった時
							If ii <> 0 Then
								' The finished level-2 subtotal is inserted at ii, in front of the
								' current row, which moves to ii + 1.
								Dim drNew As DataRow
								drNew = PO_dt.NewRow
                                gokei2.SetDataRow(2, drNew)
								PO_dt.Rows.InsertAt(drNew, ii)
								' Advancing ii keeps dr and ii pointing at the same data row after
								' the insert.
								ii += 1
							End If
							' The new group starts at zero and takes its first amount on the next
							' line.
							gokei2.Initialize(CStr(dr("KEY1_CD")), CStr(dr("KEY1_NM")), CStr(dr("KEY2_CD")), CStr(dr("KEY2_NM")))
						End If

						' The level-2 check runs before the level-1 check, so when key 1 changes
						' the level-2 subtotal is inserted first and the level-1 subtotal goes
						' after it.
						gokei2.SetValueFromDataRow(dr)
					End If

					' Example with two levels: rows A/x 100, A/y 50, B/x 30. At the B row a
					' level-1 subtotal (1, A, 計, ..., 150) is inserted before it, and B's total
					' starts at 30.
					If .Key(2) <> "" Then
						'* ２つ目のキーがある時
						If CStr(dr("KEY1_CD")) <> gokei1.Key1Cd Then
							'*キー１が変わった時
							If ii <> 0 Then
								Dim drNew As DataRow
								drNew = PO_dt.NewRow
                                ' SetDataRow writes 計 into KEY1_NM and the accumulated total into
                                ' TARGET_KIN.
                                gokei1.SetDataRow(1, drNew)
								PO_dt.Rows.InsertAt(drNew, ii)
								ii += 1
							End If
							gokei1.Initialize(CStr(dr("KEY1_CD")), CStr(dr("KEY1_NM")))
						End If
						gokei1.SetValueFromDataRow(dr)
					End If

					' The grand total takes only data rows, because inserted subtotals are skipped
					' by the ii increments.
					gokei3.SetValueFromDataRow(dr)

                    ii += 1
                    ' The bar uses the current row count, which grows as subtotals are inserted.
                    m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, ii)
                    Application.DoEvents()
                    ' DoEvents lets the cancel click be seen. Cancelling sets a message and leaves
                    ' with -255, so the table keeps only the subtotals inserted so far.
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Loop

                ' The last groups are never followed by a key change, so their subtotals are
                ' appended after the loop, level 2 before level 1.
                If .Key(3) <> "" Then
                    ' Values are positional and follow the outer select's column order, so
                    ' changing MakeGoukeiSQL's columns changes what these rows mean.
                    PO_dt.Rows.Add(1, gokei2.Key1Cd, gokei2.Key1Nm, gokei2.Key2Cd, "計", "", "", gokei2.Kin)
                End If
                If .Key(2) <> "" Then
                    PO_dt.Rows.Add(1, gokei1.Key1Cd, "計", "", "", "", "", gokei1.Kin)
                End If

                ' The grand total uses flag 0 like a data row and puts a label built from
                ' gstrKaiRyk in KEY1_CD; with the example above the total is 180.
                PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", gokei3.Kin)
            End With

			SetOtherValue = 0
		Catch ex As Exception
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
			Exit Function
		Finally
			' Cancel and exception messages are both shown here, and the same text stays in
			' PO_ErrMsg for the caller.
			If PO_ErrMsg <> "" Then
				MessageBox.Show(PO_ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Function

	''' <summary>
	''' Writes every field of PI_Joken as a C15_UNYO row keyed Joken&lt;n&gt;_&lt;field&gt; under
	''' program LS04, updating existing rows and inserting missing ones. It returns 0 on success and
	''' -255 with PO_ErrMsg set when a step fails.
	''' </summary>
	Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer

		Dim intRtn As Integer
		SaveUserJoken = -255

		Dim intCnt As Integer
		Dim sb As New StringBuilder
		Dim ret As Com01Def.Com01Err
		Dim ds As DataSet = Nothing
		Dim keyList As New List(Of String)
		Dim NMList As New List(Of String)
		Dim ValueList As New List(Of String)
		Dim intJokenKei As Integer = 0

		Dim buf As String
		Dim II As Integer

		Try
			' GetJokenNo supplies the condition number for the name in intJokenKei; a negative
			' result means failure.
			intRtn = GetJokenNo(PI_JokenNm, intJokenKei, PO_ErrMsg)
			If intRtn < 0 Then
				Exit Function
			End If

			' When GetJokenNo reports Com01Err.Inv, the number comes from GetNewJokenNo instead.
			If intRtn = Com01Def.Com01Err.Inv Then
				'開放済の為、新しい条件番号を取得する
				intRtn = GetNewJokenNo(intJokenKei, PO_ErrMsg)
				If intRtn < 0 Then
					Exit Function
				End If
			End If


			With PI_Joken
				Dim KeyBase As String

				' Every saved key starts with this prefix, for example Joken3_KinFr; SetUserJoken
				' must build the same prefix to find them.
				KeyBase = "Joken" & CStr(intJokenKei) & "_"

				'*************************************
				'* 運用ノードのロック
				'*************************************
				sb.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
                ' Takes update locks on this program's shared rows (blank TAN_CD, PG_ID LS04)
                ' before the per-key updates; the rows read are not used.
                sb.AppendLine(" TAN_CD = '' AND ")
                sb.AppendLine(" PG_ID = 'LS04' AND ")
                sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
				ds = New DataSet
				ret = gcnnMain.ExecuteAdapter(sb.ToString, ds, "")
				If ret < 0 Then
					PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
					Exit Function
				End If
				ds.Dispose()
				ds = Nothing

				'**********************************************************
				'* 運用設定マスタのUpdate
				'**********************************************************
				'******************
                keyList.Add(KeyBase & "JokenNm")
                ' keyList, NMList and ValueList are filled in the same order and read with one
                ' index below, so each key must add exactly one entry to each list.
                NMList.Add("条件名")
                ValueList.Add(.JokenNm)

                ' Key slots 1 to 3 are saved, matching SetUserJoken's loop; slot 0 is skipped.
                For II = 1 To .Key.Length - 1
                    keyList.Add(KeyBase & "Key" & CStr(II))
                    NMList.Add("並べ替え順" & CStr(II))
                    ValueList.Add(.Key(II))
                Next

                ' All GokeiOn slots, including 0, are saved as 1/0.
                For II = 0 To .GokeiOn.Length - 1
                    keyList.Add(KeyBase & "GokeiOn" & CStr(II))
                    NMList.Add("合計行表示" & CStr(II))
                    If .GokeiOn(II) = True Then
                        ValueList.Add("1")
                    Else
                        ValueList.Add("0")
                    End If
                Next

				'******************
                keyList.Add(KeyBase & "SyukeiGokei")
                NMList.Add("集計タイプ")
                If .SyukeiGokei = True Then
                    ValueList.Add("1")
                Else
                    ValueList.Add("0")
                End If

				'*****************
				keyList.Add(KeyBase & "LineCount")
				NMList.Add("出力形式")
                ValueList.Add(.LineCount.ToString)

				'******************
                keyList.Add(KeyBase & "Hyoji_1")
                NMList.Add("表示項目１行目")
                ' Columns are saved as their IDs, each followed by a comma: "支払先ｺｰﾄﾞ,,支払日," keeps
                ' the spacer between them, and SetUserJoken drops only the final empty piece.
                buf = ""
                For II = 0 To .Hyoji_1.Count - 1
                    buf = buf & .Hyoji_1(II).ID & ","
                Next
                ValueList.Add(buf)

                '******************
                keyList.Add(KeyBase & "Hyoji_2")
                NMList.Add("表示項目２行目")
                buf = ""
                For II = 0 To .Hyoji_2.Count - 1
                    buf = buf & .Hyoji_2(II).ID & ","
                Next
                ValueList.Add(buf)

                '1****************
                keyList.Add(KeyBase & "DenNoFr")
                NMList.Add("伝票NoFrom")
                ValueList.Add(.DenNoFr)
                '2****************
                keyList.Add(KeyBase & "DenNoTo")
                NMList.Add("伝票NoTo")
                ValueList.Add(.DenNoTo)

                '3****************
                keyList.Add(KeyBase & "Torihiki")
                NMList.Add("取引対象")
                ' The enum is stored as text and read back with CInt.
                ValueList.Add(CStr(.Torihiki))

                '4****************
                keyList.Add(KeyBase & "JigyouCd")
                NMList.Add("事業所")
                ValueList.Add(.JigyouCd)
                '5****************
                keyList.Add(KeyBase & "BukaCd")
                NMList.Add("部課")
                ValueList.Add(.BukaCd)
                '6****************
                keyList.Add(KeyBase & "TanCd")
                NMList.Add("担当者")
                ValueList.Add(.TanCd)
                '8****************
                keyList.Add(KeyBase & "SihskCd")
                NMList.Add("支払先")
                ValueList.Add(.SihskCd)
                '9****************
                keyList.Add(KeyBase & "SimeYmd")
                NMList.Add("支払締日")
                ValueList.Add(.SimeYmd)
                '10****************
                keyList.Add(KeyBase & "Tekiyou_Like")
                NMList.Add("摘要")
                ValueList.Add(.Tekiyou_Like)
                '11****************
                keyList.Add(KeyBase & "TukaCd")
                NMList.Add("通貨")
                ValueList.Add(.TukaCd)
                '12****************
                keyList.Add(KeyBase & "InpmanCd")
                NMList.Add("入力者")
                ValueList.Add(.InpmanCd)
                '13****************
                keyList.Add(KeyBase & "ChgYmdFr")
                NMList.Add("更新日From")
                ValueList.Add(.ChgYmdFr)
                '14****************
                keyList.Add(KeyBase & "ChgYmdTo")
                NMList.Add("更新日To")
                ValueList.Add(.ChgYmdTo)
                '15****************
                keyList.Add(KeyBase & "DenkuCd")
                NMList.Add("伝区")
                ValueList.Add(.DenkuCd)
                '16****************
                keyList.Add(KeyBase & "GetFuriTe")
                NMList.Add("振込手数料取得")
                If .GetFuriTe = True Then
                    ValueList.Add("1")
                Else
                    ValueList.Add("0")
                End If
                '17****************
                keyList.Add(KeyBase & "KozaCd")
                NMList.Add("口座")
                ValueList.Add(.KozaCd)
                '18****************
                keyList.Add(KeyBase & "TegNoFr")
                NMList.Add("手形NoFrom")
                ValueList.Add(.TegNoFr)
                '19****************
                keyList.Add(KeyBase & "TegNoTo")
                NMList.Add("手形NoTo")
                ValueList.Add(.TegNoTo)
                '20****************
                keyList.Add(KeyBase & "TegYmdFr")
                NMList.Add("手形期日From")
                ValueList.Add(.TegYmdFr)
                '21****************
                keyList.Add(KeyBase & "TegYmdTo")
                NMList.Add("手形期日To")
                ValueList.Add(.TegYmdTo)

                '22****************
                keyList.Add(KeyBase & "KinFr")
                NMList.Add("支払額From")
                ValueList.Add(.KinFr)
                '23****************
                keyList.Add(KeyBase & "KinTo")
                NMList.Add("支払額To")
                ValueList.Add(.KinTo)
                '24****************
                keyList.Add(KeyBase & "MihaKinFr")
                NMList.Add("内未払額From")
                ValueList.Add(.MihaKinFr)
                '25****************
                keyList.Add(KeyBase & "MihaKinTo")
                NMList.Add("内未払額To")
                ValueList.Add(.MihaKinTo)
                '26****************
                keyList.Add(KeyBase & "Bikou_Like")
                NMList.Add("備考")
                ValueList.Add(.Bikou_Like)

                '27****************
                keyList.Add(KeyBase & "Mark")
                NMList.Add("マーク")
                ValueList.Add(.Mark)
                '28****************
                keyList.Add(KeyBase & "TokskCd")
                NMList.Add("相殺得意先コード")
                ValueList.Add(.TokskCd)
                '29****************
                keyList.Add(KeyBase & "SirskKbn1")
                NMList.Add("仕入先区分１")
                ValueList.Add(.SirskKbn1)
                '29****************
                keyList.Add(KeyBase & "SirskKbn2")
                NMList.Add("仕入先区分２")
                ValueList.Add(.SirskKbn2)
                '30****************
                keyList.Add(KeyBase & "SirskKbn3")
                NMList.Add("仕入先区分３")
                ValueList.Add(.SirskKbn3)
                '31****************
                keyList.Add(KeyBase & "SirskKbn4")
                NMList.Add("仕入先区分４")
                ValueList.Add(.SirskKbn4)
                '32****************
                keyList.Add(KeyBase & "SirskKbn5")
                NMList.Add("仕入先区分５")
                ValueList.Add(.SirskKbn5)

                '33****************
                keyList.Add(KeyBase & "SirskBnrCd1")
                NMList.Add("仕入先分類１")
                ValueList.Add(.SirskBnrCd1)
                '34****************
                keyList.Add(KeyBase & "SirskBnrCd2")
                NMList.Add("仕入先分類２")
                ValueList.Add(.SirskBnrCd2)
                '35****************
                keyList.Add(KeyBase & "SirskBnrCd3")
                NMList.Add("仕入先分類３")
                ValueList.Add(.SirskBnrCd3)
                '36****************
                keyList.Add(KeyBase & "SirskBnrCd4")
                NMList.Add("仕入先分類４")
                ValueList.Add(.SirskBnrCd4)
                '37****************
                keyList.Add(KeyBase & "SirskBnrCd5")
                NMList.Add("仕入先分類５")
                ValueList.Add(.SirskBnrCd5)

                '38****************
                keyList.Add(KeyBase & "SirskSime")
                NMList.Add("仕入先締日")
                ValueList.Add(.SirskSime)
                '39****************
                keyList.Add(KeyBase & "SirJigyouCd")
                NMList.Add("仕入先事業所")
                ValueList.Add(.SirJigyouCd)
                '40****************
                keyList.Add(KeyBase & "SirBukaCd")
                NMList.Add("仕入先部課")
                ValueList.Add(.SirBukaCd)
                '41****************
                keyList.Add(KeyBase & "SirTanCd")
                NMList.Add("仕入先担当者")
                ValueList.Add(.SirTanCd)

                '42****************
                keyList.Add(KeyBase & "GaikokuFl_Uti")
                NMList.Add("国内/海外区分（国内）")
                If .GaikokuFl_Uti = True Then
                    ValueList.Add("1")
                Else
                    ValueList.Add("0")
                End If
                '43****************
                keyList.Add(KeyBase & "GaikokuFl_Soto")
                NMList.Add("国内/海外区分（国内）")
                If .GaikokuFl_Soto = True Then
                    ValueList.Add("1")
                Else
                    ValueList.Add("0")
                End If

                '44**************
                keyList.Add(KeyBase & "KaiPage")
                NMList.Add("並べ替え1改ﾍﾟｰｼﾞ")
                If .KaiPage = True Then
                    ValueList.Add("1")
                Else
                    ValueList.Add("0")
                End If

                '45****************
                keyList.Add(KeyBase & "DesignSheetNm")
                NMList.Add("デザインシート名")
                ValueList.Add(.DesignSheetNm)

				'46****************
				keyList.Add(KeyBase & "PageRowCount")
				NMList.Add("１ﾍﾟｰｼﾞ行数")
				ValueList.Add(.PageRowCount.ToString)

				'47****************
                keyList.Add(KeyBase & "DataStartLine")
                NMList.Add("データ開始行")
                ValueList.Add(.DataStartLine.ToString)

                '*************************

                For ii = 0 To keyList.Count - 1
					sb.Length = 0
					' Each key is written with its own UPDATE; CNTER is increased and MNT_YMD is
					' set from the server clock.
					sb.AppendLine("UPDATE C15_UNYO SET ")
					sb.AppendLine(" KEY_NM = '" & Com06_ForSql(NMList(ii), False) & "', ")
					sb.AppendLine(" UNYO_VAL = '" & Com06_ForSql(ValueList(ii), False) & "', ")
					sb.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
					sb.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
					sb.AppendLine(" CNTER = CNTER+1 ")

					sb.AppendLine("WHERE ")
                    ' The key, label and value pass through Com06_ForSql before being placed in
                    ' quotes.
                    sb.AppendLine(" UNYO_KEY = '" & Com06_ForSql(keyList(ii), False) & "' AND ")
                    sb.AppendLine(" TAN_CD = '' AND ")
                    sb.AppendLine(" PG_ID = 'LS04' AND ")
                    sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

					' intCnt receives the number of rows the update touched and decides below
					' whether an insert is needed.
					ret = gcnnMain.RunSql(sb.ToString, intCnt)

					' An update that succeeds but does not touch exactly one row is followed by an
					' insert, so a key saved for the first time is created.
					If ret = Com01Def.Com01Err.Ok And intCnt <> 1 Then
						'****************************
						'* Insert
						'****************************
						sb.Length = 0
						' TRK_YMD and MNT_YMD both take the server time on creation, and CNTER is
						' not set here.
						sb.AppendLine("INSERT INTO C15_UNYO ")
						sb.AppendLine("(")
						sb.AppendLine(" KAISYA_CD, PG_ID, ")
						sb.AppendLine(" UNYO_KEY, ")
						sb.AppendLine(" KEY_NM, ")
						sb.AppendLine(" UNYO_VAL, ")
						sb.AppendLine(" TRK_YMD, ")
						sb.AppendLine(" MNT_YMD, ")
						sb.AppendLine(" INPMAN ")
						sb.AppendLine(") VALUES ( ")
                        sb.AppendLine("'" & gstrKaiCd & "', 'LS04', ")
                        sb.AppendLine("'" & Com06_ForSql(keyList(ii), False) & "', ")
                        sb.AppendLine("'" & Com06_ForSql(NMList(ii), False) & "', ")
                        sb.AppendLine("'" & Com06_ForSql(ValueList(ii), False) & "', ")
                        sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
						sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
						sb.AppendLine("'" & gstrInpMan & "' ")
						sb.AppendLine(")")

						ret = gcnnMain.RunSql(sb.ToString, 0)
						If ret = Com01Def.Com01Err.Ok Then

						Else
							PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
							Exit Function
						End If
					ElseIf ret = Com01Def.Com01Err.Ok Then
					Else
						' A failed statement stops the loop; keys earlier in the list have already
						' been written, and later ones keep their old values.
						PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
						Exit Function
					End If

				Next ii
			End With

			SaveUserJoken = 0
		Catch ex As Exception
			Dim st As New StackTrace(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
			Exit Function
		End Try
	End Function


	''' <summary>
	''' Loads the saved condition named PI_JokenNm into m_Joken. It returns 0 on success,
	''' Com01Err.Inv when the condition has no saved rows (m_Joken then reset), and -255 with
	''' PO_ErrMsg set on any failure, including a deleted condition.
	''' </summary>
	Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

		Dim intRtn As Integer
		Dim ds As DataSet = Nothing
		Dim dt As DataTable
		Dim dr As DataRow

		Dim intJokenNo As Integer
		Dim keyBase As String

		SetUserJoken = -255

		Try
			PO_ErrMsg = ""

			' The same number lookup as SaveUserJoken, so the key prefix built below matches what
			' was saved.
			intRtn = GetJokenNo(PI_JokenNm, intJokenNo, PO_ErrMsg)
			If intRtn < 0 Then
				Exit Function
			End If
			' Unlike saving, which takes a new number for a released one, loading treats Inv as an
			' error.
			If intRtn = Com01Def.Com01Err.Inv Then
				PO_ErrMsg = "指定した条件は削除されています"
				Exit Function
			End If
			keyBase = "Joken" & CStr(intJokenNo) & "_"

			'***********************************************
			'*ユーザー条件の読み込み
			'***********************************************
			ds = New DataSet
			' ReadUserJoken fills ds with the rows for this prefix; its Inv result means none
			' exist.
			intRtn = ReadUserJoken(keyBase, ds, PO_ErrMsg)
			If intRtn < 0 Then
				Exit Function
			End If
			' No rows gives the default condition, and the Inv code is passed up instead of 0.
			If intRtn = Com01Def.Com01Err.Inv Then
				'* データ無し
				m_Joken.Initialize()
				SetUserJoken = Com01Def.Com01Err.Inv
				Exit Function
			End If

			' UNYO_KEY becomes the primary key so each field can be fetched with Rows.Find;
			' duplicate keys would make that assignment throw, which the Catch reports.
			dt = ds.Tables(0)

            'UNYO_KEYを主キーにする
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            '****************************************
            'データ設定
            '****************************************

            With m_Joken
                ' Resetting first means any key missing from older saves keeps its default instead
                ' of a value from the previously loaded condition.
                .Initialize()
                '**条件名
                dr = dt.Rows.Find(keyBase & "JokenNm")
                ' JokenNm is loaded before the columns, so AddHyoji reads width overrides from
                ' this condition's INI section.
                If dr IsNot Nothing Then
                    .JokenNm = CStr(dr("UNYO_VAL"))
                End If

                '**並び替え項目
                For ii As Integer = 1 To .Key.Length - 1
                    ' Key slots 1 to 3 are filled from Joken<n>_Key1..Key3.
                    dr = dt.Rows.Find(keyBase & "Key" & CStr(ii))
                    If dr IsNot Nothing Then
                        .Key(ii) = CStr(dr("UNYO_VAL"))
                    End If
                Next
                '**合計行表示
                For ii As Integer = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(keyBase & "GokeiOn" & CStr(ii))
                    If dr IsNot Nothing Then
                        If CStr(dr("UNYO_VAL")) = "1" Then
                            .GokeiOn(ii) = True
                        Else
                            .GokeiOn(ii) = False
                        End If
                    End If
                Next
                '* 集計タイプ
                dr = dt.Rows.Find(keyBase & "SyukeiGokei")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                '* 出力形式
                dr = dt.Rows.Find(keyBase & "LineCount")
                If dr IsNot Nothing Then
                    ' Numeric settings use CInt; non-numeric stored text throws, the Catch returns
                    ' -255, and m_Joken remains partly loaded.
                    .LineCount = CInt(dr("UNYO_VAL"))
                End If

                Dim keiretsu() As String

                keiretsu = Nothing
                dr = dt.Rows.Find(keyBase & "Hyoji_1")
                If dr IsNot Nothing Then
                    ' Split keeps empty pieces (StringSplitOptions.None), so spacer IDs between
                    ' commas are preserved.
                    keiretsu = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For ii As Integer = 0 To keiretsu.Length - 1
                        ' Only the last empty piece, left by the trailing comma, is skipped:
                        ' "A,,B," gives A, a spacer, and B.
                        If ii = keiretsu.Length - 1 And keiretsu(ii) = "" Then
                            Exit For
                        End If
                        ' Going through AddHyoji rebuilds positions and applies INI width
                        ' overrides, exactly as when defaults are set.
                        .AddHyoji(1, MakeCellDef(keiretsu(ii)))
                    Next
                End If

                '**表示項目
                keiretsu = Nothing
                dr = dt.Rows.Find(keyBase & "Hyoji_2")
                If dr IsNot Nothing Then
                    keiretsu = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For ii As Integer = 0 To keiretsu.Length - 1
                        If ii = keiretsu.Length - 1 And keiretsu(ii) = "" Then
                            Exit For
                        End If
                        .AddHyoji(2, MakeCellDef(keiretsu(ii)))
                    Next
                End If

                '********************************
                dr = dt.Rows.Find(keyBase & "DenNoFr")
                If dr IsNot Nothing Then
                    .DenNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "DenNoTo")
                If dr IsNot Nothing Then
                    .DenNoTo = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "Torihiki")
                If dr IsNot Nothing Then
                    ' The stored integer is cast to the enum without a range check.
                    .Torihiki = CType(CInt(dr("UNYO_VAL")), enmJokenTorihiki)
                End If

                dr = dt.Rows.Find(keyBase & "JigyouCd")
                If dr IsNot Nothing Then
                    .JigyouCd = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "BukaCd")
                If dr IsNot Nothing Then
                    .BukaCd = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "TanCd")
                If dr IsNot Nothing Then
                    .TanCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "SihskCd")
                If dr IsNot Nothing Then
                    .SihskCd = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "SimeYmd")
                If dr IsNot Nothing Then
                    .SimeYmd = CStr(dr("UNYO_VAL"))
                End If


                dr = dt.Rows.Find(keyBase & "Tekiyou_Like")
                If dr IsNot Nothing Then
                    .Tekiyou_Like = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "TukaCd")
                If dr IsNot Nothing Then
                    .TukaCd = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "InpmanCd")
                If dr IsNot Nothing Then
                    .InpmanCd = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "ChgYmdFr")
                If dr IsNot Nothing Then
                    .ChgYmdFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "ChgYmdTo")
                If dr IsNot Nothing Then
                    .ChgYmdTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "DenkuCd")
                If dr IsNot Nothing Then
                    .DenkuCd = CStr(dr("UNYO_VAL"))
                End If
                '* 振込手数料取得
                dr = dt.Rows.Find(keyBase & "GetFuriTe")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GetFuriTe = True
                    Else
                        .GetFuriTe = False
                    End If
                End If

                dr = dt.Rows.Find(keyBase & "KozaCd")
                If dr IsNot Nothing Then
                    .KozaCd = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "TegNoFr")
                If dr IsNot Nothing Then
                    .TegNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "TegNoTo")
                If dr IsNot Nothing Then
                    .TegNoTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "TegYmdFr")
                If dr IsNot Nothing Then
                    .TegYmdFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "TegYmdTo")
                If dr IsNot Nothing Then
                    .TegYmdTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "KinFr")
                If dr IsNot Nothing Then
                    .KinFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "KinTo")
                If dr IsNot Nothing Then
                    .KinTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "MihaKinFr")
                If dr IsNot Nothing Then
                    .MihaKinFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "MihaKinTo")
                If dr IsNot Nothing Then
                    .MihaKinTo = CStr(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(keyBase & "Bikou_Like")
                If dr IsNot Nothing Then
                    .Bikou_Like = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "Mark")
                If dr IsNot Nothing Then
                    .Mark = CStr(dr("UNYO_VAL"))
                End If
                '* 相殺得意先
                dr = dt.Rows.Find(keyBase & "TokskCd")
                If dr IsNot Nothing Then
                    .TokskCd = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先区分１
                dr = dt.Rows.Find(keyBase & "SirskKbn1")
                If dr IsNot Nothing Then
                    .SirskKbn1 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先区分２
                dr = dt.Rows.Find(keyBase & "SirskKbn2")
                If dr IsNot Nothing Then
                    .SirskKbn2 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先区分３
                dr = dt.Rows.Find(keyBase & "SirskKbn3")
                If dr IsNot Nothing Then
                    .SirskKbn3 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先区分４
                dr = dt.Rows.Find(keyBase & "SirskKbn4")
                If dr IsNot Nothing Then
                    .SirskKbn4 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先区分５
                dr = dt.Rows.Find(keyBase & "SirskKbn5")
                If dr IsNot Nothing Then
                    .SirskKbn5 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先分類１
                dr = dt.Rows.Find(keyBase & "SirskBnrCd1")
                If dr IsNot Nothing Then
                    .SirskBnrCd1 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先分類２
                dr = dt.Rows.Find(keyBase & "SirskBnrCd2")
                If dr IsNot Nothing Then
                    .SirskBnrCd2 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先分類３
                dr = dt.Rows.Find(keyBase & "SirskBnrCd3")
                If dr IsNot Nothing Then
                    .SirskBnrCd3 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先分類４
                dr = dt.Rows.Find(keyBase & "SirskBnrCd4")
                If dr IsNot Nothing Then
                    .SirskBnrCd4 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先分類５
                dr = dt.Rows.Find(keyBase & "SirskBnrCd5")
                If dr IsNot Nothing Then
                    .SirskBnrCd5 = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先締日
                dr = dt.Rows.Find(keyBase & "SirskSime")
                If dr IsNot Nothing Then
                    .SirskSime = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先事業所
                dr = dt.Rows.Find(keyBase & "SirJigyouCd")
                If dr IsNot Nothing Then
                    .SirJigyouCd = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先部課
                dr = dt.Rows.Find(keyBase & "SirBukaCd")
                If dr IsNot Nothing Then
                    .SirBukaCd = CStr(dr("UNYO_VAL"))
                End If
                '* 仕入先担当者
                dr = dt.Rows.Find(keyBase & "SirTanCd")
                If dr IsNot Nothing Then
                    .SirTanCd = CStr(dr("UNYO_VAL"))
                End If

                '*国内/海外
                dr = dt.Rows.Find(keyBase & "GaikokuFl_Uti")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Uti = True
                    Else
                        .GaikokuFl_Uti = False
                    End If
                End If
                dr = dt.Rows.Find(keyBase & "GaikokuFl_Soto")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .GaikokuFl_Soto = True
                    Else
                        .GaikokuFl_Soto = False
                    End If
                End If
                dr = dt.Rows.Find(keyBase & "KaiPage")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If
                dr = dt.Rows.Find(keyBase & "DesignSheetNm")
                If dr IsNot Nothing Then
                    .DesignSheetNm = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "PageRowCount")
                If dr IsNot Nothing Then
                    .PageRowCount = CInt(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(keyBase & "DataStartLine")
                If dr IsNot Nothing Then
                    .DataStartLine = CInt(dr("UNYO_VAL"))
                End If
            End With
            SetUserJoken = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' ds is disposed on every exit path; errors from disposal are ignored so they
                ' cannot replace the real result.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns the display cell for one column ID: its header, result field, select expression,
    ''' type, width and date format. Cells with an empty fieldSQL add nothing to GetData's select
    ''' list.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        Dim RET As CellDef
        ' Nothing then Initialize gives a cell with LeftTxt, width 50 and format none that each
        ' case then adjusts.
        RET = Nothing
        RET.Initialize()

        ' ID is what SaveUserJoken stores, and the header starts as the same text.
        RET.ID = PI_KoumokuID
        RET.JpnNm = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "伝票No"
                RET.fieldNm = "DEN_NO"
                RET.fieldSQL = "H.DEN_NO"
                RET.cellType = enmCellType.RightTxt
                RET.cellWidth = 70
            Case "支払伝区"
                RET.fieldNm = "SHADEN_SYU_FL"
                ' The trade-type column is computed in SQL: the FKDef Maeuke value shows 前払,
                ' MaeFuri shows 振替, and anything else shows 通常.
                RET.fieldSQL = "(CASE H.SHADEN_SYU_FL WHEN " & CStr(FKDef.genmNyuShaDenSyuFl.Maeuke) & " THEN '前払' "
                RET.fieldSQL &= "WHEN " & CStr(FKDef.genmNyuShaDenSyuFl.MaeFuri) & " THEN '振替' ELSE '通常' END) AS SHADEN_SYU_FL"
                RET.cellWidth = 54
            Case "支払日"
                RET.fieldNm = "DEN_YMD"
                RET.fieldSQL = "H.DEN_YMD"
                RET.cellWidth = 84
                RET.format = enmOutFormat.day
            Case "支払締日"
                RET.fieldNm = "SIME_YMD"
                RET.fieldSQL = "H.SIME_YMD"
                RET.cellWidth = 84
                RET.format = enmOutFormat.day
            Case "支払先ｺｰﾄﾞ"
                RET.fieldNm = "SIHSK_CD"
                RET.fieldSQL = "H.SIHSK_CD"
                RET.cellWidth = 110
            Case "支払先略名"
                RET.fieldNm = "SIRSK_RM"
                RET.fieldSQL = "SK.SIRSK_RM"
                RET.cellWidth = 150
            Case "支払先名１"
                RET.fieldNm = "SIRSK_NM1"
                RET.fieldSQL = "SK.SIRSK_NM1"
                RET.cellWidth = 180
            Case "支払先名２"
                RET.fieldNm = "SIRSK_NM2"
                RET.fieldSQL = "SK.SIRSK_NM2"
                RET.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                RET.fieldNm = "TAN_CD"
                RET.fieldSQL = "H.TAN_CD"
                RET.cellWidth = 40
            Case "担当者名"
                RET.fieldNm = "TAN_RM"
                ' Name lookups through left joins are wrapped in ISNULL with an alias, so fieldNm
                ' matches the result column name.
                RET.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                RET.cellWidth = 90
            Case "摘要１"
                RET.fieldNm = "TEKI_NM1"
                RET.fieldSQL = "H.TEKI_NM1"
                RET.cellWidth = 150
            Case "摘要２"
                RET.fieldNm = "TEKI_NM2"
                RET.fieldSQL = "H.TEKI_NM2"
                RET.cellWidth = 150
            Case "行No"
                RET.fieldNm = "LINE_NO"
                RET.fieldSQL = "B.LINE_NO"
                RET.cellType = enmCellType.RightTxt
                RET.cellWidth = 54
            Case "伝区"
                RET.fieldNm = "DENKU_RM"
                RET.fieldSQL = "DN.DENKU_RM"
                RET.cellWidth = 54
            Case "手形No"
                RET.fieldNm = "TEG_NO"
                RET.fieldSQL = "B.TEG_NO"
                RET.cellWidth = 84
            Case "振出日"
                RET.fieldNm = "FUR_YMD"
                RET.fieldSQL = "B.FUR_YMD"
                RET.format = enmOutFormat.day
                RET.cellWidth = 84
            Case "手形期日"
                RET.fieldNm = "TEG_YMD"
                RET.fieldSQL = "B.TEG_YMD"
                RET.format = enmOutFormat.day
                RET.cellWidth = 84
            Case "取引口座"
                RET.fieldNm = "KOZA_NM"
                RET.fieldSQL = "ISNULL(KZ.KOZA_NM, ' ') AS KOZA_NM"
                RET.cellWidth = 150
            Case "口座種別"
                RET.JpnNm = "種別"
                ' Cash account type is blank when the line has no account code; otherwise the Futu
                ' value shows 普通 and any other value shows 当座.
                RET.fieldSQL = "CASE B.KOZA_CD WHEN '' THEN '' ELSE "
                RET.fieldSQL &= "(CASE KZ.KOZA_SYU WHEN " & CStr(FKDef.genmKozaSyu.Futu) & " THEN '普通' ELSE '当座' END) END AS KOZA_SYU_NM"
                RET.fieldNm = "KOZA_SYU_NM"
                RET.cellWidth = 60
            Case "支払額"
                RET.JpnNm = "支払額"
                RET.fieldNm = "KIN"
                ' Money cells have no SQL of their own because GetData always selects B.KIN and
                ' B.MIHA_KIN.
                RET.fieldSQL = ""
                RET.cellType = enmCellType.Amount
                RET.cellWidth = 85
            Case "内未払額"
                RET.JpnNm = "内未払額"
                RET.fieldNm = "MIHA_KIN"
                RET.fieldSQL = ""
                RET.cellType = enmCellType.Amount
                RET.cellWidth = 85
            Case "相殺得意先"
                RET.fieldNm = "TOKSK_RM"
                RET.fieldSQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                RET.cellWidth = 150
            Case "備考"
                RET.fieldNm = "BIKOU"
                RET.fieldSQL = "B.BIKOU"
                RET.cellWidth = 150
            Case "ﾏｰｸ"
                RET.fieldNm = "CHECK_MK"
                RET.fieldSQL = "B.CHECK_MK"
                RET.cellWidth = 60
            Case "更新日"
                RET.fieldNm = "CHG_YMD"
                ' Style 111 of CONVERT gives a year/month/day text, and it is aliased back to
                ' CHG_YMD.
                RET.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                RET.cellWidth = 84
            Case "FB銀行ｺｰﾄﾞ"
                RET.fieldNm = "FB_BANK_CD"
                RET.fieldSQL = "ISNULL(SK.FB_BANK_CD, '') AS FB_BANK_CD"
                RET.cellWidth = 90
            Case "FB銀行ｶﾅ"
                RET.fieldNm = "FB_BANK_KN"
                RET.fieldSQL = "ISNULL(SK.FB_BANK_KN, '') AS FB_BANK_KN"
                RET.cellWidth = 120
            Case "FB支店ｺｰﾄﾞ"
                RET.fieldNm = "FB_SITEN_CD"
                RET.fieldSQL = "ISNULL(SK.FB_SITEN_CD, '') AS FB_SITEN_CD"
                RET.cellWidth = 90
            Case "FB支店ｶﾅ"
                RET.fieldNm = "FB_SITEN_KN"
                RET.fieldSQL = "ISNULL(SK.FB_SITEN_KN, '') AS FB_SITEN_KN"
                RET.cellWidth = 120
            Case "FB口座番号"
                RET.fieldNm = "FB_KOZA_NO"
                RET.fieldSQL = "ISNULL(SK.FB_KOZA_NO, '') AS FB_KOZA_NO"
                RET.cellWidth = 90
            Case "FB口座名義"
                RET.fieldNm = "FB_KOZA_KN"
                RET.fieldSQL = "ISNULL(SK.FB_KOZA_KN, '') AS FB_KOZA_KN"
                RET.cellWidth = 150
            Case "FB口座種別"
                RET.fieldNm = "FB_KOZA_SYU"
                ' FB account type is blank when the supplier has no FB account number; a missing
                ' type is treated as Futu before it is compared with Toza.
                RET.fieldSQL = "(CASE WHEN ISNULL(SK.FB_KOZA_NO, '')='' THEN '' ELSE "
                RET.fieldSQL &= " (CASE WHEN ISNULL(SK.FB_KOZA_SYU, " & CStr(FKDef.genmKozaSyu.Futu) & ")=" & CStr(FKDef.genmKozaSyu.Toza) & " THEN '当座' "
                RET.fieldSQL &= " ELSE '普通' END) END) AS FB_KOZA_SYU"
                RET.cellWidth = 90
            Case "自社口座関係"
                RET.fieldNm = "FB_TAKO_FL"
                ' The bank relation is shown as 同行同店 for DokoDoten, 同行他店 for DokoTaten, and 他行 for
                ' every other value.
                RET.fieldSQL = "(CASE WHEN (SK.FB_TAKO_FL = " & CStr(FKDef.genmFbTakoFl.DokoDoten) & ") THEN '同行同店'"
                RET.fieldSQL &= " WHEN (SK.FB_TAKO_FL = " & CStr(FKDef.genmFbTakoFl.DokoTaten) & ") THEN '同行他店' "
                RET.fieldSQL &= " ELSE '他行' END) AS FB_TAKO_FL"
                RET.cellWidth = 110
            Case "通貨"
                RET.fieldNm = "TUKA_CD"
                RET.fieldSQL = "H.TUKA_CD"
                RET.cellWidth = 60
            Case "レート"
                RET.fieldNm = "RATE"
                RET.fieldSQL = "H.RATE"
                RET.cellType = enmCellType.ForeignUnitPrice
                RET.cellWidth = 100
            Case "ファイル"
                RET.fieldNm = "FILE_PATH"
                RET.fieldSQL = "H.FILE_PATH"
                RET.cellWidth = 150
            Case "国内/海外"
                RET.fieldNm = "GAIKOKU_FL_NM"
                RET.fieldSQL = "(CASE SK.GAIKOKU_FL WHEN " & CStr(FKDef.genmGaikokuFl.Soto) & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                RET.cellWidth = 90

            Case "FB作成区分"
                RET.fieldNm = "FB_FL_NM"
                RET.fieldSQL = "(CASE H.FB_FL WHEN 1 THEN '■' ELSE '' END) AS FB_FL_NM"
                RET.cellType = enmCellType.CenterTxt
                RET.cellWidth = 100
            ' An empty ID is a spacer column with no SQL and the default width.
            Case "" '* スペース
                ' The header becomes a one-character non-empty string, so GetData's trim of
                ' trailing columns with an empty JpnNm does not remove it.
                RET.JpnNm = CStr(ChrW(&H3000))
            Case Else
                ' An unknown ID shows a message but still returns the cell, with no SQL and width
                ' 50, so it adds an empty column and no query text.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select

        Return RET

    End Function


    ''' <summary>
    ''' Resets m_Joken and fills the built-in condition for one of four report names. It returns 0
    ''' on success and -255 with PO_ErrMsg set for an unknown name, in which case m_Joken is left at
    ''' its reset state.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        SetDefaultJoken = -255
        Try
            PO_ErrMsg = ""
            ' Fields not set in a case keep Initialize defaults, for example GokeiOn {True, True,
            ' False, False}.
            m_Joken.Initialize()

            Select Case PI_JokenNm
                Case "支払先別支払明細表"
                    With m_Joken
                        ' JokenNm is set before AddHyoji below, so width overrides come from this
                        ' report's INI section.
                        .JokenNm = "支払先別支払明細表"
                        .DesignSheetNm = "支払先別支払明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "支払先"
                        .Key(2) = "支払日"
                        .Key(3) = ""
                        .LineCount = 1

                        ' The office filter is preset to the login office only when the system
                        ' setting asks for it; otherwise it stays empty (all offices).
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        ' Column order here is the printed order; AddHyoji numbers them X = 0 to
                        ' 13.
                        .AddHyoji(1, MakeCellDef("支払先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("支払先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("支払日"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(1, MakeCellDef("取引口座"))
                        .AddHyoji(1, MakeCellDef("口座種別"))
                        .AddHyoji(1, MakeCellDef("手形No"))
                        .AddHyoji(1, MakeCellDef("振出日"))
                        .AddHyoji(1, MakeCellDef("手形期日"))
                        .AddHyoji(1, MakeCellDef("支払額"))
                        .AddHyoji(1, MakeCellDef("備考"))

                    End With

                Case "担当者別支払明細表"
                    With m_Joken
                        .JokenNm = "担当者別支払明細表"
                        .DesignSheetNm = "担当者別支払明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "支払先"
                        .Key(3) = "支払日"
                        .LineCount = 1

                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("支払先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("支払先略名"))
                        .AddHyoji(1, MakeCellDef("支払日"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(1, MakeCellDef("取引口座"))
                        .AddHyoji(1, MakeCellDef("口座種別"))
                        .AddHyoji(1, MakeCellDef("手形No"))
                        .AddHyoji(1, MakeCellDef("振出日"))
                        .AddHyoji(1, MakeCellDef("手形期日"))
                        .AddHyoji(1, MakeCellDef("支払額"))
                        .AddHyoji(1, MakeCellDef("備考"))

                    End With
                ' Total reports set SyukeiGokei and add no display columns; they group by slip
                ' number under supplier.
                Case "消込残合計表"
                    With m_Joken
                        .JokenNm = "消込残合計表"
                        .DesignSheetNm = "消込残合計表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "支払先"
                        .Key(2) = "伝票No"
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .SyukeiGokei = True
                    End With

                Case "支払合計表"
                    With m_Joken
                        .JokenNm = "支払合計表"
                        .DesignSheetNm = "支払合計表"
                        ' This report uses 56 rows per page instead of 60.
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "支払先"
                        .Key(2) = "支払日"
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .SyukeiGokei = True
                    End With

                ' m_Joken has already been reset at this point, so the previous condition is gone
                ' even though -255 is returned.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Function
            End Select

            SetDefaultJoken = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills the three sort-key combos with the labels that SetSortDef and MakeGoukeiSQL understand
    ''' and selects the first entry of each. Errors are shown in a message box instead of being
    ''' returned.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, _
                            ByRef PO_Combo2 As Ctl_GcColorCombo, _
                            ByRef PO_Combo3 As Ctl_GcColorCombo)
        Dim strErrMsg As String = ""

        Try
            Dim co As Ctl_GcColorCombo

            For ii As Integer = 1 To 3
                Select Case ii
                    Case 1
                        co = PO_Combo1
                    Case 2
                        co = PO_Combo2
                    Case Else
                        co = PO_Combo3
                End Select
                With co
                    .Items.Clear()
                    ' Only combos 2 and 3 get a blank entry, so level 1 always has a key while
                    ' deeper levels can be left unused.
                    If ii <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("支払先", "支払先")
                    .AddList("支払日", "支払日")
                    .AddList("手形期日", "手形期日")
                    .AddList("口座", "口座")
                    .AddList("担当者", "担当者")
                    .AddList("伝区", "伝区")
                    .AddList("伝票No", "伝票No")

                    ' Domestic/foreign and currency keys are offered only when foreign trading is
                    ' enabled.
                    If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                        .AddList("国内/海外", "国内/海外")
                        .AddList("通貨", "通貨")
                    End If
                End With
            Next ii
            ' After filling, combo 1 shows 支払先 and combos 2 and 3 show the blank entry.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' strErrMsg is set only in the Catch, so the message box appears only after an
            ' exception.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads export rows for the current filters, with the columns and sort order chosen in the
    ''' FK12 settings arrays. It uses its own join list (adding department and office masters), and
    ''' fills PO_ds. It returns 0 or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New StringBuilder
        Dim intRtn As Integer
        Dim strCol As String

        GetExportData = -255

        Try
            PO_ErrMsg = ""

            strCol = ""
            ' Chosen column expressions are joined with ", ", for example "H.DEN_NO, B.KIN".
            For ii As Integer = 0 To UBound(gusrFK12_ColSelect)
                If strCol <> "" Then strCol = strCol & ", "
                strCol = strCol & gusrFK12_ColSelect(ii).SqlColNm
            Next

            ' DISTINCT removes identical rows, and with it SQL Server requires each ORDER BY item
            ' to be in the select list, which is why B.DATA_NO and B.LINE_NO are always selected.
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine(" B.DATA_NO, B.LINE_NO, ")
            sb.AppendLine(strCol)
            sb.AppendLine("FROM ")
            sb.AppendLine("D81_SHA_HD AS H ")

            sb.AppendLine("INNER JOIN D82_SHA_BD AS B ON ")
            sb.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The supplier master is joined on H.SIRSK_CD here.
            sb.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
            sb.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
            sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON")
            sb.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M28_BUKA AS BK ON")
            sb.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON")
            sb.AppendLine(" JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            sb.AppendLine(" KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")

			sb.AppendLine("LEFT JOIN M32_TOKSK AS TK " &
						  "ON " &
						  " TK.TOKSK_CD = B.TOKSK_CD AND " &
						  "TK.KAISYA_CD = '" & gstrKaiCd & "' "
						 )

			For ii As Integer = 1 To 5
				sb.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & CStr(ii) & " " &
								"ON " &
								" SKB" & CStr(ii) & ".SIRSK_BNR_KBN = '" & CStr(ii) & "' AND " &
								" SKB" & CStr(ii) & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & CStr(ii) & " AND " &
                                "SKB" & CStr(ii) & ".KAISYA_CD = '" & gstrKaiCd & "' "
                             )
            Next

			sb.AppendLine(" LEFT JOIN M29_TANTO AS SirTN ON ")
            sb.AppendLine(" SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")

			' MakeJokenSQL runs while the text is built, so m_JokenPrms holds the matching values
			' by the time ExecuteAdapter is called.
			sb.AppendLine("WHERE " & MakeJokenSQL())
            sb.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("ORDER BY ")

            ' Each chosen sort column is written with its direction and a trailing comma;
            ' B.DATA_NO on the next line closes the list.
            For ii As Integer = 0 To 2
                If gintFK12_SortCol(ii) <> "" Then
                    sb.AppendLine(gintFK12_SortCol(ii) & " " & gstrFK12_SortType(ii) & ", ")
                End If
            Next
            sb.AppendLine(" B.DATA_NO ASC ")
            ' The line number is added as the last tie-breaker only when no chosen sort column is
            ' already B.LINE_NO, because SQL Server rejects a column listed twice in ORDER BY.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And _
               Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And _
               Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                sb.AppendLine(" , B.LINE_NO ASC")
            End If


            intRtn = gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "", m_JokenPrms.ToArray)
            If intRtn < 0 Then
                PO_ErrMsg = "支払データの読み込みに失敗しました"
                Exit Function
            End If

            GetExportData = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

End Module
