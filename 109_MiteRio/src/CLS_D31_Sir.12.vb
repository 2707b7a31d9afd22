' Rebuilds the rows that one purchase slip contributes to R24_SIRSHAMAE, R31_SOUKO_HIN and
' R33_LOT. Each Insert_ method copies data for one company code and data number from the
' D31_SIR_HD header and the D32_SIR_BD body with a single INSERT ... SELECT. Each Delete_ method
' removes rows for the same data number and company. Every statement is built as text and run
' through m_Com01.RunSql, and its Com01Err result becomes a Japanese message in PO_ErrMsg. A
' method returns 0 only when RunSql reports Ok; key, lock and other database errors and exceptions
' all leave the preset -255.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Fields
Imports System.Drawing

Imports LornefenCmn.Ctl.Editors
Imports LornefenCmn.Ctl.Interface
Imports LornefenCmn.Exceptions
Imports LornefenCmn.Form
Imports Ast.Spd
Imports Ast.SpdD31
Imports LornefenCmn.SpreadExtensions

Partial Public Class CLS_D31_Sir
    Inherits Object

#Region "変数定義"

#End Region

#Region "メソッド"
    ''' <summary>
    ''' 仕入先仕入支払前払累計テーブルに追加
    ''' </summary>
    ''' <param name="PI_DataNo">制御テーブルの更新開始値</param>
    ''' <returns>0:正常 0以外:異常</returns>
    Private Function Insert_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String, _
                                          ByVal PI_DataNo As Integer, _
                                          ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim sysrc As Com01Def.Com01Err

        ' Preset return value. The Exit Try branches and the Catch block reach End Function
        ' without a Return, so the caller gets -255 for every failure.
        Insert_R24_SIRSHAMAE = -255

        Try

            ' Cleared first so that a successful call never hands back an older message through
            ' the ByRef argument.
            PO_ErrMsg = ""

            strSql = ""
            ' INSERT ... SELECT maps columns by position, so this list and the SELECT list below
            ' must stay in the same order and have the same count.
            strSql += "INSERT INTO R24_SIRSHAMAE ("
            strSql += " KAISYA_CD, "
            strSql += " SIHSK_CD, "
            strSql += " SIRSK_CD, "
            strSql += " SETL_YMD, "
            strSql += " MON_SIMYMD, "
            strSql += " DEN_YMD, "
            strSql += " JIGYOU_CD, "
            strSql += " DEN_BNR_CD, "
            strSql += " DATA_NO, "
            strSql += " DENKU_CD, "
            strSql += " KAZEI_CD, "
            strSql += " ZEIRIT, "
            strSql += " ZEIOFF, "
            strSql += " ZEI, "
            strSql += " IKKATUZEI, "
            strSql += " KEIJO_FL, "
            strSql += " TRK_YMD, "
            strSql += " MNT_YMD, "
            strSql += " INPMAN "
            strSql += ") "
            strSql += "SELECT "
            strSql += " SH.KAISYA_CD, "
            strSql += " SH.SIHSK_CD, "
            strSql += " SH.SIRSK_CD, "
            strSql += " SH.SETL_YMD, "
            strSql += " SH.MON_SIMYMD, "
            strSql += " SH.DEN_YMD, "
            strSql += " SH.JIGYOU_CD, "
            ' The class code is the first character of the body's slip code, so a DENKU_CD of
            ' '110' stores '1'. Delete_R24_SIRSHAMAE filters on this column.
            strSql += " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            strSql += " SH.DATA_NO, "
            strSql += " SB.DENKU_CD, "
            strSql += " SB.KAZEI_CD, "
            strSql += " SB.ZEIRIT, "
            ' Body amounts are summed per group and multiplied by C06_DENKU.MHAR_FUGO. A group
            ' whose ZEI sums to 1000 with MHAR_FUGO -1 is stored as -1000.
            strSql += " (SUM(SB.ZEIOFF) * DK.MHAR_FUGO) AS ZEIOFF, "
            strSql += " (SUM(SB.ZEI) * DK.MHAR_FUGO) AS ZEI, "
            strSql += " (SUM(SB.IKKATUZEI) * DK.MHAR_FUGO) AS IKKATUZEI, "
            strSql += " SH.KEIJO_FL, "
            ' TRK_YMD and MNT_YMD both take PI_MntYmd, and INPMAN takes gstrInpMan. Doubling
            ' single quotes keeps each value inside its SQL literal.
            strSql += " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            strSql += " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            strSql += " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "
            strSql += "FROM "
            strSql += " D31_SIR_HD AS SH "
            '▽▽ 2015/09/28 upd 一括税の仕入勘定科目[仮払消費税 ]に固定で出力 ------------------
            strSql += " INNER JOIN D32_SIR_BD AS SB ON "
            strSql += "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSql += "   SH.DATA_NO = SB.DATA_NO) "
            strSql += " INNER JOIN C06_DENKU AS DK ON "
            strSql += "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSql += "   SB.DENKU_CD = DK.DENKU_CD) "
            strSql += "WHERE "
            ' Slip codes whose MHAR_FUGO is 0 produce no row at all, rather than a row of zeros.
            strSql += " DK.MHAR_FUGO <> 0 AND "
            ' PI_DataNo is an Integer, so it is concatenated without quotes.
            strSql += " SH.DATA_NO = " & PI_DataNo & " AND "
            strSql += " SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' One row is written per distinct slip code, tax code and rate within the slip. The
            ' header columns and MHAR_FUGO are grouped as well because they are used outside the
            ' SUMs.
            strSql += "GROUP BY "
            strSql += " SH.KAISYA_CD, "
            strSql += " SH.SIHSK_CD, "
            strSql += " SH.SIRSK_CD, "
            strSql += " SH.SETL_YMD, "
            strSql += " SH.MON_SIMYMD, "
            strSql += " SH.DEN_YMD, "
            strSql += " SH.JIGYOU_CD, "
            strSql += " SH.DATA_NO, "
            strSql += " SB.DENKU_CD, "
            strSql += " SB.KAZEI_CD, "
            strSql += " SB.ZEIRIT, "
            strSql += " DK.MHAR_FUGO, "
            strSql += " SH.KEIJO_FL "
            '▼▼ 2015/09/28 upd ------------------
            sysrc = m_Com01.RunSql(strSql, 0)
            ' PrKeyErr means a row with the same primary key already exists, and LockErr means the
            ' rows are busy elsewhere. Any other non-Ok code gets a generic message, and each of
            ' these branches leaves through Exit Try with -255.
            Select Case sysrc
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                ' Ok falls out of the Select to the Return 0 below.
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入先仕入支払前払累計の追加に失敗しました。" & vbCrLf & _
                                "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names its declaring class
            ' and its own name after the exception text.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払前払累計テーブルから削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">仕入データNo</param>
    ''' <param name="PI_IsIkkatuZei">一括税があれば削除 True:一括税を削除 False:一括税以外を削除</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：正常  0以外：異常</returns>
    Private Function Delete_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String, _
                                          ByVal PI_DataNo As Integer, _
                                          ByVal PI_IsIkkatuZei As Boolean, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim sysrc As Com01Def.Com01Err

        ' As in the inserts, every path other than an Ok result ends with this -255.
        Delete_R24_SIRSHAMAE = -255

        Try

            PO_ErrMsg = ""

            strSql = ""
            strSql += "DELETE FROM R24_SIRSHAMAE "
            strSql += "WHERE "
            strSql += " DATA_NO = " & PI_DataNo & " AND "
            ' True removes only rows with DEN_BNR_CD '9' and DENKU_CD '996'. False removes rows
            ' whose DEN_BNR_CD is '1' and also rows whose DENKU_CD is '965', '975' or '985',
            ' whatever their class. Both branches end in AND so that the company condition below
            ' completes the WHERE clause.
            If PI_IsIkkatuZei Then
                '▽▽ 2015/09/28 upd 一括税の仕入勘定科目[仮払消費税 ]に固定で出力 ------------------
                strSql += " DEN_BNR_CD = '9' AND "
                strSql += " DENKU_CD = '996' AND "
                '▲▲ 2015/09/28 upd ------------------
            Else
                strSql += " ((DEN_BNR_CD = '1') OR "
                strSql += "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If
            strSql += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            sysrc = m_Com01.RunSql(strSql, 0)
            ' A DELETE has no PrKeyErr branch here; a key error, like any other non-Ok code, gets
            ' the generic failure message.
            Select Case sysrc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入先仕入支払前払累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計に追加
    ''' </summary>
    ''' <param name="PI_DataNo">制御テーブルの更新開始値</param>
    ''' <returns>0:正常 0以外:異常</returns>
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                          ByVal PI_DataNo As Integer, _
                                          ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim sysrc As Com01Def.Com01Err
        Dim MySql As New StringBuilder()

        Insert_R31_SOUKO_HIN = -255

        Try

            PO_ErrMsg = ""

            MySql.Length = 0
            ' The SELECT below must supply exactly these columns, position by position.
            MySql.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            MySql.AppendLine(" KAISYA_CD, ")
            MySql.AppendLine(" SOUKO_CD, ")
            MySql.AppendLine(" HIN_CD, ")
            MySql.AppendLine(" LOT_RENBAN, ")
            MySql.AppendLine(" LOT_NO, ")
            MySql.AppendLine(" DEN_YMD, ")
            MySql.AppendLine(" INOUT_YMD, ")
            MySql.AppendLine(" DEN_BNR_CD, ")
            MySql.AppendLine(" DATA_NO, ")
            MySql.AppendLine(" MEI_SEQ, ")
            MySql.AppendLine(" DENKU_CD, ")
            MySql.AppendLine(" G_TANKA_FL, ")
            MySql.AppendLine(" SUR, ")
            MySql.AppendLine(" JUR, ")
            MySql.AppendLine(" SUR_GENTANKA, ")
            MySql.AppendLine(" JUR_GENTANKA, ")
            MySql.AppendLine(" ZEIOFF, ")
            MySql.AppendLine(" SIR_LINE_NO, ")
            MySql.AppendLine(" SIR_TNK_SUR, ")
            MySql.AppendLine(" SIR_TNK_JUR, ")
            MySql.AppendLine(" TRK_YMD, ")
            MySql.AppendLine(" MNT_YMD, ")
            MySql.AppendLine(" INPMAN ")
            MySql.AppendLine(") ")
            MySql.AppendLine("SELECT ")
            MySql.AppendLine(" D31.KAISYA_CD, ")
            MySql.AppendLine(" D32.SOUKO_CD, ")
            MySql.AppendLine(" D32.HIN_CD, ")
            MySql.AppendLine(" D32.LOT_RENBAN, ")
            MySql.AppendLine(" D32.LOT_NO, ")
            MySql.AppendLine(" D31.DEN_YMD, ")
            ' INOUT_YMD is HAIT_YMD unless that is empty or only spaces, in which case DEN_YMD is
            ' used. RTRIM turns an all-space HAIT_YMD into '' so the WHEN matches it.
            MySql.AppendLine(" (CASE RTRIM(D31.HAIT_YMD) ")
            MySql.AppendLine("   WHEN '' THEN D31.DEN_YMD ")
            MySql.AppendLine("   ELSE D31.HAIT_YMD ")
            MySql.AppendLine("  END) AS INOUT_YMD, ")
            MySql.AppendLine(" LEFT(D32.DENKU_CD, 1) AS DEN_BNR_CD, ")
            MySql.AppendLine(" D31.DATA_NO, ")
            MySql.AppendLine(" D32.MEI_SEQ, ")
            MySql.AppendLine(" D32.DENKU_CD, ")
            MySql.AppendLine(" D32.G_TANKA_FL, ")
            '▼▼ 2015/08/18 upd 不具合対応 ------------------
            MySql.AppendLine(" (SUM(D32.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            MySql.AppendLine(" (SUM(D32.JUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")
            '▲▲ 2015/08/18 upd 不具合対応 ------------------
            MySql.AppendLine(" D32.HAIFU_TANKA, ")
            MySql.AppendLine(" D32.JUR_HAIFU_TANKA, ")
            ' ZEIOFF is the summed RECALC_ZEIOFF plus HAIFU_KIN. Unlike the quantities, a
            ' ZAIK_FUGO of 0 does not zero it, because only SUR_FUGO is applied. For example, 900
            ' plus 100 with SUR_FUGO 1 and ZAIK_FUGO 0 stores 1000.
            MySql.AppendLine("  (case C06.ZAIK_FUGO ")
            MySql.AppendLine(" when 0 then (SUM(D32.RECALC_ZEIOFF + D32.HAIFU_KIN) * C06.SUR_FUGO) ")
            MySql.AppendLine(" else (SUM(D32.RECALC_ZEIOFF + D32.HAIFU_KIN) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")
            MySql.AppendLine("  end)  AS ZEIOFF, ")
            MySql.AppendLine(" D32.LINE_NO, ")
            MySql.AppendLine(" D32.HAIFU_TANKA, ")
            MySql.AppendLine(" D32.JUR_HAIFU_TANKA, ")
            ' Same timestamp and operator values as in Insert_R24_SIRSHAMAE, with single quotes
            ' doubled.
            MySql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            MySql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            MySql.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN ")
            MySql.AppendLine("FROM ")
            MySql.AppendLine(" D31_SIR_HD AS D31 ")
            ' This derived table limits D32_SIR_BD to this slip and company before the join, and
            ' adds RECALC_ZEIOFF as an extra column.
            MySql.AppendLine(" INNER JOIN ( ")
            MySql.AppendLine("")
            MySql.AppendLine("/* ↓ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↓ */ ")
            MySql.AppendLine("SELECT")
            MySql.AppendLine(" D32.KAISYA_CD, D32.DATA_NO, D32.SOUKO_CD, D32.HIN_CD, D32.DENKU_CD,D32.LINE_NO, ")
            MySql.AppendLine(" D32.SUR, D32.JUR, D32.LOT_RENBAN, D32.LOT_NO, D32.SELL_BY_YMD, D32.BIKOU, D32.HAIFU_TANKA, D32.HAIFU_KIN, ")
            MySql.AppendLine(" D32.BIKOU2,")
            MySql.AppendLine(" D32.MEI_SEQ,")
            MySql.AppendLine(" D32.JUR_HAIFU_TANKA,")
            MySql.AppendLine(" D32.G_TANKA_FL,")
            ' With G_TANKA_FL 'K' the amount is JUR times JUR_TANKA_ZEIOFF; otherwise it is SUR
            ' times TANKA_ZEIOFF, so SUR 3 at 120.5 gives 361.5. When either the quantity or the
            ' unit price is 0, the stored ZEIOFF is used unchanged.
            MySql.AppendLine(" (CASE D32.G_TANKA_FL")
            MySql.AppendLine("   WHEN 'K' THEN")
            MySql.AppendLine("    (CASE ")
            MySql.AppendLine("      WHEN ((D32.JUR = 0) OR (D32.JUR_TANKA_ZEIOFF = 0)) THEN D32.ZEIOFF ")
            MySql.AppendLine("      ELSE (D32.JUR * D32.JUR_TANKA_ZEIOFF) ")
            MySql.AppendLine("     END) ")
            MySql.AppendLine("   ELSE ")
            MySql.AppendLine("    (CASE ")
            MySql.AppendLine("      WHEN ((D32.SUR = 0) OR (D32.TANKA_ZEIOFF = 0)) THEN D32.ZEIOFF ")
            MySql.AppendLine("      ELSE (D32.SUR * D32.TANKA_ZEIOFF) ")
            MySql.AppendLine("     END) ")
            MySql.AppendLine("  END) AS RECALC_ZEIOFF ")
            MySql.AppendLine("FROM ")
            MySql.AppendLine(" D32_SIR_BD AS D32 ")
            MySql.AppendLine("WHERE ")
            MySql.AppendLine(" D32.DATA_NO = " & PI_DataNo & " AND ")
            MySql.AppendLine(" D32.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            MySql.AppendLine("/* ↑ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↑ */ ")
            MySql.AppendLine("")
            MySql.AppendLine(" ) AS D32 ON ")
            MySql.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            MySql.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            MySql.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            MySql.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            MySql.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
            MySql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            MySql.AppendLine("  (D32.KAISYA_CD = M52.KAISYA_CD AND ")
            MySql.AppendLine("   D32.HIN_CD = M52.HIN_CD) ")
            MySql.AppendLine("WHERE ")
            MySql.AppendLine(" D31.DATA_NO = " & PI_DataNo & " AND ")
            ' Skipped rows: those with a blank or all-space warehouse or item code, slip codes
            ' with SUR_FUGO 0, and items whose M52_HIN.ZAIKO_YOUHI is not 1. The inner join to
            ' M52_HIN also drops body rows that have no matching item.
            MySql.AppendLine(" RTRIM(D32.SOUKO_CD) <> '' AND ")
            MySql.AppendLine(" RTRIM(D32.HIN_CD) <> '' AND ")
            MySql.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            MySql.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            MySql.AppendLine(" D31.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Every non-aggregated column the SELECT uses must be grouped here, including HAIT_YMD
            ' for the INOUT_YMD CASE and both sign columns. D31.TAX_PROC_FL is also a grouping key
            ' even though it is not selected.
            MySql.AppendLine("GROUP BY ")
            MySql.AppendLine(" D31.KAISYA_CD, ")
            MySql.AppendLine(" D32.SOUKO_CD, ")
            MySql.AppendLine(" D32.HIN_CD, ")
            MySql.AppendLine(" D31.DEN_YMD, ")
            MySql.AppendLine(" D31.HAIT_YMD, ")
            MySql.AppendLine(" D31.DATA_NO, ")
            MySql.AppendLine(" D32.LOT_NO, ")
            MySql.AppendLine(" D32.LOT_RENBAN, ")
            MySql.AppendLine(" D32.LINE_NO, ")
            MySql.AppendLine(" D32.MEI_SEQ, ")
            MySql.AppendLine(" D32.DENKU_CD, ")
            MySql.AppendLine(" D32.G_TANKA_FL, ")
            MySql.AppendLine(" D32.HAIFU_TANKA, ")
            MySql.AppendLine(" D32.JUR_HAIFU_TANKA, ")
            MySql.AppendLine(" D31.TAX_PROC_FL, ")
            MySql.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")
            sysrc = m_Com01.RunSql(MySql.ToString(), 0)
            ' Same result handling as the other inserts; only Ok reaches Return 0.
            Select Case sysrc
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf & _
                                "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計テーブルから削除
    ''' </summary>
    ''' <returns>0：正常  0以外：異常</returns>
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                          ByVal PI_DataNo As Integer, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim sysrc As Com01Def.Com01Err

        Delete_R31_SOUKO_HIN = -255

        Try

            PO_ErrMsg = ""

            strSql = ""
            strSql += "DELETE FROM R31_SOUKO_HIN "
            strSql += "WHERE "
            ' Only rows with class '1' are removed. Rows that Insert_R31_SOUKO_HIN wrote for the
            ' same data number with a different first DENKU_CD character stay in place.
            strSql += " DEN_BNR_CD = '1' AND "
            strSql += " DATA_NO = " & PI_DataNo & " AND "
            strSql += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            sysrc = m_Com01.RunSql(strSql, 0)
            Select Case sysrc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 在庫管理テーブルに追加
    ''' </summary>
    ''' <param name="PI_DataNo">制御テーブルの更新開始値</param>
    ''' <returns>0:正常 0以外:異常</returns>
    Private Function Insert_R33_LOT(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByVal PI_MntYmd As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim sysrc As Com01Def.Com01Err
        Dim MySql As New StringBuilder()

        Insert_R33_LOT = -255

        Try

            PO_ErrMsg = ""

            MySql.Length = 0
            MySql.AppendLine("INSERT INTO R33_LOT ")
            ' The SELECT below supplies these twenty columns in the same order.
            MySql.AppendLine("(KAISYA_CD, ")
            MySql.AppendLine("LOT_RENBAN, ")
            MySql.AppendLine("ORG_LOT_RENBAN, ")
            MySql.AppendLine("DEN_BNR_CD, ")
            MySql.AppendLine("DATA_NO, ")
            MySql.AppendLine("MEI_SEQ, ")
            MySql.AppendLine("LOT_NO, ")
            MySql.AppendLine("LOT_IN_YMD, ")
            MySql.AppendLine("G_TANKA_FL, ")
            MySql.AppendLine("KIKAKU, ")
            MySql.AppendLine("BIKOU, ")
            MySql.AppendLine("BIKOU2, ")
            MySql.AppendLine("SELL_BY_YMD, ")
            MySql.AppendLine("SUR_TANI_NM, ")
            MySql.AppendLine("JUR_TANI_NM, ")
            MySql.AppendLine("LOT_GENTANKA_SUR, ")
            MySql.AppendLine("LOT_GENTANKA_JUR, ")
            MySql.AppendLine("TRK_YMD, ")
            MySql.AppendLine("MNT_YMD, ")
            MySql.AppendLine("INPMAN) ")
            MySql.AppendLine("SELECT  ")
            MySql.AppendLine("B.KAISYA_CD, ")
            MySql.AppendLine("B.LOT_RENBAN, ")
            ' ORG_LOT_RENBAN wraps the lot sequence in 'S' and 'E', so LOT_RENBAN 42 becomes
            ' 'S42E'.
            MySql.AppendLine("'S' + CAST(B.LOT_RENBAN AS VARCHAR) + 'E' AS ORG_LOT_RENBAN, ")
            ' DEN_BNR_CD is fixed at '1', which is the class that Delete_R33_LOT removes.
            MySql.AppendLine("'1' AS DEN_BNR_CD, ")
            MySql.AppendLine("B.DATA_NO, ")
            MySql.AppendLine("B.MEI_SEQ, ")
            MySql.AppendLine("B.LOT_NO, ")
            ' LOT_IN_YMD uses the same fallback from an empty HAIT_YMD to DEN_YMD as INOUT_YMD in
            ' Insert_R31_SOUKO_HIN.
            MySql.AppendLine(" (CASE RTRIM(H.HAIT_YMD) ")
            MySql.AppendLine(" WHEN '' THEN H.DEN_YMD ")
            MySql.AppendLine(" ELSE H.HAIT_YMD ")
            MySql.AppendLine(" END) AS LOT_IN_YMD, ")
            MySql.AppendLine("B.G_TANKA_FL, ")
            MySql.AppendLine("B.KIKAKU, ")
            MySql.AppendLine("B.BIKOU, ")
            MySql.AppendLine("B.BIKOU2, ")
            MySql.AppendLine("B.SELL_BY_YMD, ")
            ' SUR_TANI_NM comes from the body's TANI_NM, and JUR_TANI_NM from the item master. The
            ' lot unit prices are the body's HAIFU unit prices.
            MySql.AppendLine("B.TANI_NM, ")
            MySql.AppendLine("M52.JUR_TANI_NM, ")
            MySql.AppendLine("B.HAIFU_TANKA, ")
            MySql.AppendLine("B.JUR_HAIFU_TANKA, ")
            MySql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            MySql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            ' INPMAN is copied from the body row, not taken from gstrInpMan as in the other two
            ' inserts.
            MySql.AppendLine(" B.INPMAN ")
            MySql.AppendLine("FROM D31_SIR_HD AS H  ")
            MySql.AppendLine("INNER JOIN D32_SIR_BD AS B ON ")
            MySql.AppendLine("B.DATA_NO = H.DATA_NO AND  ")
            ' Body and item rows are matched on FK01.gstrKaiCd while the header is filtered on
            ' PI_KaisyaCd. Rows are produced only when both name the same company.
            MySql.AppendLine("B.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            MySql.AppendLine("INNER JOIN M52_HIN AS M52 ON ")
            MySql.AppendLine("M52.HIN_CD = B.HIN_CD AND  ")
            MySql.AppendLine("M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            MySql.AppendLine("WHERE  ")
            MySql.AppendLine("B.DATA_NO = " & PI_DataNo & " AND  ")
            ' Only body rows with DENKU_CD '110' or '120' and a nonzero LOT_RENBAN become lot
            ' rows, so lines without a lot sequence are skipped.
            MySql.AppendLine("B.DENKU_CD IN ('110','120') AND ")
            '▼▼ 2015/11/04 add ------------------
            MySql.AppendLine("B.LOT_RENBAN <> 0 AND ")
            '▲▲ 2015/11/04 add ------------------
            MySql.AppendLine("H.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            sysrc = m_Com01.RunSql(MySql.ToString(), 0)
            Select Case sysrc
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "在庫管理テーブルの追加に失敗しました。" & vbCrLf & _
                                "(Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0


        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name

        End Try

    End Function


    ''' <summary>
    ''' Lot管理ﾃｰﾌﾞﾙから削除(110：一般仕入,120：コード外仕入)
    ''' </summary>
    ''' <returns>0：正常  0以外：異常</returns>
    Private Function Delete_R33_LOT(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim sysrc As Com01Def.Com01Err
        Dim MySql As New StringBuilder()

        Delete_R33_LOT = -255

        Try
            PO_ErrMsg = ""

            MySql.Length = 0
            MySql.AppendLine("DELETE FROM R33_LOT ")
            MySql.AppendLine("WHERE ")
            ' This removes the class '1' rows for this slip and company, which includes every row
            ' Insert_R33_LOT writes for the same data number and company.
            MySql.AppendLine("DEN_BNR_CD = '1' AND ")
            MySql.AppendLine("DATA_NO = " & PI_DataNo & " AND ")
            MySql.AppendLine("KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            sysrc = m_Com01.RunSql(MySql.ToString(), 0)
            ' LockErr gets its own message; any other non-Ok result, including a key error, gets
            ' the generic deletion message and keeps -255.
            Select Case sysrc
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "Lot管理ﾃｰﾌﾞﾙの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "((Lot管理ﾃｰﾌﾞﾙ　仕入データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            ' As in the other methods, the message adds this method's class and name, and the
            ' return value stays at -255.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        frame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        frame.GetMethod().Name
        End Try

    End Function

#End Region

End Class
