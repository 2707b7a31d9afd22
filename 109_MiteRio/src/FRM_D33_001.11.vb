' Supports a purchase-entry form with three helpers that each return 0 on success and -255
' otherwise. One turns a list of sales slips into rows for the FK05.ShowSansyo lookup dialog and
' returns the picked index. One loads a supplier and its payee into m_Sirsk and m_Sihsk, then
' copies the payee's closing-day and collection settings into m_SimeYmdChkArgs. The third rebuilds
' spd1_Main from a purchase body list, keeping only expense lines, and restores allocation amounts
' from m_SirMeiHaifu when the loaded slip matches m_Target. It also accumulates m_nJurTotal and
' m_nKinTotal and places the editor on the first editable cell.
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FixedPoint = System.Decimal

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

#Region "画面固有変数"

#End Region

    ''' <summary>
    ''' Builds eight column definitions and one lookup row per slip, then shows them. On a
    ''' successful call, PO_SelIdx holds whatever index FK05.ShowSansyo wrote back.
    ''' </summary>
    Private Function ShowSansyoForDenNo_Uri(PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd), ByRef PO_SelIdx As Integer) As Integer
        ' Starting at -255 means an Exit Try or an exception skips the success assignment, so the
        ' caller sees failure.
        Dim RtnBuf As Integer = -255
        Dim wMsg As String = ""
        Dim wFK05ColStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim wFK05DataLst As New List(Of FK05.gtypFK05Data)
        ' One row variable is re-initialized on each pass before being added, so no field carries
        ' over from the previous slip.
        Dim wFK05Data As New FK05.gtypFK05Data

        Try
            'Initialize
            PO_SelIdx = 0

            '参照列テキスト
            With wFK05ColStyles
                'Init
                .Initialize()
                '左固定列数
                .FrozenColCnt = 3
                '列1
                With .Col_0
                    .Title = "データNo"
                    .HAlign = CellHorizontalAlignment.Right
                    .Width = 0
                    .Visible = True
                End With
                '列2
                With .Col_1
                    .Title = "伝票No"
                    .HAlign = CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With
                '列3
                With .Col_2
                    .Title = "売上日"
                    .HAlign = CellHorizontalAlignment.Center
                    .Width = 80
                    .Visible = True
                End With
                '列4
                With .Col_3
                    .Title = "計上"
                    .HAlign = CellHorizontalAlignment.Center
                    .Width = 40
                    .Visible = True
                End With
                '列5
                With .Col_4
                    .Title = "受注No"
                    .HAlign = CellHorizontalAlignment.Right
                    .Width = 70
                    ' The order number is still filled into Fld_4 for every row, but this column
                    ' is built with Visible False.
                    .Visible = False
                End With
                '列6
                With .Col_5
                    .Title = "件名"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 200
                    .Visible = True
                End With
                '列7
                With .Col_6
                    .Title = "得意先名１"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
                '列8
                With .Col_7
                    .Title = "納入先名１"
                    .HAlign = CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
            End With

            With wFK05DataLst
                'Init
                .Clear()
                'SET
                For rIdx As Integer = 0 To PI_DataLst.Count - 1
                    'Init
                    wFK05Data.Initialize()
                    '実際のデータセット
                    wFK05Data.Fld_0 = CStr(PI_DataLst.Item(rIdx).DATA_NO)
                    wFK05Data.Fld_1 = CStr(PI_DataLst.Item(rIdx).DEN_NO)
                    wFK05Data.Fld_2 = PI_DataLst.Item(rIdx).DEN_YMD
                    ' Only an eight-character date string is reformatted with slashes through
                    ' Com06.ToYMDFormat; any other length is shown as stored.
                    If wFK05Data.Fld_2.Length = 8 Then
                        wFK05Data.Fld_2 = Com06.ToYMDFormat(wFK05Data.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' The posting column shows a filled square only for FKDef.genmKeijoFl.Sumi;
                    ' every other flag value shows an empty square.
                    If PI_DataLst.Item(rIdx).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        wFK05Data.Fld_3 = "■"
                    Else
                        wFK05Data.Fld_3 = "□"
                    End If
                    wFK05Data.Fld_4 = PI_DataLst.Item(rIdx).JYU_NO
                    wFK05Data.Fld_5 = PI_DataLst.Item(rIdx).KENMEI
                    wFK05Data.Fld_6 = PI_DataLst.Item(rIdx).TOKSK_NM1
                    wFK05Data.Fld_7 = PI_DataLst.Item(rIdx).NOUNYU_NM1

                    '追加
                    .Add(wFK05Data)
                Next
            End With

            ' Any nonzero result from the dialog leaves RtnBuf at -255 without setting a message.
            If FK05.ShowSansyo(Me, "伝票No", wFK05ColStyles, wFK05DataLst, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            RtnBuf = 0
        Catch ex As Exception
            ' GetFrame(0) of a stack trace taken here is this method, so the message names this
            ' class and method after the exception text.
            Dim ClassMethodName As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & ClassMethodName.GetMethod().ReflectedType.ToString() & vbCrLf & ClassMethodName.GetMethod().Name

        Finally
            ' The message box appears only when the catch block filled wMsg.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnBuf
    End Function

    ''' <summary>
    ''' Looks up the supplier, filtered by PI_FindSiyoKbn (SiyoOn by default), then resolves the
    ''' payee. Returns 15 when the supplier lookup itself returns 15.
    ''' </summary>
    Private Function GetSirskStruct(ByVal PI_SirskCd As String,
                                    ByVal PI_SihskCd As String,
                                    Optional PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer
        Dim RtnBuf As Integer = -255
        Dim wRtnCode As Integer

        Dim sErrMTxt As String = ""

        Try
            ' All three shared structures are cleared first, so a failed lookup leaves them
            ' initialized rather than holding the previous supplier.
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Sihsk.Initialize(False)

            ' GetOneSirsk may fill sErrMTxt, which the Finally block shows. A result of 0 copies
            ' myData; 15 is passed back to the caller; any other code leaves -255.
            wRtnCode = m_clsSirsk.GetOneSirsk(PI_SirskCd, sErrMTxt, PI_FindSiyoKbn)
            If wRtnCode = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf wRtnCode = 15 Then
                RtnBuf = 15
                Exit Try
            Else
                Exit Try
            End If

            ' The payee is chosen in four cases. A blank code uses the supplier's parent data. A
            ' code equal to the supplier uses the supplier itself. A code equal to the supplier's
            ' own SIHSK_CD uses the parent data. Any other code is looked up separately.
            If PI_SihskCd.Trim() = "" Then
                'イレギュラーだが値が無い場合は、親を支払先にする
                m_Sihsk = m_clsSirsk.OyaData
            ElseIf PI_SihskCd.Trim() = PI_SirskCd.Trim() Then
                '空でない、かつ自分自身
                m_Sihsk = m_Sirsk
            ElseIf PI_SihskCd.Trim() = m_Sirsk.SIHSK_CD.Trim() Then
                '空でもなく、自分自身でもない場合
                m_Sihsk = m_clsSirsk.OyaData
            Else
                'よそさまの支払先
                wRtnCode = m_clsSirsk.GetOneSirsk(PI_SihskCd, sErrMTxt, MstDef.defFindSiyoKbn.All)
                If wRtnCode = 0 Then
                    m_Sihsk = m_clsSirsk.myData
                ElseIf wRtnCode = 15 Then
                    ' Unlike the supplier lookup, a 15 here returns -255 and shows this
                    ' system-error text.
                    sErrMTxt = "システムエラーです。" & vbCrLf & "処理対象の仕入データの支払先のマスタのデータが削除されています。"
                    Exit Try
                Else
                    Exit Try
                End If
            End If

            ' Runs only after a payee is resolved. Index 0 takes the payee's TUDO code and name
            ' with no closing day. Indices 1 to 3 pair each closing day with its code and name.
            With m_SimeYmdChkArgs
                .SIME_TYPE = m_Sihsk.SIME_TYPE
                .KAISYU_CD(0) = Trim(m_Sihsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Sihsk.KAISYU_NM_TUDO)
                ' Closing days are padded to two digits, so 5 becomes "05" while 25 stays "25".
                .SIME_YMD(1) = CStr(m_Sihsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Sihsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Sihsk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(m_Sihsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Sihsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Sihsk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(m_Sihsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Sihsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Sihsk.KAISYU_NM3)

                ' The KET_ entries at indices 0 and 1 are always blanked, whatever the payee
                ' holds.
                .KET_MD(0) = ""
                .KET_KAISYU_CD(0) = ""
                .KET_KAISYU_NM(0) = ""
                .KET_MD(1) = ""
                .KET_KAISYU_CD(1) = ""
                .KET_KAISYU_NM(1) = ""
            End With

            RtnBuf = 0

        Catch ex As Exception
            Dim ClassMethodName As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMTxt = ex.Message & vbCrLf & vbCrLf & ClassMethodName.GetMethod().ReflectedType.ToString() & vbCrLf & ClassMethodName.GetMethod().Name

        Finally
            If sErrMTxt <> "" Then
                MessageBox.Show(sErrMTxt, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnBuf
    End Function

    ''' <summary>
    ''' Clears the sheet and totals, then adds one multi-row block per qualifying body line. Errors
    ''' are returned in PO_ErrMsg, not displayed here.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D31_Sir.gtypSirBd), ByRef PO_ErrMsg As String) As Integer
        Dim RtnBuf As Integer = -255
        Dim intDan As Integer
        Dim intB As Integer

        Dim HaifoundFl As Boolean
        Dim dec As FixedPoint
        Dim nNyuDanSu As Integer = 0

        Try
            PO_ErrMsg = ""

            ' Emptying the sheet and zeroing both totals makes each call a full rebuild, not an
            ' append.
            spd1_Main.RowCount = 0
            m_nJurTotal = 0.0D
            m_nKinTotal = 0.0D

            With m_SpdInfo
                For rIdx As Integer = 0 To PI_Bd.Count - 1
                    HaifoundFl = False
                    '経費のみを抽出
                    If PI_Bd(rIdx).LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                        Select Case PI_Bd(rIdx).DENKU_CD
                            Case "110", "120", "130"
                                '経費の場合
                                SpdAddNewRow(spd1_Main.RowCount)
                                ' Each record takes DanSuu sheet rows. nNyuDanSu counts only the
                                ' records added so far. For example, with DanSuu 2 the third
                                ' expense record starts at row 4. Each Fld(n) then adds its own
                                ' Dan offset and uses its Retu column.
                                intDan = nNyuDanSu * .DanSuu

                                'ＳＰＲＥＡＤデータ項目のセット
                                spd1_Main.RowHeader.Cells(intDan, 0).Value = PI_Bd(rIdx).LINE_NO

                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(0).Dan, .Fld(0).Retu, PI_Bd(rIdx).DENKU_RM, False)       '//摘要
                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(1).Dan, .Fld(1).Retu, PI_Bd(rIdx).HIN_CD, False)
                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(2).Dan, .Fld(2).Retu, PI_Bd(rIdx).HIN_NM1, False)
                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(rIdx).KIKAKU, False)
                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(rIdx).LOT_NO, False)
                                SpdComm.SetCellValue_String(spd1_Main, intDan + .Fld(10).Dan, .Fld(10).Retu, CStr(PI_Bd(rIdx).LOT_RENBAN), False)


                                ' In Add_2 mode, the four allocation cells always start at zero.
                                If m_Mode = MyMode.Add_2 Then
                                    '新規モード時
                                    SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(5).Dan, .Fld(5).Retu, 0.0D, False)        '課税_金額
                                    SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(6).Dan, .Fld(6).Retu, 0.0D, False)        '経費_金額
                                    SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(7).Dan, .Fld(7).Retu, 0.0D, False)        'その他_金額
                                    SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(8).Dan, .Fld(8).Retu, 0.0D, False)        '配賦_金額
                                Else
                                    ' Stored allocations are reused only when the loaded slip is
                                    ' the target slip. They are matched by MEI_SEQ against
                                    ' SireMeiSeq, and only the first match is used.
                                    If m_SirOld.SIR_DATA_NO = m_Target.SIR_DATA_NO Then
                                        For intB = 0 To m_SirMeiHaifu.Length - 1
                                            If m_SirMeiHaifu(intB).SireMeiSeq = PI_Bd(rIdx).MEI_SEQ Then
                                                HaifoundFl = True
                                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(5).Dan, .Fld(5).Retu, m_SirMeiHaifu(intB).HaifuKin_Kanzei, False)     '課税_金額
                                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(6).Dan, .Fld(6).Retu, m_SirMeiHaifu(intB).HaifuKin_Keihi, False)      '経費_金額
                                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(7).Dan, .Fld(7).Retu, m_SirMeiHaifu(intB).HaifuKin_Sonota, False)     'その他_金額
                                                ' The allocation total is the sum of the three
                                                ' parts, e.g. 100 + 20 + 5 gives 125.
                                                dec = m_SirMeiHaifu(intB).HaifuKin_Kanzei + m_SirMeiHaifu(intB).HaifuKin_Keihi + m_SirMeiHaifu(intB).HaifuKin_Sonota
                                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(8).Dan, .Fld(8).Retu, dec, False)                                      '配賦_金額
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Zeros are written when no allocation entry matches, or when
                                    ' the loaded slip differs from the target.
                                    If HaifoundFl = False Then
                                        SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(5).Dan, .Fld(5).Retu, 0.0D, False)       '課税_金額
                                        SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(6).Dan, .Fld(6).Retu, 0.0D, False)       '経費_金額
                                        SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(7).Dan, .Fld(7).Retu, 0.0D, False)       'その他_金額
                                        SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(8).Dan, .Fld(8).Retu, 0.0D, False)       '配賦_金額
                                    End If
                                End If

                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(11).Dan, .Fld(11).Retu, PI_Bd(rIdx).JUR, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(12).Dan, .Fld(12).Retu, PI_Bd(rIdx).SUR, False)

                                SpdComm.SetCellValue_Decimal(spd1_Main, intDan + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(rIdx).KIN, False)

                                ''隠し項目
                                SpdComm.SetCellValue_Integer(spd1_Main, intDan + .Fld(14).Dan, .Fld(14).Retu, rIdx, False)
                                SpdComm.SetCellValue_Integer(spd1_Main, intDan + .Fld(13).Dan, .Fld(13).Retu, PI_Bd(rIdx).MEI_SEQ, False)

                                '合計
                                m_nJurTotal += PI_Bd(rIdx).JUR
                                m_nKinTotal += PI_Bd(rIdx).KIN

                                '次
                                nNyuDanSu += 1
                        End Select
                    End If
                Next
            End With

            ' Without edit permission, every displayed column of every row is locked and marked to
            ' be skipped, and only when rows exist.
            If m_GamenKyoka.EditValue = False Then
                With spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            ' The first non-frozen cell of spd1's active sheet is made active and scrolled into
            ' view. The search then moves from 0,0 to the first editable cell and opens the editor
            ' there.
            If spd1_Main.RowCount > 0 Then
                '先頭行へ
                With spd1
                    Dim row As Integer = 0
                    Dim col As Integer = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            row = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            col = .FrozenColumnCount
                        End If
                        .SetActiveCell(row, col)
                    End With
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With

                '入力対象となる先頭セルを探し編集可能状態にする
                With spd1
                    ' SearchNextCell writes its result into m_curRow and m_curCol, which
                    ' SetActiveCell and ShowEditor then use.
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
                ShowEditor(m_curRow, m_curCol, False, False)
            Else
                ' With no rows, any open editor is hidden and released, and the current position
                ' is set to -1.
                If Not m_curEditor Is Nothing Then
                    m_curEditor.Hide()
                    m_curEditor = Nothing
                    m_curRow = -1
                    m_curCol = -1
                End If
            End If

            RtnBuf = 0

        Catch ex As Exception
            Dim ClassMethodName As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The error text goes back through PO_ErrMsg, and RtnBuf stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ClassMethodName.GetMethod().ReflectedType.ToString() & vbCrLf & ClassMethodName.GetMethod().Name
        End Try

        Return RtnBuf
    End Function

End Class
