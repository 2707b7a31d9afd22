' Computes per-warehouse stock for a product and shows it in a warehouse stock lookup box, taking
' into account what has already been entered on this production input screen. ShowZaikoBox reads
' the product and warehouse of one grid record and calls CalcAllZaiko. CalcAllZaiko loads the
' product master through Read_M52_HIN and lists every in-use warehouse of the company with its
' stored stock. For each warehouse it combines the FK11 running totals, allocations and order
' backlogs with the grid quantities from GetMeisaiSur and the header's finished-product quantity.
' ShowZaikoBox then hides warehouses whose figures are all zero and hands the rest to
' FK13.ShowSansyo. The functions start from -255, set 0 on success and pass errors back through a
' ByRef message string, which only ShowZaikoBox displays.
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '******************************************************************************
    '**  処理概要  : 明細の倉庫・商品別数量合計
    '******************************************************************************
    Private Function GetMeisaiSur(PI_SoukoCd As String, PI_HinCd As String, ByRef PO_Sur As Decimal, ByRef PO_Jur As Decimal, ByRef PO_ErrMsg As String) As Integer

        ' Sums quantity (field 12) and weight (field 15) over grid records whose field 0 check is
        ' off and whose warehouse (field 5) and product (field 2) equal the trimmed arguments.
        ' Each record spans DanSuu rows, so the loop steps from one record's first row to the
        ' next. Returns 0 with the sums, or -255 with the exception text and zero sums.
        Dim ret As Integer = -255
        Dim r As Integer
        Dim I_Dan As Integer
        Dim I_SoukoCd As String = ""
        Dim I_HinCd As String
        Dim D_Sur As Decimal = 0
        Dim D_Jur As Decimal = 0

        Try

            PO_ErrMsg = ""
            PO_Sur = 0
            PO_Jur = 0

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            r = spd1_Main.RowCount - 1
            ' When row adding is allowed, the last DanSuu rows are the blank entry record and are
            ' left out. Example: RowCount 10, DanSuu 2 and RowAdd on give r = 7, so the loop
            ' visits records starting at rows 0, 2, 4 and 6.
            If m_GamenKyoka.RowAdd = True Then
                r = r - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The bound r - DanSuu + 1 is the first row of the last whole record, so a partial
                ' trailing record is never read.
                For I_Dan = 0 To r - .DanSuu + 1 Step .DanSuu
                    Dim B_Chk As Boolean = GetCellValue_Boolean(spd1_Main, I_Dan + .Fld(0).Dan, .Fld(0).Retu)
                    I_SoukoCd = GetCellValue_String(spd1_Main, I_Dan + .Fld(5).Dan, .Fld(5).Retu)
                    I_HinCd = GetCellValue_String(spd1_Main, I_Dan + .Fld(2).Dan, .Fld(2).Retu)
                    ' Checked records are left out of both totals.
                    If B_Chk = False AndAlso
                       I_SoukoCd = PI_SoukoCd AndAlso
                       I_HinCd = PI_HinCd Then
                        D_Sur = D_Sur + GetCellValue_Decimal(spd1_Main, I_Dan + .Fld(12).Dan, .Fld(12).Retu)
                        D_Jur = D_Jur + GetCellValue_Decimal(spd1_Main, I_Dan + .Fld(15).Dan, .Fld(15).Retu)
                    End If
                Next
            End With

            PO_Sur = D_Sur
            PO_Jur = D_Jur

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Same summation as GetMeisaiSur, but the lot sequence in field 8 must also equal PI_LotRen,
    ''' giving the grid total for one lot of a product in one warehouse.
    ''' </summary>
    Private Function GetMeisaiSur_Lot(PI_SoukoCd As String, PI_HinCd As String, PI_LotRen As Integer, ByRef PO_Sur As Decimal, ByRef PO_Jur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255
        Dim r As Integer
        Dim I_Dan As Integer
        Dim I_SoukoCd As String = ""
        Dim I_HinCd As String
        Dim I_LotRen As Integer
        Dim D_Sur As Decimal = 0
        Dim D_Jur As Decimal = 0

        Try

            PO_ErrMsg = ""
            PO_Sur = 0
            PO_Jur = 0

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            r = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                r = r - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                For I_Dan = 0 To r - .DanSuu + 1 Step .DanSuu
                    Dim B_Chk As Boolean = GetCellValue_Boolean(spd1_Main, I_Dan + .Fld(0).Dan, .Fld(0).Retu)
                    GetCellValue_String(spd1_Main, I_Dan + .Fld(22).Dan, .Fld(22).Retu)
                    I_SoukoCd = GetCellValue_String(spd1_Main, I_Dan + .Fld(5).Dan, .Fld(5).Retu)
                    I_HinCd = GetCellValue_String(spd1_Main, I_Dan + .Fld(2).Dan, .Fld(2).Retu)
                    I_LotRen = GetCellValue_Integer(spd1_Main, I_Dan + .Fld(8).Dan, .Fld(8).Retu)
                    If B_Chk = False AndAlso
                       I_SoukoCd = PI_SoukoCd AndAlso
                       I_HinCd = PI_HinCd AndAlso
                       I_LotRen = PI_LotRen Then
                        D_Sur = D_Sur + GetCellValue_Decimal(spd1_Main, I_Dan + .Fld(12).Dan, .Fld(12).Retu)
                        D_Jur = D_Jur + GetCellValue_Decimal(spd1_Main, I_Dan + .Fld(15).Dan, .Fld(15).Retu)
                    End If
                Next
            End With

            PO_Sur = D_Sur
            PO_Jur = D_Jur

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return ret

    End Function

    '******************************************************************************
    '**  処理概要  : 指定商品の全倉庫の在庫計算
    '******************************************************************************
    Private Function CalcAllZaiko(PI_HinCd As String, PI_KJnYmd As String, ByRef PO_ZaikoArg As FK13.gtypFK13ZaikoArg, ByRef PO_ErrMsg As String) As Integer

        ' Fills PO_ZaikoArg with one entry per in-use warehouse for the product as of PI_KJnYmd,
        ' plus a running Total. Returns 0 on success, 15 when the query reports Inv (no message
        ' set), and -255 otherwise. A failure part way through the warehouse loop leaves the
        ' earlier entries filled.
        Dim ret As Integer = -255
        Dim retDB As Com01Def.Com01Err
        Dim SelSQL As String
        Dim RS As DataSet = Nothing
        Dim uTotalZaiko As FK11.gtypFK11RuikeiSum = Nothing
        Dim uTotalZaiko_Moto As FK11.gtypFK11RuikeiSum = Nothing
        Dim HtuZanSur, HtuZanJur As Decimal
        Dim JyuZanSur, JyuZanJur As Decimal
        Dim SouHtuZanSur, SouHtuZanJur As Decimal '*** 現在庫引当前
        Dim I As Integer
        Dim I_DataNo As Integer = 0
        Dim WK_AddSur As Decimal = 0
        Dim WK_AddJur As Decimal = 0

        Try

            PO_ErrMsg = ""

            'パラメータのトリム処理
            PI_HinCd = Trim(PI_HinCd)
            PI_KJnYmd = Trim(PI_KJnYmd)

            '結果構造体を初期化
            PO_ZaikoArg.Initialize()

            '入力
            PO_ZaikoArg.HIN_CD = PI_HinCd

            '自身を差し引かない
            Select Case m_Mode
                ' In add modes no saved record exists, so I_DataNo stays 0; otherwise the saved
                ' record's DATA_NO is passed to every FK11 call below.
                Case MyMode.AddKeyInput, MyMode.AddDetailInput
                Case Else
                    I_DataNo = m_PrdOld.DATA_NO
            End Select

            ' Only a negative result stops here; a 15 from the product query is not negative, so
            ' processing continues with the name fields left blank.
            If Read_M52_HIN(PI_HinCd,
                            PO_ZaikoArg.HIN_NM1,
                            PO_ZaikoArg.Hin_JIGYOU_CD,
                            PO_ZaikoArg.Hin_JIGYOU_RM, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            'データより倉庫の情報を取得
            '在庫数と重量も求める

            SelSQL = ""
            ' Each warehouse's stored stock is the sum of one zero row per company warehouse and
            ' the product's R31 rows with blank DEN_BNR_CD and DATA_NO 0. Example: warehouse A
            ' with R31 rows of 10 and 5 sums to 15, and warehouse B with no rows still appears
            ' with 0.
            SelSQL &= "SELECT  "
            SelSQL &= "S.SOUKO_CD, "
            SelSQL &= "M50.SOUKO_RM, "
            SelSQL &= "M50.JIGYOU_CD, "
            SelSQL &= "ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, "
            SelSQL &= "SUM(S.ST_KAZN_SUR) AS ST_KAZN_SUR, "
            SelSQL &= "SUM(S.ST_KAZN_JUR) AS ST_KAZN_JUR "
            SelSQL &= "FROM ( "

            '倉庫マスタから全倉庫を取ってくることで全倉庫が表示されるようにする
            SelSQL &= "SELECT  "
            SelSQL &= "M50.SOUKO_CD, "
            SelSQL &= "0 AS ST_KAZN_SUR, "
            SelSQL &= "0 AS ST_KAZN_JUR "
            SelSQL &= "FROM M50_SOUKO AS M50 "
            SelSQL &= "WHERE  "
            ' Every literal doubles single quotes, so a quote inside a code stays part of the
            ' string value.
            SelSQL &= "M50.KAISYA_CD='" & Replace(gstrKaiCd, "'", "''") & "' "
            SelSQL &= "UNION ALL "

            '履歴を取得
            SelSQL &= "SELECT  "
            SelSQL &= "SOUKO_CD, "
            SelSQL &= "SUR AS ST_KAZN_SUR, "
            SelSQL &= "JUR AS ST_KAZN_JUR "
            SelSQL &= "FROM R31_SOUKO_HIN "
            SelSQL &= "WHERE "
            SelSQL &= "HIN_CD ='" & Replace(PI_HinCd, "'", "''") & "' AND  "
            SelSQL &= "DEN_BNR_CD ='' AND DATA_NO = 0 AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' "

            SelSQL &= ") AS S "
            SelSQL &= "LEFT JOIN M50_SOUKO AS M50 ON "
            SelSQL &= "M50.SOUKO_CD = S.SOUKO_CD AND  "
            SelSQL &= "M50.KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' "

            SelSQL &= "LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            SelSQL &= "M20.JIGYOU_CD =M50.JIGYOU_CD AND  "
            SelSQL &= "M20.KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' "

            SelSQL &= "WHERE  "
            ' Filtering on a left-joined M50 column drops rows with no matching warehouse, as well
            ' as warehouses whose SIYO_KBN is not 1.
            SelSQL &= "M50.SIYO_KBN = " & 1 & "  "

            SelSQL &= "GROUP BY  "
            SelSQL &= "S.SOUKO_CD, "
            SelSQL &= "M50.SOUKO_RM, "
            SelSQL &= "M50.JIGYOU_CD, "
            SelSQL &= "M20.JIGYOU_RM "

            ' Sorting by warehouse code sets the order of Meisai and therefore of the rows in the
            ' lookup box.
            SelSQL &= "ORDER BY S.SOUKO_CD  "

            RS = New DataSet
            retDB = gcnnMain.ExecuteAdapter(SelSQL, RS, "")
            If retDB <> Com01Def.Com01Err.Ok Then
                ' Inv returns 15 without a message; any other failure keeps -255 and sets the
                ' message.
                If retDB = Com01Def.Com01Err.Inv Then
                    ret = 15
                    Exit Try
                End If
                PO_ErrMsg = "倉庫別商品在庫マスタ、倉庫マスタ、事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' An empty result gives a zero-length array, since ReDim to -1 creates no elements.
            ReDim PO_ZaikoArg.Meisai(RS.Tables(0).Rows.Count - 1)

            'RSをPO_ZaikoArgに転記
            For I = 0 To RS.Tables(0).Rows.Count - 1
                With RS.Tables(0).Rows(I)
                    With PO_ZaikoArg.Meisai(I)
                        .Initialize()
                        .SOUKO_CD = CStr(RS.Tables(0).Rows(I).Item("SOUKO_CD")).Trim
                        .SOUKO_RM = CStr(RS.Tables(0).Rows(I).Item("SOUKO_RM")).Trim
                        .Souko_JIGYOU_CD = CStr(RS.Tables(0).Rows(I).Item("JIGYOU_CD")).Trim
                        .Souko_JIGYOU_RM = CStr(RS.Tables(0).Rows(I).Item("JIGYOU_RM")).Trim
                    End With
                    PO_ZaikoArg.Meisai(I).CanSelect = True

                    ' Grid quantities already entered for this warehouse and product are read
                    ' first and subtracted below, so the stock figures reflect unsaved input.
                    If GetMeisaiSur(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd, WK_AddSur, WK_AddJur, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    '履歴を更新する在庫数
                    If FK11.GetRuikeiSum(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd,
                                         gunyZAIKO_KAISI_YMD, PI_KJnYmd,
                                         uTotalZaiko, PO_ErrMsg, "A",
                                         I_DataNo, True, "", 0) < 0 Then
                        Exit Try
                    End If
                    '履歴を更新しない在庫数
                    If FK11.GetRuikeiSum_Moto(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd,
                                         gunyZAIKO_KAISI_YMD, PI_KJnYmd,
                                         uTotalZaiko_Moto, PO_ErrMsg, "A",
                                         I_DataNo) < 0 Then
                        Exit Try
                    End If
                    '引当数
                    If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd, PI_KJnYmd, PI_KJnYmd, HtuZanSur, HtuZanJur, PO_ErrMsg, 0, 0, I_DataNo) < 0 Then
                        Exit Try
                    End If
                    '現在庫引当数
                    If FK11.GetHtuZanSur(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd, "", "", SouHtuZanSur, SouHtuZanJur, PO_ErrMsg, 0, 0, I_DataNo) < 0 Then
                        Exit Try
                    End If
                    '受注数
                    If FK11.GetJyuZanSur(PO_ZaikoArg.Meisai(I).SOUKO_CD, PI_HinCd, JyuZanSur, JyuZanJur, PO_ErrMsg, 0, 0, I_DataNo, 0) < 0 Then
                        Exit Try
                    End If
                    '明細で入力済の数量を差し引く
                    uTotalZaiko.SUR -= WK_AddSur
                    uTotalZaiko.JUR -= WK_AddJur
                    uTotalZaiko_Moto.SUR -= WK_AddSur
                    uTotalZaiko_Moto.JUR -= WK_AddJur
                    ' The header's finished product counts as stock only when its warehouse tag
                    ' and product code match this entry and its end date is not after the base
                    ' date. The dates are compared as strings, so both need the same fixed-width
                    ' form for the order to hold. Example: 90 after subtraction plus a txtSur of
                    ' 50 gives JituSur 140.
                    If CStr(txtSoukoRm.Tag).Trim = PO_ZaikoArg.Meisai(I).SOUKO_CD Then
                        If txtKanseihinCd.Text.Trim = PI_HinCd Then
                            If txtEndYmd.Text <= PI_KJnYmd Then
                                '完成品日付が選択した場合
                                uTotalZaiko.SUR += txtSur.Value
                                uTotalZaiko.JUR += txtJur.Value
                                'これが履歴ではない（最新）
                                uTotalZaiko_Moto.SUR += txtSur.Value
                                uTotalZaiko_Moto.JUR += txtJur.Value
                            End If
                        End If
                    End If

                    With PO_ZaikoArg.Meisai(I)
                        ' JituSur uses the date-range total, while YukoSur and the shipped figures
                        ' use the _Moto total.
                        .JituSur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_SUR")) + uTotalZaiko.SUR
                        .JituJur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_JUR")) + uTotalZaiko.JUR
                        .HtuZanSur = HtuZanSur
                        .HtuZanJur = HtuZanJur
                        .JyuZanSur = JyuZanSur
                        .JyuZanJur = JyuZanJur
                        .SyukkaSumiSur = uTotalZaiko_Moto.SYUKKA_SUR
                        .SyukkaSumiJur = uTotalZaiko_Moto.SYUKKA_JUR
                        ' When effective stock is set to Yes, allocations are added back. Example:
                        ' stored 100, _Moto 20, allocated 5 and order backlog 30 give 100 + 20 + 5
                        ' - 30 = 95; otherwise the result is 90.
                        If gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                            .YukoSur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_SUR")) + uTotalZaiko_Moto.SUR + HtuZanSur - JyuZanSur
                            .YukoJur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_JUR")) + uTotalZaiko_Moto.JUR + HtuZanJur - JyuZanJur
                        Else
                            .YukoSur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_SUR")) + uTotalZaiko_Moto.SUR - JyuZanSur
                            .YukoJur = CDec(RS.Tables(0).Rows(I).Item("ST_KAZN_JUR")) + uTotalZaiko_Moto.JUR - JyuZanJur
                        End If
                        .SouHtuZanSur = SouHtuZanSur
                        .SouHtuZanJur = SouHtuZanJur
                        '合計
                        PO_ZaikoArg.Total.JituSur += PO_ZaikoArg.Meisai(I).JituSur
                        PO_ZaikoArg.Total.JituJur += PO_ZaikoArg.Meisai(I).JituJur
                        PO_ZaikoArg.Total.HtuZanSur += PO_ZaikoArg.Meisai(I).HtuZanSur
                        PO_ZaikoArg.Total.HtuZanJur += PO_ZaikoArg.Meisai(I).HtuZanJur
                        PO_ZaikoArg.Total.JyuZanSur += PO_ZaikoArg.Meisai(I).JyuZanSur
                        PO_ZaikoArg.Total.JyuZanJur += PO_ZaikoArg.Meisai(I).JyuZanJur
                        PO_ZaikoArg.Total.SyukkaSumiSur += PO_ZaikoArg.Meisai(I).SyukkaSumiSur
                        PO_ZaikoArg.Total.SyukkaSumiJur += PO_ZaikoArg.Meisai(I).SyukkaSumiJur
                        PO_ZaikoArg.Total.YukoSur += PO_ZaikoArg.Meisai(I).YukoSur
                        PO_ZaikoArg.Total.YukoJur += PO_ZaikoArg.Meisai(I).YukoJur
                        PO_ZaikoArg.Total.SouHtuZanSur += PO_ZaikoArg.Meisai(I).SouHtuZanSur
                        PO_ZaikoArg.Total.SouHtuZanJur += PO_ZaikoArg.Meisai(I).SouHtuZanJur
                    End With
                End With
            Next I

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed so they cannot replace the result or the message
                ' already set.
                If RS IsNot Nothing Then
                    RS.Dispose()
                    RS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return ret

    End Function
    '******************************************************************************
    '**  処理概要  : 商品マスタの読み込み
    '******************************************************************************
    Private Function Read_M52_HIN(PI_HinCd As String, ByRef PO_HinNm1 As String, ByRef PO_JigyouCd As String, ByRef PO_JiryouRm As String, ByRef PO_ErrMsg As String) As Integer

        ' Reads the product name, its business unit code and that unit's name for the company; the
        ' unit name is blank when no M20 row matches. Returns 0, 15 when the query reports Inv, or
        ' -255 with a message.
        Dim ret As Integer = -255
        Dim retDB As Com01Def.Com01Err
        Dim SelSQL As String
        Dim RS As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' Outputs are cleared first, so callers see blanks on any failure.
            PO_HinNm1 = ""
            PO_JigyouCd = ""
            PO_JiryouRm = ""

            'パラメータのトリム処理
            PI_HinCd = Trim(PI_HinCd)

            SelSQL = ""
            SelSQL &= "SELECT "
            SelSQL &= " M52.HIN_NM, M52.JIGYOU_CD, "
            SelSQL &= " ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM "
            SelSQL &= "FROM "
            SelSQL &= " M52_HIN AS M52 "
            SelSQL &= " LEFT JOIN M20_JIGYOUSYO AS M20 ON "
            SelSQL &= "  (M52.KAISYA_CD = M20.KAISYA_CD AND "
            SelSQL &= "   M52.JIGYOU_CD = M20.JIGYOU_CD) "
            SelSQL &= "WHERE "
            SelSQL &= " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            SelSQL &= " M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            RS = New DataSet
            retDB = gcnnMain.ExecuteAdapter(SelSQL, RS, "")
            If retDB <> Com01Def.Com01Err.Ok Then
                If retDB = Com01Def.Com01Err.Inv Then
                    ret = 15
                    Exit Try
                End If
                PO_ErrMsg = "商品マスタ、事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' With no matching product row, Rows(0) throws, and the catch turns that into -255
            ' with the exception text.
            With RS.Tables(0).Rows(0)
                PO_HinNm1 = CStr(.Item("HIN_NM")).Trim
                PO_JigyouCd = CStr(.Item("JIGYOU_CD")).Trim
                PO_JiryouRm = CStr(.Item("JIGYOU_RM")).Trim
            End With

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If RS IsNot Nothing Then
                    RS.Dispose()
                    RS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Shows the warehouse stock box for the grid record starting at row PI_FirstRow and returns
    ''' the chosen warehouse in PO_SelSouko. Returns 0 after a selection, 100 when FK13.ShowSansyo
    ''' returns 100, and -255 otherwise.
    ''' </summary>
    Private Function ShowZaikoBox(PI_FirstRow As Integer, PI_CanSelect As Boolean, ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        Dim ret As Integer = -255
        Dim retSub As Integer
        Dim SS As String = ""
        Dim I_HinCd As String = ""
        Dim I_SouCd As String = ""
        Dim ZaikoArg As New FK13.gtypFK13ZaikoArg
        Dim ViewArg As New FK13.gtypFK13ZaikoArg
        ' Starts at -1, so after counting it equals the last index of the filtered array.
        Dim I_Cnt As Integer = -1

        Try

            PO_SelSouko.Initialize()
            With m_SpdInfo
                I_HinCd = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu)
                I_SouCd = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)
            End With
            ' CalcAllZaiko writes its error text into SS, which the Finally block shows; a
            ' negative result ends here with -255.
            retSub = CalcAllZaiko(I_HinCd, m_KjnDate.ZaikoKjnYmd, ZaikoArg, SS)
            If retSub < 0 Then
                Exit Try
            End If
            ZaikoArg.CanSelect = PI_CanSelect   '*** 選択可能/不可能
            ' Preselects the record's own warehouse in the box.
            ZaikoArg.InitSel_SOUKO_CD = I_SouCd
            ' With no warehouse rows CalcAllZaiko returns 15 and leaves Meisai as Nothing.
            If ZaikoArg.Meisai Is Nothing Then
                ReDim ZaikoArg.Meisai(-1)
            End If

            ViewArg.HIN_CD = ZaikoArg.HIN_CD
            ViewArg.HIN_NM1 = ZaikoArg.HIN_NM1
            ViewArg.Hin_JIGYOU_CD = ZaikoArg.Hin_JIGYOU_CD
            ViewArg.Hin_JIGYOU_RM = ZaikoArg.Hin_JIGYOU_RM

            '倉庫がすべてゼロであれば、表示しないデータソースをつくる
            For I As Integer = 0 To ZaikoArg.Meisai.Count - 1
                With ZaikoArg.Meisai(I)
                    ' A warehouse is kept only if at least one of its twelve figures is non-zero.
                    If .JituSur = 0 And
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
        .SouHtuZanJur = 0 Then
                    Else
                        I_Cnt += 1
                    End If
                End With
            Next
            '表示するデータがあればその配列数だけ確保
            ReDim ViewArg.Meisai(I_Cnt)
            ' Example: with three warehouses and only the second non-zero, I_Cnt is 0, giving a
            ' one-element array that receives that warehouse. If all are zero, I_Cnt is -1 and the
            ' array is empty, so the first warehouse is shown alone and the box is never empty.
            ' With no warehouses at all, both arrays stay empty.
            If ViewArg.Meisai.Count = 0 AndAlso ZaikoArg.Meisai.Count > 0 Then
                '全部ゼロのとき、1行目だけを表示する
                ReDim ViewArg.Meisai(0)
                ViewArg.Meisai(0) = ZaikoArg.Meisai(0)
                '倉庫がゼロでなければ、表示する配列を作る
            Else
                ' I_Cnt is reused as the write position into ViewArg.Meisai. This pass uses the
                ' same test as the count, so the array is filled exactly.
                I_Cnt = 0
                For I As Integer = 0 To ZaikoArg.Meisai.Count - 1
                    With ZaikoArg.Meisai(I)
                        If .JituSur = 0 And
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
        .SouHtuZanJur = 0 Then
                        Else
                            ViewArg.Meisai(I_Cnt) = ZaikoArg.Meisai(I)
                            I_Cnt += 1
                        End If
                    End With
                Next
            End If
            ' Total is copied unfiltered; since only all-zero entries are hidden, it still equals
            ' the sum of the shown rows.
            ViewArg.Total = ZaikoArg.Total

            '選択可能の場合には初期選択先を先ほど求めた内容に
            ViewArg.CanSelect = ZaikoArg.CanSelect
            ViewArg.InitSel_SOUKO_CD = ZaikoArg.InitSel_SOUKO_CD

            '倉庫在庫照会ボックスを表示
            retSub = FK13.ShowSansyo(Me, ViewArg, PO_SelSouko)
            ' Any non-zero box result clears the selection. Results other than 100 leave ret at
            ' -255.
            If retSub <> 0 Then
                If retSub = 100 Then
                    ret = 100
                End If
                PO_SelSouko.Initialize()
                Exit Try
            Else
                '選択あり
                ret = 0
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            SS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors from CalcAllZaiko and caught exceptions are both shown here, in a message box
            ' titled with the screen name.
            If SS <> "" Then
                MessageBox.Show(SS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function
    '基準日

End Class
