' Recalculates the slip totals of a grid where each record spans m_SpdInfo.DanSuu spread rows.
' RefreshTotal walks the records and adds each unselected detail row into m_BdTotal. Through
' AddToTotalByZeirit it also adds the row into the shared list g_TotalByZeirit, which is keyed by
' tax rate and category code, and it writes running subtotals into CA1–CA4 rows. CalcNebiki runs
' before CalcDenpyoZei, so per-rate slip tax is computed on discounted amounts, and the labels are
' filled last. When totals exceed eleven digits or overflow, ZeroClearWhenOverFlow zeroes the
' edited record and the totals are rebuilt.
Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports FarPoint.Win
Imports System.Reflection
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region " 定数定義 "
#End Region

#Region " メンバー定義 "
#End Region

#Region " コントロール定義 "
#End Region

#Region " 計上額集計関連 "

    ''' <summary>
    ''' 各項目集計
    ''' </summary>
    ''' <remarks></remarks>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        ' Returns 0 on success and -100 when a total leaves ±99,999,999,999 or an
        ' OverflowException occurs. It keeps -255 when any other exception is caught. PI_FirstRow
        ' is the first spread row of the record just edited; when it is given, an overflow clears
        ' that record and recomputes.
        Dim RtnVal As Integer = -255
        Dim strMsg As String = ""
        Dim i As Integer, intLastRow As Integer
        Dim blnSENTAKU As Boolean, blnMEISAI_KBN As Boolean
        Dim strKanjoKmkCd As String
        Dim cval_GENKA As Decimal, cval_KIN As Decimal
        Dim intZeiritsu As Integer
        Dim cval_SIIREZEI As Decimal, cval_TEKIYOZEI As Decimal, cval_HIMUKE_GAKU As Decimal
        Dim blnKeisanOK_Flg As Boolean
        Dim strKazeiKbn As String
        ' Running subtotals of cost, amount and foreign amount. The UTI set restarts after every
        ' unselected CA1–CA4 row, but the SOTO set restarts only after CA3/CA4 rows, giving inner
        ' and outer subtotals.
        Dim cval_UTI_GENKA As Decimal = 0, cval_UTI_KIN As Decimal = 0, cval_UTI_GAIKA As Decimal = 0
        Dim cval_SOTO_GENKA As Decimal = 0, cval_SOTO_KIN As Decimal = 0, cval_SOTO_GAIKA As Decimal = 0

        Try

            ' The per-rate list is emptied and m_BdTotal reinitialised before summing, so each
            ' call rebuilds the totals from the grid instead of adding to earlier results.
            m_BdTotal.Initialize()      '合計領域初期化
            MDL_Main.g_TotalByZeirit.Clear()    '税率別集計初期化
            intLastRow = spd1_Main.RowCount - 1
            '追加行がある場合は除く
            If m_GamenKyoka.RowAdd = True Then
                ' The trailing record used for adding lines occupies DanSuu rows and is left out
                ' of the sums.
                intLastRow = intLastRow - m_SpdInfo.DanSuu
            End If
            ' Steps one record at a time, and the bound is the first row of the last record. E.g.
            ' with DanSuu 2, RowCount 6 and no add row, intLastRow is 5 and the bound is 4, so i =
            ' 0, 2, 4; with an add row, intLastRow becomes 3 and i = 0, 2.
            For i = 0 To intLastRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                '-----------------------------------------------------------------------
                ' スプレッドから取得
                '-----------------------------------------------------------------------
                blnSENTAKU = GetCellValue_Boolean(spd1_Main, i + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu)
                ' Fld(n).Dan is the row offset inside the record and Fld(n).Retu the column, so
                ' every cell is addressed from the record's first row i.
                blnMEISAI_KBN = GetCellValue_Boolean(spd1_Main, i + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu)
                ' Fld(32) decides whether the record is a CA1–CA4 subtotal row or an ordinary
                ' detail row.
                strKazeiKbn = GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu)

                Select Case strKazeiKbn
                    Case "CA1", "CA2"
                        ' An unselected subtotal row counts as a line and shows the amounts
                        ' accumulated since the last reset. A selected one shows zeros and leaves
                        ' the running sums untouched. E.g. detail amounts 100 and 200 followed by
                        ' a CA1 row show 300 there and restart the inner sum.
                        If blnSENTAKU = False Then
                            m_BdTotal.LineCnt += 1
                            'Line可能数集計
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, cval_UTI_GENKA, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, cval_UTI_KIN, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, cval_UTI_GAIKA, False)
                            cval_UTI_GENKA = 0      '0クリア
                            cval_UTI_KIN = 0        '0クリア
                            cval_UTI_GAIKA = 0      '0クリア
                        Else
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, 0, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, 0, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, 0, False)
                        End If

                    Case "CA3", "CA4"
                        If blnSENTAKU = False Then
                            m_BdTotal.LineCnt += 1
                            'Line可能数集計
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, cval_SOTO_GENKA, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, cval_SOTO_KIN, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, cval_SOTO_GAIKA, False)
                            ' CA3/CA4 rows show the outer sums and reset both sets. Continuing the
                            ' example, a further detail of 50 followed by a CA3 row shows 350.
                            cval_UTI_GENKA = 0      '0クリア
                            cval_UTI_KIN = 0        '0クリア
                            cval_UTI_GAIKA = 0      '0クリア
                            cval_SOTO_GENKA = 0     '0クリア
                            cval_SOTO_KIN = 0       '0クリア
                            cval_SOTO_GAIKA = 0     '0クリア
                        Else
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, 0, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, 0, False)
                            SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, 0, False)
                        End If

                    Case Else
                        ' Selected detail rows are skipped entirely. Unselected ones count in
                        ' LineCnt even when blnMEISAI_KBN is True, but only those with it False
                        ' add amounts.
                        If blnSENTAKU = False Then
                            m_BdTotal.LineCnt += 1
                            'Line可能数集計
                            If blnMEISAI_KBN = False Then
                                '取得データ
                                cval_GENKA = GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu)       '原価額
                                cval_KIN = GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu)                 '金額
                                intZeiritsu = GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(35).Dan, m_SpdInfo.Fld(35).Retu)                                     '税率
                                cval_SIIREZEI = GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(37).Dan, m_SpdInfo.Fld(37).Retu)    '税抜額
                                cval_TEKIYOZEI = GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)    '消費税額
                                cval_HIMUKE_GAKU = GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)      '外貨金額
                                ' strKazeiKbn is overwritten with Fld(34), and this value, not
                                ' Fld(32), becomes the per-rate grouping code; the Fld(24) string
                                ' is passed as the entry's name.
                                strKazeiKbn = GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(34).Dan, m_SpdInfo.Fld(34).Retu)    '課税区分
                                strKanjoKmkCd = GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu)

                                With m_BdTotal
                                    .GENKA += cval_GENKA        '原価額
                                    .KIN += cval_KIN            '金額
                                    .ZEIOFF += cval_SIIREZEI    '税抜額
                                    .ZEI += cval_TEKIYOZEI      '消費税額
                                    .GAI_KIN += cval_HIMUKE_GAKU      '外貨金額
                                End With
                                '税率別合計処理
                                Call AddToTotalByZeirit(strKazeiKbn, strKanjoKmkCd, intZeiritsu, cval_KIN, cval_SIIREZEI, cval_TEKIYOZEI)
                                '内訳
                                cval_UTI_GENKA += cval_GENKA        '計上
                                ' The same row amounts feed both running subtotal sets, so the
                                ' inner and outer subtotals stay consistent.
                                cval_UTI_KIN += cval_KIN            '計上
                                cval_UTI_GAIKA += cval_HIMUKE_GAKU        '計上
                                cval_SOTO_GENKA += cval_GENKA       '計上
                                cval_SOTO_KIN += cval_KIN           '計上
                                cval_SOTO_GAIKA += cval_HIMUKE_GAKU       '計上
                            End If
                        End If

                End Select
            Next


            '値引額があればそれを引いた値を計算する
            If txtNebiki.Value <> 0 Then Call CalcNebiki()
            '伝票消費税額のセット
            Call CalcDenpyoZei()

            ' By here CalcNebiki has folded the discount into g_TotalByZeirit, and CalcDenpyoZei
            ' has set each entry's IKKATUZEI from those discounted amounts. CalcNebiki is skipped
            ' when the discount is 0, or when it is Nothing, because the comparison then yields
            ' Nothing, which If treats as False. The labels below depend on this order.
            With m_BdTotal
                'UIへラベルセット
                Call SetNumericLabelText(lblInpKinSum, .KIN)
                Call SetNumericLabelText(lblGokeiGaika, .GAI_KIN)
                'コントロールへ表示
                With txtZeiSum      '伝票消費税額(税率別の一括税額を表示する)
                    ' The displayed slip tax is the sum of each rate's rounded bulk tax, not of
                    ' the line taxes.
                    .Value = 0
                    For i = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    .Modified = False
                End With

                'ラベルコントロールへ表示
                Call SetNumericLabelText(lblZeiOffGokeiKin, .KIN + .KIN_Neb)

                txtZeiSum.ReadOnly = True
                txtZeiSum.SideButtons(0).Enabled = True

                ' Only the slip-level and detail-level external tax modes add the bulk tax on top.
                ' E.g. KIN 10,000, KIN_Neb -1,000 and bulk tax 900 give 9,900 in those modes and
                ' 9,000 in any other.
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        '伝票外税の場合

                        Dim cval_ALL_Zei As Decimal = 0
                        For i = 0 To g_TotalByZeirit.Count - 1
                            cval_ALL_Zei += g_TotalByZeirit(i).IKKATUZEI
                        Next

                        Call SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb + cval_ALL_Zei)
                    Case Else
                        Call SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb)
                End Select

                ' Gross profit is the tax-exclusive total after discount minus cost.
                Call SetNumericLabelText(lblArariGak, .ZEIOFF + .ZEIOFF_Neb - .GENKA)

                Dim intArariRitu As Integer = 0
                ' The rate divides by the pre-discount ZEIOFF, and the ZEIOFF check avoids
                ' division by zero. E.g. ZEIOFF 1,000, ZEIOFF_Neb -100 and GENKA 600 give profit
                ' 300 and rate 300*100/1000 = 30.
                If (.KIN + .KIN_Neb) <> 0 AndAlso .ZEIOFF <> 0 Then
                    intArariRitu = COM07_RoundDecimal(((.ZEIOFF + .ZEIOFF_Neb - .GENKA) * 100) / .ZEIOFF, 0, Com07_RoundKbn.UpDown, False)
                End If
                Call SetNumericLabelText(lblArariRitu, intArariRitu)

                ' The flag ends True only when GENKA or KIN lies outside ±99,999,999,999, so True
                ' here means out of range and leads to -100.
                blnKeisanOK_Flg = True
                With m_BdTotal
                    If -99999999999 <= .GENKA AndAlso .GENKA <= 99999999999 _
                    AndAlso -99999999999 <= .KIN AndAlso .KIN <= 99999999999 Then
                        blnKeisanOK_Flg = False
                    End If
                End With

                If blnKeisanOK_Flg = True Then
                    RtnVal = -100       '処理落チェック 変更があった場合は画面処理クリア時にクリア(0)する
                Else
                    RtnVal = 0
                End If
            End With
        Catch ex As OverflowException
            ' Decimal overflow anywhere in the Try block is handled like an out-of-range total.
            RtnVal = -100
        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names RefreshTotal and its
            ' class, and RtnVal stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' After an overflow, the edited record's numeric cells are zeroed and the totals
            ' rebuilt by a nested call without PI_FirstRow, so that call cannot clear or recurse
            ' again. Its return value is discarded, and this call still returns -100.
            If RtnVal = -100 Then
                strMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    Call RefreshTotal()
                End If
            End If
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' 計算済みの値を税率別の配列に加算する
    ''' </summary>
    ''' <param name="PI_KazeiUriCd">課税売上区分</param>
    ''' <param name="PI_KazeiUriRm">課税売上名称</param>
    ''' <param name="PI_Zeirit">税率</param>
    ''' <param name="PI_Kin">売上額</param>
    ''' <param name="PI_Zeioff">税抜額</param>
    ''' <param name="PI_LineZei">消費税額</param>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String,
                                    ByVal PI_KazeiUriRm As String,
                                    ByVal PI_Zeirit As Integer,
                                    ByVal PI_Kin As Decimal,
                                    ByVal PI_Zeioff As Decimal,
                                    ByVal PI_LineZei As Decimal)


        ' Merges one detail row into g_TotalByZeirit, keyed by the pair of tax rate and
        ' PI_KazeiUriCd. PI_KazeiUriRm is stored only when the entry is created. E.g. rows (10, A,
        ' 1000), (10, A, 500) and (8, A, 200) leave two entries, with KIN 1500 and 200.
        Dim strMsg As String = ""
        Dim intIdx As Integer = -1

        Try
            ' Linear search for the first entry matching both rate and code; intIdx stays -1 when
            ' there is none.
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If g_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso g_TotalByZeirit(i).KAZEI_CD = PI_KazeiUriCd Then
                        intIdx = i
                        Exit For
                    End If
                Next
            End If

            Dim typWork As New typTotalByZeirit
            If intIdx = -1 Then
                '見つからない場合
                typWork.Initialize()
                '新規追加
                typWork.ZEIRIT = PI_Zeirit
                typWork.KAZEI_CD = PI_KazeiUriCd
                typWork.KAZEI_RM = PI_KazeiUriRm

                typWork.KIN = PI_Kin
                typWork.ZEIOFF = PI_Zeioff
                typWork.ZEI = PI_LineZei
                g_TotalByZeirit.Add(typWork)
            Else
                '見つかった場合
                typWork = g_TotalByZeirit.Item(intIdx)
                '加算
                typWork.KIN += PI_Kin
                typWork.ZEIOFF += PI_Zeioff
                typWork.ZEI += PI_LineZei
                g_TotalByZeirit.Item(intIdx) = typWork
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 税率別の伝票消費税額を計算する
    ''' </summary>
    ''' <param name="blnHasuuOnly">端数のみ再計算する場合True</param>
    Private Sub CalcDenpyoZei(Optional ByVal blnHasuuOnly As Boolean = False)

        ' For every rate entry, sets IKKATUZEI to the slip-level tax, rounded to whole units by
        ' the flag m_Toksk.TAX_HSU_FL. It sets HasuuZei to the difference between that tax and the
        ' summed line taxes ZEI.
        Dim strMsg As String = ""
        Dim cval_IkkatuZei As Decimal = 0
        Dim cval_LineZei As Decimal = 0
        Dim cval_HasuuZei As Decimal = 0

        Try
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim typWork As New typTotalByZeirit
                    typWork = g_TotalByZeirit(i)
                    If blnHasuuOnly = False Then
                        Select Case m_Target.TAX_PROC_FL
                            ' A tax-inclusive slip extracts the tax from the gross, e.g. KIN 1,100
                            ' at rate 10 gives 1100*10/110 = 100.
                            Case genmTaxProcFl.DenUti
                                '伝票内税
                                cval_IkkatuZei = typWork.KIN * typWork.ZEIRIT / (100 + typWork.ZEIRIT)
                            ' Detail-level external tax takes the summed line taxes as the bulk
                            ' tax, so HasuuZei is only whatever the rounding changes.
                            Case genmTaxProcFl.DenMeisaiSoto
                                cval_IkkatuZei = typWork.ZEI
                            ' All other modes treat KIN as tax-exclusive, e.g. KIN 1,000 at rate
                            ' 10 gives 100.
                            Case Else
                                cval_IkkatuZei = typWork.KIN * typWork.ZEIRIT / 100
                        End Select
                    Else
                        ' With blnHasuuOnly, the existing bulk tax is kept (rounded again) and
                        ' only the difference is refreshed. E.g. IKKATUZEI 100 against line taxes
                        ' 98 gives HasuuZei 2.
                        cval_IkkatuZei = typWork.IKKATUZEI
                    End If
                    cval_LineZei = typWork.ZEI
                    cval_IkkatuZei = COM07_RoundDecimal(cval_IkkatuZei, 0, m_Toksk.TAX_HSU_FL, False)
                    cval_HasuuZei = cval_IkkatuZei - cval_LineZei
                    typWork.IKKATUZEI = cval_IkkatuZei
                    typWork.HasuuZei = cval_HasuuZei
                    g_TotalByZeirit(i) = typWork
                Next
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 値引額を税率別に按分して集計する
    ''' </summary>
    Private Sub CalcNebiki()

        ' Spreads the txtNebiki discount across the rate entries in proportion to each entry's KIN
        ' within m_BdTotal.KIN. It then splits each share into tax-exclusive and tax parts and
        ' adds them to the entry and to m_BdTotal's _Neb fields. m_BdTotal.KIN itself is
        ' unchanged, which is why RefreshTotal adds KIN_Neb separately.
        Dim strMsg As String = ""
        Dim typWork As New typTotalByZeirit
        Dim cval_KinSum As Decimal = 0
        Dim cval_Ritu As Decimal = 0
        Dim cval_NebSum As Decimal = 0
        Dim cval_Sagaku As Decimal = 0

        Try
            If g_TotalByZeirit.Count > 0 Then
                cval_KinSum = m_BdTotal.KIN
                '税率別の按分
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    typWork.Initialize()
                    typWork = g_TotalByZeirit(i)
                    ' The ratio is rounded to four decimals, e.g. 2,000 of 3,000 gives 0.6667.
                    ' With a zero total, cval_Ritu stays 0, every share is 0, and the whole
                    ' discount reaches the first entry through the remainder step.
                    If cval_KinSum <> 0 Then
                        cval_Ritu = COM07_RoundDecimal(typWork.KIN / cval_KinSum, 4, Com07_RoundKbn.UpDown, False)
                    End If
                    typWork.KIN_Neb = COM07_RoundDecimal(txtNebiki.Value.Value * cval_Ritu, 0, Com07_RoundKbn.UpDown, False)
                    cval_NebSum += typWork.KIN_Neb
                    g_TotalByZeirit(i) = typWork
                Next
                '按分の差額は先頭に加算
                If cval_NebSum <> txtNebiki.Value.Value Then
                    cval_Sagaku = txtNebiki.Value.Value - cval_NebSum
                    typWork.Initialize()
                    typWork = g_TotalByZeirit(0)
                    typWork.KIN_Neb += cval_Sagaku
                    g_TotalByZeirit(0) = typWork
                End If
                '値引額の税計算
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    typWork.Initialize()
                    typWork = g_TotalByZeirit(i)
                    ' AutoCalc_LineZei receives the entry's discount share, tax mode, rounding
                    ' flag and rate, together with the entry's ZEIOFF_Neb and ZEI_Neb fields. The
                    ' values in those fields are then added into the entry's ZEIOFF and ZEI and
                    ' into m_BdTotal, so CalcDenpyoZei later taxes the discounted amounts.
                    AutoCalc_LineZei(typWork.KIN_Neb, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, CInt(typWork.ZEIRIT), typWork.ZEIOFF_Neb, typWork.ZEI_Neb)
                    typWork.KIN += typWork.KIN_Neb
                    typWork.ZEIOFF += typWork.ZEIOFF_Neb
                    typWork.ZEI += typWork.ZEI_Neb
                    m_BdTotal.KIN_Neb += typWork.KIN_Neb
                    m_BdTotal.ZEIOFF_Neb += typWork.ZEIOFF_Neb
                    m_BdTotal.ZEI_Neb += typWork.ZEI_Neb
                    g_TotalByZeirit(i) = typWork
                Next
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' オーバーフロー時に該当行の数値項目を0クリアする
    ''' </summary>
    ''' <param name="PI_FirstRow">該当行の先頭行</param>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        ' Zeroes the numeric cells of the record whose first row is PI_FirstRow. These include
        ' Fld(18), Fld(20) and Fld(16), which RefreshTotal sums, so the following recalculation no
        ' longer includes the overflowing values. Fld(9) and Fld(10) are cleared only when
        ' gunyUSE_IRISU_CASE is Ari.
        With m_SpdInfo
            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0, False)
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, 0, False)
            End If
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0, False)
        End With

    End Sub
#End Region

End Class
