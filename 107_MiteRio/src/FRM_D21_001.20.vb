' Works out per-warehouse stock figures for one item on this form by combining database totals
' with order rows still on the form's spread. CalcAllZaiko drives the work. It reads the item's
' name and office through Read_M52_HIN and lists the in-use warehouses with their stock columns in
' one query. For each warehouse it asks FK11 for cumulative, order-remaining and
' order-received-remaining amounts. GetMeisaiHtuZanSur adds the spread's matching order rows, net
' of arrivals held in m_NyuukaByHMeiSeq. All three functions return 0 on success and -255 with
' PO_ErrMsg filled on failure; the two database readers return 15 when the data layer reports
' Com01Err.Inv.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

    '================================================================================
    '　変数宣言　
    '================================================================================

    '================================================================================
    '　明細別発注済数取得　
    '================================================================================
    Private Function GetMeisaiHtuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_KJnYmd As String _
                                , ByRef PO_HtuZanSur As Decimal, ByRef PO_HtuZanJur As Decimal _
                                , ByRef PO_ErrMsg As String) As Integer

        ' Sums, for one warehouse and item, the order-remaining quantity and weight of the
        ' spread's matching order rows, then subtracts arrivals already logged for those rows. RTN
        ' starts at -255 and becomes 0 only after the loop finishes, so an exception returns -255
        ' with PO_ErrMsg set.
        Dim RTN As Integer = -255

        Dim lngLp1 As Integer
        Dim lngLpEnd1 As Integer

        Dim intStat As Boolean
        Dim strTType As String
        Dim lngHDataNo As FKDef.genmNyuukaFl


        Dim strSoukoCd As String
        Dim strHINCD As String
        Dim strKjnYmd As String

        ' Gross spread amounts and arrival amounts are kept apart and only netted at the end.
        Dim decHtuZanSur As Decimal = 0
        Dim dblHtuZanJur As Decimal = 0

        Dim decNyuukaSur As Decimal = 0
        Dim decNyuukaJur As Decimal = 0

        Dim strServerDate As String
        Dim intHMEI_SEQ As Integer

        Try

            ' Outputs are zeroed first, so when the scan throws they still read zero rather than a
            ' figure from an earlier call.
            PO_ErrMsg = ""
            PO_HtuZanSur = 0
            PO_HtuZanJur = 0

            ' Inputs are trimmed before the exact string matches below; the spread values are
            ' compared as read.
            PI_SoukoCd = Trim(PI_SoukoCd)           '倉庫コード
            PI_HinCd = Trim(PI_HinCd)               '商品コード
            PI_KJnYmd = Trim(PI_KJnYmd)             '基準日

            ' Rows dated before this server date are skipped. The test is an ordinal string
            ' comparison, so the server date and the spread dates must share the same sortable
            ' text format.
            strServerDate = FK01.gcnnMain.GetSvrTime(True)

            '----------------------------------------------------------------------
            'スプレッド内容を検索
            '----------------------------------------------------------------------
            lngLpEnd1 = spd1_Main.RowCount - 1

            ' Each record spans m_SpdInfo.DanSuu spread rows, and when adding rows is allowed the
            ' last record is left out of the scan. For example, RowCount 9, DanSuu 3 and RowAdd
            ' True give lngLpEnd1 = 5, so the loop visits record starts 0 and 3 and skips rows 6
            ' to 8.
            If m_GamenKyoka.RowAdd = True Then
                lngLpEnd1 = lngLpEnd1 - m_SpdInfo.DanSuu
            End If

            ' lngLp1 is the first row of a record; each field is read at that row plus its
            ' Fld(n).Dan offset, in column Fld(n).Retu.
            For lngLp1 = 0 To lngLpEnd1 - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                intStat = SpdComm.GetCellValue_Boolean(spd1_Main, lngLp1 + m_SpdInfo.Fld(0).Dan,                   m_SpdInfo.Fld(0).Retu)        '状態　
                strTType = SpdComm.GetCellValue_String(spd1_Main, lngLp1 + m_SpdInfo.Fld(29).Dan,                 m_SpdInfo.Fld(29).Retu)       '種別
                lngHDataNo = SpdComm.GetCellValue_Integer(spd1_Main, lngLp1 + m_SpdInfo.Fld(42).Dan,              m_SpdInfo.Fld(42).Retu)       '入荷フラグ
                strSoukoCd = SpdComm.GetCellValue_String(spd1_Main, lngLp1 + m_SpdInfo.Fld(7).Dan,                Me.m_SpdInfo.Fld(7).Retu)     '倉庫コード
                strHINCD = SpdComm.GetCellValue_String(spd1_Main, lngLp1 + m_SpdInfo.Fld(3).Dan,                  m_SpdInfo.Fld(3).Retu)        '商品コード
                strKjnYmd = SpdComm.GetCellValue_Date(spd1_Main, lngLp1 + m_SpdInfo.Fld(6).Dan,                   m_SpdInfo.Fld(6).Retu)        '年月日

                ' A blank date falls back to the form's stock base date, so the row can still be
                ' tested against the date range.
                If Trim(strKjnYmd) = "" Then
                    strKjnYmd = m_KjnDate.ZaikoKjnYmd
                End If

                ' A row counts only if every test passes: state cell False, arrival flag not All,
                ' same warehouse and item, date not before the server date, date not after
                ' PI_KJnYmd when one is given, and type outside 012, 022, 032 and 090.
                If intStat = False Then
                    If lngHDataNo <> FKDef.genmNyuukaFl.All Then

                        If strSoukoCd = PI_SoukoCd Then
                            If strHINCD = PI_HinCd Then
                                If strKjnYmd >= strServerDate Then
                                    If PI_KJnYmd = "" OrElse strKjnYmd <= PI_KJnYmd Then
                                        If strTType <> "012" _
                                            AndAlso strTType <> "022" _
                                            AndAlso strTType <> "032" _
                                            AndAlso strTType <> "090" Then
                                            ' Order-remaining quantity and weight come from fields
                                            ' 12 and 13 of the record as gross figures; arrivals
                                            ' are taken off only after the loop.
                                            decHtuZanSur += CDec(SpdComm.GetCellValue_Decimal(spd1_Main, lngLp1 + m_SpdInfo.Fld(12).Dan,   m_SpdInfo.Fld(12).Retu))        '発注残数
                                            dblHtuZanJur += CDec(SpdComm.GetCellValue_Decimal(spd1_Main, lngLp1 + m_SpdInfo.Fld(13).Dan,   m_SpdInfo.Fld(13).Retu))        '発注残重量

                                            ' The row's HMEI_SEQ links it to its arrival list in
                                            ' m_NyuukaByHMeiSeq; because of the Exit For below,
                                            ' only the first entry with that key is used.
                                            intHMEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, lngLp1 + m_SpdInfo.Fld(26).Dan,   m_SpdInfo.Fld(26).Retu)

                                            '入荷日付単位配列をチェックする
                                            If m_NyuukaByHMeiSeq.Count > 0 Then
                                                For lngLp2 As Integer = 0 To m_NyuukaByHMeiSeq.Count - 1
                                                    If m_NyuukaByHMeiSeq(lngLp2).HMEI_SEQ = intHMEI_SEQ Then
                                                        '一致する明細のデータがあった場合
                                                        With m_NyuukaByHMeiSeq(lngLp2)
                                                            If .Nyuuka.Count > 0 Then

                                                                ' An empty base date subtracts every recorded
                                                                ' arrival of the row, whatever its date.
                                                                If PI_KJnYmd = "" Then
                                                                    '基準日がない場合はすべて加算
                                                                    For lngLp3 As Integer = 0 To .Nyuuka.Count - 1
                                                                        With .Nyuuka(lngLp3)
                                                                            decNyuukaSur += .SIR_SUR
                                                                            decNyuukaJur += .SIR_JUR
                                                                        End With
                                                                    Next
                                                                Else

                                                                    ' With a base date, arrivals are summed until the
                                                                    ' first one dated after it. This assumes .Nyuuka is
                                                                    ' ordered by SIR_YMD ascending; otherwise in-range
                                                                    ' arrivals after that point would not be counted.
                                                                    For lngLp3 As Integer = 0 To .Nyuuka.Count - 1
                                                                        If .Nyuuka(lngLp3).SIR_YMD > PI_KJnYmd Then
                                                                            Exit For
                                                                        End If

                                                                        With .Nyuuka(lngLp3)
                                                                            decNyuukaSur += .SIR_SUR
                                                                            decNyuukaJur += .SIR_JUR
                                                                        End With
                                                                    Next

                                                                End If

                                                            End If
                                                        End With

                                                        ' Stops the search at the matching entry, so a row's
                                                        ' arrivals are subtracted only once.
                                                        Exit For

                                                    End If
                                                Next
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            '残数を算出 - 入荷済数を減算する
            PO_HtuZanSur = decHtuZanSur - decNyuukaSur
            ' Arrivals from all matched rows are subtracted once at the end. For example, rows
            ' with 10 and 5 remaining and 3 arrived on the first give 12. The result goes negative
            ' when arrivals exceed the spread amounts.
            PO_HtuZanJur = dblHtuZanJur - decNyuukaJur

            RTN = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method itself, so the message ends with this
            ' form's type name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return RTN
    End Function

    '================================================================================
    '　在庫計算
    '--------------------------------------------------------------------------------
    'PI_HinCd       : 商品コード
    'PI_KJnYmd      : 基準日
    'PI_NoukiMeisai : 納期計算用基準日
    'PO_ZaikoArg    : 計算結果
    'RTN            : 0:エラーなし
    '                :0以外:エラーあり
    '================================================================================
    Private Function CalcAllZaiko(ByVal PI_HinCd As String, ByVal PI_KJnYmd As String, ByVal PI_NoukiMeisai As String _
                                    , ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg, ByRef PO_ErrMsg As String) As Integer

        ' Fills PO_ZaikoArg with one Meisai entry per in-use warehouse for the item, plus a Total
        ' that adds up every entry. RTN becomes 0 only after all warehouses are processed. A
        ' failing helper leaves -255 with the helper's PO_ErrMsg, and Com01Err.Inv from the
        ' warehouse query gives 15.
        Dim RTN As Integer = -255

        Dim objRet As Com01Def.Com01Err
        Dim strSQL As String
        Dim dstIN As DataSet = Nothing
        Dim strKjnYmdForNouki As String = ""

        Dim udTmpRuikei As FK11.gtypFK11RuikeiSum = Nothing            '累計取得
        Dim udTmpRuikeiZan As FK11.gtypFK11RuikeiSum = Nothing         '累計残

        Dim decJyuZanSurOrg As Decimal = 0
        Dim decJyuZanJurOrg As Decimal = 0

        Dim intHtuOrg As Integer = 0

        Dim decHtuZanSumNasi As Decimal = 0
        Dim decHtuZanSumJurNasi As Decimal = 0

        Dim decSoukoHtuZanSumNasi As Decimal = 0
        Dim decSoukoHtuZanSumJurNasi As Decimal = 0

        Dim decMeisaiHtuZanSur As Decimal = 0
        Dim decMeisaiHtuZanJur As Decimal = 0

        Try

            PO_ErrMsg = ""

            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)
            PI_NoukiMeisai = Trim(PI_NoukiMeisai)

            PO_ZaikoArg.Initialize()

            PO_ZaikoArg.HIN_CD = PI_HinCd

            '納期等計算日
            If Trim(PI_NoukiMeisai) <> "" Then
                strKjnYmdForNouki = PI_NoukiMeisai
            Else
                strKjnYmdForNouki = PI_KJnYmd
            End If


            '本体登録検索用の伝票番号取得
            Select Case m_Mode
                Case MyMode.Add_1
                    '処理なし
                Case MyMode.Add_2
                    '処理なし
                Case MyMode.JyuDoujiHtu
                    '処理なし
                Case Else
                    intHtuOrg = m_HtuOld.HDATA_NO

            End Select

            '商品マスターを読む
            If Read_M52_HIN(PI_HinCd, PO_ZaikoArg.HIN_NM1, PO_ZaikoArg.Hin_JIGYOU_CD, PO_ZaikoArg.Hin_JIGYOU_RM, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            strSQL = ""

            ' The inner UNION ALL yields a zero row for every warehouse of the company, plus the
            ' item's R31_SOUKO_HIN rows with empty DEN_BNR_CD and DATA_NO 0. Grouping by warehouse
            ' then sums them, so a warehouse with no such rows still appears with 0.
            strSQL &= "SELECT  "
            strSQL &= "S.SOUKO_CD, "
            strSQL &= "M50.SOUKO_RM, "
            strSQL &= "M50.JIGYOU_CD, "
            strSQL &= "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            strSQL &= "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            strSQL &= "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "

            strSQL &= "FROM ( "
            'マスタから
            strSQL &= "SELECT  "
            strSQL &= "M50.SOUKO_CD, "
            strSQL &= "0 AS ST_KAZN_SUR, "
            strSQL &= "0 AS ST_KAZN_JUR "
            strSQL &= "FROM M50_SOUKO AS M50 "
            strSQL &= "WHERE  "
            ' Quotes inside values are doubled so each value stays within its SQL string literal.
            strSQL &= "M50.KAISYA_CD='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' UNION ALL keeps identical R31 rows, which UNION would merge, so each one is added
            ' into the sum.
            strSQL &= "UNION ALL "

            'マスタに含まれない特別倉庫データを読みに行く
            strSQL &= "SELECT  "
            strSQL &= "SOUKO_CD, "
            strSQL &= "SUR AS ST_KAZN_SUR, "
            strSQL &= "JUR AS ST_KAZN_JUR "
            strSQL &= "FROM R31_SOUKO_HIN "
            strSQL &= "WHERE "
            strSQL &= "HIN_CD ='" & Replace(PI_HinCd, "'", "''") & "' AND  "
            strSQL &= "DEN_BNR_CD ='' AND DATA_NO = 0 AND KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL &= ") AS S "

            '追加(2012/06/11)
            strSQL &= "LEFT JOIN M50_SOUKO AS M50 ON "
            ' The LEFT JOIN gives NULL master columns for a warehouse code found only in
            ' R31_SOUKO_HIN. The SIYO_KBN = 1 filter then drops such rows, together with
            ' warehouses not in use.
            strSQL &= "M50.SOUKO_CD = S.SOUKO_CD AND  "
            strSQL &= "M50.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            '追加/

            strSQL &= "LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL &= "M20.JIGYOU_CD =M50.JIGYOU_CD AND  "
            strSQL &= "M20.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            '使用していないレコードは除外する
            strSQL &= "WHERE  "
            strSQL &= "M50.SIYO_KBN = " & 1 & "  "

            strSQL &= "GROUP BY  "
            strSQL &= "S.SOUKO_CD, "
            strSQL &= "M50.SOUKO_RM, "
            strSQL &= "M50.JIGYOU_CD, "
            strSQL &= "M20.JIGYOU_RM "
            ' Rows are ordered by warehouse code, which fixes the order of the Meisai entries.
            strSQL &= "ORDER BY S.SOUKO_CD  "

            dstIN = New DataSet

            objRet = FK01.gcnnMain.ExecuteAdapter(strSQL, dstIN, "")

            ' Com01Err.Inv returns 15 without a message; any other non-zero result leaves -255
            ' with a fixed message.
            If objRet <> 0 Then
                If objRet = Com01Def.Com01Err.Inv Then
                    RTN = 15

                    Exit Try
                Else
                    PO_ErrMsg = "倉庫別商品在庫マスタ、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Meisai is sized to the row count. With no rows this makes an empty array, the loop
            ' is skipped, and 0 is returned with Total left as Initialize set it.
            ReDim PO_ZaikoArg.Meisai(dstIN.Tables(0).Rows.Count - 1)

            With dstIN.Tables(0)

                For lngLp1 As Integer = 0 To .Rows.Count - 1
                    With .Rows(lngLp1)

                        PO_ZaikoArg.Meisai(lngLp1).Initialize()

                        PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
                        PO_ZaikoArg.Meisai(lngLp1).SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim

                        PO_ZaikoArg.Meisai(lngLp1).Souko_JIGYOU_CD = CStr(.Item("JIGYOU_CD")).Trim
                        PO_ZaikoArg.Meisai(lngLp1).Souko_JIGYOU_RM = CStr(.Item("JIGYOU_RM")).Trim

                    End With

                    PO_ZaikoArg.Meisai(lngLp1).CanSelect = True

                    '納期等計算日までの累計
                    If FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, strKjnYmdForNouki, udTmpRuikei, PO_ErrMsg, "", 0, True, "", 0) < 0 Then
                        Exit Try
                    End If

                    '納期等計算日までの累計残
                    If FK11.GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, strKjnYmdForNouki, udTmpRuikeiZan, PO_ErrMsg, "", 0) < 0 Then
                        Exit Try
                    End If

                    '納期用計算基準日に於ける発注済み数
                    If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, strKjnYmdForNouki, strKjnYmdForNouki, decHtuZanSumNasi, decHtuZanSumJurNasi, PO_ErrMsg, intHtuOrg, 0, 0) < 0 Then
                        Exit Try
                    End If

                    '倉発残用
                    If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, "", "", decSoukoHtuZanSumNasi, decSoukoHtuZanSumJurNasi, PO_ErrMsg, intHtuOrg, 0, 0) < 0 Then
                        Exit Try
                    End If

                    '受注残数
                    If FK11.GetJyuZanSur(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, decJyuZanSurOrg, decJyuZanJurOrg, PO_ErrMsg, 0, 0, 0, 0) < 0 Then
                        Exit Try
                    End If

                    '明細別発注済数
                    If GetMeisaiHtuZanSur(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, strKjnYmdForNouki, decMeisaiHtuZanSur, decMeisaiHtuZanJur, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    decHtuZanSumNasi += decMeisaiHtuZanSur
                    decHtuZanSumJurNasi += decMeisaiHtuZanJur

                    '倉発残用　明細別発注済数
                    If GetMeisaiHtuZanSur(PO_ZaikoArg.Meisai(lngLp1).SOUKO_CD, PI_HinCd, "", decMeisaiHtuZanSur, decMeisaiHtuZanJur, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    decSoukoHtuZanSumNasi += decMeisaiHtuZanSur
                    decSoukoHtuZanSumJurNasi += decMeisaiHtuZanJur

                    With PO_ZaikoArg.Meisai(lngLp1)
                        ' Actual stock is the query's stock column plus the cumulative udTmpRuikei
                        ' movement, e.g. 100 + 15 = 115.
                        .JituSur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_SUR")) + udTmpRuikei.SUR               '実在庫数
                        .JituJur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_JUR")) + udTmpRuikei.JUR               '実在庫重量

                        .HtuZanSur = decHtuZanSumNasi                                                                   '発注残数
                        .HtuZanJur = decHtuZanSumJurNasi                                                                '発注残重量

                        '受注残
                        .JyuZanSur = decJyuZanSurOrg                                                                    '受注残数
                        .JyuZanJur = decJyuZanJurOrg                                                                    '受注残重量

                        .SyukkaSumiSur = udTmpRuikeiZan.SYUKKA_SUR                                                      '出荷済数
                        .SyukkaSumiJur = udTmpRuikeiZan.SYUKKA_JUR                                                      '出荷済重量

                        'Ｙ/Ｎにより「有効在庫数」の算出式を変える
                        If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                            .YukoSur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_SUR")) + udTmpRuikeiZan.SUR + decHtuZanSumNasi - decJyuZanSurOrg                                                     '有効数
                            .YukoJur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_JUR")) + udTmpRuikeiZan.JUR + decHtuZanSumJurNasi - decJyuZanJurOrg                                                     '有効重
                        Else
                            .YukoSur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_SUR")) + udTmpRuikeiZan.SUR - decJyuZanSurOrg                                                                           '有効数
                            .YukoJur = CDec(dstIN.Tables(0).Rows(lngLp1).Item("ST_KAZN_JUR")) + udTmpRuikeiZan.JUR - decJyuZanJurOrg                                                                           '有効重
                        End If

                        .SouHtuZanSur = decSoukoHtuZanSumNasi                                                           '倉発残数
                        .SouHtuZanJur = decSoukoHtuZanSumJurNasi                                                        '倉発残重量

                        '総合計(実在等)
                        PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(lngLp1).JituSur         'Add 2015/11/09
                        PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(lngLp1).JituJur         'Add 2015/11/09
                        PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(lngLp1).HtuZanSur     'Add 2015/11/09
                        PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(lngLp1).HtuZanJur     'Add 2015/11/09
                        PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(lngLp1).JyuZanSur     'Add 2015/11/09
                        PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(lngLp1).JyuZanJur     'Add 2015/11/09
                        PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(lngLp1).SyukkaSumiSur     'Add 2015/11/09
                        PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(lngLp1).SyukkaSumiJur     'Add 2015/11/09
                        PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(lngLp1).YukoSur     'Add 2015/11/09
                        PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(lngLp1).YukoJur     'Add 2015/11/09
                        PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(lngLp1).SouHtuZanSur     'Add 2015/11/09
                        PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(lngLp1).SouHtuZanJur     'Add 2015/11/09
                    End With
                Next

            End With


            '処理終了
            RTN = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            ' Disposal errors are swallowed so they cannot replace the return value or message
            ' already set.
            Try
                If dstIN IsNot Nothing Then
                    dstIN.Dispose()
                    dstIN = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

        Return RTN

    End Function


    '================================================================================
    '　M52_HIN読み込み　
    '--------------------------------------------------------------------------------
    '　機能：　商品マスター情報取得
    '--------------------------------------------------------------------------------
    '　引数：　VB → PI_HinCd(商品コード)　Read キー値
    '　　　：　VB ←PO_HinNm(商品名)            Value
    '================================================================================
    Private Function Read_M52_HIN(ByVal PI_HinCd As String, ByRef PO_HinNm1 As String, ByRef PO_JigyouCd As String _
        , ByRef PO_JiryouRm As String, ByRef PO_ErrMsg As String) As Integer

        ' Reads the item's name and office code for company FK01.gstrKaiCd, with the office short
        ' name from M20_JIGYOUSYO. Outputs are cleared first, so on failure the caller gets empty
        ' strings unless a value was already assigned.
        Dim RTN As Integer = -255

        Dim objRet As Com01Def.Com01Err
        Dim strSQL As String
        Dim dstIN As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""

            PI_HinCd = Trim(PI_HinCd)

            strSQL = ""

            strSQL &= "SELECT "
            strSQL &= " M52.HIN_NM, M52.JIGYOU_CD, "
            strSQL &= " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "

            strSQL &= "FROM "
            strSQL &= " M52_HIN AS M52 "
            ' The LEFT JOIN keeps the item when its office is missing from M20_JIGYOUSYO; ISNULL
            ' then returns '' for JIGYOU_RM.
            strSQL &= " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL &= "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            strSQL &= "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            strSQL &= "WHERE "
            strSQL &= " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL &= " M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dstIN = New DataSet
            objRet = FK01.gcnnMain.ExecuteAdapter(strSQL, dstIN, "")

            If objRet <> 0 Then
                If objRet = Com01Def.Com01Err.Inv Then
                    RTN = 15
                    Exit Try
                Else
                    PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Only the first returned row is read. An unknown item code returns no row, so Rows(0)
            ' throws and the Catch sets PO_ErrMsg with RTN still -255. A NULL HIN_NM or JIGYOU_CD
            ' also ends in the Catch, because CStr cannot convert DBNull.
            With dstIN.Tables(0).Rows(0)
                PO_HinNm1 = CStr(.Item("HIN_NM")).Trim
                PO_JigyouCd = CStr(.Item("JIGYOU_CD")).Trim
                PO_JiryouRm = CStr(.Item("JIGYOU_RM")).Trim
            End With

            RTN = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            Try
                If dstIN IsNot Nothing Then
                    dstIN.Dispose()
                    dstIN = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try

        Return RTN

    End Function

End Class
