' Loads a sales-order slip (header D06_JYU_HD with detail rows D07_JYU_BD, or detail rows from the
' history table DR07_JYU_BD_LOG) into the form's typHd/typBd structures and works out slip totals,
' tax, gross profit and grand total. Read_D06_JYU_HD reads one header, fills a typHd through
' SetToStructHd (which zeroes every total and creates an empty Bd list), then calls
' Read_D07_JYU_BD to sum the detail rows into that same structure, and only then appends it to the
' shared m_Rireki list. Each reader returns 0 on success, 15 when the data layer reports Inv, and
' -255 otherwise, with the text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

#Region "メンバー関数"

    '============================================================================
    '　機能：履歴データボデｨ読み込み
    '　引数：[P_OneHd]　　：対象ヘッド情報
    '　　　：[PO_ErrMsg]　：OUT エラーメッセージ
    '　戻値：0  ：正常
    '　　　：15 ：該当データ無し
    '　　　：<0 ：ERRNo
    '============================================================================
    Private Function Read_DR07_JYU_BD_LOG(ByRef P_OneHd As typHd,
                                          ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the function reaches the success line or the Inv branch; any exception
        ' or other query failure leaves it negative.
        Read_DR07_JYU_BD_LOG = -255

        Dim rtn As Com01Def.Com01Err
        Dim cmd As New System.Text.StringBuilder

        Dim dstMeisai As DataSet = Nothing
        ' Single buffer that SetToStructBd refills for each ordinary detail row before the row's
        ' amounts are added.
        Dim uMeisai As typBd = New typBd

        Dim i As Integer

        Try
            ' Cleared first so that a caller sees an empty message on success or on the no-data
            ' result.
            PO_ErrMsg = ""

            '-------------------------------------
            'コマンド生成
            '-------------------------------------
            cmd.Length = 0

            ' Takes every log-body column and adds display names from six lookup tables; ISNULL
            ' turns a missing lookup into an empty string so the name columns never hold NULL.
            cmd.AppendLine("SELECT ")
            cmd.AppendLine(" JBL.*, ")
            cmd.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            cmd.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            cmd.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            cmd.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            cmd.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            cmd.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            cmd.AppendLine("FROM ")
            cmd.AppendLine(" DR07_JYU_BD_LOG AS JBL ")
            cmd.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            cmd.AppendLine("   DK.DENKU_CD = JBL.DENKU_CD AND ")
            ' Apostrophes in the company code are doubled so the value stays one SQL string
            ' literal.
            cmd.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            cmd.AppendLine("   SK.SOUKO_CD = JBL.SOUKO_CD AND ")
            cmd.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            cmd.AppendLine("   HN.HIN_CD = JBL.HIN_CD AND ")
            cmd.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            cmd.AppendLine("   SR.SIRSK_CD = JBL.SIRSK_CD AND ")
            cmd.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            cmd.AppendLine("   HS.HIN_SYU_CD = JBL.HIN_SYU_CD AND ")
            cmd.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' Unlike the other lookups, the tax-kind join matches on the tax code alone, with no
            ' company condition.
            cmd.AppendLine("  (JBL.KAZEI_CD = KH.KAZEI) ")


            cmd.AppendLine("WHERE ")
            ' Rows are matched by slip number, company and MNT_YMD. P_OneHd.MNT_YMD is the text
            ' that SetToStructHd formats as yyyy/MM/dd HH:mm:ss:fff, so changing that format
            ' changes which log rows match here.
            cmd.AppendLine(" JBL.JDATA_NO = " & P_OneHd.JDATA_NO & " AND ")
            cmd.AppendLine(" JBL.MNT_YMD = '" & Replace(P_OneHd.MNT_YMD, "'", "''") & "' AND ")
            cmd.AppendLine(" JBL.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            cmd.AppendLine("ORDER BY ")
            ' Sorting by LINE_NO keeps the rows appended to Bd in line order.
            cmd.AppendLine(" JBL.LINE_NO ")

            '-------------------------------------
            'SQL実行
            '-------------------------------------
            dstMeisai = New DataSet
            ' ExecuteAdapter fills dstMeisai; its result is compared with 0 for success, and Inv
            ' is the only failure code given its own handling.
            rtn = gcnnMain.ExecuteAdapter(cmd.ToString, dstMeisai, "")
            If rtn <> 0 Then
                ' Inv maps to 15 with no message; P_OneHd is left untouched.
                If rtn = Com01Def.Com01Err.Inv Then
                    Read_DR07_JYU_BD_LOG = 15    '該当データ無し
                    Exit Function
                End If
                ' Any other failure returns -255 with this message.
                PO_ErrMsg = "受注履歴データボディの読み込みに失敗しました。"
                Exit Function
            End If

            '-------------------------------------
            '各項目に値を返す
            '-------------------------------------
            For i = 0 To dstMeisai.Tables(0).Rows.Count - 1

                ' Lines at or above gunyTAX_LAST_LINE_NO are not copied into a typBd; only their
                ' IKKATUZEI column is added to IKKATUZEI_Sum, and they add nothing to the other
                ' totals or to Bd.
                If CInt(dstMeisai.Tables(0).Rows(i).Item("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    P_OneHd.IKKATUZEI_Sum += CDec(dstMeisai.Tables(0).Rows(i).Item("IKKATUZEI"))
                Else
                    ' The sums below use +=, so P_OneHd must arrive with zeroed totals and a
                    ' non-Nothing Bd (as SetToStructHd leaves it); otherwise totals pile onto old
                    ' values, or Bd.Add throws and the function returns -255.
                    Call SetToStructBd(dstMeisai.Tables(0).Rows(i), uMeisai)
                    P_OneHd.ZEIOFF_Sum += uMeisai.ZEIOFF
                    P_OneHd.ZEI_Sum += uMeisai.ZEI
                    ' Within this branch only lines below gunyNEBIKI_LAST_LINE_NO reach KIN_Sum.
                    If uMeisai.LINE_NO < gunyNEBIKI_LAST_LINE_NO OrElse uMeisai.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                        P_OneHd.KIN_Sum += uMeisai.KIN
                    End If
                    P_OneHd.GENKA_Sum += uMeisai.GEN_ZEIOFF
                    P_OneHd.Gaika_Sum += uMeisai.GAI_KIN
                    ' Lines from gunyNEBIKI_LAST_LINE_NO up to, but not including,
                    ' gunyTAX_LAST_LINE_NO are summed as discounts and kept out of KIN_Sum.
                    If uMeisai.LINE_NO >= gunyNEBIKI_LAST_LINE_NO AndAlso uMeisai.LINE_NO < gunyTAX_LAST_LINE_NO Then
                        P_OneHd.NEBIKI_Sum += uMeisai.KIN
                    End If

                    '値引行以降は内税なので値引行以降の金額を繰り返して粗利額を求める時に加算すると二重になる
                    If uMeisai.LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                        P_OneHd.Bd.Add(uMeisai)
                    End If

                End If

            Next i

            '伝票消費税額の設定
            Select Case P_OneHd.TAX_PROC_FL
                ' TAX_PROC_FL values 1 to 3 carry the summed line tax as the slip tax; every other
                ' value sets it to 0.
                Case 1 To 3
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum        '外税
                Case Else
                    P_OneHd.ZEI_Denpyo = 0                      '内税
            End Select

            '粗利額算出 
            P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum
            '粗利率計算  
            '2017/9/8_コード統一（'0'判定から = 0となっていた）
            If P_OneHd.KIN_Sum = 0 Then
                P_OneHd.ArariRit = 0
            Else
                ' Gross profit is KIN_Sum - GENKA_Sum + NEBIKI_Sum; for example 10000 - 7000 +
                ' (-500) = 2500, and the rate is 2500 * 100 / 10000 = 25, rounded to 0 decimals in
                ' UpDown mode. The zero test above avoids dividing by a zero sales total.
                P_OneHd.ArariRit = Com07.COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum, 0, Com07.Com07_RoundKbn.UpDown, False)
            End If
            '合計金額設定  
            Select Case P_OneHd.TAX_PROC_FL
                ' Only the DenSoto and DenMeisaiSoto kinds add ZEI_Denpyo; for example 10000 +
                ' (-500) + 950 = 10450. Every other kind totals only KIN_Sum + NEBIKI_Sum.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto     '伝票計算時は外税扱いをする
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum     '内税なので値引合計も含まれているので加算する
            End Select


            ' Reached only after every row has been summed and all derived totals set.
            Read_DR07_JYU_BD_LOG = 0

        Catch ex As Exception
            ' The StackTrace is built inside this method, so frame 0 is this method and the
            ' message names its type and name; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path, and any error while disposing is ignored
                ' so it cannot replace the result.
                If IsNothing(dstMeisai) = False Then
                    dstMeisai.Dispose()
                    dstMeisai = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '============================================================================
    '　機能：履歴データヘッダ読み込み
    '　引数：[PI_JDataNo]：対象伝票№
    '　　　：[PO_ErrMsg]  ：OUT エラーメッセージ
    '　戻値：0  ：正常
    '　　　：15 ：該当データ無し
    '　　　：<0 ：ERRNo
    '============================================================================
    Private Function Read_D06_JYU_HD(ByVal PI_JDataNo As Integer,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Returned as-is on an exception, a non-Inv query failure, or a negative result from the
        ' body read.
        Read_D06_JYU_HD = -255

        Dim rtn As Com01Def.Com01Err
        Dim cmd As New System.Text.StringBuilder

        Dim dst As DataSet = Nothing
        ' Fresh structure for one slip; after a successful read it is appended to m_Rireki.
        Dim uHd As typHd = New typHd

        Try
            PO_ErrMsg = ""

            '-------------------------------------
            'コマンド生成
            '-------------------------------------
            cmd.Length = 0

            cmd.AppendLine("SELECT ")
            cmd.AppendLine(" JH.*, ")
            ' The live header table has no LOG_FL column, so a constant 0 is selected;
            ' SetToStructHd reads that column for every header row.
            cmd.AppendLine(" 0 AS LOG_FL, ")
            cmd.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            cmd.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            cmd.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            ' TAN_RM is taken from a second join to M29_TANTO on JH.INPMAN and aliased INPMAN_RM,
            ' so the entry person's name is kept apart from the staff name.
            cmd.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            cmd.AppendLine("FROM ")
            cmd.AppendLine(" D06_JYU_HD AS JH ")
            cmd.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            cmd.AppendLine("   TI.TIKU_CD = JH.TIKU_CD AND ")
            cmd.AppendLine("   TI.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            cmd.AppendLine("   TN.TAN_CD = JH.TAN_CD AND ")
            cmd.AppendLine("   TN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            cmd.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ")
            cmd.AppendLine("   JG.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            cmd.AppendLine("   TN2.TAN_CD = JH.INPMAN AND ")
            cmd.AppendLine("   TN2.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine("WHERE ")
            ' The header is picked by slip number and the global company code gstrKaiCd; the body
            ' read then uses the KAISYA_CD copied from this row.
            cmd.AppendLine(" JH.JDATA_NO = " & PI_JDataNo & " AND ")
            cmd.AppendLine(" JH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            '-------------------------------------
            'SQL実行
            '-------------------------------------
            dst = New DataSet
            rtn = gcnnMain.ExecuteAdapter(cmd.ToString, dst, "")
            If rtn <> 0 Then
                ' Inv maps to 15 and nothing is added to m_Rireki.
                If rtn = Com01Def.Com01Err.Inv Then
                    Read_D06_JYU_HD = 15    '該当データ無し
                    Exit Function
                End If
                ' Other query failures return -255 with this message.
                PO_ErrMsg = "受注データヘッダの読み込みに失敗しました。"
                Exit Function
            End If

            '-------------------------------------
            'データを構造体にコピー
            '-------------------------------------
            Call SetToStructHd(dst.Tables(0).Rows(0), uHd)

            '-------------------------------------
            '該当伝票のボディを読み込み
            '-------------------------------------
            If Read_D07_JYU_BD(uHd, PO_ErrMsg) < 0 Then
                ' A negative body result ends with -255 and keeps the body reader's message. A
                ' result of 15 (no body rows) is not negative, so the header is still added with
                ' zero totals.
                Exit Function
            End If

            '-------------------------------------
            '履歴データに追加
            '-------------------------------------
            m_Rireki.Add(uHd)

            ' Set only after the header, with its totals and detail list, has been appended to
            ' m_Rireki.
            Read_D06_JYU_HD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            Try
                If IsNothing(dst) = False Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '============================================================================
    '　機能：受注データボディ読み込み
    '　引数：[P_OneHd]　　：I/O 対象ヘッド情報とボディ情報
    '　　　：[PO_ErrMsg]　：OUT エラーメッセージ
    '　戻値：0  ：正常
    '　　　：15 ：該当データ無し
    '　　　：<0 ：ERRNo
    '============================================================================
    Private Function Read_D07_JYU_BD(ByRef P_OneHd As typHd,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Same return scheme as the header read; failures that are not Inv leave -255.
        Read_D07_JYU_BD = -255

        Dim rtn As Com01Def.Com01Err
        Dim cmd As New System.Text.StringBuilder

        Dim dstMeisai As DataSet = Nothing
        ' Reused for each non-tax row; SetToStructBd overwrites it before its amounts are summed.
        Dim uMeisai As typBd = New typBd

        Dim i As Integer

        Try
            ' This also clears any message the header read left before calling here.
            PO_ErrMsg = ""

            '-------------------------------------
            'コマンド生成
            '-------------------------------------
            cmd.Length = 0

            ' Same column set and lookups as the log-body query, but read from the live body table
            ' D07_JYU_BD.
            cmd.AppendLine("SELECT ")
            cmd.AppendLine(" JB.*, ")
            cmd.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            cmd.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            cmd.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            cmd.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            cmd.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            cmd.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            cmd.AppendLine("FROM ")
            cmd.AppendLine(" D07_JYU_BD AS JB ")
            cmd.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            cmd.AppendLine("   DK.DENKU_CD = JB.DENKU_CD AND ")
            cmd.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            cmd.AppendLine("   SK.SOUKO_CD = JB.SOUKO_CD AND ")
            cmd.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            cmd.AppendLine("   HN.HIN_CD = JB.HIN_CD AND ")
            cmd.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            cmd.AppendLine("   SR.SIRSK_CD = JB.SIRSK_CD AND ")
            cmd.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            cmd.AppendLine("   HS.HIN_SYU_CD = JB.HIN_SYU_CD AND ")
            cmd.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            cmd.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' The tax-kind lookup joins on the tax code only, with no company filter.
            cmd.AppendLine("  (JB.KAZEI_CD = KH.KAZEI) ")
            cmd.AppendLine("WHERE ")
            cmd.AppendLine(" JB.JDATA_NO = " & P_OneHd.JDATA_NO & " AND ")
            ' Unlike the log query, there is no MNT_YMD condition: every body row of the slip for
            ' that company is read, sorted by LINE_NO.
            cmd.AppendLine(" JB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            cmd.AppendLine("ORDER BY ")
            cmd.AppendLine(" JB.LINE_NO ")

            '-------------------------------------
            'SQL実行
            '-------------------------------------
            dstMeisai = New DataSet
            ' Only Inv is told apart; any other non-zero result gives -255 with a message.
            rtn = gcnnMain.ExecuteAdapter(cmd.ToString, dstMeisai, "")
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    ' 15 leaves P_OneHd with the zero totals and empty Bd that SetToStructHd set.
                    Read_D07_JYU_BD = 15    '該当データ無し
                    Exit Function
                End If
                PO_ErrMsg = "受注データボディの読み込みに失敗しました。"
                Exit Function
            End If

            '-------------------------------------
            '各項目に値を返す
            '-------------------------------------
            For i = 0 To dstMeisai.Tables(0).Rows.Count - 1

                ' Rows at or above gunyTAX_LAST_LINE_NO feed IKKATUZEI_Sum only; they are never
                ' converted into a typBd or added to Bd.
                If CInt(dstMeisai.Tables(0).Rows(i).Item("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    P_OneHd.IKKATUZEI_Sum += CDec(dstMeisai.Tables(0).Rows(i).Item("IKKATUZEI"))
                Else
                    ' Totals accumulate with +=, so they are correct only if the header was zeroed
                    ' first, as SetToStructHd does in Read_D06_JYU_HD.
                    Call SetToStructBd(dstMeisai.Tables(0).Rows(i), uMeisai)
                    P_OneHd.ZEIOFF_Sum += uMeisai.ZEIOFF
                    P_OneHd.ZEI_Sum += uMeisai.ZEI
                    If uMeisai.LINE_NO < gunyNEBIKI_LAST_LINE_NO OrElse uMeisai.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                        P_OneHd.KIN_Sum += uMeisai.KIN
                    End If
                    P_OneHd.GENKA_Sum += uMeisai.GEN_ZEIOFF
                    P_OneHd.Gaika_Sum += uMeisai.GAI_KIN
                    ' The discount band is gunyNEBIKI_LAST_LINE_NO up to gunyTAX_LAST_LINE_NO;
                    ' these amounts go to NEBIKI_Sum instead of KIN_Sum.
                    If uMeisai.LINE_NO >= gunyNEBIKI_LAST_LINE_NO AndAlso uMeisai.LINE_NO < gunyTAX_LAST_LINE_NO Then
                        P_OneHd.NEBIKI_Sum += uMeisai.KIN
                    End If

                    '値引行以降は内税なので値引行以降の金額を繰り返して粗利額を求める時に加算すると二重になる
                    If uMeisai.LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                        ' Only lines below gunyNEBIKI_LAST_LINE_NO are kept in Bd, so the discount
                        ' lines appear only as NEBIKI_Sum.
                        P_OneHd.Bd.Add(uMeisai)
                    End If


                End If

            Next i

            '伝票消費税額の設定
            Select Case P_OneHd.TAX_PROC_FL
                ' A TAX_PROC_FL of 1, 2 or 3 takes ZEI_Sum as the slip tax; any other value gives
                ' 0.
                Case 1 To 3
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum        '外税
                Case Else
                    P_OneHd.ZEI_Denpyo = 0                      '内税
            End Select

            '粗利額算出 
            P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum
            '粗利率計算  
            '2017/9/8_コード統一（'0'判定から = 0となっていた）
            If P_OneHd.KIN_Sum = 0 Then
                P_OneHd.ArariRit = 0
            Else
                ' Example: KIN_Sum 8000, GENKA_Sum 6000, NEBIKI_Sum 0 gives a gross profit of 2000
                ' and a rate of 2000 * 100 / 8000 = 25; a zero KIN_Sum gives a rate of 0 and skips
                ' the division.
                P_OneHd.ArariRit = Com07.COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum, 0, Com07.Com07_RoundKbn.UpDown, False)
            End If
            '合計金額設定  
            Select Case P_OneHd.TAX_PROC_FL
                ' The slip tax is added only for these two kinds; all other kinds leave it out of
                ' GokeiKin.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto     '伝票計算時は外税扱いをする
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum     '内税なので値引合計も含まれているので加算する
            End Select


            ' Success is reported only after the totals, rate and grand total are all set.
            Read_D07_JYU_BD = 0

        Catch ex As Exception
            ' The message gets the exception text plus this method's type and name; the result
            ' stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            Try
                ' Disposal runs on every exit path, and errors from it are swallowed.
                If IsNothing(dstMeisai) = False Then
                    dstMeisai.Dispose()
                    dstMeisai = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '============================================================================
    '　機能：データ行の内容をヘッダ構造体に設定する
    '============================================================================
    Private Sub SetToStructHd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As typHd)

        ' Copies one header row field by field, trimming strings. A missing column makes Item
        ' throw, which the calling reader catches and turns into -255.
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim()
        PO_Struct.JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim()
        PO_Struct.MDATA_NO = CInt(PI_dr.Item("MDATA_NO"))
        PO_Struct.MIT_NO = CStr(PI_dr.Item("MIT_NO")).Trim()
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim()
        PO_Struct.NOUKI_YMD = CStr(PI_dr.Item("NOUKI_YMD")).Trim()
        PO_Struct.TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim()
        PO_Struct.TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim()
        PO_Struct.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim()
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim()
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim()
        ' With Option Strict Off, the code-type fields are assigned the raw column value and
        ' converted implicitly.
        PO_Struct.GENKAKE_FL = PI_dr.Item("GENKAKE_FL") 'コードNO型なのでキャストしない
        PO_Struct.TAX_PROC_FL = PI_dr.Item("TAX_PROC_FL") 'コードNO型なのでキャストしない
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim()
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim()
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim()
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim()
        PO_Struct.NOUNYU_CD = CStr(PI_dr.Item("NOUNYU_CD")).Trim()
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr.Item("NOUNYU_NM1")).Trim()
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr.Item("NOUNYU_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim()
        PO_Struct.ADR3 = CStr(PI_dr.Item("ADR3")).Trim()
        PO_Struct.ADR4 = CStr(PI_dr.Item("ADR4")).Trim()
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim()
        PO_Struct.FAXNO = CStr(PI_dr.Item("FAXNO")).Trim()
        PO_Struct.NOUNYU_GOTANTOU = CStr(PI_dr.Item("NOUNYU_GOTANTOU")).Trim()
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim()
        PO_Struct.TUKA_CD = CStr(PI_dr.Item("TUKA_CD")).Trim()
        PO_Struct.RATE = PI_dr.Item("RATE")
        PO_Struct.SHIP_VIA = CStr(PI_dr.Item("SHIP_VIA")).Trim()
        PO_Struct.VESSEL_NAME_TITLE = CStr(PI_dr.Item("VESSEL_NAME_TITLE")).Trim()
        PO_Struct.VESSEL_NAME = CStr(PI_dr.Item("VESSEL_NAME")).Trim()
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim()
        PO_Struct.FILE_PATH = CStr(PI_dr.Item("FILE_PATH")).Trim()
        ' The DEN_FL column is stored in the DENHA_FL field.
        PO_Struct.DENHA_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr.Item("IMPORT_FL"))
        PO_Struct.LOG_FL = PI_dr.Item("LOG_FL") 'コードNO型なのでキャストしない
        PO_Struct.MNT_PG_ID = CStr(PI_dr.Item("MNT_PG_ID")).Trim()
        PO_Struct.MNT_PC_NM = CStr(PI_dr.Item("MNT_PC_NM")).Trim()
        ' MNT_YMD is kept as text in a fixed invariant-culture format down to milliseconds;
        ' Read_DR07_JYU_BD_LOG puts this text into its SQL, so the format decides which log rows
        ' match.
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim()
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim()
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        ' Every total is reset to 0 so that the body readers, which add with +=, start from zero
        ' for this slip.
        PO_Struct.ZEIOFF_Sum = 0
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GENKA_Sum = 0
        PO_Struct.NEBIKI_Sum = 0
        PO_Struct.ArariGak = 0
        PO_Struct.ArariRit = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Gaika_Sum = 0
        ' A new list is created, so Bd starts empty and no detail rows carry over from a structure
        ' used before.
        PO_Struct.Bd = New List(Of typBd)
        PO_Struct.Bd.Clear()

    End Sub


#End Region

End Class
