' Validates a purchase-order screen and sends its insert, update and delete work to a background
' worker, and also computes the per-line foreign-currency amount, line tax and weight with
' rounding and an overflow guard. Each save entry point follows the same order: commit the pending
' grid edit, read the grid into a list, validate, copy header controls into m_HtuNew, update the
' body list, then fill m_BgKousin and start bgwKousin. The methods share state through m_BgKousin,
' m_nSokudenType, m_HtuNew and m_HtuOld. When a step fails before the worker starts, the Finally
' block fills m_BgKousin with an error result and calls SubAfterKousinBtn directly, so that
' routine sees the same data as on the worker path.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.ComponentModel

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region " 計算処理（自動計算、四捨五入） "
    ''==============================================================================
    Private Sub AutoCalc_GaiKin(ByVal PI_Jur As Decimal, ByVal PI_G_TankaFL As String _
                                , ByVal PI_Sur As Decimal, ByVal PI_GaiTanka As Decimal _
                                , ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByVal PI_DecimalPlace As Integer _
                                , ByRef PO_GaiKin As Decimal)
        '対象伝票区分の自動計算（四捨五入）を行う。
        '単。PI_G_TankaFLが物品以外の場合、数量 * 外貨で求める
        '単。PI_G_TankaFLが物品の場合、重量 * 外貨で求める

        Dim strErrMsg As String = ""    '異常系メッセージ設定域
        ' Set both by the explicit range check and by OverflowException, so that one Finally
        ' branch zeroes the result and shows a fixed message.
        Dim bolOverflow As Boolean = False
        Dim decGaiKin As Decimal = 0

        Try
            ' Only the exact value "K" uses weight times the foreign unit price; any other value,
            ' including an empty string, uses quantity. For example, weight 2.5 at a unit price of
            ' 100 gives 250, which is then rounded to PI_DecimalPlace places.
            If PI_G_TankaFL = "K" Then  '物品単価の場合、重量 * 外貨で求める
                ' PI_KngHsuFl is converted to the rounding kind by its underlying numeric value,
                ' so the two enums must keep matching values.
                decGaiKin = Com07.COM07_RoundDecimal(PI_Jur * PI_GaiTanka, PI_DecimalPlace, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)
            Else
                decGaiKin = Com07.COM07_RoundDecimal(PI_Sur * PI_GaiTanka, PI_DecimalPlace, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)
            End If
            ' The allowed range is 11 integer digits (±99,999,999,999). A quantity of 1,000,000 at
            ' a price of 200,000 gives 2e11, which is out of range and is treated as an overflow.
            If decGaiKin < -99999999999D OrElse 99999999999D < decGaiKin Then bolOverflow = True

        Catch ex As OverflowException   'オーバーフロー例外
            ' This catches a product that exceeds the Decimal range itself, which is raised before
            ' the range check runs.
            bolOverflow = True              'オーバーフロー発生
        Catch exp As System.Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with this class and
            ' method name.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' On overflow the fixed re-entry message replaces any other text and the amount is
            ' forced to 0.
            If bolOverflow = True Then
                decGaiKin = 0
                strErrMsg = "外貨金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、外貨単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                ' Only a warning box is shown. The caller gets no status code, just the value in
                ' PO_GaiKin.
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
        ' Assigned after the Try so the output is written on every path; it is 0 when calculation
        ' failed.
        PO_GaiKin = decGaiKin
    End Sub
    ''==============================================================================
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                 ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl, ByVal PI_Zeirit As Integer, _
                                 ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal)
        '単、赤の行別データの行別消費税の自動計算を行う。

        Dim strErrMsg As String = ""    '異常系メッセージ設定域
        Dim bolOverflow As Boolean = False
        Dim decZei As Decimal = 0
        Dim decZeioff As Decimal = 0

        Try
            ' The tax processing flag picks the mode: DenUti uses Com07_Zeikbn.Uti, the three Soto
            ' flags use Com07_Zeikbn.Soto, and every other flag leaves the line untaxed.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), decZeioff, decZei)
                Case FKDef.genmTaxProcFl.SeiqSoto, _
                     FKDef.genmTaxProcFl.DenSoto, _
                     FKDef.genmTaxProcFl.DenMeisaiSoto
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), decZeioff, decZei)
                Case Else
                    ' For an untaxed line, the tax-excluded amount is the input amount unchanged
                    ' and the tax is 0.
                    decZeioff = PI_Kin
                    decZei = 0
            End Select

            ' The tax and the tax-excluded amount are checked against the same 11-digit bound used
            ' for the foreign amount.
            If decZei < -99999999999D OrElse 99999999999D < decZei OrElse decZeioff < -99999999999D OrElse 99999999999D < decZeioff Then bolOverflow = True

        Catch ex As OverflowException   'オーバーフロー例外
            bolOverflow = True              'オーバーフロー発生
        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If bolOverflow = True Then
                ' Both outputs are zeroed together so a caller never receives a tax that does not
                ' match its amount.
                decZei = 0
                decZeioff = 0
                strErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf & "数量、単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
        ' Both outputs are assigned after the Try, so they are written on every path.
        PO_Zei = decZei
        PO_Zeioff = decZeioff
    End Sub
    ''==============================================================================
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, ByVal PI_Sur As Decimal, ByRef PO_Jur As Decimal)
        '単価重量、数量に対する重量の自動計算を行う。

        Dim strErrMsg As String = ""    '異常系メッセージ設定域
        Dim bolOverflow As Boolean = False
        Dim decJur As Decimal = 0

        Try
            ' Weight is quantity times unit weight, rounded to FK01.gKetaJUR_SYOSU_CALC places
            ' with the UpDown kind. The last argument is False here, whereas the foreign amount
            ' passes True.
            decJur = Com07.COM07_RoundDecimal(PI_Sur * PI_TaniJur, FK01.gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)
            ' Weight has a tighter bound of ±9,999,999. For example, 5,000 × 2,500 = 12,500,000
            ' counts as an overflow, yields 0 and shows the re-entry message.
            If decJur < -9999999D OrElse 9999999D < decJur Then bolOverflow = True

        Catch ex As OverflowException   'オーバーフロー例外
            bolOverflow = True              'オーバーフロー発生
        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If bolOverflow = True Then
                decJur = 0
                strErrMsg = "重量の自動計算でオーバーフローしました。" & vbCrLf & "数量、単位重量を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
        PO_Jur = decJur
    End Sub

#End Region

#Region "データ操作（Insert/Update/Delete)"
    'データ追加処理
    Private Sub SubDataInsert()
        Dim strErrMsg As String = ""                                    '異常系メッセージ設定域
        Dim ctlErr As Control = Nothing                                 'フォーカス制御有エラー発生コントロール退避域
        Dim nErrRow As Integer = -1                                     'フォーカス制御有エラー発生行番号退避域
        Dim nErrCol As Integer = -1                                     'フォーカス制御有エラー発生列番号退避域
        ' Becomes True only after RunWorkerAsync returns. Finally uses it to decide whether the
        ' worker or this method must report the outcome.
        Dim bolBgBegin As Boolean = False

        Try
            ' Reset on every save so a value left from an earlier save is not reused when the
            ' checkbox is off or permission is missing.
            m_nSokudenType = enmSokudenType.None

            ' Commits an edit still open in the grid, so the read below sees the latest cell
            ' value.
            CellUpdateFromEditor(btnF5)     '最後に編集された画面イベントが実行されていない場合に変更されたデータを先に確定
            Me.Enabled = False
            FK01_WriteOpeLog("追加", "仕入先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            ' Each step returns nonzero on failure and leaves strErrMsg set. ErrCheck_2 also fills
            ' the control, row and column for focus. Exit Try jumps straight to the Finally error
            ' path.
            If Me.ReadSpdToList(strErrMsg) <> 0 Then Exit Try
            If Me.ErrCheck_2(ctlErr, nErrRow, nErrCol, strErrMsg) <> 0 Then Exit Try

            If ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Try
            If UpdateBdList(strErrMsg) <> 0 Then Exit Try

            ' The type is set only when the checkbox is ticked. A supplier flagged Soto gets
            ' GaiLstHtu; any other supplier gets ChuLst only if FK01_Kengen_CanUse allows
            ' m_nKyokaKbn_ChuLst, and otherwise stays None.
            If chkSokuden_Htu.Checked = True Then
                If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then       '外貨で速電データ作成対象の場合
                    m_nSokudenType = enmSokudenType.GaiLstHtu
                Else
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_ChuLst) = True Then
                        m_nSokudenType = enmSokudenType.ChuLst
                    End If
                End If
            End If

            ' Initialize clears the shared block first. JyuDoujiHtu mode gets its own insert task
            ' type, and every other mode uses DataInsert.
            With m_BgKousin
                .Initialize()
                Select Case m_Mode
                    Case MyMode.JyuDoujiHtu '受注同時発注入力からはこっち
                        .TaskType = bgKousinType.DataInsert_JyuDoujiHtu
                    Case Else
                        .TaskType = bgKousinType.DataInsert
                End Select
                ' The maintenance timestamp comes from the server clock once, before the worker
                ' starts.
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            ' If the worker is already busy, RunWorkerAsync throws InvalidOperationException. That
            ' lands in the Catch below and is reported through Finally.
            bgwKousin.RunWorkerAsync()

            bolBgBegin = True

        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Rebuilds m_BgKousin as the worker would, with the same task type, an Err result, the
            ' message and the focus target. SubAfterKousinBtn is then called synchronously.
            If bolBgBegin = False Then
                With m_BgKousin
                    .Initialize()
                    Select Case m_Mode
                        Case MyMode.JyuDoujiHtu '受注同時発注入力からはこっち
                            .TaskType = bgKousinType.DataInsert_JyuDoujiHtu
                        Case Else
                            .TaskType = bgKousinType.DataInsert
                    End Select
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = ctlErr
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '更新処理
    Private Sub SubDataUpdate()
        Dim strErrMsg As String = ""                                    '異常系メッセージ設定域
        Dim ctlErr As Control = Nothing                                 'フォーカス制御有エラー発生コントロール退避域
        Dim nErrRow As Integer = -1                                     'フォーカス制御有エラー発生行番号退避域
        Dim nErrCol As Integer = -1                                     'フォーカス制御有エラー発生列番号退避域
        Dim bolBgBegin As Boolean = False                               'BackgroundWorker起動完了フラグ（FALSE:失敗、TRUE:成功）

        Try
            m_nSokudenType = enmSokudenType.None

            CellUpdateFromEditor(btnF5)     '最後に編集された画面イベントが実行されていない場合に変更されたデータを先に確定
            Me.Enabled = False

            ' Unlike insert, the operation log here is written only after grid reading and
            ' validation succeed.
            If Me.ReadSpdToList(strErrMsg) <> 0 Then Exit Try
            If Me.ErrCheck_2(ctlErr, nErrRow, nErrCol, strErrMsg) <> 0 Then Exit Try
            FK01_WriteOpeLog("修正", "発注No: " & txtHtuNo.Text & ", 仕入先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            If ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Try
            If UpdateBdList(strErrMsg) <> 0 Then Exit Try

            If chkSokuden_Htu.Checked = True Then
                If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then       '外貨で速電データ作成対象の場合
                    m_nSokudenType = enmSokudenType.GaiLstHtu
                Else
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_ChuLst) = True Then
                        m_nSokudenType = enmSokudenType.ChuLst
                    End If
                End If
            End If

            With m_BgKousin
                .Initialize()
                ' Update uses a single task type whatever the mode.
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()

            bolBgBegin = True

        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If bolBgBegin = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = ctlErr
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '削除処理 
    Private Sub SubDataDelete()
        Dim strErrMsg As String = ""                                    '異常系メッセージ設定域
        Dim strMst As String = ""                                       'メッセージ編集域
        Dim ctlErr As Control = Nothing                                 'フォーカス制御有エラー発生コントロール退避域
        Dim nErrRow As Integer = -1                                     'フォーカス制御有エラー発生行番号退避域
        Dim nErrCol As Integer = -1                                     'フォーカス制御有エラー発生列番号退避域
        Dim bolBgBegin As Boolean = False                               'BackgroundWorker起動完了フラグ（FALSE:失敗、TRUE:成功）

        Try
            m_nSokudenType = enmSokudenType.None

            ' Delete reads no grid data and runs no validation; it works from m_HtuOld as loaded.
            Me.Enabled = False
            FK01_WriteOpeLog("削除", "発注No: " & txtHtuNo.Text & ", 仕入先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            ' The delete instruction is set on m_HtuOld before the user confirms.
            m_HtuOld.KousinSiji = CLS_D21_Htu.enmKouSiji.Del
            ' A warning is added in front of the question when either issuance flag on the stored
            ' record equals 1.
            If m_HtuOld.DENHA_FL = 1 OrElse m_HtuOld.DENHA_GAI_FL = 1 Then
                strMst &= "注文書発行済みですので、通常は削除すべきではありません。" & vbCrLf & vbCrLf
            End If

            ' The default button is No (Button2). Any answer other than Yes exits with an empty
            ' message, so Finally still calls SubAfterKousinBtn with an Err result and a blank
            ' ErrMsg.
            If MessageBox.Show(strMst & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()

            bolBgBegin = True

        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If bolBgBegin = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = ctlErr
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '更新処理呼出前のデータコピー等
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after every field is copied, so an early exit or an
        ' exception returns -255.
        Dim intResult As Integer = -255
        Dim nRet As Integer

        Try
            PO_ErrMsg = ""

            With m_HtuNew
                .KAISYA_CD = FK01.gstrKaiCd
                .JDATA_NO = m_Target.JDATA_NO
                .JYU_NO = txtJyuNo.Text

                ' The settlement date is derived from the entered order date. Only return code
                ' -100 gets an explanatory message; any other nonzero code returns -255 with an
                ' empty message.
                nRet = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If nRet <> 0 Then
                    If nRet = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "発注日に入力することはできません。"
                    End If
                    Exit Try
                End If
                .DEN_YMD = txtDenYmd.Text
                .NOUKI_YMD = txtNoukiYmd.Text
                .TIKU_CD = txtTikuCd.Text
                .SIRSK_CD = txtSirskCd.Text
                .SIRSK_NM1 = txtSirskNm1.Text
                .SIRSK_NM2 = txtSirskNm2.Text
                .GOTANTOU = txtGotantou.Text
                ' Flags, currency and some text come from m_Target, m_Tanto and m_Sirsk rather
                ' than from screen controls, so those must be loaded before saving.
                .GENKAKE_FL = m_Target.GENKAKE_FL
                .TAX_PROC_FL = m_Target.TAX_PROC_FL
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .KENMEI = txtKenmei.Text
                .CHOKUSO_CD = txtChokusoCd.Text
                .CHOKUSO_NM1 = txtChokusoNm1.Text
                .CHOKUSO_NM2 = txtChokusoNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .ADR3 = txtAdr3.Text
                .ADR4 = txtAdr4.Text
                .TELNO = txtTelNo.Text
                .FAXNO = txtFaxNo.Text
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                .TUKA_CD = m_Target.TUKA_CD
                .RATE = CType(txtRate.Value, Decimal)
                .SHIP_VIA = m_Target.SHIP_VIA
                .MEMO = m_Target.MEMO

                'WEB-REPORT選択時は次の処理実行
                If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    ' With the web-report option on and the upload box checked, only the file name
                    ' is kept; for example, "C:\a\b.pdf" is stored as "b.pdf". In all other cases
                    ' the trimmed full path is stored.
                    If chkDenchoUpload.Checked Then
                        .FILE_PATH = System.IO.Path.GetFileName(lblFilePath.Text.Trim)
                    Else
                        .FILE_PATH = lblFilePath.Text.Trim
                    End If
                Else
                    .FILE_PATH = lblFilePath.Text.Trim
                End If

                '発行関連項目
                .DENHA_FL = 0
                ' Both issuance flags are reset to 0 on every insert and update.
                .DENHA_GAI_FL = 0
                .INPMAN = FK01.gstrInpMan
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL

                '発注一覧からの呼出時に必要な項目
                .TIKU_NM = lblTikuNm.Text
                .SIRSK_RM = m_Sirsk.RM
                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = lblJigyouRm.Text

                ' Add_2 and JyuDoujiHtu take the number from the textbox with record number 0 and
                ' the Add instruction. Edit_2 keeps the old keys with the Upd instruction. Any
                ' other mode leaves these three fields as they were.
                Select Case m_Mode
                    Case MyMode.Add_2, MyMode.JyuDoujiHtu
                        .HDATA_NO = 0
                        .HTU_NO = txtHtuNo.Text
                        .KousinSiji = CLS_D21_Htu.enmKouSiji.Add
                    Case MyMode.Edit_2
                        .HDATA_NO = m_HtuOld.HDATA_NO
                        .HTU_NO = m_HtuOld.HTU_NO
                        .KousinSiji = CLS_D21_Htu.enmKouSiji.Upd
                End Select
            End With
            intResult = 0

        Catch exp As System.Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return intResult
    End Function

#End Region


End Class
