' Rebuilds the new slip's detail list, m_NskNew.Bd, from the detail grid spd1_Main, turning each
' block of m_SpdInfo.DanSuu grid rows into one MovementLine. Rows whose key cell holds a detail
' sequence start from the matching line in m_NskOld.Bd, so that list must already hold the lines
' as loaded; rows with no key start from a freshly initialized line. Each line's fields are then
' filled from the grid cells, a unit price is derived from amount and quantity, and an update
' action is chosen from the key and the delete checkbox. The function returns 0 on success, and
' -255 with a message in PO_ErrMsg on failure.
Imports LornefenCom1
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001


    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the whole loop finishes, so both the missing-key exit and the
        ' exception path return it.
        ReadSpdToList = -255
        Try
            PO_ErrMsg = ""

            Dim intD As Integer
            Dim intL As Integer
            Dim objNskBd As New StockMovementSlips.MovementLine

            ' The list is rebuilt on every call; on failure it holds only the lines read before
            ' the error.
            m_NskNew.Bd.Clear()

            ' Index of the last grid row.
            Dim intRowMax As Integer = spd1_Main.RowCount - 1

            '行追加可の場合、エンターキーで追加された最終明細（空明細）は、無視する
            If m_GamenKyoka.RowAdd = True Then
                ' Drops the trailing blank block, e.g. RowCount 9 and DanSuu 3 give intRowMax 8,
                ' reduced to 5.
                intRowMax -= m_SpdInfo.DanSuu
            End If

            'チェックボックスの戻り値が数値型のため型定義を忘れないこと
            Dim cbVal As Boolean

            With m_SpdInfo
                '各明細行の設定
                For intL = 0 To intRowMax - .DanSuu + 1 Step .DanSuu
                    ' The cell at Fld(22) holds only the detail sequence key; 0 marks a line not
                    ' yet saved.
                    Dim Row_MEI_SEQ As Integer = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(22).Dan, .Fld(22).Retu)
                    Dim ListNo As Integer
                    If Row_MEI_SEQ = 0 Then
                        '新規追加
                        objNskBd.Initialize()
                    Else
                        'これはリストから該当を捜さないと セルにはKeyしか保持していない
                        ListNo = -1
                        ' Linear search of the loaded lines; the first matching MEI_SEQ wins.
                        For intD = 0 To m_NskOld.Bd.Count - 1
                            If m_NskOld.Bd(intD).MEI_SEQ = Row_MEI_SEQ Then
                                ListNo = intD
                                Exit For
                            End If
                        Next intD
                        ' A key with no loaded line stops the whole read with an error message.
                        If ListNo = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf _
                                      & "明細SEQ＝" & Row_MEI_SEQ & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Function
                        Else
                            objNskBd = m_NskOld.Bd(ListNo)
                        End If
                    End If

                    ' The checkbox at Fld(0) is the delete mark, used below to choose the update
                    ' action.
                    cbVal = SpdComm.GetCellValue_Boolean(spd1_Main, intL + .Fld(0).Dan, .Fld(0).Retu)
                    objNskBd.DelChk = cbVal

                    Dim cel As Cell
                    ''ロー数値
                    cel = spd1_Main.RowHeader.Cells(intL, 0)
                    If IsNumeric(cel.Value) Then
                        objNskBd.LINE_NO = CInt(cel.Value)
                    Else
                        objNskBd.LINE_NO = 0
                    End If
                    cel = Nothing

                    objNskBd.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(23).Dan, .Fld(23).Retu)

                    objNskBd.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(1).Dan, .Fld(1).Retu)

                    objNskBd.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(2).Dan, .Fld(2).Retu)

                    objNskBd.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(3).Dan, .Fld(3).Retu)

                    objNskBd.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(4).Dan, .Fld(4).Retu)

                    objNskBd.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(5).Dan, .Fld(5).Retu)

                    objNskBd.LOT_NO = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(7).Dan, .Fld(7).Retu)

                    Dim Row_LOT_RENBAN As String
                    Row_LOT_RENBAN = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(8).Dan, .Fld(8).Retu)
                    ' A blank or non-numeric lot sequence is stored as 0.
                    If IsNumeric(Row_LOT_RENBAN) Then
                        objNskBd.LOT_RENBAN = CInt(Row_LOT_RENBAN)
                    Else
                        objNskBd.LOT_RENBAN = 0
                    End If

                    objNskBd.LOT_IN_YMD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(38).Dan, .Fld(38).Retu)

                    objNskBd.SELL_BY_YMD = SpdComm.GetCellValue_Date(spd1_Main, intL + .Fld(9).Dan, .Fld(9).Retu)

                    objNskBd.G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(10).Dan, .Fld(10).Retu)

                    ' When this setting is off, IRI_SUR and CASE_SUR keep whatever the line held
                    ' from Initialize or from the loaded line.
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        objNskBd.IRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(11).Dan, .Fld(11).Retu)

                        objNskBd.CASE_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(12).Dan, .Fld(12).Retu)
                    End If

                    ' Total quantity JUR comes from Fld(15) and quantity SUR from Fld(14), the
                    ' reverse of their column order.
                    objNskBd.JUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(15).Dan, .Fld(15).Retu)
                    objNskBd.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(14).Dan, .Fld(14).Retu)

                    objNskBd.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(16).Dan, .Fld(16).Retu)

                    objNskBd.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(17).Dan, .Fld(17).Retu)

                    objNskBd.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(18).Dan, .Fld(18).Retu)

                    ' With flag "K" the grid price is taken as the per-total price and TANKA
                    ' becomes KIN / SUR, e.g. KIN 1000 and SUR 3 give 333.333…, then rounded to
                    ' gKetaTANKA_SYOSU_CALC places using the rounding kind in Fld(32). Any other
                    ' flag keeps TANKA and derives TANKA_JUR = KIN / JUR, rounded the same way; a
                    ' zero divisor gives a price of 0 instead of a division error.
                    If objNskBd.G_TANKA_FL = "K" Then
                        'Tankaに金額÷数量で算出した単価をセット
                        '単価(総量)を計算する前に総量単価を退避
                        objNskBd.TANKA_JUR = objNskBd.TANKA

                        '総量単価を算出する前に数量単価を算出し
                        If objNskBd.SUR = 0 Then
                            objNskBd.TANKA = 0
                        Else
                            objNskBd.TANKA = objNskBd.KIN / objNskBd.SUR
                        End If

                        '単価(数量)少未満端数処理
                        objNskBd.TANKA = Com07.COM07_RoundDecimal(objNskBd.TANKA, gKetaTANKA_SYOSU_CALC, SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(32).Dan, .Fld(32).Retu), False)
                    Else
                        '総量単価を算出
                        If objNskBd.JUR = 0 Then
                            objNskBd.TANKA_JUR = 0
                        Else
                            objNskBd.TANKA_JUR = objNskBd.KIN / objNskBd.JUR
                        End If

                        '単価(総量)少未満端数処理
                        objNskBd.TANKA_JUR = Com07.COM07_RoundDecimal(objNskBd.TANKA_JUR, gKetaTANKA_SYOSU_CALC, SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(32).Dan, .Fld(32).Retu), False)
                    End If

                    ' Remarks from Fld(19) and Fld(20).
                    objNskBd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(19).Dan, .Fld(19).Retu)
                    '機能アップに伴い、活用（アクティブ）項目を追加
                    objNskBd.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(20).Dan, .Fld(20).Retu)

                    ' The checkbox at Fld(21) is stored as 1 or 0 in CHECK_MK.
                    cbVal = SpdComm.GetCellValue_Boolean(spd1_Main, intL + .Fld(21).Dan, .Fld(21).Retu)
                    If cbVal = True Then
                        objNskBd.CHECK_MK = 1
                    Else
                        objNskBd.CHECK_MK = 0
                    End If

                    objNskBd.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(24).Dan, .Fld(24).Retu)

                    objNskBd.HIN_SYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(25).Dan, .Fld(25).Retu)

                    '品目情報（事業コード、ロット区分、単位重量、比重、在庫用途、原価方法、金額表端数処理）-----------------
                    objNskBd.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, intL + .Fld(26).Dan, .Fld(26).Retu)
                    ' Item attributes travel in grid cells, and Fld(32) serves both as this amount
                    ' rounding flag and as the rounding kind used for the unit prices above.
                    objNskBd.Hin_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(27).Dan, .Fld(27).Retu)
                    objNskBd.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(28).Dan, .Fld(28).Retu)
                    objNskBd.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, intL + .Fld(29).Dan, .Fld(29).Retu)
                    objNskBd.Hin_ZAIKO_YOUHI = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(30).Dan, .Fld(30).Retu)
                    objNskBd.Hin_GENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(31).Dan, .Fld(31).Retu)
                    objNskBd.Hin_KNG_HSU_FL = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(32).Dan, .Fld(32).Retu)
                    ' The three lot counts at Fld(35) to Fld(37) are copied as stored in the grid.
                    objNskBd.LotUriCnt = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(35).Dan, .Fld(35).Retu)
                    objNskBd.LotNskCnt = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(36).Dan, .Fld(36).Retu)
                    objNskBd.LotPrdCnt = SpdComm.GetCellValue_Integer(spd1_Main, intL + .Fld(37).Dan, .Fld(37).Retu)


                    ' Tax fields are fixed here: no tax code, the tax-exclusive amount equals KIN,
                    ' and tax is 0.
                    objNskBd.KAZEI_CD = ""
                    objNskBd.ZEIOFF = objNskBd.KIN
                    objNskBd.ZEI = 0
                    ' The line's unit weight is copied from the item's unit weight read above.
                    objNskBd.TANI_JUR = objNskBd.Hin_TANI_JUR
                    ' Every line is stamped with the current operator.
                    objNskBd.INPMAN = FK01.gstrInpMan
                    ' CNTER is always set to -1 for every line read here.
                    objNskBd.CNTER = -1

                    '更新指示設定
                    If Row_MEI_SEQ = 0 Then
                        ' New and marked deleted means Skip, new otherwise means Add, existing and
                        ' marked deleted means Del, and existing otherwise means Update.
                        If objNskBd.DelChk = True Then
                            objNskBd.KousinSiji = StockMovementSlips.UpdateAction.Skip
                        Else
                            objNskBd.KousinSiji = StockMovementSlips.UpdateAction.Add
                        End If
                    Else
                        If objNskBd.DelChk = True Then
                            objNskBd.KousinSiji = StockMovementSlips.UpdateAction.Del
                        Else
                            objNskBd.KousinSiji = StockMovementSlips.UpdateAction.Update
                        End If
                    End If

                    ' Lines are appended in grid order.
                    m_NskNew.Bd.Add(objNskBd)

                Next intL
            End With

            ' Reached only after every block has been read.
            ReadSpdToList = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message adds its type and name
            ' to the exception text; the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        End Try

    End Function

End Class
