' Partial form code that loads one record by code into m_Sirsk, builds the starting detail entries
' for a new slip, and draws entries into the spd1_Main sheet. GetSirskStruct fills m_Sirsk and
' m_SimeYmdChkArgs. SetBdLstForAddMode and SpdAddNewRow then read m_Sirsk to prefill account and
' offset fields, so the lookup should run before them. The two list builders clear and refill a
' caller's list. SetSpdFromList clears the sheet, adds one row block per entry through
' SpdAddNewRow, overwrites it with the entry, then applies permissions and places the cursor.
' Functions return -255 on failure and RET_SUCCESS on success; some show errors in a message box,
' others hand them back through PO_ErrMsg.
Imports GrapeCity.Win.Editors
Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

    '＊デフォルト表示時アクティブセル（画面毎設定必要）

#Region "共通関数"

    ''' <summary>
    ''' Returns RET_SUCCESS after copying the record into the check arguments, 15 when GetOneSirsk
    ''' returns 15, and -255 for any other lookup result or exception; errors are shown here rather
    ''' than returned.
    ''' </summary>
    Private Function GetSirskStruct(ByVal PI_SirskCd As String, Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Dim retValue As Integer = -255
        Dim errMsg As String = ""

        Try

            ' Both structures are reset before the lookup, so a failed or missing record leaves
            ' initialized values instead of the previous record's data.
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()

            Dim ret As Integer = m_clsSirsk.GetOneSirsk(PI_SirskCd, errMsg, PI_FindSiyoKbn)
            If ret = MDL_Main.RET_SUCCESS Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf ret = 15 Then
                retValue = 15
                ' Exit Try skips the copy below, but Finally still runs, so any message
                ' GetOneSirsk put in errMsg is still shown.
                Exit Try

            Else
                Exit Try

            End If

            ' Slot 0 gets only a collection code and name, from the TUDO fields, and no day; slots
            ' 1 to 3 pair a day with its code and name.
            With m_SimeYmdChkArgs
                .SIME_TYPE = m_Sirsk.SIME_TYPE

                .KAISYU_CD(0) = Trim(m_Sirsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Sirsk.KAISYU_NM_TUDO)

                ' The day is padded to two characters, so a stored 5 becomes "05" while 25 stays
                ' "25".
                .SIME_YMD(1) = CStr(m_Sirsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Sirsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Sirsk.KAISYU_NM1)

                .SIME_YMD(2) = CStr(m_Sirsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Sirsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Sirsk.KAISYU_NM2)

                .SIME_YMD(3) = CStr(m_Sirsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Sirsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Sirsk.KAISYU_NM3)

                ' Both KET slots are blanked on every successful load, so nothing from an earlier
                ' record carries over.
                .KET_MD(0) = ""
                .KET_KAISYU_CD(0) = ""
                .KET_KAISYU_NM(0) = ""

                .KET_MD(1) = ""
                .KET_KAISYU_CD(1) = ""
                .KET_KAISYU_NM(1) = ""

            End With

            retValue = MDL_Main.RET_SUCCESS

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message names this class and
            ' method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Runs on every exit path and shows the exception text or whatever text the lookup
            ' returned.
            If errMsg <> "" Then MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return retValue
    End Function

#End Region

#Region "SpdInput（画面入力項目） <-> CLASS データ共通関数"

    '新規時のMEISAIブロックの作成
    Private Function SetBdLstForAddMode(ByRef PO_Bd As List(Of CLS_D81_Sha.gtypShaBd), ByRef PO_ErrMsg As String) As Integer
        ' Walks the six display flags in a fixed order (310, 312, 313, 314, 317, 318). Each
        ' enabled flag whose code is found in m_DenkuSha and whose combo item is visible adds one
        ' entry. For example, if only flags 0 and 3 qualify, the list gets LINE_NO 1 for 310 and
        ' LINE_NO 2 for 314.
        Dim retValue As Integer = -255

        Dim nCnt As Integer = 0
        Dim BdWk As CLS_D81_Sha.gtypShaBd = New CLS_D81_Sha.gtypShaBd
        Try

            PO_ErrMsg = ""

            ' The caller's list is emptied first; if an exception occurs mid-loop, the entries
            ' added so far stay in it and -255 is returned.
            PO_Bd.Clear()

            '－－－－－－－－－－－－－－－－－－－－－－－－－－
            '　電区分チェック
            '－－－－－－－－－－－－－－－－－－－－－－－－－－
            Dim wkDenkuCd As String

            For i As Integer = 0 To 6 - 1
                If MDL_Main.g_Settei.Hyoji_ItemValue(i) = True Then
                    wkDenkuCd = ""
                    Select Case i
                        Case 0
                            wkDenkuCd = gc_strDENKU_310
                        Case 1
                            wkDenkuCd = gc_strDENKU_312
                        Case 2
                            wkDenkuCd = gc_strDENKU_313
                        Case 3
                            wkDenkuCd = gc_strDENKU_314
                        Case 4
                            wkDenkuCd = gc_strDENKU_317
                        Case 5
                            wkDenkuCd = gc_strDENKU_318
                    End Select

                    Dim idx As Integer
                    ' A negative index means the code was not found, and that flag is skipped
                    ' without adding an entry.
                    idx = FK07.FK07_GetDenkuIdx(m_DenkuSha, wkDenkuCd.Trim)

                    If idx >= 0 Then

                        ' The same index addresses both m_DenkuSha and the combo items, so the
                        ' combo list must keep the same order as m_DenkuSha.
                        If cboEditor_Denku.Items(idx).Visible = True Then

                            '－－－－－－－－－－－－－－－－－－－－－－－－－－
                            '　それぞれの電区分毎に初期値作成し PO_Bd()に追加
                            '－－－－－－－－－－－－－－－－－－－－－－－－－－
                            '電区分構造体新規作成（初期値）
                            BdWk.Initialize()

                            ' The counter grows only for entries actually added, so LINE_NO runs
                            ' 1, 2, 3 with no gaps for skipped flags.
                            nCnt = nCnt + 1
                            BdWk.LINE_NO = nCnt

                            BdWk.DENKU_CD = m_DenkuSha(idx).DENKU_CD
                            BdWk.DENKU_RM = m_DenkuSha(idx).DENKU_RM

                            '電区分が '314' その他の場合、口座を初期表示する
                            Select Case BdWk.DENKU_CD
                                ' Uses the same account prefill as the group below, plus payment
                                ' and due dates; the due date is set only when the slip date box
                                ' is not blank, otherwise it keeps its initialized value.
                                Case gc_strDENKU_314, gc_strDENKU_384
                                    BdWk.KOZA_CD = Trim(m_Sirsk.KOZA_CD)
                                    BdWk.KOZA_NM = Trim(m_Sirsk.KOZA_NM)
                                    BdWk.KOZA_SYU = m_Sirsk.KOZA_SYU

                                    BdWk.FUR_YMD = txtDenYmd.Text.Trim
                                    '手形満期日
                                    If BdWk.FUR_YMD = "" Then
                                    Else
                                        ' The due date is the slip date plus TEGATA_SITE days;
                                        ' with a site of 30 it lands 30 calendar days later,
                                        ' crossing month ends as needed.
                                        Dim dt As Date = Com06.Com06_ToDate(BdWk.FUR_YMD, Com06.DATESTR_TYPE.YMD)
                                        dt = dt.AddDays(m_Sirsk.TEGATA_SITE)
                                        ' The invariant culture keeps the yyyyMMdd text the same
                                        ' whatever the user's regional settings are.
                                        BdWk.TEG_YMD = dt.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                                    End If

                                ' These codes get only the account prefill, with no dates.
                                Case gc_strDENKU_310, _
                                     gc_strDENKU_311, _
                                     gc_strDENKU_313, _
                                     gc_strDENKU_380, _
                                     gc_strDENKU_381, _
                                     gc_strDENKU_383

                                    BdWk.KOZA_CD = Trim(m_Sirsk.KOZA_CD)
                                    BdWk.KOZA_NM = Trim(m_Sirsk.KOZA_NM)
                                    BdWk.KOZA_SYU = m_Sirsk.KOZA_SYU

                                Case gc_strDENKU_318
                                    '相殺
                                    BdWk.TOKSK_CD = Trim(m_Sirsk.SOUSAI_TOKSK_CD)
                                    ' This code takes the offset counterparty code and name
                                    ' instead of an account.
                                    BdWk.TOKSK_RM = Trim(m_Sirsk.SOUSAI_TOKSK_RM)

                                Case Else
                            End Select


                            '－－－－－－－－－－－－－－－－－－－－－－－－－－
                            '　電区分構造体作成完了後、Add
                            '－－－－－－－－－－－－－－－－－－－－－－－－－－
                            PO_Bd.Add(BdWk)

                        End If
                    End If

                End If
            Next

            ' Success is set only after the whole loop finishes.
            retValue = MDL_Main.RET_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' Builds exactly one entry, LINE_NO 1, using the code at m_nInitDenkuIdx and no prefill. An
    ''' index outside m_DenkuSha throws, which is caught and returns -255 with the message in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function SetBdLstForAddMode_MaeFuri(ByRef PO_Bd As List(Of CLS_D81_Sha.gtypShaBd), ByRef PO_ErrMsg As String) As Integer
        Dim retValue As Integer = -255

        Dim BdWk As CLS_D81_Sha.gtypShaBd = New CLS_D81_Sha.gtypShaBd
        Try

            PO_ErrMsg = ""

            PO_Bd.Clear()

            BdWk.Initialize()

            BdWk.LINE_NO = 1

            BdWk.DENKU_CD = m_DenkuSha(m_nInitDenkuIdx).DENKU_CD
            BdWk.DENKU_RM = m_DenkuSha(m_nInitDenkuIdx).DENKU_RM

            PO_Bd.Add(BdWk)

            retValue = MDL_Main.RET_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return retValue
    End Function

#End Region

    ''' <summary>
    ''' Each entry i is written into a block that starts at row r = i × DanSuu, with Fld(k).Dan as
    ''' the row offset inside the block and Fld(k).Retu as the column. For example, with DanSuu 2,
    ''' entry 3 fills rows 6 and 7. This holds only while each SpdAddNewRow call appends exactly
    ''' DanSuu rows at the current end.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D81_Sha.gtypShaBd), ByRef PO_ErrMsg As String, Optional ByVal PI_IsDoujiSousai As Boolean = False) As Integer

        Dim retValue As Integer = -255
        Try

            PO_ErrMsg = ""

            '画面クリア
            Me.spd1_Main.RowCount = 0

            Dim r As Integer

            '２行表示 行毎
            With Me.m_SpdInfo
                For i As Integer = 0 To PI_Bd.Count - 1

                    ''１行目
                    Me.SpdAddNewRow(Me.spd1_Main.RowCount, Me.m_DenkuSha(m_nInitDenkuIdx).DENKU_CD, _
                                    Me.m_DenkuSha(m_nInitDenkuIdx).DENKU_RM)

                    r = i * (.DanSuu) '設定行

                    ' The entry's line number goes in the row header of the block's first row.
                    Me.spd1_Main.RowHeader.Cells(r, 0).Value = PI_Bd(i).LINE_NO

                    ' The delete checkbox always starts unchecked, whatever the entry held.
                    SpdComm.SetCellValue_Boolean(Me.spd1_Main, r + .Fld(0).Dan, _
                                                 .Fld(0).Retu, False)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(13).Dan, _
                                                .Fld(13).Retu, PI_Bd(i).DENKU_CD)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(1).Dan, _
                                                .Fld(1).Retu, PI_Bd(i).DENKU_RM)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(14).Dan, _
                                                .Fld(14).Retu, PI_Bd(i).KOZA_CD)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(2).Dan, _
                                                .Fld(2).Retu, PI_Bd(i).KOZA_NM)
                    ' The stored account kind is shown as its name, not its raw value.
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(6).Dan, _
                                                .Fld(6).Retu, Me.GetKozaSyuNm(PI_Bd(i).KOZA_SYU))
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(3).Dan, _
                                                .Fld(3).Retu, PI_Bd(i).TEG_NO)
                    SpdComm.SetCellValue_Date(Me.spd1_Main, r + .Fld(4).Dan, _
                                              .Fld(4).Retu, PI_Bd(i).FUR_YMD)
                    SpdComm.SetCellValue_Date(Me.spd1_Main, r + .Fld(5).Dan, _
                                              .Fld(5).Retu, PI_Bd(i).TEG_YMD)

                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, r + .Fld(7).Dan, _
                                                 .Fld(7).Retu, PI_Bd(i).KIN)
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, r + .Fld(8).Dan, _
                                                 .Fld(8).Retu, PI_Bd(i).MIHA_KIN)

                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(9).Dan, _
                                                .Fld(9).Retu, PI_Bd(i).BIKOU)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(15).Dan, _
                                                .Fld(15).Retu, PI_Bd(i).TOKSK_CD)
                    SpdComm.SetCellValue_String(Me.spd1_Main, r + .Fld(10).Dan, _
                                                .Fld(10).Retu, PI_Bd(i).TOKSK_RM)

                    '追加
                    SpdComm.SetCellValue_Boolean(Me.spd1_Main, r + .Fld(11).Dan, _
                                                 .Fld(11).Retu, PI_Bd(i).CHECK_MK)

                    '追加
                    SpdComm.SetCellValue_Integer(Me.spd1_Main, r + .Fld(12).Dan,
                                                 .Fld(12).Retu, PI_Bd(i).MEI_SEQ)


                    ''No はシステム項目なので常に更新不可

                    If m_GamenKyoka.RowDel = True Then
                        '行削除可の場合
                        Me.spd1_Main.Cells(r + .Fld(0).Dan, .Fld(0).Retu).Locked = False
                        ' Locked and the editable state are set together so the checkbox's look
                        ' matches whether it accepts input; this overrides the lock SpdAddNewRow
                        ' placed on the then-last block.
                        SpdComm.SetCellState_Editable(Me.spd1_Main, r + .Fld(0).Dan, .Fld(0).Retu, True)

                    Else
                        '行削除
                        Me.spd1_Main.Cells(r + .Fld(0).Dan, .Fld(0).Retu).Locked = True
                        SpdComm.SetCellState_Editable(Me.spd1_Main, r + .Fld(0).Dan, .Fld(0).Retu, False)

                    End If

                    'スプレッドの状態設定
                    SpdSetCellState_OneLine(r, PI_IsDoujiSousai)

                Next

                ' A blank input block is appended after the data, but only when adding rows is
                ' allowed.
                If m_GamenKyoka.RowAdd = True Then
                    Me.SpdAddNewRow(Me.spd1_Main.RowCount, Me.m_DenkuSha(m_nInitDenkuIdx).DENKU_CD, _
                                    Me.m_DenkuSha(m_nInitDenkuIdx).DENKU_RM)
                End If

            End With

            ''全体の更新不可
            If m_GamenKyoka.EditValue = False Then
                '全データ不可
                With Me.spd1_Main
                    ' Without rows the range end would be -1, so locking is skipped.
                    If .RowCount > 0 Then
                        ' When editing is not allowed, every displayed cell is locked, including
                        ' the blank block added above.
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        'セルに印刷不可（画面更新不可）を設定する
                        SpdComm.SetCellState(Me.spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, _
                                             SpdComm.genmCellState.UnEditable_Skip)

                    End If
                End With
            End If

            ' The cursor is placed only when the sheet has rows.
            If Me.spd1_Main.RowCount > 0 Then
                With Me.spd1
                    '最初の行にセル移動
                    Dim row As Integer = 0
                    Dim col As Integer = 0

                    With .ActiveSheet
                        ' The start position skips frozen rows and columns so the active cell is
                        ' in the scrollable area.
                        If .FrozenRowCount > 0 Then row = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then col = .FrozenColumnCount

                        .SetActiveCell(row, col)
                    End With

                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, _
                                    FarPoint.Win.Spread.HorizontalPosition.Left)


                    '次入力の位置(下方向)
                    SpdComm2.SearchNextCell(Me.m_SpdInfo, .ActiveSheet, 0, 0, _
                                            SpdComm2.SearchDirection.NextEditableNoSkip, Me.m_curRow, Me.m_curCol)
                    ' The search starts at the top-left cell, stores the first editable cell in
                    ' m_curRow and m_curCol, and then moves the cursor there, replacing the
                    ' position set above.
                    .ActiveSheet.SetActiveCell(Me.m_curRow, Me.m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, _
                                     FarPoint.Win.Spread.HorizontalPosition.Left)

                    ''最初の行の入力項目を編集モードにする
                    ShowEditor(m_curRow, m_curCol, False, False)

                End With

            End If

            ' Success is reported only after drawing, locking and cursor placement all complete.
            retValue = MDL_Main.RET_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' Inserts a row block at PI_RowPos marked "*" and fills in the code and name. Listed codes get
    ''' the account prefilled from m_Sirsk; other codes, 318 included, keep whatever AddNewRow set.
    ''' Errors are shown here, not returned.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer, ByVal PI_DenkuCd As String, ByVal PI_DenkuRm As String)
        Dim errMsg As String = ""

        Try

            With Me.m_SpdInfo
                SpdComm2.AddNewRow(Me.m_SpdInfo, Me.spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")

                '追加した行に要素設定
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_RowPos + .Fld(13).Dan, _
                                            .Fld(13).Retu, PI_DenkuCd)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_RowPos + .Fld(1).Dan, _
                                           .Fld(1).Retu, PI_DenkuRm)

                Select Case PI_DenkuCd
                    Case gc_strDENKU_310, _
                         gc_strDENKU_311, _
                         gc_strDENKU_313, _
                         gc_strDENKU_314, _
                         gc_strDENKU_380, _
                         gc_strDENKU_381, _
                         gc_strDENKU_383, _
                         gc_strDENKU_384

                        SpdComm.SetCellValue_String(Me.spd1_Main, PI_RowPos + .Fld(14).Dan, _
                                            .Fld(14).Retu, Trim(Me.m_Sirsk.KOZA_CD))
                        SpdComm.SetCellValue_String(Me.spd1_Main, PI_RowPos + .Fld(2).Dan, _
                                            .Fld(2).Retu, Trim(Me.m_Sirsk.KOZA_NM))
                        SpdComm.SetCellValue_String(Me.spd1_Main, PI_RowPos + .Fld(6).Dan, _
                                            .Fld(6).Retu, GetKozaSyuNm(Me.m_Sirsk.KOZA_SYU))

                    Case Else
                End Select

                ' Only a block above the last one can be marked for deletion. For example, with
                ' DanSuu 2 and RowCount 6, a block at row 2 is editable, but one at row 4 fails 4
                ' < 4 and is locked, so the trailing input block cannot be deleted.
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < Me.spd1_Main.RowCount - .DanSuu Then
                    '行削除可の場合 かつ 行最下部でない
                    Me.spd1_Main.Cells(PI_RowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = False
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_RowPos + .Fld(0).Dan, .Fld(0).Retu, True)

                Else
                    '行削除
                    Me.spd1_Main.Cells(PI_RowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = True
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_RowPos + .Fld(0).Dan, .Fld(0).Retu, False)

                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Shows the message only if an exception was caught, so callers get no return value
            ' and carry on regardless.
            If errMsg <> "" Then MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


End Class
