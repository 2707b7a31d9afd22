' Keeps the tax-rate grid's row lock state in step with its delete checkbox, and runs the save and
' the add and delete of tax categories. A save goes SubDataUpdate → ReadSpdToList → ValidateInput
' → ReadHdControlsToStruct and then starts bgwKousin. The worker's result passes through
' RunWorkerCompleted, the AfterBgwKousin event and SubAfterKousinBtn, which re-enables the form,
' sets focus and shows any message. m_BgKousin is the shared state carrying the task type, result,
' error text and focus target across these steps. If SubDataUpdate stops before the worker starts,
' it fills m_BgKousin itself and calls SubAfterKousinBtn directly, so both paths end in the same
' place. Adding and deleting a category call the repository synchronously from the button
' handlers.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

#Region "スプレッドの監視無効を考慮する"

    ''' <summary>
    ''' Adds a row block at PI_RowPos, then decides whether its Fld(0) checkbox may be used. The
    ''' check runs after the add, so RowCount already includes the new block. Example: DanSuu 1 and
    ''' RowCount 9 after the add: positions 0–7 get an editable checkbox, while position 8 (the
    ''' trailing block) stays locked, as does every block when RowDel is not permitted.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim strMsg As String

        strMsg = ""

        Try

            With m_SpdInfo
                SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.None, "*")
                If m_GamenKyoka.RowDel AndAlso PI_RowPos < spd1_Main.RowCount - .DanSuu Then
                    With .Fld(0)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                    End With
                Else
                    With .Fld(0)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                    End With
                End If

            End With


        Catch ex As Exception
            ' Builds the error text from the exception message plus the type and method name of
            ' the current stack frame. The Finally block shows it only when it is non-empty, so a
            ' normal exit shows no box.
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the delete-checkbox state to the block starting at PI_FirstRow, for every column to
    ''' the right of Fld(0) up to ColCnt_Dsp - 1.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim strMsg As String

        strMsg = ""

        Try
            With m_SpdInfo
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu) Then
                    ' Covers all DanSuu physical rows of the block. For example, PI_FirstRow 4
                    ' with DanSuu 2 touches rows 4 and 5.
                    For ii As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For jj As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, ii, jj, False)
                        Next
                    Next
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' Unchecking repaints the whole range with the locked colour first, then makes
                    ' only fields 1–3 editable again. Any other columns in the range stay
                    ' non-editable.
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With


        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the three detail cells of one block: Fld(1), Fld(2) and Fld(3), which
    ''' ReadSpdToList reads as SEKOU, ZEIRIT and TIHOURT. Each cell's row is PI_FirstRow plus that
    ''' field's Dan offset.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        Dim strMsg As String

        strMsg = ""
        Try

            With m_SpdInfo

                With .Fld(1)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With

                With .Fld(2)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With

                With .Fld(3)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With
            End With

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' blnKicK becomes True only once the worker has been started. Every earlier exit, including
    ''' the Exit Sub lines (which still run Finally) and exceptions, falls into Finally. There it
    ''' records an Err result with the message and focus target and calls SubAfterKousinBtn, which
    ''' undoes the Enabled = False below.
    ''' </summary>
    Private Sub SubDataUpdate()
        Dim strMsg As String
        Dim strKakunin As String
        Dim InpCtl As Control
        Dim intErrRow As Integer
        Dim intErrCol As Integer

        Dim blnKicK As Boolean

        strMsg = ""
        strKakunin = ""
        InpCtl = Nothing
        intErrRow = -1
        intErrCol = -1

        blnKicK = False

        Try
            CellUpdateFromEditor(btnF5)
            ' The form stays disabled until SubAfterKousinBtn runs, whether after the worker
            ' finishes or from this method's Finally.
            Enabled = False

            ' spdから配列へ
            If ReadSpdToList(strMsg) <> 0 Then
                Exit Sub
            End If

            ' ValidateInput reads m_KazeiNew.Bd, so ReadSpdToList must run first. On failure,
            ' intErrRow/intErrCol or InpCtl tell SubAfterKousinBtn where to put focus.
            If ValidateInput(InpCtl, intErrRow, intErrCol, strMsg) <> 0 Then
                Exit Sub
            End If

            ' The operation log is written only after validation has passed.
            FK01.FK01_WriteOpeLog("更新", "課税区分: " & KazeiCombo.Text & ", 課税区分分類: " & cboZeibun.Text)


            ' 画面上の内容の変更反映
            If ReadHdControlsToStruct(strMsg) <> 0 Then
                Exit Sub
            End If
            If strKakunin <> "" Then
                If MessageBox.Show(strKakunin & "この内容で登録してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If


            ' Initialize clears the previous result and message before TaskType is set. DoWork
            ' reads TaskType to choose its work, so both must be in place before RunWorkerAsync.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
            End With
            bgwKousin.RunWorkerAsync()

            blnKicK = True

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name

        Finally
            If blnKicK = False Then

                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = InpCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header controls into m_KazeiNew and marks it for update. Returns 0 on success and
    ''' -255 if anything throws. For example, a combo with no selected item makes SelectedItem.Tag
    ''' throw, and the message goes to PO_ErrMsg.
    ''' </summary>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer

        intRtn = -255

        Try
            PO_ErrMsg = ""

            With m_KazeiNew
                .ZEIBUN = cboZeibun.SelectedItem.Tag
                .KAZEI_NM = txtKazeiNm.Text
                .KAZEI_RM = KazeiShortNameText.Text
                .HUKBN = PaymentKindCombo.SelectedItem.Tag
                .BUGYO_I_ZEIKBN = CommissionerTaxKindText.Text
                .DAIJIN_ZEIKBN = MinisterTaxKindText.Text
                .ZEIRIT_KBN = TaxRateKindCombo.SelectedItem.Tag
                .SIYO_KBN = UsageKindCombo.SelectedItem.Tag
                .BIKOU = txtBikou.Text
                .MNT_YMD = ""
                .INPMAN = FK01.gstrInpMan

                .KousinSiji = CLS_M01_Kazei.enmKouSiji.Upd

            End With

            intRtn = 0

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        End Try

        Return intRtn
    End Function


    ''' <summary>
    ''' Rebuilds m_KazeiNew.Bd from the grid, one entry per block of DanSuu rows, starting at row 0.
    ''' When RowAdd is permitted, the trailing block is left out. Example: RowCount 6, DanSuu 2,
    ''' RowAdd on gives iiRowE = 5 - 2 = 3. The loop then runs iiRowS = 0 and 2, so rows 0–1 and 2–3
    ''' are read and rows 4–5 are skipped.
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim iiRowS, iiRowE As Integer

        Dim tBD As CLS_M01_Kazei.gtypKazeiBd
        tBD = New CLS_M01_Kazei.gtypKazeiBd

        intRtn = -255
        Try
            PO_ErrMsg = ""
            With m_KazeiNew
                .Bd.Clear()
                ' Index of the last physical row. It is reduced below when the trailing block is
                ' excluded.
                iiRowE = spd1_Main.RowCount - 1

                If m_GamenKyoka.RowAdd Then
                    iiRowE = iiRowE - m_SpdInfo.DanSuu
                End If

                With m_SpdInfo
                    For iiRowS = 0 To iiRowE - .DanSuu + 1 Step .DanSuu
                        tBD.Initialize()

                        tBD.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, iiRowS + .Fld(0).Dan, .Fld(0).Retu)
                        tBD.SEKOU = SpdComm.GetCellValue_Date(spd1_Main, iiRowS + .Fld(1).Dan, .Fld(1).Retu)
                        tBD.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, iiRowS + .Fld(2).Dan, .Fld(2).Retu)
                        tBD.TIHOURT = SpdComm.GetCellValue_Integer(spd1_Main, iiRowS + .Fld(3).Dan, .Fld(3).Retu)
                        tBD.TRK_YMD = ""
                        tBD.MNT_YMD = ""
                        tBD.INPMAN = FK01.gstrInpMan

                        tBD.CNTER = -1

                        ' Checked rows are marked Skip and every other row Add, while the header
                        ' is marked Upd in ReadHdControlsToStruct.
                        If tBD.DelChk = True Then
                            tBD.KousinSiji = CLS_M01_Kazei.enmKouSiji.Skip
                        Else
                            tBD.KousinSiji = CLS_M01_Kazei.enmKouSiji.Add
                        End If

                        m_KazeiNew.Bd.Add(tBD)

                    Next
                End With

            End With

            intRtn = 0

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Runs checks in a fixed order and stops at the first failure, returning -255 with either
    ''' PO_FocusCtl or PO_ErrRow/PO_ErrCol set. The order is: name, short name, each unchecked row's
    ''' SEKOU is present and not repeated by an earlier unchecked row, and at least one unchecked
    ''' row exists.
    ''' </summary>
    Private Function ValidateInput(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrRow As Integer,
                                ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim ii As Integer
        Dim intSpdRowS As Integer
        Dim intCheckCount As Integer

        intRtn = -255
        intCheckCount = 0
        Try
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            With m_KazeiNew
                ' 課税区分名
                If Trim(txtKazeiNm.Text) = "" Then
                    PO_FocusCtl = txtKazeiNm
                    PO_ErrMsg = "課税区分名を入力して下さい。"
                    Return intRtn
                End If

                ' 課税区分略名
                If Trim(KazeiShortNameText.Text) = "" Then
                    PO_FocusCtl = KazeiShortNameText
                    PO_ErrMsg = "課税区分略名を入力して下さい。"
                    Return intRtn
                End If

                For ii = 0 To m_KazeiNew.Bd.Count - 1
                    ' Bd(ii) came from the block starting at ii * DanSuu. For example, ii 3 with
                    ' DanSuu 2 maps to grid row 6, plus the field's Dan offset.
                    intSpdRowS = ii * m_SpdInfo.DanSuu

                    If m_KazeiNew.Bd(ii).DelChk = False Then

                        intCheckCount += 1

                        If Trim(m_KazeiNew.Bd(ii).SEKOU) = "" Then
                            With m_SpdInfo.Fld(1)
                                PO_ErrRow = intSpdRowS + .Dan
                                PO_ErrCol = .Retu
                                PO_ErrMsg = "施行日を入力して下さい。"
                            End With
                            Return intRtn
                        End If

                        If ii > 0 Then
                            ' Compares only with earlier rows that are not marked for deletion, so
                            ' the error lands on the later duplicate. For example, unchecked rows
                            ' 0 and 2 with the same date report row 2; if row 0 is checked, no
                            ' error is raised.
                            For jj As Integer = 0 To ii - 1
                                If Not m_KazeiNew.Bd(jj).DelChk Then
                                    If m_KazeiNew.Bd(jj).SEKOU = m_KazeiNew.Bd(ii).SEKOU Then
                                        With m_SpdInfo.Fld(1)
                                            PO_ErrRow = intSpdRowS + .Dan
                                            PO_ErrCol = .Retu
                                            PO_ErrMsg = "施行日が重複しています。"
                                        End With
                                        Return intRtn
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next

                ' Reached when Bd is empty or every row is checked. Focus goes to the checkbox of
                ' the first block.
                If intCheckCount = 0 Then
                    With m_SpdInfo.Fld(0)
                        PO_ErrRow = 0 + .Dan
                        PO_ErrCol = .Retu
                        PO_ErrMsg = "明細を1行以上入力して下さい。"
                    End With
                    Return intRtn
                End If

            End With

            intRtn = 0

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Runs on the worker thread and touches only m_BgKousin and m_KazeiNew. UpdateOneMst writes
    ''' its message straight into m_BgKousin.ErrMsg by reference. A return of 0 maps to Ok, -150 and
    ''' -100 map to Warikomi, and anything else maps to Err.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKousin.DoWork
        Dim intRtn As Integer

        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataUpdate
                intRtn = _kazeiRepository.UpdateOneMst(m_KazeiNew, True, m_BgKousin.ErrMsg)

                Select Case intRtn
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

        End Select
    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' An exception in DoWork arrives here as e.Error and overrides whatever result was set. The
    ''' raised AfterBgwKousin event is handled by FRM_M01_001_AfterBgwKousin.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            m_BgKousin.Result = bgKousinResult.Err
            m_BgKousin.ErrMsg = e.Error.Message
        End If
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_M01_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim blnKicK As Boolean

        blnKicK = False

        Try
            ' Ensures that any non-Ok result, including Warikomi with no text from the repository,
            ' has a message for SubAfterKousinBtn to show.
            If (m_BgKousin.Result <> bgKousinResult.Ok) AndAlso m_BgKousin.ErrMsg = "" Then
                m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
            End If


        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            Dim strMsg As String = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
        Finally
            If blnKicK = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ok and Warikomi both return the screen to KeyInp mode and focus the category combo. Err
    ''' leaves the mode unchanged so the input can be corrected at the reported cell or control.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim strMsg As String

        strMsg = ""

        Try

            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    SubChangeMode(MyMode.KeyInp)
                    If m_BgKousin.Result = bgKousinResult.Ok Then
                        ' On Ok with a changed name, the combo item text is rebuilt in the same
                        ' "code prefix:name" form that btnKazeiAdd_Click uses when it adds an
                        ' item.
                        If m_KazeiOld.KAZEI_NM <> m_KazeiNew.KAZEI_NM Then
                            With m_KazeiNew
                                KazeiCombo.SelectedItem.Text = Com06.Com06_StrCut(.KAZEI, 3, "L", True) & ":" & .KAZEI_NM
                            End With
                        End If
                    End If
                    m_BgKousin.FocusCtl = KazeiCombo
            End Select

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name

        Finally
            ' Runs on every outcome, so the form is always re-enabled after a save attempt.
            FK01.FK01_FncToTopGamenEx(Handle, "")
            MyBase.Show()
            Enabled = True

            Try
                ' A grid position takes priority over a control. FocusCtl is cleared afterwards so
                ' a later call does not reuse it.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    MainSpread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If m_BgKousin.FocusCtl IsNot Nothing Then
                        If m_BgKousin.FocusCtl.Enabled Then m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing

            Catch ex2 As Exception

            End Try

            If m_BgKousin.ErrMsg <> "" Then MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    ''' <summary>
    ''' Shows the add dialog and, on OK, inserts a new category header with one detail row, SEKOU
    ''' "10000101", both marked Add. ZEIBUN is fixed at 1 and HUKBN at Kariuke. The short-name
    ''' textbox is overwritten with the new name even if the insert then fails.
    ''' </summary>
    Private Sub btnKazeiAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKazeiAdd.Click
        Dim strMsg As String
        Dim frmDisp As AddTaxCategoryForm

        strMsg = ""
        frmDisp = Nothing

        Try
            frmDisp = New AddTaxCategoryForm

            If frmDisp.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            With frmDisp

                '課税区分マスタ追加
                Dim tHd As CLS_M01_Kazei.gtypKazeiHd
                tHd = New CLS_M01_Kazei.gtypKazeiHd

                tHd.Initialize()
                tHd.KAZEI = .m_Add_KazeiCd
                tHd.KAZEI_NM = .m_Add_KazeiNm

                ' 残り設定
                Me.KazeiShortNameText.Text = .m_Add_KazeiNm

                tHd.KAZEI_RM = KazeiShortNameText.Text.Trim

                tHd.ZEIBUN = 1
                tHd.HUKBN = FKDef.genmHukbn.Kariuke

                tHd.BUGYO_I_ZEIKBN = Me.CommissionerTaxKindText.Text
                tHd.DAIJIN_ZEIKBN = Me.MinisterTaxKindText.Text

                tHd.KousinSiji = CLS_M01_Kazei.enmKouSiji.Add
                tHd.INPMAN = FK01.gstrInpMan

                '課税区分明細マスタ(登録キー値に含まない項目)
                Dim tBd As CLS_M01_Kazei.gtypKazeiBd
                tBd = New CLS_M01_Kazei.gtypKazeiBd
                tBd.Initialize()

                tBd.SEKOU = "10000101"
                tBd.KousinSiji = CLS_M01_Kazei.enmKouSiji.Add

                tHd.Bd.Add(tBd)

                ' A negative result exits with the repository's message in strMsg, which Finally
                ' then shows. The combo is updated only after a successful insert.
                If CType(_kazeiRepository.InsertOneMst(tHd, True, strMsg), Integer) < 0 Then Exit Sub

                ' 追加データの反映
                Me.KazeiCombo.AddList(Com06.Com06_StrCut(tHd.KAZEI, 3, "L", True) & ":" & tHd.KAZEI_NM, tHd.KAZEI)

                ' 値を反映後、フォーカス設定
                Me.ActiveControl = Me.KazeiCombo

            End With

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The dialog is disposed on every path, including cancel and errors.
            If Not frmDisp Is Nothing Then
                frmDisp.Dispose()
                frmDisp = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected category after confirmation. The key is the first three characters of
    ''' the item text. Substring throws if nothing is selected or the text is shorter, and the catch
    ''' block reports that.
    ''' </summary>
    Private Sub btnKazeiDel_Click(sender As Object, e As EventArgs) Handles btnKazeiDel.Click
        Dim strMsg As String
        Dim strKey As String
        Dim intKazeiIndex As Integer

        strMsg = ""
        strKey = ""
        intKazeiIndex = -1

        Try
            strKey = Me.KazeiCombo.SelectedItem.Text.Substring(0, 3)
            intKazeiIndex = Me.KazeiCombo.SelectedIndex

            ' 確認
            If MessageBox.Show("選択されている課税区分を削除してもよろしいですか？" & vbCrLf & vbCrLf &
                               "伝票または商品マスタで使用済みの場合は削除できません。" & vbCrLf &
                               "自端末または他端末で入力画面と商品登録を開いている場合は閉じてください。",
                               C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            FK01.FK01_WriteOpeLog("削除", "課税区分: " & KazeiCombo.Text)

            ' On a negative result, the combo is left unchanged and strMsg is shown in Finally.
            If _kazeiRepository.DeleteOneMst(strKey, True, strMsg, -1) < 0 Then Exit Sub

            ' 画面の調整
            Me.KazeiCombo.SelectedIndex = -1
            ' Uses the index saved before the dialog, because SelectedIndex was reset to -1 on the
            ' previous line.
            Me.KazeiCombo.Items.RemoveAt(intKazeiIndex)

            '先頭レコードをカレントにする
            Me.KazeiCombo.SelectedIndex = 0

            Me.ActiveControl = Me.KazeiCombo

        Catch ex As Exception
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _st.GetMethod.ReflectedType.ToString() & vbCrLf & _st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates straight to SubModeDataInp.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SubModeDataInp()
    End Sub

    ''' <summary>
    ''' Enables the delete button except for the listed codes. The three-character prefix is trimmed
    ''' so that two-character codes match. The handler also runs when btnKazeiDel_Click selects
    ''' index 0 after a delete, which re-evaluates the button for the new selection.
    ''' </summary>
    Private Sub cboKazei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles KazeiCombo.SelectedIndexChanged
        Dim strKey As String

        If KazeiCombo.SelectedIndex >= 0 Then
            strKey = Me.KazeiCombo.SelectedItem.Text.Substring(0, 3).Trim

            Select Case strKey
                Case "A2", "A3", "A9", "Q2", "Q3", "Q9"
                    btnKazeiDel.Enabled = False
                Case Else
                    btnKazeiDel.Enabled = True
            End Select
        End If
    End Sub
End Class
