' Builds the tax-category labels and amount reversals for exported journal rows, merges
' consecutive rows that share an account into one summed row, splits the collected sales, receipt,
' purchase and temporary-payment journals into one bucket per closing date, and marks exported
' sales headers in the database. Every function presets its result to C_ERROR and sets C_OK only
' as its last step, so a failure or exception part-way leaves the error code and PO_ErrMsg filled
' in. Journal arrays and the per-closing-date buckets use index 0 as an unused slot, so every loop
' starts at 1 and appends land at the old Length. MakeSiwakeByKessan relies on GetKessanIdx to
' find or create each bucket and to give it its output file path.
Option Strict On
Option Explicit On

Partial Module JournalExportModule
#Region "Constants"

#End Region

#Region "Variables"

#End Region

#Region "Global Variables"

    '2017.5 税区分分離表示変更（課対仕入/課対仕返 ⇒ 課対仕入内/課対仕入外/課対仕返内/課対仕返外)
    ''' <summary>
    ''' 仕入科目の貸方、売上科目の借方で呼び出す税区分文字列を取得する
    ''' </summary>
    Private Function GetKariZeiKbn(ByVal PI_TenkiKbn As genmTenkiKbn,
                                   ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                                   ByVal PI_ZeiritKbn As FKDef.genmZeiRitKbn,
                                   ByVal PI_Zeirit As Integer,
                                   ByVal PI_ZeidenFl As FKDef.genmZeidenFl,
                                   ByVal PI_IsGyakuSiwake As Boolean) As String

        ' Every path below assigns sRet, so the starting empty string is never returned. Each
        ' label is a base text, then the integer rate from CStr, then "%", with "（軽）" added when
        ' the rate kind is Keigen; for example rate 8, Keigen, not reversed gives "課対仕入内8%（軽）".
        Dim sRet As String = ""

        ' Only the Denpyo and ToriskGrp transfer kinds choose a label by tax-processing mode;
        ' every other kind uses the simpler rules in the Else branch at the end.
        If PI_TenkiKbn = genmTenkiKbn.Denpyo OrElse PI_TenkiKbn = genmTenkiKbn.ToriskGrp Then
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.SeiqSoto
                    ' In SeiqSoto mode, the FK01.gunyZEI_SANSYUTU setting picks the label set.
                    ' Gyou uses the literal "課対仕入内"/"課対仕返内" texts, and any other value uses the
                    ' C_SIR_ZEIKBN_SIHA_* constants.
                    If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                        ' A tax line is always labelled with its rate and is never checked for a
                        ' zero rate or reversal. For example, rate 0 on a ZeiLine row gives
                        ' "課対仕入内0%".
                        If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                            Else
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                            End If
                        Else
                            ' On non-tax lines, a reversed entry takes the "return" label and a
                            ' normal entry takes the "purchase" label; a zero rate in either case
                            ' becomes "対象外".
                            If PI_IsGyakuSiwake Then
                                If PI_Zeirit = 0 Then
                                    sRet = "対象外"
                                Else
                                    If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                        sRet = "課対仕返内" & CStr(PI_Zeirit) & "%（軽）"
                                    Else
                                        sRet = "課対仕返内" & CStr(PI_Zeirit) & "%"
                                    End If
                                End If
                            Else
                                If PI_Zeirit = 0 Then
                                    sRet = "対象外"
                                Else
                                    If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                        sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                                    Else
                                        sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' The same branch structure as the Gyou case, except that the non-tax-line
                        ' labels come from the C_SIR_ZEIKBN_SIHA_REV/NRM constants.
                        If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                            Else
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                            End If
                        Else
                            If PI_IsGyakuSiwake Then
                                If PI_Zeirit = 0 Then
                                    sRet = "対象外"
                                Else
                                    If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                        sRet = C_SIR_ZEIKBN_SIHA_REV_KAZEI & CStr(PI_Zeirit) & "%（軽）"
                                    Else
                                        sRet = C_SIR_ZEIKBN_SIHA_REV_KAZEI & CStr(PI_Zeirit) & "%"
                                    End If
                                End If
                            Else
                                If PI_Zeirit = 0 Then
                                    sRet = "対象外"
                                Else
                                    If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                        sRet = C_SIR_ZEIKBN_SIHA_NRM_KAZEI & CStr(PI_Zeirit) & "%（軽）"
                                    Else
                                        sRet = C_SIR_ZEIKBN_SIHA_NRM_KAZEI & CStr(PI_Zeirit) & "%"
                                    End If
                                End If
                            End If
                        End If
                    End If
                ' Both per-slip external-tax modes share one rule set, and their non-tax-line
                ' labels come from the C_SIR_ZEIKBN_DEN_OUT_* constants.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                            sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                        Else
                            sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                        End If
                    Else
                        If PI_IsGyakuSiwake Then
                            If PI_Zeirit = 0 Then
                                sRet = "対象外"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    sRet = C_SIR_ZEIKBN_DEN_OUT_REV_KAZEI & CStr(PI_Zeirit) & "%（軽）"
                                Else
                                    sRet = C_SIR_ZEIKBN_DEN_OUT_REV_KAZEI & CStr(PI_Zeirit) & "%"
                                End If
                            End If
                        Else
                            If PI_Zeirit = 0 Then
                                sRet = "対象外"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    sRet = C_SIR_ZEIKBN_DEN_OUT_NRM_KAZEI & CStr(PI_Zeirit) & "%（軽）"
                                Else
                                    sRet = C_SIR_ZEIKBN_DEN_OUT_NRM_KAZEI & CStr(PI_Zeirit) & "%"
                                End If
                            End If
                        End If
                    End If
                ' In DenUti mode there is no tax-line check, so only the reversal flag and the
                ' zero-rate test decide the label.
                Case FKDef.genmTaxProcFl.DenUti
                    If PI_IsGyakuSiwake Then
                        If PI_Zeirit = 0 Then
                            sRet = "対象外"
                        Else
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                sRet = "課対仕返内" & CStr(PI_Zeirit) & "%（軽）"
                            Else
                                sRet = "課対仕返内" & CStr(PI_Zeirit) & "%"
                            End If

                        End If
                    Else
                        If PI_Zeirit = 0 Then
                            sRet = "対象外"
                        Else
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                            Else
                                sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                            End If

                        End If
                    End If
                ' Any other tax-processing mode returns "対象外" whether or not the entry is
                ' reversed.
                Case Else
                    If PI_IsGyakuSiwake Then
                        sRet = "対象外"
                    Else
                        sRet = "対象外"
                    End If
            End Select
        Else
            ' For the remaining transfer kinds, tax lines get the plain purchase label and other
            ' lines follow the reversal and zero-rate rules.
            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                    sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                Else
                    sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                End If
            Else
                If PI_IsGyakuSiwake Then
                    If PI_Zeirit = 0 Then
                        sRet = "対象外"
                    Else
                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                            sRet = "課対仕返内" & CStr(PI_Zeirit) & "%（軽）"
                        Else
                            sRet = "課対仕返内" & CStr(PI_Zeirit) & "%"
                        End If
                    End If
                Else
                    If PI_Zeirit = 0 Then
                        sRet = "対象外"
                    Else
                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                            sRet = "課対仕入内" & CStr(PI_Zeirit) & "%（軽）"
                        Else
                            sRet = "課対仕入内" & CStr(PI_Zeirit) & "%"
                        End If
                    End If
                End If
            End If
        End If

        ' The result is never empty, because each branch above sets a label.
        Return sRet

    End Function

    ''' <summary>
    ''' 逆仕訳Recを作成する
    ''' </summary>
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)

        ' Reverses the record in place through ByRef by negating the four amounts and then
        ' swapping the debit and credit sides. For example, KARI_GAK 1000 and KASI_GAK 0 become
        ' -1000 and 0, then KARI 0 and KASI -1000. Tax-category strings are swapped but otherwise
        ' left unchanged.
        Dim sTmp As String
        Dim nTmp As Decimal

        '金額 Minus
        P_SiwakeRec.KARI_GAK *= (-1)
        P_SiwakeRec.KASI_GAK *= (-1)
        P_SiwakeRec.KARI_ZEI *= (-1)
        P_SiwakeRec.KASI_ZEI *= (-1)

        '借方金額⇔貸方金額のスワップ
        nTmp = P_SiwakeRec.KARI_GAK
        ' The swap must come after the negation. Both steps touch every amount field, so doing
        ' them in either order gives the same values, but the swap relies on nTmp holding the
        ' already negated figure.
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK
        P_SiwakeRec.KASI_GAK = nTmp

        '借方税額⇔貸方税額のスワップ
        nTmp = P_SiwakeRec.KARI_ZEI
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI
        P_SiwakeRec.KASI_ZEI = nTmp

        '借方税区分⇔貸方税区分のスワップ
        sTmp = P_SiwakeRec.KARI_ZEIKBN
        ' The labels swap together with the amounts so that each label stays with the amount it
        ' describes.
        P_SiwakeRec.KARI_ZEIKBN = P_SiwakeRec.KASI_ZEIKBN
        P_SiwakeRec.KASI_ZEIKBN = sTmp

    End Sub

    ''' <summary>
    ''' 売掛金の借方科目を複合する
    ''' </summary>
    Private Function Fukugou_KariKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Stays C_ERROR unless the loop and the final flush finish without an exception.
        Fukugou_KariKmk = C_ERROR

        Try

            PO_ErrMsg = ""

            ' The sentinel marks that no group has started yet, so the first row always opens a
            ' group and nothing is flushed before it.
            Dim sCurKmk As String = "*---Dummy---*"
            Dim nCurIdx As Integer = -1
            Dim nCurGak As Decimal = 0
            Dim nCurZei As Decimal = 0

            ' Index 0 is unused. With an array of length 0 or 1 the loop does not run, and the
            ' function returns C_OK without changing anything.
            For i As Integer = 1 To PI_SiwakeRec.Length - 1
                ' A new group starts at a row flagged FIRST or ALONE, or at a row whose debit
                ' account differs from the current group's, so equal accounts merge only when they
                ' are adjacent and inside one compound entry.
                If PI_SiwakeRec(i).SIKIBETU_FL = C_SIKIBETU_FL_FIRST OrElse
                        PI_SiwakeRec(i).SIKIBETU_FL = C_SIKIBETU_FL_ALONE OrElse
                        PI_SiwakeRec(i).KARI_KMK <> sCurKmk Then

                    ' Before the new group starts, the previous group's running totals are written
                    ' back onto that group's first row.
                    If sCurKmk <> "*---Dummy---*" Then
                        PI_SiwakeRec(nCurIdx).KARI_GAK = nCurGak
                        PI_SiwakeRec(nCurIdx).KARI_ZEI = nCurZei
                    End If

                    ' The first row of each group keeps its account and becomes the one carrying
                    ' the summed amount and tax.
                    sCurKmk = PI_SiwakeRec(i).KARI_KMK
                    nCurIdx = i
                    nCurGak = PI_SiwakeRec(i).KARI_GAK
                    nCurZei = PI_SiwakeRec(i).KARI_ZEI


                    '2017.7 仮払仮受 税区分の出力処理を追加
                    If Not PI_SiwakeRec(i).GyakuSiwakeFlg Then
                        ' The group's leading row is labelled "対象外" on the debit side, or on the
                        ' credit side when the row was reversed, because GyakuSiwake swapped the
                        ' labels there.
                        PI_SiwakeRec(i).KARI_ZEIKBN = "対象外"
                    Else
                        PI_SiwakeRec(i).KASI_ZEIKBN = "対象外"
                    End If

                Else

                    ' Rows that continue a group add to the running totals. For example, rows of
                    ' 100 and 200 on the same account leave 300 on the first row.
                    nCurGak += PI_SiwakeRec(i).KARI_GAK
                    nCurZei += PI_SiwakeRec(i).KARI_ZEI

                    ' Merged rows are blanked on the debit side so that only the group's first row
                    ' shows the account and amount.
                    PI_SiwakeRec(i).KARI_KMK = ""
                    PI_SiwakeRec(i).KARI_HJO = ""
                    PI_SiwakeRec(i).KARI_GAK = 0
                    PI_SiwakeRec(i).KARI_ZEI = 0

                    '2017.7 仮払仮受 税区分の出力処理を追加
                    If Not PI_SiwakeRec(i).GyakuSiwakeFlg Then
                        ' Reversed merged rows get "対象外" on both sides, while normal merged rows
                        ' get it only on the debit side.
                        PI_SiwakeRec(i).KARI_ZEIKBN = "対象外"
                    Else
                        PI_SiwakeRec(i).KARI_ZEIKBN = "対象外"
                        PI_SiwakeRec(i).KASI_ZEIKBN = "対象外"
                    End If

                End If
            Next i

            ' The loop flushes a group only when the next group starts, so the last group's totals
            ' are written here.
            If sCurKmk <> "*---Dummy---*" Then
                PI_SiwakeRec(nCurIdx).KARI_GAK = nCurGak
                PI_SiwakeRec(nCurIdx).KARI_ZEI = nCurZei
            End If

            Fukugou_KariKmk = C_OK

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message names this function
            ' and its declaring type.
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 売掛金の貸方科目を複合する
    ''' </summary>
    Private Function Fukugou_KasiKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Mirrors Fukugou_KariKmk for the credit side, with the same grouping, totals and sentinel
        ' rules applied to the KASI_* fields.
        Fukugou_KasiKmk = C_ERROR

        Try

            PO_ErrMsg = ""

            Dim sCurKmk As String = "*---Dummy---*"
            Dim nCurIdx As Integer = -1
            Dim nCurGak As Decimal = 0
            Dim nCurZei As Decimal = 0

            ' Rows are grouped only while they are adjacent; a change of credit account or a FIRST
            ' or ALONE flag closes the current group.
            For i As Integer = 1 To PI_SiwakeRec.Length - 1
                If PI_SiwakeRec(i).SIKIBETU_FL = C_SIKIBETU_FL_FIRST OrElse
                        PI_SiwakeRec(i).SIKIBETU_FL = C_SIKIBETU_FL_ALONE OrElse
                        PI_SiwakeRec(i).KASI_KMK <> sCurKmk Then

                    If sCurKmk <> "*---Dummy---*" Then
                        PI_SiwakeRec(nCurIdx).KASI_GAK = nCurGak
                        PI_SiwakeRec(nCurIdx).KASI_ZEI = nCurZei
                    End If

                    sCurKmk = PI_SiwakeRec(i).KASI_KMK
                    nCurIdx = i
                    nCurGak = PI_SiwakeRec(i).KASI_GAK
                    nCurZei = PI_SiwakeRec(i).KASI_ZEI


                    '2017.7 仮払仮受 税区分の出力処理を追加
                    If Not PI_SiwakeRec(i).GyakuSiwakeFlg Then
                        PI_SiwakeRec(i).KASI_ZEIKBN = "対象外"
                    Else
                        PI_SiwakeRec(i).KARI_ZEIKBN = "対象外"
                    End If

                Else

                    nCurGak += PI_SiwakeRec(i).KASI_GAK
                    nCurZei += PI_SiwakeRec(i).KASI_ZEI

                    ' Continuation rows lose their credit account, sub-account, amount and tax,
                    ' which now live on the group's first row.
                    PI_SiwakeRec(i).KASI_KMK = ""
                    PI_SiwakeRec(i).KASI_HJO = ""
                    PI_SiwakeRec(i).KASI_GAK = 0
                    PI_SiwakeRec(i).KASI_ZEI = 0

                    '2017.7 仮払仮受 税区分の出力処理を追加
                    If Not PI_SiwakeRec(i).GyakuSiwakeFlg Then
                        PI_SiwakeRec(i).KASI_ZEIKBN = "対象外"
                    Else
                        PI_SiwakeRec(i).KARI_ZEIKBN = "対象外"
                        PI_SiwakeRec(i).KASI_ZEIKBN = "対象外"
                    End If

                End If
            Next i

            ' Writes the totals of the final group, which no later row closes.
            If sCurKmk <> "*---Dummy---*" Then
                PI_SiwakeRec(nCurIdx).KASI_GAK = nCurGak
                PI_SiwakeRec(nCurIdx).KASI_ZEI = nCurZei
            End If

            Fukugou_KasiKmk = C_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 複合仕訳を決算年月別に分ける
    ''' </summary>
    Private Function MakeSiwakeByKessan(ByRef PO_ErrMsg As String) As Integer

        ' On any failure the buckets may already hold some rows, because the rows are moved one at
        ' a time.
        MakeSiwakeByKessan = C_ERROR

        Dim sKessanYmd As String
        Dim nKessanIdx As Integer
        Dim nWkCnt As Integer

        sKessanYmd = ""

        Try

            PO_ErrMsg = ""

            ' Resets the buckets to just the unused slot 0, so each call rebuilds the split from
            ' scratch and bucket numbers restart at 1.
            ReDim g_SiwakeByKessan(0)

            '売上
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' Sales rows are handled first, then receipts, purchases and temporary payments.
                ' Buckets are created in the order their closing dates first appear, and a source
                ' whose transfer kind is None is skipped.
                For i As Integer = 1 To g_UriSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_UriSiwake(i).DENPYO_YMD, sKessanYmd) <> C_OK Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_UriSiwake(i).DENPYO_YMD & "）"
                        Return C_ERROR
                    End If

                    ' Finds the bucket for this closing date or creates one, which also sets that
                    ' bucket's output path.
                    If GetKessanIdx(sKessanYmd, nKessanIdx, PO_ErrMsg) <> C_OK Then
                        Return C_ERROR
                    End If

                    ' Each append grows the bucket's array by one and writes at the old Length,
                    ' because Siwake starts with only its unused slot 0.
                    With g_SiwakeByKessan(nKessanIdx)
                        nWkCnt = .Siwake.Length
                        ReDim Preserve .Siwake(nWkCnt)
                        .Siwake(nWkCnt) = g_UriSiwake(i)
                    End With
                Next i
            End If

            '入金
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                ' Receipt rows go through the same date, bucket and append steps as sales.
                For i As Integer = 1 To g_NykSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_NykSiwake(i).DENPYO_YMD, sKessanYmd) <> C_OK Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_NykSiwake(i).DENPYO_YMD & "）"
                        Return C_ERROR
                    End If

                    If GetKessanIdx(sKessanYmd, nKessanIdx, PO_ErrMsg) <> C_OK Then
                        Return C_ERROR
                    End If

                    With g_SiwakeByKessan(nKessanIdx)
                        nWkCnt = .Siwake.Length
                        ReDim Preserve .Siwake(nWkCnt)
                        .Siwake(nWkCnt) = g_NykSiwake(i)
                    End With
                Next i
            End If

            '仕入
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                ' Purchase rows go through the same date, bucket and append steps.
                For i As Integer = 1 To g_SirSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_SirSiwake(i).DENPYO_YMD, sKessanYmd) <> C_OK Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_SirSiwake(i).DENPYO_YMD & "）"
                        Return C_ERROR
                    End If

                    If GetKessanIdx(sKessanYmd, nKessanIdx, PO_ErrMsg) <> C_OK Then
                        Return C_ERROR
                    End If

                    With g_SiwakeByKessan(nKessanIdx)
                        nWkCnt = .Siwake.Length
                        ReDim Preserve .Siwake(nWkCnt)
                        .Siwake(nWkCnt) = g_SirSiwake(i)
                    End With
                Next i
            End If

            '仮払仮受 2015/01/09
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                ' Temporary-payment rows go through the same date, bucket and append steps.
                For i As Integer = 1 To g_ShaSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_ShaSiwake(i).DENPYO_YMD, sKessanYmd) <> C_OK Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_ShaSiwake(i).DENPYO_YMD & "）"
                        Return C_ERROR
                    End If

                    If GetKessanIdx(sKessanYmd, nKessanIdx, PO_ErrMsg) <> C_OK Then
                        Return C_ERROR
                    End If

                    With g_SiwakeByKessan(nKessanIdx)
                        nWkCnt = .Siwake.Length
                        ReDim Preserve .Siwake(nWkCnt)
                        .Siwake(nWkCnt) = g_ShaSiwake(i)
                    End With
                Next i
            End If

            ' C_OK is reached only after all four enabled sources have been placed.
            MakeSiwakeByKessan = C_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕訳配列の要素数を取得する
    ''' </summary>
    ''' <param name="PI_KessanYmd">[I ] 決算年月日（文字列）</param>
    ''' <param name="PO_ErrMsg">   [  O] エラーメッセージ</param>
    ''' <returns>C_OK     : 正常終了
    '''          C_ERROR  : エラー終了</returns>
    Private Function GetKessanIdx(ByVal PI_KessanYmd As String,
                                  ByRef PO_KessanIdx As Integer,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Returns the bucket index through PO_KessanIdx, creating the bucket if the closing date
        ' is new.
        GetKessanIdx = C_ERROR

        Try

            ' Zero means not found, which is safe because real buckets start at index 1.
            PO_KessanIdx = 0
            PO_ErrMsg = ""

            ' A linear search that stops at the first bucket with the same closing-date string, so
            ' the match is by exact text.
            For i As Integer = 1 To g_SiwakeByKessan.Length - 1
                If g_SiwakeByKessan(i).KessanYmd = PI_KessanYmd Then
                    PO_KessanIdx = i
                    Exit For
                End If
            Next i

            ' A new bucket is added at the old Length, so bucket numbers run 1, 2, 3 in order of
            ' first appearance.
            If PO_KessanIdx < 1 Then
                PO_KessanIdx = g_SiwakeByKessan.Length
                ReDim Preserve g_SiwakeByKessan(PO_KessanIdx)

                With g_SiwakeByKessan(PO_KessanIdx)
                    .KessanYmd = PI_KessanYmd
                    ' Gives the new bucket an array holding only the unused slot 0, ready for
                    ' appends.
                    ReDim .Siwake(0)
                    ' The first bucket writes to the base file path unchanged; only later buckets
                    ' get a numbered name.
                    .FullPath = g_sSiwakeTxt_FullPath

                    '決算月別のテキストファイルはファイル名＋アンダースコア＋数字

                    If PO_KessanIdx > 1 Then
                        Dim sDir As String = ""
                        Dim sFile As String = ""
                        Dim nDotPos As Integer = 0

                        ' Only the file-name part is searched for a dot, so dots in the directory
                        ' do not affect where the suffix goes.
                        If Com05.Com05_PathSeparate(g_sSiwakeTxt_FullPath, sDir, sFile) <> C_OK Then
                            PO_ErrMsg = "フルパス文字列の分割に失敗しました。" & vbCrLf &
                                        "（フルパス＝" & g_sSiwakeTxt_FullPath & "）"
                            Return C_ERROR
                        End If

                        '2017.6 仕訳テキストファイル名を変更
                        nDotPos = InStrRev(sFile, ".")

                        ' InStrRev gives the 1-based position of the last dot. With no dot, the
                        ' suffix is added to the end of the full path.
                        If nDotPos = 0 Then
                            g_SiwakeByKessan(PO_KessanIdx).FullPath =
                                g_sSiwakeTxt_FullPath & "_" & CStr(PO_KessanIdx)
                        Else
                            ' Puts "_" and the bucket number before the extension. For
                            ' "journal.txt", dot at position 8 and bucket 2, Left gives "journal",
                            ' Right(11-8+1) gives ".txt", and the result is "journal_2.txt".
                            Com05.Com05_PathBuild(sDir,
                                            Left(sFile, nDotPos - 1) & "_" &
                                                CStr(PO_KessanIdx) &
                                                Right(sFile, sFile.Length - nDotPos + 1),
                                            g_SiwakeByKessan(PO_KessanIdx).FullPath)
                        End If
                    End If
                End With
            End If

            GetKessanIdx = C_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 売上用Dataを更新する
    ''' </summary>
    Private Function Update_D11_URI_HD_All(ByRef PI_frmSyori As FRM_COM09_001,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Stays C_ERROR on a lock error, any other database error or an exception.
        Update_D11_URI_HD_All = C_ERROR

        Try

            PO_ErrMsg = ""

            Dim ErrCode As Com01Def.Com01Err
            Dim sSql As String

            sSql = ""
            ' A single UPDATE joined to the work table sets TENSO_FL to Sumi and adds 1 to CNTER
            ' on every sales header of this company whose work row matches on DATA_NO and MNT_YMD.
            sSql = sSql & "UPDATE D11_URI_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D11_URI_HD AS UH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_URI AS SW ON "
            ' The company code is put inside a SQL literal with each quote doubled, so a quote in
            ' the code cannot end the string early.
            sSql = sSql & "  (UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   UH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   UH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' Only real-data work rows that are already booked (KEIJO_FL Sumi) and have TENSO_FL
            ' Mi or 2 mark their headers.
            sSql = sSql & " SW.DATA_KBN = " & CInt(enmDataKbn.Real) & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" &
                            CInt(FKDef.genmTensoFl.Mi) & ", " &
                            2 & ") AND "
            sSql = sSql & " SW.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND "
            sSql = sSql & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' The result code, not an exception, reports database failures, so it is checked right
            ' after the call.
            ErrCode = FK01.gcnnMain.RunSql(sSql, 0)

            ' A lock error gets its own message telling the user that this or another terminal is
            ' busy; every other non-Ok code gets a generic failure message.
            If ErrCode = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(売上データヘッダ)"
                Exit Function
            ElseIf ErrCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                Exit Function
            End If

            Update_D11_URI_HD_All = C_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetMethod.Name

        Finally
            ' Runs in Finally, so the progress bar moves forward by 100 whether the update
            ' succeeded, failed or threw.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo,
                                     m_Step_UpdateDb.PbrVal,
                                     m_Step_UpdateDb.PbrMax)
        End Try

    End Function

#End Region

End Module
