' Loads one estimate header and its detail lines from the database into typHd/typBd structures and
' works out the header's totals, tax, gross profit and grand total. Read_D01_MIT_HD reads the
' header row for a data number and company, then calls Read_D02_MIT_BD to fill its Bd collection
' and sums, and appends the header to m_Rireki only if the detail read does not fail.
' Read_DR02_MIT_BD_LOG runs the same line processing against the history table, narrowed further
' by the header's MNT_YMD. In both detail reads, LINE_NO splits rows into three bands by
' gunyNEBIKI_LAST_LINE_NO and gunyTAX_LAST_LINE_NO, and each band is treated differently. Every
' reader returns 0 on success, 15 when the adapter reports Inv, and -255 otherwise with a message
' in PO_ErrMsg.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports FarPoint

Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' DR02_MIT_BD_LOG読込
    ''' </summary>
    ''' <param name="P_OneHd">見積ヘッダ(絞込条件・集計先)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功 15:該当データ無し その他:失敗</returns>
    Private Function Read_DR02_MIT_BD_LOG(ByRef P_OneHd As typHd, _
                    ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless a step sets it, so every error path, including the Catch, returns
        ' -255.
        Dim rtn As Integer = -255

        Dim Com01Err As Com01Def.Com01Err     'ADOエラー
        Dim sbSelect As New System.Text.StringBuilder         'SQL文
        Dim dsRead As DataSet = Nothing     'データセット
        Dim uBd As typBd                    'ローカルレイアウト

        ' uBd is refilled by SetToStructBd for each row in the loop below.
        uBd = Nothing

        Try

            PO_ErrMsg = ""

            '---------------------------------------
            'データの取得
            '---------------------------------------
            sbSelect.Length = 0
            ' The SQL is built as literal text; every string value is embedded with single quotes
            ' doubled so it cannot end the literal.
            sbSelect.AppendLine("SELECT ")
            sbSelect.AppendLine(" MBL.*, ")                                                                     '[見積データ履歴(DR02_MIT_BD_LOG)]
            sbSelect.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")                                       '伝区略名
            sbSelect.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")                                       '倉庫略名
            sbSelect.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")                                 '受入単位名
            sbSelect.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")                                   '品種略名
            sbSelect.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")                                       '課税略名
            sbSelect.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ")                                        '仕入先略名
            sbSelect.AppendLine("FROM ")
            sbSelect.AppendLine(" DR02_MIT_BD_LOG AS MBL ")
            sbSelect.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")                                           '伝区マスタ
            sbSelect.AppendLine("   DK.DENKU_CD = MBL.DENKU_CD AND ")
            ' Master joins are LEFT JOINs on the logged-in company gstrKaiCd, so a line with no
            ' matching master row is kept and its name columns come back as empty strings through
            ' ISNULL.
            sbSelect.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSelect.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")                                           '倉庫マスタ
            sbSelect.AppendLine("   SK.SOUKO_CD = MBL.SOUKO_CD AND ")
            sbSelect.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSelect.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")                                             '品名マスタ
            sbSelect.AppendLine("   HN.HIN_CD = MBL.HIN_CD AND ")
            sbSelect.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")                                         '品種マスタ
            sbSelect.AppendLine("   HS.HIN_SYU_CD = MBL.HIN_SYU_CD AND ")
            sbSelect.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSelect.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")                                             '課税ヘッダマスタ
            ' Unlike the other master joins, the tax header join matches on the tax code alone,
            ' with no company condition.
            sbSelect.AppendLine("  (MBL.KAZEI_CD = KH.KAZEI) ")
            sbSelect.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")                                           '仕入先マスタ
            sbSelect.AppendLine("   SR.SIRSK_CD = MBL.SIRSK_CD AND ")
            sbSelect.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSelect.AppendLine("WHERE ")
            ' The row filter uses the header's own KAISYA_CD, not gstrKaiCd, and MDATA_NO is
            ' inserted as a bare number; MNT_YMD limits the rows to one history date.
            sbSelect.AppendLine(" MBL.MDATA_NO = " & P_OneHd.MDATA_NO & " AND ")                                     '見積データ№
            sbSelect.AppendLine(" MBL.MNT_YMD = '" & Replace(P_OneHd.MNT_YMD, "'", "''") & "' AND ")                                    '履歴日付
            sbSelect.AppendLine(" MBL.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")                                   '会社CD
            sbSelect.AppendLine("ORDER BY ")
            ' Ordering by LINE_NO makes lines reach P_OneHd.Bd in line order.
            sbSelect.AppendLine(" MBL.LINE_NO ")

            dsRead = New DataSet
            '見積データ履歴を取得する
            Com01Err = gcnnMain.ExecuteAdapter(sbSelect.ToString, dsRead, "")

            ' Any result other than Ok stops the read; Inv becomes 15, which the summary calls no
            ' matching data, and other results keep -255 with a message.
            If Com01Err <> Com01Def.Com01Err.Ok Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "見積履歴データボディの読み込みに失敗しました。"
                End If
                ' Jumping out of the Try block still runs the Finally, so the DataSet is disposed
                ' on this path too.
                GoTo ExitRoutine
            End If
            '■見積履歴明細
            For i As Integer = 0 To dsRead.Tables(0).Rows.Count - 1

                ' Rows at or above gunyTAX_LAST_LINE_NO are tax-total rows: only IKKATUZEI is
                ' read, they never touch the other sums, and they are not added to Bd.
                If CInt(dsRead.Tables(0).Rows(i)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '税総額明細_レイアウト(typTax)用
                    P_OneHd.IKKATUZEI_Sum += CDec(dsRead.Tables(0).Rows(i)("IKKATUZEI"))

                Else
                    '見積明細_レイアウト(typBd)用
                    SetToStructBd(dsRead.Tables(0).Rows(i), uBd)

                    ' The sums are added with +=, so they build on whatever values P_OneHd already
                    ' holds when it is passed in; this method does not reset them.
                    Select Case uBd.DENKU_CD

                        ' Lines with these division codes are left out of every total, but they
                        ' still reach Bd below if their LINE_NO is under the discount threshold.
                        Case "CA1", "CA2", "CA3", "CA4"

                            '対象外

                        Case Else

                            ' Amounts are counted only for LOSS_FL = NotSittyu. Because this comes
                            ' first, such a line in the discount range adds to KIN_Sum, not
                            ' NEBIKI_Sum.
                            If uBd.LOSS_FL = FKDef.genmMitLossFl.NotSittyu Then
                                'ロス区分：存在の場合
                                P_OneHd.ZEIOFF_Sum += uBd.ZEIOFF        '税抜のみを b明細合計へ加算
                                P_OneHd.ZEI_Sum += uBd.ZEI              'ｂ明細合計へ加算
                                P_OneHd.KIN_Sum += uBd.KIN              'ｂ明細合計へ加算
                                P_OneHd.GENKA_Sum += uBd.GEN_ZEIOFF     '税抜のみを b明細合計へ加算
                                P_OneHd.Gaika_Sum += uBd.GAI_KIN        'b明細合計へ加算

                            ElseIf uBd.LINE_NO >= gunyNEBIKI_LAST_LINE_NO AndAlso uBd.LINE_NO < gunyTAX_LAST_LINE_NO Then
                                '値引額計集計条件 値引き額計対象

                                P_OneHd.NEBIKI_Sum += uBd.KIN              'ｂ明細合計へ加算

                            End If

                    End Select


                    ' Only lines below gunyNEBIKI_LAST_LINE_NO are kept as detail lines, so lines
                    ' in the discount band feed NEBIKI_Sum or the sales sums but never appear in
                    ' Bd.
                    If uBd.LINE_NO < gunyNEBIKI_LAST_LINE_NO Then

                        '見積書ボディをコレクションに追加する
                        P_OneHd.Bd.Add(uBd)

                    End If
                End If
            Next

            '■計算式
            '●税金計算表示フラグ=1～3の場合
            '　伝票の消費税額 ← b.税額計
            '●上記以外の場合
            '　伝票の消費税額 ← 0.00
            Select Case P_OneHd.TAX_PROC_FL
                ' The tax shown on the slip takes the summed line tax only when TAX_PROC_FL is 1,
                ' 2 or 3; any other flag gives a slip tax of 0.
                Case 1 To 3
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum
                Case Else
                    P_OneHd.ZEI_Denpyo = 0
            End Select

            '粗利額 ← b.売上額-b.原価額+b.値引額計
            P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum

            '粗利率 ← round((粗利額*100/b.売上額),0)
            If P_OneHd.KIN_Sum = 0 Then
                ' A zero sales total gives a rate of 0 rather than dividing by zero.
                P_OneHd.ArariRit = 0
            Else
                ' The rate is the profit as a percentage of sales, rounded to 0 places by
                ' COM07_RoundDecimal in UpDown mode; with KIN_Sum 10000, GENKA_Sum 7000 and
                ' NEBIKI_Sum -500, ArariGak is 2500 and 2500*100/10000 gives 25.
                P_OneHd.ArariRit = CInt(COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum, _
                                                          0, Com07.Com07_RoundKbn.UpDown, False))
            End If

            '御合計金額(御請求額) ← b.売上額+値引額計(+消費税額)
            Select Case P_OneHd.TAX_PROC_FL
                ' Only these two tax modes add the slip tax to the grand total; for example
                ' KIN_Sum 10000, NEBIKI_Sum -500 and ZEI_Denpyo 950 give 10450, while any other
                ' mode gives 9500.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '伝票表示時外税
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    '上記以外
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum
            End Select


            ' Reached only when every row was processed, so 0 means the header sums and Bd are
            ' complete.
            rtn = 0                    '関数の戻り値を設定
            GoTo ExitRoutine
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' A new StackTrace's frame 0 is the current method, so the message ends with this
            ' method's class and name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString() + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally

            Try
                ' The DataSet is disposed on every exit, and an error while disposing is swallowed
                ' so it cannot replace the result or message already set.
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception
                'Disposeに失敗した場合は無視
            End Try

        End Try

ExitRoutine:

        ' Callers must check for 0: 15 and -255 both leave P_OneHd partly filled or unchanged.
        Return rtn

    End Function


    ''' <summary>
    ''' D01_MIT_HD読込
    ''' </summary>
    ''' <param name="PI_MDataNo">絞込データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功 15:該当データ無し その他:失敗</returns>
    Private Function Read_D01_MIT_HD(ByVal PI_MDataNo As Integer, _
                    ByRef PO_ErrMsg As String) As Integer

        ' As in the other readers, -255 is the failure value kept unless a later step sets 0 or
        ' 15.
        Dim rtn As Integer = -255

        Dim Com01Err As Com01Def.Com01Err     'ADOエラー
        Dim sbSelect As New System.Text.StringBuilder         'SQL文
        Dim dsRead As DataSet = Nothing     'データセット
        Dim uHd As typHd                    'ローカルレイアウト

        ' Starting from Nothing gives a fresh header, so the sums that Read_D02_MIT_BD adds with
        ' += begin from the structure's default values.
        uHd = Nothing

        Try

            PO_ErrMsg = ""

            '---------------------------------------
            '見積ヘッダー情報を読込む
            '---------------------------------------
            sbSelect.Length = 0
            sbSelect.AppendLine("SELECT ")
            sbSelect.AppendLine(" MH.*, ")                                              '[見積データヘッダ(D01)]の全フィールド
            ' D01 rows carry a constant LOG_FL of 0 alongside the header columns, which
            ' SetToStructHd then reads with the rest of the row.
            sbSelect.AppendLine(" 0 AS LOG_FL, ")                                       'ログフラグ
            sbSelect.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")                 '地区名
            sbSelect.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")                   '担当者略名
            sbSelect.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")             '事業所略名
            sbSelect.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")                '入力者略名
            sbSelect.AppendLine("FROM ")
            sbSelect.AppendLine(" D01_MIT_HD AS MH ")
            sbSelect.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")                        '地区マスタと外部結合
            sbSelect.AppendLine("   TI.TIKU_CD = MH.TIKU_CD AND ")
            sbSelect.AppendLine("   TI.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")                '会社ＣＤ
            sbSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")                       '担当者マスタと外部結合
            sbSelect.AppendLine("   TN.TAN_CD = MH.TAN_CD AND ")
            sbSelect.AppendLine("   TN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")                '会社ＣＤ
            sbSelect.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")                   '事業所マスタと外部結合
            sbSelect.AppendLine("   JG.JIGYOU_CD = MH.JIGYOU_CD AND ")
            sbSelect.AppendLine("   JG.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")                '会社ＣＤ
            sbSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")                      '入力者名取得用
            sbSelect.AppendLine("   TN2.TAN_CD = MH.INPMAN AND ")
            sbSelect.AppendLine("   TN2.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")               '会社ＣＤ
            sbSelect.AppendLine("WHERE ")
            ' Unlike the detail reads, the header filter uses gstrKaiCd for the company, and the
            ' data number is inserted as a bare number.
            sbSelect.AppendLine(" MH.MDATA_NO = " & PI_MDataNo & " AND ")           '見積データＮｏ
            sbSelect.AppendLine(" MH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")             '会社ＣＤ

            dsRead = New DataSet
            '見積データヘッダを取得する
            Com01Err = gcnnMain.ExecuteAdapter(sbSelect.ToString, dsRead, "")

            ' Inv maps to 15 and no header is added; any other non-Ok result keeps -255 with a
            ' header-specific message.
            If Com01Err <> Com01Def.Com01Err.Ok Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "見積データヘッダの読み込みに失敗しました。"
                End If
                ' Only the first returned row is turned into the header, by SetToStructHd.
                GoTo ExitRoutine
            End If
            '■見積ヘッダ
            SetToStructHd(dsRead.Tables(0).Rows(0), uHd)

            '----------------------------------------------
            '見積明細情報(Grid項目)を読込む
            '----------------------------------------------
            If Read_D02_MIT_BD(uHd, PO_ErrMsg) < 0 Then
                ' Only a negative result stops here, and that case leaves the detail read's
                ' message in PO_ErrMsg; a 15 from the detail read is not negative, so the header
                ' is still added with an empty Bd and zero sums.
                GoTo ExitRoutine
            End If

            '見積書ヘッダーをコレクションに追加する
            m_Rireki.Add(uHd)

            ' The header, with its lines and computed totals, has now been appended to m_Rireki,
            ' so one successful call adds exactly one entry.
            rtn = 0                    '関数の戻り値を設定
            GoTo ExitRoutine

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' On an exception nothing is added to m_Rireki, the result stays -255, and the message
            ' names this method.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString() + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally

            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception
                'Disposeに失敗した場合は無視
            End Try

        End Try

ExitRoutine:

        Return rtn

    End Function

    ''' <summary>
    ''' D02_MIT_BD読込
    ''' </summary>
    ''' <param name="P_OneHd">見積ヘッダ(絞込条件・集計先)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功 15:該当データ無し その他:失敗</returns>
    Private Function Read_D02_MIT_BD(ByRef P_OneHd As typHd, _
                    ByRef PO_ErrMsg As String) As Integer

        ' Same result convention as the other readers: 0, 15, or -255 with a message.
        Dim rtn As Integer = -255

        Dim Com01Err As Com01Def.Com01Err     'ADOエラー
        Dim sbSelect As New System.Text.StringBuilder         'SQL文
        Dim dsRead As DataSet = Nothing     'データセット
        Dim uBd As typBd                    'ローカルレイアウト

        uBd = Nothing

        Try

            PO_ErrMsg = ""

            '---------------------------------------
            'データの取得
            '---------------------------------------
            sbSelect.Length = 0
            sbSelect.AppendLine("SELECT ")
            sbSelect.AppendLine(" MB.*, ")                                                                     '[見積データ明細(D02_MIT_BD)]
            sbSelect.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")                                       '伝区略名
            sbSelect.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")                                       '倉庫略名
            sbSelect.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")                                 '受入単位名
            sbSelect.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")                                   '品種略名
            sbSelect.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")                                       '課税略名
            sbSelect.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ")                                        '仕入先略名
            sbSelect.AppendLine("FROM ")
            sbSelect.AppendLine(" D02_MIT_BD AS MB ")
            sbSelect.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")                                           '伝区マスタ
            sbSelect.AppendLine("   DK.DENKU_CD = MB.DENKU_CD AND ")
            sbSelect.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")                                           '倉庫マスタ
            sbSelect.AppendLine("   SK.SOUKO_CD = MB.SOUKO_CD AND ")
            sbSelect.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")                                             '品名マスタ
            sbSelect.AppendLine("   HN.HIN_CD = MB.HIN_CD AND ")
            sbSelect.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")                                         '品種マスタ
            sbSelect.AppendLine("   HS.HIN_SYU_CD = MB.HIN_SYU_CD AND ")
            sbSelect.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")                                 '課税ヘッダマスタ
            sbSelect.AppendLine("  (MB.KAZEI_CD = KH.KAZEI) ")
            sbSelect.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")                                           '仕入先マスタ
            sbSelect.AppendLine("   SR.SIRSK_CD = MB.SIRSK_CD AND ")
            sbSelect.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            sbSelect.AppendLine("WHERE ")
            ' The live detail table is filtered by data number and the header's own company only,
            ' with no history date, so all current lines of the estimate are read in LINE_NO
            ' order.
            sbSelect.AppendLine(" MB.MDATA_NO = " & P_OneHd.MDATA_NO & " AND ")                                     '見積データ№
            sbSelect.AppendLine(" MB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")                                   '会社CD
            sbSelect.AppendLine("ORDER BY ")
            sbSelect.AppendLine(" MB.LINE_NO ")

            dsRead = New DataSet
            '見積データ明細を取得する
            Com01Err = gcnnMain.ExecuteAdapter(sbSelect.ToString, dsRead, "")

            If Com01Err <> Com01Def.Com01Err.Ok Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "見積データボディの読み込みに失敗しました。"
                End If
                GoTo ExitRoutine
            End If
            '■見積明細
            For i As Integer = 0 To dsRead.Tables(0).Rows.Count - 1

                ' This loop follows the same three bands as the history read: tax-total rows add
                ' only IKKATUZEI, rows in the discount band may add to NEBIKI_Sum, and rows below
                ' the discount threshold are kept in Bd.
                If CInt(dsRead.Tables(0).Rows(i)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '税総額明細_レイアウト(typTax)用
                    P_OneHd.IKKATUZEI_Sum += CDec(dsRead.Tables(0).Rows(i)("IKKATUZEI"))

                Else
                    '見積明細_レイアウト(typBd)用
                    SetToStructBd(dsRead.Tables(0).Rows(i), uBd)

                    ' Totals are added onto P_OneHd with +=; Read_D01_MIT_HD passes a fresh
                    ' header, so each estimate's sums start from the default values.
                    Select Case uBd.DENKU_CD

                        Case "CA1", "CA2", "CA3", "CA4"

                            '対象外

                        Case Else

                            ' With this test first, a NotSittyu line in the discount range counts as
                            ' sales, not discount.
                            If uBd.LOSS_FL = FKDef.genmMitLossFl.NotSittyu Then
                                'ロス区分：存在の場合
                                P_OneHd.ZEIOFF_Sum += uBd.ZEIOFF        '税抜のみを b明細合計へ加算
                                P_OneHd.ZEI_Sum += uBd.ZEI              'ｂ明細合計へ加算
                                P_OneHd.KIN_Sum += uBd.KIN              'ｂ明細合計へ加算
                                P_OneHd.GENKA_Sum += uBd.GEN_ZEIOFF     '税抜のみを b明細合計へ加算
                                P_OneHd.Gaika_Sum += uBd.GAI_KIN        'b明細合計へ加算

                            ElseIf uBd.LINE_NO >= gunyNEBIKI_LAST_LINE_NO AndAlso uBd.LINE_NO < gunyTAX_LAST_LINE_NO Then
                                '値引額計集計条件 値引き額計対象

                                P_OneHd.NEBIKI_Sum += uBd.KIN              'ｂ明細合計へ加算

                            End If

                    End Select


                    ' A line below gunyNEBIKI_LAST_LINE_NO is added to Bd even if its division
                    ' code kept it out of the totals.
                    If uBd.LINE_NO < gunyNEBIKI_LAST_LINE_NO Then

                        '見積書ボディをコレクションに追加する
                        P_OneHd.Bd.Add(uBd)

                    End If
                End If
            Next

            '■計算式
            '●税金計算表示フラグ=1～3の場合
            '　伝票の消費税額 ← b.税額計
            '●上記以外の場合
            '　伝票の消費税額 ← 0.00
            Select Case P_OneHd.TAX_PROC_FL
                ' Slip tax equals ZEI_Sum only for TAX_PROC_FL 1 to 3, and is 0 for any other
                ' flag.
                Case 1 To 3
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum
                Case Else
                    P_OneHd.ZEI_Denpyo = 0
            End Select

            '粗利額 ← b.売上額-b.原価額+b.値引額計
            P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum

            '粗利率 ← round((粗利額*100/b.売上額),0)
            If P_OneHd.KIN_Sum = 0 Then
                ' A zero KIN_Sum sets the rate to 0 without dividing; otherwise the profit
                ' percentage is rounded to 0 places as in the history read.
                P_OneHd.ArariRit = 0
            Else
                P_OneHd.ArariRit = CInt(COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum, _
                                                          0, Com07.Com07_RoundKbn.UpDown, False))
            End If

            '御合計金額(御請求額) ← b.売上額+値引額計(+消費税額)
            Select Case P_OneHd.TAX_PROC_FL
                ' Only these two tax modes include ZEI_Denpyo in GokeiKin; all other modes total
                ' sales plus discounts only.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '伝票表示時外税
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    '上記以外
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum
            End Select


            ' 0 tells Read_D01_MIT_HD that Bd and every sum on P_OneHd are filled.
            rtn = 0                    '関数の戻り値を設定
            GoTo ExitRoutine
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Exceptions leave -255 and a message naming this method, which the header read sees
            ' as a negative result and stops on.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString() + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally

            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception
                'Disposeに失敗した場合は無視
            End Try

        End Try

ExitRoutine:

        ' Leaving through the Finally disposes dsRead before the result goes back to the header
        ' read.
        Return rtn

    End Function
End Class
