' Shows one entry of the revision history list m_Rireki, picked by the index m_nRirekiPos, and
' lets the user step through the entries. SubMoveBtnSyori moves the index and calls RefreshRireki.
' RefreshRireki fills the header labels, hands the detail lines to SetSpdFromList, then fills the
' totals and footer. SetSpdFromList first has SpdResizeRowCount rebuild the grid rows, then writes
' each detail line across m_SpdInfo.DanSuu grid rows, placing each field at the row offset and
' column given by m_SpdInfo.Fld. Each function returns 0 on success and -255 on failure, with the
' reason in its ByRef message string.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 選択履歴に従った画面クリア処理
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step completes and reaches the assignment of 0. An
        ' early Exit Try or an exception therefore leaves the failure value for the caller to
        ' test.
        Dim wRet As Integer = -255
        Try

            ' The message is cleared first so that an empty string means success. SubMoveBtnSyori
            ' depends on this, because it only shows a message box when the text is non-empty.
            PO_ErrMsg = ""

            '＜ヘッダー＞
            With m_Rireki(m_nRirekiPos)

                ' The relay label is shown only when the flag equals Ari. Every other value hides
                ' it.
                Me.lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)
                Me.lblTokskNm1.Text = .TOKSK_NM1
                Me.lblTokskNm2.Text = .TOKSK_NM2
                SetZeiKbnText(.TAX_PROC_FL)
                Me.lblDenYmd.Text = ToYMDFormat(.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD)

                ' Any state other than Sittyu or KariMitumori falls through to the Mit radio
                ' button.
                Select Case .MIT_STATE
                    Case FKDef.genmMitState.Sittyu
                        Me.radMitState_Sit.Checked = True
                    Case FKDef.genmMitState.KariMitumori
                        Me.radMitState_KariMit.Checked = True
                    Case Else
                        Me.radMitState_Mit.Checked = True
                End Select

                Me.lblJyuKakudo.Text = .JYU_KAKUDO
                Me.lblTikuCd.Text = .TIKU_CD
                Me.lblTikuNm.Text = .TIKU_NM
                Me.lblTanCd.Text = .TAN_CD
                Me.lblTanRm.Text = .TAN_RM
                Me.lblJigyouRm.Text = .JIGYOU_RM

                Me.lblNounyuCd.Text = .NOUNYU_CD
                Me.lblNounyuNm1.Text = .NOUNYU_NM1
                Me.lblNounyuNm2.Text = .NOUNYU_NM2
                Me.lblPostNo.Text = .POST_NO
                Me.lblAdr1.Text = .ADR1
                Me.lblAdr2.Text = .ADR2
                Me.lblAdr3.Text = .ADR3
                Me.lblAdr4.Text = .ADR4
                Me.lblTelNo.Text = .TELNO
                Me.lblFaxNo.Text = .FAXNO
                Me.lblNounyuGotantou.Text = .NOUNYU_GOTANTOU
                Me.lblGotantou.Text = .GOTANTOU
                Me.lblKenmei.Text = .KENMEI

                Me.lblNounyuKigenCd.Text = .NOUNYUKIGEN_CD
                Me.lblNounyuKigenNm.Text = .NOUNYUKIGEN_NM
                Me.lblTorihikiCd.Text = .TORIHIKI_CD
                Me.lblTorihikiNm.Text = .TORIHIKI_NM
                Me.lblNounyuBasyoCd.Text = .NOUNYUBASYO_CD
                Me.lblNounyuBasyoNm.Text = .NOUNYUBASYO_NM
                Me.lblYukoKigenCd.Text = .YUKOKIGEN_CD
                Me.lblYukoKigenNm.Text = .YUKOKIGEN_NM
                Me.lblTekiCd.Text = .TEKI_CD
                Me.lblTekiNm1.Text = .TEKI_NM1
                Me.lblTekiNm2.Text = .TEKI_NM2
                Me.lblTukaCd.Text = .TUKA_CD
                SetNumericLabelText(Me.lblRate, .RATE)
                ' The globals g_sShipVia and g_sVessel are set along with the labels, so they
                ' always hold the values of whichever history entry is currently displayed.
                g_sShipVia = .SHIP_VIA
                Me.lblShipVia.Text = .SHIP_VIA
                g_sVessel = .VESSEL_NAME
                Me.lblVesselNameTitle.Text = .VESSEL_NAME_TITLE
                Me.lblVesselName.Text = .VESSEL_NAME

                g_sMemo = .MEMO
                ' A memo that holds only whitespace counts as empty, so the button shows the
                ' "none" text and colour.
                If .MEMO.Trim() = "" Then
                    Me.btnMemo.Text = "メモ 無"
                    Me.btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    Me.btnMemo.Text = "メモ 有"
                    Me.btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' CR and LF are each replaced by a space to keep the label on one line. A CRLF
                ' pair therefore becomes two spaces, so "A" CRLF "B" displays as "A  B".
                Me.lblMemo.Text = .MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")

            End With
            '＜明細＞
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, m_Rireki(m_nRirekiPos).TUKA_CD, PO_ErrMsg) <> 0 Then
                ' If the grid fails to fill, the totals and footer are skipped. PO_ErrMsg keeps
                ' the grid's message, and -255 is returned.
                Exit Try
            End If

            '＜合計欄＞
            With m_Rireki(m_nRirekiPos)

                ' The totals come from sums already stored on the history entry. None of them is
                ' recomputed from the grid rows.
                SetNumericLabelText(Me.lblArariGak, .ArariGak)
                SetNumericLabelText(Me.lblArariRitu, .ArariRit)

                SetNumericLabelText(Me.lblInpKinSum, .KIN_Sum)          '金額
                SetNumericLabelText(Me.lblNebikiSum, .NEBIKI_Sum)       '値引

                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto, FKDef.genmTaxProcFl.DenSoto
                        ' The tax-excluded subtotal is shown only for the two outer-tax modes. It
                        ' is computed as KIN_Sum plus NEBIKI_Sum, so the discount lowers it only
                        ' when stored as a negative number; for example, 10000 and -500 give 9500.
                        SetNumericLabelText(lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum) '②税抜計
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True
                    Case Else
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False
                End Select

                SetNumericLabelText(Me.lblZeiSum, .ZEI_Denpyo)     '消費税 計

                ' The tax total's title depends on the tax mode: the outer-tax text for both outer
                ' modes, the inner-tax text for DenUti, and hidden for any other mode.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto, FKDef.genmTaxProcFl.DenSoto
                        With Me.lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        Me.lblZeiSum.Visible = True
                    Case FKDef.genmTaxProcFl.DenUti
                        With Me.lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        Me.lblZeiSum.Visible = True
                    Case Else
                        With Me.lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        Me.lblZeiSum.Visible = False
                End Select

                Me.SetNumericLabelText(Me.lblGokeiKin, .GokeiKin)
                Me.SetNumericLabelText(Me.lblGokeiGaika, .Gaika_Sum)

            End With

            '＜フッダー＞
            Me.lblRirekiPos.Text = CStr(m_nRirekiPos + 1)

            Me.lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            ' Only the first 19 characters of MNT_YMD are shown. A shorter string makes Substring
            ' throw, which ends in the Catch and returns -255.
            Me.lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD.Substring(0, 19)

            With Me.lblLogFl
                ' LOG_FL selects both the label text and its colour. An unrecognised value shows
                ' the unknown marker in black.
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = System.Drawing.Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = System.Drawing.Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = System.Drawing.Color.Red
                    ' A log flag of Cur marks the live record rather than a logged revision.
                    Case FKDef.genmLogKbn.Cur
                        .Text = "現在"
                        .ForeColor = System.Drawing.Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = System.Drawing.Color.Black
                End Select
            End With

            ' Bold buttons mark the directions that can still be taken. These tests match the
            ' bounds in SubMoveBtnSyori; for example, with three entries at position 0, First and
            ' Previous are plain while Next and Last are bold.
            If m_nRirekiPos > 0 Then
                Me.btnMoveFirst.Font = m_fntBold
                Me.btnMovePrevious.Font = m_fntBold
            Else
                Me.btnMoveFirst.Font = m_fntUnBold
                Me.btnMovePrevious.Font = m_fntUnBold
            End If
            If m_nRirekiPos < (m_Rireki.Count - 1) Then
                Me.btnMoveLast.Font = m_fntBold
                Me.btnMoveNext.Font = m_fntBold
            Else
                Me.btnMoveLast.Font = m_fntUnBold
                Me.btnMoveNext.Font = m_fntUnBold
            End If

            Me.lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            Me.lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM


            wRet = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method. The message therefore names
            ' this function and its class, not the frame where the exception started.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return wRet

    End Function

    ''' <summary>
    ''' Writes each detail line of PI_Bd into spd1_Main. A line's decimal places come from the
    ''' currency PI_TukaCd, and some cells are filled only when the matching option switch is set.
    ''' </summary>
    Private Function SetSpdFromList(
                PI_Bd As List(Of typBd),
                PI_TukaCd As String,
                ByRef PO_ErrMsg As String) As Integer


        Dim wRet As Integer = -255
        Dim lTuka_idx As Integer = -1
        Dim iTankaKeta As Integer = 0
        Dim iKinKeta As Integer = 0
        Dim iDanTop As Integer

        Try
            PO_ErrMsg = ""

            ' If the currency code is not found, the index stays negative and both decimal counts
            ' remain 0.
            lTuka_idx = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PI_TukaCd)
            If lTuka_idx >= 0 Then
                With m_TukaLst(lTuka_idx)
                    iTankaKeta = .TANKA_KETA
                    iKinKeta = .KIN_KETA
                End With
            End If

            ' SpdResizeRowCount sizes the grid from m_Rireki(m_nRirekiPos).Bd, not from PI_Bd. The
            ' caller must pass that same list, as RefreshRireki does, or rows will be missing or
            ' extra.
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            With m_SpdInfo

                For lR As Integer = 0 To PI_Bd.Count - 1

                    ' iDanTop is the first grid row of record lR, and each field sits at iDanTop
                    ' plus its Fld Dan offset. For example, with DanSuu 2, record 3 starts at grid
                    ' row 6.
                    iDanTop = lR * .DanSuu

                    ' The decimal places of the two foreign-currency cells are set before their
                    ' values are written further down. This makes GAI_TANKA and GAI_KIN display
                    ' with the currency's precision.
                    CType(spd1_Main.Cells(iDanTop + .Fld(14).Dan,
                                            .Fld(14).Retu).CellType, CurrencyCellType).DecimalPlaces = iTankaKeta
                    CType(spd1_Main.Cells(iDanTop + .Fld(15).Dan,
                                            .Fld(15).Retu).CellType, CurrencyCellType).DecimalPlaces = iKinKeta

                    ' Only the first grid row of each record gets the line number in its row
                    ' header.
                    Me.spd1_Main.RowHeader.Cells(iDanTop, 0).Value = PI_Bd(lR).LINE_NO

                    ' 行A
                    SpdComm.SetCellValue_Boolean(spd1_Main,
                                iDanTop + .Fld(0).Dan,
                                .Fld(0).Retu,
                                PI_Bd(lR).LOSS_FL = FKDef.genmMitLossFl.Sittyu)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(1).Dan,
                                .Fld(1).Retu,
                                PI_Bd(lR).DENKU_RM)

                    SpdComm.SetCellValue_Boolean(spd1_Main,
                                iDanTop + .Fld(2).Dan,
                                .Fld(2).Retu,
                                PI_Bd(lR).JYU_SUMI_FL = FKDef.genmJyuSumiFl.JyutyuZumi)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(3).Dan,
                                .Fld(3).Retu,
                                PI_Bd(lR).HIN_CD)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(4).Dan,
                                .Fld(4).Retu,
                                PI_Bd(lR).HIN_NM1)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(5).Dan,
                                .Fld(5).Retu,
                                PI_Bd(lR).KIKAKU)

                    ' The per-case quantity and case count are written only when this option is
                    ' enabled. Otherwise those cells keep whatever AddNewRow gave them.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_Decimal(spd1_Main,
                                    iDanTop + .Fld(8).Dan,
                                    .Fld(8).Retu,
                                    PI_Bd(lR).IRI_SUR)

                        SpdComm.SetCellValue_Decimal(spd1_Main,
                                    iDanTop + .Fld(9).Dan,
                                    .Fld(9).Retu,
                                    PI_Bd(lR).CASE_SUR)
                    End If

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(6).Dan,
                                .Fld(6).Retu,
                                PI_Bd(lR).G_TANKA_FL)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(7).Dan,
                                .Fld(7).Retu,
                                PI_Bd(lR).TANKA_FL)

                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(11).Dan,
                                .Fld(11).Retu,
                                PI_Bd(lR).JUR)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(12).Dan,
                                .Fld(12).Retu,
                                PI_Bd(lR).JUR_TANI_NM)

                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(10).Dan,
                                .Fld(10).Retu,
                                PI_Bd(lR).SUR)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(13).Dan,
                                .Fld(13).Retu,
                                PI_Bd(lR).TANI_NM)

                    '④原単価
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(16).Dan,
                                .Fld(16).Retu,
                                PI_Bd(lR).GENTANKA)

                    '⑤原税抜単価
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(17).Dan,
                                .Fld(17).Retu,
                                PI_Bd(lR).GEN_ZEIOFF)

                    '単価
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(18).Dan,
                                .Fld(18).Retu,
                                PI_Bd(lR).TANKA)

                    '金額
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(19).Dan,
                                .Fld(19).Retu,
                                PI_Bd(lR).KIN)

                    '外貨単価
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(14).Dan,
                                .Fld(14).Retu,
                                PI_Bd(lR).GAI_TANKA)

                    '外貨金額
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                iDanTop + .Fld(15).Dan,
                                .Fld(15).Retu,
                                PI_Bd(lR).GAI_KIN)


                    ' The warehouse code and name are filled only when the warehouse option is
                    ' enabled.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_String(spd1_Main,
                                    iDanTop + .Fld(26).Dan,
                                    .Fld(26).Retu,
                                    PI_Bd(lR).SOUKO_CD)

                        SpdComm.SetCellValue_String(spd1_Main,
                                    iDanTop + .Fld(27).Dan,
                                    .Fld(27).Retu,
                                    PI_Bd(lR).SOUKO_RM)
                    End If

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(24).Dan,
                                .Fld(24).Retu,
                                PI_Bd(lR).SIRSK_CD)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(25).Dan,
                                .Fld(25).Retu,
                                PI_Bd(lR).SIRSK_RM)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(20).Dan,
                                .Fld(20).Retu,
                                PI_Bd(lR).BIKOU)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(21).Dan,
                                .Fld(21).Retu,
                                PI_Bd(lR).BIKOU2)

                    SpdComm.SetCellValue_String(spd1_Main,
                                iDanTop + .Fld(23).Dan,
                                .Fld(23).Retu,
                                PI_Bd(lR).KAZEI_RM)

                    ' Any nonzero CHECK_MK shows as checked.
                    SpdComm.SetCellValue_Boolean(spd1_Main,
                                iDanTop + .Fld(22).Dan,
                                .Fld(22).Retu,
                                (PI_Bd(lR).CHECK_MK <> 0))

                    ' Rows whose DENKU_CD is "C91" get blue text across all DanSuu rows and every
                    ' displayed column. Other rows are set back to black.
                    If PI_Bd(lR).DENKU_CD = "C91" Then
                        spd1_Main.Cells(iDanTop, 0, iDanTop + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    Else
                        spd1_Main.Cells(iDanTop, 0, iDanTop + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If

                    ' For lost lines, the first two grid rows of the record are painted with the
                    ' loss colour. This overrides the alternating colours set in
                    ' SpdResizeRowCount.
                    If PI_Bd(lR).LOSS_FL = FKDef.genmMitLossFl.Sittyu Then
                        With spd1_Main
                            .Cells(iDanTop, 0, iDanTop, m_SpdInfo.ColCnt_Dsp - 1).BackColor = SpdComm.spdLossRowBackColor
                            .Cells(iDanTop + 1, 0, iDanTop + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = SpdComm.spdLossRowBackColor
                        End With
                    End If
                Next


            End With


            wRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return wRet

    End Function

    ''' <summary>データ件数に応じてスプレッドの行数を調整する</summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        Dim wRet As Integer = -255
        Dim iCurCnt As Integer
        Dim iNewCnt As Integer
        Dim lLoop As Integer

        Try

            PO_ErrMsg = ""

            ' The row count is set to zero first, so iCurCnt reads back as 0. Every refresh then
            ' rebuilds all rows through AddNewRow, which drops colours and cell settings left by
            ' the previously shown entry.
            spd1_Main.RowCount = 0

            iCurCnt = spd1_Main.RowCount
            '＜明細エリアスプレッド＞
            iNewCnt = m_Rireki(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            If iCurCnt > iNewCnt Then
                '行数を減らす
                Me.spd1_Main.RowCount = iNewCnt
            ElseIf iCurCnt < iNewCnt Then
                '行数を増やす
                lLoop = iCurCnt
                Do While lLoop < iNewCnt
                    ' Each pass adds a record's rows starting at lLoop. It then colours that row
                    ' with the upper colour and the next row with the lower colour.
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, lLoop, SpdComm2.cellBorderType.Meisai_Top)
                    ' 行別背景色
                    With spd1_Main
                        .Cells(lLoop, 0, lLoop, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(lLoop + 1, 0, lLoop + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' Progress is read back from RowCount, so each pass advances by however many
                    ' rows AddNewRow added. The loop ends only because that call raises RowCount.
                    lLoop = Me.spd1_Main.RowCount
                Loop
            End If


            wRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return wRet

    End Function

    ''' <summary>
    ''' 移動ボタンクリック時処理(Private)
    ''' </summary>
    ''' <param name="PI_Button">クリックされた移動ボタン</param>
    Private Sub SubMoveBtnSyori(PI_Button As Button)

        Dim sErrMsg As String = ""

        Try

            ' The clicked button is matched by its control Name. At a boundary the click beeps and
            ' exits before any redraw, so the display does not change.
            Select Case PI_Button.Name
                Case btnMoveFirst.Name          '先頭
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        ' Exit Sub inside the Try still runs the Finally block. Since sErrMsg is
                        ' still empty there, no message box appears.
                        Exit Sub
                    End If

                Case btnMovePrevious.Name       '前
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveNext.Name           '次
                    If m_nRirekiPos < (m_Rireki.Count - 1) Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveLast.Name           '最後
                    If m_nRirekiPos < (m_Rireki.Count - 1) Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                ' A button that is not one of the four movers leaves the position and the display
                ' unchanged.
                Case Else
                    Exit Sub

            End Select

            ' The integer result is not checked. Any failure reaches the user only through
            ' sErrMsg, which the Finally block shows when it is non-empty.
            RefreshRireki(sErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Both error paths end here, whether the message came from RefreshRireki or from this
            ' method's own Catch, and each produces a single message box.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
