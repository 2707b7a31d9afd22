' Works out the stock of each lot for one item in one warehouse, as it stands with the order now
' on screen, and uses those figures to pick a lot silently or to open a lot lookup.
' CalcAllLotZaiko starts from FK13Lot's stored lot list. It adds back the saved lines of the order
' being edited or deleted, takes off the lines now in spd1_Main, then takes off amounts returned
' by two more FK13Lot queries keyed on the JDataNo values seen on screen. ShowLotZaikoBox reads
' the item and warehouse from one spread record, calls CalcAllLotZaiko, and prunes the lots by
' stock, receipt age and timing code. It then totals what remains and either returns the first lot
' with positive Yuko stock or hands the list to FK13Lot.ShowSansyo. Both methods rely on m_Mode,
' m_UriOld, m_SpdInfo and txtDenYmd holding the current screen state.
Imports System.Globalization

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "メンバー"
#End Region

#Region "ロット残Spreadの更新( ByVal PI_JDataNo As Integer)"
    ''' <summary>
    ''' Rebuilds PO_LotLst for the given item and warehouse and returns 0 on success or -255 on any
    ''' failure, with PO_ErrMsg set by FK13Lot or by the catch block. PO_LotLst is cleared first, so
    ''' after a failure it may hold a partly adjusted list. Every lookup in this method pairs lot
    ''' entries by LOT_RENBAN alone.
    ''' </summary>
    Private Function CalcAllLotZaiko( _
                                    ByVal PI_JDataNo As Integer, _
                                    ByVal PI_HinCd As String, _
                                    ByVal PI_SoukoCd As String, _
                                    ByRef PO_LotLst As List(Of FK13Lot.gtypFK13LotMeisai), _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the end of the Try block is reached; each FK13Lot call that returns a
        ' negative value exits with this value and leaves its message in PO_ErrMsg.
        CalcAllLotZaiko = -255

        Dim r_JMeisai As FK13Lot.gtypFK13LotMeisai
        r_JMeisai = Nothing

        Dim rLotAll As New List(Of FK13Lot.gtypFK13LotMeisai)
        Dim rSql As String = ""
        Dim rJyuZanArg As New List(Of FK13Lot.gtypFK13LotJuyZan)
        Dim rJyuZanMeisai As FK13Lot.gtypFK13LotJuyZan
        rJyuZanMeisai = Nothing
        Dim rJyuZan As New List(Of FK13Lot.gtypFK13LotJuyZan)
        Try
            '○初期化
            PO_ErrMsg = ""
            ' The codes are trimmed so the equality checks against m_UriOld rows and spread cells
            ' below compare without surrounding spaces.
            PI_HinCd = PI_HinCd.Trim
            PI_SoukoCd = PI_SoukoCd.Trim
            PO_LotLst.Clear()

            '☆倉庫品名のAllロットを取得
            If FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, PO_LotLst, PO_ErrMsg) < 0 Then Exit Function

            Dim r_LotNo As String
            Dim r_HinCd As String
            Dim r_SoukoCd As String
            Dim r_BiKou As String
            Dim r_BiKou2 As String
            Dim r_LotRenban As Integer
            Dim r_Sur As Decimal
            Dim r_Jur As Decimal
            Dim r_JDataNo As Integer
            Dim r_JMeiSeq As Integer
            Dim r_JyuRow As Integer

            ' When editing or deleting, each saved line of this order is added back to both the
            ' Jitu and Yuko amounts of its lot, so the figures stand as if the order were not
            ' saved before the screen lines are applied. Lines with LOT_RENBAN 0 and lots missing
            ' from the list are skipped. Example: a lot with JituSur 20 whose saved line took 5
            ' shows 25 here.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then
                With m_UriOld
                    '受注【変更前】データ
                    For r_CntRow As Integer = 0 To .Bd.Count - 1
                        If .Bd(r_CntRow).SOUKO_CD = PI_SoukoCd AndAlso _
                            .Bd(r_CntRow).HIN_CD = PI_HinCd AndAlso _
                            .Bd(r_CntRow).LOT_RENBAN <> 0 Then
                            '一致する行を抽出
                            For r_CntRow2 As Integer = 0 To PO_LotLst.Count - 1
                                If PO_LotLst(r_CntRow2).LOT_RENBAN = .Bd(r_CntRow).LOT_RENBAN Then
                                    r_JMeisai = PO_LotLst(r_CntRow2)
                                    r_JMeisai.JituSur += .Bd(r_CntRow).SUR
                                    r_JMeisai.JituJur += .Bd(r_CntRow).JUR
                                    r_JMeisai.YukoSur += .Bd(r_CntRow).SUR
                                    r_JMeisai.YukoJur += .Bd(r_CntRow).JUR
                                    PO_LotLst(r_CntRow2) = r_JMeisai
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End With
            End If

            '□Spreadから倉庫品名が一致している行を取得(入力中の明細を反映)
            With spd1_Main
                ' Each record spans m_SpdInfo.DanSuu physical rows, and when row adding is allowed
                ' the last block is left out. Example: 12 rows with DanSuu 3 and RowAdd True gives
                ' r_JyuRow 8, so the loop bound is 6 and records start at rows 0, 3 and 6, leaving
                ' rows 9 to 11 unread.
                r_JyuRow = .RowCount - 1
                If m_GamenKyoka.RowAdd = True Then
                    r_JyuRow -= m_SpdInfo.DanSuu
                End If
                With m_SpdInfo
                    For r_Dan As Integer = 0 To (r_JyuRow - .DanSuu + 1) Step .DanSuu
                        ' A record whose field 0 cell reads True is skipped entirely, so it
                        ' neither reduces lot stock nor adds to rSql.
                        If SpdComm.GetCellValue_Boolean(spd1_Main, r_Dan + .Fld(0).Dan, .Fld(0).Retu) Then Continue For
                        r_JDataNo = CInt(SpdComm.GetCellValue_Integer(spd1_Main, r_Dan + .Fld(35).Dan, .Fld(35).Retu))
                        r_JMeiSeq = CInt(SpdComm.GetCellValue_Integer(spd1_Main, r_Dan + .Fld(37).Dan, .Fld(37).Retu))
                        r_HinCd = SpdComm.GetCellValue_String(spd1_Main, r_Dan + .Fld(4).Dan, .Fld(4).Retu)
                        r_SoukoCd = SpdComm.GetCellValue_String(spd1_Main, r_Dan + .Fld(7).Dan, .Fld(7).Retu)
                        r_LotNo = SpdComm.GetCellValue_String(spd1_Main, r_Dan + .Fld(9).Dan, .Fld(9).Retu)
                        r_LotRenban = SpdComm.GetCellValue_Integer(spd1_Main, r_Dan + .Fld(10).Dan, .Fld(10).Retu)
                        r_BiKou = SpdComm.GetCellValue_String(spd1_Main, r_Dan + .Fld(26).Dan, .Fld(26).Retu)
                        r_BiKou2 = SpdComm.GetCellValue_String(spd1_Main, r_Dan + .Fld(27).Dan, .Fld(27).Retu)
                        r_Sur = SpdComm.GetCellValue_Decimal(spd1_Main, r_Dan + .Fld(16).Dan, .Fld(16).Retu)
                        r_Jur = SpdComm.GetCellValue_Decimal(spd1_Main, r_Dan + .Fld(17).Dan, .Fld(17).Retu)
                        ' Only lines for this item and warehouse that carry a non-blank lot number
                        ' take part; a line without a lot number is ignored even when it has a
                        ' JDataNo.
                        If r_HinCd = PI_HinCd AndAlso r_SoukoCd = PI_SoukoCd AndAlso r_LotNo.Trim <> "" Then
                            Select Case m_Mode
                                ' In add and edit modes each line's amounts are taken off the Jitu
                                ' and Yuko amounts of its lot. In Delete_2 the Case Else branch
                                ' skips this, so the saved lines added back above stay added.
                                ' Example: a lot at JituSur 25 after the add-back, with a line
                                ' entering 8, drops to 17.
                                Case MyMode.Add_2, MyMode.Edit_2
                                    'レコード既に存在する場合
                                    Dim r_RowNo As Integer = -1
                                    For r_CntRow As Integer = 0 To PO_LotLst.Count - 1
                                        If PO_LotLst(r_CntRow).LOT_RENBAN = r_LotRenban Then
                                            r_RowNo = r_CntRow
                                            Exit For
                                        End If
                                    Next r_CntRow
                                    If r_RowNo >= 0 Then
                                        r_JMeisai = PO_LotLst(r_RowNo)
                                        r_JMeisai.YukoSur -= r_Sur
                                        r_JMeisai.YukoJur -= r_Jur
                                        r_JMeisai.JituSur -= r_Sur
                                        r_JMeisai.JituJur -= r_Jur
                                        PO_LotLst(r_RowNo) = r_JMeisai
                                    Else
                                        'レコードなし(追加)
                                        r_RowNo = PO_LotLst.Count
                                        ' A lot named on screen but absent from the stored list is
                                        ' appended with the entered amounts negated, the slip date
                                        ' as LOT_IN_YMD and cost 0. It still shows up and carries
                                        ' the quantity as a deficit.
                                        r_JMeisai.Initialize()
                                        r_JMeisai.LOT_NO = r_LotNo
                                        r_JMeisai.LOT_RENBAN = r_LotRenban
                                        r_JMeisai.BIKOU = r_BiKou
                                        r_JMeisai.BIKOU2 = r_BiKou2
                                        r_JMeisai.LOT_IN_YMD = txtDenYmd.Text
                                        r_JMeisai.LOT_GENTANKA = 0
                                        r_JMeisai.YukoSur = r_Sur * -1
                                        r_JMeisai.YukoJur = r_Jur * -1
                                        r_JMeisai.JituSur = r_Sur * -1
                                        r_JMeisai.JituJur = r_Jur * -1
                                        PO_LotLst.Add(r_JMeisai)
                                    End If
                                Case Else
                                    'レコードないことにする(次行へ)
                            End Select

                            ' Lines linked to a JDataNo extend the comma separated list rSql that
                            ' both later FK13Lot queries receive, e.g. 12 then 15 gives "12 ,15".
                            ' The same number is appended again for each further line that carries
                            ' it. The lines are also summed per JDataNo and JMeiSeq pair in
                            ' rJyuZanArg.
                            If r_JDataNo <> 0 Then
                                If rSql = "" Then
                                    rSql &= r_JDataNo.ToString
                                Else
                                    rSql = rSql & " ," & r_JDataNo.ToString
                                End If
                                Dim r_ArgRow As Integer = -1
                                For r_CntRow As Integer = 0 To rJyuZanArg.Count - 1
                                    If rJyuZanArg(r_CntRow).JDataNo = r_JDataNo AndAlso _
                                        rJyuZanArg(r_CntRow).JMeiSeq = r_JMeiSeq Then
                                        r_ArgRow = r_CntRow
                                        Exit For
                                    End If
                                Next r_CntRow
                                ' Example: two lines for JDataNo 12, JMeiSeq 1 with Sur 3 and 4
                                ' leave one rJyuZanArg entry with Sur 7, keeping the lot fields of
                                ' the first line.
                                If r_ArgRow >= 0 Then
                                    rJyuZanMeisai = rJyuZanArg(r_ArgRow)
                                    rJyuZanMeisai.Sur += r_Sur
                                    rJyuZanMeisai.Jur += r_Jur
                                    rJyuZanArg(r_ArgRow) = rJyuZanMeisai
                                Else
                                    r_ArgRow = rJyuZanArg.Count
                                    rJyuZanMeisai.initialize()
                                    rJyuZanMeisai.JDataNo = r_JDataNo
                                    rJyuZanMeisai.JMeiSeq = r_JMeiSeq
                                    rJyuZanMeisai.LotNo = r_LotNo
                                    rJyuZanMeisai.Lot_Renban = r_LotRenban
                                    rJyuZanMeisai.Sur = r_Sur
                                    rJyuZanMeisai.Jur = r_Jur
                                    rJyuZanArg.Add(rJyuZanMeisai)
                                End If
                            End If
                        End If
                    Next r_Dan
                End With
            End With

            Dim r_TDataNo As Integer
            '登録済データ番号の取得
            If m_Mode <> MyMode.Add_2 Then
                r_TDataNo = m_UriOld.DATA_NO
            Else
                r_TDataNo = 0
            End If

            '有効数
            If FK13Lot.GetAllLotZaiko_JyuZan(r_TDataNo, rSql, rJyuZan, PO_ErrMsg) < 0 Then Exit Function

            'GetAllLotZaiko_JyuZanの戻り値用

            '入力中データの反映
            '引当済数の計算
            Dim rJyuZanMeisai2 As New List(Of FK13Lot.gtypFK13LotJuyZan)

            Dim rJyuZanMeisai3 As FK13Lot.gtypFK13LotJuyZan = Nothing
            Dim rSinseiCount As Integer = 0

            ' rSinseiCount stays 0, so every row returned by GetAllLotZaiko_JyuZan goes through
            ' the Else branch and adds exactly one entry to rJyuZanMeisai2.
            For r_CntRow As Integer = 0 To rJyuZan.Count - 1  '引当済数
                If rSinseiCount > 0 Then    'GetAllLotZaiko_JyuZan関数戻り値
                    rJyuZanMeisai3 = rJyuZanMeisai2(rSinseiCount)
                    For r_CntRow2 As Integer = 0 To rJyuZanArg.Count - 1
                        If rJyuZan(r_CntRow).JDataNo = rJyuZanArg(r_CntRow2).JDataNo AndAlso _
                            rJyuZan(r_CntRow).JMeiSeq = rJyuZanArg(r_CntRow2).JMeiSeq Then
                            rJyuZanMeisai3.JDataNo = rJyuZan(r_CntRow).JDataNo
                            rJyuZanMeisai3.JMeiSeq = rJyuZan(r_CntRow).JMeiSeq
                            rJyuZanMeisai3.LotNo = rJyuZan(r_CntRow).LotNo
                            rJyuZanMeisai3.Lot_Renban = rJyuZan(r_CntRow).Lot_Renban
                            rJyuZanMeisai3.Sur = rJyuZan(r_CntRow).Sur - rJyuZanArg(r_CntRow2).Sur

                            If m_Mode = MyMode.Delete_2 Then
                                rJyuZanMeisai3.Sur = rJyuZan(r_CntRow).Sur
                            Else
                                If rJyuZanMeisai3.Sur <= 0 Then
                                    rJyuZanMeisai3.Sur = 0
                                End If
                            End If

                            rJyuZanMeisai3.Jur = rJyuZan(r_CntRow).Jur - rJyuZanArg(r_CntRow2).Jur

                            If m_Mode = MyMode.Delete_2 Then
                                rJyuZanMeisai3.Jur = rJyuZan(r_CntRow).Jur
                                Exit For
                            Else
                                If rJyuZanMeisai3.Jur > 0 Then
                                    Exit For
                                Else
                                    rJyuZanMeisai3.Jur = 0
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                    rJyuZanMeisai2(rSinseiCount) = rJyuZanMeisai3
                Else

                    ' The entry starts initialized and is filled only from the first rJyuZanArg
                    ' entry with the same JDataNo and JMeiSeq; a row with no match is added as
                    ' Initialize left it. Outside Delete_2 the remainder is floored at 0, e.g. 10
                    ' returned less 4 entered gives 6, and less 12 gives 0. In Delete_2 the
                    ' returned Sur and Jur are kept whole.
                    rJyuZanMeisai3.initialize()
                    For r_CntRow2 As Integer = 0 To rJyuZanArg.Count - 1
                        If rJyuZan(r_CntRow).JDataNo = rJyuZanArg(r_CntRow2).JDataNo AndAlso _
                            rJyuZan(r_CntRow).JMeiSeq = rJyuZanArg(r_CntRow2).JMeiSeq Then
                            rJyuZanMeisai3.JDataNo = rJyuZan(r_CntRow).JDataNo
                            rJyuZanMeisai3.JMeiSeq = rJyuZan(r_CntRow).JMeiSeq
                            rJyuZanMeisai3.LotNo = rJyuZan(r_CntRow).LotNo
                            rJyuZanMeisai3.Lot_Renban = rJyuZan(r_CntRow).Lot_Renban
                            rJyuZanMeisai3.Sur = rJyuZan(r_CntRow).Sur - rJyuZanArg(r_CntRow2).Sur

                            If m_Mode = MyMode.Delete_2 Then
                                rJyuZanMeisai3.Sur = rJyuZan(r_CntRow).Sur
                            Else
                                If rJyuZanMeisai3.Sur <= 0 Then
                                    rJyuZanMeisai3.Sur = 0
                                End If
                            End If

                            rJyuZanMeisai3.Jur = rJyuZan(r_CntRow).Jur - rJyuZanArg(r_CntRow2).Jur

                            If m_Mode = MyMode.Delete_2 Then
                                rJyuZanMeisai3.Jur = rJyuZan(r_CntRow).Jur
                                Exit For
                            Else
                                If rJyuZanMeisai3.Jur > 0 Then
                                    Exit For
                                Else
                                    rJyuZanMeisai3.Jur = 0
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    rJyuZanMeisai2.Add(rJyuZanMeisai3)
                End If
            Next

            '有効数
            For r_CntRow As Integer = 0 To rJyuZanMeisai2.Count - 1
                Dim r_TargetRow As Integer = -1
                Dim r_RowNo As Integer = -1
                For r_CntRow2 As Integer = 0 To PO_LotLst.Count - 1
                    If rJyuZanMeisai2(r_CntRow).Lot_Renban = PO_LotLst(r_CntRow2).LOT_RENBAN Then
                        r_RowNo = r_CntRow2
                        r_TargetRow = r_CntRow
                        Exit For
                    End If
                Next r_CntRow2
                If r_RowNo >= 0 Then
                    r_JMeisai = PO_LotLst(r_RowNo)
                    r_JMeisai.YukoSur -= rJyuZanMeisai2(r_TargetRow).Sur
                    r_JMeisai.YukoJur -= rJyuZanMeisai2(r_TargetRow).Jur
                    PO_LotLst(r_RowNo) = r_JMeisai
                End If
            Next r_CntRow

            ' A second query with the same rSql returns lot-level Yuko amounts. For each lot in
            ' PO_LotLst, the first rLotAll entry with the same LOT_RENBAN is subtracted from Yuko
            ' only.
            If FK13Lot.GetAllLotZaiko_JYU(PI_SoukoCd, PI_HinCd, rLotAll, PO_ErrMsg, rSql) < 0 Then Exit Function

            For r_CntRow As Integer = 0 To PO_LotLst.Count - 1
                Dim r_TargetRow As Integer = -1
                Dim r_RowNo As Integer = -1
                For r_CntRow2 As Integer = 0 To rLotAll.Count - 1
                    If PO_LotLst(r_CntRow).LOT_RENBAN = rLotAll(r_CntRow2).LOT_RENBAN Then
                        r_RowNo = r_CntRow
                        r_TargetRow = r_CntRow2
                        Exit For
                    End If
                Next r_CntRow2
                If r_RowNo >= 0 Then
                    r_JMeisai = PO_LotLst(r_RowNo)
                    r_JMeisai.YukoSur -= rLotAll(r_TargetRow).YukoSur
                    r_JMeisai.YukoJur -= rLotAll(r_TargetRow).YukoJur
                    PO_LotLst(r_RowNo) = r_JMeisai
                End If
            Next r_CntRow

            ' Success is reported only after both deductions have been applied to every lot.
            CalcAllLotZaiko = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' CalcAllLotZaiko, and the function returns -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try
    End Function
#End Region

#Region "ロット残Spreadの更新( ByVal PI_JDataNo As Integer)"
    ''' <summary>
    ''' Returns 0 when a lot was chosen into PO_SelLot, 100 when silent mode finds no lot with stock
    ''' or the lookup returns 100, and -255 otherwise. On any nonzero result PO_SelLot is reset.
    ''' Error messages, including those raised inside CalcAllLotZaiko, are shown by the Finally
    ''' block.
    ''' </summary>
    Private Function ShowLotZaikoBox( _
                                ByVal PI_FirstRow As Integer, _
                                ByVal PI_CanSelect As Boolean, _
                                ByRef PO_SelLot As FK13Lot.gtypFK13SelLot, _
                                ByVal PI_KeyDownF3 As Boolean, _
                                Optional ByVal PI_ShowDisp As Boolean = True _
                                ) As Integer
        ShowLotZaikoBox = -255
        Dim r_Rtn As Integer
        Dim r_ErrMsg As String = ""
        Dim r_JDataNo As Integer
        Dim r_Arg As FK13Lot.gtypFK13LotZaikoArg
        r_Arg = Nothing
        Dim r_MDenSeq As Integer
        Dim r_Juchu_Timing As String = ""
        Try


            'lotボックス用の構造体にセット
            PO_SelLot.Initialize()
            r_Arg.Initialize()

            With m_SpdInfo
                ' All values come from the record starting at PI_FirstRow. Field 10 is the line's
                ' LOT_RENBAN, the same field CalcAllLotZaiko reads, and it becomes the lot
                ' preselected in the lookup.
                r_JDataNo = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu))
                r_Arg.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                r_Arg.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)
                r_Arg.HIN_NM2 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
                r_Arg.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                r_Arg.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu)
                r_MDenSeq = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu))
                r_Juchu_Timing = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)

            End With

            r_Arg.CanSelect = PI_CanSelect
            r_Arg.InitSel_LOT_RENBAN = r_MDenSeq

            ' On failure r_ErrMsg already holds the message, which the Finally block shows, and
            ' -255 is returned.
            r_Rtn = CalcAllLotZaiko(r_JDataNo, r_Arg.HIN_CD, r_Arg.SOUKO_CD, r_Arg.LotLst, r_ErrMsg)
            If r_Rtn < 0 Then
                Exit Function
            End If

            '表示対象外のデータをListから削除

            For r_CntRow As Integer = r_Arg.LotLst.Count - 1 To 0 Step -1
                ' The loop runs backwards so RemoveAt does not shift entries not yet visited. A
                ' lot is kept outright when it has JituSur above 0 in non-Jur mode without F3,
                ' JituJur above 0 in Jur mode (even with F3), LOT_RENBAN 0, or LOT_RENBAN equal to
                ' the line's current lot. The others are filtered below.
                If PI_KeyDownF3 = False And (FK01.gunyTANA_SUR_KBN <> FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).JituSur > 0) Then
                    '実数管理で在庫がある場合は有効数分のみ
                Else
                    If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).JituJur > 0 Then
                        '重量管理で有効な場合は有効重量分のみ
                    Else
                        If r_Arg.LotLst(r_CntRow).LOT_RENBAN <> 0 Then
                            '２重登録の場合（すでに開放してあるロット以外の場合）
                            If r_MDenSeq = 0 OrElse r_Arg.LotLst(r_CntRow).LOT_RENBAN <> r_MDenSeq Then
                                ' With F3 the list shows older lots that have no stock. A lot is
                                ' removed when its LOT_IN_YMD is earlier than the slip date minus
                                ' gunyNISSU_LOT_DISP days, or, in non-Jur mode, when it still has
                                ' JituSur above 0. Example: with 30 days, a lot received 31 days
                                ' before the slip date is dropped.
                                If PI_KeyDownF3 = True Then
                                    'F3＝過去ロットの表示
                                    Dim r_dt As Date
                                    Dim r_LimitDay As String
                                    r_dt = DateTime.Parse(Com06.Com06_DayFmt(txtDenYmd.Text))
                                    r_LimitDay = ""

                                    r_dt = r_dt.AddDays(FK01.gunyNISSU_LOT_DISP * -1)
                                    ' The limit is formatted as yyyyMMdd with the invariant
                                    ' culture, so the string comparison with LOT_IN_YMD orders by
                                    ' date when both use that form.
                                    r_LimitDay = r_dt.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

                                    If r_Arg.LotLst(r_CntRow).LOT_IN_YMD < r_LimitDay Or _
                                       (FK01.gunyTANA_SUR_KBN <> FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).JituSur > 0 OrElse _
                                       FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).JituJur > 0) Then
                                        r_Arg.LotLst.RemoveAt(r_CntRow)
                                    End If

                                Else

                                    ' Without F3, lots lacking Jitu stock survive only for timing
                                    ' codes 511, 521 and 531, and then only when received inside
                                    ' the same day window; for any other code they are removed.
                                    If r_Juchu_Timing = "511" Or r_Juchu_Timing = "521" Or r_Juchu_Timing = "531" Then
                                        Dim r_dt As Date
                                        Dim r_LimitDay As String
                                        r_dt = DateTime.Parse(Com06.Com06_DayFmt(txtDenYmd.Text))
                                        r_LimitDay = ""

                                        r_dt = r_dt.AddDays(FK01.gunyNISSU_LOT_DISP * -1)
                                        r_LimitDay = r_dt.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

                                        If r_Arg.LotLst(r_CntRow).LOT_IN_YMD < r_LimitDay Then
                                            r_Arg.LotLst.RemoveAt(r_CntRow)
                                        End If

                                    Else
                                        r_Arg.LotLst.RemoveAt(r_CntRow)
                                    End If
                                End If
                            End If
                        Else
                            '２重登録でない場合
                        End If
                    End If
                End If
            Next


            '有効数,有効重量を再計算
            For r_CntRow As Integer = 0 To r_Arg.LotLst.Count - 1
                ' The totals are summed over the pruned list, so they cover exactly the lots
                ' passed on to the lookup or the silent pick.
                r_Arg.Total.YukoSur += r_Arg.LotLst(r_CntRow).YukoSur
                r_Arg.Total.YukoJur += r_Arg.LotLst(r_CntRow).YukoJur
                r_Arg.Total.JituSur += r_Arg.LotLst(r_CntRow).JituSur
                r_Arg.Total.JituJur += r_Arg.LotLst(r_CntRow).JituJur
            Next

            ' Silent mode returns the first remaining lot, in list order, with positive available
            ' stock for the mode in use. When the list is empty the loop does not run and the
            ' method returns 100 with PO_SelLot still initialized.
            If PI_ShowDisp = False Then
                If r_Arg.LotLst.Count = 0 Then r_Rtn = 100

                For r_CntRow As Integer = 0 To r_Arg.LotLst.Count - 1
                    If FK01.gunyTANA_SUR_KBN <> FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).YukoSur > 0 OrElse _
                       FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur AndAlso r_Arg.LotLst(r_CntRow).YukoJur > 0 Then
                        '在庫があればLOT情報を返す
                        PO_SelLot.LOT_NO = Trim(r_Arg.LotLst(r_CntRow).LOT_NO)
                        PO_SelLot.LOT_RENBAN = r_Arg.LotLst(r_CntRow).LOT_RENBAN
                        PO_SelLot.SELL_BY_YMD = r_Arg.LotLst(r_CntRow).SELL_BY_YMD
                        PO_SelLot.KIKAKU = r_Arg.LotLst(r_CntRow).KIKAKU
                        PO_SelLot.BIKOU = r_Arg.LotLst(r_CntRow).BIKOU
                        PO_SelLot.BIKOU2 = r_Arg.LotLst(r_CntRow).BIKOU2
                        PO_SelLot.LOT_IN_YMD = r_Arg.LotLst(r_CntRow).LOT_IN_YMD
                        PO_SelLot.LOT_GENTANKA = r_Arg.LotLst(r_CntRow).LOT_GENTANKA
                        PO_SelLot.LOT_GENTANKA_JYU = r_Arg.LotLst(r_CntRow).LOT_GENTANKA_JYU
                        PO_SelLot.LOT_SIR_JUR = r_Arg.LotLst(r_CntRow).SirJur
                        PO_SelLot.LOT_SIR_SUR = r_Arg.LotLst(r_CntRow).SirSur
                        ' The average is computed only when both values are nonzero, so a zero
                        ' SirSur never divides; e.g. SirJur 50 and SirSur 10 give 5.
                        If r_Arg.LotLst(r_CntRow).SirJur <> 0 AndAlso r_Arg.LotLst(r_CntRow).SirSur <> 0 Then
                            PO_SelLot.LOT_SIR_AvJUR = r_Arg.LotLst(r_CntRow).SirJur / r_Arg.LotLst(r_CntRow).SirSur
                        Else
                            PO_SelLot.LOT_SIR_AvJUR = 0
                        End If
                        PO_SelLot.TANI_NM = r_Arg.LotLst(r_CntRow).TANI_NM
                        Exit For
                    Else
                        '在庫なし(最後の行でも在庫なし)
                        If r_CntRow = r_Arg.LotLst.Count - 1 Then
                            r_Rtn = 100
                        End If
                    End If
                Next
            Else
                ' Lookup mode 1 is used for timing codes 511, 521 and 531 whether or not F3 was
                ' pressed, mode 2 for F3, and 0 otherwise. r_Arg carries the pruned list, the
                ' totals and the preselected LOT_RENBAN.
                If r_Juchu_Timing = "511" Or r_Juchu_Timing = "521" Or r_Juchu_Timing = "531" Then
                    r_Rtn = FK13Lot.ShowSansyo(Me, r_Arg, PO_SelLot, 1)
                Else
                    If PI_KeyDownF3 = True Then
                        r_Rtn = FK13Lot.ShowSansyo(Me, r_Arg, PO_SelLot, 2)
                    Else
                        r_Rtn = FK13Lot.ShowSansyo(Me, r_Arg, PO_SelLot, 0)
                    End If
                End If
            End If

            ' In silent mode r_Rtn still holds CalcAllLotZaiko's 0 when a lot was found. Any
            ' nonzero result other than 100 leaves the -255 default.
            If r_Rtn <> 0 Then
                If r_Rtn = 100 Then
                    ShowLotZaikoBox = 100
                End If
                PO_SelLot.Initialize()
                Exit Function
            End If
            ShowLotZaikoBox = 0
        Catch ex As Exception
            ' The message is shown by the Finally block rather than here; that block runs on every
            ' exit path, including the early Exit Function calls.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            r_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       st.GetMethod.ReflectedType.ToString & vbCrLf & _
                       st.GetMethod.Name
        Finally
            '画面表示メッセージ
            If r_ErrMsg <> "" Then
                MessageBox.Show(r_ErrMsg, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                                )
            End If

        End Try
    End Function
#End Region

End Class
