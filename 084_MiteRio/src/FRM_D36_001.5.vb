' Lets the user set, for each header record in m_SirHd and its detail lines in SirBd, how much of
' the amount g_ShaHd.GOKEI_KIN is applied this time, then saves the result in the background. Both
' arrays are used from index 1; index 0 is never read. SetSpdFromArray builds one grid row per
' header. The three routines that change amounts rewrite m_SirHd, then call RefreshSpdFromArray to
' repaint the changed columns, ChangeKosinBtnState, and RefreshTotal to rebuild m_Total and its
' labels. SubDataUpdate starts bgwKousin, whose result in m_BgKousin is handled by
' SubAfterKousinBtn once the worker completes.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Fills spd1_Main with one row per header, header i going to row i - 1, then puts the cursor
    ''' on the first editable tab-stop cell. Returns 0 on success, including when there are no
    ''' headers. On an exception the result stays -255 and PO_ErrMsg gets the message plus this
    ''' class and method name.
    ''' </summary>
    Private Function SetSpdFromArray(ByRef PO_ErrMsg As String) As Integer

        SetSpdFromArray = -255
        Dim klm As String
        Try
            PO_ErrMsg = ""

            ' Clearing first means an m_SirHd with no data leaves an empty grid rather than stale
            ' rows.
            spd1_Main.RowCount = 0

            ' Length 1 holds only the unused slot 0, so there is nothing to show.
            If m_SirHd.Length < 2 Then
                Return 0
            End If

            spd1_Main.RowCount = m_SirHd.Length - 1

            With m_SpdInfo

                ' Each field's column gets one state over all rows, taken from its CanEditAsNewRow
                ' and IsSkip flags. The class column's editability is then set again per row
                ' below.
                For i As Integer = 0 To .FldCnt_All - 1
                    SpdComm.SetCellState( _
                        spd1_Main, _
                        0, _
                        .Fld(i).Retu, _
                        spd1_Main.RowCount - 1, _
                        .Fld(i).Retu, _
                        CType(CInt(.Fld(i).CanEditAsNewRow) * SpdComm.genmCellState.Editable Or CInt(Not .Fld(i).IsSkip) * SpdComm.genmCellState.TabStop, SpdComm.genmCellState) _
                    )
                Next
            End With

            '行を追加
            With m_SpdInfo
                For i As Integer = 1 To m_SirHd.Length - 1
                    ' klm is the label shown for the header's class; an unrecognised value shows
                    ' blank.
                    Select Case m_SirHd(i).KesiKbn
                        Case genmKesiKbn.Mi
                            klm = "なし"
                        Case genmKesiKbn.Itibu
                            klm = "一部"
                        Case genmKesiKbn.All
                            klm = "全額"
                        Case Else
                            klm = ""
                    End Select

                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(0).Retu, klm)

                    ' Itibu rows lock the class cell, while Mi and All rows leave it editable. The
                    ' row given here is offset by Fld(0).Dan, unlike the value setters, which use
                    ' i - 1 directly.
                    If m_SirHd(i).KesiKbn = genmKesiKbn.Itibu Then
                        SpdComm.SetCellState_Editable(spd1_Main, i - 1 + .Fld(0).Dan, .Fld(0).Retu, False)
                    Else
                        SpdComm.SetCellState_Editable(spd1_Main, i - 1 + .Fld(0).Dan, .Fld(0).Retu, True)
                    End If
                    ' Column 1 gets the same fixed caption on every row.
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(1).Retu, "明細呼出")
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(2).Retu, m_SirHd(i).DenKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(3).Retu, m_SirHd(i).KonKesiKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(4).Retu, m_SirHd(i).KesiRui)
                    SpdComm.SetCellValue_Date(spd1_Main, i - 1, .Fld(5).Retu, m_SirHd(i).SIME_YMD)
                    SpdComm.SetCellValue_Date(spd1_Main, i - 1, .Fld(6).Retu, m_SirHd(i).DEN_YMD)
                    SpdComm.SetCellValue_Integer(spd1_Main, i - 1, .Fld(7).Retu, m_SirHd(i).DEN_NO)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(8).Retu, m_SirHd(i).HTU_NO)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(9).Retu, m_SirHd(i).SIRSK_RM)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(10).Retu, m_SirHd(i).TAN_RM)

                Next
            End With

            ' Positioning takes two steps. First the top-left non-frozen cell is made active and
            ' scrolled into view. Then SearchNextCell, starting from (0, 0), stores the first
            ' editable non-skip cell in m_curRow and m_curCol, where ShowEditor opens.
            If spd1_Main.RowCount > 0 Then
                With spd1
                    Dim startRow As Integer = 0
                    Dim startCol As Integer = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            startRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            startCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(startRow, startCol)
                    End With
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With
                With spd1
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With
                ShowEditor(m_curRow, m_curCol, False, False)
            End If

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds m_Total from m_SirHd and writes three labels. Example: GOKEI_KIN 10000 and headers
    ''' with KonKesiKin 3000 and 4000 give KonKesiKin 7000 and KonMikesiKin 3000; with MikesiZan
    ''' 500, KuriMikesiKin is 3500. Errors are shown in a message box here, not passed back, and the
    ''' result stays -255.
    ''' </summary>
    Private Function RefreshTotal() As Integer

        RefreshTotal = -255
        Dim errMsg As String = ""
        Try

            m_Total.Initialize()

            For i As Integer = 1 To m_SirHd.Length - 1
                m_Total.KonKesiKin += m_SirHd(i).KonKesiKin
            Next

            With m_Total
                ' KonMikesiKin is what is left of GOKEI_KIN after this time's amounts.
                ' ChangeKesiKbnToZengaku_Jidou reads it as the budget still to hand out.
                .KonMikesiKin = g_ShaHd.GOKEI_KIN - .KonKesiKin
                .KuriMikesiKin = .MikesiZan + .KonMikesiKin
            End With

            With m_Total
                SetNumericLabelText(lblKonKesiKin, .KonKesiKin)
                SetNumericLabelText(lblKonMikesiKin, .KonMikesiKin)
                SetNumericLabelText(lblKuriMikesiKin, .KuriMikesiKin)
            End With

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            errMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If
        End Try

    End Function

    ''' <summary>
    ''' Marks detail lines as fully applied. With PI_HdIdx -1 every header is processed; any other
    ''' value processes only that header, because lower indexes are skipped and the loop ends past
    ''' it. Afterwards the grid is repainted, the update button follows whether any processed line
    ''' now differs from its KESI_KIN_Old, and totals are recomputed.
    ''' </summary>
    Private Function ChangeKesiKbnToZengaku_All(Optional ByVal PI_HdIdx As Integer = -1) As Integer
        ChangeKesiKbnToZengaku_All = -255
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        Try
            For iHd As Integer = 1 To m_SirHd.Length - 1

                If PI_HdIdx <> -1 Then
                    If iHd < PI_HdIdx Then
                        Continue For
                    ElseIf iHd > PI_HdIdx Then
                        Exit For
                    End If
                End If

                With m_SirHd(iHd)
                    ' The header's amounts are rebuilt as sums over its lines below.
                    .KonKesiKin = 0
                    .KesiRui = 0
                    .HenkoFlg = False

                    For iBd As Integer = 1 To .SirBd.Length - 1
                        With .SirBd(iBd)
                            ' Lines already at MeiKin keep their KonKesiKin and HenkoFlg but still
                            ' count toward the header sums. Example: MeiKin 1000, OtherKesiKin 300
                            ' and KesiRui 300 give KonKesiKin 700 and KesiRui 1000.
                            If .KesiRui <> .MeiKin Then
                                .KesiKbn = genmKesiKbn.All
                                .KonKesiKin = .MeiKin - .OtherKesiKin
                                .KesiRui = .MeiKin

                                ' The new amount goes into the line's own SirKesi entry. HenkoFlg
                                ' is true only when that amount differs from the loaded
                                ' KESI_KIN_Old, so going back to the original amount clears the
                                ' flag.
                                .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin
                                .HenkoFlg = .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old
                            End If
                        End With

                        .KonKesiKin += .SirBd(iBd).KonKesiKin
                        .KesiRui += .SirBd(iBd).KesiRui

                        If .SirBd(iBd).HenkoFlg Then .HenkoFlg = True
                    Next
                    ' The header becomes All unconditionally, even with no detail lines.
                    .KesiKbn = genmKesiKbn.All

                    If .HenkoFlg Then henko = True
                End With
            Next

            ' If the repaint fails, the button and total updates are skipped; errMsg then holds
            ' the text shown in Finally, and -255 is returned.
            If RefreshSpdFromArray(errMsg) <> 0 Then Exit Try

            ChangeKosinBtnState(henko)
            RefreshTotal()

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            errMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets this time's amount of every line back to zero, so each line's KesiRui falls back to
    ''' OtherKesiKin. The PI_HdIdx rule and the follow-up steps are the same as in
    ''' ChangeKesiKbnToZengaku_All.
    ''' </summary>
    Private Function ClearKonKesiKin_All(Optional ByVal PI_HdIdx As Integer = -1) As Integer
        ClearKonKesiKin_All = -255
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        Try
            For iHd As Integer = 1 To m_SirHd.Length - 1

                If PI_HdIdx <> -1 Then
                    If iHd < PI_HdIdx Then
                        Continue For
                    ElseIf iHd > PI_HdIdx Then
                        Exit For
                    End If
                End If

                With m_SirHd(iHd)
                    Dim sum As Integer = 0
                    .HenkoFlg = False

                    For iBd As Integer = 1 To .SirBd.Length - 1
                        With .SirBd(iBd)
                            .KonKesiKin = 0
                            .KesiRui = .OtherKesiKin
                            ' The class comes from what stays applied: equal to MeiKin is All,
                            ' zero is Mi, anything between is Itibu. Example: MeiKin 1000 with
                            ' OtherKesiKin 400 becomes Itibu.
                            If .KesiRui = .MeiKin Then
                                .KesiKbn = genmKesiKbn.All
                            ElseIf .KesiRui = 0 Then
                                .KesiKbn = genmKesiKbn.Mi
                            Else
                                .KesiKbn = genmKesiKbn.Itibu
                            End If
                            ' sum adds each line's class as a number. The header check below calls
                            ' it All only at 2 per line and Mi only at 0, so it relies on those
                            ' enum values.
                            sum += .KesiKbn

                            ' Unlike the full-apply routine, this rewrites every line's SirKesi
                            ' entry and HenkoFlg.
                            .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin
                            .HenkoFlg = .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old
                        End With

                        If .SirBd(iBd).HenkoFlg Then .HenkoFlg = True
                    Next
                    .KonKesiKin = 0
                    ' The header's KesiRui comes from its own OtherKesiKin, not from the lines'
                    ' sum.
                    .KesiRui = .OtherKesiKin
                    ' Example with three lines: All, All, All sums to 6 = 2 × 3, so the header is
                    ' All; Mi, Mi, Mi sums to 0 and gives Mi; any mix gives Itibu. A header with
                    ' no lines gives 0 = 2 × 0, and that test comes first, so it is All.
                    If sum = 2 * (.SirBd.Length - 1) Then
                        .KesiKbn = genmKesiKbn.All
                    ElseIf sum = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                    Else
                        .KesiKbn = genmKesiKbn.Itibu
                    End If

                    If .HenkoFlg Then henko = True
                End With

            Next

            If RefreshSpdFromArray(errMsg) <> 0 Then Exit Try

            ChangeKosinBtnState(henko)
            RefreshTotal()

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            errMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If
        End Try

    End Function

    ''' <summary>
    ''' Hands out the remaining amount over lines in header order, then line order.
    ''' ClearKonKesiKin_All runs first. When it succeeds, its RefreshTotal call leaves
    ''' m_Total.KonMikesiKin equal to GOKEI_KIN, because every header's KonKesiKin is then 0. Its
    ''' return value is not checked.
    ''' </summary>
    Private Function ChangeKesiKbnToZengaku_Jidou() As Integer
        ChangeKesiKbnToZengaku_Jidou = -255
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        Dim sum As Integer = 0
        Try
            ClearKonKesiKin_All()
            For iHd As Integer = 1 To m_SirHd.Length - 1
                ' Once the budget is used up, later headers keep the state the clear gave them.
                If m_Total.KonMikesiKin = 0 Then
                    Exit For
                End If

                With m_SirHd(iHd)
                    .KonKesiKin = 0
                    .KesiRui = 0
                    .HenkoFlg = False

                    sum = 0
                    For iBd As Integer = 1 To .SirBd.Length - 1
                        With .SirBd(iBd)
                            If .KesiRui <> .MeiKin Then
                                ' After the clear, KesiRui equals OtherKesiKin, so MeiKin -
                                ' KesiRui is the amount still open. Example: with a budget of 1500
                                ' and open amounts 1000 and 800, the first line is taken in full
                                ' (budget 500), and the second gets 500 as Itibu (budget 0).
                                If .MeiKin - .KesiRui <= m_Total.KonMikesiKin Then
                                    .KesiKbn = genmKesiKbn.All
                                    .KonKesiKin = .MeiKin - .OtherKesiKin
                                    .KesiRui = .MeiKin
                                Else
                                    ' When the budget reaches 0 partway through a header, the
                                    ' header's remaining open lines still come here and become Mi
                                    ' with KonKesiKin 0.
                                    If m_Total.KonMikesiKin <> 0 Then
                                        .KesiKbn = genmKesiKbn.Itibu
                                    Else
                                        .KesiKbn = genmKesiKbn.Mi
                                    End If
                                    .KonKesiKin = m_Total.KonMikesiKin
                                    .KesiRui = .OtherKesiKin + .KonKesiKin
                                End If

                                ' This running budget is overwritten by RefreshTotal at the end.
                                m_Total.KonMikesiKin -= .KonKesiKin
                                .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin
                                .HenkoFlg = .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old
                            End If
                            ' Every line is counted, including lines skipped above, which keep
                            ' their class from the clear.
                            sum += .KesiKbn
                        End With

                        .KonKesiKin += .SirBd(iBd).KonKesiKin
                        .KesiRui += .SirBd(iBd).KesiRui

                        If .SirBd(iBd).HenkoFlg Then .HenkoFlg = True
                    Next

                    If sum = 2 * (.SirBd.Length - 1) Then
                        .KesiKbn = genmKesiKbn.All
                    ElseIf sum = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                    Else
                        .KesiKbn = genmKesiKbn.Itibu
                    End If

                    If .HenkoFlg Then henko = True
                End With

            Next

            If RefreshSpdFromArray(errMsg) <> 0 Then Exit Try

            ChangeKosinBtnState(henko)
            RefreshTotal()

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            errMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If
        End Try

    End Function

    ''' <summary>
    ''' Repaints only the class cell, its editability, and the KonKesiKin and KesiRui columns
    ''' (fields 0, 3 and 4). It leaves RowCount unchanged, so it expects the rows that
    ''' SetSpdFromArray built for the same m_SirHd.
    ''' </summary>
    Private Function RefreshSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        RefreshSpdFromArray = -255
        Dim klm As String
        Try
            PO_ErrMsg = ""

            With m_SpdInfo

                For i As Integer = 1 To m_SirHd.Length - 1

                    Select Case m_SirHd(i).KesiKbn
                        Case genmKesiKbn.Mi
                            klm = "なし"
                        Case genmKesiKbn.Itibu
                            klm = "一部"
                        Case genmKesiKbn.All
                            klm = "全額"
                        Case Else
                            klm = ""
                    End Select

                    SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(0).Retu, klm)
                    If m_SirHd(i).KesiKbn = genmKesiKbn.Itibu Then
                        SpdComm.SetCellState_Editable(spd1_Main, i - 1 + .Fld(0).Dan, .Fld(0).Retu, False)
                    Else
                        SpdComm.SetCellState_Editable(spd1_Main, i - 1 + .Fld(0).Dan, .Fld(0).Retu, True)
                    End If

                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(3).Retu, m_SirHd(i).KonKesiKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(4).Retu, m_SirHd(i).KesiRui)

                Next
            End With

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Starts the save. The form stays disabled until SubAfterKousinBtn runs, either after the
    ''' worker completes or from Finally while flg is still False.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim errMsg As String = ""
        Dim msg As String = ""
        Dim flg As Boolean = False

        Try
            Me.Enabled = False

            ' A nonzero remainder only warns; the user may still save. The question defaults to
            ' No.
            If m_Total.KonMikesiKin <> 0 Then
                msg = "支払額と今回消込額に差異があります。"
            End If

            If msg <> "" Then
                If MessageBox.Show(msg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2 _
                                    ) <> System.Windows.Forms.DialogResult.Yes _
                            Then
                    ' Returning here leaves flg False, so Finally records Err with an empty
                    ' message and calls SubAfterKousinBtn. That re-enables the form without
                    ' showing an error.
                    Return
                End If
            End If

            'WriteOpeLogは更新ボタンの処理
            FK01_WriteOpeLog("更新", "支払No: " & lblDenNo.Text & ", 支払先コード: " & lblSirskCd.Text)

            With m_BgKousin
                .Initialize()
                ' MntYmd comes from the server clock before the worker starts and is passed to
                ' UpdateDbFromArray.
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            bgwKousin.RunWorkerAsync()
            ' flg is set only after RunWorkerAsync returns without an exception; from then on the
            ' worker's completion handles the finish.
            flg = True

            Return

        Catch ex As Exception
            Dim st As New StackTrace()
            errMsg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            If Not flg Then
                With m_BgKousin
                    .Initialize()
                    .Result = bgKousinResult.Err
                    .ErrMsg = errMsg
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It only calls UpdateDbFromArray and maps its code into
    ''' m_BgKousin.Result: -210 is SirDeleted, -200 is ShaDeleted, 0 is Ok, and anything else is
    ''' Err.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim lngRet As Integer

        lngRet = MDL_D36_001.UpdateDbFromArray(m_SirHd, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)

        Select Case lngRet
            Case -210
                m_BgKousin.Result = bgKousinResult.SirDeleted
            Case -200
                m_BgKousin.Result = bgKousinResult.ShaDeleted
            Case 0
                m_BgKousin.Result = bgKousinResult.Ok
            Case Else
                m_BgKousin.Result = bgKousinResult.Err
        End Select
    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Completion goes through the AfterBgwKousin event, and the handler below turns that into a
    ''' SubAfterKousinBtn call.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_D36_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        SubAfterKousinBtn()
    End Sub
    ''' <summary>
    ''' Shared finish for both paths. Ok closes the form. ShaDeleted closes it after saying all
    ''' input on this screen is void. SirDeleted keeps it open and tells the user to cancel and
    ''' search again. Err only shows m_BgKousin.ErrMsg.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim msg As String = ""

        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok
                    m_bAutoUnload = True
                Case bgKousinResult.ShaDeleted
                    msg = "この画面で行った入力は全て無効となります。"
                    m_bAutoUnload = True
                Case bgKousinResult.SirDeleted
                    msg = "取消ボタンを押して検索条件指定へ戻り、再度検索して下さい。"
            End Select

            Return

        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf _
                                & vbCrLf _
                                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                                & st.GetFrame(0).GetMethod.Name
        Finally
            ' Whatever the result, Finally brings the form back, re-enables it and restores focus.
            FK01.FK01_FncToTopGamen(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True
            Try
                ' A FocusRow other than -1 reopens the grid editor at FocusRow and FocusCol;
                ' otherwise FocusCtl gets focus if it is enabled. FocusCtl is cleared either way.
                ' Focus errors are ignored so the messages and closing still happen.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    Me.spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If m_BgKousin.FocusCtl IsNot Nothing Then
                        If m_BgKousin.FocusCtl.Enabled Then
                            m_BgKousin.FocusCtl.Focus()
                        End If
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' The error text comes before the result message, and both come before Close, so they
            ' appear while the form is still open.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If

            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If

            If m_bAutoUnload Then
                Close()
            End If
        End Try

    End Sub
End Class
