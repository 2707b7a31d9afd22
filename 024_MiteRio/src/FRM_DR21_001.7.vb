' Shows one selected history record of a slip on the form and supports that display with record
' comparison, numeric label formatting, a tax-category caption and a selection picker.
' RefreshRireki is the centre: it reads m_Rireki(m_nRirekiPos) and fills the header labels, the
' detail spread (through SetSpdFromList), the totals, the position counter and the navigation
' button fonts. SetNumericLabelText and SetZeiKbnText are its helpers. SetNumericLabelText also
' reads m_Rireki(m_nRirekiPos) and m_TukaLst when formatting the foreign-currency total, so
' m_nRirekiPos must point at a valid entry before either is called. CompareDataList checks two
' header records with their detail lines, and ShowSansyoForHtuNo turns a list of records into rows
' for the FK05 picker and hands back the chosen index.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Input
Imports GrapeCity.Win.Editors


Partial Public Class FRM_DR21_001
    Inherits FRM_COM01_001


#Region "共通メソッドの実装"

    ''' <summary>
    ''' 伝票リストの内容を比較する
    ''' </summary>
    Private Function CompareDataList(ByRef PI_OneHd1 As typHd, ByRef PI_OneHd2 As typHd, ByRef PO_ErrMsg As String) As Integer

        ' Starting at 50 means any field mismatch leaves the Try early and returns 50 with an
        ' empty message. Only a full match reaches RTN_OK, and an exception returns -255, so
        ' callers can tell "different" apart from "failed".
        Dim RtnCode As Integer = 50

        Try
            ' Cleared first so that the mismatch result 50 always comes back with an empty
            ' message.
            PO_ErrMsg = ""

            With PI_OneHd1
                ' Header fields are compared one by one and the first difference ends the check.
                ' Fields not listed here, such as TIKU_NM, TAN_RM, JIGYOU_RM, the header JYU_NO,
                ' LOG_FL and the MNT_ fields, are ignored, so records that differ only in those
                ' count as equal.
                If .DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
                If .NOUKI_YMD <> PI_OneHd2.NOUKI_YMD Then Exit Try
                If .TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
                If .SIRSK_NM1 <> PI_OneHd2.SIRSK_NM1 Then Exit Try
                If .SIRSK_NM2 <> PI_OneHd2.SIRSK_NM2 Then Exit Try
                If .GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
                If .GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
                If .TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
                If .TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
                If .JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
                If .KENMEI <> PI_OneHd2.KENMEI Then Exit Try
                If .CHOKUSO_CD <> PI_OneHd2.CHOKUSO_CD Then Exit Try
                If .CHOKUSO_NM1 <> PI_OneHd2.CHOKUSO_NM1 Then Exit Try
                If .CHOKUSO_NM2 <> PI_OneHd2.CHOKUSO_NM2 Then Exit Try
                If .POST_NO <> PI_OneHd2.POST_NO Then Exit Try
                If .ADR1 <> PI_OneHd2.ADR1 Then Exit Try
                If .ADR2 <> PI_OneHd2.ADR2 Then Exit Try
                If .ADR3 <> PI_OneHd2.ADR3 Then Exit Try
                If .ADR4 <> PI_OneHd2.ADR4 Then Exit Try
                If .TELNO <> PI_OneHd2.TELNO Then Exit Try
                If .FAXNO <> PI_OneHd2.FAXNO Then Exit Try
                If .TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
                If .TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
                If .TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
                If .TUKA_CD <> PI_OneHd2.TUKA_CD Then Exit Try
                If .RATE <> PI_OneHd2.RATE Then Exit Try
                If .SHIP_VIA <> PI_OneHd2.SHIP_VIA Then Exit Try
                If .MEMO <> PI_OneHd2.MEMO Then Exit Try
                If .FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try
                If .KIN_Sum <> PI_OneHd2.KIN_Sum Then Exit Try
                If .ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
                If .GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
                If .Gaika_Sum <> PI_OneHd2.Gaika_Sum Then Exit Try
                ' The line counts are checked before the loop so the index below never runs past
                ' the end of PI_OneHd2.Bd. For example, 3 lines against 2 returns 50 without
                ' reading any line. A Bd of Nothing throws here and ends as -255.
                If .Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
                ' Lines are matched by position, so the same lines in a different order count as a
                ' difference.
                For i As Integer = 0 To .Bd.Count - 1
                    If .Bd(i).LINE_NO <> PI_OneHd2.Bd(i).LINE_NO Then Exit Try
                    If .Bd(i).DENKU_CD <> PI_OneHd2.Bd(i).DENKU_CD Then Exit Try
                    If .Bd(i).NYUUKA_FL <> PI_OneHd2.Bd(i).NYUUKA_FL Then Exit Try
                    If .Bd(i).HIN_CD <> PI_OneHd2.Bd(i).HIN_CD Then Exit Try
                    If .Bd(i).HIN_NM1 <> PI_OneHd2.Bd(i).HIN_NM1 Then Exit Try
                    If .Bd(i).KIKAKU <> PI_OneHd2.Bd(i).KIKAKU Then Exit Try
                    If .Bd(i).SOUKO_CD <> PI_OneHd2.Bd(i).SOUKO_CD Then Exit Try
                    If .Bd(i).NOUKI_YMD <> PI_OneHd2.Bd(i).NOUKI_YMD Then Exit Try
                    If .Bd(i).G_TANKA_FL <> PI_OneHd2.Bd(i).G_TANKA_FL Then Exit Try
                    If .Bd(i).IRI_SUR <> PI_OneHd2.Bd(i).IRI_SUR Then Exit Try
                    If .Bd(i).CASE_SUR <> PI_OneHd2.Bd(i).CASE_SUR Then Exit Try
                    If .Bd(i).SUR <> PI_OneHd2.Bd(i).SUR Then Exit Try
                    If .Bd(i).HIN_SYU_CD <> PI_OneHd2.Bd(i).HIN_SYU_CD Then Exit Try
                    If .Bd(i).TANI_NM <> PI_OneHd2.Bd(i).TANI_NM Then Exit Try
                    If .Bd(i).KAZEI_CD <> PI_OneHd2.Bd(i).KAZEI_CD Then Exit Try
                    If .Bd(i).TANKA <> PI_OneHd2.Bd(i).TANKA Then Exit Try
                    If .Bd(i).KIN <> PI_OneHd2.Bd(i).KIN Then Exit Try
                    If .Bd(i).JUR <> PI_OneHd2.Bd(i).JUR Then Exit Try
                    If .Bd(i).JUR_TANI_NM <> PI_OneHd2.Bd(i).JUR_TANI_NM Then Exit Try
                    If .Bd(i).GAI_TANKA <> PI_OneHd2.Bd(i).GAI_TANKA Then Exit Try
                    If .Bd(i).GAI_KIN <> PI_OneHd2.Bd(i).GAI_KIN Then Exit Try
                    If .Bd(i).BIKOU <> PI_OneHd2.Bd(i).BIKOU Then Exit Try
                    If .Bd(i).BIKOU2 <> PI_OneHd2.Bd(i).BIKOU2 Then Exit Try
                    If .Bd(i).JYU_NO <> PI_OneHd2.Bd(i).JYU_NO Then Exit Try
                    If .Bd(i).JLINE_NO <> PI_OneHd2.Bd(i).JLINE_NO Then Exit Try
                    If .Bd(i).CHECK_MK <> PI_OneHd2.Bd(i).CHECK_MK Then Exit Try
                Next i
            End With

            RtnCode = RTN_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and method rather than where the exception started.
            Dim sTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetMethod().ReflectedType.ToString & vbCrLf & sTrace.GetMethod().Name
            ' -255 marks an exception, distinct from the mismatch code 50.
            RtnCode = -255
        End Try
        Return RtnCode

    End Function


    ''' <summary>
    ''' ラベルに数値を設定し、色を設定する。(マイナスの場合は赤くなる。)
    ''' </summary>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)

        '[引き数チェック]
        If PI_Label Is Nothing Then
            ' Without a label there is nothing to colour or fill, so the call does nothing.
            Exit Sub
        End If

        ' The colour is decided before the text. A non-numeric value, such as Nothing or plain
        ' text, gets black and an empty label.
        With PI_Label
            '色変更
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            '数字を文字に変換する。
            .Text = ""
            ' The IsNumeric guard keeps CDec from ever seeing a non-numeric value. Example: -1200
            ' on an ordinary label gives red "-1,200".
            If IsNumeric(PI_Value) Then
                Dim nowIdx As Integer = -1
                ' The format is chosen by comparing the control's Name, so only the rate label and
                ' the foreign total get special formats.
                Select Case PI_Label.Name
                    Case lblRate.Name
                        ' The rate always shows four decimals, for example 1.5 becomes "1.5000".
                        .Text = Format(CDec(PI_Value), "#0.0000")

                    Case lblGokeiGaika.Name
                        ' The currency comes from the record currently shown, not from the value
                        ' passed in, and its KIN_KETA sets the decimal places. Example: KIN_KETA 2
                        ' and 1234.5 give "1,234.50", while KIN_KETA 0 and 1234 give "1,234".
                        nowIdx = FK25_GetTukaIdx(m_TukaLst, m_Rireki(m_nRirekiPos).TUKA_CD)
                        If m_TukaLst(nowIdx).KIN_KETA = 0 Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, m_TukaLst(nowIdx).KIN_KETA))
                        End If

                    Case Else
                        ' Every other label uses thousands separators and no decimal places.
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If

        End With

    End Sub


    ''' <summary>
    ''' 課税区分の内容を表す文字列を返します。
    ''' </summary>
    Private Sub SetZeiKbnText(PI_GenkakeFl As FKDef.genmGenKakeFl, PI_TaxProcFl As FKDef.genmTaxProcFl)

        ' The caption is built as the payment part, then "－", then the tax-handling part, and it
        ' is written straight to lblZeiKbn. Example: Kake with DenSoto gives "掛仕入－伝票毎－外税".
        Dim sReturn As String = ""
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                sReturn = "掛仕入"
            Case FKDef.genmGenKakeFl.Cash
                sReturn = "現金仕"
            Case FKDef.genmGenKakeFl.Mae
                sReturn = "前払仕"
            Case Else
                ' An unknown payment type gives six blanks instead of text, so the separator and
                ' tax part still follow.
                sReturn = "      "
        End Select
        sReturn = sReturn & "－"
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                sReturn = sReturn & "支払時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                sReturn = sReturn & "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                sReturn = sReturn & "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                sReturn = sReturn & "明細毎－外税"
            ' Any tax mode not listed, including an unknown one, shows as "不課税".
            Case Else
                sReturn = sReturn & "不課税"
        End Select

        lblZeiKbn.Text = sReturn
    End Sub

    ''' <summary>
    ''' 発注参照画面を表示する。
    ''' </summary>
    Private Function ShowSansyoForHtuNo(PI_DataLst As List(Of FK03Htu.HtuRecord), ByRef PO_SelIdx As Integer) As Integer

        ' Stays -255 unless the picker returns RTN_OK, so both an exception and a cancelled or
        ' failed pick report failure.
        Dim RtnCode As Integer = -255
        Dim sErrMsg As String = ""

        Dim ColStyles As New FK05.gtypFK05ColStyles
        Dim Data As New List(Of FK05.gtypFK05Data)
        Dim OneRow As New FK05.gtypFK05Data
        Try
            ' Reset first so the caller sees 0 if the picker fails before setting it.
            PO_SelIdx = 0

            '****************************************
            'カラムスタイルを作成する。
            '****************************************
            ColStyles.Initialize()
            ' The first five column styles, Col_0 to Col_4, are counted as frozen.
            ColStyles.FrozenColCnt = 5
            With ColStyles.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Right
                ' The data-number column is marked visible but has zero width, so each row carries
                ' HDATA_NO without taking screen space.
                .Width = 0
                .Visible = True
            End With
            With ColStyles.Col_1
                .Title = "削除"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With ColStyles.Col_2
                .Title = "発注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With ColStyles.Col_3
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With ColStyles.Col_4
                .Title = "発注日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With ColStyles.Col_5
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With ColStyles.Col_6
                .Title = "納入期日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With ColStyles.Col_7
                .Title = "仕入先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With ColStyles.Col_8
                .Title = "直送先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            '****************************************
            'データを作成する。
            '****************************************
            With Data
                .Clear()

                For cnt As Integer = 0 To PI_DataLst.Count - 1
                    ' The same OneRow is re-initialised at the start of each pass before its
                    ' fields are filled and it is added to Data.
                    OneRow.Initialize()
                    OneRow.Fld_0 = PI_DataLst(cnt).HDATA_NO
                    ' A filled square marks rows whose LOG_FL is Delete, and an empty square marks
                    ' all others.
                    If PI_DataLst(cnt).LOG_FL = FKDef.genmLogKbn.Delete Then
                        OneRow.Fld_1 = "■"
                    Else
                        OneRow.Fld_1 = "□"
                    End If
                    OneRow.Fld_2 = PI_DataLst(cnt).HTU_NO
                    OneRow.Fld_3 = PI_DataLst(cnt).JYU_NO
                    OneRow.Fld_4 = PI_DataLst(cnt).DEN_YMD
                    ' Only values of exactly 8 characters are converted to slash form. Empty or
                    ' other-length values pass through unchanged.
                    If OneRow.Fld_4.Length = 8 Then
                        OneRow.Fld_4 = Com06.ToYMDFormat(OneRow.Fld_4, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    OneRow.Fld_5 = PI_DataLst(cnt).KENMEI
                    OneRow.Fld_6 = PI_DataLst(cnt).NOUKI_YMD
                    If OneRow.Fld_6.Length = 8 Then
                        OneRow.Fld_6 = Com06.ToYMDFormat(OneRow.Fld_6, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    OneRow.Fld_7 = PI_DataLst(cnt).SIRSK_NM1
                    OneRow.Fld_8 = PI_DataLst(cnt).CHOKUSO_NM1

                    .Add(OneRow)
                Next cnt
            End With

            ' The form is passed as the owner along with the title, column styles and rows, and
            ' PO_SelIdx receives the picked index.
            If FK05.ShowSansyo(Me, "発注No", ColStyles, Data, PO_SelIdx) <> RTN_OK Then
                Exit Try
            End If

            RtnCode = RTN_OK
        Catch ex As Exception
            Dim sTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetMethod().ReflectedType.ToString & vbCrLf & sTrace.GetMethod().Name
        Finally
            ' The error is reported here in Finally, so this function shows its own message box
            ' instead of handing a message back like the other members do.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCode

    End Function

    ''' <summary>
    ''' 履歴データをセットする。
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if SetSpdFromList fails or anything throws. Any labels already painted before
        ' the failure are left as they are.
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' m_nRirekiPos must be within 0 to m_Rireki.Count - 1, or the indexing throws and is
            ' caught below.
            With m_Rireki(m_nRirekiPos)
                '-----------------------------------------------------------------
                '発注先検索
                '-----------------------------------------------------------------
                lblSirskNm1.Text = .SIRSK_NM1
                lblSirskNm2.Text = .SIRSK_NM2
                lblJyuNo.Text = .JYU_NO
                ' SetZeiKbnText writes lblZeiKbn itself, so nothing is assigned here.
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblNoukiYmd.Text = Com06.ToYMDFormat(.NOUKI_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblGotantou.Text = .GOTANTOU
                lblChokusoCd.Text = .CHOKUSO_CD
                lblChokusoNm1.Text = .CHOKUSO_NM1
                lblChokusoNm2.Text = .CHOKUSO_NM2
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblAdr3.Text = .ADR3
                lblAdr4.Text = .ADR4
                lblTelNo.Text = .TELNO
                lblFaxNo.Text = .FAXNO
                lblTikuCd.Text = .TIKU_CD
                lblTikuNm.Text = .TIKU_NM
                lblKenmei.Text = .KENMEI
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
                lblTukaCd.Text = .TUKA_CD
                ' The rate goes through SetNumericLabelText so it gets the four-decimal format and
                ' turns red when negative.
                SetNumericLabelText(lblRate, .RATE)
                ' The form-level g_sShipVia and g_sMemo are updated to match the record being
                ' shown.
                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA

                ' Kake and any unrecognised payment flag both select the Kake radio button.
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True
                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select

                '-----------------------------------------------------------------
                'メモ
                '-----------------------------------------------------------------
                g_sMemo = .MEMO
                ' A memo of only whitespace counts as empty for the button caption and colour.
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = btnColorMemoOn
                End If
                ' The label shows the memo on one line by turning each CR and each LF into a
                ' space, so a CRLF becomes two spaces.
                lblMemo.Text = .MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                lblFilePath.Text = .FILE_PATH
                ' The path acts as a link only when it contains a backslash, and then the LinkArea
                ' covers the whole text. Otherwise a zero-length LinkArea keeps it plain.
                If .FILE_PATH.Contains("\") Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    '下線を消す
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

            End With
            ' Details are loaded before the totals. On failure, PO_ErrMsg keeps SetSpdFromList's
            ' message and the totals and position labels are left untouched.
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, m_Rireki(m_nRirekiPos).TUKA_CD, PO_ErrMsg) <> RTN_OK Then
                Exit Try
            End If


            With m_Rireki(m_nRirekiPos)
                ' These run after m_nRirekiPos is settled, which lblGokeiGaika relies on because
                ' it looks up the currency from this same record.
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                '外税の倍はラベルを表示する。
                Select Case .TAX_PROC_FL
                    ' The per-slip and per-line exclusive-tax modes share the "外税計" title.
                    ' Inclusive tax gets "内税計", and any other mode hides both the title and the
                    ' amount.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case FKDef.genmTaxProcFl.DenUti   '内税の場合は内税という文字に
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

            ' The position is shown 1-based. Assigning an Integer to Text works through the
            ' implicit conversion Option Strict Off allows.
            lblRirekiPos.Text = m_nRirekiPos + 1
            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            ' Only the first 19 characters of MNT_YMD are shown. A shorter value throws, and the
            ' Catch turns that into -255 with a message.
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD.Substring(0, 19)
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
                    ' A LOG_FL of 0 is labelled "現在", and any value not listed shows "(不明)".
                    Case 0
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' A navigation button is bold only when a move in its direction is possible. With 3
            ' records at position 0, First and Previous are plain while Next and Last are bold.
            ' With a single record, all four are plain.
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
            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            RtnCode = RTN_OK
        Catch ex As Exception
            Dim sTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetMethod().ReflectedType.ToString & vbCrLf & sTrace.GetMethod().Name
        End Try
        Return RtnCode

    End Function
#End Region


End Class
