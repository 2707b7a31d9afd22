' Lays out and drives the two-row detail grid and the header area of the FRM_DR01_001 form.
' SpdMakeNamedStyle registers the named cell styles on spd1. SetSpdInfo fills m_SpdInfo with each
' field's column (Retu), row (Dan), style and new-row value, and derives the column counts.
' SpdInitialize reads those counts, so SetSpdInfo must run before it. DispSetting_By_DenpyoKinou
' turns fields off according to FK01 flags, and SubChangeMode switches the visible groups per
' mode, calling HideControls_On_GaikokuFl to show or hide the foreign-currency items. Each
' function returns 0 on success and -255 on failure, with the text in PO_ErrMsg.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model

Imports System.Data.SqlClient

Imports FK_Common.Win.Lib_Win_Fk
Imports FK_Common.Spd_Mei
Imports FK_Common.Sql_Mei
Imports FK_Common.Spd_Comm
Imports FK_Common.SpdComm2


Partial Public Class FRM_DR01_001
	Inherits FRM_COM01_001

#Region " 画面初期化"
	''' <summary>
	''' Registers twelve named styles one after another and stops at the first helper that returns
	''' nonzero. The names registered here are the ones SetSpdInfo later puts in CellStyleNm, so a
	''' new style name used there needs a matching registration here.
	''' </summary>
	Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "SpdMakeNamedStyle"	'本プロシージャ名

		'*************************************************
		'機能      : SPREAD関連の初期設定
		'              ・名前付きスタイルの登録
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework 4.5.2
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、<0=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値
		' Holds each helper's return code; any nonzero value is treated as failure.
		Dim not_use As Integer

		Try
			' Cleared first so the caller sees an empty message on success; the helpers get this
			' same ByRef variable, so whatever they write into it is what the caller receives.
			PO_ErrMsg = ""

			'----------------------
			'スプレッドのスタイル登録
			'----------------------

			'チェックボックス（全体で１つ）
			not_use = SpdComm.AddNamedStyle_CheckBox(spd1 _
													, C_STYLENAME_CHK, PO_ErrMsg, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Center _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center)
			' The jump skips ret_func = 0, so the function returns -255 and no later style is
			' registered.
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'文字列型（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Text(spd1 _
													, C_STYLENAME_TEXT, PO_ErrMsg, 255, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Left _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'文字列型中央寄せ（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Text(spd1 _
													, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Center _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'文字列型右寄せ（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Text(spd1 _
													, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'日付型（全体で１つ）
			not_use = SpdComm.AddNamedStyle_DateTime(spd1 _
													, C_STYLENAME_YMD, PO_ErrMsg _
													, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Center _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'整数型（金額）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_KIN, 0 _
													, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			' The amount style has 0 decimal places and accepts values up to eleven nines either
			' side of zero.
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'整数型（一般）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_INTEGER, 0 _
													, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			' The general integer style has a narrower range of nine nines and passes False where
			' the other numeric styles pass True.
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'小数点数型（数量）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP _
													, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			' Decimal places come from FK01.gKetaSUR_SYOSU_DISP, read once at the moment the style
			' is registered.
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'小数点数型（重量）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP _
													, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'小数点数型（単価）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP _
													, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'小数点数型（外貨・単価）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_GAI_TANKA, FK01.gKetaTANKA_SYOSU_DISP _
													, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			' The foreign unit price reuses the domestic unit-price decimal setting,
			' gKetaTANKA_SYOSU_DISP.
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			'小数点数型（外貨・金額）（全体で１つ）
			not_use = SpdComm.AddNamedStyle_Currency(spd1 _
													, C_STYLENAME_GAI_KIN, 0 _
													, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True _
													, FarPoint.Win.Spread.CellHorizontalAlignment.Right _
													, FarPoint.Win.Spread.CellVerticalAlignment.Center _
													, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
			If not_use <> 0 Then GoTo If_Err			'エラーならば、ここで終了

			' Reached only when all twelve registrations returned 0.
			ret_func = 0
		Catch ex As Exception
			' Frame 0 of a StackTrace built here is this method, so the message ends with the
			' class name and the method name.
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

' Both the error jumps and normal completion end here; ret_func alone tells them apart.
If_Err:
		Return ret_func

	End Function

	''' <summary>
	''' Places every data field on a grid of two rows per record: Retu is the column and Dan is the
	''' row (0 or 1). Displayed fields 0 to 27 are set in the first loop and the hidden Dummy field
	''' in the second. Any fldId value without a Case branch stops the function with -255 and a
	''' message.
	''' </summary>
	Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "SetSpdInfo"	'本プロシージャ名

		'*************************************************
		'機能      : SPREAD項目情報の設定
		'              ・列数や数項目の定義
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework 4.8
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、<0=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値

		Try
			PO_ErrMsg = ""

			'-------------------------------
			'スプレッドのコレクション数決定
			'-------------------------------

			With m_SpdInfo
				' The Dan values assigned below are only 0 and 1, matching this setting.
				.DanSuu = 2		'段数（1～6の範囲内）
				' Both counts start at 0 so that the loop raises them to the furthest column any
				' displayed field reaches.
				.ColCnt_Dsp = 0	'列数（表示してる項目数と一致している場合ColCnt_All変数を同じ値にしても良い）
				.ColCnt_All = 0	'列数（結合などを行わず表示されている項目のみで計算している場合、ColCnt_Dsp変数と同じ値にしても良い）
				' Fld is indexed by fldId values. The first loop expects the displayed members to
				' be 0 to FldCnt_Dsp - 1, and Dummy to fall within FldCnt_All.
				.FldCnt_Dsp = 28	'データフィールド数（表示分）
				.FldCnt_All = 29	'データフィールド数（非表示も含む）
				' Fld gets indices 0 to 28, one for each fldId value used below.
				ReDim .Fld(.FldCnt_All - 1)
				.BlankCellStyleNm = C_STYLENAME_TEXT	'空白部分のスタイルネーム
				.BlankCellValue = ""					'空白部分の値
			End With


			'-------------------------------
			'データフィールド情報の設定
			'-------------------------------

			For intI As Integer = 0 To m_SpdInfo.FldCnt_Dsp - 1
				' Each element is reset before use, so only the settings made below and in the
				' Case branch apply.
				With m_SpdInfo.Fld(intI)
					.Initialize()
					' Nm is the enum member's own name, so renaming a fldId member also changes
					' Nm.
					.Nm = CType(intI, fldId).ToString
					.IsDisp = True
					' Every displayed field starts as skippable and not editable on a new row;
					' only BIKOU, BIKOU2 and CHECK_MK turn CanEditAsNewRow back on.
					.IsSkip = True
					.CanEditAsNewRow = False
					' Position comes only from Retu and Dan, not from the order of the branches.
					' Most columns hold a pair, for example HIN_CD in row 0 and HIN_NM1 in row 1
					' of column 2.
					Select Case intI
						Case fldId.LOSS_FL
							.Retu = 0
							.Dan = 0
							' LOSS_FL is the only field spanning both rows, and no other field is
							' put in column 0.
							.RowSpan = 2
							.CellStyleNm = C_STYLENAME_CHK
							.ValueAsNewRow = False
						Case fldId.DENKU_RM
							.Retu = 1
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.JYU_SUMI_FL
							.Retu = 1
							.Dan = 1
							.CellStyleNm = C_STYLENAME_CHK
							.ValueAsNewRow = False
						Case fldId.HIN_CD
							.Retu = 2
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.HIN_NM1
							.Retu = 2
							.Dan = 1
							' Spanning columns 2 and 3 in row 1 leaves column 3 row 0 as the only
							' free cell there, which KIKAKU takes.
							.ColSpan = 2
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.KIKAKU
							.Retu = 3
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.G_TANKA_FL
							.Retu = 4
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.TANKA_FL
							.Retu = 4
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = 0
						Case fldId.IRI_SUR
							.Retu = 5
							.Dan = 0
							' The entry and case counts use the zero-decimal amount style rather
							' than the quantity style.
							.CellStyleNm = C_STYLENAME_KIN
							.ValueAsNewRow = 0D
						Case fldId.CASE_SUR
							.Retu = 5
							.Dan = 1
							.CellStyleNm = C_STYLENAME_KIN
							.ValueAsNewRow = 0D
						Case fldId.JUR
							.Retu = 6
							.Dan = 0
							.CellStyleNm = C_STYLENAME_JUR
							.ValueAsNewRow = 0D
						Case fldId.JUR_TANI_NM
							.Retu = 7
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						' SUR sits under JUR in column 6, and its unit name sits under JUR's unit
						' name in column 7.
						Case fldId.SUR
							.Retu = 6
							.Dan = 1
							.CellStyleNm = C_STYLENAME_SUR
							.ValueAsNewRow = 0D
						Case fldId.TANI_NM
							.Retu = 7
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.GAI_TANKA
							.Retu = 8
							.Dan = 0
							.CellStyleNm = C_STYLENAME_GAI_TANKA
							.ValueAsNewRow = 0D
						Case fldId.GAI_KIN
							.Retu = 8
							.Dan = 1
							.CellStyleNm = C_STYLENAME_GAI_KIN
							.ValueAsNewRow = 0D
						Case fldId.GENTANKA
							.Retu = 9
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TANKA
							.ValueAsNewRow = 0D
						Case fldId.GEN_ZEIOFF
							.Retu = 10
							.Dan = 0
							.CellStyleNm = C_STYLENAME_KIN
							.ValueAsNewRow = 0D
						Case fldId.TANKA
							.Retu = 9
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TANKA
							.ValueAsNewRow = 0D
						Case fldId.KIN
							.Retu = 10
							.Dan = 1
							.CellStyleNm = C_STYLENAME_KIN
							.ValueAsNewRow = 0D
						Case fldId.BIKOU
							.Retu = 11
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
							.CanEditAsNewRow = True
						Case fldId.BIKOU2
							.Retu = 11
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
							.CanEditAsNewRow = True
						Case fldId.CHECK_MK
							.Retu = 12
							.Dan = 0
							.CellStyleNm = C_STYLENAME_CHK
							.ValueAsNewRow = False
							.CanEditAsNewRow = True
						Case fldId.KAZEI_RM
							.Retu = 12
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.SIRSK_CD
							.Retu = 13
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.SIRSK_RM
							.Retu = 13
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.SOUKO_CD
							.Retu = 14
							.Dan = 0
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						Case fldId.SOUKO_RM
							.Retu = 14
							.Dan = 1
							.CellStyleNm = C_STYLENAME_TEXT
							.ValueAsNewRow = ""
						' Reached when a fldId value below FldCnt_Dsp has no branch, for example
						' after a member is added to the enum; the function then returns -255 with
						' this message.
						Case Else
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + C_CRLF + _
										"fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
							GoTo If_Err
					End Select

					' ColCnt_Dsp ends as the furthest Retu + ColSpan over all displayed fields.
					' HIN_NM1 at Retu 2 with ColSpan 2 needs at least 4 columns, for example.
					If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
						m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
						m_SpdInfo.ColCnt_All = .Retu + .ColSpan
					End If
				End With
			Next
			' Hidden fields go to the right of the displayed columns, two per column (Dan 0, then
			' 1). With only Dummy it lands in column ColCnt_Dsp, row 0, so ColCnt_All becomes
			' ColCnt_Dsp + 1.
			Dim intCol, intDan As Integer
			' Hidden fields start one column past the last displayed column.
			intCol = m_SpdInfo.ColCnt_Dsp
			' Starts at -1 so the first increment gives row 0.
			intDan = -1
			' The range holds one value; adding hidden fields needs a wider range here and a
			' larger FldCnt_All.
			For intI As Integer = fldId.Dummy To fldId.Dummy
				intDan += 1
				' With three hidden fields the trace would be: column ColCnt_Dsp row 0, the same
				' column row 1, then the next column row 0.
				If intDan > 1 Then
					intDan = 0
					intCol += 1
				End If
				With m_SpdInfo.Fld(intI)
					.Initialize()
					.Nm = CType(intI, fldId).ToString
					.Retu = intCol		'列Idx
					.Dan = intDan		'段数
					.IsDisp = False
					.IsSkip = True
					.CanEditAsNewRow = False
					Select Case intI
						Case fldId.Dummy
							.CellStyleNm = C_STYLENAME_INTEGER
							.ValueAsNewRow = 0
						Case Else
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + C_CRLF + _
										"fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
							GoTo If_Err
					End Select

					If .Retu + 1 > m_SpdInfo.ColCnt_All Then
						m_SpdInfo.ColCnt_All = .Retu + 1
					End If
				End With
			Next

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

If_Err:
		Return ret_func

	End Function

	''' <summary>
	''' Passes a list of guide keys to CtlDef.SetShortcuts unless cDebug is defined at compile time.
	''' In a debug build no shortcut set-up is done here and the function still returns 0.
	''' </summary>
	Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "SetShortcutsAll"	'本プロシージャ名

		'*************************************************
		'機能      : ショートカットキーの一括設定
		'              
		'              
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework4.8
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、・0=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値
		' The keys in this list are the ones for which the guide is shown.
		Dim arrKeysForDisp As New List(Of String)	'ガイド表示対象キーの配列

		Try
			PO_ErrMsg = ""
			'-----------------------------------------------------------------------------
			'本番実行時には、ガイドを表示させるショートカット設定コントロールを追加する
			'※ただし、「戻る（Esc）」「一覧表示（F1）」は必須
			'-----------------------------------------------------------------------------

			arrKeysForDisp.Clear()

			'--------------------------------
			'ショートカットキーコントロール一括設定
			'--------------------------------
#If Not cDebug Then
			' False is passed as the last argument; the key array is built from the list at this
			' call.
			CtlDef.SetShortcuts(Me, GcShortcut1, arrKeysForDisp.ToArray, False)	'本番実行時は、ガイドに表示させるキーを指定する
#Else
#End If

			'-----------------------------------------------------------------------
			'設定完了
			'-----------------------------------------------------------------------

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

		Return ret_func

	End Function

	''' <summary>
	''' Sets the caption above KIKAKU and, when the warehouse or entry/case use flags are not Ari,
	''' marks those fields IsYuko and IsDisp False and blanks their header cells. Cells are found
	''' through Dan and Retu in m_SpdInfo, so SetSpdInfo must have run first.
	''' </summary>
	Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "DispSetting_By_DenpyoKinou"	'本プロシージャ名

		'*************************************************
		'機能      : 伝票機能の区分に応じた表示切替
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework 4.5.2
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、0以外=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値

		Try
			PO_ErrMsg = ""

			With m_SpdInfo.Fld(fldId.KIKAKU)
				' The column header is addressed by the same (row, column) as the data field, so
				' the KIKAKU caption goes to header row 0 of column 3.
				spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
			End With
			' SOUKO_CD and SOUKO_RM share column 14, and GAI_TANKA and GAI_KIN share column 8.
			' SpdInitialize hides a column only when every field in it has IsDisp False, and only
			' if this has run before it; otherwise the headers are just blanked.
			If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
				With m_SpdInfo.Fld(fldId.SOUKO_CD)
					.IsYuko = False
					.IsDisp = False
					' Only the header text is cleared; column visibility is left to SpdInitialize.
					spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
				End With
				With m_SpdInfo.Fld(fldId.SOUKO_RM)
					.IsYuko = False
					.IsDisp = False
					spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
				End With
			End If

			' IRI_SUR and CASE_SUR share column 5, so both are turned off together.
			If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then
				With m_SpdInfo.Fld(fldId.IRI_SUR)
					.IsYuko = False
					.IsDisp = False
					spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
				End With
				With m_SpdInfo.Fld(fldId.CASE_SUR)
					.IsYuko = False
					.IsDisp = False
					spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
				End With
			End If

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

		Return ret_func

	End Function

	''' <summary>
	''' Makes two passes over the direct children of pnlHd whose runtime type name is exactly
	''' "Panel". The first shows a panel only if at least one of its children reports Visible. The
	''' second takes the lowest bottom edge among visible panels and sets grpHd to that plus 37.
	''' Example: a visible panel at Top 40 with Height 60 gives MaxY 100 and a group height of 137.
	''' </summary>
	Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "ShrinkHeaderPanel"	'本プロシージャ名

		'*************************************************
		'機能      : 表示範囲内のコントロールの収まるようにパネルの高さを変更する
		'              
		'              
		'動作環境  : Windows7 , .NET Framework4.8
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、0以外=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値
		Dim ctrlSec As Windows.Forms.Control = New Windows.Forms.Control		'他クラスの定数等を同一クラスから呼び出すための方便
		Dim ctrlPnl As Windows.Forms.Control = New Windows.Forms.Control		'他クラスの定数等を同一クラスから呼び出すための方便

		Try
			PO_ErrMsg = ""

			'パネルごとに表示するコントロールがある場合は、パネルを表示する
			For Each ctrlPnl In pnlHd.Controls
				' Matching the name rather than the type means a class derived from Panel under
				' another name is not counted.
				If ctrlPnl.GetType.Name = "Panel" Then
					Dim blnExistControl As Boolean = False
					For Each ctrlSec In ctrlPnl.Controls
						' Control.Visible reads False when an ancestor is hidden, so a child of a
						' panel that is already hidden reads as not visible here.
						If ctrlSec.Visible() Then
							blnExistControl = True
							Exit For
						End If
					Next
					If Not blnExistControl Then
						ctrlPnl.Visible = False
					Else
						ctrlPnl.Visible = True
					End If
				End If
			Next

			'表示するパネルの最大値を算出する
			Dim MaxY As Integer = 0
			' Uses the visibility just set in the first pass.
			For Each ctrlPnl In pnlHd.Controls
				If ctrlPnl.GetType.Name = "Panel" And ctrlPnl.Visible() Then
					Dim ctl As Windows.Forms.Control = ctrlPnl
					If ctl.Top + ctl.Height > MaxY Then
						MaxY = ctl.Top + ctl.Height
					End If
					ctl = Nothing
				End If
			Next

			''最後に、下部の隙間と画面上のヘッダ部分（ClientSize.Height）の差だけグループボックスの高さ変更を行う
			grpHd.Height = MaxY + 37

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

		Return ret_func

	End Function

	''' <summary>
	''' Shows foreign-currency items only for Soto. That covers the pnlHd panels tagged "海外", the
	''' grid column of GAI_TANKA and the foreign total labels; the discount-sum labels are shown in
	''' the opposite case. Afterwards grpHd is resized in the same way as in ShrinkHeaderPanel. The
	''' remark above requires that this run only once all header controls are in place.
	''' </summary>
	Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, _
											  ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "HideControls_On_GaikokuFl"	'本プロシージャ名

		'*************************************************
		'機能      : 国内・国外区分に応じて使用しないコントロールは非表示にする
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework 4.8
		'引数      : PI_GaikokuFl  -(I) 国内・国外区分
		'          : PO_ErrMsg     -(O) エラーメッセージ
		'返り値    : 0=正常、0以外=異常
		'備考      : ※すべてのコントロールがそろっていない段階でパネルの高さを変更すると
		'              壊れるので、表示するコントロールがそろう段階で行う必要がある。
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値

		Try
			PO_ErrMsg = ""

			' Any value other than Soto hides the foreign-currency items.
			Dim blnIsVisible As Boolean = PI_GaikokuFl = FKDef.genmGaikokuFl.Soto	'外貨項目を表示するフラグ

			For Each ctrl As Windows.Forms.Control In pnlHd.Controls
				If TypeOf ctrl Is Windows.Forms.Panel = True Then
					' A panel with no Tag or a different Tag never matches and is left as it is.
					If CStr(ctrl.Tag) = "海外" Then
						ctrl.Visible = blnIsVisible
					End If
				End If
			Next

			' Hiding the column of GAI_TANKA also hides GAI_KIN, which has the same Retu.
			With m_SpdInfo.Fld(fldId.GAI_TANKA)
				' Column 8 for GAI_TANKA as set in SetSpdInfo.
				With spd1_Main.Columns(.Retu)
					.Visible = blnIsVisible
				End With
			End With
			lblGokeiGaika_Title.Visible = blnIsVisible
			lblGokeiGaika.Visible = blnIsVisible

			' The foreign total labels and the discount-sum labels are never shown together.
			lblNebikiSum_Title.Visible = Not blnIsVisible
			lblNebikiSum.Visible = Not blnIsVisible

			'非表示によって空いた隙間をなくすため枠組み（パネル）の高さを変更する
			Dim MaxY As Integer = 0
			For Each ctrlPnl As Windows.Forms.Control In pnlHd.Controls
				' TypeOf also accepts classes derived from Panel, unlike the type-name check in
				' ShrinkHeaderPanel.
				If TypeOf ctrlPnl Is Windows.Forms.Panel = True Then
					If ctrlPnl.Visible AndAlso ctrlPnl.Top + ctrlPnl.Height > MaxY Then
						MaxY = ctrlPnl.Top + ctrlPnl.Height
					End If
				End If
			Next

			' Example: if the lowest visible panel ends at 120, the group height becomes 157.
			grpHd.Height = MaxY + 37	'最後に、下部の隙間と画面上のヘッダ部分（ClientSize.Height）の差だけグループボックスの高さ変更を行う

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

		Return ret_func

	End Function

	''' <summary>
	''' Sets up spd1 and the sheet spd1_Main for read-only, single-cell selection with fixed sizes.
	''' It sizes the sheet to ColCnt_All, hides the columns of hidden fields, then hides each
	''' displayed column that no IsDisp field covers. For example, after DispSetting_By_DenpyoKinou
	''' has turned off SOUKO_CD and SOUKO_RM, column 14 has no displayed field and is hidden.
	''' </summary>
	Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

		Const C_MY_PRO_NM As String = "SpdInitialize"	'本プロシージャ名

		'*************************************************
		'機能      : スプレッドの初期化
		'              
		'              
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework4.8
		'引数      : PO_ErrMsg -(O)エラーメッセージ
		'返り値    : 0=正常、0以外=異常
		'備考      : 
		'*************************************************

		Dim ret_func As Integer = -255	'関数の返り値

		Try
			PO_ErrMsg = ""


			'タブの表示方法を設定する
			spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
			'スプレッドのドッキング
			spd1.Dock = DockStyle.Fill
			'フォーカスインジケータを設定する
			SpdComm.SetFocusIndicator(spd1)
			'インプットマップを日本語入力ＯＮ、テンキーのENTERキーを有効にする
			SpdComm.ChangeInputmap(spd1)
			'選択範囲の表示設定
			spd1.SelectionBlockOptions = SelectionBlockOptions.None
			'シートの各設定
			With spd1_Main
				'セル参照形式を設定（R,C or A1形式）
				.ReferenceStyle = Model.ReferenceStyle.R1C1
				'コマンドの設定
				.SelectionPolicy = SelectionPolicy.Single
				.SelectionUnit = SelectionUnit.Cell
				.OperationMode = OperationMode.ReadOnly
				' An index of -1 applies the setting to all columns, and in the lines below to all
				' rows.
				.Columns(-1).Resizable = False
				.RowHeader.Columns(-1).Resizable = False
				.Rows.Default.Height = 20
				.Rows(-1).Resizable = False
				.ColumnHeader.Rows(-1).Resizable = False
				'列数設定
				.ColumnCount = m_SpdInfo.ColCnt_All		'列数は、結合などを行わず表示されている項目のみで計算している場合は、ColCnt_Dspプロパティと同じ値にする
				'表示分の列数を超えた分の列を非表示にする
				.Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
			End With
			' Sized to the displayed columns; SetSpdInfo derives ColCnt_Dsp as the largest Retu +
			' ColSpan, so every displayed field's columns fit in it.
			Dim blnColIsDisp(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
			For intJ As Integer = 0 To blnColIsDisp.Length - 1
				blnColIsDisp(intJ) = False
			Next
			' Stops before Dummy. Fields from there on sit in the columns already hidden above.
			For intI As Integer = 0 To fldId.Dummy - 1
				With m_SpdInfo.Fld(intI)
					If .IsDisp = True Then
						' Marks every column a field spans, so HIN_NM1 marks columns 2 and 3.
						For intJ As Integer = .Retu To .Retu + .ColSpan - 1
							blnColIsDisp(intJ) = True
						Next
					End If
				End With
			Next
			' A column is hidden only when no displayed field in either row covers it. A field
			' covering a column through ColSpan, such as HIN_NM1 over column 3, keeps that column
			' visible.
			For intI As Integer = 0 To blnColIsDisp.Length - 1
				If blnColIsDisp(intI) = False Then
					spd1_Main.Columns(intI).Visible = False
				End If
			Next

			ret_func = 0
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		End Try

		Return ret_func

	End Function

#End Region

#Region " モード遷移処理"
	''' <summary>
	''' Sets Enabled and Visible on grpKey, grpHd, grpBd and pnlRireki, shows or hides the two
	''' maintenance labels, and sets the F6 state for the mode. InitErr hides everything. KeyInp
	''' shows only the key group with its inputs enabled. RirekiDsp shows everything with the key
	''' inputs locked and F6 usable. QuickDsp is like RirekiDsp but hides pnlRireki and takes F6 out
	''' of use. Any error is reported in a message box rather than returned.
	''' </summary>
	Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

		Const C_MY_PRO_NM As String = "SubChangeMode"	'本プロシージャ名

		'*************************************************
		'機能      : モードの変更を行う
		'              
		'              
		'              
		'              
		'              
		'動作環境  : Windows7 , .NET Framework4.8
		'引数      : PI_Mode -(I)モード
		'返り値    : なし
		'備考      : 
		'*************************************************

		Dim my_errmsg As String = ""

		Try
			Select Case PI_Mode
				Case MyMode.InitErr
					With grpKey
						.Enabled = False
						.Visible = False
					End With
					With grpHd
						.Enabled = False
						.Visible = False
					End With
					With grpBd
						.Enabled = False
						.Visible = False
					End With
					With pnlRireki
						.Enabled = False
						.Visible = False
					End With
					lblMntPgId.Visible = False
					lblMntPcNm.Visible = False
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

				Case MyMode.KeyInp
					With grpKey
						.Enabled = True
						.Visible = True
						' The key group stays enabled in every mode except InitErr; editing of its
						' inputs is switched through pnlKey's children instead.
						SetChildCtrlEnabled(CType(pnlKey, Windows.Forms.Control), True)
					End With
					With grpHd
						.Enabled = False
						.Visible = False
					End With
					With grpBd
						.Enabled = False
						.Visible = False
					End With
					With pnlRireki
						.Enabled = False
						.Visible = False
					End With
					lblMntPgId.Visible = False
					lblMntPcNm.Visible = False
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

				Case MyMode.RirekiDsp
					With grpKey
						.Enabled = True
						.Visible = True
						SetChildCtrlEnabled(CType(pnlKey, Windows.Forms.Control), False)
					End With
					With grpHd
						.Enabled = True
						.Visible = True
					End With
					' Runs after grpHd is made visible so the header controls are in place. On
					' failure, Exit Sub leaves grpBd, pnlRireki, the labels, F6 and m_Mode
					' unchanged, and the Finally block still shows the message.
					If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, my_errmsg) <> 0 Then Exit Sub
					With grpBd
						.Enabled = True
						.Visible = True
					End With
					With pnlRireki
						.Enabled = True
						.Visible = True
					End With
					lblMntPgId.Visible = True
					lblMntPcNm.Visible = True
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

				Case MyMode.QuickDsp
					With grpKey
						.Enabled = True
						.Visible = True
						SetChildCtrlEnabled(CType(pnlKey, Windows.Forms.Control), False)
					End With
					With grpHd
						.Enabled = True
						.Visible = True
					End With
					If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, my_errmsg) <> 0 Then Exit Sub
					With grpBd
						.Enabled = True
						.Visible = True
					End With
					With pnlRireki
						.Enabled = False
						.Visible = False
					End With
					lblMntPgId.Visible = True
					lblMntPcNm.Visible = True
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

				' No control is changed for an unknown mode; only the message is prepared.
				Case Else
					my_errmsg = "入力パラメータが不正です。" + C_CRLF + _
								"PI_Mode = " + CStr(PI_Mode) + "  SubChangeModeプロシージャ"

			End Select

			' Also runs after Case Else, so m_Mode takes PI_Mode in every case except an exception
			' or the Exit Sub above.
			m_Mode = PI_Mode
		Catch ex As Exception
			Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			my_errmsg = ex.Message + C_CRLF2 + st.GetMethod.ReflectedType.ToString + C_CRLF + st.GetMethod.Name
		Finally
			' Runs on Exit Sub as well as after an exception or an unknown mode, so each of these
			' shows one message box.
			If my_errmsg <> "" Then
				MessageBox.Show(my_errmsg, "見積更新履歴照会" _
					, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

#End Region

End Class
