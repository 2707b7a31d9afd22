' Checks warehouse stock against minimum and maximum levels, and rebuilds the slip's body lines
' and lump-sum tax lines before saving. ZaikoCheck and ZaikoCheckLot record each warehouse/item
' pair (and lot number) in m_ZaikoChecked or m_ZaikoChecked_Lot, so a pair is checked and warned
' about only once while the array keeps it. UpdateBdList reruns the slip tax calculation and adds
' the per-rate rounding remainders from g_TotalByZeirit to matching body lines. It then numbers
' new lines, adds or reuses tax lines, and marks unused old tax lines for deletion.
' UpdateSirNewStruct_IkkatuZei adds each line's lump-tax change to the values loaded into
' m_SirOld. Every function returns -255 on failure, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '消費税品名

    'DB用

    '一括税の時の、読込んだ時の一括税行情報


    '-------------------------------------------------------------------------------
    '　機能：在庫チェック処理　
    '　引数：PI_SoukoCd : 倉庫コード
    '　　　：PI_SoukoRm : 倉庫名
    '　　　：PI_HinCd   : 品番
    '　　　：PO_ErrMsg  : エラーメッセージ（チェック時エラーなら警告メッセージセット）
    '　戻値：0... 正常終了
    '　　　：100... 最低在庫割れ
    '　　　：200... 最大在庫超過
    '　　　：-255... 例外エラー
    '-------------------------------------------------------------------------------
    Private Function ZaikoCheck(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255, so an exception or a pass-through failure from CalcGenZaiko reports an
        ' error; only the explicit paths below set 0, 100 or 200.
        ZaikoCheck = -255

        Dim iRtn As Integer
        Dim udtZaiko As FKDef_input.typDef_input_GenZaiko
        Try

            PO_ErrMsg = ""

            ' Trimmed so padded codes still match cached entries, and messages show no padding.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            ' 既に在庫チェックを行った品番かどうかをチェックする
            For i = 1 To m_ZaikoChecked.Length - 1
                ' The search starts at index 1, so slot 0 is never matched; a pair already
                ' recorded returns 0 at once, without reading stock or warning again.
                If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked(i).HIN_CD = PI_HinCd Then
                    Return 0
                End If
            Next

            ' 在庫チェックを行った品番として追加する
            Dim idx As Integer = m_ZaikoChecked.Length
            ' Grows the array by one and fills the new last slot, e.g. Length 3 gives idx 3 and
            ' upper bound 3. The pair is recorded before stock is read, so it is not checked again
            ' even if the read below fails.
            ReDim Preserve m_ZaikoChecked(idx)
            With m_ZaikoChecked(idx)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
            End With

            '現在在庫を取得
            iRtn = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, udtZaiko, PO_ErrMsg)

            ' A -255 from CalcGenZaiko is passed on with the message it set. Any other nonzero
            ' result gives 0 with no warning.
            If iRtn = -255 Then
                Exit Function
            ElseIf iRtn <> 0 Then
                Return 0
            Else
                'OK
            End If

            Dim sZaiSu As String

            ' The formatted quantity appears in both warning messages.
            sZaiSu = Format(udtZaiko.JituSur, m_sZaikoSurFormat)

            '最低在庫CHECK
            If udtZaiko.SaiteiZai <> 0 Then
                ' The minimum is only tested when it is nonzero; zero means no minimum. For
                ' example, SaiteiZai 10 and JituSur 7 give 100. Because this returns first, a line
                ' gets at most one warning.
                If udtZaiko.SaiteiZai > udtZaiko.JituSur Then
                    ZaikoCheck = 100
                    PO_ErrMsg = _
                      "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & _
                        " の商品の最新実在庫数量が、" & Chr(13) & Chr(10) & _
                        "最低在庫を割り込んでいます。" & Chr(13) & Chr(10) & _
                        "（最新実在庫数量＝ " & sZaiSu & " ）"
                    Exit Function
                End If
            End If

            '最大在庫CHECK
            If udtZaiko.SaidaiZai <> 0 Then
                ' Strictly greater than, so stock equal to the maximum passes. For example,
                ' SaidaiZai 50 and JituSur 60 give 200.
                If udtZaiko.JituSur > udtZaiko.SaidaiZai Then
                    ZaikoCheck = 200
                    PO_ErrMsg = _
                      "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & _
                        " の商品の最新実在庫数量が、" & Chr(13) & Chr(10) & _
                        "最大在庫を超過しています。" & Chr(13) & Chr(10) & _
                        "（最新実在庫数量＝ " & sZaiSu & " ）"
                    Exit Function
                End If
            End If

            ZaikoCheck = 0

        Catch ex As Exception

            Dim st As New StackTrace(0)
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' method. The return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally

        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：在庫チェック処理　ロットあり
    '　引数：PI_SoukoCd : 倉庫コード
    '　　　：PI_SoukoRm : 倉庫名
    '　　　：PI_HinCd   : 品番
    '　　　：PI_LotRen  : ロット連番
    '　　　：PO_ErrMsg  : エラーメッセージ（チェック時エラーなら警告メッセージセット）
    '　戻値：0... 正常終了
    '　　　：100... 最低在庫割れ
    '　　　：200... 最大在庫超過
    '　　　：-255... 例外エラー
    '-------------------------------------------------------------------------------
    Private Function ZaikoCheckLot(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, ByVal PI_LotRen As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Same flow as ZaikoCheck, but stock is read per lot and the lot number is part of the
        ' cache key and the messages.
        ZaikoCheckLot = -255

        Dim iRtn As Integer
        Dim udtZaiko As FKDef_input.typDef_input_GenZaiko

        Try
            PO_ErrMsg = ""

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            ' 既に在庫チェックを行った品番かどうかをチェックする
            For i = 1 To m_ZaikoChecked_Lot.Length - 1
                ' The cache key has three parts: the same item in another lot is checked
                ' separately.
                If m_ZaikoChecked_Lot(i).SOUKO_CD = PI_SoukoCd _
                    AndAlso m_ZaikoChecked_Lot(i).HIN_CD = PI_HinCd _
                    AndAlso m_ZaikoChecked_Lot(i).LOT_RENBAN = PI_LotRen Then
                    Return 0
                End If
            Next

            ' 在庫チェックを行った品番として追加する
            Dim idx As Integer = m_ZaikoChecked_Lot.Length
            ' As in ZaikoCheck, the entry is recorded before the stock read, so a failed read is
            ' not retried for this key.
            ReDim Preserve m_ZaikoChecked_Lot(idx)
            With m_ZaikoChecked_Lot(idx)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
                .LOT_RENBAN = PI_LotRen

            End With

            ' 現在在庫を取得
            iRtn = CalcGenZaikoLot(PI_SoukoCd, PI_HinCd, PI_LotRen, m_KjnDate.ZaikoKjnYmd, udtZaiko, PO_ErrMsg)
            ' A -255 is passed through; any other nonzero result from CalcGenZaikoLot gives 0 with
            ' no warning.
            If iRtn = -255 Then
                Exit Function
            ElseIf iRtn <> 0 Then
                Return 0
            End If

            Dim sZaiSu As String

            sZaiSu = Format(udtZaiko.JituSur, m_sZaikoSurFormat)

            '最低在庫CHECK
            If udtZaiko.SaiteiZai > udtZaiko.JituSur Then
                ' Unlike ZaikoCheck, zero minimum is not skipped. With SaiteiZai 0, this only
                ' fires when stock is negative, and gets the "negative" message. For example,
                ' SaiteiZai 0 and JituSur -3 give 100 with that text; SaiteiZai 5 and JituSur 2
                ' give the "below minimum" text.
                ZaikoCheckLot = 100
                If udtZaiko.SaiteiZai = 0 Then
                    PO_ErrMsg = _
                      "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & CStr(PI_LotRen) & "）" & Chr(13) & Chr(10) & _
                      " の商品の最新実在庫数量がマイナスになっています。" & Chr(13) & Chr(10) & _
                      "（最新実在庫数量＝ " & sZaiSu & " ）"
                Else
                    PO_ErrMsg = _
                      "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & CStr(PI_LotRen) & "）" & Chr(13) & Chr(10) & _
                        " の最新実在庫数量が最低在庫を割り込んでいます。" & Chr(13) & Chr(10) & _
                        "（最新実在庫数量＝ " & sZaiSu & "  ）"
                End If
                Exit Function
            End If

            '最大在庫CHECK
            If udtZaiko.SaidaiZai <> 0 Then
                ' Strictly greater than the nonzero maximum returns 200; equal passes.
                If udtZaiko.JituSur > udtZaiko.SaidaiZai Then
                    ZaikoCheckLot = 200
                    PO_ErrMsg = _
                      "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & CStr(PI_LotRen) & "） " & Chr(13) & Chr(10) & _
                        "の最新実在庫数量が最大在庫を超過しています。" & Chr(13) & Chr(10) & _
                        "（最新実在庫数量＝ " & sZaiSu & " ）"
                    Exit Function
                End If
            End If

            ZaikoCheckLot = 0

        Catch ex As Exception

            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '一括税を再計算して、入力画面に表示されてない科目・税率の一括税行情報を set
    '
    'return   0:OK
    '      :  -255:(system) Error
    '-----------------------------------------------------------------------------------
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step completes.
        UpdateBdList = -255

        Dim udtSirBd As CLS_D31_Sir.gtypSirBd : udtSirBd = New CLS_D31_Sir.gtypSirBd
        Dim sDenkuCd As String = ""
        Dim blnKake_first As Boolean = False
        Dim blnSyokeihi_first As Boolean = False
        ' The first generated tax line takes this number; each later tax item adds one.
        Dim iLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            Dim nMEI_SEQ_last As Integer
            ' New MEI_SEQ values count up from here. A new slip starts at 0; otherwise the highest
            ' SEQ from the loaded slip is used, so new numbers don't clash with saved lines.
            If m_Mode = MyMode.Add_2 Then
                nMEI_SEQ_last = 0
            Else
                nMEI_SEQ_last = m_SirOld.Max_MEI_SEQ
            End If

            ' The slip tax is recalculated before the per-rate totals in g_TotalByZeirit are read
            ' below.
            CalcDenpyoZei(True)

            '消費税行　更新
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' For each rate total, the remainder is added to the first undeleted body line
                ' with the same KAZEI_CD and ZEIRIT. The two flags are reset per total, so each
                ' total places its remainder at most once per kind.
                If g_TotalByZeirit.Count > 0 Then
                    For i = 0 To g_TotalByZeirit.Count - 1

                        blnKake_first = False
                        blnSyokeihi_first = False
                        For j = 0 To m_SirNew.Bd.Count - 1
                            If Not m_SirNew.Bd(j).DelChk Then
                                udtSirBd = m_SirNew.Bd(j)

                                '消費税税率毎合計と一括税の科目コード、税率比較
                                If g_TotalByZeirit(i).KAZEI_CD = udtSirBd.KAZEI_CD AndAlso g_TotalByZeirit(i).ZEIRIT = udtSirBd.ZEIRIT Then

                                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then

                                            '掛けの時
                                            If udtSirBd.DENKU_CD.Trim = "114" Then

                                                ' On credit lines with DENKU_CD 114, the first match
                                                ' takes Syokeihi_HasuuZei. The amount moves from
                                                ' ZEIOFF to ZEI, so their sum stays the same. For
                                                ' example, 1000 and 80 with a remainder of 1 become
                                                ' 999 and 81.
                                                If blnSyokeihi_first = False Then
                                                    '消費税科目(掛けレートは下段表示になってる、消費税)
                                                    udtSirBd.ZEIOFF -= g_TotalByZeirit(i).Syokeihi_HasuuZei
                                                    udtSirBd.ZEI += g_TotalByZeirit(i).Syokeihi_HasuuZei
                                                    ' The whole lump tax of a 114 line is booked as
                                                    ' MIHA_IKKATUZEI, and KAIK_IKKATUZEI is zero.
                                                    udtSirBd.IKKATUZEI = udtSirBd.ZEI
                                                    udtSirBd.KAIK_IKKATUZEI = 0
                                                    udtSirBd.MIHA_IKKATUZEI = udtSirBd.IKKATUZEI
                                                    blnSyokeihi_first = True
                                                Else
                                                    ' Later matching 114 lines get no remainder, but
                                                    ' their lump-tax fields are still set from ZEI.
                                                    udtSirBd.IKKATUZEI = udtSirBd.ZEI
                                                    udtSirBd.KAIK_IKKATUZEI = 0
                                                    udtSirBd.MIHA_IKKATUZEI = udtSirBd.ZEI
                                                End If
                                            Else
                                                ' Other credit lines take Kake_HasuuZei once, and
                                                ' their lump tax goes wholly to KAIK_IKKATUZEI.
                                                If blnKake_first = False Then
                                                    '掛け科目
                                                    udtSirBd.ZEIOFF -= g_TotalByZeirit(i).Kake_HasuuZei
                                                    udtSirBd.ZEI += g_TotalByZeirit(i).Kake_HasuuZei
                                                    udtSirBd.IKKATUZEI = udtSirBd.ZEI
                                                    udtSirBd.MIHA_IKKATUZEI = 0
                                                    udtSirBd.KAIK_IKKATUZEI = udtSirBd.IKKATUZEI
                                                    blnKake_first = True
                                                Else
                                                    udtSirBd.IKKATUZEI = udtSirBd.ZEI
                                                    udtSirBd.MIHA_IKKATUZEI = 0
                                                    udtSirBd.KAIK_IKKATUZEI = udtSirBd.ZEI
                                                End If

                                            End If
                                        Else
                                            '現金：計上科目
                                            If blnKake_first = False Then
                                                ' For cash, HasuuZei goes to the first match only.
                                                ' Both flags are set, but in this branch the scan
                                                ' goes on, so every match has IKKATUZEI set to its
                                                ' ZEI.
                                                udtSirBd.ZEIOFF -= g_TotalByZeirit(i).HasuuZei
                                                udtSirBd.ZEI += g_TotalByZeirit(i).HasuuZei
                                                blnKake_first = True
                                                blnSyokeihi_first = True
                                            End If
                                            udtSirBd.IKKATUZEI = udtSirBd.ZEI

                                        End If
                                    Else
                                        '自動仕訳作成しない時の一括税
                                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
                                            ' When TAX_PROC_FL is not DenUti, only ZEI gets the
                                            ' remainder; ZEIOFF and the lump-tax fields are left
                                            ' alone.
                                            If udtSirBd.DENKU_CD.Trim = "114" Then

                                                '掛けの時

                                                If blnSyokeihi_first = False Then
                                                    udtSirBd.ZEI += g_TotalByZeirit(i).Syokeihi_HasuuZei
                                                    blnSyokeihi_first = True
                                                End If
                                            Else
                                                If blnKake_first = False Then
                                                    udtSirBd.ZEI += g_TotalByZeirit(i).Kake_HasuuZei
                                                    blnKake_first = True
                                                End If
                                            End If
                                        Else
                                            '現金の時

                                            udtSirBd.ZEI += g_TotalByZeirit(i).HasuuZei
                                            ' In cash mode both flags are set right after the
                                            ' first addition, so the exit check below stops the
                                            ' scan after one line.
                                            blnSyokeihi_first = True
                                            blnKake_first = True
                                        End If
                                    End If

                                    ' Writes the changed line back into the list.
                                    m_SirNew.Bd(j) = udtSirBd

                                    If m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                                        ' Outside DenUti, the scan stops once both remainders are
                                        ' placed. Under DenUti it goes on, so every matching line
                                        ' gets its lump-tax fields.
                                        If blnKake_first AndAlso blnSyokeihi_first Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            End If

            '追加行の明細SEQ採番
            For i = 0 To m_SirNew.Bd.Count - 1
                ' Deleted lines are skipped. A MEI_SEQ of 0 marks a line not yet numbered. For
                ' example, a last SEQ of 12 and two new lines give 13 and 14.
                If Not m_SirNew.Bd(i).DelChk Then
                    udtSirBd = m_SirNew.Bd(i)
                    If udtSirBd.MEI_SEQ = 0 Then
                        nMEI_SEQ_last += 1
                        udtSirBd.MEI_SEQ = nMEI_SEQ_last
                    End If
                    m_SirNew.Bd(i) = udtSirBd
                End If
            Next

            '消費税行用の伝区コード取得
            Select Case m_Target.GENKAKE_FL
                ' Chooses the DENKU_CD for tax lines from GENKAKE_FL; any value other than Cash or
                ' Mae gets 965.
                Case FKDef.genmGenKakeFl.Cash
                    sDenkuCd = "975"
                Case FKDef.genmGenKakeFl.Mae
                    sDenkuCd = "985"
                Case Else
                    sDenkuCd = "965"
            End Select

            '自動仕訳作成するなら、一括税行追加
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' Only DenSoto and DenMeisaiSoto reach here; under DenUti, tax lines are only
                ' deleted, in the Else branch.
                If g_TotalByZeirit.Count > 0 Then
                    ' Sorted by KAZEI_CD, then ZEIRIT, so tax line numbers follow that order, not
                    ' the order of g_TotalByZeirit.
                    Dim taxsAllItems As MDL_Main.typTotalByZeirit() = _
                                        (From a In g_TotalByZeirit _
                                              Order By a.KAZEI_CD, a.ZEIRIT).ToArray()

                    For i = 0 To taxsAllItems.Count - 1
                        Dim blnOld As Boolean = False
                        ' A zero-rate total produces no tax line.
                        If taxsAllItems(i).ZEIRIT = 0 Then
                            '非課税の時

                        Else
                            '課税の時
                            For j = 0 To m_TaxLineOldData.Count - 1
                                ' Looks for an old tax line with the same code and rate. On a
                                ' match the loop exits and udtSirBd keeps that line, with its
                                ' MEI_SEQ.
                                udtSirBd = m_TaxLineOldData(j)
                                If udtSirBd.KAZEI_CD = taxsAllItems(i).KAZEI_CD AndAlso udtSirBd.ZEIRIT = taxsAllItems(i).ZEIRIT Then
                                    blnOld = True
                                    Exit For
                                End If
                            Next
                            FK07.FK07_GetKazeiIdx(m_KazeiSir, taxsAllItems(i).KAZEI_CD)

                            ' Outside new-slip mode, a matched old line is reused, keeping its
                            ' MEI_SEQ. It is marked Upd, or Del in delete mode.
                            If m_Mode <> MyMode.Add_2 AndAlso blnOld <> False Then
                                ' Numbering is based on the sorted index i: only item 0 keeps the
                                ' starting number.
                                If i <> 0 Then
                                    iLineNo += 1
                                End If
                                udtSirBd.LINE_NO = iLineNo
                                udtSirBd.DENKU_CD = sDenkuCd
                                udtSirBd.HIN_CD = FK01.gunyZEI_CD
                                udtSirBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI
                                udtSirBd.HIN_SYU_CD = m_sHinSyuCd_Zei '商品種類コード  消費税
                                udtSirBd.KAZEI_CD = taxsAllItems(i).KAZEI_CD
                                udtSirBd.ZEIRIT = taxsAllItems(i).ZEIRIT
                                udtSirBd.IKKATUZEI = taxsAllItems(i).IKKATUZEI '一括税
                                udtSirBd.KAIK_IKKATUZEI = taxsAllItems(i).Kake_IKKATUZEI '掛けレート
                                udtSirBd.MIHA_IKKATUZEI = taxsAllItems(i).Syokeihi_IKKATUZEI '未払消費税レート 
                                udtSirBd.INPMAN = FK01.gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                                Else
                                    udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd
                                End If
                            Else
                                ' Otherwise a fresh line is built and given the next MEI_SEQ. In
                                ' delete mode it is marked Skip; otherwise Add.
                                udtSirBd.Initialize()

                                nMEI_SEQ_last += 1
                                If i <> 0 Then
                                    iLineNo += 1
                                End If
                                udtSirBd.MEI_SEQ = nMEI_SEQ_last
                                udtSirBd.LINE_NO = iLineNo
                                udtSirBd.DENKU_CD = sDenkuCd
                                udtSirBd.HIN_CD = FK01.gunyZEI_CD
                                udtSirBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI
                                udtSirBd.HIN_SYU_CD = m_sHinSyuCd_Zei '商品種類コード  消費税
                                udtSirBd.KAZEI_CD = taxsAllItems(i).KAZEI_CD
                                udtSirBd.ZEIRIT = taxsAllItems(i).ZEIRIT
                                udtSirBd.IKKATUZEI = taxsAllItems(i).IKKATUZEI '一括税
                                udtSirBd.KAIK_IKKATUZEI = taxsAllItems(i).Kake_IKKATUZEI '掛けレート
                                udtSirBd.MIHA_IKKATUZEI = taxsAllItems(i).Syokeihi_IKKATUZEI '未払消費税レート 
                                udtSirBd.INPMAN = FK01.gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Skip
                                Else
                                    udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
                                End If

                            End If

                            ' Tax lines are added after the numbering loop above, so their MEI_SEQ
                            ' comes only from this method's tax-line code.
                            m_SirNew.Bd.Add(udtSirBd)
                        End If
                    Next
                End If


                Dim blnAdd As Boolean
                ' An old tax line whose MEI_SEQ no longer appears in m_SirNew.Bd is added again,
                ' marked Del. A reused line keeps its MEI_SEQ, so it is not also deleted.
                For i = 0 To m_TaxLineOldData.Count - 1
                    '追加・修正しようとする一括税行に、以前の一括税行がない時は、その以前の一括税行を削除行に
                    blnAdd = True
                    udtSirBd = m_TaxLineOldData(i)
                    For j = 0 To m_SirNew.Bd.Count - 1
                        If udtSirBd.MEI_SEQ = m_SirNew.Bd(j).MEI_SEQ Then
                            blnAdd = False
                            Exit For
                        End If
                    Next
                    If blnAdd Then
                        udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                        m_SirNew.Bd.Add(udtSirBd)
                    End If
                Next
            Else
                '自動作成しない
                If m_Mode <> MyMode.Add_2 Then
                    ' When tax lines are not generated, editing or deleting an existing slip marks
                    ' every old tax line Del. A new slip has none to remove.
                    If m_TaxLineOldData.Count > 0 Then
                        For i = 0 To m_TaxLineOldData.Count - 1
                            udtSirBd = m_TaxLineOldData(i)
                            udtSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                            m_SirNew.Bd.Add(udtSirBd)
                        Next

                    End If
                End If
            End If

            ' Reached only when no exception occurred.
            UpdateBdList = 0

        Catch ex As Exception

            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally
        End Try
    End Function

    ''' <summary>
    ''' Splits PI_Ikkatuzei into a KAIK part and a MIHA part using counts and totals from m_BdTotal.
    ''' In every branch the two outputs add up to the input.
    ''' </summary>
    Private Sub Calc_Kaik_Miha_Ikkatuzei(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl, ByVal PI_Ikkatuzei As Decimal, _
                                         ByRef PO_KaikIkkatuzei As Decimal, ByRef PO_MihaIkkatuzei As Decimal)
        If PI_GenkakeFl = FKDef.genmGenKakeFl.Kake Then
            ' A credit slip with no Syokeihi lines puts the whole amount in KAIK.
            If m_BdTotal.Syokeihi_LineCnt = 0 Then
                '掛けの明細がない時
                PO_KaikIkkatuzei = PI_Ikkatuzei
                PO_MihaIkkatuzei = 0
            Else
                ' A credit slip with no Kake lines puts the whole amount in MIHA.
                If m_BdTotal.Kake_LineCnt = 0 Then
                    '消費税行のみの時
                    PO_KaikIkkatuzei = 0
                    PO_MihaIkkatuzei = PI_Ikkatuzei
                Else
                    '掛けの明細も消費税行がある場合
                    If m_BdTotal.Kake_LineCnt_Kazei > 0 Then
                        '課税の掛けある時
                        PO_KaikIkkatuzei = PI_Ikkatuzei - m_BdTotal.Syokeihi_ZEI
                        ' With taxable Kake lines, MIHA gets Syokeihi_ZEI and KAIK gets the rest.
                        ' For example, 100 and Syokeihi_ZEI 30 give 70 and 30.
                        PO_MihaIkkatuzei = m_BdTotal.Syokeihi_ZEI
                    Else
                        '課税の掛けがない時(税率は違うかもしれないけど、掛けの金額はある)
                        PO_KaikIkkatuzei = m_BdTotal.Kake_ZEI
                        ' Without taxable Kake lines, Kake_ZEI is fixed as KAIK and MIHA gets the
                        ' rest. For example, 100 and Kake_ZEI 20 give 20 and 80.
                        PO_MihaIkkatuzei = PI_Ikkatuzei - m_BdTotal.Kake_ZEI
                    End If
                End If
            End If
        Else
            ' Non-credit slips put the whole amount in KAIK.
            PO_KaikIkkatuzei = PI_Ikkatuzei
            PO_MihaIkkatuzei = 0
        End If
    End Sub

    '--------------------------------------------------------------------------------------
    '　機能：一括税の変更分を読込時の明細に加減して、更新用の明細に設定する
    '　　　：伝区「997」の行は未払消費税レート、それ以外の行は掛けレートの一括税を使う
    '　引数：PO_ErrMsg : エラーメッセージ
    '　戻値：0 - 正常終了
    '　　　：-255 - エラー
    '--------------------------------------------------------------------------------------
    Private Function UpdateSirNewStruct_IkkatuZei(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on an exception or when a line has no loaded counterpart.
        UpdateSirNewStruct_IkkatuZei = -255

        Dim udtDataNew As CLS_D31_Sir.gtypSirBd : udtDataNew = New CLS_D31_Sir.gtypSirBd
        Dim udtDataOld As CLS_D31_Sir.gtypSirBd : udtDataOld = New CLS_D31_Sir.gtypSirBd
        Dim bFind As Boolean = False

        Try
            PO_ErrMsg = ""

            With m_SirNew
                .INPMAN = FK01.gstrInpMan
                '登録区分が「赤黒伝票を発生する」で、転送されていれば、変更
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                        m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                    ' TENSO_FL becomes Henko only when the red-black setting is Ari and the loaded
                    ' slip was Sumi; otherwise the loaded value is kept.
                    .TENSO_FL = FKDef.genmTensoFl.Henko
                Else
                    .TENSO_FL = m_SirOld.TENSO_FL
                End If
                ' SIH_FL is reset to 0 on every update.
                .SIH_FL = 0 '一旦すべて未支払でセットする


                .KousinSiji = CLS_D31_Sir.enmKouSiji.Upd

                ' Each line in m_SirNew.Bd must have a loaded line with the same MEI_SEQ; this
                ' match is the base for the difference applied below.
                For j = 0 To .Bd.Count - 1

                    udtDataNew.Initialize()
                    udtDataOld.Initialize()
                    bFind = False

                    '更新後のボディデータを取得
                    udtDataNew = .Bd(j)

                    '更新前のボディデータを検索
                    For k = 0 To m_SirOld.Bd.Count - 1
                        '更新前のボディデータを取得
                        If udtDataNew.MEI_SEQ = m_SirOld.Bd(k).MEI_SEQ Then
                            udtDataOld = m_SirOld.Bd(k)
                            bFind = True
                            Exit For
                        End If
                    Next
                    ' A missing match ends with -255. Lines already processed stay changed in
                    ' m_SirNew.
                    If Not bFind Then
                        '更新前のボディデータが取得できない時
                        PO_ErrMsg = "読込時のボディデータの取得に失敗しました。(一括税)"
                        Exit Function
                    End If

                    Select Case udtDataNew.DENKU_CD
                        Case "997"
                            ' Lines with DENKU_CD 997 add the change in MIHA_IKKATUZEI to the
                            ' loaded ZEI and IKKATUZEI. For example, ZEI 500 with MIHA going from
                            ' 40 to 45 gives 505. KAIK is cleared.
                            udtDataNew.ZEI = udtDataOld.ZEI + (udtDataNew.MIHA_IKKATUZEI - udtDataOld.MIHA_IKKATUZEI)
                            udtDataNew.IKKATUZEI = udtDataOld.IKKATUZEI + (udtDataNew.MIHA_IKKATUZEI - udtDataOld.MIHA_IKKATUZEI)
                            udtDataNew.KAIK_IKKATUZEI = 0
                        Case Else
                            ' All other lines use the change in KAIK_IKKATUZEI the same way and
                            ' clear MIHA.
                            udtDataNew.ZEI = udtDataOld.ZEI + (udtDataNew.KAIK_IKKATUZEI - udtDataOld.KAIK_IKKATUZEI)
                            udtDataNew.IKKATUZEI = udtDataOld.IKKATUZEI + (udtDataNew.KAIK_IKKATUZEI - udtDataOld.KAIK_IKKATUZEI)
                            udtDataNew.MIHA_IKKATUZEI = 0
                    End Select
                    udtDataNew.INPMAN = FK01.gstrInpMan
                    ' Every line leaves with CNTER -1 and KousinSiji Upd.
                    udtDataNew.CNTER = -1
                    udtDataNew.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd


                    ' Writes the changed line back into the list.
                    .Bd(j) = udtDataNew

                Next

            End With

            ' Reached only when every line had a loaded counterpart.
            UpdateSirNewStruct_IkkatuZei = 0

        Catch ex As Exception

            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally
        End Try
    End Function

End Class
