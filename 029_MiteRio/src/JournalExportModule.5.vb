' Builds and runs single INSERT … SELECT statements that fill two journal work tables:
' WF21_SIWAKE_SIR with purchase lines and WF21_SIWAKE_SHA with payment lines. Purchase lines come
' either from the current D31_SIR_HD/D32_SIR_BD tables or from one snapshot in the DR31/DR32 log
' tables, and payment lines come from D81_SHA_HD/D82_SHA_BD. Each statement joins the C06_DENKU,
' C81_YAYOI, M42_SIRSK and M28_BUKA tables and keeps only codes whose SIWAKE_FL is 1. The
' current-data statements also take their filters from module-level state: g_nOutKbn, g_nSyutuKjn,
' VoucherDateFrom/To, g_nSirTenkiKbn or g_nShaTenkiKbn, and gstrKaiCd. Every function returns 0 on
' success and -255 on any failure, leaving the reason in PO_ErrMsg, and the copy runs entirely
' inside the database.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

#Region " ワーク追加（仕入通常）（黒字のみ）関数 "
    '''=====================================================================
    '''過去データ削除のフラグが立っているデータを抜いて、弥生仕訳ワーク（仕入）に
    '''黒字のデータを追加する
    '''=====================================================================
    Private Function Insert_WF21_SIWAKE_SIR_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Copies current purchase lines into WF21_SIWAKE_SIR. Ret starts at -255 and is set to 0
        ' only after RunSql reports no error, so every early return and the Catch path hand -255
        ' to the caller.
        Dim Ret As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Try
            ' Cleared first so a caller that gets 0 also sees an empty message.
            PO_ErrMsg = ""

            ' SQL作成
            Dim strSql As String = ""

            ' The INSERT column list is matched to the SELECT list by position, not by name, so a
            ' column added or moved here must be added or moved at the same place in the SELECT
            ' below.
            strSql = strSql & "INSERT INTO WF21_SIWAKE_SIR ("
            'Ver8.0.0.0 ↓↓↓
            strSql = strSql & " DATA_KBN, "
            'Ver8.0.0.0 ↑↑↑
            strSql = strSql & " DATA_NO, "
            strSql = strSql & " MEI_SEQ,"       'Ver6.0.0.4 2014/08/13 追加
            strSql = strSql & " LINE_NO, "
            strSql = strSql & " DEN_YMD, "
            strSql = strSql & " DEN_NO, "
            strSql = strSql & " SIRSK_CD, "
            strSql = strSql & " TAX_PROC_FL, "
            strSql = strSql & " M42_YAYOI_HJO, "
            strSql = strSql & " M28_YAYOI_BMN, "
            strSql = strSql & " TEKI_NM1, "
            strSql = strSql & " TEKI_NM2, "
            strSql = strSql & " KEIJO_FL, "
            strSql = strSql & " TENSO_FL, "
            strSql = strSql & " LOG_FL, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " DENKU_CD, "
            strSql = strSql & " DENKU_RM, "
            strSql = strSql & " ZEIDEN_FL, "
            strSql = strSql & " GENKAKE_FL, "
            strSql = strSql & " SUR_FUGO, "
            strSql = strSql & " TANKA_FUGO, "
            strSql = strSql & " KNG_FUGO, "
            strSql = strSql & " M52_KARI_KMK, "
            strSql = strSql & " M52_KARI_HJO_FL, "
            strSql = strSql & " M52_KARI_HJO, "
            strSql = strSql & " KAZEI_CD, "
            strSql = strSql & " ZEIRIT, "
            strSql = strSql & " KIN, "
            strSql = strSql & " ZEIOFF, "
            strSql = strSql & " ZEI, "
            strSql = strSql & " IKKATUZEI," 'Ver8.0.0.0
            strSql = strSql & " KARI_KMK, "
            strSql = strSql & " KASI_KMK "
            strSql = strSql & ") "
            ' Current rows are always written with DATA_KBN 0 and, further down, LOG_FL 0, which
            ' sets them apart from the log-based rows added by Insert_WF21_SIWAKE_SIR_Aka.
            strSql = strSql & "SELECT "
            'Ver8.0.0.0 ↓↓↓
            strSql = strSql & " " & 0 & " AS DATA_KBN, "
            'Ver8.0.0.0 ↑↑↑
            strSql = strSql & " SH.DATA_NO, "
            strSql = strSql & " SB.MEI_SEQ,"    'Ver6.0.0.4 2014/08/13 追加
            strSql = strSql & " SB.LINE_NO, "
            strSql = strSql & " SH.DEN_YMD, "
            strSql = strSql & " SH.DEN_NO, "
            strSql = strSql & " SH.SIRSK_CD, "
            strSql = strSql & " SH.TAX_PROC_FL, "
            ' M42_SIRSK and M28_BUKA contribute only their YAYOI_HJO and YAYOI_BMN columns,
            ' renamed to the work table's M42_ and M28_ prefixed names.
            strSql = strSql & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            strSql = strSql & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            strSql = strSql & " SH.TEKI_NM1, "
            strSql = strSql & " SH.TEKI_NM2, "
            strSql = strSql & " SH.KEIJO_FL, "
            strSql = strSql & " SH.TENSO_FL, "
            strSql = strSql & " " & 0 & " AS LOG_FL, "
            strSql = strSql & " SH.MNT_YMD, "
            strSql = strSql & " SB.DENKU_CD, "
            strSql = strSql & " DK.DENKU_RM, "
            strSql = strSql & " DK.ZEIDEN_FL, "
            strSql = strSql & " DK.GENKAKE_FL, "
            strSql = strSql & " DK.SUR_FUGO, "
            strSql = strSql & " DK.TANKA_FUGO, "
            strSql = strSql & " DK.KNG_FUGO, "
            ' The three M52_ columns come from M52_HIN only when the body line's DENKU_CD is
            ' '114'; for any other code they are '' or 0. Because M52_HIN is a LEFT JOIN, a '114'
            ' line whose HIN_CD has no M52_HIN row gets NULL in all three instead.
            strSql = strSql & " (CASE SB.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_KMK "
            strSql = strSql & "   ELSE '' "
            strSql = strSql & "  END) AS M52_KARI_KMK, "
            strSql = strSql & " (CASE SB.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_HJO_FL "
            strSql = strSql & "   ELSE 0 "
            strSql = strSql & "  END) AS M52_KARI_HJO_FL, "
            strSql = strSql & " (CASE SB.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_HJO "
            strSql = strSql & "   ELSE '' "
            strSql = strSql & "  END) AS M52_KARI_HJO, "
            strSql = strSql & " SB.KAZEI_CD, "
            strSql = strSql & " SB.ZEIRIT, "
            strSql = strSql & " SB.KIN, "
            strSql = strSql & " SB.ZEIOFF, "
            strSql = strSql & " SB.ZEI, "
            ' IKKATUZEI is chosen per line: DENKU_CD '995' takes KAIK_IKKATUZEI, '997' takes
            ' MIHA_IKKATUZEI, and every other code takes the plain IKKATUZEI column.
            strSql = strSql & " (CASE SB.DENKU_CD "                      'Ver8.0.0.0
            strSql = strSql & "   WHEN '995' THEN SB.KAIK_IKKATUZEI "    'Ver8.0.0.0
            strSql = strSql & "   WHEN '997' THEN SB.MIHA_IKKATUZEI "    'Ver8.0.0.0
            strSql = strSql & "   ELSE SB.IKKATUZEI "                    'Ver8.0.0.0
            strSql = strSql & "  END) AS IKKATUZEI, " 'Ver8.0.0.0
            ' KARI_KMK and KASI_KMK come straight from the C81_YAYOI row for the code, unlike the
            ' payment insert, which can switch them by KOZA_SYU.
            strSql = strSql & " YSM.KARI_KMK, "
            strSql = strSql & " YSM.KASI_KMK "
            strSql = strSql & "FROM "
            strSql = strSql & " D31_SIR_HD AS SH "
            ' All joins except M52_HIN are inner joins, so a body line with no matching C06_DENKU,
            ' C81_YAYOI, M42_SIRSK or M28_BUKA row is dropped from the work table without any
            ' error.
            strSql = strSql & " INNER JOIN D32_SIR_BD AS SB ON "
            strSql = strSql & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSql = strSql & "   SH.DATA_NO = SB.DATA_NO) "
            strSql = strSql & " INNER JOIN C06_DENKU AS DK ON "
            strSql = strSql & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSql = strSql & "   SB.DENKU_CD = DK.DENKU_CD) "
            strSql = strSql & " LEFT JOIN M52_HIN AS HN ON "
            strSql = strSql & "  (SB.KAISYA_CD = HN.KAISYA_CD AND "
            strSql = strSql & "   SB.HIN_CD = HN.HIN_CD) "
            strSql = strSql & " INNER JOIN C81_YAYOI AS YSM ON "
            strSql = strSql & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            strSql = strSql & "   DK.DENKU_CD = YSM.DENKU_CD) "
            strSql = strSql & " INNER JOIN M42_SIRSK AS SR ON "
            strSql = strSql & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strSql = strSql & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strSql = strSql & " INNER JOIN M28_BUKA AS BK ON "
            strSql = strSql & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            strSql = strSql & "   SH.BUKA_CD = BK.BUKA_CD) "
            strSql = strSql & "WHERE "
            ' Every optional condition below is appended with a trailing AND, and the company-code
            ' condition is appended last without one. Any new condition must therefore go before
            ' that final line, or the WHERE clause will end in a dangling AND.
            strSql = strSql & " DK.SIWAKE_FL = " & 1 & " AND "
            ' Rows whose M42_SIRSK YAYOI_HJO equals this fixed dash string are left out of the
            ' work table.
            strSql = strSql & " SR.YAYOI_HJO <> '------------------------' AND "
            '   印刷区分 
            If g_nOutKbn = genmOutKbn.Sumi Then
                ' When g_nOutKbn is Sumi, only headers with TENSO_FL 1 and KEIJO_FL 1 are taken.
                strSql = strSql & " SH.TENSO_FL = " & 1 & " AND "
                strSql = strSql & " SH.KEIJO_FL = " & 1 & " AND "
            Else
                '赤黒転記="0:あり" の場合
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    '   OR (転送フラグ=2 AND 計上フラグ=0) のレコードが対象
                    strSql = strSql & " ("
                    ' The outer parentheses keep the OR inside one term of the AND chain; without
                    ' them the second branch would bypass the date, TENKI_KBN and company
                    ' conditions. With this setting a header qualifies if KEIJO_FL is 1 and
                    ' TENSO_FL is not 1, or if TENSO_FL is 2 and KEIJO_FL is 0.
                    strSql = strSql & " ("
                    strSql = strSql & " SH.TENSO_FL <> " & 1 & " AND "
                    strSql = strSql & " SH.KEIJO_FL = " & 1 & " "
                    strSql = strSql & " ) OR ( "
                    strSql = strSql & " SH.TENSO_FL = " & 2 & " AND "
                    strSql = strSql & " SH.KEIJO_FL = " & 0 & " "
                    strSql = strSql & " )"
                    strSql = strSql & " ) AND "
                Else
                    ' Without that setting, only headers with KEIJO_FL 1 and TENSO_FL other than 1
                    ' qualify.
                    strSql = strSql & " SH.TENSO_FL <> " & 1 & " AND "
                    strSql = strSql & " SH.KEIJO_FL = " & 1 & " AND "
                End If
            End If
            '   処理区分
            If g_nSyutuKjn = 0 Then
                ' When g_nSyutuKjn is 0 the range is on DEN_YMD and each bound is optional. With
                ' only VoucherDateFrom filled, the clause gets a single >= condition and no upper
                ' bound; with both blank, no date filter is applied at all.
                If VoucherDateFrom.Trim() <> "" Then
                    ' Replace doubles any single quote so the value stays inside the SQL string
                    ' literal.
                    strSql = strSql & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim() <> "" Then
                    strSql = strSql & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                ' In any other mode only VoucherDateFrom is used: it is passed through
                ' Com06_DDto99 and compared for equality with SIME_YMD, and VoucherDateTo is
                ' ignored.
                If VoucherDateFrom.Trim() <> "" Then
                    strSql = strSql & " SH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' g_nSirTenkiKbn picks which C81_YAYOI rows apply, so one DENKU_CD can map to
            ' different KARI_KMK/KASI_KMK per TENKI_KBN.
            strSql = strSql & " YSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
            ' Example: with g_nSyutuKjn 0, only VoucherDateFrom set and g_nOutKbn Sumi, the clause
            ' reads SIWAKE_FL, dash string, TENSO_FL 1, KEIJO_FL 1, DEN_YMD >= From, TENKI_KBN and
            ' finally KAISYA_CD, each joined by AND.
            strSql = strSql & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'データセットへの取込
            ErrCode = gcnnMain.RunSql(strSql, 0)

            ' RunSql returns a Com01Err code. A primary-key error and a lock error each get their
            ' own message, and any other nonzero code gets a generic one; every message names the
            ' work table, so the caller can tell which insert failed.
            If ErrCode = Com01Def.Com01Err.PrKeyErr Then
                '主キーエラー
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(仕入))"
                Return Ret

            ElseIf ErrCode = Com01Def.Com01Err.LockErr Then
                '排他エラー
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(仕入))"
                Return Ret

            ElseIf ErrCode <> 0 Then
                '追加エラー
                PO_ErrMsg = "弥生仕訳ワーク(仕入)の追加に失敗しました。"
                Return Ret
            End If

            Ret = 0

        Catch Ex As System.Exception
            ' A StackTrace built here has the current function as frame 0, so the message ends
            ' with this module's type name and the function name under the exception text.
            Dim oStkTr As New System.Diagnostics.StackTrace()
            Dim oStkFr As System.Diagnostics.StackFrame = oStkTr.GetFrame(0)
            PO_ErrMsg = Ex.Message &
                vbNewLine & vbNewLine &
                oStkFr.GetMethod.ReflectedType.ToString & vbNewLine &
                oStkFr.GetMethod.Name
        End Try

        ' Reached with 0 after success or with -255 after an exception.
        Return Ret
    End Function
#End Region

#Region " ワーク追加（仕入赤字・取消データ）関数 "
    '''=====================================================================
    '''過去データ削除のフラグが立っているデータを抜いて、弥生仕訳ワーク（仕入）に
    '''赤字・取消データを追加する
    '''=====================================================================
    Private Function Insert_WF21_SIWAKE_SIR_Aka(ByVal PI_DataNo As Integer,
                                                 ByVal PI_MntYmd As String,
                                                 ByVal PI_DataKbn As enmDataKbn,
                                                 ByRef PO_ErrMsg As String,
                                                 Optional ByVal PI_MntYmd_Del As String = "") As Integer
        ' Copies one logged purchase snapshot, picked by PI_DataNo and PI_MntYmd, into
        ' WF21_SIWAKE_SIR, tagging it with PI_DataKbn. PI_MntYmd_Del is read only when PI_DataKbn
        ' is Rireki_Del. Its return value and PO_ErrMsg follow the same rules as
        ' Insert_WF21_SIWAKE_SIR_Kuro.
        Dim Ret As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Try
            PO_ErrMsg = ""

            ' SQL作成
            Dim strSql As String = ""

            ' Same column list and order as the current-data insert, so both functions fill the
            ' work table with rows of one shape.
            strSql = strSql & "INSERT INTO WF21_SIWAKE_SIR ("
            strSql = strSql & " DATA_KBN, "
            strSql = strSql & " DATA_NO, "
            strSql = strSql & " MEI_SEQ,"       'Ver6.0.0.4 2014/08/13 追加
            strSql = strSql & " LINE_NO, "
            strSql = strSql & " DEN_YMD, "
            strSql = strSql & " DEN_NO, "
            strSql = strSql & " SIRSK_CD, "
            strSql = strSql & " TAX_PROC_FL, "
            strSql = strSql & " M42_YAYOI_HJO, "
            strSql = strSql & " M28_YAYOI_BMN, "
            strSql = strSql & " TEKI_NM1, "
            strSql = strSql & " TEKI_NM2, "
            strSql = strSql & " KEIJO_FL, "
            strSql = strSql & " TENSO_FL, "
            strSql = strSql & " LOG_FL, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " DENKU_CD, "
            strSql = strSql & " DENKU_RM, "
            strSql = strSql & " ZEIDEN_FL, "
            strSql = strSql & " GENKAKE_FL, "
            strSql = strSql & " SUR_FUGO, "
            strSql = strSql & " TANKA_FUGO, "
            strSql = strSql & " KNG_FUGO, "
            strSql = strSql & " M52_KARI_KMK, "
            strSql = strSql & " M52_KARI_HJO_FL, "
            strSql = strSql & " M52_KARI_HJO, "
            strSql = strSql & " KAZEI_CD, "
            strSql = strSql & " ZEIRIT, "
            strSql = strSql & " KIN, "
            strSql = strSql & " ZEIOFF, "
            strSql = strSql & " ZEI, "
            strSql = strSql & " IKKATUZEI," 'Ver8.0.0.0
            strSql = strSql & " KARI_KMK, "
            strSql = strSql & " KASI_KMK "
            strSql = strSql & ") "
            strSql = strSql & "SELECT "
            ' The enum is concatenated into the SQL as its numeric value, so each log-based batch
            ' carries the DATA_KBN the caller passed.
            strSql = strSql & " " & PI_DataKbn & " AS DATA_KBN, "
            strSql = strSql & " SHL.DATA_NO, "
            strSql = strSql & " SBL.MEI_SEQ,"    'Ver6.0.0.4 2014/08/13 追加
            strSql = strSql & " SBL.LINE_NO, "
            strSql = strSql & " SHL.DEN_YMD, "
            strSql = strSql & " SHL.DEN_NO, "
            strSql = strSql & " SHL.SIRSK_CD, "
            strSql = strSql & " SHL.TAX_PROC_FL, "
            strSql = strSql & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            strSql = strSql & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            strSql = strSql & " SHL.TEKI_NM1, "
            strSql = strSql & " SHL.TEKI_NM2, "
            strSql = strSql & " SHL.KEIJO_FL, "
            ' For Rireki_Del these three values are not copied from the log header: TENSO_FL
            ' becomes 2, LOG_FL becomes 4 and MNT_YMD takes PI_MntYmd_Del. For any other kind, all
            ' three come from the log header as stored.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                strSql = strSql & " " & 2 & " AS TENSO_FL, "
                strSql = strSql & " " & 4 & " AS LOG_FL, "
                strSql = strSql & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                strSql = strSql & " SHL.TENSO_FL, "
                strSql = strSql & " SHL.LOG_FL, "
                strSql = strSql & " SHL.MNT_YMD, "
            End If
            strSql = strSql & " SBL.DENKU_CD, "
            strSql = strSql & " DK.DENKU_RM, "
            strSql = strSql & " DK.ZEIDEN_FL, "
            strSql = strSql & " DK.GENKAKE_FL, "
            strSql = strSql & " DK.SUR_FUGO, "
            strSql = strSql & " DK.TANKA_FUGO, "
            strSql = strSql & " DK.KNG_FUGO, "
            strSql = strSql & " (CASE SBL.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_KMK "
            strSql = strSql & "   ELSE '' "
            strSql = strSql & "  END) AS M52_KARI_KMK, "
            strSql = strSql & " (CASE SBL.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_HJO_FL "
            strSql = strSql & "   ELSE 0 "
            strSql = strSql & "  END) AS M52_KARI_HJO_FL, "
            strSql = strSql & " (CASE SBL.DENKU_CD "
            strSql = strSql & "   WHEN '114' THEN HN.YAYOI_KARI_HJO "
            strSql = strSql & "   ELSE '' "
            strSql = strSql & "  END) AS M52_KARI_HJO, "
            strSql = strSql & " SBL.KAZEI_CD, "
            strSql = strSql & " SBL.ZEIRIT, "
            strSql = strSql & " SBL.KIN, "
            strSql = strSql & " SBL.ZEIOFF, "
            strSql = strSql & " SBL.ZEI, "
            strSql = strSql & " (CASE SBL.DENKU_CD "                     'Ver8.0.0.0
            strSql = strSql & "   WHEN '995' THEN SBL.KAIK_IKKATUZEI "   'Ver8.0.0.0
            strSql = strSql & "   WHEN '997' THEN SBL.MIHA_IKKATUZEI "   'Ver8.0.0.0
            strSql = strSql & "   ELSE SBL.IKKATUZEI "                   'Ver8.0.0.0
            strSql = strSql & "  END) AS IKKATUZEI, " 'Ver8.0.0.0
            strSql = strSql & " YSM.KARI_KMK, "
            strSql = strSql & " YSM.KASI_KMK "
            strSql = strSql & "FROM "
            ' Reads from the log copies of the purchase header and body rather than from
            ' D31_SIR_HD and D32_SIR_BD.
            strSql = strSql & " DR31_SIR_HD_LOG AS SHL "
            strSql = strSql & " INNER JOIN DR32_SIR_BD_LOG AS SBL ON "
            strSql = strSql & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSql = strSql & "   SHL.DATA_NO = SBL.DATA_NO AND "
            '   V5.30.0.0　2012/05/12
            strSql = strSql & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            strSql = strSql & " INNER JOIN C06_DENKU AS DK ON "
            strSql = strSql & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSql = strSql & "   SBL.DENKU_CD = DK.DENKU_CD) "
            strSql = strSql & " LEFT JOIN M52_HIN AS HN ON "
            strSql = strSql & "  (SBL.KAISYA_CD = HN.KAISYA_CD AND "
            strSql = strSql & "   SBL.HIN_CD = HN.HIN_CD) "
            strSql = strSql & " INNER JOIN C81_YAYOI AS YSM ON "
            strSql = strSql & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            strSql = strSql & "   DK.DENKU_CD = YSM.DENKU_CD) "
            strSql = strSql & " INNER JOIN M42_SIRSK AS SR ON "
            strSql = strSql & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strSql = strSql & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            strSql = strSql & " INNER JOIN M28_BUKA AS BK ON "
            strSql = strSql & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSql = strSql & "   SHL.BUKA_CD = BK.BUKA_CD) "
            ' Unlike the current-data insert, there is no TENSO_FL/KEIJO_FL, date or dash-string
            ' filter here; the row set is fixed by data number and maintenance date alone.
            strSql = strSql & "WHERE "
            strSql = strSql & " DK.SIWAKE_FL = " & 1 & " AND "
            strSql = strSql & " SHL.DATA_NO = " & PI_DataNo & " AND "
            ' Together with DATA_NO, this restricts the copy to the header and body rows whose
            ' MNT_YMD equals PI_MntYmd.
            strSql = strSql & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSql = strSql & " YSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
            strSql = strSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'データセットへの取込
            ErrCode = gcnnMain.RunSql(strSql, 0)

            ' Same three-way error mapping as the current-data insert.
            If ErrCode = Com01Def.Com01Err.PrKeyErr Then
                '主キーエラー
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(仕入))"
                Return Ret

            ElseIf ErrCode = Com01Def.Com01Err.LockErr Then
                '排他エラー
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(仕入))"
                Return Ret

            ElseIf ErrCode <> 0 Then
                '追加エラー
                PO_ErrMsg = "弥生仕訳ワーク(仕入)の追加に失敗しました。"
                Return Ret
            End If

            Ret = 0

        Catch Ex As System.Exception
            Dim oStkTr As New System.Diagnostics.StackTrace()
            Dim oStkFr As System.Diagnostics.StackFrame = oStkTr.GetFrame(0)
            PO_ErrMsg = Ex.Message &
                vbNewLine & vbNewLine &
                oStkFr.GetMethod.ReflectedType.ToString & vbNewLine &
                oStkFr.GetMethod.Name
        End Try

        ' Returns -255 unless the statement ran without error.
        Return Ret
    End Function
#End Region

#Region " ワーク追加（支払）（黒字のみ）関数 "
    '''=====================================================================
    '''過去データ削除のフラグが立っているデータを抜いて、弥生仕訳ワーク（支払）に
    '''黒字のデータを追加する
    '''=====================================================================
    Private Function Insert_WF21_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Copies current payment lines, with DATA_KBN 0 and LOG_FL 0, into WF21_SIWAKE_SHA. It
        ' applies the same g_nOutKbn, date, TENKI_KBN and company filters as the purchase version,
        ' but checks no KEIJO_FL.
        Dim Ret As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Try
            PO_ErrMsg = ""

            ' SQL作成
            Dim strSql As String = ""

            ' Compared with the purchase work table, this list lacks TAX_PROC_FL, KEIJO_FL,
            ' KAZEI_CD, ZEIRIT and the SUR/TANKA columns, and adds M24_YAYOI_HJO, TEG_NO, TEG_YMD
            ' and MIHA_KIN; the SELECT below must keep this order.
            strSql = strSql & "INSERT INTO WF21_SIWAKE_SHA ("
            'Ver8.0.0.0 ↓↓↓
            strSql = strSql & " DATA_KBN, "
            'Ver8.0.0.0 ↑↑↑
            strSql = strSql & " DATA_NO, "
            strSql = strSql & " MEI_SEQ,"       'Ver6.0.0.4 2014/08/13 追加
            strSql = strSql & " LINE_NO, "
            strSql = strSql & " DEN_YMD, "
            strSql = strSql & " DEN_NO, "
            strSql = strSql & " SIRSK_CD, "
            strSql = strSql & " M42_YAYOI_HJO, "
            strSql = strSql & " M28_YAYOI_BMN, "
            strSql = strSql & " TEKI_NM1, "
            strSql = strSql & " TEKI_NM2, "
            strSql = strSql & " TENSO_FL, "
            strSql = strSql & " LOG_FL, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " DENKU_CD, "
            strSql = strSql & " DENKU_RM, "
            strSql = strSql & " KNG_FUGO, "
            strSql = strSql & " M24_YAYOI_HJO, "
            strSql = strSql & " TEG_NO, "
            strSql = strSql & " TEG_YMD, "
            strSql = strSql & " KIN, "
            strSql = strSql & " ZEIOFF, "
            strSql = strSql & " ZEI, "
            strSql = strSql & " MIHA_KIN, "
            strSql = strSql & " KARI_KMK, "
            strSql = strSql & " KASI_KMK "
            strSql = strSql & ") "
            strSql = strSql & "SELECT "
            'Ver8.0.0.0 ↓↓↓
            strSql = strSql & " " & 0 & " AS DATA_KBN, "
            'Ver8.0.0.0 ↑↑↑
            strSql = strSql & " SH.DATA_NO, "
            strSql = strSql & " SB.MEI_SEQ,"
            strSql = strSql & " SB.LINE_NO, "
            strSql = strSql & " SH.DEN_YMD, "
            strSql = strSql & " SH.DEN_NO, "
            strSql = strSql & " SH.SIRSK_CD, "
            strSql = strSql & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "
            strSql = strSql & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            strSql = strSql & " SH.TEKI_NM1, "
            strSql = strSql & " SH.TEKI_NM2, "
            strSql = strSql & " SH.TENSO_FL, "
            strSql = strSql & " " & 0 & " AS LOG_FL, "
            strSql = strSql & " SH.MNT_YMD, "
            strSql = strSql & " SB.DENKU_CD, "
            strSql = strSql & " DK.DENKU_RM, "
            strSql = strSql & " DK.KNG_FUGO, "
            ' M24_KOZA is a LEFT JOIN, so a line with no matching M24_KOZA row still gets in, and
            ' ISNULL turns the missing YAYOI_HJO into ''.
            strSql = strSql & " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            strSql = strSql & " SB.TEG_NO, "
            strSql = strSql & " SB.TEG_YMD, "
            strSql = strSql & " SB.KIN, "
            strSql = strSql & " SB.ZEIOFF, "
            strSql = strSql & " SB.ZEI, "
            strSql = strSql & " SB.MIHA_KIN, "
            ' When the C81_YAYOI row's KARI_BUN_FL is 1, KARI_KMK depends on KOZA_SYU: 2 gives
            ' KARI_BUN_KMK1, 1 gives KARI_BUN_KMK2, and any other value, including NULL from a
            ' missing M24_KOZA row, falls back to KARI_KMK. For example, KOZA_SYU 1 under
            ' KARI_BUN_FL 1 yields KARI_BUN_KMK2.
            strSql = strSql & " CASE YSM.KARI_BUN_FL "
            strSql = strSql & "  WHEN 1 THEN "
            strSql = strSql & "   CASE KZ.KOZA_SYU "
            strSql = strSql & "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "
            strSql = strSql & "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "
            strSql = strSql & "    ELSE YSM.KARI_KMK "
            strSql = strSql & "   END "
            strSql = strSql & "  ELSE YSM.KARI_KMK "
            strSql = strSql & " END AS KARI_KMK, "
            ' KASI_KMK follows the same rule with KASI_BUN_FL and the KASI_BUN_KMK columns. The
            ' two flags are checked independently, so one side can switch while the other keeps
            ' its default.
            strSql = strSql & " CASE YSM.KASI_BUN_FL "
            strSql = strSql & "  WHEN 1 THEN "
            strSql = strSql & "   CASE KZ.KOZA_SYU "
            strSql = strSql & "    WHEN " & 2 & " THEN YSM.KASI_BUN_KMK1 "
            strSql = strSql & "    WHEN " & 1 & " THEN YSM.KASI_BUN_KMK2 "
            strSql = strSql & "    ELSE YSM.KASI_KMK "
            strSql = strSql & "   END "
            strSql = strSql & "  ELSE YSM.KASI_KMK "
            strSql = strSql & " END AS KASI_KMK "
            strSql = strSql & "FROM "
            strSql = strSql & " D81_SHA_HD AS SH "
            strSql = strSql & " INNER JOIN D82_SHA_BD AS SB ON "
            strSql = strSql & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSql = strSql & "   SH.DATA_NO = SB.DATA_NO) "
            strSql = strSql & " INNER JOIN C06_DENKU AS DK ON "
            strSql = strSql & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSql = strSql & "   SB.DENKU_CD = DK.DENKU_CD) "
            strSql = strSql & " INNER JOIN C81_YAYOI AS YSM ON "
            strSql = strSql & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            strSql = strSql & "   DK.DENKU_CD = YSM.DENKU_CD) "
            strSql = strSql & " INNER JOIN M42_SIRSK AS SR ON "
            strSql = strSql & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strSql = strSql & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strSql = strSql & " INNER JOIN M28_BUKA AS BK ON "
            strSql = strSql & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            strSql = strSql & "   SH.BUKA_CD = BK.BUKA_CD) "
            ' Being a LEFT JOIN, M24_KOZA never removes lines from the result, unlike the inner
            ' joins above it.
            strSql = strSql & " LEFT JOIN M24_KOZA AS KZ ON "
            strSql = strSql & "  (SB.KAISYA_CD = KZ.KAISYA_CD AND "
            strSql = strSql & "   SB.KOZA_CD = KZ.KOZA_CD) "
            strSql = strSql & "WHERE "
            strSql = strSql & " DK.SIWAKE_FL = " & 1 & " AND "
            ' Same dash-string exclusion as in the purchase insert.
            strSql = strSql & " SR.YAYOI_HJO <> '------------------------' AND "
            '   印刷区分 
            If g_nOutKbn = genmOutKbn.Sumi Then
                ' Only TENSO_FL is checked here: Sumi takes headers with TENSO_FL 1, otherwise all
                ' others. FK01.gunyAKAKUROTENKI_KBN plays no part in this function.
                strSql = strSql & " SH.TENSO_FL = " & 1 & " AND "
            Else
                strSql = strSql & " SH.TENSO_FL <> " & 1 & " AND "
            End If
            '   処理区分
            If g_nSyutuKjn = 0 Then
                If VoucherDateFrom.Trim() <> "" Then
                    strSql = strSql & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim() <> "" Then
                    strSql = strSql & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                ' As in the purchase insert, this mode uses only VoucherDateFrom, converted by
                ' Com06_DDto99, compared against SIME_YMD.
                If VoucherDateFrom.Trim() <> "" Then
                    strSql = strSql & " SH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' Uses g_nShaTenkiKbn rather than g_nSirTenkiKbn to pick the C81_YAYOI rows.
            strSql = strSql & " YSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
            strSql = strSql & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'データセットへの取込
            ErrCode = gcnnMain.RunSql(strSql, 0)

            ' Same three-way error mapping, naming the payment work table.
            If ErrCode = Com01Def.Com01Err.PrKeyErr Then
                '主キーエラー
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(支払))"
                Return Ret

            ElseIf ErrCode = Com01Def.Com01Err.LockErr Then
                '排他エラー
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                            "(弥生仕訳ワーク(支払))"
                Return Ret

            ElseIf ErrCode <> 0 Then
                '追加エラー
                PO_ErrMsg = "弥生仕訳ワーク(支払)の追加に失敗しました。"
                Return Ret
            End If

            Ret = 0

        Catch Ex As System.Exception
            ' Frame 0 is this function, so its name is what the message reports.
            Dim oStkTr As New System.Diagnostics.StackTrace()
            Dim oStkFr As System.Diagnostics.StackFrame = oStkTr.GetFrame(0)
            PO_ErrMsg = Ex.Message &
                vbNewLine & vbNewLine &
                oStkFr.GetMethod.ReflectedType.ToString & vbNewLine &
                oStkFr.GetMethod.Name
        End Try

        ' 0 only when the statement ran cleanly, otherwise -255.
        Return Ret
    End Function
#End Region

End Module
