' Reworks the quote's detail data on this form, both in the grid and in the in-memory body list
' m_MitNew.Bd. The two grid routines step through spd1_Main one detail block (DanSuu rows) at a
' time. One reprices sales lines after the currency is set, and the other rewrites cost prices;
' both show their own error box. The list routines move tax rows (LINE_NO at or above
' gunyTAX_LAST_LINE_NO) and discount rows (from gunyNEBIKI_LAST_LINE_NO up to the tax threshold)
' out of m_MitNew.Bd into m_TaxLineOldData and m_NebikiLineOldData, recomputing line tax and
' per-rate totals on the way. Other routines replace header fields for a new customer, recalculate
' lines for a new tax-processing mode, and clear registration data for copy-add. List routines
' start their result at -255, set it to 0 only on success, and pass any error text back through
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "コンテナ"

    'FK01で必要な変数をコピーする↓↓↓
    'FK02で必要な変数をコピーする↓↓↓

    'FK07で必要な変数をコピーする↓↓↓

    '消費税情報　又は　値引情報としてBD Listから抜き取ったデータ

#End Region

#Region "Spd1専用関数等"

    ''' <summary>
    ''' 全ての明細行について、外貨単価、外貨金額をリセットする
    ''' </summary>
    ''' <param name="PI_Rate">レート</param>
    ''' <param name="PI_IsTukaChanged">渡された通貨コードが以前と異なるものであったかどうかを表すフラグ</param>
    ''' <remarks>単価行を二行表示している、販売伝区、直送伝区、支給品伝区以外での使用は考慮されていない</remarks>
    Private Function ResetGaiTankaAndGaiKin_AllLine(ByVal PI_Rate As Decimal,
                                                    ByVal PI_IsTukaChanged As Boolean _
                                                    ) As Integer
        ' TmpRtn is the function's only return value and is not assigned anywhere in this routine.
        Dim TmpRtn As Integer
        Dim ErrMsg As String = ""
        Dim TmpBuf_Decimal As Decimal
        Dim TmpTanka As Decimal
        Dim TmpGaiTanka As Decimal
        Dim TmpKenak As Decimal
        Dim TmpCaseSur As Decimal
        Dim TmpSVal_Boolean As Boolean
        Dim TmpSVal_Str As String
        Dim TmpSVal_Str2 As String
        Dim TmpSVal_Str3 As String
        Dim tmpDenkuIdx As Integer
        Dim LastDanNo As Integer
        Dim L As Integer    'ループカウント変数

        Try
            '最後の明細行行番号を取得
            LastDanNo = spd1_Main.RowCount - 1
            ' When row adding is allowed, the last DanSuu rows are left out of the scan. For
            ' example, with 12 rows and DanSuu 2, LastDanNo goes from 11 to 9.
            If m_GamenKyoka.RowAdd = True Then
                LastDanNo = LastDanNo - m_SpdInfo.DanSuu
            End If

            '通貨が変更されていた場合には外貨単価、外貨金額それぞれの小数点桁数を再設定する
            With m_SpdInfo
                ' Decimal places are only reset when the currency changed. The cast assumes the
                ' cell at the first block's row uses CurrencyCellType; if it does not, an
                ' InvalidCastException ends up in the Catch below.
                If PI_IsTukaChanged Then
                    With .Fld(15)
                        CType(spd1_Main.Cells(0 - 0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
                    End With
                    With .Fld(16)
                        CType(spd1_Main.Cells(0 - 0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
                    End With
                End If
            End With

            With m_SpdInfo
                ' L is the first row of each detail block, and field offsets (.Dan) are added to
                ' it. Continuing the example (LastDanNo 9, DanSuu 2), the loop runs 0 To 8 Step 2,
                ' so L is 0, 2, 4, 6, 8: five blocks covering rows 0 to 9.
                For L = 0 To LastDanNo - (.DanSuu - 1) Step .DanSuu
                    '明細行削除済か
                    TmpSVal_Boolean = GetCellValue_Boolean(spd1_Main, L + .Fld(0).Dan,
                                                                         .Fld(0).Retu)
                    '伝区 
                    TmpSVal_Str = GetCellValue_String(spd1_Main, L + .Fld(32).Dan,
                                                                 .Fld(32).Retu)
                    ' The index into m_DenkuMit is used later to fetch TANKA_FUGO, which sets the
                    ' sign of the repriced unit price for this slip type.
                    tmpDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, TmpSVal_Str)

                    '品番 
                    TmpSVal_Str2 = GetCellValue_String(spd1_Main, L + .Fld(4).Dan,
                                                                 .Fld(4).Retu)
                    '品名１
                    TmpSVal_Str3 = GetCellValue_String(spd1_Main, L + .Fld(8).Dan,
                                                                 .Fld(8).Retu)
                    ' Case quantity is only read when the case/units option is on. Otherwise
                    ' TmpCaseSur stays at its initial 0 for every line passed to the price
                    ' lookups.
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        TmpCaseSur = GetCellValue_Decimal(spd1_Main, L + .Fld(10).Dan,
                                                                     .Fld(10).Retu)
                    End If
                    '入数
                    TmpBuf_Decimal = GetCellValue_Decimal(spd1_Main, L + .Fld(11).Dan,
                                                                 .Fld(11).Retu)
                    '数量
                    TmpBuf_Decimal = GetCellValue_Decimal(spd1_Main, L + .Fld(12).Dan,
                                                                 .Fld(12).Retu)
                    '販売伝区のみ単価を再計算する
                    If TmpSVal_Str = "C10" _
                    OrElse TmpSVal_Str = "C12" _
                    OrElse TmpSVal_Str = "C13" Then

                        ' Yen quotes reprice the domestic unit price (Fld 19) and rerun the
                        ' domestic price handler. Any other currency reprices the foreign unit
                        ' price (Fld 15) and reruns the foreign price handler. In both cases the
                        ' lookup only happens when the currency changed, but the handler runs for
                        ' every sales line.
                        If m_Target.TUKA_CD = "JPY" Then
                            If PI_IsTukaChanged Then
                                '通貨コードが変更されている場合には販売単価を計算し、スプレッド上にセットする
                                FK08.GetUriTnk(m_FK08UriTnkArg,
                                               txtNounyuCd.Text, TmpSVal_Str2, TmpSVal_Str3,
                                               TmpBuf_Decimal, TmpCaseSur, TmpKenak,
                                               TmpTanka, FK08.FK08GetUriTnk_SorceTable.None,
                                               FKDef.genmKakerituYouhi.Need) '販売単価を得る
                                ' The lookup result is forced positive and then multiplied by the
                                ' slip type's sign. For example, a looked-up 500 with TANKA_FUGO
                                ' -1 becomes -500, and -500 with TANKA_FUGO 1 becomes 500.
                                TmpTanka = Math.Abs(TmpTanka) * m_DenkuMit(tmpDenkuIdx).TANKA_FUGO
                                With .Fld(19)
                                    SetCellValue_Decimal(spd1_Main, L + .Dan,
                                                                    .Retu, TmpTanka, False)
                                End With
                            End If
                            '単価入力時の処理を行う　国内単価行なので第二引数はFalseとする
                            SpdInput_On_Tanka(L, False)
                        Else
                            ' The foreign-currency lookup receives the currency code and the
                            ' foreign unit-price decimal places. It takes no delivery code, unlike
                            ' the yen lookup above.
                            If PI_IsTukaChanged Then
                                ' The result lands in TmpGaiTanka, which is then sign-adjusted the
                                ' same way as the domestic price and written to the foreign
                                ' unit-price cell.
                                FK08.GetUriTnk_Gai(m_FK08UriTnkArg,
                                                   TmpSVal_Str2, TmpSVal_Str3,
                                                   m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA,
                                                   TmpBuf_Decimal, TmpCaseSur, TmpKenak,
                                                   TmpGaiTanka, FK08.FK08GetUriTnk_SorceTable.None,
                                                   FKDef.genmKakerituYouhi.Need)
                                TmpGaiTanka = Math.Abs(TmpGaiTanka) * m_DenkuMit(tmpDenkuIdx).TANKA_FUGO
                                With .Fld(15)
                                    SetCellValue_Decimal(spd1_Main, L + .Dan,
                                                                    .Retu, TmpGaiTanka, False)
                                End With
                            End If

                            '外貨単価入力時の処理を行う
                            SpdInput_On_GaiTanka(L, False)
                        End If

                    End If
                    '取り消し行でなければ、セルの状態を再設定する
                    If PI_IsTukaChanged Then
                        ' Cancelled lines (Fld 0 true) keep their current cell state. Only live
                        ' lines get their editable/locked state recomputed for the new currency.
                        If TmpSVal_Boolean = False Then
                            SpdSetCellState_OneLine(L)
                        End If
                    End If
                Next
            End With

            '合計行を再計算する
            Call RefreshTotal(-1)

            ' The grid is redrawn only when cell formats were changed above. The totals
            ' recalculation just before runs in every case.
            If PI_IsTukaChanged Then
                spd1.Refresh()
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this routine and
            ' its class.
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod().ReflectedType.ToString & vbCrLf &
                     st.GetMethod.Name

        Finally
            ' The message box is shown from Finally and only when the Catch filled ErrMsg. The
            ' caller cannot see the failure in the return value.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return TmpRtn
    End Function

    ''' <summary>
    ''' 全明細行の原価単価を再設定する
    ''' </summary>
    ''' <param name="PI_GenkaKjnYmd">原価単価計算の基準年月日</param>
    Private Function ResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        Dim TmpRtn As Integer
        Dim ErrMsg As String = ""
        Dim TmpSVal_Boolean As Boolean
        Dim LastDanNo As Integer
        Dim TmpSVal_Str As String
        Dim TmpDenkuIdx As Integer
        Dim TmpGenkaHou As FKDef.genmGenkaHou
        Dim TmpGenTnk As Decimal = 0
        ' The starting "P" is overwritten on every line by the value read from Fld 7.
        Dim TmpTaxProcFl As String = "P"
        Dim L As Integer    'ループカウント変数
        Dim TmpSVal_Str2 As String
        Dim TmpSVal_Str3 As String
        Dim TmpBuf_Decimal As Decimal    '一時作業変数
        ' This flag is passed as the last argument of SetCellValue_Decimal for the cost cell and
        ' tested right after. It starts False, so the follow-up calculation runs only if that call
        ' sets it.
        Dim IsInputGenTnkValue As Boolean

        Try
            '最後の明細行行番号を取得
            LastDanNo = spd1_Main.RowCount - 1
            ' Same trailing-block exclusion as in the currency reset: with row adding allowed, the
            ' last DanSuu rows are not scanned.
            If m_GamenKyoka.RowAdd = True Then
                LastDanNo = LastDanNo - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The loop walks one detail block per step. L is the block's first row.
                For L = 0 To LastDanNo - (.DanSuu - 1) Step .DanSuu
                    '明細行削除済か
                    TmpSVal_Boolean = GetCellValue_Boolean(spd1_Main, L + .Fld(0).Dan,
                                                                      .Fld(0).Retu)
                    '伝区 
                    TmpSVal_Str = GetCellValue_String(spd1_Main, L + .Fld(32).Dan,
                                                                 .Fld(32).Retu)
                    ' The index into m_DenkuMit is used below to apply the slip type's sign
                    ' (TANKA_FUGO) to the cost price.
                    TmpDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, TmpSVal_Str)
                    '品番
                    TmpSVal_Str2 = GetCellValue_String(spd1_Main, L + .Fld(4).Dan,
                                                                  .Fld(4).Retu)

                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        TmpSVal_Str3 = GetCellValue_String(spd1_Main,
                                                           L + .Fld(27).Dan, .Fld(27).Retu)
                    End If
                    TmpBuf_Decimal = GetCellValue_Decimal(spd1_Main, L + .Fld(9).Dan,
                                                                     .Fld(9).Retu)
                    ' The tax-processing flag read here is written back unchanged to the same cell
                    ' for C10 lines before the cost cell is updated.
                    TmpTaxProcFl = GetCellValue_String(spd1_Main, L + .Fld(7).Dan,
                                                                  .Fld(7).Retu)
                    '原価計算方法
                    TmpGenkaHou = GetCellValue_Integer(spd1_Main, L + .Fld(44).Dan,
                                                                 .Fld(44).Retu)
                    TmpBuf_Decimal = GetCellValue_Decimal(spd1_Main, L + .Fld(46).Dan,
                                                                     .Fld(46).Retu)

                    '品番が空ではない かつ 原価計算方法が設定されている場合には単価計算処理を行う
                    If TmpSVal_Str2 <> "" _
                    AndAlso TmpGenkaHou <> 0 Then

                        ' Reset per line so a value from the previous line never carries over. For
                        ' costing methods outside the four listed, 0 is written to the cost cell.
                        TmpGenTnk = 0
                        ' For LastSir, Lot and method values 12 and 13, the existing grid cost
                        ' (Fld 17) is kept as the base. For example, a Lot line with cost 300 and
                        ' TANKA_FUGO -1 is rewritten as -300.
                        If TmpGenkaHou = FKDef.genmGenkaHou.LastSir _
                        OrElse TmpGenkaHou = 12 _
                        OrElse TmpGenkaHou = 13 _
                        OrElse TmpGenkaHou = FKDef.genmGenkaHou.Lot Then
                            '最終仕入れ、移動平均、ロットの場合には原価単価を取得する
                            TmpGenTnk = GetCellValue_Decimal(spd1_Main, L + .Fld(17).Dan,
                                                                        .Fld(17).Retu)
                        End If

                        '処理対象伝区が販売伝区である場合
                        If TmpSVal_Str = "C10" Then
                            SetCellValue_String(spd1_Main, L + .Fld(7).Dan,
                                                .Fld(7).Retu, TmpTaxProcFl, False)
                            ' The cost is forced positive, then given the slip type's sign,
                            ' matching how the sales price is signed.
                            TmpGenTnk = Math.Abs(TmpGenTnk) * m_DenkuMit(TmpDenkuIdx).TANKA_FUGO
                            SetCellValue_Decimal(spd1_Main, L + .Fld(17).Dan,
                                                 .Fld(17).Retu, TmpGenTnk, IsInputGenTnkValue)

                            ' Only when the write reports a change are cost-related amounts
                            ' recomputed via SpdInput_On_GenTanka.
                            If IsInputGenTnkValue Then
                                '原価単価に変更がある場合には原価単価に関連する計算処理を実施する
                                SpdInput_On_GenTanka(L, False)
                                If TmpSVal_Boolean = False Then
                                    ' The return value counts non-cancelled C10 lines whose cost
                                    ' changed. Cancelled lines are still recomputed but not
                                    ' counted.
                                    TmpRtn += 1 '取消されていない物に対するカウントを増やす
                                End If
                            End If
                        End If

                    End If
                Next
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod().ReflectedType.ToString & vbCrLf &
                     st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return TmpRtn
    End Function

#End Region
#Region "BDListからの特殊行の抜き取り及び挿入"

    ''' <summary>
    ''' BDListから消費税情報を抜き取り、テーブルに格納する。
    ''' 消費税計算区分が伝票単位である場合、消費税情報は販売伝区の行の消費税額にも反映される
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        Dim calcTax As Integer
        Dim RtnCd As Integer = -255
        Dim Bd_One As CLS_D01_Mit.gtypMitBd = Nothing
        ' Holds the MMEI_SEQ values of tax rows. The rows are removed only after the scan, so the
        ' indexes used by this loop stay valid.
        Dim existTaxLine As List(Of Integer) = New List(Of Integer)

        Try

            '処理毎に初期化を行う
            PO_ErrMsg = ""
            For L = 0 To m_MitNew.Bd.Count - 1
                Bd_One = m_MitNew.Bd(L)
                ' Any row whose LINE_NO is at or above the tax threshold is treated as a tax row,
                ' whatever its slip type.
                If Bd_One.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '消費税行であった場合
                    '消費税行のSEQをリストに格納する
                    '後で消費税行を削除するため
                    existTaxLine.Add(Bd_One.MMEI_SEQ)
                Else
                    ' Only slip types C10, C12 and C13 get their tax recomputed and added to the
                    ' per-rate totals. Other non-tax rows are written back unchanged.
                    Select Case Bd_One.DENKU_CD
                        Case "C10", "C12", "C13"

                            ' The standard cost is refreshed from the item's Hin_HGEN_TNK_NUKI
                            ' value before the tax steps.
                            Bd_One.GenTnk_Standard = Bd_One.Hin_HGEN_TNK_NUKI

                            If Bd_One.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir AndAlso calcTax <> 0 Then
                                '処理の必要がない
                                GoTo EndPart
                            End If
                            If Bd_One.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso calcTax = -255 Then
                                '処理の必要がない
                                GoTo EndPart
                            End If

                            ' The line tax is recomputed from the line amount, the target's
                            ' tax-processing mode, the customer's tax rounding flag and the line
                            ' rate, giving ZEIOFF and ZEI.
                            AutoCalc_LineZei(Bd_One.KIN,
                                            m_Target.TAX_PROC_FL,
                                            m_Toksk.TAX_HSU_FL,
                                            Bd_One.ZEIRIT,
                                            Bd_One.ZEIOFF, Bd_One.ZEI)
                            ' Rows with a nonzero LOSS_FL are recalculated but left out of the
                            ' per-rate totals.
                            If Bd_One.LOSS_FL = 0 Then
                                AddToTotalByZeirit(Bd_One.KAZEI_CD, Bd_One.KAZEI_RM, Bd_One.ZEIRIT, Bd_One.KIN, Bd_One.ZEIOFF, Bd_One.ZEI)
                            End If
                    End Select
                End If
                ' Edits made to Bd_One reach the list only through this assignment back to index
                ' L.
                m_MitNew.Bd(L) = Bd_One
            Next

            '消費税行の明細部分のみを格納する
            If existTaxLine.Count > 0 Then
                ' Each stored SEQ is looked up again from the end of the list. The first match is
                ' moved to m_TaxLineOldData and removed. For example, tax rows with SEQ 7 and 9
                ' leave in that order, one per outer pass; a SEQ that occurs twice has only its
                ' last occurrence removed.
                For cntTax = 0 To existTaxLine.Count - 1
                    For L = (m_MitNew.Bd.Count - 1) To 0 Step -1
                        Dim wk As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd
                        wk = m_MitNew.Bd(L)
                        If wk.MMEI_SEQ = existTaxLine(cntTax) Then
                            m_TaxLineOldData.Add(wk)
                            m_MitNew.Bd.RemoveAt(L)
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Slip-level tax is recalculated only in DenUti mode, after the tax rows are gone, so
            ' the old tax rows are not part of the recalculation.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                Call CalcDenpyoZei(False)
            End If
            RtnCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name

        End Try
' EndPart is reached both by the GoTo jumps above and by normal flow. A jump returns -255 with
' PO_ErrMsg still empty.
EndPart:
        Return RtnCd
    End Function

    ''' <summary>
    ''' BDListから値引情報を抜き取り、テーブルに格納する。
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function PullOutNebikiInfoFromBdList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255

        Try
            '処理毎に初期化を行う
            PO_ErrMsg = ""

            ' Walking backwards lets RemoveAt run inside the loop without shifting rows still to
            ' be visited. As a result, discount rows are added to m_NebikiLineOldData in reverse
            ' list order.
            For L = m_MitNew.Bd.Count - 1 To 0 Step -1
                Dim Bd_One As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd
                Bd_One = m_MitNew.Bd(L)
                ' Discount rows are those with LINE_NO at or above gunyNEBIKI_LAST_LINE_NO and
                ' below gunyTAX_LAST_LINE_NO. Tax rows are left for the tax routines.
                If Bd_One.LINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso Bd_One.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                    '値引行であった場合
                    '値引情報を変数に格納する
                    m_NebikiLineOldData.Add(Bd_One)
                    'MitNewから値引情報を削除する
                    m_MitNew.Bd.RemoveAt(L)
                End If
            Next

            RtnCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name

        End Try

        Return RtnCd
    End Function

#End Region

#Region "変更前データの画面反映"
    ''' <summary>
    ''' 得意先が変更になった場合のヘッダー部の取得・設定を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer
        Dim ErrNum As Integer = -255

        Try
            With m_MitNew
                ' Customer code and name fields are trimmed before being copied into the header.
                ' Rounding flags and CNTER are copied as they are.
                .TOKSK_CD = m_Toksk.CD.Trim()
                .TOKSK_NM1 = m_Toksk.NM1.Trim()
                .TOKSK_NM2 = m_Toksk.NM2.Trim()
                .TOKSK_RM = m_Toksk.RM.Trim()
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .CNTER_Tok = m_Toksk.CNTER

                '担当者コードの設定
                .TAN_CD = MDL_D01_001.g_CopySetting.New_TAN_CD
                ' A negative search result jumps to EndPart with ErrNum -255. At that point the
                ' customer fields above are already replaced, but the staff-derived fields below
                ' are not.
                Dim SearchRst As Integer = FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                If SearchRst < 0 Then
                    '担当者コード検索時にエラーが発生したということである
                    GoTo EndPart
                End If
                ' The staff record is read from the shared FK02.gusrFK02_Tanto, so it is only
                ' valid right after the search above succeeds.
                m_Tanto = FK02.gusrFK02_Tanto
                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM

                '御担当
                .GOTANTOU = m_Toksk.GOTANTOU

                '納入先コード
                .NOUNYU_CD = ""
                '納入先名称１
                .NOUNYU_NM1 = ""
                '納入先名称２
                .NOUNYU_NM2 = ""

                '郵便番号
                .POST_NO = ""
                '住所1
                .ADR1 = ""
                '住所2
                .ADR2 = ""
                '住所3
                .ADR3 = ""
                '住所4
                .ADR4 = ""
                '電話番号
                .TELNO = ""
                'FAX番号
                .FAXNO = ""
                '納入先御担当
                .NOUNYU_GOTANTOU = ""

                '地区コード
                .TIKU_CD = Trim(m_Toksk.TIKU_CD)
                '地区名称
                .TIKU_NM = Trim(m_Toksk.TIKU_NM)

                '通貨コード
                .TUKA_CD = m_Toksk.TUKA_CD
                'メモ
                .MEMO = ""
            End With

            ' Reaching here means every header field, including the blanked delivery and address
            ' fields, has been set.
            ErrNum = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
EndPart:
        Return ErrNum
    End Function

    ''' <summary>
    ''' 消費税の処理区分が変更された場合の、個々の明細行情報の再計算を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCd As Integer = -255
        Dim Bd_One As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd
        ' Holds list indexes of tax rows in ascending order, so they can be removed from the end
        ' after the loop.
        Dim existTaxLine As List(Of Integer) = New List(Of Integer)
        Dim TmpKjnYmd As String
        Dim TmpTax As Decimal
        Dim zeiOff As Decimal

        Try

            PO_ErrMsg = ""
            '消費税行の行インデックスを取得する
            For l = 0 To m_MitNew.Bd.Count - 1
                Bd_One = m_MitNew.Bd(l)
                If Bd_One.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    ' Tax rows are only recorded here. They are deleted after the loop, not moved
                    ' to m_TaxLineOldData.
                    existTaxLine.Add(l)
                Else
                    Select Case Bd_One.DENKU_CD
                        Case "C10", "C12", "C13"
                            '処理区分が無から他の項目に変わり、行の課税区分が「A9」であった場合には品目の売上課税区分へ変更する
                            If m_MitOld.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi _
                            AndAlso m_MitNew.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                            AndAlso Bd_One.KAZEI_CD = "A9" Then
                                ' When the mode moves from Nasi to any other mode, lines coded A9
                                ' return to the item's sales tax code (Hin_KAZEI_URICD).
                                Bd_One.KAZEI_CD = Bd_One.Hin_KAZEI_URICD
                            End If
                            '処理区分が無以外から無に変わった場合には行の課税区分を「A9」へ変更する
                            If m_MitOld.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                            AndAlso m_MitNew.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                                ' When the mode moves into Nasi, every sales line is forced to A9,
                                ' whatever its previous code.
                                Bd_One.KAZEI_CD = "A9"
                            End If

                            '課税名称の再設定と行の課税率の再設定
                            Bd_One.KAZEI_RM = m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, Bd_One.KAZEI_CD)).KAZEI_RM
                            ' The tax rate is looked up for the line's tax code as of the tax base
                            ' date held in m_KjnDate.
                            TmpKjnYmd = m_KjnDate.TaxKjnYmd

                            Bd_One.ZEIRIT = FK14_GetZeirit(m_KazeiAll, Bd_One.KAZEI_CD, TmpKjnYmd)

                            ' The unit-price conversion compares the copy setting's old mode with
                            ' m_Target's mode, not m_MitOld with m_MitNew. Leaving DenUti, the
                            ' price is passed as tax-inclusive (Uti) and replaced by the first
                            ' output of COM07_CalcZeiOff. Entering DenUti, it is passed as
                            ' tax-exclusive (Soto) and replaced by the sum of both outputs.
                            If MDL_D01_001.g_CopySetting.Old_TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti _
                            AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                                COM07_CalcZeiOff(Bd_One.TANKA, Bd_One.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_Toksk.TAX_HSU_FL, TmpTax, zeiOff)
                                Bd_One.TANKA = TmpTax
                            ElseIf MDL_D01_001.g_CopySetting.Old_TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti _
                            AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                COM07_CalcZeiOff(Bd_One.TANKA, Bd_One.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_Toksk.TAX_HSU_FL, TmpTax, zeiOff)
                                Bd_One.TANKA = TmpTax + zeiOff
                            End If

                            '行の金額を再計算する
                            AutoCalc_Kin(Bd_One.JUR, Bd_One.TANKA_FL, Bd_One.CASE_SUR, Bd_One.SUR, _
                                         Bd_One.TANKA, m_Toksk.KNG_HSU_FL, Bd_One.KIN)

                            '消費税額の再計算
                            AutoCalc_LineZei(Bd_One.KIN, _
                                            m_Target.TAX_PROC_FL, _
                                            m_Toksk.TAX_HSU_FL, _
                                            Bd_One.ZEIRIT, _
                                            Bd_One.ZEIOFF, Bd_One.ZEI)
                            ' The lump-sum tax on each sales line is cleared. Slip-level tax is
                            ' recomputed by CalcDenpyoZei after the loop.
                            Bd_One.IKKATUZEI = 0
                            If Bd_One.LOSS_FL = 0 Then
                                AddToTotalByZeirit(Bd_One.KAZEI_CD, Bd_One.KAZEI_RM, Bd_One.ZEIRIT, Bd_One.KIN, Bd_One.ZEIOFF, Bd_One.ZEI)
                            End If
                    End Select
                End If
                ' Every non-tax row is written back at its index, including rows of other slip
                ' types that were not changed.
                m_MitNew.Bd(l) = Bd_One
            Next

            '消費税行を削除する
            If existTaxLine.Count > 0 Then
                ' Removing from the highest index down keeps the remaining stored indexes valid.
                ' For example, indexes 5 and 6 are removed as 6 then 5.
                For l = existTaxLine.Count - 1 To 0 Step -1
                    m_MitNew.Bd.RemoveAt(existTaxLine(l))
                Next
            End If

            ' Unlike the pull-out routines, slip-level tax is recalculated here whatever the
            ' tax-processing mode is.
            CalcDenpyoZei(False)

            RtnCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return RtnCd
    End Function

    ''' <summary>
    ''' BDListから消費税情報を抜き取り、テーブルに格納する。
    ''' 消費税計算区分が伝票単位である場合、消費税情報は販売伝区の行の消費税額にも反映される
    ''' </summary>
    ''' <param name="PO_ExistTaxLine">消費税行が存在したかどうか</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' calcTax is only declared here and is used in the two conditions below.
        Dim calcTax As Integer
        Dim RtnCd As Integer = -255
        Dim Bd_One As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd
        Dim existTaxLine As List(Of Integer) = New List(Of Integer)

        Try

            '処理毎に初期化を行う
            PO_ExistTaxLine = False
            PO_ErrMsg = ""
            For L = 0 To m_MitNew.Bd.Count - 1
                Bd_One = m_MitNew.Bd(L)
                ' Unlike the non-copy version, tax rows are identified by list index rather than
                ' MMEI_SEQ. This still works when rows share a sequence number, as they do after
                ' ClearBd_ForCopyAdd sets it to 0.
                If Bd_One.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '消費税行であった場合
                    '消費税行のインデックスをリストに格納する
                    '後で消費税行を削除するため
                    existTaxLine.Add(L)
                Else
                    Select Case Bd_One.DENKU_CD
                        Case "C10", "C12", "C13"

                            Bd_One.GenTnk_Standard = Bd_One.Hin_HGEN_TNK_NUKI

                            If Bd_One.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir AndAlso calcTax <> 0 Then
                                '処理の必要がない
                                GoTo EndPart
                            End If
                            If Bd_One.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso calcTax = -255 Then
                                '処理の必要がない
                                GoTo EndPart
                            End If

                            ' Line tax and per-rate totals are handled exactly as in
                            ' PullOutTaxInfoFromBdList.
                            AutoCalc_LineZei(Bd_One.KIN,
                                            m_Target.TAX_PROC_FL,
                                            m_Toksk.TAX_HSU_FL,
                                            Bd_One.ZEIRIT,
                                            Bd_One.ZEIOFF, Bd_One.ZEI)
                            If Bd_One.LOSS_FL = 0 Then
                                AddToTotalByZeirit(Bd_One.KAZEI_CD, Bd_One.KAZEI_RM, Bd_One.ZEIRIT, Bd_One.KIN, Bd_One.ZEIOFF, Bd_One.ZEI)
                            End If
                    End Select
                End If
                m_MitNew.Bd(L) = Bd_One
            Next

            '消費税行の明細部分のみを格納する
            If existTaxLine.Count > 0 Then
                ' The flag is raised as soon as any tax row was found, before the rows are moved
                ' out.
                PO_ExistTaxLine = True
                ' Indexes are processed from last to first, so each RemoveAt leaves the lower
                ' stored indexes valid. m_TaxLineOldData therefore receives the tax rows in
                ' reverse list order.
                For cntTax = existTaxLine.Count - 1 To 0 Step -1
                    Dim wk As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd
                    wk = m_MitNew.Bd(existTaxLine(cntTax))
                    m_TaxLineOldData.Add(wk)
                    m_MitNew.Bd.RemoveAt(existTaxLine(cntTax))
                Next
            End If
            ' Slip-level tax is recalculated only in DenUti mode, after the tax rows are removed.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                Call CalcDenpyoZei(False)
            End If

            RtnCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try
' As in the non-copy version, a GoTo to this label returns -255 with PO_ErrMsg and PO_ExistTaxLine
' as set at the start.
EndPart:
        Return RtnCd
    End Function

    ''' <summary>
    ''' BD Listの各明細行データについて、コピー追加用に登録情報をクリアし、失注区分・受注済区分を設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す変数</param>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255
        Dim Bd_One As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd

        Try

            '処理毎に初期化を行う
            PO_ErrMsg = ""
            For L = 0 To m_MitNew.Bd.Count - 1
                Bd_One = m_MitNew.Bd(L)
                ' Sequence number 0, CNTER -1 and blank registration/update dates and input user
                ' mean each copied row keeps no identity from the source quote.
                Bd_One.MMEI_SEQ = 0
                Bd_One.TRK_YMD = ""
                Bd_One.MNT_YMD = ""
                Bd_One.CHG_YMD = ""
                Bd_One.INPMAN = ""
                Bd_One.CNTER = -1
                ' Sales slip types C10, C12 and C13 are set to not-lost (NotSittyu). All other
                ' types are marked as outside the lost-order check (Taisyogai).
                Select Case Bd_One.DENKU_CD
                    Case "C10", "C12", "C13"
                        Bd_One.LOSS_FL = FKDef.genmMitLossFl.NotSittyu
                    Case Else
                        Bd_One.LOSS_FL = FKDef.genmMitLossFl.Taisyogai
                End Select
                ' In the same way, sales lines become quote-outstanding (MitumoriZan) for order
                ' status, and all other lines become Taisyogai.
                Select Case Bd_One.DENKU_CD
                    Case "C10", "C12", "C13"
                        Bd_One.JYU_SUMI_FL = FKDef.genmJyuSumiFl.MitumoriZan
                    Case Else
                        Bd_One.JYU_SUMI_FL = FKDef.genmJyuSumiFl.Taisyogai
                End Select

                ' Each changed row is stored back at its own index. The list length and order are
                ' not changed.
                m_MitNew.Bd(L) = Bd_One
            Next
            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) 'メソッド情報を取得するため

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return RtnCd
    End Function
#End Region


End Class
