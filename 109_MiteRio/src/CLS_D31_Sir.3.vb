' Converts purchase (仕入) rows into header and detail structures, and writes a list of such headers
' to the database. SetToStructHd fills a gtypSirHd from one DataRow. SetToStructBd builds one
' gtypSirBd from a row, appends it to that header, and keeps the header's highest MEI_SEQ current.
' WriteFromList walks the headers in order and sends each one to an insert, update or delete
' routine chosen by its KousinSiji. When asked to commit, it runs the whole list in one
' transaction on m_Com01, commits only after every header succeeds, and rolls back otherwise.
Option Strict Off
Option Explicit On

Imports System.Diagnostics.StackFrame
Imports System.Diagnostics.StackTrace
Imports FarPoint.Win.Spread


Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' DataRow→gtypSirHd(ヘッダー)にデータをセットする
    ''' </summary>
    ''' <param name="PI_dr">データセット元のDataRow</param>
    ''' <param name="PO_Struct">データセット先の構造体</param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSirHd)

        ' Resets the structure first so no value from an earlier use survives; every field below
        ' is then taken straight from the row.
        PO_Struct.Initialize()

        ' String columns are trimmed of surrounding spaces; CStr on a DBNull value throws, so the
        ' row must carry non-null values for every column read here.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SIHSK_CD = CStr(PI_dr("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim

        ' Flag columns are cast straight to their enums; a number outside an enum's defined
        ' members is kept as is rather than rejected.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), genmTaxProcFl)

        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim

        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.PROJ_CD = CStr(PI_dr("PROJ_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim

        PO_Struct.CHOKUSO_CD = CStr(PI_dr("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim

        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim

        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr("KEIJO_FL"), genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim

        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim
        ' Read as Decimal so fractional values are kept exactly rather than rounded through
        ' floating point.
        PO_Struct.RATE = CDec(PI_dr("RATE"))

        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim

        PO_Struct.SIR_DEN_TYPE_FL = CType(PI_dr("SIR_DEN_TYPE_FL"), genmSirDenTypeFl)

        PO_Struct.SIR_DATA_NO = CInt(PI_dr("SIR_DATA_NO"))
        PO_Struct.SIR_DEN_NO = CInt(PI_dr("SIR_DEN_NO"))

        PO_Struct.URI_DATA_NO = CInt(PI_dr("URI_DATA_NO"))
        PO_Struct.URI_DEN_NO = CInt(PI_dr("URI_DEN_NO"))

        PO_Struct.HAIFU_SUMI_FL = CInt(PI_dr("HAIFU_SUMI_FL"))

        PO_Struct.HAIFU_MEI_SEQ = CStr(PI_dr("HAIFU_MEI_SEQ")).Trim
        PO_Struct.HAIFU_MEI_KANZEI = CStr(PI_dr("HAIFU_MEI_KANZEI")).Trim
        PO_Struct.HAIFU_MEI_KEIHI = CStr(PI_dr("HAIFU_MEI_KEIHI")).Trim
        PO_Struct.HAIFU_MEI_SONOTA = CStr(PI_dr("HAIFU_MEI_SONOTA")).Trim

        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim

        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim

        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.TENSO_FL = CType(PI_dr("TENSO_FL"), genmTensoFl)
        PO_Struct.SIH_FL = CInt(PI_dr("SIH_FL"))

        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))

        ' Timestamps become text in a fixed pattern with the invariant culture, so the result
        ' always uses slashes and 24-hour time regardless of the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        PO_Struct.CNTER_Htu = CInt(PI_dr("CNTER_Htu"))
        PO_Struct.CNTER_Jyu = CInt(PI_dr("CNTER_Jyu"))

        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), genmKngHsuFl)

        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), genmTaxHsuFl)

        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))

        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' DataRow→gtypSirBd(明細)にデータをセットする
    ''' </summary>
    ''' <param name="PI_dr">データセット元のDataRow</param>
    ''' <param name="PO_Struct">セット先のgtypSirHdの構造体</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSirHd)

        ' A fresh detail record is made per call; fields the row does not set, such as the *_Other
        ' receipt values when NyuukaCnt is zero, keep whatever Initialize gives them.
        Dim Bd As New gtypSirBd
        Bd.Initialize()

        '②Struct仕訳セット情報-------------------------------------------
        Bd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        Bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        Bd.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim

        ' Detail columns that share a name with header columns are read under a Bd_ prefix
        ' (Bd_JDATA_NO, Bd_CNTER, Bd_TRK_YMD and so on), keeping them apart from the header's
        ' JDATA_NO, CNTER and timestamps.
        Bd.JDATA_NO = CInt(PI_dr("Bd_JDATA_NO"))
        Bd.JYU_NO = CStr(PI_dr("Bd_JYU_NO")).Trim
        Bd.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        Bd.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        Bd.HDATA_NO = CInt(PI_dr("Bd_HDATA_NO"))
        Bd.HTU_NO = CStr(PI_dr("Bd_HTU_NO")).Trim
        Bd.CNTER_Htu = CInt(PI_dr("Bd_CNTER_Htu"))
        Bd.HMEI_SEQ = CInt(PI_dr("HMEI_SEQ"))
        Bd.HLINE_NO = CInt(PI_dr("HLINE_NO"))
        Bd.UDATA_NO = CInt(PI_dr("UDATA_NO"))
        Bd.UMEI_SEQ = CInt(PI_dr("UMEI_SEQ"))
        Bd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        Bd.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        Bd.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        Bd.LOT_NO = CStr(PI_dr("LOT_NO")).Trim
        Bd.SELL_BY_YMD = CStr(PI_dr("SELL_BY_YMD")).Trim
        ' Unlike most string columns, HIN_NM1, KIKAKU, G_TANKA_FL, BIKOU, BIKOU2 and LOT_IN_YMD
        ' are not trimmed, so any leading or trailing spaces in them are kept.
        Bd.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        Bd.KIKAKU = CStr(PI_dr("KIKAKU"))
        Bd.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        Bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        Bd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        Bd.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        Bd.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        Bd.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        Bd.TANI_JUR = CDec(PI_dr("TANI_JUR"))
        Bd.SUR = CDec(PI_dr("SUR"))
        Bd.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        Bd.JUR = CDec(PI_dr("JUR"))
        Bd.TANKA = CDec(PI_dr("TANKA"))
        Bd.TANKA_ZEIOFF = CDec(PI_dr("TANKA_ZEIOFF"))

        Bd.JUR_TANKA_ZEIOFF = CDec(PI_dr("JUR_TANKA_ZEIOFF"))
        Bd.KIN = CDec(PI_dr("KIN"))
        Bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        Bd.ZEI = CDec(PI_dr("ZEI"))
        Bd.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        Bd.KAIK_IKKATUZEI = CDec(PI_dr("KAIK_IKKATUZEI"))
        Bd.MIHA_IKKATUZEI = CDec(PI_dr("MIHA_IKKATUZEI"))

        Bd.HAIFU_KIN = CDec(PI_dr("HAIFU_KIN"))
        Bd.HAIFU_TANKA = CDec(PI_dr("HAIFU_TANKA"))
        Bd.JUR_HAIFU_TANKA = CDec(PI_dr("JUR_HAIFU_TANKA"))

        Bd.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        Bd.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        Bd.BIKOU = CStr(PI_dr("BIKOU"))
        Bd.BIKOU2 = CStr(PI_dr("BIKOU2"))
        Bd.SEI_DATA_NO = CInt(PI_dr("SEI_DATA_NO"))
        Bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        Bd.TRADE_COST_FL = CType(PI_dr("TRADE_COST_FL"), genmTradeCostFl)

        ' Same invariant-culture format as the header timestamps, so header and detail times
        ' compare as equal strings when equal.
        Bd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        Bd.CNTER = CInt(PI_dr("Bd_CNTER"))
        Bd.HMeiNoukiYmd = CStr(PI_dr("HMeiNoukiYmd")).Trim
        Bd.HtuSur = CDec(PI_dr("HtuSur"))
        Bd.HtuJur = CDec(PI_dr("HtuJur"))
        Bd.HtuKin = CDec(PI_dr("HtuKin"))

        Bd.NYUUKA_FL = CType(PI_dr("NYUUKA_FL"), genmNyuukaFl)
        ' The Nyuuka totals are reduced by this line's own count and values, leaving the figures
        ' for the other receipts; e.g. NyuukaCnt 3, NyuukaSur 100 and SUR 30 give NyuukaCnt_Other
        ' 2 and NyuukaSur_Other 70.
        If CDec(PI_dr("NyuukaCnt")) <> 0 Then
            '受入カウントが0なら対象外
            Bd.NyuukaCnt_Other = CInt(PI_dr("NyuukaCnt")) - 1
            Bd.NyuukaSur_Other = CDec(PI_dr("NyuukaSur")) - CDec(PI_dr("SUR"))
            Bd.NyuukaJur_Other = CDec(PI_dr("NyuukaJur")) - CDec(PI_dr("JUR"))
            Bd.NyuukaKin_Other = CDec(PI_dr("NyuukaKin")) - CDec(PI_dr("KIN"))
        End If
        Bd.LotUriCnt = CInt(PI_dr("LotUriCnt"))
        Bd.LotNskCnt = CInt(PI_dr("LotNskCnt"))
        Bd.LotPrdCnt = CInt(PI_dr("LotPrdCnt"))
        Bd.LOT_IN_YMD = CStr(PI_dr("LOT_IN_YMD"))

        '<2014.07.09><仕入単価FL>---------------
        Bd.TANKA_UPD_FL = CType(PI_dr("TANKA_UPD_FL"), genmTankaUpdFl)
        '-----------------<2014.07.09>---------

        Bd.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        Bd.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        Bd.Sou_JIGYOU_CD = CStr(PI_dr("Sou_JIGYOU_CD")).Trim
        Bd.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        ' Cast without range checking, like the other enum-typed columns.
        Bd.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), genmHinSyuBnr)
        Bd.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim

        Bd.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        Bd.Hin_SYOKEIHI_FL = CInt(PI_dr("Hin_SYOKEIHI_FL"))                 '省経費FL
        Bd.Hin_LOT_FL = CType(PI_dr("Hin_LOT_FL"), genmLotFl)               'FK品種マスタ.LOTFL
        Bd.Hin_KAZEI_SIRCD = CStr(PI_dr("Hin_KAZEI_SIRCD")).Trim            '仕入課税仕分け先取引先CD
        Bd.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))                       '単位重量
        Bd.Hin_JUR_TANI_NM = CStr(PI_dr("Hin_JUR_TANI_NM")).Trim            '重量単位名
        Bd.Hin_HIRI_SUR = CDec(PI_dr("Hin_HIRI_SUR"))                       '秘匿数量
        Bd.Hin_ZAIKO_YOUHI = CType(PI_dr("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)

        ' Keeps Max_MEI_SEQ at the highest MEI_SEQ among all details appended to this header; rows
        ' arriving with MEI_SEQ 1, 3, 2 leave it at 3. PO_Struct is ByRef, so this and the Add
        ' below reach the caller's header.
        If PO_Struct.Max_MEI_SEQ < Bd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = Bd.MEI_SEQ
        End If

        '---------------------------End Block------------------------------
        ' Bd="明細情報"
        PO_Struct.Bd.Add(Bd)
    End Sub


    ''' <summary>
    ''' 仕入データの一括追加・修正・削除
    ''' </summary>
    ''' <param name="PI_HdList"> 追加・修正・削除する仕入データの構造体を格納したList</param>
    ''' <param name="PI_MntYmd">システム日時</param>
    ''' <param name="PI_CanCommit">処理終了後に自動でコミットするか否か</param>
    ''' <param name="PO_ErrMsg"> ユーザー表示用エラー内容</param>
    ''' <param name="PO_SaiWrnMsg">キー重複失敗時にリトライ可能の場合はTrue</param>
    ''' <returns>0:正常終了,-150:リトライアウト,-100:リトライエラー,-99:引数エラー,-1:排他失敗,-2:時刻取得的位,
    ''' 上記以外(下記一覧):失敗</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypSirHd), ByVal PI_MntYmd As String _
                                    , ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String _
                                    , ByRef PO_SaiWrnMsg As String, Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer
        ' -255 is the fallback result: any exit through STATEMENT_END or the Catch before another
        ' code is assigned returns it.
        WriteFromList = -255
        Dim statement_rtn As Integer
        ' True only while a transaction opened by this call is still uncommitted; the Finally
        ' block relies on it to decide whether to roll back.
        Dim statement_result As Boolean = False

        Try

            PO_ErrMsg = ""

            ' A Nothing list and an empty list both count as success and return before any
            ' transaction is begun, so nothing is rolled back.
            If PI_HdList Is Nothing Then
                WriteFromList = C_NORMAL
                GoTo STATEMENT_END
            End If


            If PI_HdList.Count = 0 Then
                WriteFromList = C_NORMAL
                GoTo STATEMENT_END
            End If

            ' Only with PI_CanCommit does this call own a transaction; if BeginTrans fails the
            ' flag stays False, so Finally attempts no rollback.
            If PI_CanCommit Then  'トランザクション
                If m_Com01.BeginTrans() <> C_NORMAL Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo STATEMENT_END
                Else
                    statement_result = True
                End If
            End If

            ' Headers are handled strictly in list order, and the first failure stops the loop;
            ' later headers are not attempted, and earlier ones are undone by the rollback when
            ' this call owns the transaction.
            For intI As Integer = 0 To PI_HdList.Count - 1

                ' KousinSiji picks the operation; a value other than Add, Upd or Del matches no
                ' Case, so that header is skipped with no write and no error.
                Dim Hd_KousinSiji As enmKouSiji = PI_HdList(intI).KousinSiji

                Select Case Hd_KousinSiji

                    Case enmKouSiji.Add
                        ' A DEN_NO of 999999999 (marked 一括税 below) routes to the IkkatuZei
                        ' routines. Each callee gets False for its own commit argument, so only
                        ' this method commits.
                        If PI_HdList(intI).DEN_NO = 999999999 Then
                            '一括税
                            statement_rtn = InsertOneDenpyo_IkkatuZei(PI_HdList(intI), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                        Else
                            '通常の仕入データ
                            statement_rtn = InsertOneDenpyo(PI_HdList(intI), PI_MntYmd, False _
                                                            , PO_ErrMsg, PO_SaiWrnMsg, "" _
                                                            , PI_AutoUpdate_HtuNyuukaFl)
                        End If
                        ' For adds, a failing callee leaves the result at -255; details come back
                        ' through PO_ErrMsg and PO_SaiWrnMsg.
                        If statement_rtn <> C_NORMAL Then
                            GoTo STATEMENT_END
                        End If

                    Case enmKouSiji.Upd

                        If PI_HdList(intI).DEN_NO = 999999999 Then
                            '一括税
                            statement_rtn = UpdateOneDenpyo_IkkatuZei(PI_HdList(intI), PI_MntYmd _
                                                                      , False, PO_ErrMsg, True)
                        Else
                            '通常の仕入データ
                            statement_rtn = UpdateOneDenpyo(PI_HdList(intI), PI_MntYmd _
                                                            , False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                        End If
                        ' The retry codes -150 and -100 are passed back to the caller unchanged so
                        ' it can tell a retryable outcome apart; any other failure returns -255.
                        If statement_rtn = C_ERR_MAXRETRY_MINUS150 OrElse statement_rtn = C_ERR_RETRY_MINUS100 Then
                            WriteFromList = statement_rtn
                            GoTo STATEMENT_END
                        ElseIf statement_rtn <> C_NORMAL Then
                            GoTo STATEMENT_END
                        End If

                    Case enmKouSiji.Del

                        If PI_HdList(intI).DEN_NO = 999999999 Then
                            '一括税
                            statement_rtn = DeleteOneDenpyo_IkkatuZei(PI_HdList(intI), PI_MntYmd _
                                                               , False, PO_ErrMsg, True)
                        Else
                            '通常の仕入データ
                            statement_rtn = DeleteOneDenpyo(PI_HdList(intI), PI_MntYmd _
                                                            , False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                        End If

                        ' Same result handling as for updates: retry codes pass through, other
                        ' failures return -255.
                        If statement_rtn = C_ERR_MAXRETRY_MINUS150 OrElse statement_rtn = C_ERR_RETRY_MINUS100 Then
                            WriteFromList = statement_rtn
                            GoTo STATEMENT_END
                        ElseIf statement_rtn <> C_NORMAL Then
                            GoTo STATEMENT_END
                        End If

                End Select

            Next

            ' The flag is cleared right after Commit so the Finally block does not roll back work
            ' that is already committed.
            If PI_CanCommit Then  'トランザクション
                m_Com01.Commit()
                statement_result = False
            End If

            ' Also reached when PI_CanCommit is False, in which case the writes stand in whatever
            ' transaction state m_Com01 already had.
            WriteFromList = C_NORMAL

' The label lies inside the Try, so every GoTo exit skips the Commit but still passes through the
' Finally block.
STATEMENT_END:

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message adds its class and name
            ' to the exception text; the return value stays at its last assignment, normally -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod.ReflectedType.ToString() + vbCrLf +
                        sf.GetMethod().Name
        Finally
            ' Rolls back on any early exit or exception while this call's own transaction is open,
            ' so a partly written list is never left behind.
            If PI_CanCommit Then  'トランザクション
                If statement_result Then
                    m_Com01.RollBack()
                    statement_result = False
                End If
            End If
        End Try
    End Function

End Class
