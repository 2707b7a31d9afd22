' Recalculates the sales grid one logical line at a time after a header value changes. One
' function re-reads each line's tax rate for a new tax base date and applies the slip class sign
' to the cost amount of certain slip classes. It then reruns the per-line cost and amount input
' handlers and counts the lines that changed. The other function resizes the foreign currency
' cells when the currency changes, fetches fresh unit prices, reruns the price handlers and
' refreshes the totals once. Both step through the grid DanSuu rows at a time, address each field
' by its Dan row offset and Retu column, and show exceptions in a message box instead of throwing
' them.
Option Strict Off
Option Explicit On

imports System.Windows.Forms
imports System.Math

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '売上グリッドの情報

    '画面表示の時に必要な伝区マスタを配列にしておく

    ''' <summary>
    ''' 消費税率や現行従価の再集計
    ''' </summary>
    ''' <param name="PI_TaxKjnYmd">対象となる消費税率適用日</param>
    ''' <param name="PI_GenkaKjnYmd">対象となる現行原価</param>
    ''' <returns>再集計したので変更した行数</returns>
    Private Function ResetZeiritAndGentanka_AllLine( _
                    ByVal PI_TaxKjnYmd As String, ByVal PI_GenkaKjnYmd As String) As Integer

        Dim WW_ErrMsg As String = ""
        Dim WW_ChgLineCnt As Integer = 0
        Dim WW_Row As Integer
        Dim WW_IsRowDel As Boolean
        Dim WW_IsZeiIrisuChg As Boolean = False
        Dim WW_IsGenkaChg As Boolean = False

        Dim WW_ZeiIrisuChanged As Integer
        Dim WW_DenpyouNo As Integer
        Dim WW_Denpyou As String
        Dim WW_DenpyouIdx As Integer
        Dim WW_InpKbn As String
        Dim WW_SoukoCd As String

        Dim WW_GenkaHou As FKDef.genmGenkaHou

        Dim WW_GenTanka As Decimal = 0
        Dim WW_Genka As Decimal = 0
        Dim WW_LotGenTanka As Decimal = 0
        Dim WW_LotGenka As Decimal = 0

        Dim WW_LEVEL As String = "P"

        Try
            ' Each logical line spans DanSuu grid rows. When row adding is allowed, the last
            ' DanSuu rows hold the blank input line, so they are left out of the range.
            Dim WW_RowMax As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_RowMax -= (m_SpdInfo.DanSuu)
            End If

            With m_SpdInfo
                ' Example: RowCount 12, DanSuu 2 and RowAdd True give RowMax 11 - 2 = 9. The loop
                ' then runs to 9 - 2 + 1 = 8 and visits rows 0, 2, 4, 6 and 8, which is five
                ' lines.
                For WW_Row = 0 To ((WW_RowMax - .DanSuu) + 1) Step .DanSuu

                    ' The delete flag does not skip the line. Deleted lines are still
                    ' recalculated; they are only left out of the returned count.
                    WW_IsRowDel = GetCellValue_Boolean(spd1_Main, WW_Row + .Fld(0).Dan, .Fld(0).Retu)
                    ' A new tax base date re-reads the rate (Fld(42)) of the line's tax class (Fld(41));
                    ' a changed rate marks the line for recalculation.
                    WW_IsZeiIrisuChg = False
                    If PI_TaxKjnYmd <> "" Then
                        WW_ZeiIrisuChanged = MDL_FK14.FK14_GetZeirit(m_KazeiAll, GetCellValue_String(spd1_Main, WW_Row + .Fld(41).Dan, .Fld(41).Retu), PI_TaxKjnYmd)
                        SetCellValue_Integer(spd1_Main, WW_Row + .Fld(42).Dan, .Fld(42).Retu, WW_ZeiIrisuChanged, WW_IsZeiIrisuChg)
                    End If
                    WW_DenpyouNo = GetCellValue_Integer(spd1_Main, WW_Row + .Fld(37).Dan, .Fld(37).Retu)
                    WW_Denpyou = GetCellValue_String(spd1_Main, WW_Row + .Fld(39).Dan, .Fld(39).Retu)
                    ' The slip class code is mapped to an index into m_Denku, whose TANKA_FUGO
                    ' entry supplies the sign for the cost amount further down.
                    WW_DenpyouIdx = FK07.FK07_GetDenkuIdx(m_Denku, WW_Denpyou)
                    WW_InpKbn = GetCellValue_String(spd1_Main, WW_Row + .Fld(4).Dan, .Fld(4).Retu)
                    ' The warehouse code is read only when warehouse use is enabled.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        WW_SoukoCd = GetCellValue_String(spd1_Main, WW_Row + .Fld(7).Dan, .Fld(7).Retu)
                    End If

                    WW_GenTanka = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(14).Dan, .Fld(14).Retu)
                    ' The level is kept here so it can be written back unchanged when the slip
                    ' class matches.
                    WW_LEVEL = GetCellValue_String(spd1_Main, WW_Row + .Fld(12).Dan, .Fld(12).Retu)
                    WW_GenkaHou = GetCellValue_Integer(spd1_Main, WW_Row + .Fld(59).Dan, .Fld(59).Retu)
                    WW_LotGenTanka = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(60).Dan, .Fld(60).Retu)
                    WW_LotGenka = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(62).Dan, .Fld(62).Retu)

                    If PI_GenkaKjnYmd <> "" Then

                        ' A line with an empty input class or a cost method of 0 keeps its cost
                        ' untouched.
                        If WW_InpKbn <> "" AndAlso WW_GenkaHou <> 0 Then
                            '原価方法が[最終仕切]の場合
                            '原価方法が[先入先出][総平均]の場合
                            '原価方法が[個別]の場合
                            If WW_GenkaHou = FKDef.genmGenkaHou.LastSir OrElse _
                                WW_GenkaHou >= FKDef.genmGenkaHou.SoukoMovingAvg AndAlso WW_GenkaHou <= FKDef.genmGenkaHou.Lot Then

                                ' AndAlso binds tighter than OrElse, so this branch covers the
                                ' last-purchase method or any method from SoukoMovingAvg through Lot.
                                WW_Genka = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(22).Dan, .Fld(22).Retu)

                            ElseIf WW_GenkaHou = FKDef.genmGenkaHou.Lot Then

                                WW_Genka = WW_LotGenka

                            End If

                            ' Only these six slip class codes get their cost amount rewritten. For
                            ' every other class, Fld(22) keeps whatever the grid already holds.
                            If WW_Denpyou = "510" OrElse
                                WW_Denpyou = "520" OrElse
                                WW_Denpyou = "530" OrElse
                                WW_Denpyou = "511" OrElse
                                WW_Denpyou = "521" OrElse
                                WW_Denpyou = "531" Then
                                SetCellValue_String(spd1_Main, WW_Row + .Fld(12).Dan, .Fld(12).Retu, WW_LEVEL, False)

                                ' Abs strips the stored sign, so only the slip class decides the
                                ' result. For example, -1200 with TANKA_FUGO -1 gives -1200, and
                                ' with TANKA_FUGO 1 gives 1200.
                                WW_Genka = Abs(WW_Genka) * m_Denku(WW_DenpyouIdx).TANKA_FUGO
                                SetCellValue_Decimal(spd1_Main, WW_Row + .Fld(22).Dan, .Fld(22).Retu, WW_Genka, WW_IsGenkaChg)
                            End If

                        End If
                    End If

                    ' The handlers run in the order unit cost, cost, amount, so each later value
                    ' is computed from the one updated before it. A rate change alone skips the
                    ' unit cost step, and a cost change alone reruns only the unit cost.
                    If WW_IsZeiIrisuChg = True And WW_IsGenkaChg = True Then

                        SpdInput_On_GenTanka(WW_Row, False)
                        SpdInput_On_Genka(WW_Row, False)
                        SpdInput_On_Kin(WW_Row, False)

                    ElseIf WW_IsZeiIrisuChg = True And WW_IsGenkaChg = False Then

                        SpdInput_On_Genka(WW_Row, False)
                        SpdInput_On_Kin(WW_Row, False)

                    ElseIf WW_IsZeiIrisuChg = False And WW_IsGenkaChg = True Then

                        SpdInput_On_GenTanka(WW_Row, False)

                    End If

                    ' The count includes only live lines where the rate or the cost was flagged as
                    ' changed.
                    If WW_IsRowDel = False Then
                        If WW_IsZeiIrisuChg = True Or WW_IsGenkaChg = True Then
                            WW_ChgLineCnt += 1
                        End If
                    End If

                Next
            End With

            ' The jump leaves the Try normally. Finally still runs, but with an empty message it
            ' shows nothing.
            GoTo EndSub

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' function after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If WW_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(WW_ErrMsg, _
                                                       C_GAMEN_NAME, _
                                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
EndSub:
        ' After an exception the function still returns, giving the count reached before the
        ' failure.
        Return WW_ChgLineCnt
    End Function

    ''' <summary>
    ''' 外貨単価や外貨金額を再計算
    ''' </summary>
    ''' <param name="PI_Rate">レート</param>
    ''' <param name="PI_IsTukaChanged">通貨が変更されたか</param>
    ''' <returns>常に0</returns>
    Private Function ResetGaiTankaAndGaiKin_AllLine(ByVal PI_Rate As Decimal _
                                                    , ByVal PI_IsTukaChanged As Boolean _
                                                    ) As Integer

        Dim WW_ErrMsg As String = ""

        Dim WW_IrimeTnk As Decimal = Nothing '売上単価
        Dim WW_GaiTanka As Decimal = Nothing '外貨単価
        Dim WW_NounyuTnk As Decimal = Nothing
        Dim WW_Irisu As Decimal = Nothing '入数
        Dim WW_Row As Integer
        Dim WW_IsRowDel As Boolean

        Dim WW_Rate As Decimal

        Try

            Dim WW_RowMax As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_RowMax -= (m_SpdInfo.DanSuu)
            End If

            With m_SpdInfo
                If PI_IsTukaChanged = True Then
                    ' Only the cells of the first logical line are addressed here. If that cell
                    ' does not carry a CurrencyCellType, the cast throws and the error goes to the
                    ' message box.
                    CType(spd1_Main.Cells(0 + .Fld(20).Dan, .Fld(20).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces _
                        = m_Target.GAI_TANKA_KETA
                    CType(spd1_Main.Cells(0 + .Fld(21).Dan, .Fld(21).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces _
                        = m_Target.GAI_KIN_KETA
                End If


                For WW_Row = 0 To ((WW_RowMax - .DanSuu) + 1) Step .DanSuu

                    WW_IsRowDel = GetCellValue_Boolean(spd1_Main, WW_Row + .Fld(0).Dan, .Fld(0).Retu)

                    ' The slip class index is looked up for every line because the new unit price
                    ' is signed with that class's TANKA_FUGO.
                    Dim WW_DENPYOU As String = GetCellValue_String(spd1_Main, WW_Row + .Fld(39).Dan, .Fld(39).Retu)
                    Dim WW_DENPYOU_IDX As Integer = FK07.FK07_GetDenkuIdx(m_Denku, WW_DENPYOU)

                    Dim WW_TUKA_CD As String = GetCellValue_String(spd1_Main, WW_Row + .Fld(4).Dan, .Fld(4).Retu)
                    Dim WW_HIMBAN As String = GetCellValue_String(spd1_Main, WW_Row + .Fld(13).Dan, .Fld(13).Retu)

                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        WW_Irisu = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(15).Dan, .Fld(15).Retu)
                    End If
                    WW_IrimeTnk = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(16).Dan, .Fld(16).Retu)
                    WW_IrimeTnk = GetCellValue_Decimal(spd1_Main, WW_Row + .Fld(17).Dan, .Fld(17).Retu)

                    ' With a yen target, the line's yen delivery unit price is refreshed into
                    ' Fld(24) and the yen price handler runs. Otherwise the foreign unit price is
                    ' refreshed into Fld(20) and the foreign price handler runs.
                    If m_Target.TUKA_CD = "JPY" Then

                        If PI_IsTukaChanged = True Then
                            ' A price lookup happens only on a currency change. With the same
                            ' currency, the existing price is kept and only the handler reruns
                            ' with the new rate context.
                            FK08.GetUriTnk(m_FK08UriTnkArg _
                                    , txtNounyuCd.Text, WW_TUKA_CD, WW_HIMBAN _
                                    , WW_IrimeTnk, WW_Irisu, WW_Rate, WW_NounyuTnk _
                                    , FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)
                            ' As in the cost routine, Abs followed by TANKA_FUGO makes the sign
                            ' depend only on the slip class, so a return slip keeps a negative
                            ' price.
                            WW_NounyuTnk = Abs(WW_NounyuTnk) * m_Denku(WW_DENPYOU_IDX).TANKA_FUGO
                            SetCellValue_Decimal(spd1_Main, WW_Row + .Fld(24).Dan, .Fld(24).Retu, WW_NounyuTnk, False)
                        End If

                        SpdInput_On_Tanka(WW_Row, False)

                    Else

                        If PI_IsTukaChanged = True Then
                            ' The lookup is also given the target currency code and its unit price
                            ' digit count, the same value applied to the foreign unit price cell
                            ' format above.
                            FK08.GetUriTnk_Gai(m_FK08UriTnkArg _
                                        , WW_TUKA_CD, WW_HIMBAN _
                                        , m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA _
                                        , WW_IrimeTnk, WW_Irisu, WW_Rate _
                                        , WW_GaiTanka _
                                        , FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)
                            WW_GaiTanka = Abs(WW_GaiTanka) * m_Denku(WW_DENPYOU_IDX).TANKA_FUGO
                            SetCellValue_Decimal(spd1_Main, WW_Row + .Fld(20).Dan, .Fld(20).Retu, WW_GaiTanka, False)
                        End If

                        SpdInput_On_GaiTanka(WW_Row, False)

                    End If

                    If PI_IsTukaChanged = True Then
                        If WW_IsRowDel = False Then
                            ' Cell states are reapplied only for live lines, and only after a
                            ' currency change, when the formats and editable fields may differ.
                            SpdSetCellState_OneLine(WW_Row)
                        End If
                    End If

                Next


                ' Totals are rebuilt once after every line has been recalculated, rather than once
                ' per line.
                RefreshTotal(-1)

                If PI_IsTukaChanged = True Then
                    ' The control is repainted only when the currency change altered the cell
                    ' formats.
                    spd1.Refresh()
                End If

            End With

            GoTo EndSub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If WW_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(WW_ErrMsg, _
                                                       C_GAMEN_NAME, _
                                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
EndSub:
        ' The result is always 0, including after an error has been shown.
        Return 0
    End Function
End Class
