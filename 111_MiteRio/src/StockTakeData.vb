' Builds the SQL for stocktake entry and unit-price lookups, reading the FK01 globals gstrKaiCd
' (company) and gstrTanmatu (terminal) and the shared condition m_Joken. The work table WD15_TANA
' holds one set of rows per terminal. FncMakeWk_All must run first: it clears that set and inserts
' DATA_FL 0 key rows for every item/lot with book stock. FncUpdateWK then appends a DATA_FL 1 row
' for each entered count. GetTanaWK totals all rows per item and lot. The price helpers read the
' latest purchase, LOT and item master prices. Every function returns 0 on success and -255
' otherwise, with the reason in PO_ErrMsg.
Imports System.Text

Module StockTakeData
    Enum CheckedLotFl
        CheckedNomal
        CheckedLot
    End Enum

    Structure Joken            '条件
        Dim LotFlag As CheckedLotFl
        Dim DenYmd As String                         '伝票日付
        Dim SoukoCd As String                        '倉庫コード
        Dim HinCd_Fr As String                       '品番Fr
        Dim HinCd_To As String                       '品番To

        ''' <summary>
        ''' Resets the condition to the normal (non-lot) mode with all text fields empty.
        ''' </summary>
        Public Sub Initialize()
            LotFlag = CheckedLotFl.CheckedNomal
            DenYmd = ""                          '伝票日付
            SoukoCd = ""                         '倉庫コード
            HinCd_Fr = ""                        '品番Fr
            HinCd_To = ""                        '品番To
        End Sub
    End Structure
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal; O'K becomes O''K.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' 品番の最終仕入単価９７０２（LOT車券用仕入単価)を取得する
    ''' </summary>
    ''' <param name="PI_HinCd">品番(入力値）</param>
    ''' <param name="PI_TaxProcFl">消費税処理方法区分(入力値）</param>
    ''' <param name="PI_Zeirit">税率(入力値）</param>
    ''' <param name="PI_GTankaFl">粗利単価区分(入力値）</param>
    ''' <param name="PO_LastSirTnk">出力を受け取る変数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetLastSirTnk(ByVal PI_HinCd As String, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                                  ByVal PI_Zeirit As Integer, ByVal PI_GTankaFl As String,
                                  ByVal PI_GenkaKjnYmd As String,
                                  ByRef PO_LastSirTnk As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255
        Dim bRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing

        ' Outputs are cleared first, so on any failure the caller sees price 0 and the text in
        ' PO_ErrMsg.
        Try
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & "M52.HIN_CD, "
            strSql = strSql & "ISNULL(LST_T.JUR_HAIFU_TANKA,0) AS JUR_HAIFU_TANKA,"      '配賦単価（従量）
            strSql = strSql & "M52.HSIR_JUR_TNK_NUKI,"                                   '９７０２仕入単価（従量）
            strSql = strSql & "ISNULL(LST_T.HAIFU_TANKA,0) AS HAIFU_TANKA , "  '配賦単価
            strSql = strSql & "M52.HSIR_TNK_NUKI "                             '９７０２単価
            strSql = strSql & "FROM M52_HIN AS M52 "
            ' LEFT JOIN keeps the item master row even when no purchase exists; ISNULL then turns
            ' the missing allocation prices into 0, which triggers the master fallback below.
            strSql = strSql & "LEFT JOIN "

            strSql = strSql & "( "
            ' TOP 1 with the descending order below picks the single most recent purchase line:
            ' the latest slip date, then the highest slip number, line number and detail sequence.
            strSql = strSql & "SELECT TOP 1 "
            strSql = strSql & " '" & FK01.gstrKaiCd & "' AS KAISYA_CD, "
            strSql = strSql & " '" & SqlStr(Trim(PI_HinCd)) & "' AS HIN_CD, "
            strSql = strSql & " SB.JUR_HAIFU_TANKA, "
            strSql = strSql & " SB.HAIFU_TANKA "
            strSql = strSql & "FROM "
            strSql = strSql & " D31_SIR_HD AS SH "
            strSql = strSql & " INNER JOIN D32_SIR_BD AS SB ON "
            strSql = strSql & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSql = strSql & "   SH.DATA_NO = SB.DATA_NO) "
            strSql = strSql & " INNER JOIN C06_DENKU AS DN ON "
            strSql = strSql & "  (SB.KAISYA_CD = DN.KAISYA_CD AND "
            strSql = strSql & "   SB.DENKU_CD = DN.DENKU_CD) "
            strSql = strSql & " INNER JOIN M42_SIRSK AS SR ON "
            strSql = strSql & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strSql = strSql & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strSql = strSql & "WHERE "
            strSql = strSql & " SB.HIN_CD = '" & SqlStr(Trim(PI_HinCd)) & "' AND "
            ' Only purchase lines whose slip category has TANKA_UPD_FL set count as price-updating
            ' purchases.
            strSql = strSql & " DN.TANKA_UPD_FL <> " & 0 & " AND "
            ' With a costing base date, purchases after that date are ignored; with a blank date
            ' the newest purchase overall is used.
            If Trim(PI_GenkaKjnYmd) <> "" Then
                strSql = strSql & " SH.DEN_YMD <= '" & SqlStr(Com06.Com06_99toDD(PI_GenkaKjnYmd)) & "' AND "
            End If
            strSql = strSql & " SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSql = strSql & "ORDER BY "
            strSql = strSql & " SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC "
            strSql = strSql & ") AS LST_T ON "
            strSql = strSql & "LST_T.HIN_CD =M52.HIN_CD AND "
            strSql = strSql & "LST_T.KAISYA_CD=M52.KAISYA_CD "
            strSql = strSql & "WHERE "
            strSql = strSql & "M52.HIN_CD = '" & SqlStr(Trim(PI_HinCd)) & "' AND "
            strSql = strSql & "M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ds = New DataSet
            bRtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            If bRtn <> Com01Def.Com01Err.OK Then
                ' An Inv status from ExecuteAdapter is treated as success, so the function returns
                ' 0 with PO_LastSirTnk left at 0.
                If bRtn = Com01Def.Com01Err.Inv Then
                    iRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbCrLf &
                                "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                    Exit Try
                End If
            End If
            '金額計算
            Dim LastSirTnk As Decimal
            With ds.Tables(0).Rows(0)
                ' "K" selects the weight-based price, any other value the quantity-based one.
                ' Example: HAIFU_TANKA 0 and HSIR_TNK_NUKI 120 give 120, while HAIFU_TANKA 95
                ' gives 95.
                If PI_GTankaFl = "K" Then
                    LastSirTnk = CDec(.Item("JUR_HAIFU_TANKA"))
                    If LastSirTnk = 0 Then
                        LastSirTnk = CDec(.Item("HSIR_JUR_TNK_NUKI"))
                    End If
                Else
                    LastSirTnk = CDec(.Item("HAIFU_TANKA"))
                    If LastSirTnk = 0 Then
                        LastSirTnk = CDec(.Item("HSIR_TNK_NUKI"))
                    End If
                End If
            End With

            PO_LastSirTnk = LastSirTnk
            iRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return code or message
            ' already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function


    ''' <summary>
    ''' 社内計算単価を計算する
    ''' </summary>
    ''' <param name="PI_TankaFl">単価区分(入力値）</param>
    ''' <param name="PI_RuikeiSur">累計数量(入力値）</param>
    ''' <param name="PI_RuikeiJur">累計重量(入力値）</param>
    ''' <param name="PI_RuikeiZeioff">課税外累計(入力値）</param>
    ''' <param name="PO_SoukoAvgTnk">社内計算単価を受け取る変数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks>単価区分からKの場合は重量計算単価、それ以外は数量計算単価に
    ''' 変換されます。
    ''' 正常であれば変換された単価が出力パラメータに設定されます。</remarks>
    Public Function CalcSoukoAvgTnk(ByVal PI_TankaFl As String,
                                    ByVal PI_RuikeiSur As Decimal,
                                    ByVal PI_RuikeiJur As Decimal,
                                    ByVal PI_RuikeiZeioff As Decimal,
                                    ByRef PO_SoukoAvgTnk As Decimal,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255
        Dim dblSitei As Decimal

        Try
            PO_SoukoAvgTnk = 0
            PO_ErrMsg = ""

            '指定された区分によって計算方法を切り替える
            Select Case PI_TankaFl
                Case "K"    'K=重量単価
                    If PI_RuikeiJur = 0 Then
                        dblSitei = 0
                    Else
                        dblSitei = PI_RuikeiZeioff / PI_RuikeiJur
                    End If
                Case Else   'S=数量単価
                    If PI_RuikeiSur = 0 Then
                        dblSitei = 0
                    Else
                        ' Example: ZEIOFF 1000 and SUR 8 give 125; ZEIOFF 1000 and SUR 3 give
                        ' 333.333…, which the next step rounds.
                        dblSitei = PI_RuikeiZeioff / PI_RuikeiSur
                    End If
            End Select

            '単価の小数処理
            dblSitei = CDec(Com07.COM07_RoundDecimal(dblSitei, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))
            PO_SoukoAvgTnk = dblSitei

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        CalcSoukoAvgTnk = iRtn
    End Function

    ''' <summary>
    ''' ＬＯＴ単価を取得する
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード(入力値）</param>
    ''' <param name="PI_HinCd">品番(入力値）</param>
    ''' <param name="PO_LOT_Sur_Gentanka">ＬＯＴ数量原単価を受け取る変数</param>
    ''' <param name="PO_LOT_Jur_Gentanka">ＬＯＴ重量原単価を受け取る変数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetLotTnk(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                              ByVal PI_LOTNo As String,
                              ByVal PI_LOT_Renba As Integer,
                              ByRef PO_LOT_Sur_Gentanka As Decimal,
                              ByRef PO_LOT_Jur_Gentanka As Decimal,
                              ByRef PO_LOT_G_TankaFl As String,
                              ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255
        Dim bRtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            ' PO_LOT_G_TankaFl is not cleared here; it changes only when a LOT row is read.
            PO_LOT_Sur_Gentanka = 0
            PO_LOT_Jur_Gentanka = 0
            PO_ErrMsg = ""

            strSql.Length = 0
            strSql.AppendLine("SELECT  ")
            strSql.AppendLine("R33.G_TANKA_FL,    ")
            strSql.AppendLine("R33.LOT_GENTANKA_SUR AS LOT_SUR_GENTANKA,   ")
            strSql.AppendLine("R33.LOT_GENTANKA_JUR AS LOT_JUR_GENTANKA   ")
            strSql.AppendLine("FROM R33_LOT AS R33  ")
            strSql.AppendLine("WHERE  ")
            ' The lot is identified by LOT_NO plus LOT_RENBAN within the company; the renban is an
            ' Integer, so it is appended without quotes.
            strSql.AppendLine("R33.LOT_NO = '" & SqlStr(PI_LOTNo) & "' AND R33.LOT_RENBAN = " & PI_LOT_Renba & " AND ")
            strSql.AppendLine("R33.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")

            ds = New DataSet
            bRtn = FK01.gcnnMain.ExecuteAdapter(strSql.ToString, ds, "")
            If bRtn <> Com01Def.Com01Err.OK Then
                ' As with the other lookups, Inv counts as success and leaves both LOT prices at
                ' 0.
                If bRtn = Com01Def.Com01Err.Inv Then
                    iRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "LOT単価の取得に失敗しました"
                    Exit Try
                End If
            End If
            With ds.Tables(0).Rows(0)
                ' The quantity and weight prices are both returned; the caller chooses between
                ' them using G_TANKA_FL.
                PO_LOT_Sur_Gentanka = CDec(.Item("LOT_SUR_GENTANKA"))   'ＬＯＴ数量原単価
                PO_LOT_Jur_Gentanka = CDec(.Item("LOT_JUR_GENTANKA"))   'ＬＯＴ重量原単価
                PO_LOT_G_TankaFl = CStr(.Item("G_TANKA_FL"))    '原単価区分
            End With
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        GetLotTnk = iRtn
    End Function

    ''' <summary>
    ''' Rebuilds this terminal's stocktake work rows from warehouse stock up to m_Joken.DenYmd for
    ''' the warehouse in m_Joken.SoukoCd. Any earlier counts in the work table for the same terminal
    ''' are discarded.
    ''' </summary>
    Public Function FncMakeWk_All(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim iRtn As Integer = -255
        Dim lngCnt As Integer

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' Deleting by company and terminal keeps other terminals' work rows intact while
            ' making this call repeatable.
            strSQL.AppendLine("DELETE FROM WD15_TANA" &
                " WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "'" &
                " AND TANID = '" & FK01.gstrTanmatu & "' ")
            If FK01.gcnnMain.RunSql(strSQL.ToString, lngCnt) <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "棚卸ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine(" INSERT INTO WD15_TANA( ")
            strSQL.AppendLine("  TANID, ")
            strSQL.AppendLine("  DATA_FL, ")
            strSQL.AppendLine("  KAISYA_CD, ")
            strSQL.AppendLine("  SOUKO_CD, ")
            strSQL.AppendLine("  HIN_CD, ")
            strSQL.AppendLine("  LOT_RENBAN, ")
            strSQL.AppendLine("  LOT_NO) ") 'D 2011.02.09 倉庫５の場合、LOT_NO がundefined に変数定義したが、解決策としてSELECT文実行するところにLOT_NO を入力追加した。

            strSQL.AppendLine("  SELECT  ")
            strSQL.AppendLine(" '" & FK01.gstrTanmatu & "' AS TANID, ")
            ' DATA_FL 0 marks rows derived from book stock. Only the key columns are filled, so
            ' each item/lot is listed even if nobody enters a count for it.
            strSQL.AppendLine("  0 AS DATA_FL, ")
            strSQL.AppendLine(" '" & FK01.gstrKaiCd & "' AS KAISYA_CD, ")
            strSQL.AppendLine("  A.SOUKO_CD,  ")
            strSQL.AppendLine("  A.HIN_CD,  ")
            strSQL.AppendLine("  A.LOT_RENBAN, ")
            strSQL.AppendLine("  A.LOT_NO ") 'D 2011.02.09 倉庫５の場合、LOT_NO がundefined
            strSQL.AppendLine("  FROM  ")
            strSQL.AppendLine("  ( ")
            strSQL.AppendLine("   SELECT   ")
            strSQL.AppendLine("  R31.SOUKO_CD,  ")
            strSQL.AppendLine("  R31.HIN_CD,  ")
            strSQL.AppendLine("  R31.LOT_RENBAN AS LOT_RENBAN,  ")
            strSQL.AppendLine("  R31.LOT_NO AS LOT_NO,  ")
            strSQL.AppendLine("  SUM(R31.SUR) AS SUR,  ")
            strSQL.AppendLine("  SUM(R31.JUR) AS JUR,  ")
            strSQL.AppendLine("  SUM(R31.ZEIOFF) AS ZEIOFF  ")
            strSQL.AppendLine("  FROM R31_SOUKO_HIN AS R31  ")
            strSQL.AppendLine("  WHERE  ")
            ' The stock period starts at the configured stock start date. It is filtered on the
            ' in/out date when stock is kept by that date (HaitYmd), otherwise on the slip date.
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine(" R31.INOUT_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' " & " AND ")
                strSQL.AppendLine(" R31.INOUT_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND ")
            Else
                strSQL.AppendLine(" R31.DEN_YMD >='" & FK01.gunyZAIKO_KAISI_YMD & "' AND ")
                strSQL.AppendLine(" R31.DEN_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND ")
            End If
            strSQL.AppendLine("  R31.SOUKO_CD ='" & SqlStr(m_Joken.SoukoCd) & "' AND  ")
            strSQL.AppendLine("  R31.KAISYA_CD ='" & FK01.gstrKaiCd & "'  ")
            ' Grouping by warehouse, item, LOT_NO and LOT_RENBAN yields one row per lot, or per
            ' item where lot fields repeat.
            strSQL.AppendLine("   GROUP BY   ")
            strSQL.AppendLine("  R31.SOUKO_CD,  ")
            strSQL.AppendLine("  R31.HIN_CD,  ")
            strSQL.AppendLine("  R31.LOT_NO,  ")
            strSQL.AppendLine("  R31.LOT_RENBAN  ")
            strSQL.AppendLine("  ) AS A ")
            strSQL.AppendLine("  WHERE  ")
            ' A group is dropped only when quantity, weight and tax-excluded amount all net to
            ' zero. For example, +5 and -5 with amounts 300 and -300 vanish, but a leftover amount
            ' of 10 keeps the row.
            strSQL.AppendLine("  NOT(A.SUR=0 AND A.JUR =0 AND  A.ZEIOFF = 0) ")
            lngCnt = 0
            If FK01.gcnnMain.RunSql(strSQL.ToString, lngCnt) <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "棚卸ワーク追加に失敗しました"
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        FncMakeWk_All = iRtn
    End Function

    ''' <summary>
    ''' 作業テーブルの更新
    ''' </summary>
    ''' <param name="PI_CalcFl">計算済区分(入力値）</param>
    ''' <param name="PI_HinCd">品名コード(入力値）</param>
    ''' <param name="PI_Sur">数量(入力値）</param>
    ''' <param name="PI_Jur">重量(入力値）</param>
    ''' <param name="PI_LotNo">LotNo(入力値）</param>
    ''' <param name="PI_LotRenban">連番(入力値）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function FncUpdateWK(ByVal PI_CalcFl As String, ByVal PI_HinCd As String,
                                ByVal PI_Sur As Decimal, ByVal PI_Jur As Decimal,
                                ByVal PI_LotNo As String, ByVal PI_LotRenban As Integer,
                                ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim iRtn As Integer = -255
        Dim lngCnt As Integer

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine(" INSERT INTO WD15_TANA( ")
            strSQL.AppendLine("  TANID, ")
            strSQL.AppendLine("  DATA_FL, ")
            strSQL.AppendLine("  CALC_FL, ")
            strSQL.AppendLine("  KAISYA_CD, ")
            strSQL.AppendLine("  SOUKO_CD, ")
            strSQL.AppendLine("  HIN_CD, ")
            strSQL.AppendLine("  TANA_SUR, ")
            strSQL.AppendLine("  TANA_JUR, ")
            strSQL.AppendLine("  LOT_NO, ")
            strSQL.AppendLine("  LOT_RENBAN ")
            strSQL.AppendLine("  ) VALUES ( ")
            strSQL.AppendLine("  '" & FK01.gstrTanmatu & "', ")
            ' DATA_FL 1 separates entered counts from the DATA_FL 0 book-stock key rows written by
            ' FncMakeWk_All.
            strSQL.AppendLine("  1, ")
            strSQL.AppendLine("  '" & SqlStr(PI_CalcFl) & "', ") '計算済区分
            strSQL.AppendLine("  '" & FK01.gstrKaiCd & "', ")
            ' The warehouse comes from m_Joken, so it must be the same as when FncMakeWk_All built
            ' the work rows.
            strSQL.AppendLine("  '" & SqlStr(m_Joken.SoukoCd) & "', ")
            strSQL.AppendLine("  '" & SqlStr(PI_HinCd) & "', ")
            ' Quantity and weight are appended as numbers without quotes.
            strSQL.AppendLine("  " & PI_Sur & ", ")
            strSQL.AppendLine("  " & PI_Jur & ", ")
            strSQL.AppendLine("  '" & SqlStr(PI_LotNo) & "', ")
            strSQL.AppendLine("  " & PI_LotRenban & ") ")
            If FK01.gcnnMain.RunSql(strSQL.ToString, lngCnt) <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "棚卸ワークの更新に失敗しました"
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        FncUpdateWK = iRtn
    End Function

    ''' <summary>
    ''' 棚卸ワークを取り出す SELECT SUM(TANA_SUR) FROM TABLE　計算しながら金額を見る
    ''' </summary>
    ''' <param name="PO_ds">データを受け取る変数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ用変数</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetTanaWK(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim bRtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            strSql.Length = 0
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" LOT_NO AS LOT_NO, ")
            strSql.AppendLine(" LOT_RENBAN AS LOT_RENBAN, ")
            ' MAX picks one CALC_FL per group when the entered rows carry different values.
            strSql.AppendLine(" MAX(CALC_FL) AS CALC_FL, ")
            strSql.AppendLine(" SUM(TANA_SUR) AS SUR, ")
            strSql.AppendLine(" SUM(TANA_JUR) AS JUR, ")
            strSql.AppendLine(" SUM(TANA_ZEIOFF) AS ZEIOFF ")
            strSql.AppendLine(" FROM WD15_TANA ")
            strSql.AppendLine(" WHERE  ")
            strSql.AppendLine(" TANID = '" & FK01.gstrTanmatu & "' AND  ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' SOUKO_CD is not grouped because FncMakeWk_All and FncUpdateWK both write only
            ' m_Joken.SoukoCd for this terminal.
            strSql.AppendLine(" GROUP BY  ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" LOT_NO, ")
            strSql.AppendLine(" LOT_RENBAN ")
            strSql.AppendLine(" ORDER BY HIN_CD ")

            ds = New DataSet
            bRtn = FK01.gcnnMain.ExecuteAdapter(strSql.ToString, ds, "")
            If bRtn <> Com01Def.Com01Err.OK Then
                ' Inv is again treated as success; PO_ds is then left as the caller passed it.
                If bRtn = Com01Def.Com01Err.Inv Then
                    iRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "ワークデータの読み込みに失敗しました"
                    Exit Try
                End If
            End If
            PO_ds = ds
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        GetTanaWK = iRtn
    End Function

End Module
