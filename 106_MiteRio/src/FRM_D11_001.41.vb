' Checks stock for a warehouse and product, with or without a lot number, and rebuilds the detail
' list m_UriNew.Bd with tax amounts, sequence numbers and tax lines. Both stock checks follow one
' pattern: they search a form-level cache array, append the key, fetch stock figures through
' CalcGenZaiko or CalcGenZaikoLot, then compare a weight or quantity figure with the SaiteiZai and
' SaidaiZai limits. The figure is chosen by gunyTANA_SUR_KBN and gunyURI_PRIORITY_YUKOZAIKO. They
' return 0 for a pass or an already-checked key, 100 for below SaiteiZai, 200 for above a nonzero
' SaidaiZai and -255 for a failure, with text in PO_ErrMsg. UpdateBdList calls CalcDenpyoZei
' first, spreads HasuuZei from g_TotalByZeirit onto detail lines and numbers new lines after the
' highest MEI_SEQ, then calls UpdateBdList_Nebiki and adds, reuses or deletes tax lines against
' m_TaxLineOldData.
Imports MiteRio.FKDef

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "在庫のチェック"
    ''' <summary>
    ''' Checks one warehouse, product and lot combination against its stock limits. The result is 0
    ''' when the combination passes, was already checked, or CalcGenZaikoLot returned a nonzero code
    ''' other than -255. It is 100 when the compared figure is below SaiteiZai, 200 when it is above
    ''' a nonzero SaidaiZai, and -255 on a fetch failure or exception. Only a result of 100 or 200
    ''' comes with a message built here.
    ''' </summary>
    Private Function ZaikoCheckLot(ByVal PI_SoukoCd As String,
                                   ByVal PI_SoukoRm As String,
                                   ByVal PI_HinCd As String,
                                   ByVal PI_LotRen As Integer,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim r_sGenZaiko As FKDef_input.typDef_input_GenZaiko = Nothing
        Dim sSur As String, sYukoZai As String

        Dim r As Integer
        Dim max As Integer
        Dim ret As Integer
        ' Starts at -255, so every Exit Try that runs before rtn is reassigned reports a failure.
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' Trimming before both the cache lookup and the cache store means values differing
            ' only in surrounding spaces count as the same key.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            '----------------------------------------------------
            ' 在庫チェック済の確認
            '----------------------------------------------------
            max = m_ZaikoChecked_Lot.Length - 1
            ' The loop starts at index 1, so element 0 of the cache is never compared. With only
            ' that slot present, max is 0 and the loop does not run.
            For r = 1 To max
                ' The lookup uses SOUKO_CD, HIN_CD and LOT_RENBAN only. SOUKO_RM is stored in the
                ' cache but is used only as display text in the messages.
                If m_ZaikoChecked_Lot(r).SOUKO_CD = PI_SoukoCd AndAlso
                   m_ZaikoChecked_Lot(r).HIN_CD = PI_HinCd AndAlso
                   m_ZaikoChecked_Lot(r).LOT_RENBAN = PI_LotRen Then
                    rtn = 0 'エラーなし
                    Exit Try
                End If
            Next

            '--------------------------------------
            ' 在庫データ取得
            '--------------------------------------
            r = m_ZaikoChecked_Lot.Length
            ' The key is appended before the stock is fetched or compared. A later call with the
            ' same key therefore returns 0 at once, even if this call returns 100, 200 or -255:
            ' the first call gives 100 with a message, the second call gives 0 with an empty
            ' message.
            ReDim Preserve m_ZaikoChecked_Lot(r)

            With m_ZaikoChecked_Lot(r)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
                .LOT_RENBAN = PI_LotRen
            End With

            ' The stock figures are taken as of m_KjnDate.ZaikoKjnYmd. Any message CalcGenZaikoLot
            ' writes into PO_ErrMsg stays there unless a limit message below replaces it.
            ret = CalcGenZaikoLot(PI_SoukoCd, PI_HinCd, PI_LotRen, m_KjnDate.ZaikoKjnYmd, r_sGenZaiko, PO_ErrMsg)

            'データ取得エラー
            If ret = -255 Then
                ' A -255 from the fetch keeps rtn at -255.
                Exit Try
            ElseIf ret <> 0 Then
                ' Any other nonzero code skips the limit comparison and lands on NEXT_R, where it
                ' is reported as 0.
                GoTo NEXT_R
            End If

            'フォーマット
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                ' gunyTANA_SUR_KBN picks weight (the Jur fields) or quantity (the Sur fields) for
                ' both display strings and again for the comparison below. The two choices must
                ' stay in step, or the message would show a figure other than the one compared.
                sSur = Format(r_sGenZaiko.JituJur, m_sZaikoSurFormat)
                sYukoZai = Format(r_sGenZaiko.YukoJur, m_sZaikoSurFormat)
            Else
                sSur = Format(r_sGenZaiko.JituSur, m_sZaikoSurFormat)
                sYukoZai = Format(r_sGenZaiko.YukoSur, m_sZaikoSurFormat)
            End If

            ' When gunyURI_PRIORITY_YUKOZAIKO is Ari, the Yuko figure is compared; otherwise the
            ' Jitu figure is. The same rule applies in the quantity branch further down.
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                '最低在庫ゼロは対象外
                If gunyURI_PRIORITY_YUKOZAIKO = FKDef.genmKyokaKbn.Ari Then
                    ' The low check runs before the high check, so a figure is reported at most
                    ' once per call. With SaiteiZai 10 and YukoJur 8, the result is 100 and the
                    ' high check is never reached.
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.YukoJur Then
                        rtn = 100
                        ' When SaiteiZai is 0, SaiteiZai greater than the figure can only mean the
                        ' figure is negative. With SaiteiZai 0 and YukoJur -5, the message says
                        ' the figure has gone negative instead of saying it is below the minimum.
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の商品の有効在庫重量がマイナスになっています。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝ " & sYukoZai & " ）"

                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の商品の有効在庫重量が最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝ " & sYukoZai & " ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.YukoJur > r_sGenZaiko.SaidaiZai Then
                        ' A SaidaiZai of 0 turns the upper check off. With SaidaiZai 100, a
                        ' YukoJur of 120 gives 200, while with SaidaiZai 0 any positive figure
                        ' passes.
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & "（" &
                            "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                            " の商品の有効在庫重量が最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝ " & sYukoZai & " ）"
                        Exit Try
                    End If
                Else
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.JituJur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                "の最新実在庫重量がマイナスになっています。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & "  ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                "の最新実在庫重量が最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & "  ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.JituJur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & "（" &
                            "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                            " の最新実在庫重量が最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫重量＝ " & sSur & " ）"
                        Exit Try
                    End If
                End If
            Else
                '最低在庫ゼロは対象外
                If gunyURI_PRIORITY_YUKOZAIKO = FKDef.genmKyokaKbn.Ari Then
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.YukoSur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の商品の有効在庫数量がマイナスになっています。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の商品の有効在庫数量が最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.YukoSur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & "（" &
                            "ロット連番＝ " & PI_LotRen & "）" & " " & vbCrLf &
                            " の商品の有効在庫数量が最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        Exit Try
                    End If
                Else
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.JituSur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の商品の最新実在庫数量がマイナスになっています。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & "（" &
                                "ロット連番＝ " & PI_LotRen & "）" & vbCrLf &
                                " の最新実在庫数量が最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & "  ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.JituSur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & "（" &
                            "ロット連番＝ " & PI_LotRen & "）" & " " & vbCrLf &
                            "の最新実在庫数量が最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫数量＝ " & sSur & " ）"
                        Exit Try
                    End If
                End If
            End If
' Reached by falling through all checks or by the GoTo for a nonzero, non -255 fetch code. Both
' paths end as 0.
NEXT_R:
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class's
            ' type and this method's name. rtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Same check as ZaikoCheckLot but keyed on warehouse and product only. It uses m_ZaikoChecked
    ''' and CalcGenZaiko, and its messages omit the lot number. Return codes 0, 100, 200 and -255
    ''' mean the same as in the lot version.
    ''' </summary>
    Private Function ZaikoCheck(ByVal PI_SoukoCd As String,
                                ByVal PI_SoukoRm As String,
                                ByVal PI_HinCd As String,
                                ByRef PO_ErrMsg As String) As Integer
        Dim r_sGenZaiko As FKDef_input.typDef_input_GenZaiko = Nothing
        Dim sSur As String, sYukoZai As String

        Dim r As Integer
        Dim max As Integer
        Dim ret As Integer
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            '----------------------------------------------------
            ' 在庫チェック済の確認
            '----------------------------------------------------
            max = m_ZaikoChecked.Length - 1
            ' As in the lot version, slot 0 is skipped and only SOUKO_CD and HIN_CD decide whether
            ' the pair was already checked.
            For r = 1 To max
                If m_ZaikoChecked(r).SOUKO_CD = PI_SoukoCd AndAlso
                   m_ZaikoChecked(r).HIN_CD = PI_HinCd Then
                    rtn = 0 'エラーなし
                    Exit Try
                End If
            Next

            '--------------------------------------
            ' 在庫データ取得
            '--------------------------------------
            r = m_ZaikoChecked.Length
            ' Registering the pair before the fetch means each pair is examined once for the life
            ' of m_ZaikoChecked, whatever this call returns.
            ReDim Preserve m_ZaikoChecked(r)

            With m_ZaikoChecked(r)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
            End With

            ' No lot is passed here, so the stock is read for the warehouse and product as a whole
            ' as of m_KjnDate.ZaikoKjnYmd.
            ret = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, r_sGenZaiko, PO_ErrMsg)

            'データ取得エラー
            If ret = -255 Then
                Exit Try
            ElseIf ret <> 0 Then
                ' A nonzero code other than -255 is treated as a pass through NEXT_R.
                GoTo NEXT_R
            End If

            'フォーマット
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                sSur = Format(r_sGenZaiko.JituJur, m_sZaikoSurFormat)
                sYukoZai = Format(r_sGenZaiko.YukoJur, m_sZaikoSurFormat)
            Else
                sSur = Format(r_sGenZaiko.JituSur, m_sZaikoSurFormat)
                sYukoZai = Format(r_sGenZaiko.YukoSur, m_sZaikoSurFormat)
            End If

            ' The branch layout matches ZaikoCheckLot: weight or quantity from gunyTANA_SUR_KBN,
            ' Yuko or Jitu from gunyURI_PRIORITY_YUKOZAIKO, low limit first, and SaidaiZai 0
            ' meaning no upper limit.
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                '最低在庫ゼロは対象外
                If gunyURI_PRIORITY_YUKOZAIKO = FKDef.genmKyokaKbn.Ari Then
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.YukoJur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf &
                                "マイナスになっています。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝" & sYukoZai & " ）"

                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf &
                                "最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝" & sYukoZai & " ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.YukoJur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & " の商品の有効在庫重量が、" & vbCrLf &
                            "最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫重量＝ " & sSur & " 、有効在庫重量＝ " & sYukoZai & " ）"
                        Exit Try
                    End If
                Else
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.JituJur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf &
                                "マイナスになっています。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & "  ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf &
                                "最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫重量＝ " & sSur & "  ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                        r_sGenZaiko.JituJur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbCrLf &
                            "最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫重量＝ " & sSur & " ）"
                        Exit Try
                    End If
                End If
            Else
                '最低在庫ゼロは対象外
                If gunyURI_PRIORITY_YUKOZAIKO = FKDef.genmKyokaKbn.Ari Then
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.YukoSur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf &
                                "マイナスになっています。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf &
                                "最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                    r_sGenZaiko.YukoSur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & " の商品の有効在庫数量が、" & vbCrLf &
                            "最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫数量＝ " & sSur & " 、有効在庫数量＝ " & sYukoZai & " ）"
                        Exit Try
                    End If
                Else
                    If r_sGenZaiko.SaiteiZai > r_sGenZaiko.JituSur Then
                        rtn = 100
                        If r_sGenZaiko.SaiteiZai = 0 Then
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf &
                                "マイナスになっています。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & " ）"
                        Else
                            PO_ErrMsg =
                                "倉庫＝ " & PI_SoukoRm & " 、" &
                                "商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf &
                                "最低在庫を割り込んでいます。" & vbCrLf &
                                "（最新実在庫数量＝ " & sSur & "  ）"
                        End If
                        Exit Try
                    ElseIf r_sGenZaiko.SaidaiZai <> 0 AndAlso
                    r_sGenZaiko.JituSur > r_sGenZaiko.SaidaiZai Then
                        rtn = 200
                        PO_ErrMsg =
                            "倉庫＝ " & PI_SoukoRm & " 、" &
                            "商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf &
                            "最大在庫を超過しています。" & vbCrLf &
                            "（最新実在庫数量＝ " & sSur & " ）"
                        Exit Try
                    End If
                End If
            End If
NEXT_R:
            ' Set only when no limit was broken or the fetch gave a non -255 code.
            rtn = 0

        Catch ex As Exception
            ' The stack frame gives this method's reflected type and name for the error text, and
            ' rtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

        Return rtn

    End Function
#End Region

#Region "消費税処理"
    ''' <summary>
    ''' Rebuilds m_UriNew.Bd for the current document. It returns 0 on success and -255 when
    ''' UpdateBdList_Nebiki fails or an exception occurs, with text in PO_ErrMsg.
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim max As Integer
        Dim lastIdx As Integer
        Dim ii As Integer
        Dim dtl As CLS_D11_Uri.gtypUriBd = Nothing
        Dim sDenkuCd As String = ""
        ' Tax lines are numbered from gunyTAX_LAST_LINE_NO upward.
        Dim lngLineNo As Integer = gunyTAX_LAST_LINE_NO
        Try
            PO_ErrMsg = ""

            '伝票番号イメージをMEI_SEQに設定
            If m_Mode = MyMode.Add_2 Then
                'No. 1493, No. 1601同時対応
                max = 0
            Else
                ' New MEI_SEQ values continue after the highest number of the existing document.
                ' In Add_2 mode numbering starts from 1.
                max = m_UriOld.Max_MEI_SEQ
            End If

            ' This call runs before g_TotalByZeirit is read below.
            CalcDenpyoZei(True) 'ここで消費税を計算

            'カレントの内訳リストに消費税をセット
            If m_Target.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti OrElse m_Target.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then

                '課税ごとの消費税をカレントリストに加算
                If g_TotalByZeirit.Count > 0 Then
                    ' For each tax total, the HasuuZei goes to the first non-deleted detail line
                    ' with the same KAZEI_CD and ZEIRIT. Exit For leaves only the inner loop, so
                    ' each total lands on one line at most, and a total with no matching line is
                    ' dropped.
                    For ii = 0 To g_TotalByZeirit.Count - 1
                        lastIdx = m_UriNew.Bd.Count - 1
                        For ii2 = 0 To lastIdx
                            ' Lines flagged DelChk never receive tax or a sequence number.
                            If m_UriNew.Bd(ii2).DelChk = False Then
                                dtl = m_UriNew.Bd(ii2)
                                If g_TotalByZeirit(ii).KAZEI_CD = dtl.KAZEI_CD AndAlso g_TotalByZeirit(ii).ZEIRIT = dtl.ZEIRIT Then
                                    ' In DenUti mode the amount moves from ZEIOFF into ZEI, so the
                                    ' line's combined total stays the same. With HasuuZei 3,
                                    ' ZEIOFF 1000 becomes 997 and ZEI 90 becomes 93. The other
                                    ' modes only add to ZEI.
                                    If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                        dtl.ZEIOFF -= g_TotalByZeirit(ii).HasuuZei
                                        dtl.ZEI += g_TotalByZeirit(ii).HasuuZei
                                        dtl.IKKATUZEI = g_TotalByZeirit(ii).IKKATUZEI
                                    Else
                                        dtl.ZEI += g_TotalByZeirit(ii).HasuuZei
                                    End If
                                    ' dtl is written back to Bd(ii2) so the list holds the updated
                                    ' line.
                                    m_UriNew.Bd(ii2) = dtl
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If

            End If

            'カレントリストのMEI_SEQ設定
            lastIdx = m_UriNew.Bd.Count - 1
            ' Only non-deleted lines still at MEI_SEQ 0 are numbered, in list order. With max 5
            ' and two such lines, they get 6 and 7 and max ends at 5 + 2 = 7.
            For ii = 0 To lastIdx
                If m_UriNew.Bd(ii).DelChk = False Then
                    dtl = m_UriNew.Bd(ii)
                    If dtl.MEI_SEQ = 0 Then
                        max += 1
                        dtl.MEI_SEQ = max
                    End If
                    m_UriNew.Bd(ii) = dtl
                End If
            Next

            'Update nebiki information
            If UpdateBdList_Nebiki(max, PO_ErrMsg) <> 0 Then
                ' Jumps past rtn = 0, so a failure here returns -255 with whatever message
                ' UpdateBdList_Nebiki set.
                GoTo RTN_RTN
            End If


            ' The DENKU_CD written on every generated tax line depends on GENKAKE_FL, with Cash
            ' and Mae each having their own code and all other values sharing a third.
            Select Case m_Target.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    sDenkuCd = "971"

                Case genmGenKakeFl.Mae
                    sDenkuCd = "981"

                Case Else
                    sDenkuCd = "961"
            End Select

            ' Separate tax lines are only built for DenSoto and DenMeisaiSoto. For every other
            ' mode, existing tax lines are only deleted.
            If m_Target.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then
                Dim g_stTaxByMeisaiSorted() As MDL_Main.typTotalByZeirit = Nothing
                If g_TotalByZeirit.Count > 0 Then
                    ' Sorting by KAZEI_CD and then ZEIRIT fixes the order in which tax lines
                    ' receive LINE_NO values.
                    g_stTaxByMeisaiSorted = (From n In g_TotalByZeirit
                                                            Order By n.KAZEI_CD, n.ZEIRIT
                                                            Select n).ToArray()

                    For ii = 0 To g_stTaxByMeisaiSorted.Count - 1

                        Dim b_Match As Boolean = False
                        ' A total with ZEIRIT 0 produces no tax line. It is still counted in ii,
                        ' which affects the line-number increment below.
                        If g_stTaxByMeisaiSorted(ii).ZEIRIT <> 0 Then
                            ' Searches the previously saved tax lines for one with the same
                            ' KAZEI_CD and ZEIRIT, so that an existing line can be reused.
                            For iCnt = 0 To m_TaxLineOldData.Count - 1
                                dtl = m_TaxLineOldData(iCnt)
                                If dtl.KAZEI_CD = g_stTaxByMeisaiSorted(ii).KAZEI_CD AndAlso dtl.ZEIRIT = g_stTaxByMeisaiSorted(ii).ZEIRIT Then
                                    b_Match = True
                                    Exit For
                                End If
                            Next
                            FK07.FK07_GetKazeiIdx(m_KazeiUri, g_stTaxByMeisaiSorted(ii).KAZEI_CD)

                            ' Outside Add_2 mode, a matching old line keeps its MEI_SEQ and is
                            ' re-marked Upd, or Del in Delete_2 mode. The old-line sweep below
                            ' then finds that MEI_SEQ in the list and does not add it a second
                            ' time.
                            If m_Mode <> MyMode.Add_2 AndAlso b_Match Then
                                ' The line number is raised for every total after the first in
                                ' sorted order. With gunyTAX_LAST_LINE_NO 900 and sorted rates 8
                                ' and 10, the lines get 900 and 901.
                                If ii <> 0 Then
                                    lngLineNo += 1
                                End If
                                dtl.LINE_NO = lngLineNo

                                dtl.DENKU_CD = sDenkuCd
                                dtl.HIN_CD = gunyZEI_CD
                                dtl.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                dtl.HIN_SYU_CD = m_sHinSyuCd_Zei
                                dtl.KAZEI_CD = g_stTaxByMeisaiSorted(ii).KAZEI_CD
                                dtl.ZEIRIT = CInt(g_stTaxByMeisaiSorted(ii).ZEIRIT)
                                dtl.IKKATUZEI = g_stTaxByMeisaiSorted(ii).IKKATUZEI
                                dtl.INPMAN = gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                                Else
                                    dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                                End If
                            Else
                                ' Without a reusable line, a new one is started from Initialize
                                ' and given the next MEI_SEQ after the detail lines. It is marked
                                ' Add, or Skip in Delete_2 mode because there is nothing stored to
                                ' delete.
                                dtl.Initialize()
                                max += 1
                                If ii <> 0 Then
                                    lngLineNo += 1
                                End If
                                dtl.MEI_SEQ = max
                                dtl.LINE_NO = lngLineNo

                                dtl.DENKU_CD = sDenkuCd
                                dtl.HIN_CD = gunyZEI_CD
                                dtl.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                dtl.HIN_SYU_CD = m_sHinSyuCd_Zei
                                dtl.KAZEI_CD = g_stTaxByMeisaiSorted(ii).KAZEI_CD
                                dtl.ZEIRIT = CInt(g_stTaxByMeisaiSorted(ii).ZEIRIT)
                                dtl.IKKATUZEI = g_stTaxByMeisaiSorted(ii).IKKATUZEI
                                dtl.INPMAN = gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                                Else
                                    dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                                End If
                            End If
                            ' Each non-zero-rate total appends one tax line, whether reused or
                            ' new.
                            m_UriNew.Bd.Add(dtl)
                        End If
                    Next
                End If

                ' Any old tax line whose MEI_SEQ is no longer in m_UriNew.Bd is appended as Del.
                ' If old lines existed for rates 8 and 10 but only rate 10 remains, the rate 8
                ' line is deleted.
                For ii = 0 To m_TaxLineOldData.Count - 1
                    Dim b_Match As Boolean = True
                    dtl = m_TaxLineOldData(ii)
                    For i2 = 0 To m_UriNew.Bd.Count - 1
                        If dtl.MEI_SEQ = m_UriNew.Bd(i2).MEI_SEQ Then
                            b_Match = False
                            Exit For
                        End If
                    Next
                    If b_Match = True Then
                        dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        m_UriNew.Bd.Add(dtl)
                    End If
                Next
            Else
                ' For the other tax modes every previously saved tax line is appended as Del,
                ' except in Add_2 mode.
                If m_Mode <> MyMode.Add_2 Then
                    If m_TaxLineOldData.Count > 0 Then
                        For ii = 0 To m_TaxLineOldData.Count - 1
                            dtl = m_TaxLineOldData(ii)
                            dtl.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                            m_UriNew.Bd.Add(dtl)
                        Next
                    End If
                End If
            End If

            ' Reached only when every step above completed without an exception or a failed
            ' UpdateBdList_Nebiki call.
            rtn = 0

        Catch ex As Exception
            ' The message names this class and method from frame 0, and rtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

' Target of the GoTo after a failed UpdateBdList_Nebiki call, which bypasses rtn = 0.
RTN_RTN:
        Return rtn

    End Function


#End Region

End Class
