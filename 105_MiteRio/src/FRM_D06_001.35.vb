' Validates warehouse stock for order lines and builds the detail-row list that the form saves.
' ZaikoCheckLot and ZaikoCheck each consult a per-form cache of keys already checked. On a miss
' they compute stock through CalcGenZaikoLot or CalcGenZaiko. They then compare either weight or
' quantity, and either actual or effective stock, against the minimum and maximum stock, returning
' C_OK, 100, 200 or -255 with the message in PO_ErrMsg. UpdateBdList runs CalcDenpyoZei, folds
' each rate group's rounding remainder into a detail row, numbers new rows through JMEI_SEQ, and
' then adds, updates or deletes the per-rate slip tax rows against m_TaxLineOldData.
Option Strict Off
Option Explicit On

Imports MiteRio.FKDef
Imports MiteRio.FKDef_input
Imports MiteRio.MDL_Main
Imports MiteRio.CLS_D06_Jyu

Partial Public Class FRM_D06_001
	Inherits FRM_COM01_001

	''' <summary>
	''' Item name written into HIN_NM1 of every slip tax row that UpdateBdList creates or updates.
	''' </summary>
	Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

	'******************************************************************************
	'処理概要   商品在庫チェック(ロット単位)
	'******************************************************************************
	Private Function ZaikoCheckLot( _
	ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, _
	ByVal PI_LotRen As Integer, ByVal PI_NoukiMeisai As String, _
	ByRef PO_ErrMsg As String) As Integer

		'
		Dim typGenZaiko As typDef_input_GenZaiko
		' Formatted stock figures, built with m_sZaikoSurFormat only for the unit being checked
		' and used only inside the messages.
		Dim sJituSur, sYukoSur, sJituJur, sYukoJur As String
		Dim iRtn As Integer
		Dim i As Integer

		' Result codes: -255 on error or exception; C_OK when the lot passes, was already checked,
		' has lot number 0, or CalcGenZaikoLot returns any other non-error code; 100 below the
		' minimum; 200 above a nonzero maximum. Starting at -255 means any exit that assigns
		' nothing reports an error.
		ZaikoCheckLot = -255

		Try
			'エラーメッセージクリア
			PO_ErrMsg = ""
			'
			'引数トリム
			PI_SoukoCd = Trim(PI_SoukoCd)
			' The trimmed values are what the cache compares and stores, so codes that differ only
			' by surrounding spaces count as one key.
			PI_SoukoRm = Trim(PI_SoukoRm)
			PI_HinCd = Trim(PI_HinCd)
			PI_NoukiMeisai = Trim(PI_NoukiMeisai)
			'
			'倉庫ごと、「商品コード・ロット連番すべて」チェック済の場合、チェックを省略
			For i = 1 To m_ZaikoChecked_Lot.Length - 1
				' The scan starts at index 1, so element 0 of m_ZaikoChecked_Lot is never matched.
				' A hit needs warehouse, item, date and lot number to all be equal.
				If m_ZaikoChecked_Lot(i).SOUKO_CD = PI_SoukoCd _
				AndAlso m_ZaikoChecked_Lot(i).HIN_CD = PI_HinCd _
				AndAlso m_ZaikoChecked_Lot(i).KJN_YMD = PI_NoukiMeisai _
				AndAlso m_ZaikoChecked_Lot(i).LOT_RENBAN = PI_LotRen Then
					' A repeated key returns C_OK without recomputing, even if the first check for
					' that key returned 100 or 200, so each combination is judged once while the
					' cache holds it.
					ZaikoCheckLot = C_OK
					Exit Function
				End If
			Next i
			'
			'チェック済に追加
			i = m_ZaikoChecked_Lot.Length
			' The key is recorded before CalcGenZaikoLot runs, so a key whose calculation fails or
			' throws is still skipped on the next call. Example: a cache with indices 0..2 is
			' grown to 0..3 and the new key goes into index 3.
			ReDim Preserve m_ZaikoChecked_Lot(i)
			With m_ZaikoChecked_Lot(i)
				.SOUKO_CD = PI_SoukoCd
				.SOUKO_RM = PI_SoukoRm
				.HIN_CD = PI_HinCd
				.KJN_YMD = PI_NoukiMeisai
				.LOT_RENBAN = PI_LotRen
			End With
			'
			'倉庫在庫算出
			iRtn = CalcGenZaikoLot(PI_SoukoCd, PI_HinCd, PI_LotRen, m_KjnDate.ZaikoKjnYmd, PI_NoukiMeisai, typGenZaiko, PO_ErrMsg)
			'
			'ロット番号がブランクの場合
			If PI_LotRen = 0 Then
				'OKで返す
				iRtn = C_OK
				'
			Else
				'エラーの場合
				If iRtn = -255 Then
					' Only nonzero lot numbers get here. For lot 0 the calculation result is
					' replaced by C_OK and control falls through to CalcGenZaiko_OK. Here, a -255
					' from the calculation leaves the function value at -255, and the caller sees
					' the message that CalcGenZaikoLot wrote.
					GoTo CalcGenZaiko_ERR
					'正常以外の場合
				ElseIf iRtn <> C_OK Then
					' Any other non-OK code from the calculation is treated as passing.
					GoTo CalcGenZaiko_OK
					'ある場合
				Else
NextStep:
					' FK01.gunyTANA_SUR_KBN picks the unit: Jur compares weights (JituJur,
					' YukoJur), and any other value compares quantities (JituSur, YukoSur). Within
					' each unit, gunyJYU_PRIORITY_YUKOZAIKO = Ari tests effective stock; otherwise
					' actual stock is tested.
					If FK01.gunyTANA_SUR_KBN = genmTanaSurKbn.Jur Then
						sJituJur = Format(typGenZaiko.JituJur, m_sZaikoSurFormat)
						sYukoJur = Format(typGenZaiko.YukoJur, m_sZaikoSurFormat)
						'充当を有効在庫優先で行う場合
						If FK01.gunyJYU_PRIORITY_YUKOZAIKO = genmKyokaKbn.Ari Then
							'最低在庫を下回っている場合
							If typGenZaiko.SaiteiZai > typGenZaiko.YukoJur Then
								'ゼロかマイナスの場合
								ZaikoCheckLot = 100
								' The minimum test is strict: SaiteiZai 10 with YukoJur 8 gives
								' 100, while YukoJur 10 passes. When SaiteiZai is 0 the test fires
								' only for a negative figure, so the message calls it negative
								' rather than below the minimum.
								If typGenZaiko.SaiteiZai = 0 Then
									PO_ErrMsg = _
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の商品の有効在庫重量がマイナスになっています。" & vbCrLf & _
										 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
								Else
									PO_ErrMsg = _
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の商品の有効在庫重量が最低在庫を割り込んでいます。" & vbCrLf & _
										 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
								End If
								Exit Function
								'最大在庫を超えている場合
							ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.YukoJur <= typGenZaiko.SaidaiZai Then
								'ＯＫで返す
								GoTo CalcGenZaiko_OK
								'
							Else
								'倉庫のデータで、最大在庫ありの場合
								ZaikoCheckLot = 200
								' A SaidaiZai of 0 means no upper limit. Here SaidaiZai is nonzero
								' and the figure is above it: SaidaiZai 50 with YukoJur 60 gives
								' 200.
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
									 " の商品の有効在庫重量が最大在庫を超過しています。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
								Exit Function
							End If
							'実在庫で売上を行う場合
						Else
							'最低在庫を下回っている場合
							If typGenZaiko.SaiteiZai > typGenZaiko.JituJur Then
								'マイナスかゼロの場合
								ZaikoCheckLot = 100
								' Same minimum and maximum rules as the effective-weight branch,
								' applied to JituJur; the messages show only the actual figure.
								If typGenZaiko.SaiteiZai = 0 Then
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 "の最新実在庫重量がマイナスになっています。" & vbCrLf & _
										 "（最新実在庫重量＝ " & sJituJur & "  ）"
								Else
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 "の最新実在庫重量が最低在庫を割り込んでいます。" & vbCrLf & _
										 "（最新実在庫重量＝ " & sJituJur & "  ）"
								End If
								Exit Function
								'
								'最大在庫を超えている場合
							ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.JituJur <= typGenZaiko.SaidaiZai Then
								'ＯＫで返す
								GoTo CalcGenZaiko_OK
								'
							Else
								'倉庫のデータで、最大在庫ありの場合
								ZaikoCheckLot = 200
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
									 " の最新実在庫重量が最大在庫を超過しています。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & " ）"
								Exit Function
							End If
						End If
					Else
						' The quantity branch mirrors the weight branch, using JituSur and YukoSur
						' with the same result codes and thresholds.
						sJituSur = Format(typGenZaiko.JituSur, m_sZaikoSurFormat)
						sYukoSur = Format(typGenZaiko.YukoSur, m_sZaikoSurFormat)
						'
						'充当を有効在庫優先で行う場合
						If FK01.gunyJYU_PRIORITY_YUKOZAIKO = genmKyokaKbn.Ari Then
							'最低在庫を下回っている場合
							If typGenZaiko.SaiteiZai > typGenZaiko.YukoSur Then
								'マイナスかゼロの場合
								ZaikoCheckLot = 100
								If typGenZaiko.SaiteiZai = 0 Then
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の商品の有効在庫数量がマイナスになっています。" & vbCrLf & _
										 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
								Else
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の商品の有効在庫数量が最低在庫を割り込んでいます。" & vbCrLf & _
										 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
								End If
								Exit Function
								'最大在庫を超えている場合
							ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.YukoSur <= typGenZaiko.SaidaiZai Then
								'ＯＫで返す
								GoTo CalcGenZaiko_OK
								'
							Else
								'倉庫のデータで、最大在庫ありの場合
								ZaikoCheckLot = 200
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "） " & vbCrLf & _
									 " の商品の有効在庫数量が最大在庫を超過しています。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
								Exit Function
							End If
							'実在庫で売上を行う場合
						Else
							'最低在庫を下回っている場合
							If typGenZaiko.SaiteiZai > typGenZaiko.JituSur Then
								'マイナスかゼロの場合
								ZaikoCheckLot = 100
								If typGenZaiko.SaiteiZai = 0 Then
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の商品の最新実在庫数量がマイナスになっています。" & vbCrLf & _
										 "（最新実在庫数量＝ " & sJituSur & " ）"
								Else
									PO_ErrMsg =
										 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbCrLf & _
										 " の最新実在庫数量が最低在庫を割り込んでいます。" & vbCrLf & _
										 "（最新実在庫数量＝ " & sJituSur & "  ）"
								End If
								Exit Function
								'最大在庫を超えている場合
							ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.JituSur <= typGenZaiko.SaidaiZai Then
								'ＯＫで返す
								GoTo CalcGenZaiko_OK
								'
							Else
								'倉庫のデータで、最大在庫ありの場合
								ZaikoCheckLot = 200
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "） " & vbCrLf & _
									 "の最新実在庫数量が最大在庫を超過しています。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & " ）"
								Exit Function
							End If
						End If
					End If
				End If
			End If
			'
CalcGenZaiko_OK:
			' Every passing path ends here; the paths that set 100 or 200 have already exited.
			ZaikoCheckLot = C_OK
			Exit Function
			'
CalcGenZaiko_ERR:
			'エラーの場合
			'エラー終了
			Exit Function
			'
		Catch ex As Exception
			' GetFrame(0) is this method's own frame, so the message ends with its class and
			' method name. The function value stays as assigned so far, normally -255.
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
		End Try
	End Function


	'******************************************************************************
	'処理概要   在庫チェック
	'******************************************************************************
	Private Function ZaikoCheck(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, _
	ByVal PI_HinCd As String, ByVal PI_NoukiMeisai As String, _
	ByRef PO_ErrMsg As String) As Integer

		'
		Dim typGenZaiko As typDef_input_GenZaiko
		Dim sJituSur, sYukoSur, sJituJur, sYukoJur As String
		Dim iRtn As Integer

		Dim i As Integer

		' Same contract as ZaikoCheckLot but without a lot: the cache key is warehouse, item and
		' date only, so all lots of an item share one check. Unlike the lot version, no argument
		' value bypasses the comparison.
		ZaikoCheck = -255

		Try
			'エラーメッセージクリア
			PO_ErrMsg = ""
			'
			'引数トリム
			PI_SoukoCd = Trim(PI_SoukoCd)
			PI_SoukoRm = Trim(PI_SoukoRm)
			PI_HinCd = Trim(PI_HinCd)
			PI_NoukiMeisai = Trim(PI_NoukiMeisai)
			'
			'倉庫ごと、商品コードすべてチェック済の場合、チェックを省略
			For i = 1 To m_ZaikoChecked.Length - 1
				' Index 0 of m_ZaikoChecked is skipped, as in the lot cache.
				If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd _
				AndAlso m_ZaikoChecked(i).HIN_CD = PI_HinCd _
				AndAlso m_ZaikoChecked(i).KJN_YMD = PI_NoukiMeisai Then
					ZaikoCheck = C_OK
					Exit Function
				End If
			Next i
			'
			'チェック済に追加
			i = m_ZaikoChecked.Length
			' Recorded before CalcGenZaiko runs, so keys that failed or were rejected are not
			' checked again on later calls.
			ReDim Preserve m_ZaikoChecked(i)
			With m_ZaikoChecked(i)
				.SOUKO_CD = PI_SoukoCd
				.SOUKO_RM = PI_SoukoRm
				.HIN_CD = PI_HinCd
				.KJN_YMD = PI_NoukiMeisai
			End With
			'
			'倉庫在庫算出
			iRtn = CalcGenZaiko(PI_SoukoCd, PI_HinCd, "", PI_NoukiMeisai, typGenZaiko, PO_ErrMsg)
			'
			'エラーの場合
			If iRtn = -255 Then
				' CalcGenZaiko is called with an empty third argument; its -255 propagates as an
				' error, and its other non-OK codes count as passing.
				GoTo CalcGenZaiko_ERR
				'正常以外の場合
			ElseIf iRtn <> C_OK Then
				GoTo CalcGenZaiko_OK
				'ある場合
			Else
NextStep:
				' Unit and stock-type selection follow the same two settings as ZaikoCheckLot.
				' Each branch compares strictly against SaiteiZai, and against SaidaiZai only when
				' it is nonzero.
				If FK01.gunyTANA_SUR_KBN = genmTanaSurKbn.Jur Then
					sJituJur = Format(typGenZaiko.JituJur, m_sZaikoSurFormat)
					sYukoJur = Format(typGenZaiko.YukoJur, m_sZaikoSurFormat)
					'充当を有効在庫優先で行う場合
					If FK01.gunyJYU_PRIORITY_YUKOZAIKO = genmKyokaKbn.Ari Then
						'最低在庫を下回っている場合
						If typGenZaiko.SaiteiZai > typGenZaiko.YukoJur Then
							'ゼロかマイナスの場合
							ZaikoCheck = 100
							If typGenZaiko.SaiteiZai = 0 Then
								PO_ErrMsg = _
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf & _
									 "マイナスになっています。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
							Else
								PO_ErrMsg = _
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf & _
									 "最低在庫を割り込んでいます。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
							End If
							Exit Function
							'最大在庫を超えている場合
						ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.YukoJur <= typGenZaiko.SaidaiZai Then
							'ＯＫで返す
							GoTo CalcGenZaiko_OK
							'
						Else
							'倉庫のデータで、最大在庫ありの場合
							ZaikoCheck = 200
							PO_ErrMsg =
								 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf & _
								 "最大在庫を超過しています。" & vbCrLf & _
								 "（最新実在庫重量＝ " & sJituJur & " 、有効在庫重量＝ " & sYukoJur & " ）"
							Exit Function
						End If
						'実在庫で売上を行う場合
					Else
						'最低在庫を下回っている場合
						If typGenZaiko.SaiteiZai > typGenZaiko.JituJur Then
							'マイナスかゼロの場合
							ZaikoCheck = 100
							If typGenZaiko.SaiteiZai = 0 Then
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf & _
									 "マイナスになっています。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & "  ）"
							Else
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf & _
									 "最低在庫を割り込んでいます。" & vbCrLf & _
									 "（最新実在庫重量＝ " & sJituJur & "  ）"
							End If
							Exit Function
							'
							'最大在庫を超えている場合
						ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.JituJur <= typGenZaiko.SaidaiZai Then
							'ＯＫで返す
							GoTo CalcGenZaiko_OK
							'
						Else
							'倉庫のデータで、最大在庫ありの場合
							ZaikoCheck = 200
							PO_ErrMsg =
								 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf & _
								 "最大在庫を超過しています。" & vbCrLf & _
								 "（最新実在庫重量＝ " & sJituJur & " ）"
							Exit Function
						End If
					End If
				Else
					' Quantity comparisons, with the same codes and thresholds as the weight
					' branch.
					sJituSur = Format(typGenZaiko.JituSur, m_sZaikoSurFormat)
					sYukoSur = Format(typGenZaiko.YukoSur, m_sZaikoSurFormat)
					'
					'充当を有効在庫優先で行う場合
					If FK01.gunyJYU_PRIORITY_YUKOZAIKO = genmKyokaKbn.Ari Then
						'最低在庫を下回っている場合
						If typGenZaiko.SaiteiZai > typGenZaiko.YukoSur Then
							'マイナスかゼロの場合
							ZaikoCheck = 100
							If typGenZaiko.SaiteiZai = 0 Then
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf & _
									 "マイナスになっています。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
							Else
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf & _
									 "最低在庫を割り込んでいます。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
							End If
							Exit Function
							'最大在庫を超えている場合
						ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.YukoSur <= typGenZaiko.SaidaiZai Then
							'ＯＫで返す
							GoTo CalcGenZaiko_OK
							'
						Else
							'倉庫のデータで、最大在庫ありの場合
							ZaikoCheck = 200
							PO_ErrMsg =
								 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf & _
								 "最大在庫を超過しています。" & vbCrLf & _
								 "（最新実在庫数量＝ " & sJituSur & " 、有効在庫数量＝ " & sYukoSur & " ）"
							Exit Function
						End If
						'実在庫で売上を行う場合
					Else
						'最低在庫を下回っている場合
						If typGenZaiko.SaiteiZai > typGenZaiko.JituSur Then
							'マイナスかゼロの場合
							ZaikoCheck = 100
							If typGenZaiko.SaiteiZai = 0 Then
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf & _
									 "マイナスになっています。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & " ）"
							Else
								PO_ErrMsg =
									 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf & _
									 "最低在庫を割り込んでいます。" & vbCrLf & _
									 "（最新実在庫数量＝ " & sJituSur & "  ）"
							End If
							Exit Function
							'最大在庫を超えている場合
						ElseIf typGenZaiko.SaidaiZai = 0 OrElse typGenZaiko.JituSur <= typGenZaiko.SaidaiZai Then
							'ＯＫで返す
							GoTo CalcGenZaiko_OK
							'
						Else
							'倉庫のデータで、最大在庫ありの場合
							ZaikoCheck = 200
							PO_ErrMsg =
								 "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf & _
								 "最大在庫を超過しています。" & vbCrLf & _
								 "（最新実在庫数量＝ " & sJituSur & " ）"
							Exit Function
						End If
					End If
				End If
			End If
			'
CalcGenZaiko_OK:
			' Every passing path converges here; rejections have already exited with 100 or 200.
			ZaikoCheck = C_OK
			Exit Function
			'
CalcGenZaiko_ERR:
			'エラーの場合
			'エラー終了
			Exit Function
			'
		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
		End Try
	End Function


	''' <summary>
	''' Rebuilds m_JyuNew.Bd for saving: it adjusts tax on detail rows, numbers new rows, then
	''' reconciles the slip tax rows. Returns C_OK on success, and -255 when UpdateBdList_Nebiki
	''' fails or an exception is caught.
	''' </summary>
	Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
		Dim bFound As Boolean

		Dim i, j As Integer
		' Working row, reused in turn for detail rows, stored tax rows and newly built tax rows.
		Dim typBd As CLS_D06_Jyu.gtypJyuBd = Nothing

		Dim tax_cnt As Integer
		Dim mas_flg As Boolean

		Dim denkuno As String = ""
		' Slip tax rows take consecutive line numbers starting at FK01.gunyTAX_LAST_LINE_NO.
		Dim lineno As Integer = FK01.gunyTAX_LAST_LINE_NO

		UpdateBdList = -255

		Try
			'エラーメッセージクリア
			PO_ErrMsg = ""

			' i is the running JMEI_SEQ counter: 0 for a new slip, otherwise the highest sequence
			' of the stored slip, so new numbers never reuse a stored one. Example: Max_JMEI_SEQ 5
			' means the next new row gets 6.
			If m_Mode = MyMode.Add_2 Then
				i = 0
			Else
				i = m_JyuOld.Max_JMEI_SEQ
			End If

			'消費税計算
			CalcDenpyoZei(True)

			' Runs after CalcDenpyoZei(True). For the three slip-level modes, each rate group's
			' HasuuZei goes into the first non-deleted detail row with the same KAZEI_CD and
			' ZEIRIT. Exit For stops after that row, so the amount is added only once. For DenUti
			' the amount is also taken out of ZEIOFF, and IKKATUZEI is set. A group with no
			' matching row is not applied.
			If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
			OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti _
			OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
				If g_TotalByZeirit.Count > 0 Then
					For tax_cnt = 0 To g_TotalByZeirit.Count - 1
						'詳細行の内で該当課税コード、税率の行がないか調べる
						For j = 0 To m_JyuNew.Bd.Count - 1
							If m_JyuNew.Bd(j).DelChk = False Then
								'詳細行読込
								typBd = m_JyuNew.Bd(j)
								If g_TotalByZeirit(tax_cnt).KAZEI_CD = typBd.KAZEI_CD AndAlso g_TotalByZeirit(tax_cnt).ZEIRIT = typBd.ZEIRIT Then
									If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
										typBd.ZEIOFF -= g_TotalByZeirit(tax_cnt).HasuuZei
										typBd.ZEI += g_TotalByZeirit(tax_cnt).HasuuZei
										typBd.IKKATUZEI = g_TotalByZeirit(tax_cnt).IKKATUZEI
									Else
										typBd.ZEI += g_TotalByZeirit(tax_cnt).HasuuZei
									End If
									m_JyuNew.Bd(j) = typBd
									Exit For
								End If
							End If
						Next j
					Next tax_cnt
				End If
			End If

			'add 2020/08/04 小数点以下対応 START ---------------------------->
			For j = 0 To m_JyuNew.Bd.Count - 1
				If m_JyuNew.Bd(j).DelChk = False Then
					'詳細行更新
					typBd = m_JyuNew.Bd(j)
					' Rows with JMEI_SEQ 0 are new and get consecutive numbers after i, while
					' numbered rows keep theirs. Example: i at 5 with two new rows gives 6 and 7,
					' leaving i at 7.
					If typBd.JMEI_SEQ = 0 Then
						i += 1 '★詳細通番採番
						typBd.JMEI_SEQ = i
					End If
					m_JyuNew.Bd(j) = typBd
				End If
			Next j
			'add 2020/08/04 小数点以下対応 END ------------------------------<

			'値引額詳細行更新
			If Me.UpdateBdList_Nebiki(i, PO_ErrMsg) <> C_OK Then GoTo UpdateBdList_EXIT

			' Code written on every generated tax row, chosen from GENKAKE_FL. Cash and Mae have
			' their own codes, and any other value takes the default.
			Select Case m_Target.GENKAKE_FL
				Case genmGenKakeFl.Cash
					denkuno = "971"
				Case genmGenKakeFl.Mae
					denkuno = "981"
				Case Else
					denkuno = "961"
			End Select

			' Separate tax rows exist only for DenSoto and DenMeisaiSoto. DenUti and every other
			' mode go to the Else branch, where stored tax rows are deleted.
			If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
				If g_TotalByZeirit.Count > 0 Then
					Dim g_SortTotalByZeirit As MDL_Main.typTotalByZeirit()
					' Sorting by KAZEI_CD and then ZEIRIT fixes the row order, so line numbers
					' follow tax code and rate rather than the order of g_TotalByZeirit.
					g_SortTotalByZeirit = g_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray

					For tax_cnt = 0 To g_SortTotalByZeirit.Count - 1

						' Groups with ZEIRIT 0 produce no row, but the lineno step depends on the
						' index, not on rows emitted. Rates 8 and 10 give lines L and L+1; rates
						' 0, 8 and 10 give L+1 and L+2.
						bFound = False
						'add 2020/08/04 小数点以下対応 START ---------------------------->
						If g_SortTotalByZeirit(tax_cnt).ZEIRIT <> 0 Then
							'add 2020/08/04 小数点以下対応 END ------------------------------<
							'既存の行で該当課税コード、税率の行がないか調べる
							For j = 0 To m_TaxLineOldData.Count - 1
								' On a match typBd is left holding that stored row. It is reused
								' only outside Add_2; in Add_2 a fresh row is built even when one
								' matches.
								typBd = m_TaxLineOldData(j)
								If typBd.KAZEI_CD = g_SortTotalByZeirit(tax_cnt).KAZEI_CD _
								AndAlso typBd.ZEIRIT = g_SortTotalByZeirit(tax_cnt).ZEIRIT Then
									bFound = True
									Exit For
								End If
							Next j
							'課税区分・税率から商品マスタＩＤＸ算出
							FK07.FK07_GetKazeiIdx(m_KazeiUri, g_SortTotalByZeirit(tax_cnt).KAZEI_CD)

							' A reused stored row keeps its JMEI_SEQ, which is what lets the
							' cleanup loop below recognize it as kept. In Delete_2 mode it is
							' marked Del.
							If m_Mode <> MyMode.Add_2 AndAlso bFound Then
								'既存行があったら更新
								If tax_cnt <> 0 Then
									lineno += 1
								End If
								typBd.LINE_NO = lineno
								typBd.DENKU_CD = denkuno
								typBd.HIN_CD = FK01.gunyZEI_CD
								typBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
								typBd.HIN_SYU_CD = m_sHinSyuCd_Zei
								typBd.KAZEI_CD = g_SortTotalByZeirit(tax_cnt).KAZEI_CD
								typBd.ZEIRIT = CType(g_SortTotalByZeirit(tax_cnt).ZEIRIT, Integer)
								typBd.IKKATUZEI = g_SortTotalByZeirit(tax_cnt).IKKATUZEI
								'Upd 2019/02/22 既存消費税残っちゃうバグ修正 --------------------------------------------------->
								typBd.INPMAN = FK01.gstrInpMan
								'Upd 2019/02/22 既存消費税残っちゃうバグ修正 ---------------------------------------------------<
								If m_Mode = MyMode.Delete_2 Then
									typBd.KousinSiji = enmKouSiji.Del
								Else
									typBd.KousinSiji = enmKouSiji.Upd
								End If
							Else
								' A new row takes the next JMEI_SEQ after the detail rows. In
								' Delete_2 mode it is marked Skip instead of Add.
								typBd.Initialize()
								'add 2020/08/04 小数点以下対応 START ---------------------------->
								'新規入力行の場合は採番
								i += 1
								'add 2020/08/04 小数点以下対応 END ------------------------------<
								typBd.JMEI_SEQ = i
								If tax_cnt <> 0 Then
									lineno += 1
								End If
								typBd.LINE_NO = lineno
								typBd.DENKU_CD = denkuno
								typBd.HIN_CD = FK01.gunyZEI_CD
								typBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
								typBd.HIN_SYU_CD = m_sHinSyuCd_Zei
								typBd.KAZEI_CD = g_SortTotalByZeirit(tax_cnt).KAZEI_CD
								typBd.ZEIRIT = CType(g_SortTotalByZeirit(tax_cnt).ZEIRIT, Integer)
								typBd.IKKATUZEI = g_SortTotalByZeirit(tax_cnt).IKKATUZEI
								'Upd 2019/02/22 --------------------------------------------------->
								typBd.INPMAN = FK01.gstrInpMan
								'Upd 2019/02/22 ---------------------------------------------------<
								If m_Mode = MyMode.Delete_2 Then
									typBd.KousinSiji = enmKouSiji.Skip
								Else
									typBd.KousinSiji = enmKouSiji.Add
								End If
							End If
							' Reused and new tax rows are appended after the detail rows.
							m_JyuNew.Bd.Add(typBd)
							'add 2020/08/04 小数点以下対応 START ---------------------------->
						End If
						'add 2020/08/04 小数点以下対応 END ------------------------------<
					Next tax_cnt
				End If
				' Any stored tax row whose JMEI_SEQ no longer appears anywhere in m_JyuNew.Bd
				' (detail rows included) is appended with Del. Example: stored rows 8 and 9 with
				' only 8 reused means 9 is appended as Del.
				For tax_cnt = 0 To m_TaxLineOldData.Count - 1
					mas_flg = True
					typBd = m_TaxLineOldData(tax_cnt)
					For j = 0 To m_JyuNew.Bd.Count - 1
						If typBd.JMEI_SEQ = m_JyuNew.Bd(j).JMEI_SEQ Then
							mas_flg = False
							Exit For
						End If
					Next
					If mas_flg Then
						typBd.KousinSiji = enmKouSiji.Del
						m_JyuNew.Bd.Add(typBd)
					End If
				Next
			Else
				' These modes generate no tax rows, so when an existing slip is edited or deleted,
				' every stored tax row is appended with Del; a new slip has none to remove.
				If m_Mode <> MyMode.Add_2 Then
					If m_TaxLineOldData.Count > 0 Then
						For tax_cnt = 0 To m_TaxLineOldData.Count - 1
							typBd = m_TaxLineOldData(tax_cnt)
							typBd.KousinSiji = enmKouSiji.Del
							m_JyuNew.Bd.Add(typBd)
						Next
					End If
				End If
			End If



			' Reached only when UpdateBdList_Nebiki returns C_OK; its failure jumps past this line
			' and keeps -255.
			UpdateBdList = C_OK
UpdateBdList_EXIT:
			Exit Function
			'
		Catch ex As Exception
			' The message names this method's class and method, and the function value stays at
			' -255.
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
		End Try
	End Function
End Class
