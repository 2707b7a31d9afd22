' Builds and runs the SQL behind the balance confirmation. LoadCompany fills the module-level
' gusrKaiSya record from M02_KAISYA for the company code gstrKaiCd. GetZandaka_OYA returns one
' closing balance per parent customer. It embeds the subqueries built by SubMakeSql_RuiUri and
' SubMakeSql_RuiNyk, and all three read the shared selection conditions in m_Joken, so m_Joken
' must be filled before GetZandaka_OYA is called. Both query functions set their return to -255
' first and set 0 only at the end, so an early exit or a caught exception reports failure, with
' the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CASTCommon
Imports System.Data.SqlClient
Module BalanceQuery

    ''' <summary>
    ''' Filled by LoadCompany; after Initialize every field is an empty string until a load
    ''' succeeds.
    ''' </summary>
    Public gusrKaiSya As gtypeKai_Rec  '⑩ドル用会社マスタ構造体１レコード
    '****************************************************************************
    '** 概要   : 会社マスタ構造体
    '** 引数   : なし
    '** 戻り値 : なし
    '****************************************************************************
    Public Structure gtypeKai_Rec
        Dim KAISYA_RM As String
        Dim KAISYA_NM As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim TELNO As String
        Dim FAXNO As String
        ''' <summary>
        ''' Sets every field to an empty string; LoadCompany calls it before querying so that a
        ''' failed load leaves no values from an earlier company.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_NM = ""
            KAISYA_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
        End Sub
    End Structure


    Public m_JokenSql As New System.Text.StringBuilder
    '****************************************************************************
    '** 概要   : 画面入力条件（選択条件）構造体
    '** 引数   : なし
    '** 戻り値 : なし
    '****************************************************************************
    Public Structure Joken
        Dim Hasou As String
        Dim Henshin As String

        ''' <summary>
        ''' The upper date of the period, written as a quoted literal and compared inclusively
        ''' against DEN_YMD in both cumulative subqueries.
        ''' </summary>
        Dim Kikan As String '対象期間
        Dim FromSeqskCode As String
        Dim ToSeqskCode As String
        Dim BusinessCode As String
        ''' <summary>
        ''' When True, GetZandaka_OYA drops customers whose computed END_ZAN is exactly 0.
        ''' </summary>
        Dim Zanzero As Boolean '残高のないものを除く
        Dim ParentChildSummary As Boolean  '親子集約
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu  '税算出方法
        '****************************************************************************
        '** 概要   : 画面入力内容の初期化
        '** 引数   : なし
        '** 戻り値 : なし
        '****************************************************************************
        Public Sub Initialize()
            Henshin = ""
            Hasou = ""
            Kikan = ""
            FromSeqskCode = ""
            ToSeqskCode = ""

            '事業部コードはここに表示した事業部とする。（これを条件に検索）
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then 'オペレータの所属する事業部を表示する。
                BusinessCode = FK01.gstrInpJigyou
            Else
                BusinessCode = ""
            End If
            Zanzero = False
            ParentChildSummary = False
            ZeiSyutuHou = FK01.gunyZEI_SANSYUTU

        End Sub
    End Structure


    '****************************************************************************
    '** 概要   : メイン処理
    '**        : 会社マスタから当者オペレータの所属する会社を検索する
    '** 引数   : Po_ErrMsg
    '** 戻り値 : Integer =  0:検索した
    '**                    15:対象データなし
    '**                  -255:エラー発生
    '****************************************************************************
    Public Function LoadCompany(ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        LoadCompany = -255

        Try
            Dim dsT As DataSet = Nothing

            With strSql
                gusrKaiSya.Initialize()
                .Append("SELECT " & vbCrLf)
                .Append("KAISYA_NM, KAISYA_RM, POST_NO, ADR1, ADR2, TELNO, FAXNO  " & vbCrLf)
                .Append("FROM M02_KAISYA " & vbCrLf)
                .Append("WHERE KAISYA_CD='" & gstrKaiCd & "'" & vbCrLf)

                dsT = New DataSet
                ' Ok falls through to read the row, Inv returns 15, and any other result leaves
                ' the return at -255.
                Select Case gcnnMain.ExecuteAdapter(strSql.ToString, dsT)
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                        '該当データなし
                        LoadCompany = 15
                        PO_ErrMsg = "該当するマスタありません。"
                        Exit Function
                    Case Else
                        '失敗した場合
                        PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                        Exit Function
                End Select

                With gusrKaiSya
                    ' Only the first row is read; CStr on a NULL column throws, which lands in the
                    ' Catch and returns -255.
                    .KAISYA_NM = CStr(dsT.Tables(0).Rows(0).Item("KAISYA_NM")).Trim
                    .KAISYA_RM = CStr(dsT.Tables(0).Rows(0).Item("KAISYA_RM")).Trim
                    .POST_NO = CStr(dsT.Tables(0).Rows(0).Item("POST_NO")).Trim
                    .ADR1 = CStr(dsT.Tables(0).Rows(0).Item("ADR1")).Trim
                    .ADR2 = CStr(dsT.Tables(0).Rows(0).Item("ADR2")).Trim
                    .TELNO = CStr(dsT.Tables(0).Rows(0).Item("TELNO")).Trim
                    .FAXNO = CStr(dsT.Tables(0).Rows(0).Item("FAXNO")).Trim
                End With

                dsT.Dispose()
                dsT = Nothing

            End With

            LoadCompany = 0
        Catch ex As Exception
            '************************************************************************
            Dim stacktrace = New StackTrace
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' module type and the method name.
            Dim sf As StackFrame = stacktrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            '************************************************************************
        End Try
    End Function

    ''' <summary>
    ''' Fills PO_ds with one row per parent customer: TOKSK_CD, SEQSK_CD, END_ZAN and the M32_TOKSK
    ''' name and address columns, ordered by TOKSK_CD. Returns 0, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetZandaka_OYA(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        GetZandaka_OYA = -255

        Try

            With strSql
                PO_ErrMsg = ""
                .Append("SELECT  " & vbCrLf)
                .Append(" M32.TOKSK_CD,M32.SEQSK_CD, " & vbCrLf)
                .Append(" SYU.END_ZAN,  " & vbCrLf)
                .Append(" M32.TOKSK_NM1,M32.TOKSK_NM2,M32.TOKSK_RM,M32.KAISYA_CD, " & vbCrLf)
                .Append(" M32.KEISYO_NM,M32.POST_NO,M32.ADR1, M32.ADR2 " & vbCrLf)
                .Append("FROM (" & vbCrLf)
                .Append("SELECT " & vbCrLf)

                .Append(" A.TOKSK_CD, " & vbCrLf)

                ' END_ZAN adds the opening balance and the cumulative sales and receipt amounts;
                ' IsNull turns a missing LEFT JOIN match into 0. Example: ST_URZN_KIN 10000,
                ' C_Uri.KIN 3000 and no C_Nyk row give 10000 + 3000 + 0 = 13000.
                .Append(" SUM((A.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0))) AS END_ZAN " & vbCrLf)

                .Append("FROM" & vbCrLf)
                .Append("(" & vbCrLf)
                .Append(" SELECT " & vbCrLf)

                .Append(" ZAN.SEQSK_CD, " & vbCrLf)
                .Append(" TK.TOKSK_CD, " & vbCrLf)
                ' Inner query A sums the opening balances of M63_SEQSK_ZAN rows whose SEQSK_CD
                ' equals a customer's TOKSK_CD within the same company, keeping the latest balance
                ' date for each group.
                .Append(" MAX(ZAN.ST_URZN_YMD) AS ST_URZN_YMD, " & vbCrLf)
                .Append(" SUM(ZAN.ST_URZN_KIN) AS ST_URZN_KIN " & vbCrLf)

                .Append("FROM" & vbCrLf)
                .Append(" M32_TOKSK AS TK " & vbCrLf)
                .Append(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON " & vbCrLf)
                .Append(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ZAN.KAISYA_CD = TK.KAISYA_CD " & vbCrLf)
                .Append("WHERE" & vbCrLf)
                ' Each optional filter ends in AND, and the company condition that always follows
                ' closes the WHERE, so any mix of empty and filled range bounds and business code
                ' still gives valid SQL.
                If m_Joken.FromSeqskCode <> "" Then
                    .Append(" TK.SEQSK_CD >= '" & SqlText(m_Joken.FromSeqskCode) & "' AND" & vbCrLf)
                End If
                If Not m_Joken.ToSeqskCode = "" Then
                    .Append(" TK.SEQSK_CD <= '" & SqlText(m_Joken.ToSeqskCode) & "' AND" & vbCrLf)
                End If


                If m_Joken.BusinessCode <> "" Then
                    .Append(" TK.JIGYOU_CD = '" & SqlText(m_Joken.BusinessCode) & "' AND" & vbCrLf)
                End If
                .Append(" TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)

                .Append("GROUP BY ZAN.SEQSK_CD, TK.TOKSK_CD  " & vbCrLf)
                .Append(") AS A " & vbCrLf)

                ' Each subquery yields one row per SEQSK_CD, matched here against A.TOKSK_CD.
                .Append(" LEFT JOIN (" & SubMakeSql_RuiUri() & ") AS C_Uri ON C_Uri.SEQSK_CD = A.TOKSK_CD " & vbCrLf)
                .Append(" LEFT JOIN (" & SubMakeSql_RuiNyk(False) & ") AS C_Nyk ON C_Nyk.SEQSK_CD = A.TOKSK_CD " & vbCrLf)

                ' The outer grouping collapses A to one total per TOKSK_CD before the customer
                ' master is joined.
                .Append("GROUP BY A.TOKSK_CD ) AS SYU " & vbCrLf)
                .Append("LEFT JOIN M32_TOKSK AS M32 " & vbCrLf)

                .Append("ON SYU.TOKSK_CD = M32.TOKSK_CD " & vbCrLf)

                .Append(" WHERE M32.KAISYA_CD = '" & gstrKaiCd & " '" & vbCrLf)
                ' Zanzero tests the computed total, so it is applied after the grouping rather
                ' than inside A.
                If m_Joken.Zanzero Then
                    .Append(" AND SYU.END_ZAN <> 0 " & vbCrLf)
                End If
                ' Keeps only customers whose TOKSK_CD equals their own SEQSK_CD, the parent
                ' records.
                .Append("AND M32.TOKSK_CD = M32.SEQSK_CD" & vbCrLf)
                .Append("ORDER BY M32.TOKSK_CD" & vbCrLf)

                '***************************************************
                '* データ取得
                '***************************************************
                If gcnnMain.ExecuteAdapter(.ToString, PO_ds) < Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "残高データの取得に失敗しました。"
                    Exit Function
                End If

            End With
            GetZandaka_OYA = 0
        Catch ex As Exception
            '************************************************************************
            Dim stacktrace = New StackTrace
            Dim sf As StackFrame = stacktrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            '************************************************************************
        End Try
    End Function

    '**************************************************************************************************
    ' 機能           :売上（相手科目一覧で1.2月以外）金額の 年月日累積金額取得SQL設定関数
    ' 関数名    　   :Function  SubMakeSql_RuiUri()
    ' 返り値         :累積金額取得抽出条件SQL文字列
    ' 機能説明       :累積用SQL設定
    ' 備考           :
    '**************************************************************************************************
    Public Function SubMakeSql_RuiUri() As String

        Dim strSql As New System.Text.StringBuilder

        With strSql
            ' Returns a subquery with one row per SEQSK_CD. KIN sums the posted (KEIJO_FL = 1)
            ' R11_URINYUKN rows dated after that SEQSK_CD's latest ST_URZN_YMD and up to
            ' m_Joken.Kikan inclusive.
            .Append(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (" & vbCrLf)
            .Append(" SELECT " & vbCrLf)
            .Append(" TUR.SEQSK_CD, " & vbCrLf)
            ' With the Gyou tax method the per-line ZEI column is added to ZEIOFF; any other
            ' method adds IKKATUZEI instead.
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                .Append("TUR.ZEIOFF + TUR.ZEI AS KIN " & vbCrLf)
            Else
                .Append("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN " & vbCrLf)

            End If
            .Append("FROM" & vbCrLf)
            .Append(" (SELECT SEQSK_CD, MAX(ST_URZN_YMD) AS ST_URZN_YMD" & vbCrLf)
            .Append(" FROM M63_SEQSK_ZAN " & vbCrLf)
            .Append(" WHERE " & vbCrLf)
            .Append(" KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(" GROUP BY SEQSK_CD) AS ZAN " & vbCrLf)
            .Append(" INNER JOIN R11_URINYUKN AS TUR ON " & vbCrLf)
            ' RTRIM lets DENKU_CD values padded with trailing spaces still match 961 and 991.
            .Append(" (TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) = '961' OR RTRIM(TUR.DENKU_CD) = '991' ) AND " & vbCrLf)
            ' The strict comparison leaves out rows dated on the balance date itself, so only
            ' later rows up to Kikan add to the balance.
            .Append("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND " & vbCrLf)
            .Append("TUR.DEN_YMD <= '" & SqlText(m_Joken.Kikan) & "' AND " & vbCrLf)
            .Append("TUR.SEQSK_CD = ZAN.SEQSK_CD AND " & vbCrLf)
            .Append(" TUR.KEIJO_FL = " & 1 & " AND " & vbCrLf)
            .Append(" TUR.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(" INNER JOIN C06_DENKU AS DN ON " & vbCrLf)
            ' Keeps only slips whose C06_DENKU entry, in the same company, has URIK_FUGO other
            ' than Other and GENKAKE_FL equal to Uri. The enum values are concatenated into the
            ' SQL as their numbers.
            .Append(" DN.URIK_FUGO <> " & FK01.enumURIK_FUGO.Other & " AND " & vbCrLf)
            .Append(" DN.GENKAKE_FL =" & FK01.enumGENKAKE_FL.Uri & " AND " & vbCrLf)
            .Append(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(") AS RUI " & vbCrLf)
            .Append("GROUP BY SEQSK_CD " & vbCrLf)

        End With
        Return strSql.ToString
    End Function

    '**************************************************************************************************
    ' 機能           : 入途（相手科目一覧で1.2月以外）金額の 年月日累積金額取得SQL設定関数
    ' 関数名    　   :Function  SubMakeSql_RuiNyk()
    ' 返り値         :入途取得抽出条件SQL文字列
    ' 機能説明       :累積用SQL設定
    ' 引数           :[ In]  Boolean  PI_GetTo
    ' 備考           :
    '**************************************************************************************************
    Public Function SubMakeSql_RuiNyk(ByVal PI_GetTo As Boolean) As String

        Dim strSql As New System.Text.StringBuilder

        With strSql
            ' Has the same shape as SubMakeSql_RuiUri but keeps only DEN_BNR_CD '6' rows, and it
            ' always sums ZEIOFF + ZEI whatever m_Joken.ZeiSyutuHou holds.
            .Append(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (" & vbCrLf)
            .Append(" SELECT " & vbCrLf)
            .Append(" TUR.SEQSK_CD, " & vbCrLf)
            .Append(" TUR.ZEIOFF + TUR.ZEI AS KIN " & vbCrLf)

            .Append(" FROM" & vbCrLf)
            .Append(" (SELECT SEQSK_CD, MAX(ST_URZN_YMD) AS ST_URZN_YMD" & vbCrLf)
            .Append(" FROM M63_SEQSK_ZAN " & vbCrLf)
            .Append(" WHERE " & vbCrLf)
            .Append(" KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(" GROUP BY SEQSK_CD) AS ZAN " & vbCrLf)
            .Append(" INNER JOIN R11_URINYUKN AS TUR ON " & vbCrLf)
            .Append(" (TUR.DEN_BNR_CD = '6') AND " & vbCrLf)
            .Append("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND " & vbCrLf)
            .Append("TUR.DEN_YMD <= '" & SqlText(m_Joken.Kikan) & "' AND " & vbCrLf)
            .Append("TUR.SEQSK_CD = ZAN.SEQSK_CD AND " & vbCrLf)
            .Append(" TUR.KEIJO_FL = " & 1 & " AND " & vbCrLf)
            .Append(" TUR.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(" INNER JOIN C06_DENKU AS DN ON " & vbCrLf)
            .Append(" DN.URIK_FUGO <> " & FK01.enumURIK_FUGO.Other & " AND " & vbCrLf)
            .Append(" DN.GENKAKE_FL =" & FK01.enumGENKAKE_FL.Uri & " AND " & vbCrLf)
            .Append(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf)
            .Append(") AS RUI " & vbCrLf)
            .Append("GROUP BY SEQSK_CD " & vbCrLf)

        End With
        Return strSql.ToString
    End Function

    '****************************************************************************
    '** 概要   : SQL文字列リテラル用に単一引用符をエスケープする
    '****************************************************************************
    Private Function SqlText(ByVal value As String) As String
        ' Doubling single quotes keeps a value inside its quoted SQL literal; for example, a'b
        ' becomes a''b.
        Return Replace(value, "'", "''")
    End Function

End Module
