' Exports sales data to comma-separated files. The first writer emits one line per row of the
' "nouhinMei" table, with the column order and content taken from the csvFormat item list. The
' second path, OutputMain_Seiqsyo, loads the format chosen in cboFormat and opens the progress
' form m_frmSyori. It then runs Seiqsyo_GetData_forCsv, which fills the "seiqUriMei" table, and
' Seiqsyo_KakouData, which adds computed columns to that table, in that order, before
' Seiqsyo_MakeCSVFile is called. State shared across the class includes m_frmSyori, SourceTable
' (the customer rows to export) and the closing date m_FK31_SimeYmd.
Imports System.IO

Partial Public Class CsvExportForm
	Inherits Form

	''' <summary>
	''' Joins values with commas and applies no quoting or escaping, so a value that contains a
	''' comma shifts the later columns. Returns 0 only when every row is written; cancellation or
	''' any exception returns -255 with PO_ErrMsg set.
	''' </summary>
	Private Function Nouhin_MakeCSVFile(ByRef PI_format As csvFormat, ByRef PO_ds As DataSet, PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

		' Stays -255 unless control reaches the end of the Try block, so both Exit Try and Catch
		' return -255.
		Dim RtnInt As Integer = -255
		Dim csvLine As String = ""
		Dim wkStr As String

		Try
			PO_ErrMsg = ""

			'テーブル取得
			Dim dtNouhinMei As DataTable = PO_ds.Tables("nouhinMei")

			'ProgressBar初期化
			m_frmSyori.SetBarValue(dtNouhinMei.Rows.Count, 0, 0)

			' False overwrites any existing file. The Using block closes the writer on every exit,
			' including cancel, so the lines already written remain in the file.
			Using stwCsv As New System.IO.StreamWriter(PI_FilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))

				'見出し行出力
				If PI_format.outKoumokuTitle Then

					' Headers come from koumokuNm in the same itemList order as the data loop
					' below, so each title lines up with its column.
					For itemIndex As Integer = 0 To PI_format.itemList.Count - 1

						Dim extItem As csvItem = PI_format.itemList(itemIndex)

						' A comma goes before every item except the first, so N items give N-1
						' separators and no trailing comma.
						If itemIndex <> 0 Then
							csvLine &= ","
						End If

						csvLine &= extItem.koumokuNm

					Next

					stwCsv.WriteLine(csvLine)

				End If

				'明細データ分ループ
				For mei_index As Integer = 0 To dtNouhinMei.Rows.Count - 1
					Dim drNouhinMei As DataRow = dtNouhinMei.Rows(mei_index)

					' Must be cleared here because the header text was built in the same variable.
					csvLine = ""
					' 項目分ループ
					For itemIndex As Integer = 0 To PI_format.itemList.Count - 1
						Dim extItem As csvItem = PI_format.itemList(itemIndex)

						If itemIndex <> 0 Then
							csvLine &= ","
						End If

						'得意先設定SQL=0個の場合は列名空で呼ばれるため、直接判断
						Select Case extItem.fldEnmNo
							' Writes the item's fixed text, the same value on every row.
							Case DeliveryField.Kotei
								'固定文字
								csvLine &= extItem.koteiMoji

							' The column name is the enum member's name, so the data table must
							' contain a column with exactly that name.
							Case DeliveryField.Renban_Den
								'連番（伝票ｰ行）
								csvLine &= getDrStr(DeliveryField.Renban_Den.ToString, drNouhinMei)

							' The invariant culture keeps "/" as the separator whatever the
							' machine's locale is.
							Case DeliveryField.TodayYmd
								'スクリプト実行日時(納品書発行日時)
								csvLine &= Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

							' Writes the two columns back to back with no separator, for example
							' "001" and "ABC" give "001ABC". colNmSQL must hold at least two
							' names.
							Case DeliveryField.DenYmd_TokskCd,
								 DeliveryField.TokskCd_DenYmd,
								 DeliveryField.DenNo_TokskCd,
								 DeliveryField.TokskCd_DenNo
								'上記の処理増えていくのであればCaseを
								'DeliveryField.DenYmd_TokskCd, DeliveryField.TokskCd_DenYmdのように追記する。
								'-------------------------------------------------------------
								'●●コード・ ●●名称
								Dim colNmCd As String = extItem.colNmSQL(0)
								Dim colNmNm As String = extItem.colNmSQL(1)

								csvLine &= getDrStr(colNmCd, drNouhinMei) & getDrStr(colNmNm, drNouhinMei)

							Case DeliveryField.UriBd_ZeiKomi
								'売上税込額
								csvLine &= getDrStr(DeliveryField.UriBd_ZeiKomi.ToString, drNouhinMei)

							' Outputs the column only for rows whose rate is 10. A row with rate 8
							' writes the literal "0", so per-rate columns sum correctly across
							' rows.
							Case DeliveryField.UriBd_Zeioff_10
								'対象の消費税率が１０％時に表示する
								If getDrDec("MEI_ZEIRIT", drNouhinMei) = 10 Then
									csvLine &= getDrStr(extItem.colNmSQL(0), drNouhinMei)
								Else
									csvLine &= "0"
								End If

							' Both conditions must hold: a rate-8 row with any KAZEI_CD other than
							' "A3" writes "0".
							Case DeliveryField.UriBd_Zeioff_8kei
								'対象の消費税率が８％（軽減税率）時に表示する
								If getDrDec("MEI_ZEIRIT", drNouhinMei) = 8 AndAlso
								   getDrStr("KAZEI_CD", drNouhinMei) = "A3" Then
									csvLine &= getDrStr(extItem.colNmSQL(0), drNouhinMei)
								Else
									csvLine &= "0"
								End If

							' Compares as Decimal, so a stored 0.00 also counts as zero.
							Case DeliveryField.UriBd_Zeioff_0
								'対象の消費税率が非課税時に表示する
								If getDrDec("MEI_ZEIRIT", drNouhinMei) = CDec(0) Then
									csvLine &= getDrStr(extItem.colNmSQL(0), drNouhinMei)
								Else
									csvLine &= "0"
								End If


							' An empty KAZEI_CD gives an empty field. Otherwise the two columns
							' are written joined by one space.
							Case DeliveryField.UriBd_KazeiRm_Zeirit
								If getDrStr("KAZEI_CD", drNouhinMei) = "" Then
									csvLine &= ""
								Else
									'課税区分コード・ 課税区分名称
									csvLine &= getDrStr(extItem.colNmSQL(0), drNouhinMei) & " " & getDrStr(extItem.colNmSQL(1), drNouhinMei)
								End If

							Case DeliveryField.UriHd_Memo,
								 DeliveryField.UriBd_Bikou
								'備考の前方と後方のReplaceに失敗するので
								Dim colNm As String = extItem.colNmSQL(0)
								' Only CR+LF pairs are removed, so a lone CR or LF would still
								' split the output line.
								wkStr = getDrStr(colNm, drNouhinMei).Replace(vbCrLf, "")
								'日付だった場合
								If colNm = "DEN_YMD" OrElse colNm = "HAIT_YMD" OrElse colNm = "KAISYU_YMD" OrElse colNm = "SIME_YMD" Then
									If wkStr.Trim <> "" Then
										' Expects at least eight characters in yyyyMMdd form,
										' which become yyyy/MM/dd. A shorter non-blank value makes
										' Substring throw, and Catch turns that into -255.
										wkStr = wkStr.Substring(0, 4) & "/" & wkStr.Substring(4, 2) & "/" & wkStr.Substring(6, 2)
									End If
								End If

								' With one column name the value is written alone. With two, both
								' values get the same cleanup and date handling and are joined by
								' a space; any further names are ignored.
								If extItem.colNmSQL.Count = 1 Then

									csvLine &= wkStr
								Else
									Dim colNm2 As String = extItem.colNmSQL(1)
									Dim wkStr2 As String = getDrStr(colNm2, drNouhinMei).Replace(vbCrLf, "")
									'日付だった場合
									If colNm2 = "DEN_YMD" OrElse colNm2 = "HAIT_YMD" OrElse colNm2 = "KAISYU_YMD" OrElse colNm2 = "SIME_YMD" Then
										If wkStr2.Trim <> "" Then
											wkStr2 = wkStr2.Substring(0, 4) & "/" & wkStr2.Substring(4, 2) & "/" & wkStr2.Substring(6, 2)
										End If
									End If

									csvLine &= wkStr & " " & wkStr2
								End If

							' Same handling as the memo case, applied to any field type not listed
							' above.
							Case Else
								Dim colNm As String = extItem.colNmSQL(0)
								wkStr = getDrStr(colNm, drNouhinMei).Replace(vbCrLf, "")
								'日付だった場合
								If colNm = "DEN_YMD" OrElse colNm = "HAIT_YMD" OrElse colNm = "KAISYU_YMD" OrElse colNm = "SIME_YMD" Then
									If wkStr.Trim <> "" Then
										wkStr = wkStr.Substring(0, 4) & "/" & wkStr.Substring(4, 2) & "/" & wkStr.Substring(6, 2)
									End If
								End If

								If extItem.colNmSQL.Count = 1 Then

									csvLine &= wkStr
								Else
									Dim colNm2 As String = extItem.colNmSQL(1)
									Dim wkStr2 As String = getDrStr(colNm2, drNouhinMei).Replace(vbCrLf, "")
									'日付だった場合
									If colNm2 = "DEN_YMD" OrElse colNm2 = "HAIT_YMD" OrElse colNm2 = "KAISYU_YMD" OrElse colNm2 = "SIME_YMD" Then
										If wkStr2.Trim <> "" Then
											wkStr2 = wkStr2.Substring(0, 4) & "/" & wkStr2.Substring(4, 2) & "/" & wkStr2.Substring(6, 2)
										End If
									End If

									csvLine &= wkStr & " " & wkStr2
								End If

						End Select
					Next

					'1行出力
					stwCsv.WriteLine(csvLine)

					'ProgressBar 処理件数UP
					m_frmSyori.CountUp(1)

					'キャンセルされたかチェック
					System.Windows.Forms.Application.DoEvents()
					' DoEvents lets the progress form process a pending cancel click. Exit Try
					' then skips RtnInt = 0, so a cancelled export returns -255 with the cancel
					' message.
					If m_frmSyori.CancelClicked = True Then
						'キャンセルされた場合

						PO_ErrMsg = "処理を中止しました。"
						Exit Try

					End If

				Next

			End Using

			RtnInt = 0

		Catch ex As Exception
			' Frame 0 is this method, so the message ends with this class and method name.
			Dim sf As StackFrame = (New StackTrace).GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RtnInt

	End Function

	''' <summary>
	''' Each step reports failure with a negative result and fills PO_ErrMsg itself, so this method
	''' only stops. It returns 0 only after all steps succeed.
	''' </summary>
	Private Function OutputMain_Seiqsyo(PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

		Dim RtnInt_ As Integer = -255
		Dim ds_ As New DataSet

		Try
			PO_ErrMsg = ""

			'CSV出力フォーマット情報セット
			Dim format As New csvFormat
			format.Initialize()
			' The combo box must have a selected item, or SelectedItem.Text throws and Catch
			' reports it.
			If SetFormat_fromGamen(cboFormat.SelectedItem.Text, format, PO_ErrMsg) < 0 Then
				Exit Try
			End If

			' Closes any leftover progress form so that only one is open.
			If m_frmSyori IsNot Nothing Then m_frmSyori.Close() : m_frmSyori = Nothing
			m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
			' The bar maximum of 2 matches the two phase captions passed to the constructor.
			m_frmSyori.SetBarValue(2, 0, 0)

			'ヘッダ・明細データ取得
			If Seiqsyo_GetData_forCsv(format, ds_, PO_ErrMsg) < 0 Then
				Exit Try
			End If
			m_frmSyori.CountUp(0)

			'加工処理
			If Seiqsyo_KakouData(format, ds_, PO_ErrMsg) < 0 Then
				Exit Try
			End If
			m_frmSyori.CountUp(0)

			'請求書CSV作成
			If Seiqsyo_MakeCSVFile(format, ds_, PI_FilePath, PO_ErrMsg) < 0 Then Exit Try

			RtnInt_ = 0

		Catch ex As Exception
			Dim sf As StackFrame = (New StackTrace).GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			'処理中画面を閉じる
			If m_frmSyori IsNot Nothing Then
				'FK01をアクティブに戻す
				Dim wkErrMsg As String = ""
				' Finally runs on every path, brings FK01 back to the front and then releases the
				' progress form. The error text from that call is discarded.
				FK01.FK01_FncToTopGamen(Me.Handle, wkErrMsg)

				m_frmSyori.Close() : m_frmSyori = Nothing
			End If
		End Try

		Return RtnInt_
	End Function

	''' <summary>
	'''  請求書のデータの取得 
	''' </summary>
	''' <param name="PI_format">   (INP)出力フォーマット指定情報</param>
	''' <param name="PO_ds">       (OUT)請求書データ</param>
	''' <param name="PO_ErrMsg">   (OUT)エラーメッセージ</param>
	''' <returns>0=正常  0以外=異常</returns>
	''' <remarks></remarks>
	Private Function Seiqsyo_GetData_forCsv(ByRef PI_format As csvFormat,
								 ByRef PO_ds As DataSet,
								 ByRef PO_ErrMsg As String) As Integer

		' Builds a single query that starts from the selected customers and left joins their sales
		' lines, then loads it into "seiqUriMei".
		Dim RtnInt As Integer = -255
		Dim SQL As New Text.StringBuilder
		Dim wkfld As New List(Of String)

		Try
			PO_ErrMsg = ""

			'SELECTリスト作成
			Add_SqlSelectList("UH.DEN_NO", wkfld)
			' These fixed columns are always selected because the later steps read them by these
			' names and aliases (MEI_ZEIRIT, MEI_ZEIOFF, MEI_IKKATUZEI, MEI_KIN, TAX_PROC_FL,
			' KAZEI_CD).
			Add_SqlSelectList("UH.SEQSK_CD", wkfld)
			Add_SqlSelectList("UH.DEN_YMD", wkfld)
			Add_SqlSelectList("UH.TAX_PROC_FL AS TAX_PROC_FL", wkfld)
			Add_SqlSelectList("UB.LINE_NO", wkfld)
			Add_SqlSelectList("UB.DENKU_CD", wkfld)
			Add_SqlSelectList("UB.KAZEI_CD", wkfld)
			Add_SqlSelectList("UB.ZEIRIT AS MEI_ZEIRIT", wkfld)
			Add_SqlSelectList("UB.ZEIOFF AS MEI_ZEIOFF", wkfld)
			Add_SqlSelectList("UB.IKKATUZEI AS MEI_IKKATUZEI", wkfld)
			Add_SqlSelectList("UB.KIN AS MEI_KIN", wkfld)

			'出力するカラムの設定
			For frmIndex = 0 To PI_format.itemList.Count - 1
				Dim frmItem As csvItem = PI_format.itemList(frmIndex)

				' Appends each format item's SQL fragments after the fixed ones, in itemList
				' order.
				For setIndex = 0 To frmItem.selectSQL.Count - 1

					Add_SqlSelectList(frmItem.selectSQL(setIndex), wkfld)

				Next

			Next

			' Builds a quoted, comma-separated code list from SourceTable. Values are trimmed and
			' single quotes doubled, for example A1 and B'2 give 'A1', 'B''2'.
			Dim strSeqCd As String = ""
			For i = 0 To SourceTable.Rows.Count - 1
				If i = 0 Then
					strSeqCd = "'" & CStr(SourceTable.Rows(i)("SEQSK_CD")).Trim.Replace("'", "''") & "'"
				Else
					strSeqCd = strSeqCd & ", '" & CStr(SourceTable.Rows(i)("SEQSK_CD")).Trim.Replace("'", "''") & "'"
				End If
			Next

			SQL.Length = 0
			' The customer master is the left side, so a listed customer with no matching sales
			' lines still produces one row whose sales columns are null.
			SQL.AppendLine("SELECT * FROM ")
			SQL.AppendLine("( ")
			SQL.AppendLine("SELECT ")
			SQL.AppendLine(" SEQ.TOKSK_CD AS SEQ_TOKSK_CD ")
			SQL.AppendLine(" , SEQ.TOKSK_NM1 AS SEQ_TOKSK_NM1 ")
			SQL.AppendLine(" , SEQ.TOKSK_NM2 AS SEQ_TOKSK_NM2 ")
			SQL.AppendLine(" , SEQ.KEISYO_NM AS SEQ_KEISYO_NM ")
			SQL.AppendLine(" , SEQ.POST_NO AS SEQ_POST_NO ")
			SQL.AppendLine(" , SEQ.ADR1 AS SEQ_ADR1 ")
			SQL.AppendLine(" , SEQ.ADR2 AS SEQ_ADR2 ")
			SQL.AppendLine(" , SEQ.TELNO AS SEQ_TELNO ")
			SQL.AppendLine(" , SEQ.FAXNO AS SEQ_FAXNO ")
			SQL.AppendLine(" , SEQ.MAIL AS SEQ_MAIL ")
			SQL.AppendLine(" , SEQ.GOTANTOU AS SEQ_GOTANTOU ")
			SQL.AppendLine(" , SEQ.BIKOU AS SEQ_BIKOU ")
			SQL.AppendLine(" , SEQ.BIKOU2 AS SEQ_BIKOU2 ")
			SQL.AppendLine(" , SEQ.BIKOU3 AS SEQ_BIKOU3 ")
			SQL.AppendLine(" , SEQ.KAISYU_CD1 AS SEQ_KAISYU_CD1 ")
			SQL.AppendLine(" , SEQ_TAN.TAN_NM AS SEQ_EIG_TNT_NM ")
			SQL.AppendLine("FROM ")
			SQL.AppendLine(" M32_TOKSK AS SEQ ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS SEQ_TAN ON SEQ_TAN.TAN_CD = SEQ.EIG_TNT_CD AND SEQ_TAN.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
			SQL.AppendLine("WHERE ")
			SQL.AppendLine(" (SEQ.TOKSK_CD IN (" & strSeqCd & ")) AND  ")
			SQL.AppendLine(" SEQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(") AS SEQ_1 ")
			SQL.AppendLine("")

			'売上伝票情報の取得
			SQL.AppendLine("LEFT JOIN ( ")
			SQL.AppendLine("SELECT ")
			SQL.AppendLine("UH.DATA_NO ")

			' Each collected select fragment follows UH.DATA_NO with a leading comma.
			For i = 0 To wkfld.Count - 1
				SQL.AppendLine(", " & wkfld(i))
			Next

			SQL.AppendLine("FROM ")
			SQL.AppendLine(" D11_URI_HD AS UH ")
			SQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TOK ON TOK.TOKSK_CD = UH.TOKSK_CD AND TOK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS UH_TAN ON UH_TAN.TAN_CD = UH.TAN_CD AND UH_TAN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TAN ON TOK_TAN.TAN_CD = TOK.EIG_TNT_CD AND TOK_TAN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS UB_KAZ ON UB_KAZ.KAZEI = UB.KAZEI_CD ")
			SQL.AppendLine("WHERE ")
			SQL.AppendLine(" UB.DENKU_CD <> 591 AND ")
			' The closing date is converted by Com06_DDto99 before comparison. Lines with DENKU_CD
			' 591 are excluded.
			SQL.AppendLine(" UH.SIME_YMD = '" & Com06.Com06_DDto99(m_FK31_SimeYmd) & "' AND ")
			SQL.AppendLine(" (UH.SEQSK_CD IN (" & strSeqCd & ")) AND  ")
			SQL.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
			SQL.AppendLine(") AS URI ON ")
			SQL.AppendLine(" URI.SEQSK_CD = SEQ_1.SEQ_TOKSK_CD ")
			SQL.AppendLine(" ORDER BY ")
			' Sorting by customer code first keeps each customer's rows consecutive, which
			' Seiqsyo_KakouData depends on.
			SQL.AppendLine(" SEQ_1.SEQ_TOKSK_CD ASC, URI.DEN_YMD ASC, URI.DATA_NO ASC, URI.LINE_NO ASC ")

			' The table name "seiqUriMei" is the one Seiqsyo_KakouData reads.
			If FK01.gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "seiqUriMei") < 0 Then

				PO_ErrMsg = "出力用データの読み込みに失敗しました（請求書）"
				Exit Try

			End If

			RtnInt = 0

		Catch ex As Exception
			Dim sf As StackFrame = (New StackTrace).GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RtnInt

	End Function

	''' <summary>
	'''   請求書のデータ加工(見出し単位)
	''' </summary>
	''' <param name="PI_format">   (IN)フォーマット情報</param>
	''' <param name="PO_ds">        (INP)請求書データ</param>
	''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ</param>
	''' <returns>0=正常  0以外=異常</returns>
	''' <remarks></remarks>
	Private Function Seiqsyo_KakouData(ByRef PI_format As csvFormat,
								 ByRef PO_ds As DataSet,
								 ByRef PO_ErrMsg As String) As Integer

		Dim RtnInt As Integer = -255
		Dim strSel As String

		'集計項目
		Dim Ksh_ZeioffItem10 As Decimal
		Dim Ksh_IkktsuZeiItem10 As Decimal

		Dim Ksh_ZeioffItem8Kei As Decimal
		Dim Ksh_IkktsuZeiItem8Kei As Decimal

		Dim Ksh_ZeioffItem0 As Decimal

		'シーケンス、連番は１からで良いためインデックス初期化
		Dim renbanSeq As Integer = 0

		Dim strKaisyuYmd As String = ""
		' Holds the SourceTable rows for the current customer and is reused for the following rows
		' of the same customer.
		Dim dr() As DataRow = Nothing

		Try
			PO_ErrMsg = ""

			Dim dtUriMei As DataTable = PO_ds.Tables("seiqUriMei")

			' Adds the computed columns. Running this twice on the same DataSet would throw on
			' duplicate column names.
			dtUriMei.Columns.Add(enmFld_Seq.Renban_Seq.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add("SIME_YMD", Type.GetType("System.String"))
			dtUriMei.Columns.Add("KAISYU_YMD", Type.GetType("System.String"))

			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zenzan.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_KonNykin.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Sasihiki.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_KonUriZeioff.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_KonUriZei.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_KonUriZeikomi.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_KonZan.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zeioff_10.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zei_10.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zeioff_8kei.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zei_8kei.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.SumSeq_Zeioff_0.ToString, Type.GetType("System.Decimal"))
			dtUriMei.Columns.Add(enmFld_Seq.UriBd_ZeiKomi.ToString, Type.GetType("System.Decimal"))

			'対象伝票行ループ
			For mei_index As Integer = 0 To dtUriMei.Rows.Count - 1

				' Totals are recalculated only when the trimmed customer code differs from the
				' previous row's.
				Dim drNouhinMei As DataRow = dtUriMei.Rows(mei_index)

				'得意先が異なるときだけSELにしたい。同じところは前の行と同じでいい
				If mei_index = 0 OrElse
					CStr(dtUriMei.Rows(mei_index - 1).Item("SEQ_TOKSK_CD")).Trim <> CStr(drNouhinMei("SEQ_TOKSK_CD")).Trim Then

					'得意先が異なる場合
					dr = SourceTable.Select("SEQSK_CD = '" & CStr(drNouhinMei("SEQ_TOKSK_CD")) & "'")

					strSel = CStr(drNouhinMei("SEQ_TOKSK_CD")).Trim

					'伝票行シーケンス
					renbanSeq += 1

					'------------------------------
					'集計項目
					Dim width As Object

					' Compute sums over the whole table for this customer, not just the current
					' row. For example, rate-10 rows with MEI_ZEIOFF 100, 200 and 300 give 600. No
					' matching rows returns DBNull, which becomes 0.
					width = dtUriMei.Compute("SUM(MEI_ZEIOFF)", "SEQ_TOKSK_CD = '" & strSel & "'" & " AND MEI_ZEIRIT = 10")
					Ksh_ZeioffItem10 = If(IsDBNull(width), 0, CDec(width))
					width = dtUriMei.Compute("SUM(MEI_IKKATUZEI)", "SEQ_TOKSK_CD = '" & strSel & "'" & " AND MEI_ZEIRIT = 10")
					Ksh_IkktsuZeiItem10 = If(IsDBNull(width), 0, CDec(width))

					width = dtUriMei.Compute("SUM(MEI_ZEIOFF)", "SEQ_TOKSK_CD = '" & strSel & "'" & " AND MEI_ZEIRIT = 8 AND KAZEI_CD = 'A3'")
					Ksh_ZeioffItem8Kei = If(IsDBNull(width), 0, CDec(width))
					width = dtUriMei.Compute("SUM(MEI_IKKATUZEI)", "SEQ_TOKSK_CD = '" & strSel & "'" & " AND MEI_ZEIRIT = 8 AND KAZEI_CD = 'A3'")
					Ksh_IkktsuZeiItem8Kei = If(IsDBNull(width), 0, CDec(width))

					width = dtUriMei.Compute("SUM(MEI_ZEIOFF)", "SEQ_TOKSK_CD = '" & strSel & "'" & " AND MEI_ZEIRIT = 0")
					Ksh_ZeioffItem0 = If(IsDBNull(width), 0, CDec(width))

					' Derives the collection date from the closing date and this customer's
					' SEQ_KAISYU_CD1.
					strKaisyuYmd = CalcKaisyuYmd(m_FK31_SimeYmd, getDrStr("SEQ_KAISYU_CD1", drNouhinMei))
					'------------------------------
				End If

				'設定
				drNouhinMei(enmFld_Seq.Renban_Seq.ToString) = renbanSeq
				' The closing date is converted back to display form, so the CSV writer's date
				' reformatting can apply to SIME_YMD.
				drNouhinMei("SIME_YMD") = Com06.Com06_99toDD(m_FK31_SimeYmd)
				drNouhinMei("KAISYU_YMD") = strKaisyuYmd
				' Balance figures come from the first SourceTable row for this customer. If no row
				' matches, dr(0) throws and the method returns -255.
				drNouhinMei(enmFld_Seq.SumSeq_Zenzan.ToString) = CDec(dr(0)("ZENZAN"))
				drNouhinMei(enmFld_Seq.SumSeq_KonNykin.ToString) = CDec(dr(0)("NYU_KIN"))
				drNouhinMei(enmFld_Seq.SumSeq_Sasihiki.ToString) = CDec(dr(0)("KURIKOSI"))
				' The tax-excluded figure is the total minus the tax, for example URI_KIN 1100 and
				' IKKATUZEI 100 give 1000.
				drNouhinMei(enmFld_Seq.SumSeq_KonUriZeioff.ToString) = CDec(dr(0)("URI_KIN")) - CDec(dr(0)("IKKATUZEI"))
				drNouhinMei(enmFld_Seq.SumSeq_KonUriZei.ToString) = CDec(dr(0)("IKKATUZEI"))
				drNouhinMei(enmFld_Seq.SumSeq_KonUriZeikomi.ToString) = CDec(dr(0)("URI_KIN"))
				drNouhinMei(enmFld_Seq.SumSeq_KonZan.ToString) = CDec(dr(0)("KONZAN"))

				drNouhinMei(enmFld_Seq.SumSeq_Zeioff_10.ToString) = Ksh_ZeioffItem10
				drNouhinMei(enmFld_Seq.SumSeq_Zei_10.ToString) = Ksh_IkktsuZeiItem10
				drNouhinMei(enmFld_Seq.SumSeq_Zeioff_8kei.ToString) = Ksh_ZeioffItem8Kei
				drNouhinMei(enmFld_Seq.SumSeq_Zei_8kei.ToString) = Ksh_IkktsuZeiItem8Kei
				drNouhinMei(enmFld_Seq.SumSeq_Zeioff_0.ToString) = Ksh_ZeioffItem0

				' A null TAX_PROC_FL leaves UriBd_ZeiKomi as DBNull for that row.
				If Not IsDBNull(drNouhinMei("TAX_PROC_FL")) Then

					' For DenUti, MEI_KIN is copied as it is. Otherwise the tax-included amount is
					' built as MEI_ZEIOFF plus MEI_IKKATUZEI, for example 1000 + 100 = 1100.
					If CInt(drNouhinMei("TAX_PROC_FL")) = FKDef.genmTaxProcFl.DenUti Then

						drNouhinMei(enmFld_Seq.UriBd_ZeiKomi.ToString) = drNouhinMei("MEI_KIN")

					Else

						drNouhinMei(enmFld_Seq.UriBd_ZeiKomi.ToString) = CDec(drNouhinMei("MEI_ZEIOFF")) + CDec(drNouhinMei("MEI_IKKATUZEI"))

					End If

				End If

			Next

			' Reached only after every row has been filled in.
			RtnInt = 0

		Catch ex As Exception
			Dim sf As StackFrame = (New StackTrace).GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RtnInt

	End Function

End Class
