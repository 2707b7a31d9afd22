' Partial form code that keeps the detail spreadsheet and the slip totals consistent: it numbers
' the visible records, rewrites each record's 伝区 to match the header's GENKAKE_FL, and rebuilds
' the totals. RefreshTotal drives the totals path. It clears m_BdTotal and g_TotalByZeirit, then
' passes every record not flagged in Fld(0) through AddToTotalByZeirit, which keeps one group per
' tax rate and KAZEI_CD. Next it may spread the txtNebiki amount over those groups with
' CalcNebiki, and it lets CalcDenpyoZei compute each group's slip-level tax before writing the
' labels. Each record spans m_SpdInfo.DanSuu spreadsheet rows, so every loop steps by DanSuu and
' reads a field at the record's first row plus Fld(n).Dan. Errors are shown in a message box
' naming the failing method, except in SpdReplaceDenku_ForGenkakeFlChanging, which returns its
' message to the caller.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "メンバー定義"

    'スプレッド関連

#End Region

#Region "コントロール定義"

#End Region

#Region "スプレッドの表示を再採番します。"
    ''' <summary>
    ''' スプレッドの表示を再採番します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SpdReNumber()
        ' A non-empty message here after the Try block is the only signal that the Finally block
        ' should show a dialog.
        Dim strErrMsg As String = ""

        Dim lngRow As Integer
        Dim lngLastRow As Integer
        Dim intNo As Integer = 0

        Try

            '行数を取得

            lngLastRow = spd1_Main.RowCount - 1

            '追加行がある場合は最終行を含めない
            If m_GamenKyoka.RowAdd Then
                ' When rows may be added, the last DanSuu rows form the empty input record, so
                ' numbering stops before it.
                lngLastRow = lngLastRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' lngRow is always the first physical row of a record. For example, RowCount 10,
                ' DanSuu 2 and RowAdd on give lngLastRow 7, so the loop visits 0, 2, 4 and 6 and
                ' skips rows 8–9.
                For lngRow = 0 To (lngLastRow - .DanSuu + 1) Step .DanSuu
                    '選択列に値があるか確認
                    '20240610
                    If SpdComm.GetCellValue_Boolean(spd1_Main, lngRow + .Fld(0).Dan, .Fld(0).Retu) Then '.Fld(0)が"選択"

                        ' Records whose Fld(0) cell is True get a blank header and do not consume
                        ' a number, so the numbers stay consecutive over the other records.
                        spd1_Main.RowHeader.Cells(lngRow, 0).Value = ""
                    Else

                        ' The number is written only on the record's first physical row; the other
                        ' DanSuu−1 rows keep their headers.
                        intNo = intNo + 1
                        spd1_Main.RowHeader.Cells(lngRow, 0).Value = intNo
                    End If

                Next

            End With

        Catch ex As Exception
            ' Frame 0 is this method itself, so the dialog shows the declaring type and the name
            ' of the method that failed.
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame

            objCurrentMethod = objTrace.GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objCurrentMethod.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


#Region "スプレッド表示を取得： 伝区を置き換え"
    ''' <summary>
    ''' スプレッドの伝区を現掛区分に合わせて置き換えます。
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 ｛0以外:異常終了｝</returns>
    ''' <remarks></remarks>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer
        ' Assigning the function name presets the result, so any path that leaves without an
        ' explicit Return, including the Catch block, reports −255.
        SpdReplaceDenku_ForGenkakeFlChanging = -255

        Try
            Dim lastRow As Integer = spd1_Main.RowCount - 1

            Dim rowIndex As Integer
            With m_SpdInfo
                ' Unlike SpdReNumber, this loop also visits the trailing input record, so the
                ' sheet's last record must also hold a 伝区 that the Select accepts.
                For rowIndex = 0 To lastRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    Dim denku As String = SpdComm.GetCellValue_String(spd1_Main, rowIndex + .Fld(39).Dan, .Fld(39).Retu)  '伝区

                    Dim denkuIdx As Integer

                    ' Codes are grouped by their last digit, and GENKAKE_FL picks the middle
                    ' digit: Cash gives 2x, Mae gives 3x, and anything else gives 1x. For example,
                    ' "531" with Cash becomes "521", and with any other value outside Cash and Mae
                    ' it becomes "511".
                    Select Case denku
                        Case "510", "520", "530" : Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash : denku = "520"
                                Case FKDef.genmGenKakeFl.Mae : denku = "530"
                                Case Else : denku = "510"
                            End Select
                        Case "511", "521", "531" : Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash : denku = "521"
                                Case FKDef.genmGenKakeFl.Mae : denku = "531"
                                Case Else : denku = "511"
                            End Select
                        Case "512", "522", "532" : Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash : denku = "522"
                                Case FKDef.genmGenKakeFl.Mae : denku = "532"
                                Case Else : denku = "512"
                            End Select
                        Case "513", "523", "533" : Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash : denku = "523"
                                Case FKDef.genmGenKakeFl.Mae : denku = "533"
                                Case Else : denku = "513"
                            End Select
                        ' 590 and 591 are kept as they are, but they still go through the master
                        ' lookup below.
                        Case "590", "591"
                            '分類見出区分だった場合
                        Case Else
                            ' An unknown code stops the whole pass immediately, and records
                            ' already visited keep the codes written to them.
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                        "表示中の伝票の明細に予期しない伝区「" & denku & "」が設定されています。"
                            Return -255
                    End Select

                    ' The index must point into m_Denku because the same index supplies DENKU_RM
                    ' below; −1 means the code has no master record.
                    denkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, denku)
                    If denkuIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                    "伝区マスタに伝区コード＝" & denku & "のレコードがありません。"
                        Return -255
                    End If

                    ' The code and the matching DENKU_RM in Fld(3) are written together, so the
                    ' short name shown always follows the rewritten code.
                    SpdComm.SetCellValue_String(spd1_Main, rowIndex + .Fld(39).Dan, .Fld(39).Retu, denku, False)
                    SpdComm.SetCellValue_String(spd1_Main, rowIndex + .Fld(3).Dan, .Fld(3).Retu, m_Denku(denkuIdx).DENKU_RM, False)
                Next
            End With

            Return 0
        Catch ex As Exception
            ' The exception text plus the method identity goes back through PO_ErrMsg, and the
            ' result stays at the preset −255.
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame
            objCurrentMethod = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        objCurrentMethod.GetMethod().Name
        End Try
    End Function
#End Region

#Region "合計データの再集計処理"
    ''' <summary>
    ''' 合計データの再集計を行います。
    ''' </summary>
    ''' <param name="PI_FirstRow">変更された行</param>
    ''' <returns>0:正常終了 -100:桁溢れ</returns>
    ''' <remarks></remarks>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        ' Return statements update this value, and the Finally block reads it to detect the
        ' overflow result −100.
        RefreshTotal = -255

        Dim myErrMsg As String = ""

        Dim blnIsOverflow As Boolean
        Try

            '伝票計データの初期化
            m_BdTotal.Initialize()

            'ｸﾞﾛｰﾊﾞﾙ領域の内容をクリア
            g_TotalByZeirit.Clear()

            Dim lngRow As Integer
            Dim lngLastRow As Integer
            '対象行の行数を取得
            lngLastRow = spd1_Main.RowCount - 1
            '追加行がある場合は最終行を含めない
            If m_GamenKyoka.RowAdd Then
                ' The empty input record at the bottom is left out of the totals, just as
                ' SpdReNumber leaves it out.
                lngLastRow = lngLastRow - m_SpdInfo.DanSuu
            End If

            Dim dmlGenka As Decimal
            Dim dmlKin As Decimal
            Dim intZeirit As Integer
            Dim dmlSyouhizeiOffsetKin As Decimal
            Dim dmlZei As Decimal
            Dim WK_aGaika As Decimal
            Dim strZeiKazeiUriCd As String
            Dim strZeiKazeiUriRm As String



            '全行の金額及び税額等を集計
            With m_SpdInfo
                ' Only records whose Fld(0) cell is False are counted; flagged records add nothing
                ' to any total or tax group.
                For lngRow = 0 To (lngLastRow - .DanSuu + 1) Step .DanSuu

                    If Not SpdComm.GetCellValue_Boolean(spd1_Main, lngRow + .Fld(0).Dan, .Fld(0).Retu) Then
                        dmlGenka = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(31).Dan, .Fld(31).Retu)
                        dmlKin = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(25).Dan, .Fld(25).Retu)
                        intZeirit = SpdComm.GetCellValue_Integer(spd1_Main, lngRow + .Fld(42).Dan, .Fld(42).Retu)
                        dmlSyouhizeiOffsetKin = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(44).Dan, .Fld(44).Retu)
                        dmlZei = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(45).Dan, .Fld(45).Retu)
                        WK_aGaika = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(21).Dan, .Fld(21).Retu)
                        strZeiKazeiUriCd = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(41).Dan, .Fld(41).Retu)
                        strZeiKazeiUriRm = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(30).Dan, .Fld(30).Retu)

                        With m_BdTotal
                            .LineCnt += 1
                            .GENKA += dmlGenka
                            .KIN += dmlKin
                            .ZEIOFF += dmlSyouhizeiOffsetKin
                            .ZEI += dmlZei
                            .GAI_KIN += WK_aGaika
                        End With

                        ' Besides the slip totals, each record is also filed under its tax-rate
                        ' and KAZEI_CD group, and the later tax and discount steps work only on
                        ' those groups.
                        Call AddToTotalByZeirit(strZeiKazeiUriCd, strZeiKazeiUriRm, intZeirit, dmlKin, dmlSyouhizeiOffsetKin, dmlZei)
                    End If

                Next

                ' The discount is spread only when txtNebiki has a non-zero value, and this runs
                ' before CalcDenpyoZei so that each group's KIN already includes its share of the
                ' discount.
                If Not (txtNebiki.Value Is Nothing) AndAlso txtNebiki.Value <> 0 Then CalcNebiki()

                ' False makes CalcDenpyoZei recompute each group's tax from its amounts instead of
                ' re-rounding the IKKATUZEI values already stored.
                CalcDenpyoZei(False)

                With m_BdTotal

                    Call SetNumericLabelText(lblInpKinSum, .KIN)
                    Call SetNumericLabelText(lblGokeiGaika, .GAI_KIN)

                    ' The displayed tax is the sum of the per-group slip-level IKKATUZEI values,
                    ' not m_BdTotal.ZEI. Clearing Modified marks the value as produced by code.
                    txtZeiSum.Value = 0
                    For i As Integer = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    txtZeiSum.Modified = False

                    ' m_BdTotal.KIN holds line amounts only, while CalcNebiki puts the discount in
                    ' KIN_Neb, so the two are added for display.
                    Call SetNumericLabelText(lblZeiOffGokeiKin, .KIN + .KIN_Neb)
                    txtZeiSum.ReadOnly = True

                    Select Case m_Target.TAX_PROC_FL
                        Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                            ' The field stays read-only in every case; only its side button is
                            ' enabled, and only when two or more rate groups exist under DenSoto
                            ' or DenMeisaiSoto.
                            If g_TotalByZeirit.Count > 1 Then
                                txtZeiSum.ReadOnly = True
                                txtZeiSum.SideButtons(0).Enabled = True
                            End If
                    End Select
                    Select Case m_Target.TAX_PROC_FL
                        Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                            ' cw repeats the tax sum shown in txtZeiSum, because for these two
                            ' modes the total is shown with tax added.
                            Dim cw As Decimal = 0.0

                            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                                cw += g_TotalByZeirit(i).IKKATUZEI
                            Next

                            Call SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb + cw)
                        Case Else
                            Call SetNumericLabelText(lblGokeiKin, .KIN + .KIN_Neb)
                    End Select


                    ' Gross profit uses the tax-excluded amount, including the discount part,
                    ' minus GENKA. For example, ZEIOFF 1000, ZEIOFF_Neb −100 and GENKA 600 show
                    ' 300.
                    Call SetNumericLabelText(lblArariGak, .ZEIOFF + .ZEIOFF_Neb - .GENKA)

                    Dim percent As Integer = 0
                    ' The divisor is ZEIOFF without the discount, so the guard checks it for zero.
                    ' With the example above, (900 − 600) × 100 / 1000 gives 30 percent, rounded
                    ' to a whole number.
                    If .KIN + .KIN_Neb <> 0 AndAlso .ZEIOFF <> 0 Then
                        percent = Com07.COM07_RoundDecimal((((.ZEIOFF + .ZEIOFF_Neb) - .GENKA) * 100) / .ZEIOFF, 0, Com07.Com07_RoundKbn.UpDown, False)
                    End If
                    Call SetNumericLabelText(lblArariRitu, percent)

                End With


                ' The limits allow 11 integer digits, ±99,999,999,999; only GENKA and KIN are
                ' checked.
                blnIsOverflow = True

                With m_BdTotal
                    If (-99999999999D <= .GENKA AndAlso .GENKA <= 99999999999D) _
                     AndAlso (-99999999999D <= .KIN AndAlso .KIN <= 99999999999D) Then

                        blnIsOverflow = False
                    End If
                End With
                If blnIsOverflow Then
                    Return -100
                Else
                    Return 0
                End If
            End With

        Catch exOFE As OverflowException
            ' A Decimal overflow during summing is treated like an out-of-range total.
            Return -100
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame

            objCurrentMethod = objTrace.GetFrame(0)
            myErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objCurrentMethod.GetMethod().Name

        Finally
            ' When the result is −100 and a changed row was given, that row is cleared through
            ' ZeroClearWhenOverFlow and the totals are rebuilt once.
            If RefreshTotal = -100 Then
                myErrMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    Call ZeroClearWhenOverFlow(PI_FirstRow)
                    ' Passing −1 keeps the nested call from clearing or recursing again, even if
                    ' it also overflows.
                    Call RefreshTotal(-1)
                End If
            End If
            If myErrMsg <> "" Then
                MessageBox.Show(myErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "メインシートの内容を消費税率毎に集計"
    '============================================================================================
    '   処理概要：メインシートの入力内容から消費税毎に集計を行う
    ' 
    '   注意事項：
    ' 
    '============================================================================================
    ''' <summary>
    ''' 入力データから消費税毎の集計を行います。
    ''' </summary>
    ''' <param name="PI_KazeiUriCd">課税売区分コード</param>
    ''' <param name="PI_KazeiUriRm">課税売区分略名</param>
    ''' <param name="PI_Zeirit">消費税率</param>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_Zeioff">税抜金額</param>
    ''' <param name="PI_LineZei">消費税額</param>
    ''' <remarks></remarks>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, _
                                   ByVal PI_KazeiUriRm As String, _
                                   ByVal PI_Zeirit As Integer, _
                                   ByVal PI_Kin As Decimal, _
                                   ByVal PI_Zeioff As Decimal, _
                                   ByVal PI_LineZei As Decimal)

        ' intIdx stays −1 unless the search finds the group.
        Dim myErrMsg As String = ""
        Dim intIdx As Integer = -1

        Try
            Dim typ消費税別 As typTotalByZeirit

            ' 既に明細内に指定された税率・課税売区分コードの組み合わせがある場合、明細のインデックスを取得
            If g_TotalByZeirit.Count > 0 Then
                ' The search is linear and the key is the pair (ZEIRIT, KAZEI_CD), so the same
                ' rate with a different KAZEI_CD forms its own group.
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If g_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso _
                        g_TotalByZeirit(i).KAZEI_CD = PI_KazeiUriCd Then
                        intIdx = i
                        Exit For
                    End If
                Next
            End If

            ' 新たに集計用ワーク情報に集計明細を追加
            typ消費税別 = New typTotalByZeirit
            ' A new group takes KAZEI_RM from the first record with that key; later records add
            ' only amounts.
            If intIdx = -1 Then
                '新規追加
                typ消費税別.Initialize()

                typ消費税別.ZEIRIT = PI_Zeirit
                typ消費税別.KAZEI_CD = PI_KazeiUriCd
                typ消費税別.KAZEI_RM = PI_KazeiUriRm

                typ消費税別.KIN = PI_Kin
                typ消費税別.ZEIOFF = PI_Zeioff
                typ消費税別.ZEI = PI_LineZei

                g_TotalByZeirit.Add(typ消費税別)
            Else
                '既に存在するものに追加
                typ消費税別 = g_TotalByZeirit(intIdx)

                typ消費税別.KIN += PI_Kin
                typ消費税別.ZEIOFF += PI_Zeioff
                typ消費税別.ZEI += PI_LineZei

                ' The element is read, changed, and stored back at the same index, so the list
                ' holds the new sums.
                g_TotalByZeirit(intIdx) = typ消費税別
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame

            objCurrentMethod = objTrace.GetFrame(0)
            myErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objCurrentMethod.GetMethod().Name

        Finally
            If myErrMsg <> "" Then
                MessageBox.Show(myErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "伝票全体の消費税額を計算"

    '============================================================================================
    '   処理概要：消費税率別の消費税額を計算する
    ' 
    '   注意事項：
    ' 
    '============================================================================================
    Private Sub CalcDenpyoZei(Optional ByVal blnHasuuOnly As Boolean = False)
        ' A non-empty message is the only thing that makes the Finally block show the error
        ' dialog.
        Dim myErrMsg As String = ""

        Dim Outzei As Decimal = 0
        Dim Zeioff As Decimal = 0
        Dim HasuuZei As Decimal = 0

        Try

            If g_TotalByZeirit.Count > 0 Then
                For intIdx As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim typ消費税別 As New typTotalByZeirit
                    typ消費税別 = g_TotalByZeirit(intIdx)

                    ' With blnHasuuOnly set, the stored IKKATUZEI is only rounded again and
                    ' HasuuZei is recomputed against it, instead of deriving the tax from KIN.
                    If Not blnHasuuOnly Then
                        Select Case m_Target.TAX_PROC_FL
                            ' Tax-inclusive: the tax is taken out of the amount. For example, KIN
                            ' 1100 at rate 10 gives 1100 × 10 / 110 = 100.
                            Case FKDef.genmTaxProcFl.DenUti
                                '内税
                                Outzei = (typ消費税別.KIN * typ消費税別.ZEIRIT) / (100 + typ消費税別.ZEIRIT)

                            ' Under DenMeisaiSoto the slip tax starts as the sum of the line
                            ' taxes, so HasuuZei comes only from the rounding below.
                            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                                '明細外税
                                Outzei = (typ消費税別.ZEI)
                            ' All other modes charge tax on the group amount. For example, KIN 999
                            ' at rate 10 gives 99.9 before rounding.
                            Case Else
                                Outzei = (typ消費税別.KIN * typ消費税別.ZEIRIT) / 100
                        End Select
                    Else

                        '端数を見る場合、項目が逆転するため
                        Outzei = typ消費税別.IKKATUZEI
                    End If

                    ' Zeioff holds the group's summed line tax (ZEI), not a tax-excluded amount.
                    Zeioff = typ消費税別.ZEI

                    '税計算
                    Outzei = Com07.COM07_RoundDecimal(Outzei, 0, CType(m_Toksk.TAX_HSU_FL, Com07.Com07_RoundKbn), False)

                    '端数
                    HasuuZei = Outzei - Zeioff

                    ' HasuuZei is the gap between the rounded slip tax and the line taxes. For
                    ' example, 99.9 rounded up to 100 against line taxes of 99 leaves 1.
                    typ消費税別.IKKATUZEI = Outzei
                    typ消費税別.HasuuZei = HasuuZei

                    g_TotalByZeirit(intIdx) = typ消費税別

                Next

            End If
            Return
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame

            objCurrentMethod = objTrace.GetFrame(0)
            myErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objCurrentMethod.GetMethod().Name

        Finally
            If myErrMsg <> "" Then
                MessageBox.Show(myErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "明細の集計データにてねびきデータを再集計"
    ''' <summary>
    ''' Spreads the txtNebiki amount over the rate groups in proportion to their KIN, gives the
    ''' rounding remainder to group 0, then adds each share's tax-excluded amount and tax to the
    ''' groups and to m_BdTotal's *_Neb fields.
    ''' </summary>
    Private Sub CalcNebiki()
        Dim myErrMsg As String = ""
        Dim typ消費税別 As New typTotalByZeirit
        Dim outHasuuSum As Decimal = 0.0    '端数
        Dim outNebiki As Decimal = 0

        Dim HasuuSumKin As Decimal = 0.0
        Dim HasuuSumKin2 As Decimal = 0.0

        Try

            If g_TotalByZeirit.Count > 0 Then


                ' The shares are based on m_BdTotal.KIN before any discount, so this must run
                ' after all records are summed and before the group KIN values are changed below.
                HasuuSumKin = m_BdTotal.KIN

                For intIdx = 0 To g_TotalByZeirit.Count - 1

                    typ消費税別.Initialize()

                    'ねびき
                    typ消費税別 = g_TotalByZeirit(intIdx)

                    ' When the total is 0, outHasuuSum stays 0 for every group, every share is 0,
                    ' and the whole discount falls to group 0 through the remainder step.
                    If HasuuSumKin <> 0 Then
                        outHasuuSum = Com07.COM07_RoundDecimal(typ消費税別.KIN / HasuuSumKin, 4, Com07.Com07_RoundKbn.UpDown, False)
                    End If

                    ' The share ratio is rounded to 4 decimals and the amount to a whole number.
                    ' For example, with three groups of 1000 each, the ratio is 0.3333 and 100 ×
                    ' 0.3333 = 33.33.
                    typ消費税別.KIN_Neb = Com07.COM07_RoundDecimal(txtNebiki.Value.Value * outHasuuSum, 0, Com07.Com07_RoundKbn.UpDown, False)

                    HasuuSumKin2 += typ消費税別.KIN_Neb

                    g_TotalByZeirit(intIdx) = typ消費税別

                Next

                ' Rounding can leave the shares short or over. If each of the three shares above
                ' comes out as 33, the sum is 99, and the missing 1 is added to group 0, giving
                ' 34.
                If HasuuSumKin2 <> txtNebiki.Value.Value Then

                    outNebiki = txtNebiki.Value.Value - HasuuSumKin2

                    typ消費税別.Initialize()

                    ' Group 0 is the group created by the first counted record, so it absorbs the
                    ' whole remainder.
                    typ消費税別 = g_TotalByZeirit(0)

                    typ消費税別.KIN_Neb += outNebiki

                    g_TotalByZeirit(0) = typ消費税別

                End If

                ' The second pass needs the final KIN_Neb of every group, including the remainder,
                ' so it cannot be merged with the first.
                For intIdx = 0 To g_TotalByZeirit.Count - 1

                    '消費税計算

                    typ消費税別.Initialize()

                    typ消費税別 = g_TotalByZeirit(intIdx)


                    'ねびき後消費税計算
                    AutoCalc_LineZei(typ消費税別.KIN_Neb, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL,
                                typ消費税別.ZEIRIT, typ消費税別.ZEIOFF_Neb, typ消費税別.ZEI_Neb)

                    ' The values left in ZEIOFF_Neb and ZEI_Neb after AutoCalc_LineZei are folded
                    ' into the group amounts, so CalcDenpyoZei taxes the discounted group.
                    ' m_BdTotal keeps them apart, which is why RefreshTotal adds KIN and KIN_Neb.
                    typ消費税別.KIN += typ消費税別.KIN_Neb
                    typ消費税別.ZEIOFF += typ消費税別.ZEIOFF_Neb
                    typ消費税別.ZEI += typ消費税別.ZEI_Neb

                    '消費税別データに反映

                    m_BdTotal.KIN_Neb += typ消費税別.KIN_Neb
                    m_BdTotal.ZEIOFF_Neb += typ消費税別.ZEIOFF_Neb
                    m_BdTotal.ZEI_Neb += typ消費税別.ZEI_Neb

                    g_TotalByZeirit(intIdx) = typ消費税別
                Next

            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objCurrentMethod As StackFrame

            objCurrentMethod = objTrace.GetFrame(0)
            myErrMsg = ex.Message() & vbCrLf & vbCrLf &
                objCurrentMethod.GetMethod().ReflectedType.ToString() & vbCrLf &
                objCurrentMethod.GetMethod().Name

        Finally
            If myErrMsg <> "" Then
                MessageBox.Show(myErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
