' Shows one payee's payment summary from the DataRow passed to the constructor, plus a grid of
' that payee's slip lines with a subtotal row after each slip. Window state, size and position are
' read from the program's INI file when the form opens and written back when it closes. The
' constructor calls MDL_FK26_SIHA.FK26_GetData_Meisai and then ShowData, which reads the lines
' from MDL_FK26_SIHA.Details. Double-clicking a grid row checks permissions and launches the
' purchase or payment entry program for that slip. It then calls ReadPgHandle repeatedly until
' that program appears in the active-program table.
Option Strict On
Option Explicit On

Public Class FRM_FK26_SIHA

#Region "定数・列挙定義"
	''' <summary>
	''' Zero-based column positions of spd1_Sheet1, used as indexes in Columns and Cells.
	''' </summary>
	Private Enum enmCol
		DenBnrCd
		DataNo
		Ymd
		DenNo
		DenkuNm
		Hinmei
		Kazei
		Zeirit
		Sur
		Tanka
		SirKin
		ShaKin
		SirskRm
		ListEnd
	End Enum
#End Region

	''' <summary>
	''' Payee summary row from the caller; ShowData reads the code, names and amount columns from
	''' it.
	''' </summary>
	Private m_sihskDr As DataRow

	Public Sub New(ByRef PI_SihskDr As DataRow)

		InitializeComponent()
		Dim strMsg As String = ""
		Dim strWork As String = ""
		Dim ret As Integer = 0

		Try

			'位置やサイズを復元する
			If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And _
			   strWork <> "" Then
				' WindowState is saved as the enum's integer text, so it is compared with CStr of
				' the enum value. Size and position are restored only for Normal. Because the
				' conditions use And, both sides are evaluated, and CInt of non-numeric text
				' throws into the Catch below.
				If CStr(FormWindowState.Maximized) = strWork Then
					Me.WindowState = FormWindowState.Maximized
				ElseIf CStr(FormWindowState.Normal) = strWork Then
					If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And _
					   strWork <> "" Then
						Me.Width = CInt(strWork)
					End If
					If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And _
					   strWork <> "" Then
						Me.Height = CInt(strWork)
					End If
					If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And _
					   strWork <> "" Then
						Me.Top = CInt(strWork)
					End If
					If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And _
					   strWork <> "" Then
						Me.Left = CInt(strWork)
					End If
				End If
			End If

			SpreadGrid.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
			'スプレッドの設定
			SpdComm.SetFocusIndicator(SpreadGrid)
			SpdComm.ChangeInputmap(SpreadGrid)

			spd1_Sheet1.Columns.Default.Resizable = True
			spd1_Sheet1.Rows.Default.Resizable = False
			m_sihskDr = PI_SihskDr

			'支払明細のデータ取得
			ret = MDL_FK26_SIHA.FK26_GetData_Meisai(CStr(m_sihskDr("SIHSK_CD")), strMsg)
			' On a negative result ShowData is skipped; any message the call put in strMsg is
			' shown in Finally.
			If ret < 0 Then
				Exit Sub
			End If

			ShowData()

		Catch ex As Exception
			Dim objStack As New StackTrace()
			strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

		Finally
			' Any message, whether from the data fetch or an exception, also sets DialogResult to
			' Abort so the caller can tell the form did not load.
			If strMsg <> "" Then
				MessageBox.Show(strMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Me.DialogResult = System.Windows.Forms.DialogResult.Abort
			End If
		End Try

	End Sub

	''' <summary>
	''' Saves the current values even when maximized; on reopen only a Normal state reads the size
	''' and position back.
	''' </summary>
	Private Sub FRM_FK26_SIHA_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		'位置やサイズを記録する
		Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
		Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
		Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
		Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
		Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
	End Sub

	Private Sub FRM_FK26_SIHA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

	End Sub

	''' <summary>
	''' [閉じる]ボタンクリック処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

		Dim strMsg As String = ""

		Try

			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()

		Catch ex As Exception
			Dim objStack As New StackTrace()
			strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

		Finally
			If strMsg <> "" Then
				MessageBox.Show(strMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' [キャンセル]ボタンクリック処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Returns -255 unless the whole grid is built, and 0 on success; cancelling or an exception
	''' leaves -255 and a message.
	''' </summary>
	Private Function ShowData() As Integer

		Dim strMsg As String = ""

		ShowData = -255

		Try
			Dim row As DataRow = Nothing

			lblSimeYmd.Text = Com06.Com06_DayFmt(MDL_LS11_Main.m_Joken.SimeYmd)

			lblSihskCd.Text = CStr(m_sihskDr("SIHSK_CD"))
			lblSihskNm1.Text = CStr(m_sihskDr("SIHSK_NM1"))
			lblSihskNm2.Text = CStr(m_sihskDr("SIHSK_NM2"))

			'前回支払残
			lblZenkai.BackColor = CtlDef.lockedBackColor
			' Previous balance is the sum of ST_SHZN_KIN and ZENKAI.
			lblZenkai.Text = Com06.ToCurrency(CDec(m_sihskDr("ST_SHZN_KIN")) + CDec(m_sihskDr("ZENKAI")))

			'今回支払額
			lblKonkaiPay.BackColor = CtlDef.lockedBackColor
			lblKonkaiPay.Text = Com06.ToCurrency(CDec(m_sihskDr("SIH_KIN")))

			'繰越
			lblKurikosi.BackColor = CtlDef.lockedBackColor
			lblKurikosi.Text = Com06.ToCurrency(CDec(m_sihskDr("KURIKOSI")))

			lblKonkaiSir_Nuki.BackColor = CtlDef.lockedBackColor

			' Purchase amount before tax is SIR_KIN minus IKKATUZEI, e.g. 11000 - 1000 = 10000.
			lblKonkaiSir_Nuki.Text = Com06.ToCurrency(CDec(m_sihskDr("SIR_KIN")) - CDec(m_sihskDr("IKKATUZEI")))

			'今回消費税額
			lblKonkaiZei.BackColor = CtlDef.lockedBackColor
			lblKonkaiZei.Text = Com06.ToCurrency(CDec(m_sihskDr("IKKATUZEI")))

			'今回仕入額
			lblKonkaiSir.BackColor = CtlDef.lockedBackColor
			lblKonkaiSir.Text = Com06.ToCurrency(CDec(m_sihskDr("SIR_KIN")))

			'今回支払残
			lblKonkaiZan.BackColor = CtlDef.lockedBackColor
			lblKonkaiZan.Text = Com06.ToCurrency(CDec(m_sihskDr("KONZAN")))

			'事業所
			lblJigyoRm.BackColor = CtlDef.lockedBackColor
			lblJigyoRm.Text = CStr(m_sihskDr("JIGYOU_RM"))

			With spd1_Sheet1

				'伝票分類・データ番号・仕入先略名は非表示
				.Columns(enmCol.DenBnrCd).Visible = False
				.Columns(enmCol.DataNo).Visible = False
				' The supplier short-name column starts hidden and is shown only if two adjacent
				' lines have different SIRSK_CD (see inside the loop).
				.Columns(enmCol.SirskRm).Visible = False

				' Clearing first drops old rows. Subtotal rows are inserted with AddRows, so the
				' final count is the number of lines plus the number of slips.
				.RowCount = 0
				.RowCount = MDL_FK26_SIHA.Details.Rows.Count

				DirectCast(.Columns(enmCol.Sur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = gKetaSUR_SYOSU_DISP
				DirectCast(.Columns(enmCol.Tanka).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = gKetaTANKA_SYOSU_DISP

				' row_BLine is the grid row being written; it runs ahead of i by the number of
				' subtotal rows already inserted. For lines with DATA_NO 5,5,7, grid rows become
				' 0,1 for slip 5, a subtotal at 2, slip 7 at 3, and the final subtotal at 4.
				Dim row_BLine As Integer = 0
				Dim decDenSumKin_BLine As Decimal = 0

				For i As Integer = 0 To MDL_FK26_SIHA.Details.Rows.Count - 1

					row = MDL_FK26_SIHA.Details.Rows(i)

					'仕入先が変わった場合は仕入先略名を表示する
					If i <> 0 Then
						If CStr(MDL_FK26_SIHA.Details.Rows(i - 1).Item("SIRSK_CD")) <> CStr(MDL_FK26_SIHA.Details.Rows(i).Item("SIRSK_CD")) Then
							.Columns(enmCol.SirskRm).Visible = True

						End If
					End If

					' Date, slip number and short name are written only on the first line of each
					' slip, i.e. the first line overall or when DATA_NO changes.
					If i = 0 Then
						'先頭行の時はそのままセット
						.Cells(row_BLine, enmCol.Ymd).Text = Com06.Com06_DayFmt(CStr(row.Item("DEN_YMD")))
						.Cells(row_BLine, enmCol.DenNo).Text = CStr(row.Item("DEN_NO"))
						.Cells(row_BLine, enmCol.SirskRm).Text = CStr(row.Item("SIRSK_RM"))
					Else
						'２行目以降の時は伝票頭SEQが前行と異なった場合のみ
						'前行の伝票計を集計して伝票計行を追加しデータをセット
						If CInt(MDL_FK26_SIHA.Details.Rows(i - 1).Item("DATA_NO")) <> _
								CInt(MDL_FK26_SIHA.Details.Rows(i).Item("DATA_NO")) Then
							' The subtotal takes the previous line's classification and DATA_NO,
							' so double-clicking it also opens that slip.
							.AddRows(row_BLine, 1)

							'伝票計行の色を設定
							.Rows(row_BLine).BackColor = Color.LightGray
							.Rows(row_BLine).ForeColor = Color.Blue

							.Cells(row_BLine, enmCol.DenBnrCd).Value = _
								CStr(MDL_FK26_SIHA.Details.Rows(i - 1).Item("DEN_BNR_CD"))
							.Cells(row_BLine, enmCol.DataNo).Value = _
								CInt(MDL_FK26_SIHA.Details.Rows(i - 1).Item("DATA_NO"))
							.Cells(row_BLine, enmCol.Hinmei).Text = "伝票計"

							' A classification of "1" puts the subtotal in the purchase amount
							' column; anything else uses the payment column.
							If CStr(.Cells(row_BLine, enmCol.DenBnrCd).Value) = "1" Then
								.Cells(row_BLine, enmCol.SirKin).Value = decDenSumKin_BLine
							Else
								.Cells(row_BLine, enmCol.ShaKin).Value = decDenSumKin_BLine
							End If

							' The running total is reset before the new slip's first line is
							' added.
							row_BLine = row_BLine + 1
							decDenSumKin_BLine = 0
							.Cells(row_BLine, enmCol.Ymd).Text = Com06.Com06_DayFmt(CStr(row.Item("DEN_YMD")))
							.Cells(row_BLine, enmCol.DenNo).Text = CStr(row.Item("DEN_NO"))
							.Cells(row_BLine, enmCol.SirskRm).Text = CStr(row.Item("SIRSK_RM"))

						End If

					End If

					'------------データセット開始----------
					.Cells(row_BLine, enmCol.DenBnrCd).Value = CStr(row.Item("DEN_BNR_CD"))
					.Cells(row_BLine, enmCol.DataNo).Value = CInt(row.Item("DATA_NO"))
					.Cells(row_BLine, enmCol.DenkuNm).Text = CStr(row.Item("DENKU_RM"))
					.Cells(row_BLine, enmCol.Hinmei).Text = CStr(row.Item("HIN_NM1")) & " " & CStr(row.Item("KIKAKU"))

					'消費税行の場合は数量/単価をセットしない
					If CStr(.Cells(row_BLine, enmCol.DenBnrCd).Value) = "1" Then
						' Lines numbered at or above gunyTAX_LAST_LINE_NO are tax lines: only
						' IKKATUZEI goes into the amount, with no quantity or unit price.
						If CInt(row.Item("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
							.Cells(row_BLine, enmCol.SirKin).Value = CDec(row.Item("IKKATUZEI"))
							decDenSumKin_BLine = decDenSumKin_BLine + CDec(row.Item("IKKATUZEI"))

						Else
							.Cells(row_BLine, enmCol.Sur).Value = CDec(row.Item("SUR"))
							.Cells(row_BLine, enmCol.Tanka).Value = CDec(row.Item("TANKA"))
							.Cells(row_BLine, enmCol.SirKin).Value = CDec(row.Item("KIN"))
							decDenSumKin_BLine = decDenSumKin_BLine + CDec(row.Item("KIN"))

						End If
						.Cells(row_BLine, enmCol.Kazei).Text = CStr(row.Item("KAZEI_RM"))
						.Cells(row_BLine, enmCol.Zeirit).Value = CInt(row.Item("ZEIRIT"))
					Else
						.Cells(row_BLine, enmCol.ShaKin).Value = CDec(row.Item("KIN"))
						decDenSumKin_BLine = decDenSumKin_BLine + CDec(row.Item("KIN"))
					End If

					row_BLine = row_BLine + 1
					'------------データセット終了----------

					'進行状況表示
					If MDL_LS11_Main.m_frmSyori IsNot Nothing Then
						MDL_LS11_Main.m_frmSyori.CountUp(1)
						System.Windows.Forms.Application.DoEvents()

						If MDL_LS11_Main.m_frmSyori.CancelClicked = True Then
							strMsg = "処理を中止しました。"
							Exit Function
						End If
					End If
				Next

				' Writes the subtotal for the last slip; with no lines the grid stays empty and
				' gets no subtotal.
				If MDL_FK26_SIHA.Details.Rows.Count > 0 Then
					.AddRows(row_BLine, 1)

					'伝票計行の色を設定
					.Rows(row_BLine).BackColor = Color.LightGray
					.Rows(row_BLine).ForeColor = Color.Blue

					.Cells(row_BLine, enmCol.DenBnrCd).Value = _
												CStr(MDL_FK26_SIHA.Details.Rows(MDL_FK26_SIHA.Details.Rows.Count - 1).Item("DEN_BNR_CD"))
					.Cells(row_BLine, enmCol.DataNo).Value = _
												CInt(MDL_FK26_SIHA.Details.Rows(MDL_FK26_SIHA.Details.Rows.Count - 1).Item("DATA_NO"))
					.Cells(row_BLine, enmCol.Hinmei).Text = "伝票計"

					If CStr(.Cells(row_BLine, enmCol.DenBnrCd).Value) = "1" Then
						.Cells(row_BLine, enmCol.SirKin).Value = decDenSumKin_BLine
					Else
						.Cells(row_BLine, enmCol.ShaKin).Value = decDenSumKin_BLine
					End If

				End If

			End With

			ShowData = 0

		Catch ex As Exception
			Dim objStack As New StackTrace()
			strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

		Finally
			If strMsg <> "" Then
				MessageBox.Show(strMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Function

	''' <summary>
	''' Classification "1" opens the purchase entry program (D31) and anything else the payment
	''' entry program (D81), passing the row's DATA_NO.
	''' </summary>
	Private Sub spd1_CellDoubleClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles SpreadGrid.CellDoubleClick

		Dim vHandle As IntPtr
		Dim intKengen As Integer
		Dim strMsg As String = ""

		Try
			' The form is disabled while the program is launched; Finally always re-enables it and
			' resets the cursor.
			Me.Enabled = False
			Me.Cursor = Cursors.WaitCursor

			Dim ret As Integer
			Dim strOtherPara As String
			Dim strKeyName As String
			Dim strDataNo As String
			Dim strWinId As String
			Dim strPgName As String
			Dim strWinName As String
			Dim strExeNm As String

			If Trim(Me.spd1_Sheet1.Cells(e.Row, enmCol.DenBnrCd).Text) = "1" Then
				strWinId = "D31"
				strWinName = "仕入"
				strExeNm = "FkHb_D31.exe"
			Else
				strWinId = "D81"
				strWinName = "支払"
				strExeNm = "FkHb_D81.exe"
			End If

			'仕入入力または支払入力を呼び出す
			ret = FK01.FK01_GetKengen(strWinId, gstrInpMan, intKengen, strMsg)

			If ret <> 0 Then
				Exit Sub
			End If

			Dim strExeNmPath As String = ""
			Com05.Com05_PathBuild(gstrExeDirNm, strExeNm, strExeNmPath)

			'権限チェック
			If FK01_Kengen_CanEdit(intKengen) = False And _
			   FK01_Kengen_CanSyokai(intKengen) = False Then
				' Users with neither edit nor view permission are stopped here without a message.
				Exit Sub
			End If

			' A blank data number ends the handler without a message.
			strDataNo = Trim(Me.spd1_Sheet1.Cells(e.Row, enmCol.DataNo).Text)
			If strDataNo = "" Then
				Exit Sub
			End If

			'他のプログラムに渡す場合
			'1:会社コード
			'2:担当者コード
			'3:端末コード
			'4:端末名
			'5:呼出し方
			'6:処理区分
			'7:データ№
			strOtherPara = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & _
									   gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & strDataNo

			'ハンドル取得
			ret = FK01.FK01_FncCheckHyojiPG(strWinId, vHandle, strMsg)
			' A result of 15 means the entry screen is already on display, so a second copy is not
			' started.
			If ret < 0 Then
				Exit Sub
			ElseIf ret = 15 Then
				MessageBox.Show(strWinName & "入力画面は表示中です。先に" & strWinName & "入力画面を閉じてください", "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If

			'検索パラメータはいったん固定
			strKeyName = ""
			strPgName = ""

			'起動済みか判断する
			ret = FK01.FK01_FncEntry_PGID(strWinId, strKeyName, strPgName, strMsg, False)
			' A positive result means the program is running on another terminal, which strPgName
			' names. A negative result keeps the message the call returned.
			If ret <> 0 Then
				If ret > 0 Then
					strMsg = "他の端末で 『" & strPgName & _
					 "』 が起動されているため、" & vbCrLf & _
					 "この端末で 『" & strWinName & _
					 "入力』 を起動することはできません。"
				End If
				Exit Sub
			End If

			'他のプログラムを起動する場合
			If Process.Start(strExeNmPath, strOtherPara) Is Nothing Then
				strMsg = "プログラムの起動に失敗しました。" & vbCrLf & _
				   strMsg
				Exit Sub
			End If

			'起動確認
			Dim intCount As Integer = 0
			' Polls every 100 ms until the launched program registers itself. Result 15 (not
			' registered yet) is retried; the loop gives up silently on the 51st retry, after
			' about 5 seconds of sleeps. Any other failure clears strMsg because ReadPgHandle has
			' already shown its own message.
			Do
				System.Threading.Thread.Sleep(100)
				ret = ReadPgHandle(strWinId, strMsg)
				If ret = 0 Then
					Exit Do
				ElseIf ret = 15 Then
					intCount = intCount + 1
					If intCount > 50 Then
						Exit Do
					End If
				Else
					strMsg = ""
					Exit Sub
				End If
			Loop

		Catch ex As Exception
			Dim objStack As New StackTrace()
			strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

		Finally
			Me.Enabled = True
			Me.Cursor = Cursors.Default
			If strMsg <> "" Then
				MessageBox.Show(strMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' Looks up C14_ACTIVE_PG for a non-zero HWND matching the program ID, this terminal and this
	''' company. Returns 0 when a row exists, 15 when none does, and -255 on a blank ID, a failed
	''' read or an exception, showing its own message box in those error cases.
	''' </summary>
	Private Function ReadPgHandle(ByVal PI_PgId As String, _
					 ByRef PO_ErrMsg As String) As Integer
		Dim strSQL As String
		Dim dstmp As DataSet = Nothing
		Dim ret As Integer

		ReadPgHandle = -255

		Try
			PO_ErrMsg = ""
			PI_PgId = Trim(PI_PgId)

			'入力チェック
			PO_ErrMsg = ""
			If PI_PgId = "" Then
				PO_ErrMsg = "プログラムIDが指定されていません。"
				Exit Function
			End If

			'起動PGテーブル取得
			strSQL = ""
			strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
			strSQL = strSQL & " WHERE"
			strSQL = strSQL & "   HWND <> 0 AND "
			' Single quotes are doubled so each value stays inside its SQL string literal.
			strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
			strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
			strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

			dstmp = New DataSet
			ret = gcnnMain.ExecuteAdapter(strSQL, dstmp, "")
			If ret < 0 Then
				PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
				Exit Function
			End If

			' ExecuteAdapter reporting Com01Err.Inv means no matching row, which the caller treats
			' as "not started yet".
			If ret = Com01Def.Com01Err.Inv Then
				'検索対象レコード無し
				ReadPgHandle = 15
				Exit Function
			End If

			'レコード取得OK
			ReadPgHandle = 0

		Catch ex As Exception
			Dim objStack As New StackTrace()
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

		Finally
			If PO_ErrMsg <> "" Then
				MessageBox.Show(PO_ErrMsg, "支払一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Function

End Class
