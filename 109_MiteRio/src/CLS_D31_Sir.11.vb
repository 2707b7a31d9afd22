' Builds and runs SQL through m_Com01.RunSql for one data number of one company. It copies the
' purchase body rows into a log table, deletes matching rows from D36_SIR_KESI, and inserts or
' clears the summed rows in R21_SIRSHA and R22_SIHA. Every method starts with a -255 result and an
' empty PO_ErrMsg, builds one statement by concatenation with single quotes in string inputs
' doubled, and turns the Com01Err result into a message. Only the Ok path sets the result to 0.
' The two totals inserts read D31_SIR_HD joined to D32_SIR_BD and C06_DENKU, so header and body
' rows must hold their final values before those run. gstrInpMan, read here but not set, supplies
' the operator written to INPMAN.
Option Strict Off
Option Explicit On

Imports System
Imports System.Text
Imports System.Math

Partial Public Class CLS_D31_Sir


    ''' <summary>
    ''' 仕入履歴データボディ登録(全て)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_LogKbn">更新区分</param>
    ''' <param name="PI_MntYmd">更新日時(DB_TRANプロパティの値)</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Public Function Insert_DR32_SIR_BD_LOG_All(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_DataNo As Integer _
                                            , ByVal PI_LogKbn As FKDef.genmLogKbn _
                                            , ByVal PI_MntYmd As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        ' -255 is the failure value. Every early Exit Function and the Catch block leave it in
        ' place, and only the assignment after the Select sets 0, so callers should test for 0
        ' rather than for a negative number.
        Insert_DR32_SIR_BD_LOG_All = -255
        Dim iRet As Com01Def.Com01Err
        ' AppendLine ends each fragment with a line break, which keeps the SQL tokens apart even
        ' where a fragment has no trailing space.
        Dim strSQL As New System.Text.StringBuilder
        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The INSERT column list and the SELECT list below are matched by position, not by
            ' name. Adding, removing or moving a log column means editing both lists at the same
            ' place, or values land in the wrong columns or the column counts stop matching.
            strSQL.AppendLine("INSERT INTO DR32_SIR_BD_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" MEI_SEQ, ")
            strSQL.AppendLine(" LINE_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JYU_NO, ")
            strSQL.AppendLine(" JMEI_SEQ, ")
            strSQL.AppendLine(" HDATA_NO, ")
            strSQL.AppendLine(" HTU_NO, ")
            strSQL.AppendLine(" HMEI_SEQ, ")
            strSQL.AppendLine(" UDATA_NO, ")
            strSQL.AppendLine(" UMEI_SEQ, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" LOT_RENBAN, ")
            strSQL.AppendLine(" LOT_NO, ")
            strSQL.AppendLine(" SELL_BY_YMD, ")
            strSQL.AppendLine(" HIN_NM1, ")
            strSQL.AppendLine(" KIKAKU, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" KAZEI_CD, ")
            strSQL.AppendLine(" ZEIRIT, ")
            strSQL.AppendLine(" G_TANKA_FL, ")
            strSQL.AppendLine(" IRI_SUR, ")
            strSQL.AppendLine(" CASE_SUR, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" SUR, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" JUR, ")
            strSQL.AppendLine(" TANKA, ")
            strSQL.AppendLine(" TANKA_ZEIOFF, ")
            strSQL.AppendLine(" JUR_TANKA_ZEIOFF, ")
            strSQL.AppendLine(" KIN, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" ZEI, ")
            strSQL.AppendLine(" IKKATUZEI, ")
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")
            strSQL.AppendLine(" HAIFU_KIN, ")
            strSQL.AppendLine(" HAIFU_TANKA, ")
            strSQL.AppendLine(" JUR_HAIFU_TANKA, ")
            strSQL.AppendLine(" GAI_TANKA, ")
            strSQL.AppendLine(" GAI_KIN, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" SEI_DATA_NO, ")
            strSQL.AppendLine(" CHECK_MK, ")
            strSQL.AppendLine(" TRADE_COST_FL, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") ")
            ' One INSERT ... SELECT copies every body row of the data number at once, so a
            ' document with 5 body rows writes 5 log rows whatever their MEI_SEQ values are.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SB.KAISYA_CD, ")
            strSQL.AppendLine(" SB.DATA_NO, ")
            strSQL.AppendLine(" SB.MEI_SEQ, ")
            strSQL.AppendLine(" SB.LINE_NO, ")
            strSQL.AppendLine(" SB.DENKU_CD, ")
            strSQL.AppendLine(" SB.JDATA_NO, ")
            strSQL.AppendLine(" SB.JYU_NO, ")
            strSQL.AppendLine(" SB.JMEI_SEQ, ")
            strSQL.AppendLine(" SB.HDATA_NO, ")
            strSQL.AppendLine(" SB.HTU_NO, ")
            strSQL.AppendLine(" SB.HMEI_SEQ, ")
            strSQL.AppendLine(" SB.UDATA_NO, ")
            strSQL.AppendLine(" SB.UMEI_SEQ, ")
            strSQL.AppendLine(" SB.SOUKO_CD, ")
            strSQL.AppendLine(" SB.HIN_CD, ")
            strSQL.AppendLine(" SB.LOT_RENBAN, ")
            strSQL.AppendLine(" SB.LOT_NO, ")
            strSQL.AppendLine(" SB.SELL_BY_YMD, ")
            strSQL.AppendLine(" SB.HIN_NM1, ")
            strSQL.AppendLine(" SB.KIKAKU, ")
            strSQL.AppendLine(" SB.HIN_SYU_CD, ")
            strSQL.AppendLine(" SB.KAZEI_CD, ")
            strSQL.AppendLine(" SB.ZEIRIT, ")
            strSQL.AppendLine(" SB.G_TANKA_FL, ")
            strSQL.AppendLine(" SB.IRI_SUR, ")
            strSQL.AppendLine(" SB.CASE_SUR, ")
            strSQL.AppendLine(" SB.TANI_JUR, ")
            strSQL.AppendLine(" SB.SUR, ")
            strSQL.AppendLine(" SB.TANI_NM, ")
            strSQL.AppendLine(" SB.JUR, ")
            strSQL.AppendLine(" SB.TANKA, ")
            strSQL.AppendLine(" SB.TANKA_ZEIOFF, ")
            strSQL.AppendLine(" SB.JUR_TANKA_ZEIOFF, ")
            strSQL.AppendLine(" SB.KIN, ")
            strSQL.AppendLine(" SB.ZEIOFF, ")
            strSQL.AppendLine(" SB.ZEI, ")
            strSQL.AppendLine(" SB.IKKATUZEI, ")
            strSQL.AppendLine(" SB.KAIK_IKKATUZEI, ")
            strSQL.AppendLine(" SB.MIHA_IKKATUZEI, ")
            strSQL.AppendLine(" SB.HAIFU_KIN, ")
            strSQL.AppendLine(" SB.HAIFU_TANKA, ")
            strSQL.AppendLine(" SB.JUR_HAIFU_TANKA, ")
            strSQL.AppendLine(" SB.GAI_TANKA, ")
            strSQL.AppendLine(" SB.GAI_KIN, ")
            strSQL.AppendLine(" SB.BIKOU, ")
            strSQL.AppendLine(" SB.BIKOU2, ")
            strSQL.AppendLine(" SB.SEI_DATA_NO, ")
            strSQL.AppendLine(" SB.CHECK_MK, ")
            strSQL.AppendLine(" SB.TRADE_COST_FL, ")
            strSQL.AppendLine(" SB.TRK_YMD, ")
            ' This literal fills MNT_YMD and the next one fills CHG_YMD, both with the caller's
            ' PI_MntYmd instead of the body row's own values. Doubling ' keeps the literal closed
            ' if the value contains a quote.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' For a Delete log kind, INPMAN records the current gstrInpMan. Every other kind keeps
            ' the INPMAN already stored on the body row.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSQL.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "', ")
            Else
                strSQL.AppendLine(" SB.INPMAN, ")
            End If
            strSQL.AppendLine(" SB.CNTER ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D32_SIR_BD AS SB ")
            strSQL.AppendLine("WHERE ")
            ' PI_DataNo is an Integer, so CStr gives only digits and it needs no quotes. The
            ' company code is a string, so it is quoted with any ' doubled.
            strSQL.AppendLine(" SB.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" SB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' The returned Com01Err alone decides the outcome. An exception raised inside RunSql
            ' is handled by the Catch block instead, and the result then stays -255.
            iRet = m_Com01.RunSql(strSQL.ToString, 0)
            Select Case iRet
                ' A key collision on insert is reported with the data number and PI_MntYmd. 明細SEQ
                ' shows 全て because all body rows are copied together.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                              & "(仕入履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                              & "(仕入履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                ' Ok falls through to the success assignment after the Select.
                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入履歴データボディの追加に失敗しました。" & vbCrLf _
                              & "(仕入履歴データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            Insert_DR32_SIR_BD_LOG_All = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this line, so the message names this
            ' class and method after the exception text. The result is not changed here and stays
            ' -255.
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 仕入消込データ削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_SirDataNo">仕入データNo</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_SirMeiSeq">仕入明細SEQ</param>
    ''' <returns></returns>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Private Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_SirDataNo As Integer _
                                        , ByRef PO_ErrMsg As String _
                                        , Optional ByVal PI_SirMeiSeq As Integer = -1 _
                                        ) As Integer

        ' Same result convention as the insert above: -255 until the statement reports Ok.
        Delete_D36_SIR_KESI = -255

        Try

            PO_ErrMsg = ""

            Dim strSQL As String = ""
            strSQL += "DELETE FROM D36_SIR_KESI "
            strSQL += "WHERE "
            strSQL += " DATA_NO = " & CStr(PI_SirDataNo) & " AND "
            ' -1, the default, means no MEI_SEQ filter, so every row of the data number is
            ' deleted. For example, PI_SirMeiSeq 3 gives "DATA_NO = n AND MEI_SEQ = 3 AND
            ' KAISYA_CD = '…'", while -1 gives "DATA_NO = n AND KAISYA_CD = '…'".
            If Not PI_SirMeiSeq = -1 Then
                strSQL += " MEI_SEQ = " & CStr(PI_SirMeiSeq) & " AND "
            End If
            ' Each earlier condition ends in " AND " and the company condition comes last, so the
            ' WHERE clause stays valid whether or not the optional MEI_SEQ condition was added.
            strSQL += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            Dim iRet As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)
            ' This Select has no PrKeyErr branch. Any result other than LockErr or Ok gets the
            ' generic failure message.
            Select Case iRet
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message repeats the same -1 test, so it shows the exact SEQ when one was
                    ' given and 全て when the whole data number was targeted.
                    If Not PI_SirMeiSeq = -1 Then
                        PO_ErrMsg &= vbCrLf _
                                & "(仕入消込データ　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                    Else
                        PO_ErrMsg &= vbCrLf _
                                & "(仕入消込データ　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                    If Not PI_SirMeiSeq = -1 Then
                        PO_ErrMsg &= vbCrLf _
                                & "(仕入消込データ　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                    Else
                        PO_ErrMsg &= vbCrLf _
                                & "(仕入消込データ　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

            Delete_D36_SIR_KESI = 0

        Catch ex As Exception
            ' As in the other methods, GetFrame(0) identifies this method in the message and the
            ' result stays -255.
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 仕入先仕入支払累計データ登録
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_MntYmd">更新日時(DB_TRANプロパティの値)</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Private Function Insert_R21_SIRSHA(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' -255 is returned unless RunSql reports Ok.
        Insert_R21_SIRSHA = -255

        Try

            PO_ErrMsg = ""

            Dim strSQL As String = ""

            ' One INSERT ... SELECT writes one R21_SIRSHA row per group of header fields plus body
            ' DENKU_CD, KAZEI_CD and ZEIRIT. Body lines sharing a slip code, tax class and rate
            ' are therefore summed into a single row.
            strSQL += "INSERT INTO R21_SIRSHA ("
            strSQL += " KAISYA_CD, "
            strSQL += " SIHSK_CD, "
            strSQL += " SIRSK_CD, "
            strSQL += " SETL_YMD, "
            strSQL += " MON_SIMYMD, "
            strSQL += " DEN_YMD, "
            strSQL += " JIGYOU_CD, "
            strSQL += " DEN_BNR_CD, "
            strSQL += " DATA_NO, "
            strSQL += " DENKU_CD, "
            strSQL += " KAZEI_CD, "
            strSQL += " ZEIRIT, "
            strSQL += " ZEIOFF, "
            strSQL += " ZEI, "
            strSQL += " IKKATUZEI, "
            strSQL += " KAIK_ZEIOFF, "
            strSQL += " KAIK_ZEI, "
            strSQL += " KAIK_IKKATUZEI, "
            strSQL += " MIHA_ZEIOFF, "
            strSQL += " MIHA_ZEI, "
            strSQL += " MIHA_IKKATUZEI, "
            strSQL += " KEIJO_FL, "
            strSQL += " TRK_YMD, "
            strSQL += " MNT_YMD, "
            strSQL += " INPMAN "
            strSQL += ") "
            strSQL += "SELECT "
            strSQL += " SH.KAISYA_CD, "
            strSQL += " SH.SIHSK_CD, "
            strSQL += " SH.SIRSK_CD, "
            strSQL += " SH.SETL_YMD, "
            strSQL += " SH.MON_SIMYMD, "
            strSQL += " SH.DEN_YMD, "
            strSQL += " SH.JIGYOU_CD, "
            ' DEN_BNR_CD is the first character of the body's DENKU_CD, e.g. '114' gives '1' and
            ' '997' gives '9'. The delete methods below select rows by this value.
            strSQL += " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            strSQL += " SH.DATA_NO, "
            strSQL += " SB.DENKU_CD, "
            strSQL += " SB.KAZEI_CD, "
            strSQL += " SB.ZEIRIT, "
            ' Each sum is multiplied by the slip code's KAIK_FUGO from C06_DENKU, so the stored
            ' amount takes that factor's sign and size. For example, a ZEIOFF sum of 1000 with
            ' KAIK_FUGO -1 is stored as -1000.
            strSQL += " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            strSQL += " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            strSQL += " (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, "
            ' ZEIOFF and ZEI are split between KAIK_ and MIHA_ columns by slip code. For '114'
            ' both go to MIHA. For '997' only ZEI goes to MIHA and ZEIOFF stays in KAIK. Every
            ' other code goes wholly to KAIK. For example, '997' with sums ZEIOFF 1000 and ZEI 100
            ' and KAIK_FUGO 1 gives KAIK_ZEIOFF 1000, KAIK_ZEI 0, MIHA_ZEIOFF 0 and MIHA_ZEI 100.
            strSQL += " (CASE "
            strSQL += "   WHEN SB.DENKU_CD = '114' "
            strSQL += "    THEN 0 "
            strSQL += "   ELSE "
            strSQL += "    SUM(SB.ZEIOFF) * DK.KAIK_FUGO "
            strSQL += "  END) AS KAIK_ZEIOFF, "
            strSQL += " (CASE "
            ' Because each CASE sends the full product to exactly one side, KAIK_ZEI plus MIHA_ZEI
            ' always equals ZEI in the same row, and the same holds for the ZEIOFF pair.
            strSQL += "   WHEN SB.DENKU_CD IN('114' , '997') "
            strSQL += "    THEN 0 "
            strSQL += "   ELSE "
            strSQL += "    SUM(SB.ZEI) * DK.KAIK_FUGO "
            strSQL += "  END) AS KAIK_ZEI, "
            ' KAIK_IKKATUZEI and MIHA_IKKATUZEI are not split by slip code. They are the body's
            ' own columns of those names, summed and multiplied by the same factor.
            strSQL += " (SUM(SB.KAIK_IKKATUZEI) * DK.KAIK_FUGO) AS KAIK_IKKATUZEI, "
            strSQL += " (CASE "
            strSQL += "   WHEN SB.DENKU_CD = '114' "
            strSQL += "    THEN SUM(SB.ZEIOFF) * DK.KAIK_FUGO "
            strSQL += "   ELSE "
            strSQL += "    0 "
            strSQL += "  END) AS MIHA_ZEIOFF, "
            strSQL += " (CASE "
            strSQL += "   WHEN SB.DENKU_CD IN('114' , '997') "
            strSQL += "    THEN SUM(SB.ZEI) * DK.KAIK_FUGO "
            strSQL += "   ELSE "
            strSQL += "    0 "
            strSQL += "  END) AS MIHA_ZEI, "
            strSQL += " (SUM(SB.MIHA_IKKATUZEI) * DK.KAIK_FUGO) AS MIHA_IKKATUZEI, "
            strSQL += " SH.KEIJO_FL, "
            ' TRK_YMD and MNT_YMD both take PI_MntYmd, and INPMAN is always the current
            ' gstrInpMan, not values copied from the header.
            strSQL += " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            strSQL += " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            strSQL += " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "
            strSQL += "FROM "
            strSQL += " D31_SIR_HD AS SH "
            strSQL += " INNER JOIN D32_SIR_BD AS SB ON "
            strSQL += "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSQL += "   SH.DATA_NO = SB.DATA_NO) "
            ' The inner join drops body lines whose DENKU_CD has no C06_DENKU row for the company.
            ' The KAIK_FUGO <> 0 condition below also drops codes whose factor is 0, so neither
            ' kind of line produces an R21_SIRSHA row.
            strSQL += " INNER JOIN C06_DENKU AS DK ON "
            strSQL += "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL += "   SB.DENKU_CD = DK.DENKU_CD) "
            strSQL += "WHERE "
            strSQL += " DK.KAIK_FUGO <> 0 AND "
            ' PI_DataNo is joined with & without CStr. Concatenation converts the Integer to its
            ' digits, the same text CStr gives in the other methods.
            strSQL += " SH.DATA_NO = " & PI_DataNo & " AND "
            strSQL += " SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' GROUP BY has to list every SELECT column that is not inside SUM. That includes
            ' DK.KAIK_FUGO, which multiplies the sums, and SB.DENKU_CD, which the CASE tests read.
            ' A new plain column in the SELECT must be added here as well.
            strSQL += "GROUP BY "
            strSQL += " SH.KAISYA_CD, "
            strSQL += " SH.SIHSK_CD, "
            strSQL += " SH.SIRSK_CD, "
            strSQL += " SH.SETL_YMD, "
            strSQL += " SH.MON_SIMYMD, "
            strSQL += " SH.DEN_YMD, "
            strSQL += " SH.JIGYOU_CD, "
            strSQL += " SH.DATA_NO, "
            strSQL += " SB.DENKU_CD, "
            strSQL += " SB.KAZEI_CD, "
            strSQL += " SB.ZEIRIT, "
            strSQL += " DK.KAIK_FUGO, "
            strSQL += " SH.KEIJO_FL "

            ' When no body line survives the joins and filter, the SELECT yields no rows and the
            ' insert adds nothing.
            Dim iRet As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)
            Select Case iRet
                ' Rows with the same key already in R21_SIRSHA make this insert fail with
                ' PrKeyErr, so rows left for this data number must be removed before the totals
                ' are written again.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                                & "(仕入先仕入支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                                & "(仕入先仕入支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" & vbCrLf _
                                & "(仕入先仕入支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

            End Select

            Insert_R21_SIRSHA = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 仕入先仕入支払累計データ削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_DataNo">仕入データNo</param>
    ''' <param name="PI_IsIkkatuZei">bool.一括税用の場合True</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Private Function Delete_R21_SIRSHA(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_IsIkkatuZei As Boolean _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' -255 is returned unless the delete reports Ok.
        Delete_R21_SIRSHA = -255

        Try

            PO_ErrMsg = ""

            Dim strSQL As String = ""
            strSQL += "DELETE FROM R21_SIRSHA "
            strSQL += "WHERE "
            strSQL += " DATA_NO = " & CStr(PI_DataNo) & " AND "
            ' True deletes only rows with DEN_BNR_CD '9' whose DENKU_CD is '995' or '997'. False
            ' deletes rows whose DEN_BNR_CD is '1' or whose DENKU_CD is '965', '975' or '985'. For
            ' example, '114' and '975' rows go when False, a '997' row goes when True, and a '995'
            ' row survives a False call.
            If PI_IsIkkatuZei = True Then
                strSQL += " ((DEN_BNR_CD = '9') AND "
                strSQL += "  (DENKU_CD IN ('995', '997'))) AND "
            Else
                ' The outer parentheses keep the OR inside one condition, so the DATA_NO and
                ' KAISYA_CD tests apply to both alternatives. Without them, AND would bind tighter
                ' and the '965'/'975'/'985' branch would match rows of other data numbers.
                strSQL += " ((DEN_BNR_CD = '1') OR "
                strSQL += "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If
            strSQL += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' As with D36_SIR_KESI, only LockErr gets its own message. Every other non-Ok result,
            ' PrKeyErr included, falls to the generic branch.
            Dim iRet As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)
            Select Case iRet
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf _
                            & "(仕入先仕入支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"

                    PO_ErrMsg &= vbCrLf _
                            & "(仕入先仕入支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select

            Delete_R21_SIRSHA = 0

        Catch ex As Exception
            ' GetFrame(0) names this method in the message, and the result stays -255.
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 仕入先支払累計データ登録
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_MntYmd">更新日時(DB_TRANプロパティの値)</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Private Function Insert_R22_SIHA(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' -255 is returned unless RunSql reports Ok.
        Insert_R22_SIHA = -255

        Try

            PO_ErrMsg = ""

            Dim strSQL As String = ""

            ' Uses the same joins, KAIK_FUGO filter, sign multiplication and grouping as
            ' Insert_R21_SIRSHA. The differences are that there is no KAIK/MIHA split and that the
            ' header's SIME_YMD is stored in place of the three header dates used there.
            strSQL += "INSERT INTO R22_SIHA ("
            strSQL += " KAISYA_CD, "
            strSQL += " SIHSK_CD, "
            strSQL += " SIRSK_CD, "
            strSQL += " SIH_SIMYMD, "
            strSQL += " JIGYOU_CD, "
            strSQL += " DEN_BNR_CD, "
            strSQL += " DATA_NO, "
            strSQL += " DENKU_CD, "
            strSQL += " KAZEI_CD, "
            strSQL += " ZEIRIT, "
            strSQL += " ZEIOFF, "
            strSQL += " ZEI, "
            strSQL += " IKKATUZEI, "
            strSQL += " KEIJO_FL, "
            strSQL += " TRK_YMD, "
            strSQL += " MNT_YMD, "
            strSQL += " INPMAN "
            strSQL += ") "
            strSQL += "SELECT "
            strSQL += " SH.KAISYA_CD, "
            strSQL += " SH.SIHSK_CD, "
            strSQL += " SH.SIRSK_CD, "
            ' The alias only renames the output column. The value lands in SIH_SIMYMD because of
            ' its position, fourth in both lists, not because of the alias.
            strSQL += " SH.SIME_YMD AS SIH_SIMYMD, "
            strSQL += " SH.JIGYOU_CD, "
            ' The first character of DENKU_CD, as in R21_SIRSHA, so Delete_R22_SIHA can pick rows
            ' by it.
            strSQL += " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            strSQL += " SH.DATA_NO, "
            strSQL += " SB.DENKU_CD, "
            strSQL += " SB.KAZEI_CD, "
            strSQL += " SB.ZEIRIT, "
            strSQL += " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            strSQL += " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            strSQL += " (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, "
            strSQL += " SH.KEIJO_FL, "
            strSQL += " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            strSQL += " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            strSQL += " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "
            strSQL += "FROM "
            strSQL += " D31_SIR_HD AS SH "
            strSQL += " INNER JOIN D32_SIR_BD AS SB ON "
            strSQL += "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSQL += "   SH.DATA_NO = SB.DATA_NO) "
            strSQL += " INNER JOIN C06_DENKU AS DK ON "
            strSQL += "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL += "   SB.DENKU_CD = DK.DENKU_CD) "
            strSQL += "WHERE "
            ' Slip codes whose KAIK_FUGO is 0 are left out, so their lines never reach R22_SIHA.
            strSQL += " DK.KAIK_FUGO <> 0 AND "
            strSQL += " SH.DATA_NO = " & PI_DataNo & " AND "
            strSQL += " SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            strSQL += "GROUP BY "
            strSQL += " SH.KAISYA_CD, "
            strSQL += " SH.SIHSK_CD, "
            strSQL += " SH.SIRSK_CD, "
            ' GROUP BY names the source column SH.SIME_YMD, not the alias, since the alias is not
            ' available in the grouping clause.
            strSQL += " SH.SIME_YMD, "
            strSQL += " SH.JIGYOU_CD, "
            strSQL += " SH.DATA_NO, "
            strSQL += " SB.DENKU_CD, "
            strSQL += " SB.KAZEI_CD, "
            strSQL += " SB.ZEIRIT, "
            strSQL += " DK.KAIK_FUGO, "
            strSQL += " SH.KEIJO_FL "

            Dim iRet As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)
            Select Case iRet
                ' As with R21_SIRSHA, existing rows with the same key block this insert, so
                ' earlier rows for the data number have to be cleared first.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                                & "(仕入先支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                                & "(仕入先支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" & vbCrLf _
                                & "(仕入先支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

            End Select

            Insert_R22_SIHA = 0

        Catch ex As Exception
            ' The exception message ends with this class and method name taken from the current
            ' stack frame.
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 仕入先支払累計データ削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_DataNo">仕入データNo</param>
    ''' <param name="PI_IsIkkatuZei">bool.一括税用の場合True</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>エラー時ErrMsgに情報が設定されます</remarks>
    Private Function Delete_R22_SIHA(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_IsIkkatuZei As Boolean _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' -255 is returned unless the delete reports Ok.
        Delete_R22_SIHA = -255

        Try

            PO_ErrMsg = ""

            Dim strSQL As String = ""
            strSQL += "DELETE FROM R22_SIHA "
            strSQL += "WHERE "
            strSQL += " DATA_NO = " & CStr(PI_DataNo) & " AND "
            ' Selects the same row sets as Delete_R21_SIRSHA, written with OR instead of IN. The
            ' parentheses around the '995'/'997' test make DEN_BNR_CD '9' and the outer conditions
            ' apply to both codes.
            If PI_IsIkkatuZei = True Then
                strSQL += " DEN_BNR_CD = '9' AND "
                strSQL += " (DENKU_CD = '995' OR "
                strSQL += " DENKU_CD = '997') AND "
            Else
                ' The outer parentheses keep the OR from escaping the DATA_NO and KAISYA_CD
                ' conditions, exactly as in the R21_SIRSHA delete.
                strSQL += " ((DEN_BNR_CD = '1') OR "
                strSQL += "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If
            strSQL += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            Dim iRet As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)
            ' Only LockErr has its own message. Every other non-Ok result gets the generic failure
            ' text with the data number.
            Select Case iRet
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf _
                            & "(仕入先支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'OK

                Case Else
                    'その他のエラー
                    PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"

                    PO_ErrMsg &= vbCrLf _
                            & "(仕入先支払累計　仕入データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function
            End Select

            Delete_R22_SIHA = 0

        Catch ex As Exception
            ' The current stack frame supplies this method's class and name for the message, and
            ' the result remains -255.
            Dim objStackTrace As New StackTrace
            Dim st As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


End Class
