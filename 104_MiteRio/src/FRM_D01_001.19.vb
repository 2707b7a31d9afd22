' Helpers for the quotation entry grid spd1_Main. One opens a stock dialog for a grid record after
' dropping all-zero stock lines, one lists candidate quotations in a picker, one loads the
' customer and billing-party masters into m_Toksk and m_Seqsk, and two fill the grid and add
' record rows. Every grid access goes through m_SpdInfo: a field sits at row offset Dan from its
' record's first row and in column Retu, and each record spans DanSuu sheet rows. m_GamenKyoka
' decides whether rows can be added or deleted and whether values can be edited. Most methods
' start at RTN_ERR and show any collected message in a Finally block; SetSpdFromList hands its
' message back through PO_ErrMsg instead.
Imports FarPoint.Win.Spread
Imports System.Diagnostics
Imports LornefenCommon.SpdComm
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.SpdComm2
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region " 変数定義 "

#End Region

#Region " 在庫ボックス呼出し関係 "
    ''' <summary>
    ''' 在庫ボックス呼出し
    ''' </summary>
    Public Function ShowZaikoBox(ByVal PI_FirstRow As Integer, ByVal PI_CanSelect As Boolean, _
                                 ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        ' Stays RTN_ERR unless the dialog returns OK or is cancelled, so a stock calculation
        ' failure or an exception also reports RTN_ERR.
        ShowZaikoBox = RTN_ERR

        Dim strErrMsg As String = ""
        Dim strHIN_CD As String = ""
        Dim strInitSoukoCD As String = ""
        Dim nRet As Integer
        Dim ZaikoArg As New FK13.gtypFK13ZaikoArg
        Dim work As New FK13.gtypFK13ZaikoArg
        ' Starts at -1 so that after counting it holds the last index rather than the count; for
        ' example, three non-zero lines leave 2, and ReDim Meisai(2) makes three elements.
        Dim nMeisaiCnt As Integer = -1

        Try

            '返却値初期化
            PO_SelSouko.Initialize()

            With m_SpdInfo

                With .Fld(fldId.HIN_CD)
                    ' PI_FirstRow must be the first sheet row of the record, because each field's
                    ' Dan offset is added to it.
                    strHIN_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(fldId.SOUKO_CD)
                    strInitSoukoCD = GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
            End With

            '在庫情報の取得
            nRet = CalcAllZaiko(strHIN_CD, m_KjnDate.ZaikoKjnYmd, ZaikoArg, strErrMsg)
            ' A negative result exits with RTN_ERR, and any text CalcAllZaiko put in strErrMsg is
            ' shown by the Finally block.
            If nRet < 0 Then Exit Function

            '選択可否の設定
            ZaikoArg.CanSelect = PI_CanSelect
            ' The dialog starts with the warehouse currently entered on the record selected.
            ZaikoArg.InitSel_SOUKO_CD = strInitSoukoCD


            ' Header fields are copied as they are; only the detail lines are filtered below.
            work.HIN_CD = ZaikoArg.HIN_CD
            work.HIN_NM1 = ZaikoArg.HIN_NM1
            work.Hin_JIGYOU_CD = ZaikoArg.Hin_JIGYOU_CD
            work.Hin_JIGYOU_RM = ZaikoArg.Hin_JIGYOU_RM
            ' First pass only counts the lines that have at least one non-zero quantity, so the
            ' target array can be sized before copying.
            For i As Integer = 0 To ZaikoArg.Meisai.Count - 1
                With ZaikoArg.Meisai(i)
                    '全てゼロは表示しない
                    If .JituSur = 0 And .JituJur = 0 And
                      .HtuZanSur = 0 And .HtuZanJur = 0 And
                      .JyuZanSur = 0 And .JyuZanJur = 0 And
                      .SyukkaSumiSur = 0 And .SyukkaSumiJur = 0 And
                      .YukoSur = 0 And .YukoJur = 0 And
                      .SouHtuZanSur = 0 And .SouHtuZanJur = 0 Then Continue For
                    nMeisaiCnt += 1
                End With
            Next
            ' If every line is all zeros, nMeisaiCnt is still -1 and ReDim gives an empty array,
            ' which the next check handles.
            ReDim work.Meisai(nMeisaiCnt)

            ' When nothing survives the filter, the dialog still gets one line, the first source
            ' detail, so this path relies on ZaikoArg.Meisai having at least one entry.
            If work.Meisai.Count = 0 Then
                ReDim work.Meisai(0)
                work.Meisai(0) = ZaikoArg.Meisai(0)
            Else
                ' Second pass must use exactly the same zero test as the first pass, or the copy
                ' would overrun or underfill the array sized above.
                nMeisaiCnt = 0
                For i As Integer = 0 To ZaikoArg.Meisai.Count - 1
                    With ZaikoArg.Meisai(i)
                        '全てゼロは表示しない
                        If .JituSur = 0 And .JituJur = 0 And
                          .HtuZanSur = 0 And .HtuZanJur = 0 And
                          .JyuZanSur = 0 And .JyuZanJur = 0 And
                          .SyukkaSumiSur = 0 And .SyukkaSumiJur = 0 And
                          .YukoSur = 0 And .YukoJur = 0 And
                          .SouHtuZanSur = 0 And .SouHtuZanJur = 0 Then Continue For
                        work.Meisai(nMeisaiCnt) = ZaikoArg.Meisai(i)
                        nMeisaiCnt += 1
                    End With
                Next
            End If

            ' Total is copied as calculated, so it still includes any lines that were filtered
            ' out.
            work.Total = ZaikoArg.Total
            work.CanSelect = ZaikoArg.CanSelect
            work.InitSel_SOUKO_CD = ZaikoArg.InitSel_SOUKO_CD

            '在庫ボックス呼出し
            nRet = FK13.ShowSansyo(Me, work, PO_SelSouko)
            ' Any result other than OK clears PO_SelSouko so the caller never sees a partial
            ' selection; only a cancel is passed back as RTN_NG_CANCEL, and every other failure
            ' stays RTN_ERR.
            If nRet <> RTN_OK Then
                If nRet = RTN_NG_CANCEL Then
                    ShowZaikoBox = RTN_NG_CANCEL
                End If
                '返却値初期化
                PO_SelSouko.Initialize()
                Exit Function
            End If

            ShowZaikoBox = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and the method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name
        Finally
            ' Runs on every exit path and shows either an exception message or a message from
            ' CalcAllZaiko.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region " 見積書への参照 (ボタンクリック)　≒　変更伝票 "
    ''' <summary>
    ''' 見積書NO入力呼び出し
    ''' </summary>
    Private Function ShowSansyoForMitNo(ByVal PI_DataLst As List(Of CLS_D01_Mit.gtypMitHd), _
                                        ByRef PO_SelIdx As Integer) As Integer
        ' Returns RTN_OK only when the picker returns OK; a cancel or a failure both give RTN_ERR
        ' without a message.
        ShowSansyoForMitNo = RTN_ERR

        Dim strErrMsg As String = ""
        Dim colStyle As New FK05.gtypFK05ColStyles
        Dim dtadataList As New List(Of FK05.gtypFK05Data)
        Dim dtadata As New FK05.gtypFK05Data

        Try
            ' The picker rows are built in the same order as PI_DataLst, so the index FK05 writes
            ' back can be used directly on that list.
            PO_SelIdx = 0

            colStyle.Initialize()

            '最前列固定列
            colStyle.FrozenColCnt = 3

            With colStyle.Col_0
                .Title = "見積データNo"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With colStyle.Col_1
                .Title = "見積No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With colStyle.Col_2
                .Title = "見積日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With colStyle.Col_3
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            With colStyle.Col_4
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With

            With colStyle.Col_5
                .Title = "得意先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With colStyle.Col_6
                .Title = "納入先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With colStyle.Col_7
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With dtadataList
                .Clear()

                For i As Integer = 0 To PI_DataLst.Count - 1
                    ' Clears the previous row's values before reuse; a MIT_STATE outside the three
                    ' listed cases leaves Fld_3 as Initialize set it.
                    dtadata.Initialize()

                    dtadata.Fld_0 = PI_DataLst(i).MDATA_NO
                    dtadata.Fld_1 = PI_DataLst(i).MIT_NO
                    dtadata.Fld_2 = PI_DataLst(i).DEN_YMD
                    ' Only an eight-character yyyymmdd value is reformatted with slashes; any
                    ' other length is shown as stored.
                    If dtadata.Fld_2.Length = 8 Then
                        dtadata.Fld_2 = ToYMDFormat(dtadata.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    Select Case PI_DataLst(i).MIT_STATE
                        Case FKDef.genmMitState.KariMitumori
                            dtadata.Fld_3 = "仮見積"
                        Case FKDef.genmMitState.Sittyu
                            dtadata.Fld_3 = "失注"
                        Case FKDef.genmMitState.Mitumori
                            dtadata.Fld_3 = "見積"
                    End Select

                    dtadata.Fld_4 = PI_DataLst(i).KENMEI
                    dtadata.Fld_5 = PI_DataLst(i).TOKSK_NM1
                    dtadata.Fld_6 = PI_DataLst(i).NOUNYU_NM1
                    dtadata.Fld_7 = PI_DataLst(i).TAN_RM
                    .Add(dtadata)
                Next
            End With
            If FK05.ShowSansyo(Me, "見積No", colStyle, dtadataList, PO_SelIdx) <> RTN_OK Then
                Exit Function
            End If

            ShowSansyoForMitNo = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region " 得意先関連 "

    ''' <summary>
    ''' 得意先マスターから得意先情報、請求先情報を取得
    ''' </summary>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, _
                                    ByVal PI_SeqskCd As String, _
                                    Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        ' Returns RTN_OK, Com01Def.Com01Err.Inv when the customer itself is not found, or RTN_ERR
        ' for any other failure.
        GetTokskStruct = RTN_ERR

        Dim strErrMsg As String = ""
        Dim nRet As Integer

        Try
            ' Both structures are cleared first, so after a failure they hold initialized values
            ' and not the previous customer's data.
            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)

            ' The customer lookup honours PI_FindSiyoKbn, which defaults to SiyoOn, while a
            ' separate billing-party lookup below searches with All.
            nRet = m_clsToksk.GetOneToksk(PI_TokskCd, strErrMsg, PI_FindSiyoKbn)

            If nRet = RTN_OK Then
                '得意先
                m_Toksk = m_clsToksk.myData
            Else
                ' Passing Inv through lets the caller tell a missing customer apart from other
                ' errors; any text in strErrMsg is still shown by Finally.
                If nRet = Com01Def.Com01Err.Inv Then
                    GetTokskStruct = nRet
                End If
                Exit Function
            End If

            '請求先
            If PI_SeqskCd.Trim = "" Then
                '画面上で未入力の場合は 請求先=親請求先
                m_Seqsk = m_clsToksk.OyaData
            Else
                ' Codes are compared after Trim on both sides, so a code with surrounding spaces
                ' still matches the same code without them.
                If PI_SeqskCd.Trim = PI_TokskCd.Trim Then
                    '得意先と同じ場合は、請求先=得意先
                    m_Seqsk = m_Toksk
                ElseIf PI_SeqskCd.Trim = m_Toksk.SEQSK_CD.Trim Then
                    '得意先マスター上 請求先と同じ場合は、請求先=親請求先
                    m_Seqsk = m_clsToksk.OyaData
                Else
                    ' This branch is reached only when the billing code differs from both the
                    ' customer code and the customer's registered billing code.
                    nRet = m_clsToksk.GetOneToksk(PI_SeqskCd, strErrMsg, MstDef.defFindSiyoKbn.All)
                    If nRet = RTN_OK Then
                        '得意先
                        m_Seqsk = m_clsToksk.myData
                    Else
                        'マスタが存在しなければ
                        If nRet = Com01Def.Com01Err.Inv Then
                            ' A missing billing party is an error here and returns RTN_ERR, not
                            ' Com01Def.Com01Err.Inv.
                            strErrMsg = "システムエラーです。" + vbCrLf + "処理対象の見積データの請求先のマスタのデータが削除されています。"
                        End If
                        Exit Function
                    End If
                End If
            End If

            GetTokskStruct = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region " SpreadへのIO関連 "

    '''<summary>見積書Liｓｔ → Spread</summary>
    ''' <remarks>
    ''' PI_Bd       :対象の見積書明細
    ''' </remarks>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D01_Mit.gtypMitBd), _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Shows no message box itself; on failure the caller gets the text in PO_ErrMsg, which is
        ' empty when a line setter failed without giving a reason.
        SetSpdFromList = RTN_ERR

        Try

            PO_ErrMsg = ""
            ' Clears the grid, so the list replaces any rows already shown instead of adding to
            ' them.
            spd1_Main.RowCount = 0

            For i As Integer = 0 To PI_Bd.Count - 1

                SpdAddNewRow(spd1_Main.RowCount)
                ' Record i starts at i times DanSuu, so with DanSuu 2 the third record starts at
                ' row 4; this matches the row just appended only while each added record spans
                ' DanSuu rows.
                Dim nRow As Integer = i * m_SpdInfo.DanSuu

                ' Stops at the first line that fails and leaves the grid partly filled with no
                ' trailing entry row.
                If SetSpd_OneLine(nRow, PI_Bd(i), PO_ErrMsg) <> RTN_OK Then
                    Exit Function
                End If
            Next

            '行挿入可の場合、追加行作成
            If m_GamenKyoka.RowAdd Then
                ' Adds a blank entry record after the data when row insertion is allowed.
                SpdAddNewRow(spd1_Main.RowCount)
            End If

            If m_GamenKyoka.EditValue = False Then
                With spd1_Main
                    If .RowCount > 0 Then
                        'ロック
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        ' Locks and marks as skipped every displayed column of every row,
                        ' including the entry row added above.
                        SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            If spd1_Main.RowCount > 0 Then
                'セルの見出し設定
                With spd1
                    ' The active cell first goes to the first unfrozen cell; the search below then
                    ' moves it from the origin to the first editable cell.
                    Dim ActiveRow As Integer = 0
                    Dim ActiveCol As Integer = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            ActiveRow = .FrozenRowCount

                        End If
                        If .FrozenColumnCount > 0 Then
                            ActiveCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(ActiveRow, ActiveCol)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    ' SearchNextCell writes its result into m_curRow and m_curCol, which the next
                    ' lines use and which later cell navigation shares.
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)

                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    ' Opens the editor on the chosen cell so typing can begin at once after
                    ' loading.
                    ShowEditor(m_curRow, m_curCol, False, False)
                End With
            End If

            SetSpdFromList = RTN_OK


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name

        End Try

    End Function

#End Region

#Region " SpreadAction関連 "

    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim strErrMsg As String = ""

        Try
            ' Inserts one record at PI_RowPos; every later step addresses fields by adding their
            ' Dan offset to PI_RowPos.
            AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, cellBorderType.Meisai_Top, "*")

            '金額・単価桁数設定
            With m_SpdInfo

                ' The cast assumes these cells already use CurrencyCellType; any other type throws
                ' and is reported by the Catch block.
                With CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu).CellType, CurrencyCellType)
                    .DecimalPlaces = m_Target.GAI_TANKA_KETA
                End With
                With CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu).CellType, CurrencyCellType)
                    .DecimalPlaces = m_Target.GAI_KIN_KETA
                End With
                ' Every new record starts with the default document classification
                ' m_DenkuMit(m_nInitDenkuIdx), written to both the code cell and the short-name
                ' cell.
                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_DenkuMit(m_nInitDenkuIdx).DENKU_CD, False)
                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuMit(m_nInitDenkuIdx).DENKU_RM, False)
                '   行削除可の場合、行削除可のチェックボックスのロック解除
                If m_GamenKyoka.RowDel Then
                    ' The delete checkbox is unlocked only when the record is not the last block;
                    ' for example, inserting at row 0 of a six-row sheet with DanSuu 2 gives 0 < 4
                    ' and unlocks it, while a record ending at row 5 stays locked.
                    If PI_RowPos < spd1_Main.RowCount - .DanSuu Then
                        With .Fld(fldId.DelChk)
                            spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                            SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                        End With
                    Else
                        With .Fld(fldId.DelChk)
                            spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                            SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                        End With
                    End If
                Else
                    With .Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                    End With
                End If
            End With

            ' Runs last so the per-record cell states apply after the default values and locks set
            ' above.
            SpdSetCellState_OneLine(PI_RowPos)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Being a Sub, failures only show a message box; callers such as SetSpdFromList go on
            ' without knowing the row setup failed.
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

End Class
