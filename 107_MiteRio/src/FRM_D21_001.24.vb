' Reacts to a change of the 伝区 cell on one line of the grid spd1_Main, whose line spans
' m_SpdInfo.DanSuu sheet rows from PI_FirstRow and whose cells are found through the Dan/Retu
' offsets of m_SpdInfo.Fld(n). The handler reads the line's current values and forces the signs of
' the count, quantity and price cells from the matching m_DenkuHtu entry. It then clears or
' defaults fields according to the 伝区 group and recomputes the amount, in yen or in foreign
' currency depending on m_Target.TUKA_CD, before handing off to the matching amount handler. After
' that it recolours the line, reapplies cell states, may append a fresh line when the last line
' becomes 090 or 091, and optionally refreshes totals. Any exception is turned into a warning box
' rather than rethrown.
Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001


#Region "定数"

    '固定パネル高さ


#End Region

#Region "変数"


#End Region

#Region "伝区列入力時（初期処理）"
    ''' <summary>
    ''' PI_FirstRow must be the first sheet row of a line, since every cell address adds a Fld
    ''' offset to it; PI_RefreshTotal lets a caller that processes many lines skip RefreshTotal and
    ''' run it once itself.
    ''' </summary>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Stays empty unless the Catch block fills it, and the Finally block uses that to decide
        ' whether to show a message.
        Dim WW_ERR_MES As String = ""
        Dim wIDX As Integer

        Try


            '■入力された内容を取得
            Dim WW_Denku As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu)
            ' wIDX picks the m_DenkuHtu entry whose SUR_FUGO and TANKA_FUGO factors are applied
            ' below; every value is read before any cell is written, so the re-signing starts from
            ' what the user left in the line.
            wIDX = FK07.FK07_GetDenkuIdx(m_DenkuHtu, WW_Denku)   '伝区配列のインデックス


            Dim WW_InpKCD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu)

            Dim WW_TUKA_CD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu)
            Dim WW_IRISU_CASE As Decimal = 0
            ' With gunyUSE_IRISU_CASE not Ari, the cell in field 11 is neither read nor re-signed,
            ' and WW_IRISU_CASE stays 0.
            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                WW_IRISU_CASE = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu)
            End If
            Dim WW_HAT_CASE As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu)
            Dim WW_HAT_HURSU As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)
            Dim WW_HAT_SURYO As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu)

            Dim WW_GAI_TANKA As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)


            Dim WW_ZAIKO_YOUHI As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
            ' Field 40 holds an integer that is cast to genmZaikoYouhi; only the Case Else branch
            ' below writes it back.
            Dim WW_RireKNR As FKDef.genmZaikoYouhi = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu), FKDef.genmZaikoYouhi)


            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                ' Taking Abs before multiplying sets the sign from the 伝区 instead of flipping it,
                ' so running again for the same 伝区 changes nothing: with a factor of -1 both 5 and
                ' -5 become -5, and with 1 both become 5.
                WW_IRISU_CASE = System.Math.Abs(WW_IRISU_CASE) * m_DenkuHtu(wIDX).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WW_IRISU_CASE)
            End If

            ' The case count (13) and fraction count (12) take SUR_FUGO, while the quantity (18)
            ' and the foreign unit price (16) take TANKA_FUGO.
            WW_HAT_CASE = System.Math.Abs(WW_HAT_CASE) * m_DenkuHtu(wIDX).SUR_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, WW_HAT_CASE)

            WW_HAT_HURSU = System.Math.Abs(WW_HAT_HURSU) * m_DenkuHtu(wIDX).SUR_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WW_HAT_HURSU)

            WW_HAT_SURYO = System.Math.Abs(WW_HAT_SURYO) * m_DenkuHtu(wIDX).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, WW_HAT_SURYO)

            '●外貨単価
            WW_GAI_TANKA = System.Math.Abs(WW_GAI_TANKA) * m_DenkuHtu(wIDX).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, WW_GAI_TANKA)

            ' The three listed groups keep the line's inputs and differ only in how they treat the
            ' date in field 6 and the fields tied to gunyUSE_SOUKO; an empty item code (field 3)
            ' blanks fields 4 and 5 in each of them.
            Select Case WW_Denku
                Case "010",
                    "020",
                    "030"
                    If WW_InpKCD = "" Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                    Else
                        ' A date already present is kept; only an empty one is defaulted from the
                        ' trimmed header txtNoukiYmd.
                        Dim WW_NOUKI_YMD As String = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu)
                        If WW_NOUKI_YMD = "" Then
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, Trim(txtNoukiYmd.Text))
                        End If
                    End If

                Case "012",
                    "022",
                    "032"
                    If WW_InpKCD = "" Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                    Else
                        ' This group clears the date in field 6 even when the line has an item
                        ' code.
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")

                    End If

                Case "013",
                    "023",
                    "033",
                    "014"
                    If WW_InpKCD = "" Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                    Else
                        ' Fields 7, 8 and 30 are touched only when gunyUSE_SOUKO is Ari, both here
                        ' and in Case Else.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, "")
                        End If
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
                    End If

                ' Any other 伝区, including an empty one, 090 and 091, wipes the item code and every
                ' input field of the line, so the amount calculation below runs on zeros and an
                ' empty currency code.
                Case Else
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")

                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, "")
                    End If

                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")

                    '■入力項目の初期化

                    WW_TUKA_CD = ""
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, WW_TUKA_CD)


                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, 0)
                        WW_IRISU_CASE = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WW_IRISU_CASE)
                    End If
                    WW_HAT_CASE = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, WW_HAT_CASE)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, "")
                    WW_HAT_HURSU = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WW_HAT_HURSU)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, "")

                    WW_HAT_SURYO = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, WW_HAT_SURYO)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, 0)

                    WW_GAI_TANKA = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, WW_GAI_TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, 0)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, 0)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu, 0)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(33).Dan, m_SpdInfo.Fld(33).Retu, 0)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(34).Dan, m_SpdInfo.Fld(34).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(35).Dan, m_SpdInfo.Fld(35).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(36).Dan, m_SpdInfo.Fld(36).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(41).Dan, m_SpdInfo.Fld(41).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(37).Dan, m_SpdInfo.Fld(37).Retu, 0)

                    WW_ZAIKO_YOUHI = 0
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu, WW_ZAIKO_YOUHI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(39).Dan, m_SpdInfo.Fld(39).Retu, 0)

                    ' The reset value NotNeed is written as its integer form, matching how field
                    ' 40 was read.
                    WW_RireKNR = FKDef.genmZaikoYouhi.NotNeed
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu, WW_RireKNR)

            End Select

            '金額自動算出
            Dim WW_KIN As Decimal
            ' The choice follows the header currency m_Target.TUKA_CD, not the line's own currency
            ' cell; a yen header computes field 19 from counts and quantity, rounded according to
            ' m_Sirsk.KNG_HSU_FL.
            If m_Target.TUKA_CD = "JPY" Then
                AutoCalc_Kin(WW_HAT_CASE,
                             WW_TUKA_CD,
                             WW_HAT_HURSU,
                             WW_HAT_SURYO,
                             m_Sirsk.KNG_HSU_FL,
                             WW_KIN)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, WW_KIN)
                ' False is passed as the second argument; the totals are refreshed once at the end
                ' of this method when PI_RefreshTotal is True.
                SpdInput_On_Kin(PI_FirstRow, False)
            Else
                '金額自動算出
                Dim WW_GAI_KIN As Decimal
                ' The foreign-currency path uses the foreign unit price and the header digit count
                ' GAI_KIN_KETA, and its result goes to field 17 rather than field 19.
                AutoCalc_GaiKin(WW_HAT_CASE,
                                WW_TUKA_CD,
                                WW_HAT_HURSU,
                                WW_GAI_TANKA,
                                m_Sirsk.KNG_HSU_FL,
                                m_Target.GAI_KIN_KETA,
                                WW_GAI_KIN)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, WW_GAI_KIN)
                SpdInput_On_GaiKin(PI_FirstRow, False)

            End If

            Select Case WW_Denku
                Case "091"
                    ' Colours all DanSuu rows of the line across the displayed columns 0 to
                    ' ColCnt_Dsp - 1; 091 lines show blue and every other 伝区 resets the line to
                    ' black.
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).ForeColor = Color.Blue
                Case Else
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).ForeColor = Color.Black
            End Select


            'セル状態制御
            SpdSetCellState_OneLine(PI_FirstRow)


            If m_GamenKyoka.RowAdd Then
                ' Holds only for the last line in the grid: with DanSuu 2 and RowCount 10, the
                ' last line starts at row 8.
                If PI_FirstRow = (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    ' When the last line becomes 090 or 091, a new empty line is appended at
                    ' RowCount and the lines are renumbered; changing to these values on any
                    ' earlier line adds nothing.
                    If WW_Denku = "090" OrElse
                       WW_Denku = "091" Then
                        '厳密には新規・削除ができればという判定
                        If m_GamenKyoka.RowDel Then
                            With m_SpdInfo.Fld(0)
                                ' Field 0 of this line is unlocked and made editable only when
                                ' deleting rows is also allowed.
                                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With
                        End If

                        '追加
                        SpdAddNewRow(spd1_Main.RowCount, "")

                        '行番号を振り直し
                        SpdReNumber()

                    End If
                End If
            End If

            ' RefreshTotal receives the line's first row, and callers can pass False to batch the
            ' refresh.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message reports this class and
            ' method name after the exception text.
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.ReflectedType.ToString & vbNewLine
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.Name

        Finally

            ' Errors are reported with a warning box titled C_GAMEN_NAME and then swallowed, so
            ' the caller continues as if the call had returned normally.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub
#End Region

End Class
