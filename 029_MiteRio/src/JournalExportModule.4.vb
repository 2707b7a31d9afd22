' Builds and runs single INSERT ... SELECT statements that copy slip lines into the journal work
' tables WF21_SIWAKE_URI (sales) and WF21_SIWAKE_NYK (receipts). The two _Aka functions copy one
' slip revision from the history log tables, chosen by data number and MNT_YMD. The _Kuro function
' copies current receipt slips chosen by the module-level filters g_nOutKbn, g_nSyutuKjn and
' VoucherDateFrom/VoucherDateTo. Each statement joins the slip-type, posting-account, customer and
' department masters, and keeps only slip types with SIWAKE_FL = 1 and the posting class held in
' g_nUriTenkiKbn or g_nNykTenkiKbn. All three read FK01.gstrKaiCd and FK01.gcnnMain when called,
' and report results through a 0/-255 return value and PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '出帳の条件にて、どちらの日付項目を条件にするか？

    ''' <summary>
    ''' 弥生仕訳ワーク(売上)Tableのインサートを行う関数(スタック用の赤データの登録用)
    ''' </summary>
    ''' <param name="PI_DataNo">(INPUT)データNO</param>
    ''' <param name="PI_MntYmd">(INPUT)更新日時</param>
    ''' <param name="PI_DataKbn">(INPUT)データ区分</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ=「""」の場合 正常終了)</param>
    ''' <returns>0=正常 -255=異常</returns>
    Private Function Insert_WF21_SIWAKE_URI_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn,
                                                ByRef PO_ErrMsg As String, Optional ByVal PI_MntYmd_Del As String = "") As Integer
        ' Starts at failure, so every Exit Try branch and every exception returns -255; only
        ' reaching the end of the Try block sets 0.
        Dim nRtn As Integer = -255              'メソッドの戻り値

        Try
            '初期処理
            PO_ErrMsg = ""                                                              'エラーメッセージ

            Dim eErr As Com01Def.Com01Err                                    'SQL実行結果
            Dim sSql As String = ""                                                     'SQL文

            '弥生仕訳ワーク(売上)の追加(赤データ)
            sSql &= "INSERT INTO WF21_SIWAKE_URI ("
            ' INSERT ... SELECT maps columns by position, not by name, so each column added here
            ' must go at the same position in the SELECT list below.
            sSql &= " DATA_KBN, "
            sSql &= " DATA_NO, "
            sSql &= " MEI_SEQ,"
            sSql &= " LINE_NO, "
            sSql &= " DEN_YMD, "
            sSql &= " DEN_NO, "
            sSql &= " TOKSK_CD, "
            sSql &= " TAX_PROC_FL, "
            sSql &= " M32_YAYOI_HJO, "
            sSql &= " M28_YAYOI_BMN, "
            sSql &= " TEKI_NM1, "
            sSql &= " TEKI_NM2, "
            sSql &= " KEIJO_FL, "
            sSql &= " TENSO_FL, "
            sSql &= " LOG_FL, "
            sSql &= " MNT_YMD, "
            sSql &= " DENKU_CD, "
            sSql &= " DENKU_RM, "
            sSql &= " ZEIDEN_FL, "
            sSql &= " GENKAKE_FL, "
            sSql &= " SUR_FUGO, "
            sSql &= " TANKA_FUGO, "
            sSql &= " KNG_FUGO, "
            sSql &= " KAZEI_CD, "
            sSql &= " ZEIRIT, "
            sSql &= " KIN, "
            sSql &= " ZEIOFF, "
            sSql &= " ZEI, "
            sSql &= " IKKATUZEI,"
            sSql &= " KARI_KMK, "
            sSql &= " KASI_KMK "
            sSql &= ") "
            sSql &= "SELECT "
            ' DATA_KBN comes from the caller's enum as its integer value, not from the source row,
            ' so every row inserted by one call carries the same class.
            sSql &= " " & CInt(PI_DataKbn) & " AS DATA_KBN, "
            sSql &= " UHL.DATA_NO, "
            sSql &= " UBL.MEI_SEQ,"
            sSql &= " UBL.LINE_NO, "
            sSql &= " UHL.DEN_YMD, "
            sSql &= " UHL.DEN_NO, "
            sSql &= " UHL.TOKSK_CD, "
            sSql &= " UHL.TAX_PROC_FL, "
            sSql &= " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            sSql &= " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            sSql &= " UHL.TEKI_NM1, "
            sSql &= " UHL.TEKI_NM2, "
            sSql &= " UHL.KEIJO_FL, "
            ' For Rireki_Del, TENSO_FL, LOG_FL and MNT_YMD are written as the constants 2 and 4
            ' and the caller's PI_MntYmd_Del instead of the log header's own values. If
            ' PI_MntYmd_Del is left at its default, MNT_YMD is written as an empty string.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                sSql &= " " & 2 & " AS TENSO_FL, "
                sSql &= " " & 4 & " AS LOG_FL, "
                ' Doubling single quotes keeps the value inside the SQL string literal; the same
                ' is done for every string concatenated below.
                sSql &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                sSql &= " UHL.TENSO_FL, "
                sSql &= " UHL.LOG_FL, "
                sSql &= " UHL.MNT_YMD, "
            End If
            sSql &= " UBL.DENKU_CD, "
            sSql &= " DK.DENKU_RM, "
            sSql &= " DK.ZEIDEN_FL, "
            sSql &= " DK.GENKAKE_FL, "
            sSql &= " DK.SUR_FUGO, "
            sSql &= " DK.TANKA_FUGO, "
            sSql &= " DK.KNG_FUGO, "
            sSql &= " UBL.KAZEI_CD, "
            sSql &= " UBL.ZEIRIT, "
            sSql &= " UBL.KIN, "
            sSql &= " UBL.ZEIOFF, "
            sSql &= " UBL.ZEI, "
            sSql &= " UBL.IKKATUZEI, "
            sSql &= " YSM.KARI_KMK, "
            sSql &= " YSM.KASI_KMK "
            sSql &= "FROM "
            ' Header and body logs are joined on MNT_YMD as well as data number, so only body
            ' lines saved with the same revision as the header are picked up.
            sSql &= " DR11_URI_HD_LOG AS UHL "
            sSql &= " INNER JOIN DR12_URI_BD_LOG AS UBL ON "
            sSql &= "  (UHL.KAISYA_CD = UBL.KAISYA_CD AND "
            sSql &= "   UHL.DATA_NO = UBL.DATA_NO AND "
            sSql &= "   UHL.MNT_YMD = UBL.MNT_YMD) "
            ' All master joins are INNER, so a line whose slip type has no posting-account row, or
            ' whose customer or department is missing from its master, is dropped without any
            ' error.
            sSql &= " INNER JOIN C06_DENKU AS DK ON "
            sSql &= "  (UBL.KAISYA_CD = DK.KAISYA_CD AND "
            sSql &= "   UBL.DENKU_CD = DK.DENKU_CD) "
            sSql &= " INNER JOIN C81_YAYOI AS YSM ON "
            sSql &= "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            sSql &= "   DK.DENKU_CD = YSM.DENKU_CD) "
            sSql &= " INNER JOIN M32_TOKSK AS TK ON "
            sSql &= "  (UHL.KAISYA_CD = TK.KAISYA_CD AND "
            sSql &= "   UHL.TOKSK_CD = TK.TOKSK_CD) "
            sSql &= " INNER JOIN M28_BUKA AS BK ON "
            sSql &= "  (UHL.KAISYA_CD = BK.KAISYA_CD AND "
            sSql &= "   UHL.BUKA_CD = BK.BUKA_CD) "
            sSql &= "WHERE "
            ' Only slip types flagged for journal output produce rows; any other slip type is
            ' skipped even if it matched the joins.
            sSql &= " DK.SIWAKE_FL = " & 1 & " AND "
            ' PI_DataNo is an Integer, so it is concatenated without quotes; PI_DataNo and
            ' PI_MntYmd together select one saved revision of the slip.
            sSql &= " UHL.DATA_NO = " & PI_DataNo & " AND "
            sSql &= " UHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' The posting class is read from module state at call time, so it must already hold
            ' the sales value when this runs.
            sSql &= " YSM.TENKI_KBN = " & CInt(g_nUriTenkiKbn) & " AND "
            sSql &= " UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            eErr = FK01.gcnnMain.RunSql(sSql, 0)
            ' Key conflicts and lock errors get messages naming the sales work table; any other
            ' non-Ok result gets a generic message. Ok falls through to set the success value.
            Select Case eErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(売上))"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(売上))"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の追加に失敗しました。"
                    Exit Try
            End Select

            'INSERT文が正常に実行された場合-----STR
            nRtn = 0                                                                    '正常終了
            '-----------------------------------END

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As StackFrame = (New StackTrace).GetFrame(0)                         'スタックフレームオブジェクト
            ' GetFrame(0) of a new StackTrace is this function itself, so the message ends with
            ' this module's type name and this function's name. nRtn stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                      st.GetMethod.ReflectedType.ToString & vbCrLf &
                                      st.GetMethod.Name

        End Try

        ' The caller should check this value or PO_ErrMsg; a nonzero return always comes with a
        ' message set.
        Return (nRtn)
    End Function

    ''' <summary>
    ''' 弥生仕訳ワーク(入金)Tableのインサートを行う関数(スタック用の黒データの登録用)
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ=「""」の場合 正常終了)</param>
    ''' <returns>0=正常 -255=異常</returns>
    Private Function Insert_WF21_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Starts at failure, so only a completed INSERT changes the result to 0.
        Dim nRtn As Integer = -255                  'メソッドの戻り値

        Try
            '初期処理
            PO_ErrMsg = ""                          'エラーメッセージ

            Dim eErr As Com01Def.Com01Err                'SQL実行結果
            Dim sSql As String = ""                                 'SQL文

            '弥生仕訳ワーク(入金)の追加(黒データ)
            sSql &= "INSERT INTO WF21_SIWAKE_NYK ("
            ' The receipt work table has no tax-processing or posting flags, but it has
            ' bank-account subaccount and bill number/date columns. The SELECT list must keep this
            ' same order.
            sSql &= " DATA_KBN, "
            sSql &= " DATA_NO, "
            sSql &= " MEI_SEQ,"
            sSql &= " LINE_NO, "
            sSql &= " DEN_YMD, "
            sSql &= " DEN_NO, "
            sSql &= " TOKSK_CD, "
            sSql &= " M32_YAYOI_HJO, "
            sSql &= " M28_YAYOI_BMN, "
            sSql &= " TEKI_NM1, "
            sSql &= " TEKI_NM2, "
            sSql &= " TENSO_FL, "
            sSql &= " LOG_FL, "
            sSql &= " MNT_YMD, "
            sSql &= " DENKU_CD, "
            sSql &= " DENKU_RM, "
            sSql &= " KNG_FUGO, "
            sSql &= " M24_YAYOI_HJO, "
            sSql &= " TEG_NO, "
            sSql &= " TEG_YMD, "
            sSql &= " KIN, "
            sSql &= " ZEIOFF, "
            sSql &= " ZEI, "
            sSql &= " KARI_KMK, "
            sSql &= " KASI_KMK "
            sSql &= ") "
            sSql &= "SELECT "
            ' Rows from the current tables always get DATA_KBN 0 and LOG_FL 0, unlike the _Aka
            ' functions, which take the class from the caller and the flags from the log.
            sSql &= " " & 0 & " AS DATA_KBN, "
            sSql &= " NH.DATA_NO, "
            sSql &= " NB.MEI_SEQ,"
            sSql &= " NB.LINE_NO, "
            sSql &= " NH.DEN_YMD, "
            sSql &= " NH.DEN_NO, "
            sSql &= " NH.TOKSK_CD, "
            sSql &= " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            sSql &= " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            sSql &= " NH.TEKI_NM1, "
            sSql &= " NH.TEKI_NM2, "
            sSql &= " NH.TENSO_FL, "
            sSql &= " " & 0 & " AS LOG_FL, "
            sSql &= " NH.MNT_YMD, "
            sSql &= " NB.DENKU_CD, "
            sSql &= " DK.DENKU_RM, "
            sSql &= " DK.KNG_FUGO, "
            ' M24_KOZA is LEFT JOINed, so a line with no matching account still produces a row,
            ' and ISNULL turns its missing subaccount into an empty string.
            sSql &= " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            sSql &= " NB.TEG_NO, "
            sSql &= " NB.TEG_YMD, "
            sSql &= " NB.KIN, "
            sSql &= " NB.ZEIOFF, "
            sSql &= " NB.ZEI, "
            ' When KARI_BUN_FL is 1, the debit account depends on the account type: KOZA_SYU 2
            ' gives KARI_BUN_KMK1, KOZA_SYU 1 gives KARI_BUN_KMK2, and anything else, including
            ' NULL from an unmatched account, gives KARI_KMK. Example: flag 1 with type 2 gives
            ' KMK1; flag 0 always gives KARI_KMK.
            sSql &= " CASE YSM.KARI_BUN_FL "
            sSql &= "  WHEN 1 THEN "
            sSql &= "   CASE KZ.KOZA_SYU "
            sSql &= "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "
            sSql &= "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "
            sSql &= "    ELSE YSM.KARI_KMK "
            sSql &= "   END "
            sSql &= "  ELSE YSM.KARI_KMK "
            sSql &= " END AS KARI_KMK, "
            sSql &= " YSM.KASI_KMK "
            sSql &= "FROM "
            ' Current header and body are joined on company and data number only, because the
            ' current tables hold one version of each slip.
            sSql &= " D71_NYUKN_HD AS NH "
            sSql &= " INNER JOIN D72_NYUKN_BD AS NB ON "
            sSql &= "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            sSql &= "   NH.DATA_NO = NB.DATA_NO) "
            sSql &= " INNER JOIN C06_DENKU AS DK ON "
            sSql &= "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            sSql &= "   NB.DENKU_CD = DK.DENKU_CD) "
            sSql &= " INNER JOIN C81_YAYOI AS YSM ON "
            sSql &= "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            sSql &= "   DK.DENKU_CD = YSM.DENKU_CD) "
            sSql &= " INNER JOIN M32_TOKSK AS TK ON "
            sSql &= "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            sSql &= "   NH.TOKSK_CD = TK.TOKSK_CD) "
            sSql &= " INNER JOIN M28_BUKA AS BK ON "
            sSql &= "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            sSql &= "   NH.BUKA_CD = BK.BUKA_CD) "
            sSql &= " LEFT JOIN M24_KOZA AS KZ ON "
            sSql &= "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            sSql &= "   NB.KOZA_CD = KZ.KOZA_CD) "
            sSql &= "WHERE "
            sSql &= " DK.SIWAKE_FL = " & 1 & " AND "
            ' Customers whose subaccount equals this fixed dash literal are left out of the
            ' receipt export.
            sSql &= " TK.YAYOI_HJO <> '------------------------' AND "
            ' Sumi selects only slips with TENSO_FL = 1. Any other output class selects slips
            ' whose TENSO_FL is not 1. In SQL, a NULL TENSO_FL matches neither condition.
            If g_nOutKbn = genmOutKbn.Sumi Then
                sSql &= " NH.TENSO_FL = " & 1 & " AND "
            Else
                sSql &= " NH.TENSO_FL <> " & 1 & " AND "
            End If
            ' In slip-date mode each bound is optional, and both blank means no date filter.
            ' Otherwise VoucherDateFrom alone sets an exact closing-date match through
            ' Com06.Com06_DDto99, and VoucherDateTo is ignored.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                If VoucherDateFrom.Trim() <> "" Then
                    ' Every optional condition ends with AND, so the company-code condition, which
                    ' has no trailing AND, must stay last.
                    sSql &= " NH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim() <> "" Then
                    sSql &= " NH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            ElseIf VoucherDateFrom.Trim() <> "" Then
                sSql &= " NH.SIME_YMD = '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
            End If
            ' Uses the receipt posting class, not the sales one, when matching rows in C81_YAYOI.
            sSql &= " YSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "
            sSql &= " NH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' The whole filtered set is inserted in one statement, so a key conflict on any row
            ' reports failure for the whole call.
            eErr = FK01.gcnnMain.RunSql(sSql, 0)
            ' Result handling matches the sales function, but the messages name the receipt work
            ' table.
            Select Case eErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(入金))"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(入金))"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の追加に失敗しました。"
                    Exit Try
            End Select

            'INSERT文が正常に実行された場合-----STR
            nRtn = 0                                'メソッドの戻り値
            '-----------------------------------END

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As StackFrame = (New StackTrace).GetFrame(0)     'スタックフレームオブジェクト

            ' The message is built from the exception text plus this function's own type and name,
            ' from frame 0; nRtn stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                      st.GetMethod.ReflectedType.ToString & vbCrLf &
                                      st.GetMethod.Name

        End Try

        ' Callers stacking black and red data should stop on a nonzero result, since nothing is
        ' inserted when this fails.
        Return (nRtn)
    End Function

    ''' <summary>
    ''' 弥生仕訳ワーク(入金)Tableのインサートを行う関数(スタック用の赤データの登録用)
    ''' </summary>
    ''' <param name="PI_DataNo">(INPUT)データNO</param>
    ''' <param name="PI_MntYmd">(INPUT)更新日時</param>
    ''' <param name="PI_DataKbn">(INPUT)データ区分</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ=「""」の場合 正常終了)</param>
    ''' <returns>0=正常 -255=異常</returns>
    Private Function Insert_WF21_SIWAKE_NYK_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn,
                                                ByRef PO_ErrMsg As String, Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' Starts at failure, so a lock, a key conflict or an exception leaves -255.
        Dim nRtn As Integer = -255                  'メソッドの戻り値

        Try
            '初期処理
            PO_ErrMsg = ""                          'エラーメッセージ

            Dim eErr As Com01Def.Com01Err                'SQL実行結果
            Dim sSql As String = ""                                 'SQL文

            '弥生仕訳ワーク(入金)の追加(赤データ)
            sSql &= "INSERT INTO WF21_SIWAKE_NYK ("
            ' Same column order as the black-data receipt insert, so both kinds of rows share one
            ' layout in WF21_SIWAKE_NYK.
            sSql &= " DATA_KBN, "
            sSql &= " DATA_NO, "
            sSql &= " MEI_SEQ,"
            sSql &= " LINE_NO, "
            sSql &= " DEN_YMD, "
            sSql &= " DEN_NO, "
            sSql &= " TOKSK_CD, "
            sSql &= " M32_YAYOI_HJO, "
            sSql &= " M28_YAYOI_BMN, "
            sSql &= " TEKI_NM1, "
            sSql &= " TEKI_NM2, "
            sSql &= " TENSO_FL, "
            sSql &= " LOG_FL, "
            sSql &= " MNT_YMD, "
            sSql &= " DENKU_CD, "
            sSql &= " DENKU_RM, "
            sSql &= " KNG_FUGO, "
            sSql &= " M24_YAYOI_HJO, "
            sSql &= " TEG_NO, "
            sSql &= " TEG_YMD, "
            sSql &= " KIN, "
            sSql &= " ZEIOFF, "
            sSql &= " ZEI, "
            sSql &= " KARI_KMK, "
            sSql &= " KASI_KMK "
            sSql &= ") "
            sSql &= "SELECT "
            ' DATA_KBN is the caller's enum value here, while the black-data function always
            ' writes 0, so the two kinds of rows can be told apart in the work table.
            sSql &= " " & CInt(PI_DataKbn) & " AS DATA_KBN, "
            sSql &= " NHL.DATA_NO, "
            sSql &= " NBL.MEI_SEQ,"
            sSql &= " NBL.LINE_NO, "
            sSql &= " NHL.DEN_YMD, "
            sSql &= " NHL.DEN_NO, "
            sSql &= " NHL.TOKSK_CD, "
            sSql &= " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            sSql &= " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            sSql &= " NHL.TEKI_NM1, "
            sSql &= " NHL.TEKI_NM2, "
            ' As in the sales red insert, Rireki_Del writes fixed TENSO_FL 2, LOG_FL 4 and the
            ' caller's PI_MntYmd_Del. Other classes copy the log header's flags and revision
            ' timestamp.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                sSql &= " " & 2 & " AS TENSO_FL, "
                sSql &= " " & 4 & " AS LOG_FL, "
                sSql &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                sSql &= " NHL.TENSO_FL, "
                sSql &= " NHL.LOG_FL, "
                sSql &= " NHL.MNT_YMD, "
            End If
            sSql &= " NBL.DENKU_CD, "
            sSql &= " DK.DENKU_RM, "
            sSql &= " DK.KNG_FUGO, "
            ' The account join is a LEFT JOIN, as in the black-data query, so a missing account
            ' gives an empty subaccount instead of dropping the line.
            sSql &= " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            sSql &= " NBL.TEG_NO, "
            sSql &= " NBL.TEG_YMD, "
            sSql &= " NBL.KIN, "
            sSql &= " NBL.ZEIOFF, "
            sSql &= " NBL.ZEI, "
            ' Same debit-account choice as the black-data query, so red and black rows for the
            ' same line pick the same account when the masters are unchanged.
            sSql &= " CASE YSM.KARI_BUN_FL "
            sSql &= "  WHEN 1 THEN "
            sSql &= "   CASE KZ.KOZA_SYU "
            sSql &= "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "
            sSql &= "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "
            sSql &= "    ELSE YSM.KARI_KMK "
            sSql &= "   END "
            sSql &= "  ELSE YSM.KARI_KMK "
            sSql &= " END AS KARI_KMK, "
            sSql &= " YSM.KASI_KMK "
            sSql &= "FROM "
            ' Reads the header and body logs joined on MNT_YMD, so the red rows mirror exactly the
            ' slip revision that PI_MntYmd names.
            sSql &= " DR71_NYUKN_HD_LOG AS NHL "
            sSql &= " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            sSql &= "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            sSql &= "   NHL.DATA_NO = NBL.DATA_NO AND "
            sSql &= "   NHL.MNT_YMD = NBL.MNT_YMD) "
            sSql &= " INNER JOIN C06_DENKU AS DK ON "
            sSql &= "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            sSql &= "   NBL.DENKU_CD = DK.DENKU_CD) "
            sSql &= " INNER JOIN C81_YAYOI AS YSM ON "
            sSql &= "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            sSql &= "   DK.DENKU_CD = YSM.DENKU_CD) "
            sSql &= " INNER JOIN M32_TOKSK AS TK ON "
            sSql &= "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            sSql &= "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            sSql &= " INNER JOIN M28_BUKA AS BK ON "
            sSql &= "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            sSql &= "   NHL.BUKA_CD = BK.BUKA_CD) "
            sSql &= " LEFT JOIN M24_KOZA AS KZ ON "
            sSql &= "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            sSql &= "   NBL.KOZA_CD = KZ.KOZA_CD) "
            sSql &= "WHERE "
            sSql &= " DK.SIWAKE_FL = " & 1 & " AND "
            ' No output-class, date or customer-subaccount filter is applied here. Only the data
            ' number, revision, slip type, posting class and company code limit the rows.
            sSql &= " NHL.DATA_NO = " & PI_DataNo & " AND "
            sSql &= " NHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            sSql &= " YSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "
            sSql &= " NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' The statement runs on the shared main connection, the same one the other two inserts
            ' use.
            eErr = FK01.gcnnMain.RunSql(sSql, 0)
            ' Key conflicts and lock errors get table-specific messages; other non-Ok results get
            ' a generic one.
            Select Case eErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(弥生仕訳ワーク(入金))"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(弥生仕訳ワーク(入金))"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の追加に失敗しました。"
                    Exit Try
            End Select

            'INSERT文が正常に実行された場合-----STR
            nRtn = 0                                'メソッドの戻り値
            '-----------------------------------END

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As StackFrame = (New StackTrace).GetFrame(0)     'スタックフレームオブジェクト

            ' Frame 0 of the new StackTrace is this function, so the message names this module's
            ' type and this function.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                      st.GetMethod.ReflectedType.ToString & vbCrLf &
                                      st.GetMethod.Name

        End Try

        Return (nRtn)
    End Function
End Module
