' Builds and runs the SQL for a document-linkage listing, starting from one chosen base document
' type: order received, sales, purchase order or purchase. SubMakeJokenSql turns the conditions
' held in m_Joken into the shared fragment m_JokenSql. FncMakeKijunDenTbl calls it and then
' GetTaisyoDen_LineNo, which loads the base lines into DataSet table TAISYO. The GetData_*
' functions append the same m_JokenSql to their WHERE clauses. For each base line they fetch the
' linked lines of another document type into table JYU, URI, HTU, SIR or PRD, so m_JokenSql has to
' be built from the current m_Joken before any of these queries run. Every function here reports
' success as 0 and failure as -255, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports VBReport.CellReport.v10
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports InputMan.Win
Imports System.Text.RegularExpressions

Module MDL_LU54_001

    ''' <summary>
    ''' Shared WHERE fragment filled by SubMakeJokenSql. Every condition it holds ends in AND, so
    ''' each query appends it right after WHERE and then adds its own company-code condition to
    ''' close the clause. It refers to the aliases B, H and DN, so any query that appends it must
    ''' define all three. Being module-level, it keeps its content between calls until
    ''' SubMakeJokenSql clears it.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' Base document type kept in Joken.Tyohyo. With no explicit values the members are 0 to 3 in
    ''' declaration order. Every query branches on it to pick the body and header tables, the key
    ''' columns and the sort order.
    ''' </summary>
    Public Enum TaisyoSyu
        Jyu '受注
        Uri '売上
        Htu '発注
        Sir '仕入
    End Enum
    Public Enum NohinStatus
        All = 0
        Zan = 1
        Sumi = 2
    End Enum

    ''' <summary>
    '''PG制御①関連・構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure Joken
        ''' <summary>
        ''' Selects which document type the base lines come from. Initialize leaves it unchanged, so
        ''' it has to be set on its own.
        ''' </summary>
        Public Tyohyo As TaisyoSyu
        ''' <summary>
        ''' SubMakeJokenSql treats each string below as unset when it is empty and then adds no
        ''' condition for it. The document-number bounds are trimmed before that test, while the
        ''' dates and codes are compared without trimming.
        ''' </summary>
        Public DenNoFr As String
        Public DenNoTo As String
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public TokskCd As String
        Public SirskCd As String
        Public HinCd As String
        Public DenJigyouCd As String
        ''' <summary>
        ''' Clears every filter string before a new search so that SubMakeJokenSql emits no
        ''' condition for it.
        ''' </summary>
        Public Sub Initialize()
            DenNoFr = ""
            DenNoTo = ""
            DenYmdFr = ""
            DenYmdTo = ""
            TokskCd = ""
            SirskCd = ""
            HinCd = ""
            ' The business-unit filter starts at the unit entered at login only when the startup
            ' setting equals LoginJigyou. Otherwise it is empty and no JIGYOU_CD condition is
            ' generated.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                DenJigyouCd = gstrInpJigyou
            Else
                DenJigyouCd = ""
            End If
        End Sub
    End Structure

    '********************************************************************************
    '処理概要:受注したデータ抽出
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String
    '戻り値:True-正常, False-異常
    '********************************************************************************
    Public Function GetData_Jyu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' For each base line of a purchase-order, sales or purchase document, finds the
        ' order-received line it points to through the body's JDATA_NO and JMEI_SEQ, and returns
        ' the rows in table JYU. Base columns are aliased Kijun_* and linked columns Relay_*, so
        ' every GetData function yields tables of the same shape. DEN_BNR_CD is a constant tag,
        ' here '4'. The Select Case branches handle Htu, Uri and Sir.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer

        ' -255 is the result on every failure path, because the Exit Function after a failed read
        ' and the Catch block both leave the preset value. Only Return 0 reports success.
        GetData_Jyu = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            ' For a purchase-order base, Kijun_DEN_NO comes from the body's HTU_NO. Sales and
            ' purchase bases take DEN_NO from header H instead.
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Htu
                    strSQL.AppendLine(" B.HDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.HTU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.HMEI_SEQ AS Kijun_MEI_SEQ,  ")
                Case TaisyoSyu.Uri, TaisyoSyu.Sir
                    strSQL.AppendLine(" B.DATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" H.DEN_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.MEI_SEQ AS Kijun_MEI_SEQ,  ")
            End Select
            strSQL.AppendLine(" B.LINE_NO AS Kijun_LINE_NO,  ")
            strSQL.AppendLine(" '4' AS DEN_BNR_CD, ")
            ' The source order tables are left-joined, so a base line with no linked order still
            ' appears once, with every Relay_* column null. ISNULL turns those nulls into 0 or an
            ' empty string. A base line linked to several order lines appears once per linked
            ' line.
            strSQL.AppendLine(" ISNULL(JYU_H.JDATA_NO, 0) AS Relay_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(JYU_H.JYU_NO, 0) AS Relay_DEN_NO, ")
            strSQL.AppendLine(" ISNULL(JYU_B.LINE_NO, 0) AS Relay_LINE_NO, ")
            strSQL.AppendLine(" ISNULL(JYU_H.DEN_YMD, '') AS Relay_DEN_YMD, ")
            strSQL.AppendLine(" ISNULL(R_TK.TOKSK_RM, '') AS Relay_TOKSIR_RM, ")
            strSQL.AppendLine(" ISNULL(JYU_B.HIN_NM1, '') AS Relay_HIN_NM1, ")
            strSQL.AppendLine(" ISNULL(JYU_B.TANKA,0) AS Relay_TANKA, ")
            strSQL.AppendLine(" ISNULL(JYU_B.KIN,0) AS Relay_KIN, ")
            strSQL.AppendLine(" ISNULL(JYU_B.LOT_NO, '') AS Relay_LOT_NO, ")
            strSQL.AppendLine(" ISNULL(JYU_B.SUR,0) AS Relay_SUR ")

            strSQL.AppendLine("FROM ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Htu
                    strSQL.AppendLine(" D22_HTU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D21_HTU_HD AS H ON ")
                    ' Each join repeats the company code in its ON clause, so rows of another
                    ' company cannot match even when document numbers coincide.
                    strSQL.AppendLine(" H.HDATA_NO = B.HDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    ' This inner join to the supplier master drops base lines whose supplier has
                    ' no master row. GetTaisyoDen_LineNo uses the same inner join for these base
                    ' types.
                    strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                    strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JYU_B ON ")
                    strSQL.AppendLine(" B.JDATA_NO = JYU_B.JDATA_NO AND B.JMEI_SEQ = JYU_B.JMEI_SEQ AND JYU_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JYU_H ON ")
                    strSQL.AppendLine(" JYU_H.JDATA_NO = JYU_B.JDATA_NO AND JYU_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS R_TK ON ")
                    strSQL.AppendLine(" R_TK.TOKSK_CD = JYU_H.TOKSK_CD AND R_TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Case TaisyoSyu.Uri
                    strSQL.AppendLine(" D12_URI_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON ")
                    strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JYU_B ON ")
                    strSQL.AppendLine(" B.JDATA_NO = JYU_B.JDATA_NO AND B.JMEI_SEQ = JYU_B.JMEI_SEQ AND JYU_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JYU_H ON ")
                    strSQL.AppendLine(" JYU_H.JDATA_NO = JYU_B.JDATA_NO AND JYU_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS R_TK ON ")
                    strSQL.AppendLine(" R_TK.TOKSK_CD = JYU_H.TOKSK_CD AND R_TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Case TaisyoSyu.Sir
                    strSQL.AppendLine(" D32_SIR_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS H ON ")
                    strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                    strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JYU_B ON ")
                    strSQL.AppendLine(" B.JDATA_NO = JYU_B.JDATA_NO AND B.JMEI_SEQ = JYU_B.JMEI_SEQ AND JYU_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JYU_H ON ")
                    strSQL.AppendLine(" JYU_H.JDATA_NO = JYU_B.JDATA_NO AND JYU_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS R_TK ON ")
                    strSQL.AppendLine(" R_TK.TOKSK_CD = JYU_H.TOKSK_CD AND R_TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select

            ' The item and slip-category joins are shared by all base types. DN has to be present
            ' because m_JokenSql tests DN.ZEIDEN_FL.
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            ' m_JokenSql ends in AND and the company condition below closes it. If m_JokenSql is
            ' empty, the clause is just the company condition.
            strSQL.Append(m_JokenSql)
            With m_Joken
                strSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Htu
                        ' The sort is document number, then data number, then line number. This
                        ' keeps base lines in document order and keeps the rows of one base line
                        ' adjacent.
                        strSQL.AppendLine(" ORDER BY H.HTU_NO ASC, B.HDATA_NO ASC, B.LINE_NO ASC ")
                    Case TaisyoSyu.Uri, TaisyoSyu.Sir
                        strSQL.AppendLine(" ORDER BY H.DEN_NO ASC, B.DATA_NO ASC, B.LINE_NO ASC ")
                End Select
            End With

            ' ExecuteAdapter fills PO_ds with the result under the table name JYU, and a negative
            ' return counts as a read failure.
            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "JYU")
            If iRtn < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method itself. The message therefore
            ' carries the exception text, then the declaring type and the method name, and the
            ' result stays -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '********************************************************************************
    '処理概要:売上したデータ抽出
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String
    '戻り値:True-正常, False-異常
    '********************************************************************************
    Public Function GetData_Uri(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Works like GetData_Jyu but finds the sales lines linked to order-received or purchase
        ' base lines, into table URI with tag '5'. Order-received bodies link through JDATA_NO and
        ' JMEI_SEQ. Purchase bodies link through their own UDATA_NO and UMEI_SEQ, which match the
        ' sales body's DATA_NO and MEI_SEQ.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer

        GetData_Uri = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" B.JDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.JYU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.JMEI_SEQ AS Kijun_MEI_SEQ,  ")
                Case TaisyoSyu.Sir
                    strSQL.AppendLine(" B.DATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" H.DEN_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.MEI_SEQ AS Kijun_MEI_SEQ,  ")
            End Select
            strSQL.AppendLine(" B.LINE_NO AS Kijun_LINE_NO,  ")
            strSQL.AppendLine(" '5' AS DEN_BNR_CD, ")

            ' A base line linked to several sales lines gives one row per sales line. One linked
            ' to none gives a single row with zero and empty defaults.
            strSQL.AppendLine(" ISNULL(URI_H.DATA_NO, 0) AS Relay_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(URI_H.DEN_NO, 0) AS Relay_DEN_NO, ")
            strSQL.AppendLine(" ISNULL(URI_B.LINE_NO, 0) AS Relay_LINE_NO, ")
            strSQL.AppendLine(" ISNULL(URI_H.DEN_YMD, '') AS Relay_DEN_YMD, ")
            strSQL.AppendLine(" ISNULL(R_TK.TOKSK_RM, '') AS Relay_TOKSIR_RM, ")
            strSQL.AppendLine(" ISNULL(URI_B.HIN_NM1, '') AS Relay_HIN_NM1, ")
            strSQL.AppendLine(" ISNULL(URI_B.TANKA,0) AS Relay_TANKA, ")
            strSQL.AppendLine(" ISNULL(URI_B.KIN,0) AS Relay_KIN, ")
            strSQL.AppendLine(" ISNULL(URI_B.LOT_NO, '') AS Relay_LOT_NO, ")
            strSQL.AppendLine(" ISNULL(URI_B.SUR,0) AS Relay_SUR ")

            strSQL.AppendLine("FROM ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" D07_JYU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
                    strSQL.AppendLine(" H.JDATA_NO = B.JDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS URI_B ON ")
                    strSQL.AppendLine(" B.JDATA_NO = URI_B.JDATA_NO AND B.JMEI_SEQ = URI_B.JMEI_SEQ AND URI_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D11_URI_HD AS URI_H ON ")
                    strSQL.AppendLine("URI_H.DATA_NO = URI_B.DATA_NO AND URI_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS R_TK ON ")
                    strSQL.AppendLine(" R_TK.TOKSK_CD = URI_H.TOKSK_CD AND R_TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                Case TaisyoSyu.Sir
                    strSQL.AppendLine(" D32_SIR_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS H ON ")
                    strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                    strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS URI_B ON ")
                    strSQL.AppendLine(" B.UDATA_NO = URI_B.DATA_NO AND B.UMEI_SEQ = URI_B.MEI_SEQ AND URI_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D11_URI_HD AS URI_H ON ")
                    strSQL.AppendLine("URI_H.DATA_NO = URI_B.DATA_NO AND URI_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS R_TK ON ")
                    strSQL.AppendLine(" R_TK.TOKSK_CD = URI_H.TOKSK_CD AND R_TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select

            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)
            With m_Joken
                ' The company condition on the base body closes the trailing AND of m_JokenSql.
                strSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Jyu
                        ' Order-received bases sort on the body's JYU_NO, while purchase bases
                        ' sort on the header's DEN_NO.
                        strSQL.AppendLine(" ORDER BY B.JYU_NO ASC, B.JDATA_NO ASC, B.LINE_NO ASC ")
                    Case TaisyoSyu.Sir
                        strSQL.AppendLine(" ORDER BY H.DEN_NO ASC, B.DATA_NO ASC, B.LINE_NO ASC ")
                End Select
            End With

            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "URI")
            If iRtn < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '********************************************************************************
    '処理概要:発注したデータ抽出
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String
    '戻り値:True-正常, False-異常
    '********************************************************************************
    Public Function GetData_Htu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Finds the purchase-order lines linked to order-received lines or to purchase lines, and
        ' loads them into table HTU with tag '0'. Order-received lines are matched through the
        ' purchase-order body's JDATA_NO and JMEI_SEQ. Purchase lines are matched through HDATA_NO
        ' and HMEI_SEQ. Relay_LOT_NO is a constant empty string because no lot column is read from
        ' the purchase-order body.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer

        GetData_Htu = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" B.JDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.JYU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.JMEI_SEQ AS Kijun_MEI_SEQ,  ")
                Case TaisyoSyu.Sir
                    strSQL.AppendLine(" B.DATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" H.DEN_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.MEI_SEQ AS Kijun_MEI_SEQ,  ")
            End Select
            strSQL.AppendLine(" B.LINE_NO AS Kijun_LINE_NO,  ")
            strSQL.AppendLine(" '0' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" ISNULL(HTU_H.HDATA_NO, 0) AS Relay_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(HTU_H.HTU_NO, 0) AS Relay_DEN_NO, ")
            strSQL.AppendLine(" ISNULL(HTU_B.LINE_NO, '') AS Relay_LINE_NO, ")
            strSQL.AppendLine(" ISNULL(HTU_H.DEN_YMD, '') AS Relay_DEN_YMD, ")
            ' The partner abbreviation comes from the supplier of the linked purchase order
            ' (R_SK), not from the base document's partner.
            strSQL.AppendLine(" ISNULL(R_SK.SIRSK_RM, '') AS Relay_TOKSIR_RM, ")
            strSQL.AppendLine(" ISNULL(HTU_B.HIN_NM1, '') AS Relay_HIN_NM1, ")
            strSQL.AppendLine(" ISNULL(HTU_B.TANKA,0) AS Relay_TANKA, ")
            strSQL.AppendLine(" ISNULL(HTU_B.KIN,0) AS Relay_KIN, ")
            strSQL.AppendLine(" '' AS Relay_LOT_NO, ")
            strSQL.AppendLine(" ISNULL(HTU_B.SUR, 0) AS Relay_SUR ")

            strSQL.AppendLine("FROM ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" D07_JYU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
                    strSQL.AppendLine(" H.JDATA_NO = B.JDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS HTU_B ON ")
                    strSQL.AppendLine(" HTU_B.JDATA_NO = B.JDATA_NO AND HTU_B.JMEI_SEQ = B.JMEI_SEQ AND HTU_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS HTU_H ON ")
                    strSQL.AppendLine(" HTU_H.HDATA_NO = HTU_B.HDATA_NO AND HTU_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    ' R_SK is left-joined, so a missing purchase order or supplier only blanks
                    ' Relay_TOKSIR_RM. The inner-joined TK or SK that follows belongs to the base
                    ' document and does remove base lines without a master row.
                    strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS R_SK ON ")
                    strSQL.AppendLine(" R_SK.SIRSK_CD = HTU_H.SIRSK_CD AND R_SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Case TaisyoSyu.Sir
                    strSQL.AppendLine(" D32_SIR_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS H ON ")
                    strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS HTU_B ON ")
                    strSQL.AppendLine(" HTU_B.HDATA_NO = B.HDATA_NO AND HTU_B.HMEI_SEQ = B.HMEI_SEQ AND HTU_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS HTU_H ON ")
                    strSQL.AppendLine(" HTU_H.HDATA_NO = HTU_B.HDATA_NO AND HTU_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS R_SK ON ")
                    strSQL.AppendLine(" R_SK.SIRSK_CD = HTU_H.SIRSK_CD AND R_SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                    strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)
            With m_Joken
                strSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Jyu
                        ' HTU_H.HTU_NO sorts before LINE_NO, so within one base document the rows
                        ' are grouped by linked purchase-order number. Under SQL Server's
                        ' ascending order, unlinked rows with a null number come first.
                        strSQL.AppendLine(" ORDER BY  B.JYU_NO ASC, B.JDATA_NO ASC, HTU_H.HTU_NO ASC , B.LINE_NO ASC ")
                    Case TaisyoSyu.Sir
                        strSQL.AppendLine(" ORDER BY  H.DEN_NO ASC, B.DATA_NO ASC, HTU_H.HTU_NO ASC , B.LINE_NO ASC ")
                End Select
            End With

            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "HTU")
            If iRtn < 0 Then
                PO_ErrMsg = "発注データの読み込みに失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '********************************************************************************
    '処理概要:仕入したデータ抽出
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String
    '戻り値:True-正常, False-異常
    '********************************************************************************
    Public Function GetData_Sir(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Finds the purchase lines linked to order-received, sales or purchase-order base lines,
        ' into table SIR with tag '1'. The purchase body links back through JDATA_NO/JMEI_SEQ,
        ' UDATA_NO/UMEI_SEQ or HDATA_NO/HMEI_SEQ, depending on the base type.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer

        GetData_Sir = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")

            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" B.JDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.JYU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.JMEI_SEQ  AS Kijun_MEI_SEQ,  ")
                Case TaisyoSyu.Uri
                    strSQL.AppendLine(" B.DATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" H.DEN_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.MEI_SEQ AS Kijun_MEI_SEQ,  ")

                Case TaisyoSyu.Htu
                    strSQL.AppendLine(" B.HDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.HTU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.HMEI_SEQ AS Kijun_MEI_SEQ,  ")
            End Select
            strSQL.AppendLine(" B.LINE_NO AS Kijun_LINE_NO,  ")
            strSQL.AppendLine(" '1' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" ISNULL(SIR_H.DATA_NO, 0) AS Relay_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(SIR_H.DEN_NO, 0) AS Relay_DEN_NO, ")
            strSQL.AppendLine(" ISNULL(SIR_B.LINE_NO, '') AS Relay_LINE_NO, ")
            strSQL.AppendLine(" ISNULL(SIR_H.DEN_YMD, '') AS Relay_DEN_YMD, ")
            strSQL.AppendLine(" ISNULL(R_SK.SIRSK_RM, '') AS Relay_TOKSIR_RM, ")
            strSQL.AppendLine(" ISNULL(SIR_B.HIN_NM1, '') AS Relay_HIN_NM1, ")
            strSQL.AppendLine(" ISNULL(SIR_B.TANKA,0) AS Relay_TANKA, ")
            strSQL.AppendLine(" ISNULL(SIR_B.KIN,0) AS Relay_KIN, ")
            strSQL.AppendLine(" ISNULL(SIR_B.LOT_NO, '') AS Relay_LOT_NO, ")
            strSQL.AppendLine(" ISNULL(SIR_B.SUR, 0) AS Relay_SUR ")


            strSQL.AppendLine("FROM ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" D07_JYU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
                    strSQL.AppendLine(" H.JDATA_NO = B.JDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                Case TaisyoSyu.Uri
                    strSQL.AppendLine(" D12_URI_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON ")
                    strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                Case TaisyoSyu.Htu
                    strSQL.AppendLine(" D22_HTU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D21_HTU_HD AS H ON ")
                    strSQL.AppendLine(" H.HDATA_NO = B.HDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select

            ' The item and slip-category joins come before the linked-purchase joins here. Since
            ' they refer only to B, this ordering returns the same rows as in the other GetData
            ' functions.
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SIR_B ON ")
                    strSQL.AppendLine(" SIR_B.JDATA_NO = B.JDATA_NO AND SIR_B.JMEI_SEQ = B.JMEI_SEQ AND SIR_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS SIR_H ON ")
                    strSQL.AppendLine(" SIR_H.DATA_NO = SIR_B.DATA_NO AND SIR_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS R_SK ON ")
                    strSQL.AppendLine(" R_SK.SIRSK_CD = SIR_H.SIRSK_CD AND R_SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' A sales base line is matched by the purchase body's UDATA_NO and UMEI_SEQ
                ' against the sales body's DATA_NO and MEI_SEQ.
                Case TaisyoSyu.Uri
                    strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SIR_B ON ")
                    strSQL.AppendLine(" SIR_B.UDATA_NO = B.DATA_NO AND SIR_B.UMEI_SEQ = B.MEI_SEQ AND SIR_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS SIR_H ON ")
                    strSQL.AppendLine(" SIR_H.DATA_NO = SIR_B.DATA_NO AND SIR_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS R_SK ON ")
                    strSQL.AppendLine(" R_SK.SIRSK_CD = SIR_H.SIRSK_CD AND R_SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Case TaisyoSyu.Htu
                    strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SIR_B ON ")
                    strSQL.AppendLine(" SIR_B.HDATA_NO = B.HDATA_NO AND SIR_B.HMEI_SEQ = B.HMEI_SEQ AND SIR_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS SIR_H ON ")
                    strSQL.AppendLine(" SIR_H.DATA_NO = SIR_B.DATA_NO AND SIR_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")
                    strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS R_SK ON ")
                    strSQL.AppendLine(" R_SK.SIRSK_CD = SIR_H.SIRSK_CD AND R_SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                    strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                    strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select
            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)
            With m_Joken
                strSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Jyu
                        ' Within one base document, rows are ordered by the linked purchase DEN_NO
                        ' before the base line number.
                        strSQL.AppendLine(" ORDER BY  B.JYU_NO ASC, B.JDATA_NO ASC, SIR_H.DEN_NO ASC , B.LINE_NO ASC ")
                    Case TaisyoSyu.Uri
                        strSQL.AppendLine(" ORDER BY  H.DEN_NO ASC, B.DATA_NO ASC, SIR_H.DEN_NO ASC , B.LINE_NO ASC ")

                    Case TaisyoSyu.Htu
                        strSQL.AppendLine(" ORDER BY  B.HTU_NO ASC, B.HDATA_NO ASC, SIR_H.DEN_NO ASC , B.LINE_NO ASC ")
                End Select
            End With

            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "SIR")
            If iRtn < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Handles only an order-received base. It finds the production lines linked through JDATA_NO
    ''' and JMEI_SEQ and loads them into table PRD with tag 'A'. Relay_TOKSIR_RM carries the
    ''' warehouse abbreviation of the production line rather than a customer or supplier name.
    ''' </summary>
    Public Function GetData_Prd(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer

        GetData_Prd = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")

            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" B.JDATA_NO AS Kijun_DATA_NO, ")
                    strSQL.AppendLine(" B.JYU_NO AS Kijun_DEN_NO, ")
                    strSQL.AppendLine(" B.JMEI_SEQ AS Kijun_MEI_SEQ,  ")
            End Select
            strSQL.AppendLine(" B.LINE_NO AS Kijun_LINE_NO,  ")
            strSQL.AppendLine(" 'A' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" ISNULL(PRD_H.DATA_NO, 0) AS Relay_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(PRD_H.DEN_NO, 0) AS Relay_DEN_NO, ")
            strSQL.AppendLine(" ISNULL(PRD_B.LINE_NO, '') AS Relay_LINE_NO, ")
            strSQL.AppendLine(" ISNULL(PRD_H.DEN_YMD, '') AS Relay_DEN_YMD, ")
            strSQL.AppendLine("  ISNULL(SOU.SOUKO_RM, '') AS Relay_TOKSIR_RM, ")
            strSQL.AppendLine(" ISNULL(PRD_B.HIN_NM1, '') AS Relay_HIN_NM1, ")
            strSQL.AppendLine(" ISNULL(PRD_B.TANKA,0) AS Relay_TANKA, ")
            strSQL.AppendLine(" ISNULL(PRD_B.KIN,0) AS Relay_KIN, ")
            strSQL.AppendLine(" ISNULL(PRD_B.LOT_NO, '') AS Relay_LOT_NO, ")
            strSQL.AppendLine(" ISNULL(PRD_B.SUR, 0) AS Relay_SUR ")


            strSQL.AppendLine("FROM ")
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    strSQL.AppendLine(" D07_JYU_BD AS B ")
                    strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
                    strSQL.AppendLine(" H.JDATA_NO = B.JDATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                    strSQL.AppendLine(" LEFT JOIN D62_PRD_BD AS PRD_B ON ")
                    strSQL.AppendLine(" PRD_B.JDATA_NO = B.JDATA_NO AND PRD_B.JMEI_SEQ = B.JMEI_SEQ AND PRD_B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                    strSQL.AppendLine(" LEFT JOIN D61_PRD_HD AS PRD_H ON ")
                    strSQL.AppendLine(" PRD_H.DATA_NO = PRD_B.DATA_NO AND PRD_H.KAISYA_CD =　'" & FK01.gstrKaiCd & "' ")

                    ' TK is left-joined here, so unlike the inner join in GetTaisyoDen_LineNo it
                    ' never removes base lines.
                    strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                    strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End Select

            ' The warehouse is looked up from PRD_B.SOUKO_CD, so it comes back empty when no
            ' production line is linked. Being a left join, it keeps every base row.
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SOU ON ")
            strSQL.AppendLine(" SOU.SOUKO_CD = PRD_B.SOUKO_CD AND SOU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)
            With m_Joken
                strSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Jyu
                        strSQL.AppendLine(" ORDER BY  B.JYU_NO ASC, B.JDATA_NO ASC, PRD_H.DEN_NO ASC , B.LINE_NO ASC ")
                End Select
            End With

            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "PRD")
            If iRtn < 0 Then
                PO_ErrMsg = "生産データの読み込みに失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '********************************************************************************
    '処理概要:一時テーブルに書き込み
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String
    '戻り値:True-正常, False-異常
    '********************************************************************************
    Public Function FncMakeKijunDenTbl(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Runs the base extraction in order. It resets the progress bar, rebuilds m_JokenSql from
        ' m_Joken, then loads the base lines into PO_ds table TAISYO through GetTaisyoDen_LineNo.
        ' The rebuilt m_JokenSql stays in the module afterwards, ready for the GetData functions
        ' to append.
        Dim strSQL As New System.Text.StringBuilder
        Dim rtnDs As DataSet
        Dim lngDenCnt As Long

        FncMakeKijunDenTbl = -255

        Try
            PO_ErrMsg = ""

            'バーの表示
            m_frmSyori.SetBarValue(2, 0, 0)
            'Sqlの作成
            SubMakeJokenSql(PO_ErrMsg)
            'データの読み込み
            If GetTaisyoDen_LineNo(PO_ds, PO_ErrMsg) < 0 Then Exit Function

            ' After the single load, the progress count is advanced. DoEvents then lets the
            ' progress form process a pending cancel click before CancelClicked is read.
            m_frmSyori.CountUp(0)

            Application.DoEvents()

            ' A cancel detected here sets a message and leaves the result at -255, so callers see
            ' a failure even though PO_ds already holds the loaded rows.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try
    End Function

    '********************************************************************************
    '処理概要:対象データ抽出用のSql文を作成
    '  引数:ByRef PO_ErrMsg as String
    '戻り値:
    '********************************************************************************
    Public Sub SubMakeJokenSql(ByRef PO_ErrMsg As String)
        ' Translates m_Joken into AND-terminated conditions on the aliases B, H and DN, passing
        ' each value through Com06_ForSql before quoting it. For example, Tyohyo = Uri with
        ' DenNoFr "100", TokskCd set and the other fields empty gives four lines in order: the
        ' DENKU_CD exclusion, the ZEIDEN_FL check, H.DEN_NO >= the lower bound and H.TOKSK_CD =
        ' the code.
        Dim strDenKbn As String

        ' Clearing first stops repeated calls from adding new conditions onto the previous
        ' search's conditions.
        m_JokenSql.Length = 0
        With m_Joken
            ' Each base type excludes one fixed slip-category code. Purchases additionally require
            ' the header's SIR_DEN_TYPE_FL to be 0.
            Select Case .Tyohyo
                Case TaisyoSyu.Uri
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '590' AND ")
                Case TaisyoSyu.Sir
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '190' AND ")
                    m_JokenSql.AppendLine(" H.SIR_DEN_TYPE_FL = " & CStr(0) & " AND  ") 'Kensyu
                Case TaisyoSyu.Jyu
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '490' AND ")
                Case TaisyoSyu.Htu
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '090' AND ")
            End Select
            '消費税は省く
            m_JokenSql.AppendLine(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
            ' The number bounds go on the column that holds the document number for each type.
            ' That is the body's JYU_NO or HTU_NO for orders received and purchase orders, and the
            ' header's DEN_NO for sales and purchases. Both bounds are inclusive, and a blank
            ' bound leaves that side open.
            Select Case .Tyohyo
                Case TaisyoSyu.Jyu
                    If .DenNoFr.Trim <> "" Then
                        m_JokenSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
                    End If
                    If .DenNoTo.Trim <> "" Then
                        m_JokenSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
                    End If
                Case TaisyoSyu.Htu
                    If .DenNoFr.Trim <> "" Then
                        m_JokenSql.AppendLine(" B.HTU_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
                    End If
                    If .DenNoTo.Trim <> "" Then
                        m_JokenSql.AppendLine(" B.HTU_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
                    End If
                Case TaisyoSyu.Uri
                    If .DenNoFr.Trim <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
                    End If
                    If .DenNoTo.Trim <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
                    End If
                Case TaisyoSyu.Sir
                    If .DenNoFr.Trim <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
                    End If
                    If .DenNoTo.Trim <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
                    End If
            End Select


            ' Date bounds are inclusive and apply to the header's DEN_YMD for every type.
            If .DenYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06_ForSql(.DenYmdFr, False) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06_ForSql(.DenYmdTo, False) & "' AND ")
            End If

            ' The customer code filters order-received and sales documents, and the supplier code
            ' filters purchase orders and purchases. The field that does not fit the type is
            ' ignored.
            Select Case (.Tyohyo)
                Case TaisyoSyu.Jyu, TaisyoSyu.Uri
                    If .TokskCd <> "" Then
                        m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
                    End If
                Case TaisyoSyu.Htu, TaisyoSyu.Sir
                    If .SirskCd <> "" Then
                        m_JokenSql.AppendLine(" H.SIRSK_CD = '" & Com06_ForSql(.SirskCd, False) & "' AND ")
                    End If
            End Select

            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06_ForSql(.HinCd, False) & "' AND ")
            End If

            ' When Initialize preset the login business unit, this condition is present unless the
            ' caller has cleared DenJigyouCd.
            If .DenJigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06_ForSql(.DenJigyouCd, False) & "' AND ")
            End If

        End With
    End Sub

    '********************************************************************************
    '処理概要:対象データ抽出
    '  引数:ByRef PO_ds As DataSet, ByRef PO_ErrMsg as String
    '戻り値:-1=ｴﾗｰ, 0以外=抽出したデータの件数
    '********************************************************************************
    Public Function GetTaisyoDen_LineNo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Loads the base lines matching m_JokenSql into table TAISYO under the same column names
        ' for every type (DATA_NO, DEN_NO, MEI_SEQ, LINE_NO and so on), so later code can read
        ' them without branching on the type. The result is 0 on success and -255 on failure.
        Dim strSql As New System.Text.StringBuilder
        Dim iRtn As Integer
        Dim strShouhizeiFl As String

        GetTaisyoDen_LineNo = -255

        Try

            PO_ErrMsg = ""

            With m_Joken
                strSql.Length = 0
                strSql.AppendLine("SELECT DISTINCT ")
                strSql.AppendLine(" H.DEN_YMD, ")
                Select Case .Tyohyo
                    Case TaisyoSyu.Jyu
                        strSql.AppendLine(" B.JDATA_NO AS DATA_NO, ")
                        strSql.AppendLine(" H.JYU_NO AS DEN_NO, ")
                        strSql.AppendLine(" B.JMEI_SEQ AS MEI_SEQ, ")
                        strSql.AppendLine(" B.NOUKI_YMD, ")
                        ''ロット
                        strSql.AppendLine(" B.LOT_NO, ")
                        strSql.AppendLine(" B.LOT_RENBAN, ")
                    Case TaisyoSyu.Htu
                        strSql.AppendLine(" B.HDATA_NO AS DATA_NO, ")
                        strSql.AppendLine(" H.HTU_NO AS DEN_NO, ")
                        strSql.AppendLine(" B.HMEI_SEQ AS MEI_SEQ, ")
                        ' Purchase orders have no lot columns, so a constant empty lot number and
                        ' a lot serial of 0 keep the column set identical across types. Sales and
                        ' purchases likewise get an empty NOUKI_YMD.
                        strSql.AppendLine(" B.NOUKI_YMD, ")
                        ''ロット
                        strSql.AppendLine(" '' AS LOT_NO, ")
                        strSql.AppendLine(" 0 AS LOT_RENBAN, ")
                    Case Else
                        strSql.AppendLine(" B.DATA_NO, ")
                        strSql.AppendLine(" H.DEN_NO, ")
                        strSql.AppendLine(" B.MEI_SEQ, ")
                        strSql.AppendLine(" '' AS NOUKI_YMD, ")
                        'ロット
                        strSql.AppendLine(" B.LOT_NO, ")
                        strSql.AppendLine(" B.LOT_RENBAN, ")

                End Select

                strSql.AppendLine(" B.LINE_NO, ")
                strSql.AppendLine(" B.HIN_NM1, ")

                ' ZAN_SUR is the remaining quantity. For purchase orders it is 0 once NYUUKA_FL is
                ' 1, and for orders received once SYUKKA_FL is 1. Otherwise it is SUR minus the
                ' quantity summed in the history subquery. For example, SUR 10 with history rows
                ' of 3 and 4 gives 10 - 7 = 3, and no history gives 10. Sales and purchases report
                ' 0.
                Select Case .Tyohyo
                    Case TaisyoSyu.Htu
                        strSql.AppendLine(" (CASE WHEN B.NYUUKA_FL = " & CStr(1) & " THEN 0 ")
                        strSql.AppendLine("       ELSE (B.SUR - ISNULL(RIREKI.SUMI_SUR, 0)) END) AS ZAN_SUR, ")
                    Case TaisyoSyu.Jyu
                        strSql.AppendLine(" (CASE WHEN B.SYUKKA_FL = " & CStr(1) & " THEN 0 ")
                        strSql.AppendLine("       ELSE (B.SUR - ISNULL(RIREKI.SUMI_SUR, 0)) END) AS ZAN_SUR, ")
                    Case TaisyoSyu.Uri, TaisyoSyu.Sir
                        strSql.AppendLine(" 0 AS ZAN_SUR,")
                End Select
                strSql.AppendLine(" B.SUR, ")
                Select Case .Tyohyo
                    Case TaisyoSyu.Jyu, TaisyoSyu.Uri
                        ' The partner abbreviation comes from the customer master for
                        ' order-received and sales documents and from the supplier master for the
                        ' other two types.
                        strSql.AppendLine(" TK.TOKSK_RM AS TOKSIR_RM")
                    Case TaisyoSyu.Htu, TaisyoSyu.Sir
                        strSql.AppendLine(" SK.SIRSK_RM AS TOKSIR_RM")
                End Select

                strSql.AppendLine("FROM ")
                Select Case .Tyohyo
                    Case TaisyoSyu.Jyu
                        strSql.AppendLine("D06_JYU_HD AS H ")
                        strSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON ")
                        strSql.AppendLine(" H.JDATA_NO = B.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
                        strSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        ' The subquery sums URI_SUR per company, JDATA_NO and JMEI_SEQ, giving at
                        ' most one row per order line. The left join therefore cannot multiply
                        ' base lines.
                        strSql.AppendLine(" LEFT JOIN (")
                        strSql.AppendLine(" SELECT ")
                        strSql.AppendLine(" D08.KAISYA_CD, ")
                        strSql.AppendLine(" D08.JDATA_NO, ")
                        strSql.AppendLine(" D08.JMEI_SEQ, ")
                        strSql.AppendLine(" SUM(D08.URI_SUR) AS SUMI_SUR ")
                        strSql.AppendLine(" FROM ")
                        strSql.AppendLine(" D08_JYU_SYUKKA AS D08 ")
                        strSql.AppendLine(" WHERE ")
                        strSql.AppendLine(" D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine(" GROUP BY  D08.KAISYA_CD, D08.JDATA_NO, D08.JMEI_SEQ ")
                        strSql.AppendLine(" ) AS RIREKI ")
                        strSql.AppendLine(" ON RIREKI.JDATA_NO = B.JDATA_NO AND RIREKI.JMEI_SEQ = B.JMEI_SEQ")
                        strSql.AppendLine(" AND RIREKI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    Case TaisyoSyu.Uri
                        strSql.AppendLine("D11_URI_HD AS H ")
                        strSql.AppendLine("INNER JOIN D12_URI_BD AS B ON ")
                        strSql.AppendLine(" H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
                        strSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                    Case TaisyoSyu.Htu
                        strSql.AppendLine("D21_HTU_HD AS H ")
                        strSql.AppendLine("INNER JOIN D22_HTU_BD AS B ON ")
                        strSql.AppendLine(" H.HDATA_NO = B.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
                        strSql.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        ' The same one-row-per-line aggregation is used here, summing SIR_SUR for
                        ' each purchase-order line.
                        strSql.AppendLine(" LEFT JOIN (")
                        strSql.AppendLine(" SELECT ")
                        strSql.AppendLine(" D23.KAISYA_CD, ")
                        strSql.AppendLine(" D23.HDATA_NO, ")
                        strSql.AppendLine(" D23.HMEI_SEQ, ")
                        strSql.AppendLine(" SUM(D23.SIR_SUR) AS SUMI_SUR ")
                        strSql.AppendLine(" FROM ")
                        strSql.AppendLine(" D23_HTU_NYUUKA AS D23 ")
                        strSql.AppendLine(" WHERE ")
                        strSql.AppendLine(" D23.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine(" GROUP BY  D23.KAISYA_CD, D23.HDATA_NO, D23.HMEI_SEQ ")
                        strSql.AppendLine(" ) AS RIREKI ")
                        strSql.AppendLine(" ON RIREKI.HDATA_NO = B.HDATA_NO AND RIREKI.HMEI_SEQ = B.HMEI_SEQ")
                        strSql.AppendLine(" AND RIREKI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    Case TaisyoSyu.Sir
                        strSql.AppendLine("D31_SIR_HD AS H ")
                        strSql.AppendLine("INNER JOIN D32_SIR_BD AS B ON ")
                        strSql.AppendLine(" H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                        strSql.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
                        strSql.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                End Select
                strSql.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
                strSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSql.AppendLine("INNER JOIN M52_HIN AS HN ON ")
                strSql.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                strSql.AppendLine("WHERE ")
                strSql.Append(m_JokenSql)

                Select Case .Tyohyo
                    Case TaisyoSyu.Jyu
                    Case TaisyoSyu.Uri
                    Case TaisyoSyu.Htu
                    Case TaisyoSyu.Sir
                End Select

                ' This condition closes the trailing AND of m_JokenSql. Here the company filter
                ' sits on the header in WHERE, while the body's company is checked in the join.
                strSql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' The sort follows each type's document number, then data number and line number,
                ' matching the order used by the GetData functions.
                Select Case .Tyohyo
                    Case TaisyoSyu.Jyu
                        strSql.AppendLine(" ORDER BY H.JYU_NO ASC, B.JDATA_NO ASC, B.LINE_NO ASC ")
                    Case TaisyoSyu.Htu
                        strSql.AppendLine(" ORDER BY H.HTU_NO ASC, B.HDATA_NO ASC, B.LINE_NO ASC ")
                    Case TaisyoSyu.Uri, TaisyoSyu.Sir
                        strSql.AppendLine(" ORDER BY H.DEN_NO ASC, B.DATA_NO ASC, B.LINE_NO ASC ")
                End Select
            End With

            ' The rows go into table TAISYO of PO_ds, and a negative return from ExecuteAdapter
            ' counts as a failure.
            iRtn = gcnnMain.ExecuteAdapter(strSql.ToString, PO_ds, "TAISYO")
            If iRtn < 0 Then
                PO_ErrMsg = "対象データの取得に失敗しました。"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

End Module
