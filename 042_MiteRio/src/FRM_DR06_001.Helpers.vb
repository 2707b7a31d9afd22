' Helpers for the order-entry form: they copy query rows into detail records, compare two header
' snapshots with their detail lines, format amounts and the tax-category text on labels, and open
' a lookup grid of order records. CompareDataList checks whether data loaded earlier still matches
' data fetched again; it returns 0 only when every compared field agrees. SetNumericLabelText
' reads the form's currency list m_TukaLst and the history list m_Rireki at position m_nRirekiPos,
' so those must be filled before the foreign-currency total label is set. ShowSansyoForJyuNo
' converts order records into grid rows and returns the chosen row index through its ByRef
' argument.
Imports MiteRio.FKDef
Imports MiteRio.Com06
Imports MiteRio.MDL_FK25

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' データ退避用構造体(明細)に値をセット
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As typBd)
        ' Copies one detail row into the caller's variable, field by field. Most code and
        ' abbreviation columns are trimmed, while names, spec, unit and flag text, remarks and
        ' supplier columns are kept exactly as stored. There is no Try here, so a missing column,
        ' or a DBNull value that CStr, CInt or CDec cannot convert, raises an exception in the
        ' caller.
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        ' The stored integer is cast to the shipment enum with no range check. A value outside the
        ' three cases below leaves SYUKKA_FL_NM holding whatever it held before.
        PO_Struct.SYUKKA_FL = CType(CInt(PI_dr("SYUKKA_FL")), FKDef.genmSyukkaFl)
        Select Case PO_Struct.SYUKKA_FL
            Case FKDef.genmSyukkaFl.All
                PO_Struct.SYUKKA_FL_NM = "完納"
            Case FKDef.genmSyukkaFl.Itibu
                PO_Struct.SYUKKA_FL_NM = "一部"
            Case FKDef.genmSyukkaFl.Mi
                PO_Struct.SYUKKA_FL_NM = "未納"
        End Select
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU"))
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        PO_Struct.LOT_NO = CStr(PI_dr("LOT_NO")).Trim
        PO_Struct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.SELL_BY_YMD = CStr(PI_dr("SELL_BY_YMD")).Trim

        ' Quantities and all amounts below are read as Decimal, so later comparisons in
        ' CompareDataList are exact decimal equality.
        PO_Struct.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        PO_Struct.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        PO_Struct.JUR_TANI_NM = CStr(PI_dr("JUR_TANI_NM"))
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        PO_Struct.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        PO_Struct.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        PO_Struct.TANKA_FL = CStr(PI_dr("TANKA_FL"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        PO_Struct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        PO_Struct.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim

        PO_Struct.GENTANKA = CDec(PI_dr("GENTANKA"))
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.GEN_ZEIOFF = CDec(PI_dr("GEN_ZEIOFF"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        PO_Struct.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU"))
        PO_Struct.BIKOU2 = CStr(PI_dr("BIKOU2"))
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD"))
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM"))
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))

        PO_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        PO_Struct.ZEI = CDec(PI_dr("ZEI"))
        PO_Struct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
    End Sub

    ''' <summary>
    ''' データ再取得実行前のリスト格納状態との比較
    ''' </summary>
    ''' <param name="PI_OneHd1">比較対象データ(1番目)</param>
    ''' <param name="PI_OneHd2">比較対象データ(2番目)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(エラー時)</param>
    ''' <returns>0=正常終了 0以外=エラー</returns>
    ''' <remarks></remarks>
    Private Function CompareDataList(ByRef PI_OneHd1 As typHd, _
                                     ByRef PI_OneHd2 As typHd, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when both snapshots match, 50 at the first difference found, and -255 with
        ' PO_ErrMsg filled when an exception occurs.
        Const THIS_PROC_NAME As String = "CompareDataList"

        ' Starting at 50 means every early Exit Try reports "different" without setting a code.
        ' For example, two snapshots that differ only in RATE stop at that check and return 50.
        Dim fn_return As Integer = 50
        Dim nCnt As Integer

        Try
            PO_ErrMsg = ""

            ' Checks run in a fixed order and stop at the first mismatch. The order only decides
            ' which field ends the search, not the result. Strings are compared with the VB <>
            ' operator, so Nothing and "" count as equal.
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.NOUKI_YMD <> PI_OneHd2.NOUKI_YMD Then Exit Try
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
            If PI_OneHd1.TOKSK_TNO <> PI_OneHd2.TOKSK_TNO Then Exit Try
            If PI_OneHd1.TOKSK_CD <> PI_OneHd2.TOKSK_CD Then Exit Try
            If PI_OneHd1.TOKSK_NM1 <> PI_OneHd2.TOKSK_NM1 Then Exit Try
            If PI_OneHd1.TOKSK_NM2 <> PI_OneHd2.TOKSK_NM2 Then Exit Try
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
            If PI_OneHd1.GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Exit Try
            If PI_OneHd1.NOUNYU_CD <> PI_OneHd2.NOUNYU_CD Then Exit Try
            If PI_OneHd1.NOUNYU_NM1 <> PI_OneHd2.NOUNYU_NM1 Then Exit Try
            If PI_OneHd1.NOUNYU_NM2 <> PI_OneHd2.NOUNYU_NM2 Then Exit Try
            If PI_OneHd1.ADR3 <> PI_OneHd2.ADR3 Then Exit Try
            If PI_OneHd1.ADR4 <> PI_OneHd2.ADR4 Then Exit Try
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Exit Try
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Exit Try
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Exit Try
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Exit Try
            If PI_OneHd1.FAXNO <> PI_OneHd2.FAXNO Then Exit Try
            If PI_OneHd1.NOUNYU_GOTANTOU <> PI_OneHd2.NOUNYU_GOTANTOU Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.TUKA_CD <> PI_OneHd2.TUKA_CD Then Exit Try
            If PI_OneHd1.RATE <> PI_OneHd2.RATE Then Exit Try
            If PI_OneHd1.SHIP_VIA <> PI_OneHd2.SHIP_VIA Then Exit Try
            If PI_OneHd1.VESSEL_NAME_TITLE <> PI_OneHd2.VESSEL_NAME_TITLE Then Exit Try '20250305 ADD
            If PI_OneHd1.VESSEL_NAME <> PI_OneHd2.VESSEL_NAME Then Exit Try
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Try '20250305 ADD
            If PI_OneHd1.FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try '20250305 ADD
            If PI_OneHd1.ArariGak <> PI_OneHd2.ArariGak Then Exit Try
            If PI_OneHd1.ArariRit <> PI_OneHd2.ArariRit Then Exit Try
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then Exit Try
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
            If PI_OneHd1.Gaika_Sum <> PI_OneHd2.Gaika_Sum Then Exit Try

            ' Equal line counts are required before the loop because lines are paired by index,
            ' and a shorter second list would otherwise be indexed past its end. The same lines in
            ' a different order count as a difference.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try

            ' With zero detail lines the loop does not run, and the result depends on the header
            ' fields alone.
            For nCnt = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd.Item(nCnt).LINE_NO <> PI_OneHd2.Bd.Item(nCnt).LINE_NO Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).DENKU_CD <> PI_OneHd2.Bd.Item(nCnt).DENKU_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).SYUKKA_FL <> PI_OneHd2.Bd.Item(nCnt).SYUKKA_FL Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).HIN_CD <> PI_OneHd2.Bd.Item(nCnt).HIN_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).HIN_NM1 <> PI_OneHd2.Bd.Item(nCnt).HIN_NM1 Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).KIKAKU <> PI_OneHd2.Bd.Item(nCnt).KIKAKU Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).SOUKO_CD <> PI_OneHd2.Bd.Item(nCnt).SOUKO_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).NOUKI_YMD <> PI_OneHd2.Bd.Item(nCnt).NOUKI_YMD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).IRI_SUR <> PI_OneHd2.Bd.Item(nCnt).IRI_SUR Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).CASE_SUR <> PI_OneHd2.Bd.Item(nCnt).CASE_SUR Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).JUR_TANI_NM <> PI_OneHd2.Bd.Item(nCnt).JUR_TANI_NM Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).SUR <> PI_OneHd2.Bd.Item(nCnt).SUR Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).HIN_SYU_CD <> PI_OneHd2.Bd.Item(nCnt).HIN_SYU_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).TANI_NM <> PI_OneHd2.Bd.Item(nCnt).TANI_NM Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).JUR <> PI_OneHd2.Bd.Item(nCnt).JUR Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).SIRSK_CD <> PI_OneHd2.Bd.Item(nCnt).SIRSK_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).G_TANKA_FL <> PI_OneHd2.Bd.Item(nCnt).G_TANKA_FL Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).TANKA_FL <> PI_OneHd2.Bd.Item(nCnt).TANKA_FL Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).BIKOU <> PI_OneHd2.Bd.Item(nCnt).BIKOU Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).BIKOU2 <> PI_OneHd2.Bd.Item(nCnt).BIKOU2 Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).KAZEI_CD <> PI_OneHd2.Bd.Item(nCnt).KAZEI_CD Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).GENTANKA <> PI_OneHd2.Bd.Item(nCnt).GENTANKA Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).TANKA <> PI_OneHd2.Bd.Item(nCnt).TANKA Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).GEN_ZEIOFF <> PI_OneHd2.Bd.Item(nCnt).GEN_ZEIOFF Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).KIN <> PI_OneHd2.Bd.Item(nCnt).KIN Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).GAI_TANKA <> PI_OneHd2.Bd.Item(nCnt).GAI_TANKA Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).GAI_KIN <> PI_OneHd2.Bd.Item(nCnt).GAI_KIN Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).BIKOU <> PI_OneHd2.Bd.Item(nCnt).BIKOU Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).BIKOU2 <> PI_OneHd2.Bd.Item(nCnt).BIKOU2 Then Exit Try
                If PI_OneHd1.Bd.Item(nCnt).CHECK_MK <> PI_OneHd2.Bd.Item(nCnt).CHECK_MK Then Exit Try
            Next

            ' Reached only when every header and line check passed.
            fn_return = 0
            Exit Try

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message names this class and
            ' CompareDataList, not the deeper frame that threw.
            Dim stMsg As New StackTrace
            Dim st As StackFrame = stMsg.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            fn_return = -255
        End Try

        Return fn_return
    End Function

    ''' <summary>
    ''' ラベルに数値をセット
    ''' </summary>
    ''' <param name="PI_Label"></param>
    ''' <param name="PI_Value"></param>
    ''' <remarks></remarks>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' Stays -1 unless the label is the foreign-currency total, the only case that uses a
        ' currency lookup.
        Dim nTukaIdx As Integer = -1

        ' A Nothing label is ignored and nothing changes.
        If PI_Label IsNot Nothing Then
            With PI_Label
                ' The colour is decided before the text. A non-numeric value leaves the label
                ' black and empty.
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                .Text = ""
                If IsNumeric(PI_Value) Then
                    ' The branch is chosen by comparing control names. Any label whose Name equals
                    ' one of these form labels gets that label's format.
                    Select Case PI_Label.Name
                        Case lblArariRitu.Name
                            ' CInt rounds halves to the nearest even number. A margin of 12.5
                            ' shows "12%" and 13.5 shows "14%".
                            .Text = CInt(PI_Value).ToString & "%"

                        Case lblRate.Name
                            ' The exchange rate always shows four decimals, so 1.5 becomes
                            ' "1.5000".
                            .Text = Format(CDec(PI_Value), "#0.0000")

                        Case lblGokeiGaika.Name
                            ' Finds the currency of the history entry currently shown. The
                            ' returned index is used directly, so m_TukaLst must contain that
                            ' TUKA_CD and m_nRirekiPos must be a valid position in m_Rireki.
                            nTukaIdx = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_Rireki.Item(m_nRirekiPos).TUKA_CD)

                            If m_TukaLst.Item(nTukaIdx).KIN_KETA = 0 Then
                                .Text = Format(CDec(PI_Value), "#,##0")
                            Else
                                ' The number of decimals comes from the currency's KIN_KETA. With
                                ' 2 the pattern is "#,##0.00", so 1234.5 becomes "1,234.50".
                                .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, m_TukaLst.Item(nTukaIdx).KIN_KETA))
                            End If

                        Case Else
                            ' All other amounts are whole numbers with grouping, so 1234567
                            ' becomes "1,234,567".
                            .Text = Format(CDec(PI_Value), "#,##0")
                    End Select
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds the label text as "&lt;sales kind&gt;－&lt;tax method&gt;". For example, Kake with
    ''' DenSoto gives "掛売上－伝票毎－外税". Any tax flag outside the four listed falls to "不課税".
    ''' </summary>
    Private Sub SetZeiKbnText(ByVal PI_GenkakeFl As genmGenKakeFl, _
                              ByVal PI_TaxProcFl As genmTaxProcFl)
        Dim sZeiKbnMsg As String = ""

        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                sZeiKbnMsg = "掛売上"
            Case FKDef.genmGenKakeFl.Cash
                sZeiKbnMsg = "現金売"
            Case FKDef.genmGenKakeFl.Mae
                sZeiKbnMsg = "前受売"
            Case Else
                ' An unknown sales kind becomes six spaces, and the separator and tax part are
                ' still appended after it.
                sZeiKbnMsg = "      "
        End Select

        sZeiKbnMsg = sZeiKbnMsg & "－"
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                sZeiKbnMsg = sZeiKbnMsg & "請求時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                sZeiKbnMsg = sZeiKbnMsg & "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                sZeiKbnMsg = sZeiKbnMsg & "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                sZeiKbnMsg = sZeiKbnMsg & "明細毎－外税"
            Case Else
                sZeiKbnMsg = sZeiKbnMsg & "不課税"
        End Select

        Me.lblZeiKbn.Text = sZeiKbnMsg

    End Sub

    ''' <summary>
    ''' 受注番号参照画面表示
    ''' </summary>
    ''' <param name="PI_DataLst">参照画面に表示する一覧データ</param>
    ''' <param name="PO_SelIdx">選択された行インデックス</param>
    ''' <returns>0=正常終了 0以外=エラー</returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of FK03Jyu.gtypFK03Jyu),
                                        ByRef PO_SelIdx As Integer) As Integer
        Const THIS_PROC_NAME As String = "ShowSansyoForJyuNo"

        ' Stays -255 unless the lookup screen returns 0, so both an exception and a non-zero
        ' result from FK05.ShowSansyo report failure.
        Dim fn_rtn As Integer = -255

        Dim stMsg As String = ""

        Dim typStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim DataLst = New List(Of FK05.gtypFK05Data)
        Dim typData = New FK05.gtypFK05Data

        Try
            ' Reset first, so on any failure the caller receives 0 as the selected index.
            PO_SelIdx = 0

            typStyles.Initialize()

            ' The first four columns stay fixed when the grid scrolls horizontally.
            typStyles.FrozenColCnt = 4

            ' Column 0 carries the order data number that identifies each row. Its width is 0, so
            ' it takes no visible space.
            With typStyles.Col_0
                .Title = "受注データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True 'データ上必要
            End With
            With typStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With typStyles.Col_2
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With typStyles.Col_3
                .Title = "見積No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With typStyles.Col_4
                .Title = "受注日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With typStyles.Col_5
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With typStyles.Col_6
                .Title = "納期"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With typStyles.Col_7
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With typStyles.Col_8
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            ' The rows are built in the same order as PI_DataLst, so the index returned by the
            ' lookup screen points into that list.
            With DataLst
                .Clear()

                For nCnt As Integer = 0 To PI_DataLst.Count - 1
                    ' A single typData variable is reused. Initialize clears it before each row is
                    ' filled and added.
                    typData.Initialize()
                    typData.Fld_0 = CStr(PI_DataLst.Item(nCnt).JDATA_NO)
                    ' Deleted records get a filled square and all others an empty square in the
                    ' "削除" column.
                    If PI_DataLst.Item(nCnt).LOG_FL = FKDef.genmLogKbn.Delete Then
                        typData.Fld_1 = "■"
                    Else
                        typData.Fld_1 = "□"
                    End If
                    typData.Fld_2 = PI_DataLst.Item(nCnt).JYU_NO
                    typData.Fld_3 = PI_DataLst.Item(nCnt).MIT_NO
                    typData.Fld_4 = PI_DataLst.Item(nCnt).DEN_YMD
                    ' Only 8-character date strings are converted to the slash format. Any other
                    ' length is shown unchanged.
                    If typData.Fld_4.Length = 8 Then
                        typData.Fld_4 = Com06.ToYMDFormat(typData.Fld_4, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    typData.Fld_5 = PI_DataLst.Item(nCnt).KENMEI
                    typData.Fld_6 = PI_DataLst.Item(nCnt).NOUKI_YMD
                    If typData.Fld_6.Length = 8 Then
                        typData.Fld_6 = Com06.ToYMDFormat(typData.Fld_6, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    typData.Fld_7 = PI_DataLst.Item(nCnt).TOKSK_NM1
                    typData.Fld_8 = PI_DataLst.Item(nCnt).NOUNYU_NM1
                    .Add(typData)
                Next
            End With

            ' A non-zero result from the lookup screen leaves fn_rtn at -255. No message is set on
            ' this path, so the user sees nothing here.
            If FK05.ShowSansyo(Me, "受注No", typStyles, DataLst, PO_SelIdx) <> 0 Then
                Exit Try
            End If

            fn_rtn = 0
            Exit Try

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim st As StackFrame = stTrace.GetFrame(0)

            stMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' stMsg is set only in the Catch block, so the message box appears only after an
            ' exception.
            If stMsg <> "" Then
                MessageBox.Show(stMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return fn_rtn
    End Function

End Class
