' Keeps a production-slip entry form's detail grid and stock figures consistent after header
' values change. ResetKjnDate derives the cost and stock reference dates from the start and end
' dates and stores them in m_PreVal. When the cost date changes, it has ResetGentanka_AllLine
' reprice the A11 lines and then refreshes the totals. ResetSur_AllLine and ResetJur_AllLine
' rescale A11 lines from a new production quantity, and all three walk spd1_Main one record
' (m_SpdInfo.DanSuu rows) at a time. ClearBdList_ForCopyAdd blanks the keys of the details in
' m_PrdNew, and CalcGenZaikoLot and CalcGenZaiko compute actual and available stock as of a date,
' net of the lines on screen.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class ProductionInputForm

    Inherits FRM_COM01_001 '共通

    '■■■ 画面制御情報 ■■■

    '■■■ 生産データ項目領域 ■■■

    '■■■ 電区データ ■■■

    '■■■ 前回値データ ■■■

    '■■■ 在庫年月日、原価年月日データ

    '============================================================================
    '原価など変わる項目をリセットする(在庫年月日、原価年月日が変わった場合)
    '============================================================================
    Private Sub ResetKjnDate(
            ByVal PI_StartYmd As String,
            ByVal PI_EndYmd As String,
            Optional PI_ResetGentnk_AllLine As Boolean = True
            )

        ' Set by the Catch block and shown in Finally, so an exception ends in a dialog and the
        ' method still returns normally to its caller.
        Dim WK_ERR_MSG As String = ""

        ' Set only when ResetGentanka_AllLine reports at least one changed, non-deleted line, so
        ' totals are not recomputed needlessly.
        Dim WW_needRefreshTotal As Boolean = False

        Try

            ' Both dates are trimmed first, so a value of only spaces counts as not entered in the
            ' checks below.
            PI_StartYmd = PI_StartYmd.Trim
            PI_EndYmd = PI_EndYmd.Trim

            With m_KjnDate

                '画面での指定された在庫年月日、原価年月日を判定
                '原価年月日
                If PI_StartYmd <> "" Then
                    ' Start date wins over end date, and the startup system date is the fallback;
                    ' with only the end date filled, both reference dates take the end date.
                    .GenkaKjnYmd = PI_StartYmd
                ElseIf PI_EndYmd <> "" Then
                    .GenkaKjnYmd = PI_EndYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                '在庫年月日
                If PI_StartYmd <> "" Then
                    ' The stock date follows exactly the same precedence as the cost date, so the
                    ' two are always equal after this block.
                    .ZaikoKjnYmd = PI_StartYmd
                ElseIf PI_EndYmd <> "" Then
                    .ZaikoKjnYmd = PI_EndYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If

                '原価年月日が変った場合
                If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                    ' m_PreVal is updated even when PI_ResetGentnk_AllLine is False, so a later
                    ' call with the same date will not reprice the lines.
                    m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd

                    '原単価を再計算する（全行)
                    If PI_ResetGentnk_AllLine AndAlso ResetGentanka_AllLine(m_KjnDate.GenkaKjnYmd) > 0 Then
                        WW_needRefreshTotal = True
                    End If
                End If

                ' A stock-date change only updates the remembered value; nothing is recalculated
                ' for it here.
                If m_PreVal.ZaikoKjnYmd <> m_KjnDate.ZaikoKjnYmd Then
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd
                End If

            End With

            '合計を再計算する
            If WW_needRefreshTotal Then
                ' RefreshTotal runs after the With block, once every line has its new unit price.
                RefreshTotal(-1)
            End If

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                            & st.GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetMethod.Name
        Finally

            If WK_ERR_MSG <> "" Then
                ' The dialog uses the form's C_GAMEN_NAME as its caption, and nothing is shown
                ' when no exception occurred.
                MessageBox.Show(WK_ERR_MSG, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 仕入行の単価を再計算する(原価など変わる項目をリセットする場合)
    ''' 戻値：再計算した数
    ''' </summary>
    Private Function ResetGentanka_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer

        ' Reset to False for every record and only set inside the A11 branch, so other records
        ' never count as changed.
        Dim WW_NeedUpdate As Boolean

        Dim WK_ERR_MSG As String = ""

        ' Counts only non-deleted records whose unit price differed after repricing; deleted
        ' records are still repriced but not counted.
        Dim WW_CntbyLineClickOrLeave As Integer

        Dim WW_RowIdx As Integer
        Dim WW_RowCnt As Integer
        Dim WW_Delete As Boolean
        Dim WW_Text As String
        Dim WW_Btu_HinCd As String
        Dim WW_Btu_NyuSyuKbn As String
        Dim WW_Btu_TankaKbn As String
        Dim WW_Btu_GenStDate As Integer
        Dim WW_Btu_Tanka As Decimal

        '初期値
        WW_CntbyLineClickOrLeave = 0

        ' On an exception the message is shown and the count gathered so far is still returned, so
        ' the caller may refresh totals for a partial run.
        Try

            'スプレッドでの処理
            '行数（データレイアウト数を減ずる必要がある）
            WW_RowCnt = spd1_Main.RowCount - 1
            ' With RowAdd enabled, the last DanSuu rows are excluded from the loop. For example,
            ' with RowCount 12 and DanSuu 2 the bound is 11 - 2 = 9.
            If m_GamenKyoka.RowAdd = True Then
                WW_RowCnt = WW_RowCnt - m_SpdInfo.DanSuu
            End If

            ' The loop steps one record (DanSuu rows) at a time, and each field is read at record
            ' start + Dan, column Retu. In the example, the bound 9 - 2 + 1 = 8 gives record
            ' starts 0, 2, 4, 6 and 8.
            With m_SpdInfo

                'グリッド行ループ
                For WW_RowIdx = 0 To WW_RowCnt - .DanSuu + 1 Step .DanSuu

                    With .Fld(fldId.DelChk)                                '削除
                        ' Whether the line is marked for deletion; this only affects counting, not
                        ' repricing.
                        WW_Delete = SpdComm.GetCellValue_Boolean(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    '
                    With .Fld(fldId.DENKU_CD)
                        ' The line's category code; only the value "A11" is repriced below.
                        WW_Text = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    FK07.FK07_GetDenkuIdx(m_Denku, WW_Text)

                    With .Fld(fldId.HIN_CD)
                        WW_Btu_HinCd = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With

                    ' The warehouse cell is read only when FK01.gunyUSE_SOUKO is Ari; otherwise
                    ' the variable keeps its earlier value.
                    Select Case FK01.gunyUSE_SOUKO
                        Case FKDef.genmKyokaKbn.Ari                            '使用

                            With .Fld(fldId.SOUKO_CD)
                                WW_Btu_NyuSyuKbn = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                            End With

                    End Select

                    With .Fld(fldId.G_TANKA_FL)
                        WW_Btu_TankaKbn = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With

                    With .Fld(fldId.Hin_GENKA_HOU)
                        WW_Btu_GenStDate = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With

                    With .Fld(fldId.TANKA)
                        ' The unit price before repricing, kept so the new cell value can be
                        ' compared with it afterwards.
                        WW_Btu_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With

                    '単価を更新する
                    ' An A11 line's cost price is worked out again from its item, as a change of its
                    ' price type does; WW_NeedUpdate tells whether it changed.
                    WW_NeedUpdate = False
                    ' Needs an A11 line, a non-blank item code and a zero return from
                    ' FK02_Search_Hin; the found item is then passed on as FK02.gusrFK02_Hin.
                    If WW_Text = "A11" AndAlso WW_Btu_HinCd <> "" _
                    AndAlso FK02.FK02_Search_Hin(WW_Btu_HinCd, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                        ' SpdInput_On_GTankaFl rewrites the line's pricing from the found item,
                        ' and the TANKA cell is re-read afterwards to see whether the price moved.
                        SpdInput_On_GTankaFl(WW_RowIdx, FK02.gusrFK02_Hin, False)
                        With .Fld(fldId.TANKA)
                            WW_NeedUpdate = (SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu) <> WW_Btu_Tanka)
                        End With
                    End If
                    If WW_NeedUpdate Then
                        ' SpdInput_On_Tanka runs only for a changed price, so unchanged lines are
                        ' left untouched.
                        SpdInput_On_Tanka(WW_RowIdx, False)            '単価出力
                    End If

                    If Not WW_Delete Then
                        If WW_NeedUpdate Then
                            WW_CntbyLineClickOrLeave = WW_CntbyLineClickOrLeave + 1
                        End If
                    End If

                Next

            End With

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                            & st.GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetMethod.Name
        Finally

            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' The caller treats a value above zero as the signal to recompute totals.
        Return WW_CntbyLineClickOrLeave

    End Function

    ''' <summary>
    ''' 生産数を変更した時に明細行の数量、重量、金額を再計算する
    ''' </summary>
    ''' <returns>再計算した行数</returns>
    Private Function ResetSur_AllLine(ByVal PI_PrdSur As Decimal) As Integer

        ' Set by the Catch block and shown in Finally, as in the other methods; the function still
        ' returns its count.
        Dim WK_ERR_MSG As String = ""

        Dim WW_CntbyLineClickOrLeave As Integer

        Dim WW_RowIdx As Integer
        Dim WW_RowCnt As Integer
        Dim WW_Delete As Boolean
        Dim WW_Btu_BD_CmnFlg As String
        Dim WW_Btu_BD_HinCd As String
        Dim WW_Btu_BD_SuryoCalc As Decimal          '自動計算基の数量
        Dim WW_Btu_BD_JuryoCalc As Decimal          '自動計算基の重量
        Dim WW_Set_BD_Suryo As Decimal              '数量にセットする値
        Dim WW_Btu_BD_SetFlg_Suryo As Boolean       '数量はセットしたか？
        Dim WW_Set_BD_Juryo As Decimal              '重量にセットする値
        Dim WW_Btu_BD_SetFlg_Jyuryo As Boolean      '重量はセットしたか？
        Dim WW_Set_BD_Genka As Decimal              '原価金額にセットする値
        Dim WW_Btu_BD_TankaKbn As String            '単価区分(P,B)
        Dim WW_Btu_BD_Tanka As Decimal              '単価
        Dim WW_Btu_BD_SiireKingakuHasu As FKDef.genmKngHsuFl               '金額端数区分

        '初期値
        WW_CntbyLineClickOrLeave = 0
        ' Overwritten from the G_TANKA_FL cell for each record before it is used.
        WW_Btu_BD_TankaKbn = "P"

        Try

            'スプレッドでの処理
            '行数（データレイアウト数を減ずる必要がある）
            WW_RowCnt = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_RowCnt = WW_RowCnt - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                'グリッド行ループ
                For WW_RowIdx = 0 To WW_RowCnt - .DanSuu + 1 Step .DanSuu

                    ' Both set flags are cleared per record, so a non-A11 record never triggers
                    ' the amount recalculation or the count.
                    WW_Btu_BD_SetFlg_Suryo = False
                    WW_Btu_BD_SetFlg_Jyuryo = False

                    With .Fld(fldId.DelChk)                                '削除
                        WW_Delete = SpdComm.GetCellValue_Boolean(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.DENKU_CD)
                        WW_Btu_BD_CmnFlg = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.HIN_CD)
                        WW_Btu_BD_HinCd = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.KOUSEI_SUR)
                        ' KOUSEI_SUR and KOUSEI_JUR hold the base values from which AutoCalc_Sur
                        ' and AutoCalc_Jur scale the line to PI_PrdSur.
                        WW_Btu_BD_SuryoCalc = SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.KOUSEI_JUR)
                        WW_Btu_BD_JuryoCalc = SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    '
                    With .Fld(fldId.G_TANKA_FL)
                        WW_Btu_BD_TankaKbn = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.TANKA)
                        WW_Btu_BD_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.Hin_KNG_HSU_FL)                 '金額端数
                        ' The rounding rule for the amount is stored in the grid as an integer and
                        ' cast to genmKngHsuFl for AutoCalc_Kin.
                        WW_Btu_BD_SiireKingakuHasu = CType(SpdComm.GetCellValue_Integer(spd1_Main, WW_RowIdx + .Dan, .Retu), FKDef.genmKngHsuFl)
                    End With

                    ' Only A11 lines with a non-blank trimmed item code are rescaled; other lines
                    ' keep their quantity, weight and amount.
                    If WW_Btu_BD_CmnFlg = "A11" AndAlso WW_Btu_BD_HinCd.Trim <> "" Then
                        '数量の再計算と再セット

                        Call AutoCalc_Sur(PI_PrdSur, WW_Btu_BD_SuryoCalc, WW_Set_BD_Suryo)

                        With .Fld(fldId.SUR)                              '数量
                            ' The set flag is passed along with the value and is read after the
                            ' call to decide whether the amount must be recomputed.
                            SpdComm.SetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu, WW_Set_BD_Suryo, WW_Btu_BD_SetFlg_Suryo)
                        End With

                        '重量の再計算と再セット
                        Call AutoCalc_Jur(PI_PrdSur, WW_Btu_BD_JuryoCalc, WW_Set_BD_Juryo)

                        With .Fld(fldId.JUR)                              '重量
                            SpdComm.SetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu, WW_Set_BD_Juryo, WW_Btu_BD_SetFlg_Jyuryo)
                        End With

                    End If

                    '金額の再計算と再セット
                    If WW_Btu_BD_SetFlg_Suryo OrElse WW_Btu_BD_SetFlg_Jyuryo Then
                        ' AutoCalc_Kin uses the new quantity and weight together with the line's
                        ' unit price, price type and rounding rule, and the result goes into KIN.
                        Call AutoCalc_Kin(WW_Set_BD_Suryo,
                                    WW_Set_BD_Juryo,
                                    WW_Btu_BD_TankaKbn,
                                    WW_Btu_BD_Tanka,
                                    WW_Btu_BD_SiireKingakuHasu,
                                    WW_Set_BD_Genka)

                        With .Fld(fldId.KIN)                  '原価金額
                            ' The KIN write passes False as its flag argument, so this write plays
                            ' no part in the count.
                            SpdComm.SetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu, WW_Set_BD_Genka, False)
                        End With
                    End If

                    If Not WW_Delete Then
                        If WW_Btu_BD_SetFlg_Suryo OrElse WW_Btu_BD_SetFlg_Jyuryo Then
                            ' A non-deleted line counts once even when both quantity and weight
                            ' were set.
                            WW_CntbyLineClickOrLeave = WW_CntbyLineClickOrLeave + 1
                        End If
                    End If

                Next

            End With

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                            & st.GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetMethod.Name
        Finally

            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return WW_CntbyLineClickOrLeave

    End Function

    ''' <summary>
    ''' 生産数を変更した時に明細行の重量のみ再計算する
    ''' </summary>
    ''' <returns>再計算した行数</returns>
    Private Function ResetJur_AllLine(ByVal PI_PrdSur As Decimal) As Integer

        Dim WK_ERR_MSG As String = ""

        Dim WW_CntbyLineClickOrLeave As Integer

        Dim WW_RowIdx As Integer
        Dim WW_RowCnt As Integer
        Dim WW_Delete As Boolean
        Dim WW_Btu_BD_CmnFlg As String
        Dim WW_Btu_BD_HinCd As String
        ' Only the base weight is read here; quantity and amount cells are left as they are.
        Dim WW_Btu_BD_JuryoCalc As Decimal          '自動計算基の重量

        Dim WW_Set_BD_Juryo As Decimal
        Dim WW_Btu_BD_SetFlg_Jyuryo As Boolean      '重量はセットしたか？

        '初期値
        WW_CntbyLineClickOrLeave = 0

        Try

            'スプレッドでの処理
            '行数（データレイアウト数を減ずる必要がある）
            WW_RowCnt = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_RowCnt = WW_RowCnt - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                'グリッド行ループ
                For WW_RowIdx = 0 To WW_RowCnt - .DanSuu + 1 Step .DanSuu

                    WW_Btu_BD_SetFlg_Jyuryo = False

                    With .Fld(fldId.DelChk)                                '削除
                        WW_Delete = SpdComm.GetCellValue_Boolean(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.DENKU_CD)
                        WW_Btu_BD_CmnFlg = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.HIN_CD)
                        WW_Btu_BD_HinCd = SpdComm.GetCellValue_String(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With
                    With .Fld(fldId.KOUSEI_JUR)
                        WW_Btu_BD_JuryoCalc = SpdComm.GetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu)
                    End With

                    ' Same A11 and non-blank item condition as ResetSur_AllLine, but only JUR is
                    ' rewritten and no amount is recalculated.
                    If WW_Btu_BD_CmnFlg = "A11" AndAlso WW_Btu_BD_HinCd.Trim <> "" Then
                        '重量の再計算と再セット
                        Call AutoCalc_Jur(PI_PrdSur, WW_Btu_BD_JuryoCalc, WW_Set_BD_Juryo)

                        With .Fld(fldId.JUR)                              '重量
                            SpdComm.SetCellValue_Decimal(spd1_Main, WW_RowIdx + .Dan, .Retu, WW_Set_BD_Juryo, WW_Btu_BD_SetFlg_Jyuryo)
                        End With

                    End If

                    If Not WW_Delete Then
                        ' Counts non-deleted lines whose weight was set, so the caller can decide
                        ' whether totals need refreshing.
                        If WW_Btu_BD_SetFlg_Jyuryo Then
                            WW_CntbyLineClickOrLeave = WW_CntbyLineClickOrLeave + 1
                        End If
                    End If

                Next

            End With

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                            & st.GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetMethod.Name
        Finally

            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return WW_CntbyLineClickOrLeave

    End Function

    ''' <summary>
    ''' コピー新規の時に、ヘッダロット情報以降全行クリア
    ''' </summary>
    Private Function ClearBdList_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if an exception is raised; 0 is returned only after every detail has been
        ' cleared, and an empty list also returns 0.
        ClearBdList_ForCopyAdd = -255

        Dim WW_Bd As ProductionSlipStore.ProductionDetail = Nothing

        Try

            PO_ErrMsg = ""

            For ii As Integer = 0 To m_PrdNew.Bd.Count - 1

                ' Each detail is read into a local, has its keys, lot data, dates and input user
                ' blanked, and is stored back at the same index.
                WW_Bd = m_PrdNew.Bd(ii)

                WW_Bd.MEI_SEQ = 0                                       '生産明細SEQ
                WW_Bd.JDATA_NO = 0                                      '受注データNo
                WW_Bd.JYU_NO = ""                                       '受注番号
                WW_Bd.JMEI_SEQ = 0                                      '受注明細SEQ
                WW_Bd.LOT_RENBAN = 0                                    '最終ロット連番
                WW_Bd.LOT_NO = ""                                       'ロット№
                WW_Bd.SELL_BY_YMD = ""                                  '賞味期限年月日
                WW_Bd.TRK_YMD = ""                                      '登録年月日
                WW_Bd.MNT_YMD = ""                                      '最終更新年月日
                WW_Bd.CHG_YMD = ""                                      '変更年月日
                WW_Bd.INPMAN = ""                                       '入力者ID
                ' CNTER is set to -1, unlike the other numeric keys, which become 0.
                WW_Bd.CNTER = -1

                m_PrdNew.Bd(ii) = WW_Bd

            Next

            ClearBdList_ForCopyAdd = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' On failure the error text goes to PO_ErrMsg rather than a dialog, leaving the caller
            ' to report it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 在庫数を算出する。(ロット指定版)
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_HinCd">商品コード（Ｋ品コード）</param>
    ''' <param name="PI_LotRen">ロット連番</param>
    ''' <param name="PI_KjnYmd">算出基準年月日</param>
    ''' <param name="PO_GenZaiko">戻り値（原価在庫数量情報）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（出力）</param>
    ''' <returns>ステータスコード(0:正常終了、<0:エラー)</returns>
    ''' <remarks>ロットに制約したバージョン</remarks>
    Private Function CalcGenZaikoLot(ByVal PI_SoukoCd As String, _
                               ByVal PI_HinCd As String, _
                               ByVal PI_LotRen As Integer, _
                               ByVal PI_KjnYmd As String, _
                               ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, _
                               ByRef PO_ErrMsg As String) As Integer

        ' Results: 0 on success, -150 for a blank warehouse or item, and -255 otherwise, which
        ' includes any Read_M53_SOUKO_HIN code other than 0 or 15.
        CalcGenZaikoLot = -255

        Dim WW_Ret As Integer

        Dim WW_ZaikoYouhi As FKDef.genmZaikoYouhi
        Dim WW_Zaiko As FK11.gtypFK11ZaikoM = Nothing
        Dim WW_Ruikei As FK11.gtypFK11RuikeiSum = Nothing

        ' Left at 0 in the add modes; in other modes the slip's own DATA_NO goes to the stock
        ' sums, as the parameter name suggests.
        Dim WW_WITHOUT_DATA_NO As Integer = 0   '0：指定しない

        '単票の数量（伝票外）
        Dim WW_Tan_Sur As Decimal = 0           '数量計
        Dim WW_Tan_Jur As Decimal = 0           '重量計

        Dim WW_JyuZanSur As Decimal = 0         '受注残数
        Dim WW_JyuZanJur As Decimal = 0         '受注残重量

        Dim WW_Jyogai As New List(Of FK11.gtypFK11JogaiMeisai)   'リスト初期化

        Try

            PO_ErrMsg = ""

            'PO_GenZaiko初期化
            Call PO_GenZaiko.Initialize()

            '制約条件クリア
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' Blank keys are rejected before any reads, and PO_GenZaiko keeps the values set by
            ' Initialize.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                Return -150
            End If

            '明細の数量を取得
            WW_Ret = GetMeisaiSur_Lot(PI_SoukoCd, PI_HinCd, PI_LotRen, WW_Tan_Sur, WW_Tan_Jur, PO_ErrMsg)
            If WW_Ret < 0 Then
                ' Exit Function keeps the -255 result, with PO_ErrMsg as filled by the failing
                ' call.
                Exit Function
            End If

            '最大最小在庫数を取得
            '    ≫ 在庫マスタ項目取得
            WW_Ret = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, WW_Zaiko, WW_ZaikoYouhi, PO_ErrMsg)
            Select Case WW_Ret
                ' Both 0 and 15 from the stock master read count as usable; any other code leaves
                ' the function returning -255.
                Case 0, 15

                    PO_GenZaiko.SaiteiZai = WW_Zaiko.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = WW_Zaiko.SAIDAI_ZAI

                    Select Case m_Mode
                        Case MyMode.AddKeyInput, MyMode.AddDetailInput

                        Case Else
                            WW_WITHOUT_DATA_NO = m_PrdOld.DATA_NO

                    End Select

                    '実在庫数（当日在庫）を算出
                    WW_Ret = FK11.GetRuikeiSumLot(PI_SoukoCd, PI_HinCd, PI_LotRen, WW_Zaiko.ST_KAZN_YMD, _
                                                  PI_KjnYmd, WW_Ruikei, PO_ErrMsg, "A", _
                                                  WW_WITHOUT_DATA_NO, True)

                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '受注残数の計算
                    WW_Ret = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, WW_JyuZanSur, WW_JyuZanJur, PO_ErrMsg, WW_Jyogai, 0, 0, PI_LotRen)
                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '実在庫数の計算 ＝　（基本在庫数＋累計在庫） - 受注残数 ー 引当数
                    WW_Ruikei.SUR -= WW_Tan_Sur
                    WW_Ruikei.JUR -= WW_Tan_Jur

                    ' The header's finished item is added back only when the warehouse code kept
                    ' in txtSoukoRm's Tag and the item code match and the end date is not after
                    ' PI_KjnYmd. The dates are compared as strings, so this relies on both being
                    ' in the same fixed-width digit form.
                    If CStr(CType(txtSoukoRm, Control).Tag).Trim = PI_SoukoCd AndAlso _
                        txtKanseihinCd.Text.Trim = PI_HinCd AndAlso _
                        txtEndYmd.Text <= PI_KjnYmd Then

                        WW_Ruikei.SUR += txtSur.Value
                        WW_Ruikei.JUR += txtJur.Value

                    End If

                    PO_GenZaiko.JituSur = WW_Zaiko.ST_KAZN_SUR + WW_Ruikei.SUR
                    PO_GenZaiko.JituJur = WW_Zaiko.ST_KAZN_JUR + WW_Ruikei.JUR

                    '有効在庫数の算出
                    PO_GenZaiko.YukoSur = WW_Zaiko.ST_KAZN_SUR + WW_Ruikei.SUR - WW_JyuZanSur
                    PO_GenZaiko.YukoJur = WW_Zaiko.ST_KAZN_JUR + WW_Ruikei.JUR - WW_JyuZanJur

                    Return 0

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

    End Function

    '================================================================================
    '在庫数を算出する。
    '================================================================================
    Private Function CalcGenZaiko(ByVal PI_SoukoCd As String, _
                               ByVal PI_HinCd As String, _
                               ByVal PI_KjnYmd As String, _
                               ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, _
                               ByRef PO_ErrMsg As String) As Integer

        ' Same result codes as CalcGenZaikoLot: 0, -150 for blank keys, and -255 for failures or
        ' an unusable stock master code.
        CalcGenZaiko = -255

        Dim WW_Ret As Integer

        Dim WW_ZaikoYouhi As FKDef.genmZaikoYouhi
        Dim WW_Zaiko As FK11.gtypFK11ZaikoM = Nothing
        Dim WW_Ruikei As FK11.gtypFK11RuikeiSum = Nothing
        ' A second running sum from GetRuikeiSum_Moto, used only for the available figures while
        ' WW_Ruikei gives the actual ones.
        Dim WW_Ruikei_Tan As FK11.gtypFK11RuikeiSum = Nothing

        Dim WW_WITHOUT_DATA_NO As Integer = 0   '0：指定しない

        Dim WW_HtuZanSur As Decimal = 0         '発注残数
        Dim WW_HtuZanJur As Decimal = 0         '発注残重量
        Dim WW_JyuZanSur As Decimal = 0         '受注残数
        Dim WW_JyuZanJur As Decimal = 0         '受注残重量

        '単票の数量（伝票外）
        Dim WW_Tan_Sur As Decimal = 0           '数量計
        Dim WW_Tan_Jur As Decimal = 0           '重量計

        Try

            PO_ErrMsg = ""

            'PO_GenZaiko初期化
            Call PO_GenZaiko.Initialize()

            '制約条件クリア
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                Return -150
            End If

            '明細の数量を取得
            WW_Ret = GetMeisaiSur(PI_SoukoCd, PI_HinCd, WW_Tan_Sur, WW_Tan_Jur, PO_ErrMsg)
            If WW_Ret < 0 Then
                Exit Function
            End If

            '最大最小在庫数を取得
            '    ≫ 在庫マスタ項目取得
            WW_Ret = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, WW_Zaiko, WW_ZaikoYouhi, PO_ErrMsg)
            Select Case WW_Ret
                Case 0, 15

                    PO_GenZaiko.SaiteiZai = WW_Zaiko.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = WW_Zaiko.SAIDAI_ZAI

                    Select Case m_Mode
                        Case MyMode.AddKeyInput, MyMode.AddDetailInput

                        Case Else
                            WW_WITHOUT_DATA_NO = m_PrdOld.DATA_NO

                    End Select

                    '実在庫数（当日在庫）を算出
                    WW_Ret = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, WW_Zaiko.ST_KAZN_YMD, _
                                               PI_KjnYmd, WW_Ruikei, PO_ErrMsg, "A", _
                                               WW_WITHOUT_DATA_NO, True, "", 0)

                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '参照単票を含まない実在庫数（当日在庫）を算出
                    WW_Ret = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, WW_Zaiko.ST_KAZN_YMD, _
                                               PI_KjnYmd, WW_Ruikei_Tan, PO_ErrMsg, "A", _
                                               WW_WITHOUT_DATA_NO)

                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '発注残数の計算
                    WW_Ret = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, PI_KjnYmd, _
                                                PI_KjnYmd, WW_HtuZanSur, WW_HtuZanJur, _
                                                PO_ErrMsg, 0, 0, WW_WITHOUT_DATA_NO)

                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '受注残数の計算
                    WW_Ret = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, WW_JyuZanSur, WW_JyuZanJur, PO_ErrMsg, 0, 0, WW_WITHOUT_DATA_NO, 0)

                    If WW_Ret < 0 Then
                        Exit Function
                    End If

                    '実在庫数の計算 ＝　（基本在庫数＋累計在庫） - 受注残数 ー 引当数
                    WW_Ruikei.SUR -= WW_Tan_Sur
                    WW_Ruikei.JUR -= WW_Tan_Jur

                    '単票在庫計算用
                    WW_Ruikei_Tan.SUR -= WW_Tan_Sur
                    WW_Ruikei_Tan.JUR -= WW_Tan_Jur

                    ' Same header match as in CalcGenZaikoLot: warehouse Tag, item code and a
                    ' string comparison of the end date with PI_KjnYmd.
                    If CStr(CType(txtSoukoRm, Control).Tag).Trim = PI_SoukoCd AndAlso _
                        txtKanseihinCd.Text.Trim = PI_HinCd AndAlso _
                        txtEndYmd.Text <= PI_KjnYmd Then

                        WW_Ruikei.SUR += txtSur.Value
                        WW_Ruikei.JUR += txtJur.Value

                        '単票在庫計算用
                        WW_Ruikei_Tan.SUR += txtSur.Value
                        WW_Ruikei_Tan.JUR += txtJur.Value

                    End If

                    ' The actual stock includes the opening balance, for example 100 + 25 = 125.
                    PO_GenZaiko.JituSur = WW_Zaiko.ST_KAZN_SUR + WW_Ruikei.SUR
                    PO_GenZaiko.JituJur = WW_Zaiko.ST_KAZN_JUR + WW_Ruikei.JUR

                    '有効在庫数の算出
                    If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        '有効在庫使用区分がありの場合、発注残数を含める。
                        PO_GenZaiko.YukoSur = WW_Zaiko.ST_KAZN_SUR + WW_Ruikei_Tan.SUR + WW_HtuZanSur - WW_JyuZanSur
                        PO_GenZaiko.YukoJur = WW_Zaiko.ST_KAZN_JUR + WW_Ruikei_Tan.JUR + WW_HtuZanJur - WW_JyuZanJur

                    Else
                        PO_GenZaiko.YukoSur = WW_Zaiko.ST_KAZN_SUR + WW_Ruikei_Tan.SUR - WW_JyuZanSur
                        PO_GenZaiko.YukoJur = WW_Zaiko.ST_KAZN_JUR + WW_Ruikei_Tan.JUR - WW_JyuZanJur

                    End If

                    Return 0

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

    End Function

End Class
