Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

#Region "コード定数"
    Private Const C_HTUDSP_PGID As String = "D21S"      ' 発注伝票表示のプログラムID
    Private Const C_HTUDSP_EXENAME As String = "FkHb_D21S.exe"      ' 発注伝票表示の実行ファイル名
#End Region

#Region "メンバー変数"
#Region "SQL、DataSet"
#End Region
#End Region

#Region "コントロール"
#End Region

#Region "検索用SQL作成"
    ''' <summary>
    ''' 検索用のSQL文を作成
    ''' </summary>
    ''' <param name="PO_Sql">(OUT)作成したSQL文</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:OK,-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder

        'Return値初期化
        MakeSqlRead = -255    ' SQL文作成失敗

        ' The -255 result stands unless every append finishes. On an exception PO_Sql stays empty
        ' and PO_ErrMsg carries the message plus this class and method name.
        Try
            ' 初期化
            PO_Sql = ""
            PO_ErrMsg = ""
            sb.Length = 0

            '以下、SQL文作成
            sb.AppendLine("SELECT ")
            sb.AppendLine(" D21.KAISYA_CD, ")           ' 会社コード(隠し)
            sb.AppendLine(" D21.HDATA_NO, ")            ' ヘッダーデータNO(隠し)
            sb.AppendLine(" D21.HTU_NO, ")              ' 発注ヘッダー.発注NO
            sb.AppendLine(" D21.JYU_NO, ")              ' 発注ヘッダー.受注NO
            ' The stored value is taken as eight characters in year, month, day order. Slashes are
            ' inserted after the 4th and 6th characters, so YYYYMMDD becomes YYYY/MM/DD.
            sb.AppendLine(" (SUBSTRING(D21.DEN_YMD, 1, 4) + '/' + ")        ' 発注ヘッダー.伝票日付：グリッド表示用
            sb.AppendLine("  SUBSTRING(D21.DEN_YMD, 5, 2) + '/' + ")
            sb.AppendLine("  SUBSTRING(D21.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            sb.AppendLine(" (SUBSTRING(D21.NOUKI_YMD, 1, 4) + '/' + ")      ' 発注ヘッダー.納期：グリッド表示用
            sb.AppendLine("  SUBSTRING(D21.NOUKI_YMD, 5, 2) + '/' + ")
            sb.AppendLine("  SUBSTRING(D21.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ")
            sb.AppendLine(" D21.SIRSK_CD, ")            ' 発注ヘッダー.仕入先コード
            sb.AppendLine(" D21.SIRSK_NM1, ")           ' 発注ヘッダー.仕入先名称１
            sb.AppendLine(" D21.KENMEI, ")              ' 発注ヘッダー.件名
            sb.AppendLine(" D21.CHOKUSO_NM1, ")         ' 発注ヘッダー.直送先１
            sb.AppendLine(" ISNULL(M29_EIG.TAN_RM, '') AS TAN_RM, ")        ' 担当者略名
            sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")     ' 入力者略名
            sb.AppendLine(" D22.HMEI_SEQ, ")            ' 明細行NO(隠し)
            sb.AppendLine(" D22.LINE_NO, ")             ' 発注明細.行ＮＯ
            ' Only flags 1 and 2 are named; any other value, including NULL, shows as not
            ' delivered.
            sb.AppendLine(" (CASE D22.NYUUKA_FL ")      ' 発注明細.入荷フラグ
            sb.AppendLine("   WHEN " & 1 & " THEN '全数' ")     ' 発注明細.入荷フラグ
            sb.AppendLine("   WHEN " & 2 & " THEN '一部' ")     ' 発注明細.入荷フラグ
            sb.AppendLine("   ELSE '未納' ")
            sb.AppendLine("  END) AS NYUUKA_RM, ")
            sb.AppendLine(" D22.HIN_CD, ")              ' 発注明細.品名コード
            sb.AppendLine(" D22.HIN_NM1, ")             ' 発注明細.品名１
            sb.AppendLine(" D22.SUR, ")                 ' 発注明細.数量
            sb.AppendLine(" D22.JUR, ")                 ' 発注明細.重量
            sb.AppendLine(" D22.G_TANKA_FL, ")          ' 単価非表示フラグ
            sb.AppendLine(" D22.TANKA, ")               ' 発注明細.単価
            sb.AppendLine(" D22.KIN, ")                 ' 発注明細.金額
            sb.AppendLine(" D22.GAI_TANKA, ")           ' 発注明細.外貨単価
            sb.AppendLine(" D22.GAI_KIN, ")             ' 発注明細.外貨金額
            sb.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")        ' 伝区略名
            sb.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")        ' 倉庫略名
            sb.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM ")     ' 品種略名
            sb.AppendLine("FROM ")
            sb.AppendLine(" D21_HTU_HD AS D21 ")        ' 発注ヘッダー
            sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_EIG ON ")            ' 担当者
            sb.AppendLine("  (D21.KAISYA_CD = M29_EIG.KAISYA_CD AND ")
            sb.AppendLine("   D21.TAN_CD = M29_EIG.TAN_CD) ")
            sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")            ' 入力者
            sb.AppendLine("  (D21.KAISYA_CD = M29_INP.KAISYA_CD AND ")
            sb.AppendLine("   D21.INPMAN = M29_INP.TAN_CD) ")
            ' This is an inner join, so a header with no lines never appears. The header grid is
            ' built from this same result.
            sb.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")              ' 発注明細
            sb.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
            sb.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
            sb.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")                ' 伝区
            sb.AppendLine("  (D22.KAISYA_CD = C06.KAISYA_CD AND ")
            sb.AppendLine("   D22.DENKU_CD = C06.DENKU_CD) ")
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")                ' 倉庫
            sb.AppendLine("  (D22.KAISYA_CD = M50.KAISYA_CD AND ")
            sb.AppendLine("   D22.SOUKO_CD = M50.SOUKO_CD) ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")              ' 品種
            sb.AppendLine("  (D22.KAISYA_CD = M62.KAISYA_CD AND ")
            sb.AppendLine("   D22.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            sb.AppendLine("WHERE ")
            ' Every condition after WHERE ends in AND, and the company code condition appended
            ' last closes the chain. It must stay last and unconditional, and any new filter must
            ' also end in AND.
            sb.AppendLine(" D22.DENKU_CD NOT IN ('965', '975', '985') AND ")   ' 不要明細データを非抽出
            sb.AppendLine(" D22.DENKU_CD NOT IN ('090', '091') AND ")          ' 調整伝票を非抽出

            ' 仕入先コード 入力済の場合
            If Me.txtSirskCd.Text.Trim <> "" Then
                ' Single quotes are doubled so a quote in the input stays literal inside the SQL
                ' string.
                sb.AppendLine(" D21.SIRSK_CD = '" & Me.txtSirskCd.Text.Trim.Replace("'", "''") & "' AND ")
            End If

            ' 仕入先名称
            If Trim(Me.txtSirskNm_Like.Text) <> "" Then
                sb.AppendLine(" (LOWER(D21.SIRSK_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%') " & _
                              " OR LOWER(D21.SIRSK_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%')) AND ")
            End If

            '通貨コードが入力されている場合
            If lblTukaCd.Text.Trim <> "" Then
                ' The currency filter comes from a label, not from a user entry box.
                sb.AppendLine(" D21.TUKA_CD = '" & lblTukaCd.Text.Trim().Replace("'", "''") & "' AND ")
            End If

            ' 発注NO Fr/To 入力済の場合
            If Me.txtHtuNo_Fr.Text <> "" Then
                ' The number is padded to a right-aligned width of 9 so the text compare follows
                ' numeric order, assuming the column holds the same width. For example, "99"
                ' becomes 7 spaces plus "99" and "100" becomes 6 spaces plus "100". A space sorts
                ' below a digit, so 99 comes before 100.
                sb.AppendLine(" D21.HTU_NO >= '" & Com06.Com06_ForSql(Me.txtHtuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
            End If
            If Me.txtHtuNo_To.Text <> "" Then
                ' A blank number sorts below every padded number, so without this test it would
                ' pass any To bound.
                sb.AppendLine(" LTRIM(D21.HTU_NO) <> '' AND ")      ' 上記のFr条件に含まれるのは、input_manで空白で入力された場合に対応。
                sb.AppendLine(" D21.HTU_NO <= '" & Com06.Com06_ForSql(Me.txtHtuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' 受注NO 入力済の場合
            If Me.txtJyuNo.Text <> "" Then
                ' Exact match on the same right-aligned 9-wide form, so the entered number is
                ' padded before comparing.
                sb.AppendLine(" D21.JYU_NO = '" & Com06.Com06_ForSql(Me.txtJyuNo.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' 入荷フラグ
            Select Case True
                ' Select Case True takes the first checked option. When neither option is checked,
                ' no delivery condition is added.
                Case Me.radNyuukaFl_Mi.Checked
                    ' 未納付けは「有り」を表す
                    sb.AppendLine(" D22.DENKU_CD <> '090' AND ")
                    sb.AppendLine(" D22.DENKU_CD <> '091' AND ")
                    sb.AppendLine(" D22.NYUUKA_FL <> " & 1 & " AND ")      ' 発注明細.入荷フラグ = 1（全数）以外を抽出
                Case Me.radNyuukaFl_All.Checked
                    ' 全数納
                    sb.AppendLine(" D22.NYUUKA_FL = " & 1 & " AND ")       ' 発注明細.入荷フラグ = 1（全数）を抽出
            End Select

            ' 伝票日付 入力済の場合
            If Trim(Me.txtHtuYmd_Fr.Text) <> "" Then
                ' The date filters compare text against the column, so the box text must be in the
                ' same unseparated eight-digit form as the stored value.
                sb.AppendLine(" D21.DEN_YMD >= '" & Me.txtHtuYmd_Fr.Text.Replace("'", "''") & "' AND ")
            End If
            If Trim(Me.txtHtuYmd_To.Text) <> "" Then
                sb.AppendLine(" D21.DEN_YMD <= '" & Me.txtHtuYmd_To.Text.Replace("'", "''") & "' AND ")
            End If

            ' 納期 Fr/To 入力済の場合
            If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                sb.AppendLine(" D22.NOUKI_YMD >= '" & Me.txtNoukiYmd_Fr.Text.Replace("'", "''") & "' AND ")
            End If
            If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                ' A blank delivery date sorts below any entered date and would pass the To bound.
                ' The delivery filter uses the line's date in D22, while the grid shows the
                ' header's date.
                sb.AppendLine(" RTRIM(D22.NOUKI_YMD) <> '' AND ")   ' 上記のFr条件に含まれるのは、input_manで空白で入力された場合に対応。
                sb.AppendLine(" D22.NOUKI_YMD <= '" & Me.txtNoukiYmd_To.Text.Replace("'", "''") & "' AND ")
            End If

            ' 直送先コード
            If Trim(Me.txtChokusoCd.Text) <> "" Then
                sb.AppendLine(" D21.CHOKUSO_CD = '" & Trim(Me.txtChokusoCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' 事業CD
            If Me.cboJigyou.SelectedIndex > 0 Then
                sb.AppendLine(" D21.JIGYOU_CD = '" & Trim(Me.cboJigyou.SelectedItem.Tag).Replace("'", "''") & "' AND ")
            End If

            ' 部課CD
            If Trim(Me.txtBukaCd.Text) <> "" Then
                sb.AppendLine(" D21.BUKA_CD = '" & Trim(Me.txtBukaCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' 担当者CD
            If Trim(Me.txtTanCd.Text) <> "" Then
                sb.AppendLine(" D21.TAN_CD = '" & Trim(Me.txtTanCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' 摘要
            If Trim(Me.txtTekiNm_Like.Text) <> "" Then
                sb.AppendLine(" (LOWER(D21.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%') " & _
                              " OR LOWER(D21.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%')) AND ")
            End If

            ' 品名CD
            If Trim(Me.txtHinCd.Text) <> "" Then
                sb.AppendLine(" D22.HIN_CD = '" & Trim(Me.txtHinCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' 件名
            If Trim(Me.txtKenmei_Like.Text) <> "" Then
                sb.AppendLine(" (LOWER(D21.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtKenmei_Like.Text), False) & "%')) AND ")
            End If

            ' 品名、規格
            If Trim(Me.txtHinNm_Like.Text) <> "" Then
                sb.AppendLine(" (LOWER(D22.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtHinNm_Like.Text), False) & "%') " & _
                              " OR LOWER(D22.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtHinNm_Like.Text), False) & "%')) AND ")
            End If

            ' 品種ｺｰﾄﾞ
            If Me.cboHinSyu.SelectedIndex > 0 Then
                sb.AppendLine(" D22.HIN_SYU_CD = '" & Trim(Me.cboHinSyu.SelectedItem.Tag).Replace("'", "''") & "' AND ")
            End If

            ' 備考
            If Trim(Me.txtBikou_Like.Text) <> "" Then
                sb.AppendLine(" (LOWER(D22.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & "%') OR ")
                sb.AppendLine("  LOWER(D22.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & "%')) AND ")
            End If

            ' チェック
            Select Case True
                ' Likewise, no check-mark condition is added when neither radio is checked.
                Case Me.radCheckMk_On.Checked
                    ' チェックあり
                    sb.AppendLine(" D22.CHECK_MK = 1 AND ")      ' 発注明細.チェックマークT/Fがチェック
                Case Me.radCheckMk_Off.Checked
                    ' チェックなし
                    sb.AppendLine(" D22.CHECK_MK = 0 AND ")      ' 発注明細.チェックマークT/Fが空白
            End Select

            ' 入力者
            If Trim(Me.txtInpmanCd.Text) <> "" Then
                sb.AppendLine(" D21.INPMAN = '" & Trim(Me.txtInpmanCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' 会社コード
            sb.AppendLine(" D21.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' SQL文をセット
            PO_Sql = sb.ToString

            MakeSqlRead = 0
        Catch ex As Exception
            ' Frame 0 of a new trace is the current method, so the message names where it failed.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf _
                & vbCrLf _
                & st.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & st.GetMethod().Name
        End Try
    End Function
#End Region

#Region "検索SQL作成（ヘッダー）"
    ''' <summary>
    ''' 検索用のSQL文を作成（親データ（発注ヘッダー）表示用）
    ''' </summary>
    ''' <param name="PI_BaseSql">(IN)ベースとなるSQL文字列</param>
    ''' <param name="PO_HdSql">(OUT)作成したSQL文</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:OK,-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead_Hd(ByVal PI_BaseSql As String, ByRef PO_HdSql As String, ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder

        'Return値初期化
        MakeSqlRead_Hd = -255    ' SQL文作成失敗

        Try
            ' 初期化
            PO_HdSql = ""
            PO_ErrMsg = ""
            sb.Length = 0

            '以下、SQL文作成
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine(" D21.KAISYA_CD, ")           ' 会社コード(隠し)
            sb.AppendLine(" D21.HDATA_NO, ")            ' ヘッダーデータNO(隠し)
            sb.AppendLine(" D21.HTU_NO, ")              ' 発注ヘッダー.発注NO
            sb.AppendLine(" D21.JYU_NO, ")              ' 発注ヘッダー.受注NO
            sb.AppendLine(" D21.DEN_YMD_Dsp, ")         ' 発注ヘッダー.伝票日付：グリッド表示用
            sb.AppendLine(" D21.NOUKI_YMD_Dsp, ")       ' 発注ヘッダー.納期：グリッド表示用
            sb.AppendLine(" D21.SIRSK_CD, ")            ' 発注ヘッダー.仕入先コード
            sb.AppendLine(" D21.SIRSK_NM1, ")           ' 発注ヘッダー.仕入先名称１
            sb.AppendLine(" D21.KENMEI, ")              ' 発注ヘッダー.件名
            sb.AppendLine(" D21.CHOKUSO_NM1, ")         ' 発注ヘッダー.直送先１
            sb.AppendLine(" D21.TAN_RM, ")              ' 担当者略名
            sb.AppendLine(" D21.INPMAN_RM ")            ' 入力者略名
            sb.AppendLine("FROM ")
            sb.AppendLine(" ( ")
            ' The line query is wrapped here as a derived table, and a derived table cannot carry
            ' its own ORDER BY, so the base query must stay unordered; its sort is added
            ' separately in MakeSqlRead_Bd.
            sb.AppendLine(PI_BaseSql)
            ' The derived table reuses the alias D21, so the outer column names resolve against
            ' the base query's output columns.
            sb.AppendLine(" ) AS D21 ")
            sb.AppendLine("GROUP BY ")
            sb.AppendLine(" D21.KAISYA_CD, ")
            sb.AppendLine(" D21.HDATA_NO, ")
            sb.AppendLine(" D21.HTU_NO, ")
            sb.AppendLine(" D21.JYU_NO, ")
            sb.AppendLine(" D21.DEN_YMD_Dsp, ")
            sb.AppendLine(" D21.NOUKI_YMD_Dsp, ")
            sb.AppendLine(" D21.SIRSK_CD, ")
            sb.AppendLine(" D21.SIRSK_NM1, ")
            sb.AppendLine(" D21.KENMEI, ")
            sb.AppendLine(" D21.CHOKUSO_NM1, ")
            sb.AppendLine(" D21.TAN_RM, ")
            sb.AppendLine(" D21.INPMAN_RM ")
            sb.AppendLine("ORDER BY ")

            ' 並替
            If Me.radSortField_DenYmd.Checked Then
                ' 伝票日付を画面で指定している場合
                If Me.radSortOrder_Desc.Checked Then
                    ' 降順
                    sb.AppendLine(" D21.DEN_YMD_Dsp DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC ")
                Else
                    ' 昇順
                    sb.AppendLine(" D21.DEN_YMD_Dsp ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC ")
                End If
            Else
                ' 発注NOを画面で指定している場合
                If Me.radSortOrder_Desc.Checked Then
                    ' 降順
                    sb.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC ")
                Else
                    ' 昇順
                    sb.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC ")
                End If
            End If

            ' SQL文をセット
            PO_HdSql = sb.ToString

            MakeSqlRead_Hd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf _
                & vbCrLf _
                & st.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & st.GetMethod().Name
        End Try
    End Function
#End Region

#Region "検索SQL作成（明細）"
    ''' <summary>
    ''' 検索用のSQL文を作成（子データ（発注明細）抽出用）
    ''' </summary>
    ''' <param name="PI_BaseSql">(IN)ベースとなるSQL文字列</param>
    ''' <param name="PO_BdSql">(OUT)作成したSQL文</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:OK,-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead_Bd(ByVal PI_BaseSql As String, ByRef PO_BdSql As String, ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder

        'Return値初期化
        MakeSqlRead_Bd = -255    ' SQL文作成失敗

        Try
            ' 初期化
            PO_BdSql = ""
            PO_ErrMsg = ""
            sb.Length = 0

            '以下、SQL文作成
            sb.AppendLine(PI_BaseSql)
            sb.AppendLine("ORDER BY ")

            ' 並替
            If Me.radSortField_DenYmd.Checked Then
                ' 伝票日付を画面で指定している場合
                If Me.radSortOrder_Desc.Checked Then
                    ' 降順
                    sb.AppendLine(" D21.DEN_YMD DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC, ")
                Else
                    ' 昇順
                    sb.AppendLine(" D21.DEN_YMD ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC, ")
                End If
            Else
                ' 発注NOを画面で指定している場合
                If Me.radSortOrder_Desc.Checked Then
                    ' 降順
                    sb.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC, ")
                Else
                    ' 昇順
                    sb.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC, ")
                End If
            End If
            ' Within one header, lines follow LINE_NO, with HMEI_SEQ as the tie-break.
            sb.AppendLine(" D22.LINE_NO ASC, D22.HMEI_SEQ ASC ")

            ' SQL文をセット
            PO_BdSql = sb.ToString

            MakeSqlRead_Bd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf _
                & vbCrLf _
                & st.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & st.GetMethod().Name
        End Try
    End Function
#End Region

#Region "Spread設定（子シートのOperationMode設定）"
    ''' <summary>
    ''' Spread設定（子シートのOperationMode設定）
    ''' </summary>
    ''' <param name="PI_ParentRow">指定した行インデックスに関連する子シートを取得、選択された行ハンドラが選択された行である場合のみ、値はアクティブ子シートの行にインデックスします。</param>
    ''' <remarks></remarks>
    Private Sub Spd_SetChildSheetsOperationMode(PI_ParentRow As Integer)

        Dim arrChildSheets As ArrayList = Me.spd1_Main.GetChildSheets()
        Dim shtChild As FarPoint.Win.Spread.SheetView

        For Each shtChild In arrChildSheets
            ' Only the child sheet under the given parent row accepts row selection; all others
            ' are read-only, so at most one child sheet can supply a selected line.
            If shtChild.ParentRowIndex = PI_ParentRow Then
                shtChild.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
            Else
                shtChild.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
            End If
        Next

    End Sub
#End Region

#Region "Spread設定（全行を展開 or 折畳）"
    ''' <summary>
    ''' Spread設定（全行を展開 or 折畳）
    ''' </summary>
    ''' <param name="PI_expand">true：展開、false：折畳</param>
    ''' <remarks></remarks>
    Private Sub Spd_ExpandAllRow(PI_expand As Boolean)

        '全行を展開 or 折畳
        Me.spd1_Main.ExpandRow(-1, PI_expand)

        ' Collapsing hides the child sheets, so focus goes back to the parent sheet, as it also
        ' does when no child was ever activated.
        If PI_expand AndAlso m_shtActiveChild IsNot Nothing Then
            ' 展開時
            ' フォーカスを設定（以下の設定だけでは、フォーカスが当たらないため）
            With Me.spd1.GetRootWorkbook
                .SetActiveWorkbook(.GetSpreadView(Me.m_shtActiveChild, 0, 0))
            End With
            With Me.m_shtActiveChild
                .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
            End With
        Else
            ' 折畳時 or m_shtActiveChild = Nothing
            ' フォーカスを設定（以下の設定だけでは、フォーカスが当たらないため）
            With Me.spd1.GetRootWorkbook
                .SetActiveWorkbook(.GetSpreadView(Me.spd1_Main, 0, 0))
            End With
            With Me.spd1_Main
                .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
            End With
        End If
        ' フォーカス設定
        Me.spd1.Focus()

    End Sub
#End Region

#Region "データ選択動作"
    ''' <summary>
    ''' データ選択動作
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()

        Dim strErrMsg As String = ""

        ' The returned data is cleared before any check, so every early return leaves it empty.
        Try
            ' 構造体初期化
            FK03HtuMei.m_SansyoInfo.SelData.Initialize()

            '発注明細.行ＮＯがアクティブセルである子シートより
            '返値作成対象となる行№を求める
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables("D22").Rows.Count = 0 _
                    OrElse Me.m_shtActiveChild Is Nothing OrElse Me.m_shtActiveChild.Rows.Count <= 0 _
                    OrElse Me.m_shtActiveChild.ParentRowIndex < 0 _
                    OrElse (Me.m_shtActiveChild.ParentRowIndex >= 0 AndAlso Me.spd1_Main.IsRowExpanded(Me.m_shtActiveChild.ParentRowIndex) = False) _
                    OrElse Me.m_shtActiveChild.ActiveRowIndex < 0 Then
                '返値対象レコードなし
                Return
            Else
                ' 返り値対象行№をStructureにセット
                Call SetToStruct(Me.m_shtActiveChild.ActiveRowIndex, FK03HtuMei.m_SansyoInfo.SelData)
                ' 画面にて選択を行った場合
                FK03HtuMei.m_SansyoInfo.IsSelected = True
                ' 選択された時点で画面を閉じる
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf _
                    & st.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面値を構造体へセット
    ''' </summary>
    ''' <param name="PI_ChildRow">アクティブスプレッド対象行</param>
    ''' <param name="PO_Struct">出力する構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(PI_ChildRow As Integer, ByRef PO_Struct As FK03HtuMei.gtypFK03HtuMei)
        ' Values come from the active child sheet, not the passed sheet. HTU_NO is trimmed, so the
        ' caller gets "123" rather than the padded form.
        PO_Struct.Initialize()
        PO_Struct.KAISYA_CD = SpdComm.GetCellValue_String(m_shtActiveChild, PI_ChildRow, fldIdBd.KAISYA_CD).Trim
        PO_Struct.HDATA_NO = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, fldIdBd.HDATA_NO)
        PO_Struct.HTU_NO = SpdComm.GetCellValue_String(m_shtActiveChild, PI_ChildRow, fldIdBd.HTU_NO).Trim
        PO_Struct.HMEI_SEQ = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, fldIdBd.HMEI_SEQ)
        PO_Struct.LINE_NO = SpdComm.GetCellValue_Integer(m_shtActiveChild, PI_ChildRow, fldIdBd.LINE_NO)
    End Sub

    ''' <summary>
    ''' 発注伝票表示PG起動
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DenpyoHyouji()

        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strHDataNo As String = ""
        Dim strExePath As String = ""
        Dim strArg As String = ""
        Dim strGid As String = ""
        Dim strMode As String = ""

        Dim blnFncRegist As Boolean = False
        Dim blnFncStart As Boolean = False
        Dim blnTopGamen As Boolean = False

        Dim shtSheetView As FarPoint.Win.Spread.SheetView
        Dim hWnd As IntPtr

        Try
            ' The form stays disabled through the launch. The Finally block enables it again only
            ' when the worker was not started.
            Me.Enabled = False

            ' 発注伝票表示時のデータ条件チェック
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 _
                    OrElse spd1_Main.ActiveRowIndex < 0 Then
                ' 表示対象のレコードがない場合
                Return
            End If

            'アクティブ(mainスプレッド)行の発注ヘッダー.ヘッダーデータNOを取得
            shtSheetView = spd1_Main 'Spdより取得する関数はシート名がないとエラーになりますので
            ' This is the HDATA_NO of the active parent row, sent as the last launch argument. The
            ' arguments are joined by single spaces with no quoting, so none of the values may
            ' contain a space.
            strHDataNo = CStr(SpdComm.GetCellValue_Integer(shtSheetView, spd1_Main.ActiveRowIndex, fldIdHd.HDATA_NO))
            spd1_Main = shtSheetView

            'パス取得
            Com05_PathBuild(gstrExeDirNm, C_HTUDSP_EXENAME, strExePath)
            '引数設定（会社CD 入力者 端末名 端末名称 起動モード 発注ヘッダー.ヘッダーデータNo）
            '起動モード→(0:別窓)
            strArg = gstrKaiCd & _
                    " " & gstrInpMan & _
                    " " & gstrTanmatu & _
                    " " & gstrTanmatuName & _
                    " " & 0 & _
                    " " & strHDataNo

            '他PGからの起動済チェック
            intRtn = CheckHyojiPG(C_HTUDSP_PGID, "発注参照", "伝票表示", strErrMsg)
            ' A nonzero result only stops here; any message placed in strErrMsg is shown by the
            ' Finally block.
            If intRtn <> 0 Then
                'ここでは処理中止のみ
                Return
            End If

            'FK01へ移動
            hWnd = Me.Handle
            If FK01.FK01_FncToTopGamen(hWnd, strErrMsg) < 0 Then
                Return
            End If

            '他PGからの起動チェック
            intRtn = FK01.FK01_FncEntry_PGID(C_HTUDSP_PGID, strGid, strMode, strErrMsg, False)
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strMode & _
                                "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & "発注参照" & _
                                "』 を起動することはできません。"
                Else
                    '初期処理に失敗しているためエラー処理はなし（メッセージ出力するため）
                End If
                Return
            End If
            ' From here the program ID is held. If the process does not start, the Finally block
            ' releases it.
            blnFncRegist = True

            ' Process.Start returns Nothing when no new process is started, which is treated as a
            ' failed launch.
            If Process.Start(strExePath, strArg) Is Nothing Then
                '起動失敗した場合の処理
                strErrMsg = "『発注参照』の起動に失敗しました。"
                Return
            End If
            blnFncStart = True

            bgwKick.RunWorkerAsync()
            ' Once the worker is running, the Finally block neither enables the form nor moves to
            ' the top screen.
            blnTopGamen = True

            'gstrFuncIdは呼び出し元フォームへ書き込みさせるためここで行なわない。

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf _
                    & st.GetMethod().Name

        Finally
            ' This also runs for every early Return above, so each failed path moves to the top
            ' screen and enables the form again.
            If blnTopGamen = False Then
                'Topへ画面切替(フォーカスを移さないため、SubGamenには移さない)
                hWnd = Me.Handle
                FK01.FK01_FncToTopGamen(hWnd, "")
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                '初期処理で失敗
                If blnFncRegist = True AndAlso blnFncStart = False Then
                    intRtn = FK01.FK01_FncClear_PGID(C_HTUDSP_PGID, strErrMsg)
                    If intRtn <> Com01Def.Com01Err.Ok Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub
#End Region

#Region " bgwクリック処理　"
    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Dim ds1 As DataSet = Nothing

        Try
            ' Result starts as Err, so every Exit Sub and every exception reports failure unless
            ' the header read succeeds. This runs off the UI thread, so it reads only the SQL
            ' fields prepared beforehand and touches no control.
            e.Result = Com01Def.Com01Err.Err
            Me.m_sBgErrMsg = ""

            '発注ヘッダー抽出
            Select Case gcnnMain.ExecuteAdapter(Me.m_sHdSql, Me.m_ds, "D21")
                Case Com01Def.Com01Err.Ok
                    'OK
                    e.Result = Com01Def.Com01Err.Ok
                    '結果が0件でもOKとする(明示的に書くためにEnumですが)
                Case Com01Def.Com01Err.Inv
                    ' Inv is passed on as the result, but the line query still runs.
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    Me.m_sBgErrMsg = "データの読み込みに失敗しました。"
                    Exit Sub
            End Select

            '発注明細抽出
            ds1 = New DataSet()
            ' The lines are read into a separate DataSet and then copied, because a DataTable can
            ' belong to only one DataSet. m_ds must not already hold a D22 table or the Add
            ' throws.
            Select Case gcnnMain.ExecuteAdapter(Me.m_sBdSql, ds1, "D22")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Me.m_ds.Tables.Add(ds1.Tables("D22").Copy)
                    'リレーション作成
                    Dim dcParentColumns(1) As DataColumn
                    dcParentColumns(0) = Me.m_ds.Tables("D21").Columns("KAISYA_CD")
                    dcParentColumns(1) = Me.m_ds.Tables("D21").Columns("HDATA_NO")
                    Dim dcChildColumns(1) As DataColumn
                    dcChildColumns(0) = Me.m_ds.Tables("D22").Columns("KAISYA_CD")
                    dcChildColumns(1) = Me.m_ds.Tables("D22").Columns("HDATA_NO")
                    ' The relation is added with constraints, so each header key pair must be
                    ' unique in D21 and every D22 pair must have a D21 row. Both queries come from
                    ' the same base query, which keeps that true. A failure throws and is caught
                    ' below.
                    Me.m_ds.Relations.Add("D21-D22", dcParentColumns, dcChildColumns)
                Case Else
                    Me.m_sBgErrMsg = "データの読み込みに失敗しました。"
                    Exit Sub
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            Me.m_sBgErrMsg = ex.Message _
                    & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString _
                    & vbCrLf _
                    & st.GetMethod().Name

        End Try

    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

        '処理なし

    End Sub

#End Region
End Class
