' Builds payment-voucher journal entries for export. It groups the rows of WF21_SIWAKE_NYK with
' the company's C81_YAYOI mapping for each voucher, then appends one entry per group to the shared
' array g_NykSiwake. Each entry gets a first, middle, last or alone position flag inside its
' DATA_NO run. Entries whose amount sign is -1 go through GyakuSiwake. The flag PI_IsAkaTenki
' switches the run to red-reversal rows with negated totals. Progress is reported through
' m_Step_ReadWk, and a cancel request on PI_frmSyori can stop the run part way.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Diagnostics
Imports MiteRio.FK01
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Module JournalExportModule

#Region "内部定数等宣言"

    ' *-----------------------------------------------------------------------*
    ' * 仕訳情報内の出力を挟む条件
    ' *-----------------------------------------------------------------------*

#End Region

#Region "F21伝票作成(入金)用変数宣言"

#End Region

#Region "F21弥生仕訳ワーク作成(入金伝票)"

    '########################################################################
    ' * * * 関数名　：ReadWkData_Nyk_1_Denpyo
    ' * * * 機能　　：F21弥生仕訳ワーク(入金)の作成(入金伝票)
    ' * * * 説明　　：'3:入金伝票
    ' *-----------------------------------------------------------------------
    ' * * * 戻り値　：0:正常
    '########################################################################
    Private Function ReadWkData_Nyk_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String) As Integer

        ' -255 is the result of every exit that sets no other code: a read failure, and any
        ' exception caught below. Other results are 0 for success, 15 for no matching data and
        ' -100 for a cancel.
        ReadWkData_Nyk_1_Denpyo = -255

        Dim strSql As String = Nothing
        Dim TnOpr As Com01Def.Com01Err
        Dim dsWk As DataSet = Nothing
        Dim intMaxCnt As Integer = 0
        Dim setCnt As Integer = 0
        Dim sikiFl As Boolean = False
        Dim sikibetu As typGrpKey = Nothing

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' 押出し条件
            strSql = ""
            ' The inner query totals the amounts per voucher, date, description, partner, sign,
            ' account pair and mapping row. The outer query then filters and sorts those totals.
            strSql = strSql & "SELECT "
            strSql = strSql & " WK.* "
            strSql = strSql & "FROM "
            strSql = strSql & " (" 'サブクエリ開始
            strSql = strSql & "SELECT "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "
            strSql = strSql & " SW.TEKI_NM1, "
            strSql = strSql & " SW.TEKI_NM2, "
            strSql = strSql & " SW.DEN_NO, "
            strSql = strSql & " SW.TOKSK_CD, "         'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.M32_YAYOI_HJO, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.M28_YAYOI_BMN, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_YAYOI_HJO, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            ' TEG_NO and TEG_YMD are outside the GROUP BY, so MAX picks one value per group.
            strSql = strSql & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSql = strSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "
            strSql = strSql & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            strSql = strSql & " YSM.KARI_HJO AS C81_KARI_HJO, "
            strSql = strSql & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            strSql = strSql & " YSM.KARI_BMN AS C81_KARI_BMN, "
            strSql = strSql & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            strSql = strSql & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            strSql = strSql & " YSM.KASI_HJO AS C81_KASI_HJO, "
            strSql = strSql & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            strSql = strSql & " YSM.KASI_BMN AS C81_KASI_BMN, "
            strSql = strSql & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            strSql = strSql & " YSM.TEKIYOU AS C81_TEKIYOU, "
            strSql = strSql & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            strSql = strSql & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            strSql = strSql & " YSM.MEMO AS C81_MEMO, "
            strSql = strSql & " YSM.FUSEN1 AS C81_FUSEN1, "
            strSql = strSql & " YSM.FUSEN2 AS C81_FUSEN2, "
            strSql = strSql & " YSM.TYOUSEI AS C81_TYOUSEI, "
            ' MIN_LINE_NO keeps each group in the voucher's original line order when the outer
            ' query sorts.
            strSql = strSql & " MIN(SW.LINE_NO) AS MIN_LINE_NO, "

            ' For a red reversal the three totals are negated, so an original total of 1000 is
            ' written as -1000.
            If (PI_IsAkaTenki = True) Then
                strSql = strSql & " SUM(SW.KIN) * -1 AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSql = strSql & " SUM(SW.KIN) AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) AS ZEI "
            End If

            strSql = strSql & "FROM "
            strSql = strSql & " WF21_SIWAKE_NYK AS SW "
            strSql = strSql & " INNER JOIN C81_YAYOI AS YSM ON "   'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' The company code is embedded as a literal, with each single quote doubled so it
            ' cannot close the string early. Only mapping rows with TENKI_KBN = 1 join.
            strSql = strSql & "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   YSM.TENKI_KBN = 1) "

            strSql = strSql & "WHERE "
            ' Red reversals read only rows with DATA_KBN <> 0. Normal runs read only rows with
            ' DATA_KBN = 0.
            If PI_IsAkaTenki Then
                strSql = strSql & " SW.DATA_KBN <> 0 "
            Else
                strSql = strSql & " SW.DATA_KBN = 0 "
            End If

            strSql = strSql & "GROUP BY "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "
            strSql = strSql & " SW.TEKI_NM1, "
            strSql = strSql & " SW.TEKI_NM2, "
            strSql = strSql & " SW.DEN_NO, "
            strSql = strSql & " SW.TOKSK_CD, "         'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.M32_YAYOI_HJO, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.M28_YAYOI_BMN, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_YAYOI_HJO, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "
            strSql = strSql & " YSM.KARI_HJO_FL, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " YSM.KARI_HJO, "
            strSql = strSql & " YSM.KARI_BMN_FL, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " YSM.KARI_BMN, "
            strSql = strSql & " YSM.KARI_ZEIKBN, "
            strSql = strSql & " YSM.KASI_HJO_FL, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " YSM.KASI_HJO, "
            strSql = strSql & " YSM.KASI_BMN_FL, "    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
            strSql = strSql & " YSM.KASI_BMN, "
            strSql = strSql & " YSM.KASI_ZEIKBN, "
            strSql = strSql & " YSM.TEKIYOU, "
            strSql = strSql & " YSM.TORI_TYPE, "
            strSql = strSql & " YSM.SEISEIMOTO, "
            strSql = strSql & " YSM.MEMO, "
            strSql = strSql & " YSM.FUSEN1, "
            strSql = strSql & " YSM.FUSEN2, "
            strSql = strSql & " YSM.TYOUSEI "
            strSql = strSql & ") AS WK "              'サブクエリ終了
            strSql = strSql & "WHERE "
            ' A group is dropped only when all three totals are zero. A group whose KIN is 0 but
            ' whose ZEI is not zero is kept.
            strSql = strSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            strSql = strSql & "ORDER BY "
            ' Rows of one DATA_NO sit together when they share DEN_YMD. The DATA_NO break in the
            ' loop below depends on this.
            strSql = strSql & " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KASI_KMK, WK.DENKU_CD "


            dsWk = New DataSet

            ' データベース検索
            TnOpr = gcnnMain.ExecuteAdapter(strSql, dsWk, "")

            '読込み結果による分岐
            Select Case TnOpr
                ' Ok continues with the rows. Inv returns 15 and leaves PO_ErrMsg empty. Any other
                ' status sets a message and keeps -255.
                Case Com01Def.Com01Err.Ok
                    '正常終了、エラーなしの場合
                Case Com01Def.Com01Err.Inv
                    'データ該当せずの場合
                    ReadWkData_Nyk_1_Denpyo = 15
                    Exit Function
                Case Else
                    'データベース読み込みエラー
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Function
            End Select

            ' intMaxCnt starts at the last used index, so the ReDim adds exactly one slot per row.
            ' For example, Length 5 and 3 rows gives upper bound 7, and slots 5 to 7 are filled.
            ' g_NykSiwake must already exist, because reading Length on Nothing throws and the
            ' function returns -255.
            intMaxCnt = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(intMaxCnt + dsWk.Tables(0).Rows.Count)

            ''ブレーク項目初期化
            sikibetu.DATA_NO = Short.MinValue
            ' The DATA_NO sentinel set just above makes the first row open a new group, unless
            ' that row's DATA_NO equals it. setCnt counts the entries written for the current
            ' group.
            setCnt = 0
            sikiFl = False

            Dim gyakuFlg As Boolean

            For i As Integer = 0 To dsWk.Tables(0).Rows.Count - 1

                Dim drRow As DataRow = dsWk.Tables(0).Rows(i)

                ' A new DATA_NO opens a group. The voucher fields are copied from this first row
                ' only, and later rows of the same group reuse them.
                If CInt(drRow.Item("DATA_NO")) <> sikibetu.DATA_NO Then
                    '取引先替わり
                    sikiFl = True
                    sikibetu.DATA_NO = CInt(drRow.Item("DATA_NO"))
                    sikibetu.DEN_NO = CInt(drRow.Item("DEN_NO"))
                    sikibetu.DEN_YMD = CStr(drRow.Item("DEN_YMD")).Trim
                    sikibetu.TEKI_NM1 = CStr(drRow.Item("TEKI_NM1")).Trim
                    sikibetu.TEKI_NM2 = CStr(drRow.Item("TEKI_NM2")).Trim
                    sikibetu.TORISK_CD = CStr(drRow.Item("TOKSK_CD")).Trim    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
                    sikibetu.TORISK_YAYOI_HJO = CStr(drRow.Item("M32_YAYOI_HJO")).Trim  'F21弥生仕訳ワーク(入金)の作成(対価)用に追加
                    sikibetu.BUKA_YAYOI_BMN = CStr(drRow.Item("M28_YAYOI_BMN")).Trim    'F21弥生仕訳ワーク(入金)の作成(対価)用に追加

                    ' intMaxCnt still points at the previous group's last entry, which is
                    ' relabelled here. A one-entry group becomes ALONE instead of FIRST. A group
                    ' of three reads FIRST, MIDDLE, LAST.
                    If setCnt > 0 Then
                        If setCnt = 1 Then
                            g_NykSiwake(intMaxCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_NykSiwake(intMaxCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    setCnt = 0

                End If

                ' The flag is stored on the entry and acted on after every field is filled.
                If CInt(drRow.Item("KNG_FUGO")) = -1 Then
                    gyakuFlg = True
                    '金額符号が-だったら仕訳が逆
                Else
                    gyakuFlg = False
                End If

                intMaxCnt += 1
                setCnt += 1

                With g_NykSiwake(intMaxCnt)
                    If sikiFl = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = sikibetu.DATA_NO
                    .DENPYO_NO = CStr(sikibetu.DEN_NO)
                    ' KESSAN is always four spaces for these entries.
                    .KESSAN = Space(4)
                    .DENPYO_YMD = sikibetu.DEN_YMD

                    .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim

                    ' With the debit sub-account flag set, the listed DENKU_CD codes take the
                    ' row's own M24_YAYOI_HJO. All other codes take the group's partner
                    ' sub-account. With the flag clear, the fixed mapping value is used.
                    If CInt(drRow.Item("C81_KARI_HJO_FL")) = 1 Then
                        Select Case CStr(drRow.Item("DENKU_CD")).Trim
                            Case "613",
                                 "610",
                                 "611",
                                 "614",
                                 "683",
                                 "680",
                                 "681",
                                 "684",
                                 "61D",
                                 "61F",
                                 "61W",
                                 "61X"
                                '*********************************************
                                '条件は金額符号に関係なく仕訳の上段に入っている科目 
                                '*********************************************
                                '貸方の場合、貸方科目コードに対応する得意先・仕入先の弥生補助科目設定
                                .KARI_HJO = CStr(drRow.Item("M24_YAYOI_HJO")).Trim
                            Case Else
                                '上記以外の場合、伝票区分の得意先・仕入先の弥生補助科目設定
                                .KARI_HJO = Trim(sikibetu.TORISK_YAYOI_HJO)
                        End Select
                    Else
                        .KARI_HJO = CStr(drRow.Item("C81_KARI_HJO")).Trim
                    End If

                    If CInt(drRow.Item("C81_KARI_BMN_FL")) = 1 Then
                        '摘要科目セットフラグ = 1 の場合、摘要データの部門をセット
                        .KARI_BMN = Trim(sikibetu.BUKA_YAYOI_BMN)
                    Else
                        '摘要科目セットフラグ = 0 の場合、摘要データの部門は関係なし
                        .KARI_BMN = CStr(drRow.Item("C81_KARI_BMN")).Trim
                    End If
                    ' The tax category is the mapping prefix followed by the rate for the voucher
                    ' date. With prefix X and rate 10 it becomes X10%. A blank prefix would leave
                    ' only 10%, which is replaced by 対象外.
                    Dim intZeiRit As Integer = 0
                    intZeiRit = FK14_GetZeirit(m_KazeiAll, "A2", sikibetu.DEN_YMD)
                    .KARI_ZEIKBN = CStr(drRow.Item("C81_KARI_ZEIKBN")).Trim & CStr(intZeiRit) & "%"
                    If .KARI_ZEIKBN = (CStr(intZeiRit) & "%") Then .KARI_ZEIKBN = "対象外"

                    .KARI_GAK = CDec(drRow.Item("KIN"))
                    .KARI_ZEI = CDec(drRow.Item("ZEI"))    'マイナス仕訳による軽減税率金額のマイナスを吸収するために消費税計算をせず、値をそのまま持ってくる

                    .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim
                    If CInt(drRow.Item("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = Trim(sikibetu.TORISK_YAYOI_HJO)
                    Else
                        .KASI_HJO = CStr(drRow.Item("C81_KASI_HJO")).Trim
                    End If
                    If CInt(drRow.Item("C81_KASI_BMN_FL")) = 1 Then
                        '摘要科目セットフラグ = 1 の場合、摘要データの部門をセット
                        .KASI_BMN = Trim(sikibetu.BUKA_YAYOI_BMN)
                    Else
                        '摘要科目セットフラグ = 0 の場合、摘要データの部門は関係なし
                        .KASI_BMN = CStr(drRow.Item("C81_KASI_BMN")).Trim
                    End If
                    ' The rate is looked up again with the same arguments, so the credit side uses
                    ' the same rate as the debit side.
                    intZeiRit = FK14_GetZeirit(m_KazeiAll, "A2", sikibetu.DEN_YMD)
                    .KASI_ZEIKBN = CStr(drRow.Item("C81_KASI_ZEIKBN")).Trim & CStr(intZeiRit) & "%"
                    If .KASI_ZEIKBN = (CStr(intZeiRit) & "%") Then .KASI_ZEIKBN = "対象外"
                    '貸方に消費税額を出さない
                    .KASI_GAK = CDec(drRow.Item("KIN"))
                    .KASI_ZEI = 0
                    ' When the mapping has no description, ReceiptDescription picks a fallback.
                    ' DataNo gives partner code, sub-account and voucher number with DATA_NO in
                    ' brackets, for example 001 ABC 12(345). TekiNm joins both names with no
                    ' separator.
                    .TEKIYOU = CStr(drRow.Item("C81_TEKIYOU")).Trim
                    If .TEKIYOU = "" Then
                        Select Case ReceiptDescription
                            Case genmTekiyou.DataNo
                                .TEKIYOU = Trim(sikibetu.TORISK_CD) & " " & Trim(sikibetu.TORISK_YAYOI_HJO) & " " & sikibetu.DEN_NO & "(" & sikibetu.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(sikibetu.TEKI_NM1) & Trim(sikibetu.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If

                    'F21にはない項目
                    .BANGOU = CStr(drRow.Item("TEG_NO")).Trim

                    .KIJITU = CStr(drRow.Item("TEG_YMD")).Trim
                    .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drRow.Item("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drRow.Item("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(drRow.Item("C81_TYOUSEI")).Trim
                    .GyakuSiwakeFlg = gyakuFlg
                End With

                ' GyakuSiwake receives the entry only after every field is set, so it works on the
                ' complete entry.
                If g_NykSiwake(intMaxCnt).GyakuSiwakeFlg = True Then
                    Call GyakuSiwake(g_NykSiwake(intMaxCnt))
                End If

                ' Clearing the flag makes the group's later rows MIDDLE until the next DATA_NO
                ' break.
                sikiFl = False

                'プログレスバー更新
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dsWk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' The progress value passed just above adds (i + 1) * 100 / row count to PbrVal;
                ' the second of four rows gives 50. DoEvents lets the form repaint and register a
                ' cancel click before the check below.
                System.Windows.Forms.Application.DoEvents()

                '中止ボタンが押されていた場合
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, entries already written stay in g_NykSiwake. The open group's
                    ' last entry keeps its FIRST or MIDDLE flag, and any unused slots from the
                    ' ReDim remain default values.
                    ReadWkData_Nyk_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ' The final group has no following DATA_NO break, so it is closed here with the same
            ' ALONE or LAST rule. With zero rows setCnt stays 0 and nothing changes.
            If setCnt > 0 Then
                If setCnt = 1 Then
                    g_NykSiwake(intMaxCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_NykSiwake(intMaxCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            'リターン値の設定
            ReadWkData_Nyk_1_Denpyo = 0

        Catch exp As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message names this module and
            ' function after the exception text.
            Dim objStFr As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & ControlChars.CrLf & ControlChars.CrLf & objStFr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStFr.GetMethod.Name
        Finally

            Try
                ' Finally also runs on the Exit Function paths for 15, read failure and cancel.
                ' The dataset is therefore released on every exit.
                If Not dsWk Is Nothing Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If

            Catch ex As Exception

            End Try


            ' PbrVal grows by 100 on every exit, including early ones, so the next step starts
            ' from a fixed offset.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function

#End Region
End Module
