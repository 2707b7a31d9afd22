' Runs a dialog for searching and picking estimate records. Function keys, buttons, grid
' double-click and grid Enter all lead to the same few handlers: search, select, toggle the
' detail-condition pane, slip display, select all/none, and close. A user close is turned into a
' hide, with the chosen grid row stored in m_nSelectRowIdx, unless
' FK03Mit.m_SansyoInfo.LetFormClose allows a real close. ErrCheck_Joken trims and validates the
' condition controls and only then fills m_JokenFK03Mit; InitJoken resets those controls from
' m_InitialCond defaults. Column widths and window bounds go to an INI section on dispose, and
' RestoreColWidth reads the widths back.
Option Explicit On

Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports GrapeCity.Spreadsheet
Imports GrapeCity.Win.Editors


Partial Public Class FRM_FK03_MIT
	Inherits System.Windows.Forms.Form

	'全画面用メンバー
	
	#Region "見積時-画面イベント-------------------------------------------------------------------------"

	''' <summary>
	''' Each shortcut acts only when its button is enabled, so disabling a button also disables its
	''' key. Focusing the button first takes focus off the control being edited, so that control's
	''' leave handling runs before the action.
	''' </summary>
	Private Sub FRM_FK03_MIT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Select Case e.KeyCode
			Case Keys.F1
				If btnSearch.Enabled Then
					e.Handled = True	'キーを捨て
					btnSearch.Focus()
					Call SearchData(False)
				End If
			Case Keys.F5
				If btnSelect.Enabled Then
					e.Handled = True	'キーを捨て
					btnSelect.Focus()
					Call SelectData()
				End If
			Case Keys.F8
				If btnSyousai.Enabled Then
					e.Handled = True	'キーを捨て
					btnSyousai.Focus()
					Call DispJoken2(Not m_IsDispJoken2)
				End If
			Case Keys.F10
				If btnDenpyo.Enabled Then
					e.Handled = True	'キーを捨て
					btnDenpyo.Focus()
					Call DenpyoHyouji()
				End If
			Case Keys.A
				' Alt+A selects all rows and Alt+C clears the selection; both need the matching
				' button enabled.
				If e.Alt And btnAll.Enabled Then
					e.Handled = True	'キーを捨て
					btnAll.Focus()
					Call SelectRowsAllOrNone(True)
				End If
			Case Keys.C
				If e.Alt And btnNone.Enabled Then
					e.Handled = True	'キーを捨て
					btnNone.Focus()
					Call SelectRowsAllOrNone(False)
				End If
			Case Keys.Escape
				If btnCancel.Enabled Then
					e.Handled = True	'キーを捨て
					btnCancel.Focus()
					Me.Close()
				End If
		End Select
	End Sub
	
	''' <summary>
	''' Only these three close reasons are intercepted; any other reason, such as a Windows
	''' shutdown, closes the form normally.
	''' </summary>
	Private Sub FRM_FK03_MIT_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
		Select Case e.CloseReason
			Case CloseReason.None, CloseReason.UserClosing, CloseReason.ApplicationExitCall
				If Not FK03Mit.m_SansyoInfo.LetFormClose Then
					With Me.spd1_Main
						' In multi-select mode the start row of the first selection range is kept;
						' otherwise the active row is kept. In both modes -1 means no row was
						' chosen.
						If m_InitialCond.CanMultiSelect Then
							If .SelectionCount > 0 Then
								m_nSelectRowIdx = .GetSelection(0).Row
							Else
								m_nSelectRowIdx = -1
							End If
						Else
							If .ActiveRowIndex >= 0 Then
								m_nSelectRowIdx = .ActiveRowIndex
							Else
								m_nSelectRowIdx = -1
							End If
						End If
					End With
					
					' Cancelling and hiding keeps the instance and its grid alive, so the dialog
					' can be shown again with its state intact.
					e.Cancel = True
					Me.Hide()
				End If
		End Select
	End Sub
	
	Private Sub FRM_FK03_MIT_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
		' Exceptions are swallowed so that disposing never raises, even if the INI write fails.
		Try
			If m_ds IsNot Nothing Then
				m_ds.Dispose()
				m_ds = Nothing
			End If
			
			' An empty section name means nothing is persisted. WindowState is written as the
			' numeric value of the enum.
			If m_sIniSectionNm <> "" Then
				Call SaveColWidth()
				Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
				Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
				Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
				Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
				Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
			End If
		Catch ex As Exception
		End Try
	End Sub
	
	#End Region
	
	#Region "見積時-コントロールイベント-------------------------------------------------------------------"
	
	Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
	 Handles txtDenYmd_Fr.GotFocus _
	 , txtDenYmd_To.GotFocus _
	 , txtLastChgYmd_Fr.GotFocus
		
		' The check uses the runtime type name, so it matches only controls whose class is exactly
		' Ctl_GcColorDate. When a value exists, the two characters from offset 4 are highlighted.
		If TypeName(sender) = "Ctl_GcColorDate" Then
			With DirectCast(sender, Ctl_GcColorDate)
				If Not IsNothing(.Value) Then
					.SelectionStart = 4
					.SelectionLength = 2
				End If
			End With
		End If
	End Sub
	
	Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown
		' While the dropdown is open, keys are left to the list.
		If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub
		
		Select Case e.KeyCode
			' Back and Delete return the combo to index 0 instead of editing it; ErrCheck_Joken
			' sets no business filter for index 0. The key is swallowed even when the combo is
			' disabled or read-only.
			Case Keys.Back, Keys.Delete
				e.Handled = True
				With DirectCast(sender, Ctl_GcColorCombo)
					If .Enabled AndAlso Not CType(sender, EditBase).ReadOnly Then
						' Modified is raised only when the index actually changes.
						If .SelectedIndex <> 0 Then
							.SelectedIndex = 0
							CType(sender, EditBase).Modified = True
						End If
					End If
				End With
		End Select
	End Sub
	
	Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
		Call SearchData(False)
	End Sub
	
	Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
		Call DispJoken2(Not m_IsDispJoken2)
	End Sub
	
	Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click
		Call InitJoken()
	End Sub
	
	Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
		If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub
		
		Select Case e.KeyCode
			Case Keys.Return
				e.Handled = True
				' Shift+Enter moves focus backward through tab stops, wrapping around; plain Enter
				' jumps straight to the search button.
				If e.Shift Then
					Me.SelectNextControl(sender, False, True, True, True)
				Else
					btnSearch.Focus()
				End If
		End Select
	End Sub
	
	Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
		If btnSelect.Enabled Then Call SelectData()
	End Sub
	
	Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
		With Me.spd1_Main
			' A visible column narrowed below C_DISPCOL_WIDTH_MIN is widened back to it, the same
			' floor RestoreColWidth applies. Hidden columns keep whatever width they have.
			For Each extents As ColumnWidthChangeExtents In e.ColumnList
				For columnIndex As Integer = extents.FirstColumn To extents.LastColumn
					With .Columns(columnIndex)
						If .Visible Then
							If .Width < C_DISPCOL_WIDTH_MIN Then
								.Width = C_DISPCOL_WIDTH_MIN
							End If
						End If
					End With
				Next columnIndex
			Next extents
		End With
	End Sub

	Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
		Select Case e.KeyCode
			' When select is disabled, Enter is not handled here and keeps its normal grid
			' behavior.
			Case Keys.Enter
				If btnSelect.Enabled Then
					e.Handled = True	'キーを捨て
					Call SelectData()
				End If
		End Select
	End Sub
	
	Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
		Call DenpyoHyouji()
	End Sub

	Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
		Call SelectRowsAllOrNone(True)
	End Sub
	
	Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
		Call SelectRowsAllOrNone(False)
	End Sub
	
	Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
		Call SelectData()
	End Sub
	
	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub
	
	#End Region
	
	#Region "見積時-一般処理------------------------------------------------------------------------------"
	
	Private Sub SetNrmCtlProperty()
		'各テキストボックスのプロパティに初期設定を行います(データベース型によって決定する物)
		With txtMitNo_Fr
			.Format = gusrEditerCharSet_DenNo.Format
			.ImeMode = gusrEditerCharSet_DenNo.ImeMode
			' MaxLength 9 matches the PadLeft(9) range comparison in ErrCheck_Joken.
			.MaxLength = 9
		End With
		With txtMitNo_To
			.Format = gusrEditerCharSet_DenNo.Format
			.ImeMode = gusrEditerCharSet_DenNo.ImeMode
			.MaxLength = 9
		End With
		
		'コントロールにプロパティを設定
		With Me.txtDenYmd_Fr
			.orgMinValue = "1901/01/01"
			.orgMaxValue = "2999/12/31"
		End With
		With Me.txtDenYmd_To
			.orgMinValue = "1901/01/01"
			.orgMaxValue = "2999/12/31"
		End With
		With Me.txtLastChgYmd_Fr
			.orgMinValue = "1901/01/01"
			.orgMaxValue = "2999/12/31"
		End With
		
		With txtDenpyoKin_Fr
			' Eleven integer digits with no decimals give the range ±99,999,999,999 with comma
			' grouping. AllowDeleteToNull lets the box become empty, which ErrCheck_Joken treats
			' as an open bound.
			.orgMinValue = -99999999999D	'正負なので
			.orgMaxValue = 99999999999D
			.SetDisplayFields(0, ",")
			.AllowDeleteToNull = True
			.SetInputFields(11, 0, "")
		End With
		With txtDenpyoKin_To
			.orgMinValue = -99999999999D	'正負なので
			.orgMaxValue = 99999999999D
			.SetDisplayFields(0, ",")
			.AllowDeleteToNull = True
			.SetInputFields(11, 0, "")
		End With
		
	End Sub
	
	''' <summary>
	''' Returns 0 on success. Returns -255 with PO_ErrMsg set on failure.
	''' </summary>
	Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
		Const C_MY_FUNCTION_NAME As String = "ショートカットキーの設定(SetShortcutsAll)"
		SetShortcutsAll = -255
		
		Dim listSkipCtl as New List(Of String)
		Try
			PO_ErrMsg = ""
			
			'コード入力補完は全画面で行うので各フォーム共通のサブルーチンを使用して入力補完機能をセットすると、他クラスのメソッドを呼ぶのでその時は最新のフォームの情報が
			'コード入力補完で使われてしまうため、ここで行う。以降、名称のみのテキストボックスでコード入力補完を使いたい場合はここに追加する
			'下の関数で汎用的にショートカットキーを設定する前にここでコードのショートカットキーを設定しておく
			listSkipCtl.Clear
			' Putting the control on the skip list keeps the generic pass below from overwriting
			' the shortcut set up just before it.
			listSkipCtl.Add(txtInpmanCd.Name)
			Call SetShortcuts_Control(CType(txtInpmanCd, Control), Me.GcShortcut1, Nothing, False)
			

			Call SetShortcuts(Me, Me.GcShortcut1, listSkipCtl.ToArray, True)
			
			Return 0
		Catch ex As Exception
			' Frame 0 is the current method, so the message names this class and method.
			Dim sStackTrace As New StackTrace()
			Dim sStackFrame As StackFrame = sStackTrace.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
			            sStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & sStackFrame.GetMethod.Name
		End Try
	End Function
	
	Private Sub RestoreColWidth()
		Const C_MY_FUNCTION_NAME As String = "列幅情報読込(RestoreColWidth)"
		Dim sValue As String = ""
		Dim sMsg As String = ""
		
		Try
			' Columns 0–13 are read from keys named "ColWidth_" plus the colIdx_FK03Mit member
			' name. Renaming an enum member therefore orphans its stored width.
			For ixHyoji As Integer = 0 To 13
				With spd1_Main.Columns(ixHyoji)
					' A stored width is applied only to a visible column, only when the INI read
					' returns 0, and only when the text is numeric and at least
					' C_DISPCOL_WIDTH_MIN. Otherwise the current width stays; a stored "abc", for
					' example, is ignored.
					If .Visible Then
						If Com05_IniGet(gstrMyPgIniFullPath ,  m_sIniSectionNm ,  "ColWidth_" & CType(ixHyoji, FK03Mit.colIdx_FK03Mit).ToString , sValue) = 0 Then
							If IsNumeric(sValue) Then
								If CInt(sValue) >= C_DISPCOL_WIDTH_MIN Then
									.Width = CInt(sValue)
								End If
							End If
						End If
					End If
				End With
			Next ixHyoji
			
		Catch ex As Exception
			Dim sStackTrace As New StackTrace()
			Dim sStackFrame As StackFrame = sStackTrace.GetFrame(0)
			sMsg = ex.Message & vbCrLf & vbCrLf & _
			       sStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & sStackFrame.GetMethod.Name
		Finally
			If sMsg <> "" Then
				MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try
	End Sub
	
	''' <summary>
	''' All 14 columns are written, hidden ones included, under the same key names RestoreColWidth
	''' reads.
	''' </summary>
	Private Sub SaveColWidth()
		For ixHyoji As Integer = 0 To 13
			Call Com05_IniSet(gstrMyPgIniFullPath ,  m_sIniSectionNm ,  "ColWidth_" & CType(ixHyoji, FK03Mit.colIdx_FK03Mit).ToString , CStr(spd1_Main.Columns(ixHyoji).Width))
		Next
	End Sub
	
	Private Sub ChangeEnabled_MitState(ByVal PI_Enabled As Boolean)
		Const C_MY_FUNCTION_NAME As String = "状況チェックボックスの活性制御(ChangeEnabled_MitState)"

		With pnlMitState
			' When disabled, CtlDef.lockedBackColor gives the panel a locked look; when enabled, a
			' transparent background lets the parent color show.
			If PI_Enabled Then
				.Enabled = True
				.BackColor = Color.Transparent
			Else
				.Enabled = False
				.BackColor = CtlDef.lockedBackColor
			End If
		End With
	End Sub
	
	''' <summary>
	''' Expanded height comes from m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel computes.
	''' m_IsDispJoken2 records the state, so F8 and the button toggle from it.
	''' </summary>
	Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
		If PI_IsDisp Then
			With Me.pnlJoken2
				.Enabled = True
				.Visible = True
			End With
			Me.grpJoken2.Height = m_nGrpJoken2Height_Disp
			Me.btnSyousai.Text = "－(F8)"
			m_IsDispJoken2 = True
		Else
			With Me.pnlJoken2
				.Enabled = False
				.Visible = False
			End With
			Me.grpJoken2.Height = m_nGrpJoken2Height_Hide
			Me.btnSyousai.Text = "＋(F8)"
			m_IsDispJoken2 = False
		End If
	End Sub
	
	Private Sub InitJoken()
		Const C_MY_FUNCTION_NAME As String = "検索条件の初期化(InitJoken)"
		
		Dim errMsg as String = ""
		Try
			With txtTokskCd
				.Text = ""
				' CdCheck runs after clearing each code box, so the control re-evaluates its
				' now-empty value.
				Call .CdCheck()
			End With
			Me.txtTokskNm_Like.Text = ""
			Me.txtMitNo_Fr.Text = ""
			Me.txtMitNo_To.Text = ""
			' Default_MitState is a bit set: 1 is Kari, 2 is Mit, 4 is Sit. For example, 5 checks
			' Kari and Sit and leaves Mit off.
			Me.chkMitState_Kari.Checked = ((m_InitialCond.Default_MitState And 1) = 1)
			Me.chkMitState_Mit.Checked = ((m_InitialCond.Default_MitState And 2) = 2)
			Me.chkMitState_Sit.Checked = ((m_InitialCond.Default_MitState And 4) = 4)
			Me.txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
			Me.txtDenYmd_To.Text = m_sSearchYmd_2_Def
			' Any value other than Nasi or Ari falls back to the Any radio.
			Select Case m_InitialCond.Default_JyuRelayFl
				Case genmFK03InitialCond_JyuRelayFl.Nasi
					Me.radJyuRelayFl_Nasi.Checked = True
				Case genmFK03InitialCond_JyuRelayFl.Ari
					Me.radJyuRelayFl_Ari.Checked = True
				Case Else
					radJyuRelayFl_Any.Checked = True
			End Select
			Me.txtLastChgYmd_Fr.Text = ""
			If m_InitialCond.Default_LogData = genmFK03MitInitialCond_LogData.Include Then
				Me.radLogData_Include.Checked = True
			Else
				Me.radLogData_Declude.Checked = True
			End If
		
			With txtNounyuCd
				.Text = ""
				Call .CdCheck()
			End With
			Me.txtGotantou_Like.Text = ""
			' In login-business mode the combo is positioned on gstrInpJigyou; otherwise it goes
			' to index 0, which sets no business filter.
			If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
				Call FK04_GetComboSelectIndex(CType(Me.cboJigyou, Object), gstrInpJigyou, True, 0, 0)
			Else
				Me.cboJigyou.SelectedIndex = 0
			End If
			With txtBukaCd
				.Text = ""
				Call .CdCheck()
			End With
			With txtTanCd
				.Text = ""
				Call .CdCheck()
			End With
			Me.txtTekiNm_Like.Text = ""
			With txtHinCd
				.Text = ""
				Call .CdCheck()
			End With
			Me.txtHinNm_Like.Text = ""
			Me.txtKenmei_Like.Text = ""
			Me.txtDenpyoKin_Fr.Text = ""
			Me.txtDenpyoKin_To.Text = ""
			Me.txtBikou_Like.Text = ""
			Me.chkMarkAri.Checked = True
			Me.chkMarkNasi.Checked = True
			With txtInpmanCd
				.Text = ""
				Call .CdCheck()
			End With
			
			' The default sort is change date, newest first.
			Me.radSortField_ChgYmd.Checked = True
			Me.radSortOrder_Desc.Checked = True
		
		Catch ex As Exception
			Dim sStackTrace As New StackTrace()
			Dim sStackFrame As StackFrame = sStackTrace.GetFrame(0)
			errMsg = ex.Message & vbCrLf &vbCrLf & _
			         sStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & sStackFrame.GetMethod.Name
		Finally
			If errMsg <> "" Then
				MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try
	End Sub
	
	''' <summary>
	''' Returns 0 on success, or -255 with a message. Direct child controls of pnlJoken2 whose type
	''' name is exactly "Panel" are handled; any such panel with no visible child is disabled and
	''' collapsed to height 0.
	''' </summary>
	Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
		Const C_MY_FUNCTION_NAME As String = "検索条件ペインリサイズ(ShrinkJoken2Panel)"
		ShrinkJoken2Panel = -255
		
		Dim o As New Control
		Dim ctl_IsEnabled As New Control
		Dim IsEnabledNmlCtl As Boolean
		Dim ctl_Bottom As Integer = 0
		
		Try
			PO_ErrMsg = ""
			
			'表示された項目をもとにパネルをリサイズ
			For Each o In Me.pnlJoken2.Controls
					
				If o.GetType.Name = "Panel" Then
					IsEnabledNmlCtl = False
					For Each ctl_IsEnabled In o.Controls
						If ctl_IsEnabled.Visible Then
							IsEnabledNmlCtl = True
							Exit For
						End If
					Next
					
					If Not IsEnabledNmlCtl Then
						o.Enabled = False
						o.Height = 0
					End If
				End If
			Next
			' The expanded height becomes the lowest panel bottom plus 24. For example, panel
			' bottoms of 30 and 88 give 112.
			For Each o In Me.pnlJoken2.Controls
				If o.GetType.Name = "Panel" Then
					With o
						If .Top + .Height > ctl_Bottom Then
							ctl_Bottom = .Top + .Height
						End If
					End With
				End If
			Next
			m_nGrpJoken2Height_Disp = ctl_Bottom + 24
			
			Return 0
		Catch ex As Exception
			Dim sStackTrace As New StackTrace()
			Dim sStackFrame As StackFrame = sStackTrace.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf &vbCrLf & _
			            sStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & sStackFrame.GetMethod.Name
		End Try
	End Function
	
	
	''' <summary>
	''' Checks run in the order below, and the first failure sets PO_ErrMsg and PO_FocusCtl and
	''' leaves the result at -255. Only when every check passes is m_JokenFK03Mit filled and 0
	''' returned. The trims are written back into the controls themselves.
	''' </summary>
	Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
		Const C_MY_FUNCTION_NAME As String = "エラーチェック(ErrCheck_Joken)"
		ErrCheck_Joken = -255
		
		Try
			PO_FocusCtl = Nothing
			PO_ErrMsg = ""
			
			'前後の空白を消す
			With Me.txtTokskCd
				.Text = .Text.Trim
			End With
			
			With Me.txtTokskNm_Like
				.Text = .Text.Trim
			End With
			
			With Me.txtMitNo_Fr
				.Text = .Text.Trim
			End With
			
			With Me.txtMitNo_To
				.Text = .Text.Trim
			End With
			
			With Me.txtNounyuCd
				.Text = .Text.Trim
			End With
			
			With Me.txtGotantou_Like
				.Text = .Text.Trim
			End With

			With Me.txtBukaCd
				.Text = .Text.Trim
			End With
			With Me.txtTanCd
				.Text = .Text.Trim
			End With
			
			
			With Me.txtTekiNm_Like
				.Text = .Text.Trim
			End With
			
			With Me.txtHinCd
				.Text = .Text.Trim
			End With
			
			With Me.txtHinNm_Like
				.Text = .Text.Trim
			End With
			
			With Me.txtKenmei_Like
				.Text = .Text.Trim
			End With
			
			With Me.txtBikou_Like
				.Text = .Text.Trim
			End With
			
			With Me.txtInpmanCd
				.Text = .Text.Trim
			End With
			
			' PadLeft(9) right-aligns the numbers so that string order matches numeric order for
			' digit-only input. From "12" to "9" compares "       12" with "        9" and is
			' rejected, while unpadded "12" would sort below "9".
			If txtMitNo_Fr.Text <> "" AndAlso txtMitNo_To.Text <> "" AndAlso txtMitNo_Fr.Text.PadLeft(9) > txtMitNo_To.Text.PadLeft(9) Then
				PO_ErrMsg = "見積Noの範囲指定が不正です。"
				PO_FocusCtl = Me.txtMitNo_To
				
			ElseIf Not chkMitState_Kari.Checked AndAlso Not chkMitState_Mit.Checked AndAlso Not chkMitState_Sit.Checked Then
				PO_ErrMsg = "状況が全てOFFだと該当するデータはありません。"
				PO_FocusCtl = Me.chkMitState_Mit
				
			ElseIf Trim(txtDenYmd_Fr.Text) <> "" AndAlso Trim(txtDenYmd_To.Text) <> "" AndAlso txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
				PO_ErrMsg = "見積日の範囲指定が不正です。"
				PO_FocusCtl = Me.txtDenYmd_To
				
			ElseIf txtDenpyoKin_Fr.Text <> "" AndAlso txtDenpyoKin_To.Text <> "" AndAlso CDec(txtDenpyoKin_Fr.Text) > CDec(txtDenpyoKin_To.Text) Then
				PO_ErrMsg = "伝票金額の範囲指定が不正です。"
				PO_FocusCtl = Me.txtDenpyoKin_To
				
			Else
				' JIGYOU_CD is assigned only for a combo index above 0, so index 0 leaves it as
				' Initialize left it.
				With m_JokenFK03Mit
					.Initialize()
					.MIT_NO_from = txtMitNo_Fr.Text
					.MIT_NO_to = txtMitNo_To.Text
					.DEN_YMD_from = txtDenYmd_Fr.Text
					.DEN_YMD_to = txtDenYmd_To.Text
					.TOKSK_CD = Trim(txtTokskCd.Text)
					.TOKSK_NM_like = Trim(txtTokskNm_Like.Text)
					.MIT_STATE_kari = chkMitState_Kari.Checked
					.MIT_STATE_mit = Me.chkMitState_Mit.Checked
					.MIT_STATE_sit = Me.chkMitState_Sit.Checked
					' The Any radio leaves both relay flags False.
					.JYU_RELAY_FL_on = Me.radJyuRelayFl_Ari.Checked
					.JYU_RELAY_FL_off = Me.radJyuRelayFl_Nasi.Checked
					.LastChgYmd_from = Me.txtLastChgYmd_Fr.Text
					.NOUNYU_CD = Trim(txtNounyuCd.Text)
					.GOTANTOU_like = Trim(Me.txtGotantou_Like.Text)
					If cboJigyou.SelectedIndex > 0 Then 
						.JIGYOU_CD = Trim(CStr(cboJigyou.SelectedItem.Tag)) 
					End If
					.BUKA_CD = Trim(txtBukaCd.Text)
					.TAN_CD = Trim(txtTanCd.Text)
					.TEKI_NM_like = Trim(txtTekiNm_Like.Text)
					.KENMEI_like = Trim(txtKenmei_Like.Text)

					.TOTAL_KIN_from = Trim(txtDenpyoKin_Fr.Text)
					.TOTAL_KIN_to = Trim(txtDenpyoKin_To.Text)

					.HIN_CD = Trim(txtHinCd.Text)
					.HIN_NM1_like = Trim(txtHinNm_Like.Text)

					.BIKOU_like = Trim(txtBikou_Like.Text)
					.MARK_on = Me.chkMarkAri.Checked
					.MARK_off = Me.chkMarkNasi.Checked
					.INPMAN = Trim(Me.txtInpmanCd.Text)
					' Any nonzero gunyDEN_SEARCH_TOP turns the top-N limit on.
					If gunyDEN_SEARCH_TOP = 0 Then
						.topN = False
					Else
						.topN = True
					End If
					.LogData_Include = Me.radLogData_Include.Checked

					' When neither date radio is checked, the sort falls back to estimate number.
					If radSortField_DenYmd.Checked Then
						.SortField = genmFK03MitSort.DEN_YMD
					ElseIf radSortField_ChgYmd.Checked Then
						.SortField = genmFK03MitSort.CHG_YMD
					Else
						.SortField = genmFK03MitSort.MIT_NO
					End If
					If radSortOrder_Desc.Checked Then
						.SortAsc = False
					Else
						.SortAsc = True
					End If
				End With
				
				Return 0
			End If
			
		Catch ex As Exception
			Dim sStackTrace As New StackTrace()
			Dim sStackFrame As StackFrame = sStackTrace.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
			            sStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & sStackFrame.GetMethod.Name
		End Try
	End Function
	#End Region
	
End Class
