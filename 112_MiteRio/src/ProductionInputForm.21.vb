' Keeps the detail sheet spd1_Main consistent. Each detail entry spans m_SpdInfo.DanSuu sheet
' rows, and each cell is found as the entry's first row plus the field's Dan offset, in the
' field's Retu column. SpdSetCellState_OneLine sets which cells of one entry can be edited, based
' on values already in that entry. SpdReNumber and RefreshTotal both step through the entries
' DanSuu rows at a time, skip entries whose field 0 checkbox is set, and leave out the last block
' when row adding is allowed. The AutoCalc routines multiply, round and range-check values,
' returning 0 through their ByRef output on overflow. All routines except ZeroClearWhenOverFlow
' catch errors and report them in a message box from Finally instead of rethrowing.
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '固定値

    ''' <summary>
    ''' スプレッドのセルの状態を設定する
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        ' Collects error text; Finally shows a message box only when this is non-empty, so errors
        ' are reported once and never rethrown to the caller.
        Dim wMsg As String = ""
        Dim wHinmCd As String               '品目コード
        Dim wInputHinmCd As String
        Dim wSouko As String                '倉庫コード
        Dim wLotFl As FKDef.genmLotFl             'ロットFL
        Dim wZaikoYouhi As FKDef.genmZaikoYouhi    '在庫要否
        Dim wGenkaHou As FKDef.genmGenkaHou       '原価方法

        Try
            ' PI_FirstRow must be an entry's first sheet row; for example, with PI_FirstRow 6 and
            ' a field whose Dan is 1, the cell read or set is on row 7 in that field's Retu
            ' column.
            With m_SpdInfo
                '固定項目の取得
                SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu)
                ' Field 22 and field 2 each hold an item code. Whether field 2 is blank picks the
                ' main branch below, and field 22 alone is compared with "A11".
                wHinmCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)
                wInputHinmCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu)
                wSouko = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)
                ' The integers in fields 25, 28 and 29 are cast straight to the enums. A value no
                ' enum member matches still casts without error and simply fails every equality
                ' test below.
                wLotFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu), FKDef.genmLotFl)
                wZaikoYouhi = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu), FKDef.genmZaikoYouhi)
                wGenkaHou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu), FKDef.genmGenkaHou)

                '常に入力が必要
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, True)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, True)
                spd1_Main.Cells(PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu).Locked = False
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, True)

                ' With field 2 blank, fields 7 and 9 to 17 are all locked, and only the item-code
                ' cells are opened.
                If Trim(wInputHinmCd) = "" Then

                    ' A field 22 value of exactly "A11" opens field 2 and locks fields 3 and 4.
                    ' Any other value, blank included, does the reverse.
                    If wHinmCd = "A11" Then
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                    Else
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                    End If
                    ' Field 5 is locked here only when warehouse use is Ari; otherwise its
                    ' editable state is left as it was before this call.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then                                '倉庫コード
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)
                    End If
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                Else

                    ' With an item code present, fields 2 to 4 and 9 to 15 open unconditionally.
                    ' Fields 5 and 7 are changed only in the "A11" branch below; otherwise they
                    ' keep their earlier state.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)
                    '移動平均の場合入力不可にする
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wGenkaHou <> FKDef.genmGenkaHou.SoukoMovingAvg)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, wGenkaHou <> FKDef.genmGenkaHou.SoukoMovingAvg)

                    If wHinmCd = "A11" Then  '品目コード

                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then                                        '倉庫コード
                            ' When warehouse use is Ari, field 5 is editable only if the stock
                            ' requirement is Need.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, (wZaikoYouhi = FKDef.genmZaikoYouhi.Need)) '在庫要否が要の場合入力可能
                        End If

                        ' Field 7 opens only for lot-managed entries that already have a non-blank
                        ' field 5. wSouko was read at the start, so a warehouse typed afterwards
                        ' takes effect only when this method runs again.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, (wLotFl = FKDef.genmLotFl.Lot) AndAlso (wSouko.Trim <> ""))
                    End If
                End If

            End With

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method's own frame, so the message ends with
            ' this class and method name.
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 明細行の行番号を振り直す
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SpdReNumber()
        Dim wMsg As String = ""
        Dim lastRow As Integer
        Dim wNo As Integer = 0

        Try
            'spdの最終行Noを取得
            lastRow = spd1_Main.RowCount - 1
            ' When row adding is allowed, the last DanSuu rows form a total block and are
            ' excluded. With 13 rows and DanSuu 3, lastRow goes from 12 to 9.
            If m_GamenKyoka.RowAdd Then lastRow -= m_SpdInfo.DanSuu                 '行追加の場合は合計行を無視

            With m_SpdInfo
                ' The loop visits each entry's first row. With lastRow 9 and DanSuu 3, the upper
                ' bound is 7, so i is 0, 3 and 6: three entries covering rows 0 to 8.
                For i As Integer = 0 To lastRow - .DanSuu + 1 Step .DanSuu
                    ' An entry with field 0 set gets a blank header and does not advance wNo, so
                    ' the other entries are numbered 1, 2, 3 with no gaps. Only the entry's first
                    ' header row is written.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu) = True Then
                        spd1_Main.RowHeader.Cells(i, 0).Value = ""
                    Else
                        wNo += 1
                        spd1_Main.RowHeader.Cells(i, 0).Value = wNo
                    End If
                Next

            End With

        Catch ex As Exception
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    '''合計（件数・金額・純アルコール量）の再計算と金額・単価の表示
    ''' </summary>
    ''' <returns>0:正常終了、0以外:エラー、または警告</returns>
    ''' <remarks></remarks>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer
        ' Starting at -255 means a general exception leaves this value as the result, so the
        ' caller can tell it apart from success (0) and overflow (-100).
        Dim wRC As Integer = -255
        Dim wMsg As String = ""

        Try
            ' m_BdTotal is reset first, so each call recomputes the totals from the sheet instead
            ' of adding to earlier sums.
            m_BdTotal.Initialize()
            Dim wI As Integer
            Dim wRowLast As Integer
            Dim wKIN As Decimal
            Dim wJUR As Decimal
            Dim wTanka As Decimal
            Dim wOverFlow As Boolean

            'spdの最終行Noを取得
            wRowLast = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then wRowLast -= m_SpdInfo.DanSuu            '行追加の場合は合計行を無視

            With m_SpdInfo
                For wI = 0 To wRowLast - .DanSuu + 1 Step .DanSuu
                    ' Only entries with field 0 False count: LineCnt goes up by one, field 17 is
                    ' added to KIN and field 15 to JUR.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, wI + .Fld(0).Dan, .Fld(0).Retu) = False Then
                        SpdComm.GetCellValue_String(spd1_Main, wI + .Fld(10).Dan, .Fld(10).Retu)
                        wKIN = SpdComm.GetCellValue_Decimal(spd1_Main, wI + .Fld(17).Dan, .Fld(17).Retu)      '金額
                        wJUR = SpdComm.GetCellValue_Decimal(spd1_Main, wI + .Fld(15).Dan, .Fld(15).Retu)      '純アルコール量
                        SpdComm.GetCellValue_Decimal(spd1_Main, wI + .Fld(12).Dan, .Fld(12).Retu)
                        SpdComm.GetCellValue_Decimal(spd1_Main, wI + .Fld(16).Dan, .Fld(16).Retu)

                        m_BdTotal.LineCnt += 1
                        m_BdTotal.KIN += wKIN
                        m_BdTotal.JUR += wJUR
                    End If
                Next

                '単価計算
                If lblGTankaFl.Text = "K" Then   '純アル単価の場合
                    wTanka = If(txtJur.Value = 0, 0, CDec(Com07.COM07_RoundDecimal(m_BdTotal.KIN / txtJur.Value.Value, FK01.gKetaTANKA_SYOSU_CALC, m_Target.KNG_HSU_FL, False)))
                Else
                    wTanka = If(txtSur.Value = 0, 0, CDec(Com07.COM07_RoundDecimal(m_BdTotal.KIN / txtSur.Value.Value, FK01.gKetaTANKA_SYOSU_CALC, m_Target.KNG_HSU_FL, False)))
                End If

                ' The amount label and unit price are shown before the range check, so
                ' out-of-range totals are still displayed.
                SetNumericLabelText(KinLabel, m_BdTotal.KIN)
                txtTanka.Value = wTanka

                wOverFlow = False
                ' An amount beyond ±99,999,999,999 (11 digits) or pure alcohol beyond ±9,999,999
                ' (7 digits) gives -100, the same code as an OverflowException from the Decimal
                ' arithmetic.
                If m_BdTotal.KIN < -99999999999D OrElse 99999999999D < m_BdTotal.KIN Then
                    wOverFlow = True
                End If
                If m_BdTotal.JUR < -9999999D OrElse 9999999D < m_BdTotal.JUR Then
                    wOverFlow = True
                End If

                If wOverFlow Then
                    '明細合計がオーバーフロー
                    wRC = -100
                Else
                    '正常出力
                    wRC = 0
                End If
            End With

        Catch OverFlowEx As OverflowException
            'オーバーフロー
            wRC = -100

        Catch ex As Exception
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name

        Finally
            ' On overflow, this message replaces any other text. When an entry row was passed,
            ' that entry's numeric fields are zeroed and the totals recomputed with -1, so the
            ' inner call cannot recurse again. This call still returns -100.
            If wRC = -100 Then                  'オーバーフロー
                wMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal(-1)
                End If
            End If
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns 0 on success, -100 on overflow, or -255 after any other error.
        Return wRC
    End Function

    ''' <summary>
    ''' オーバーフロー時に、明細に入ってた数値を0にする
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        ' Sets fields 11, 12, 14, 15, 16 and 17 of the entry to 0, leaving field 13 unchanged.
        ' This routine has no Try, so any exception passes to its caller.
        With m_SpdInfo
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0, False)       '純アル量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0, False)       '金額
        End With
    End Sub

    ''' <summary>
    ''' 所要数量の自動計算
    ''' </summary>
    ''' <param name="PI_PrdSur">生産数量</param>
    ''' <param name="PI_KouseiSur">構成数量</param>
    ''' <param name="PO_Sur">所要数量</param>
    ''' <remarks></remarks>
    Private Sub AutoCalc_Sur(ByVal PI_PrdSur As Decimal _
                            , ByVal PI_KouseiSur As Decimal _
                            , ByRef PO_Sur As Decimal)
        ' On any outcome PO_Sur is assigned after the Try block, so the caller always gets a
        ' value: the rounded product, or 0 after overflow or an error.
        Dim wMsg As String = ""
        Dim wOF As Boolean = False      'オーバーフローフラグ
        Dim wCalcSur As Decimal = 0

        Try
            ' The product is rounded to gKetaSUR_SYOSU_CALC decimals with UpDown rounding; for
            ' example, 120 × 0.25 gives 30. A product outside the Decimal range throws
            ' OverflowException, caught below.
            wCalcSur = Com07.COM07_RoundDecimal(PI_PrdSur * PI_KouseiSur, FK01.gKetaSUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)     '生産数量×構成数量

            ' Results beyond ±9,999,999 count as overflow, matching the 7-digit limit on field
            ' values elsewhere in this class.
            If -9999999D > wCalcSur OrElse wCalcSur > 9999999D Then        'オーバーフロー発生
                wOF = True
            End If

        Catch OverFlowEx As OverflowException
            wOF = True          'オーバーフロー
        Catch ex As Exception
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name
        Finally
            ' On overflow the output is forced to 0 and the user is asked to re-enter both inputs.
            ' Any general exception text is overwritten by this message.
            If wOF = True Then          'オーバーフロー
                wCalcSur = 0
                wMsg = "所要数量の自動計算でオーバーフローしました。" & vbCrLf _
                    & "生産数量、構成数量を再入力して下さい。"
            End If

            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        PO_Sur = wCalcSur
    End Sub

    ''' <summary>
    ''' 純アルコール量の自動計算
    ''' </summary>
    ''' <param name="PI_PrdSur">生産数量</param>
    ''' <param name="PI_KouseiJur">アルコール度数</param>
    ''' <param name="PO_Jur">純アルコール量</param>
    ''' <remarks></remarks>
    Private Sub AutoCalc_Jur(ByVal PI_PrdSur As Decimal _
                            , ByVal PI_KouseiJur As Decimal _
                            , ByRef PO_Jur As Decimal)
        Dim wMsg As String = ""
        Dim wOF As Boolean = False      'オーバーフローフラグ
        Dim wCalcJur As Decimal = 0

        Try
            ' Same rounding and ±9,999,999 limit as AutoCalc_Sur, but using gKetaJUR_SYOSU_CALC
            ' decimals for production quantity times alcohol strength.
            wCalcJur = Com07.COM07_RoundDecimal(PI_PrdSur * PI_KouseiJur, FK01.gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)     '生産数量×アルコール度数

            If -9999999D > wCalcJur OrElse wCalcJur > 9999999D Then        'オーバーフロー発生
                wOF = True
            End If

        Catch OverFlowEx As OverflowException
            wOF = True          'オーバーフロー
        Catch ex As Exception
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name
        Finally
            ' No message is set, so a 0 output is the only sign of overflow to the caller. A
            ' general exception still shows its own message.
            If wOF = True Then          'オーバーフロー
                wCalcJur = 0
                '呼び出し元でメッセージ出したいため、ここでは設定しない
            End If

            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        PO_Jur = wCalcJur
    End Sub

    ''' <summary>
    ''' 金額の自動計算
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoCalc_Kin(ByVal PI_Sur As Decimal _
                             , ByVal PI_Jur As Decimal _
                             , ByVal PI_GTankaFl As String _
                             , ByVal PI_Tanka As Decimal _
                             , ByVal PI_KngHsuFl As FKDef.genmKngHsuFl _
                             , ByRef PO_Kin As Decimal)
        Dim wMsg As String = ""
        Dim wOF As Boolean = False      'オーバーフローフラグ
        Dim wCalcKingaku As Decimal = 0

        Try
            ' When PI_GTankaFl is "K" the price multiplies pure alcohol; otherwise it multiplies
            ' quantity. The result is rounded to a whole number with PI_KngHsuFl as the mode.
            ' Example: quantity 3.5 at price 101 gives 353.5 before rounding.
            If PI_GTankaFl = "K" Then       '単価区分が純アルコールの場合、単価×数量(純アル量)
                wCalcKingaku = Com07.COM07_RoundDecimal(PI_Jur * PI_Tanka, 0, PI_KngHsuFl, True)     '純アル量×単価
            Else
                wCalcKingaku = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)     '所要数量×単価
            End If

            ' Amounts beyond ±99,999,999,999 count as overflow, the same 11-digit limit
            ' RefreshTotal applies to the summed amount.
            If -99999999999D > wCalcKingaku OrElse wCalcKingaku > 99999999999D Then        'オーバーフロー発生
                wOF = True
            End If

        Catch OverFlowEx As OverflowException
            wOF = True          'オーバーフロー
        Catch ex As Exception
            Dim wFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & wFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                    & wFrame.GetMethod.Name
        Finally
            ' On overflow PO_Kin becomes 0 and the user is asked to re-enter quantity and price.
            ' Any general exception text is replaced by this message.
            If wOF = True Then          'オーバーフロー
                wCalcKingaku = 0
                wMsg = "払出金額の自動計算でオーバーフローしました。" & vbCrLf _
                    & "所要数量、払出単価を再入力して下さい。"
            End If

            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        PO_Kin = wCalcKingaku
    End Sub

End Class
