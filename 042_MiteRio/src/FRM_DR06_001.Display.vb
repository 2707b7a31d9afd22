' Shows one entry of a history list on a read-only screen and lets the user step through the
' entries. RefreshRireki reads the entry at m_nRirekiPos from m_Rireki. It fills the header
' labels, then calls SetSpdFromList for the detail grid, then fills the footer totals, the log
' kind and the navigation fonts. SetSpdFromList first calls SpdResizeRowCount so the grid has
' DanSuu rows per detail entry, then writes each field into the cell that m_SpdInfo.Fld assigns to
' it. SubMoveBtnSyori moves m_nRirekiPos and calls RefreshRireki again, and the file-path link
' opens the path it shows. The three display functions return 0 on success and -255 on failure,
' with the text in PO_ErrMsg.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

#Region "メソッド"

#Region "画面表示系"

    ' *********************************************************************************
    '　機能：履歴の内容を画面に表示する
    '　引数：PO_ErrMsg     : (OUT)エラーメッセージ
    '　備考：
    ' *********************************************************************************
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 until the final assignment, so every early Exit Function and every
        ' caught exception reports failure to the caller.
        RefreshRireki = -255

        Try

            PO_ErrMsg = ""

            ' Precondition: m_nRirekiPos must index an existing entry of m_Rireki. Otherwise Item
            ' throws, and the catch below turns this into PO_ErrMsg with -255.
            With m_Rireki.Item(m_nRirekiPos)
                ' *****************************************************
                ' ヘッダー部
                ' *****************************************************
                lblTokskNm1.Text = .TOKSK_NM1

                lblTokskNm2.Text = .TOKSK_NM2

                ' Both the cash/credit flag and the tax processing flag are passed, so the
                ' tax-kind text depends on the pair rather than on either flag alone.
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

                ' Dates are formatted by Com06.ToYMDFormat in slash-separated year/month/day form,
                ' not shown as stored.
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                lblNoukiYmd.Text = Com06.ToYMDFormat(.NOUKI_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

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

                lblTukaCd.Text = .TUKA_CD

                SetNumericLabelText(lblRate, .RATE)

                ' Ship-via and vessel values are also kept in the form-level fields g_sShipVia and
                ' g_sVessel, besides being shown in labels.
                g_sShipVia = .SHIP_VIA

                lblShipVia.Text = .SHIP_VIA

                g_sVessel = .VESSEL_NAME

                lblVesselNameTitle.Text = .VESSEL_NAME_TITLE

                lblVesselName.Text = .VESSEL_NAME

                ' Any GENKAKE_FL other than Cash or Mae checks the Kake button, so an unexpected
                ' value still leaves exactly one option checked.
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True

                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True

                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select

                ' g_sMemo keeps the memo untrimmed. The button test trims it, so a memo of only
                ' spaces counts as no memo.
                g_sMemo = .MEMO

                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = btnColorMemoOn
                End If

                ' CR and LF are each replaced by a space so the memo fits on one label line; for
                ' example "a" CR LF "b" becomes "a  b" with two spaces.
                lblMemo.Text = .MEMO.Trim.Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")

                ' The path becomes a link only if it contains a backslash. For "C:\docs\a.pdf" the
                ' whole text is the link area; a bare "a.pdf" gets a zero-length link area, black
                ' text and no underline, so it reads as plain text.
                lblFilePath.Text = .FILE_PATH
                If .FILE_PATH.Contains("\") Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = LinkLabel.DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

                ' *****************************************************
                ' 明細部
                ' *****************************************************

            End With

            ' The detail grid is filled between header and footer. If it fails, the function exits
            ' with -255 and the message from SetSpdFromList, and the footer, position and log
            ' labels keep the previous entry's values.
            If SetSpdFromList(m_Rireki.Item(m_nRirekiPos).Bd, m_Rireki.Item(m_nRirekiPos).TUKA_CD, PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            With m_Rireki.Item(m_nRirekiPos)

                ' *****************************************************
                ' フッダー部
                ' *****************************************************

                SetNumericLabelText(lblArariGak, .ArariGak)

                SetNumericLabelText(lblArariRitu, .ArariRit)

                SetNumericLabelText(lblInpKinSum, .KIN_Sum)

                SetNumericLabelText(lblNebikiSum, .NEBIKI_Sum)

                ' The tax-excluded subtotal is shown only for the two outside-tax kinds, as
                ' KIN_Sum plus NEBIKI_Sum; for example 10000 and -500 show 9500. Every other kind
                ' hides both the title and the amount.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        SetNumericLabelText(lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum)
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True

                    Case Else
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False

                End Select

                ' ZEI_Denpyo is always written into lblZeiSum, even in the case where the next
                ' Select hides the label.
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                ' The title follows the tax kind: both outside-tax kinds show the outside-tax
                ' title, DenUti shows the inside-tax title, and any other kind clears and hides
                ' title and amount.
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

                SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)

            End With

            ' The position is shown 1-based, so index 0 displays as 1.
            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)

            lblInpManRm.Text = m_Rireki.Item(m_nRirekiPos).INPMAN_RM

            ' Only the first 19 characters of MNT_YMD are shown. A shorter value makes Substring
            ' throw, which ends in the catch with -255.
            lblMntYmd.Text = m_Rireki.Item(m_nRirekiPos).MNT_YMD.Substring(0, 19)

            ' LOG_FL chooses the text and colour: insert green, update blue, delete red, current
            ' black. Any other value shows "(不明)" in black.
            With lblLogFl
                Select Case m_Rireki.Item(m_nRirekiPos).LOG_FL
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

            ' Bold marks the directions that can still move. First and previous are bold only when
            ' past index 0; last and next are bold only when before the final entry. With a single
            ' entry all four are unbold.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If

            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            lblMntPgId.Text = m_Rireki.Item(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki.Item(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message holds the exception text,
            ' a blank line, the declaring type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

    ' *********************************************************************************
    '　機能：明細部のSpread表示処理
    '　引数：PI_Bd()    :(IN)履歴リスト
    '        PI_TukaCd  :(IN)通貨コード
    '        PO_ErrMsg  :(OUT)エラーメッセージ
    '　戻値：0=正常  0以外=エラー
    '　備考：
    ' *********************************************************************************
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of typBd), _
                                    ByVal PI_TukaCd As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Defaults to -255 so the early exit after a failed resize, or any exception, reports
        ' failure.
        SetSpdFromList = -255

        Dim nDspPos As Integer

        ' If the currency code is not found in m_TukaLst (the index stays negative), both digit
        ' counts stay 0, and foreign unit price and amount cells show no decimals.
        Dim nTukaIdx As Integer = -1
        Dim nDefTnkKeta As Integer = 0
        Dim nDefKinKeta As Integer = 0

        Try
            PO_ErrMsg = ""

            '--------- 通貨マスタ読み込み
            nTukaIdx = FK25_GetTukaIdx(m_TukaLst, PI_TukaCd)
            If nTukaIdx >= 0 Then
                With m_TukaLst(nTukaIdx)
                    nDefTnkKeta = .TANKA_KETA
                    nDefKinKeta = .KIN_KETA
                End With
            End If

            ' 行数調整
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            With m_SpdInfo

                ' Each detail entry occupies DanSuu consecutive rows. For example, with DanSuu 2
                ' the third entry (nLoop 2) starts at row 4, and a field whose Dan is 1 goes to
                ' row 5 in column Retu.
                For nLoop As Integer = 0 To PI_Bd.Count - 1

                    ' 行先頭位置
                    nDspPos = nLoop * .DanSuu

                    ' 単価小数点位置セット
                    With .Fld(19)
                        ' Decimal places are set on the cells that later receive GAI_TANKA and
                        ' GAI_KIN, before the values are written. The cast requires those cells to
                        ' use CurrencyCellType; any other cell type throws InvalidCastException
                        ' into the catch.
                        CType(spd1_Main.Cells(nDspPos + .Dan, .Retu).CellType, CurrencyCellType).DecimalPlaces = nDefTnkKeta
                    End With

                    ' 外貨金額小数点位置セット
                    With .Fld(20)
                        CType(spd1_Main.Cells(nDspPos + .Dan, .Retu).CellType, CurrencyCellType).DecimalPlaces = nDefKinKeta
                    End With

                    ' The line number goes into the row header of only the first row of each
                    ' entry's block.
                    spd1_Main.RowHeader.Cells(nDspPos, 0).Value = PI_Bd(nLoop).LINE_NO

                    With .Fld(0)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).DENKU_RM)
                    End With

                    With .Fld(1)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SYUKKA_FL_NM)
                    End With

                    With .Fld(2)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).HIN_CD)
                    End With

                    With .Fld(3)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).HIN_NM1)
                    End With

                    With .Fld(4)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).KIKAKU)
                    End With

                    ' Warehouse cells are written only when gunyUSE_SOUKO is Ari; otherwise those
                    ' cells are not touched.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(5)
                            SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SOUKO_CD)
                        End With

                        With .Fld(6)
                            SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SOUKO_RM)
                        End With
                    End If

                    With .Fld(7)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).LOT_NO)
                    End With

                    With .Fld(8)
                        SetCellValue_Integer(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).LOT_RENBAN)
                    End With

                    With .Fld(9)
                        SetCellValue_Date(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).NOUKI_YMD)
                    End With

                    With .Fld(10)
                        SetCellValue_Date(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SELL_BY_YMD)
                    End With

                    ' Units-per-case and case-count cells are likewise written only when
                    ' gunyUSE_IRISU_CASE is Ari.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(13)
                            SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).IRI_SUR)
                        End With

                        With .Fld(14)
                            SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).CASE_SUR)
                        End With
                    End If

                    ' Fields are not written in index order. Each cell position comes from its own
                    ' Fld entry, so the call order does not change where a value lands.
                    With .Fld(11)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).G_TANKA_FL)
                    End With

                    With .Fld(12)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).TANKA_FL)
                    End With

                    With .Fld(15)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).JUR)
                    End With

                    With .Fld(17)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).JUR_TANI_NM)
                    End With

                    With .Fld(16)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SUR)
                    End With

                    With .Fld(18)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).TANI_NM)
                    End With

                    With .Fld(21)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).GENTANKA)
                    End With

                    With .Fld(22)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).GEN_ZEIOFF)
                    End With

                    With .Fld(23)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).TANKA)
                    End With

                    With .Fld(24)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).KIN)
                    End With

                    With .Fld(19)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).GAI_TANKA)
                    End With

                    With .Fld(20)
                        SetCellValue_Decimal(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).GAI_KIN)
                    End With

                    With .Fld(30)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).KAZEI_RM)
                    End With

                    With .Fld(29)
                        ' CHECK_MK is shown as a checkbox: any nonzero value is checked, and 0 is
                        ' unchecked.
                        SetCellValue_Boolean(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).CHECK_MK <> 0)
                    End With

                    With .Fld(27)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SIRSK_CD)
                    End With


                    With .Fld(28)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).SIRSK_RM)
                    End With

                    With .Fld(25)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).BIKOU)
                    End With

                    With .Fld(26)
                        SetCellValue_String(spd1_Main, nDspPos + .Dan, .Retu, PI_Bd(nLoop).BIKOU2)
                    End With

                    ' Rows with DENKU_CD "491" get blue text across all DanSuu rows and displayed
                    ' columns. Other rows are set back to black explicitly, because rows kept from
                    ' an earlier entry would otherwise keep its blue.
                    If PI_Bd(nLoop).DENKU_CD = "491" Then
                        spd1_Main.Cells(nDspPos, 0, nDspPos + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    Else
                        spd1_Main.Cells(nDspPos, 0, nDspPos + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If

                Next

            End With

            SetSpdFromList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

    ' *********************************************************************************
    '　機能：明細部の行数を現在の状態に合わせる
    '　引数：PO_ErrMsg     : (OUT)エラーメッセージ
    '　備考：
    ' *********************************************************************************
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless the resize completes.
        SpdResizeRowCount = (-255)

        Dim nRowCountNow As Integer
        Dim nRowCountAfter As Integer

        Try

            PO_ErrMsg = ""

            ' 処理前行数取得
            nRowCountNow = spd1_Main.RowCount

            ' 処理後行数取得
            nRowCountAfter = m_Rireki.Item(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu

            ' Shrinking drops trailing rows only. Remaining rows keep their old content and
            ' formatting and are overwritten by SetSpdFromList.
            If nRowCountNow > nRowCountAfter Then
                ' 行数を減らす
                spd1_Main.RowCount = nRowCountAfter
            ElseIf nRowCountNow < nRowCountAfter Then
                ' 行数を増やす
                Dim nLoop As Integer

                ' Growing starts at the current row count and calls AddNewRow with that index.
                ' nLoop then jumps to the new RowCount, so progress depends on AddNewRow adding
                ' rows. For example, growing from 4 to 10 rows with DanSuu 2 calls it at 4, 6 and
                ' 8.
                nLoop = nRowCountNow
                Do While nLoop < nRowCountAfter

                    AddNewRow(m_SpdInfo, spd1_Main, nLoop, cellBorderType.Meisai_Top) '罫線あり

                    ' 行単位で背景色をセット
                    With spd1_Main
                        ' The row at nLoop gets the upper background colour and the row after it
                        ' gets the lower one, giving a two-colour pattern per added block.
                        .Cells(nLoop, 0, nLoop, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(nLoop + 1, 0, nLoop + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With

                    nLoop = spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = (0)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

#End Region


#Region "各ボタンクリック時の処理系"

    ' 履歴移動ボタンの処理
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        ' Stays empty unless RefreshRireki or an exception sets it, and the Finally block shows a
        ' message only when it is non-empty.
        Dim sErrMsg As String = ""

        Try

            ' The button is identified by comparing its Name with the four move buttons. Any other
            ' button returns without refreshing.
            Dim sControlName As String = PI_Button.Name

            Select Case sControlName

                Case btnMoveFirst.Name
                    ' 最初の履歴へ
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0

                    Else
                        Beep()
                        Exit Sub

                    End If


                Case btnMovePrevious.Name
                    ' 一つ前の履歴へ
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If


                Case btnMoveNext.Name
                    ' 一つ次の履歴へ
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If


                Case btnMoveLast.Name
                    '最後の履歴へ
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If


                Case Else
                    Return

            End Select

            ' The return value is not checked; a failure is reported through sErrMsg, which the
            ' Finally block shows.
            RefreshRireki(sErrMsg)

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name

            Exit Sub

        Finally
            ' This one place reports both a RefreshRireki failure and an exception thrown in this
            ' method.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' ファイルパスラベルをクリックしたとき
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
                                                                                Handles lblFilePath.LinkClicked
        Dim sErrMsg As String = ""

        Try
            ' The trimmed label text is opened only when it is non-blank. Any exception from
            ' COM08_OpenFile is shown by the Finally block.
            If lblFilePath.Text.Trim <> "" Then
                COM08_OpenFile(lblFilePath.Text.Trim)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#End Region

End Class
