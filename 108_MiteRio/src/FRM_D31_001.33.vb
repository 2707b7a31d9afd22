' Keeps the slip-entry grid of the partial form FRM_D31_001 in step with its data. The grid stores
' each slip detail as a block of m_SpdInfo.DanSuu rows, and every loop here steps over those
' blocks. SpdReNumber and SpdReplaceDenku_ForGenkakeFlChanging rewrite row headers and
' slip-category cells in place. RefreshTotal adds up the undeleted blocks into m_BdTotal and into
' per-rate groups in g_TotalByZeirit through AddToTotalByZeirit. It then calls CalcDenpyoZei to
' work out slip-level tax for each group, and shows the results in the total labels and txtZeiSum;
' the order matters because CalcDenpyoZei only reads groups that are already filled.
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "変数"
    '=== 電票情報 ===

#End Region

#Region "関数：スプレッド再採番"
    ''' <summary>
    ''' スプレッドのタメ行を再採番する
    ''' </summary>
    Private Sub SpdReNumber()
        ' Stays empty unless the Catch fills it, so the Finally shows a warning only after a
        ' failure.
        Dim PW_ErrMsg$ = ""             'メッセージ
        Dim intLastRow%
        ' Running count of live blocks; deleted blocks do not advance it, so the numbers stay
        ' consecutive.
        Dim intTameNo% = 0

        Try
            intLastRow = Me.spd1_Main.RowCount - 1
            ' When rows may be added, the last DanSuu rows are the open entry block and are left
            ' unnumbered. For example, RowCount 8 with DanSuu 2 gives intLastRow 7 - 2 = 5.
            If m_GamenKyoka.RowAdd = True Then intLastRow = intLastRow - m_SpdInfo.DanSuu

            '削除行を再採番
            With m_SpdInfo
                ' The upper bound intLastRow - (DanSuu - 1) stops the loop at the start of the
                ' last whole block. With intLastRow 5 and DanSuu 2 the loop visits rows 0, 2 and
                ' 4.
                For ii = 0 To intLastRow - (.DanSuu - 1) Step .DanSuu
                    ' Field 0 is read as a Boolean delete mark. A marked block gets a blank
                    ' header, so live blocks stay numbered 1, 2, 3... For example, deleting the
                    ' second of three blocks shows 1, blank, 2.
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, ii + .Fld(0).Dan, .Fld(0).Retu) = True Then
                        '削除行
                        Me.spd1_Main.RowHeader.Cells(ii, 0).Value = ""
                    Else
                        intTameNo += 1
                        Me.spd1_Main.RowHeader.Cells(ii, 0).Value = intTameNo
                    End If
                Next
            End With

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method that failed.
            Dim objFrame As StackFrame = (New StackTrace).GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objFrame.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

#End Region

#Region "関数：スプレッドの伝区を置換（現金/掛/前払消込 入力時に伝区発生を考慮するため）"
    ''' <summary>
    ''' スプレッドの伝区を置換する
    ''' </summary>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer
        ' -255 is the failure result, returned as it stands on every early Return and when the
        ' Catch runs; only a full pass sets it to 0.
        Dim PW_Return% = -255
        Dim intSpdDanCntr% = 0
        Dim strDenkuCd$
        Dim intHoldDenkuIdx%

        Try

            With m_SpdInfo

                ' Unlike the other loops, this one runs to RowCount - 1 without removing an entry
                ' block, so every whole block in the grid is rewritten.
                For intSpdDanCntr = 0 To Me.spd1_Main.RowCount - 1 _
                                                        - (m_SpdInfo.DanSuu - 1) Step m_SpdInfo.DanSuu
                    strDenkuCd = SpdComm.GetCellValue_String(Me.spd1_Main _
                                                                , intSpdDanCntr + .Fld(38).Dan _
                                                                , .Fld(38).Retu)

                    ' Field 38 holds the slip-category code. Within each family (110/120/130,
                    ' 111/121/131, 112/122/132, 113/123/133) the last digit is kept, and the
                    ' middle digit is set from m_Target.GENKAKE_FL: Cash gives 2, Mae gives 3,
                    ' anything else gives 1. For example, 131 with Cash becomes 121.
                    Select Case strDenkuCd
                        Case "110", "120", "130"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    strDenkuCd = "120"
                                Case genmGenKakeFl.Mae
                                    strDenkuCd = "130"
                                Case Else
                                    strDenkuCd = "110"
                            End Select

                        Case "111", "121", "131"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    strDenkuCd = "121"
                                Case genmGenKakeFl.Mae
                                    strDenkuCd = "131"
                                Case Else
                                    strDenkuCd = "111"
                            End Select

                        Case "112", "122", "132"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    strDenkuCd = "122"
                                Case genmGenKakeFl.Mae
                                    strDenkuCd = "132"
                                Case Else
                                    strDenkuCd = "112"
                            End Select

                        Case "113", "123", "133"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    strDenkuCd = "123"
                                Case genmGenKakeFl.Mae
                                    strDenkuCd = "133"
                                Case Else
                                    strDenkuCd = "113"
                            End Select

                        ' These three codes do not depend on GENKAKE_FL, so they are kept as they
                        ' are but still looked up and rewritten below.
                        Case "114", "190", "191"

                        ' Any other code stops the pass with an error message. Blocks already
                        ' handled keep their new codes, because nothing is rolled back.
                        Case Else
                            'このメソッドを使用する画面定義側で不備発生
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "表示中の伝票の明細に予期しない伝区「" & strDenkuCd & "」が設定されています。"

                            ' The caller gets -255 and shows PO_ErrMsg itself; this function never
                            ' shows a message box.
                            Return PW_Return
                    End Select

                    '伝区頭出し
                    intHoldDenkuIdx = FK07_GetDenkuIdx(m_DenkuSir, strDenkuCd)
                    ' FK07_GetDenkuIdx gives -1 when m_DenkuSir has no entry for the code. That
                    ' entry is needed to supply the name written to field 3.
                    If intHoldDenkuIdx = -1 Then

                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                            "伝区マスタに伝区コード＝" & strDenkuCd & "のレコードがありません。"

                        Return PW_Return
                    End If

                    ' Code and name are written as a pair, field 38 first and then field 3 from
                    ' DENKU_RM, so the shown name matches the new code.
                    SpdComm.SetCellValue_String(Me.spd1_Main _
                                                , intSpdDanCntr + .Fld(38).Dan _
                                                , .Fld(38).Retu _
                                                , strDenkuCd _
                                                , False)

                    SpdComm.SetCellValue_String(Me.spd1_Main _
                                                , intSpdDanCntr + .Fld(3).Dan _
                                                , .Fld(3).Retu _
                                                , m_DenkuSir(intHoldDenkuIdx).DENKU_RM _
                                                , False)

                Next

            End With

            '正常終了
            PW_Return = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace).GetFrame(0)
            ' The caught exception also ends up in PO_ErrMsg, and PW_Return stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objFrame.GetMethod.Name

        End Try

        Return PW_Return

    End Function

#End Region

#Region "関数：合計処理"
    ''' <summary>
    ''' 表示している伝票の合計値を求める
    ''' </summary>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer
        Dim PSUBNAME As String = Reflection.MethodBase.GetCurrentMethod.Name '自身のサブルーチン名
        ' Returns RTN_OK when the total is within the allowed range. It returns -100 when the
        ' total is out of range or a Decimal overflow occurs, and keeps RTN_ERR on any other
        ' exception.
        Dim PW_Return As Integer = RTN_ERR              '関数戻り値 （0:正常終了／0以外:エラーコード）
        Dim PW_ErrMsg As String = ""                    'メッセージ
        Dim strDenkuCd As String                        '伝区コード
        Dim decBdKin As Decimal                         '金額（スプレッド読替）
        Dim intKazeiKbnSpd As Integer                   '課税区分（スプレッド読替）
        Dim decBdZei As Decimal                         '消費税（スプレッド読替）
        Dim decBdZeiOff As Decimal                      '税込額（スプレッド読替）
        Dim decBdGaiKin As Decimal                      '外貨金額（スプレッド読替）
        Dim intSpdRow As Integer                        'スプレッド行（0からカウント）
        Dim strZeirituCd As String
        Dim strKazeiUriCd As String

        Try
            '初期化
            m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()

            '-------------------------------
            'スプレッド情報から伝票情報取得
            '-------------------------------
            Dim intLastRow As Integer = Me.spd1_Main.RowCount - 1
            ' Leaves out the open entry block, the same way SpdReNumber does, so an unfinished new
            ' row is never added up.
            If m_GamenKyoka.RowAdd = True Then intLastRow = intLastRow - m_SpdInfo.DanSuu
            With m_SpdInfo

                For intSpdRow = 0 To intLastRow - (.DanSuu - 1) Step .DanSuu

                    '削除フラグ
                    Dim blnDeleRow = SpdComm.GetCellValue_Boolean(Me.spd1_Main _
                                                                , intSpdRow + .Fld(fldId.DelChk).Dan _
                                                                , .Fld(fldId.DelChk).Retu)

                    '伝区入力
                    strDenkuCd = SpdComm.GetCellValue_String(Me.spd1_Main _
                                                                , intSpdRow + .Fld(fldId.DENKU_CD).Dan _
                                                                , .Fld(fldId.DENKU_CD).Retu)

                    ' Deleted blocks are skipped completely. They add nothing to the counts, the
                    ' sums or the rate groups.
                    If Not blnDeleRow Then
                        '金額
                        decBdKin = SpdComm.GetCellValue_Decimal(Me.spd1_Main _
                                                                , intSpdRow + .Fld(fldId.KIN).Dan _
                                                                , .Fld(fldId.KIN).Retu)

                        '課税区分（スプレッド読替）
                        intKazeiKbnSpd = SpdComm.GetCellValue_Integer(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.ZEIRIT).Dan _
                                                                    , .Fld(fldId.ZEIRIT).Retu)

                        '消費税
                        decBdZei = SpdComm.GetCellValue_Decimal(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.ZEI).Dan _
                                                        , .Fld(fldId.ZEI).Retu)

                        '税込額
                        decBdZeiOff = SpdComm.GetCellValue_Decimal(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.ZEIOFF).Dan _
                                                        , .Fld(fldId.ZEIOFF).Retu)

                        '外貨金額
                        decBdGaiKin = SpdComm.GetCellValue_Decimal(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.GAI_KIN).Dan _
                                                        , .Fld(fldId.GAI_KIN).Retu)

                        '税率コード
                        strZeirituCd = SpdComm.GetCellValue_String(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.KAZEI_CD).Dan _
                                                        , .Fld(fldId.KAZEI_CD).Retu)

                        '課税売上コード
                        strKazeiUriCd = SpdComm.GetCellValue_String(Me.spd1_Main _
                                                        , intSpdRow + .Fld(fldId.KAZEI_RM).Dan _
                                                        , .Fld(fldId.KAZEI_RM).Retu)

                        ' Every live block adds to the overall count and sums, whatever its
                        ' category code.
                        m_BdTotal.LineCnt += 1
                        m_BdTotal.KIN += decBdKin
                        m_BdTotal.ZEIOFF += decBdZeiOff
                        m_BdTotal.ZEI += decBdZei
                        m_BdTotal.GAI_KIN += decBdGaiKin

                        ' Codes KAKE_DR, KAKE_CR, SIHA_KAKE_DR, SIHA_KAKE_CR and MAE_CR also add
                        ' to the Kake sub-totals, and MAE_DR adds to the Syokeihi sub-totals.
                        ' Other codes add only to the overall figures. The code is trimmed because
                        ' the cell text may carry padding.
                        Select Case strDenkuCd.Trim
                            Case KAKE_DR, KAKE_CR, SIHA_KAKE_DR, SIHA_KAKE_CR, MAE_CR
                                m_BdTotal.Kake_LineCnt += 1
                                ' A block counts as taxable here when its ZEIRIT-column value is
                                ' anything other than KAZEI_KBN_SPD.SotoKazei.
                                If intKazeiKbnSpd <> KAZEI_KBN_SPD.SotoKazei Then
                                    m_BdTotal.Kake_LineCnt_Kazei += 1
                                End If
                                m_BdTotal.Kake_KIN += decBdKin
                                m_BdTotal.Kake_ZEIOFF += decBdZeiOff
                                m_BdTotal.Kake_ZEI += decBdZei

                            Case MAE_DR
                                m_BdTotal.Syokeihi_LineCnt += 1
                                If intKazeiKbnSpd <> KAZEI_KBN_SPD.SotoKazei Then
                                    m_BdTotal.Syokeihi_LineCnt_Kazei += 1
                                End If
                                m_BdTotal.Syokeihi_KIN += decBdKin
                                m_BdTotal.Syokeihi_ZEIOFF += decBdZeiOff
                                m_BdTotal.Syokeihi_ZEI += decBdZei
                        End Select

                        ' The arguments are passed by position. The ZEIRIT-column integer becomes
                        ' the group's ZEIRIT, and the KAZEI_CD and KAZEI_RM column strings become
                        ' the group's KAZEI_CD and KAZEI_RM.
                        AddToTotalByZeirit(strDenkuCd, strZeirituCd, strKazeiUriCd, intKazeiKbnSpd, decBdKin _
                                                                                , decBdZeiOff, decBdZei)

                    End If

                Next

            End With

            ' Must run after the loop, because it turns each finished group in g_TotalByZeirit
            ' into IKKATUZEI, which the display below adds up.
            CalcDenpyoZei()

            '-------------------------
            '（２）伝票情報から合計情報取得
            '-------------------------
            With m_BdTotal
                SetNumericLabelText(Me.lblInpKinSum, .KIN)
                SetNumericLabelText(Me.lblGokeiGaika, .GAI_KIN)

                ' txtZeiSum shows the sum of IKKATUZEI over all groups. Modified is cleared so
                ' that the recalculated value is not taken as user input.
                Me.txtZeiSum.Value = 0
                For ii = 0 To g_TotalByZeirit.Count - 1
                    Me.txtZeiSum.Value += g_TotalByZeirit(ii).IKKATUZEI
                Next
                Me.txtZeiSum.Modified = False
                Me.txtZeiSum.ReadOnly = True


                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        ' With more than one rate group the single tax box cannot hold the
                        ' breakdown, so its first side button is enabled.
                        If g_TotalByZeirit.Count > 1 Then
                            Me.txtZeiSum.ReadOnly = True
                            Me.txtZeiSum.SideButtons(0).Enabled = True
                        End If
                End Select

                ' Only the two outside-tax modes add the slip tax to the grand total. In every
                ' other mode lblGokeiKin equals the net KIN. For example, KIN 1000 with IKKATUZEI
                ' 100 shows 1100 in outside-tax mode and 1000 otherwise.
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        Dim decTemp As Decimal = 0
                        For ii = 0 To g_TotalByZeirit.Count - 1
                            decTemp += g_TotalByZeirit(ii).IKKATUZEI
                        Next

                        SetNumericLabelText(Me.lblGokeiKin, .KIN + decTemp)
                    Case Else
                        SetNumericLabelText(Me.lblGokeiKin, .KIN)
                End Select

                Dim bReturn As Boolean = True

                '金額が許容範囲内なら正常終了
                If (-FKDef.GC_KIN_MAX <= .KIN AndAlso .KIN <= FKDef.GC_KIN_MAX) Then bReturn = False

                If bReturn = True Then
                    '金額が許容範囲外なら-100を返し、メッセージ表示させる
                    PW_Return = -100
                Else
                    '正常終了
                    PW_Return = FK01.RTN_OK
                End If

            End With

        Catch ex As OverflowException
            ' An overflow while adding Decimal values is handled the same way as an out-of-range
            ' total.
            PW_Return = -100
        Catch ex As Exception
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString _
                        & vbCrLf & PSUBNAME

        Finally
            ' For -100 the Finally replaces any message with the "too large" text. If the caller
            ' gave a row, that row's amounts are cleared and the totals are rebuilt once. The
            ' inner call uses the default -1, so it cannot recurse again, and this call still
            ' returns -100.
            If PW_Return = -100 Then
                PW_ErrMsg = "入力した数値が大きすぎます。"

                '呼び出し元処理で処理中の行の金額を0とする
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    '再合計処理
                    RefreshTotal()
                End If
            End If

            If PW_ErrMsg <> "" Then MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return PW_Return
    End Function

    ''' <summary>
    ''' グローバル変数に合計行データを追加する
    ''' </summary>
    Private Sub AddToTotalByZeirit(ByVal PI_DenkuCd As String, ByVal PI_KazeiUriCd As String, ByVal PI_KazeiUriRm As String, _
                                   ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal, ByVal PI_Zeioff As Decimal, ByVal PI_LineZei As Decimal)
        Dim PSUBNAME As String = Reflection.MethodBase.GetCurrentMethod.Name '自身のサブルーチン名
        Dim PW_ErrMsg As String = ""        'メッセージ
        ' Stays -1 when no group matches, which tells the code below to append a new group.
        Dim intTotalIdx As Integer = -1

        Try
            If g_TotalByZeirit.Count > 0 Then
                '行配列の句コードが一致するもの同士をマージする
                For ii = 0 To g_TotalByZeirit.Count - 1
                    ' A group is found by the pair ZEIRIT and KAZEI_CD. Blocks with the same rate
                    ' but a different code stay in separate groups. The loop stops at the first
                    ' match.
                    If g_TotalByZeirit(ii).ZEIRIT = PI_Zeirit AndAlso g_TotalByZeirit(ii).KAZEI_CD = PI_KazeiUriCd Then
                        intTotalIdx = ii
                        Exit For
                    End If
                Next
            End If

            Dim tmp As MDL_Main.typTotalByZeirit
            tmp = New typTotalByZeirit

            ' A new group starts from the values of this one block. The Kake or Syokeihi
            ' sub-fields are set only when the category code belongs to those sets, the same sets
            ' RefreshTotal uses.
            If intTotalIdx = -1 Then
                '新規行追加
                tmp.Initialize()
                tmp.ZEIRIT = PI_Zeirit
                tmp.KAZEI_CD = PI_KazeiUriCd
                tmp.KAZEI_RM = PI_KazeiUriRm
                tmp.KIN = PI_Kin
                tmp.ZEIOFF = PI_Zeioff
                tmp.ZEI = PI_LineZei
                Select Case PI_DenkuCd.Trim
                    Case KAKE_DR, KAKE_CR, SIHA_KAKE_DR, SIHA_KAKE_CR, MAE_CR
                        tmp.Kake_LineCnt = 1
                        tmp.Kake_KIN = PI_Kin
                        tmp.Kake_ZEIOFF = PI_Zeioff
                        tmp.Kake_ZEI = PI_LineZei
                    Case MAE_DR
                        tmp.Syokeihi_LineCnt = 1
                        tmp.Syokeihi_KIN = PI_Kin
                        tmp.Syokeihi_ZEIOFF = PI_Zeioff
                        tmp.Syokeihi_ZEI = PI_LineZei
                End Select

                g_TotalByZeirit.Add(tmp)
            Else
                '合算
                tmp = g_TotalByZeirit(intTotalIdx)
                tmp.KIN += PI_Kin
                tmp.ZEIOFF += PI_Zeioff
                tmp.ZEI += PI_LineZei

                Select Case PI_DenkuCd.Trim
                    Case KAKE_DR, KAKE_CR, SIHA_KAKE_DR, SIHA_KAKE_CR, MAE_CR
                        tmp.Kake_LineCnt += 1
                        tmp.Kake_KIN += PI_Kin
                        tmp.Kake_ZEIOFF += PI_Zeioff
                        tmp.Kake_ZEI += PI_LineZei
                    Case MAE_DR
                        tmp.Syokeihi_LineCnt += 1
                        tmp.Syokeihi_KIN += PI_Kin
                        tmp.Syokeihi_ZEIOFF += PI_Zeioff
                        tmp.Syokeihi_ZEI += PI_LineZei
                End Select

                g_TotalByZeirit(intTotalIdx) = tmp
            End If

        Catch ex As Exception
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString _
                        & vbCrLf & PSUBNAME
        Finally
            If PW_ErrMsg <> "" Then MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "関数：伝票消費税計算"
    ''' <summary>
    '''   伝票前半の伝票消費税を計算する
    ''' </summary>
    Private Sub CalcDenpyoZei(Optional ByVal blnHasuuOnly As Boolean = False)
        ' Any exception is reported here in a message box; the caller is not told about the
        ' failure.
        Dim PW_ErrMsg As String = ""            'メッセージ
        Dim decBumonDenpyoZei As Decimal = 0
        Dim decBumonKakeZei As Decimal = 0
        Dim decBumonDenpyoZeiHasuu As Decimal = 0
        Dim decBumonKakeZeiHasuu As Decimal = 0
        Dim decHasuuZei As Decimal = 0          '端数消費税額
        Dim decKakeZeiHasuu As Decimal = 0      '掛金分端数消費税額
        Dim decSyokeihiZeiHasuu As Decimal = 0  '諸経費分端数消費税額
        Dim decBumonSyokeihiZei As Decimal = 0
        Dim decBumonSyokeihiZeiHasuu As Decimal = 0

        Try
            '----------------------------------------------
            'グローバル「g_TotalByZeirit」を基本とした消費税内訳作成
            '----------------------------------------------
            If g_TotalByZeirit.Count > 0 Then

                '部門毎消費税を計算
                For ii = 0 To g_TotalByZeirit.Count - 1
                    Dim objTemp As typTotalByZeirit
                    objTemp = New typTotalByZeirit
                    objTemp = g_TotalByZeirit(ii)                                  '対象行退避

                    ' On a full run the group's slip tax is computed again from its amounts. With
                    ' blnHasuuOnly the IKKATUZEI values already stored are reused, and only the
                    ' rounding and differences below are worked out again.
                    If blnHasuuOnly = False Then
                        '-- 消費税額計算 --
                        Select Case m_Target.TAX_PROC_FL
                            Case genmTaxProcFl.DenUti       '伝票 内税
                                ' Inside tax takes the tax out of a gross amount: KIN * rate /
                                ' (100 + rate). For example, 1100 at rate 10 gives 100.
                                decBumonDenpyoZei = (objTemp.KIN * objTemp.ZEIRIT) / (100 + objTemp.ZEIRIT)
                                decBumonKakeZei = (objTemp.Kake_KIN * objTemp.ZEIRIT) / (100 + objTemp.ZEIRIT)
                                decBumonSyokeihiZei = (objTemp.Syokeihi_KIN * objTemp.ZEIRIT) / (100 + objTemp.ZEIRIT)

                            ' In this mode the slip tax is the sum of the row taxes already in
                            ' ZEI, with no new rate calculation.
                            Case genmTaxProcFl.DenMeisaiSoto '伝票 外税
                                decBumonDenpyoZei = objTemp.ZEI
                                decBumonKakeZei = objTemp.Kake_ZEI
                                decBumonSyokeihiZei = objTemp.Syokeihi_ZEI

                            Case Else                       '伝票 請求書 外税
                                ' In the other modes the tax is added on top of a net amount: KIN
                                ' * rate / 100. For example, 1000 at rate 10 gives 100.
                                decBumonDenpyoZei = (objTemp.KIN * objTemp.ZEIRIT) / 100
                                decBumonKakeZei = (objTemp.Kake_KIN * objTemp.ZEIRIT) / 100
                                decBumonSyokeihiZei = (objTemp.Syokeihi_KIN * objTemp.ZEIRIT) / 100

                        End Select
                    Else
                        decBumonDenpyoZei = objTemp.IKKATUZEI
                        decBumonKakeZei = objTemp.Kake_IKKATUZEI
                        decBumonSyokeihiZei = objTemp.Syokeihi_IKKATUZEI
                    End If

                    '行税額計算（表示用）
                    decHasuuZei = objTemp.ZEI
                    decKakeZeiHasuu = objTemp.Kake_ZEI
                    decSyokeihiZeiHasuu = objTemp.Syokeihi_ZEI

                    '税計算
                    decBumonKakeZei = Com07.COM07_RoundDecimal(decBumonKakeZei, 0, m_Sirsk.TAX_HSU_FL, False)
                    decBumonSyokeihiZei = Com07.COM07_RoundDecimal(decBumonSyokeihiZei, 0, m_Sirsk.TAX_HSU_FL, False)

                    ' For Kake slips the slip tax is the sum of the two rounded parts, not a
                    ' rounding of the overall tax. Each part's difference is its rounded tax minus
                    ' the sum of its row taxes; for example, a rounded 100 against row taxes of 98
                    ' gives 2.
                    If m_Target.GENKAKE_FL = genmGenKakeFl.Kake Then
                        decBumonDenpyoZei = decBumonKakeZei + decBumonSyokeihiZei
                        decBumonDenpyoZeiHasuu = decBumonKakeZei - decKakeZeiHasuu
                        decBumonSyokeihiZeiHasuu = decBumonSyokeihiZei - decSyokeihiZeiHasuu
                        decHasuuZei = decBumonDenpyoZeiHasuu + decBumonSyokeihiZeiHasuu
                    Else
                        ' For other slips the whole group's tax is rounded once. The difference is
                        ' that result minus the group's total row tax ZEI.
                        decBumonDenpyoZei = _
                                    Com07.COM07_RoundDecimal(decBumonDenpyoZei, 0, m_Sirsk.TAX_HSU_FL, False)
                        decHasuuZei = decBumonDenpyoZei - objTemp.ZEI
                    End If

                    '消費税計算
                    objTemp.IKKATUZEI = decBumonDenpyoZei       '表示は端数処理後の値
                    objTemp.Kake_IKKATUZEI = decBumonKakeZei
                    objTemp.Syokeihi_IKKATUZEI = decBumonSyokeihiZei

                    '行消費税計算
                    objTemp.HasuuZei = decHasuuZei
                    objTemp.Kake_HasuuZei = decBumonDenpyoZeiHasuu
                    objTemp.Syokeihi_HasuuZei = decBumonSyokeihiZeiHasuu

                    g_TotalByZeirit(ii) = objTemp
                Next
            End If

            '----------------------------------------------
        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace).GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objFrame.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region
End Class
