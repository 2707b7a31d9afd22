' Recomputes and displays the totals area of a spreadsheet entry form, renumbers its row headers,
' and rewrites each detail record's Denku code to match m_Target.GENKAKE_FL. Each record spans
' m_SpdInfo.DanSuu sheet rows, and a field is read at the record's first row plus Fld(n).Dan, in
' column Fld(n).Retu. RefreshTotal drives the totals: it resets m_BdTotal and the shared list
' g_TotalByZeirit, adds each normal record through AddToTotalByZeirit, runs CalcNebiki only when
' there is a nonzero discount, and then runs CalcDenpyoZei. Most methods show errors in a message
' box from their Finally block instead of rethrowing; SpdReplaceDenku_ForGenkakeFlChanging instead
' returns the text through PO_ErrMsg.
Imports FarPoint

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' スプレッドの行番号を再描画する
    ''' </summary>
    ''' <history>
    '''     2020.12.02      '20.12v1対応（デモ要望№33対応）
    ''' </history>
    Private Sub SpdReNumber()

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(SpdReNumber)

        Dim strErrMsg As String = ""
        ' Running number written to the row headers; it advances only for normal records, so total
        ' rows leave no gap in the numbering.
        Dim UTIGN_NO As Integer = 0

        Try


            Dim lngRowMax = spd1_Main.RowCount - 1
            ' When RowAdd is on, the last DanSuu rows are left out of the range; the same
            ' deduction is made in RefreshTotal.
            If m_GamenKyoka.RowAdd Then
                lngRowMax -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Steps one record block at a time. Example: RowCount 9, DanSuu 3, RowAdd on gives
                ' lngRowMax 5 and an upper bound of 3, so blocks start at rows 0 and 3. With
                ' RowAdd off the bound is 6 and row 6 is included. An empty sheet gives a negative
                ' bound and the loop does not run.
                For lngSpdRow = 0 To (lngRowMax - .DanSuu) + 1 Step .DanSuu
                    ' A True value in the Fld(0) cell marks the block as a total row, which gets a
                    ' blank header instead of a number.
                    If SpdComm.GetCellValue_Boolean(spd1_Main,
                                                    lngSpdRow + .Fld(0).Dan,
                                                    .Fld(0).Retu) Then
                        '合計行
                        spd1_Main.RowHeader.Cells(lngSpdRow, 0).Value = ""
                    Else
                        UTIGN_NO += 1
                        ' The number goes in the header of the block's first row only.
                        spd1_Main.RowHeader.Cells(lngSpdRow, 0).Value = UTIGN_NO
                    End If
                Next
            End With

        Catch ex As Exception

            ' The Catch builds the message from the exception text plus the reflected type and
            ' name of frame 0's method; Finally shows it only when it is non-empty.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' スプレッド明細内の原価掛区分の値（０：現金、１：掛け、２：前払）を、
    ''' 伝区コード（売上加工系410,412,413,420,422,423,430,432,433、在庫系490,491）に合わせて置換します。
    ''' </summary>
    ''' <history>
    '''     2021.05.27      新規（インボイス対応）
    ''' </history>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging( _
                                                ByRef PO_ErrMsg As String) As Integer

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(SpdReplaceDenku_ForGenkakeFlChanging)
        ' -255 remains the result on any early exit or exception; only a full pass over all blocks
        ' sets 0.
        SpdReplaceDenku_ForGenkakeFlChanging = -255

        Dim lngTaisyouMaxRow As Integer
        Dim lngSpdRow As Integer
        Dim strDenku As String
        Dim lngDenkuIdx As Integer

        Try

            ' The full row count is used here, without the RowAdd deduction, so the last block is
            ' visited as well.
            lngTaisyouMaxRow = spd1_Main.RowCount - 1

            With m_SpdInfo
                For lngSpdRow = 0 To (lngTaisyouMaxRow - .DanSuu) + 1 Step .DanSuu

                    strDenku = SpdComm.GetCellValue_String(spd1_Main, lngSpdRow + .Fld(38).Dan, .Fld(38).Retu)
                    ' Each group of three codes shares its last digit, and GENKAKE_FL selects the
                    ' middle digit: Cash gives 2, Mae gives 3, and any other value gives 1.
                    ' Example: "412" with Cash becomes "422", and "432" with any value other than
                    ' Cash or Mae becomes "412".
                    Select Case strDenku

                        Case "410", "420", "430"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strDenku = "420"
                                Case FKDef.genmGenKakeFl.Mae
                                    strDenku = "430"
                                Case Else
                                    strDenku = "410"
                            End Select

                        Case "412", "422", "432"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strDenku = "422"
                                Case FKDef.genmGenKakeFl.Mae
                                    strDenku = "432"
                                Case Else
                                    strDenku = "412"
                            End Select

                        Case "413", "423", "433"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strDenku = "423"
                                Case FKDef.genmGenKakeFl.Mae
                                    strDenku = "433"
                                Case Else
                                    strDenku = "413"
                            End Select

                        ' These codes stay as they are but still go through the master lookup
                        ' below, so the Fld(1) name is rewritten from the master.
                        Case "490", "491"
                            '明細行の伝区が在庫系のときは変更しない

                        Case Else
                            ' Processing stops at the first unknown code. Blocks before it keep
                            ' the values already written to them, and the result stays -255.
                            PO_ErrMsg = "システムエラーです。" & ControlChars.NewLine _
                                        & "表示中の伝票の明細に予期しない伝区「" & strDenku & "」が設定されています。"
                            Exit Function

                    End Select

                    ' A result of -1 means the code has no entry in m_Denku; any other value
                    ' indexes m_Denku for the name.
                    lngDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, strDenku)
                    If lngDenkuIdx = -1 Then
                        '伝区マスタに存在しない伝区は処理しない
                        PO_ErrMsg = "システムエラーです。" & ControlChars.NewLine _
                                    & "伝区マスタに伝区コード＝" & strDenku & "のレコードがありません。"
                        Exit Function

                    Else
                        ' The code and its DENKU_RM name are written together, so Fld(38) and
                        ' Fld(1) stay in step.
                        SpdComm.SetCellValue_String(spd1_Main,
                                                    lngSpdRow + .Fld(38).Dan, .Fld(38).Retu, strDenku, False)
                        SpdComm.SetCellValue_String(spd1_Main,
                                                    lngSpdRow + .Fld(1).Dan, .Fld(1).Retu, m_Denku(lngDenkuIdx).DENKU_RM, False)
                    End If

                Next
            End With

            SpdReplaceDenku_ForGenkakeFlChanging = 0

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                            & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                            & objStackFrame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 現在の明細から合計エリアをすべて再計算します
    ''' </summary>
    ''' <history>
    '''     2023.08.14      インボイス制度対応時追加
    ''' </history>
    ''' <history>
    '''     2022.01.17      '21.10v2対応（小数未対応商品の割戻し不具合対策）
    '''                     税別伝票の場合でも消費税プロ設定が「行端」(以降税プロ「明細の外」)の場合は行毎に明細税をあらたに計算
    ''' </history>
    ''' <history>
    '''     2021.05.12      '20.21v2対応 インボイス対応
    ''' </history>
    ''' <history>
    '''     2020.09.02      '20.18v1対応（デモ要望№13対応）
    ''' </history>
    Private Function RefreshTotal(Optional PI_FirstRow As Integer = -1) As Integer

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(RefreshTotal)
        ' The result is -255 on an unexpected exception, -100 on overflow and 0 on success; the
        ' Finally block tests for -100.
        RefreshTotal = -255

        Dim strErrMsg As String = ""
        Dim lngSoeji As Integer
        Dim decGengaTanka As Decimal
        Dim decKin As Decimal
        Dim decZeios As Decimal
        Dim decLineZei As Decimal
        Dim intZeirit As Integer
        Dim strSyouhinCd As String
        Dim strKazeiUriCd As String
        Dim decSagaku As Decimal

        Try

            '合計エリアを初期化
            m_BdTotal.Initialize()
            ' g_TotalByZeirit is rebuilt from empty on every call, and CalcNebiki and
            ' CalcDenpyoZei then read and update the entries in place.
            g_TotalByZeirit.Clear()

            '行ごとの値を合算
            Dim lngRowMax = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                lngRowMax -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Same block stepping as SpdReNumber. Total rows are skipped, so only normal
                ' records feed m_BdTotal and the per-rate groups.
                For lngSoeji = 0 To (lngRowMax - .DanSuu) + 1 Step .DanSuu

                    '合計行の場合は何もしない
                    If SpdComm.GetCellValue_Boolean(spd1_Main,
                                                        lngSoeji + .Fld(0).Dan,
                                                        .Fld(0).Retu) Then
                        '合計行

                    Else
                        '通常行

                        decGengaTanka = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                     lngSoeji + .Fld(23).Dan,
                                                                     .Fld(23).Retu)
                        decKin = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                              lngSoeji + .Fld(25).Dan,
                                                              .Fld(25).Retu)

                        ' The rate is read as an Integer and is used as a percentage in
                        ' CalcDenpyoZei, for example 10 for 10%.
                        intZeirit = SpdComm.GetCellValue_Integer(spd1_Main,
                                                                 lngSoeji + .Fld(41).Dan,
                                                                 .Fld(41).Retu)

                        decZeios = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                lngSoeji + .Fld(43).Dan,
                                                                .Fld(43).Retu)

                        decLineZei = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                  lngSoeji + .Fld(44).Dan,
                                                                  .Fld(44).Retu)

                        decSagaku = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                                 lngSoeji + .Fld(21).Dan,
                                                                 .Fld(21).Retu)

                        strKazeiUriCd = SpdComm.GetCellValue_String(spd1_Main,
                                                                    lngSoeji + .Fld(40).Dan,
                                                                    .Fld(40).Retu)

                        strSyouhinCd = SpdComm.GetCellValue_String(spd1_Main,
                                                                   lngSoeji + .Fld(31).Dan,
                                                                   .Fld(31).Retu)


                        '合計行へ値を代入
                        With m_BdTotal
                            ' The Fld(23) value is added to GENKA just as it is read, with no
                            ' further multiplication here.
                            .LineCnt += 1
                            .GENKA += decGengaTanka
                            .KIN += decKin
                            .ZEIOFF += decZeios
                            .ZEI += decLineZei
                            .GAI_KIN += decSagaku
                        End With


                        ' Groups the record by rate and by the Fld(40) code; the Fld(31) value is
                        ' passed in as the PI_KazeiUriRm argument.
                        AddToTotalByZeirit(strKazeiUriCd, strSyouhinCd, intZeirit, decKin, decZeios, decLineZei)

                    End If

                Next

            End With

            '値引きの額を再計算
            If txtNebiki.Value <> 0 Then CalcNebiki()

            ' Runs after the discount step because CalcNebiki adds each group's discount into its
            ' KIN and ZEI. Since the argument is False, the slip tax is recomputed from those
            ' amounts instead of reusing the previous IKKATUZEI.
            CalcDenpyoZei(False)

            With m_BdTotal

                SetNumericLabelText(lblInpKinSum, .KIN)
                SetNumericLabelText(lblGokeiGaika, .GAI_KIN)

                With txtZeiSum
                    '現在の税額合計値をクリア
                    .Value = 0
                    ' The displayed tax total is the sum of the rounded per-group IKKATUZEI
                    ' values, not m_BdTotal.ZEI.
                    For intRow As Integer = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(intRow).IKKATUZEI
                    Next
                    ' Modified is reset after the value is set from code, so the editor does not
                    ' report it as changed.
                    CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = False
                End With


                '伝票額合計の値をフォームに表示する
                SetNumericLabelText(lblZeiOffGokeiKin, .KIN + .KIN_Neb)

                '消費税込欄の読み取り専用制御
                CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).ReadOnly = True
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        ' The field stays read-only, but with two or more rate groups under these
                        ' tax modes its side button is enabled.
                        If g_TotalByZeirit.Count > 1 Then
                            CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).ReadOnly = True
                            txtZeiSum.SideButtons(0).Enabled = True
                        End If
                End Select

                '伝票額合計（税込）の値をフォームに表示する
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                        ' Under these two modes the grand total adds the slip-level tax to the
                        ' discounted amount; other modes show KIN + KIN_Neb only.
                        Dim lngTantou_IkkatuZeiSum As Decimal = 0
                        For intRow As Integer = 0 To g_TotalByZeirit.Count - 1
                            lngTantou_IkkatuZeiSum += g_TotalByZeirit(intRow).IKKATUZEI
                        Next

                        SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb + lngTantou_IkkatuZeiSum)

                    Case Else
                        SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb)

                End Select

                '粗利額
                SetNumericLabelText(lblArariGak, .ZEIOFF + .ZEIOFF_Neb - .GENKA)

                '粗利率の計算
                Dim intSyoriarari As Integer = 0
                ' The division uses ZEIOFF, and this guard keeps it from being zero. Example:
                ' ZEIOFF 1000, ZEIOFF_Neb -100 and GENKA 600 give (900 - 600) * 100 / 1000 = 30,
                ' which is rounded to 0 decimals.
                If (.KIN + .KIN_Neb) <> 0 AndAlso .ZEIOFF <> 0 Then
                    '粗利率の算出式変更
                    intSyoriarari = COM07_RoundDecimal(((.ZEIOFF + .ZEIOFF_Neb) - .GENKA) * 100 _
                                                            / .ZEIOFF _
                                                       , 0, Com07_RoundKbn.UpDown, False _
                                                      )
                End If

                SetNumericLabelText(lblArariRitu, intSyoriarari)

            End With

            '値のオーバーフローをチェック
            Dim blnOverFlow As Boolean = True
            With m_BdTotal
                ' GENKA and KIN must each lie within ±99,999,999,999; a value outside either range
                ' returns -100.
                If -99999999999D <= .GENKA AndAlso .GENKA <= 99999999999D Then
                    If -99999999999D <= .KIN AndAlso .KIN <= 99999999999D Then
                        blnOverFlow = False
                    End If
                End If
            End With

            If blnOverFlow = True Then
                RefreshTotal = -100
                Exit Function
            End If

            RefreshTotal = 0

        Catch ex As OverflowException

            ' An arithmetic overflow while summing is reported the same way as an out-of-range
            ' total.
            RefreshTotal = -100

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().Name

        Finally

            If RefreshTotal = -100 Then
                strErrMsg = "入力した数値が大きすぎます。"

                ' With a starting row, that row's values are zeroed and the totals are rebuilt.
                ' The call passes -1, so a second overflow does not recurse again. The recursive
                ' call runs before this call's own message is shown.
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal(-1)
                End If

            End If

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>消費税率、課税売上区分ごとの集計テーブルへ指定された伝票行の集計値を加算する</summary>
    ''' <history>
    '''     2021.10.20      税別伝票と非課税品を含むとき、非課税品の金額が消費税率別の集計に含まれる不具合対策
    ''' </history>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String,
                                   ByVal PI_KazeiUriRm As String,
                                   ByVal PI_Zeirit As Integer,
                                   ByVal PI_Kin As Decimal,
                                   ByVal PI_Zeioff As Decimal,
                                   ByVal PI_LineZei As Decimal)

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(AddToTotalByZeirit)

        Dim strErrMsg As String = ""
        Dim intFoundIdx As Integer = -1
        Dim typLine As typTotalByZeirit


        '新規追加か、既存の消費税率グループに加算かを判定
        Try

            ' Linear search over the groups; the list is built in the order in which each rate and
            ' code pair first appears.
            If g_TotalByZeirit.Count > 0 Then

                For intRow As Integer = 0 To g_TotalByZeirit.Count - 1
                    '20240125（消費税が現在の税率で計算されていた不具合対策）
                    If g_TotalByZeirit(intRow).ZEIRIT = PI_Zeirit AndAlso g_TotalByZeirit(intRow).KAZEI_CD = PI_KazeiUriCd Then
                        intFoundIdx = intRow
                        Exit For
                    End If
                Next

            End If

            '判定された処理方法に従って消費税率、課税売上区分ごとの集計テーブル(g_TotalByZeirit)へ加算
            typLine = New typTotalByZeirit
            ' Example: records (10%, code A, 1000), (8%, code A, 500) and (10%, code A, 200) give
            ' two groups, with KIN 1200 for 10% and 500 for 8%.
            If intFoundIdx = -1 Then

                '新規追加
                typLine.Initialize()
                typLine.ZEIRIT = PI_Zeirit
                typLine.KAZEI_CD = PI_KazeiUriCd
                typLine.KAZEI_RM = PI_KazeiUriRm
                typLine.KIN = PI_Kin
                typLine.ZEIOFF = PI_Zeioff
                typLine.ZEI = PI_LineZei

                g_TotalByZeirit.Add(typLine)

            Else
                '既存の消費税率グループに加算
                typLine = g_TotalByZeirit.Item(intFoundIdx)
                typLine.KIN += PI_Kin
                typLine.ZEIOFF += PI_Zeioff
                typLine.ZEI += PI_LineZei
                ' The entry is read, changed and stored back at its index. With a structure
                ' element, a change made only to the copy would not reach the list.
                g_TotalByZeirit(intFoundIdx) = typLine

            End If

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                                   & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' g_TotalByZeiritの金額や消費税から合計欄エリアの伝票消費税を再計算する
    ''' </summary>
    ''' <history>
    '''     2021.10.20      税別伝票と非課税品を含むとき、非課税品の金額が消費税率別の集計に含まれる不具合対策
    ''' </history>
    ''' <history>
    '''     2020.09.02      '20.18v1対応（デモ要望№13対応）
    ''' </history>
    Private Sub CalcDenpyoZei(Optional ByVal blnHasuuOnly As Boolean = False)

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(CalcDenpyoZei)
        Dim strErrMsg As String = ""

        Dim decZeiBase As Decimal = 0
        Dim decZei As Decimal = 0
        Dim decHasuuZei As Decimal = 0
        Dim typLine As typTotalByZeirit

        Try

            '消費税額再計算
            If g_TotalByZeirit.Count > 0 Then
                ' Each group gets its own rounding, so rounding differences are not carried from
                ' one rate to another.
                For intRow As Integer = 0 To g_TotalByZeirit.Count - 1
                    typLine = New typTotalByZeirit
                    typLine = g_TotalByZeirit.Item(intRow)

                    If blnHasuuOnly = False Then
                        Select Case m_Target.TAX_PROC_FL
                            Case FKDef.genmTaxProcFl.DenUti
                                ' Tax-included mode takes the tax out of the inclusive amount.
                                ' Example: KIN 1100 at 10 gives 1100 * 10 / 110 = 100.
                                decZeiBase = typLine.KIN * typLine.ZEIRIT / (100 + typLine.ZEIRIT)

                            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                                ' This mode uses the sum of the per-line taxes as the slip tax,
                                ' before rounding.
                                decZeiBase = typLine.ZEI

                            Case Else
                                ' All other modes charge tax on the amount. Example: KIN 1234 at
                                ' 10 gives 123.4, which is then rounded.
                                decZeiBase = typLine.KIN * typLine.ZEIRIT / 100

                        End Select
                    Else
                        ' With blnHasuuOnly set, the stored IKKATUZEI is only re-rounded, and the
                        ' rounding difference against ZEI is recomputed.
                        decZeiBase = typLine.IKKATUZEI
                    End If

                    decZei = typLine.ZEI
                    ' Rounds to whole units using the rounding mode taken from m_Toksk.TAX_HSU_FL.
                    decZeiBase = COM07_RoundDecimal(decZeiBase, 0, CType(m_Toksk.TAX_HSU_FL, Com07.Com07_RoundKbn), False)
                    ' The difference between the slip tax and the summed line tax. Example: slip
                    ' tax 100 against line tax 98 gives 2.
                    decHasuuZei = decZeiBase - decZei

                    typLine.IKKATUZEI = decZeiBase
                    typLine.HasuuZei = decHasuuZei
                    g_TotalByZeirit.Item(intRow) = typLine
                Next

            End If

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                    & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                                    & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' 値引きの額を合計欄エリアの消費税から再計算する
    ''' </summary>
    ''' <history>
    '''     2024.01.25      消費税が現在の税率で計算されていた不具合対策
    ''' </history>
    Private Sub CalcNebiki()

        Const THIS_METH_NAME As String = C_GAMEN_NAME & "." & NameOf(CalcNebiki)
        Dim strErrMsg As String = ""

        Dim typLine = New typTotalByZeirit
        Dim decZeinukiTotal As Decimal = 0
        Dim decSyouhinWariai As Decimal = 0
        Dim decNebikiSum As Decimal = 0
        Dim decSousaatei As Decimal = 0

        Try

            ' With no groups, nothing is distributed, and KIN_Neb in m_BdTotal stays as it was.
            If g_TotalByZeirit.Count > 0 Then

                ' The base for the ratio is the total before discount, because RefreshTotal calls
                ' this method before any discount is added.
                decZeinukiTotal = m_BdTotal.KIN

                For intRow As Integer = 0 To g_TotalByZeirit.Count - 1

                    'クリア
                    typLine.Initialize()

                    typLine = g_TotalByZeirit.Item(intRow)

                    ' When the total is zero the ratio stays 0, so every group gets 0 and the
                    ' remainder step below puts the whole discount on the first group.
                    If decZeinukiTotal <> 0 Then
                        ' Each group's share is its KIN divided by the total, rounded to 4
                        ' decimals. Example: 700 of 1000 gives 0.7000.
                        decSyouhinWariai = COM07_RoundDecimal(typLine.KIN / decZeinukiTotal, 4, Com07_RoundKbn.UpDown, False)
                    End If

                    ' Example: a discount of 100 spread over three equal groups gives a ratio of
                    ' 0.3333 and 33 each, so the sum is 99.
                    typLine.KIN_Neb = COM07_RoundDecimal(txtNebiki.Value.Value * decSyouhinWariai, 0, Com07_RoundKbn.UpDown, False)
                    decNebikiSum += typLine.KIN_Neb

                    g_TotalByZeirit.Item(intRow) = typLine
                    '↑20240125（消費税が現在の税率で計算されていた不具合対策）
                Next

                '合計値が値引き額と一致していない場合は先頭の消費税率の値引き額を増減する
                If decNebikiSum <> txtNebiki.Value.Value Then
                    ' The difference is added to the first group only. In the example above, the
                    ' first group becomes 34, and the groups again sum to the discount.
                    decSousaatei = txtNebiki.Value.Value - decNebikiSum
                    typLine.Initialize()
                    typLine = g_TotalByZeirit.Item(0)

                    typLine.KIN_Neb += decSousaatei
                    g_TotalByZeirit.Item(0) = typLine
                End If

                For intRow As Integer = 0 To g_TotalByZeirit.Count - 1

                    'クリア
                    typLine.Initialize()

                    typLine = g_TotalByZeirit.Item(intRow)

                    ' AutoCalc_LineZei is given each group's discount, the tax mode, the rounding
                    ' mode and the rate, together with the group's ZEIOFF_Neb and ZEI_Neb fields.
                    AutoCalc_LineZei(typLine.KIN_Neb, _
                                     m_Target.TAX_PROC_FL, _
                                     m_Toksk.TAX_HSU_FL, _
                                     CType(typLine.ZEIRIT, Integer), _
                                     typLine.ZEIOFF_Neb, _
                                     typLine.ZEI_Neb)

                    ' The discount parts are folded into the group's KIN, ZEIOFF and ZEI, which is
                    ' why CalcDenpyoZei must run after this method.
                    typLine.KIN += typLine.KIN_Neb
                    typLine.ZEIOFF += typLine.ZEIOFF_Neb
                    typLine.ZEI += typLine.ZEI_Neb

                    ' These totals are accumulated with +=, so they are correct only when
                    ' m_BdTotal was reset first, as RefreshTotal does.
                    m_BdTotal.KIN_Neb += typLine.KIN_Neb
                    m_BdTotal.ZEIOFF_Neb += typLine.ZEIOFF_Neb
                    m_BdTotal.ZEI_Neb += typLine.ZEI_Neb

                    g_TotalByZeirit.Item(intRow) = typLine

                Next

            End If

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                    & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                                    & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

End Class
