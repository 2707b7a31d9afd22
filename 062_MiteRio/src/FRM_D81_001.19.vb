' A form that attaches a file to a slip, opens or downloads that attachment, and steps to the
' previous or next slip, together with the private types the rest of the form uses. Choosing or
' clearing a file stores the full path in lblFilePath.Tag (Text only displays it). When
' gunyWEB_REPORT_OPTION is Ari, the file's extension decides the upload checkbox, the
' m_WRFileChangeFl / m_WRFileClearFl flags are set, and then ChangeKosinBtnStateToCanUse enables
' saving. Clicking the link opens the web report database, reads Azure container and report info
' for m_ShaOld.DATA_NO, and downloads the stored file; if no report record exists it opens the
' local path instead. MoveDenpyo finds the adjacent DEN_NO in D81_SHA_HD, loads it through
' m_clsSha, records it in m_Target and redisplays the screen in edit or delete mode.
Partial Public Class FRM_D81_001
	Inherits FRM_COM01_001

#Region "ߴװ۰ٹװ(Form)"

	''' <summary>
	''' Screen modes kept in m_Mode. MoveDenpyo collapses the add and edit values to Edit_1 and the
	''' delete values to Delete_1, then shows the screen through SubModeEdit_2 with Edit_2 or
	''' Delete_2.
	''' </summary>
	Private Enum MyMode
		InitErr = 0
		Add_1 = 1
		Edit_1 = 2
		Delete_1 = 3
		Add_2 = 4
		Edit_2 = 5
		Delete_2 = 6
		DoujiSousai = 7
	End Enum

	''' <summary>
	''' Identifies the slip on screen. Initialize resets it to DATA_NO 0 and the Normal kind, which
	''' MoveDenpyo uses when no slip is found.
	''' </summary>
	Private Structure typTarget
		Dim DATA_NO As Integer
		Dim SHADEN_SYU_FL As genmNyuShaDenSyuFl
		Sub Initialize()
			DATA_NO = 0
			SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal
		End Sub
	End Structure

#End Region

	Private Sub btnFileSansyo_Click(sender As Object, e As EventArgs) Handles btnFileSansyo.Click
		Dim strErrMsg As String = ""
		Try
			Dim ofdObj As New OpenFileDialog
			If CStr(lblFilePath.Tag).Trim() <> "" Then
				Dim strSelectDir As String = ""
				'URL
				If CStr(lblFilePath.Tag).Trim().Substring(0, 8) = "https://" Then
					' For an https URL, the dialog starts in the folder of m_ShaNew.FILE_PATH
					' rather than in the URL's own folder.
					strSelectDir = System.IO.Path.GetDirectoryName(m_ShaNew.FILE_PATH.Trim())
				Else
					strSelectDir = System.IO.Path.GetDirectoryName(CStr(lblFilePath.Tag).Trim())
				End If
				ofdObj.InitialDirectory = strSelectDir
			Else
				ofdObj.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
			End If
			ofdObj.Title = "ファイルを選択してください"
			ofdObj.RestoreDirectory = True
			' Cancel changes nothing, but focus still moves on below.
			If ofdObj.ShowDialog() = DialogResult.OK Then
				lblFilePath.Text = ofdObj.FileName
				lblFilePath.Tag = ofdObj.FileName
				If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
					Dim strTyokoExt As String = ""
					strTyokoExt = IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower()
					' The same extension list appears in btnFileClear_Click. Example: "Scan.PDF"
					' becomes ".pdf" after ToLower, so the upload box is checked and enabled; a
					' ".docx" file unchecks and locks it.
					If strTyokoExt = ".pdf" OrElse
					   strTyokoExt = ".jpeg" OrElse strTyokoExt = ".jpg" OrElse strTyokoExt = ".bmp" OrElse strTyokoExt = ".png" OrElse
					   strTyokoExt = ".csv" OrElse strTyokoExt = ".txt" Then
						chkDenchoUpload.Checked = True
						chkDenchoUpload.Enabled = True
					Else
						chkDenchoUpload.Checked = False
						chkDenchoUpload.Enabled = False
					End If
					' A newly picked file overrides an earlier clear, so the change flag goes up
					' and the clear flag comes down together.
					m_WRFileChangeFl = True
					m_WRFileClearFl = False
				End If
				ChangeKosinBtnStateToCanUse()
			End If
			SetFocusToNextControl(Me, btnFileSansyo, True, True, True)
		Catch ex As Exception
			' Frame 0 is this handler, so the message names this class and method; the Finally
			' block shows it only when something was caught.
			Dim objTrace As New StackTrace()
			Dim objFrame As StackFrame = objTrace.GetFrame(0)
			strErrMsg = ex.Message + vbCrLf + vbCrLf +
						objFrame.GetMethod().ReflectedType.ToString() + vbCrLf +
						objFrame.GetMethod().Name
		Finally
			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	Private Sub btnFileClear_Click(sender As Object, e As EventArgs) Handles btnFileClear.Click
		If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
			Dim strTyokoExt As String = ""
			' The extension is read from Tag before Tag is blanked at the end of this method;
			' reversing that order would always take the Else branch.
			strTyokoExt = IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower()
			'更新の時で変更前に添付帳票がある時
			If lblMode.Text <> "新規伝票" AndAlso
			   (strTyokoExt = ".pdf" OrElse
			   strTyokoExt = ".jpeg" OrElse strTyokoExt = ".jpg" OrElse strTyokoExt = ".bmp" OrElse strTyokoExt = ".png" OrElse
			   strTyokoExt = ".csv" OrElse strTyokoExt = ".txt") Then
				' In edit mode with a supported file already attached, the box stays checked but
				' locked, and m_WRFileClearFl marks the stored file for removal when saved.
				chkDenchoUpload.Checked = True
				chkDenchoUpload.Enabled = False
				m_WRFileClearFl = True
			Else
				chkDenchoUpload.Checked = False
				chkDenchoUpload.Enabled = False
			End If
		End If
		lblFilePath.Text = ""
		lblFilePath.Tag = ""
		ChangeKosinBtnStateToCanUse()
	End Sub

	Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
		Dim strDownload As String = ""
		Dim strDownLoadDirNm As String = ""
		Dim strMsg As String = ""
		Try
			If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
				Dim intRc As Integer = 0
				'WEB帳票DB接続
				intRc = ConnectToWebReportDB(strMsg)
				' Each web-report step returns nonzero on failure and leaves at once; any text
				' placed in strMsg is shown by the Finally block.
				If intRc <> 0 Then
					Exit Sub
				End If
				'AzureBlobContainer情報取得
				intRc = GetWRAzureInfo(strMsg)
				If intRc <> 0 Then
					Exit Sub
				End If
				'帳票情報・ファイル読込み
				Dim dstChobo As New DataSet
				' Looks up the report stored for the slip as loaded (m_ShaOld), not for the values
				' being edited.
				intRc = GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, CStr(m_ShaOld.DATA_NO), m_PgTableInfo.PG_NM, dstChobo, strMsg, "1", "")
				If intRc <> 0 Then
					Exit Sub
				End If
				' A report record counts as present only when the first row has a nonblank
				' CHOBO_ID; otherwise the local path in Tag is opened.
				If dstChobo.Tables(0).Rows.Count <> 0 AndAlso CStr(dstChobo.Tables(0).Rows(0).Item("CHOBO_ID")).Trim() <> "" Then
					'帳票データが取得できた場合はダウンロード
					If Com05_IniGet(gstrMyPgIniFullPath, Name, "DownloadDirNm", strDownload) = 0 And strDownload <> "" Then
						' The ini DownloadDirNm is used only when the read returns 0 and yields a
						' nonempty value; otherwise gstrMyTmpDirNm is used.
						strDownLoadDirNm = strDownload
					Else
						'ダウンロード先はTmpディレクトリ
						strDownLoadDirNm = gstrMyTmpDirNm
					End If

					'帳票ファイルをダウンロード
					intRc = DownloadWRChobo("in", "", m_PgTableInfo.PG_ID, dstChobo, strDownLoadDirNm, strMsg)
					If intRc <> 0 Then
						Exit Sub
					End If
					' Written back only after a successful download, so the next download reuses
					' the same folder.
					Com05_IniSet(gstrMyPgIniFullPath, Name, "DownloadDirNm", strDownLoadDirNm)
				Else
					If CStr(lblFilePath.Tag).Trim() <> "" Then
						COM08_OpenFile(CStr(lblFilePath.Tag).Trim())
					End If
				End If
			Else
				If CStr(lblFilePath.Tag).Trim() <> "" Then
					COM08_OpenFile(CStr(lblFilePath.Tag).Trim())
				End If
			End If
		Catch ex As Exception
			Dim objTrace As New StackTrace()
			Dim objFrame As StackFrame = objTrace.GetFrame(0)
			strMsg = ex.Message + vbCrLf + vbCrLf +
						objFrame.GetMethod().ReflectedType.ToString() + vbCrLf +
						objFrame.GetMethod().Name
		Finally
			If strMsg <> "" Then
				MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' PI_ZengoFl 0 moves to the previous slip; any other value moves to the next.
	''' </summary>
	Private Sub MoveDenpyo(PI_ZengoFl As Integer)
		' keyIn: 0(前)/1(後)
		Dim strErrMsg As String = ""
		Dim intRc As Integer
		Dim lstShaHd As New List(Of CLS_D81_Sha.gtypShaHd)
		Dim StrSQL As New System.Text.StringBuilder
		Dim dstTmpGetLst As DataSet = Nothing
		Dim strCurDataKey As String = ""
		Dim strTmpDataKey As String = ""
		Try
			strCurDataKey = txtDenNo.Text
			' A blank slip number becomes "999999999", so "previous" finds the highest DEN_NO that
			' sorts below it as a string.
			If strCurDataKey.Trim() = "" Then
				strCurDataKey = "999999999"
			End If
			If PI_ZengoFl = 0 Then
				StrSQL.Length = 0
				StrSQL.AppendLine("SELECT ")
				StrSQL.AppendLine("DEN_NO ")
				StrSQL.AppendLine("FROM ")
				StrSQL.AppendLine("D81_SHA_HD ")
				StrSQL.AppendLine("WHERE ")
				' DEN_NO is compared as a quoted string within the current company, with quotes
				' doubled; "10" sorts before "9" under this comparison.
				StrSQL.AppendLine("DEN_NO < '" & Replace(strCurDataKey, "'", "''") & "' AND ")
				StrSQL.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
				StrSQL.AppendLine("ORDER BY ")
				StrSQL.AppendLine("DEN_NO DESC ")

				dstTmpGetLst = New DataSet
				' Because of DESC, row 0 is the nearest lower number; Inv is treated as "no row",
				' meaning this is already the first slip.
				Select Case gcnnMain.ExecuteAdapter(StrSQL.ToString, dstTmpGetLst, "")
					Case Com01Def.Com01Err.Ok
						strTmpDataKey = CStr(dstTmpGetLst.Tables(0).Rows(0).Item("DEN_NO"))
					Case Com01Def.Com01Err.Inv
						strErrMsg = "一番前の伝票です。"
						Exit Sub
					Case Else
						strErrMsg = "支払データの読み込みに失敗しました。"
						Exit Sub
				End Select
			Else
				StrSQL.Length = 0
				StrSQL.AppendLine("SELECT ")
				StrSQL.AppendLine("DEN_NO ")
				StrSQL.AppendLine("FROM ")
				StrSQL.AppendLine("D81_SHA_HD ")
				StrSQL.AppendLine("WHERE ")
				StrSQL.AppendLine("DEN_NO > '" & Replace(strCurDataKey, "'", "''") & "' AND ")
				StrSQL.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
				StrSQL.AppendLine("ORDER BY ")
				StrSQL.AppendLine("DEN_NO ASC ")

				dstTmpGetLst = New DataSet
				Select Case gcnnMain.ExecuteAdapter(StrSQL.ToString, dstTmpGetLst, "")
					Case Com01Def.Com01Err.Ok
						strTmpDataKey = CStr(dstTmpGetLst.Tables(0).Rows(0).Item("DEN_NO"))
					Case Com01Def.Com01Err.Inv
						strErrMsg = "一番後の伝票です。"
						Exit Sub
					Case Else
						strErrMsg = "支払データの読み込みに失敗しました。"
						Exit Sub
				End Select
			End If

			' While btnF5 is enabled the user must confirm discarding input. Answering anything
			' but Yes leaves before the mode or screen changes.
			Select Case m_Mode
				Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
					If btnF5.Enabled = True Then
						If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
							Exit Sub
						End If
					End If
					m_Mode = MyMode.Edit_1
				Case MyMode.Delete_1, MyMode.Delete_2
					m_Mode = MyMode.Delete_1
			End Select

			' Limits the fetch to exactly the DEN_NO found above. A tie between headers with the
			' same date is ordered by DATA_NO, highest first.
			With m_clsSha.m_Joken
				.Initialize()
				.DenNo_Fr = strTmpDataKey
				.DenNo_To = strTmpDataKey
				.OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
			End With

			intRc = m_clsSha.GetDenpyoLst(lstShaHd, strErrMsg, True)
			If intRc = 0 Then
				Dim idx As Integer = 0
				' One DEN_NO can match several headers. With a single match, idx stays 0; with
				' more, ShowSansyoForDenNo is called to pick the row.
				If lstShaHd.Count > 1 Then
					'対象伝票が2枚以上の場合は画面呼出し
					ShowSansyoForDenNo(lstShaHd, idx)
				End If
				With lstShaHd(idx)
					txtDenNo.Text = CStr(.DEN_NO)
					txtSirskCd.Text = .SIRSK_CD
					txtSirskCd.Modified = False
					lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
				End With
				With m_Target
					.DATA_NO = lstShaHd(idx).DATA_NO
					.SHADEN_SYU_FL = lstShaHd(idx).SHADEN_SYU_FL
					Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
				End With
			Else
				' On failure the slip fields and m_Target are reset. Any return code other than 15
				' shows its message at once and blanks strErrMsg so Finally does not show it a
				' second time.
				txtDenNo.Text = ""
				txtSirskCd.Text = ""
				txtSirskCd.Modified = False
				lblSirskNm.Text = ""
				m_Target.Initialize()
				Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
				If intRc <> 15 Then
					MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					strErrMsg = ""
				End If
			End If
			' Resets Modified so the values just loaded by code do not count as user edits.
			txtDenNo.Modified = False
			lblDenNo_Title.Text = "伝票No"
			' m_Mode is now Edit_1 or Delete_1 (or unchanged if it was InitErr or DoujiSousai),
			' which picks the display mode passed to SubModeEdit_2.
			Select Case m_Mode
				Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
					SubModeEdit_2(MyMode.Edit_2)
				Case MyMode.Delete_1, MyMode.Delete_2
					SubModeEdit_2(MyMode.Delete_2)
			End Select
		Catch ex As Exception
			Dim objTrace As New StackTrace()
			Dim objFrame As StackFrame = objTrace.GetFrame(0)
			strErrMsg = ex.Message + vbCrLf + vbCrLf +
						objFrame.GetMethod().ReflectedType.ToString() + vbCrLf +
						objFrame.GetMethod().Name
		Finally
			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	Private Sub btnFileClear_MouseEnter(sender As Object, e As EventArgs) Handles btnFileClear.MouseEnter

	End Sub

	''' <summary>
	''' Screen permission flags; Initialize allows every action.
	''' </summary>
	Private Structure typGamenKyoka
		Dim EditValue As Boolean
		Dim RowAdd As Boolean
		Dim RowDel As Boolean
		Dim RowMov As Boolean
		Dim DbKousin As Boolean
		Sub Initialize()
			EditValue = True
			RowAdd = True
			RowDel = True
			RowMov = True
			DbKousin = True
		End Sub
	End Structure

	''' <summary>
	''' Running totals of line count, KIN and MIHA_KIN; Initialize zeroes all three.
	''' </summary>
	Private Structure typBdTotal
		Dim LineCnt As Integer
		Dim KIN As Decimal
		Dim MIHA_KIN As Decimal
		Sub Initialize()
			LineCnt = 0
			KIN = 0
			MIHA_KIN = 0
		End Sub
	End Structure

	''' <summary>
	''' Initialize clears only DefaultDenYmd and leaves StartUpSysYmd unchanged.
	''' </summary>
	Private Structure typKjnDate
		Dim StartUpSysYmd As String
		Dim DefaultDenYmd As String
		Sub Initialize()
			DefaultDenYmd = ""
		End Sub
	End Structure

	''' <summary>
	''' Background update state. Initialize sets Result to Err and uses -1 focus row and column with
	''' no control to mean no focus target.
	''' </summary>
	Private Structure typBgKousinInfo
		Dim TaskType As bgKousinType
		Dim MntYmd As String
		Dim Result As bgKousinResult
		Dim ErrMsg As String
		Dim SaiWrnMsg As String
		Dim DenNoMsg As String
		Dim FocusRow As Integer
		Dim FocusCol As Integer
		Dim FocusCtl As Control
		Sub Initialize()
			TaskType = bgKousinType.Empty
			MntYmd = ""
			Result = bgKousinResult.Err
			ErrMsg = ""
			SaiWrnMsg = ""
			DenNoMsg = ""
			FocusRow = -1
			FocusCol = -1
			FocusCtl = Nothing
		End Sub
	End Structure

	''' <summary>
	''' Background launch state. Initialize sets DoujiSousaiIdx to -255, and both entry and launch
	''' flags start False.
	''' </summary>
	Private Structure typBgKickInfo
		Dim TaskType As bgKickType
		Dim TargetPgId As String
		Dim TargetPgNm As String
		Dim TargetExeNm As String
		Dim ExeFullPath As String
		Dim ExeCmdLine As String
		Dim DoujiSousaiIdx As Integer
		Dim IsEntryOk As Boolean
		Dim IsKickOk As Boolean
		Dim ErrMsg As String
		Sub Initialize()
			TaskType = bgKickType.Empty
			TargetPgId = ""
			TargetPgNm = ""
			TargetExeNm = ""
			ExeFullPath = ""
			ExeCmdLine = ""
			DoujiSousaiIdx = -255
			IsEntryOk = False
			IsKickOk = False
			ErrMsg = ""
		End Sub
	End Structure

	Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
	Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

	Private Enum bgKickResult
		Ok = 0
		Err = 1
	End Enum

	Private Enum bgKickType
		Empty = 0
		KickKsi = 1
		KickNyk = 2
		Mst_NoWait = 3
	End Enum

	Private Enum bgKousinResult
		Ok = 0
		Warikomi = 1
		Err = 2
	End Enum

	Private Enum bgKousinType
		Empty = 0
		DataInsert = 1
		DataInsert_DoujiSousai = 2
		DataUpdate = 3
		DataDelete = 4
	End Enum

	''' <summary>
	''' Column indexes. MEI_SEQ shares 12 with Count_Dsp, so the columns before Count_Dsp number 0
	''' to 11 and the rest run 12 to 15, giving Count_All 16.
	''' </summary>
	Private Enum fldId
		DelChk = 0
		DENKU_RM = 1
		KOZA_NM = 2
		TEG_NO = 3
		FUR_YMD = 4
		TEG_YMD = 5
		KOZA_SYU_NM = 6
		KIN = 7
		MIHA_KIN = 8
		BIKOU = 9
		TOKSK_RM = 10
		CHECK_MK = 11
		Count_Dsp = 12
		MEI_SEQ = 12
		DENKU_CD = 13
		KOZA_CD = 14
		TOKSK_CD = 15
		Count_All = 16
	End Enum

	Private Structure typDoujiSousai
		Dim TOKSK_CD As String
		Dim TOKSK_RM As String
	End Structure

	Private Structure typKengen
		Dim Syokai As Boolean
		Dim Add As Boolean
		Dim Edit As Boolean
		Dim Delete As Boolean
	End Structure

End Class
