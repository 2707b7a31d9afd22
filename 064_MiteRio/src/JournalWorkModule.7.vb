' Prepares the journal work tables for posting. It rewrites the amount and tax columns of WF24
' work rows for each tax-processing flag and tax-line flag, and looks up tax account codes in the
' C84_DAIJIN master by transfer kind and voucher code. UpdateWkData_Sir handles the purchase side.
' It reads the debit tax account codes first, then makes a fixed sequence of
' Update_WF24_SIWAKE_SIR calls whose expressions depend on the transfer kind and on per-line tax
' calculation, advancing the shared m_Step_SetKin progress counter after each step. The two
' Update_WF24_SIWAKE_URI overloads do similar rewrites on the sales work table. Each function
' starts its result at -255 and sets 0 only on its success path; otherwise PO_ErrMsg holds its own
' message, a callee's message, or an exception text with type and method name.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

	''要素別展開ワークの添字構造体

	''転記区分

	''============================================================================
	''機能      :伝区別仕訳ファイルを更新
	''引数      :PI_frmSyori    :(INP)処理中メッセージ表示用フォーム
	''        :PO_ErrMsg      :(OUT)エラーメッセージ
	''          
	''戻り値    : 0      - 正常終了
	''          :0以外 - エラー
	''機能詳細  :
	''備考      :
	''============================================================================
	Private Function UpdateWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, _
										ByRef PO_ErrMsg As String) As Integer

		' Holds each callee's return code. Any nonzero value jumps to UpdateWkData_Sir_Err, which
		' exits with the -255 set below and with whatever message the callee left in PO_ErrMsg.
		Dim intRtn As Integer

		' Debit tax account codes for voucher codes 965, 975 and 985, filled by
		' Read_C84_DAIJIN_KariZeiKmk. Only the Denpyo/ToriskGrp branch passes them on.
		Dim strNyuryokuZeiKmk_Kake As String = ""
		Dim strNyuryokuZeiKmk_Cash As String = ""
		Dim strNyuryokuZeiKmk_Mae As String = ""

		' Failure is the default. Only the statement after End Select sets 0, so every GoTo or
		' exception path returns -255.
		UpdateWkData_Sir = -255

		Try

			PO_ErrMsg = ""

			''伝区(965), 伝区(975), 伝区(985)の借方科目(大臣仕訳マスタより取得)
			intRtn = Read_C84_DAIJIN_KariZeiKmk(g_nSirTenkiKbn, strNyuryokuZeiKmk_Kake, strNyuryokuZeiKmk_Cash, strNyuryokuZeiKmk_Mae, PO_ErrMsg)
			' The account lookup must succeed before any update runs. If any of the three codes is
			' blank, the work table is not touched at all.
			If intRtn <> 0 Then
				GoTo UpdateWkData_Sir_Err
			End If

			'//仕入金額 or 経費金額を補正
			Select Case g_nSirTenkiKbn
				' Per-voucher and per-trading-partner transfer. Update_WF24_SIWAKE_URI below takes
				' its strings in the order debit amount, debit tax, credit amount, credit tax. In
				' that order, outer-tax body rows here get ZEIOFF, ZEI, (ZEIOFF + ZEI), 0; e.g.
				' ZEIOFF 1000 and ZEI 100 give 1000, 100, 1100, 0.
				Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
					'''伝票単位転記 or 取引先集計転記の場合は以下補正を行う
					'伝票外税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, _
													FKDef.genmZeidenFl.NrmLine, _
													"ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					' The second call for the same flag uses the account-code overload with the
					' three codes read above. This pair of calls is repeated for DenMeisaiSoto
					' and, under per-line tax only, for SeiqSoto. It is made for neither DenUti
					' nor Nasi.
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, _
													strNyuryokuZeiKmk_Kake, _
													strNyuryokuZeiKmk_Cash, _
													strNyuryokuZeiKmk_Mae, _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						' m_Step_SetKin is shared progress state. In this branch the increments
						' sum to 500 on either tax-calculation path (50+50+100+100+100+100), the
						' same total as the DayGrp/Total branch.
						.PbrVal += 50
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票外税(消費税行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, _
													FKDef.genmZeidenFl.ZeiLine, _
													"ZEI", "ZEI", "ZEI", "0", _
													PO_ErrMsg)
					' The ZeiLine call above puts ZEI in the first three expressions and 0 in the
					' fourth, so a tax line with ZEI 100 becomes 100, 100, 100, 0.
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 50
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票明細外税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenMeisaiSoto, _
													FKDef.genmZeidenFl.NrmLine, _
													"ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenMeisaiSoto, _
													strNyuryokuZeiKmk_Kake, _
													strNyuryokuZeiKmk_Cash, _
													strNyuryokuZeiKmk_Mae, _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票内税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenUti, _
													FKDef.genmZeidenFl.NrmLine, _
													"(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					' For DenUti the first expression is the gross (ZEIOFF + ZEI) instead of
					' ZEIOFF, and no ZeiLine call follows for this flag.
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					''消費税算出が行単位の場合
					If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
						'請求外税(本体行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.NrmLine, _
														"ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", _
														PO_ErrMsg)
						' Under per-line tax calculation (Gyou), SeiqSoto is handled like DenSoto.
						' Its body rows get the split amounts plus the account rewrite, and its
						' tax lines get ZEI.
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														strNyuryokuZeiKmk_Kake, _
														strNyuryokuZeiKmk_Cash, _
														strNyuryokuZeiKmk_Mae, _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With


						'請求外税(消費税行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.ZeiLine, _
														"ZEI", "ZEI", "ZEI", "0", _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With
					Else
						'請求外税(本体行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.NrmLine, _
														"ZEIOFF", "0", "ZEIOFF", "0", _
														PO_ErrMsg)
						' Otherwise SeiqSoto body rows take ZEIOFF with zero tax, and their tax
						' lines draw every figure from IKKATUZEI instead of ZEI. For example, body
						' ZEIOFF 1000 with IKKATUZEI 100 gives 1000, 0, 1000, 0 and 100, 100, 100,
						' 0. No account rewrite is made on this path.
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With

						'請求外税(消費税行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.ZeiLine, _
														"IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With
					End If

					'非課税
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.Nasi, _
													FKDef.genmZeidenFl.NrmLine, _
													"ZEIOFF", "0", "ZEIOFF", "0", _
													PO_ErrMsg)
					' Non-taxable (Nasi) rows take ZEIOFF for both amount expressions and 0 for
					' both tax expressions. Both transfer-kind branches do this.
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

				' Date-aggregated and total transfer. Every outer-tax body row, including SeiqSoto
				' under per-line tax, puts the gross in the first expression; e.g. ZEIOFF 1000 and
				' ZEI 100 give 1100, 100, 1100, 0. No account-code overload is called in this
				' branch.
				Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total
					'''日付集計転記 or 合計転記の場合は以下補正を行う
					'伝票外税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, _
													FKDef.genmZeidenFl.NrmLine, _
													"(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 50
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票外税(消費税行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto, _
													FKDef.genmZeidenFl.ZeiLine, _
													"ZEI", "ZEI", "ZEI", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 50
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票明細外税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenMeisaiSoto, _
													FKDef.genmZeidenFl.NrmLine, _
													"(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					'伝票内税(本体行)
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.DenUti, _
													FKDef.genmZeidenFl.NrmLine, _
													"(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

					''消費税算出が行単位の場合
					If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
						'請求外税(本体行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.NrmLine, _
														"(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With

						'請求外税(消費税行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.ZeiLine, _
														"ZEI", "ZEI", "ZEI", "0", _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With
					Else
						'請求外税(本体行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.NrmLine, _
														"ZEIOFF", "0", "ZEIOFF", "0", _
														PO_ErrMsg)
						' The non-Gyou SeiqSoto handling is identical to the other branch: ZEIOFF
						' with zero tax on body rows, and IKKATUZEI on tax lines.
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With

						'請求外税(消費税行)
						intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto, _
														FKDef.genmZeidenFl.ZeiLine, _
														"IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", _
														PO_ErrMsg)
						If intRtn <> 0 Then
							GoTo UpdateWkData_Sir_Err
						End If
						With m_Step_SetKin
							.PbrVal += 50
							PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
						End With
					End If

					'非課税
					intRtn = Update_WF24_SIWAKE_SIR(FKDef.genmTaxProcFl.Nasi, _
													FKDef.genmZeidenFl.NrmLine, _
													"ZEIOFF", "0", "ZEIOFF", "0", _
													PO_ErrMsg)
					If intRtn <> 0 Then
						GoTo UpdateWkData_Sir_Err
					End If
					With m_Step_SetKin
						.PbrVal += 100
						PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
					End With

			End Select

			' This line is also reached when g_nSirTenkiKbn matches neither case. In that case no
			' update runs, progress does not move, and 0 is still returned.
			UpdateWkData_Sir = 0
			Exit Function

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			' GetFrame(0) of a new StackTrace is this method's own frame, so the message names
			' this module's type and UpdateWkData_Sir. Execution then falls through to the label
			' with the result still -255.
			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

' Shared exit for failures. The label sits outside the Try, so GoTo jumps and the Catch path both
' end here without changing the result.
UpdateWkData_Sir_Err:
		'エラー発生時
		Exit Function

	End Function

	'''============================================================================
	'''関数名    : Read_C84_DAIJIN_MiharaiKmk
	'''機能      : 大臣仕訳マスタから転記区分毎の月末未払科目を取得
	'''
	'''引数      : PI_TenkiKbn : (INP)転記区分
	'''          : PO_MiharaiKariKmk : (OUT)月末未払計上時仮払消費税額（処理済）科目
	'''          : PO_MiharaiKasiKmk : (OUT)月末未払計上時仮受消費税額（処理済）科目
	'''        :PO_ErrMsg      :(OUT)エラーメッセージ
	'''          
	'''戻り値    :　0      - 正常終了
	'''          :　0以外  - エラー
	'''
	'''機能詳細  :
	'''備考      :
	'''============================================================================
	Private Function Read_C84_DAIJIN_MiharaiKmk(ByVal PI_TenkiKbn As genmTenkiKbn, _
												ByRef PO_MiharaiKariKmk As String, _
												ByRef PO_MiharaiKasiKmk As String, _
												ByRef PO_ErrMsg As String) As Integer

		'SQL文
		Dim strSQL As New System.Text.StringBuilder

		Dim errCom01 As Com01Def.Com01Err		'ComDatabaseエラー定数

		Dim dtsGet As DataSet = Nothing
		Dim drGet As DataRow

		Dim i As Integer

		' Trimmed voucher code of the current row. It decides which output receives that row's
		' account code.
		Dim strDenku As String

		Read_C84_DAIJIN_MiharaiKmk = -255

		Try
			' Outputs are cleared first so that a missing row leaves a blank, which the
			' completeness check turns into an error.
			PO_MiharaiKariKmk = ""
			PO_MiharaiKasiKmk = ""
			PO_ErrMsg = ""


			'仮受消費税額（処理済）科目、仮払消費税額（処理済）科目を取得
			''月末未払計上時仮受消費税額（処理済）科目の伝区: 110
			''月末未払計上時仮払消費税額（処理済）科目の伝区: 114
			strSQL.Length = 0
			strSQL.AppendLine("SELECT ")
			strSQL.AppendLine(" C84.DENKU_CD, C84.KASI_KMK ")
			strSQL.AppendLine("FROM ")
			strSQL.AppendLine(" C84_DAIJIN AS C84 ")
			strSQL.AppendLine("WHERE ")
			' Only the company code is quote-escaped. PI_TenkiKbn is concatenated as the enum's
			' numeric value, so an enum value of 2 yields TENKI_KBN = 2.
			strSQL.AppendLine(" C84.TENKI_KBN = " & PI_TenkiKbn & " AND ")
			strSQL.AppendLine(" C84.DENKU_CD IN ('110', '114') AND ")
			strSQL.AppendLine(" C84.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

			dtsGet = New DataSet
			errCom01 = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dtsGet)
			Select Case errCom01
				' Inv is handled the same as Ok. With no rows both outputs stay blank, and the
				' check below reports the missing setup.
				Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
					'抽出レコード数分処理
					For i = 0 To (dtsGet.Tables(0).Rows.Count - 1) Step 1
						drGet = dtsGet.Tables(0).Rows(i)
						' DENKU_CD is trimmed before matching, so padded codes still match. A NULL
						' in DENKU_CD or KASI_KMK makes CStr throw, and the Catch handles it.
						strDenku = CStr(drGet.Item("DENKU_CD")).Trim
						Select Case strDenku
							Case "110"
								' Both outputs come from the credit column KASI_KMK: code 110
								' fills PO_MiharaiKasiKmk and code 114 fills PO_MiharaiKariKmk. If
								' a code appears in several rows, the last row read wins.
								PO_MiharaiKasiKmk = CStr(drGet.Item("KASI_KMK"))
							Case "114"
								PO_MiharaiKariKmk = CStr(drGet.Item("KASI_KMK"))
						End Select
					Next i

					' Whitespace-only codes count as missing. Either blank output fails the call,
					' even though the other output may already hold a value the caller receives.
					If PO_MiharaiKariKmk.Trim = "" OrElse PO_MiharaiKasiKmk.Trim = "" Then
						PO_ErrMsg = "システムエラーです。" & vbNewLine & _
									"大臣仕訳マスタで伝区＝110,114の貸方科目が設定されていません。" & vbNewLine & vbNewLine & _
									"[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
						GoTo Read_C84_DAIJIN_MiharaiKmk_Err
					End If

					Read_C84_DAIJIN_MiharaiKmk = 0
					Exit Function
			End Select
			' Reached for any ExecuteAdapter result other than Ok or Inv.
			PO_ErrMsg = "大臣仕訳マスタの読み込みに失敗しました。"

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

Read_C84_DAIJIN_MiharaiKmk_Err:
		'エラー発生時
		Exit Function

	End Function

	'''============================================================================
	'''関数名    : Read_C84_DAIJIN_KasiZeiKmk
	'''機能      : 大臣仕訳マスタから転記区分毎の貸方消費税額科目を取得
	'''
	'''引数      : PI_TenkiKbn : (INP)転記区分
	'''          : PO_KasiZeiKmk_Kake : (OUT)掛消費税額科目
	'''          : PO_KasiZeiKmk_Cash : (OUT)現金取引科目
	'''          : PO_KasiZeiKmk_Mae : (OUT)[前残高]科目
	'''          :PO_ErrMsg      :(OUT)エラーメッセージ
	'''          
	'''戻り値    :　0      - 正常終了
	'''          :　0以外  - エラー
	'''
	'''機能詳細  :
	'''備考      :
	'''============================================================================
	Private Function Read_C84_DAIJIN_KasiZeiKmk(ByVal PI_TenkiKbn As genmTenkiKbn, _
												ByRef PO_KasiZeiKmk_Kake As String, _
												ByRef PO_KasiZeiKmk_Cash As String, _
												ByRef PO_KasiZeiKmk_Mae As String, _
												ByRef PO_ErrMsg As String) As Integer

		'SQL文
		Dim strSQL As New System.Text.StringBuilder

		Dim errCom01 As Com01Def.Com01Err		'ComDatabaseエラー定数

		Dim dtsGet As DataSet = Nothing
		Dim drGet As DataRow

		Dim i As Integer

		Dim strDenku As String

		Read_C84_DAIJIN_KasiZeiKmk = -255

		Try
			' All outputs are reset so that a voucher code absent from the master shows up as
			' blank in the check below.
			PO_KasiZeiKmk_Kake = ""
			PO_KasiZeiKmk_Cash = ""
			PO_KasiZeiKmk_Mae = ""
			PO_ErrMsg = ""

			'売上金額計上時の各消費税額処理区分毎の消費税額科目を取得
			''売上金額計上時の消費税額処理区分: 掛消費税額: 961, その他取引: 971
			''[前残高]科目の伝区: 981
			strSQL.Length = 0
			strSQL.AppendLine("SELECT ")
			strSQL.AppendLine(" C84.DENKU_CD, C84.KASI_KMK ")
			strSQL.AppendLine("FROM ")
			strSQL.AppendLine(" C84_DAIJIN AS C84 ")
			strSQL.AppendLine("WHERE ")
			' The filter is the same as in the other readers except for the voucher codes. The
			' transfer kind is a number, and the company code is quote-escaped.
			strSQL.AppendLine(" C84.TENKI_KBN = " & PI_TenkiKbn & " AND ")
			strSQL.AppendLine(" C84.DENKU_CD IN ('961', '971', '981') AND ")
			strSQL.AppendLine(" C84.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

			dtsGet = New DataSet
			errCom01 = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dtsGet)
			Select Case errCom01
				Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
					'抽出レコード数分処理
					For i = 0 To (dtsGet.Tables(0).Rows.Count - 1) Step 1
						drGet = dtsGet.Tables(0).Rows(i)
						strDenku = CStr(drGet.Item("DENKU_CD")).Trim
						Select Case strDenku
							' Code 961 fills the Kake output, 971 fills Cash and 981 fills Mae,
							' all from KASI_KMK. These line up with the Kake, Cash and Mae
							' parameters of the account-code Update_WF24_SIWAKE_URI overload.
							Case "961"
								PO_KasiZeiKmk_Kake = CStr(drGet.Item("KASI_KMK"))
							Case "971"
								PO_KasiZeiKmk_Cash = CStr(drGet.Item("KASI_KMK"))
							Case "981"
								PO_KasiZeiKmk_Mae = CStr(drGet.Item("KASI_KMK"))
						End Select
					Next i

					' All three credit codes are required. A missing one fails the call even if
					' the others were found.
					If PO_KasiZeiKmk_Kake.Trim = "" OrElse PO_KasiZeiKmk_Cash.Trim = "" OrElse PO_KasiZeiKmk_Mae.Trim = "" Then
						PO_ErrMsg = "システムエラーです。" & vbNewLine & _
									"大臣仕訳マスタで伝区＝961,971,981の貸方科目が設定されていません。" & vbNewLine & vbNewLine & _
									"[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
						GoTo Read_C84_DAIJIN_KasiZeiKmk_Err
					End If

					Read_C84_DAIJIN_KasiZeiKmk = 0
					Exit Function
			End Select
			' Reached for any database result other than Ok or Inv.
			PO_ErrMsg = "大臣仕訳マスタの読み込みに失敗しました。"

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

Read_C84_DAIJIN_KasiZeiKmk_Err:
		'エラー発生時
		Exit Function

	End Function

	'''============================================================================
	'''関数名    : Read_C84_DAIJIN_KariZeiKmk
	'''機能      : 大臣仕訳マスタから転記区分毎の借方消費税額科目を取得
	'''
	'''引数      : PI_TenkiKbn : (INP)転記区分
	'''          : PO_KariZeiKmk_Kake : (OUT)掛消費税額科目
	'''          : PO_KariZeiKmk_Cash : (OUT)現金取引科目
	'''          : PO_KariZeiKmk_Mae : (OUT)[前残高]科目
	'''          :PO_ErrMsg      :(OUT)エラーメッセージ
	'''          
	'''戻り値    :　0      - 正常終了
	'''          :　0以外  - エラー
	'''
	'''機能詳細  :
	'''備考      :
	'''============================================================================
	Private Function Read_C84_DAIJIN_KariZeiKmk(ByVal PI_TenkiKbn As genmTenkiKbn, _
												ByRef PO_KariZeiKmk_Kake As String, _
												ByRef PO_KariZeiKmk_Cash As String, _
												ByRef PO_KariZeiKmk_Mae As String, _
												ByRef PO_ErrMsg As String) As Integer

		'SQL文
		Dim strSQL As New System.Text.StringBuilder

		Dim errCom01 As Com01Def.Com01Err		'ComDatabaseエラー定数

		Dim dtsGet As DataSet = Nothing
		Dim drGet As DataRow

		Dim i As Integer

		Dim strDenku As String

		Read_C84_DAIJIN_KariZeiKmk = -255

		Try
			PO_KariZeiKmk_Kake = ""
			PO_KariZeiKmk_Cash = ""
			PO_KariZeiKmk_Mae = ""
			PO_ErrMsg = ""


			'仕入金額計上時の各消費税額処理区分毎の消費税額科目を取得
			''仕入金額計上時の消費税額処理区分: 掛消費税額: 965, その他取引: 975
			''[前残高]科目の伝区: 985
			strSQL.Length = 0
			strSQL.AppendLine("SELECT ")
			' Unlike the two readers above, this one reads the debit column KARI_KMK.
			strSQL.AppendLine(" C84.DENKU_CD, C84.KARI_KMK ")
			strSQL.AppendLine("FROM ")
			strSQL.AppendLine(" C84_DAIJIN AS C84 ")
			strSQL.AppendLine("WHERE ")
			strSQL.AppendLine(" C84.TENKI_KBN = " & PI_TenkiKbn & " AND ")
			strSQL.AppendLine(" C84.DENKU_CD IN ('965', '975', '985') AND ")
			strSQL.AppendLine(" C84.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

			dtsGet = New DataSet
			errCom01 = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, dtsGet)
			Select Case errCom01
				Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
					'抽出レコード数分処理
					For i = 0 To (dtsGet.Tables(0).Rows.Count - 1) Step 1
						drGet = dtsGet.Tables(0).Rows(i)
						strDenku = CStr(drGet.Item("DENKU_CD")).Trim
						Select Case strDenku
							' Code 965 fills Kake, 975 fills Cash and 985 fills Mae. These are the
							' three codes UpdateWkData_Sir passes to the account-code
							' Update_WF24_SIWAKE_SIR calls.
							Case "965"
								PO_KariZeiKmk_Kake = CStr(drGet.Item("KARI_KMK"))
							Case "975"
								PO_KariZeiKmk_Cash = CStr(drGet.Item("KARI_KMK"))
							Case "985"
								PO_KariZeiKmk_Mae = CStr(drGet.Item("KARI_KMK"))
						End Select
					Next i

					' All three debit codes must be non-blank. Otherwise UpdateWkData_Sir stops
					' before touching the work table.
					If PO_KariZeiKmk_Kake.Trim = "" OrElse PO_KariZeiKmk_Cash.Trim = "" OrElse PO_KariZeiKmk_Mae.Trim = "" Then
						PO_ErrMsg = "システムエラーです。" & vbNewLine & _
									"大臣仕訳マスタで伝区＝965,975,985の借方科目が設定されていません。" & vbNewLine & vbNewLine & _
									"[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の借方科目が設定されているか確認して下さい。"
						GoTo Read_C84_DAIJIN_KariZeiKmk_Err
					End If

					Read_C84_DAIJIN_KariZeiKmk = 0
					Exit Function
			End Select
			' Reached for any database result other than Ok or Inv.
			PO_ErrMsg = "大臣仕訳マスタの読み込みに失敗しました。"

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

Read_C84_DAIJIN_KariZeiKmk_Err:
		'エラー発生時
		Exit Function

	End Function

	'''============================================================================
	'''関数名    : Update_WF24_SIWAKE_URI
	'''機能      : WF24_SIWAKE_URIに計上区分等の集計条件にしたがってデータを出力
	'''          :（要素別金額）
	'''          :（集計単位毎の金額）
	'''
	'''引数      : PI_TaxProcFl : (INP)消費税額処理区分
	'''          : PI_ZeidenFl     : (INP)税伝票フラグ
	'''          : PI_KariGak_Sql : (INP)借方金額更新用Sql
	'''          : PI_KariZei_Sql : (INP)借方消費税額更新用Sql
	'''          : PI_KasiGak_Sql : (INP)貸方金額更新用Sql
	'''          : PI_KasiZei_Sql : (INP)貸方消費税額更新用Sql
	'''          : PO_ErrMsg      : (OUT)エラーメッセージ
	'''          
	'''戻り値    :　0      - 正常終了
	'''          :　0以外  - エラー
	'''          
	'''機能詳細  :
	'''備考      :
	'''============================================================================
	Private Function Update_WF24_SIWAKE_URI(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
											ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
											ByVal PI_KariGak_Sql As String, _
											ByVal PI_KariZei_Sql As String, _
											ByVal PI_KasiGak_Sql As String, _
											ByVal PI_KasiZei_Sql As String, _
											ByRef PO_ErrMsg As String) As Integer

		Dim strSQL As String
		Dim errCom01 As Com01Def.Com01Err		'検索結果用

		Update_WF24_SIWAKE_URI = -255

		Try
			PO_ErrMsg = ""

			strSQL = ""
			' Each expression argument is spliced into the SET clause verbatim, without quoting.
			' Callers therefore pass column expressions such as (ZEIOFF + ZEI) or literals such as
			' 0. The Update_WF24_SIWAKE_SIR calls above pass their strings in the same positions.
			strSQL &= "UPDATE WF24_SIWAKE_URI "
			strSQL &= "SET "
			strSQL &= " KARI_GAK = " & PI_KariGak_Sql & ", "
			strSQL &= " KARI_ZEI = " & PI_KariZei_Sql & ", "
			strSQL &= " KASI_GAK = " & PI_KasiGak_Sql & ", "
			strSQL &= " KASI_ZEI = " & PI_KasiZei_Sql & " "
			strSQL &= "WHERE "
			' One statement updates every row with the given tax-processing and tax-line flags.
			' Both enum values are written as numbers.
			strSQL &= " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
			strSQL &= " ZEIDEN_FL = " & PI_ZeidenFl & " "

			errCom01 = FK01.gcnnMain.RunSql(strSQL)
			Select Case errCom01
				' Ok falls through to success. LockErr gets a message that this or another
				' terminal is processing, and any other code gets a generic update-failure
				' message.
				Case Com01Def.Com01Err.Ok
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
								"(大臣仕訳ワーク(売上))"
					GoTo Update_WF24_SIWAKE_URI_Err
				Case Else
					PO_ErrMsg = "大臣仕訳ワーク(売上)の更新に失敗しました。"
					GoTo Update_WF24_SIWAKE_URI_Err
			End Select

			Update_WF24_SIWAKE_URI = 0
			Exit Function

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

Update_WF24_SIWAKE_URI_Err:
		'エラー発生時
		Exit Function

	End Function

	'''============================================================================
	'''関数名    : Update_WF24_SIWAKE_URI
	'''機能      : 転記対象ワークの貸方科目の更新
	'''
	'''引数      : PI_TaxProcFl : (INP)消費税額処理区分
	'''          : PI_KasiZeiKmk_Kake : (INP)貸方消費税額科目(掛額)
	'''          : PI_KasiZeiKmk_Cash : (INP)貸方消費税額科目(現金)
	'''          : PI_KasiZeiKmk_Mae : (INP)貸方消費税額科目(前残高)
	'''          : PO_ErrMsg      : (OUT)エラーメッセージ
	'''          
	'''戻り値    :　0      - 正常終了
	'''          :　0以外  - エラー
	'''          
	'''機能詳細  :
	'''備考      :
	'''============================================================================
	Private Function Update_WF24_SIWAKE_URI(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
											ByVal PI_KasiZeiKmk_Kake As String, _
											ByVal PI_KasiZeiKmk_Cash As String, _
											ByVal PI_KasiZeiKmk_Mae As String, _
											ByRef PO_ErrMsg As String) As Integer

		Dim strSQL As New System.Text.StringBuilder
		Dim errCom01 As Com01Def.Com01Err		'検索結果用

		Update_WF24_SIWAKE_URI = -255

		Try
			PO_ErrMsg = ""

			strSQL.Length = 0
			strSQL.AppendLine("UPDATE WF24_SIWAKE_URI ")
			strSQL.AppendLine("SET ")
			' The credit tax account is chosen per row from GENKAKE_FL. Rows flagged Cash get
			' PI_KasiZeiKmk_Cash and rows flagged Mae get PI_KasiZeiKmk_Mae. Every other value,
			' including NULL, falls to the ELSE and gets PI_KasiZeiKmk_Kake.
			strSQL.AppendLine(" KASI_ZEI_KMK = ( ")
			strSQL.AppendLine("  CASE GENKAKE_FL ")
			' Account codes are written as SQL string literals, so embedded quotes are doubled.
			strSQL.AppendLine("   WHEN " & genmGenKakeFl.Cash & " THEN '" & Replace(PI_KasiZeiKmk_Cash, "'", "''") & "' ")
			strSQL.AppendLine("   WHEN " & genmGenKakeFl.Mae & " THEN '" & Replace(PI_KasiZeiKmk_Mae, "'", "''") & "' ")
			strSQL.AppendLine("   ELSE '" & Replace(PI_KasiZeiKmk_Kake, "'", "''") & "' ")
			strSQL.AppendLine("  END ")
			strSQL.AppendLine(" ), ")
			''貸方科目仮払消費税集計補助項目コードは未使用なので、0詰めする
			strSQL.AppendLine(" KASI_ZEI_HJO_FL = 0 ")
			strSQL.AppendLine("WHERE ")
			strSQL.AppendLine(" TAX_PROC_FL = " & PI_TaxProcFl & " AND ")
			' Only body rows (NrmLine) with the given tax-processing flag are updated. Tax lines
			' are left as they are, whatever the caller passes.
			strSQL.AppendLine(" ZEIDEN_FL = " & FKDef.genmZeidenFl.NrmLine & " ")

			errCom01 = FK01.gcnnMain.RunSql(strSQL.ToString)
			' The result mapping matches the other overload: Ok succeeds, LockErr reports a busy
			' terminal, and anything else reports an update failure.
			Select Case errCom01
				Case Com01Def.Com01Err.Ok
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
								"(大臣仕訳ワーク(売上))"
					GoTo Update_WF24_SIWAKE_URI_Err
				Case Else
					PO_ErrMsg = "大臣仕訳ワーク(売上)の更新に失敗しました。"
					GoTo Update_WF24_SIWAKE_URI_Err
			End Select

			' Success is reported only after RunSql returns Ok. An exception instead leaves -255
			' and the formatted exception message.
			Update_WF24_SIWAKE_URI = 0
			Exit Function

		Catch Exp As Exception
			'例外が発生した時の処理
			Dim sf As StackFrame = New StackTrace().GetFrame(0)

			PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & _
						sf.GetMethod().ReflectedType.ToString & vbCrLf & _
						sf.GetMethod.Name
		End Try

Update_WF24_SIWAKE_URI_Err:
		'エラー発生時
		Exit Function

	End Function


End Module
