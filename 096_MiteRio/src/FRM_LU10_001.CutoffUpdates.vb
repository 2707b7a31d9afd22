' Holds the billing-cutoff helpers of the form: a date routine that works back from the current
' cutoff to the previous one, two queries that total sales and outstanding billing for one
' selected customer, and the batch writes that record a cutoff. The batch writes share this
' terminal's rows in WLU10_SEIQ_SIME_2 (selected by gstrTanmatu and gstrKaiCd) as their customer
' list: Insert_LU10_SEIQ_Ikkatu copies the DATA_FL = 1 customers into LU10_SEIQ, and
' Update_M32_TOKSK_Ikkatu stamps the same customers in M32_TOKSK with the cutoff date. The cutoff
' date is read straight from txtSimeYmd rather than passed in, and its change handler warns about
' dates far from today. Each Function starts its result at -255 and sets 0 only after every step
' succeeds, reporting failures through PO_ErrMsg instead of throwing; the two Subs show message
' boxes instead.
Option Explicit On

Imports System.Globalization
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU10_001

    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "コントロール"
#End Region

#Region "メソッド"

#Region "前回請求締め年月日算出処理"
    ''' <summary>
    ''' 前回請求締め年月日算出処理
    ''' </summary>
    ''' <param name="PI_KonSimeYmd">(I) 今回請求締め年月日（YYYYMMDD形式またはGGGGMMDD形式）</param>
    ''' <param name="PI_SimeYmd1">(I) 請求締め日１（年をまたぐ時、2桁目は00で表す）</param>
    ''' <param name="PI_ChuketMD">(I) 中期決算日（MMDD形式）</param>
    ''' <param name="PI_HonketMD">(I) 本決算日（MMDD形式）</param>
    ''' <param name="PI_IsIncludeChuHonKet">(I) 中間・本決算も判断するかどうか</param>
    ''' <param name="PO_PreSimeYmd">(O) 前回請求締め年月日（YYYYMMDD形式またはGGGGMMDD形式）</param>
    ''' <param name="PO_ErrMsg">(O) エラーメッセージ</param>
    ''' <returns>0:正常終了, -255:異常終了</returns>
    Public Function Calc_PreSimeYmd(ByVal PI_KonSimeYmd As String, ByRef PI_SimeYmd1 As String, ByRef PI_ChuketMD As String, ByRef PI_HonketMD As String, ByVal PI_IsIncludeChuHonKet As Boolean, ByRef PO_PreSimeYmd As String, ByRef PO_ErrMsg As String) As Integer

        Calc_PreSimeYmd = -255
        Try
            ' Starts the output as eight spaces, so a failure in the conversions on the next lines
            ' leaves a blank date rather than whatever the caller passed in.
            PO_PreSimeYmd = Space(8)

            ' The current cutoff is converted by Com06_DDto99 and then formatted with slashes; the
            ' code takes the first seven characters as year/month and the last two as the day, and
            ' the branches below rebuild dates from these pieces.
            Dim WK_KonSimeYmd As String = Com06_DDto99(PI_KonSimeYmd)
            Dim WK_KonSimeYmd_YYYYMMDD As String = ToYMDFormat(WK_KonSimeYmd, FORMAT_DATE_TYPE.SLASH_YMD)
            Dim WK_KonSimeYmd_YYYYMM As String = Microsoft.VisualBasic.Left(WK_KonSimeYmd_YYYYMMDD, 7)
            Dim WK_KonSimeYmd_DD As String = Microsoft.VisualBasic.Right(WK_KonSimeYmd_YYYYMMDD, 2)

            '当社締め日１が今回請求締め日より前であれば、今月に設定。
            '当社締め日１が今回請求締め日以降である、前回締め年月日は先月に設定。
            If PI_SimeYmd1 < WK_KonSimeYmd_DD Then
                ' The test above compares two-character strings, so it orders correctly only when
                ' both are zero-padded, and an equal day falls to the Else and picks last month.
                ' Example: current day '20' and closing day '10' give the 10th of the current
                ' month, using the first six characters of PI_KonSimeYmd as passed in.
                PO_PreSimeYmd = Microsoft.VisualBasic.Left(PI_KonSimeYmd, 6) & PI_SimeYmd1
                PO_PreSimeYmd = Com06_99toDD(PO_PreSimeYmd)
            Else
                ' Steps back one month from the first of the current month, which avoids
                ' short-month overflow and rolls January back to December of the previous year.
                ' Example: closing day '25' with current day '20' gives the 25th of the previous
                ' month.
                PO_PreSimeYmd = WK_KonSimeYmd_YYYYMM & "/" & "01"
                ' Formats with the invariant culture so the yyyyMMdd digits, and the six-character
                ' prefix taken next, do not depend on the current culture.
                PO_PreSimeYmd = DateAdd("m", -1, PO_PreSimeYmd).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                PO_PreSimeYmd = Microsoft.VisualBasic.Left(PO_PreSimeYmd, 6) & PI_SimeYmd1
                PO_PreSimeYmd = Com06_99toDD(PO_PreSimeYmd)
            End If

            '中間・本決算も判断する
            If PI_IsIncludeChuHonKet = True Then
                '今回の中間決算が前回請求締め日より後であれば、前回締め年月日は中間決算年月日
                '今回請求締め年月日が中間決算年月日より後であれば、今回の中間決算が前回請求締め日
                Dim STR_NewChukeSimeYmd As String               '中間決算年月日
                ' A blank mid-term date becomes eight spaces, which the Trim checks at the end
                ' treat as absent.
                If Not (PI_ChuketMD.Trim = "") Then
                    ' The fiscal MMDD is compared as a string with the current cutoff's MMDD: a
                    ' strictly earlier one is placed in the cutoff's own year, an equal or later
                    ' one in the previous year, so the candidate never falls after the current
                    ' cutoff. Example: current 0320 and mid-term 0930 give the previous year's
                    ' 0930.
                    If PI_ChuketMD < Microsoft.VisualBasic.Right(WK_KonSimeYmd, 4) Then
                        '中間決算年=今年
                        STR_NewChukeSimeYmd = Microsoft.VisualBasic.Left(WK_KonSimeYmd, 4) & PI_ChuketMD
                    Else
                        '中間決算年=去年
                        STR_NewChukeSimeYmd = CInt(Microsoft.VisualBasic.Left(WK_KonSimeYmd, 4)) - 1 & PI_ChuketMD
                    End If
                    STR_NewChukeSimeYmd = Com06_99toDD(STR_NewChukeSimeYmd)
                Else
                    STR_NewChukeSimeYmd = Space(8)
                End If

                '今回の本決算が前回請求締め日より後であれば、前回締め年月日は本決算年月日
                '今回請求締め年月日が本決算年月日より後であれば、今回の本決算が前回請求締め日
                Dim STR_NewHonketSimeYmd As String
                If Not (PI_HonketMD.Trim = "") Then
                    ' Same year choice as for the mid-term date; a current 0320 with year-end 0315
                    ' gives this year's 0315.
                    If PI_HonketMD < Microsoft.VisualBasic.Right(WK_KonSimeYmd, 4) Then
                        '本決算年=今年
                        STR_NewHonketSimeYmd = Microsoft.VisualBasic.Left(WK_KonSimeYmd, 4) & PI_HonketMD
                    Else
                        '本決算年=去年
                        STR_NewHonketSimeYmd = CInt(Microsoft.VisualBasic.Left(WK_KonSimeYmd, 4)) - 1 & PI_HonketMD
                    End If
                    STR_NewHonketSimeYmd = Com06_99toDD(STR_NewHonketSimeYmd)
                Else
                    STR_NewHonketSimeYmd = Space(8)
                End If

                '本決算が設定されていれば本決算を使う
                If (Not (STR_NewHonketSimeYmd.Trim = "")) AndAlso (PO_PreSimeYmd < STR_NewHonketSimeYmd) AndAlso (STR_NewHonketSimeYmd < PI_KonSimeYmd) Then
                    ' A fiscal date replaces the monthly result only when it lies strictly between
                    ' that result and PI_KonSimeYmd, compared as strings. The year-end date is
                    ' tested first, so when both qualify it wins. Example: monthly result the 25th
                    ' of last month and year-end 0315 before a 0320 cutoff give 0315.
                    PO_PreSimeYmd = STR_NewHonketSimeYmd
                ElseIf (Not (STR_NewChukeSimeYmd.Trim = "")) AndAlso (PO_PreSimeYmd < STR_NewChukeSimeYmd) AndAlso (STR_NewChukeSimeYmd < PI_KonSimeYmd) Then
                    ' Reached only when the year-end date is blank or outside that window.
                    PO_PreSimeYmd = STR_NewChukeSimeYmd
                End If
            End If

            Calc_PreSimeYmd = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message appends this class and
            ' method name to the exception text; the return value stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
        End Try

    End Function
#End Region

#Region "売上税抜き金額合計算出処理"
    ''' <summary>
    ''' 売上税抜き金額合計算出処理
    ''' </summary>
    ''' <param name="PI_SelData">(I) 選択された得意先データ</param>
    ''' <param name="PO_GokeiKin">(O) 売上税抜き金額計（OR集合金額計）</param>
    ''' <param name="PO_ErrMsg">(O) エラーメッセージ</param>
    ''' <returns>0:正常終了、15:該当データなし、-255:異常終了</returns>
    Private Function CalcGokeiKin(ByVal PI_SelData As typResult, ByRef PO_GokeiKin As Decimal, ByRef PO_ErrMsg As String) As Integer

        CalcGokeiKin = -255
        Dim StrSql As New System.Text.StringBuilder
        Dim Ds As DataSet = Nothing
        Try

            PO_GokeiKin = 0
            PO_ErrMsg = ""

            '「売上データ」から
            '該当データがあるかチェック
            StrSql.Length = 0
            ' Sums tax-excluded amount plus tax over the body lines of the selected customer's
            ' sales headers on the cutoff date in txtSimeYmd, limited to headers with GENKAKE_FL
            ' and KEIJO_FL both 1, the current company, and lines other than gunyTAX_LAST_LINE_NO.
            ' An aggregate without GROUP BY returns one row even when nothing matches, with NULL
            ' in GOKEI_KIN.
            StrSql.AppendLine("SELECT ")
            StrSql.AppendLine(" SUM(UB.ZEIOFF + UB.ZEI) AS GOKEI_KIN ")  '合計金額　　　税抜金額 - 値引金額 + 消費税
            StrSql.AppendLine("FROM ")
            StrSql.AppendLine(" D11_URI_HD AS UH ")
            StrSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            StrSql.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            StrSql.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            StrSql.AppendLine("WHERE ")
            ' Every value placed in the SQL text has its single quotes doubled so it stays inside
            ' its string literal.
            StrSql.AppendLine(" UH.SEQSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' AND ")
            StrSql.AppendLine(" UH.SIME_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            StrSql.AppendLine(" UH.GENKAKE_FL = " & 1 & " AND ")
            StrSql.AppendLine(" UH.KEIJO_FL = " & 1 & " AND ")
            StrSql.AppendLine(" UB.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")
            StrSql.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            Ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(StrSql.ToString, Ds, "")
                Case Com01Def.Com01Err.Ok
                    ' A NULL sum means no line matched; it is reported as 15 with PO_ErrMsg still
                    ' empty, which lets callers tell it apart from a failure.
                    If IsDBNull(Ds.Tables(0).Rows(0).Item("GOKEI_KIN")) Then
                        'データなし
                        CalcGokeiKin = 15
                        Exit Function
                    End If
                ' Inv from ExecuteAdapter is likewise treated as no data.
                Case Com01Def.Com01Err.Inv
                    'データなし
                    CalcGokeiKin = 15
                    Exit Function
                ' Any other status keeps -255 and sets a read-error message.
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Function
            End Select

            ' Reached only for Ok with a non-NULL sum.
            PO_GokeiKin = CDec(Ds.Tables(0).Rows(0).Item("GOKEI_KIN"))
            CalcGokeiKin = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
        Finally
            ' Disposal runs on every exit path, including the early Exit Function returns, and any
            ' error it raises is discarded so it cannot replace the result.
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region "請求金額残の算出処理"
    ''' <summary>
    ''' 請求金額残の算出処理
    ''' </summary>
    ''' <param name="PI_SelData">(I) 選択された得意先データ</param>
    ''' <param name="PO_Seiq_Zan">(O) 請求金額残</param>
    ''' <param name="PO_ErrMsg">(O) エラーメッセージ</param>
    ''' <returns>0:正常終了、15:該当データなし、-255:異常終了</returns>
    Private Function CalcSeiq_Zan(ByVal PI_SelData As typResult, ByRef PO_Seiq_Zan As Decimal, ByRef PO_ErrMsg As String) As Integer

        CalcSeiq_Zan = -255
        Dim StrSql As New System.Text.StringBuilder
        Dim Ds As DataSet = Nothing
        Try

            PO_Seiq_Zan = 0
            PO_ErrMsg = ""

            '「期首残データ」と「請求履歴」から
            '該当データがあるかチェック
            StrSql.Length = 0
            StrSql.AppendLine("SELECT ")
            ' Adds the opening balance from M63_SEQSK_ZAN to the R12_SEIQ billing history dated
            ' after that balance's date and up to the cutoff in txtSimeYmd, counting only KEIJO_FL
            ' = 1 rows of the current company. The LEFT JOIN keeps the balance row when no history
            ' matches, and IsNull turns each missing or NULL amount into 0, so such a customer
            ' gets the opening balance alone.
            StrSql.AppendLine("  (IsNull(M63.ST_SEZN_KIN, 0) + SUM(IsNull(R12.ZEIOFF + R12.ZEI, 0)) ) AS SEIQ_ZAN ")
            StrSql.AppendLine("FROM ")
            StrSql.AppendLine(" M63_SEQSK_ZAN AS M63 ")
            StrSql.AppendLine(" LEFT JOIN R12_SEIQ AS R12 ON ")
            StrSql.AppendLine("  R12.SEQSK_CD = M63.SEQSK_CD AND ")
            ' The lower bound is exclusive and the upper bound inclusive: history dated on the
            ' opening-balance date is left out, history on the cutoff date is counted.
            StrSql.AppendLine("  R12.SEIQ_YMD > M63.ST_SEZN_YMD AND ")
            StrSql.AppendLine("  R12.SEIQ_YMD <= '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "' AND ")
            StrSql.AppendLine("  R12.KEIJO_FL = 1 AND ")
            StrSql.AppendLine("  R12.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            StrSql.AppendLine("WHERE ")
            StrSql.AppendLine(" M63.SEQSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' ")
            ' Grouping by the balance amount lets the plain M63 column stand beside the SUM; each
            ' distinct balance amount for the customer gives its own row, and only the first row
            ' is read below.
            StrSql.AppendLine(" GROUP BY M63.ST_SEZN_KIN ")

            Ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(StrSql.ToString, Ds, "")
                Case Com01Def.Com01Err.Ok
                    ' NULL is reported as 15, the same way as in CalcGokeiKin.
                    If IsDBNull(Ds.Tables(0).Rows(0).Item("SEIQ_ZAN")) Then
                        'データなし
                        CalcSeiq_Zan = 15
                        Exit Function
                    End If
                Case Com01Def.Com01Err.Inv
                    'データなし
                    CalcSeiq_Zan = 15
                    Exit Function
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Function
            End Select

            PO_Seiq_Zan = CDec(Ds.Tables(0).Rows(0).Item("SEIQ_ZAN"))
            CalcSeiq_Zan = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region "請求締めワークテーブルの出力済レコードを削除する"
    ''' <summary>
    ''' 請求締めワークテーブルの出力済レコードを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">(I) 会社コード</param>
    ''' <param name="PI_JigyouCd">(I) 事業所コード</param>
    ''' <param name="PO_ErrMsg">(O) メッセージ</param>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    ''' <remarks></remarks>
    Private Function Delete_LU10_SEIQ(ByVal PI_KaisyaCd As String, ByVal PI_JigyouCd As String, ByRef PO_ErrMsg As String) As Integer

        Delete_LU10_SEIQ = -255

        Try

            PO_ErrMsg = ""

            Dim Ret As Com01Def.Com01Err
            Dim strSQL As String = ""

            'LU10_SEIQテーブル 削除
            strSQL = strSQL & "DELETE FROM LU10_SEIQ "
            strSQL = strSQL & "WHERE "
            ' A blank office code drops the office condition, so every LU10_SEIQ row of the
            ' company is deleted; otherwise only that office's rows go.
            If PI_JigyouCd.Trim <> "" Then
                strSQL = strSQL & " JIGYOU_CD = '" & Replace(PI_JigyouCd, "'", "''") & "' AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            Ret = gcnnMain.RunSql(strSQL)

            Select Case Ret
                ' LockErr gets its own message saying the work table is busy on this or another
                ' terminal; Ok needs nothing more, and any other status is a general failure.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(請求締切ワーク)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Else
                    PO_ErrMsg = "請求締切ワークの更新に失敗しました。" & vbCrLf &
                                "(請求締切ワーク)"
                    Exit Function
            End Select

            Delete_LU10_SEIQ = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Function
        End Try

    End Function
#End Region

#Region "請求締めワークテーブルの出力済レコードを削除し、新たに処理対象データを追加一括"
    ''' <summary>
    ''' 請求締めワークテーブルの出力済レコードを削除し、新たに処理対象データを追加一括
    ''' </summary>
    ''' <param name="PI_JigyouCd">(I) 事業所</param>
    ''' <param name="PI_MntYmd">(I) メンテナンス日付</param>
    ''' <param name="PO_ErrMsg">(O) メッセージ</param>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    Private Function Insert_LU10_SEIQ_Ikkatu(ByVal PI_JigyouCd As String, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Insert_LU10_SEIQ_Ikkatu = -255

        Try

            PO_ErrMsg = ""

            Dim Ret As Com01Def.Com01Err
            Dim strSQL As String = ""

            'LU10_SEIQテーブル 削除(WLU10_SEIQ_SIME_2)
            strSQL = strSQL & "DELETE FROM LU10_SEIQ "
            strSQL = strSQL & "WHERE "
            ' Removes the company's LU10_SEIQ rows for every customer in this terminal's work
            ' rows, whatever their DATA_FL, so the insert below adds fresh rows rather than
            ' meeting ones from an earlier run. A customer whose work row has DATA_FL other than 1
            ' loses its row without getting a new one.
            strSQL = strSQL & " SEQSK_CD IN ( "
            strSQL = strSQL & "  SELECT SEQSK_CD FROM WLU10_SEIQ_SIME_2 AS WK  "
            strSQL = strSQL & "  WHERE "
            strSQL = strSQL & "   WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   WK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ) "
            strSQL = strSQL & " AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            Ret = gcnnMain.RunSql(strSQL)

            ' Only a negative status stops the method here; the delete need not have removed any
            ' row.
            If Ret < 0 Then
                PO_ErrMsg = "LU10_SEIQから既存レコードの削除に失敗しました"
                Exit Function
            End If

            'LU10_SEIQテーブル 追加(WLU10_SEIQ_SIME_2)
            strSQL = ""
            ' Inserts one row per DATA_FL = 1 work row of this terminal, taking office, sales rep
            ' and classification code from the M32_TOKSK row whose TOKSK_CD equals the work row's
            ' SEQSK_CD; work rows with no such master row are dropped by the inner join. TRK_YMD
            ' and MNT_YMD both receive PI_MntYmd.
            strSQL = strSQL & "INSERT INTO LU10_SEIQ ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " SEQSK_CD, "
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " EIG_TNT_CD, "
            strSQL = strSQL & " TOKSK_BNR_CD1, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " '" & Replace(gstrKaiCd, "'", "''") & "', "
            strSQL = strSQL & " WK.SEQSK_CD, "
            strSQL = strSQL & " M32.JIGYOU_CD, "
            strSQL = strSQL & " M32.EIG_TNT_CD, "
            strSQL = strSQL & " M32.TOKSK_BNR_CD1, "
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' "

            strSQL = strSQL & " FROM "
            strSQL = strSQL & " WLU10_SEIQ_SIME_2 AS WK  "
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS M32 ON  "
            strSQL = strSQL & " M32.TOKSK_CD = WK.SEQSK_CD AND "
            strSQL = strSQL & " M32.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " WK.DATA_FL = 1 AND "
            strSQL = strSQL & " WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " WK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            Ret = gcnnMain.RunSql(strSQL)

            Select Case Ret

                ' PrKeyErr, LockErr and other failures each return their own message; the delete
                ' above is not undone in this method.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(請求締切ワーク)"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(請求締切ワーク)"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Else
                    PO_ErrMsg = "請求締切ワークの追加に失敗しました。" & vbCrLf &
                                "(請求締切ワーク)"
                    Exit Function
            End Select

            Insert_LU10_SEIQ_Ikkatu = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Function
        End Try

    End Function
#End Region

#Region "得意先マスタを更新処理一括"
    ''' <summary>
    ''' 得意先マスタを更新一括
    ''' </summary>
    ''' <param name="PI_MntYmd">(I) メンテナンス日付</param>
    ''' <param name="PO_ErrMsg">(O) メッセージ</param> 
    ''' <returns>0:正常終了、-255:異常終了</returns>
    Public Function Update_M32_TOKSK_Ikkatu(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Update_M32_TOKSK_Ikkatu = -255

        Dim Ret As Com01Def.Com01Err
        Dim Intent As Integer

        Dim StrSql As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""

            StrSql.Length = 0
            ' Stamps each company row of M32_TOKSK whose SEQSK_CD is among this terminal's DATA_FL
            ' = 1 work rows: SEIQ_SIM_YMD gets the converted cutoff date, SEIQ_FL and
            ' SIME_GO_HENKO_FL are reset to 0, SIME_TIME and MNT_YMD get PI_MntYmd, and CNTER is
            ' incremented. It matches on the SEQSK_CD column, whereas Insert_LU10_SEIQ_Ikkatu
            ' joins the master on TOKSK_CD.
            StrSql.AppendLine("UPDATE M32_TOKSK ")
            StrSql.AppendLine("SET ")
            StrSql.AppendLine(" SEIQ_SIM_YMD = '" & Replace(Com06_DDto99(txtSimeYmd.Text), "'", "''") & "', ")
            StrSql.AppendLine(" SEIQ_FL = " & 0 & ", ")
            StrSql.AppendLine(" SIME_TIME = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            StrSql.AppendLine(" SIME_GO_HENKO_FL = 0, ")
            StrSql.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            StrSql.AppendLine(" CNTER = CNTER + 1 ")
            StrSql.AppendLine("WHERE ")
            StrSql.AppendLine(" SEQSK_CD IN ")
            StrSql.AppendLine("   (SELECT SEQSK_CD AS TOKSK_CD FROM WLU10_SEIQ_SIME_2 ")
            StrSql.AppendLine("    WHERE ")
            StrSql.AppendLine("     DATA_FL = 1 AND ")
            StrSql.AppendLine("     TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            StrSql.AppendLine("     KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') AND ")
            StrSql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            Ret = gcnnMain.RunSql(StrSql.ToString, Intent)

            ' Ok counts as success even when no customer row matched.
            Select Case Ret
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました"
                    Exit Function
            End Select

            Update_M32_TOKSK_Ikkatu = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Function
        End Try

    End Function
#End Region

#Region "請求基準日マスタを更新処理"
    ''' <summary>
    ''' 請求基準日マスタを更新処理
    ''' </summary>
    ''' <param name="PI_JigyouCd">(I) 事業所コード</param>
    ''' <param name="PI_MntYmd">(I) メンテナンス日付</param>
    ''' <returns>0:正常終了、-255:異常終了</returns>
    Public Function Update_C15_UNYO(ByVal PI_JigyouCd As String, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Update_C15_UNYO = -255

        Dim sql As String
        Dim Ret As Com01Def.Com01Err
        Dim Intent As Integer
        Dim Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            'ロック処理
            sql = ""
            ' Reads the setting row under the UPDLOCK hint before changing it, so the row is held
            ' for update. The row is keyed by blank PG_ID and TAN_CD, the company, and
            ' SEIQ_SIM_YMD_ followed by the office code; office 01 gives SEIQ_SIM_YMD_01, a blank
            ' office just SEIQ_SIM_YMD_.
            sql = "SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE "
            sql = sql & " PG_ID = '' AND "
            sql = sql & " TAN_CD = '' AND "
            sql = sql & " UNYO_KEY = 'SEIQ_SIM_YMD_" & Replace(PI_JigyouCd, "'", "''") & "' AND "
            sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            Ds = New DataSet
            Ret = gcnnMain.ExecuteAdapter(sql, Ds, "")

            ' Only a negative status counts as a lock failure; finding no row is not an error,
            ' because the update below falls back to an insert.
            If Ret < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。" & vbCrLf &
                            "(運用設定マスタ　プログラムID[ ] 担当者コード[ ] 運用設定キー[SEIQ_SIM_YMD_" & PI_JigyouCd & "])"
                Exit Function
            End If

            ' The DataSet is needed only for the locking read and is released before writing.
            Ds.Dispose()
            Ds = Nothing

            '運用設定マスタ データ存在チェック
            sql = ""
            sql = "UPDATE C15_UNYO SET "
            ' Stores the text of txtSimeYmd as typed, unlike the other updates here, which pass it
            ' through Com06_DDto99 first.
            sql = sql & " UNYO_VAL = '" & Replace(txtSimeYmd.Text, "'", "''") & "', "
            sql = sql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            sql = sql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            sql = sql & " CNTER = (CNTER + 1) "
            sql = sql & "WHERE "
            sql = sql & " PG_ID = '' AND "
            sql = sql & " TAN_CD = '' AND "
            sql = sql & " UNYO_KEY = 'SEIQ_SIM_YMD_" & Replace(PI_JigyouCd, "'", "''") & "' AND "
            sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            Ret = gcnnMain.RunSql(sql, Intent)

            Select Case Ret
                Case Com01Def.Com01Err.Ok
                    ' RunSql fills Intent; zero is taken to mean no row was updated, which leads
                    ' to the insert below, and any other value finishes the method.
                    If Intent <> 0 Then
                        GoTo OK_EXIT
                    End If

                    'データ無ければ物理追加
                    sql = ""
                    ' The inserted row stamps TRK_YMD and MNT_YMD with GetSvrTime(False) rather
                    ' than PI_MntYmd.
                    sql = "INSERT INTO C15_UNYO "
                    sql = sql & "("
                    sql = sql & " KAISYA_CD, "
                    sql = sql & " UNYO_KEY, "
                    sql = sql & " UNYO_VAL, "
                    sql = sql & " TRK_YMD, "
                    sql = sql & " MNT_YMD, "
                    sql = sql & " INPMAN "
                    sql = sql & ") VALUES ( "
                    sql = sql & "'" & Replace(gstrKaiCd, "'", "''") & "', "
                    sql = sql & "'SEIQ_SIM_YMD_" & Replace(PI_JigyouCd, "'", "''") & "', "
                    sql = sql & "'" & Replace(txtSimeYmd.Text, "'", "''") & "', "
                    sql = sql & "'" & gcnnMain.GetSvrTime(False) & "', "
                    sql = sql & "'" & gcnnMain.GetSvrTime(False) & "', "
                    sql = sql & "'" & Replace(gstrInpMan, "'", "''") & "' "
                    sql = sql & ")"

                    Ret = gcnnMain.RunSql(sql)

                    ' Any status other than 0 fails the insert.
                    If Ret <> 0 Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。" & vbCrLf &
                                    "(運用設定マスタ　プログラムID[ ] 担当者コード[ ] 運用設定キー[SEIQ_SIM_YMD_" & PI_JigyouCd & "])"
                        Exit Function
                    End If
                    GoTo OK_EXIT

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(運用設定マスタ　プログラムID[ ] 担当者コード[ ] 運用設定キー[SEIQ_SIM_YMD_" & PI_JigyouCd & "])"
                    Exit Function

                Case Else
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。" & vbCrLf &
                                "(運用設定マスタ　プログラムID[ ] 担当者コード[ ] 運用設定キー[SEIQ_SIM_YMD_" & PI_JigyouCd & "])"
                    Exit Function
            End Select

' The successful update and the successful insert both jump here to set the result to 0.
OK_EXIT:
            Update_C15_UNYO = 0


        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Function
        Finally
            '処理なし
        End Try

    End Function

#End Region

#Region "運用設定マスタを更新(J月次)：「締め処理中の端末」情報を削除"
    ''' <summary>
    ''' 運用設定マスタの「締処理中の端末」の運用値を削除する
    ''' </summary>
    Private Sub DeleteUnyo_ProcessingData()

        Dim StrSql As New System.Text.StringBuilder
        Dim ErrMsg As String = ""

        Try
            'DELETE処理
            StrSql.Length = 0
            ' Removes every LU10 setting row of the company whose key starts with SIME_SYORI_ and
            ' whose value is this terminal's name; in LIKE each underscore also matches any single
            ' character.
            StrSql.AppendLine("DELETE FROM C15_UNYO ")
            StrSql.AppendLine("WHERE ")
            StrSql.AppendLine(" PG_ID = 'LU10' AND ")
            StrSql.AppendLine(" UNYO_KEY LIKE 'SIME_SYORI_%' AND ")
            StrSql.AppendLine(" UNYO_VAL = '" & Replace(gstrTanmatuName, "'", "''") & "' AND ")
            StrSql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            If gcnnMain.RunSql(StrSql.ToString) < 0 Then
                ErrMsg = "締切処理中の端末情報削除に失敗しました"
                Exit Sub
            End If

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Sub
        Finally
            ' As a Sub it returns no status, so failures from the delete or an exception surface
            ' only as this message box; an empty ErrMsg shows nothing.
            If ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(ErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Shows a warning in lblWarning when a fully typed cutoff date lies more than 11 months from
    ''' today in either direction, and clears it otherwise; it only warns and never blocks the
    ''' entry.
    ''' </summary>
    Private Sub txtSimeYmd_ValueChanged(sender As Object, e As EventArgs) Handles txtSimeYmd.ValueChanged
        Dim ErrMsg As String = ""
        Try
            If txtSimeYmd.Text.Trim = "" Then
                lblWarning.Text = ""
                Exit Sub
            End If

            ' A space inside the text is taken as unfilled digit positions, so partial input
            ' clears the warning instead of being converted.
            If txtSimeYmd.Text.IndexOf(" "c) >= 0 Then
                '全桁入力されていない場合、警告なし
                lblWarning.Text = ""
                Exit Sub
            End If
            ' Anything other than eight characters after trimming is also treated as incomplete.
            If txtSimeYmd.Text.Trim.Length <> 8 Then
                '全桁入力されていない場合、警告なし
                lblWarning.Text = ""
                Exit Sub
            End If

            ' An exception from the conversion is caught and shown in a message box by the Finally
            ' block.
            Dim wkDate As Date = Com06_ToDate(txtSimeYmd.Text.Trim, False)
            ' Both bounds are strict, so a date exactly 11 months ahead of or behind today gets no
            ' warning. AddMonths clamps to the last day of a shorter month, so from the 31st the
            ' bound becomes that month's last day.
            If Today.AddMonths(11) < wkDate Then
                '今日の11か月後より大きいの場合、警告表示
                lblWarning.Text = "指定された日付は本日より11か月以上先です"
            ElseIf wkDate < Today.AddMonths(-11) Then
                '今日の11か月前より小さいの場合、警告表示
                lblWarning.Text = "指定された日付は本日より11か月以上前です"
            Else
                lblWarning.Text = ""
            End If

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & .GetMethod.ReflectedType.ToString & ControlChars.NewLine & .GetMethod.Name
            End With
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(ErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
