' Fills the work table WLU52_YOSIN with credit figures for the current terminal and company, using
' set-based UPDATE statements built as SQL text. SirskZan returns a supplier-and-opening-balance
' query. SQL_GetKaikake_I and SQL_GetKaikake_C each paste that query into several branches, add
' opening balances and slip amounts up to the date in txtDenDay, and write the total to
' KAIKAKE_KIN. The two methods differ in which branches and tax columns they add. SQL_GetSite
' writes SITE_KIN from slip bodies bounded by txtTegDay and txtDenDay. All three updates match
' work rows on SOUSAI_CD, use the shared FK01 connection, company code and terminal id, pass text
' values through EscapeSqlLiteral, and report failure through the ByRef message.
Imports MiteRio.Com01Def
Imports System.Text

Partial Public Class CreditControlTableForm
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Recomputes KAIKAKE_KIN as the per-payee sum of four UNION ALL branches: the opening balance,
    ''' two purchase branches split on D31.TAX_PROC_FL that both add ZEIOFF + IKKATUZEI, and
    ''' minus-sign slips that add ZEIOFF + ZEI. Example: for payee P with opening 1000, branch two
    ''' 500, branch three 300 and branch four 200, KAIKAKE_KIN becomes 2000 on every work row whose
    ''' SOUSAI_CD is P.
    ''' </summary>
    Public Function SQL_GetKaikake_I(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result on every path that does not reach the Ok or Inv case, including
        ' exceptions.
        SQL_GetKaikake_I = -255

        Dim RtnCode As Com01Err
        Dim CursorSQL As String = ""
        Dim UpdateSql As New StringBuilder

        Dim DSet As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '仕入先残
            CursorSQL = SirskZan()

            ' The cursor text is pasted as a derived table into each branch, so it is evaluated
            ' once per copy. Changes to SirskZan must keep KAISYA_CD, SIRSK_CD, SIHSK_CD,
            ' ST_KAZN_YMD and ST_KAZN_KIN, which the branches read.
            With UpdateSql
                .Length = 0

                ' Because of the INNER JOIN, work rows whose SOUSAI_CD matches no payee in A are
                ' not touched, and they keep the KAIKAKE_KIN they held before.
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" KAIKAKE_KIN = A.KAIKAKE_KIN ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine("KAI.SEQSK_CD, ")
                ' Each branch supplies literal 0 for the two columns it does not own, so adding
                ' the three summed columns gives the payee total. The branches' own ISNULL calls
                ' keep one missing amount from blanking the whole sum.
                .AppendLine("isnull(KAI.ST_KAZN_KIN + KAI.SIR_KIN + KAI.SHA_KIN ,0) AS KAIKAKE_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                ' The cursor's SIHSK_CD is exposed as SEQSK_CD, so the amounts of every supplier
                ' sharing a payee code are rolled into one total before the join to SOUSAI_CD.
                .AppendLine(" Z.SIHSK_CD AS SEQSK_CD,")
                .AppendLine(" SUM(Z.ST_KAZN_KIN) AS ST_KAZN_KIN, ")
                .AppendLine(" SUM(Z.SIR_KIN) AS SIR_KIN, ")
                .AppendLine(" SUM(Z.SHA_KIN) AS SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")

                '①前月残＋期首当月仕前＋期首当月仕訳済み相殺残高取得
                .AppendLine("( ")
                ' Branch one carries only the opening amount. Grouping by the constant SIR_KIN and
                ' SHA_KIN columns leaves it grouped by payee alone.
                .AppendLine("SELECT ")
                .AppendLine("A_ZAN.SIHSK_CD, ")
                .AppendLine("SUM(A_ZAN.ST_KAZN_KIN) AS ST_KAZN_KIN, ")
                .AppendLine("A_ZAN.SIR_KIN, ")
                .AppendLine("A_ZAN.SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                ' SirskZan already turns a missing balance row into 0, so such a supplier
                ' contributes 0 instead of dropping out.
                .AppendLine(" ISNULL(SUM(M64.ST_KAZN_KIN), 0) AS ST_KAZN_KIN, ")
                .AppendLine(" 0 AS SIR_KIN, ")
                .AppendLine(" 0 AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD")
                .AppendLine(") AS A_ZAN ")
                .AppendLine("GROUP BY A_ZAN.SHA_KIN,A_ZAN.SIR_KIN,A_ZAN.SIHSK_CD ")
                .AppendLine(") ")

                ' UNION ALL keeps identical rows. Two branches can return the same tuple for one
                ' payee, and plain UNION would collapse them and lose one amount.
                .AppendLine(" UNION ALL ")

                '②当月仕入再計算仕訳額取得()
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("B_SIR.SIHSK_CD, ")
                .AppendLine("B_SIR.ST_KAZN_KIN, ")
                .AppendLine("SUM(B_SIR.SIR_KIN) AS SIR_KIN, ")
                .AppendLine("B_SIR.SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_KAZN_KIN, ")
                ' Branch two counts posted (KEIJO_FL Sumi), plus-sign, credit (GENKAKE_FL Kake)
                ' slips dated after the supplier's opening-balance date and up to the cutoff, but
                ' only where the header's TAX_PROC_FL is not Nasi.
                .AppendLine(" ISNULL((SUM(R21.ZEIOFF) + SUM(R21.IKKATUZEI)), 0) AS SIR_KIN, ")
                .AppendLine(" 0 AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD ,")
                .AppendLine(" M64.SIHSK_CD")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                ' The join on company and SIHSK_CD ties each cursor row to that payee's R21
                ' records. D31 supplies the header tax flag, and C06 supplies the slip category's
                ' sign and credit flags.
                .AppendLine(" INNER JOIN R21_SIRSHA AS R21 ON ")
                .AppendLine("  (M64.KAISYA_CD = R21.KAISYA_CD AND ")
                .AppendLine("   M64.SIHSK_CD = R21.SIHSK_CD) ")
                .AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
                .AppendLine("  (R21.KAISYA_CD = D31.KAISYA_CD AND ")
                .AppendLine("   R21.DATA_NO = D31.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                ' The enum is concatenated as its number. This condition is all that separates
                ' branch two from branch three, which uses =, so no slip is counted in both.
                .AppendLine(" D31.TAX_PROC_FL <> " & genmTaxProcFl.Nasi & " AND ")
                ' Dates are compared as text. A supplier with no balance row has eight spaces
                ' here, which sort below digit characters, so all of its slips up to the cutoff
                ' are counted.
                .AppendLine(" R21.DEN_YMD > M64.ST_KAZN_YMD AND ")
                ' The cutoff is inclusive, and the same txtDenDay text bounds branches two to
                ' four, so they all stop at the same date.
                .AppendLine(" R21.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                .AppendLine(" R21.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                .AppendLine(" C06.KAIK_FUGO = '" & genmKasanFugo.Plus & "' AND")
                .AppendLine(" C06.GENKAKE_FL = " & genmGenKakeFl.Kake & " ")
                ' Rows are grouped first per supplier and payee, then per payee with constant
                ' ST_KAZN_KIN and SHA_KIN. Each branch therefore yields one row per payee that has
                ' qualifying slips.
                .AppendLine(" GROUP BY M64.SIRSK_CD,M64.SIHSK_CD) ")
                .AppendLine(" AS B_SIR")
                .AppendLine(" GROUP BY B_SIR.SIHSK_CD,")
                .AppendLine(" B_SIR.ST_KAZN_KIN,")
                .AppendLine(" B_SIR.SHA_KIN")
                .AppendLine(") ")

                .AppendLine(" UNION ALL ")

                '③当月仕訳額取得
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("C_ZAN.SIHSK_CD, ")
                .AppendLine("C_ZAN.ST_KAZN_KIN, ")
                .AppendLine("SUM(C_ZAN.SIR_KIN) AS SIR_KIN, ")
                .AppendLine("C_ZAN.SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_KAZN_KIN, ")
                .AppendLine(" ISNULL((SUM(R21.ZEIOFF) + SUM(R21.IKKATUZEI)), 0) AS SIR_KIN, ")
                .AppendLine(" 0 AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine(" INNER JOIN R21_SIRSHA AS R21 ON ")
                .AppendLine("  (M64.KAISYA_CD = R21.KAISYA_CD AND ")
                .AppendLine("   M64.SIHSK_CD = R21.SIHSK_CD) ")
                .AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
                .AppendLine("  (R21.KAISYA_CD = D31.KAISYA_CD AND ")
                .AppendLine("   R21.DATA_NO = D31.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                ' Branch three repeats branch two for headers whose TAX_PROC_FL equals Nasi,
                ' adding the same ZEIOFF + IKKATUZEI columns.
                .AppendLine(" D31.TAX_PROC_FL = " & genmTaxProcFl.Nasi & " AND ")
                .AppendLine(" R21.DEN_YMD > M64.ST_KAZN_YMD AND ")
                .AppendLine(" R21.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                .AppendLine(" R21.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                .AppendLine(" C06.KAIK_FUGO = '" & genmKasanFugo.Plus & "' AND")
                .AppendLine(" C06.GENKAKE_FL = " & genmGenKakeFl.Kake & " ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD")
                .AppendLine(") AS C_ZAN ")
                .AppendLine("GROUP BY C_ZAN.SIHSK_CD, ")
                .AppendLine("C_ZAN.ST_KAZN_KIN, ")
                .AppendLine("C_ZAN.SHA_KIN ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")

                '④当月仕訳額取得(内税調整レコード作成分)
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("D_ZAN.SIHSK_CD, ")
                .AppendLine("D_ZAN.ST_KAZN_KIN, ")
                .AppendLine("D_ZAN.SIR_KIN, ")
                .AppendLine("SUM(D_ZAN.SHA_KIN) AS SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_KAZN_KIN, ")
                .AppendLine(" 0 AS SIR_KIN, ")
                ' Branch four has no D31 join and no KEIJO_FL or GENKAKE_FL filter. Every
                ' minus-sign slip in the date window feeds SHA_KIN as ZEIOFF + ZEI, whether posted
                ' or not.
                .AppendLine(" ISNULL((SUM(R21.ZEIOFF) + SUM(R21.ZEI)), 0) AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine(" INNER JOIN R21_SIRSHA AS R21 ON ")
                .AppendLine("  (M64.KAISYA_CD = R21.KAISYA_CD AND ")
                .AppendLine("   M64.SIHSK_CD = R21.SIHSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R21.DEN_YMD > M64.ST_KAZN_YMD AND ")
                .AppendLine(" R21.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                ' KAIK_FUGO Minus here, against Plus in the purchase branches, is what separates
                ' these slips. SHA_KIN is added rather than subtracted, so its effect depends on
                ' the sign stored in the amounts.
                .AppendLine(" C06.KAIK_FUGO = '" & genmKasanFugo.Minus & "' ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD ")
                .AppendLine(") AS D_ZAN ")
                .AppendLine("GROUP BY D_ZAN.SIHSK_CD, ")
                .AppendLine("D_ZAN.ST_KAZN_KIN, ")
                .AppendLine("D_ZAN.SIR_KIN ")
                .AppendLine(") ")
                .AppendLine(" ) AS Z ")
                .AppendLine("GROUP BY Z.SIHSK_CD ")
                .AppendLine(") AS KAI ")
                .AppendLine(") AS A ON  ")
                .AppendLine("A.SEQSK_CD=WK.SOUSAI_CD")
                .AppendLine("WHERE " & vbCrLf)
                ' Limits the update to this terminal's rows for this company, so rows of other
                ' terminals in the same table are left unchanged.
                .AppendLine(" WK.TANID = '" & EscapeSqlLiteral(FK01.gstrTanmatu) & "' AND WK.KAISYA_CD = '" & EscapeSqlLiteral(FK01.gstrKaiCd) & "' " & vbCrLf)


            End With

            ' The DataSet only receives whatever ExecuteAdapter returns for an UPDATE, and it is
            ' disposed in Finally.
            DSet = New DataSet

            '更新実行
            RtnCode = FK01.gcnnMain.ExecuteAdapter(UpdateSql.ToString, DSet, "")

            ' Com01Err.Inv counts as success here, so a key-violation result still returns 0 with
            ' an empty message.
            Select Case RtnCode
                Case Com01Err.Ok

                    '正常時
                    SQL_GetKaikake_I = 0

                Case Com01Err.Inv

                    '主キー違反（排他エラー）
                    SQL_GetKaikake_I = 0

                ' Any other code keeps the result at -255 and reports the fixed KAIKAKE update
                ' error text.
                Case Else

                    'ＳＱＬエラー
                    PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_KAI

            End Select

        Catch ex As System.Exception

            'Exceptionエラーメッセージ設定
            Dim Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Frame 0 of a trace created here is this method, so the message ends with this class
            ' name and method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod().ReflectedType.ToString() & vbCrLf & Frame.GetMethod().Name

        Finally
            '後始末
            Try
                ' Errors while disposing are swallowed so they cannot replace the result or
                ' message set above.
                If DSet IsNot Nothing Then
                    DSet.Dispose()
                    DSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Performs the same KAIKAKE_KIN update with three branches: the opening balance, one purchase
    ''' branch that ignores TAX_PROC_FL and adds ZEIOFF + ZEI, and the same minus-sign branch.
    ''' Example: opening 1000, purchases 800 and minus slips 200 give 2000. Return codes and error
    ''' handling are the same as in SQL_GetKaikake_I.
    ''' </summary>
    Public Function SQL_GetKaikake_C(ByRef PO_ErrMsg As String) As Integer

        SQL_GetKaikake_C = -255

        Dim RtnCode As Com01Err
        Dim CursorSQL As String = ""
        Dim UpdateSql As New StringBuilder

        Dim DSet As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '仕入先残
            CursorSQL = SirskZan()

            With UpdateSql
                .Length = 0

                ' As in SQL_GetKaikake_I, work rows with no matching payee keep their previous
                ' KAIKAKE_KIN.
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" KAIKAKE_KIN = A.KAIKAKE_KIN ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine("KAI.SEQSK_CD, ")
                .AppendLine("isnull(KAI.ST_KAZN_KIN + KAI.SIR_KIN + KAI.SHA_KIN ,0) AS KAIKAKE_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" Z.SIHSK_CD AS SEQSK_CD,")
                .AppendLine(" SUM(Z.ST_KAZN_KIN) AS ST_KAZN_KIN, ")
                .AppendLine(" SUM(Z.SIR_KIN) AS SIR_KIN, ")
                .AppendLine(" SUM(Z.SHA_KIN) AS SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")

                '①前月残＋期首当月仕前＋期首当月仕訳済み相殺残高取得
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("A_ZAN.SIHSK_CD, ")
                .AppendLine("SUM(A_ZAN.ST_KAZN_KIN) AS ST_KAZN_KIN, ")
                .AppendLine("A_ZAN.SIR_KIN, ")
                .AppendLine("A_ZAN.SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" ISNULL(SUM(M64.ST_KAZN_KIN), 0) AS ST_KAZN_KIN, ")
                .AppendLine(" 0 AS SIR_KIN, ")
                .AppendLine(" 0 AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD")
                .AppendLine(") AS A_ZAN ")
                .AppendLine("GROUP BY A_ZAN.SHA_KIN,A_ZAN.SIR_KIN,A_ZAN.SIHSK_CD ")
                .AppendLine(") ")

                ' UNION ALL is needed for the same reason as above: identical branch rows must
                ' both be counted.
                .AppendLine(" UNION ALL ")

                '③当月仕訳額取得
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("C_ZAN.SIHSK_CD, ")
                .AppendLine("C_ZAN.ST_KAZN_KIN, ")
                .AppendLine("SUM(C_ZAN.SIR_KIN) AS SIR_KIN, ")
                .AppendLine("C_ZAN.SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_KAZN_KIN, ")
                ' Unlike the purchase branches of SQL_GetKaikake_I, D31 is joined but not filtered
                ' and ZEI replaces IKKATUZEI. One branch thus covers every posted plus-sign credit
                ' slip that has a D31 header.
                .AppendLine(" ISNULL((SUM(R21.ZEIOFF) + SUM(R21.ZEI)), 0) AS SIR_KIN, ")
                .AppendLine(" 0 AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine(" INNER JOIN R21_SIRSHA AS R21 ON ")
                .AppendLine("  (M64.KAISYA_CD = R21.KAISYA_CD AND ")
                .AppendLine("   M64.SIHSK_CD = R21.SIHSK_CD) ")
                .AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
                .AppendLine("  (R21.KAISYA_CD = D31.KAISYA_CD AND ")
                .AppendLine("   R21.DATA_NO = D31.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                ' The date window is the same as in the other branches: after the opening-balance
                ' date, up to and including txtDenDay.
                .AppendLine(" R21.DEN_YMD > M64.ST_KAZN_YMD AND ")
                .AppendLine(" R21.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                .AppendLine(" R21.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                .AppendLine(" C06.KAIK_FUGO = '" & genmKasanFugo.Plus & "' AND")
                .AppendLine(" C06.GENKAKE_FL = " & genmGenKakeFl.Kake & " ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD")
                .AppendLine(") AS C_ZAN ")
                .AppendLine("GROUP BY C_ZAN.SIHSK_CD, ")
                .AppendLine("C_ZAN.ST_KAZN_KIN, ")
                .AppendLine("C_ZAN.SHA_KIN ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")

                '④当月仕訳額取得(内税調整レコード作成分)
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine("D_ZAN.SIHSK_CD, ")
                .AppendLine("D_ZAN.ST_KAZN_KIN, ")
                .AppendLine("D_ZAN.SIR_KIN, ")
                .AppendLine("SUM(D_ZAN.SHA_KIN) AS SHA_KIN ")
                .AppendLine("FROM ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_KAZN_KIN, ")
                .AppendLine(" 0 AS SIR_KIN, ")
                .AppendLine(" ISNULL((SUM(R21.ZEIOFF) + SUM(R21.ZEI)), 0) AS SHA_KIN, ")
                .AppendLine(" M64.SIRSK_CD,")
                .AppendLine(" M64.SIHSK_CD")
                .AppendLine("FROM ")
                .AppendLine(" (" & CursorSQL & ") AS M64 ")
                .AppendLine(" INNER JOIN R21_SIRSHA AS R21 ON ")
                .AppendLine("  (M64.KAISYA_CD = R21.KAISYA_CD AND ")
                .AppendLine("   M64.SIHSK_CD = R21.SIHSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R21.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R21.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R21.DEN_YMD > M64.ST_KAZN_YMD AND ")
                .AppendLine(" R21.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                .AppendLine(" C06.KAIK_FUGO = '" & genmKasanFugo.Minus & "' ")
                .AppendLine("GROUP BY M64.SIRSK_CD,M64.SIHSK_CD ")
                .AppendLine(") AS D_ZAN ")
                .AppendLine("GROUP BY D_ZAN.SIHSK_CD, ")
                .AppendLine("D_ZAN.ST_KAZN_KIN, ")
                .AppendLine("D_ZAN.SIR_KIN ")
                .AppendLine(") ")
                .AppendLine(" ) AS Z ")
                .AppendLine("GROUP BY Z.SIHSK_CD ")
                .AppendLine(") AS KAI ")
                .AppendLine(") AS A ON  ")
                .AppendLine("A.SEQSK_CD=WK.SOUSAI_CD")
                .AppendLine("WHERE " & vbCrLf)
                ' The terminal and company scope is the same as in SQL_GetKaikake_I.
                .AppendLine(" WK.TANID = '" & EscapeSqlLiteral(FK01.gstrTanmatu) & "' AND WK.KAISYA_CD = '" & EscapeSqlLiteral(FK01.gstrKaiCd) & "' " & vbCrLf)


            End With

            DSet = New DataSet

            '更新実行
            RtnCode = FK01.gcnnMain.ExecuteAdapter(UpdateSql.ToString, DSet, "")

            ' Ok and Inv both give 0; every other code keeps -255 and sets the update error text.
            Select Case RtnCode
                Case Com01Err.Ok

                    '正常時
                    SQL_GetKaikake_C = 0

                Case Com01Err.Inv

                    '主キー違反（排他エラー）
                    SQL_GetKaikake_C = 0

                Case Else

                    'ＳＱＬエラー
                    PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_KAI

            End Select

        Catch ex As System.Exception

            'Exceptionエラーメッセージ設定
            Dim Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Frame 0 names this method, so the message identifies SQL_GetKaikake_C.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Frame.GetMethod().ReflectedType.ToString() & vbCrLf & Frame.GetMethod().Name

        Finally
            '後始末
            Try
                ' Errors while disposing are ignored so they cannot change the outcome.
                If DSet IsNot Nothing Then
                    DSet.Dispose()
                    DSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 仕入先残の存在有無を判定するデータセットを作成する SQL
    ''' </summary>
    ''' <Method>Function SirskZan() As String</Method>
    ''' <Argument>なし</Argument>
    ''' <Return>仕入先残の存在有無の判定を行う CURSOR の SQL 文</Return>
    ''' <Remarks>仕入先残を結合条件とする検索条件式を生成し返す</Remarks>
    Public Function SirskZan() As String

        ' Yields one row per balance match for each supplier of the current company that is its
        ' own payee. The LEFT JOIN keeps suppliers without a balance row, giving them eight spaces
        ' for dates and 0 for amounts.
        Dim SQL As New StringBuilder

        SQL.Length = 0
        SQL.AppendLine("SELECT ")
        SQL.AppendLine(" M42.KAISYA_CD, M42.SIRSK_CD,M42.SIHSK_CD, ")                   '仕入先ＣＤ
        SQL.AppendLine(" ISNULL(M64.ST_KAZN_YMD, SPACE(8)) AS ST_KAZN_YMD, ")           '期首月度
        SQL.AppendLine(" ISNULL(M64.ST_KAZN_KIN, 0) AS ST_KAZN_KIN, ")                  '期首金額
        SQL.AppendLine(" ISNULL(M64.ST_SHZN_YMD, SPACE(8)) AS ST_SHZN_YMD, ")           '期首消費税取引月度
        SQL.AppendLine(" ISNULL(M64.ST_SHZN_KIN, 0) AS ST_SHZN_KIN ")                   '期首消費税額計
        SQL.AppendLine("FROM ")
        SQL.AppendLine(" M42_SIRSK AS M42 ")                                    '仕入先マスタ
        SQL.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")                           '仕入先残テーブル
        SQL.AppendLine("  (M42.KAISYA_CD = M64.KAISYA_CD AND ")
        ' The balance table's SIHSK_CD is matched to the supplier code SIRSK_CD. Each matching
        ' balance row produces its own output row, and the callers sum ST_KAZN_KIN per payee.
        SQL.AppendLine("   M42.SIRSK_CD = M64.SIHSK_CD) ")
        SQL.AppendLine("WHERE ")																	'検索条件式
        SQL.AppendLine(" M42.KAISYA_CD = '" & EscapeSqlLiteral(FK01.gstrKaiCd) & "' ")
        ' Suppliers paid through a different payee code are excluded, so only self-paying
        ' suppliers drive the callers' joins to R21.
        SQL.AppendLine(" AND M42.SIHSK_CD=M42.SIRSK_CD ")
        ' The text has no terminator, so callers can wrap it in parentheses as a derived table.
        SirskZan = SQL.ToString

    End Function

    ''' <summary>
    ''' Sets SITE_KIN on this terminal's rows to the per-payee sum of D82.KIN from category '314'
    ''' slip bodies. Headers are tied to suppliers through D81.SIHSK_CD = M42.SIRSK_CD and summed by
    ''' M42.SIHSK_CD, so several suppliers' slips can land on one payee. A failed RunSql or an
    ''' exception sets PO_ErrMsg to the site update error text.
    ''' </summary>
    Private Function SQL_GetSite(ByRef PO_ErrMsg As String) As Integer
        Dim stb As New StringBuilder
        SQL_GetSite = -255

        Try

            With stb

                .AppendLine("")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine("SITE_KIN = SIT.KIN ")
                .AppendLine("FROM  ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN (")
                .AppendLine("SELECT ")
                ' A payee with no qualifying slips produces no row in SIT, so its work row keeps
                ' its earlier SITE_KIN.
                .AppendLine(" ISNULL(SUM(D82.KIN), 0) AS KIN , ")
                .AppendLine(" M42.SIHSK_CD ")
                .AppendLine("FROM ")
                .AppendLine("D81_SHA_HD AS D81  ")
                .AppendLine("INNER JOIN D82_SHA_BD AS D82 ON ")
                .AppendLine(" (D81.KAISYA_CD = D82.KAISYA_CD AND  ")
                .AppendLine(" D81.DATA_NO = D82.DATA_NO)  ")
                .AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
                .AppendLine("(D81.KAISYA_CD = M42.KAISYA_CD AND  ")
                .AppendLine(" D81.SIHSK_CD = M42.SIRSK_CD)  ")
                .AppendLine(" WHERE ")
                .AppendLine(" D82.DENKU_CD = '314' AND ")
                ' The lower bound comes from txtTegDay on the body date and the upper bound from
                ' txtDenDay on the header date; both are inclusive text comparisons.
                .AppendLine("D82.TEG_YMD >= '" & EscapeSqlLiteral(txtTegDay.Text) & "' AND ")
                .AppendLine("D81.DEN_YMD <= '" & EscapeSqlLiteral(txtDenDay.Text) & "' AND ")
                .AppendLine("D81.KAISYA_CD = '" & EscapeSqlLiteral(FK01.gstrKaiCd) & "' ")
                .AppendLine("GROUP BY M42.SIHSK_CD")
                .AppendLine(") AS SIT ON ")
                .AppendLine(" SIT.SIHSK_CD = WK.SOUSAI_CD")
                .AppendLine("WHERE ")
                .AppendLine(" WK.TANID = '" & EscapeSqlLiteral(FK01.gstrTanmatu) & "' AND WK.KAISYA_CD = '" & EscapeSqlLiteral(FK01.gstrKaiCd) & "'")

                ' A negative RunSql result is reported here, while a thrown error goes to the
                ' Catch. Both set the same message.
                If FK01.gcnnMain.RunSql(stb.ToString, 0) < 0 Then
                    PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_SITE

                End If

            End With

        Catch ex As System.Exception

            ' The exception is also passed to SetExceptionMsg. Frame 1 of a trace created here is
            ' the caller of SQL_GetSite, unlike the frame 0 used by the KAIKAKE methods.
            PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_SITE
            'ExceptionエラーのMsgBox表示
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New System.Diagnostics.StackTrace().GetFrame(1))

        End Try

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside the surrounding quoted literal, and
    ''' turns Nothing into an empty string. Enum values concatenated into the SQL elsewhere do not
    ''' pass through this function.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
