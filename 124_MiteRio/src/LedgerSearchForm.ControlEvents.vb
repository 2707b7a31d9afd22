' Event handlers for a search form whose messages are all titled 支払明細表. When the user leaves a
' "from" box, the paired "to" box is pulled up so it is never below it. The output-item
' spreadsheet's columns are picked, moved, added and removed, and each layout change ends in
' ClearIniWidth, which resets the ini width entry keyed by the current condition name in m_Joken.
' Saved search conditions are chosen through a dialog and loaded by JokenSelectChanged, and
' UpdateJokenDB saves one inside a transaction on gcnnMain. Most handlers collect any exception
' into a message string and show it in a warning box from their Finally block.
Option Explicit On

Imports MiteRio.Com05
Imports GrapeCity.Win.Editors
Imports MiteRio.FK01

Partial Public Class LedgerSearchForm
    Inherits System.Windows.Forms.Form

#Region " 選択条件保存処理 "

    ''' <summary>
    ''' 選択条件をDBに保存
    ''' </summary>
    Private Function UpdateJokenDB( _
            ByVal PI_JokenNm As String, _
            ByRef PI_Joken As PaymentDetailModule.Joken, _
            ByRef PO_ErrMsg As String) As Integer

        ' Records whether this method opened a transaction, so Finally rolls back only what was
        ' started here; it is cleared right after Commit so a committed save is never rolled back.
        Dim blnTransStart As Boolean = False
        Dim strErrMsg As String = ""
        ' Stays at the non-zero default unless every step succeeds, so each Exit Try and each
        ' exception leaves it non-zero and triggers the rollback in Finally.
        Dim functionReturnValue As Integer = -255
        Try
            ' A non-zero BeginTrans result is treated as failure, and no rollback is attempted
            ' because blnTransStart is still False.
            If gcnnMain.BeginTrans <> 0 Then
                strErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTransStart = True

            ' A negative result means the save failed; SaveUserJoken writes its own message into
            ' strErrMsg, and Finally displays it.
            If PaymentDetailModule.SaveUserJoken(PI_JokenNm, PI_Joken, strErrMsg) < 0 Then
                Exit Try
            End If

            gcnnMain.Commit()
            blnTransStart = False

            functionReturnValue = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message gets the exception text followed by the
            ' declaring type and method name.
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Rolls back only when the save did not reach success and a transaction is still open.
            If functionReturnValue <> 0 And blnTransStart Then
                gcnnMain.RollBack()
                blnTransStart = False
            End If
            ' Runs on every path, success included, so the form is always re-enabled and the
            ' default cursor restored.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Returns 0 on success and the non-zero default otherwise; any error has already been
        ' shown to the user here.
        Return functionReturnValue
    End Function

#End Region

#Region " 伝票No文字検索 "

    ''' <summary>
    ''' Cancels the editor's own drop-down and replays it as an F4 key press, so the drop-down
    ''' button, F4 and Space all open the same slip lookup.
    ''' </summary>
    Private Sub txtDenNo_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        e.Cancel = True
        txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    ''' <summary>
    ''' Shared by both slip number boxes; the sender decides which box receives the chosen number.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown

        Dim strErrMsg As String = ""
        Try
            Dim txtDenNo As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            ' Read-only boxes ignore the lookup keys completely.
            If txtDenNo.ReadOnly = True Then Exit Try

            Dim udtFK03Sha_ReturnGamen As New List(Of FK03Sha.PaymentSlipRow)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    ' Marks the key as handled so the Space press is not also typed into the box.
                    e.Handled = True
                    ' A result of 0 means a selection was made; only the SlipNo of the first
                    ' returned row is written into the box.
                    If FK03Sha.ShowSansyo(Me, udtFK03Sha_ReturnGamen, False, False, _
                            FK03Sha.genmFK03ShaInitialCond_LogData.OutOfUse) = 0 Then

                        txtDenNo.Text = CStr(udtFK03Sha_ReturnGamen(0).SlipNo)
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' An empty box counts as 0. With From 120 and To 50, To becomes 120. With From 120 and To
    ''' empty, 0 &lt; 120 also fills To with 120. An empty From leaves To unchanged.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNoFr.Validated
        Dim intFr As Integer = 0
        Dim intTo As Integer = 0
        If txtDenNoFr.Text <> "" Then
            intFr = CInt(txtDenNoFr.Text)
        End If
        If txtDenNoTo.Text <> "" Then
            intTo = CInt(txtDenNoTo.Text)
        End If
        '開始≦終了チェック:OKの場合、終了に開始をセット
        If intTo < intFr Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub
#End Region

#Region " 日付 開始≦終了チェック "
    ''' <summary>
    ''' 日付 開始≦終了チェック:OKの場合、終了に開始をセット
    ''' </summary>
    Private Sub txtChgYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChgYmdFr.Validated
        ' Compares the trimmed texts as strings rather than as dates. An empty To sorts before any
        ' non-empty From, so it gets filled in.
        If Trim(txtChgYmdTo.Text) < Trim(txtChgYmdFr.Text) Then
            txtChgYmdTo.Text = txtChgYmdFr.Text
        End If
    End Sub
    Private Sub txtTegNoFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTegNoFr.Validated
        ' This is a text comparison, not a numeric one: From "9" with To "10" copies "9" into To,
        ' because "10" sorts before "9".
        If Trim(txtTegNoTo.Text) < Trim(txtTegNoFr.Text) Then
            txtTegNoTo.Text = txtTegNoFr.Text
        End If
    End Sub
    Private Sub txtTegYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTegYmdFr.Validated
        If Trim(txtTegYmdTo.Text) < Trim(txtTegYmdFr.Text) Then
            txtTegYmdTo.Text = txtTegYmdFr.Text
        End If
    End Sub
#End Region

#Region " 金額 開始≦終了チェック "
    ''' <summary>
    ''' 金額 開始≦終了チェック:OKの場合、終了に開始をセット
    ''' </summary>
    Private Sub txtKinFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKinFr.Validated, txtMihaKinFr.Validated
        ' One handler serves two amount ranges; the Select Case True below picks the From/To pair
        ' that belongs to the sender.
        Dim txtSrckrKin As Ctl_GcColorNum = Nothing
        Dim txtSrckhKin As Ctl_GcColorNum = Nothing

        Select Case True
            Case sender Is txtKinFr
                txtSrckrKin = txtKinFr
                txtSrckhKin = txtKinTo

            Case sender Is txtMihaKinFr
                txtSrckrKin = txtMihaKinFr
                txtSrckhKin = txtMihaKinTo

        End Select

        ' Nothing changes while To is empty. An empty From clears To. Otherwise To takes From's
        ' value when To's number is smaller: From 5000 with To 3000 makes To 5000.
        If txtSrckhKin.Text <> "" Then
            If txtSrckrKin.Text = "" Then
                txtSrckhKin.Text = txtSrckrKin.Text
            ElseIf txtSrckhKin.Value.Value < txtSrckrKin.Value.Value Then
                txtSrckhKin.Text = txtSrckrKin.Text
            End If
        End If

    End Sub

#End Region

#Region " ナビゲーションバーボタン選択時のイベント "

    ''' <summary>
    ''' Opens the item picker. On OK, the chosen item ID goes into the active cell's Tag and its
    ''' name into the cell's Text. An empty ID blanks the text.
    ''' </summary>
    Private Sub btnSelectOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOutput.Click

        Dim frmFindOutputItem As New FRM_LS04_003

        If frmFindOutputItem.ShowDialog = Windows.Forms.DialogResult.OK Then
            With spdOutputItem.ActiveSheet
                .ActiveCell.Tag = frmFindOutputItem.m_koumokuID
                If frmFindOutputItem.m_koumokuID <> "" Then
                    .ActiveCell.Text = frmFindOutputItem.m_koumokuNm
                Else
                    .ActiveCell.Text = ""
                End If
                ' Refits the active column to its new content.
                .Columns(.ActiveColumnIndex).Width = .Columns(.ActiveColumnIndex).GetPreferredWidth()
            End With

            ' The layout changed, so the stored widths for this condition are reset.
            ClearIniWidth()
        End If
        ' The picker is disposed whether or not the user chose OK.
        frmFindOutputItem.Dispose()

    End Sub

    Private Sub btnMoveLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveLeft.Click

        Dim strErrMessage As String = ""

        Try
            With spdOutputItem.ActiveSheet
                ' The leftmost column cannot move further. Otherwise the column swaps with its
                ' left neighbour, and the selection follows it so repeated clicks keep moving the
                ' same column.
                Dim beforePos As Integer = .ActiveColumnIndex
                If beforePos = 0 Then Exit Try
                .MoveColumn(beforePos, beforePos - 1, True)
                .SetActiveCell(.ActiveRowIndex, beforePos - 1)

            End With

            ClearIniWidth()

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnMoveRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveRight.Click

        Dim strErrMessage As String = ""

        Try
            With spdOutputItem.ActiveSheet
                Dim beforePos As Integer = .ActiveColumnIndex
                ' The rightmost column cannot move further right; otherwise this mirrors
                ' btnMoveLeft_Click.
                If beforePos = .ColumnCount - 1 Then Exit Try
                .MoveColumn(beforePos, beforePos + 1, True)
                .SetActiveCell(.ActiveRowIndex, beforePos + 1)

            End With

            ClearIniWidth()

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnAddColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddColumn.Click

        Dim strErrMessage As String = ""

        Try
            With spdOutputItem.ActiveSheet
                ' The new column goes immediately to the right of the active one. The range check
                ' fails when no column is active (index -1), and then nothing is added.
                Dim currentPos As Integer = .ActiveColumnIndex + 1
                If .ActiveColumnIndex >= 0 And .ActiveColumnIndex <= .ColumnCount - 1 Then
                    .AddColumns(currentPos, 1)
                    ' Clears the Text and Tag of every row in the new column, so it starts with no
                    ' item assigned.
                    For i As Integer = 0 To .RowCount - 1
                        .Cells(i, currentPos).Text = ""
                        .Cells(i, currentPos).Tag = ""
                    Next i
                    ' With two or fewer columns the delete button is disabled, so the button
                    ' cannot take the sheet below two columns.
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If
                End If
            End With

            ClearIniWidth()

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnDelColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelColumn.Click

        Dim strErrMessage As String = ""

        Try
            ' Nothing changes unless the user confirms. After a deletion, the delete button is
            ' re-enabled only if more than two columns remain.
            If MessageBox.Show("選択中の列を削除してもよろしいですか", "支払明細表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                With spdOutputItem.ActiveSheet
                    If .ActiveColumnIndex >= 0 Then
                        .RemoveColumns(.ActiveColumnIndex, 1)
                    End If
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If

                End With

                ClearIniWidth()
            End If

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region " 出力明細表のコントロール "

    ''' <summary>
    ''' A double-click on a data cell, but not on a header, acts like the select button.
    ''' </summary>
    Private Sub spdOutputItem_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdOutputItem.CellDoubleClick
        If e.ColumnHeader = False And e.RowHeader = False Then
            btnSelectOutput_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub menuItemChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemChange.Click
        ' The menu items reuse the button handlers and pass Nothing for sender and e, which those
        ' handlers never read.
        Call btnSelectOutput_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemToLeft.Click
        Call btnMoveLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemToRight.Click
        Call btnMoveRight_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Called after every column change in this file. It passes Com05_IniSet a key built as
    ''' "支払明細表_" plus the current condition name plus "_幅", along with Nothing and an empty string,
    ''' to reset the width entry stored for that condition.
    ''' </summary>
    Private Sub ClearIniWidth()

        Dim strErrMessage As String = ""

        Try

            Com05_IniSet(gstrMyPgIniFullPath, "支払明細表_" + m_Joken.JokenNm + "_幅", Nothing, "")

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region " 現在のタブのコントロール "

    ''' <summary>
    ''' The file opens only when the sheet name box is not blank. The path comes from gstrXlsDirNm
    ''' and m_ExcelTemplateNm, not from the box's text.
    ''' </summary>
    Private Sub btnShowDesignXls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowDesignXls.Click

        Dim strErrMessage As String = ""

        Try
            If Trim(txtDesignSheetNm.Text) <> "" Then
                COM08_OpenFile(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            End If

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Tab positions numbered 0 to 4.
    ''' </summary>
    Private Enum enmTab
        General = 0
        Koumoku = 1
        Kihon = 2
        Sonota = 3
        Insatu = 4
    End Enum

#Region " 仕入先検索 "

    ''' <summary>
    ''' A negative search result leaves both boxes as they are. A result of 0 shows the name that
    ''' FK02 left in gusrFK02_Sirsk. Any positive result clears both the code and the name.
    ''' </summary>
    Private Sub txtSihskCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSihskCd.Validated

        Dim strErrMessage As String = ""

        Try
            strErrMessage = ""
            Dim ret As Integer = FK02.FK02_Search_Sirsk(txtSihskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
            If ret < 0 Then
                Exit Try
            ElseIf ret = 0 Then
                lblSihskRm.Text = FK02.gusrFK02_Sirsk.SIRSK_RM
            Else
                txtSihskCd.Text = ""
                lblSihskRm.Text = ""
            End If

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region " 条件コンボ操作 "
    ''' <summary>
    ''' Replaces the combo's own drop-down with a condition-picker dialog. The dialog gets the
    ''' current text and the default condition list, and its chosen name is loaded through
    ''' JokenSelectChanged.
    ''' </summary>
    Private Sub cboJoken_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening

        Dim strErrMessage As String = ""
        Dim frmJokenList As FRM_FK12_002 = Nothing    '条件選択フォーム

        Try
            e.Cancel = True
            frmJokenList = New FRM_FK12_002(cboJoken.Text, m_defaultJoken)
            If frmJokenList.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                JokenSelectChanged(frmJokenList.m_SelectedNm)
            End If

        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            ' The dialog is disposed on every path, including after an exception.
            If frmJokenList IsNot Nothing Then
                frmJokenList.Dispose()
                frmJokenList = Nothing
            End If
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 条件選択時の処理
    ''' </summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)

        Dim strErrMessage As String = ""

        Try
            ' The combo is reduced to the single chosen name, so index 0 is always that name.
            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0
            ' A default condition is loaded by SetDefaultJoken and leaves only "save as name"
            ' enabled. A user condition is loaded by SetUserJoken and enables overwrite, save-as
            ' and delete.
            If FK12_Joken.CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) = True Then
                '標準条件が選択された時
                If PaymentDetailModule.SetDefaultJoken(cboJoken.SelectedItem.Text, strErrMessage) < 0 Then
                    Exit Try
                End If
                btnHozonUwagaki.Enabled = False
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = False

            Else
                If PaymentDetailModule.SetUserJoken(cboJoken.SelectedItem.Text, strErrMessage) < 0 Then
                    ' If the user condition fails to load, the first default condition is loaded
                    ' in a nested call, which shows its own messages. This call then also shows
                    ' the message from SetUserJoken.
                    JokenSelectChanged(m_defaultJoken(0))
                    Exit Try
                End If
                btnHozonUwagaki.Enabled = True
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = True
            End If

            '選択された条件を画面表示
            GetSyosaiJoken(strErrMessage)


        Catch ex As Exception
            Dim st As New StackFrame(0) ' 0~2に変更すると、直近~3つ前のコールパスが表示できる
            strErrMessage = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' DDEOリスト設定処理
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' Walks the direct children of each container passed in. A text box whose first side
        ' button is shown gets AllowDrop on its drop-down. Panels and GroupBoxes with children are
        ' searched recursively. All other controls are skipped, including any children they hold.
        For i As Integer = 0 To PI_Container.Length - 1

            For Each cChildCtrl As Control In PI_Container(i).Controls

                Select Case True
                    Case TypeOf cChildCtrl Is Ctl_GcColorText
                        If CType(cChildCtrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(cChildCtrl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                CType(cChildCtrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf cChildCtrl Is Panel,
                         TypeOf cChildCtrl Is GroupBox
                        If cChildCtrl.HasChildren Then
                            ' Passes the single child as a one-element ParamArray to continue the
                            ' walk one level deeper.
                            InitChildCtrlAllowDrop(cChildCtrl)
                        End If

                End Select

            Next

        Next

    End Sub

#End Region

End Class
