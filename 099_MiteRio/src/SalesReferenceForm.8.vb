' Fills the read-only labels of a sales reference screen from one history entry,
' m_Rireki(m_nRirekiPos), and builds the row list for a slip-number lookup dialog. RefreshRireki
' is the main path: it reads the current entry and copies header fields to labels. It calls
' SetZeiKbnText for the tax-category caption and SetSpdFromList for the detail grid, then
' SetNumericLabelText for each amount. SetNumericLabelText relies on the same
' m_Rireki/m_nRirekiPos position and on _currencyList to choose decimal places, so the position
' must be valid before any refresh. ShowSansyoForDenNo is independent of that state and only turns
' a list of sales records into rows for FK05.ShowSansyo.
Option Explicit On

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001


    '----------------------------------------------------------------------
    '入力ラベル系
    '----------------------------------------------------------------------
#Region "入力ラベル系"
    ''' <summary>
    ''' 数値ラベル書式設定
    ''' </summary>
    ''' <param name="PI_Label"></param>
    ''' <param name="PI_Value"></param>
    ''' <remarks></remarks>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)
        ' Stays -1 unless the foreign-currency total label is being formatted, the only case that
        ' needs a currency lookup.
        Dim l_nTukaCdIdx As Integer = -1

        ' A missing label is ignored silently, leaving no colour or text change.
        If (PI_Label Is Nothing) Then Return

        With PI_Label

            ' AndAlso keeps the Decimal conversion from running on non-numeric input. Negative
            ' numbers turn red, and everything else, including non-numeric values, turns black.
            If (IsNumeric(PI_Value) = True) AndAlso (CType(PI_Value, Decimal) < 0) Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' Cleared first so a non-numeric value leaves the label empty instead of showing the
            ' previous entry's figure.
            .Text = ""

            If (IsNumeric(PI_Value) = True) Then

                ' The format is picked by matching the label's Name against the known labels, so a
                ' renamed control falls through to the plain integer format.
                Select Case PI_Label.Name
                    Case lblArariRitu.Name
                        ' The gross-margin rate is converted to a whole number before the percent
                        ' sign is appended, e.g. 12.4 shows as "12%".
                        .Text = CType(PI_Value, Integer) & "%"

                    Case lblRate.Name
                        ' The exchange rate always shows four decimals, e.g. 1.5 becomes "1.5000".
                        .Text = Format(CType(PI_Value, Decimal), "#0.0000")

                    Case lblGokeiGaika.Name
                        ' Decimal places come from the currency of the current history entry, so
                        ' m_nRirekiPos must already point at a valid entry.
                        l_nTukaCdIdx = FK25_GetTukaIdx(_currencyList, m_Rireki(m_nRirekiPos).TUKA_CD)
                        If (_currencyList(l_nTukaCdIdx).KIN_KETA = 0) Then
                            .Text = Format(CType(PI_Value, Decimal), "#,##0")
                        Else
                            ' The decimal part gets KIN_KETA zeros, e.g. KIN_KETA 2 builds
                            ' "#,##0.00" and 1234.5 shows as "1,234.50".
                            .Text = Format(CType(PI_Value, Decimal), "#,##0." & New String("0"c, _currencyList(l_nTukaCdIdx).KIN_KETA))
                        End If

                    Case Else
                        ' All other amounts are grouped integers, e.g. 1234 shows as "1,234".
                        .Text = Format(CType(PI_Value, Decimal), "#,##0")
                End Select
            End If
        End With

    End Sub

    ''' <summary>
    ''' 税区分ラベル設定
    ''' </summary>
    ''' <param name="PI_GenkakeFl">現掛区分</param>
    ''' <param name="PI_TaxProcFl">税処理区分</param>
    ''' <remarks></remarks>
    Private Sub SetZeiKbnText(PI_GenkakeFl As FKDef.genmGenKakeFl,
                              PI_TaxProcFl As FKDef.genmTaxProcFl)
        Dim l_sBuf As String = ""

        ' The caption is built in two halves joined by "－", e.g. Kake with DenSoto gives
        ' "掛売上－伝票毎－外税". An unknown sales type yields six spaces so the tax half still follows.
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                l_sBuf = "掛売上"
            Case FKDef.genmGenKakeFl.Cash
                l_sBuf = "現金売"
            Case FKDef.genmGenKakeFl.Mae
                l_sBuf = "前受売"
            Case Else
                l_sBuf = "      "
        End Select
        l_sBuf &= "－"
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                l_sBuf &= "請求時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                l_sBuf &= "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                l_sBuf &= "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                l_sBuf &= "明細毎－外税"
            ' Any tax processing flag not listed, including unknown ones, is shown as non-taxable.
            Case Else
                l_sBuf &= "不課税"
        End Select

        lblZeiKbn.Text = l_sBuf
    End Sub

    ''' <summary>
    ''' 売上参照
    ''' </summary>
    ''' <param name="PI_DataLst">データ配列</param>
    ''' <param name="PO_SelIdx">選択されたITEM</param>
    ''' <returns>0:選択確定 それ以外:キャンセル</returns>
    ''' <remarks>
    '''   伝票NOのみの表示として変速参照関数を呼び出し
    '''   選択されたITEMをシステムNOと想定し返却する
    ''' </remarks>
    Private Function ShowSansyoForDenNo(PI_DataLst As List(Of FK03Uri.gtypFK03Uri), ByRef PO_SelIdx As Integer) As Integer
        ' Stays -255 unless the dialog confirms a choice, so cancel and errors both return
        ' non-zero.
        Dim l_nRtn As Integer = -255
        Dim l_sErrMsg As String = ""

        Dim l_typStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim l_lstData As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim l_typData As FK05.gtypFK05Data = New FK05.gtypFK05Data

        Try

            ' Reset before the dialog so a caller never sees a stale index when the function fails
            ' early.
            PO_SelIdx = 0

            '表示頁設定
            l_typStyles.Initialize()
            ' The first four columns (data no., delete mark, slip no., sales date) stay fixed
            ' while the rest scroll.
            l_typStyles.FrozenColCnt = 4
            '   頁の列設定
            With l_typStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                ' Width 0 keeps the data number in the row while hiding it from view. Col_5 (order
                ' no.) is hidden through Visible instead.
                .Width = 0
                .Visible = True
            End With
            With l_typStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With l_typStyles.Col_2
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With l_typStyles.Col_3
                .Title = "売上日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With l_typStyles.Col_4
                .Title = "計上"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With l_typStyles.Col_5
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False
            End With
            With l_typStyles.Col_6
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With l_typStyles.Col_7
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With l_typStyles.Col_8
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            '   選択肢作成
            With l_lstData
                .Clear()
                ' One row per input record, in input order. An empty input gives an empty list,
                ' which is still passed to the dialog.
                For ii As Integer = 0 To PI_DataLst.Count - 1
                    '   選択肢作成 - 売上データ1行
                    With l_typData
                        ' The same l_typData variable is reused for every row, so Initialize
                        ' clears the previous record's fields before they are filled again.
                        .Initialize()
                        .Fld_0 = PI_DataLst.Item(ii).DATA_NO                        'データNo
                        ' A filled square marks records whose log flag is Delete. Col_4 uses the
                        ' same pairing for the posted (計上) flag.
                        If (PI_DataLst(ii).LOG_FL = FKDef.genmLogKbn.Delete) Then
                            .Fld_1 = "■"
                        Else
                            .Fld_1 = "□"
                        End If                                                      '削除
                        .Fld_2 = PI_DataLst.Item(ii).DEN_NO                         '伝票No
                        .Fld_3 = PI_DataLst.Item(ii).DEN_YMD                        '売上日
                        ' Only 8-character dates are reformatted to slash form. Any other length
                        ' is shown as stored.
                        If .Fld_3.Length = 8 Then .Fld_3 = ToYMDFormat(.Fld_3, FORMAT_DATE_TYPE.SLASH_YMD)
                        If (PI_DataLst(ii).KEIJO_FL = FKDef.genmKeijoFl.Sumi) Then
                            .Fld_4 = "■"
                        Else
                            .Fld_4 = "□"
                        End If                                                      '計上
                        .Fld_5 = PI_DataLst.Item(ii).JYU_NO                         '受注No
                        .Fld_6 = PI_DataLst.Item(ii).KENMEI                         '件名
                        .Fld_7 = PI_DataLst.Item(ii).TOKSK_NM1                      '得意先名１
                        .Fld_8 = PI_DataLst.Item(ii).NOUNYU_NM1                     '納入先名
                    End With

                    .Add(l_typData)
                Next
            End With

            '   照会画面起動
            If (FK05.ShowSansyo(Me, "伝票No", l_typStyles, l_lstData, PO_SelIdx) <> 0) Then GoTo FuncEnd

            l_nRtn = 0

' The label sits inside the Try so the GoTo above can skip to the end without leaving the block.
FuncEnd:
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this form's type and method. It is
            ' shown once in Finally, only when an exception filled it.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            l_sErrMsg = ex.Message & vbCrLf & vbCrLf &
                          sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                          sf.GetMethod().Name
        Finally
            If l_sErrMsg <> "" Then
                MessageBox.Show(l_sErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return l_nRtn
    End Function

    ''' <summary>
    ''' 画面上の内容を更新
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 それ以外:異常</returns>
    ''' <remarks></remarks>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every label and the grid are refreshed. Exceptions and grid
        ' failures return -255 with PO_ErrMsg set.
        Dim l_nRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Every value below comes from the entry at m_nRirekiPos, so the caller must set a
            ' position inside m_Rireki before calling.
            With m_Rireki(m_nRirekiPos)
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                ' Any non-zero posted flag checks the box.
                chkKeijoFl.Checked = CBool(.KEIJO_FL)
                ' For the Syu closing type, dates are shown with a culture-formatted weekday in
                ' parentheses. Other types show the plain slash date.
                If (m_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu) Then
                    Dim l_dateBuf As DateTime = Com06_ToDate(.DEN_YMD, DATESTR_TYPE.YMD)
                    lblDenYmd.Text = l_dateBuf.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & l_dateBuf.ToString("(ddd)")
                Else
                    lblDenYmd.Text = ToYMDFormat(.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                If (m_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu) Then
                    ' SIME_YMD passes through Com06_99toDD before it is converted or formatted, in
                    ' both branches.
                    Dim l_dateBuf As DateTime = Com06_ToDate(Com06_99toDD(.SIME_YMD), DATESTR_TYPE.YMD)
                    lblSimeYmd.Text = l_dateBuf.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & l_dateBuf.ToString("(ddd)")
                Else
                    lblSimeYmd.Text = ToYMDFormat(Com06_99toDD(.SIME_YMD), FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                ' A blank delivery date is left empty instead of being converted, which would fail
                ' on an empty string.
                If (Trim(.HAIT_YMD) = "") Then
                    lblHaitYmd.Text = ""
                Else
                    Dim l_dateBuf As DateTime = Com06_ToDate(.HAIT_YMD, DATESTR_TYPE.YMD)
                    lblHaitYmd.Text = l_dateBuf.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & l_dateBuf.ToString("(ddd)")
                End If
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM

                lblJigyouRm.Text = .JIGYOU_RM
                lblGotantou.Text = .GOTANTOU

                lblNounyuCd.Text = .NOUNYU_CD
                lblNounyuNm1.Text = .NOUNYU_NM1
                lblNounyuNm2.Text = .NOUNYU_NM2
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblAdr3.Text = .ADR3
                lblAdr4.Text = .ADR4
                lblTelNo.Text = .TELNO
                lblFaxNo.Text = .FAXNO
                lblNounyuGotantou.Text = .NOUNYU_GOTANTOU

                lblTikuCd.Text = .TIKU_CD
                lblTikuNm.Text = .TIKU_NM
                lblTokskTno.Text = .TOKSK_TNO
                lblKenmei.Text = .KENMEI
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
                ' Any sales type other than Cash or Mae selects the credit radio button.
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True
                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select
                lblTukaCd.Text = .TUKA_CD

                SetNumericLabelText(lblRate, .RATE)

                ' Ship-via, vessel and memo are also stored in form-level fields so they hold the
                ' values of the entry now on screen.
                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA

                g_sVessel = .VESSEL_NAME
                lblVesselNameTitle.Text = .VESSEL_NAME_TITLE
                lblVesselName.Text = .VESSEL_NAME

                g_sMemo = .MEMO
                ' The memo button's caption and colour show whether the entry has a non-blank
                ' memo.
                If (.MEMO.Trim() = "") Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = btnColorMemoOn
                End If

                ' Line breaks become spaces so the memo fits on one label line. A CRLF pair
                ' becomes two spaces.
                lblMemo.Text = .MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")

            End With

            ' If the detail grid cannot be filled, PO_ErrMsg comes from SetSpdFromList and the
            ' total labels below keep the previous entry's values.
            If (SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, m_Rireki(m_nRirekiPos).TUKA_CD, PO_ErrMsg) <> 0) Then GoTo FuncEnd

            With m_Rireki(m_nRirekiPos)

                SetNumericLabelText(lblArariGak, .ArariGak)
                SetNumericLabelText(lblArariRitu, .ArariRit)
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblNebikiSum, .NEBIKI_Sum)

                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        ' The pre-tax total is the amount sum plus the discount sum, e.g. 10000
                        ' and -500 show "9,500". It is shown only for per-slip or per-line
                        ' external tax.
                        SetNumericLabelText(lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum)
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True
                    Case Else
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False
                End Select

                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                ' External tax types show the tax total as external, DenUti shows it as internal,
                ' and other types hide the tax total entirely.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case FKDef.genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(lblGokeiKin, .GokeiKin)
                ' Formatted with the decimal places of the entry's currency (see
                ' SetNumericLabelText).
                SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)

            End With

            ' The position is shown 1-based, so index 0 appears as "1".
            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)
            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD
            With lblLogFl
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.Cur
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Navigation buttons are bold only when that direction can move, e.g. position 0 of 3
            ' entries leaves First/Previous plain and Next/Last bold.
            If (m_nRirekiPos > 0) Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If

            If (m_nRirekiPos < (m_Rireki.Count - 1)) Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            l_nRtn = 0

FuncEnd:
        Catch ex As Exception
            ' As in ShowSansyoForDenNo, frame 0 names this method. Here the message is returned to
            ' the caller instead of being shown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        End Try

        Return l_nRtn
    End Function

#End Region   '入力ラベル系


End Class
