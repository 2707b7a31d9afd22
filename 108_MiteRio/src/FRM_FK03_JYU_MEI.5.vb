' Builds the search SQL for an order-detail lookup screen from its filter controls, runs it as a
' header query and a detail query, and hands the chosen detail line back to the caller.
' MakeSqlRead produces one base query with one row per detail line. MakeSqlRead_Hd wraps that text
' to get one row per header, and MakeSqlRead_Bd appends a sort to it, so both must receive the
' same base text. bgwKnsk_DoWork loads the SQL held in m_sHdSql and m_sBdSql into tables D06 and
' D07 of the shared m_ds and links them on KAISYA_CD and JDATA_NO. SelectData and DenpyoHyouji
' read that loaded m_ds and the grid's active sheets, so they only act once data is present.
Imports System.ComponentModel
Imports System.Text
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------*
    '   変数定義                                                           *
    '----------------------------------------------------------------------*
#Region "Const"

    '受注参照関連
#End Region

#Region "Member"

#End Region

#Region "Controls"
#End Region

    '----------------------------------------------------------------------*
    '   データ読込 SQL作成                                                 *
    '----------------------------------------------------------------------*
#Region "MakeSqlRead"
    ''' <summary>
    ''' データ読込 SQL作成
    ''' </summary>
    ''' <param name="PO_Sql"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        ' Each fragment is added with AppendLine, so every piece ends in a line break and adjacent
        ' keywords never run together.
        Dim cGet As New StringBuilder

        ' Stays -255 unless the builder reaches the end; callers get 0 only on success, and on an
        ' exception PO_ErrMsg carries the details instead.
        Dim iRtn As Integer = -255

        Try

            ' Outputs are cleared first, so a failed call never leaves an earlier SQL string or
            ' message in the caller's variables.
            PO_Sql = ""
            PO_ErrMsg = ""

            '変数初期化
            cGet.Length = 0

            '受注データHD
            cGet.AppendLine("SELECT ")
            ' MakeSqlRead_Hd re-selects these header columns by name from this query used as a
            ' derived table, so renaming any of them (including the aliases DEN_YMD_Dsp,
            ' NOUKI_YMD_Dsp, TAN_RM and INPMAN_RM) breaks the header query.
            cGet.AppendLine(" D06.KAISYA_CD, ")
            cGet.AppendLine(" D06.JDATA_NO, ")
            cGet.AppendLine(" D06.JYU_NO, ")
            ' Cuts the stored value into characters 1–4, 5–6 and 7–8 and joins them with slashes,
            ' so an eight-character value becomes the form xxxx/xx/xx for display.
            cGet.AppendLine(" (SUBSTRING(D06.DEN_YMD, 1, 4) + '/' + ")
            cGet.AppendLine("  SUBSTRING(D06.DEN_YMD, 5, 2) + '/' + ")
            cGet.AppendLine("  SUBSTRING(D06.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            cGet.AppendLine(" (SUBSTRING(D06.NOUKI_YMD, 1, 4) + '/' + ")
            cGet.AppendLine("  SUBSTRING(D06.NOUKI_YMD, 5, 2) + '/' + ")
            cGet.AppendLine("  SUBSTRING(D06.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ")
            cGet.AppendLine(" D06.TOKSK_CD, ")
            cGet.AppendLine(" D06.TOKSK_NM1, ")
            cGet.AppendLine(" D06.TOKSK_TNO, ")
            cGet.AppendLine(" D06.KENMEI, ")
            cGet.AppendLine(" D06.NOUNYU_NM1, ")
            ' The staff master is joined twice under two aliases, once on TAN_CD and once on
            ' INPMAN. Because these are left joins, ISNULL turns a missing match into an empty
            ' string instead of NULL.
            cGet.AppendLine(" ISNULL(M29_EIG.TAN_RM, '') AS TAN_RM, ")
            cGet.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")

            '受注データBD
            cGet.AppendLine(" D07.JMEI_SEQ, ")
            cGet.AppendLine(" D07.LINE_NO, ")
            ' SYUKKA_FL 1 shows 全数 and 2 shows 一部; any other value, including 0 or NULL, falls to
            ' 未納.
            cGet.AppendLine(" (CASE D07.SYUKKA_FL ")
            cGet.AppendLine("   WHEN 1 THEN '全数' ")
            cGet.AppendLine("   WHEN 2 THEN '一部' ")
            cGet.AppendLine("   ELSE '未納' ")
            cGet.AppendLine("  END) AS SYUKKA_RM, ")
            cGet.AppendLine(" D07.HIN_CD, ")
            cGet.AppendLine(" D07.HIN_NM1, ")
            cGet.AppendLine(" D07.IRI_SUR, ")
            cGet.AppendLine(" D07.CASE_SUR, ")
            cGet.AppendLine(" D07.SUR, ")
            cGet.AppendLine(" D07.JUR, ")
            cGet.AppendLine(" D07.TANKA_FL, ")
            cGet.AppendLine(" D07.TANKA, ")
            cGet.AppendLine(" D07.KIN, ")
            cGet.AppendLine(" D07.GAI_TANKA, ")
            cGet.AppendLine(" D07.GAI_KIN, ")

            '伝区
            cGet.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")

            '倉庫
            cGet.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM ")

            '結合条件
            cGet.AppendLine("FROM ")
            ' D06 drives the query; every other table hangs off it or off D07 through joins on the
            ' company code plus one key.
            cGet.AppendLine(" D06_JYU_HD AS D06 ")
            cGet.AppendLine(" LEFT JOIN M29_TANTO AS M29_EIG ON ")
            cGet.AppendLine("  (D06.KAISYA_CD = M29_EIG.KAISYA_CD AND ")
            cGet.AppendLine("   D06.TAN_CD = M29_EIG.TAN_CD) ")
            cGet.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            cGet.AppendLine("  (D06.KAISYA_CD = M29_INP.KAISYA_CD AND ")
            cGet.AppendLine("   D06.INPMAN = M29_INP.TAN_CD) ")
            ' The inner join means headers without any detail line never appear, and each result
            ' row is one detail line with its header columns repeated.
            cGet.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
            cGet.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
            cGet.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")
            cGet.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            cGet.AppendLine("  (D07.KAISYA_CD = C06.KAISYA_CD AND ")
            cGet.AppendLine("   D07.DENKU_CD = C06.DENKU_CD) ")
            cGet.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            cGet.AppendLine("  (D07.KAISYA_CD = M50.KAISYA_CD AND ")
            cGet.AppendLine("   D07.SOUKO_CD = M50.SOUKO_CD) ")
            ' M52 contributes no columns and is only used by the KOUSEI_FL filter. When that
            ' filter is on, the WHERE condition drops rows whose item has no M52 match.
            cGet.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            cGet.AppendLine("  (D07.KAISYA_CD = M52.KAISYA_CD AND ")
            cGet.AppendLine("   D07.HIN_CD = M52.HIN_CD) ")

            '抽出条件
            cGet.AppendLine("WHERE ")
            ' These DENKU_CD exclusions are applied on every search, whatever the user selects.
            cGet.AppendLine(" D07.DENKU_CD NOT IN ('961', '971', '981') AND ")
            cGet.AppendLine(" D07.DENKU_CD NOT IN ('490', '491') AND ")

            cGet.AppendLine(" NOT(D07.LINE_NO >= " & FK01.gunyNEBIKI_LAST_LINE_NO & " AND D07.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & ") AND ")

            '得意先コード
            If txtTokskCd.Text.Trim <> "" Then
                ' Every optional condition ends in " AND " because the fixed company-code
                ' condition is always appended last and closes the chain. A new filter must keep
                ' the trailing AND.
                cGet.AppendLine(" D06.TOKSK_CD = '" & Com06.Com06_ForSql(txtTokskCd.Text.Trim, False) & "' AND ")
            End If

            '得意先名
            If Trim(txtTokskNm_Like.Text) <> "" Then
                ' Case-insensitive partial match on either name column. The parentheses keep the
                ' OR inside this condition so it does not break the AND chain; the N prefix makes
                ' the pattern a Unicode literal.
                cGet.AppendLine(" (LOWER(D06.TOKSK_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%') " _
                                & " OR LOWER(D06.TOKSK_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%')) AND ")
            End If

            '通貨コード
            If lblTukaCd.Text.Trim <> "" Then
                cGet.AppendLine(" D06.TUKA_CD = '" & lblTukaCd.Text.Trim & "' AND ")
            End If

            '受注№ FROM
            If txtJyuNo_Fr.Text <> "" Then
                ' Pads the input to nine characters with leading spaces, so "123" becomes six
                ' spaces followed by "123". Compared as strings, shorter numbers then stay below
                ' longer ones when the column values are padded the same way.
                cGet.AppendLine(" D06.JYU_NO >= '" & Com06.Com06_ForSql(txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            '受注№ TO
            If txtJyuNo_To.Text <> "" Then
                ' A blank JYU_NO would satisfy the <= test because spaces sort low, so blank
                ' numbers are removed explicitly whenever an upper bound is given.
                cGet.AppendLine(" LTRIM(D06.JYU_NO) <> '' AND ")
                cGet.AppendLine(" D06.JYU_NO <= '" & Com06.Com06_ForSql(txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            'ラジオ（出荷FL）
            Select Case True
                ' Select Case True takes the first checked radio. "Not yet" keeps lines not fully
                ' shipped. SYUKKA_FL <> 1 also drops rows where the flag is NULL, and if neither
                ' radio matches, no shipping condition is added.
                Case radSyukkaFl_Mi.Checked
                    cGet.AppendLine(" D07.DENKU_CD <> '490' AND ")
                    cGet.AppendLine(" D07.DENKU_CD <> '491' AND ")
                    cGet.AppendLine(" D07.SYUKKA_FL <> 1 AND ")

                ' Keeps only fully shipped lines (flag 1).
                Case radSyukkaFl_All.Checked
                    '全数のレコード
                    cGet.AppendLine(" D07.SYUKKA_FL = 1 AND ")

            End Select

            '受注日 FROM
            If Trim(txtJyuYmd_Fr.Text) <> "" Then
                ' Dates are compared as text against DEN_YMD, so the entered value must use the
                ' same eight-character layout for the range to work.
                cGet.AppendLine(" D06.DEN_YMD >= '" & Com06.Com06_ForSql(txtJyuYmd_Fr.Text, False) & "' AND ")
            End If

            '受注日 TO
            If Trim(txtJyuYmd_To.Text) <> "" Then
                cGet.AppendLine(" D06.DEN_YMD <= '" & Com06.Com06_ForSql(txtJyuYmd_To.Text, False) & "' AND ")
            End If

            '構成品のみ
            If chkKanseiOnly.Checked Then
                ' Requires the item master's KOUSEI_FL to be 1; lines whose item has no M52 row
                ' fall out here.
                cGet.AppendLine(" M52.KOUSEI_FL = 1 AND ")
            End If

            '納期 FROM
            If Trim(txtNoukiYmd_Fr.Text) <> "" Then
                cGet.AppendLine(" D07.NOUKI_YMD >= '" & Com06.Com06_ForSql(txtNoukiYmd_Fr.Text, False) & "' AND ")
            End If

            '納期 TO
            If Trim(txtNoukiYmd_To.Text) <> "" Then
                ' As with the order-number upper bound, blank delivery dates are excluded so they
                ' do not pass the <= test.
                cGet.AppendLine(" RTRIM(D07.NOUKI_YMD) <> '' AND ")
                cGet.AppendLine(" D07.NOUKI_YMD <= '" & Com06.Com06_ForSql(txtNoukiYmd_To.Text, False) & "' AND ")
            End If

            '納入先コード
            If Trim(txtNounyuCd.Text) <> "" Then
                cGet.AppendLine(" D06.NOUNYU_CD = '" & Com06.Com06_ForSql(Trim(txtNounyuCd.Text), False) & "' AND ")
            End If

            '事業（選択されている場合）
            If cboJigyou.SelectedIndex > 0 Then
                ' Index 0 counts as "no selection"; for any later item, the item's Tag supplies
                ' the code compared to JIGYOU_CD.
                cGet.AppendLine(" D06.JIGYOU_CD = '" & Trim(cboJigyou.SelectedItem.Tag) & "' AND ")
            End If

            '部課 選択有り
            If Trim(txtBukaCd.Text) <> "" Then
                cGet.AppendLine(" D06.BUKA_CD = '" & Com06.Com06_ForSql(Trim(txtBukaCd.Text), False) & "' AND ")
            End If

            '担当（選択されている場合）
            If Trim(txtTanCd.Text) <> "" Then
                cGet.AppendLine(" D06.TAN_CD = '" & Com06.Com06_ForSql(Trim(txtTanCd.Text), False) & "' AND ")
            End If

            '摘要
            If Trim(txtTekiNm_Like.Text) <> "" Then
                cGet.AppendLine(" (LOWER(D06.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%') " _
                                & " OR LOWER(D06.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')) AND ")
            End If

            '得意先T№
            If Trim(txtTokskTno.Text) <> "" Then
                ' Exact match on the customer reference number, but with case ignored on both
                ' sides.
                cGet.AppendLine(" LOWER(D06.TOKSK_TNO) = LOWER( N'" & Com06.Com06_ForSql(Trim(txtTokskTno.Text), False) & "') AND ")
            End If

            '品コード（選択されている場合）
            If Trim(txtHinCd.Text) <> "" Then
                cGet.AppendLine(" D07.HIN_CD = '" & Com06.Com06_ForSql(Trim(txtHinCd.Text), False) & "' AND ")
            End If

            '件名
            If Trim(txtKenmei_Like.Text) <> "" Then
                cGet.AppendLine(" (LOWER(D06.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtKenmei_Like.Text), False) & "%')) AND ")
            End If

            '品名
            If Trim(txtHinNm_Like.Text) <> "" Then
                ' One search text is matched against both the item name and KIKAKU, with either
                ' match being enough.
                cGet.AppendLine(" (LOWER(D07.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtHinNm_Like.Text), False) & "%') " _
                                & " OR LOWER(D07.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtHinNm_Like.Text), False) & "%')) AND ")
            End If

            '備考
            If Trim(txtBikou_Like.Text) <> "" Then
                cGet.AppendLine(" (LOWER(D07.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%') OR ")
                cGet.AppendLine("  LOWER(D07.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%')) AND ")
            End If

            'ラジオ(発注済みフラグ)
            Select Case True
                ' ON keeps CHECK_MK = 1 and OFF keeps CHECK_MK = 0; with neither radio checked,
                ' the flag is not filtered.
                Case radCheckMk_On.Checked
                    'ON
                    cGet.AppendLine(" D07.CHECK_MK = 1 AND ")

                Case radCheckMk_Off.Checked
                    'OFF
                    cGet.AppendLine(" D07.CHECK_MK = 0 AND ")

            End Select

            '入力担当者
            If Trim(txtInpmanCd.Text) <> "" Then
                ' This is the last optional filter. The company-code condition that follows has no
                ' trailing AND and ends the WHERE clause, so the base SQL carries no ORDER BY.
                cGet.AppendLine(" D06.INPMAN = '" & Com06.Com06_ForSql(Trim(txtInpmanCd.Text), False) & "' AND ")
            End If

            '会社コード
            cGet.AppendLine(" D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '戻り値を設定
            PO_Sql = cGet.ToString

            ' Reached only after the whole text has been built and copied to PO_Sql.
            iRtn = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names the declaring type and this
            ' method after the exception text.
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        fr.GetMethod.Name
        End Try

        Return iRtn

    End Function
#End Region

    '----------------------------------------------------------------------*
    '   データ読込 SQL作成（ヘッダー）                                     *
    '----------------------------------------------------------------------*
#Region "MakeSqlRead_Hd"
    ''' <summary>
    ''' データ読込 SQL作成（ヘッダー）
    ''' </summary>
    ''' <param name="PI_BaseSql">分解元のSQL文</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead_Hd(PI_BaseSql As String, ByRef PO_HdSql As String, ByRef PO_ErrMsg As String) As Integer

        Dim cGet As New StringBuilder

        Dim iRtn As Integer = -255

        Try

            ' Outputs are reset so that an exception leaves PO_HdSql empty.
            PO_HdSql = ""
            PO_ErrMsg = ""

            '変数初期化
            cGet.Length = 0

            '受注データHD
            cGet.AppendLine("SELECT DISTINCT ")
            ' DISTINCT and GROUP BY over the same twelve columns each reduce the base result,
            ' which has one row per detail line, to one row per header.
            cGet.AppendLine(" D06.KAISYA_CD, ")
            cGet.AppendLine(" D06.JDATA_NO, ")
            cGet.AppendLine(" D06.JYU_NO, ")
            cGet.AppendLine(" D06.DEN_YMD_Dsp, ")
            cGet.AppendLine(" D06.NOUKI_YMD_Dsp, ")
            cGet.AppendLine(" D06.TOKSK_CD, ")
            cGet.AppendLine(" D06.TOKSK_NM1, ")
            cGet.AppendLine(" D06.TOKSK_TNO, ")
            cGet.AppendLine(" D06.KENMEI, ")
            cGet.AppendLine(" D06.NOUNYU_NM1, ")
            cGet.AppendLine(" D06.TAN_RM, ")
            cGet.AppendLine(" D06.INPMAN_RM ")

            '結合条件
            cGet.AppendLine("FROM ")
            ' The base SQL is embedded as a derived table aliased D06. It must therefore end
            ' without its own ORDER BY, and only its output column names are visible out here.
            cGet.AppendLine(" ( ")
            cGet.AppendLine(PI_BaseSql)
            cGet.AppendLine(" ) AS D06 ")

            cGet.AppendLine("GROUP BY ")
            cGet.AppendLine(" D06.KAISYA_CD, ")
            cGet.AppendLine(" D06.JDATA_NO, ")
            cGet.AppendLine(" D06.JYU_NO, ")
            cGet.AppendLine(" D06.DEN_YMD_Dsp, ")
            cGet.AppendLine(" D06.NOUKI_YMD_Dsp, ")
            cGet.AppendLine(" D06.TOKSK_CD, ")
            cGet.AppendLine(" D06.TOKSK_NM1, ")
            cGet.AppendLine(" D06.TOKSK_TNO, ")
            cGet.AppendLine(" D06.KENMEI, ")
            cGet.AppendLine(" D06.NOUNYU_NM1, ")
            cGet.AppendLine(" D06.TAN_RM, ")
            cGet.AppendLine(" D06.INPMAN_RM ")

            ' The sort here mirrors MakeSqlRead_Bd so header rows and their detail groups come out
            ' in the same order. DEN_YMD_Dsp is used because the raw DEN_YMD is not exposed by the
            ' derived table; the slashed text sorts the same way as the raw value.
            cGet.AppendLine("ORDER BY ")

            '「伝票日付」の場合
            If radSortField_DenYmd.Checked Then
                ' Descending or ascending is applied to every key; JDATA_NO is the last tiebreak
                ' when several headers share a JYU_NO.
                If radSortOrder_Desc.Checked Then
                    'DESC
                    cGet.AppendLine(" D06.DEN_YMD_Dsp DESC, D06.JYU_NO DESC, D06.JDATA_NO DESC ")
                Else
                    'ASC
                    cGet.AppendLine(" D06.DEN_YMD_Dsp ASC, D06.JYU_NO ASC, D06.JDATA_NO ASC ")
                End If

                '「受注№」の場合
            Else
                If radSortOrder_Desc.Checked Then
                    'DESC
                    cGet.AppendLine(" D06.JYU_NO DESC, D06.JDATA_NO DESC ")
                Else
                    'ASC
                    cGet.AppendLine(" D06.JYU_NO ASC, D06.JDATA_NO ASC ")
                End If

            End If

            '戻り値を設定
            PO_HdSql = cGet.ToString

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        fr.GetMethod.Name
        End Try

        Return iRtn

    End Function
#End Region

    '----------------------------------------------------------------------*
    '   データ読込 SQL作成（ボディ）                                       *
    '----------------------------------------------------------------------*
#Region "MakeSqlRead_Bd"
    ''' <summary>
    ''' データ読込 SQL作成（ボディ）
    ''' </summary>
    ''' <param name="PI_BaseSql">分解元のSQL文</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead_Bd(PI_BaseSql As String, ByRef PO_BdSql As String, ByRef PO_ErrMsg As String) As Integer

        Dim cGet As New StringBuilder

        Dim iRtn As Integer = -255

        Try

            ' Outputs are reset so that an exception leaves PO_BdSql empty.
            PO_BdSql = ""
            PO_ErrMsg = ""

            '変数初期化
            cGet.Length = 0

            '分解元のSQL文
            cGet.AppendLine(PI_BaseSql)

            ' ORDER BY is appended straight after the base SQL, which ends with the company
            ' condition, giving a complete query. Raw table columns such as D06.DEN_YMD are in
            ' scope here.
            cGet.AppendLine("ORDER BY ")

            '「伝票日付」の場合
            If radSortField_DenYmd.Checked Then
                ' The header keys and direction match MakeSqlRead_Hd. Within one header, lines
                ' always follow LINE_NO then JMEI_SEQ in ascending order, whatever direction is
                ' chosen.
                If radSortOrder_Desc.Checked Then
                    'DESC
                    cGet.AppendLine(" D06.DEN_YMD DESC, D06.JYU_NO DESC, D06.JDATA_NO DESC, ")
                Else
                    'ASC
                    cGet.AppendLine(" D06.DEN_YMD ASC, D06.JYU_NO ASC, D06.JDATA_NO ASC, ")
                End If

                '「受注№」の場合
            Else
                If radSortOrder_Desc.Checked Then
                    'DESC
                    cGet.AppendLine(" D06.JYU_NO DESC, D06.JDATA_NO DESC, ")
                Else
                    'ASC
                    cGet.AppendLine(" D06.JYU_NO ASC, D06.JDATA_NO ASC, ")
                End If

            End If

            'BD側の並び順
            cGet.AppendLine(" D07.LINE_NO ASC, D07.JMEI_SEQ ASC ")

            PO_BdSql = cGet.ToString

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        fr.GetMethod.Name
        End Try

        Return iRtn

    End Function
#End Region

    '----------------------------------------------------------------------*
    '   Spdシート全体 [SetOpMode]                                          *
    '----------------------------------------------------------------------*
#Region "Spd_SetChildSheetsOperationMode"
    ''' <summary>
    ''' The child sheet under PI_ParentRow gets row-selection mode and every other child sheet
    ''' becomes read-only. A row with no child sheet leaves all of them read-only.
    ''' </summary>
    Private Sub Spd_SetChildSheetsOperationMode(PI_ParentRow As Integer)
        Dim shts As System.Collections.ArrayList = spd1_Main.GetChildSheets

        For Each sht As SheetView In shts
            If sht.ParentRowIndex = PI_ParentRow Then
                sht.OperationMode = OperationMode.RowMode
            Else
                sht.OperationMode = OperationMode.ReadOnly
            End If
        Next
    End Sub
#End Region

    '----------------------------------------------------------------------*
    '   Spdシート全体 [全て展開・全て折畳]                                 *
    '----------------------------------------------------------------------*
#Region "Spd_ExpandAllRow"
    ''' <summary>
    ''' Expands or collapses the main sheet's rows, then moves the active view. After expanding with
    ''' a remembered active child, focus returns to that child's current cell; in every other case
    ''' it goes to the main sheet, so focus does not stay on a child sheet after collapsing.
    ''' </summary>
    Private Sub Spd_ExpandAllRow(PI_expand As Boolean)

        spd1_Main.ExpandRow(-1, PI_expand)

        If PI_expand AndAlso m_shtActiveChild IsNot Nothing Then
            ' The view is looked up for the sheet and made active, then SetActiveCell re-applies
            ' the sheet's own stored active row and column.
            With spd1.GetRootWorkbook
                .SetActiveWorkbook(.GetSpreadView(m_shtActiveChild, 0, 0))
            End With
            With m_shtActiveChild
                .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
            End With
        Else
            With spd1.GetRootWorkbook
                .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
            End With
            With spd1_Main
                .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
            End With
        End If

        ' Gives the grid control input focus so keyboard actions go straight to the re-activated
        ' sheet.
        spd1.Focus()
    End Sub
#End Region

    '----------------------------------------------------------------------*
    '   データ受渡し                                                       *
    '----------------------------------------------------------------------*
#Region "SelectData"
    Private Sub SelectData()
        Dim sMsg As String = ""

        Try
            ' The shared selection struct is cleared before any check, so leaving without a valid
            ' row never hands back values from an earlier selection.
            Call FK03JyuMei.m_SansyoInfo.SelData.Initialize()

            ' A selection needs loaded data with detail rows, an active child sheet with rows
            ' whose parent row is still expanded, and a valid active row. If any check fails the
            ' method exits silently, because sMsg stays empty.
            If (m_ds Is Nothing) OrElse (m_ds.Tables.Count = 0) OrElse _
               (m_ds.Tables("D07").Rows.Count = 0) OrElse _
               (m_shtActiveChild Is Nothing) OrElse (m_shtActiveChild.Rows.Count <= 0) OrElse _
               (m_shtActiveChild.ParentRowIndex < 0) OrElse _
               (Not (spd1_Main.IsRowExpanded(m_shtActiveChild.ParentRowIndex))) OrElse _
               (m_shtActiveChild.ActiveRowIndex < 0) Then

                Exit Try
            End If

            '選択データを格納
            Call SetToStruct(m_shtActiveChild.ActiveRowIndex, FK03JyuMei.m_SansyoInfo.SelData)

            '選択済みに設定
            FK03JyuMei.m_SansyoInfo.IsSelected = True

            '画面を閉じる
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            sMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                   fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                   fr.GetMethod.Name
        Finally
            ' A message appears only when an exception filled sMsg; the guarded early exit shows
            ' nothing.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    '----------------------------------------------------------------------*
    '   データ受渡し                                                       *
    '   (1) スプレッド情報を構造体へ設定する                               *
    '----------------------------------------------------------------------*
#Region "SetToStruct"
    ''' <summary>
    ''' スプレッド情報を構造体へ設定する
    ''' </summary>
    ''' <param name="PI_ChildRow">対象行</param>
    ''' <param name="PO_Struct">出力</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(PI_ChildRow As Integer, ByRef PO_Struct As FK03JyuMei.gtypFK03JyuMei)

        ' Reads the key values from columns 15 to 18 and the line number from column 0 of the
        ' given child row. These indexes are tied to the child sheet's column layout, so moving a
        ' column there means changing them here.
        PO_Struct.Initialize()

        '会社コードを取得
        PO_Struct.KAISYA_CD = SpdComm.GetCellValue_String(m_shtActiveChild, PI_ChildRow, 15).Trim

        'J伝票№を取得
        PO_Struct.JDATA_NO = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, 16)

        '受注№を取得
        PO_Struct.JYU_NO = SpdComm.GetCellValue_String(m_shtActiveChild, PI_ChildRow, 17).Trim

        'J明細SEQを取得
        PO_Struct.JMEI_SEQ = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, 18)

        '行番号を取得
        PO_Struct.LINE_NO = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, 0)

    End Sub
#End Region

#Region "伝票表示"
    ''' <summary>
    ''' Opens the selected header in another program. The arguments are space-separated: company,
    ''' input staff, terminal, terminal name, "0", then the header number taken from column 0 of the
    ''' main sheet's active row.
    ''' </summary>
    Private Sub DenpyoHyouji()
        Dim sMsg As String = ""
        Dim iRtn As Integer
        Dim strSelJHDNO As String = ""
        Dim strExeFullPath As String = ""
        Dim strParam As String = ""
        Dim strPgid As String = ""
        Dim strExeID As String = ""
        Dim bFK04 As Boolean = False
        Dim bKickFK04 As Boolean = False
        Dim bSuccess As Boolean = False

        Try
            ' The form is disabled for the whole attempt. The Finally block re-enables it only on
            ' failure; after a successful launch it stays disabled here.
            Me.Enabled = False

            ' Without loaded header rows or an active main row there is nothing to open, so the
            ' method exits silently.
            If (m_ds Is Nothing) OrElse (m_ds.Tables.Count = 0) OrElse _
               (m_ds.Tables(0).Rows.Count = 0) OrElse (spd1_Main.ActiveRowIndex < 0) Then

                Exit Try
            End If

            'スプレッド情報を変数に設定
            strSelJHDNO = CStr(SpdComm.GetCellValue_Integer(spd1_Main, spd1_Main.ActiveRowIndex, 0))

            '起動するEXE名を取得
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYUDSP_EXENAME, strExeFullPath)

            'パラメータを生成
            strParam = FK01.gstrKaiCd & " " & _
                       FK01.gstrInpMan & " " & _
                       FK01.gstrTanmatu & " " & _
                       FK01.gstrTanmatuName & " " & _
                       "0" & " " & _
                       strSelJHDNO

            '該当要素名が画面辞書にあるかチェック
            If CheckHyojiPG(C_JYUDSP_PGID, "受注参照", "伝票表示", sMsg) <> 0 Then Exit Try

            '最前面の画面に戻す
            If FK01.FK01_FncToTopGamen(Me.Handle, sMsg) < 0 Then Exit Try

            'PG起動IDのPG有効化
            iRtn = FK01.FK01_FncEntry_PGID(C_JYUDSP_PGID, strPgid, strExeID, sMsg, False)
            ' Zero means the program ID was registered. A positive result means another terminal
            ' already holds it, so a specific message naming strExeID replaces sMsg; a negative
            ' result keeps the message set by FK01_FncEntry_PGID.
            If iRtn <> 0 Then
                If iRtn > 0 Then
                    sMsg = "他の端末で 『" & strExeID & "』 が起動されているため、" & vbCrLf & _
                                  "この端末で 『受注参照』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' Records that the ID is now registered, so the Finally block can release it if the
            ' launch then fails.
            bFK04 = True

            '他のシステムを起動
            If System.Diagnostics.Process.Start(strExeFullPath, strParam) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started; that is treated
                ' as a failed launch.
                sMsg = "『受注参照』の起動に失敗しました。"
                Exit Try
            End If
            ' Once the process has started, a later failure no longer clears the program ID.
            bKickFK04 = True

            '起動監視を開始
            bgwKick.RunWorkerAsync()

            '成功時フラグ
            bSuccess = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            sMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                   fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                   fr.GetMethod.Name
        Finally
            ' Cleanup runs only on failure: the screen is brought back to the front, the form is
            ' re-enabled and any message is shown.
            If bSuccess = False Then
                '最前面の画面に戻す
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                If sMsg <> "" Then
                    MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The program ID is released only when it was registered but the process never
                ' started. After a launch it stays held.
                If bFK04 AndAlso (Not bKickFK04) Then
                    iRtn = FK01.FK01_FncClear_PGID(C_JYUDSP_PGID, sMsg)
                    If iRtn <> 0 Then
                        MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub
#End Region

    '●======================================================================================*
    '   共通                                                                               *
    '======================================================================================●*

#Region "bgwKnsk_DoWork"
    ''' <summary>
    ''' Runs on the worker thread and fills the shared m_ds. m_ds must not already hold a D07 table
    ''' or a "D06-D07" relation, since both Add calls reject duplicate names.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork
        Dim iRtn As Integer

        Dim dsSub As DataSet = Nothing
        Try
            ' Defaults to Err so that any early exit or exception reports failure unless a later
            ' step overwrites it.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            '【ヘッダーデータ取得】
            '----------------------------------------------------------------------------------------------------------
            '受注データヘッダー読込
            iRtn = FK01.gcnnMain.ExecuteAdapter(m_sHdSql, m_ds, "D06")

            ' Both Ok and Inv from the header read let the detail read go ahead; any other code
            ' stops with a message.
            Select Case iRtn
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"

                    Exit Try
            End Select

            '【ボディデータ取得】
            '----------------------------------------------------------------------------------------------------------
            '受注データボディ読込
            dsSub = New DataSet
            ' Details are read into a separate DataSet first. Its table is then added to m_ds as a
            ' copy, because a DataTable can belong to only one DataSet.
            iRtn = FK01.gcnnMain.ExecuteAdapter(m_sBdSql, dsSub, "D07")

            Select Case iRtn
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    m_ds.Tables.Add(dsSub.Tables("D07").Copy())

                    ' The relation keys KAISYA_CD and JDATA_NO match the header-to-detail join in
                    ' the base SQL. By default the relation also creates constraints, so every D07
                    ' row needs a D06 parent. Both queries come from the same filtered base, and
                    ' any violation would end up in the Catch.
                    Dim pcols(0 To 1) As DataColumn
                    pcols(0) = m_ds.Tables("D06").Columns("KAISYA_CD")
                    pcols(1) = m_ds.Tables("D06").Columns("JDATA_NO")
                    Dim ccols(0 To 1) As DataColumn
                    ccols(0) = m_ds.Tables("D07").Columns("KAISYA_CD")
                    ccols(1) = m_ds.Tables("D07").Columns("JDATA_NO")
                    m_ds.Relations.Add("D06-D07", pcols, ccols)

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"

                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fr As StackFrame = st.GetFrame(0)

            ' The exception text is stored in m_sBgErrMsg rather than shown, since this code runs
            ' off the UI thread.
            m_sBgErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                          fr.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                          fr.GetMethod.Name
        End Try
    End Sub
#End Region

#Region "bgwKnsk_ProgressChanged"
    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub
#End Region

End Class
