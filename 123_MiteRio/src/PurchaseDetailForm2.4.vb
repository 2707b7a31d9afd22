' Handles the condition-saving, range-input and output-column controls of a purchase detail report
' form. Saving a named condition checks the stored name list, the 20-name cap, duplicate names and
' default names. It then rebuilds the condition combo, applies the condition through
' SetSyosaiJoken and writes it inside a transaction through UpdateJokenDB. Range fields come in
' From/To pairs whose Validated handlers raise the To value to the From value when To is empty or
' lower, and number lookups open on Space, F4 or a drop-down click. The output spread sheet can
' have columns changed, moved, added and removed, and each such edit calls ClearIniWidth for the
' condition name held in MDL_LS03_Main.m_Joken.
Option Explicit On

Partial Public Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form


#Region "メソッド"

    ''' <summary>
    ''' Saves the current settings under a new user condition name. Every check that can reject the
    ''' name runs before the form is disabled, so an early Exit Sub leaves the form usable. The
    ''' Finally block re-enables the form anyway and shows any message that the called routines
    ''' wrote into SLErrMsg through their ByRef argument.
    ''' </summary>
    Private Sub btnHozonNamae_Click(sender As System.Object, e As System.EventArgs) Handles btnHozonNamae.Click

        Dim SLErrMsg As String = ""
        Dim intRtn As Integer
        Dim jokenNmLst As List(Of String)
        Dim jokenNm As String
        Dim jokenNo As Integer
        Try

            ' 同名チェック用
            jokenNmLst = New List(Of String)
            ' Fills jokenNmLst with the names already stored. A negative return stops the save,
            ' and any message placed in SLErrMsg is shown by the Finally block.
            intRtn = FK12_Joken.ReadJokenNm(jokenNmLst, SLErrMsg)
            If intRtn < 0 Then Exit Sub

            ' The cap is checked with an exact count, so saving is refused once the list holds 20
            ' names.
            If jokenNmLst.Count = 20 Then
                MessageBox.Show("ユーザが登録できる条件は" & 20 & "個までです",
                                "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The dialog is prefilled with the text of the selected combo item, and InputBox
            ' returns an empty string when Cancel is pressed.
            jokenNm = InputBox("条件名を入力してください（２０文字まで）",
                               "条件保存",
                               Me.cboJoken.SelectedItem.Text)

            ' Trims spaces and keeps at most 20 characters, so "  Monthly  " becomes "Monthly".
            ' Input made only of spaces becomes empty and is handled the same way as Cancel below.
            jokenNm = Strings.Left(Trim(jokenNm), 20)

            ' カンセルが押された場合
            If jokenNm = "" Then
                Exit Sub
            End If

            ' 選択した条件No
            intRtn = FK12_Joken.GetJokenNo(jokenNm, jokenNo, SLErrMsg)
            If intRtn < 0 Then Exit Sub

            ' Only a return of exactly 15 lets the save continue, and any other non-negative
            ' result is reported as a name that is already registered.
            If intRtn <> 15 Then
                MessageBox.Show("同じ条件名が既に登録されています",
                                "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' デフォルトの条件名称では登録できない
            For i As Integer = 0 To MDL_LS03_Main.m_defaultJoken.Count - 1
                ' A name equal to any entry in m_defaultJoken is rejected, so a user condition
                ' cannot share a name with a built-in one.
                If jokenNm = MDL_LS03_Main.m_defaultJoken(i) Then
                    MessageBox.Show("同じ条件名で登録はできません",
                                    "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

            Next

            ' Validates the screen inputs before anything is changed. On a negative return the
            ' Finally block shows the message left in SLErrMsg.
            intRtn = Me.ErrCheck(SLErrMsg)
            If intRtn < 0 Then Exit Sub

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' 画面に追加
            Me.cboJoken.Items.Clear()
            ' The combo is emptied and given only the new name, which is then selected at index 0.
            ' The overwrite and delete buttons are enabled because a user condition is now
            ' current.
            Me.cboJoken.AddList(jokenNm, "")
            Me.cboJoken.SelectedIndex = 0
            Me.btnHozonUwagaki.Enabled = True
            Me.btnHozonSakujo.Enabled = True

            ' 条件のセットと詳細の設定
            intRtn = SetSyosaiJoken(SLErrMsg)
            If intRtn < 0 Then Exit Sub

            ' 操作ログ書込み
            FK01.FK01_WriteOpeLog("条件保存", jokenNm)

            ' 条件を保存
            intRtn = UpdateJokenDB(jokenNm, MDL_LS03_Main.m_Joken, SLErrMsg)

            Exit Sub

        Catch ex As Exception
            ' GetFrame(0) is the frame of this handler, so the message shows the exception text
            ' followed by the type and method name where it was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally

            ' 後処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected user condition after a Yes/No confirmation, then switches the screen
    ''' back to the first default condition.
    ''' </summary>
    Private Sub btnHozonSakujo_Click(sender As System.Object, e As System.EventArgs) Handles btnHozonSakujo.Click

        Dim SLErrMsg As String = ""

        Try
            If MessageBox.Show("選択中の帳票種類を" & "削除してもよろしいですか",
                               "仕入明細表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
               <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' マウスポインタを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 条件削除ログ書込み
            FK01.FK01_WriteOpeLog("条件削除", Me.cboJoken.SelectedItem.Text)

            ' 条件を削除
            If FK12_Joken.DeleteJokenFromDB(Me.cboJoken.SelectedItem.Text, SLErrMsg) < 0 Then
                Exit Sub
            End If

            ' Index 0 of m_defaultJoken is passed so that the form reloads a built-in condition
            ' once the user one is gone.
            JokenSelectChanged(MDL_LS03_Main.m_defaultJoken(0))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 条件を保存
    ''' </summary>
    ''' <param name="PI_JokenNm"></param>
    ''' <param name="PI_Joken"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateJokenDB(PI_JokenNm As String, ByRef PI_Joken As CellDefinitions.Joken, ByRef PO_ErrMsg As String) As Integer

        ' Writes PI_Joken inside a transaction on FK01.gcnnMain and returns 0 only after a
        ' successful commit; every other path returns -255. Errors are shown by this function's
        ' own Finally block.
        Dim SLErrMsg As String = ""
        ' Starts at -255 and becomes 0 only after Commit, so the Finally block can tell a finished
        ' save from every early exit or exception.
        Dim intRtn As Integer = -255
        Dim BeginTran As Boolean

        Try
            ' トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                SLErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' Set only after the transaction is open, so the rollback in Finally never runs
            ' against a transaction that was not started.
            BeginTran = True

            '前回選択した条件
            If CellDefinitions.SaveUserJoken(MDL_LS03_Main.m_Joken.JokenNm, PI_Joken, SLErrMsg) < 0 Then Exit Try

            FK01.gcnnMain.Commit()
            ' Cleared right after Commit so that the Finally block does not roll back work that is
            ' already committed.
            BeginTran = False
            intRtn = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally

            'ロールバック
            If intRtn <> 0 And BeginTran Then
                FK01.gcnnMain.RollBack()
                BeginTran = False
            End If

            ' These lines also reset the form that the caller disabled, and the caller's own
            ' Finally block does the same again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Cancels the control's drop-down and runs the same lookup as pressing F4, so both slip-number
    ''' boxes open the search dialog instead of a list.
    ''' </summary>
    Private Sub txtDenNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        e.Cancel = True
        Me.txtDenNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.F4))
    End Sub


    ''' <summary>
    ''' Opens the slip lookup for either slip-number box on Space or F4. Other keys are left to the
    ''' control.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown
        Dim SLErrMsg As String = ""
        Dim ctlTextBox As Ctl_GcColorText
        Dim intRtn As Integer
        Dim lstItems As List(Of FK03Sir.gtypFK03Sir)

        Try
            ctlTextBox = DirectCast(sender, Ctl_GcColorText)

            ' Read-only boxes ignore the lookup keys entirely, so no dialog opens and the key is
            ' not marked handled.
            If ctlTextBox.ReadOnly = True Then
                Exit Sub
            End If

            lstItems = New List(Of FK03Sir.gtypFK03Sir)
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                    ' Marking the key handled stops a Space from being typed into the box.
                    e.Handled = True

                    ' The dialog fills lstItems with the chosen records, and the remaining
                    ' arguments set its initial conditions.
                    intRtn = FK03Sir.ShowSansyo(Me,
                                                lstItems,
                                                3, 0,
                                                FK03Sir.genmFK03InitialCond_KeijoFl.Any,
                                                False,
                                                False,
                                                FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)

                    ' A return of 0 is taken as a selection. Only the first chosen record's number
                    ' is copied, into the box that raised the key.
                    If intRtn = 0 Then
                        ctlTextBox.Text = lstItems(0).DEN_NO
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Converts both slip numbers to integers, counting an empty box as 0, then raises To to From
    ''' when To is smaller. With From "120" and To "", 0 &lt; 120, so To becomes "120". With From
    ''' "120" and To "300", both are left as they are.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As System.EventArgs) Handles txtDenNoFr.Validated

        Dim DenNoFr As Integer = 0
        Dim DenNoTo As Integer = 0

        If Me.txtDenNoFr.Text <> "" Then
            DenNoFr = CInt(Me.txtDenNoFr.Text)
        End If

        If Me.txtDenNoTo.Text <> "" Then
            DenNoTo = CInt(Me.txtDenNoTo.Text)
        End If

        ' From > To の場合
        If DenNoTo < DenNoFr Then
            Me.txtDenNoTo.Text = Me.txtDenNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Same drop-down redirect as txtDenNo_DropDownOpen, for the txtHtuNoFr and txtHtuNoTo boxes.
    ''' </summary>
    Private Sub txtHtuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtHtuNoFr.DropDownOpening, txtHtuNoTo.DropDownOpening
        e.Cancel = True
        Me.txtHtuNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' Same lookup pattern as txtDenNo_KeyDown, using FK03Htu.ShowSansyo and copying HTU_NO of the
    ''' first chosen record.
    ''' </summary>
    Private Sub txtHtuNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHtuNoFr.KeyDown, txtHtuNoTo.KeyDown
        Dim SLErrMsg As String = ""
        Dim ctlTextBox As Ctl_GcColorText
        Dim intRtn As Integer
        Dim lstItems As List(Of FK03Htu.HtuRecord)

        Try
            ctlTextBox = DirectCast(sender, Ctl_GcColorText)

            If ctlTextBox.ReadOnly = True Then
                Exit Sub
            End If

            lstItems = New List(Of FK03Htu.HtuRecord)
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                    e.Handled = True

                    intRtn = FK03Htu.ShowSansyo(Me,
                                                lstItems,
                                                FK03Htu.genmFK03InitialCond_NyuukaFl.Any,
                                                False,
                                                False,
                                                FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)

                    If intRtn = 0 Then
                        ctlTextBox.Text = lstItems(0).HTU_NO
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' These numbers are compared as text, so both boxes are right-aligned to width 9 before the
    ''' comparison. "45" becomes "       45" and "120" becomes "      120". A space sorts before a
    ''' digit, so 45 now compares lower than 120, whereas unpadded "45" compares higher than "120".
    ''' </summary>
    Private Sub txtHtuNoFr_Validated(sender As Object, e As System.EventArgs) Handles txtHtuNoFr.Validated

        Me.txtHtuNoFr.Text = Trim(Me.txtHtuNoFr.Text)
        Me.txtHtuNoFr.Text = String.Format("{0, " & 9 & "}", txtHtuNoFr.Text)

        ' From > To の場合
        If Me.txtHtuNoTo.Text < Me.txtHtuNoFr.Text Then
            Me.txtHtuNoTo.Text = Me.txtHtuNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Pads the To box to the same width of 9, so that later comparisons against the From box line
    ''' up.
    ''' </summary>
    Private Sub txtHtuNoTo_Validated(sender As Object, e As System.EventArgs) Handles txtHtuNoTo.Validated

        Me.txtHtuNoTo.Text = Trim(Me.txtHtuNoTo.Text)
        Me.txtHtuNoTo.Text = String.Format("{0, " & 9 & "}", txtHtuNoTo.Text)

    End Sub


    ''' <summary>
    ''' Drop-down redirect for the order-number pair OrderNoFromText and OrderNoToText.
    ''' </summary>
    Private Sub txtJyuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles OrderNoFromText.DropDownOpening, OrderNoToText.DropDownOpening
        e.Cancel = True
        Me.txtJyuNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.F4))
    End Sub


    ''' <summary>
    ''' Same lookup pattern as the other number boxes, using FK03Jyu.ShowSansyo and copying JYU_NO
    ''' of the first chosen record.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OrderNoFromText.KeyDown, OrderNoToText.KeyDown
        Dim SLErrMsg As String = ""
        Dim ctlTextBox As Ctl_GcColorText
        Dim intRtn As Integer
        Dim lstItems As List(Of FK03Jyu.gtypFK03Jyu)

        Try
            ctlTextBox = DirectCast(sender, Ctl_GcColorText)

            If ctlTextBox.ReadOnly = True Then
                Exit Sub
            End If

            lstItems = New List(Of FK03Jyu.gtypFK03Jyu)
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                    e.Handled = True

                    intRtn = FK03Jyu.ShowSansyo(Me,
                                                lstItems,
                                                FK03Jyu.genmFK03InitialCond_SyukkaFl.Any,
                                                False,
                                                False,
                                                FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)

                    If intRtn = 0 Then
                        ctlTextBox.Text = lstItems(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same width-9 right alignment and From/To adjustment as txtHtuNoFr_Validated,
    ''' here to the order-number pair.
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As System.EventArgs) Handles OrderNoFromText.Validated

        Me.OrderNoFromText.Text = Trim(Me.OrderNoFromText.Text)
        Me.OrderNoFromText.Text = String.Format("{0, " & 9 & "}", OrderNoFromText.Text)
        ' From > To の場合
        If Me.OrderNoToText.Text < Me.OrderNoFromText.Text Then
            Me.OrderNoToText.Text = Me.OrderNoFromText.Text
        End If

    End Sub
    ''' <summary>
    ''' Pads the order-number To box to width 9 so that it compares correctly with the From box.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles OrderNoToText.Validated

        Me.OrderNoToText.Text = Trim(Me.OrderNoToText.Text)
        Me.OrderNoToText.Text = String.Format("{0, " & 9 & "}", OrderNoToText.Text)

    End Sub
    ''' <summary>
    ''' Compares the trimmed display text of the two date boxes as strings, so the order follows the
    ''' characters of the displayed format. A To box whose trimmed text is empty compares lower and
    ''' receives the From text.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As System.EventArgs) Handles ChangeDateFromBox.Validated

        Dim FrmCon As Ctl_GcColorDate
        Dim ToCon As Ctl_GcColorDate

        FrmCon = ChangeDateFromBox
        ToCon = ChangeDateToBox

        ' From > To の場合
        If Trim(ToCon.Text) < Trim(FrmCon.Text) Then
            ToCon.Text = FrmCon.Text
        End If

    End Sub
    ''' <summary>
    ''' Same string comparison for the sell-by date pair.
    ''' </summary>
    Private Sub txtSellByYmdFr_Validated(sender As Object, e As System.EventArgs) Handles txtSellbyYmdFr.Validated

        Dim FrmCon As Ctl_GcColorDate
        Dim ToCon As Ctl_GcColorDate

        FrmCon = txtSellbyYmdFr
        ToCon = txtSellByYmdTo

        ' From > To の場合
        If Trim(ToCon.Text) < Trim(FrmCon.Text) Then
            ToCon.Text = FrmCon.Text
        End If

    End Sub
    ''' <summary>
    ''' When the To code is lower, the To code and its name label are both copied from the From
    ''' side, so the label keeps matching the code.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As System.EventArgs) Handles txtHinCdFr.Validated

        If Trim(Me.txtHinCdTo.Text) < Trim(Me.txtHinCdFr.Text) Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If

    End Sub

    ''' <summary>
    ''' One handler serves nine numeric From boxes. The sender picks its matching To box, and any
    ''' other sender leaves without changes.
    ''' </summary>
    Private Sub txtSurFr_Validated(sender As Object, e As System.EventArgs) Handles txtSurFr.Validated, txtTankaFr.Validated, txtKinFr.Validated, txtIriSurFr.Validated, txtCaseSurFr.Validated, txtGaiTankaFr.Validated, txtGaiKinFr.Validated, txtRateFr.Validated, txtJurFr.Validated
        Dim SLErrMsg As String = ""

        Dim FrmCon As Ctl_GcColorNum
        Dim ToCon As Ctl_GcColorNum

        Try
            FrmCon = Nothing
            ToCon = Nothing
            If sender Is txtSurFr Then
                FrmCon = txtSurFr
                ToCon = txtSurTo

            ElseIf sender Is txtJurFr Then
                FrmCon = txtJurFr
                ToCon = txtJurTo

            ElseIf sender Is txtTankaFr Then
                FrmCon = txtTankaFr
                ToCon = txtTankaTo

            ElseIf sender Is txtKinFr Then
                FrmCon = txtKinFr
                ToCon = txtKinTo

            ElseIf sender Is txtIriSurFr Then
                FrmCon = txtIriSurFr
                ToCon = txtIriSurTo

            ElseIf sender Is txtCaseSurFr Then
                FrmCon = txtCaseSurFr
                ToCon = txtCaseSurTo

            ElseIf sender Is txtGaiTankaFr Then
                FrmCon = txtGaiTankaFr
                ToCon = txtGaiTankaTo

            ElseIf sender Is txtGaiKinFr Then
                FrmCon = txtGaiKinFr
                ToCon = txtGaiKinTo

            ElseIf sender Is txtRateFr Then
                FrmCon = txtRateFr
                ToCon = txtRateTo

            Else
                Exit Sub

            End If

            ' From > To の場合
            If FrmCon.Value IsNot Nothing Then
                If ToCon.Value IsNot Nothing Then
                    If ToCon.Value.Value < FrmCon.Value.Value Then
                        ' The From text is copied rather than its value, so the To box shows the
                        ' same formatted text.
                        ToCon.Text = FrmCon.Text
                    End If
                Else

                    ToCon.Text = FrmCon.Text
                End If

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the lot-number and lot-serial From boxes, each mapped to its own To box.
    ''' </summary>
    Private Sub txtLotNoFr_Validated(sender As Object, e As System.EventArgs) Handles txtLotNoFr.Validated, txtLotRenbanFr.Validated
        Dim SLErrMsg As String = ""

        Dim FrmCon As Ctl_GcColorText
        Dim ToCon As Ctl_GcColorText

        Try
            FrmCon = Nothing
            ToCon = Nothing
            If sender Is txtLotNoFr Then
                FrmCon = txtLotNoFr
                ToCon = txtLotNoTo

            ElseIf sender Is txtLotRenbanFr Then
                FrmCon = txtLotRenbanFr
                ToCon = txtLotRenbanTo

            Else
                Exit Sub

            End If


            ' From > To の場合
            If FrmCon.Text.Trim <> "" Then
                If ToCon.Text.Trim <> "" Then
                    If ToCon.Text < FrmCon.Text Then
                        ToCon.Text = FrmCon.Text
                    End If
                Else
                    ToCon.Text = FrmCon.Text
                End If

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub chkZeiKomi_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkZeiKomi.CheckedChanged

    End Sub

    ''' <summary>
    ''' Replaces the active cell of the output sheet with an item picked in FRM_LS03_003. The
    ''' handler does not use sender or e, so the double-click and menu handlers call it with
    ''' Nothing.
    ''' </summary>
    Private Sub btnSelectOutput_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectOutput.Click

        Using frm As New FRM_LS03_003
            Dim dr As DialogResult = frm.ShowDialog()

            ' Any dialog result other than OK leaves the cell unchanged.
            If dr <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '変換してテキストボックスに値を表示
            With spdOutputItem.ActiveSheet
                ' Tag holds the item ID and Text holds its display name. An empty ID clears the
                ' text, so the cell never shows a name without an ID.
                .ActiveCell.Tag = frm.m_koumokuID
                If frm.m_koumokuID <> "" Then
                    .ActiveCell.Text = frm.m_koumokuNm
                Else
                    .ActiveCell.Text = ""
                End If

                ' 列幅の自動調整
                .Columns(.ActiveColumnIndex).Width = .Columns(.ActiveColumnIndex).GetPreferredWidth()

                ' レイアウト保存ファイル(ini)の削除
                ClearIniWidth()

            End With
        End Using

    End Sub

    ''' <summary>
    ''' Moves the active output column one place left and keeps the active cell on it. If column 3
    ''' is active, it moves to index 2 and the active cell follows to column 2.
    ''' </summary>
    Private Sub btnMoveLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveLeft.Click
        Dim SLErrMsg As String = ""

        Try
            With spdOutputItem.ActiveSheet
                Dim NowColIndx As Integer = .ActiveColumnIndex ' 移動する列番号

                ' アクティブ列が０の場合
                If NowColIndx = 0 Then
                    ' Leaving here also skips ClearIniWidth, because the layout did not change.
                    Exit Sub
                End If

                .MoveColumn(NowColIndx, NowColIndx - 1, True) ' True：アクティブ行も移動
                .SetActiveCell(.ActiveRowIndex, NowColIndx - 1) 'アクティブ列も移動

                ' レイアウト保存ファイル(ini)の削除
                ClearIniWidth()

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
            sf.GetMethod.ReflectedType.ToString & vbCrLf &
            sf.GetMethod.Name

        Finally

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnMoveLeft_Click: moves the active column one place right and stops at the last
    ''' column, index ColumnCount - 1.
    ''' </summary>
    Private Sub btnMoveRight_Click(sender As Object, e As EventArgs) Handles btnMoveRight.Click
        Dim SLErrMsg As String = ""

        Try
            With spdOutputItem.ActiveSheet

                Dim NowColIndx As Integer = .ActiveColumnIndex ' 移動する列番号

                ' アクティブ列が最大列の場合
                If NowColIndx = .ColumnCount - 1 Then
                    Exit Sub
                End If

                .MoveColumn(NowColIndx, NowColIndx + 1, True) ' True：アクティブ行も移動
                .SetActiveCell(.ActiveRowIndex, NowColIndx + 1) 'アクティブ列も移動

                ' レイアウト保存ファイル(ini)の削除
                ClearIniWidth()

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
            sf.GetMethod.ReflectedType.ToString & vbCrLf &
            sf.GetMethod.Name

        Finally

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a blank column right after the active one. With 5 columns and column 2 active, the
    ''' new column goes in at index 3 and the count becomes 6.
    ''' </summary>
    Private Sub btnAddColumn_Click(sender As System.Object, e As System.EventArgs) Handles btnAddColumn.Click
        Dim Rn As Integer
        Dim SLErrMsg As String = ""
        Try

            With spdOutputItem.ActiveSheet
                Dim NowColIndx As Integer = .ActiveColumnIndex + 1 ' 追加する列番号

                ' アクティブ列が、-１または、列数を超える数の場合は、追加しない
                If .ActiveColumnIndex >= 0 And .ActiveColumnIndex <= .ColumnCount - 1 Then
                    .AddColumns(NowColIndx, 1) ' 行、列を追加

                    '追加した列の項目を空白、タグを空白にする
                    For Rn = 0 To .RowCount - 1
                        .Cells(Rn, NowColIndx).Text = ""
                        .Cells(Rn, NowColIndx).Tag = ""
                    Next Rn

                    ' 列数が２以下の場合、列削除ボタンを不活性
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If

                End If


                ' レイアウト保存ファイル(ini)の削除
                ClearIniWidth()

            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally

            ' 後処理

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Removes the active output column after a Yes/No confirmation, then sets the delete button
    ''' from the new column count. Deleting one of 3 columns leaves 2, which disables the button.
    ''' </summary>
    Private Sub btnDelColumn_Click(sender As System.Object, e As System.EventArgs) Handles btnDelColumn.Click
        Dim SLErrMsg As String = ""

        Try
            ' 列削除するかのチェック
            If MessageBox.Show("選択中の列を" & "削除してもよろしいですか",
                               "仕入明細表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If


            With spdOutputItem.ActiveSheet
                ' アクティブ列が、-１の場合は、削除しない
                If .ActiveColumnIndex >= 0 Then
                    .RemoveColumns(.ActiveColumnIndex, 1) ' アクティブ列を削除
                End If

                ' 列数が２以下の場合、列削除ボタンを不活性
                If .ColumnCount <= 2 Then
                    btnDelColumn.Enabled = False
                Else
                    btnDelColumn.Enabled = True
                End If

                ' レイアウト保存ファイル(ini)の削除
                ClearIniWidth()

            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally

            ' 後処理

            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell opens the item picker for that cell, and clicks on a row or
    ''' column header are ignored.
    ''' </summary>
    Private Sub spdOutputItem_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdOutputItem.CellDoubleClick
        If e.ColumnHeader = True Or e.RowHeader = True Then
            Exit Sub
        End If

        Call btnSelectOutput_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Context-menu entries reuse the button handlers and pass Nothing for the unused sender and e.
    ''' </summary>
    Private Sub menuItemChange_Click(sender As Object, e As EventArgs) Handles menuItemChange.Click
        Call btnSelectOutput_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToLeft_Click(sender As Object, e As EventArgs) Handles menuItemToLeft.Click
        Call btnMoveLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToRight_Click(sender As Object, e As EventArgs) Handles menuItemToRight.Click
        Call btnMoveRight_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Calls Com05_IniSet on the ini file at FK01.gstrMyPgIniFullPath, passing Nothing and an empty
    ''' string, under a name built from the report title and the current condition name. JokenNm "A"
    ''' gives "仕入明細表_A_幅". The name is read from m_Joken at call time, so the entry addressed
    ''' follows whichever condition is current.
    ''' </summary>
    Private Sub ClearIniWidth()

        Dim SLErrMsg As String = ""

        Try
            Call Com05.Com05_IniSet(
                            FK01.gstrMyPgIniFullPath,
                            "仕入明細表" & "_" & MDL_LS03_Main.m_Joken.JokenNm & "_幅",
                            Nothing,
                            "")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Opens the Excel template in FK01.gstrXlsDirNm when the design-sheet box is not blank. The
    ''' path uses MDL_LS03_Main.m_ExcelTemplateNm, and the box text only decides whether the file is
    ''' opened.
    ''' </summary>
    Private Sub btnShowDesignXls_Click(sender As Object, e As EventArgs) Handles btnShowDesignXls.Click

        Dim SLErrMsg As String = ""

        Try
            If Trim(txtDesignSheetNm.Text) <> "" Then
                Call COM08_OpenFile(FK01.gstrXlsDirNm & "\" & MDL_LS03_Main.m_ExcelTemplateNm)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SLErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If SLErrMsg <> "" Then
                MessageBox.Show(SLErrMsg, "仕入明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

End Class
