' Reads the deposit journal work table and totals it per department, debit and credit account,
' voucher category and related keys, for either normal or red posting. It then appends one journal
' entry per total row to the shared g_NykSiwake array. The SQL joins each work row to the
' C83_BUGYO settings for the company and transfer category 4, which supply the department,
' sub-account, memo and sticky-note values used to fill the entry. Rows arrive sorted by
' department so the loop can mark the first entry of each department with "*" in DENPYO_FL, and
' progress and the cancel button are checked after every row. The result is 0 on success, 15 when
' the query reports no data, -100 on cancel, and -255 with PO_ErrMsg filled on any other failure.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

    ' ----------------------------------------------------------------------------------------
    ' コンスト定義
    ' ----------------------------------------------------------------------------------------

    ' 合計行摘要

    ' 入金

    ' ユーザー指定範囲

    ' ワーク読み込み(入金時・合計）
    ' ARGUMENT：PI_frmSyori = 処理中画面
    '            PI_IsAkaTenki = 赤転記
    '            PO_ErrMsg = エラーMSG
    ' RETURN   ：0:正常,0以外:異常
    Private Function ReadWkData_Nyk_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless a later path overrides it, so an exception, or a failed read without
        ' the no-data status, returns -255.
        Dim nRet As Integer = -255
        Dim nRead As Com01Def.Com01Err
        Dim sSql As String
        Dim daSIWAKE As DataSet = Nothing
        Dim NykSiwakeCnt As Integer
        Dim nCnt As Integer
        Dim nRow As Integer
        Dim bInsert As Boolean
        Dim BeforeKey As New typGrpKey

        Try
            PO_ErrMsg = ""
            sSql = ""

            ' SQL文作成
            sSql = sSql & "SELECT "
            sSql = sSql & " WK.* "
            sSql = sSql & "FROM "
            sSql = sSql & " ("
            sSql = sSql & "SELECT "
            ' With department-level journals the work row's department is selected and grouped on;
            ' otherwise a constant four-space column is returned so the loop can still read it,
            ' and after Trim every row has the same empty department.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_BUGYO_BMN, "
            Else
                sSql = sSql & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.M24_BUGYO_HJO, "
            sSql = sSql & " MAX(SW.TEG_NO) AS TEG_NO, "
            sSql = sSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            sSql = sSql & " BSM.KARI_BMN AS C83_KARI_BMN, "
            sSql = sSql & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            sSql = sSql & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            sSql = sSql & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            sSql = sSql & " BSM.KASI_BMN AS C83_KASI_BMN, "
            sSql = sSql & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            sSql = sSql & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            sSql = sSql & " BSM.TEKIYOU AS C83_TEKIYOU, "
            sSql = sSql & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            sSql = sSql & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' Red posting reverses the sign of all three sums, so a total of 1000 is read as
            ' -1000; the debit and credit amounts below both take this signed value.
            If PI_IsAkaTenki Then
                sSql = sSql & " SUM(SW.KIN) * -1 AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                sSql = sSql & " SUM(SW.KIN) AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) AS ZEI "
            End If
            ' テーブル名
            sSql = sSql & "FROM "
            sSql = sSql & " WF23_SIWAKE_NYK AS SW "
            sSql = sSql & " INNER JOIN C83_BUGYO AS BSM ON "
            sSql = sSql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays a valid SQL string
            ' literal.
            sSql = sSql & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   BSM.TENKI_KBN = " & 4 & ") "

            ' 条件部
            sSql = sSql & "WHERE "
            ' Red posting reads only rows whose DATA_KBN is non-zero and normal posting only rows
            ' where it is zero, so the two modes never total the same work row.
            If PI_IsAkaTenki = True Then
                sSql = sSql & " SW.DATA_KBN <> " & 0 & " "
            Else
                sSql = sSql & " SW.DATA_KBN = " & 0 & " "
            End If

            ' グルーピング
            sSql = sSql & "GROUP BY "
            ' The GROUP BY must match the non-aggregated SELECT columns, so the department is
            ' grouped only when it was selected from SW; the SPACE(4) constant needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_BUGYO_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.M24_BUGYO_HJO, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " BSM.KARI_BMN_FL, "
            sSql = sSql & " BSM.KARI_BMN, "
            sSql = sSql & " BSM.KARI_HJO_FL, "
            sSql = sSql & " BSM.KARI_TORISK_KBN, "
            sSql = sSql & " BSM.KASI_BMN_FL, "
            sSql = sSql & " BSM.KASI_BMN, "
            sSql = sSql & " BSM.KASI_HJO_FL, "
            sSql = sSql & " BSM.KASI_TORISK_KBN, "
            sSql = sSql & " BSM.TEKIYOU, "
            sSql = sSql & " BSM.FUSEN_COLOR, "
            sSql = sSql & " BSM.FUSEN_MOJI "

            sSql = sSql & ") AS WK "

            sSql = sSql & "WHERE "
            ' Totals whose amount, tax-excluded amount and tax are all zero are dropped, so rows
            ' that cancel each other out produce no entry.
            sSql = sSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' ソート
            sSql = sSql & "ORDER BY "
            ' Putting the department first in the ordering lets the loop detect a department
            ' change by comparing each row only with the previous one.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSql = sSql & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            daSIWAKE = New DataSet()
            ' The status separates an empty result (Inv), which returns 15 with no message, from a
            ' real read failure, which keeps -255 and sets a message.
            nRead = FK01.gcnnMain.ExecuteAdapter(sSql, daSIWAKE, "")
            If nRead <> Com01Def.Com01Err.Ok Then
                ' データなし
                If nRead = Com01Def.Com01Err.Inv Then
                    nRet = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' 奉行データバッファ作成
            NykSiwakeCnt = UBound(g_NykSiwake)
            ' Grows the shared array by the row count and keeps existing entries. NykSiwakeCnt
            ' still holds the old last index, and each row increments it before writing, so the
            ' first new entry lands one past it.
            ReDim Preserve g_NykSiwake(NykSiwakeCnt + daSIWAKE.Tables(0).Rows.Count)

            ' No trimmed department code is expected to equal this value, so the very first row
            ' always starts a new group.
            BeforeKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            nRow = 0
            bInsert = False

            '********** レコードセット（奉行仕訳ワーク）を編集用ワークへセット
            For nCnt = 0 To daSIWAKE.Tables(0).Rows.Count - 1
                Dim drSiwake As DataRow = daSIWAKE.Tables(0).Rows(nCnt)

                ' 部門が変わったか判断
                If CStr(drSiwake.Item("M28_BUGYO_BMN")).Trim() <> BeforeKey.BUKA_BUGYO_BMN Then

                    ' A new department starts here. Its first entry gets "*", and the key is
                    ' rebuilt with data number 0, the total voucher number and a voucher date
                    ' chosen by g_nSyutuKjn.
                    bInsert = True

                    ' 合計行のキー作成
                    BeforeKey.DATA_NO = 0
                    BeforeKey.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        BeforeKey.DEN_YMD = VoucherDateTo.Trim()
                    Else
                        BeforeKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim())
                    End If
                    BeforeKey.TORISK_CD = ""
                    BeforeKey.TORISK_RM = ""
                    BeforeKey.TOKSK_BUGYO_TORISK = ""
                    BeforeKey.SIRSK_BUGYO_TORISK = ""
                    BeforeKey.BUKA_BUGYO_BMN = CStr(drSiwake.Item("M28_BUGYO_BMN")).Trim()

                    ' Closes the previous department through its last entry: a department with one
                    ' entry keeps "*" on it, otherwise that entry gets " ". nRow is zero only
                    ' before the first department.
                    If nRow > 0 Then
                        ' 前の部門が1件のみなら「*」を表示する
                        If nRow = 1 Then
                            g_NykSiwake(NykSiwakeCnt).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(NykSiwakeCnt).DENPYO_FL = " "
                        End If
                    End If

                    nRow = 0
                End If

                '該当伝票から借方・貸方を作成
                Dim IsMinusKbn As Boolean
                IsMinusKbn = False
                ' A KNG_FUGO of -1 marks the total as a reversed entry, which is stored in
                ' GyakuSiwakeFlg below.
                If CInt(drSiwake.Item("KNG_FUGO")) = -1 Then
                    IsMinusKbn = True
                End If

                NykSiwakeCnt = NykSiwakeCnt + 1
                nRow = nRow + 1
                With g_NykSiwake(NykSiwakeCnt)

                    ' 部門計を表示フラグ
                    If bInsert Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    ' 伝票情報をセットする
                    .DATA_NO = BeforeKey.DATA_NO
                    .DENPYO_YMD = BeforeKey.DEN_YMD
                    .DENPYO_NO = BeforeKey.DEN_NO
                    ' 仕訳・入出金ワーク (C03-17A:1)
                    .KARI_KMK = CStr(drSiwake.Item("KARI_KMK")).Trim()
                    ' 仕訳・入出金ワーク (C03-17A:0)
                    If CInt(drSiwake.Item("C83_KARI_HJO_FL")) = 1 Then
                        ' When the C83 debit sub-account flag is 1 the work row's sub-account is
                        ' used; otherwise the debit has none. The credit side below follows the
                        ' same rule with its own flag.
                        .KARI_HJO = CStr(drSiwake.Item("M24_BUGYO_HJO")).Trim()
                    Else
                        .KARI_HJO = ""
                    End If

                    ' 仕訳・入出金ワーク (C03-18A:1)　部門あり
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' A department flag of 1 takes the current group's department from
                        ' BeforeKey; otherwise the fixed department from C83 is used. Without
                        ' department-level journals the debit has no department.
                        If CInt(drSiwake.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = BeforeKey.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(drSiwake.Item("C83_KARI_BMN")).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    '仕訳・入出金ワーク (C03-24A)
                    .KARI_GAK = CDec(drSiwake.Item("KIN"))
                    ' 仕訳・入出金ワーク (C02-39I)
                    ' 仕訳・入出金ワーク (C02-40I)
                    Select Case CStr(drSiwake.Item("DENKU_CD")).Trim
                        ' Only these voucher categories carry the summed tax on the debit, with
                        ' tax calculation "2"; all others get zero tax and "1". The credit side
                        ' always gets zero tax and "1".
                        Case "611", "617", "618", "681", "687", "61Y", "61Z"
                            .KARI_ZEI = CDec(drSiwake.Item("ZEI"))
                            .KARI_ZEIKEISAN = "2"
                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = "1"
                    End Select

                    ' 仕訳・入出金ワーク (C03-21A)
                    .KARI_ZEIKBN = "    "
                    ' 仕訳・入出金ワーク (C02-36I)
                    .KARI_ZEISYUBETSU = ""
                    ' 仕訳・入出金ワーク (C03-22A)
                    .KARI_ZEIRIT = ""
                    ' 仕訳・入出金ワーク (C03-16A)
                    .KARI_TORISK = ""

                    ' --------------------------------------------------------------------------------
                    '貸方
                    '仕訳・入出金ワーク (C03-17A:2)
                    .KASI_KMK = CStr(drSiwake.Item("KASI_KMK")).Trim()
                    ' 仕訳・入出金ワーク (C03-17A:0)

                    If CInt(drSiwake.Item("C83_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(drSiwake.Item("M24_BUGYO_HJO")).Trim()
                    Else
                        .KASI_HJO = ""
                    End If

                    ' 仕訳・入出金ワーク (C03-18A:2)　部門あり
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(drSiwake.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = BeforeKey.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(drSiwake.Item("C83_KASI_BMN")).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    '仕訳・入出金ワーク (C03-24A)
                    .KASI_GAK = CDec(drSiwake.Item("KIN"))
                    ' 仕訳・入出金ワーク (C02-39I)
                    ' 仕訳・入出金ワーク (C02-40I)
                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = "1"
                    ' 仕訳・入出金ワーク (C03-21A)
                    .KASI_ZEIKBN = "    "
                    ' 仕訳・入出金ワーク (C03-16A)
                    .KASI_TORISK = ""
                    .KASI_ZEISYUBETSU = ""
                    ' 仕訳・入出金ワーク (C03-22A)
                    .KASI_ZEIRIT = ""

                    ' 摘要
                    .TEKIYOU = CStr(drSiwake.Item("C83_TEKIYOU")).Trim()
                    ' When C83 gives no memo, one is built from the last four characters of the
                    ' voucher date strings plus the voucher category name. It uses a from～to range
                    ' when g_nSyutuKjn is Den, otherwise the single converted from-date.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(drSiwake.Item("DENKU_RM")).Trim()
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(drSiwake.Item("DENKU_RM")).Trim()
                        End If
                    End If

                    ' 付箋色・付箋文字
                    .FUSEN_COLOR = CInt(drSiwake.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(drSiwake.Item("C83_FUSEN_MOJI")).Trim()

                    .GyakuSiwakeFlg = IsMinusKbn

                    ' 横計を計算が必要なため追加
                    If g_NykSiwake(NykSiwakeCnt).GyakuSiwakeFlg = True Then
                        GyakuSiwake(g_NykSiwake(NykSiwakeCnt))
                    End If

                End With
                ' Cleared after each entry, so only the first entry of a department is written
                ' with "*".
                bInsert = False
                ' Progress within this step runs from PbrVal up to PbrVal+100 in proportion to
                ' rows done; with 4 rows, the second row shows PbrVal+50. DoEvents lets the form
                ' repaint and register a cancel click before the check below.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((nCnt + 1) * 100 / daSIWAKE.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                ' 処理状況確認
                If PI_frmSyori.CancelClicked Then
                    nRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next nCnt
            ' After the loop, the last department is closed the same way as at a department
            ' change; nRow is at least 1 whenever the query returned rows.
            If nRow > 0 Then
                ' 最後の部門が1件のみなら「*」を表示する
                If nRow = 1 Then
                    g_NykSiwake(NykSiwakeCnt).DENPYO_FL = "*"
                Else
                    g_NykSiwake(NykSiwakeCnt).DENPYO_FL = " "
                End If
            End If

            ' Reached only when every row was processed without a cancel.
            nRet = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message adds its declaring type
            ' and method name after the exception text.
            Dim stktrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stktrace.GetMethod.ReflectedType.ToString & vbCrLf & stktrace.GetMethod.Name
        Finally
            Try
                If daSIWAKE IsNot Nothing Then
                    daSIWAKE.Dispose()
                    daSIWAKE = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every exit path and advances the step's base by the full 100, so later
            ' progress starts after this step even when it failed or was cancelled.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
        Return nRet

    End Function

End Module
