' Builds and maintains the form's purchase-order data and its grid when the order's currency,
' source received order or supplier changes. MakeHtuData_From_JyuData copies a received order into
' a new order and sets the currency code and decimal places in m_Target.
' ResetGaiTankaAndGaiKin_AllLine then reads those m_Target values to reprice every grid line.
' PullOutTaxInfoFromBdList recomputes line taxes in m_HtuNew and moves the tax-only lines into
' m_TaxLineOldData, and ReplaceHdFields_ForSirskChanging copies supplier and person-in-charge
' fields from m_Sirsk into m_HtuNew's header. Both builder methods feed per-line results to
' AddToTotalByZeirit before CalcDenpyoZei computes document tax, and they report failure through a
' return code plus PO_ErrMsg, while the repricing method shows its own message box.
Imports MiteRio.Com
Imports MiteRio.Com.adr

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

    '画面名


#Region "コントロール"

#End Region

#Region "デーブル対応項目"

#End Region

#Region "その他の項目"

#End Region



#Region "メソッド"

    '========================================================================================
    '　処理名：通貨を変更されたときの処理
    '
    '　機能：全行の金額項目を再計算し、通貨変更時は外貨単価、外貨金額の小数桁数を変更する
    '
    '========================================================================================
    Private Function ResetGaiTankaAndGaiKin_AllLine( _
                            ByVal PI_Rate As Decimal, _
                            ByVal PI_IsTukaChanged As Boolean _
                            ) As Integer

        ' Stays empty on success; only the Catch block fills it, so the Finally block shows a
        ' message box only after an exception.
        Dim strMsg As String = ""

        Dim intLineIdx As Integer
        Dim intI As Integer
        Dim curGaiTanka As Decimal
        Dim curTanka As Decimal

        Try
            '削除中の行はループ処理から除く必要あり。
            intLineIdx = spd1_Main.RowCount - 1
            '行追加可能の場合はブランク行を除く
            If m_GamenKyoka.RowAdd = True Then
                intLineIdx = intLineIdx - m_SpdInfo.DanSuu
            End If

            Dim blnReadOnly As Boolean
            Dim strHinCd As String
            Dim strTankaFl As String
            Dim intDenkuIdx As Integer
            Dim strDenkuRm As String

            With m_SpdInfo
                If PI_IsTukaChanged Then
                    '通貨単位を変更された場合

                    '通貨の小数桁設定
                    With .Fld(16)
                        ' Only runs when the currency changed. The decimal places of the foreign
                        ' unit price (field 16) and foreign amount (field 17) cells on the first
                        ' record are set from m_Target, so m_Target must already hold the new
                        ' currency's digits. The cast throws if the cell type is not
                        ' CurrencyCellType, and the Catch block reports that.
                        CType(spd1_Main.Cells(0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA            '小数点以下桁数
                    End With
                    With .Fld(17)
                        CType(spd1_Main.Cells(0 + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA            '小数点以下桁数
                    End With
                End If
            End With

            With m_SpdInfo
                ' Each record spans DanSuu grid rows, so intI is the top row of a record and each
                ' field's .Dan is its row offset inside it. With intLineIdx 7 and DanSuu 2 the
                ' bound is 6, giving intI = 0, 2, 4, 6.
                For intI = 0 To intLineIdx - .DanSuu + 1 Step .DanSuu

                    '読取専用判定
                    With .Fld(0)
                        ' Read before the line is repriced, and used only at the end to decide
                        ' whether the line's cell state is reset.
                        blnReadOnly = SpdComm.GetCellValue_Boolean(spd1_Main, intI + .Dan, .Retu)
                    End With

                    '伝区を取得
                    With .Fld(29)
                        strDenkuRm = SpdComm.GetCellValue_String(spd1_Main, intI + .Dan, .Retu)
                    End With

                    ' The index into m_DenkuHtu supplies TANKA_FUGO, the sign applied to the unit
                    ' price fetched for this line's document class.
                    intDenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, strDenkuRm)

                    '商品コード
                    With .Fld(3)
                        strHinCd = SpdComm.GetCellValue_String(spd1_Main, intI + .Dan, .Retu)
                    End With
                    '単価フラグ
                    With .Fld(9)
                        strTankaFl = SpdComm.GetCellValue_String(spd1_Main, intI + .Dan, .Retu)
                    End With

                    ' For yen, the yen unit price (field 18) is the source and SpdInput_On_Tanka
                    ' derives the foreign values from it. For other currencies the foreign unit
                    ' price (field 16) is the source and SpdInput_On_GaiTanka derives the amount
                    ' and yen price. The derivation runs for every line even when only the first
                    ' argument's context changed and the currency did not.
                    If m_Target.TUKA_CD = "JPY" Then
                        '通貨CDが"JPY"の場合

                        If PI_IsTukaChanged Then
                            '単価計算
                            Call FK08.GetSirTnk(m_FK08SirTnkArg, strHinCd, strTankaFl, curTanka, genmKakerituYouhi.NotNeed)

                            ' The master price's own sign is discarded and the document class
                            ' decides it. A fetched -150 with TANKA_FUGO -1 gives -150, and with
                            ' TANKA_FUGO 1 gives 150.
                            curTanka = Math.Abs(curTanka) * m_DenkuHtu(intDenkuIdx).TANKA_FUGO

                            With .Fld(18)
                                SpdComm.SetCellValue_Decimal(spd1_Main, intI + .Dan, .Retu, curTanka, False)
                            End With
                        End If

                        '外貨単価を再計算してセット
                        SpdInput_On_Tanka(intI, False)
                    Else
                        If PI_IsTukaChanged Then
                            '通貨コードが"JPY"以外の場合

                            '外貨単価計算
                            Call FK08.GetSirTnk_Gai(m_FK08SirTnkArg, strHinCd, strTankaFl, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, curGaiTanka, genmKakerituYouhi.NotNeed)

                            ' Same sign rule as the yen branch: the absolute foreign price times
                            ' the document class's TANKA_FUGO.
                            curGaiTanka = Math.Abs(curGaiTanka) * m_DenkuHtu(intDenkuIdx).TANKA_FUGO
                            With .Fld(16)
                                SpdComm.SetCellValue_Decimal(spd1_Main, intI + .Dan, .Retu, curGaiTanka, False)
                            End With
                        End If

                        '外貨金額、及び、単価を再計算してセット
                        SpdInput_On_GaiTanka(intI, False)
                    End If

                    '読取専用でない場合にセルの状態を再設定する
                    If PI_IsTukaChanged Then

                        ' Cell states are reset only after a currency change and only on editable
                        ' lines; read-only lines keep their current state.
                        If blnReadOnly = False Then
                            Call SpdSetCellState_OneLine(intI)
                        End If
                    End If

                Next intI

            End With

            ' Totals are refreshed once after all lines are repriced, not inside the loop.
            RefreshTotal(-1)

            '画面の再描画
            If PI_IsTukaChanged Then spd1.Refresh()

            ' On an exception this Return is skipped; the message is built in Catch and shown in
            ' Finally.
            Return FK01.RTN_OK

        Catch ex As Exception

            Dim objRefStack As New StackTrace()
            Dim objRefFrame As StackFrame = objRefStack.GetFrame(0)
            ' StackTrace is created inside this method, so frame 0 is this method and the message
            ' names its declaring type and its own name after the exception text.
            strMsg = ex.Message + vbCrLf + vbCrLf + objRefFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objRefFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                ' The dialog uses the screen name constant as its title.
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '========================================================================================
    '　処理名：受注データから発注データを出力する
    '
    '　機能：1)出力対象行の判定
    '        2)受注明細を発注明細にリレー
    '        3)伝票全体の消費税を計算
    '
    '========================================================================================
    Private Function MakeHtuData_From_JyuData(
                        ByRef PI_JyuData As CLS_D06_Jyu.gtypJyuHd,
                        ByRef PO_HtuData As CLS_D21_Htu.gtypHtuHd,
                        ByRef PO_ErrMsg As String,
                        Optional PI_JMeiSeqLst As List(Of Integer) = Nothing
                        ) As Integer

        ' Starts as the error code, so every early Return below reports failure unless it is
        ' overwritten at the end.
        Dim lngRetv As Integer = FK01.RTN_ERR
        Dim blnIsAddTarget As Boolean
        Dim rsetTempHb As CLS_D21_Htu.gtypHtuBd
        ' A single line record is reused for every output line; Initialize at the top of each
        ' selected line clears what the previous line left in it.
        rsetTempHb = New CLS_D21_Htu.gtypHtuBd
        ' Counts only the lines that are actually output, so the new order's LINE_NO runs 1, 2, 3…
        ' without gaps, whatever the source line numbers were.
        Dim intNewHbIdx As Integer = 0

        Try
            PO_ErrMsg = ""
            '初期化
            PO_HtuData.Initialize()

            '伝票年月日
            PO_HtuData.DEN_YMD = PI_JyuData.DEN_YMD
            '納期
            PO_HtuData.NOUKI_YMD = PI_JyuData.NOUKI_YMD

            '現掛区分
            PO_HtuData.GENKAKE_FL = m_Target.GENKAKE_FL

            ' The tax processing flag comes from the form's current target, not from the received
            ' order.
            PO_HtuData.TAX_PROC_FL = m_Target.TAX_PROC_FL

            '受注データNo
            PO_HtuData.JDATA_NO = PI_JyuData.JDATA_NO
            '受注No
            PO_HtuData.JYU_NO = PI_JyuData.JYU_NO

            '件名
            PO_HtuData.KENMEI = PI_JyuData.KENMEI
            '直送先名称１
            PO_HtuData.CHOKUSO_NM1 = PI_JyuData.NOUNYU_NM1
            '直送先名称２
            PO_HtuData.CHOKUSO_NM2 = PI_JyuData.NOUNYU_NM2
            '郵便番号
            PO_HtuData.POST_NO = PI_JyuData.POST_NO
            '住所１
            PO_HtuData.ADR1 = PI_JyuData.ADR1
            '住所２
            PO_HtuData.ADR2 = PI_JyuData.ADR2
            '住所３
            PO_HtuData.ADR3 = PI_JyuData.ADR3
            '住所４
            PO_HtuData.ADR4 = PI_JyuData.ADR4
            '電話番号
            PO_HtuData.TELNO = PI_JyuData.TELNO
            'FAX番号
            PO_HtuData.FAXNO = PI_JyuData.FAXNO

            '摘要コード
            PO_HtuData.TEKI_CD = PI_JyuData.TEKI_CD
            '摘要名称１
            PO_HtuData.TEKI_NM1 = PI_JyuData.TEKI_NM1
            '摘要名称２
            PO_HtuData.TEKI_NM2 = PI_JyuData.TEKI_NM2

            '通貨コード
            PO_HtuData.TUKA_CD = m_Sirsk.TUKA_CD.Trim()
            ' Written back to shared state because the price branch below and
            ' ResetGaiTankaAndGaiKin_AllLine both test m_Target.TUKA_CD. The currency follows the
            ' supplier (m_Sirsk), not the received order.
            m_Target.TUKA_CD = PO_HtuData.TUKA_CD
            '通貨単価小数桁数
            m_Target.GAI_TANKA_KETA = m_TukaLst(FK25_GetTukaIdx(m_TukaLst, PO_HtuData.TUKA_CD)).TANKA_KETA
            '通貨金額小数桁数
            m_Target.GAI_KIN_KETA = m_TukaLst(FK25_GetTukaIdx(m_TukaLst, PO_HtuData.TUKA_CD)).KIN_KETA
            '為替レート (円/通貨1単位)
            PO_HtuData.RATE = FK25_GetRate(PO_HtuData.TUKA_CD, PO_HtuData.DEN_YMD)

            '出荷方法
            PO_HtuData.SHIP_VIA = PI_JyuData.SHIP_VIA

            '摘要
            PO_HtuData.MEMO = PI_JyuData.MEMO

            'センター
            PO_HtuData.CNTER_Jyu = PI_JyuData.CNTER
            '金額端数処理２
            PO_HtuData.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
            '消費税端数処理２
            PO_HtuData.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL

            'センター仕入先
            PO_HtuData.CNTER_Sir = m_Sirsk.CNTER


            '----------------------
            'ここからは明細情報のセット

            For intSrcHbIdx As Integer = 0 To PI_JyuData.Bd.Count - 1

                '行追加の可否フラグを初期化
                blnIsAddTarget = False

                With PI_JyuData.Bd(intSrcHbIdx)

                    ' There are two selection modes. With a non-empty SEQ list, classes 490/491
                    ' are always taken and other lines only if their JMEI_SEQ is listed, without
                    ' checking tax-line status or relay counts. With Nothing or an empty list, a
                    ' line is taken only if it is below the tax-line number, is not class
                    ' 412/422/432, and has no relayed order or purchase lines.
                    If Not PI_JMeiSeqLst Is Nothing AndAlso PI_JMeiSeqLst.Count > 0 Then
                        '引数で発注する明細SEQリストが指定された場合

                        If .DENKU_CD = "490" Or .DENKU_CD = "491" Then
                            '伝区が490、491の場合は常に対象とする
                            blnIsAddTarget = True
                        Else
                            '該当のＳＥＱの行のみ出力する。
                            For i As Integer = 0 To PI_JMeiSeqLst.Count - 1
                                ' Linear search of the list; Exit For makes a SEQ listed twice
                                ' count once.
                                If .JMEI_SEQ = PI_JMeiSeqLst(i) Then
                                    blnIsAddTarget = True
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        '全行を対象とする場合

                        '・伝区≠412・422・432で、専用行でなく、リレー済みでないもの
                        If .LINE_NO < gunyTAX_LAST_LINE_NO AndAlso
                            .DENKU_CD <> "412" AndAlso .DENKU_CD <> "422" AndAlso .DENKU_CD <> "432" AndAlso
                            .RelayHtuMeiCnt = 0 AndAlso .RelaySirMeiCnt = 0 Then
                            blnIsAddTarget = True
                        End If
                    End If

                End With

                If blnIsAddTarget Then
                    ' Incremented before use, so the first selected line gets LINE_NO 1.
                    intNewHbIdx = intNewHbIdx + 1

                    rsetTempHb.Initialize()

                    '行№
                    rsetTempHb.LINE_NO = intNewHbIdx

                    '伝区コード

                    Select Case PI_JyuData.Bd(intSrcHbIdx).DENKU_CD
                        ' Maps the received-order class to the order class. 410/420 become 020 for
                        ' cash or 010 for credit, 413/423 become 023 or 013, 490 becomes 090 and
                        ' 491 becomes 091. Any other class on a selected line stops the whole
                        ' build with an error.
                        Case "410", "420"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    '現金払
                                    rsetTempHb.DENKU_CD = "020"
                                Case Else
                                    '掛払
                                    rsetTempHb.DENKU_CD = "010"
                            End Select

                        Case "413", "423"

                            Select Case m_Target.GENKAKE_FL
                                Case genmGenKakeFl.Cash
                                    '現金払
                                    rsetTempHb.DENKU_CD = "023"
                                Case Else
                                    '掛払
                                    rsetTempHb.DENKU_CD = "013"
                            End Select

                        Case "490"
                            rsetTempHb.DENKU_CD = "090"

                        Case "491"
                            rsetTempHb.DENKU_CD = "091"

                        Case Else
                            ' The message identifies the offending received order and line. The
                            ' function then returns the error code with the output holding only
                            ' the lines added so far.
                            Dim msg As String = "システムエラーです。" & vbCrLf _
                                & "発注対象の受注明細に予期しない伝区が入力されています。" & vbCrLf _
                                & "（受注No＝" & PI_JyuData.JYU_NO & vbCrLf _
                                & "  受注データNo＝" & PI_JyuData.JDATA_NO & vbCrLf _
                                & "　受注明細SEQ＝" & PI_JyuData.Bd(intSrcHbIdx).JMEI_SEQ & vbCrLf _
                                & "　受注行No＝" & PI_JyuData.Bd(intSrcHbIdx).LINE_NO & vbCrLf _
                                & "　伝区コード＝" & PI_JyuData.Bd(intSrcHbIdx).DENKU_CD & vbCrLf _
                                & "　伝区略称＝" & PI_JyuData.Bd(intSrcHbIdx).DENKU_RM & "）"

                            PO_ErrMsg = msg
                            Return lngRetv
                    End Select

                    Dim inttempDenkuIdx As Integer
                    ' The mapped code must exist in the order document-class master (-1 means
                    ' absent); its short name is copied from there.
                    inttempDenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, rsetTempHb.DENKU_CD)
                    If inttempDenkuIdx = -1 Then
                        '伝区マスタにレコードがない場合
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                            & "伝区マスタに伝区コード＝" & rsetTempHb.DENKU_CD & "のレコードがありません。"
                        Return lngRetv
                    Else
                        '伝区略称
                        rsetTempHb.DENKU_RM = m_DenkuHtu(inttempDenkuIdx).DENKU_RM
                    End If

                    '入荷区分
                    rsetTempHb.NYUUKA_FL = genmNyuukaFl.Mi

                    '倉庫コード
                    rsetTempHb.SOUKO_CD = PI_JyuData.Bd(intSrcHbIdx).SOUKO_CD
                    '倉庫名称
                    rsetTempHb.SOUKO_RM = PI_JyuData.Bd(intSrcHbIdx).SOUKO_RM
                    '倉庫事業
                    rsetTempHb.Sou_JIGYOU_CD = PI_JyuData.Bd(intSrcHbIdx).Sou_JIGYOU_CD

                    '商品コード
                    rsetTempHb.HIN_CD = PI_JyuData.Bd(intSrcHbIdx).HIN_CD
                    '商品名
                    rsetTempHb.HIN_NM1 = PI_JyuData.Bd(intSrcHbIdx).HIN_NM1
                    '規格
                    rsetTempHb.KIKAKU = PI_JyuData.Bd(intSrcHbIdx).KIKAKU

                    '商品事業
                    rsetTempHb.Hin_JIGYOU_CD = PI_JyuData.Bd(intSrcHbIdx).Hin_JIGYOU_CD
                    '商品_消費税変更不可フラグ
                    rsetTempHb.Hin_SYOKEIHI_FL = 0
                    '商品-単価フラグ
                    rsetTempHb.G_TANKA_FL = PI_JyuData.Bd(intSrcHbIdx).G_TANKA_FL
                    '商品_入数
                    rsetTempHb.IRI_SUR = PI_JyuData.Bd(intSrcHbIdx).IRI_SUR
                    '商品_ケース数
                    rsetTempHb.CASE_SUR = PI_JyuData.Bd(intSrcHbIdx).CASE_SUR

                    '単位重量
                    rsetTempHb.TANI_JUR = PI_JyuData.Bd(intSrcHbIdx).Hin_TANI_JUR
                    '単位名
                    rsetTempHb.TANI_NM = PI_JyuData.Bd(intSrcHbIdx).TANI_NM
                    '重量単位
                    rsetTempHb.Hin_JUR_TANI_NM = PI_JyuData.Bd(intSrcHbIdx).Hin_JUR_TANI_NM
                    '商品_事業コード 
                    rsetTempHb.Hin_JIGYOU_CD = PI_JyuData.Bd(intSrcHbIdx).Hin_JIGYOU_CD
                    '商品_課税仕入区分
                    rsetTempHb.Hin_KAZEI_SIRCD = PI_JyuData.Bd(intSrcHbIdx).Hin_KAZEI_SIRCD
                    '商品_消費税変更不可フラグ
                    rsetTempHb.Hin_SYOKEIHI_FL = 0
                    'ロット区分
                    rsetTempHb.Hin_LOT_FL = PI_JyuData.Bd(intSrcHbIdx).Hin_LOT_FL
                    '単位重量
                    rsetTempHb.Hin_TANI_JUR = PI_JyuData.Bd(intSrcHbIdx).Hin_TANI_JUR
                    '品目_単位重量 
                    rsetTempHb.Hin_HIRI_SUR = PI_JyuData.Bd(intSrcHbIdx).Hin_HIRI_SUR
                    '品目_在庫要否
                    rsetTempHb.Hin_ZAIKO_YOUHI = PI_JyuData.Bd(intSrcHbIdx).Hin_ZAIKO_YOUHI
                    '品種コード
                    rsetTempHb.HIN_SYU_CD = PI_JyuData.Bd(intSrcHbIdx).HIN_SYU_CD
                    '品種略称
                    rsetTempHb.HIN_SYU_RM = PI_JyuData.Bd(intSrcHbIdx).HIN_SYU_RM
                    '品種分類
                    rsetTempHb.HIN_SYU_BNR = PI_JyuData.Bd(intSrcHbIdx).HIN_SYU_BNR

                    '納期（受注納期からリードタイム分さかのぼる）
                    If Trim(PI_JyuData.Bd(intSrcHbIdx).NOUKI_YMD) <> "" Then
                        ' The order delivery date is the received line's delivery date moved back
                        ' by the item lead time; a lead time of 5 moves it 5 days earlier.
                        ' Invariant formatting keeps the yyyyMMdd text independent of the user's
                        ' culture. A blank source date leaves the value Initialize set.
                        rsetTempHb.NOUKI_YMD = Com06_ToDate(PI_JyuData.Bd(intSrcHbIdx).NOUKI_YMD, Com06.DATESTR_TYPE.YMD).AddDays(PI_JyuData.Bd(intSrcHbIdx).Hin_LEAD_TIME * -1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                    '数量
                    rsetTempHb.SUR = PI_JyuData.Bd(intSrcHbIdx).SUR
                    '重量
                    rsetTempHb.JUR = PI_JyuData.Bd(intSrcHbIdx).JUR

                    '備考
                    rsetTempHb.BIKOU = PI_JyuData.Bd(intSrcHbIdx).BIKOU
                    '備考２
                    rsetTempHb.BIKOU2 = PI_JyuData.Bd(intSrcHbIdx).BIKOU2

                    ' Only in list mode, the source received order number and line SEQ are also
                    ' recorded as the simultaneous-order link.
                    If Not PI_JMeiSeqLst Is Nothing AndAlso PI_JMeiSeqLst.Count > 0 Then
                        '引数で発注する明細SEQリストが指定された場合は、"同時発注分"として
                        'リレー元の受注明細行の情報を採用
                        rsetTempHb.DOUJIHTU_JDATA_NO = PI_JyuData.JDATA_NO
                        rsetTempHb.DOUJIHTU_JMEI_SEQ = PI_JyuData.Bd(intSrcHbIdx).JMEI_SEQ
                    End If

                    'データNo
                    rsetTempHb.JDATA_NO = PI_JyuData.JDATA_NO
                    '受注No
                    rsetTempHb.JYU_NO = PI_JyuData.JYU_NO
                    '受注明細SEQ
                    rsetTempHb.JMEI_SEQ = PI_JyuData.Bd(intSrcHbIdx).JMEI_SEQ
                    '受注行№
                    rsetTempHb.JLINE_NO = PI_JyuData.Bd(intSrcHbIdx).LINE_NO

                    ' Overwrites the unit weight that was set from the item's unit weight earlier,
                    ' so the received line's own TANI_JUR is the value kept.
                    rsetTempHb.TANI_JUR = PI_JyuData.Bd(intSrcHbIdx).TANI_JUR

                    '税区分
                    If PI_JyuData.Bd(intSrcHbIdx).KAZEI_CD = "A9" Then
                        ' Sales tax codes A9/A3/A2 are converted to purchase codes Q9/Q3/Q2; any
                        ' other code is replaced by the item's purchase tax class.
                        rsetTempHb.KAZEI_CD = "Q9"

                    ElseIf PI_JyuData.Bd(intSrcHbIdx).KAZEI_CD = "A3" Then
                        rsetTempHb.KAZEI_CD = "Q3"

                    ElseIf PI_JyuData.Bd(intSrcHbIdx).KAZEI_CD = "A2" Then
                        rsetTempHb.KAZEI_CD = "Q2"
                    Else
                        '上記以外は商品の課税仕入区分
                        rsetTempHb.KAZEI_CD = PI_JyuData.Bd(intSrcHbIdx).Hin_KAZEI_SIRCD
                    End If

                    '税区分名称
                    Dim intKazeiIdx As Integer
                    ' The tax class name is looked up in the purchase tax-class list by the
                    ' converted code.
                    intKazeiIdx = FK07_GetKazeiIdx(m_KazeiSir, rsetTempHb.KAZEI_CD)
                    rsetTempHb.KAZEI_RM = m_KazeiSir(intKazeiIdx).KAZEI_RM

                    '納期が取得できない場合は税基準日を代わりに適用
                    Dim strYMD As String
                    ' The tax rate date is the computed delivery date when present, otherwise the
                    ' tax base date, so a line without a delivery date still gets a rate.
                    If Trim(rsetTempHb.NOUKI_YMD) <> "" Then
                        strYMD = rsetTempHb.NOUKI_YMD
                    Else
                        strYMD = m_KjnDate.TaxKjnYmd
                    End If
                    ' The rate is looked up in m_KazeiAll by tax code and that date.
                    rsetTempHb.ZEIRIT = FK14_GetZeirit(m_KazeiAll, rsetTempHb.KAZEI_CD, strYMD)   '税率産出

                    '単価

                    If m_Target.TUKA_CD = "JPY" Then

                        ' For yen there are two sources. When the setting allows it, the received
                        ' line's cost price is carried over. Otherwise only classes 010/020/030
                        ' fetch the supplier unit price and every other class gets 0.
                        If gunyUSE_GENKA_TO_TANKA = genmKyokaKbn.Ari Then
                            '受注の原価単価を引き継ぐ
                            rsetTempHb.TANKA = PI_JyuData.Bd(intSrcHbIdx).GENTANKA
                        Else
                            '伝区が010、020、030の場合に仕入単価をセット
                            Select Case rsetTempHb.DENKU_CD
                                Case "010", "020", "030"
                                    Call FK08.GetSirTnk(m_FK08SirTnkArg, rsetTempHb.HIN_CD, rsetTempHb.G_TANKA_FL, rsetTempHb.TANKA, genmKakerituYouhi.NotNeed)

                                Case Else
                                    rsetTempHb.TANKA = 0

                            End Select
                        End If

                        ' The yen amount is computed from weight, unit-price flag, quantity and
                        ' price with the supplier's rounding flag. The foreign price and amount
                        ' then simply mirror the yen values.
                        Call AutoCalc_Kin(rsetTempHb.JUR, rsetTempHb.G_TANKA_FL, rsetTempHb.SUR, rsetTempHb.TANKA, m_Sirsk.KNG_HSU_FL, rsetTempHb.KIN)

                        '外貨単価をセット
                        rsetTempHb.GAI_TANKA = rsetTempHb.TANKA

                        '外貨金額をセット
                        rsetTempHb.GAI_KIN = rsetTempHb.KIN

                    Else
                        '伝区が010、020、030の場合に外貨単価をセット
                        Select Case rsetTempHb.DENKU_CD
                            Case "010", "020", "030"
                                ' The foreign unit price is fetched for the target currency at its
                                ' decimal places; other classes get 0.
                                Call FK08.GetSirTnk_Gai(m_FK08SirTnkArg, rsetTempHb.HIN_CD, rsetTempHb.G_TANKA_FL, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, rsetTempHb.GAI_TANKA, genmKakerituYouhi.NotNeed)

                            Case Else
                                rsetTempHb.GAI_TANKA = 0

                        End Select

                        Call AutoCalc_GaiKin(rsetTempHb.JUR, rsetTempHb.G_TANKA_FL, rsetTempHb.SUR, rsetTempHb.GAI_TANKA, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, rsetTempHb.GAI_KIN)

                        '仕入通貨がJPY以外の場合、単価・金額は外貨をレート換算して求める
                        rsetTempHb.TANKA = CDec(Com07_RoundDecimal(rsetTempHb.GAI_TANKA * PO_HtuData.RATE, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False))

                        rsetTempHb.KIN = CDec(Com07_RoundDecimal(rsetTempHb.GAI_KIN * PO_HtuData.RATE, 0, m_Sirsk.KNG_HSU_FL, False))

                    End If

                    '一括消費税をセット
                    rsetTempHb.IKKATUZEI = 0

                    ' Line tax is computed from the yen amount using the target tax processing
                    ' flag and the header tax rounding flag. AddToTotalByZeirit then accumulates
                    ' the amount and tax per rate, which CalcDenpyoZei uses once all lines are
                    ' done.
                    Call AutoCalc_LineZei(rsetTempHb.KIN, m_Target.TAX_PROC_FL, PO_HtuData.TAX_HSU_FL, rsetTempHb.ZEIRIT, rsetTempHb.ZEIOFF, rsetTempHb.ZEI)

                    '税率別集計
                    Call AddToTotalByZeirit(rsetTempHb.KAZEI_CD, rsetTempHb.KAZEI_RM, rsetTempHb.ZEIRIT, rsetTempHb.KIN, _
                                      rsetTempHb.ZEIOFF, rsetTempHb.ZEI)

                    ' Adds the finished line to the order body.
                    PO_HtuData.Bd.Add(rsetTempHb)


                End If

            Next intSrcHbIdx

            '有効行が一行もなかった場合はエラー
            If PO_HtuData.Bd.Count() = 0 Then
                ' When no line qualified, an invalid-data code is returned instead of the generic
                ' error and PO_ErrMsg stays empty, so the caller can tell "nothing to order" from
                ' a failure.
                lngRetv = CInt(Com01Def.Com01Err.Inv)
                Return lngRetv
            End If

            '伝票の消費税を計算する。
            Call CalcDenpyoZei(False)

            ' Success is set only after CalcDenpyoZei has computed document-level tax from the
            ' per-rate totals built in the loop.
            lngRetv = FK01.RTN_OK

        Catch ex As Exception

            Dim objRefStack As New StackTrace()
            Dim objRefFrame As StackFrame = objRefStack.GetFrame(0)
            ' The exception text goes to PO_ErrMsg instead of a dialog, and the function returns
            ' the error code it started with.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objRefFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objRefFrame.GetMethod().Name

        End Try

        '-------------------------------------------------------------------
        Return lngRetv

    End Function

    '========================================================================================
    '　処理名：専用行の退避と消費税の再計算
    '
    '　機能：m_HtuNew.Bd の各行の消費税を再計算し、専用行は m_TaxLineOldData に退避して
    '　　　　明細リストから除去する
    '　備考：
    '
    '========================================================================================
    Private Function PullOutTaxInfoFromBdList(
                                             ByRef PO_ErrMsg As String
                                             ) As Integer

        ' Stays the error code unless the whole pass, including removal and document tax,
        ' finishes.
        Dim lngRetv As Integer = FK01.RTN_ERR
        Dim rsetHb As CLS_D21_Htu.gtypHtuBd
        rsetHb = New CLS_D21_Htu.gtypHtuBd
        Dim lineNos As New List(Of Integer)

        Try
            PO_ErrMsg = ""

            ' First pass: no rows are removed here, so indexes stay valid while iterating forward.
            For idx As Integer = 0 To m_HtuNew.Bd.Count - 1
                '行オブジェクトを取得

                rsetHb = m_HtuNew.Bd(idx)

                '専用行の場合
                If rsetHb.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    ' Lines at or above the tax-line number are tax-only lines; only their
                    ' HMEI_SEQ is collected, and they are skipped for tax and totals.
                    lineNos.Add(rsetHb.HMEI_SEQ)

                Else
                    '税を再計算
                    Call AutoCalc_LineZei(rsetHb.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, rsetHb.ZEIRIT, rsetHb.ZEIOFF, rsetHb.ZEI)

                    '税率別集計
                    Call AddToTotalByZeirit(rsetHb.KAZEI_CD, rsetHb.KAZEI_RM, rsetHb.ZEIRIT, rsetHb.KIN, _
                                      rsetHb.ZEIOFF, rsetHb.ZEI)
                End If

                ' Writes the row, with any recomputed tax fields, back to the same index.
                m_HtuNew.Bd(idx) = rsetHb
            Next idx


            '専用行を退避して明細から除去
            If lineNos.Count > 0 Then
                ' For each collected SEQ the body is scanned from the end; the matching row is
                ' appended to m_TaxLineOldData and removed. Exiting right after RemoveAt means the
                ' shifted indexes are never read.
                For idx As Integer = 0 To lineNos.Count - 1
                    For idx2 As Integer = m_HtuNew.Bd.Count - 1 To 0 Step -1
                        Dim rsetBd As CLS_D21_Htu.gtypHtuBd
                        rsetBd = New CLS_D21_Htu.gtypHtuBd
                        rsetBd = m_HtuNew.Bd(idx2)
                        If rsetBd.HMEI_SEQ = lineNos(idx) Then
                            'リストに退避
                            m_TaxLineOldData.Add(rsetBd)
                            'リストから除去
                            m_HtuNew.Bd.RemoveAt(idx2)
                            '必ず一件しかない
                            Exit For
                        End If
                    Next
                Next
            End If


            ' Document-level tax is recomputed only under the per-document tax mode; in other
            ' modes the per-line taxes computed above stand.
            If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                '票内の場合は、伝票単位の消費税を再計算してセットする
                Call CalcDenpyoZei(False)
            End If

            ' Reached only when the pass and any document tax recalculation finished without an
            ' exception.
            lngRetv = FK01.RTN_OK

        Catch ex As Exception

            Dim objRefStack As New StackTrace()
            Dim objRefFrame As StackFrame = objRefStack.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objRefFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objRefFrame.GetMethod().Name

        End Try

        '-------------------------------------------------------------------
        Return lngRetv

    End Function

    '========================================================================================
    '　処理名：仕入先変更時のヘッダ項目置き換え
    '
    '　機能：仕入先コードが変更された際に関連の項目をセットする
    '　備考：
    '
    '========================================================================================
    Private Function ReplaceHdFields_ForSirskChanging(
                                 ByRef PO_ErrMsg As String
                                 ) As Integer

        ' A failed person-in-charge search returns this code with PO_ErrMsg empty. By then the
        ' supplier codes, names, rounding flags and center have already been overwritten.
        Dim lngRetv As Integer = FK01.RTN_ERR


        Try
            PO_ErrMsg = ""

            With m_HtuNew

                '仕入先コード
                .SIRSK_CD = m_Sirsk.CD.Trim()

                '仕入先名１
                .SIRSK_NM1 = m_Sirsk.NM1.Trim()

                '仕入先名２
                .SIRSK_NM2 = m_Sirsk.NM2.Trim()

                '仕入先略称
                .SIRSK_RM = m_Sirsk.RM.Trim()

                '金額端数処理２
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                '消費税端数処理２
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL

                'センター仕入先
                .CNTER_Sir = m_Sirsk.CNTER

                ' The person in charge is the logged-in user when the input setting says so;
                ' otherwise it is the supplier's sales contact code.
                If gunyINP_TAN_KBN = genmInpTanKbn.Login Then
                    .TAN_CD = gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If

                ' A negative result means the person was not found. On success the found record is
                ' read from gusrFK02_Tanto and kept in m_Tanto for the department and business
                ' fields below.
                If FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    'エラーならば置き換えなし
                    Return lngRetv
                Else
                    m_Tanto = gusrFK02_Tanto
                    .TAN_RM = m_Tanto.TAN_RM
                    '部課コード
                    .BUKA_CD = m_Tanto.BUKA_CD
                    '事業コード
                    .JIGYOU_CD = m_Tanto.JIGYOU_CD
                    '事業略称
                    .JIGYOU_RM = m_Tanto.JIGYOU_RM
                    '御担当
                    .GOTANTOU = m_Sirsk.GOTANTOU.Trim

                    '仕入先_地区コード
                    .TIKU_CD = Trim(m_Sirsk.TIKU_CD)
                    '仕入先_地区名称
                    .TIKU_NM = Trim(m_Sirsk.TIKU_NM)

                    '通貨コード
                    .TUKA_CD = m_Sirsk.TUKA_CD

                    '摘要
                    .MEMO = ""

                    ' A supplier change also clears the memo and the file path.
                    .FILE_PATH = ""

                End If
            End With

            ' Success is reported only after the person-in-charge fields have been filled.
            lngRetv = FK01.RTN_OK


        Catch ex As Exception

            Dim objRefStack As New StackTrace()
            Dim objRefFrame As StackFrame = objRefStack.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objRefFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objRefFrame.GetMethod().Name

        End Try

        '-------------------------------------------------------------------
        Return lngRetv

    End Function


#End Region


End Class
