' Builds and runs the export expense list query and appends a grand-total row to its result.
' GetData calls SubMakeSql, which assembles one SELECT over the sales header and detail tables.
' That SELECT joins per-line allocation sums produced by MakeHaifuSumSQL and filters by the
' conditions in the shared m_Joken value, so m_Joken must be filled, starting from
' Joken.Initialize, before GetData runs. Results come back through the by-reference DataSet and
' error-message arguments, and the return code is 0 on success and -255 on failure.
Option Strict On
Option Explicit On

Imports System.Text

Module ExpenseListModule
    '============================================================================
    '機能：PrtDataに出力する情報を読み取る
    '引数：PO_ds       :取得データセットの格納(参照引き渡し)
    '　　：PO_ErrMsg  :エラーメッセージの格納変数(参照引き渡し)
    '戻値：0         :正常
    '　　：0以外     :エラー
    '機能説明：
    '備考：
    '============================================================================
    Public Function GetData(ByRef PO_ds As DataSet, _
                             ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim iRtn As Integer
        Dim iRow As Integer
        Dim drwPrint As DataRow

        Dim decSyokeihi_T As Decimal = 0
        Dim decSonota_T As Decimal = 0
        Dim decGenzeioff_T As Decimal = 0
        Dim decGenZeioff_moto_t As Decimal = 0
        Dim decZeioff_T As Decimal = 0
        Dim decAraviKin_T As Decimal = 0

        ' iRtn is set to -255 first, so every exit except the two success paths returns that
        ' failure code, including the error label and the Catch.
        Try
            '***** 変数初期化
            iRtn = -255
            PO_ErrMsg = ""


            '***** 抽出用SQLの生成
            strSQL.Append(SubMakeSql(PO_ErrMsg))
            '***** SQL作成時のエラーチェック
            If PO_ErrMsg <> "" Then
                ' SubMakeSql can only report a problem through PO_ErrMsg, so a non-empty message
                ' stops here before any query runs.
                GoTo GetData_Err
            End If

            '***** データ取得SQL発行
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "輸出経費リスト") < 0 Then
                ' A negative return from ExecuteAdapter is treated as a failed read.
                PO_ErrMsg = "輸出経費リストの読み込みに失敗しました"
                GoTo GetData_Err
            End If

            ' With no rows the method succeeds without adding a total row, so the caller gets an
            ' empty table rather than a lone total line.
            If PO_ds.Tables(0).Rows.Count = 0 Then
                iRtn = 0
                GoTo GetData_End
            End If

            '***** テーブル作成
            For iRow = 0 To PO_ds.Tables(0).Rows.Count - 1

                ' The SQL wraps each summed column in IsNull, so CDec never meets a database null
                ' here; two rows with SYOKEIHI 100 and 250 give decSyokeihi_T = 350.
                decGenZeioff_moto_t = decGenZeioff_moto_t + CDec(PO_ds.Tables(0).Rows(iRow).Item("GEN_ZEIOFF_MOTO"))
                decSyokeihi_T = decSyokeihi_T + CDec(PO_ds.Tables(0).Rows(iRow).Item("SYOKEIHI"))
                decSonota_T = decSonota_T + CDec(PO_ds.Tables(0).Rows(iRow).Item("SONOTA"))
                decGenzeioff_T = decGenzeioff_T + CDec(PO_ds.Tables(0).Rows(iRow).Item("GEN_ZEIOFF"))
                decZeioff_T = decZeioff_T + CDec(PO_ds.Tables(0).Rows(iRow).Item("ZEIOFF"))
                decAraviKin_T = decAraviKin_T + CDec(PO_ds.Tables(0).Rows(iRow).Item("ARARI_KIN"))

            Next

            ' NewRow gives a row with the table's schema, but the row only joins the table at
            ' Rows.Add below.
            drwPrint = PO_ds.Tables(0).NewRow
            For iRow = 0 To PO_ds.Tables(0).Columns.Count - 1

                Select Case PO_ds.Tables(0).Columns.Item(iRow).GetType.ToString
                    Case ""
                        drwPrint.Item(iRow) = 0

                End Select

            Next

            ' Detail rows carry GOKEI_ROW = 0 from the SQL, so the value 1 is what marks this row
            ' as the total line.
            drwPrint.Item("GOKEI_ROW") = 1
            drwPrint.Item("HIN_NM1") = "＊ " & gstrKaiRyk & " 計 ＊"
            drwPrint.Item("GEN_ZEIOFF_MOTO") = decGenZeioff_moto_t
            drwPrint.Item("SYOKEIHI") = decSyokeihi_T
            drwPrint.Item("SONOTA") = decSonota_T
            drwPrint.Item("GEN_ZEIOFF") = decGenzeioff_T
            drwPrint.Item("ZEIOFF") = decZeioff_T
            drwPrint.Item("ARARI_KIN") = decAraviKin_T

            ' The total row is appended after all detail rows, so it comes after the ORDER BY
            ' sequence.
            PO_ds.Tables(0).Rows.Add(drwPrint)

            iRtn = 0

            '***** 正常終了
GetData_End:
            Return iRtn

            '***** エラー終了
GetData_Err:
            Return iRtn

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names its type and name;
            ' iRtn keeps -255 and is returned below.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetMethod().Name
        End Try

        Return iRtn

    End Function
    '============================================================================
    '機能：SQL作成
    '引数：PO_ErrMsg  :エラーメッセージの格納変数(参照引き渡し)
    '戻値：SQLの文字列
    '機能説明：
    '備考：
    '============================================================================
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String
        Dim strSQL As New StringBuilder

        'SELECT
        strSQL.Length = 0
        ' The aliases in this select list are the column names GetData reads and writes, so
        ' renaming one here breaks the totals.
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" 0 AS GOKEI_ROW, ")                      '合計区分
        strSQL.AppendLine(" H.DATA_NO, ")                           'データNO
        strSQL.AppendLine(" H.DEN_YMD, ")                           '伝票日付 
        strSQL.AppendLine(" H.DEN_NO, ")                            '伝票番号
        strSQL.AppendLine(" H.TOKSK_CD, ")                          '得意先コード 
        strSQL.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")      '品名コード
        strSQL.AppendLine(" IsNull(B.HIN_NM1, '') AS HIN_NM1, ")    '品名
        strSQL.AppendLine(" IsNull(B.KIKAKU, '') AS KIKAKU, ")      '規格
        strSQL.AppendLine(" IsNull(B.LOT_NO, '') AS LOT_NO, ")      'ロットNO
        strSQL.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")             '数量
        strSQL.AppendLine(" IsNull(B.JUR, 0) AS JUR, ")             '重量
        strSQL.AppendLine(" IsNull(B.G_TANKA_FL, '') AS G_TANKA_FL, ")  '外貨単価
        strSQL.AppendLine(" IsNull(KEIHI_SUM.HAIFU_KIN, 0) AS SYOKEIHI, ")         '諸経費
        strSQL.AppendLine(" IsNull(SONOTA_SUM.HAIFU_KIN, 0) AS SONOTA, ")         	'その他
        strSQL.AppendLine(" IsNull(B.GEN_ZEIOFF_MOTO, 0) AS GEN_ZEIOFF_MOTO, ")    '原価算入額 (本邦管理)
        strSQL.AppendLine(" IsNull(B.GEN_ZEIOFF, 0) AS GEN_ZEIOFF, ")   '原価算入額
        strSQL.AppendLine(" IsNull(B.ZEIOFF, 0) AS ZEIOFF, ")    '請求金額
        ' Gross profit is billed amount minus cost amount, with a missing value counted as 0;
        ' ZEIOFF 1000 and GEN_ZEIOFF 700 give ARARI_KIN 300.
        strSQL.AppendLine(" (IsNull(B.ZEIOFF, 0) - IsNull(B.GEN_ZEIOFF, 0)) AS ARARI_KIN, ")    '粗利益
        strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")  '得意先名
        strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM ")  '倉庫名
        'FROM/ON
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS H ")
        strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON ")
        ' Each join also matches on gstrKaiCd, so joined rows come only from the current company.
        strSQL.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "'")

        '諸掛
        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("(" & MakeHaifuSumSQL(genmTradeCostFl.Kanzei))
        strSQL.AppendLine(" ) AS KANEI_SUM ON ")
        strSQL.AppendLine(" KANEI_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" KANEI_SUM.MEI_SEQ = B.MEI_SEQ  ")

        '諸掛（経費）
        strSQL.AppendLine(" LEFT JOIN ")
        ' Each derived table is the per-line allocation sum for one cost kind, joined on DATA_NO
        ' and MEI_SEQ; a line with no allocation gets null, which IsNull in the select list turns
        ' into 0.
        strSQL.AppendLine("(" & MakeHaifuSumSQL(genmTradeCostFl.Syokeihi))
        strSQL.AppendLine(" ) AS KEIHI_SUM ON ")
        strSQL.AppendLine(" KEIHI_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" KEIHI_SUM.MEI_SEQ = B.MEI_SEQ  ")

        '諸掛（その他）
        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("(" & MakeHaifuSumSQL(genmTradeCostFl.Sonota))
        strSQL.AppendLine(" ) AS SONOTA_SUM ON ")
        strSQL.AppendLine(" SONOTA_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" SONOTA_SUM.MEI_SEQ = B.MEI_SEQ  ")

        'WHERE
        strSQL.AppendLine("WHERE ")
        ' Every optional condition ends with AND and the company condition at the end has none, so
        ' the WHERE clause stays valid for any mix of filled-in conditions.
        strSQL.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
        strSQL.AppendLine(" B.LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ") '消費税行及び空行を除く
        'オプション条件
        If Not m_Joken.KikanFr.Trim = "" Then
            ' Blank or whitespace-only criteria add no condition; a filled value is trimmed and
            ' quote-escaped by ToSqlText before it goes into the literal.
            strSQL.AppendLine(" H.DEN_YMD >= '" & ToSqlText(m_Joken.KikanFr.Trim) & "' AND ")
        End If
        If Not m_Joken.KikanTo.Trim = "" Then
            strSQL.AppendLine(" H.DEN_YMD <= '" & ToSqlText(m_Joken.KikanTo.Trim) & "' AND ")
        End If
        If Not m_Joken.TokskCd.Trim = "" Then
            strSQL.AppendLine(" H.TOKSK_CD = '" & ToSqlText(m_Joken.TokskCd.Trim) & "' AND ")
        End If
        If Not m_Joken.SoukoCd.Trim = "" Then
            strSQL.AppendLine(" B.SOUKO_CD = '" & ToSqlText(m_Joken.SoukoCd.Trim) & "' AND ")
        End If
        If Not m_Joken.HinCdFr.Trim = "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & ToSqlText(m_Joken.HinCdFr.Trim) & "' AND ")
        End If
        If Not m_Joken.HinCdTo.Trim = "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & ToSqlText(m_Joken.HinCdTo.Trim) & "' AND ")
        End If
        '配賦済と未配賦済の両方が選択されているか、片方のみが選択されているか判断
        If m_Joken.chkHaifu_Sumi = True And m_Joken.chkHaifu_Mi = True Then
            '両方が選択されているときは抽出SQLに配賦条件は含まない
        Else
            ' Reached when at most one box is checked: only the settled box gives HAIFU_SUMI_FL =
            ' 1, and every other case, including neither box checked, gives 0.
            If m_Joken.chkHaifu_Sumi = True Then
                strSQL.AppendLine(" H.HAIFU_SUMI_FL = 1 AND ")
            Else
                strSQL.AppendLine(" H.HAIFU_SUMI_FL = 0 AND ")
            End If
        End If
        If m_Joken.JigyouCd <> "" Then
            strSQL.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(m_Joken.JigyouCd.Trim) & "' AND ")
        End If
        'KAISYA_CD
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        'ORDER BY
        strSQL.AppendLine("ORDER BY ")
        '帳票指定の並び順(モード別)
        Select Case m_Joken.SortKind
            Case ReportSortKind.DenYmd
                strSQL.AppendLine(" H.DEN_YMD, ")             '帳票指定「伝票日付順」
            Case ReportSortKind.TokskCd
                strSQL.AppendLine(" H.TOKSK_CD, H.DEN_YMD, ") '帳票指定「得意先コード順」
        End Select
        ' This tail is shared by all sort kinds; DenNo has no Case of its own, so that kind sorts
        ' by this tail alone.
        strSQL.AppendLine(" H.DEN_NO, H.DATA_NO, B.LINE_NO ")

        SubMakeSql = strSQL.ToString
    End Function
    '***************************************************************************************
    ' 機能：SQL文字列リテラル用に単一引用符をエスケープ
    '***************************************************************************************
    Private Function ToSqlText(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps the value inside its SQL literal: A'B becomes A''B.
        Return Replace(PI_Value, "'", "''")
    End Function
    '***************************************************************************************
    ' 機能：諸掛の合計集計SQL
    '***************************************************************************************
    Private Function MakeHaifuSumSQL(ByVal PI_TradeCostFl As genmTradeCostFl) As String
        Dim strSQL As New StringBuilder With {.Length = 0}
        strSQL.AppendLine(" SELECT  ")
        strSQL.AppendLine("  DATA_NO, ")                                    'データ番号
        strSQL.AppendLine("  MEI_SEQ,  ")                                   '明細シーケンス
        strSQL.AppendLine("  SUM(HAIFU_KIN) AS HAIFU_KIN ")                 '配賦金額
        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine("  D34_HAIFU ")
        strSQL.AppendLine(" WHERE ")
        strSQL.AppendLine("  DEN_BNR_CD = '5' AND ")                        '伝票分類コード 5:売上
        ' The enum is concatenated as its numeric value, so each call selects a single cost kind.
        strSQL.AppendLine("  TRADE_COST_FL = " & PI_TradeCostFl & " AND ")  'TRADE_COST_FL
        strSQL.AppendLine("  KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping by DATA_NO and MEI_SEQ yields at most one row per detail line, so the outer
        ' LEFT JOIN never repeats a detail row.
        strSQL.AppendLine(" GROUP BY DATA_NO, MEI_SEQ ")
        Return strSQL.ToString()
    End Function

    ''' <summary>
    ''' SubMakeSql reads these search conditions through m_Joken and calls Trim on the string
    ''' fields, so those fields must not be Nothing; Initialize sets every one of them.
    ''' </summary>
    Public Structure Joken
        Dim SortKind As ExpenseListModule.ReportSortKind            '帳票指定
        Dim KikanFr As String               '期間FROM
        Dim KikanTo As String               '期間TO
        Dim TokskCd As String               '得意先コード
        Dim SoukoCd As String               '倉庫コード
        Dim HinCdTo As String               '品名TO
        Dim HinCdFr As String               '品名FROM
        Dim chkHaifu_Sumi As Boolean        '配賦済振替伝票を含む
        Dim chkHaifu_Mi As Boolean          '配賦未済振替伝票を含む
        Dim JigyouCd As String
        ''' <summary>
        ''' Resets to the default screen state: date order, empty ranges and both allocation boxes
        ''' checked, which means no HAIFU filter. JigyouCd becomes gstrInpJigyou only when
        ''' gunyKNSK_INIT_JIGYOU selects the login unit.
        ''' </summary>
        Sub Initialize()
            '抽出条件の初期表示
            SortKind = ReportSortKind.DenYmd '伝票日付順

            KikanFr = ""
            KikanTo = ""
            TokskCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            chkHaifu_Sumi = True
            chkHaifu_Mi = True
            JigyouCd = ""
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' SubMakeSql adds a leading sort key only for DenYmd and TokskCd.
    ''' </summary>
    Public Enum ReportSortKind
        DenYmd = 0          '伝票日付順
        DenNo = 1           '伝票番号順
        TokskCd = 2         '得意先コード順
    End Enum
End Module
