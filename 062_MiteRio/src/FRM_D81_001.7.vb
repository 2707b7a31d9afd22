' Handles keyboard navigation, help text and stage changes for a payment-voucher entry form with a
' header area and a spread grid of detail rows. FncItiranKeyDown moves the active grid cell on
' Enter and the arrow keys, and maps Ctrl+I/U/D to the row-insert menu handlers. ShowSetumei fills
' the help label, either from the focused control's name or from the grid field under the given
' cell. The SubMode methods drive the screen: Add_1 and Edit_1 reset the key area and choose the
' first control to focus. Add_2 and Edit_2 validate the key area, build m_ShaNew and its detail
' list, load them into the header, grid, footer and totals, and call SubChangeMode only once every
' step has returned 0. Every method collects an exception into strErrMSG, and its Finally block
' shows that message.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports System.IO
Imports FKCom.VB
Imports FkCom.PG_Azure_Blob
Imports FKCom
Imports CLS_D81_Sha

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns e.Handled so the caller knows whether the key was consumed. Navigation keys act only
    ''' with no Ctrl, Alt or Shift held. On any early Exit Try, e.Handled keeps its incoming value,
    ''' so the key reaches the control's own handling.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strErrMSG As String = ""
        Dim intNextRow As Integer
        Dim intNextCol As Integer

        Try
            ' While a custom control's dropdown is open, keys are left to the list so that arrows
            ' and Enter choose an item instead of moving the grid.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then

            Else

                Select Case (e.KeyCode)

                    Case Keys.Enter
                        ' Any pending editor text is written into the cell first; otherwise the
                        ' value typed in the editor would be lost when HideEditor runs below.
                        If (Not (e.Control) And Not (e.Alt) And Not (e.Shift)) Then
                            '直接変更中の場合は更新する
                            Call CellUpdateFromEditor(Nothing)
                            '同じ行の次へ（行編集不可の場合は次行へ）
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, intNextRow, intNextCol)
                            ' If SearchNextCell returns the current position, there is no editable
                            ' cell to go to, so the key is left unhandled and nothing moves.
                            If intNextRow = m_curRow And intNextCol = m_curCol Then Exit Try

                            ' The order is: hide the editor on the old cell, make the target
                            ' active, then open the editor there. Enter passes True as the last
                            ' ShowEditor argument, while the arrow keys pass False.
                            e.Handled = True
                            '1つめのセルをフォーカス
                            HideEditor(True)
                            spd1_Main.SetActiveCell(intNextRow, intNextCol)
                            ShowEditor(intNextRow, intNextCol, True, True)
                        End If

                    Case Keys.Up
                        If (Not (e.Control) And Not (e.Alt) And Not (e.Shift)) Then
                            ' On the first row, Up has nowhere to go, so the search is skipped.
                            If m_curRow = 0 Then Exit Try

                            '上へ
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, intNextRow, intNextCol)
                            If intNextRow = m_curRow And intNextCol = m_curCol Then Exit Try

                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(intNextRow, intNextCol)
                            ShowEditor(intNextRow, intNextCol, True, False)
                        End If

                    Case Keys.Down
                        If (Not (e.Control) And Not (e.Alt) And Not (e.Shift)) Then
                            ' The last row is RowCount - 1; Down stops there without searching.
                            If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                            '下へ
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, intNextRow, intNextCol)
                            If intNextRow = m_curRow And intNextCol = m_curCol Then Exit Try

                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(intNextRow, intNextCol)
                            ShowEditor(intNextRow, intNextCol, True, False)
                        End If

                    Case Keys.Left
                        If (Not (e.Control) And Not (e.Alt) And Not (e.Shift)) Then
                            ' Left leaves the cell only when the editor is read-only or the caret
                            ' sits at position 0 with nothing selected. For example, with text
                            ' "123" and the caret at 2, Exit Try lets the box move the caret; with
                            ' the caret at 0, focus moves to the previous cell.
                            If m_curCol = 0 Then Exit Try
                            If TypeOf sender Is GcTextBox Then
                                With DirectCast(sender, GcTextBox)
                                    If .ReadOnly = True OrElse (.SelectionStart = 0 And .SelectionLength = 0) Then

                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GcNumber Then
                                With DirectCast(sender, GcNumber)
                                    If .ReadOnly = True OrElse
                                       (.SelectionStart = 0 And .SelectionLength = 0) Then

                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If


                            '左へ
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, intNextRow, intNextCol)
                            If intNextRow = m_curRow And intNextCol = m_curCol Then Exit Try

                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(intNextRow, intNextCol)
                            ShowEditor(intNextRow, intNextCol, True, False)
                        End If

                    Case Keys.Right
                        If (Not (e.Control) And Not (e.Alt) And Not (e.Shift)) Then
                            ' The right edge is taken from m_SpdInfo.ColCnt_Dsp, the displayed
                            ' column count, rather than from the spread's own column count.
                            If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                            If TypeOf sender Is GcTextBox Then
                                With DirectCast(sender, GcTextBox)
                                    ' Right moves to the next cell only when the caret is at the
                                    ' end of the text. For example, "123" with SelectionStart 3
                                    ' and no selection moves; SelectionStart 1 stays inside the
                                    ' editor.
                                    If .ReadOnly = True OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GcNumber Then
                                With DirectCast(sender, GcNumber)
                                    If .ReadOnly = True OrElse
                                       (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            '右へ
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, intNextRow, intNextCol)
                            If intNextRow = m_curRow And intNextCol = m_curCol Then Exit Try

                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(intNextRow, intNextCol)
                            ShowEditor(intNextRow, intNextCol, True, False)
                        End If

                    Case Keys.I
                        '行挿入
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            ' ChangeMenuEnabled refreshes the menu state for the current row. A
                            ' nonzero return aborts, and any message it put in strErrMSG is shown
                            ' in Finally.
                            If ChangeMenuEnabled(m_curRow, strErrMSG) <> 0 Then Exit Try

                            ' The click handler runs only when the menu item is enabled, so the
                            ' shortcut obeys the same rules as a menu click.
                            If mnuRowIns.Enabled Then mnuRowIns_Click(mnuRowIns, Nothing)
                        End If
                    Case Keys.U
                        '上へ行挿入
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            If ChangeMenuEnabled(m_curRow, strErrMSG) <> 0 Then Exit Try

                            If mnuRowUp.Enabled Then mnuRowUp_Click(mnuRowUp, Nothing)
                        End If
                    Case Keys.D
                        '下へ行挿入
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            If ChangeMenuEnabled(m_curRow, strErrMSG) <> 0 Then Exit Try

                            If mnuRowDown.Enabled Then mnuRowDown_Click(mnuRowUp, Nothing)
                        End If


                End Select
            End If

            Exit Try
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' This is the only place the message is shown, so both exceptions and errors returned
            ' by helpers surface once.
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled
    End Function

    ''' <summary>
    ''' The first control name that matches decides the text. If no name matches, the call is
    ''' treated as a grid cell and PI_Row/PI_Col are used; both default to -1 when the caller omits
    ''' them.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1,
                            Optional ByVal PI_Col As Integer = -1)

        Dim strNAME As String
        Dim intBID As Integer
        Dim intFID As Integer

        ' The label is cleared first, so an unmatched name, btnF11, or an unlisted grid field
        ' leaves it blank.
        lblSetumei.Text = ""
        strNAME = PI_CtrlName

        If strNAME = txtDenNo.Name Then
            lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"
            Exit Sub
        End If
        If strNAME = pnlShaDenSyuFl.Name Then
            lblSetumei.Text = "【支払伝区種類】新規時のみ必須項目です。伝票登録後の変更はできません"
            Exit Sub
        End If
        If strNAME = txtSirskCd.Name Then
            lblSetumei.Text = "【仕入先】新規時のみ必須項目です。伝票登録後の変更はできません"
            Exit Sub
        End If

        If strNAME = txtDenYmd.Name Then
            lblSetumei.Text = "【支払日】必須項目です"
            Exit Sub
        End If
        If strNAME = txtSimeYmd.Name Then
            lblSetumei.Text = "【支払締日】支払日に応じて自動設定されます。必須項目です"
            Exit Sub
        End If
        If strNAME = btnYoteiItiran.Name Then
            lblSetumei.Text = "【決済予定確認】決済予定一覧画面が表示されます"
            Exit Sub
        End If

        If strNAME = txtTanCd.Name Then
            lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Exit Sub
        End If

        If strNAME = txtTekiCd.Name Then
            lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Exit Sub
        End If
        If strNAME = txtTekiNm1.Name Then
            lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます"
            Exit Sub
        End If
        If strNAME = txtTekiNm2.Name Then
            lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます"
            Exit Sub
        End If

        If strNAME = chkFbFl.Name Then
            lblSetumei.Text = "【FB作成区分】FBデータ作成時に、この支払伝票を対象とする場合は、チェックONにします"
            Exit Sub
        End If
        If strNAME = btnSirDenSelect.Name Then
            lblSetumei.Text = "【仕入伝票指定】支払された仕入伝票を選択する画面が表示されます（海外仕入先の場合のみ）"
            Exit Sub
        End If
        If strNAME = txtRate.Name Then
            lblSetumei.Text = "【レート】支払日時点のレートが自動設定されます（海外仕入先の場合のみ）"
            Exit Sub
        End If

        If strNAME = lblFilePath.Name Then
            lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの請求書など）のパスです。参照ボタンから指定できます"
            Exit Sub
        End If
        If strNAME = btnFileSansyo.Name Then
            lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します"
            Exit Sub
        End If
        If strNAME = btnFileClear.Name Then
            lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします"
            Exit Sub
        End If
        If strNAME = chkDenchoUpload.Name Then
            lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします"
            Exit Sub
        End If

        If strNAME = btnF5.Name Then
            lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Exit Sub
        End If
        If strNAME = btnF6.Name Then
            lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Exit Sub
        End If
        If strNAME = btnF7.Name Then
            lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Exit Sub
        End If
        If strNAME = btnF8.Name Then
            lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Exit Sub
        End If
        If strNAME = btnF9.Name Then
            lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Exit Sub
        End If
        If strNAME = btnF10.Name Then
            lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Exit Sub
        End If
        ' btnF11 stops the search with the label still empty, so it shows no help text.
        If strNAME = btnF11.Name Then
            Exit Sub
        End If
        If strNAME = btnF12.Name Then
            lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Exit Sub
        End If
        ' GetSpdFldIdx turns the row and column into a field ID (intFID) and a second index
        ' (intBID). Only field IDs 0 to 11 have text below.
        SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFID, intBID)
        Select Case intFID
            Case 0
                lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"      '削除

            Case 1
                lblSetumei.Text = "【伝区】リストから選択して下さい"    '伝区

            Case 2
                lblSetumei.Text = "【取引口座】仕入先マスタの口座が自動設定されます"    '取引コード

            Case 3
                lblSetumei.Text = "【手形No】手形の番号を入力します"    '手形TGM_NO

            Case 4
                lblSetumei.Text = "【振出日】支払日が自動設定されます"    '手形振出日

            Case 5
                lblSetumei.Text = "【手形期日】振出日と仕入先マスタの手形サイトに応じて自動設定されます"    '手形期日

            Case 6
                lblSetumei.Text = "【口座種別】取引口座の種別（当座/普通）が表示されます"    '預金種別

            Case 7
                lblSetumei.Text = "【支払額】新規時は支払額が0の行は登録されません。修正時は行Noが振られている全ての行が登録されます"    '支払額

            Case 8
                lblSetumei.Text = "【内未払額】支払額の内、未払金の支払にあたる金額を入力します"    '内未払額

            Case 9
                lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"    '備考

            Case 10
                lblSetumei.Text = "【相殺得意先】伝区が相殺の場合のみ有効です。入力することで同時相殺処理の対象になります"    '相殺得意先

            Case 11
                lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"    'マーク

        End Select
    End Sub

    ''' <summary>
    ''' Opens the new-entry key stage. A voucher number is reserved through FK01_GetSaiban using
    ''' type "3" and the default voucher date, and the result is stored in m_Saiban.
    ''' </summary>
    Private Sub SubModeAdd_1()

        Dim strErrMSG As String = ""
        Dim strNewDenNo As String = ""
        Dim ctrlFocus As Control = Nothing

        Try

            '採番処理
            If FK01.FK01_GetSaiban(False, "3", m_KjnDate.DefaultDenYmd,
                                   m_Saiban.SAIBANHOU,
                                   m_Saiban.DATA_NO,
                                   m_Saiban.DEN_NO,
                                   strErrMSG,
                                   m_Saiban.MIN_NO,
                                   m_Saiban.MAX_NO) <> 0 Then
                ' Exit Sub inside Try still runs the Finally block, so the form is shown and any
                ' numbering error in strErrMSG is displayed.
                Exit Sub
            End If

            ' With manual numbering (Nyuryoku), the number box is left empty and gets focus so the
            ' user types the number. Otherwise the reserved DEN_NO is shown and focus goes to the
            ' supplier code.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strNewDenNo = ""
                ctrlFocus = txtDenNo
            Else
                strNewDenNo = m_Saiban.DEN_NO
                ctrlFocus = txtSirskCd
            End If

            '初期化
            m_Target.Initialize()
            With txtDenNo
                .Text = strNewDenNo
                ' Modified is reset after the assignment so the text set here is not left flagged
                ' as a change.
                .Modified = False
            End With
            ' The type radio buttons are redrawn from m_Target, which was reset just above.
            Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
            With txtSirskCd
                .Text = ""
                .Modified = False
            End With

            ' The supplier data and the closing-date check arguments are reset here. SubModeAdd_2
            ' later reads both to compute the default closing date.
            m_Sirsk.Initialize(False)

            '日付の期間チェック用
            m_SimeYmdChkArgs.Initialize()

            lblSirskNm.Text = ""

            '画面のモードを変更
            SubChangeMode(MyMode.Add_1)


            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                ' The form is shown and focused inside its own Try, so a focus failure cannot stop
                ' strErrMSG from being displayed.
                MyBase.Show()
                If Not ctrlFocus Is Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    ' If there is no target control, or it is disabled, focus falls to the next
                    ' focusable control in pnlKey.
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If

                ctrlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the edit and delete key stages, which differ only in PI_Mode.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        Dim strErrMSG As String = ""
        Dim ctrlFocus As Control = Nothing
        Try
            ' The key area is reset only when arriving from a mode other than Edit_1 or Delete_1.
            ' Switching between edit and delete therefore keeps the voucher number and supplier
            ' already entered.
            If m_Mode <> MyMode.Edit_1 AndAlso
               m_Mode <> MyMode.Delete_1 Then

                '初期化
                m_Target.Initialize()
                With txtDenNo
                    .Text = ""
                    .Modified = False
                End With
                Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                With txtSirskCd
                    .Text = ""
                    .Modified = False
                End With

                m_Sirsk.Initialize(False)

                '日付の期間チェック用
                m_SimeYmdChkArgs.Initialize()

                lblSirskNm.Text = ""
            End If
            ' Focus always goes to the voucher number, because an existing voucher is chosen by
            ' its number.
            ctrlFocus = txtDenNo

            '画面のモードを変更
            SubChangeMode(PI_Mode)


            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                MyBase.Show()
                If Not ctrlFocus Is Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If

                ctrlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves from the new-entry key stage to detail entry. Each helper returns 0 on success; any
    ''' other value exits before SubChangeMode, so the screen stays in Add_1.
    ''' </summary>
    Private Sub SubModeAdd_2()
        Dim intRtn As Integer
        Dim strErrMSG As String = ""
        Dim ctrlFocus As Control = Nothing

        Dim strSimeYmd As String = ""

        Try
            'デリゲートからこの関数が呼ばれる可能性があるため
            Me.Enabled = False

            '初期化
            HensuuClear_On_DataInput()
            m_ShaOld.Initialize()

            ' ErrCheck_Add_1 can set ctrlFocus to the control that failed, and Finally then
            ' focuses it.
            intRtn = ErrCheck_Add_1(ctrlFocus, strErrMSG)
            If intRtn <> 0 Then Exit Try

            ' For the MaeFuri voucher type, adding, deleting and moving rows are all turned off.
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            With m_ShaNew
                .DEN_YMD = m_KjnDate.DefaultDenYmd  '伝票日付にデフォルトで処理日付を設定
                '支払締日の初期値を計算
                intRtn = FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSimeYmd)
                .SIME_YMD = strSimeYmd
                '担当者
                If (FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login) Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If

                '親画面で検索された仕入先から設定されなかったものを設定
                .FB_FL = m_Sirsk.FB_FL        'FB作成区分
                .TUKA_CD = m_Sirsk.TUKA_CD    '通貨

                'レート
                If .TUKA_CD = "JPY" Then
                    .RATE = 1.0
                Else
                    .RATE = FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If
            End With

            '【ペーストBD】ヘッダーに保持（伝票Noはまだ設定されないので、それ以外）
            intRtn = SetHd_FromStruct(m_ShaNew, strErrMSG)
            If intRtn <> 0 Then Exit Try
            ' The upload checkbox is shown only when the web-report option is Ari. In both
            ' branches it starts unchecked and disabled.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If
            ''伝区コンボボックスをセット
            intRtn = ChangeVisible_cboDenkuList_and_GetInitDenkuIdx(strErrMSG)
            If intRtn <> 0 Then Exit Try

            ' MaeFuri builds its detail list with SetBdLstForAddMode_MaeFuri; every other type
            ' uses SetBdLstForAddMode. Both fill m_ShaNew.Bd.
            Select Case m_Target.SHADEN_SYU_FL

                '海外仕入先
                Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                    '前払読込BD作成
                    intRtn = SetBdLstForAddMode_MaeFuri(m_ShaNew.Bd, strErrMSG)
                    If intRtn <> 0 Then Exit Try

                Case Else
                    '読込BD作成
                    intRtn = SetBdLstForAddMode(m_ShaNew.Bd, strErrMSG)
                    If intRtn <> 0 Then Exit Try
            End Select
            'SPREADセット
            intRtn = SetSpdFromList(m_ShaNew.Bd, strErrMSG, False)
            If intRtn <> 0 Then Exit Try

            '合計行を表示（内部でフッター情報を設定）
            intRtn = SetFooterPropaties(strErrMSG)
            If intRtn <> 0 Then Exit Try

            '見出しの合計行をセット
            RefreshTotal(-1)

            'モード変更
            SubChangeMode(MyMode.Add_2)

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' The form is re-enabled in Finally so it cannot stay disabled after an error; focus
            ' then falls back within pnlHd.
            Me.Enabled = True '再び操作可能にする
            Try
                If Not ctrlFocus Is Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If

                ctrlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The result depends on PI_Mode, either Edit_2 or Delete_2. Any nonzero helper return exits
    ''' before the mode changes.
    ''' </summary>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        'Edit_2とDelete_2が共用
        Dim intRtn As Integer
        Dim strErrMSG As String = ""
        Dim ctrlFocus As Control = Nothing
        Try
            'デリゲートからこの関数が呼ばれる可能性があるため
            Me.Enabled = False

            '初期化
            HensuuClear_On_DataInput()
            m_ShaOld.Initialize()

            ' In delete mode, or in edit mode without edit rights, value editing and all row add,
            ' delete and move operations are turned off.
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) Or PI_Mode = MyMode.Delete_2 Then
                '修正権限がないor削除
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            'エラーチェック ＆ データ取得
            intRtn = ErrCheck_Edit_1(ctrlFocus, strErrMSG, False)
            If intRtn <> 0 Then Exit Try

            ' MaeFuri turns the row operations off regardless of the user's rights.
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            '【ペーストBD】ヘッダーに保持（伝票Noはまだ設定されないので、それ以外）
            intRtn = SetHd_FromStruct(m_ShaNew, strErrMSG)
            If intRtn <> 0 Then Exit Try
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
                With m_ShaNew
                    '電帳の接続情報を取得
                    intRtn = MDL_FK30_WebReport.ConnectToWebReportDB(strErrMSG)
                    If intRtn <> 0 Then Exit Try
                    intRtn = MDL_FK30_WebReport.GetWRAzureInfo(strErrMSG)
                    If intRtn <> 0 Then Exit Try

                    '登録済みファイルを取得
                    Dim dsChobo As New DataSet
                    ' Looks for a file registered under "in" for this program and the voucher's
                    ' DATA_NO.
                    intRtn = MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(.DATA_NO),
                                                              MDL_FK30_WebReport.m_PgTableInfo.PG_NM, dsChobo, strErrMSG, "1", "")
                    If intRtn <> 0 Then Exit Try

                    ' If a row exists with a non-blank CHOBO_ID, the label shows the download file
                    ' name DW_FILE_NM. Its Tag holds a file-share URL built from the storage user,
                    ' contract ID, "in", program ID and UP_FILE_NM.
                    If dsChobo.Tables(0).Rows.Count <> 0 AndAlso CStr(dsChobo.Tables(0).Rows(0)("CHOBO_ID")).Trim() <> "" Then
                        Dim strFileUrl As String = "https://" & MDL_FK30_WebReport.m_WRAzureInfo.ST_USER & ".file.core.windows.net/" &
                            FK01.gunyWR_KEIYAKU_ID & "/in/" & MDL_FK30_WebReport.m_PgTableInfo.PG_ID & "/" &
                            CStr(dsChobo.Tables(0).Rows(0)("UP_FILE_NM")).Trim()
                        lblFilePath.Text = CStr(dsChobo.Tables(0).Rows(0)("DW_FILE_NM")).Trim()
                        lblFilePath.Tag = strFileUrl
                    Else
                        ' With no registered file, FILE_PATH is used for both the shown text and
                        ' the Tag.
                        lblFilePath.Text = .FILE_PATH
                        lblFilePath.Tag = .FILE_PATH
                    End If
                End With
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If


            ''伝区コンボボックスをセット
            intRtn = ChangeVisible_cboDenkuList_and_GetInitDenkuIdx(strErrMSG)
            If intRtn <> 0 Then Exit Try

            'SPREADセット
            intRtn = SetSpdFromList(m_ShaNew.Bd, strErrMSG, False)
            If intRtn <> 0 Then Exit Try

            '合計行を表示
            intRtn = SetFooterPropaties(strErrMSG)
            If intRtn <> 0 Then Exit Try

            '見出しの合計行をセット
            RefreshTotal(-1)

            'モードの変更
            SubChangeMode(PI_Mode)

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' The form is re-enabled first so that focusing a control below can succeed.
            Me.Enabled = True '再び操作可能にする
            Try
                If Not ctrlFocus Is Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If

                ctrlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
