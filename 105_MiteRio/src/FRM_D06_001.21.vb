' Calculates stock quantities and weights for an item, either for one warehouse (CalcGenZaiko) or
' for every warehouse returned by a company-wide query (CalcAllZaiko). Each figure combines
' carried-over stock with cumulative movement totals, open purchase-order balances and open order
' balances read through FK11. Both calculators take the reference date from the detail delivery
' date when it is non-blank, else from the given reference date, and pass the loaded order's
' JDATA_NO to GetJyuZanSur outside the two add modes. The database order balance is then increased
' by GetMeisaiJyuZanSur, which scans the rows on spd1_Main and subtracts shipments already
' recorded per detail sequence in m_SyukkaByJMeiSeq. CalcAllZaiko first calls Read_M52_HIN for the
' item name and business unit, and every method reports failure through its return code and
' PO_ErrMsg, catching exceptions itself.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint
Imports FarPoint.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 with PO_GenZaiko filled, -150 when the warehouse or item code is blank after
    ''' trimming, and -255 on any failed read or exception. Actual stock JituSur is carried-over
    ''' stock plus the tRuikeiSum movement total, while available stock YukoSur uses the uRuikeiSum
    ''' total and the open balances.
    ''' </summary>
    Private Function CalcGenZaiko(
            ByVal PI_SoukoCd As String,
            ByVal PI_HinCd As String,
            ByVal PI_KjnYmd As String,
            ByVal PI_NoukiMeisai As String,
            ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko,
            ByRef PO_ErrMsg As String
        ) As Integer

        '=====================================================================
        'NAME         : CalcGenZaiko
        '機能説明     : 倉庫商品の限界在庫を計算する
        '=====================================================================
        CalcGenZaiko = -255

        Dim ZaikoM As New FK11.gtypFK11ZaikoM                      '在庫マスタ
        Dim RtnCd As Integer                                                  'リターンコード
        Dim KjnYmd As String = ""
        Dim tRuikeiSum As New FK11.gtypFK11RuikeiSum   '集計レコードのデータバッファ
        Dim uRuikeiSum As New FK11.gtypFK11RuikeiSum   '集計レコードのデータバッファ
        '出庫レコード別項目()
        Dim uHtuZanSur As Decimal = 0D '発注残数量合計
        Dim uHtuZanJur As Decimal = 0D '発注残重量合計
        Dim uJyuZanSur As Decimal = 0D '受注残数量合計
        Dim uJyuZanJur As Decimal = 0D '受注残重量合計
        Dim DataNo As Integer = 0 '自データNo
        Dim MJyuZanSur As Decimal = 0D '明細受注残数
        Dim MJyuZanJur As Decimal = 0D '明細受注残量
        Try
            PO_ErrMsg = ""
            '配列を初期化
            PO_GenZaiko.Initialize()


            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            ' Blank codes are rejected before any database read.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                Return -150
            End If

            ' A non-blank detail delivery date overrides PI_KjnYmd for every total below.
            If Trim(PI_NoukiMeisai) <> "" Then
                KjnYmd = PI_NoukiMeisai
            Else
                KjnYmd = PI_KjnYmd
            End If

            '商品マスタを取得
            RtnCd = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, ZaikoM, Nothing, PO_ErrMsg, 0D)
            ' Codes 0 and 15 from the stock master read both continue; any other code aborts with
            ' -255 and the message left by Read_M53_SOUKO_HIN.
            Select Case RtnCd
                Case 0, 15
                Case Else
                    Exit Try
            End Select
            PO_GenZaiko.SaiteiZai = ZaikoM.SAITEI_ZAI
            PO_GenZaiko.SaidaiZai = ZaikoM.SAIDAI_ZAI
            ' Outside Add_1 and Add_2, DataNo takes the loaded order's JDATA_NO and is passed to
            ' GetJyuZanSur; in the add modes it stays 0.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                Case Else
                    DataNo = m_JyuOld.JDATA_NO
            End Select
            'ルート集計よしずみを読み込む
            RtnCd = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, ZaikoM.ST_KAZN_YMD, KjnYmd, tRuikeiSum, PO_ErrMsg, "", 0, True, "", 0)
            If RtnCd < 0 Then Exit Try

            'ルート集計よしずみＢEＦＯＲＥを読み込む
            RtnCd = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, ZaikoM.ST_KAZN_YMD, KjnYmd, uRuikeiSum, PO_ErrMsg, "", 0)
            If RtnCd < 0 Then Exit Try

            '発注残数量を取得
            RtnCd = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, KjnYmd, KjnYmd, uHtuZanSur, uHtuZanJur, PO_ErrMsg, 0, 0, 0)
            If RtnCd < 0 Then Exit Try
            '受注残数を取得
            RtnCd = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, uJyuZanSur, uJyuZanJur, PO_ErrMsg, DataNo, 0, 0, 0)
            If RtnCd < 0 Then Exit Try
            '明細出庫の受注残数を取得
            RtnCd = GetMeisaiJyuZanSur(PI_SoukoCd, PI_HinCd, KjnYmd, MJyuZanSur, MJyuZanJur, PO_ErrMsg)
            If RtnCd < 0 Then Exit Try
            ' Order balances from matching rows on spd1_Main are added to the database balance, so
            ' available stock reflects what is entered on screen.
            uJyuZanSur += MJyuZanSur
            uJyuZanJur += MJyuZanJur

            PO_GenZaiko.JituSur = ZaikoM.ST_KAZN_SUR + tRuikeiSum.SUR
            PO_GenZaiko.JituJur = ZaikoM.ST_KAZN_JUR + tRuikeiSum.JUR
            ' With the available-stock flag Yes, open purchase orders count as incoming:
            ' carry-over 100, uRuikeiSum.SUR -30, purchase balance 20 and order balance 15 give
            ' YukoSur 75; with the flag off the purchase balance is ignored and the result is 55.
            If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                PO_GenZaiko.YukoSur = ZaikoM.ST_KAZN_SUR + uRuikeiSum.SUR + uHtuZanSur - uJyuZanSur
                PO_GenZaiko.YukoJur = ZaikoM.ST_KAZN_JUR + uRuikeiSum.JUR + uHtuZanJur - uJyuZanJur
            Else
                PO_GenZaiko.YukoSur = ZaikoM.ST_KAZN_SUR + uRuikeiSum.SUR - uJyuZanSur
                PO_GenZaiko.YukoJur = ZaikoM.ST_KAZN_JUR + uRuikeiSum.JUR - uJyuZanJur
            End If

            Return 0
        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with this class and
            ' method name; the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 with the grid's order balance for one warehouse and item, optionally one lot, or
    ''' -255 on exception; the outputs are zeroed first and written only at the end, so an exception
    ''' leaves them at 0.
    ''' </summary>
    Private Function GetMeisaiJyuZanSur(
            ByVal PI_SoukoCd As String,
            ByVal PI_HinCd As String,
            ByVal PI_KJnYmd As String,
            ByRef PO_JyuZanSur As Decimal,
            ByRef PO_JyuZanJur As Decimal,
            ByRef PO_ErrMsg As String,
            Optional ByVal PI_LotRenban As Integer = 0
        ) As Integer

        GetMeisaiJyuZanSur = -255

        '**************************************************
        '機能：出庫データから受注残数量を取得する
        '**************************************************
        Dim I As Integer
        Dim iEndRow As Integer
        Dim SyoriKbn As String
        Dim SyukkaFl As FKDef.genmSyukkaFl
        Dim uSoukoCd As String
        Dim uHinCd As String
        Dim iJMeiSeq As Integer
        Dim UriSur As Decimal = 0D
        Dim UriJur As Decimal = 0D
        Dim MutiSur As Decimal = 0D
        Dim MutiJur As Decimal = 0D
        Dim LotRenban As Integer = 0 'ロット連番
        Try
            PO_ErrMsg = ""
            PO_JyuZanSur = 0D
            PO_JyuZanJur = 0D

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            '明細データの最大値設定（新規行を考慮）
            iEndRow = spd1_Main.RowCount - 1
            ' When rows may be added, the trailing DanSuu rows are the new-row block and are left
            ' out of the scan.
            If m_GamenKyoka.RowAdd = True Then
                iEndRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                For I = 0 To iEndRow - .DanSuu + 1 Step .DanSuu
                    '削除行の場合は読み飛ばす
                    Dim bDel As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(0).Dan, .Fld(0).Retu)
                    '処理区分を取得する
                    SyoriKbn = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(38).Dan, .Fld(38).Retu)
                    '出庫フラグを取得する
                    SyukkaFl = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(45).Dan, .Fld(45).Retu)
                    '倉庫商品コードを取得する
                    uSoukoCd = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(6).Dan, .Fld(6).Retu)
                    '商品コードを取得する
                    uHinCd = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(3).Dan, .Fld(3).Retu)
                    ' The lot cell is read only when a lot filter is given; otherwise LotRenban
                    ' stays 0 and the lot test below passes because PI_LotRenban is 0.
                    If PI_LotRenban <> 0 Then
                        LotRenban = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(9).Dan, .Fld(9).Retu)
                    End If
                    ' A row counts only if it is not marked deleted, its shipping flag is not All,
                    ' and its warehouse and item cells equal the trimmed arguments; the cell
                    ' values are compared as read.
                    If bDel = False AndAlso
                            FKDef.genmSyukkaFl.All <> SyukkaFl AndAlso
                            uSoukoCd = PI_SoukoCd AndAlso uHinCd = PI_HinCd Then
                        If PI_LotRenban = 0 OrElse LotRenban = PI_LotRenban Then
                            ' Rows with processing codes 412, 422, 432 and 490 are skipped
                            ' entirely, adding neither to the ordered amount nor to the shipped
                            ' amount.
                            If SyoriKbn <> "412" AndAlso
                              SyoriKbn <> "422" AndAlso
                              SyoriKbn <> "432" AndAlso
                              SyoriKbn <> "490" Then '返品、倉降し、入加降し以外
                                UriSur += SpdComm.GetCellValue_Decimal(spd1_Main, I + .Fld(16).Dan, .Fld(16).Retu)
                                UriJur += SpdComm.GetCellValue_Decimal(spd1_Main, I + .Fld(17).Dan, .Fld(17).Retu)
                                ' The row's detail sequence links it to m_SyukkaByJMeiSeq; only
                                ' the first entry with that JMEI_SEQ is used (Exit For), and all
                                ' of its Syukka records are summed as already shipped.
                                iJMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(34).Dan, .Fld(34).Retu)
                                If m_SyukkaByJMeiSeq.Count > 0 Then
                                    For ii = 0 To m_SyukkaByJMeiSeq.Count - 1
                                        If m_SyukkaByJMeiSeq(ii).JMEI_SEQ = iJMeiSeq Then
                                            With m_SyukkaByJMeiSeq(ii)
                                                If .Syukka.Count > 0 Then
                                                    For ij = 0 To .Syukka.Count - 1
                                                        With .Syukka(ij)
                                                            MutiSur += .URI_SUR
                                                            MutiJur += .URI_JUR
                                                        End With
                                                    Next
                                                End If
                                            End With
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End With

            ' Balance is ordered minus shipped: rows of 50 and 30 with 20 already shipped against
            ' them give 60; the result goes negative if recorded shipments exceed the rows.
            PO_JyuZanSur = UriSur - MutiSur
            PO_JyuZanJur = UriJur - MutiJur

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 with one Meisai entry per warehouse row plus Total sums, 15 when the warehouse
    ''' query reports Inv (Meisai is then left as Initialize set it), and -255 on any failed read or
    ''' exception.
    ''' </summary>
    Private Function CalcAllZaiko(
            ByVal PI_HinCd As String,
            ByVal PI_KJnYmd As String,
            ByVal PI_NoukiMeisai As String,
            ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg,
            ByRef PO_ErrMsg As String
        ) As Integer
        '=====================================================================
        'NAME         : CalcAllZaiko
        '機能説明     : 全倉庫の商品在庫を計算する
        '=====================================================================
        CalcAllZaiko = -255

        Dim liErr As Com01Def.Com01Err '共通関数リターンコード
        Dim strSQL As String            'SQL文
        Dim dsread As DataSet = Nothing
        Dim KjnYmd As String = ""
        Dim tRuikeiSum As New FK11.gtypFK11RuikeiSum   '集計レコードのデータバッファ
        Dim uRuikeiSum As New FK11.gtypFK11RuikeiSum   '集計レコードのデータバッファ
        '出庫レコード別項目()
        Dim uHtuZanSur As Decimal = 0D '発注残数量合計
        Dim uHtuZanJur As Decimal = 0D '発注残重量合計
        Dim uJyuZanSur As Decimal = 0D '受注残数量合計
        Dim uJyuZanJur As Decimal = 0D '受注残重量合計
        Dim SouHtuZanSur As Decimal = 0D '倉庫発注残数量合計
        Dim SouHtuZanJur As Decimal = 0D '倉庫発注残重量合計
        Dim DataNo As Integer = 0 '自データNo
        Dim MJyuZanSur As Decimal = 0D '明細受注残数
        Dim MJyuZanJur As Decimal = 0D '明細受注残量
        Try
            PO_ErrMsg = ""
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)
            PI_NoukiMeisai = Trim(PI_NoukiMeisai)

            '配列を初期化
            PO_ZaikoArg.Initialize()
            PO_ZaikoArg.HIN_CD = PI_HinCd

            ' As in CalcGenZaiko, a non-blank detail delivery date wins over PI_KJnYmd.
            If Trim(PI_NoukiMeisai) <> "" Then
                KjnYmd = PI_NoukiMeisai
            Else
                KjnYmd = PI_KJnYmd
            End If

            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                Case Else
                    DataNo = m_JyuOld.JDATA_NO
            End Select
            '商品マスタを読み込む
            If Read_M52_HIN(
                    PI_HinCd,
                    PO_ZaikoArg.HIN_NM1,
                    PO_ZaikoArg.Hin_JIGYOU_CD,
                    PO_ZaikoArg.Hin_JIGYOU_RM,
                    PO_ErrMsg
                  ) < 0 Then
                ' Only a negative result aborts; a 15 from Read_M52_HIN lets the calculation
                ' continue with the item name fields empty.
                Exit Try
            End If

            ' The inner UNION ALL gives every warehouse of the company a zero row plus the item's
            ' R31 rows with blank DEN_BNR_CD and DATA_NO 0, so after SUM and GROUP BY each
            ' warehouse appears once, with 0 when it holds none of the item. The outer WHERE keeps
            ' only warehouses with SIYO_KBN 1, rows come back in SOUKO_CD order, and single quotes
            ' in embedded values are doubled.
            strSQL = ""
            strSQL += "SELECT  "
            strSQL += "S.SOUKO_CD, "
            strSQL += "M50.SOUKO_RM, "
            strSQL += "M50.JIGYOU_CD, "
            strSQL += "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            strSQL += "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            strSQL += "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "
            strSQL += "FROM ( "
            '全倉庫
            strSQL += "SELECT  "
            strSQL += "M50.SOUKO_CD, "
            strSQL += "0 AS ST_KAZN_SUR, "
            strSQL += "0 AS ST_KAZN_JUR "
            strSQL += "FROM M50_SOUKO AS M50 "
            strSQL += "WHERE  "
            strSQL += "M50.KAISYA_CD='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            '在庫商品のある倉庫の在庫マスタ
            strSQL += "UNION ALL "
            strSQL += "SELECT  "
            strSQL += "SOUKO_CD, "
            strSQL += "SUR AS ST_KAZN_SUR, "
            strSQL += "JUR AS ST_KAZN_JUR "
            strSQL += "FROM R31_SOUKO_HIN "
            strSQL += "WHERE "
            strSQL += "HIN_CD ='" & Replace(PI_HinCd, "'", "''") & "' AND  "
            strSQL += "DEN_BNR_CD ='' AND DATA_NO = 0 AND KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL += ") AS S "
            strSQL += "LEFT JOIN M50_SOUKO AS M50 ON "
            strSQL += "M50.SOUKO_CD = S.SOUKO_CD AND  "
            strSQL += "M50.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL += "LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL += "M20.JIGYOU_CD =M50.JIGYOU_CD AND  "
            strSQL += "M20.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL += "WHERE  "
            strSQL += "M50.SIYO_KBN = " & 1 & "  "
            strSQL += "GROUP BY  "
            strSQL += "S.SOUKO_CD, "
            strSQL += "M50.SOUKO_RM, "
            strSQL += "M50.JIGYOU_CD, "
            strSQL += "M20.JIGYOU_RM "
            strSQL += "ORDER BY S.SOUKO_CD  "


            dsread = New DataSet()

            ' Inv returns 15 before Meisai is sized; any other error aborts with a fixed message
            ' and -255.
            liErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dsread, "")
            Select Case liErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "倉庫商品累計、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
            End Select
            ' Meisai is sized to the row count; zero rows give an empty array and the loop is
            ' skipped.
            ReDim PO_ZaikoArg.Meisai(dsread.Tables(0).Rows.Count - 1)
            Dim drwork As DataRow
            For II As Integer = 0 To dsread.Tables(0).Rows.Count - 1
                drwork = dsread.Tables(0).Rows(II)
                With PO_ZaikoArg.Meisai(II)
                    .Initialize()
                    .SOUKO_CD = CStr(drwork("SOUKO_CD")).Trim
                    .SOUKO_RM = CStr(drwork("SOUKO_RM")).Trim
                    .Souko_JIGYOU_CD = CStr(drwork("JIGYOU_CD")).Trim
                    .Souko_JIGYOU_RM = CStr(drwork("JIGYOU_RM")).Trim
                End With
                ' Every returned warehouse is marked selectable. Unlike CalcGenZaiko, the movement
                ' totals below start at FK01.gunyZAIKO_KAISI_YMD, since the query returns no
                ' per-warehouse carry-over date.
                PO_ZaikoArg.Meisai(II).CanSelect = True

                'ルート集計よしずみを読み込む
                If FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, KjnYmd,
                                 tRuikeiSum, PO_ErrMsg, "", 0, True, "", 0) < 0 Then
                    Exit Try
                End If

                'ルート集計よしずみＢEＦＯＲＥを読み込む
                If FK11.GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, KjnYmd,
                                 uRuikeiSum, PO_ErrMsg, "", 0) < 0 Then
                    Exit Try
                End If
                '発注残数量を取得
                If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd, KjnYmd, KjnYmd,
                                 uHtuZanSur, uHtuZanJur, PO_ErrMsg, 0, 0, 0) < 0 Then
                    ' The second GetHtuZanSur call passes empty date bounds and its result is kept
                    ' separately as SouHtuZan, which is reported and totalled but never enters
                    ' YukoSur.
                    Exit Try
                End If
                '倉庫発注残数量を取得
                If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd, "", "",
                                     SouHtuZanSur, SouHtuZanJur, PO_ErrMsg, 0, 0, 0) < 0 Then
                    Exit Try
                End If
                '受注残数を取得
                If FK11.GetJyuZanSur(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd,
                                 uJyuZanSur, uJyuZanJur, PO_ErrMsg, DataNo, 0, 0, 0) < 0 Then
                    Exit Try
                End If
                '明細出庫の受注残数を取得
                If GetMeisaiJyuZanSur(PO_ZaikoArg.Meisai(II).SOUKO_CD, PI_HinCd, KjnYmd,
                                 MJyuZanSur, MJyuZanJur, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                ' Grid order balances for this warehouse are added as in CalcGenZaiko;
                ' GetMeisaiJyuZanSur rescans the whole grid once per warehouse row.
                uJyuZanSur += MJyuZanSur
                uJyuZanJur += MJyuZanJur

                With PO_ZaikoArg.Meisai(II)
                    ' Actual stock is the carry-over summed by the query plus this warehouse's
                    ' tRuikeiSum; the already-shipped figures come from the _Moto total's SYUKKA
                    ' fields.
                    .JituSur = CDec(drwork("ST_KAZN_SUR")) + tRuikeiSum.SUR
                    .JituJur = CDec(drwork("ST_KAZN_JUR")) + tRuikeiSum.JUR
                    .HtuZanSur = uHtuZanSur
                    .HtuZanJur = uHtuZanJur
                    .JyuZanSur = uJyuZanSur
                    .JyuZanJur = uJyuZanJur
                    .SyukkaSumiSur = uRuikeiSum.SYUKKA_SUR 'ver1.15
                    .SyukkaSumiJur = uRuikeiSum.SYUKKA_JUR 'ver1.15
                    ' Same available-stock rule as CalcGenZaiko: the purchase balance is added
                    ' only when the flag is Yes.
                    If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        .YukoSur = CDec(drwork("ST_KAZN_SUR")) + uRuikeiSum.SUR + uHtuZanSur - uJyuZanSur 'ver1.15
                        .YukoJur = CDec(drwork("ST_KAZN_JUR")) + uRuikeiSum.JUR + uHtuZanJur - uJyuZanJur 'ver1.15
                    Else
                        .YukoSur = CDec(drwork("ST_KAZN_SUR")) + uRuikeiSum.SUR - uJyuZanSur 'ver1.15
                        .YukoJur = CDec(drwork("ST_KAZN_JUR")) + uRuikeiSum.JUR - uJyuZanJur 'ver1.15
                    End If
                    .SouHtuZanSur = SouHtuZanSur
                    .SouHtuZanJur = SouHtuZanJur
                    ' Total is a running sum over all warehouse rows, added to whatever
                    ' PO_ZaikoArg.Initialize set.
                    PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(II).JituSur
                    PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(II).JituJur
                    PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(II).HtuZanSur
                    PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(II).HtuZanJur
                    PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(II).JyuZanSur
                    PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(II).JyuZanJur
                    PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(II).SyukkaSumiSur 'ver1.15
                    PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(II).SyukkaSumiJur 'ver1.15
                    PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(II).YukoSur
                    PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(II).YukoJur
                    PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(II).SouHtuZanSur
                    PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(II).SouHtuZanJur
                End With
            Next

            CalcAllZaiko = 0

        Catch ex As Exception
            ' Exceptions leave the result at -255 and fill PO_ErrMsg with the message plus this
            ' class and method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            '-----------------------------------------------------
            '   ＤＢ切断処理
            '-----------------------------------------------------
            Try
                ' Finally runs on every exit, including the early Return 15, and disposal errors
                ' are swallowed so they cannot replace the result.
                If dsread IsNot Nothing Then
                    dsread.Dispose()
                    dsread = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 with the item name, business unit code and its abbreviation, 15 with all three
    ''' empty when the query reports Inv, and -255 on other errors. The LEFT JOIN with ISNULL yields
    ''' an empty abbreviation when the business unit has no M20 row.
    ''' </summary>
    Private Function Read_M52_HIN(
            ByVal PI_HinCd As String,
            ByRef PO_HinNm1 As String,
            ByRef PO_JigyouCd As String,
            ByRef PO_JiryouRm As String,
            ByRef PO_ErrMsg As String
        ) As Integer
        '=====================================================================
        'NAME         : Read_M52_HIN
        '機能説明     : 商品マスタ、事業所マスタを読み込む
        '=====================================================================
        Read_M52_HIN = -255

        Dim liErr As Com01Def.Com01Err '共通関数リターンコード
        Dim strSQL As String            'SQL文
        Dim dsread As DataSet = Nothing
        Dim dr As DataRow

        Try
            '戻り引き数の初期化
            PO_ErrMsg = ""
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""

            '入力引き数チェック
            PI_HinCd = Trim(PI_HinCd)

            'SQL文の編集
            strSQL = ""
            strSQL += "SELECT "
            strSQL += " M52.HIN_NM, M52.JIGYOU_CD, "
            strSQL += " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL += "FROM "
            strSQL += " M52_HIN AS M52 "
            strSQL += " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL += "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            strSQL += "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            strSQL += "WHERE "
            ' Item and company codes are embedded with single quotes doubled.
            strSQL += " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL += " M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dsread = New DataSet()
            liErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dsread, "")
            Select Case liErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                    Exit Try
            End Select
            ' Only the first row is read; if the query succeeds with no row, Rows(0) throws and
            ' the Catch leaves -255.
            dr = dsread.Tables(0).Rows(0)
            PO_HinNm1 = CStr(dr("HIN_NM")).Trim
            PO_JigyouCd = CStr(dr("JIGYOU_CD")).Trim
            PO_JiryouRm = CStr(dr("JIGYOU_RM")).Trim
            dr = Nothing

            Read_M52_HIN = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            '-----------------------------------------------------
            '   ＤＢ切断処理
            '-----------------------------------------------------
            Try
                ' The DataSet is disposed on every path and any disposal error is ignored.
                If dsread IsNot Nothing Then
                    dsread.Dispose()
                    dsread = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

End Class
