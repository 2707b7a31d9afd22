' Builds the per-warehouse stock picture for one product and shows it in a selection dialog.
' ShowZaikoBox reads the product code and the default warehouse from a row of spd1_Main and calls
' CalcAllZaiko with m_KjnDate.ZaikoKjnYmd. CalcAllZaiko calls Read_M52_HIN for the product header,
' then queries one row per active warehouse and adds cumulative, order-backlog, sales-backlog and
' current-purchase quantities from the FK11 helpers. ShowZaikoBox then keeps only warehouses with
' some non-zero quantity and passes them to FK13.ShowSansyo. Every function returns 0 on success,
' below 0 on error with the text in an error-message argument, and 15 when the query reports no
' data.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread.CellType  '2014/08/29 追加
Imports System.Globalization '2014/08/29 追加

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------
    '   機能　　：　設定（グローバル定数宣言）
    '   備考　　：
    '---------------------------------------------------------------------------

    '---------------------------------------------------------------------------
    '   機能　　：　設定（グローバル変数宣言）
    '   備考　　：
    '---------------------------------------------------------------------------

    '繰越計算済み期間の開始日を保持

    '--------------------------------------------------------------------------
    '   機能    ：　指定された月末在庫情報を取得
    '   引数    ：　第1引数(I) : 商品コード
    '             　第2引数(I) : 基準日
    '             　第3引数(O) : 在庫情報
    '             　第4引数(O) : エラーメッセージ
    '   戻り値  ：　==0:正常取得 
    '             　<0:エラー
    '             　15:該当データなし
    '--------------------------------------------------------------------------
    Private Function CalcAllZaiko(ByVal PI_HinCd As String,
                                  ByVal PI_KJnYmd As String,
                                  ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless a step completes, so every Exit Try taken on a failed helper call
        ' returns -255 with PO_ErrMsg as that helper left it.
        Dim intRtn As Integer = -255
        Dim intRet As Integer
        Dim cmErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsTbl As DataSet = Nothing
        Dim RuikeiZen As FK11.gtypFK11RuikeiSum = New FK11.gtypFK11RuikeiSum()
        Dim RuikeiZen_Moto As FK11.gtypFK11RuikeiSum = New FK11.gtypFK11RuikeiSum()
        Dim HtuZanSur As Decimal = 0
        Dim HtuZanJur As Decimal = 0
        Dim JyuZanSur As Decimal = 0
        Dim JyuZanJur As Decimal = 0
        Dim SouHtuZanSur As Decimal = 0
        Dim SouHtuZanJur As Decimal = 0
        Dim intSirDataNo As Integer = 0

        Dim dcmSirSur As Decimal = 0
        Dim dcmSirJur As Decimal = 0
        Dim ZenHtuKbnSur As Decimal = 0
        Dim ZenHtuKbnJur As Decimal = 0

        Dim KonHtuKbnSur As Decimal = 0
        Dim KonHtuKbnJur As Decimal = 0

        ' Jogai is shared by every GetMeisaiHtuZanSur and FK11.GetHtuZanSur call for all
        ' warehouses, and is never cleared between rows.
        Dim Jogai As List(Of FK11.gtypFK11JogaiMeisai) = New List(Of FK11.gtypFK11JogaiMeisai)

        Try
            PO_ErrMsg = ""

            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            ' Initialize runs before anything else, so on an early exit the caller still gets an
            ' initialized structure holding only HIN_CD.
            PO_ZaikoArg.Initialize()
            PO_ZaikoArg.HIN_CD = PI_HinCd

            ' In the add modes intSirDataNo stays 0; otherwise the DATA_NO of m_SirOld is passed
            ' to the cumulative-sum calls as the data number to leave out.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                    '新規の場合、ホントの排除データナンバーはないです。
                Case Else
                    '排除データナンバーをセット
                    intSirDataNo = m_SirOld.DATA_NO
            End Select

            '商品マスタより基本情報を取得
            intRet = Read_M52_HIN(PI_HinCd, PO_ZaikoArg.HIN_NM1,
                                  PO_ZaikoArg.Hin_JIGYOU_CD, PO_ZaikoArg.Hin_JIGYOU_RM,
                                  PO_ErrMsg)
            ' Only negative results abort here, so a 15 from Read_M52_HIN lets the warehouse query
            ' run with blank product names.
            If intRet < 0 Then Exit Try

            ' Quotes are doubled because both codes are spliced straight into the SQL text as
            ' string literals.
            Dim strHinCdSql As String = Replace(PI_HinCd, "'", "''")
            Dim strKaiCdSql As String = Replace(gstrKaiCd, "'", "''")

            '倉庫マスタ、倉庫別商品在庫マスタから倉庫ごとのレコードを取得
            strSQL = ""

            ' The outer query sums the inner rows per warehouse. Each warehouse therefore ends
            ' with a single row, whether or not it has a stock record.
            strSQL &= "SELECT  "
            strSQL &= "S.SOUKO_CD, "
            strSQL &= "M50.SOUKO_RM, "
            strSQL &= "M50.JIGYOU_CD, "
            strSQL &= "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            strSQL &= "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            strSQL &= "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "
            strSQL &= "FROM ( "

            ' This branch adds a zero row for every warehouse of the company. A warehouse with no
            ' R31_SOUKO_HIN record still appears with ST_KAZN 0, e.g. B gives only (B,0,0) and
            ' sums to 0.
            strSQL &= "SELECT  "
            strSQL &= "M50.SOUKO_CD, "
            strSQL &= "0 AS ST_KAZN_SUR, "
            strSQL &= "0 AS ST_KAZN_JUR "
            strSQL &= "FROM M50_SOUKO AS M50 "
            strSQL &= "WHERE  "
            strSQL &= "M50.KAISYA_CD='" & strKaiCdSql & "' "
            strSQL &= "UNION ALL "

            ' Only base-balance rows (DEN_BNR_CD empty and DATA_NO 0) for this product count. If
            ' warehouse A has SUR 10 here, the union holds (A,0) and (A,10), giving ST_KAZN_SUR
            ' 10.
            strSQL &= "SELECT  "
            strSQL &= "SOUKO_CD, "
            strSQL &= "SUR AS ST_KAZN_SUR, "
            strSQL &= "JUR AS ST_KAZN_JUR "
            strSQL &= "FROM R31_SOUKO_HIN "
            strSQL &= "WHERE "
            strSQL &= "HIN_CD ='" & strHinCdSql & "' AND " & " "
            strSQL &= "DEN_BNR_CD ='' AND DATA_NO = 0 AND KAISYA_CD ='" & strKaiCdSql & "' "

            strSQL &= ") AS S "

            ' The join lookups are also keyed on the company code, so a warehouse code is matched
            ' only within the current company.
            strSQL &= "LEFT JOIN M50_SOUKO AS M50 ON "
            strSQL &= "M50.SOUKO_CD = S.SOUKO_CD AND " & " "
            strSQL &= "M50.KAISYA_CD ='" & strKaiCdSql & "' "

            strSQL &= "LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL &= "M20.JIGYOU_CD =M50.JIGYOU_CD AND " & " "
            strSQL &= "M20.KAISYA_CD ='" & strKaiCdSql & "' "

            ' Filtering on an M50 column after the LEFT JOIN drops any row whose warehouse has no
            ' matching M50 record, as well as warehouses whose SIYO_KBN is not 1.
            strSQL &= "WHERE  "
            strSQL &= "M50.SIYO_KBN = " & 1 & "  "

            strSQL &= "GROUP BY  "
            strSQL &= "S.SOUKO_CD, "
            strSQL &= "M50.SOUKO_RM, "
            strSQL &= "M50.JIGYOU_CD, "
            strSQL &= "M20.JIGYOU_RM "
            strSQL &= "ORDER BY S.SOUKO_CD  "

            dsTbl = New DataSet

            ' An Inv result maps to 15 with an empty message. Any other failure keeps -255 and
            ' sets the read-failure message.
            cmErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dsTbl, "")
            If cmErr <> 0 Then
                If cmErr = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "倉庫別商品在庫マスタ、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Meisai is sized to the row count, so an empty result leaves a zero-length array
            ' rather than Nothing.
            ReDim PO_ZaikoArg.Meisai(dsTbl.Tables(0).Rows.Count - 1)
            For i As Integer = 0 To dsTbl.Tables(0).Rows.Count - 1
                With dsTbl.Tables(0).Rows(i)
                    '各項目へのセット
                    PO_ZaikoArg.Meisai(i).Initialize()
                    PO_ZaikoArg.Meisai(i).SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
                    PO_ZaikoArg.Meisai(i).SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim
                    PO_ZaikoArg.Meisai(i).Souko_JIGYOU_CD = CStr(.Item("JIGYOU_CD")).Trim
                    PO_ZaikoArg.Meisai(i).Souko_JIGYOU_RM = CStr(.Item("JIGYOU_RM")).Trim
                End With

                '初期選択可否
                PO_ZaikoArg.Meisai(i).CanSelect = True

                '今回情報を取得する
                intRet = FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, PI_KJnYmd, RuikeiZen, PO_ErrMsg, "1", intSirDataNo, True, "", 0)
                If intRet < 0 Then Exit Try
                '元単位の今回情報を取得する
                intRet = FK11.GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, FK01.gunyZAIKO_KAISI_YMD, PI_KJnYmd, RuikeiZen_Moto, PO_ErrMsg, "1", intSirDataNo)
                If intRet < 0 Then Exit Try


                '前残数取得
                intRet = GetMeisaiHtuZanSur(PO_ZaikoArg.Meisai(i).SOUKO_CD,
                                            PI_HinCd,
                                            PI_KJnYmd,
                                            ZenHtuKbnSur,
                                            ZenHtuKbnJur,
                                            Jogai,
                                            PO_ErrMsg)
                ' Unlike the FK11 calls, any non-zero result from GetMeisaiHtuZanSur aborts,
                ' including a positive one.
                If intRet <> 0 Then Exit Try

                '発注残数取得（繰越計算済み期間＋発注区分=前）
                intRet = FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, PI_KJnYmd, PI_KJnYmd, HtuZanSur, HtuZanJur, PO_ErrMsg, Jogai, 0, 0)
                If intRet < 0 Then Exit Try

                ' The order backlog up to the base date combines the FK11 figure with the
                ' prior-period amount from GetMeisaiHtuZanSur.
                HtuZanSur += ZenHtuKbnSur
                HtuZanJur += ZenHtuKbnJur

                '発注残数取得
                intRet = GetMeisaiHtuZanSur(PO_ZaikoArg.Meisai(i).SOUKO_CD,
                                            PI_HinCd,
                                            "",
                                            KonHtuKbnSur,
                                            KonHtuKbnJur,
                                            Jogai,
                                            PO_ErrMsg)
                If intRet <> 0 Then Exit Try

                '発注残数取得
                intRet = FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, "", "", SouHtuZanSur, SouHtuZanJur, PO_ErrMsg, Jogai, 0, 0)
                If intRet < 0 Then Exit Try

                ' Passing empty dates to both calls gives the total order backlog without a date
                ' limit, kept separately as SouHtuZan.
                SouHtuZanSur += KonHtuKbnSur
                SouHtuZanJur += KonHtuKbnJur

                '受注残数取得
                intRet = FK11.GetJyuZanSur(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, JyuZanSur, JyuZanJur, PO_ErrMsg, 0, 0, 0, 0)
                If intRet < 0 Then Exit Try

                '自倉庫の現在の仕入数量を取得
                intRet = GetMeisaiSirSur(PO_ZaikoArg.Meisai(i).SOUKO_CD, PI_HinCd, dcmSirSur, dcmSirJur, PO_ErrMsg)
                If intRet < 0 Then Exit Try

                '実在庫数量
                RuikeiZen.SUR += dcmSirSur
                RuikeiZen.JUR += dcmSirJur

                ' The current purchase quantity for this warehouse is added to both the base-unit
                ' and the original-unit cumulative sums, so it counts in both actual and available
                ' stock.
                RuikeiZen_Moto.SUR += dcmSirSur
                RuikeiZen_Moto.JUR += dcmSirJur

                ' Actual stock is the base balance from the query plus the cumulative sum up to
                ' the base date, e.g. 10 + 5 = 15.
                With PO_ZaikoArg.Meisai(i)
                    .JituSur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_SUR"), Decimal) + RuikeiZen.SUR
                    .JituJur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_JUR"), Decimal) + RuikeiZen.JUR

                    .HtuZanSur = HtuZanSur
                    .HtuZanJur = HtuZanJur

                    .JyuZanSur = JyuZanSur
                    .JyuZanJur = JyuZanJur

                    .SyukkaSumiSur = RuikeiZen_Moto.SYUKKA_SUR
                    .SyukkaSumiJur = RuikeiZen_Moto.SYUKKA_JUR

                    ' Available stock uses the original-unit sum. With base 10, sum 5, order
                    ' backlog 3 and sales backlog 4, it is 10+5+3-4 = 14 when the flag is Yes, and
                    ' 10+5-4 = 11 otherwise.
                    If gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        .YukoSur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_SUR"), Decimal) + RuikeiZen_Moto.SUR + HtuZanSur - JyuZanSur
                        .YukoJur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_JUR"), Decimal) + RuikeiZen_Moto.JUR + HtuZanJur - JyuZanJur
                    Else
                        .YukoSur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_SUR"), Decimal) + RuikeiZen_Moto.SUR - JyuZanSur
                        .YukoJur = CType(dsTbl.Tables(0).Rows(i).Item("ST_KAZN_JUR"), Decimal) + RuikeiZen_Moto.JUR - JyuZanJur
                    End If

                    .SouHtuZanSur = SouHtuZanSur
                    .SouHtuZanJur = SouHtuZanJur

                    ' Totals are built by adding each row's figures to whatever Total held after
                    ' Initialize, in warehouse-code order.
                    PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(i).JituSur
                    PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(i).JituJur

                    PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(i).HtuZanSur
                    PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(i).HtuZanJur

                    PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(i).JyuZanSur
                    PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(i).JyuZanJur

                    PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(i).SyukkaSumiSur
                    PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(i).SyukkaSumiJur

                    PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(i).YukoSur
                    PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(i).YukoJur

                    PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(i).SouHtuZanSur
                    PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(i).SouHtuZanJur

                End With
            Next

            ' Reached only when every warehouse row has been processed. An abort part-way leaves
            ' the earlier rows and totals filled but returns -255.
            intRtn = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the form class and the function in
            ' which the exception was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                ' Disposal is wrapped in its own Try so that a failure while freeing the dataset
                ' cannot replace the return value or the message.
                If (dsTbl IsNot Nothing) Then
                    dsTbl.Dispose()
                    dsTbl = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function

    '--------------------------------------------------------------------------
    '   機能    ：　商品マスタより商品情報を取得
    '   引数    ：　第1引数(I) : 商品コード
    '             　第2引数(O) : 商品名１
    '             　第3引数(O) : 事業所コード
    '             　第4引数(O) : 事業所名
    '             　第5引数(O) : エラーメッセージ
    '   戻り値  ：　==0:正常取得 
    '             　<0:エラー
    '             　15:該当データなし
    '--------------------------------------------------------------------------
    Private Function Read_M52_HIN(ByVal PI_HinCd As String,
                                  ByRef PO_HinNm1 As String,
                                  ByRef PO_JigyouCd As String,
                                  ByRef PO_JiryouRm As String,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Returns 15 only for an Inv result from the query. Every other failure, including
        ' exceptions, returns -255.
        Dim intRtn As Integer = -255
        Dim cmErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsTbl As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""
            ' The outputs are blanked first, so on any failure the caller sees empty strings
            ' rather than stale values.
            PI_HinCd = Trim(PI_HinCd)

            '商品マスタ
            strSQL = ""
            strSQL &= "SELECT "
            '2015/1/16 UPD START
            strSQL &= " M52.HIN_NM, M52.JIGYOU_CD, "
            '2015/1/16 UPD END
            strSQL &= " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL &= "FROM "
            strSQL &= " M52_HIN AS M52 "
            ' 09/29 ADD START
            strSQL &= " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            strSQL &= "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            strSQL &= "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            ' 09/29 ADD END
            strSQL &= "WHERE "
            ' The product is matched within the current company only. Quotes are doubled because
            ' the values are placed directly in the SQL text.
            strSQL &= " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL &= " M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsTbl = New DataSet

            cmErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dsTbl, "")
            ' An Inv result maps to 15 with no message. Any other error keeps -255 and sets the
            ' read-failure text.
            If cmErr <> 0 Then
                If cmErr = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If


            ' Only the first row is read. If the query succeeds with no rows, Rows(0) throws and
            ' the Catch turns that into -255 with the exception text.
            With dsTbl.Tables(0).Rows(0)
                PO_HinNm1 = CStr(.Item("HIN_NM")).Trim
                PO_JigyouCd = CStr(.Item("JIGYOU_CD")).Trim
                PO_JiryouRm = CStr(.Item("JIGYOU_RM")).Trim
            End With

            ' The business-unit name comes back as an empty string when the product has no
            ' matching M20 record, because of the ISNULL in the query.
            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If (dsTbl IsNot Nothing) Then
                    dsTbl.Dispose()
                    dsTbl = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function

    '--------------------------------------------------------------------------
    '   機能    ：　在庫情報表示
    '   引数    ：　第1引数  (I) : 選択行
    '    　       　第2引数  (I) : 自倉庫は選択可能とする場合：True
    '             　第3引数  (O) : 選択された倉庫コード
    '   戻り値  ：　==0:正常取得（選択された場合）
    '             　<0:エラー
    '             　100:キャンセル
    '--------------------------------------------------------------------------
    Private Function ShowZaikoBox(ByVal PI_FirstRow As Integer,
                                  ByVal PI_CanSelect As Boolean,
                                  ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        ' Returns 0 only when the dialog returns 0, 100 when it returns 100, and -255 for every
        ' other outcome.
        Dim intRtn As Integer = -255
        Dim intRet As Integer
        Dim strMsg As String = ""

        Dim strHinCd As String = ""
        Dim strDefSoukoCd As String = ""

        Dim ZaikoArg As FK13.gtypFK13ZaikoArg = New FK13.gtypFK13ZaikoArg()
        Dim SansyoArg As FK13.gtypFK13ZaikoArg = New FK13.gtypFK13ZaikoArg()
        ' Starts at -1 so that after counting it is the highest index, e.g. three non-zero rows
        ' give 2 and ReDim(2) makes three elements.
        Dim MeisaiCnt As Integer = -1

        Try

            PO_SelSouko.Initialize()

            With m_SpdInfo
                '商品コード
                strHinCd = CStr(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu))
                '初期選択倉庫コード
                strDefSoukoCd = CStr(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu))
            End With

            '在庫情報設定
            intRet = CalcAllZaiko(strHinCd, m_KjnDate.ZaikoKjnYmd, ZaikoArg, strMsg)
            ' A 15 from CalcAllZaiko does not abort, so the dialog can still open with whatever
            ' rows were built.
            If intRet < 0 Then Exit Try

            ' The selection settings are stored on ZaikoArg first and copied to SansyoArg after
            ' filtering.
            ZaikoArg.CanSelect = PI_CanSelect
            ZaikoArg.InitSel_SOUKO_CD = strDefSoukoCd
            ' With no warehouse rows CalcAllZaiko returns 15 and leaves Meisai as Nothing.
            If ZaikoArg.Meisai Is Nothing Then
                ' This guard keeps the Count calls below from failing if Meisai was left unset.
                ReDim ZaikoArg.Meisai(-1)
            End If

            SansyoArg.HIN_CD = ZaikoArg.HIN_CD
            SansyoArg.HIN_NM1 = ZaikoArg.HIN_NM1
            SansyoArg.Hin_JIGYOU_CD = ZaikoArg.Hin_JIGYOU_CD
            SansyoArg.Hin_JIGYOU_RM = ZaikoArg.Hin_JIGYOU_RM
            ' A row is counted when any of its twelve quantities is non-zero. And is used instead
            ' of AndAlso, so all comparisons run, which only costs time.
            For i As Integer = 0 To ZaikoArg.Meisai.Count - 1
                With ZaikoArg.Meisai(i)
                    If Not (.JituSur = 0 And
                            .JituJur = 0 And
                            .HtuZanSur = 0 And
                            .HtuZanJur = 0 And
                            .JyuZanSur = 0 And
                            .JyuZanJur = 0 And
                            .SyukkaSumiSur = 0 And
                            .SyukkaSumiJur = 0 And
                            .YukoSur = 0 And
                            .YukoJur = 0 And
                            .SouHtuZanSur = 0 And
                            .SouHtuZanJur = 0) Then
                        MeisaiCnt += 1
                    End If
                End With
            Next

            ' With no non-zero rows, MeisaiCnt is still -1 and this makes an empty array, which
            ' the next check handles.
            ReDim SansyoArg.Meisai(MeisaiCnt)

            ' If every warehouse is all-zero, the first warehouse row is still passed so the
            ' dialog always has one row when any warehouse exists.
            If SansyoArg.Meisai.Count = 0 AndAlso ZaikoArg.Meisai.Count > 0 Then
                ReDim SansyoArg.Meisai(0)
                SansyoArg.Meisai(0) = ZaikoArg.Meisai(0)
            Else
                ' ii is the write position in SansyoArg. Rows are copied in their original
                ' warehouse-code order, and the count pass above sized the array to fit exactly.
                Dim ii As Integer = 0
                For i As Integer = 0 To ZaikoArg.Meisai.Count - 1
                    With ZaikoArg.Meisai(i)
                        If Not (.JituSur = 0 And
                                .JituJur = 0 And
                                .HtuZanSur = 0 And
                                .HtuZanJur = 0 And
                                .JyuZanSur = 0 And
                                .JyuZanJur = 0 And
                                .SyukkaSumiSur = 0 And
                                .SyukkaSumiJur = 0 And
                                .YukoSur = 0 And
                                .YukoJur = 0 And
                                .SouHtuZanSur = 0 And
                                .SouHtuZanJur = 0) Then
                            SansyoArg.Meisai(ii) = ZaikoArg.Meisai(i)
                            ii += 1
                        End If
                    End With

                Next
            End If

            ' Totals come from the unfiltered result, but all-zero rows add nothing, so they still
            ' match the rows shown.
            SansyoArg.Total = ZaikoArg.Total
            SansyoArg.CanSelect = ZaikoArg.CanSelect
            SansyoArg.InitSel_SOUKO_CD = ZaikoArg.InitSel_SOUKO_CD

            ' The filtered copy goes to the dialog, and the chosen warehouse comes back in
            ' PO_SelSouko.
            intRet = FK13.ShowSansyo(Me, SansyoArg, PO_SelSouko)
            ' On cancel (100) or any other non-zero result the selection is cleared, so callers
            ' must check the return value rather than PO_SelSouko.
            If intRet <> 0 Then
                If intRet = 100 Then
                    intRtn = 100
                End If
                PO_SelSouko.Initialize()
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' Shows any error text from CalcAllZaiko or from an exception. A dialog failure with
            ' no text shows nothing and returns -255 silently.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

End Class
