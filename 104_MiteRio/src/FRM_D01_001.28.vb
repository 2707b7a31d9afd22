' Computes derived line values for an estimate screen and runs its add, update and delete buttons.
' The AutoCalc_ helpers each multiply or split their inputs, round the result through Com07, and
' range-check it. On overflow they return 0 and show a message, so a caller always gets a usable
' number. Each button handler first resets m_nSokudenType, disables the form and writes an
' operation log, then runs its checks and confirmations and starts bgwKousin with m_BgKousin
' describing the task. If the worker is never started, the handler fills m_BgKousin with an Err
' result, the error text and a focus target, and passes it to SubAfterKousinBtn instead.
' ReadHdControlsToStruct copies the header controls into m_MitNew and must run before the worker
' starts.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Win.InputMan

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "自動計算メソッド"

    '=========================================================
    'メソッド名 : AutoCalc_Sur
    'メソッド説明：
    '            : 数量の自動計算を行う
    '           :
    '引数    　 :
    'PI_IriSur  :
    'PI_CaseSur :
    'PO_Sur     :
    '            :
    '備考       :
    '---------------------------------------------------------
    '
    '---------------------------------------------------------
    '履歴:2018.07.16 coverity指摘
    '
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal,
                             ByVal PI_CaseSur As Decimal,
                             ByRef PO_Sur As Decimal
                             )
        ' Quantity is the per-case count (PI_IriSur) times the case count, rounded to
        ' FK01.gKetaSUR_SYOSU_CALC decimals, with up to 7 integer digits allowed. For example, 12
        ' × 5 gives 60, which is in range and becomes the result.
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            ' Decimal multiplication raises OverflowException when the product exceeds the Decimal
            ' range, so both that catch and the range check below lead to the same overflow path.
            decCalc = Com07.COM07_RoundDecimal(PI_IriSur * PI_CaseSur, FK01.gKetaSUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)
            ' The limit is seven integer digits in either sign. For example, 5,000,000 × 2 =
            ' 10,000,000 exceeds 9,999,999, so the result becomes 0 and the overflow message is
            ' shown.
            If decCalc < -9999999 OrElse 9999999 < decCalc Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            ' Only this exception type is mapped to the user-facing overflow text. Any other
            ' exception keeps its own message, with the reflected type and method name added.
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            ' Overflow forces the result to 0 and replaces any earlier error text. The caller then
            ' receives 0 rather than a partial value.
            If blnOverflow Then
                decCalc = 0
                strErr = "数量の自動計算でオーバーフローしました。" & vbNewLine &
                "入数、ケース数を再入力して下さい。"
            End If

            ' The message box is shown from here, inside the helper, so callers do not get an
            ' error code and only see the returned value.
            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        ' The assignment sits after the Try block, so the ByRef output is set on every path. On an
        ' exception other than overflow, it carries whatever decCalc held, which is 0 unless it
        ' was assigned before the failure.
        PO_Sur = decCalc
    End Sub

    '---------------------------------------------------------
    '履歴:2016.09.02 軽減税率対応
    '履歴:2018.07.16 coverity指摘
    '
    Private Sub AutoCalc_Genka(ByVal PI_Jur As Decimal,
                               ByVal PI_GTankaKbn As String,
                               ByVal PI_CaseSur As Decimal,
                               ByVal PI_LotKbn As FKDef.genmLotFl,
                               ByVal PI_Sur As Decimal,
                               ByVal PI_GenTanka As Decimal,
                               ByVal PI_HinGenkaHou As FKDef.genmGenkaHou,
                               ByVal PI_KngHsuFl As FKDef.genmKngHsuFl,
                               ByRef PO_Genka As Decimal
                               )
        ' The cost is the unit cost times a base chosen by PI_GTankaKbn, rounded to a whole number
        ' with Com07_RoundKbn.UpDown. Its limit is ±99,999,999,999. For example, kind "C" with 3
        ' cases at a cost of 1500 gives 4500.
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            ' "P" uses quantity and "C" uses case count. Every other code, including an empty
            ' string, falls through to weight, so there is no case where the cost stays unset.
            If PI_GTankaKbn = "P" Then
                '数量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Sur * PI_GenTanka, 0, Com07.Com07_RoundKbn.UpDown, False)
            ElseIf PI_GTankaKbn = "C" Then
                'ケース単価
                decCalc = Com07.COM07_RoundDecimal(PI_CaseSur * PI_GenTanka, 0, Com07.Com07_RoundKbn.UpDown, False)
            Else
                '重量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Jur * PI_GenTanka, 0, Com07.Com07_RoundKbn.UpDown, False)
            End If

            ' Amount fields allow eleven integer digits. This wider bound is separate from the
            ' seven-digit limit used for quantity and weight.
            If decCalc < -99999999999D OrElse 99999999999D < decCalc Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            ' The same overflow handling as the quantity helper applies: the result is reset to 0,
            ' the message is replaced and a warning is shown.
            If blnOverflow Then
                decCalc = 0
                strErr = "原価の自動計算でオーバーフローしました。" & vbNewLine &
                "数量、原単価を再入力して下さい。"
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        ' The output is assigned after the Try block, so PO_Genka is always written, with 0 after
        ' an overflow.
        PO_Genka = decCalc
    End Sub


    '---------------------------------------------------------
    '履歴:2014.03.04 改造
    '履歴:2016.09.02 軽減税率対応
    '
    Private Sub AutoCalc_Kin(ByVal PI_Jur As Decimal,
                             ByVal PI_TankaKbn As String,
                             ByVal PI_CaseSur As Decimal,
                             ByVal PI_Sur As Decimal,
                             ByVal PI_Tanka As Decimal,
                             ByVal PI_KngHsuFl As FKDef.genmKngHsuFl,
                             ByRef PO_Kin As Decimal
                             )
        ' The sales amount is rounded to 0 decimals using the customer's rounding flag
        ' PI_KngHsuFl. The cost helper passes a fixed UpDown kind in that argument instead.
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Try

            ' Unlike the cost helper, only "P", "C" and "K" are recognised. Any other code leaves
            ' decCalc at 0, so the amount comes out as 0 with no message shown.
            If PI_TankaKbn = "P" Then
                '数量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)
            ElseIf PI_TankaKbn = "C" Then
                'ケース単価
                decCalc = Com07.COM07_RoundDecimal(PI_CaseSur * PI_Tanka, 0, PI_KngHsuFl, True)
            ElseIf PI_TankaKbn = "K" Then
                '重量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Jur * PI_Tanka, 0, PI_KngHsuFl, True)
            End If

            ' The bound is eleven integer digits. A product such as 200,000,000,000 (for example
            ' 100,000 pieces at a unit price of 2,000,000) sets the overflow flag and returns 0.
            If decCalc < -99999999999D OrElse 99999999999D < decCalc Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            If blnOverflow Then
                decCalc = 0
                strErr = "金額の自動計算でオーバーフローしました。" & vbNewLine &
                "数量、単価を再入力して下さい。"
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        ' PO_Kin is written on every path. For an unrecognised price kind, that value is 0 without
        ' any warning.
        PO_Kin = decCalc
    End Sub

    '---------------------------------------------------------
    '履歴:2018.07.16 coverity指摘
    '
    Private Sub AutoCalc_GaiKin(ByVal PI_Jur As Decimal,
                                ByVal PI_TankaKbn As String,
                             ByVal PI_CaseSur As Decimal,
                             ByVal PI_Sur As Decimal,
                                ByVal PI_GaiTanka As Decimal,
                             ByVal PI_KngHsuFl As FKDef.genmKngHsuFl,
                             ByVal PI_DecimalPlace As Integer,
                             ByRef PO_GaiKin As Decimal
                             )
        ' The foreign-currency amount follows the same branches as the domestic amount. It rounds
        ' to PI_DecimalPlace decimals instead of 0, so the caller supplies the currency's
        ' precision.
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Try

            ' With PI_DecimalPlace = 2, quantity 3 and a foreign unit price of 1.255, the product
            ' 3.765 is rounded to 2 places by the customer's rounding flag. An unrecognised kind
            ' code leaves the result at 0.
            If PI_TankaKbn = "P" Then
                '数量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Sur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)
            ElseIf PI_TankaKbn = "C" Then
                'ケース単価
                decCalc = Com07.COM07_RoundDecimal(PI_CaseSur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)
            ElseIf PI_TankaKbn = "K" Then
                '重量単価
                decCalc = Com07.COM07_RoundDecimal(PI_Jur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)
            End If

            ' The range check applies to the rounded value, so the eleven-digit bound holds no
            ' matter how many decimal places were requested.
            If decCalc < -99999999999D OrElse 99999999999D < decCalc Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            If blnOverflow Then
                decCalc = 0
                strErr = "外貨金額の自動計算でオーバーフローしました。" & vbNewLine &
                "数量、外貨単価を再入力して下さい。"
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        ' PO_GaiKin is written after the Try block, so the caller always gets a value, with 0
        ' after an overflow.
        PO_GaiKin = decCalc
    End Sub

    '---------------------------------------------------------
    '履歴:2016.09.12 軽減税率対応
    '履歴:2018.07.16 coverity指摘
    '
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal,
                                 ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                               ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                               ByVal PI_Zeirit As Integer,
                               ByRef PO_Zeioff As Decimal,
                               ByRef PO_Zei As Decimal
                               )
        ' Splits a line amount into a tax-exclusive amount and a tax amount according to the
        ' tax-processing flag. decCalc holds the tax, decCalc2 holds the exclusive amount, and
        ' both are returned through ByRef outputs.
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Dim decCalc2 As Decimal = 0
        Try
            ' COM07_CalcZeiOff receives the tax-rounding flag and fills the last two ByRef
            ' arguments. The fifth becomes PO_Zeioff and the sixth becomes PO_Zei, as assigned at
            ' the end of the method.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti
                    '内税
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, PI_TaxHsuFl, decCalc2, decCalc)
                ' The three exclusive-tax flags share one call with Com07_Zeikbn.Soto. The
                ' inclusive case above uses Com07_Zeikbn.Uti, so the same amount and rate can
                ' split differently depending on the flag.
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '外税
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, PI_TaxHsuFl, decCalc2, decCalc)
                ' Any other tax flag treats the line as untaxed. The exclusive amount equals the
                ' input amount and the tax is 0.
                Case Else
                    decCalc2 = PI_Kin
                    decCalc = 0
            End Select

            ' Both outputs must fit in eleven integer digits. If either is out of range, both are
            ' cleared together.
            If decCalc < -99999999999D OrElse 99999999999D < decCalc OrElse
               decCalc2 < -99999999999D OrElse 99999999999D < decCalc2 Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            ' On overflow both values are reset to 0, so the caller never receives a tax that does
            ' not match its exclusive amount.
            If blnOverflow Then
                decCalc = 0
                decCalc2 = 0
                strErr = "行別消費税の自動計算でオーバーフローしました。" & vbNewLine &
                "数量、単価を再入力して下さい。"
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        ' Both outputs are assigned after the Try block, so they are written on every path.
        PO_Zei = decCalc
        PO_Zeioff = decCalc2
    End Sub

    ''' <summary>
    ''' Weight is quantity times unit weight, rounded to FK01.gKetaJUR_SYOSU_CALC decimals with the
    ''' UpDown kind and limited to seven integer digits. For example, 20 × 1.5 gives 30.
    ''' </summary>
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal,
                               ByVal PI_Sur As Decimal,
                               ByRef PO_Jur As Decimal
                               )
        Dim strErr As String = ""
        Dim blnOverflow As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            ' This uses the same rounding call pattern as the quantity helper, but with the weight
            ' precision setting instead of the quantity one.
            decCalc = Com07.COM07_RoundDecimal(PI_Sur * PI_TaniJur, FK01.gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)

            ' The seven-digit bound matches the quantity helper. A result above 9,999,999 triggers
            ' the weight overflow message and returns 0.
            If decCalc < -9999999 OrElse 9999999 < decCalc Then
                blnOverflow = True
            End If
        Catch ex As System.OverflowException
            blnOverflow = True
        Catch ex As Exception
            strErr = ex.Message & vbNewLine & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().ReflectedType.ToString & vbNewLine &
            New System.Diagnostics.StackTrace().GetFrame(0).
            GetMethod().Name
        Finally
            If blnOverflow Then
                decCalc = 0
                strErr = "重量の自動計算でオーバーフローしました。" & vbNewLine &
                "数量、単位重量を再入力して下さい。"
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, Me.C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                                )
            End If
        End Try

        PO_Jur = decCalc
    End Sub
#End Region
    '============================================================================
    '機能      :追加ボタン押下処理
    '
    '返り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '============================================================================
    Private Sub SubDataInsert()
        '引数保持
        Dim strErrMsg As String = ""
        ' focCtl, focRow and focCol are filled by ErrCheck_2 and passed to m_BgKousin on failure.
        ' At -1 and Nothing they name no focus target.
        Dim focCtl As Control = Nothing
        Dim focRow As Integer = -1
        Dim focCol As Integer = -1

        Const PROC_NAME As String = "DataInsert"
        Dim blnHaishin As Boolean = False
        Try
            ' The type is reset first, so an early exit or a failed run never carries a choice
            ' left over from a previous press.
            m_nSokudenType = enmSokudenType.None

            '速報発信は1回しか行わない。勿論、
            '対象データがない場合はもっと前の段階で「対象伝票はありません」としているわけであるが。
            '相手先情報も含めた見積りを対象としてるのだから配信するのは1つでいい筈。

            CellUpdateFromEditor(btnF5)
            ' The form stays disabled from here on. Every path afterwards either starts the worker
            ' or reaches the Finally block, which runs even after Exit Sub inside the Try.
            Me.Enabled = False

            FK01.FK01_WriteOpeLog(
                "追加",
                "得意先コード: " & txtTokskCd.Text &
                ", 伝票日付: " & txtDenYmd.Text.Trim
            )

            ' Each step returns 0 on success and fills strErrMsg otherwise. A nonzero result exits
            ' at once, and the Finally block reports that message as an Err result.
            If ReadSpdToList(strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' Validation runs only after the grid rows have been read into the list. It also
            ' supplies the control, or the row and column, to focus when it fails.
            If ErrCheck_2(focCtl, focRow, focCol, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' The header must be copied into m_MitNew before UpdateBdList and the background
            ' update, because it sets the update kind and the key values.
            If ReadHdControlsToStruct(strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' This is the last step that can still stop the insert before the work is passed to
            ' the background thread.
            If UpdateBdList(strErrMsg) <> 0 Then
                Exit Sub
            End If

            ''''速報配信獲得:
            If chkSokuden_Mit.Checked = True Then
                ' The flash-report type depends on the customer. Customers flagged GAIKOKU_FL Soto
                ' get GaiLstMit, and all others get MitLst. The type stays None when the check box
                ' is off.
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    m_nSokudenType = enmSokudenType.GaiLstMit
                Else
                    m_nSokudenType = enmSokudenType.MitLst
                End If
            End If

            ' Initialize clears the task record before the task type and the server-side timestamp
            ' are set, so no result from a previous run remains.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                ' The maintenance time comes from the database server rather than the local clock.
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync returns at once. The rest of the work and its outcome are handled by
            ' the worker's own handlers, not by this method.
            bgwKousin.RunWorkerAsync()
            ' The flag is set only after the worker has started, so any earlier exit or exception
            ' is reported through the Finally block instead.
            blnHaishin = True

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).
                            GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' This path covers both a failed step with its message and an unexpected exception.
            ' The Err result is passed to SubAfterKousinBtn along with the focus target from
            ' ErrCheck_2.
            If Not blnHaishin Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = focRow
                    .FocusCol = focCol
                    .FocusCtl = focCtl
                End With
                ' SubAfterKousinBtn is the shared handler for this Err record, called here without
                ' going through the worker.
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '============================================================================
    '機能      :修正ボタン押下処理
    '
    '返り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '============================================================================
    Private Sub SubDataUpdate()
        '引数保持
        Dim strErrMsg As String = ""
        Dim strWarnMsg As String = ""
        Dim focCtl As Control = Nothing
        Dim focRow As Integer = -1
        Dim focCol As Integer = -1

        Const PROC_NAME As String = "DataUpdate"
        Dim blnHaishin As Boolean = False
        Try
            ' The update sequence matches insert: commit the cell editor, log, read the grid,
            ' validate, copy the header, update the list. It adds a confirmation step when a
            ' warning applies.
            m_nSokudenType = enmSokudenType.None

            ' Committing the active cell edit first makes sure the value being typed into the grid
            ' is included when the grid is read.
            CellUpdateFromEditor(btnF5)
            Me.Enabled = False

            FK01.FK01_WriteOpeLog(
                "修正",
                "見積No: " & txtMitNo.Text &
                ", 得意先コード: " & txtTokskCd.Text &
                ", 伝票日付: " & txtDenYmd.Text.Trim
            )

            If ReadSpdToList(strErrMsg) <> 0 Then
                Exit Sub
            End If

            If ErrCheck_2(focCtl, focRow, focCol, strErrMsg) <> 0 Then
                Exit Sub
            End If

            If ReadHdControlsToStruct(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'データリストの更新
            If UpdateBdList(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'ワーニングチェック
            If m_MitOld.DEN_FL = 1 OrElse m_MitOld.DEN_GAI_FL = 1 Then
                '旧データが伝票発行済み
                If m_MitOld.MIT_STATE <> FKDef.genmMitState.Mitumori AndAlso m_Target.MIT_STATE = FKDef.genmMitState.Mitumori Then
                    ' This warns only when the old record has a slip issued and this edit moves
                    ' MIT_STATE to Mitumori from any other state.
                    strWarnMsg &= "伝票発行済みのデータを失注に変更しようとしています。" & vbNewLine
                End If
            End If

            ' The extra blank line separates the warning block from the confirmation question
            ' shown beneath it. Appending "" makes a Nothing value compare as empty.
            If strWarnMsg & "" <> "" Then
                strWarnMsg &= vbNewLine
            End If

            'ワーニングがある場合は確認をかける
            If strWarnMsg & "" <> "" AndAlso MessageBox.Show(strWarnMsg &
                                                             "この内容で更新してもよろしいですか？",
                                                             Me.C_GAMEN_NAME,
                                                             MessageBoxButtons.YesNo,
                                                             MessageBoxIcon.Question,
                                                             MessageBoxDefaultButton.Button2
            ) <> Windows.Forms.DialogResult.Yes Then
                ' The default button is No, so pressing Enter cancels. Declining exits through the
                ' Finally block with an empty message and no focus target.
                Exit Sub
            End If

            ''''速報配信獲得:
            If chkSokuden_Mit.Checked = True Then
                ' The flash-report choice is made only after the user has confirmed, so a
                ' cancelled update leaves it at None.
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    m_nSokudenType = enmSokudenType.GaiLstMit
                Else
                    m_nSokudenType = enmSokudenType.MitLst
                End If
            End If

            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            blnHaishin = True

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).
                            GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' An update that fails or is cancelled reports DataUpdate with an Err result, keeping
            ' the failure linked to the button that was pressed.
            If Not blnHaishin Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = focRow
                    .FocusCol = focCol
                    .FocusCtl = focCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '============================================================================
    '機能      :削除ボタン押下処理
    '
    '返り値    :なし
    '
    '機能説明  :
    '
    '備考      :
    '============================================================================
    Private Sub SubDataDelete()
        '引数保持
        Dim strErrMsg As String = ""
        Dim strWarnMsg As String = ""
        Dim focCtl As Control = Nothing
        Dim focRow As Integer = -1
        Dim focCol As Integer = -1

        Const PROC_NAME As String = "DataDelete"
        Dim blnHaishin As Boolean = False
        Try
            m_nSokudenType = enmSokudenType.None

            ' Delete does not commit the cell editor or read the grid and header. It acts only on
            ' the loaded record in m_MitOld.
            Me.Enabled = False

            FK01.FK01_WriteOpeLog(
                "削除",
                "見積No: " & txtMitNo.Text &
                ", 得意先コード: " & txtTokskCd.Text &
                ", 伝票日付: " & txtDenYmd.Text.Trim
            )

            '更新区分
            m_MitOld.KousinSiji = CLS_D01_Mit.enmKouSiji.Del

            'ワーニングチェック
            If m_MitOld.DEN_FL = 1 OrElse
               m_MitOld.DEN_GAI_FL = 1 OrElse
               (m_MitOld.DEN_GAI_FL = 1 AndAlso m_MitOld.MIT_STATE <> FKDef.genmMitState.Mitumori) Then
                ' The warning fires whenever the old record has DEN_FL or DEN_GAI_FL set to 1. It
                ' is added ahead of the confirmation question and does not block the delete.
                strWarnMsg &= "伝票発行済みですので、通常は削除すべきではありません。" & vbNewLine
            End If

            If strWarnMsg & "" <> "" Then
                strWarnMsg &= vbNewLine
            End If

            ' Delete always asks for confirmation, whether or not a warning was added, and the
            ' default button is No.
            If MessageBox.Show(strWarnMsg &
                                "この伝票を削除してもよろしいですか？",
                                Me.C_GAMEN_NAME,
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button2
            ) <> Windows.Forms.DialogResult.Yes Then
                ' KousinSiji has already been set to Del at this point. Cancelling leaves that
                ' value on m_MitOld and reports through the Finally block.
                Exit Sub
            End If

            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            blnHaishin = True

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).
                            GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Every delete that does not start the worker, including a cancelled one, ends in
            ' SubAfterKousinBtn with a DataDelete Err record.
            If Not blnHaishin Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = focRow
                    .FocusCol = focCol
                    .FocusCtl = focCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub


    '============================================================================
    '機能      : コントロールの値を構造体に反映させる
    '           
    '返り値    : 
    '           
    '機能説明  : */
    '備考      : */
    '============================================================================
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result unless the last statement of the Try is reached. Any exception
        ' therefore returns -255 with the message in PO_ErrMsg.
        Dim ret As Integer = -255
        Try
            ' The message is cleared first, so the caller's old text is not kept on success.
            PO_ErrMsg = ""

            '会社コード
            With m_MitNew
                .KAISYA_CD = FK01.gstrKaiCd
            '伝票日付
                .DEN_YMD = txtDenYmd.Text
            '得意先コード
                .TOKSK_CD = txtTokskCd.Text
            '得意先名1
                .TOKSK_NM1 = txtTokskNm1.Text
            '得意先名2
                .TOKSK_NM2 = txtTokskNm2.Text
            '御担当
                .GOTANTOU = txtGotantou.Text
            '課税区分
                .TAX_PROC_FL = m_Target.TAX_PROC_FL
            '担当者コード
                .TAN_CD = txtTanCd.Text
            '部門
                .BUKA_CD = m_Tanto.BUKA_CD
            '事業所コード
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
            '件名
                .KENMEI = txtKenmei.Text
            '納入先コード
                .NOUNYU_CD = txtNounyuCd.Text
            '納入先名１
                .NOUNYU_NM1 = txtNounyuNm1.Text
            '納入先名２
                .NOUNYU_NM2 = txtNounyuNm2.Text


            '郵便番号
                .POST_NO = txtPostNo.Text
            '住所１
                .ADR1 = txtAdr1.Text
            '住所２
                .ADR2 = txtAdr2.Text
            '住所３
                .ADR3 = txtAdr3.Text
            '住所4
                .ADR4 = txtAdr4.Text
            '電話番号
                .TELNO = txtTelNo.Text
             'FAX番号
                .FAXNO = txtFaxNo.Text
            '御担当
                .NOUNYU_GOTANTOU = txtNounyuGotantou.Text
            '地区コード
                .TIKU_CD = txtTikuCd.Text

                ' Estimate state, tax processing, currency, ship-via, vessel name and memo come
                ' from m_Target rather than from controls. That object must already hold the
                ' screen's current choices when this runs.
                .MIT_STATE = m_Target.MIT_STATE
            '受渡し
                .JYU_KAKUDO = txtJyuKakudo.Text
            '納期
                .NOUNYUKIGEN_CD = txtNounyuKigenCd.Text
                .NOUNYUKIGEN_NM = txtNounyuKigenNm.Text
            '納場所
                .NOUNYUBASYO_CD = txtNounyuBasyoCd.Text
                .NOUNYUBASYO_NM = txtNounyuBasyoNm.Text
            '取引条件
                .TORIHIKI_CD = txtTorihikiCd.Text
                .TORIHIKI_NM = txtTorihikiNm.Text
            '有効期限
                .YUKOKIGEN_CD = txtYukoKigenCd.Text
                .YUKOKIGEN_NM = txtYukoKigenNm.Text
            '摘要コード
                .TEKI_CD = txtTekiCd.Text
            '摘要名１
                .TEKI_NM1 = txtTekiNm1.Text
            '摘要名２
                .TEKI_NM2 = txtTekiNm2.Text


            '通貨コード
                .TUKA_CD = m_Target.TUKA_CD
            'レート
                .RATE = txtRate.Value.Value
            'Ship via 
                .SHIP_VIA = m_Target.SHIP_VIA
            '船名称
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' The vessel title is kept only for customers flagged GAIKOKU_FL Soto. Any other
                ' customer gets an empty string, whatever the combo box shows.
                .VESSEL_NAME_TITLE = cboVesselNameTitle.Text
                Else
                .VESSEL_NAME_TITLE = ""
                End If

            '船名
                .VESSEL_NAME = m_Target.VESSEL_NAME


                'メモ 
                .MEMO = m_Target.MEMO

            '伝票発行区分
                If m_Target.MIT_STATE = FKDef.genmMitState.Mitumori Then
                    ' Both issued flags follow MIT_STATE. Mitumori sets both to 1, and any other state
                    ' clears both, whatever the old record held.
                    .DEN_FL = 1
                    .DEN_GAI_FL = 1
                Else
                    .DEN_FL = 0
                    .DEN_GAI_FL = 0
                End If

                ' The input user comes from the global FK01.gstrInpMan, and the rounding flags
                ' come from the customer record m_Toksk, so this screen cannot override them.
                .INPMAN = FK01.gstrInpMan
            '金額丸め方法 -> 得意先からもってくる
                 .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                 .TAX_HSU_FL = m_Toksk.TAX_HSU_FL


                'Header extra ctrls
                .TIKU_NM = lblTikuNm.Text
                ' Display-only names from labels and the customer record are stored with the
                ' header alongside the codes.
                .TOKSK_RM = m_Toksk.RM
                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = lblJigyouRm.Text

                '更新区分設定
                Select Case m_Mode
                ' A new record starts with MDATA_NO 0 and takes the estimate number from the text
                ' box, the customer's CNTER and the Add update kind.
                Case MyMode.Add_2
                    .MDATA_NO = 0
                    '見積No
                    .MIT_NO = txtMitNo.Text
                    '受領Ｆ
                    .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
                    '相手先の連番
                    .CNTER_Tok = m_Toksk.CNTER
                    .KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                ' Editing keeps the old record's MDATA_NO and MIT_NO, whatever the text box holds.
                ' Modes other than these two leave the key fields and the update kind unchanged.
                Case MyMode.Edit_2
                    .MDATA_NO = m_MitOld.MDATA_NO
                    '見積No
                    .MIT_NO = m_MitOld.MIT_NO
                    .KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                End Select
            End With
            ' Success is signalled only after every field has been copied without an exception.
            ret = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).
                            GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

        ' The caller treats any nonzero value as failure and stops before the background update.
        Return ret
    End Function

End Class
