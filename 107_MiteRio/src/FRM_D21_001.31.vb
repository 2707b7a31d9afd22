Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Framework.InputMan
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '================================================================================
    '　機能：スプレッド情報をリストに設定
    '　引数：(O)PO_ErrMsg･･･エラー時のエラーメッセージ
    '　戻値：0=正常
    ' その他=エラー
    '--------------------------------------------------------------------------------
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' The return value stays -255 until the loop finishes, so any early Exit Function or
        ' caught exception reports failure.
        ReadSpdToList = -255

        Dim iRow As Integer
        Dim iMaxRow As Integer
        Dim typHtuBd As New CLS_D21_Htu.gtypHtuBd

        Dim iDataNo As Integer
        Dim iFind As Integer

        Dim wTanka As Decimal
        wTanka = 0

        Try

            PO_ErrMsg = ""

            ' The new list is rebuilt from scratch on every call; after a failure it holds only
            ' the rows read before the error.
            m_HtuNew.Bd.Clear()

            iMaxRow = spd1_Main.RowCount - 1

            ' When rows may be added, the last record of the sheet is the empty input record, so
            ' its DanSuu rows are excluded from reading.
            If (m_GamenKyoka.RowAdd = True) Then
                iMaxRow = iMaxRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' iRow is the first sheet row of each record. For example, with 10 rows, DanSuu 2
                ' and row adding on, iMaxRow is 9-2=7 and iRow takes 0, 2, 4, 6, covering rows 0
                ' to 7.
                For iRow = 0 To iMaxRow - .DanSuu + 1 Step .DanSuu

                    ' Field 26 holds the detail sequence (HMEI_SEQ) from loading; 0 means the row
                    ' was entered on screen.
                    iDataNo = GetCellValue_Integer(spd1_Main, iRow + .Fld(26).Dan, .Fld(26).Retu)

                    If (iDataNo = 0) Then
                        typHtuBd.Initialize()
                    Else
                        ' A linear search of the loaded list by HMEI_SEQ; the first match wins.
                        iFind = -1
                        For II As Integer = 0 To m_HtuOld.Bd.Count - 1
                            If (m_HtuOld.Bd(II).HMEI_SEQ = iDataNo) Then
                                iFind = II
                                Exit For
                            End If
                        Next
                        ' A sequence number with no loaded counterpart stops the whole read, and
                        ' the function returns -255 with a message naming that sequence.
                        If (iFind = -1) Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbNewLine & "明細SEQ＝" & iDataNo & _
                                        "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Function
                        End If
                        typHtuBd = m_HtuOld.Bd(iFind)
                    End If

                    typHtuBd.DelChk = GetCellValue_Boolean(spd1_Main, iRow + .Fld(0).Dan, .Fld(0).Retu)

                    ' LINE_NO comes from the row header of the record's first sheet row; a
                    ' non-numeric header gives 0.
                    With spd1_Main.RowHeader.Cells(iRow, 0)
                        If (IsNumeric(.Value) = True) Then
                            typHtuBd.LINE_NO = CInt(.Value)
                        Else
                            typHtuBd.LINE_NO = 0
                        End If
                    End With

                    typHtuBd.DENKU_CD = GetCellValue_String(spd1_Main, iRow + .Fld(29).Dan, .Fld(29).Retu)
                    typHtuBd.DENKU_RM = GetCellValue_String(spd1_Main, iRow + .Fld(1).Dan, .Fld(1).Retu)

                    FK07_GetDenkuIdx(m_DenkuHtu, typHtuBd.DENKU_CD)

                    typHtuBd.NYUUKA_FL = CType(GetCellValue_Integer(spd1_Main, iRow + .Fld(42).Dan, .Fld(42).Retu), genmNyuukaFl)
                    typHtuBd.HIN_CD = GetCellValue_String(spd1_Main, iRow + .Fld(3).Dan, .Fld(3).Retu)
                    typHtuBd.HIN_NM1 = GetCellValue_String(spd1_Main, iRow + .Fld(4).Dan, .Fld(4).Retu)
                    typHtuBd.KIKAKU = GetCellValue_String(spd1_Main, iRow + .Fld(5).Dan, .Fld(5).Retu)

                    ' Warehouse fields are read only when warehouses are in use; otherwise they
                    ' keep the loaded or initialized values.
                    If (gunyUSE_SOUKO = genmKyokaKbn.Ari) Then
                        typHtuBd.SOUKO_CD = GetCellValue_String(spd1_Main, iRow + .Fld(7).Dan, .Fld(7).Retu)
                        typHtuBd.SOUKO_RM = GetCellValue_String(spd1_Main, iRow + .Fld(8).Dan, .Fld(8).Retu)
                        typHtuBd.Sou_JIGYOU_CD = GetCellValue_String(spd1_Main, iRow + .Fld(30).Dan, .Fld(30).Retu)

                    End If

                    typHtuBd.NOUKI_YMD = GetCellValue_Date(spd1_Main, iRow + .Fld(6).Dan, .Fld(6).Retu)

                    typHtuBd.G_TANKA_FL = GetCellValue_String(spd1_Main, iRow + .Fld(9).Dan, .Fld(9).Retu)

                    ' Pack count and case count are read only when that input is enabled;
                    ' otherwise they keep their prior values.
                    If (gunyUSE_IRISU_CASE = genmKyokaKbn.Ari) Then
                        typHtuBd.IRI_SUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(10).Dan, .Fld(10).Retu)
                        typHtuBd.CASE_SUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(11).Dan, .Fld(11).Retu)
                    End If

                    typHtuBd.JUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(13).Dan, .Fld(13).Retu)
                    typHtuBd.SUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(12).Dan, .Fld(12).Retu)

                    typHtuBd.TANI_NM = GetCellValue_String(spd1_Main, iRow + .Fld(15).Dan, .Fld(15).Retu)


                    typHtuBd.TANKA = GetCellValue_Decimal(spd1_Main, iRow + .Fld(18).Dan, .Fld(18).Retu)
                    typHtuBd.KIN = GetCellValue_Decimal(spd1_Main, iRow + .Fld(19).Dan, .Fld(19).Retu)

                    typHtuBd.GAI_TANKA = GetCellValue_Decimal(spd1_Main, iRow + .Fld(16).Dan, .Fld(16).Retu)
                    typHtuBd.GAI_KIN = GetCellValue_Decimal(spd1_Main, iRow + .Fld(17).Dan, .Fld(17).Retu)


                    ' A missing unit price with a nonzero amount is derived from the amount. With
                    ' flag "K" the divisor is JUR, otherwise SUR. For example, KIN 1000 and SUR 4
                    ' give 250, rounded to gKetaTANKA_SYOSU_CALC places with the supplier's amount
                    ' rounding class. A zero divisor gives a unit price of 0.
                    If ((typHtuBd.TANKA = 0) AndAlso (typHtuBd.KIN <> 0)) Then
                        If (typHtuBd.G_TANKA_FL = "K") Then
                            If (typHtuBd.JUR = 0) Then
                                wTanka = 0
                            Else
                                wTanka = CDec(COM07_RoundDecimal(typHtuBd.KIN / typHtuBd.JUR, gKetaTANKA_SYOSU_CALC, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
                            End If
                            typHtuBd.TANKA = CType(wTanka, Decimal)
                        Else
                            If (typHtuBd.SUR = 0) Then
                                wTanka = 0
                            Else
                                wTanka = CDec(COM07_RoundDecimal(typHtuBd.KIN / typHtuBd.SUR, gKetaTANKA_SYOSU_CALC, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
                            End If
                            typHtuBd.TANKA = CType(wTanka, Decimal)
                        End If
                    End If

                    typHtuBd.BIKOU = GetCellValue_String(spd1_Main, iRow + .Fld(20).Dan, .Fld(20).Retu)
                    typHtuBd.BIKOU2 = GetCellValue_String(spd1_Main, iRow + .Fld(21).Dan, .Fld(21).Retu)

                    typHtuBd.JDATA_NO = GetCellValue_Integer(spd1_Main, iRow + .Fld(27).Dan, .Fld(27).Retu)
                    typHtuBd.JYU_NO = GetCellValue_String(spd1_Main, iRow + .Fld(22).Dan, .Fld(22).Retu)
                    typHtuBd.JMEI_SEQ = GetCellValue_Integer(spd1_Main, iRow + .Fld(28).Dan, .Fld(28).Retu)
                    typHtuBd.JLINE_NO = GetCellValue_Integer(spd1_Main, iRow + .Fld(23).Dan, .Fld(23).Retu)

                    ' The check box is stored as 1 or 0 rather than as a Boolean.
                    If (GetCellValue_Boolean(spd1_Main, iRow + .Fld(24).Dan, .Fld(24).Retu) = True) Then
                        typHtuBd.CHECK_MK = 1
                    Else
                        typHtuBd.CHECK_MK = 0
                    End If

                    typHtuBd.KAZEI_CD = GetCellValue_String(spd1_Main, iRow + .Fld(31).Dan, .Fld(31).Retu)
                    typHtuBd.KAZEI_RM = GetCellValue_String(spd1_Main, iRow + .Fld(25).Dan, .Fld(25).Retu)

                    typHtuBd.ZEIRIT = GetCellValue_Integer(spd1_Main, iRow + .Fld(32).Dan, .Fld(32).Retu)
                    typHtuBd.ZEIOFF = GetCellValue_Decimal(spd1_Main, iRow + .Fld(33).Dan, .Fld(33).Retu)

                    typHtuBd.ZEI = GetCellValue_Decimal(spd1_Main, iRow + .Fld(34).Dan, .Fld(34).Retu)
                    ' The bulk tax is always reset to 0 here, whatever the loaded record held.
                    typHtuBd.IKKATUZEI = 0

                    typHtuBd.HIN_SYU_CD = GetCellValue_String(spd1_Main, iRow + .Fld(35).Dan, .Fld(35).Retu)
                    typHtuBd.HIN_SYU_BNR = CType(GetCellValue_Integer(spd1_Main, iRow + .Fld(36).Dan, .Fld(36).Retu), genmHinSyuBnr)
                    typHtuBd.Hin_JIGYOU_CD = GetCellValue_String(spd1_Main, iRow + .Fld(41).Dan, .Fld(41).Retu)
                    typHtuBd.Hin_SYOKEIHI_FL = GetCellValue_Integer(spd1_Main, iRow + .Fld(37).Dan, .Fld(37).Retu)
                    typHtuBd.Hin_TANI_JUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(38).Dan, .Fld(38).Retu)
                    typHtuBd.Hin_HIRI_SUR = GetCellValue_Decimal(spd1_Main, iRow + .Fld(39).Dan, .Fld(39).Retu)
                    typHtuBd.Hin_ZAIKO_YOUHI = CType(GetCellValue_Integer(spd1_Main, iRow + .Fld(40).Dan, .Fld(40).Retu), genmZaikoYouhi)
                    ' The unit quantity comes from the item's value read in field 38.
                    typHtuBd.TANI_JUR = typHtuBd.Hin_TANI_JUR

                    typHtuBd.DOUJIHTU_JDATA_NO = GetCellValue_Integer(spd1_Main, iRow + .Fld(44).Dan, .Fld(44).Retu)
                    typHtuBd.DOUJIHTU_JMEI_SEQ = GetCellValue_Integer(spd1_Main, iRow + .Fld(45).Dan, .Fld(45).Retu)

                    ' When tax is included per slip, the pre-tax unit price is
                    ' TANKA*100/(100+ZEIRIT), rounded with the supplier's tax rounding class. For
                    ' example, TANKA 1100 with ZEIRIT 10 gives 1000. Otherwise it equals TANKA.
                    If (m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti) Then
                        typHtuBd.TANKA_ZEIOFF = typHtuBd.TANKA * 100 / (100 + typHtuBd.ZEIRIT)
                        typHtuBd.TANKA_ZEIOFF = CDec(COM07_RoundDecimal(typHtuBd.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, CType(m_Sirsk.TAX_HSU_FL, Com07.Com07_RoundKbn), False))
                    Else
                        typHtuBd.TANKA_ZEIOFF = typHtuBd.TANKA
                    End If

                    typHtuBd.INPMAN = gstrInpMan
                    ' CNTER is set to -1 on every row read here, including rows copied from the
                    ' loaded list.
                    typHtuBd.CNTER = -1

                    ' New rows that are checked for deletion are skipped, and other new rows are
                    ' added. Loaded rows are deleted when checked and updated otherwise.
                    If (iDataNo = 0) Then

                        If (typHtuBd.DelChk = True) Then
                            typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Skip
                        Else
                            typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
                        End If
                    Else
                        If (typHtuBd.DelChk = True) Then
                            typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Del
                        Else
                            typHtuBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Upd
                        End If
                    End If

                    ' Entries keep the sheet's record order.
                    m_HtuNew.Bd.Add(typHtuBd)

                Next

            End With

            ReadSpdToList = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text plus this class
            ' and method name, and the return value stays -255.
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStack.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStack.GetMethod.Name
        End Try

    End Function


End Class
