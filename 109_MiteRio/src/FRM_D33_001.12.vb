' Fills the allocation sheet spd1_Main with slip detail lines and keeps each line's allocated
' expense amounts and totals up to date. Each detail line becomes one record of DanSuu sheet rows,
' and m_SpdInfo.Fld gives each field's row offset and column within the record. When the target
' slip changes, SubSirDenNoChanged or SubUriDenNoChanged loads the slip with GetOneDenpyo and
' checks that it has at least one line with an allocatable category code. They then refill the
' sheet, which also rebuilds m_nJurTotal and m_nKinTotal. ResetHaifuKin_AllLine later uses
' m_nKinTotal as the denominator for its pro rata split. Most routines catch their own errors and
' show a message box naming the failing method, while SetSpdFromList_Uri returns a nonzero code
' and passes its message back through PO_ErrMsg.
Option Explicit On

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------
    ' 機能      : 伝票の指定ブックのデータを Spreadシートにセット (売上専用)
    '
    ' 返り値    : 0=正常, 0以外=ｴﾗｰ
    '
    ' 引数      : ByVal PI_Bd As List(Of CLS_D11_Uri.gtypUriBd) : IN  伝票明細リスト
    '             ByRef PO_ErrMsg As String            : OUT 異常終了時のｴﾗｰ・メッセージ
    '-------------------------------------------------------------------------------
    Private Function SetSpdFromList_Uri(ByVal PI_Bd As List(Of CLS_D11_Uri.gtypUriBd), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255 so that an exception caught below leaves a nonzero result; only reaching
        ' the end of the Try sets 0.
        SetSpdFromList_Uri = -255

        Dim i As Integer
        Dim datarow As Integer
        Dim j As Integer
        Dim bEnd As Boolean
        Dim nDan As Integer
        Dim nTopRow As Integer
        Dim nLeftCol As Integer

        Try
            PO_ErrMsg = ""

            '初期化
            Me.spd1_Main.RowCount = 0
            ' Totals are rebuilt from scratch on each fill, and m_nKinTotal later serves as the
            ' denominator in ResetHaifuKin_AllLine.
            m_nJurTotal = 0
            m_nKinTotal = 0

            With m_SpdInfo
                ' i walks every entry of PI_Bd, while nDan counts only accepted lines, so the two
                ' diverge as soon as any entry is skipped.
                For i = 0 To PI_Bd.Count - 1

                    bEnd = False

                    ' 90行以降（非課税明細）はコピーしない。
                    If PI_Bd(i).LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                        Continue For
                    End If

                    ' The empty Case branches let codes 510, 520 and 530 fall through to the
                    ' row-building code below; any other code skips the entry.
                    Select Case PI_Bd(i).DENKU_CD
                        Case "510"
                        Case "520"
                        Case "530"
                        Case Else
                            Continue For
                    End Select


                    ' The sheet was emptied above, so each record is appended after the last row
                    ' and records appear in list order.
                    SpdAddNewRow(Me.spd1_Main.RowCount)
                    ' The record's first row is nDan times DanSuu; for example, with DanSuu 2 the
                    ' third accepted line (nDan 2) starts at row 4, and each field adds its own
                    ' Dan offset to that.
                    datarow = nDan * .DanSuu

                    ' The header shows the slip's own line number, so skipped lines appear as gaps
                    ' in the numbering.
                    Me.spd1_Main.RowHeader.Cells(datarow, 0).Value = PI_Bd(i).LINE_NO

                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(0).Dan, .Fld(0).Retu, PI_Bd(i).DENKU_RM, False)
                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(1).Dan, .Fld(1).Retu, PI_Bd(i).HIN_CD, False)
                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(2).Dan, .Fld(2).Retu, PI_Bd(i).HIN_NM1, False)
                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(i).KIKAKU, False)
                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(i).LOT_NO, False)
                    Call SetCellValue_String(Me.spd1_Main, datarow + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(i).LOT_RENBAN, False)
                    ' 配賦金額は初期表示「0」
                    If m_Mode = MyMode.Add_2 Then
                        ' In Add_2 mode the three allocation cells always start at zero, even if
                        ' saved allocations exist.
                        Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(6).Dan, .Fld(6).Retu, 0, False)
                        Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(7).Dan, .Fld(7).Retu, 0, False)
                        Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(8).Dan, .Fld(8).Retu, 0, False)
                    Else
                        ' Saved allocations are reused only while the stored sales slip number
                        ' equals the current target; otherwise the zero branch below runs.
                        If m_SirOld.URI_DATA_NO = m_Target.URI_DATA_NO Then
                            For j = 0 To m_SirMeiHaifu.Length - 1
                                ' Matches on the detail sequence MEI_SEQ; the first match wins and
                                ' bEnd records the hit.
                                If m_SirMeiHaifu(j).SireMeiSeq = PI_Bd(i).MEI_SEQ Then
                                    bEnd = True
                                    Dim nHaifu As Decimal
                                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(6).Dan, .Fld(6).Retu, m_SirMeiHaifu(j).HaifuKin_Keihi, False)
                                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(7).Dan, .Fld(7).Retu, m_SirMeiHaifu(j).HaifuKin_Sonota, False)
                                    ' The total cell holds the sum of both parts; for example, 300
                                    ' and 200 give 500.
                                    nHaifu = m_SirMeiHaifu(j).HaifuKin_Keihi + m_SirMeiHaifu(j).HaifuKin_Sonota
                                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(8).Dan, .Fld(8).Retu, nHaifu, False)
                                    Exit For
                                End If
                            Next
                        End If
                        ' bEnd stays False when nothing matched, when m_SirMeiHaifu has no
                        ' entries, or when the slip numbers differ.
                        If bEnd = False Then
                            Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(6).Dan, .Fld(6).Retu, 0, False)
                            Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(7).Dan, .Fld(7).Retu, 0, False)
                            Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(8).Dan, .Fld(8).Retu, 0, False)
                        End If
                    End If
                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(11).Dan, .Fld(11).Retu, PI_Bd(i).JUR, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(12).Dan, .Fld(12).Retu, PI_Bd(i).SUR, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, datarow + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(i).KIN, False)    ' 金額セット
                    ' Stores the list position i, which counts skipped entries too, so it points
                    ' back into PI_Bd rather than into record order.
                    Call SetCellValue_Integer(Me.spd1_Main, datarow + .Fld(14).Dan, .Fld(14).Retu, i, False)            ' 仕入れ明細シーケンス 番号

                    Call SetCellValue_Integer(Me.spd1_Main, datarow + .Fld(13).Dan, .Fld(13).Retu, PI_Bd(i).MEI_SEQ, False)
                    ' Only accepted lines are added, so excluded lines never affect the totals or
                    ' the allocation denominator.
                    m_nJurTotal += PI_Bd(i).JUR
                    m_nKinTotal += PI_Bd(i).KIN
                    ' Advanced only after the record is fully written, so the next accepted line
                    ' starts DanSuu rows further down.
                    nDan += 1
                Next
            End With
            ' When editing is not permitted, the whole displayed range is locked and marked
            ' UnEditable_Skip, which also affects the editable-cell search below.
            If Me.m_GamenKyoka.EditValue = False Then
                With Me.spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        Call SetCellState(Me.spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If
            '----------------------------------
            ' アクティブセルを先頭行にセット
            '----------------------------------
            If spd1_Main.RowCount > 0 Then

                ' Spd初期位置セット
                With Me.spd1
                    ' Starts at the first unfrozen row and column so that the initial scroll does
                    ' not land inside the frozen area.
                    nTopRow = 0
                    nLeftCol = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            nTopRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            nLeftCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(nTopRow, nLeftCol)
                    End With
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With

                With Me.spd1
                    ' Searches from (0,0) for the first editable cell and stores it in m_curRow
                    ' and m_curCol, which ShowEditor then uses.
                    Call SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Spd初期位置セット
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With

                Call ShowEditor(m_curRow, m_curCol, False, False) ' セルエディターを表示する。

            Else
                ' With no rows, any open editor is hidden and the position is reset to -1 so that
                ' no editor is left pointing at a cell that no longer exists.
                If m_curEditor IsNot Nothing Then
                    m_curEditor.Hide()
                    m_curEditor = Nothing
                    m_curRow = -1
                    m_curCol = -1
                End If
            End If

            SetSpdFromList_Uri = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names its type and
            ' method; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            st.GetMethod.ReflectedType.ToString & vbCrLf & _
            st.GetMethod.Name
        End Try

    End Function


    '------------------------------------------------------------------------------
    ' 機能      : Spreadへの行挿入(Spread列位置情報() 対応版)
    '
    ' 返り値    : 無し
    '
    ' 引数      : PI_RowPos     As Integer       : IN  挿入する行位置(0～)
    '-------------------------------------------------------------------------------
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)

        Dim strErrMsg As String = ""

        ' Failures are shown at once and not rethrown, so the caller's fill loop carries on after
        ' a failed insert.
        Try
            '行挿入
            AddNewRow(m_SpdInfo, Me.spd1_Main, PI_RowPos, cellBorderType.None, "*")

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the sheet after the purchase slip number changes, accepting only slips that contain
    ''' an allocatable purchase line.
    ''' </summary>
    Private Sub SubSirDenNoChanged()
        Dim strErrMsg As String

        strErrMsg = ""
        Try
            Dim nRet As Integer
            Dim bHaifuTargetExist As Boolean
            ' A number of 0 means no slip: the holder is reset instead of loaded, and the content
            ' check is skipped.
            If m_Target.SIR_DATA_NO = 0 Then
                Me.m_HaifusakiOld.Initialize()
            Else
                nRet = m_clsSir.GetOneDenpyo(m_Target.SIR_DATA_NO, Me.m_HaifusakiOld, strErrMsg, False)
                ' Exit Sub inside Try still runs Finally, so any message that GetOneDenpyo put
                ' into strErrMsg is still shown.
                If nRet < 0 Then
                    Exit Sub
                End If

                ' An empty detail list passes without the check and leads to an empty sheet.
                If Me.m_HaifusakiOld.Bd.Count > 0 Then

                    bHaifuTargetExist = False
                    ' At least one line must have code 110, 120 or 130; the first one found ends
                    ' the scan.
                    For index1 As Integer = 0 To Me.m_HaifusakiOld.Bd.Count - 1
                        If Me.m_HaifusakiOld.Bd(index1).DENKU_CD = "110" _
                        OrElse Me.m_HaifusakiOld.Bd(index1).DENKU_CD = "120" _
                        OrElse Me.m_HaifusakiOld.Bd(index1).DENKU_CD = "130" Then
                            bHaifuTargetExist = True
                            Exit For
                        End If
                    Next

                    If bHaifuTargetExist = False Then
                        strErrMsg = "指定した仕入伝票には配賦対象となる明細がありません。"
                        Me.ActiveControl = Me.txtSirDenNo
                        Exit Sub
                    End If
                End If

            End If

            ' The radio button chooses the source; in the sales case the sheet is filled from
            ' m_HaifusakiOld_Uri, which this routine does not reload.
            If Me.radHaifu_Sir.Checked = True Then
                nRet = SetSpdFromList(m_HaifusakiOld.Bd, strErrMsg)
            Else
                nRet = SetSpdFromList_Uri(m_HaifusakiOld_Uri.Bd, strErrMsg)
            End If
            ' On failure, RefreshTotal is skipped and the message returned in strErrMsg is shown
            ' by Finally.
            If nRet <> 0 Then
                Exit Sub
            End If
            Call RefreshTotal()


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sales counterpart of SubSirDenNoChanged: it loads m_HaifusakiOld_Uri for
    ''' m_Target.URI_DATA_NO and requires a line with code 510, 520 or 530, the same codes
    ''' SetSpdFromList_Uri accepts.
    ''' </summary>
    Private Sub SubUriDenNoChanged()
        Dim strErrMsg As String

        strErrMsg = ""
        Try
            Dim bHaifuTargetExist As Boolean
            If m_Target.URI_DATA_NO = 0 Then
                Me.m_HaifusakiOld_Uri.Initialize()
            Else
                If m_clsUri.GetOneDenpyo(m_Target.URI_DATA_NO, Me.m_HaifusakiOld_Uri, strErrMsg, False) < 0 Then
                    Exit Sub
                End If

                ' As on the purchase side, an empty list skips the check and the fill below
                ' produces an empty sheet.
                If Me.m_HaifusakiOld_Uri.Bd.Count > 0 Then

                    bHaifuTargetExist = False
                    For index1 As Integer = 0 To Me.m_HaifusakiOld_Uri.Bd.Count - 1
                        If Me.m_HaifusakiOld_Uri.Bd(index1).DENKU_CD = "510" _
                        OrElse Me.m_HaifusakiOld_Uri.Bd(index1).DENKU_CD = "520" _
                        OrElse Me.m_HaifusakiOld_Uri.Bd(index1).DENKU_CD = "530" Then
                            bHaifuTargetExist = True
                            Exit For
                        End If
                    Next

                    If bHaifuTargetExist = False Then
                        strErrMsg = "指定した売上伝票には配賦対象となる明細がありません。"
                        Me.ActiveControl = Me.txtSirDenNo
                        Exit Sub
                    End If
                End If

            End If

            ' A nonzero return leaves its message in strErrMsg for Finally to show and skips the
            ' total refresh.
            If SetSpdFromList_Uri(m_HaifusakiOld_Uri.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            Call RefreshTotal()


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Splits the three expense totals shown in the labels across all records in proportion to each
    ''' record's amount, with the first record absorbing the rounding remainder.
    ''' </summary>
    Private Sub ResetHaifuKin_AllLine()
        Dim strErrMsg As String

        strErrMsg = ""

        Dim nKeihi_Kanzei As Decimal
        Dim nKeihi_Syokeikou As Decimal
        Dim nKeihi_Sonota As Decimal
        Dim nZanKeihi_Kanzei As Decimal
        Dim nZanKeihi_Sho As Decimal
        Dim nZanKeihi_Sonota As Decimal
        Dim nDatarow As Integer
        Dim nSurTargetKin As Decimal
        Dim nWKeihi_Kanzei As Decimal
        Dim nWKeihi_Sho As Decimal
        Dim nWKeihi_Sonota As Decimal

        ' Each Zan variable starts at its label total and tracks what is still left to allocate.
        nKeihi_Kanzei = CDec(lblKeihiKanzei.Text)
        nZanKeihi_Kanzei = nKeihi_Kanzei

        nKeihi_Syokeikou = CDec(lblKeihiSyokeihi.Text)
        nZanKeihi_Sho = nKeihi_Syokeikou

        nKeihi_Sonota = CDec(lblKeihiSonota.Text)
        nZanKeihi_Sonota = nKeihi_Sonota

        Try
            With m_SpdInfo

                ' Visits record start rows from the last record (RowCount minus DanSuu) down to 0,
                ' so row 0 comes last and can take the remainder; for example, 6 rows with DanSuu
                ' 2 give 4, 2, 0.
                For nDatarow = Me.spd1_Main.RowCount - 1 - .DanSuu + 1 To 0 Step .DanSuu * -1

                    nSurTargetKin = GetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(11).Dan, .Fld(11).Retu)
                    ' The amount field (Fld 4) is the value that serves as the allocation basis.
                    nSurTargetKin = GetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(4).Dan, .Fld(4).Retu)

                    ' The first record gets whatever is left, so each column adds up exactly to
                    ' its label; for example, 1000 split over three equal amounts gives 333 and
                    ' 333 to the lower records and 334 to row 0 if each share rounds to 333.
                    If nDatarow = 0 Then
                        nWKeihi_Kanzei = nZanKeihi_Kanzei
                        nWKeihi_Sho = nZanKeihi_Sho
                        nWKeihi_Sonota = nZanKeihi_Sonota
                    Else
                        ' Every other record gets the total times its amount divided by
                        ' m_nKinTotal, rounded to 0 decimal places by COM07_RoundDecimal; a zero
                        ' amount gets 0, and m_nKinTotal is the value summed when the sheet was
                        ' filled.
                        If nSurTargetKin <> 0 Then
                            nWKeihi_Kanzei = Com07.COM07_RoundDecimal(nKeihi_Kanzei * (nSurTargetKin / m_nKinTotal), 0, Com07.Com07_RoundKbn.UpDown, False)
                            nWKeihi_Sho = Com07.COM07_RoundDecimal(nKeihi_Syokeikou * (nSurTargetKin / m_nKinTotal), 0, Com07.Com07_RoundKbn.UpDown, False)
                            nWKeihi_Sonota = Com07.COM07_RoundDecimal(nKeihi_Sonota * (nSurTargetKin / m_nKinTotal), 0, Com07.Com07_RoundKbn.UpDown, False)
                        Else
                            nWKeihi_Kanzei = 0
                            nWKeihi_Sho = 0
                            nWKeihi_Sonota = 0
                        End If
                    End If

                    Call SetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(5).Dan, .Fld(5).Retu, nWKeihi_Kanzei, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(6).Dan, .Fld(6).Retu, nWKeihi_Sho, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(7).Dan, .Fld(7).Retu, nWKeihi_Sonota, False)

                    ' The record's total cell is the sum of its three allocated parts.
                    Call SetCellValue_Decimal(Me.spd1_Main, nDatarow + .Fld(8).Dan, .Fld(8).Retu, nWKeihi_Kanzei + nWKeihi_Sho + nWKeihi_Sonota, False)

                    ' Reducing the remainders here is what lets row 0 absorb every rounding
                    ' difference.
                    nZanKeihi_Kanzei -= nWKeihi_Kanzei
                    nZanKeihi_Sho -= nWKeihi_Sho
                    nZanKeihi_Sonota -= nWKeihi_Sonota

                Next

            End With
            ' Totals are refreshed once, after every record has been rewritten.
            Call RefreshTotal()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes one record's total cell after an allocation cell is edited; PI_FirstRow must be
    ''' the record's first row, because each field's Dan offset is added to it.
    ''' </summary>
    Private Sub SpdInput_On_HaifuKin(ByVal PI_FirstRow As Integer)
        Dim strErrMsg As String

        strErrMsg = ""
        Try


            Dim nHaifuKinSum As Decimal

            Dim nHaifuTarget As Integer
            Dim nHaifuKanzei As Decimal
            Dim nHaifuSyo As Decimal
            Dim nHaifuSonota As Decimal
            With Me.m_SpdInfo
                nHaifuTarget = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)

                nHaifuKanzei = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)
                nHaifuSyo = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
                nHaifuSonota = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                ' For example, 100 plus 50 plus 25 gives 175 in the total cell.
                nHaifuKinSum = nHaifuKanzei + nHaifuSyo + nHaifuSonota
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, nHaifuKinSum, False)
            End With
            ' The grand totals are refreshed so they include the edited record.
            Call Me.RefreshTotal()


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
