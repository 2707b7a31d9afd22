' Holds the per-row calculations and the register and update entry points of an order entry form
' whose rows live in the spread spd1_Main. The AutoCalc_ helpers share one pattern: they multiply
' the inputs, round through COM07_RoundDecimal, range-check inside a Try, zero the result and show
' a warning on overflow, and only then write the ByRef output, so a caller always gets a value and
' never an exception. SubDataInsert and SubDataUpdate run the same pipeline: commit the cell
' editor, gather and check spread and header data, pick immediate-distribution types, and collect
' simultaneous purchase instructions into m_DoujiHtuSiji. They then fill m_BgKousin and start
' bgwKousin. Any early exit instead records an Err result in m_BgKousin and calls
' SubAfterKousinBtn directly.
Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Layout
Imports GrapeCity.Win.Editors.Borders

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "  Spread情報   "
#End Region

#Region "  行挿入追加時ゼロクリア処理   "
    ''' <summary>
    ''' Writes decimal 0 into the listed fields of the record that starts at spread row PI_FirstRow.
    ''' Each field is addressed as row PI_FirstRow plus the field's Dan offset, in column Retu, so
    ''' with PI_FirstRow 4 and a field whose Dan is 1 the cell written is in row 5.
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        ' Fields 14 and 15 are cleared only when gunyUSE_IRISU_CASE is Ari; the other eight fields
        ' are cleared in every case.
        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, 0D, False)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, 0D, False)
        End If
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, 0D, False)
        SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, 0D, False)
    End Sub
#End Region

    ''' <summary>
    ''' Computes quantity as PI_IriSur times PI_CaseSur, rounded to gKetaSUR_SYOSU_CALC decimals
    ''' with UpDown rounding; for example 12 times 3 gives 36. The result is returned through
    ''' PO_Sur.
    ''' </summary>
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, _
                              ByVal PI_CaseSur As Decimal, _
                              ByRef PO_Sur As Decimal)
        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        ' Starts at 0 so that any exception raised before the assignment below leaves 0 as the
        ' returned value.
        Dim decCalc As Decimal = 0
        Try
            ' A Decimal multiplication that exceeds the Decimal range throws OverflowException,
            ' which is handled below the same way as an out-of-range result.
            decCalc = COM07_RoundDecimal(PI_IriSur * PI_CaseSur, gKetaSUR_SYOSU_CALC, Com07_RoundKbn.UpDown, False)

            ' The allowed range is plus or minus 9,999,999; for example 5000 times 2500 gives
            ' 12,500,000, which sets ErrOver.
            If decCalc < -9999999D OrElse _
               decCalc > 9999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text, this class and this method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Finally runs on every path; an overflow replaces any other message with the overflow
            ' warning and forces the result to 0.
            If ErrOver = True Then
                decCalc = 0
                sErrMsg = "数量の自動計算でオーバーフローしました。" & vbCrLf & _
                          "入数、ケース数を再入力して下さい。"
            End If

            ' The warning is only shown, never rethrown, so the caller always continues with the
            ' value written below.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Assigned after the Try block, so the caller receives 0 whenever overflow was detected.
        PO_Sur = decCalc
    End Sub

    ''' <summary>
    ''' Computes cost, rounded to whole units with UpDown rounding, from the unit price times a base
    ''' chosen by PI_GTankaKbn. P multiplies by quantity, C by case count, and any other code by
    ''' weight. For example, code C with 3 cases at 1500 gives 4500.
    ''' </summary>
    Private Sub AutoCalc_Genka(ByVal PI_Jur As Decimal, _
                                ByVal PI_GTankaKbn As String, _
                                ByVal PI_CaseSur As Decimal, _
                                ByVal PI_LotKbn As genmLotFl, _
                                ByVal PI_Sur As Decimal, _
                                ByVal PI_GenTanka As Decimal, _
                                ByVal PI_HinGenkaHou As genmGenkaHou, _
                                ByVal PI_KngHsuFl As genmKngHsuFl, _
                                ByRef PO_Genka As Decimal)

        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            If PI_GTankaKbn = "P" Then  '商品原単価区分がP（数量単価）の場合
                decCalc = COM07_RoundDecimal(PI_Sur * PI_GenTanka, 0, Com07_RoundKbn.UpDown, False)

            ElseIf PI_GTankaKbn = "C" Then  '商品原単価区分がC（ケース単価）の場合
                decCalc = COM07_RoundDecimal(PI_CaseSur * PI_GenTanka, 0, Com07_RoundKbn.UpDown, False)

            Else  '商品原単価区分がK（重量単価）の場合
                decCalc = COM07_RoundDecimal(PI_Jur * PI_GenTanka, 0, Com07_RoundKbn.UpDown, False)

            End If

            ' Cost allows plus or minus 99,999,999,999, a wider range than quantity and weight.
            If decCalc < -99999999999D OrElse _
               decCalc > 99999999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' On overflow the cost becomes 0 and the user is asked to re-enter quantity and unit
            ' price.
            If ErrOver = True Then
                decCalc = 0
                sErrMsg = "原価の自動計算でオーバーフローしました。" & vbCrLf & _
                          "数量、原単価を再入力して下さい。"
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        PO_Genka = decCalc
    End Sub

    ''' <summary>
    ''' Computes the line amount from PI_Tanka times quantity (P), case count (C) or weight (K).
    ''' Rounding is to whole units, and the rounding mode comes from PI_KngHsuFl rather than the
    ''' fixed UpDown mode that cost uses. For example, K with weight 2.5 at 400 gives 1000.
    ''' </summary>
    Private Sub AutoCalc_Kin(ByVal PI_Jur As Decimal, _
                              ByVal PI_TankaKbn As String, _
                              ByVal PI_CaseSur As Decimal, _
                              ByVal PI_Sur As Decimal, _
                              ByVal PI_Tanka As Decimal, _
                              ByVal PI_KngHsuFl As genmKngHsuFl, _
                              ByRef PO_Kin As Decimal)
        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            ' Unlike AutoCalc_Genka there is no Else branch, so a code other than P, C or K leaves
            ' the amount at 0 without any warning.
            If PI_TankaKbn = "P" Then   '単価区分がﾊﾟｯｸの場合
                decCalc = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

            ElseIf PI_TankaKbn = "C" Then   '単価区分がケースの場合
                decCalc = COM07_RoundDecimal(PI_CaseSur * PI_Tanka, 0, PI_KngHsuFl, True)

            ElseIf PI_TankaKbn = "K" Then    '商品単価区分がK（重量単価）の場合
                decCalc = COM07_RoundDecimal(PI_Jur * PI_Tanka, 0, PI_KngHsuFl, True)

            End If

            ' The same 11-digit range as cost applies to the amount.
            If decCalc < -99999999999D OrElse _
               decCalc > 99999999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If ErrOver = True Then
                decCalc = 0
                sErrMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf & _
                          "数量、単価を再入力して下さい。"
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        PO_Kin = decCalc
    End Sub
    ''' <summary>
    ''' Computes the foreign-currency amount the same way as AutoCalc_Kin. The difference is that
    ''' the rounding keeps PI_DecimalPlace decimals, so P with quantity 10 at 1.234 and 2 places
    ''' gives 12.34.
    ''' </summary>
    Private Sub AutoCalc_GaiKin(ByVal PI_Jur As Decimal, _
                              ByVal PI_TankaKbn As String, _
                              ByVal PI_CaseSur As Decimal, _
                              ByVal PI_Sur As Decimal, _
                              ByVal PI_GaiTanka As Decimal, _
                              ByVal PI_KngHsuFl As genmKngHsuFl, _
                              ByVal PI_DecimalPlace As Integer, _
                              ByRef PO_GaiKin As Decimal)
        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            ' Codes other than P, C and K fall through with the result still 0 and no message.
            If PI_TankaKbn = "P" Then   '単価区分がﾊﾟｯｸの場合
                decCalc = COM07_RoundDecimal(PI_Sur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)

            ElseIf PI_TankaKbn = "C" Then   '単価区分がケースの場合
                decCalc = COM07_RoundDecimal(PI_CaseSur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)

            ElseIf PI_TankaKbn = "K" Then    '単価区分がK（重量単価）の場合
                decCalc = COM07_RoundDecimal(PI_Jur * PI_GaiTanka, PI_DecimalPlace, PI_KngHsuFl, True)

            End If

            ' The range check is on the rounded value, so the decimal places do not change the
            ' limit.
            If decCalc < -99999999999D OrElse _
               decCalc > 99999999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If ErrOver = True Then
                decCalc = 0
                sErrMsg = "外貨金額の自動計算でオーバーフローしました。" & vbCrLf & _
                          "数量、外貨単価を再入力して下さい。"
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        PO_GaiKin = decCalc
    End Sub

#Region "  行消費税計算   "
    ''' <summary>
    ''' 行消費税計算
    ''' </summary>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_TaxProcFl">消費税計算区分　</param>
    ''' <param name="PI_TaxHsuFl">消費税端数処理区分</param>
    ''' <param name="PI_Zeirit">消費税率</param>
    ''' <param name="PO_Zeioff">税抜金額　</param>
    ''' <param name="PO_Zei">消費税金額　</param>
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal, _
                                 ByVal PI_TaxProcFl As genmTaxProcFl, _
                                 ByVal PI_TaxHsuFl As genmTaxHsuFl, _
                                 ByVal PI_Zeirit As Integer, _
                                 ByRef PO_Zeioff As Decimal, _
                                 ByRef PO_Zei As Decimal)
        ' Splits PI_Kin into a tax-excluded amount and a tax amount through Com07_CalcZeiOff. Both
        ' values are returned through PO_Zeioff and PO_Zei.
        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        Dim decZei As Decimal = 0
        Dim decZeiOff As Decimal = 0
        Try

            ' DenUti treats PI_Kin as tax-inclusive (Uti), and the three Soto kinds treat it as
            ' tax-exclusive (Soto). Any other kind gives zero tax, so for example 1000 returns
            ' 1000 and 0.
            Select Case PI_TaxProcFl
                Case genmTaxProcFl.DenUti
                    Call Com07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07_Zeikbn.Uti, PI_TaxHsuFl, decZeiOff, decZei)

                Case genmTaxProcFl.DenSoto, _
                     genmTaxProcFl.DenMeisaiSoto, _
                     genmTaxProcFl.SeiqSoto
                    '                                本処理では常に外税扱い⇒無条件にCom07_Zeikbn.Sotoで処理する
                    Call Com07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07_Zeikbn.Soto, PI_TaxHsuFl, decZeiOff, decZei)

                Case Else
                    '                                処理区分が外税でない場合は、税込金額と等しくする
                    decZeiOff = PI_Kin
                    decZei = 0
            End Select

            ' Both outputs are range-checked, and either one out of range counts as overflow.
            If decZei < -99999999999D OrElse _
               decZei > 99999999999D OrElse _
               decZeiOff < -99999999999D OrElse _
               decZeiOff > 99999999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' On overflow both outputs are zeroed together, so the caller never gets a tax without
            ' its matching base.
            If ErrOver = True Then
                decZei = 0
                decZeiOff = 0
                sErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf & _
                          "数量、単価を再入力して下さい。"
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Both ByRef outputs are written only here, after the Try block, so they are set on every
        ' path.
        PO_Zei = decZei
        PO_Zeioff = decZeiOff
    End Sub
#End Region

    ''' <summary>
    ''' Computes weight as quantity times unit weight, rounded to gKetaJUR_SYOSU_CALC decimals; for
    ''' example 24 times 0.35 gives 8.4. It uses the same plus or minus 9,999,999 range as quantity.
    ''' </summary>
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, _
                              ByVal PI_Sur As Decimal, _
                              ByRef PO_Jur As Decimal)
        Dim sErrMsg As String = ""
        Dim ErrOver As Boolean = False
        Dim decCalc As Decimal = 0
        Try
            decCalc = COM07_RoundDecimal(PI_Sur * PI_TaniJur, gKetaJUR_SYOSU_CALC, Com07_RoundKbn.UpDown, False)

            ' A result outside the range is handled like an OverflowException: it is zeroed and
            ' reported.
            If decCalc < -9999999D OrElse _
               decCalc > 9999999D Then
                ErrOver = True
            End If

        Catch ex As OverflowException
            ErrOver = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If ErrOver = True Then
                decCalc = 0
                sErrMsg = "重量の自動計算でオーバーフローしました。" & vbCrLf & _
                          "数量、単位重量を再入力して下さい。"
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        PO_Jur = decCalc
    End Sub

    ''' <summary>
    ''' Registers a new order. Validation runs on the UI thread, and the write itself is handed to
    ''' the background worker bgwKousin. Every failed step leaves through Exit Try, which still runs
    ''' Finally, where the failure is recorded.
    ''' </summary>
    Private Sub SubDataInsert()

        Dim sErrMsg As String = ""
        Dim sConfirmMsg As String = ""
        Dim objFocusCtrl As Control = Nothing
        Dim nFocusRow As Integer = -1
        Dim nFocusCol As Integer = -1
        Dim bSucceeded As Boolean = False
        Try
            ' The distribution state is reset on each run, so a previous press cannot carry
            ' settings into this one.
            m_nSokudenType = enmSokudenType.None                '入力即時配信='なし'
            m_nSokudenType_Gai = enmSokudenType_Gai.None        '外入力即時配信='なし'
            m_bLetDoujiHtu = False                              '同時配信を行わない
            ' ReDim(0) leaves a one-element array, so the Length > 1 check further down is true
            ' only after the array has grown past that element.
            ReDim m_DoujiHtuSiji(0)                             '同時配信指示ADD

            ' This runs before ReadSpdToList so that the value in a cell still being edited is
            ' included in what the spread reading collects.
            Call CellUpdateFromEditor(Me.btnF5)                 'Editorの内容をタイプされた状態にしておく

            ' The form is disabled before the checks, so even when a check fails the form is still
            ' disabled when SubAfterKousinBtn is called.
            Me.Enabled = False                                  'フォーム全体を一時使用禁止

#Region "登録前チェック"
            'アクセスログを書き込む
            Call FK01_WriteOpeLog("追加", "得意先コード: " & txtTokskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            'Spdから情報集約
            If ReadSpdToList(sErrMsg) <> 0 Then
                Exit Try
            End If

            '入力チェック
            If ErrCheck_2(objFocusCtrl, nFocusRow, nFocusCol, sErrMsg) <> 0 Then
                Exit Try
            End If

            'ヘッダーコントロールから情報集約
            If ReadHdControlsToStruct(sErrMsg) <> 0 Then
                Exit Try
            End If

            '明細情報を更新
            If UpdateBdList(sErrMsg) <> 0 Then
                Exit Try
            End If

            If sConfirmMsg <> "" Then
                ' No is the default button. Declining exits with sErrMsg still empty, so an Err
                ' result with an empty message is recorded.
                If MessageBox.Show(sConfirmMsg & "この内容で登録しますか？", _
                                   C_GAMEN_NAME, _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then

                    Exit Try
                End If
            End If
#End Region

            '配信先の確認
            '国内受注の即時配信が指示されており、国内即時配信の権限がある場合
            If chkSokuden_Jyu.Checked AndAlso FK01_Kengen_CanUse(Me.m_nKyokaKbn_JyuLst) Then
                m_nSokudenType = enmSokudenType.JyuLst
            End If
            '国外受注の即時配信が指示されており、国内即時配信の権限がある場合
            If chkSokuden_GaiJyu.Checked AndAlso m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto AndAlso FK01_Kengen_CanUse(Me.m_nKyokaKbn_GaiLstJyu) Then
                m_nSokudenType_Gai = enmSokudenType_Gai.GaiLstJyu
            End If

            '同時発注の確認
            '同時発注に対する権限があり、発注履歴入力権限があり、追加のみの明細が存在する時
            If gunyJYU_USE_DOJIHTU = genmKyokaKbn.Ari AndAlso FK01_Kengen_CanAdd(Me.m_nKyokaKbn_HtuInp) Then
                For ii = 0 To Me.m_JyuNew.Bd.Count - 1
                    Select Case Me.m_JyuNew.Bd(ii).KousinSiji
                        Case CLS_D06_Jyu.enmKouSiji.Add
                            '更新指示が追加の明細が存在する時
                            '発注履歴を追加する発注書を書き込む
                            With Me.m_JyuNew
                                '仕入先コードが有る時
                                If .Bd(ii).SIRSK_CD.Trim <> "" Then
                                    '指定された仕入先コードが属する追加指示と同時配信指示を配列に組込む
                                    Call AddToDoujiHtuSijiArray_AsAdd(.Bd(ii).SIRSK_CD.Trim, .Bd(ii).JMEI_SEQ)
                                End If
                            End With
                    End Select
                Next
            End If

            ' m_bLetDoujiHtu is raised only when at least one instruction was collected beyond the
            ' initial element.
            If m_DoujiHtuSiji.Length > 1 Then
                m_bLetDoujiHtu = True
            End If

            '情報の設定
            With m_BgKousin
                ' Initialize clears earlier state before the task type and maintenance time are
                ' set. MntYmd is taken from the server clock through the main connection rather
                ' than the local machine.
                .Initialize()
                .TaskType = bgKousinType.DataInsert         'タスクの種類
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            ' The wait helper is reset before the worker starts.
            m_BgKick_WithWait.Initialize()

            '受注情報の書き込み 開始
            bgwKousin.RunWorkerAsync()

            ' This is set only after RunWorkerAsync returns. From that point, completion is left
            ' to the worker, and Finally skips the error recording. If RunWorkerAsync throws, for
            ' example because the worker is still busy, the Catch below records it instead.
            bSucceeded = True       'BG処理を実行した場合
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Reached after any Exit Try or exception before the worker was started.
            If bSucceeded = False Then      'BG処理を実行しない場合
                '情報の記録
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert     'タスクの種類
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nFocusRow
                    .FocusCol = nFocusCol
                    .FocusCtl = objFocusCtrl
                End With
                ' Called with m_BgKousin holding the Err result, the message and the focus target
                ' gathered above.
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Updates an existing order using the same pipeline as SubDataInsert, with the order number in
    ''' the log. The simultaneous purchase handling is per row: Add rows can create purchase
    ''' details, and Upd and Del rows can edit or delete details already linked to the row.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim sErrMsg As String = ""      'エラーメッセージ
        Dim sConfirmMsg As String = ""      '確認メッセージ
        Dim objFocusCtrl As Control = Nothing
        Dim nFocusRow As Integer = -1
        Dim nFocusCol As Integer = -1
        Dim bSucceeded As Boolean = False

        Try
            m_nSokudenType = enmSokudenType.None                '入力即時配信='なし'
            m_nSokudenType_Gai = enmSokudenType_Gai.None        '外入力即時配信='なし'
            m_bLetDoujiHtu = False                              '同時配信を行わない
            ReDim m_DoujiHtuSiji(0)                             '同時配信指示ADD

            Call CellUpdateFromEditor(Me.btnF5)                 'Editorの内容をタイプされた状態にしておく

            Me.Enabled = False                                  'フォーム全体を一時使用禁止

#Region "登録前チェック"
            'アクセスログを書き込む
            Call FK01_WriteOpeLog("修正", _
                "受注No: " & Me.txtJyuNo.Text & _
                ", 得意先コード: " & Me.txtTokskCd.Text & _
                ", 伝票日付: " & Me.txtDenYmd.Text.Trim)

            'Spdから情報集約
            If ReadSpdToList(sErrMsg) <> 0 Then
                Exit Try
            End If

            '入力チェック
            If ErrCheck_2(objFocusCtrl, nFocusRow, nFocusCol, sErrMsg) <> 0 Then
                Exit Try
            End If

            'ヘッダーコントロールから情報集約
            If ReadHdControlsToStruct(sErrMsg) <> 0 Then
                Exit Try
            End If

            '明細情報を更新
            If UpdateBdList(sErrMsg) <> 0 Then
                Exit Try
            End If

            ' When there is confirmation text, a line break is appended so the question starts on
            ' its own line.
            If sConfirmMsg <> "" Then
                sConfirmMsg = sConfirmMsg & vbCrLf
            End If

            '確認メッセージがある時
            If sConfirmMsg <> "" Then
                If MessageBox.Show(sConfirmMsg & "この内容で更新してもよろしいですか？", _
                                   C_GAMEN_NAME, _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If
#End Region

            '配信先の確認
            '国内受注の即時配信が指示されており、国内即時配信の権限がある時
            If chkSokuden_Jyu.Checked AndAlso FK01_Kengen_CanUse(Me.m_nKyokaKbn_JyuLst) Then
                m_nSokudenType = enmSokudenType.JyuLst
            End If
            '国外受注の即時配信が指示されており、国内即時配信の権限がある時
            If chkSokuden_GaiJyu.Checked AndAlso m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto AndAlso FK01_Kengen_CanUse(Me.m_nKyokaKbn_GaiLstJyu) Then
                m_nSokudenType_Gai = enmSokudenType_Gai.GaiLstJyu
            End If

            '同時発注の確認
            '同時発注に対する権限がある時
            If gunyJYU_USE_DOJIHTU = genmKyokaKbn.Ari Then
                For ii = 0 To Me.m_JyuNew.Bd.Count - 1
                    Select Case Me.m_JyuNew.Bd(ii).KousinSiji
                        Case CLS_D06_Jyu.enmKouSiji.Add
                            '発注履歴入力権限があり、更新指示が追加の明細が存在する時
                            '発注履歴を追加する発注書を書き込む
                            If FK01_Kengen_CanAdd(Me.m_nKyokaKbn_HtuInp) Then
                                With Me.m_JyuNew
                                    '仕入先コードが有る時
                                    If .Bd(ii).SIRSK_CD.Trim <> "" Then
                                        '指定された仕入先コードが属する追加指示と同時配信指示を配列に組込む
                                        Call AddToDoujiHtuSijiArray_AsAdd(.Bd(ii).SIRSK_CD.Trim, .Bd(ii).JMEI_SEQ)
                                    End If
                                End With
                            End If
                        ' When the row has linked purchase details (RelayHtuMeiCnt > 0) and edit
                        ' permission exists, an Edit instruction keyed by JDATA_NO and JMEI_SEQ is
                        ' queued. When it has none and add permission exists, an add instruction
                        ' is queued if a supplier code is present. A row with linked details but
                        ' no edit permission produces nothing.
                        Case CLS_D06_Jyu.enmKouSiji.Upd
                            If FK01_Kengen_CanEdit(Me.m_nKyokaKbn_HtuInp) AndAlso _
                               Me.m_JyuNew.Bd(ii).RelayHtuMeiCnt > 0 Then
                                '発注履歴修正権限があり、更新指示が更新の明細が存在する時
                                '発注履歴を修正する発注書を書き込む(指定された発注書で、同一仕入先コード・連番の明細を操作する)
                                With Me.m_JyuNew
                                    '同時配信指示を配列に組込む
                                    If AddToDoujiHtuSijiArray_AsEditOrDelete(.JDATA_NO, .Bd(ii).JMEI_SEQ, enmDoujiHtuType.Edit, sErrMsg) Then
                                        ' A True return means the instruction could not be built.
                                        ' The whole update stops with the message that was placed
                                        ' in sErrMsg.
                                        Exit Try
                                    End If
                                End With
                            ElseIf FK01_Kengen_CanAdd(Me.m_nKyokaKbn_HtuInp) AndAlso _
                                   Me.m_JyuNew.Bd(ii).RelayHtuMeiCnt = 0 Then
                                '発注履歴入力権限があり、該当行に紐付発注明細が無い時
                                '発注履歴を追加する発注書を書き込む
                                With Me.m_JyuNew
                                    '仕入先コードが有る時
                                    If .Bd(ii).SIRSK_CD.Trim <> "" Then
                                        '指定された仕入先コードが属する追加指示と同時配信指示を配列に組込む
                                        Call AddToDoujiHtuSijiArray_AsAdd(.Bd(ii).SIRSK_CD.Trim, .Bd(ii).JMEI_SEQ)
                                    End If
                                End With
                            End If
                        ' Delete instructions are queued only with delete permission and existing
                        ' linked details; a deleted row without linked details queues nothing.
                        Case CLS_D06_Jyu.enmKouSiji.Del
                            '発注履歴削除権限があり、更新指示が削除の明細が存在する時
                            '発注履歴を修正する発注書を書き込む(指定された発注書で、同一仕入先コード・連番の明細を操作する)
                            If FK01_Kengen_CanDelete(Me.m_nKyokaKbn_HtuInp) AndAlso _
                               Me.m_JyuNew.Bd(ii).RelayHtuMeiCnt > 0 Then
                                '発注履歴を削除する発注書を書き込む
                                With Me.m_JyuNew
                                    '同時配信指示を配列に組込む
                                    If AddToDoujiHtuSijiArray_AsEditOrDelete(.JDATA_NO, .Bd(ii).JMEI_SEQ, enmDoujiHtuType.Delete, sErrMsg) Then
                                        ' A failure here aborts the update the same way as an Edit
                                        ' failure.
                                        Exit Try
                                    End If
                                End With
                            End If
                    End Select
                Next
            End If

            ' As in insert, only an array grown past its initial element turns on simultaneous
            ' distribution.
            If m_DoujiHtuSiji.Length > 1 Then
                m_bLetDoujiHtu = True
            End If

            '情報の設定
            With m_BgKousin
                .Initialize()
                ' The task type DataUpdate is what separates this run from an insert once it
                ' reaches the background processing.
                .TaskType = bgKousinType.DataUpdate         'タスクの種類
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            '受注情報の書き込み 開始
            bgwKousin.RunWorkerAsync()

            ' From here the background worker reports the result, so Finally does nothing.
            bSucceeded = True       'BG処理を実行した場合
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Records the failure as DataUpdate with the focus target, so SubAfterKousinBtn can
            ' handle it the same way as an insert failure.
            If bSucceeded = False Then      'BG処理を実行しない場合
                '情報の記録
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate     'タスクの種類
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nFocusRow
                    .FocusCol = nFocusCol
                    .FocusCtl = objFocusCtrl
                End With
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
End Class
