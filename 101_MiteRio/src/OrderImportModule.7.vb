' Builds slip body lines from imported rows (DataRow) and then finishes the slip header once all
' lines exist. The two priced builders copy codes, quantities and prices from the row. They derive
' amounts either in foreign currency, converted at the header rate, or directly in yen, then look
' up the tax rate and compute the line tax. The text-only builder keeps names and notes and zeroes
' every quantity, amount and tax field. Calculation failures are logged in m_ImpErrLst against the
' row's file position and reported as -50, while exceptions give -255 with a message.
' UpdateJyuStruct must run after the lines are built: it rebuilds the shared g_TotalByZeirit
' totals, moves slip-level tax fractions onto lines and appends tax lines for external-tax slips.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.SlipImportHelpers
Imports FarPoint.Win.SpreadJ
Imports MiteRio.FK01
Imports MiteRio.Com07
Imports MiteRio.FKDef
Imports MiteRio.MDL_FK14
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Module OrderImportModule

#Region "PO_BdStruct設定用"

	'----------------------------------------------------------------------
	' PO_BdStruct にデータをセット（項目毎を選択使用）
	'   IN:PO_ImpData(取込データ)
	'      PO_HdStruct(ヘッダ情報）
	'      PI_BodySeq(明細連番)
	'  OUT:PO_BdStruct(明細情報）, PO_ErrMsg(エラー時メッセージ）
	'
	' 戻り値: 0     ：正常
	'         0以外：エラーコード
	'----------------------------------------------------------------------
	Private Function SetJyuBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, _
												  ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
												  ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd, _
												  ByVal PI_BodySeq As Integer, _
												  ByRef PO_ErrMsg As String) As Integer

		' -255 survives only when an exception is caught, because every normal path ends by
		' setting 0 or -50.
		Dim RET As Integer = -255
		Dim sNOUKI_YMD As String = ""
		' Set by any failing auto-calculation instead of returning at once, so the remaining
		' fields are still filled and every error for the row is logged before -50 is returned.
		Dim blnErr As Boolean = False


		Try

			PO_ErrMsg = ""
			' Resets the structure so fields this method never assigns keep their initial values
			' and not those of a previously built line.
			PO_BdStruct.Initialize()


			'削除チェック
			PO_BdStruct.DelChk = False

			'行番号
			PO_BdStruct.JMEI_SEQ = PI_BodySeq
			' Both the body sequence and the line number take PI_BodySeq; tax lines added later by
			' UpdateJyuStruct use their own counters.
			PO_BdStruct.LINE_NO = PI_BodySeq


			'伝票区分
			PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

			'出荷フラグ
			PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

			'倉庫コード
			If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
				' A negative HinLstIdx means the row has no g_HinLst entry, so the warehouse code
				' keeps its initialized value; with an entry, the code is taken only when the item
				' master marks stock as needed.
				If g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
					PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
				End If
			End If

			'品名コード
			PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim

			'品名１
			PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString

			'規格
			PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

			'ロット連番
			PO_BdStruct.LOT_RENBAN = 0

			'ロット№
			PO_BdStruct.LOT_NO = ""

			'ロット有効期限
			PO_BdStruct.SELL_BY_YMD = ""

			'商品種類コード
			PO_BdStruct.HIN_SYU_CD = ""

			'外税単価識別フラグ
			PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")

			'単価端数区分
            PO_BdStruct.TANKA_FL = PO_ImpData("TANKA_FL")

			'入数
			PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")

			'ケース数
			PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")

			'単位重量
			If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
				' Unit weight comes from the item master, not the import row, and stays at its
				' initialized value when HinLstIdx is negative.
				PO_BdStruct.TANI_JUR = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR
			End If

			'数量
			PO_BdStruct.SUR = PO_ImpData("SUR")

			'単位名称
			PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

			'重量
			PO_BdStruct.JUR = PO_ImpData("JUR")

			' Any currency code other than "JPY" takes the foreign-currency path, where the yen
			' price and amount are derived from the foreign ones.
			If PO_HdStruct.TUKA_CD <> "JPY" Then
				'外貨建

				Dim KIN_KETA As Integer = 0
				' Without a currency entry, KIN_KETA stays 0 and is passed to AutoCalc_GaiKin as
				' the digit count.
				If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
					KIN_KETA = g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.KIN_KETA
				End If

				'外貨単価　⇒　外貨金額
				PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")
				' An amount column chosen for import overrides calculation; otherwise the amount
				' is computed from the price flag, weight, case count, quantity and unit price.
				If IsKoumokuSelected("GAI_KIN") = True Then
					PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))
				Else
					If AutoCalc_GaiKin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA, PO_HdStruct.KNG_HSU_FL, KIN_KETA, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
						' The error is keyed by the row's index in the text file, so the message
						' can be traced back to the source line.
						AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
						blnErr = True
					End If
				End If

				' With a zero rate, the yen price and amount are both set to 0 rather than
				' multiplied through.
				If PO_HdStruct.RATE = 0 Then
					PO_BdStruct.TANKA = 0
					PO_BdStruct.KIN = 0
				Else
					'単価　⇒　金額(外貨金額 * レート)
					PO_BdStruct.TANKA = COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
					' Example: GAI_TANKA 1.25 at RATE 150 gives 187.5, rounded to
					' gKetaTANKA_SYOSU_DISP digits; GAI_KIN 12.5 gives 1875, rounded to 0 digits.
					' Both roundings use the header's KNG_HSU_FL.
					PO_BdStruct.KIN = COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
				End If
			Else
				'円建

				'単価　⇒　金額
                PO_BdStruct.TANKA = PO_ImpData("TANKA")
                If IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
                Else
                    If AutoCalc_Kin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        blnErr = True
                    End If
                End If

                ' In yen slips the foreign-currency fields copy the yen price and amount, so both
                ' field sets hold the same values.
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN

            End If

			'納期
			PO_BdStruct.NOUKI_YMD = ""

			'仕入先コード
			PO_BdStruct.SIRSK_CD = ""

			'備考
			PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim

			'備考２
			PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

			'チェック区分
			PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

			'課税区分
			PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

			'納期を取得
			sNOUKI_YMD = PO_HdStruct.NOUKI_YMD

            ' 税率取得処理

            Dim resultZeiritu = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sNOUKI_YMD)
            ' The rate is looked up by the row's tax category and the header's delivery date; the
            ' line's own NOUKI_YMD was just set empty.
            PO_BdStruct.ZEIRIT = resultZeiritu

            '税額_項目の自動算出
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
				' AutoCalc_LineZei derives ZEIOFF and ZEI from the KIN set above, so the amount
				' branch must run first; a failure here is logged the same way as an amount
				' failure.
				AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
				blnErr = True
			End If
			'一括税
			PO_BdStruct.IKKATUZEI = 0

			'●伝票＿更新者
			PO_BdStruct.INPMAN = gstrInpMan

			'更新指示
			PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add


			' -50 tells the caller this row has logged calculation errors, even though the struct
			' is fully filled.
			If blnErr = True Then
				RET = -50
			Else
				RET = 0
			End If
		Catch ex As Exception

			Dim st As New StackTrace()
			' Frame 0 is this method, so the message ends with this function's type and name after
			' the exception text.
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RET

	End Function


	'----------------------------------------------------------------------
	' PO_BdStruct にデータをセット（項目毎を選択使用）
	'   IN:PO_ImpData(取込データ)
	'      PO_HdStruct(ヘッダ情報）
	'      PI_BodySeq(明細連番)
	'  OUT:PO_BdStruct(明細情報）, PO_ErrMsg(エラー時メッセージ）
	'
	' 戻り値: 0     ：正常
	'         0以外：エラーコード
	'----------------------------------------------------------------------
	Private Function SetJyuBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, _
												  ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
												  ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd, _
												  ByVal PI_BodySeq As Integer, _
												  ByRef PO_ErrMsg As String) As Integer

		' Uses the same result codes as the builder above: 0 on success, -50 after logged
		' calculation errors, -255 on an exception.
		Dim RET As Integer = -255
		Dim sNOUKI_YMD As String = ""
		Dim blnErr As Boolean = False


		Try

			PO_ErrMsg = ""
			PO_BdStruct.Initialize()

			'削除チェック
			PO_BdStruct.DelChk = False

			'行番号
			PO_BdStruct.JMEI_SEQ = PI_BodySeq
			' Follows the builder above step by step, except that no warehouse code is set and the
			' supplier code is read from the row.
			PO_BdStruct.LINE_NO = PI_BodySeq

			'伝票区分
			PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

			'出荷フラグ
			PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

			'品名コード
			PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim

			'品名１
			PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString

			'規格
			PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

			'ロット連番
			PO_BdStruct.LOT_RENBAN = 0

			'ロット№
			PO_BdStruct.LOT_NO = ""

			'ロット有効期限
			PO_BdStruct.SELL_BY_YMD = ""

			'商品種類コード
			PO_BdStruct.HIN_SYU_CD = ""

			'外税単価識別フラグ
			PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")

			'単価端数区分
            PO_BdStruct.TANKA_FL = PO_ImpData("TANKA_FL")

			'入数
			PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")

			'ケース数
			PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")

			'単位重量
			If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
				' Unit weight is copied from the item master only when the row has a g_HinLst
				' entry.
				PO_BdStruct.TANI_JUR = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR
			End If

			'数量
			PO_BdStruct.SUR = PO_ImpData("SUR")

			'単位名称
			PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

			'重量
			PO_BdStruct.JUR = PO_ImpData("JUR")

			' Non-"JPY" slips take foreign price and amount from the row or calculation, then
			' convert to yen at the header rate.
			If PO_HdStruct.TUKA_CD <> "JPY" Then
				'外貨建

				Dim KIN_KETA As Integer = 0
				If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
					KIN_KETA = g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.KIN_KETA
				End If

				'外貨単価　⇒　外貨金額
				PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")
				' An amount chosen for import is used as given; otherwise AutoCalc_GaiKin computes
				' it, and any failure is logged while filling continues.
				If IsKoumokuSelected("GAI_KIN") = True Then
					PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))
				Else
					If AutoCalc_GaiKin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA, PO_HdStruct.KNG_HSU_FL, KIN_KETA, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
						AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
						blnErr = True
					End If
				End If

				' A zero header rate forces the yen price and amount to 0.
				If PO_HdStruct.RATE = 0 Then
					PO_BdStruct.TANKA = 0
					PO_BdStruct.KIN = 0
				Else
					'単価　⇒　金額(外貨金額 * レート)
					PO_BdStruct.TANKA = COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
					' The yen amount is rounded to whole units; the yen price is rounded to
					' gKetaTANKA_SYOSU_DISP digits.
					PO_BdStruct.KIN = COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
				End If
			Else
				'円建

				'単価　⇒　金額
                PO_BdStruct.TANKA = PO_ImpData("TANKA")
                If IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
                Else
                    If AutoCalc_Kin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        blnErr = True
                    End If
                End If

                ' In yen slips the foreign fields mirror the yen values.
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN

            End If

			'納期
			PO_BdStruct.NOUKI_YMD = ""

			'仕入先コード
			PO_BdStruct.SIRSK_CD = PO_ImpData("SIRSK_CD").ToString.Trim

			'備考
			PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim

			'備考２
			PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

			'チェック区分
			PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

			'課税区分
			PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()

			'納期を取得
			sNOUKI_YMD = PO_HdStruct.NOUKI_YMD

            ' 税率取得処理
            Dim resultZeiritu = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sNOUKI_YMD)
            ' The tax rate depends on the header's delivery date; the tax that follows is computed
            ' from KIN, so it relies on the amount being final.
            PO_BdStruct.ZEIRIT = resultZeiritu

            '税額_項目の自動算出
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
				AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
				blnErr = True
			End If
			'一括税
			PO_BdStruct.IKKATUZEI = 0

			'●伝票＿更新者
			PO_BdStruct.INPMAN = gstrInpMan

			'更新指示
			PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add


			' Any logged calculation error for this row turns the result into -50.
			If blnErr = True Then
				RET = -50
			Else
				RET = 0
			End If

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RET

	End Function

	''' <summary>
	''' Builds a line that carries only names, notes and the check mark; codes and tax category are
	''' empty and all quantities, prices, amounts and tax are 0, so no tax lookup or calculation
	''' runs.
	''' </summary>
	Private Function SetJyuBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, _
												  ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
												  ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd, _
												  ByVal PI_BodySeq As Integer, _
												  ByRef PO_ErrMsg As String) As Integer

		Dim RET As Integer = -255

		Try

			PO_ErrMsg = ""
			PO_BdStruct.Initialize()

			'削除チェック
			PO_BdStruct.DelChk = False

			'行番号
			PO_BdStruct.JMEI_SEQ = PI_BodySeq
			PO_BdStruct.LINE_NO = PI_BodySeq


			'伝票区分
			PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

			'出荷フラグ
			PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

			'倉庫コード
			PO_BdStruct.SOUKO_CD = ""

			'品名コード
			PO_BdStruct.HIN_CD = ""

			'品名１
			PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString

			'規格
			PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

			'ロット連番
			PO_BdStruct.LOT_RENBAN = 0
			'ロット№
			PO_BdStruct.LOT_NO = ""
			'ロット有効期限
			PO_BdStruct.SELL_BY_YMD = ""

			'商品種類コード
			PO_BdStruct.HIN_SYU_CD = ""

			'入数
			PO_BdStruct.IRI_SUR = 0
			'ケース数
			PO_BdStruct.CASE_SUR = 0
			'単位重量
			PO_BdStruct.TANI_JUR = 0
			'数量
			PO_BdStruct.SUR = 0
			'単位名称
			PO_BdStruct.TANI_NM = ""
			'重量
			PO_BdStruct.JUR = 0
			'単価
			PO_BdStruct.TANKA = 0
			'金額
			PO_BdStruct.KIN = 0
			'外貨単価
			PO_BdStruct.GAI_TANKA = 0
			'外貨金額
			PO_BdStruct.GAI_KIN = 0

			'仕入先コード
			PO_BdStruct.SIRSK_CD = ""

			'備考
			PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim

			'備考２
			PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

			'チェック区分
			PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

			'課税区分
			PO_BdStruct.KAZEI_CD = ""

			'納期
			PO_BdStruct.NOUKI_YMD = ""

			'税率
			PO_BdStruct.ZEIRIT = 0

			'税抜額
			PO_BdStruct.ZEIOFF = 0

			'税額
			PO_BdStruct.ZEI = 0

			'一括税
			PO_BdStruct.IKKATUZEI = 0

			'原価単価
			PO_BdStruct.GENTANKA = 0

			'原価税抜額
			PO_BdStruct.GEN_ZEIOFF = 0

			'●伝票＿更新者
			PO_BdStruct.INPMAN = gstrInpMan

			'更新指示
			PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

			' No calculation can be flagged here, so the result is 0 unless an exception leaves it
			' at -255.
			RET = 0

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RET

	End Function

#End Region

	'----------------------------------------------------------------------
	' ビジネスロジック層 (PO_HdStruct) の集計項目を更新する 
	'----------------------------------------------------------------------
	Private Function UpdateJyuStruct(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
									  ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, _
								   ByVal PI_MaxBodySeq As Integer, _
								   ByRef PO_ErrMsg As String) As Integer

		Dim RET As Integer = -255
		Dim BdStruct As CLS_D06_Jyu.gtypJyuBd = Nothing
		Dim IsDataUpdated As Boolean = False
		Dim denKuCd As String = ""
		' Line numbers for the appended tax lines start at gunyTAX_LAST_LINE_NO, independent of
		' the body lines' numbers.
		Dim WK_LINE_NO = gunyTAX_LAST_LINE_NO

		Try

			PO_ErrMsg = ""

			' A fresh list on every call stops totals from an earlier slip from accumulating into
			' this one.
			g_TotalByZeirit = New List(Of typTotalByZeirit)

			For idx As Integer = 0 To PO_HdStruct.Bd.Count - 1
				BdStruct = PO_HdStruct.Bd(idx)
				If AddToTotalByZeirit(BdStruct.KAZEI_CD, "", BdStruct.ZEIRIT, _
									  BdStruct.KIN, BdStruct.ZEIOFF, BdStruct.ZEI, _
									  False, "", _
									  PO_ErrMsg) <> 0 Then
					' If any line fails to aggregate, the method stops at once with -255 and the
					' callee's message, and no fractions are spread and no tax lines are added.
					Return RET
				End If
			Next

			' Only these three tax methods spread fractions; any other value skips straight to the
			' tax-line step, which acts only for the two external-tax methods.
			Select Case PO_HdStruct.TAX_PROC_FL
				Case genmTaxProcFl.DenUti
					If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
										 PO_HdStruct.TAX_HSU_FL, _
										 PO_ErrMsg, False) <> 0 Then
						Return RET
					End If
					IsDataUpdated = True
				Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
					If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
										 PO_HdStruct.TAX_HSU_FL, _
										 PO_ErrMsg, False) <> 0 Then
						Return RET
					End If
					IsDataUpdated = True
			End Select

			If IsDataUpdated = True Then
				For idx As Integer = 0 To g_TotalByZeirit.Count - 1
					' Zero-rate groups are skipped, so they never receive a fraction.
					If g_TotalByZeirit(idx).ZEIRIT <> 0 Then
						For jIdx As Integer = 0 To PO_HdStruct.Bd.Count - 1
							BdStruct = PO_HdStruct.Bd(jIdx)
							' Exit For limits each group's fraction to the first line whose
							' category and rate both match.
							If BdStruct.KAZEI_CD = g_TotalByZeirit(idx).KAZEI_CD AndAlso _
							BdStruct.ZEIRIT = g_TotalByZeirit(idx).ZEIRIT Then

								If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
									'伝票内税：端数税額を税抜額から税額へ振り替える
									BdStruct.ZEIOFF -= g_TotalByZeirit(idx).HasuuZei
									' Example: HasuuZei 1 on a line with ZEIOFF 1000 and ZEI 100
									' gives 999 and 101, so the line's total is unchanged.
									BdStruct.ZEI += g_TotalByZeirit(idx).HasuuZei
									BdStruct.IKKATUZEI = g_TotalByZeirit(idx).IKKATUZEI
								Else
									'伝票外税：端数税額を税額に加算する
									BdStruct.ZEI += g_TotalByZeirit(idx).HasuuZei
								End If
								' The adjusted line is assigned back into Bd, so the list holds
								' the new values.
								PO_HdStruct.Bd(jIdx) = BdStruct

								Exit For
							End If
						Next
					End If
				Next
			End If

			'税行を追加

			Select Case PO_HdStruct.GENKAKE_FL
				' Tax-line division code by GENKAKE_FL: 971 for Cash, 981 for Mae, 961 for any
				' other value.
				Case genmGenKakeFl.Cash
					denKuCd = "971"
				Case genmGenKakeFl.Mae
					denKuCd = "981"
				Case Else
					denKuCd = "961"
			End Select

			If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse _
			   PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then

				If g_TotalByZeirit.Count > 0 Then

					' Tax lines are appended in order of tax category, then rate, so their
					' numbering is stable.
					For Each TotalByZeirit As typTotalByZeirit In (From itm In g_TotalByZeirit Order By itm.KAZEI_CD, itm.ZEIRIT).ToArray
						'ゼロ税率のデータは除く
						If TotalByZeirit.ZEIRIT <> 0 Then

							'一旦クリア
							BdStruct.Initialize()

							' Initialize clears the values left from the previous loop. Example:
							' two nonzero groups with PI_MaxBodySeq 5 receive sequences 5 and 6;
							' the parameter is ByVal, so the caller's value is unchanged.
							BdStruct.JMEI_SEQ = PI_MaxBodySeq
							BdStruct.LINE_NO = WK_LINE_NO
							BdStruct.DENKU_CD = denKuCd
							BdStruct.HIN_CD = gunyZEI_CD
							BdStruct.HIN_NM1 = "消費税"
							BdStruct.HIN_SYU_CD = g_sHinSyuCd_Zei
							BdStruct.KAZEI_CD = TotalByZeirit.KAZEI_CD
							BdStruct.ZEIRIT = Convert.ToInt32(TotalByZeirit.ZEIRIT)
							BdStruct.IKKATUZEI = TotalByZeirit.IKKATUZEI
							BdStruct.INPMAN = gstrInpMan
							BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

							' The tax line joins the same Bd list after the body lines; only the
							' rate, category and IKKATUZEI carry group values.
							PO_HdStruct.Bd.Add(BdStruct)

							PI_MaxBodySeq += 1

							WK_LINE_NO += 1

						End If
					Next

				End If
			End If

			' Reached also when no tax lines are added, for example when the tax method is not
			' external or every group has a zero rate.
			RET = 0

		Catch ex As Exception

			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)

			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try

		Return RET

	End Function


End Module
