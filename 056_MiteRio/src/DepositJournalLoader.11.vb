' Loads grouped deposit journal rows from the work table and appends one entry per row to the
' shared g_NykSiwake array. The rows come from one SQL query that totals amounts and joins
' per-slip-type settings. A loop walks the rows in slip order and fills debit and credit fields
' from that row and from header values cached in udtGrpInfo for the current slip. Rows marked with
' a negative amount sign are passed to GyakuSiwake. The step's progress bar and cancel check run
' once per row, and the step's progress base is advanced in Finally whatever the outcome.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBReport.Viewer
Imports VBReport.CellReport
Imports VBReport.Document
Imports VBReport.Shared

Partial Module DepositJournalLoader

	'================================================================================
	'機能：奉行仕訳ワーク(入金)からデータを読み込む
	'
	'　　　　但し、伝票区分（漏れ伝区分）が初期化の場合は、経理区分０のみを読込
	'
	'引数：PI_frmSyori  (I/) 画面インスタンス
	'　　　PI_IsAkaTenki(I/) 赤伝基準作成中かを示すフラグ
	'　　　PO_ErrMsg    (O/) エラーメッセージ(空白:正常終了)
	'
	'戻値：0     :    正常終了
	'     0以外 :    エラー発生、中断メッセージ表示
	'================================================================================
	Private Function ReadWkData_Nyk_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, _
											 ByVal PI_IsAkaTenki As Boolean, _
											 ByRef PO_ErrMsg As String) As Integer
		
		' Stays -255 when the query fails or an exception is caught, so the caller sees nonzero
		' with PO_ErrMsg set.
		Dim bRtn As Integer = -255
		Dim enmErr As Com01Def.Com01Err
		Dim strSQL As String
		Dim ADR As System.Data.DataSet = Nothing
		Dim DataCnt As Integer
		Dim i As Integer
		Dim KetaCheck As Boolean    '伝票Noの桁数チェック
		Dim udtGrpInfo As typGrpKey

		Try
			
			PO_ErrMsg = ""
			
			strSQL = ""
			strSQL = strSQL & "SELECT "
			strSQL = strSQL & " WK.* "
			strSQL = strSQL & "FROM "
			strSQL = strSQL & " ("
			strSQL = strSQL & "SELECT "
			strSQL = strSQL & " SW.DATA_NO, "
			strSQL = strSQL & " SW.DEN_YMD, "
			strSQL = strSQL & " SW.TEKI_NM1, "
			strSQL = strSQL & " SW.TEKI_NM2, "
			strSQL = strSQL & " SW.DEN_NO, "
			strSQL = strSQL & " SW.TOKSK_CD, "
			strSQL = strSQL & " SW.M32_TOKSK_RM, "
			strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
			strSQL = strSQL & " SW.M28_BUGYO_BMN, "
			strSQL = strSQL & " SW.DENKU_CD, "
			strSQL = strSQL & " SW.DENKU_RM, "
			strSQL = strSQL & " SW.KNG_FUGO, "
			strSQL = strSQL & " SW.M24_BUGYO_HJO, "
			strSQL = strSQL & " SW.M42_BUGYO_TORISK, "
			strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
			strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
			strSQL = strSQL & " SW.KARI_KMK, "
			strSQL = strSQL & " SW.KASI_KMK, "
			strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
			strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
			strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
			strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
			strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
			strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
			strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
			strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
			strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
			strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
			strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
			' For the red-slip pass every total is negated, so a grouped KIN of 5000 is read as
			' -5000.
			If PI_IsAkaTenki = True Then
				strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
				strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
				strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
			Else
				strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
				strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
				strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "
			End If
			strSQL = strSQL & "FROM "
			strSQL = strSQL & " WF23_SIWAKE_NYK AS SW "
			strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
			strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
			' Single quotes in the company code are doubled so the value stays inside the SQL
			' string literal.
			strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
			strSQL = strSQL & "   BSM.TENKI_KBN = " & 1 & ") "
			strSQL = strSQL & "WHERE "
			' The red-slip pass reads only rows with nonzero DATA_KBN; the normal pass reads only
			' DATA_KBN 0.
			If PI_IsAkaTenki = True Then
				strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
			Else
				strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
			End If
			strSQL = strSQL & "GROUP BY "
			strSQL = strSQL & " SW.DATA_NO, "
			strSQL = strSQL & " SW.DEN_YMD, "
			strSQL = strSQL & " SW.TEKI_NM1, "
			strSQL = strSQL & " SW.TEKI_NM2, "
			strSQL = strSQL & " SW.DEN_NO, "
			strSQL = strSQL & " SW.TOKSK_CD, "
			strSQL = strSQL & " SW.M32_TOKSK_RM, "
			strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
			strSQL = strSQL & " SW.M28_BUGYO_BMN, "
			strSQL = strSQL & " SW.DENKU_CD, "
			strSQL = strSQL & " SW.DENKU_RM, "
			strSQL = strSQL & " SW.KNG_FUGO, "
			strSQL = strSQL & " SW.M24_BUGYO_HJO, "
			strSQL = strSQL & " SW.M42_BUGYO_TORISK, "
			strSQL = strSQL & " SW.KARI_KMK, "
			strSQL = strSQL & " SW.KASI_KMK, "
			strSQL = strSQL & " BSM.KARI_BMN_FL, "
			strSQL = strSQL & " BSM.KARI_BMN, "
			strSQL = strSQL & " BSM.KARI_HJO_FL, "
			strSQL = strSQL & " BSM.KARI_TORISK_KBN, "
			strSQL = strSQL & " BSM.KASI_BMN_FL, "
			strSQL = strSQL & " BSM.KASI_BMN, "
			strSQL = strSQL & " BSM.KASI_HJO_FL, "
			strSQL = strSQL & " BSM.KASI_TORISK_KBN, "
			strSQL = strSQL & " BSM.TEKIYOU, "
			strSQL = strSQL & " BSM.FUSEN_COLOR, "
			strSQL = strSQL & " BSM.FUSEN_MOJI "
			strSQL = strSQL & ") AS WK "
			strSQL = strSQL & "WHERE "
			' Groups whose amount, tax-exempt and tax totals are all zero are dropped before
			' loading.
			strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
			strSQL = strSQL & "ORDER BY "
			' Rows sharing DEN_YMD and DATA_NO come out adjacent, which the slip-change test in
			' the loop depends on.
			strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "
			
			'SQL実行
			ADR = New System.Data.DataSet
			enmErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ADR, "")

			If enmErr <> 0 Then
				' An Inv result returns 15 with no message; any other nonzero result returns -255
				' with a message.
				If enmErr = Com01Def.Com01Err.Inv Then
					bRtn = 15
					Exit Try
				Else
					PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
					Exit Try
				End If
			End If

			'配列は0から始まる
			DataCnt = g_NykSiwake.Length - 1
			' g_NykSiwake must already exist, since its Length is read. New rows are appended
			' after the existing entries: with 3 entries (0..2) and 4 rows, DataCnt starts at 2,
			' the upper bound becomes 6, and rows fill indexes 3 to 6.
			ReDim Preserve g_NykSiwake(DataCnt + ADR.Tables(0).Rows.Count)

			' The sentinel makes the first row always count as a new slip, unless a DATA_NO equals
			' -32768.
			udtGrpInfo.DATA_NO = 32768 * -1
			
			i = 0
			KetaCheck = False
			
			Dim KingakuFugoFlg As Boolean
			For RowIdx As Integer = 0 To ADR.Tables(0).Rows.Count - 1
				Dim DR As System.Data.DataRow = ADR.Tables(0).Rows(RowIdx)
				
				' A change of DATA_NO starts a new slip: its header values are cached, and the
				' previous slip's last entry is re-marked by its row count i.
				If CInt(DR("DATA_NO")) <> udtGrpInfo.DATA_NO Then
					
					KetaCheck = True
					
					'今回の伝票
					With udtGrpInfo
						.DATA_NO = CInt(DR("DATA_NO"))
						' Pads with leading spaces to the configured width; a longer value is kept
						' whole.
						.DEN_NO = CStr(DR("DEN_NO")).PadLeft(FK01.gunyBUGYO_I_KETA_DEN_NO)
						.DEN_YMD = CStr(DR("DEN_YMD")).Trim
						.TEKI_NM1 = CStr(DR("TEKI_NM1")).Trim
						.TEKI_NM2 = CStr(DR("TEKI_NM2")).Trim
						.TORISK_CD = CStr(DR("TOKSK_CD")).Trim
						.TORISK_RM = CStr(DR("M32_TOKSK_RM")).Trim
						.TOKSK_BUGYO_TORISK = CStr(DR("M32_BUGYO_TORISK")).Trim
						.SIRSK_BUGYO_TORISK = ""	'仕訳ワークの段階ではここは非表示項目(取引先大分類は非表示項目)
						.BUKA_BUGYO_BMN = CStr(DR("M28_BUGYO_BMN")).Trim
					End With
					'g_NykSiwake() に入金仕訳を格納している。
					If i > 0 Then
						If i = 1 Then
							g_NykSiwake(DataCnt).DENPYO_FL = "*"	'１行の仕訳
						Else
							g_NykSiwake(DataCnt).DENPYO_FL = " "	'複数行の仕訳
						End If
					End If
					i = 0
				End If
				
				'金額符号
				If CInt(DR("KNG_FUGO")) = -1 Then
					KingakuFugoFlg = True
				Else
					KingakuFugoFlg = False
				End If
				
				'格納場所
				DataCnt = DataCnt + 1
				i = i + 1

				'g_NykSiwake() に入金仕訳を格納している。
				With g_NykSiwake(DataCnt)
					' Only the first row of each slip carries "*".
					If KetaCheck = True Then
						.DENPYO_FL = "*"
					Else
						.DENPYO_FL = " "
					End If

					.DATA_NO = udtGrpInfo.DATA_NO
					.DENPYO_YMD = udtGrpInfo.DEN_YMD
					.DENPYO_NO = udtGrpInfo.DEN_NO
					.KARI_KMK = CStr(DR("KARI_KMK")).Trim
					' The sub account comes from the row only when the slip-type setting flag is
					' 1.
					If CInt(DR("C83_KARI_HJO_FL")) = 1 Then
						.KARI_HJO = CStr(DR("M24_BUGYO_HJO")).Trim
					Else
						.KARI_HJO = ""
					End If
					' When the flag is 1 the department follows the slip header; otherwise the
					' fixed department from the setting is used.
					If CInt(DR("C83_KARI_BMN_FL")) = 1 Then
						.KARI_BMN = udtGrpInfo.BUKA_BUGYO_BMN
					Else
						.KARI_BMN = CStr(DR("C83_KARI_BMN")).Trim
					End If
					.KARI_GAK = CDec(DR("KIN"))
					' Only these slip-type codes keep the debit tax, with calculation mode "2";
					' every other code gets zero tax and mode "1".
					Select Case CStr(DR("DENKU_CD")).Trim
						Case "611", "617", "618", "681", "687", "61Y", "61Z"
							.KARI_ZEI = CDec(DR("ZEI"))
							.KARI_ZEIKEISAN = "2"
						Case Else
							.KARI_ZEI = 0
							.KARI_ZEIKEISAN = "1"
					End Select
					.KARI_ZEIKBN = "    "
					.KARI_ZEISYUBETSU = ""
					.KARI_ZEIRIT = ""
					' The debit partner comes from the customer header for Toksk and from the
					' row's M42 value for Sirsk; other kinds leave it blank.
					Select Case CInt(DR("C83_KARI_TORISK_KBN"))
						Case FKDef.genmBubyoIToriskKbn.Toksk
							.KARI_TORISK = udtGrpInfo.TOKSK_BUGYO_TORISK
						Case FKDef.genmBubyoIToriskKbn.Sirsk
							.KARI_TORISK = CStr(DR("M42_BUGYO_TORISK")).Trim
						Case Else
							.KARI_TORISK = ""
					End Select
					.KASI_KMK = CStr(DR("KASI_KMK")).Trim
					If CInt(DR("C83_KASI_HJO_FL")) = 1 Then
						.KASI_HJO = CStr(DR("M24_BUGYO_HJO")).Trim
					Else
						.KASI_HJO = ""
					End If
					If CInt(DR("C83_KASI_BMN_FL")) = 1 Then
						.KASI_BMN = udtGrpInfo.BUKA_BUGYO_BMN
					Else
						.KASI_BMN = CStr(DR("C83_KASI_BMN")).Trim
					End If
					.KASI_GAK = CDec(DR("KIN"))
					.KASI_ZEI = 0
					.KASI_ZEIKEISAN = "1"
					.KASI_ZEIKBN = "    "
					.KASI_ZEISYUBETSU = ""
					.KASI_ZEIRIT = ""
					' On the credit side only Toksk fills the partner; every other kind leaves it
					' blank.
					Select Case CInt(DR("C83_KASI_TORISK_KBN"))
						Case FKDef.genmBubyoIToriskKbn.Toksk
							.KASI_TORISK = udtGrpInfo.TOKSK_BUGYO_TORISK
						Case Else
							.KASI_TORISK = ""
					End Select
					.TEKIYOU = CStr(DR("C83_TEKIYOU")).Trim
					' Fixed text from the setting wins. When it is blank, the text is built by
					' DepositDescriptionMode: for example, code "A01", padded slip number "   12"
					' and DATA_NO 7 give "A01    12(7)".
					If .TEKIYOU = "" Then
						Select Case DepositDescriptionMode
							Case genmTekiyou.ToriskCd
								.TEKIYOU = VB.Trim(udtGrpInfo.TORISK_CD) & " " & udtGrpInfo.DEN_NO & "(" & udtGrpInfo.DATA_NO & ")"
							Case genmTekiyou.ToriskRm
								.TEKIYOU = VB.Trim(udtGrpInfo.TORISK_RM) & " " & udtGrpInfo.DEN_NO & "(" & udtGrpInfo.DATA_NO & ")"
							Case genmTekiyou.TekiNm
								.TEKIYOU = VB.Trim(udtGrpInfo.TEKI_NM1) & VB.Trim(udtGrpInfo.TEKI_NM2)
							Case Else
								.TEKIYOU = ""
						End Select
					End If
					.FUSEN_COLOR = CInt(DR("C83_FUSEN_COLOR"))
					.FUSEN_MOJI = CStr(DR("C83_FUSEN_MOJI")).Trim
					.GyakuSiwakeFlg = KingakuFugoFlg
				End With

				'逆仕訳の場合、貸借金額逆転
				If g_NykSiwake(DataCnt).GyakuSiwakeFlg = True Then
					' Called only once the entry is complete, so it works on the final debit and
					' credit values.
					Call GyakuSiwake(g_NykSiwake(DataCnt))
				End If

				KetaCheck = False

				'プログレス・バー表示
				PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((RowIdx + 1) * 100) / ADR.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
				' Lets the form handle input so a cancel request can be seen in the next check.
				System.Windows.Forms.Application.DoEvents()

				'処理中止（Escキーが押された）チェック
				If PI_frmSyori.CancelClicked = True Then
					' On cancel the array has already been enlarged, and entries after the current
					' row stay unfilled.
					bRtn = -100
					PO_ErrMsg = "処理を中止しました。"
					Exit Try
				End If
			Next

			'最後の伝票の処理
			If i > 0 Then
				If i = 1 Then
					g_NykSiwake(DataCnt).DENPYO_FL = "*"   '１行の仕訳
				Else
					g_NykSiwake(DataCnt).DENPYO_FL = " "   '複数行の仕訳
				End If
			End If

			bRtn = 0

		Catch ex As Exception
			'例外が発生した時の処理
			Dim st As New System.Diagnostics.StackTrace
			Dim sf As System.Diagnostics.StackFrame

			' The StackTrace is made in this method, so frame 0 names this method and its
			' declaring type for the message.
			sf = st.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			Try
				If (Not (ADR Is Nothing)) Then
					' Errors from disposing are swallowed so the Finally block still reaches the
					' progress update.
					ADR.Dispose()
					ADR = Nothing
				End If
			Catch ex2 As Exception
			End Try
			' Always adds a full 100 for this step, even on error or cancel, so the next step
			' starts from a known base.
			m_Step_ReadWk.PbrVal += 100
			'プログレス・バー表示
			PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
		End Try

		' Returns 0 on success, -100 on cancel, 15 on an Inv query result, otherwise -255.
		ReadWkData_Nyk_1_Denpyo = bRtn

	End Function

End Module
