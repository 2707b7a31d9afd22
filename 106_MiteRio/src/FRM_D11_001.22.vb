' Builds the per-warehouse stock breakdown of one item for a warehouse-selection popup and shows
' that popup. ShowZaikoBox reads the item and warehouse codes from the current grid record and
' calls CalcAllZaiko. CalcAllZaiko calls Read_M52_HIN for the item header, queries every active
' warehouse's opening stock, then combines several FK11 aggregates per warehouse into the quantity
' columns and running totals. ShowZaikoBox then drops warehouses whose quantities are all zero and
' passes the rest to FK13.ShowSansyo. The calculation depends on form state in m_Mode, m_UriOld,
' m_SpdInfo and m_KjnDate.
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001


    '共通マスタ

    '処理モード

    'その他・内部変数

    '売上日付管理(m_KjnDate.KURIKOSI_FLGで、繰越、会計期間判断する)

#Region "在庫倉庫選択POPUP表示"
    ''' <summary>
    ''' 在庫数選択POPUPの倉庫明細生成
    ''' </summary>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_KJnYmd"></param>
    ''' <param name="PO_ZaikoArg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常
    ''' 15:無し
    ''' -255:異常</returns>
    Private Function CalcAllZaiko(ByVal PI_HinCd As String,
                                  ByVal PI_KJnYmd As String,
                                  ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg,
                                  ByRef PO_ErrMsg As String) As Integer

        '戻り値
        CalcAllZaiko = -255
        Const FUNCTION_NAME As String = "Private Function CalcAllZaiko() As Integer"

        'SQL文関連
        Dim StrSQL As String                                    'SQL文編集領域
        Dim MySqlRet As Com01Def.Com01Err                        'DB用戻り値
        Dim wdsResult As DataSet = Nothing                      '結果データセットset

        ' wST and wSM are declared once and reused for every warehouse row; each pass refills them
        ' through the FK11 calls and then reduces them by that warehouse's sales quantity.
        Dim wST As FK11.gtypFK11RuikeiSum
        wST = New FK11.gtypFK11RuikeiSum
        Dim wSM As FK11.gtypFK11RuikeiSum
        wSM = New FK11.gtypFK11RuikeiSum

        Dim wHZan_SUR As Decimal = Decimal.Zero
        Dim wHZan_JUR As Decimal = Decimal.Zero

        Dim wTotalZan_SUR As Decimal = Decimal.Zero
        Dim wSouTotalZan_SUR As Decimal = Decimal.Zero

        Dim wJitu_SUR As Decimal = Decimal.Zero
        Dim wJitu_JUR As Decimal = Decimal.Zero
        ' wDataNo stays 0 in the add modes and is handed to GetRuikeiSum and GetRuikeiSum_Moto for
        ' every warehouse.
        Dim wDataNo As Integer = 0

        Dim wUri_SUR As Decimal = Decimal.Zero
        Dim wUri_JUR As Decimal = Decimal.Zero
        Dim wJogai_SUR As Decimal = Decimal.Zero
        Dim wJogai_JUR As Decimal = Decimal.Zero
        ' The same JogaiMeisai list is passed to GetMeisaiJyuZanSur and then to FK11.GetJyuZanSur
        ' on every loop pass.
        Dim JogaiMeisai As New List(Of FK11.gtypFK11JogaiMeisai)

        Try

            PO_ErrMsg = ""
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            PO_ZaikoArg.Initialize()
            PO_ZaikoArg.HIN_CD = PI_HinCd

            ' In the add modes there is no existing sales record, so wDataNo keeps 0; otherwise it
            ' takes DATA_NO from m_UriOld.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2

                Case Else
                    wDataNo = m_UriOld.DATA_NO

            End Select

            ' A return of 15 (item not found) is not negative, so processing continues with the
            ' header name and business-unit fields left empty by Read_M52_HIN.
            If Read_M52_HIN(PI_HinCd, PO_ZaikoArg.HIN_NM1, PO_ZaikoArg.Hin_JIGYOU_CD, PO_ZaikoArg.Hin_JIGYOU_RM, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            StrSQL = ""

            ' The inner UNION ALL yields a zero row for each of the company's warehouses plus the
            ' matching R31 stock rows for the item. Grouping by warehouse therefore gives one row
            ' per warehouse even when no stock row exists. For example, a warehouse with no R31
            ' row sums to 0, and one with an R31 row of SUR 10 sums to 0+10=10.
            StrSQL = StrSQL & "SELECT  "
            StrSQL = StrSQL & "S.SOUKO_CD, "
            StrSQL = StrSQL & "M50.SOUKO_RM, "
            StrSQL = StrSQL & "M50.JIGYOU_CD, "
            StrSQL = StrSQL & "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            StrSQL = StrSQL & "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            StrSQL = StrSQL & "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "


            StrSQL = StrSQL & "FROM ( "

            StrSQL = StrSQL & "SELECT  "

            StrSQL = StrSQL & "M50.SOUKO_CD, "
            StrSQL = StrSQL & "0 AS ST_KAZN_SUR, "
            StrSQL = StrSQL & "0 AS ST_KAZN_JUR "

            StrSQL = StrSQL & "FROM M50_SOUKO AS M50 "

            StrSQL = StrSQL & "WHERE  "
            ' Single quotes are doubled so the company code stays inside its SQL string literal;
            ' the item code is handled the same way below.
            StrSQL = StrSQL & "M50.KAISYA_CD='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "


            StrSQL = StrSQL & "UNION ALL "

            StrSQL = StrSQL & "SELECT  "

            StrSQL = StrSQL & "SOUKO_CD, "
            StrSQL = StrSQL & "SUR AS ST_KAZN_SUR, "
            StrSQL = StrSQL & "JUR AS ST_KAZN_JUR "

            StrSQL = StrSQL & "FROM R31_SOUKO_HIN "
            StrSQL = StrSQL & "WHERE "
            StrSQL = StrSQL & "HIN_CD ='" & Replace(PI_HinCd, "'", "''") & "' AND  "
            ' Only the DATA_NO 0 rows with the given DEN_BNR_CD condition count toward the opening
            ' quantities.
            StrSQL = StrSQL & "DEN_BNR_CD ='" & "" & "' AND DATA_NO = 0 AND KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            StrSQL = StrSQL & ") AS S "

            StrSQL = StrSQL & "LEFT JOIN M50_SOUKO AS M50 ON "


            StrSQL = StrSQL & "M50.SOUKO_CD = S.SOUKO_CD AND  "
            StrSQL = StrSQL & "M50.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            StrSQL = StrSQL & "LEFT JOIN M20_JIGYOUSYO AS M20 ON "

            StrSQL = StrSQL & "M20.JIGYOU_CD =M50.JIGYOU_CD AND  "

            StrSQL = StrSQL & "M20.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            StrSQL = StrSQL & "WHERE  "

            ' This WHERE applies after the LEFT JOIN, so warehouse codes without an M50 match have
            ' a NULL SIYO_KBN and are dropped together with warehouses whose SIYO_KBN is not 1.
            StrSQL = StrSQL & "M50.SIYO_KBN = " & "" & 1 & "" & "  "
            StrSQL = StrSQL & "GROUP BY  "

            StrSQL = StrSQL & "S.SOUKO_CD, "
            StrSQL = StrSQL & "M50.SOUKO_RM, "
            StrSQL = StrSQL & "M50.JIGYOU_CD, "
            StrSQL = StrSQL & "M20.JIGYOU_RM "

            ' Sorting by warehouse code fixes the order of Meisai and therefore the popup row
            ' order.
            StrSQL = StrSQL & "ORDER BY S.SOUKO_CD  "


            wdsResult = New DataSet
            MySqlRet = FK01.gcnnMain.ExecuteAdapter(StrSQL, wdsResult, "")

            If MySqlRet <> 0 Then
                ' Com01Err.Inv is treated as "no rows" and returns 15 with only the header filled.
                ' Any other failure keeps the initial -255.
                If MySqlRet = Com01Def.Com01Err.Inv Then
                    '明細無し
                    Return 15
                End If

                PO_ErrMsg = "倉庫別商品在庫マスタ、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                Exit Function
            End If

            ' Meisai is sized to exactly one element per result row before the loop fills it by
            ' index.
            ReDim PO_ZaikoArg.Meisai(wdsResult.Tables(0).Rows.Count - 1)

            For CntRow As Integer = 0 To wdsResult.Tables(0).Rows.Count - 1

                '結果データの取得
                Dim wDr As DataRow = wdsResult.Tables(0).Rows(CntRow)

                With PO_ZaikoArg.Meisai(CntRow)

                    .Initialize()

                    .SOUKO_CD = CStr(wDr.Item("SOUKO_CD")).Trim()
                    .SOUKO_RM = CStr(wDr.Item("SOUKO_RM")).Trim()
                    .Souko_JIGYOU_CD = CStr(wDr.Item("JIGYOU_CD")).Trim()
                    .Souko_JIGYOU_RM = CStr(wDr.Item("JIGYOU_RM")).Trim()

                End With

                PO_ZaikoArg.Meisai(CntRow).CanSelect = True

                '売上・繰上り・前残の集計
                If FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, PI_KJnYmd, _
                                         wST, PO_ErrMsg, "5", wDataNo, True, "", 0) < 0 Then
                    Exit Function

                End If
                If FK11.GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, PI_KJnYmd, _
                                    wSM, PO_ErrMsg, "5", wDataNo) < 0 Then
                    Exit Function
                End If
                ' The first call passes the base date as both range ends and feeds
                ' HtuZanSur/HtuZanJur. The second call, with blank dates, feeds
                ' SouHtuZanSur/SouHtuZanJur.
                If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, PI_KJnYmd, PI_KJnYmd, wHZan_SUR, wHZan_JUR, PO_ErrMsg, 0, 0, 0) < 0 Then
                    Exit Function
                End If

                If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, "", "", wTotalZan_SUR, wSouTotalZan_SUR, PO_ErrMsg, 0, 0, 0) < 0 Then
                    Exit Function
                End If

                ' This check is <> 0 rather than < 0, so any non-zero code from GetMeisaiJyuZanSur
                ' also ends the calculation with -255. Its JogaiMeisai output is passed straight
                ' into GetJyuZanSur.
                If GetMeisaiJyuZanSur(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, wJogai_SUR, wJogai_JUR, JogaiMeisai, PO_ErrMsg, 0) <> 0 Then
                    Exit Function
                End If

                If FK11.GetJyuZanSur(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, wJitu_SUR, wJitu_JUR, PO_ErrMsg, JogaiMeisai, 0, 0, 0) < 0 Then
                    Exit Function
                End If


                '受注残数に明細分の受注残数を加算
                wJitu_SUR = wJitu_SUR + wJogai_SUR
                wJitu_JUR = wJitu_JUR + wJogai_JUR

                If GetMeisaiUriSur(PO_ZaikoArg.Meisai(CntRow).SOUKO_CD, PI_HinCd, wUri_SUR, wUri_JUR, PO_ErrMsg) < 0 Then
                    Exit Function
                End If

                '以降、売上分を除いた数量を算出
                '当日の在庫数量－当日の売上数量
                wST.SUR -= wUri_SUR
                wST.JUR -= wUri_JUR

                wSM.SUR -= wUri_SUR
                wSM.JUR -= wUri_JUR

                '各明細へ値セット
                With PO_ZaikoArg.Meisai(CntRow)
                    ' Actual stock is the opening quantity plus the adjusted cumulative quantity.
                    ' With an opening of 10, wST.SUR of 5 and sales of 2, the result is
                    ' 10+(5-2)=13.
                    .JituSur = CDec(wDr.Item("ST_KAZN_SUR")) + wST.SUR
                    .JituJur = CDec(wDr.Item("ST_KAZN_JUR")) + wST.JUR
                    .HtuZanSur = wHZan_SUR
                    .HtuZanJur = wHZan_JUR

                    .JyuZanSur = wJitu_SUR
                    .JyuZanJur = wJitu_JUR

                    .SyukkaSumiSur = wSM.SYUKKA_SUR
                    .SyukkaSumiJur = wSM.SYUKKA_JUR

                    '有効在庫区分が有りの場合
                    If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then

                        '売上振替在庫数＝実在庫数＋出荷済み数＋発注残数－受注残数
                        .YukoSur = CDec(wDr.Item("ST_KAZN_SUR")) + wSM.SUR + wHZan_SUR - wJitu_SUR
                        .YukoJur = CDec(wDr.Item("ST_KAZN_JUR")) + wSM.JUR + wHZan_JUR - wJitu_JUR

                    Else
                        '売上振替在庫数＝実在庫数＋出荷済み数－受注残数
                        .YukoSur = (CDec(wDr.Item("ST_KAZN_SUR")) + wSM.SUR) - wJitu_SUR
                        .YukoJur = (CDec(wDr.Item("ST_KAZN_JUR")) + wSM.JUR) - wJitu_JUR

                    End If

                    .SouHtuZanSur = wTotalZan_SUR
                    .SouHtuZanJur = wSouTotalZan_SUR

                End With


                ' Totals are accumulated row by row, so Total holds the sum over all warehouses,
                ' including those ShowZaikoBox later hides.
                PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(CntRow).JituSur
                PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(CntRow).JituJur
                PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(CntRow).HtuZanSur
                PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(CntRow).HtuZanJur
                PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(CntRow).JyuZanSur
                PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(CntRow).JyuZanJur
                PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(CntRow).SyukkaSumiSur
                PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(CntRow).SyukkaSumiJur
                PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(CntRow).YukoSur
                PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(CntRow).YukoJur
                PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(CntRow).SouHtuZanSur
                PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(CntRow).SouHtuZanJur

            Next

            ' Only reaching the end of the loop returns 0; every early Exit Function keeps the
            ' -255 assigned at the top.
            Return 0

        Catch ex As Exception

            ' GetFrame(0) is this method, so the message names this class and method after the
            ' exception text, and the function still returns -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Disposal errors are swallowed so they cannot replace the function's result or
            ' message.
            Try
                If wdsResult IsNot Nothing Then
                    wdsResult.Dispose()
                    wdsResult = Nothing
                End If
            Catch exDispose As Exception
            End Try

        End Try

    End Function


    ''' <summary>
    ''' 商品名１・商品分類コードの読み込み
    ''' </summary>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PO_HinNm1"></param>
    ''' <param name="PO_JigyouCd"></param>
    ''' <param name="PO_JiryouRm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常
    ''' 15:無し
    ''' -255:異常</returns>
    ''' <remarks></remarks>
    Private Function Read_M52_HIN(ByVal PI_HinCd As String,
                                  ByRef PO_HinNm1 As String,
                                  ByRef PO_JigyouCd As String,
                                  ByRef PO_JiryouRm As String,
                                  ByRef PO_ErrMsg As String) As Integer

        '戻り値
        Read_M52_HIN = -255
        Const FUNCTION_NAME As String = "Private Function Read_M52_HIN() As Integer"

        'SQL文関連
        Dim StrSQL As String                                            'SQL文編集領域
        Dim MySqlRet As Com01Def.Com01Err                              'DB用戻り値
        Dim wdsResult As DataSet = Nothing                            '結果データセット

        Try
            ' Outputs are cleared first, so a caller gets empty strings on the 15 and -255 paths.
            PO_ErrMsg = ""
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""
            PI_HinCd = Trim(PI_HinCd)

            'SQL作成
            StrSQL = ""
            StrSQL = StrSQL & "SELECT "
            StrSQL = StrSQL & " M52.HIN_NM, M52.JIGYOU_CD, "
            ' ISNULL turns a missing business-unit match from the LEFT JOIN into an empty string,
            ' so CStr below does not receive DBNull for that column.
            StrSQL = StrSQL & " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            StrSQL = StrSQL & "FROM "
            StrSQL = StrSQL & " M52_HIN AS M52 "
            StrSQL = StrSQL & " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            StrSQL = StrSQL & "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            StrSQL = StrSQL & "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            StrSQL = StrSQL & "WHERE "
            StrSQL = StrSQL & " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            StrSQL = StrSQL & " M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            wdsResult = New DataSet
            MySqlRet = FK01.gcnnMain.ExecuteAdapter(StrSQL, wdsResult, "")
            If MySqlRet <> 0 Then
                '該当レスポンスデータなし
                If MySqlRet = Com01Def.Com01Err.Inv Then
                    ' Com01Err.Inv means no item matched and returns 15; other errors set the
                    ' message and keep -255.
                    Return 15
                End If

                PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                Exit Function
            End If

            ' Only the first result row is read.
            With wdsResult.Tables(0).Rows(0)
                PO_HinNm1 = CStr(.Item("HIN_NM")).Trim()
                PO_JigyouCd = CStr(.Item("JIGYOU_CD")).Trim()
                PO_JiryouRm = CStr(.Item("JIGYOU_RM")).Trim()
            End With

            Return 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Try
                If wdsResult IsNot Nothing Then
                    wdsResult.Dispose()
                    wdsResult = Nothing
                End If
            Catch exDispose As Exception
            End Try

        End Try

    End Function


    ''' <summary>
    ''' 在庫倉庫選択boxの表示
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_CanSelect"></param>
    ''' <param name="PO_SelSouko"></param>
    ''' <returns>100:キャンセル
    ''' 0:正常
    ''' -255:異常</returns>
    Private Function ShowZaikoBox(ByVal PI_FirstRow As Integer, ByVal PI_CanSelect As Boolean, ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        ' The default of -255 covers both a failed CalcAllZaiko and an exception. In both cases
        ' the error text ends up in wErrMsg and is shown in Finally.
        ShowZaikoBox = -255
        Const PROCEDURE_NAME As String = "Private Function ShowZaikoBox() As Integer"

        Dim wRet As Integer
        Dim wHinCd As String = ""
        Dim wErrMsg As String = ""
        Dim wSoukoCd As String = ""
        Dim wSoukoArg As FK13.gtypFK13ZaikoArg
        wSoukoArg = New FK13.gtypFK13ZaikoArg

        Dim wSoukoArgZero As FK13.gtypFK13ZaikoArg
        wSoukoArgZero = New FK13.gtypFK13ZaikoArg
        Dim wRow As Integer = -1
        Try

            PO_SelSouko.Initialize()

            With m_SpdInfo
                ' The item code and warehouse code come from grid fields 4 and 7. Each is located
                ' by adding the field's Dan offset to PI_FirstRow and using its Retu column.
                wHinCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                wSoukoCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
            End With

            wRet = CalcAllZaiko(wHinCd, m_KjnDate.ZaikoKjnYmd, wSoukoArg, wErrMsg)
            ' A return of 15 is not negative and continues. Negative results leave CalcAllZaiko's
            ' message in wErrMsg, which Finally displays.
            If wRet < 0 Then
                Exit Function
            End If

            wSoukoArg.CanSelect = PI_CanSelect

            ' The warehouse currently in the grid row becomes the popup's initial selection.
            wSoukoArg.InitSel_SOUKO_CD = wSoukoCd


            ' The filtered argument copies the item header; its Meisai array is rebuilt below from
            ' the non-zero rows only.
            wSoukoArgZero.HIN_CD = wSoukoArg.HIN_CD
            wSoukoArgZero.HIN_NM1 = wSoukoArg.HIN_NM1
            wSoukoArgZero.Hin_JIGYOU_CD = wSoukoArg.Hin_JIGYOU_CD
            wSoukoArgZero.Hin_JIGYOU_RM = wSoukoArg.Hin_JIGYOU_RM

            ' The first pass counts warehouses with at least one non-zero quantity. wRow starts at
            ' -1 so it ends as the upper bound, e.g. three non-zero rows give wRow=2 and ReDim(2)
            ' makes three elements.
            For intIdx As Integer = 0 To wSoukoArg.Meisai.Count - 1

                With wSoukoArg.Meisai(intIdx)

                    If .JituSur = Decimal.Zero And
                        .JituJur = Decimal.Zero And
                        .HtuZanSur = Decimal.Zero And
                        .HtuZanJur = Decimal.Zero And
                        .JyuZanSur = Decimal.Zero And
                        .JyuZanJur = Decimal.Zero And
                        .SyukkaSumiSur = Decimal.Zero And
                        .SyukkaSumiJur = Decimal.Zero And
                        .YukoSur = Decimal.Zero And
                        .YukoJur = Decimal.Zero And
                        .SouHtuZanSur = Decimal.Zero And
                        .SouHtuZanJur = Decimal.Zero Then

                    Else
                        wRow += 1
                    End If

                End With
            Next

            ReDim wSoukoArgZero.Meisai(wRow)

            ' With no non-zero rows, ReDim(-1) yields an empty array, so the first warehouse row
            ' is kept so the popup still has a line.
            If wSoukoArgZero.Meisai.Count() = 0 Then

                ReDim wSoukoArgZero.Meisai(0)
                wSoukoArgZero.Meisai(0) = wSoukoArg.Meisai(0)

            Else
                ' The second pass copies the non-zero rows in their original warehouse-code order
                ' into the slots sized above.
                wRow = 0
                For intIdx As Integer = 0 To wSoukoArg.Meisai.Count - 1

                    With wSoukoArg.Meisai(intIdx)

                        If .JituSur = Decimal.Zero And
                            .JituJur = Decimal.Zero And
                            .HtuZanSur = Decimal.Zero And
                            .HtuZanJur = Decimal.Zero And
                            .JyuZanSur = Decimal.Zero And
                            .JyuZanJur = Decimal.Zero And
                            .SyukkaSumiSur = Decimal.Zero And
                            .SyukkaSumiJur = Decimal.Zero And
                            .YukoSur = Decimal.Zero And
                            .YukoJur = Decimal.Zero And
                            .SouHtuZanSur = Decimal.Zero And
                            .SouHtuZanJur = Decimal.Zero Then

                        Else
                            wSoukoArgZero.Meisai(wRow) = wSoukoArg.Meisai(intIdx)
                            wRow += 1
                        End If

                    End With
                Next

            End If

            ' Total comes from the unfiltered result; the hidden rows are all zero, so the sums
            ' are unchanged.
            wSoukoArgZero.Total = wSoukoArg.Total

            wSoukoArgZero.CanSelect = wSoukoArg.CanSelect
            wSoukoArgZero.InitSel_SOUKO_CD = wSoukoArg.InitSel_SOUKO_CD

            ' A result of 100 from ShowSansyo is passed through as cancel, and any other non-zero
            ' result returns -255. In both cases PO_SelSouko is cleared so the caller sees no
            ' selection.
            wRet = FK13.ShowSansyo(Me, wSoukoArgZero, PO_SelSouko)
            If wRet <> 0 Then
                If wRet = 100 Then
                    ShowZaikoBox = 100
                End If
                PO_SelSouko.Initialize()
                Exit Function
            End If

            Return 0

        Catch ex As Exception

            wErrMsg = ex.Message & vbCrLf & vbCrLf &
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            ' The message box appears only when an error text was produced, so a cancel or a
            ' normal close shows nothing.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


#End Region


End Class
