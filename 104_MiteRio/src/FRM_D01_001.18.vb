' Recalculates estimate line prices and amounts when the currency, exchange rate or tax handling
' changes, and gathers per-warehouse stock figures for one product. The two copy-add functions
' walk m_MitNew.Bd, copying each line out, changing it and storing it back. The tax-flag refresh
' works on the spread grid instead: it reads each line, converts its unit price between
' tax-included and tax-excluded, recomputes the amount, tax and foreign-currency values, writes
' them back, and then updates the tax-total box and the totals. CalcAllZaiko reads the product
' master through Read_M52_HIN, then lists warehouses with their base stock and adds the cumulative
' and backlog helper results for each one. Every function returns -255 unless it completes, and
' puts any error text in PO_ErrMsg.
Option Strict On

Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '共通データ（旧値）

    '共通データ（新値）

#Region "見積書共通処理"

    '========================================================================================
    ' 機能：外貨建に伴い変更が行われるフィールドをクリアする
    ' 　備考：
    ' 　　　：見積追加の場合のみ
    ' 　　　：見積書に入力されたすべての明細行について実行する
    ' 　　　：m_MitNewを更新する
    ' 　　　：外貨ヘッダレートのみ変更された場合
    ' 　　　：外貨明細行も入力されていた場合でも
    ' 　　　：通貨コードも同時に変更されている場合に実行する
    ' 　　　：外貨明細行に保持されている情報をクリアすることが目的のため
    '========================================================================================
    Private Function ClearBdKin_ForCopyAdd_ByChangTukaCd( _
        ByRef PO_ErrMsg As String _
        ) As Integer

        ' The result stays -255 unless the loop finishes, so an exception caught below gives the
        ' caller a negative code along with the message.
        ClearBdKin_ForCopyAdd_ByChangTukaCd = -255

        Dim typMitBdNew As CLS_D01_Mit.gtypMitBd
        typMitBdNew = Nothing

        Try

            PO_ErrMsg = ""

            '見積書明細行を格納するループ
            For ii As Integer = 0 To m_MitNew.Bd.Count - 1 Step 1

                ' The line is copied out, edited and stored back at the end of the loop body. If
                ' gtypMitBd is a structure, that store-back is what carries the cleared fields
                ' into m_MitNew.
                typMitBdNew = m_MitNew.Bd(ii)

                '▼利用する可能性があるデータに限り、以下の宣言を追加・修正する事

                '単価・金額
                typMitBdNew.TANKA = Nothing
                typMitBdNew.KIN = Nothing

                '外税額
                typMitBdNew.ZEIOFF = Nothing

                '税額
                typMitBdNew.ZEI = Nothing

                '一括税額
                typMitBdNew.IKKATUZEI = Nothing

                '外貨単価
                typMitBdNew.GAI_TANKA = Nothing

                '外貨金額
                typMitBdNew.GAI_KIN = Nothing

                ' Assigning Nothing above sets each yen, tax and foreign-currency field to its
                ' type's default, while every other field of the line is kept.
                m_MitNew.Bd(ii) = typMitBdNew

            Next

            ClearBdKin_ForCopyAdd_ByChangTukaCd = 0

        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0, so the message names
            ' this class and function after the exception text.
            Dim st1 As New StackTrace()
            Dim sf As StackFrame = st1.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function

    '========================================================================================
    ' 機能：外貨建の単価・金額の再計算を行う
    ' 　備考：
    ' 　　　：見積追加の場合のみ
    ' 　　　：見積書に入力されたすべての明細行について実行する
    ' 　　　：m_MitNewを更新する
    ' 　　　：外貨ヘッダレートのみ変更された場合
    ' 　　　：外貨明細行が存在し
    ' 　　　：通貨コードの変更が行われていない場合に実行する
    ' 　　　：変更後の単価・金額を算出するため
    '========================================================================================
    Private Function RecalcBdKin_ForCopyAdd_ByChangRate( _
        ByRef PO_ErrMsg As String _
        ) As Integer

        ' Starts at -255 and becomes 0 only after every line has been recomputed.
        RecalcBdKin_ForCopyAdd_ByChangRate = -255

        Dim typMitBdNew As CLS_D01_Mit.gtypMitBd
        typMitBdNew = Nothing

        Try

            PO_ErrMsg = ""

            '見積書明細行を格納するループ
            For ii As Integer = 0 To m_MitNew.Bd.Count - 1 Step 1

                ' TANKA becomes GAI_TANKA × RATE, rounded to gKetaTANKA_SYOSU_DISP decimals, and
                ' KIN becomes GAI_KIN × RATE, rounded to 0 decimals. Both use the customer
                ' rounding kind KNG_HSU_FL. For example, GAI_KIN 12.345 at RATE 150 is 1851.75,
                ' giving KIN 1851 or 1852 depending on that kind. ZEIOFF is then set equal to KIN,
                ' and ZEI is left untouched.
                typMitBdNew = m_MitNew.Bd(ii)

                '単価
                typMitBdNew.TANKA = _
                    CDec(COM07_RoundDecimal( _
                        typMitBdNew.GAI_TANKA * m_MitNew.RATE, _
                        gKetaTANKA_SYOSU_DISP, _
                        CType(m_Toksk.KNG_HSU_FL, COM07_RoundKbn), _
                        False _
                    ))

                '金額
                typMitBdNew.KIN = _
                    CDec(COM07_RoundDecimal( _
                        typMitBdNew.GAI_KIN * m_MitNew.RATE, _
                        0, _
                        CType(m_Toksk.KNG_HSU_FL, COM07_RoundKbn), _
                        False _
                    ))

                '外税額
                typMitBdNew.ZEIOFF = typMitBdNew.KIN

                '★税額はここでは計算しない
                '★(1)外税計を行うタイミングでは算出する
                '★(2)更新は行われていない

                m_MitNew.Bd(ii) = typMitBdNew

            Next

            RecalcBdKin_ForCopyAdd_ByChangRate = 0

        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim sf As StackFrame = st1.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function


    '========================================================================================
    ' 機能：課税区分が変更された場合に、ヘッダ及び明細を再計算する
    ' 　備考：
    ' 　　　：見積処理、受注処理で使用する
    ' 　　　：スプレッドに入力されたすべての明細行について実行する
    ' 　　　：該当タイミングは以下
    ' 　　　：(1)売上計選択時 （MitNewは値がセットされていない）
    ' 　　　：(2)内税計選択時 （MitNewは値がセットされていない）
    ' 　　　：(3)外税計選択時 （MitNewは値がセットされていない）
    ' 　　　：(1)内税＜－＞外税のときはビュー上で金額を再計算しなおす
    '========================================================================================
    Private Function RefreshHdAndBd_on_TaxProcFlChanged( _
        ByVal PI_TaxProcFl_Old As genmTaxProcFl, _
        ByRef PO_ErrMsg As String _
        ) As Integer

        RefreshHdAndBd_on_TaxProcFlChanged = -255

        Dim intTukaCodeSelectedIndex As Integer
        intTukaCodeSelectedIndex = cboTuka.SelectedIndex

        Dim decRate As Decimal
        ' The rate is read once before the loop, so every line is converted with the same value.
        decRate = txtRate.Value.Value

        Dim ii As Integer
        Dim strOld_KazType As String
        Dim strOld_GyoKbn As String
        Dim strOld_KazCd As String
        Dim strOld_HinCd As String
        Dim intKazRit As Integer

        Dim decOld_Irisu As Decimal
        Dim decOld_Num As Decimal
        Dim decOld_Jur As Decimal
        Dim decOld_CaseSu As Decimal
        Dim decOld_Tanka As Decimal
        Dim decOld_Kin As Decimal
        Dim strZeiKbn_Cd As String
        Dim decGaiTanka As Decimal
        Dim decGaiKin As Decimal

        Dim decZeiOff As Decimal
        Dim decHides As Decimal


        Try
            PO_ErrMsg = ""
            ' The form is disabled while cells are rewritten; the Finally block re-enables it on
            ' both success and failure.
            Me.Enabled = False

            ' The cell editor is hidden before cells change and is shown again at
            ' m_curRow/m_curCol only after the totals are refreshed. The tax combo is set to
            ' m_Target.TAX_PROC_FL, which holds the new flag; PI_TaxProcFl_Old holds the previous
            ' one.
            HideEditor(False)
            SetSelectedIndex_CboTaxProcFl(m_Target.TAX_PROC_FL)

            '//------------------------------------------------------------------
            '明細テーブル値設定
            '//------------------------------------------------------------------
            With m_SpdInfo
                '２行単位(.DanSuu)
                For ii = 0 To (spd1_Main.RowCount - 1) - .DanSuu + 1 Step .DanSuu

                    '//課税区分
                    strOld_KazType = SpdComm.GetCellValue_String(spd1_Main, ii + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    '//行区分
                    strOld_GyoKbn = SpdComm.GetCellValue_String(spd1_Main, ii + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu)
                    '//課税コード
                    strOld_KazCd = SpdComm.GetCellValue_String(spd1_Main, ii + .Fld(fldId.ZEIRIT_KBN).Dan, .Fld(fldId.ZEIRIT_KBN).Retu)
                    '//品コード
                    strOld_HinCd = SpdComm.GetCellValue_String(spd1_Main, ii + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                    '//入数
                    decOld_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                    '//数量
                    decOld_Num = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    '//重量
                    decOld_Jur = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                    '//ケース数
                    decOld_CaseSu = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)
                    '//単価
                    decOld_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                    '//金額
                    decOld_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    '//外貨単価
                    decGaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)
                    '//外貨金額
                    decGaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu)

                    '//税区分
                    strZeiKbn_Cd = SpdComm.GetCellValue_String(spd1_Main, ii + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    '//税率
                    intKazRit = SpdComm.GetCellValue_Integer(spd1_Main, ii + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)

                    ' The loop steps ii by DanSuu, because one estimate line spans DanSuu grid
                    ' rows and each field sits at row ii + Dan, column Retu. The upper bound drops
                    ' a trailing partial group: with RowCount 7 and DanSuu 2, ii takes 0, 2 and 4.
                    ' Only lines whose DENKU_CD is C10, C12 or C13 are recomputed. For these, the
                    ' tax rate read from the cell is replaced by FK14_GetZeirit for the tax base
                    ' date.
                    If strOld_KazType = "C10" OrElse strOld_KazType = "C12" OrElse strOld_KazType = "C13" Then

                        '//税率を取得し直す
                        intKazRit = FK14_GetZeirit(m_KazeiAll, strZeiKbn_Cd, m_KjnDate.TaxKjnYmd)

                        '//外税額計算
                        If (PI_TaxProcFl_Old = genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL <> genmTaxProcFl.DenUti) OrElse _
                           (PI_TaxProcFl_Old <> genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti) Then

                            ' The condition above is true only when the change crosses DenUti. Old
                            ' DenUti to new DenSoto converts the price; old DenSoto to new
                            ' DenMeisaiSoto does not.
                            If PI_TaxProcFl_Old = genmTaxProcFl.DenUti Then
                                '//●旧が内税の場合は金額を内税→外税に変換
                                COM07_CalcZeiOff(decOld_Tanka, intKazRit, TaxDirection.Inside, _
                                                 CType(m_Toksk.TAX_HSU_FL, Com07_RoundKbn), decZeiOff, decHides)

                                ' Going from DenUti, the first output of the Inside split replaces
                                ' the unit price.
                                decOld_Tanka = decZeiOff

                            Else
                                '//●旧が内税以外の場合は金額を外税→内税に変換
                                COM07_CalcZeiOff(decOld_Tanka, intKazRit, TaxDirection.Soto, _
                                                 CType(m_Toksk.TAX_HSU_FL, Com07_RoundKbn), decZeiOff, decHides)

                                ' Going to DenUti, the price becomes the sum of both outputs of
                                ' the Soto split.
                                decOld_Tanka = decZeiOff + decHides

                            End If
                        End If

                        '//金額計算
                        Call AutoCalc_Kin(decOld_Num, strOld_HinCd, decOld_Irisu, decOld_Jur, decOld_Tanka, _
                                          m_Toksk.KNG_HSU_FL, decOld_Kin)

                        '//外税額計算
                        Call AutoCalc_LineZei(decOld_Kin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, _
                                              intKazRit, decZeiOff, decHides)

                        '//円貨の場合
                        If m_Target.TUKA_CD = "JPY" Then

                            ' By this point AutoCalc_Kin has rebuilt decOld_Kin from quantity,
                            ' item, pieces per case, weight and the possibly converted price.
                            ' AutoCalc_LineZei then overwrote decZeiOff/decHides for the new flag,
                            ' and those are the values written to ZEIOFF and ZEI. For JPY the
                            ' foreign values simply copy the yen values, so the rate is never
                            ' used.
                            decGaiTanka = decOld_Tanka

                            decGaiKin = decOld_Kin

                        Else

                            'レート 0チェック
                            If decRate = 0 Then
                                ' A zero rate sets both foreign values to 0 instead of dividing by
                                ' it. Otherwise the values are divided by the rate: price 1500 at
                                ' rate 150 gives GAI_TANKA 10, rounded to GAI_TANKA_KETA digits.
                                ' The amount is rounded to GAI_KIN_KETA digits.
                                decGaiTanka = 0
                                decGaiKin = 0
                            Else
                                '//外貨単価
                                decGaiTanka = CDec(COM07_RoundDecimal(decOld_Tanka / decRate, _
                                                                      m_Target.GAI_TANKA_KETA, _
                                                                      CType(m_Toksk.KNG_HSU_FL, COM07_RoundKbn), _
                                                                      False))
                                '//外貨金額
                                decGaiKin = CDec(COM07_RoundDecimal(decOld_Kin / decRate, _
                                                                  m_Target.GAI_KIN_KETA, _
                                                                  CType(m_Toksk.KNG_HSU_FL, COM07_RoundKbn), _
                                                                  False))
                            End If

                        End If

                        '//----------------------------------------------------------------------
                        '単価
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decOld_Tanka, False)

                        '//金額
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, decOld_Kin, False)

                        '//外税額
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, decZeiOff, False)

                        '//ひも付税額
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, decHides, False)

                        '//外貨単価
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, decGaiTanka, False)

                        '//外貨金額
                        SpdComm.SetCellValue_Decimal(spd1_Main, ii + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, decGaiKin, False)

                        '//税率
                        SpdComm.SetCellValue_Integer(spd1_Main, ii + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, intKazRit, False)

                    End If
                Next

            End With

            ' The tax total is reset to 0 and marked unmodified before the label setup and
            ' RefreshTotal(-1) run.
            txtZeiSum.Value = 0
            txtZeiSum.Modified = False

            ' DenSoto and DenMeisaiSoto show an editable box titled 外税計, and DenUti shows a
            ' read-only box titled 内税計. Any other flag hides both the label and the box.
            Select Case m_Target.TAX_PROC_FL

                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    lblZeiSum_Title.Text = "外税計"
                    lblZeiSum_Title.Visible = True

                    With txtZeiSum
                        .ReadOnly = False
                        .Visible = True
                    End With

                Case genmTaxProcFl.DenUti
                    lblZeiSum_Title.Text = "内税計"
                    lblZeiSum_Title.Visible = True

                    With txtZeiSum
                        .ReadOnly = True
                        .Visible = True
                    End With

                Case Else
                    lblZeiSum_Title.Text = ""
                    lblZeiSum_Title.Visible = False

                    With txtZeiSum
                        .ReadOnly = True
                        .Visible = False
                    End With
            End Select
            RefreshTotal(-1)

            ' The editor is restored only after the totals are refreshed, so it reopens on a grid
            ' that is already consistent.
            ShowEditor(m_curRow, m_curCol, False, False)

            RefreshHdAndBd_on_TaxProcFlChanged = 0

        Catch ex As Exception

            Dim st1 As New StackTrace()
            Dim sf As StackFrame = st1.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Runs on success and after a caught exception alike, so the form never stays
            ' disabled.
            Me.Enabled = True

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Fills PO_ZaikoArg for one product with one Meisai entry per warehouse row returned by the
    ''' query, plus Total sums. It returns 0 on success, 15 when the warehouse query reports
    ''' Com01Err.Inv, and -255 otherwise. Any negative helper result stops the work with the
    ''' helper's message, leaving earlier entries and partial totals in place.
    ''' </summary>
    Private Function CalcAllZaiko( _
        ByVal PI_HinCd As String, _
        ByVal PI_KJnYmd As String, _
        ByRef PO_ZaikoArg As gtypFK13ZaikoArg, _
        ByRef PO_ErrMsg As String _
        ) As Integer

        CalcAllZaiko = -255

        Dim iRet As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsRead As DataSet = Nothing
        Dim strYukoYmd As String = ""
        Dim recRuikeiSum As gtypFK11RuikeiSum = Nothing
        Dim recRuikeiSum_Moto As gtypFK11RuikeiSum = Nothing

        Dim decLastSouSur As Decimal = 0
        Dim decLastSouJur As Decimal = 0
        Dim decJyuZanSur As Decimal = 0
        Dim decJyuZanJur As Decimal = 0

        Dim decSouJyuZanSur As Decimal = 0
        Dim decSouJyuZanJur As Decimal = 0


        Try
            PO_ErrMsg = ""

            ' The trimmed code is used both in the SQL literal and in PO_ZaikoArg.HIN_CD.
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            '//合計値の初期化
            PO_ZaikoArg.Initialize()
            PO_ZaikoArg.HIN_CD = PI_HinCd

            '有効日の設定
            strYukoYmd = PI_KJnYmd

            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2

                Case Else

            End Select

            '//商品マスタ　のみ読み込み
            If Read_M52_HIN(PI_HinCd, PO_ZaikoArg.HIN_NM1, PO_ZaikoArg.Hin_JIGYOU_CD, PO_ZaikoArg.Hin_JIGYOU_RM, PO_ErrMsg) < 0 Then Exit Try

            ' The product master is read first, and only a negative result stops processing. The
            ' query below then returns one row per warehouse, ordered by SOUKO_CD, which is the
            ' order of the Meisai entries.
            strSQL = ""
            strSQL += "SELECT  "
            strSQL += "S.SOUKO_CD, "
            strSQL += "M50.SOUKO_RM, "
            strSQL += "M50.JIGYOU_CD, "
            strSQL += "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            strSQL += "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            strSQL += "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "
            strSQL += "FROM ( "
            '基準在庫
            strSQL += "SELECT  "
            ' This branch emits a zero row for every warehouse of the company, so a warehouse with
            ' no base stock row still appears. If warehouse A has base stock 30 and warehouse B
            ' has none, the grouped sums give A 30 and B 0.
            strSQL += "M50.SOUKO_CD, "
            strSQL += "0 AS ST_KAZN_SUR, "
            strSQL += "0 AS ST_KAZN_JUR "
            strSQL += "FROM M50_SOUKO AS M50 "
            strSQL += "WHERE  "
            strSQL += "M50.KAISYA_CD='" & gstrKaiCd & "' "
            strSQL += "UNION ALL "
            '倉庫別基準在庫
            strSQL += "SELECT  "
            ' These are the base stock rows for this product (DEN_BNR_CD empty, DATA_NO 0). Quotes
            ' in the product code are doubled so the literal stays intact.
            strSQL += "SOUKO_CD, "
            strSQL += "SUR AS ST_KAZN_SUR, "
            strSQL += "JUR AS ST_KAZN_JUR "
            strSQL += "FROM R31_SOUKO_HIN "
            strSQL += "WHERE "
            strSQL += "HIN_CD ='" & Replace(PI_HinCd, "'", "''") & "' AND  "
            strSQL += "DEN_BNR_CD ='' AND DATA_NO = 0 AND KAISYA_CD ='" & gstrKaiCd & "' "
            strSQL += ") AS S "
            strSQL += "LEFT JOIN M50_SOUKO AS M50 ON "
            strSQL += "M50.SOUKO_CD = S.SOUKO_CD AND  "
            strSQL += "M50.KAISYA_CD ='" & gstrKaiCd & "' "
            strSQL += "LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL += "M20.JIGYOU_CD =M50.JIGYOU_CD AND  "
            strSQL += "M20.KAISYA_CD ='" & gstrKaiCd & "' "
            strSQL += "WHERE  "
            ' Filtering on M50 after the LEFT JOIN keeps only warehouses with SIYO_KBN 1, so any
            ' warehouse row without a matching M50 record is dropped as well.
            strSQL += "M50.SIYO_KBN = " & CStr(1) & "  "
            strSQL += "GROUP BY  "
            strSQL += "S.SOUKO_CD, "
            strSQL += "M50.SOUKO_RM, "
            strSQL += "M50.JIGYOU_CD, "
            strSQL += "M20.JIGYOU_RM "
            strSQL += "ORDER BY S.SOUKO_CD  "

            ' The DataSet is disposed in the Finally block whatever the outcome.
            dsRead = New DataSet

            '//倉庫マスタ読込
            iRet = gcnnMain.ExecuteAdapter(strSQL, dsRead, "")
            If iRet <> 0 Then

                If iRet = Com01Def.Com01Err.Inv Then
                    CalcAllZaiko = 15
                    Exit Try
                Else
                    PO_ErrMsg = "倉庫商品累計、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' The array is sized to the row count. Zero rows gives an empty array, the loop is
            ' skipped, and the Total values stay as Initialize left them.
            ReDim PO_ZaikoArg.Meisai(dsRead.Tables(0).Rows.Count - 1)

            '倉庫in商品　の全てが読み込まれている。在庫数を返す。
            For ii As Integer = 0 To dsRead.Tables(0).Rows.Count - 1

                Dim row As DataRow = dsRead.Tables(0).Rows(ii)

                With PO_ZaikoArg.Meisai(ii)

                    .Initialize()

                    ' JIGYOU_RM is wrapped in ISNULL in the query, so it reaches CStr as a string
                    ' even when no office row matches.
                    .SOUKO_CD = CStr(row.Item("SOUKO_CD")).Trim
                    .SOUKO_RM = CStr(row.Item("SOUKO_RM")).Trim

                    .Souko_JIGYOU_CD = CStr(row.Item("JIGYOU_CD")).Trim
                    .Souko_JIGYOU_RM = CStr(row.Item("JIGYOU_RM")).Trim

                End With

                ' Every warehouse is marked selectable.
                PO_ZaikoArg.Meisai(ii).CanSelect = True     '缺品記号設定時に使用。全ての倉庫を選択可にする。

                '//累計
                If GetRuikeiSum(PO_ZaikoArg.Meisai(ii).SOUKO_CD, PI_HinCd, gunyZAIKO_KAISI_YMD, strYukoYmd, recRuikeiSum, PO_ErrMsg, "", 0, True, "", 0) < 0 Then
                    Exit Try
                End If

                ' GetRuikeiSum feeds the current stock, while this second cumulative feeds
                ' available stock (SUR/JUR) and the shipped quantities (SYUKKA_*).
                If GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(ii).SOUKO_CD, PI_HinCd, gunyZAIKO_KAISI_YMD, strYukoYmd, recRuikeiSum_Moto, PO_ErrMsg, "", 0) < 0 Then
                    Exit Try
                End If

                '//発注残
                If GetHtuZanSur(PO_ZaikoArg.Meisai(ii).SOUKO_CD, PI_HinCd, strYukoYmd, strYukoYmd, decLastSouSur, decLastSouJur, PO_ErrMsg, 0, 0, 0) < 0 Then
                    Exit Try
                End If

                ' The first backlog call, with strYukoYmd passed twice, gives HtuZan. This call,
                ' with empty dates, gives the overall figure stored as SouHtuZan.
                If GetHtuZanSur(PO_ZaikoArg.Meisai(ii).SOUKO_CD, PI_HinCd, "", "", decSouJyuZanSur, decSouJyuZanJur, PO_ErrMsg, 0, 0, 0) < 0 Then
                    Exit Try
                End If

                '//入荷対象の受注残
                If GetJyuZanSur(PO_ZaikoArg.Meisai(ii).SOUKO_CD, PI_HinCd, decJyuZanSur, decJyuZanJur, PO_ErrMsg, 0, 0, 0, 0) < 0 Then
                    Exit Try
                End If

                '//在庫  Master在庫＋累計
                With PO_ZaikoArg.Meisai(ii)
                    '//現在在庫
                    .JituSur = CDec(row.Item("ST_KAZN_SUR")) + recRuikeiSum.SUR
                    ' Current stock is base stock plus the GetRuikeiSum cumulative; for example,
                    ' base 30 and cumulative -5 give 25.
                    .JituJur = CDec(row.Item("ST_KAZN_JUR")) + recRuikeiSum.JUR

                    '//発注残
                    .HtuZanSur = decLastSouSur
                    .HtuZanJur = decLastSouJur

                    '//受注残
                    .JyuZanSur = decJyuZanSur
                    .JyuZanJur = decJyuZanJur

                    '//出荷済み数
                    .SyukkaSumiSur = recRuikeiSum_Moto.SYUKKA_SUR
                    .SyukkaSumiJur = recRuikeiSum_Moto.SYUKKA_JUR

                    '//有効在庫数
                    If gunyYUKOUZAIKO_KBN = genmYukoZaikoKbn.Yes Then
                        ' With base 30, Moto cumulative -5, order backlog 10 and sales backlog 8,
                        ' the Yes setting gives 27 and any other setting gives 17, because the
                        ' order backlog is left out.
                        .YukoSur = CDec(row.Item("ST_KAZN_SUR")) + recRuikeiSum_Moto.SUR + decLastSouSur - decJyuZanSur
                        .YukoJur = CDec(row.Item("ST_KAZN_JUR")) + recRuikeiSum_Moto.JUR + decLastSouJur - decJyuZanJur
                    Else
                        .YukoSur = CDec(row.Item("ST_KAZN_SUR")) + recRuikeiSum_Moto.SUR - decJyuZanSur
                        .YukoJur = CDec(row.Item("ST_KAZN_JUR")) + recRuikeiSum_Moto.JUR - decJyuZanJur
                    End If

                    '//総発注残
                    .SouHtuZanSur = decSouJyuZanSur
                    .SouHtuZanJur = decSouJyuZanJur

                End With

                '//現在在庫　合計
                PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(ii).JituSur
                ' Totals grow with +=, so they depend on PO_ZaikoArg.Initialize() at the start to
                ' begin from a reset state on every call.
                PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(ii).JituJur

                '//発注残　合計
                PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(ii).HtuZanSur
                PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(ii).HtuZanJur

                '//受注残　合計
                PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(ii).JyuZanSur
                PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(ii).JyuZanJur

                '//出荷済み　合計
                PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(ii).SyukkaSumiSur
                PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(ii).SyukkaSumiJur

                '//有効在庫　合計
                PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(ii).YukoSur
                PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(ii).YukoJur

                '//総発注残　合計
                PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(ii).SouHtuZanSur
                PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(ii).SouHtuZanJur

            Next

            CalcAllZaiko = 0
            Exit Try
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim sf As StackFrame = st1.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            Exit Try
        Finally
            ' Disposal errors are swallowed here so that the result code and message already set
            ' are kept.
            Try
                If Not dsRead Is Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
    ''' <summary>
    ''' Returns the product name, office code and office short name for the product in the current
    ''' company. It returns 0 on success, 15 on Com01Err.Inv, and -255 otherwise.
    ''' </summary>
    Private Function Read_M52_HIN( _
        ByVal PI_HinCd As String, _
        ByRef PO_HinNm1 As String, _
        ByRef PO_JigyouCd As String, _
        ByRef PO_JiryouRm As String, _
        ByRef PO_ErrMsg As String _
        ) As Integer

        Read_M52_HIN = -255

        Dim iRet As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsRead As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Outputs are cleared first, so a failed read leaves them as empty strings.
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""

            PI_HinCd = Trim(PI_HinCd)

            strSQL = ""
            strSQL = strSQL & "Select "
            strSQL = strSQL & " M52.HIN_NM, M52.JIGYOU_CD, "
            strSQL = strSQL & " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M52_HIN AS M52 "
            strSQL = strSQL & " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL = strSQL & "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            strSQL = strSQL & "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL = strSQL & " M52.KAISYA_CD = '" & gstrKaiCd & "' "

            dsRead = New DataSet

            '//商品マスタ読込
            iRet = gcnnMain.ExecuteAdapter(strSQL, dsRead, "")
            If iRet <> 0 Then

                If iRet = Com01Def.Com01Err.Inv Then
                    Read_M52_HIN = 15
                    Exit Try
                Else
                    PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' When no product row matches, Rows(0) throws and the Catch returns -255 with the
            ' exception text.
            With dsRead.Tables(0).Rows(0)

                '品名１
                PO_HinNm1 = CStr(.Item("HIN_NM")).Trim
                '事業CD
                PO_JigyouCd = CStr(.Item("JIGYOU_CD")).Trim
                '事業所略称
                PO_JiryouRm = CStr(.Item("JIGYOU_RM")).Trim

            End With

            Read_M52_HIN = 0
            Exit Try
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim sf As StackFrame = st1.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            Exit Try
        Finally
            ' Errors from disposal are ignored so they cannot replace the result already set.
            Try
                If Not dsRead Is Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

End Class
