' Builds the starting detail list for a new deposit entry and draws any list of details into the
' spd1_Main spread, using one block of DanSuu rows per detail. SetBdLstForAddMode or
' SetBdLstForAddMode_MaeFuri fills a list of ReceiptDetail. SetSpdFromList then clears the sheet
' and appends a block for each entry through SpdAddNewRow. It writes each field into the cell that
' m_SpdInfo.Fld(n) points to and applies the lock rules from m_GamenKyoka. All of these methods
' share the code table m_Denku with its start index m_nInitDenkuIdx, the customer record m_Toksk
' and the cursor held in m_curRow and m_curCol. The functions return 0 on success and -255 on
' failure with a message in PO_ErrMsg, while SpdAddNewRow shows its own message box.
Imports FarPoint.Win.Spread

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001


    '↓最初にセル内容を格納しておく

    '↓初期化時にターゲットにしているセルのポジション

    '↓現在のデーターに対しての画面機能の制限

    '↓電区の構造体（選択可、自動セット対象＝この画面固有）

    '↓初期表示時の電区インデックス


    '↓新規登録モードの場合のリスト
    Private Function SetBdLstForAddMode(ByRef PO_Bd As List(Of ReceiptDataAccess.ReceiptDetail), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the loop runs to the end; any exception leaves it at -255
        ' and fills PO_ErrMsg instead.
        Dim nRet As Integer = -255

        Dim nNewIndex As Integer
        Dim nLineNo As Integer = 0
        Dim stBd As ReceiptDataAccess.ReceiptDetail = New ReceiptDataAccess.ReceiptDetail()

        Try

            PO_ErrMsg = ""
            ' The list is cleared first, so earlier contents are dropped even if an exception
            ' later stops the build partway.
            PO_Bd.Clear()

            Dim sDenku As String

            '入金関連の電区（610:入金、611:入金戻し、612:領収書入金、613:小切手入金、614:手形入金、617:振込入金
            '　　　　　　　618:相殺額入金、61D:当日分返品、61F:当座入金、680:手数料、681:運賃、683:割引金、684:額面、61W:水増振替、61X:水減振替）
            For Ctr As Integer = 0 To 8

                ' Each of the nine settings flags 0 to 8 switches on one code, and the Select
                ' below maps the flag index to its code in the order of the comment above.
                If MDL_Main.g_Settei.Hyoji_ItemValue(Ctr) = True Then

                    sDenku = ""

                    Select Case Ctr
                        Case 0
                            sDenku = "610"
                        Case 1
                            sDenku = "611"
                        Case 2
                            sDenku = "612"
                        Case 3
                            sDenku = "613"
                        Case 4
                            sDenku = "614"
                        Case 5
                            sDenku = "617"
                        Case 6
                            sDenku = "618"
                        Case 7
                            sDenku = "61D"
                        Case 8
                            sDenku = "61F"
                    End Select

                    ' A negative index means the code is not in m_Denku, and the entry is skipped
                    ' without using up a line number.
                    nNewIndex = FK07.FK07_GetDenkuIdx(m_Denku, sDenku.Trim)

                    If nNewIndex >= 0 Then

                        ' stBd is declared once outside the loop and reset here before each entry
                        ' is filled.
                        stBd.Initialize()

                        nLineNo = nLineNo + 1
                        stBd.LINE_NO = nLineNo

                        stBd.DENKU_CD = m_Denku(nNewIndex).DENKU_CD
                        stBd.DENKU_RM = m_Denku(nNewIndex).DENKU_RM

                        Select Case stBd.DENKU_CD
                            '↓銀行口座の電区の場合、必要な項目を初期表示
                            Case "614", "61D", "61F", "684"         '614:手形入金、61D:当日分返品、61F:当座入金、684:額面

                                stBd.KOZA_CD = Trim(m_Toksk.KOZA_CD)
                                stBd.KOZA_NM = Trim(m_Toksk.KOZA_NM)
                                stBd.KOZA_SYU = m_Toksk.KOZA_SYU

                                ' The receipt date is taken from the entry date in txtDenYmd; when
                                ' that box is empty, FUR_YMD stays empty and TEG_YMD is not set.
                                stBd.FUR_YMD = txtDenYmd.Text.Trim
                                If stBd.FUR_YMD <> "" Then

                                    Dim WkDate As Date = Com06.Com06_ToDate(stBd.FUR_YMD, Com06.DATESTR_TYPE.YMD)

                                    ' The due date is the entry date plus the customer's
                                    ' TEGATA_SITE in days, so a site of 90 gives a TEG_YMD 90 days
                                    ' after FUR_YMD; it is written as yyyyMMdd with the invariant
                                    ' culture, so the format does not follow the user's locale.
                                    WkDate = WkDate.AddDays(m_Toksk.TEGATA_SITE)

                                    stBd.TEG_YMD = WkDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                                End If

                            Case "610", "611", "613", "680", "681", "683", "61W", "61X" '610:入金、611:入金戻し、613:小切手入金、680:手数料、681:運賃、683:割引金、61W:水増振替、61X:水減振替
                                stBd.KOZA_CD = Trim(m_Toksk.KOZA_CD)
                                stBd.KOZA_NM = Trim(m_Toksk.KOZA_NM)
                                stBd.KOZA_SYU = m_Toksk.KOZA_SYU

                            Case "618"                              '618:相殺額入金
                                ' For code 618 only the offsetting supplier from the customer
                                ' record is prefilled, and no account fields are set.
                                stBd.SIRSK_CD = Trim(m_Toksk.SOUSAI_SIRSK_CD)
                                stBd.SIRSK_RM = Trim(m_Toksk.SOUSAI_SIRSK_RM)

                            ' Any other code keeps the blank values from Initialize, apart from
                            ' the line number and the code.
                            Case Else

                        End Select

                        PO_Bd.Add(stBd)

                    End If

                End If

            Next Ctr

            nRet = 0

        Catch ex As Exception
            ' A StackTrace made here puts this method at frame 0, so the message names this class
            ' and this function.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name
        End Try

        Return nRet

    End Function

    '↓新規登録モードの場合のリスト（前受振替電区の場合）
    Private Function SetBdLstForAddMode_MaeFuri(ByRef PO_Bd As List(Of ReceiptDataAccess.ReceiptDetail), _
                                                ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255

        Dim stMeisai As ReceiptDataAccess.ReceiptDetail = New ReceiptDataAccess.ReceiptDetail()

        Try

            PO_ErrMsg = ""
            PO_Bd.Clear()

            stMeisai.Initialize()
            stMeisai.LINE_NO = 1
            ' The single line always takes the screen's initial code at m_nInitDenkuIdx; an index
            ' outside m_Denku raises an exception, which ends as -255 with the message in
            ' PO_ErrMsg.
            stMeisai.DENKU_CD = m_Denku(m_nInitDenkuIdx).DENKU_CD
            stMeisai.DENKU_RM = m_Denku(m_nInitDenkuIdx).DENKU_RM
            PO_Bd.Add(stMeisai)

            nRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name
        End Try

        Return nRet

    End Function

    '↓リスト内容をスプレッドに
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of ReceiptDataAccess.ReceiptDetail), _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_IsDoujiSousai As Boolean = False) As Integer

        Dim nRet As Integer = -255

        Dim nRow As Integer
        Dim nBaseRow As Integer

        Try

            PO_ErrMsg = ""

            With m_SpdInfo

                ' Clearing to zero rows means each call rebuilds the sheet from PI_Bd alone.
                spd1_Main.RowCount = 0

                For nRow = 0 To PI_Bd.Count - 1

                    '最初に、電区をセット
                    With m_Denku(m_nInitDenkuIdx)
                        ' Each block is first created with the initial code and its account
                        ' defaults. The cells below are then overwritten from the detail, so the
                        ' detail's own code, name and account values are what remain on screen.
                        SpdAddNewRow(spd1_Main.RowCount, .DENKU_CD, .DENKU_RM)
                    End With

                    '基本行数の掛け算
                    nBaseRow = nRow * .DanSuu

                    '行№
                    spd1_Main.RowHeader.Cells(nBaseRow, 0).Value = PI_Bd(nRow).LINE_NO

                    '削除ボタン(メイン)
                    SetCellValue_Boolean(spd1_Main, nBaseRow + .Fld(0).Dan _
                                            , .Fld(0).Retu _
                                            , False, False)

                    ' Every cell address is nBaseRow plus the field's Dan offset inside the block,
                    ' where nBaseRow = nRow × DanSuu; with DanSuu 2, the third detail starts at
                    ' sheet row 4 and a field with Dan 1 lands on row 5.
                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(12).Dan _
                                            , .Fld(12).Retu _
                                            , PI_Bd(nRow).DENKU_CD, False)

                    '電区（略称）
                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(1).Dan _
                                            , .Fld(1).Retu _
                                            , PI_Bd(nRow).DENKU_RM, False)

                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(13).Dan _
                                            , .Fld(13).Retu _
                                            , PI_Bd(nRow).KOZA_CD, False)

                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(2).Dan _
                                            , .Fld(2).Retu _
                                            , PI_Bd(nRow).KOZA_NM, False)

                    ' KOZA_SYU holds a code, and the cell shows the name that GetKozaSyuNm returns
                    ' for it.
                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(6).Dan _
                                            , .Fld(6).Retu _
                                            , Me.GetKozaSyuNm(PI_Bd(nRow).KOZA_SYU), False)

                    '手形№
                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(3).Dan _
                                            , .Fld(3).Retu _
                                            , PI_Bd(nRow).TEG_NO, False)

                    '受領日
                    SetCellValue_Date(spd1_Main, nBaseRow + .Fld(4).Dan _
                                        , .Fld(4).Retu _
                                        , PI_Bd(nRow).FUR_YMD, False)

                    SetCellValue_Date(spd1_Main, nBaseRow + .Fld(5).Dan _
                                        , .Fld(5).Retu _
                                        , PI_Bd(nRow).TEG_YMD, False)

                    '金額
                    SetCellValue_Decimal(spd1_Main, nBaseRow + .Fld(7).Dan _
                                        , .Fld(7).Retu _
                                        , PI_Bd(nRow).KIN, False)

                    '備考
                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(8).Dan _
                                        , .Fld(8).Retu _
                                        , PI_Bd(nRow).BIKOU, False)

                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(14).Dan _
                                        , .Fld(14).Retu _
                                        , PI_Bd(nRow).SIRSK_CD, False)

                    SetCellValue_String(spd1_Main, nBaseRow + .Fld(9).Dan _
                                        , .Fld(9).Retu _
                                        , PI_Bd(nRow).SIRSK_RM, False)

                    SetCellValue_Boolean(spd1_Main, nBaseRow + .Fld(10).Dan _
                                            , .Fld(10).Retu _
                                            , CBool(PI_Bd(nRow).CHECK_MK), False)

                    SetCellValue_Integer(spd1_Main, nBaseRow + .Fld(11).Dan _
                                            , .Fld(11).Retu _
                                            , PI_Bd(nRow).MEI_SEQ, False)

                    ' This replaces the lock that SpdAddNewRow has just set on the delete button.
                    ' There, the newly appended last block falls into the locked branch, so
                    ' without this step loaded rows could not be marked for deletion in delete
                    ' mode.
                    If m_GamenKyoka.RowDel = True Then

                        '↓削除モードの場合
                        With .Fld(0)
                            spd1_Main.Cells(nBaseRow + .Dan, .Retu).Locked = False
                            SetCellState_Editable(spd1_Main, nBaseRow + .Dan, .Retu, True)
                        End With

                    Else

                        '↓削除モードでない場合
                        With .Fld(0)
                            spd1_Main.Cells(nBaseRow + .Dan, .Retu).Locked = True
                            SetCellState_Editable(spd1_Main, nBaseRow + .Dan, .Retu, False)
                        End With

                    End If

                    '２万正振時の同時相殺処理用
                    SpdSetCellState_OneLine(nBaseRow, PI_IsDoujiSousai)

                Next nRow

                '行追加可能モードである場合、次の行に電区をセットして、追加可能な状態にする
                If m_GamenKyoka.RowAdd = True Then

                    '次の行に電区をセット
                    With m_Denku(m_nInitDenkuIdx)
                        ' This trailing block gets the initial code and is not counted in PI_Bd.
                        ' Because it is the last block, SpdAddNewRow locks its delete button.
                        SpdAddNewRow(spd1_Main.RowCount, .DENKU_CD, .DENKU_RM)
                    End With

                End If

                '編集不可モードである場合
                If m_GamenKyoka.EditValue = False Then

                    '全ての値変更不可
                    With spd1_Main
                        '↓行数が0であった場合のエラーを回避
                        If .RowCount > 0 Then
                            ' Locks every displayed column of every row, including the trailing
                            ' add row, so nothing can be changed; the RowCount check avoids a
                            ' range that would end at row -1.
                            .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                        End If
                    End With

                End If

            End With

            ' No cursor is placed on an empty sheet.
            If spd1_Main.RowCount > 0 Then

                '最後に、カーソルを先頭行の最下層１列目（無ければ次の列）にセット
                With DetailSheet

                    Dim nRowNo As Integer = 0
                    Dim nColNo As Integer = 0

                    With .ActiveSheet
                        ' Starting just past any frozen rows and columns keeps the first active
                        ' cell inside the scrolling area.
                        If .FrozenRowCount > 0 Then nRowNo = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then nColNo = .FrozenColumnCount
                        .SetActiveCell(nRowNo, nColNo)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    '入力可能な位置取得
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    ' SearchNextCell scans from (0,0) for the next editable cell and stores it in
                    ' the shared m_curRow and m_curCol, which then become the active cell shown at
                    ' the top left.
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    '入力可能なセルの場合、入力状態に！
                    ShowEditor(m_curRow, m_curCol, False, False)

                End With


            End If

            nRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name
        End Try

        Return nRet

    End Function

    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer, _
                              ByVal PI_DenkuCd As String, _
                              ByVal PI_DenkuRm As String)

        Dim sErrMsg As String = ""

        Try

            '新しい行を追加
            With m_SpdInfo
                ' The new block is inserted at PI_RowPos with the top-border style and "*" passed
                ' to AddNewRow; the field offsets below are all relative to PI_RowPos.
                SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")

                '電区（略称）を表示（必須）
                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(12).Dan _
                                                , .Fld(12).Retu _
                                                , PI_DenkuCd, False)

                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(1).Dan _
                                    , .Fld(1).Retu _
                                    , PI_DenkuRm, False)

                ' Codes in this list get the customer's account code, name and type name
                ' prefilled. Code 618 is not in the list, so unlike in SetBdLstForAddMode it gets
                ' no supplier values here.
                Select Case PI_DenkuCd
                    Case "610", "611", "613", "614", "680", "681", "683", "684", "61D", "61F", "61W", "61X"
                        With m_SpdInfo

                            SetCellValue_String(spd1_Main, PI_RowPos + .Fld(13).Dan _
                                            , .Fld(13).Retu _
                                            , Trim(m_Toksk.KOZA_CD), False)

                            SetCellValue_String(spd1_Main, PI_RowPos + .Fld(2).Dan _
                                            , .Fld(2).Retu _
                                            , Trim(m_Toksk.KOZA_NM), False)

                            SetCellValue_String(spd1_Main, PI_RowPos + .Fld(6).Dan _
                                            , .Fld(6).Retu _
                                            , Me.GetKozaSyuNm(m_Toksk.KOZA_SYU), False)
                        End With

                    Case Else

                End Select

            End With

            '行削除モードの場合、最後の行以外を入力可能にする
            If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < spd1_Main.RowCount - m_SpdInfo.DanSuu Then

                '削除モードの場合はロックをとる
                With m_SpdInfo.Fld(0)
                    ' Only a block that is not the last in the sheet reaches this branch; a block
                    ' just appended at the end, spanning DanSuu rows, has PI_RowPos equal to
                    ' RowCount minus DanSuu and goes to the locked branch.
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                End With

            Else

                '削除モードでない場合はロックする
                With m_SpdInfo.Fld(0)
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                End With

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf _
              & sf.GetMethod.ReflectedType.ToString & vbCrLf _
              & sf.GetMethod.Name

        Finally
            ' Errors are shown here instead of being returned, so callers carry on as though the
            ' row had been added.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
