' Builds and runs the SQL behind a lot-tracing screen: production lines of one production slip,
' forward and backward traces through stock movements, the final sales reached from a lot
' (following production into the finished lots it fed), lookups of lots by lot number, and the
' tree of lots derived from a lot. Every query is assembled in a StringBuilder, limited to the
' company code in gstrKaiCd, and run through gcnnMain.ExecuteAdapter. Its Com01Err result becomes
' a return code: 0 on success, 15 where the no-data result Inv is passed back, and the initial
' -255 on failure, cancellation or an exception, with text in PO_ErrMsg. Forward and backward
' traces take their filters from the shared m_Joken object. FncGetSqlTraceFE resets m_Joken,
' creates the module-level m_dtUri table, lets the recursive FncMakeSqlTraceFE fill it, and
' returns a sorted copy before disposing it. Several fetches report progress to m_frmSyori and
' stop when its cancel flag is set.
Option Strict Off
Option Explicit On


Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Imports System.Runtime.InteropServices
Imports System.Reflection

''' <summary>
''' Every function here depends on gstrKaiCd, gcnnMain, m_Joken and m_frmSyori being set up before
''' the call. Each function builds a fresh query on every call, so the only state carried between
''' calls is the module fields below and whatever those shared objects hold.
''' </summary>
Module LotTraceQueries
    ''' <summary>
    ''' 売上データを取得するデータテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_dtUri As DataTable
    ''' <summary>
    ''' 絞り込み条件文字列を生成するStringBuilderオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' SQL文字列リテラル用にシングルクォートをエスケープする
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Doubles every single quote so a user value stays inside one quoted SQL literal; for
        ' example AB'C becomes AB''C. Only quotes are changed, so LIKE wildcards such as % or _ in
        ' the value keep their SQL meaning. Integer arguments elsewhere are concatenated without
        ' quotes and do not pass through here.
        Return Replace(PI_Value, "'", "''")
    End Function

#Region "明細データ取得" '------------------------------------------------------------

    ''' <summary>
    ''' 明細データを取得する
    ''' </summary>
    ''' <returns>0：正常　-1以下：エラー</returns>
    ''' <remarks></remarks>
    Public Function FncGetSqlPrdMeisai(ByVal PI_DataNo As Integer, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer
        Dim udtRet As Com01Def.Com01Err
        Const WIN_NM As String = ""

        ' Starts from -255 so every path that leaves before the final assignment returns an error:
        ' the Err result, a cancel, or an exception caught below. Only the Inv branch overrides
        ' it, with 15.
        FncGetSqlPrdMeisai = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' Reads the body lines of one production slip and gives them the same aliases the
            ' trace queries return: DEN_BNR_CD, DEN_BNR_NM, KANSEI_LOT_RENBAN, GENTANKA, TANKA,
            ' SELL_BY_YMD and so on. Constants fill the columns a production line has no source
            ' for, so these rows can be handled like trace rows.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("PB.DATA_NO, ")
            ' 'A' and the label 生産 match the production branch of the CASE mapping in
            ' FncGetSqlTraceF and FncGetSqlTraceB.
            strSQL.AppendLine("'A' AS DEN_BNR_CD, ")       '伝票分類コード
            strSQL.AppendLine("PB.LOT_RENBAN, ")           'LOT連番
            strSQL.AppendLine("PB.LOT_NO, ")               'LOT_No
            ' The production start date from the header fills the INOUT_YMD slot that trace rows
            ' take from the stock movement table.
            strSQL.AppendLine("PH.START_YMD AS INOUT_YMD, ")  '入出庫日付
            strSQL.AppendLine("'生産' AS DEN_BNR_NM, ")    '伝区分
            strSQL.AppendLine("PH.DEN_NO, ")               '伝票番号
            strSQL.AppendLine("PB.LINE_NO, ")              '行番号
            strSQL.AppendLine("PB.DENKU_CD, ")             '伝区コード
            strSQL.AppendLine("DK.DENKU_RM, ")             '伝票区分
            ' Production body lines have no finished-lot link in this query, so the column is
            ' fixed to 0, like non-production rows in the trace queries.
            strSQL.AppendLine("0 AS KANSEI_LOT_RENBAN, ")  '完成LOT連番
            strSQL.AppendLine("ISNULL(SO.SOUKO_RM,'') AS SOUKO_RM, ")   '倉庫名
            strSQL.AppendLine("PB.HIN_NM1 + PB.KIKAKU AS NM, ")             '品名
            strSQL.AppendLine("PB.SUR, ")                  '数量
            strSQL.AppendLine("PB.JUR, ")                  '重量
            strSQL.AppendLine("PB.SOUKO_CD, ")             '倉庫コード
            strSQL.AppendLine("PB.G_TANKA_FL, ")           '原単価フラグ
            ' The body's unit price is exposed as GENTANKA (cost price), while TANKA is fixed to 0
            ' because production lines carry no selling price.
            strSQL.AppendLine("PB.TANKA AS GENTANKA, ")             '原単価
            strSQL.AppendLine("'' AS TANKA_FL, ")          '単価フラグ
            strSQL.AppendLine("0 AS TANKA, ")             '単価
            strSQL.AppendLine("'' AS SELL_BY_YMD, ")    '賞味期限
            strSQL.AppendLine("PB.BIKOU + PB.BIKOU2 AS BIKOU ")               '備考
            strSQL.AppendLine("FROM D62_PRD_BD AS PB ")
            ' LEFT JOINs keep every body line even when its header, slip-type master or warehouse
            ' master row is absent. The columns from an absent row come back NULL, and only
            ' SOUKO_RM is defaulted to ''. Each ON clause repeats the company code so master rows
            ' of other companies never attach.
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS PH ON  ")
            strSQL.AppendLine("PH.DATA_NO = PB.DATA_NO AND  ")
            strSQL.AppendLine("PH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("DK.DENKU_CD = PB.DENKU_CD AND  ")
            strSQL.AppendLine("DK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("SO.SOUKO_CD = PB.SOUKO_CD AND ")
            strSQL.AppendLine("SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE  ")
            ' PI_DataNo is an Integer, so it is concatenated unquoted. Only lines of that one slip
            ' for the current company are returned, ordered by LINE_NO.
            strSQL.AppendLine("PB.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine("PB.KAISYA_CD = '" & gstrKaiCd & "'  ")
            strSQL.AppendLine("ORDER BY  ")
            strSQL.AppendLine("LINE_NO ")

            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")

            ' Err exits with the -255 already set. Inv returns 15 with the no-data text, so a
            ' caller can tell an empty slip from a failure.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "生産明細のデータ取得に失敗しました"
                    Exit Function
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象のﾃﾞｰﾀはありません"
                    Return 15
            End Select
            '------------------------------------
            '進捗状況おもて面 1明細分カウントアップ 
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If
            ' ''============================================================
            FncGetSqlPrdMeisai = intRtn

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is the current method. The error text is therefore the
            ' exception message followed by the declaring type and this function's name, which
            ' identifies where the failure happened without a stack dump.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


#End Region

#Region "トレースデータ取得" '-------------------------------------------------------------

    ''' <summary>
    ''' トレースフォワードデータを取得する
    ''' </summary>
    ''' <returns>0：正常　-1以下：エラー</returns>
    ''' <remarks></remarks>
    Public Function FncGetSqlTraceF(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer
        Dim udtRet As Com01Def.Com01Err
        Const WIN_NM As String = ""

        FncGetSqlTraceF = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' A forward trace is built in two layers. The inner SELECT (aliased A) reads
            ' lot-bearing stock movements from R31_SOUKO_HIN, resolves slip number, line, names,
            ' prices and remarks per slip type, and applies the m_Joken filters. The outer layer
            ' joins each row to a purchase body and header so supplier and date filters can be
            ' applied to the lot's purchase.
            strSQL.AppendLine("SELECT A.* FROM(  ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R31.KAISYA_CD, ")
            strSQL.AppendLine("R31.DATA_NO, ")
            strSQL.AppendLine("R31.MEI_SEQ, ")
            strSQL.AppendLine("R31.DENKU_CD, ")
            strSQL.AppendLine("R31.LOT_NO, ")
            strSQL.AppendLine("R31.LOT_RENBAN, ")
            strSQL.AppendLine("R31.SOUKO_CD, ")                      '倉庫コード
            ' For production rows KANSEI_LOT_RENBAN is the lot number recorded on the production
            ' header, that is the finished lot the row belongs to. It is 0 for other slip types
            ' and when no header matched.
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D61.LOT_RENBAN,0)  ") ''完成LOTの連番
            strSQL.AppendLine("ELSE 0 END AS KANSEI_LOT_RENBAN, ")
            strSQL.AppendLine("R31.INOUT_YMD, ")
            strSQL.AppendLine("R31.DEN_BNR_CD, ")
            ' Slip-type codes are mapped to display labels: 1 purchase, 5 sales, 7 stock in/out, A
            ' production. Any other code gets an empty label rather than NULL.
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN '仕入' ")
            strSQL.AppendLine("WHEN '5' THEN '売上' ")
            strSQL.AppendLine("WHEN '7' THEN '入出庫' ")
            strSQL.AppendLine("WHEN 'A' THEN '生産' ")
            strSQL.AppendLine("ELSE '' END AS DEN_BNR_NM, ")
            strSQL.AppendLine("ISNULL(C06.DENKU_RM,'') AS DENKU_RM, ")
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D31.DEN_NO,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D11.DEN_NO,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D41.DEN_NO,'')  ")
            ' Production rows with slip-class code A10 take their slip number from D61_K, the
            ' header matched directly on the movement's own DATA_NO and LOT_RENBAN. Other
            ' production rows go through the body D62 to D61. ISNULL turns an unmatched header
            ' into ''.
            strSQL.AppendLine("WHEN 'A' THEN CASE R31.DENKU_CD WHEN 'A10' THEN ISNULL(D61_K.DEN_NO,'') ELSE ISNULL(D61.DEN_NO,'') END  ") '生産完成品となる商品の伝票番号
            strSQL.AppendLine("ELSE '' END AS DEN_NO, ")                    '伝票番号
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.LINE_NO,0)  ")
            strSQL.AppendLine("ELSE 0 END AS LINE_NO, ")             '伝票行
            strSQL.AppendLine("ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, ")            '倉庫名
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(M42.SIRSK_RM,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(M32.TOKSK_RM,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ''  ")
            ' For production rows NM is the finished product name with its lot number in
            ' parentheses. For example, name X and lot number ' L01 ' give X(L01), because the lot
            ' number is trimmed on both sides here. Stock in/out rows get an empty name.
            strSQL.AppendLine("WHEN 'A' THEN CASE R31.DENKU_CD WHEN 'A10' THEN ISNULL(M52_KANSEI_2.HIN_RM,'')+'('+ISNULL(LTRIM(RTRIM(D61_K.LOT_NO)),'') +')' ELSE ISNULL(M52_KANSEI.HIN_RM,'')+'('+ISNULL(LTRIM(RTRIM(D61.LOT_NO)),'') +')' END  ")
            strSQL.AppendLine("ELSE '' END AS NM, ")              '仕入先名,売先名
            strSQL.AppendLine("R31.SUR, ")                      '数量
            strSQL.AppendLine("R31.JUR, ")                         '重量
            strSQL.AppendLine("R31.G_TANKA_FL, ")
            ' GENTANKA holds the cost price. Purchase, stock in/out and production rows use their
            ' body's TANKA. Sales rows use the sales body's GENTANKA column, because that body's
            ' TANKA is the selling price.
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.TANKA,0)  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.GENTANKA,0)  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.TANKA,0)  ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.TANKA,0)  ")
            strSQL.AppendLine("ELSE 0 END AS GENTANKA, ")           '原単価
            strSQL.AppendLine("R31.TANKA_FL, ")                      '単価部分
            ' TANKA can only be non-zero on sales rows: D12 joins only when DEN_BNR_CD is 5, so
            ' every other row falls back to 0 through ISNULL.
            strSQL.AppendLine("ISNULL(D12.TANKA,0) AS TANKA, ")             '単価
            strSQL.AppendLine("R33.SELL_BY_YMD, ")                '賞味期限
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            ' Each remark part is wrapped in ISNULL before concatenation. In SQL Server a single
            ' NULL operand would otherwise make the whole BIKOU NULL.
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.BIKOU,'')+ISNULL(D32.BIKOU2,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.BIKOU,'')+ISNULL(D12.BIKOU2,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.BIKOU,'')+ISNULL(D42.BIKOU2,'') ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.BIKOU,'')+ISNULL(D62.BIKOU2,'') ")
            strSQL.AppendLine("ELSE '' END AS BIKOU ")
            strSQL.AppendLine("FROM R31_SOUKO_HIN AS R31  ")
            strSQL.AppendLine("--◆◆LOT管理テーブル ")
            strSQL.AppendLine("LEFT JOIN R33_LOT AS R33 ON ")
            strSQL.AppendLine("R33.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("R33.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆仕入ﾎﾞﾃﾞｨ ")
            ' The slip-type test sits inside the ON clause, so a purchase body attaches only to
            ' purchase movements. Rows of other types keep all D32 columns NULL, which keeps the
            ' CASE expressions on the right table. This matters because DATA_NO values from
            ' different slip tables can coincide.
            strSQL.AppendLine("LEFT JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("D32.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D32.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D32.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='1' AND ")
            strSQL.AppendLine("D32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆仕入ﾍｯﾀﾞ ")
            ' Headers are joined through their body rather than through R31, so a header is NULL
            ' whenever the body did not match. The same holds for D11, D41 and D61 below.
            strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
            strSQL.AppendLine("D31.DATA_NO = D32.DATA_NO AND ")
            strSQL.AppendLine("D31.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D12.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D12.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='5' AND ")
            strSQL.AppendLine("D12.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆売上ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            strSQL.AppendLine("D11.DATA_NO = D12.DATA_NO AND ")
            strSQL.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆入出庫ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D42_NYUSYU_BD AS D42 ON ")
            strSQL.AppendLine("D42.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D42.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D42.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='7' AND ")
            strSQL.AppendLine("D42.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆入出庫ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
            strSQL.AppendLine("D41.DATA_NO = D42.DATA_NO AND ")
            strSQL.AppendLine("D41.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D62_PRD_BD AS D62 ON ")
            strSQL.AppendLine("D62.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D62.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D62.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='A' AND ")
            strSQL.AppendLine("D62.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON ")
            strSQL.AppendLine("D61.DATA_NO = D62.DATA_NO AND ")
            strSQL.AppendLine("D61.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾍｯﾀﾞ(完成品) ")
            ' This second join to the production header serves only A10 movements. It matches on
            ' DATA_NO plus the movement's own LOT_RENBAN, so the header whose recorded lot is this
            ' movement's lot is found without going through a production body line.
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61_K ON  ")
            strSQL.AppendLine("R31.DENKU_CD = 'A10' AND  ")
            strSQL.AppendLine("D61_K.DATA_NO = R31.DATA_NO AND  ")
            strSQL.AppendLine("D61_K.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D61_K.KAISYA_CD = '" & gstrKaiCd & "'  ")
            strSQL.AppendLine("--◆◆伝区ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("C06.DENKU_CD = R31.DENKU_CD AND  ")
            strSQL.AppendLine("C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆倉庫ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("M50.SOUKO_CD = R31.SOUKO_CD AND ")
            strSQL.AppendLine("M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆得意先ﾏｽﾀ ")
            ' Customer and supplier names are reached through the sales and purchase headers. They
            ' stay NULL for other slip types, and the NM CASE defaults them to ''.
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("M32.TOKSK_CD = D11.TOKSK_CD AND ")
            strSQL.AppendLine("M32.KAISYA_CD ='" & gstrKaiCd & "'  ")
            strSQL.AppendLine("--◆◆仕入先ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            strSQL.AppendLine("M42.SIRSK_CD =D31.SIRSK_CD AND ")
            strSQL.AppendLine("M42.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆商品ﾏｽﾀ（生産完成品） ")
            ' Two aliases of the product master are needed because the finished product code can
            ' come from either production header alias: D61 through the body, or D61_K for A10
            ' rows.
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52_KANSEI ON ")
            strSQL.AppendLine("M52_KANSEI.HIN_CD = D61.KANSEIHIN_CD AND  ")
            strSQL.AppendLine("M52_KANSEI.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆商品ﾏｽﾀ（生産完成品2） ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52_KANSEI_2 ON ")
            strSQL.AppendLine("M52_KANSEI_2.HIN_CD = D61_K.KANSEIHIN_CD AND  ")
            strSQL.AppendLine("M52_KANSEI_2.KAISYA_CD ='" & gstrKaiCd & "' ")
            ' Every optional condition below ends with AND, and a fixed company and lot condition
            ' closes the chain. The WHERE clause is therefore complete whichever filters are
            ' present, including when none are.
            strSQL.AppendLine("WHERE ")

            '商品コード
            With m_Joken
                ' Whenever m_Joken.LotRenban is non-zero, the product, slip type, warehouse, start
                ' date and lot-number filters are all skipped. The inner query then selects on
                ' that one lot serial alone.
                If .HinCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.HIN_CD = '" & SqlEsc(.HinCd) & "' AND ")
                End If

                '伝区分
                If .DenBnrCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.DEN_BNR_CD = '" & SqlEsc(.DenBnrCd) & "' AND ")
                End If

                '倉庫コード
                If .SoukoCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.SOUKO_CD = '" & SqlEsc(.SoukoCd) & "' AND ")
                End If

                '処理種類（有姿；伝票日付　在庫；入出庫日付）：各伝票にて置き換える
                If .LotRenban = 0 Then
                    If gunyZAIKO_KJN = Com01Def.enmZaikoKhn.YUSI Then
                        If .KikanFr <> "" Then
                            strSQL.AppendLine("R31.DEN_YMD >= '" & SqlEsc(.KikanFr) & "' AND ")
                        End If
                    Else
                        If .KikanFr <> "" Then
                            strSQL.AppendLine("R31.INOUT_YMD >= '" & SqlEsc(.KikanFr) & "' AND ")
                        End If
                    End If
                End If

                'LOT_No
                If .LotNo <> "" And .LotRenban = 0 Then
                    ' The lot number is matched as a substring: entering 01 also matches A0123. A
                    ' quote in the value is escaped by SqlEsc, but % or _ typed by the user still
                    ' act as wildcards.
                    strSQL.AppendLine("R31.LOT_NO LIKE '%" & SqlEsc(.LotNo) & "%' AND ")
                End If

                If .LotRenban <> 0 Then
                    ' LotRenban is an Integer, so it is appended unquoted.
                    strSQL.AppendLine("R31.LOT_RENBAN = " & .LotRenban & " AND ")
                End If
            End With

            ' Movements with LOT_RENBAN 0 carry no lot, so they are always excluded.
            strSQL.AppendLine("R31.LOT_RENBAN <> 0 AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")

            ' This join has no slip-type condition. For each row of A, a purchase body with the
            ' same lot serial, DATA_NO and MEI_SEQ is looked up, and in practice it matches only
            ' the purchase movements themselves. Other rows keep SB_LOT and SH_LOT NULL.
            strSQL.AppendLine("--◆LOT入荷時の仕入ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D32_SIR_BD AS SB_LOT ON ")
            strSQL.AppendLine("SB_LOT.LOT_RENBAN = A.LOT_RENBAN AND ")
            strSQL.AppendLine("SB_LOT.DATA_NO =A.DATA_NO AND ")
            strSQL.AppendLine("SB_LOT.MEI_SEQ =A.MEI_SEQ AND ")
            strSQL.AppendLine("SB_LOT.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆LOT入荷時の仕入ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS SH_LOT ON ")
            strSQL.AppendLine("SH_LOT.DATA_NO = SB_LOT.DATA_NO AND ")
            strSQL.AppendLine("SH_LOT.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")

            '取引先
            With m_Joken
                ' A supplier filter compares against the purchase header. Rows with no matching
                ' purchase have NULL there and fail the comparison, so setting this filter keeps
                ' only purchase movements. The date filters below do the same.
                If .TorihikiCd <> "" Then
                    strSQL.AppendLine("SH_LOT.SIRSK_CD ='" & SqlEsc(.TorihikiCd) & "' AND ")
                End If

                '期間From
                If .KikanFr <> "" Then
                    ' KikanFr is tested twice when LotRenban is 0: once on the movement or slip
                    ' date inside, and once here on the purchase slip date.
                    strSQL.AppendLine("SH_LOT.DEN_YMD >='" & SqlEsc(.KikanFr) & "' AND ")
                End If

                '期間To
                If .KikanTo <> "" Then
                    strSQL.AppendLine("SH_LOT.DEN_YMD <='" & SqlEsc(.KikanTo) & "' AND ")
                End If

                ' This fixed company condition closes the outer AND chain, just as the lot
                ' condition closes the inner one.
                strSQL.AppendLine("A.KAISYA_CD ='" & gstrKaiCd & "' ")

            End With

            ' Rows come back grouped by lot number and lot serial, then in ascending movement
            ' date. Within one date the order is by slip-type code, DATA_NO and MEI_SEQ, so a
            ' lot's history reads forward in time.
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine("A.LOT_NO, ")
            strSQL.AppendLine("A.LOT_RENBAN, ")
            strSQL.AppendLine("A.INOUT_YMD, ")
            strSQL.AppendLine("A.DEN_BNR_CD, ")
            strSQL.AppendLine("A.DATA_NO, ")
            strSQL.AppendLine("A.MEI_SEQ ")
            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")

            ' Inv returns 15 with the no-data text. Err exits with the initial -255. The order of
            ' the cases does not matter because only one can match.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象のﾃﾞｰﾀはありません"
                    Return 15
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "ﾄﾚｰｽﾌｫﾜｰﾄﾞﾃﾞｰﾀの取得に失敗しました"
                    Exit Function
            End Select
            '------------------------------------
            '進捗状況おもて面 1明細分カウントアップ 
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If
            ' ''============================================================
            FncGetSqlTraceF = intRtn

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' トレースバックデータを取得する
    ''' </summary>
    ''' <returns>0：正常　-1以下：エラー</returns>
    ''' <remarks></remarks>
    Public Function FncGetSqlTraceB(ByVal PI_ZaikoFl As Integer, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' PI_ZaikoFl is a switch: non-zero narrows the result to stock-bearing movements in the
        ' chosen warehouse. The rest of the inner query repeats the forward trace, with
        ' C06.ZAIK_FUGO added for that filter.
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer
        Dim udtRet As Com01Def.Com01Err
        Const WIN_NM As String = ""

        FncGetSqlTraceB = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT A.* FROM(  ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R31.KAISYA_CD, ")
            strSQL.AppendLine("R31.DATA_NO, ")
            strSQL.AppendLine("R31.MEI_SEQ, ")
            strSQL.AppendLine("R31.DENKU_CD, ")
            strSQL.AppendLine("R31.LOT_NO, ")
            strSQL.AppendLine("R31.LOT_RENBAN, ")
            strSQL.AppendLine("R31.SOUKO_CD, ")                      '倉庫コード
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D61.LOT_RENBAN,0)  ") ''完成LOTの連番
            strSQL.AppendLine("ELSE 0 END AS KANSEI_LOT_RENBAN, ")
            strSQL.AppendLine("R31.INOUT_YMD, ")
            strSQL.AppendLine("R31.DEN_BNR_CD, ")
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN '仕入' ")
            strSQL.AppendLine("WHEN '5' THEN '売上' ")
            strSQL.AppendLine("WHEN '7' THEN '入出庫' ")
            strSQL.AppendLine("WHEN 'A' THEN '生産' ")
            strSQL.AppendLine("ELSE '' END AS DEN_BNR_NM, ")
            strSQL.AppendLine("ISNULL(C06.DENKU_RM,'') AS DENKU_RM, ")
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D31.DEN_NO,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D11.DEN_NO,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D41.DEN_NO,'')  ")
            strSQL.AppendLine("WHEN 'A' THEN CASE R31.DENKU_CD WHEN 'A10' THEN ISNULL(D61_K.DEN_NO,'') ELSE ISNULL(D61.DEN_NO,'') END  ") '生産完成品となる商品の伝票番号
            strSQL.AppendLine("ELSE '' END AS DEN_NO, ")                    '伝票番号
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.LINE_NO,0)  ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.LINE_NO,0)  ")
            strSQL.AppendLine("ELSE 0 END AS LINE_NO, ")             '伝票行
            strSQL.AppendLine("ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, ")            '倉庫名
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(M42.SIRSK_RM,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(M32.TOKSK_RM,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ''  ")
            ' Same product-and-lot label as in the forward trace, except that the lot numbers are
            ' not trimmed here. Padding stored in LOT_NO therefore shows inside the parentheses.
            strSQL.AppendLine("WHEN 'A' THEN CASE R31.DENKU_CD WHEN 'A10' THEN ISNULL(M52_KANSEI_2.HIN_RM,'')+'('+ISNULL(D61_K.LOT_NO,'') +')' ELSE ISNULL(M52_KANSEI.HIN_RM,'')+'('+ISNULL(D61.LOT_NO,'') +')' END  ")
            strSQL.AppendLine("ELSE '' END AS NM, ")              '仕入先名,売先名
            strSQL.AppendLine("R31.SUR, ")                      '数量
            strSQL.AppendLine("R31.JUR, ")                         '重量
            strSQL.AppendLine("R31.G_TANKA_FL, ")
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.TANKA,0)  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.GENTANKA,0)  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.TANKA,0)  ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.TANKA,0)  ")
            strSQL.AppendLine("ELSE 0 END AS GENTANKA, ")           '原単価
            strSQL.AppendLine("R31.TANKA_FL, ")                      '単価部分
            strSQL.AppendLine("ISNULL(D12.TANKA,0) AS TANKA, ")             '単価
            strSQL.AppendLine("R33.SELL_BY_YMD, ")                '賞味期限
            strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
            strSQL.AppendLine("WHEN '1' THEN ISNULL(D32.BIKOU,'')+ISNULL(D32.BIKOU2,'')  ")
            strSQL.AppendLine("WHEN '5' THEN ISNULL(D12.BIKOU,'')+ISNULL(D12.BIKOU2,'')  ")
            strSQL.AppendLine("WHEN '7' THEN ISNULL(D42.BIKOU,'')+ISNULL(D42.BIKOU2,'') ")
            strSQL.AppendLine("WHEN 'A' THEN ISNULL(D62.BIKOU,'')+ISNULL(D62.BIKOU2,'') ")
            strSQL.AppendLine("ELSE '' END AS BIKOU, ")
            ' The stock sign from the slip-class master is exposed through the derived table so
            ' the outer WHERE can test A.ZAIK_FUGO.
            strSQL.AppendLine("C06.ZAIK_FUGO ")               '在庫符号
            strSQL.AppendLine("FROM R31_SOUKO_HIN AS R31  ")
            strSQL.AppendLine("--◆◆LOT管理テーブル ")
            strSQL.AppendLine("LEFT JOIN R33_LOT AS R33 ON ")
            strSQL.AppendLine("R33.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("R33.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆仕入ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("D32.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D32.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D32.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='1' AND ")
            strSQL.AppendLine("D32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆仕入ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
            strSQL.AppendLine("D31.DATA_NO = D32.DATA_NO AND ")
            strSQL.AppendLine("D31.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D12.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D12.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='5' AND ")
            strSQL.AppendLine("D12.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆売上ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            strSQL.AppendLine("D11.DATA_NO = D12.DATA_NO AND ")
            strSQL.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆入出庫ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D42_NYUSYU_BD AS D42 ON ")
            strSQL.AppendLine("D42.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D42.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D42.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='7' AND ")
            strSQL.AppendLine("D42.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆入出庫ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
            strSQL.AppendLine("D41.DATA_NO = D42.DATA_NO AND ")
            strSQL.AppendLine("D41.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D62_PRD_BD AS D62 ON ")
            strSQL.AppendLine("D62.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D62.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("D62.MEI_SEQ = R31.MEI_SEQ AND ")
            strSQL.AppendLine("R31.DEN_BNR_CD ='A' AND ")
            strSQL.AppendLine("D62.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON ")
            strSQL.AppendLine("D61.DATA_NO = D62.DATA_NO AND ")
            strSQL.AppendLine("D61.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆生産ﾍｯﾀﾞ(完成品) ")
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61_K ON  ")
            strSQL.AppendLine("R31.DENKU_CD = 'A10' AND  ")
            strSQL.AppendLine("D61_K.DATA_NO = R31.DATA_NO AND  ")
            strSQL.AppendLine("D61_K.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSQL.AppendLine("D61_K.KAISYA_CD = '" & gstrKaiCd & "'  ")
            strSQL.AppendLine("--◆◆伝区ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("C06.DENKU_CD = R31.DENKU_CD AND  ")
            strSQL.AppendLine("C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆倉庫ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("M50.SOUKO_CD = R31.SOUKO_CD AND ")
            strSQL.AppendLine("M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆得意先ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("M32.TOKSK_CD = D11.TOKSK_CD AND ")
            strSQL.AppendLine("M32.KAISYA_CD ='" & gstrKaiCd & "'  ")
            strSQL.AppendLine("--◆◆仕入先ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            strSQL.AppendLine("M42.SIRSK_CD =D31.SIRSK_CD AND ")
            strSQL.AppendLine("M42.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆商品ﾏｽﾀ（生産完成品） ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52_KANSEI ON ")
            strSQL.AppendLine("M52_KANSEI.HIN_CD = D61.KANSEIHIN_CD AND  ")
            strSQL.AppendLine("M52_KANSEI.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆◆商品ﾏｽﾀ（生産完成品2） ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52_KANSEI_2 ON ")
            strSQL.AppendLine("M52_KANSEI_2.HIN_CD = D61_K.KANSEIHIN_CD AND  ")
            strSQL.AppendLine("M52_KANSEI_2.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")

            '商品コード
            With m_Joken

                If .HinCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.HIN_CD = '" & SqlEsc(.HinCd) & "' AND ")


                End If

                '伝区分
                If .DenBnrCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.DEN_BNR_CD = '" & SqlEsc(.DenBnrCd) & "' AND ")


                End If

                '倉庫コード
                If .SoukoCd <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.SOUKO_CD = '" & SqlEsc(.SoukoCd) & "' AND ")


                End If

                '処理種類（有姿；伝票日付　在庫；入出庫日付）：各伝票にて置き換える
                If .LotRenban = 0 Then
                    If gunyZAIKO_KJN = Com01Def.enmZaikoKhn.YUSI Then
                        If .KikanFr <> "" Then
                            strSQL.AppendLine("R31.DEN_YMD >= '" & SqlEsc(.KikanFr) & "' AND ")
                        End If
                    Else
                        If .KikanFr <> "" Then
                            strSQL.AppendLine("R31.INOUT_YMD >= '" & SqlEsc(.KikanFr) & "' AND ")
                        End If
                    End If
                End If

                'LOT_No
                If .LotNo <> "" And .LotRenban = 0 Then
                    strSQL.AppendLine("R31.LOT_NO LIKE '%" & SqlEsc(.LotNo) & "%' AND ")

                End If

                If .LotRenban <> 0 Then
                    strSQL.AppendLine("R31.LOT_RENBAN = " & .LotRenban & " AND ")

                End If
            End With

            strSQL.AppendLine("R31.LOT_RENBAN <> 0 AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")



            ' The backward trace anchors on sales instead of purchase. Each row of A is joined to
            ' a sales body with the same lot serial, DATA_NO and MEI_SEQ, and then to its header,
            ' so customer and period filters apply to the sale.
            strSQL.AppendLine("--◆LOT販売時の売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS UB_LOT ON ")
            strSQL.AppendLine("UB_LOT.LOT_RENBAN = A.LOT_RENBAN AND ")
            strSQL.AppendLine("UB_LOT.DATA_NO =A.DATA_NO AND ")
            strSQL.AppendLine("UB_LOT.MEI_SEQ =A.MEI_SEQ AND ")
            strSQL.AppendLine("UB_LOT.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--◆LOT販売時の売上ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D11_URI_HD AS UH_LOT ON ")
            strSQL.AppendLine("UH_LOT.DATA_NO = UB_LOT.DATA_NO AND ")
            strSQL.AppendLine("UH_LOT.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            '指定在庫在り
            If PI_ZaikoFl <> 0 Then
                '在庫部分だけ
                strSQL.AppendLine("A.ZAIK_FUGO = 1 AND ")
                ' With PI_ZaikoFl non-zero, only rows with stock sign 1 in the warehouse held in
                ' m_Joken.SoukoCd remain. Unlike the inner warehouse filter, this condition is
                ' added even when m_Joken.LotRenban is non-zero.
                strSQL.AppendLine("A.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            '取引先
            With m_Joken
                If .TorihikiCd <> "" Then
                    ' The customer filter compares against the sales header. When it is set, rows
                    ' without a matching sale have NULL there and are dropped, and the period
                    ' filters on UH_LOT.DEN_YMD do the same.
                    strSQL.AppendLine("UH_LOT.TOKSK_CD ='" & SqlEsc(.TorihikiCd) & "' AND ")


                End If

                '期間From
                If .KikanFr <> "" Then
                    strSQL.AppendLine("UH_LOT.DEN_YMD >='" & SqlEsc(.KikanFr) & "' AND ")


                End If

                '期間To
                If .KikanTo <> "" Then
                    strSQL.AppendLine("UH_LOT.DEN_YMD <='" & SqlEsc(.KikanTo) & "' AND ")


                End If

                strSQL.AppendLine("A.KAISYA_CD ='" & gstrKaiCd & "' ")

            End With

            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine("A.LOT_NO, ")
            strSQL.AppendLine("A.LOT_RENBAN, ")
            ' The movement date is descending here, so within each lot the latest movement comes
            ' first and the history is read backwards from the sale.
            strSQL.AppendLine("A.INOUT_YMD DESC, ")
            strSQL.AppendLine("A.DEN_BNR_CD, ")
            strSQL.AppendLine("A.DATA_NO, ")
            strSQL.AppendLine("A.MEI_SEQ ")
            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")

            ' Same result mapping as the forward trace: 0 on success, 15 with the no-data text on
            ' Inv, and -255 with the failure text on Err.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象のﾃﾞｰﾀはありません"
                    Return 15
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "ﾄﾚｰｽﾊﾞｯｸﾃﾞｰﾀの取得に失敗しました"
                    Exit Function
            End Select
            '------------------------------------
            '進捗状況おもて面 1明細分カウントアップ 
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If
            ' ''============================================================
            FncGetSqlTraceB = intRtn

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' ﾄﾚｰｽの最終売上データを取得する
    ''' </summary>
    ''' <param name="PI_LotRenban">LOT連番</param>
    ''' <param name="PO_dt">ﾄﾚｰｽ売上情報</param>
    ''' <param name="PO_ErrMsg">汎用エラーメッセージ</param>
    ''' <returns>0：正常　それ以外　：異常</returns>
    ''' <remarks>対象のLOT連番の売上データを取得する
    ''' 生産までさかのぼる
    ''' </remarks>
    Public Function FncGetSqlTraceFE(ByVal PI_LotRenban As Integer, ByRef PO_dt As DataTable, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        ' On any early exit, including no data from the first lot, the caller gets -255. This
        ' function never returns 15.
        FncGetSqlTraceFE = -255

        Try
            '絞込条件は固定にする
            m_Joken.Initiarize()
            ' m_Joken is reset and marked as a final-sale trace before the query, so filters left
            ' over from the screen do not carry into this search.
            m_Joken.Tuiseki = enmTuiseki.Trace_FE
            '売上データをもつデータテーブルを作成する
            m_dtUri = New DataTable

            PO_ErrMsg = ""
            '------------------------------------
            ' 内部ワーク用データテーブルへの追加（DataTableへの列追加）
            '============================================================
            m_dtUri.Columns.Add("DATA_NO", GetType(Integer))
            ' The columns match the names FncMakeSqlTraceFE reads from its query and copies row by
            ' row. The sorted copy made below inherits this schema through Clone.
            m_dtUri.Columns.Add("DEN_YMD", GetType(String))
            m_dtUri.Columns.Add("TOKSK_CD", GetType(String))
            m_dtUri.Columns.Add("TOKSK_RM", GetType(String))
            m_dtUri.Columns.Add("HIN_CD", GetType(String))
            m_dtUri.Columns.Add("HIN_NM1", GetType(String))
            m_dtUri.Columns.Add("DEN_NO", GetType(String))
            m_dtUri.Columns.Add("LINE_NO", GetType(Integer))
            m_dtUri.Columns.Add("SUR", GetType(Decimal))
            m_dtUri.Columns.Add("JUR", GetType(Decimal))
            m_dtUri.Columns.Add("TANKA_FL", GetType(String))
            m_dtUri.Columns.Add("TANKA", GetType(Decimal))
            m_dtUri.Columns.Add("KIN", GetType(Decimal))
            ''============================================================

            If FncMakeSqlTraceFE(PI_LotRenban, PO_ErrMsg) <> 0 Then
                ' Any non-zero result from the recursion, whether 15 for a lot with no movements
                ' or -255 for a failure or cancel, ends here with -255. The message
                ' FncMakeSqlTraceFE put in PO_ErrMsg is kept.
                Exit Function
            End If


            ' Clone copies only the schema. ImportRow then copies each row's values in the
            ' DataView's sort order, so the returned table is independent of m_dtUri, which the
            ' Finally block disposes.
            Dim dt As DataTable = m_dtUri.Clone()
            Dim dv As DataView
            dv = New DataView(m_dtUri)
            ' DEN_YMD is a String column, so rows are ordered by text comparison. This is
            ' chronological only when every date value uses the same fixed-width format. Ties are
            ' broken by slip number and then by line number.
            dv.Sort = "DEN_YMD,DEN_NO,LINE_NO"
            For Each drwvRow As DataRowView In dv
                dt.ImportRow(drwvRow.Row)
            Next

            ' PO_dt receives the sorted copy only on success. On an error it keeps whatever the
            ' caller passed in.
            PO_dt = dt
            FncGetSqlTraceFE = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' ''------------------------------------
            ' ''データテーブル　クリア
            ' ''============================================================
            If m_dtUri IsNot Nothing Then
                ' Runs on every exit path. Disposing and clearing m_dtUri means no rows from this
                ' trace survive into the next call; a later call creates a new table.
                Try
                    m_dtUri.Dispose()
                    m_dtUri = Nothing
                Catch ex As Exception
                End Try
            End If
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception

                End Try
            End If
            ' ''============================================================

        End Try
    End Function
    ''' <summary>
    ''' ﾄﾚｰｽの最終売上データを作る
    ''' </summary>
    ''' <param name="PI_LotRenban">LOT連番</param>
    ''' <param name="PO_ErrMsg">汎用エラーメッセージ</param>
    ''' <returns>0：正常　それ以外　：異常</returns>
    ''' <remarks>対象のLOT連番の売上データを取得する
    ''' 対象のLOT連番が生産であれば、生産の所に下がっていく
    ''' </remarks>
    Public Function FncMakeSqlTraceFE(ByVal PI_LotRenban As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim udtRet As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer
        Dim intRtnK As Integer
        Dim stGyoNo As Integer

        FncMakeSqlTraceFE = -255

        Try
            PO_ErrMsg = ""

            '非連結部
            strSql.Length = 0
            ' Reads every stock movement of one lot. For sales movements it brings the sale's
            ' header, customer and line values. For production movements it brings the production
            ' header's lot serial, which points at the finished lot.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine("D11.DATA_NO, ")
            strSql.AppendLine("D11.DEN_YMD, ")
            strSql.AppendLine("D11.TOKSK_CD, ")
            strSql.AppendLine("ISNULL(M32.TOKSK_RM,'') AS TOKSK_RM, ")
            strSql.AppendLine("D12.LINE_NO, ")
            strSql.AppendLine("D12.HIN_CD, ")
            strSql.AppendLine("D12.HIN_NM1, ")
            strSql.AppendLine("D11.DEN_NO, ")
            strSql.AppendLine("D12.SUR, ")
            strSql.AppendLine("D12.JUR, ")
            strSql.AppendLine("D12.TANKA_FL, ")
            strSql.AppendLine("D12.TANKA, ")
            strSql.AppendLine("D12.KIN, ")
            strSql.AppendLine("ISNULL(D12.DATA_NO,0)  AS D12_DATA_NO, ")
            ' D12_DATA_NO and D61_LOT_RENBAN default to 0 through ISNULL. The loop below uses them
            ' to tell sales rows from production rows, and anything else from both.
            strSql.AppendLine("ISNULL(D61.LOT_RENBAN,0) AS D61_LOT_RENBAN ")
            strSql.AppendLine("FROM  ")
            strSql.AppendLine("R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine("--◆売上ﾎﾞﾃﾞｨ ")
            strSql.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON  ")
            ' The slip-type condition in the ON clause restricts the sales join to sales
            ' movements. A production movement with the same DATA_NO therefore never picks up an
            ' unrelated sale.
            strSql.AppendLine("R31.DEN_BNR_CD = '5' AND ")
            strSql.AppendLine("D12.LOT_RENBAN = R31.LOT_RENBAN AND ")
            strSql.AppendLine("D12.DATA_NO = R31.DATA_NO AND ")
            strSql.AppendLine("D12.MEI_SEQ = R31.MEI_SEQ AND ")
            strSql.AppendLine("D12.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSql.AppendLine("--◆売上ﾍｯﾀﾞ")
            strSql.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            strSql.AppendLine("D11.DATA_NO = D12.DATA_NO AND  ")
            strSql.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("--◆生産ﾍｯﾀﾞ")
            strSql.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON  ")
            ' The production header is joined on DATA_NO alone, together with the production slip
            ' type. Every production movement of the lot, input or output, leads to the header's
            ' recorded lot serial.
            strSql.AppendLine("R31.DEN_BNR_CD = 'A' AND ")
            strSql.AppendLine("D61.DATA_NO = R31.DATA_NO AND ")
            strSql.AppendLine("D61.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("--◆得意先ﾏｽﾀ")
            strSql.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON  ")
            strSql.AppendLine("M32.TOKSK_CD = D11.TOKSK_CD AND ")
            strSql.AppendLine("M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE  ")
            ' PI_LotRenban is an Integer and is concatenated unquoted. All movements of the lot
            ' are read, with no date or warehouse filter.
            strSql.AppendLine("R31.LOT_RENBAN=" & PI_LotRenban & " AND  ")
            strSql.AppendLine("R31.KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet

            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSql.ToString, ds, "")

            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象のﾃﾞｰﾀはありません"
                    Return 15
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "ﾄﾚｰｽﾌｫﾜｰﾄﾞ(最終売上)ﾃﾞｰﾀの取得に失敗しました"
                    Exit Function
            End Select
            '------------------------------------
            For stGyoNo = 0 To ds.Tables(0).Rows.Count - 1

                ' A non-zero sales DATA_NO marks a sale of this lot. Its values are copied into
                ' m_dtUri, converted with CInt, CStr and CDec to the column types set up by
                ' FncGetSqlTraceFE. Rows that are neither sales nor production, such as purchases
                ' or transfers, are skipped.
                If CInt(ds.Tables(0).Rows(stGyoNo)("D12_DATA_NO")) <> 0 Then
                    Dim drMotoDt As DataRow = m_dtUri.NewRow()
                    drMotoDt("DATA_NO") = CInt(ds.Tables(0).Rows(stGyoNo)("DATA_NO"))
                    drMotoDt("DEN_YMD") = CStr(ds.Tables(0).Rows(stGyoNo)("DEN_YMD"))
                    drMotoDt("TOKSK_CD") = CStr(ds.Tables(0).Rows(stGyoNo)("TOKSK_CD")).ToString
                    drMotoDt("TOKSK_RM") = CStr(ds.Tables(0).Rows(stGyoNo)("TOKSK_RM"))
                    drMotoDt("HIN_CD") = CStr(ds.Tables(0).Rows(stGyoNo)("HIN_CD")).ToString
                    drMotoDt("LINE_NO") = CInt(ds.Tables(0).Rows(stGyoNo)("LINE_NO"))
                    drMotoDt("HIN_NM1") = CStr(ds.Tables(0).Rows(stGyoNo)("HIN_NM1"))
                    drMotoDt("DEN_NO") = CStr(ds.Tables(0).Rows(stGyoNo)("DEN_NO"))
                    drMotoDt("SUR") = CDec(ds.Tables(0).Rows(stGyoNo)("SUR"))
                    drMotoDt("JUR") = CDec(ds.Tables(0).Rows(stGyoNo)("JUR"))
                    drMotoDt("TANKA_FL") = CStr(ds.Tables(0).Rows(stGyoNo)("TANKA_FL"))
                    drMotoDt("TANKA") = CDec(ds.Tables(0).Rows(stGyoNo)("TANKA"))
                    drMotoDt("KIN") = CDec(ds.Tables(0).Rows(stGyoNo)("KIN"))
                    m_dtUri.Rows.Add(drMotoDt)
                ElseIf CInt(ds.Tables(0).Rows(stGyoNo)("D61_LOT_RENBAN")) <> 0 Then
                    ' A production movement leads on to the lot recorded on its header, but only
                    ' when that lot differs from the current one. For example, raw lot 10 used in
                    ' a production whose header lot is 25 causes a call for lot 25, whose own
                    ' production row reports 25 again and is not followed.
                    If CInt(ds.Tables(0).Rows(stGyoNo)("D61_LOT_RENBAN")) <> PI_LotRenban Then
                        ' The recursive call adds its sales to the same m_dtUri and writes into
                        ' the same PO_ErrMsg. The final table therefore holds the sales of the
                        ' starting lot and of every finished lot reached through production.
                        intRtnK = FncMakeSqlTraceFE(CInt(ds.Tables(0).Rows(stGyoNo)("D61_LOT_RENBAN")), PO_ErrMsg)
                        ' Only a negative result stops the walk. A child lot that returns 15 for
                        ' having no movements is passed over, and the loop continues with the
                        ' remaining rows.
                        If intRtnK < 0 Then
                            Exit Function
                        End If
                    End If
                End If
            Next

            '------------------------------------
            '進捗状況おもて面 1明細分カウントアップ 
            m_frmSyori.CountUp(1)
            ' The progress count and the cancel check run once per lot visited, including each
            ' recursive call. A cancel inside a child returns -255, which the parent's check above
            ' turns into its own -255.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If
            ' ''============================================================

            FncMakeSqlTraceFE = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' ''------------------------------------
            ' ''データテーブル　クリア
            ' ''============================================================
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception

                End Try
            End If
            ' ''============================================================

        End Try
    End Function

    ''' <summary>
    ''' LOT_Noに該当するLOT情報を取得する
    ''' </summary>
    ''' <returns>0：正常　それ以外：異常</returns>
    ''' <remarks></remarks>
    Public Function SeeKLotRenban(ByVal PI_LOT_No As String, ByRef PO_LotInfoLst As List(Of LotInfo), _
                                ByRef PO_ErrMsg As String, Optional ByVal PI_LotRenban As Integer = 0) As Integer

        Dim udtRet As Com01Def.Com01Err
        Const WIN_NM As String = ""
        Const MODULE_NM As String = ""
        Dim strSQLE As New System.Text.StringBuilder
        Dim ds As DataSet
        Dim stGyoNo As Integer
        SeeKLotRenban = -255

        Dim Lotvalue As New LotInfo
        Try
            PO_ErrMsg = ""
            ' The trimmed lot number is compared with the trimmed column, so surrounding spaces on
            ' either side do not prevent an exact match. Unlike the traces, no substring search is
            ' done.
            PI_LOT_No = Trim(PI_LOT_No)
            ' The caller's list is emptied before anything else. After any failure it is therefore
            ' empty, not stale, and PO_LotInfoLst must already refer to a list.
            PO_LotInfoLst.Clear()

            strSQLE.Length = 0
            strSQLE.AppendLine(" SELECT ")
            strSQLE.AppendLine(" R31.INOUT_YMD, ")
            strSQLE.AppendLine(" R31.DEN_BNR_CD, ")
            ' Only purchase, stock in/out and production are labelled, and production is labelled
            ' 商品振 here. Any other slip type leaves DEN_BNR_NM and DEN_NO NULL.
            strSQLE.AppendLine(" CASE R31.DEN_BNR_CD WHEN '1' THEN '仕入' ")
            strSQLE.AppendLine(" 					WHEN '7' THEN '入出庫' ")
            strSQLE.AppendLine(" 					WHEN 'A' THEN '商品振' ")
            strSQLE.AppendLine(" END AS DEN_BNR_NM, ")
            strSQLE.AppendLine(" CASE R31.DEN_BNR_CD WHEN '1' THEN D31.DEN_NO ")
            strSQLE.AppendLine(" 				WHEN '7' THEN D41.DEN_NO ")
            strSQLE.AppendLine(" 				WHEN 'A' THEN D61.DEN_NO ")
            strSQLE.AppendLine(" END AS DEN_NO, ")
            strSQLE.AppendLine(" R31.DATA_NO, ")
            strSQLE.AppendLine(" R31.LOT_NO, ")
            strSQLE.AppendLine(" ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, ")
            strSQLE.AppendLine(" ISNULL(M42.SIRSK_RM,'') AS SIRSK_RM, ")
            strSQLE.AppendLine(" R31.LOT_RENBAN, ")
            strSQLE.AppendLine(" R31.HIN_CD, ")
            strSQLE.AppendLine(" R31.G_TANKA_FL, ")
            strSQLE.AppendLine(" R33.SELL_BY_YMD, ")
            strSQLE.AppendLine(" C06.DENKU_RM, ")
            strSQLE.AppendLine(" R33.BIKOU AS BIKOU1, ")
            strSQLE.AppendLine(" R33.BIKOU2 AS BIKOU2, ")
            strSQLE.AppendLine(" R31.SUR, ")
            strSQLE.AppendLine(" R31.JUR, ")
            ' The lot's cost price is chosen by the cost flag: with G_TANKA_FL equal to K the
            ' weight-based cost is used, otherwise the quantity-based cost.
            strSQLE.AppendLine(" CASE R31.G_TANKA_FL WHEN 'K' THEN R33.LOT_GENTANKA_JUR ELSE R33.LOT_GENTANKA_SUR END AS TANKA,  ")
            strSQLE.AppendLine(" R31.ZEIOFF, ")
            strSQLE.AppendLine(" ISNULL(M52.HIN_RM,'') AS HIN_RM ")
            strSQLE.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            ' The lot record is matched on lot serial, slip type, DATA_NO and MEI_SEQ. Only the
            ' movement that registered the lot has lot-level fields, so later movements of the
            ' same lot get NULLs from R33.
            strSQLE.AppendLine(" LEFT JOIN R33_LOT AS R33 ON  ")
            strSQLE.AppendLine(" R33.LOT_RENBAN = R31.LOT_RENBAN AND  ")
            strSQLE.AppendLine(" R33.DEN_BNR_CD = R31.DEN_BNR_CD AND  ")
            strSQLE.AppendLine(" R33.DATA_NO = R31.DATA_NO AND  ")
            strSQLE.AppendLine(" R33.MEI_SEQ = R31.MEI_SEQ AND  ")
            strSQLE.AppendLine(" R33.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
            strSQLE.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
            strSQLE.AppendLine(" M52.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON  ")
            strSQLE.AppendLine(" C06.DENKU_CD = R31.DENKU_CD AND  ")
            strSQLE.AppendLine(" C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
            strSQLE.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND  ")
            strSQLE.AppendLine(" M50.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN D31_SIR_HD AS D31 ON ")
            strSQLE.AppendLine(" R31.DEN_BNR_CD ='1' AND  ")
            strSQLE.AppendLine(" D31.DATA_NO = R31.DATA_NO AND  ")
            strSQLE.AppendLine(" D31.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON  ")
            strSQLE.AppendLine(" M42.SIRSK_CD = D31.SIRSK_CD AND  ")
            strSQLE.AppendLine(" M42.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
            strSQLE.AppendLine(" R31.DEN_BNR_CD ='7' AND  ")
            strSQLE.AppendLine(" D41.DATA_NO = R31.DATA_NO AND  ")
            strSQLE.AppendLine(" D41.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" LEFT JOIN D61_PRD_HD AS D61 ON ")
            strSQLE.AppendLine(" R31.DEN_BNR_CD ='A' AND  ")
            strSQLE.AppendLine(" D61.DATA_NO = R31.DATA_NO AND  ")
            strSQLE.AppendLine(" D61.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" WHERE  ")
            strSQLE.AppendLine(" LTRIM(RTRIM(R31.LOT_NO)) ='" & SqlEsc(PI_LOT_No) & "' AND  ")
            ' The optional PI_LotRenban narrows the result to one lot serial when several lots
            ' share a lot number. The default 0 means all serials with that number.
            If PI_LotRenban <> 0 Then
                strSQLE.AppendLine(" R31.LOT_RENBAN =" & PI_LotRenban & " AND  ")
            End If
            ' Requiring a non-empty intake date also drops rows where R33 did not match, because a
            ' NULL compared with '' is not true in SQL. Only lot-registering movements remain,
            ' newest intake first.
            strSQLE.AppendLine(" R33.LOT_IN_YMD <>'' AND  ")
            strSQLE.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQLE.AppendLine(" ORDER BY ")
            strSQLE.AppendLine(" R33.LOT_IN_YMD DESC  ")

            ds = New DataSet

            udtRet = gcnnMain.ExecuteAdapter(strSQLE.ToString, ds, "")

            ' Inv returns 15 without setting a message, unlike the traces. Any result other than
            ' Ok or Inv is treated as a read failure and leaves -255.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "データの読み込みに失敗しました"
                    Exit Function
            End Select

            For stGyoNo = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(stGyoNo)
                    ' Each row's columns are copied into Lotvalue and the value is added to the
                    ' caller's list. Conversions are implicit under Option Strict Off. KIN is
                    ' filled from the ZEIOFF column.
                    Lotvalue.INOUT_YMD = .Item("INOUT_YMD")
                    Lotvalue.DEN_BNR_CD = .Item("DEN_BNR_CD")
                    Lotvalue.DEN_BNR_NM = .Item("DEN_BNR_NM")
                    Lotvalue.DATA_NO = .Item("DATA_NO")
                    Lotvalue.DENKU_RM = .Item("DENKU_RM")
                    Lotvalue.DEN_NO = .Item("DEN_NO")
                    Lotvalue.LOT_NO = .Item("LOT_NO")
                    Lotvalue.LOT_RENBAN = .Item("LOT_RENBAN")
                    Lotvalue.HIN_CD = .Item("HIN_CD")
                    Lotvalue.SELL_BY_YMD = .Item("SELL_BY_YMD")
                    Lotvalue.BIKOU1 = .Item("BIKOU1")
                    Lotvalue.BIKOU2 = .Item("BIKOU2")
                    Lotvalue.HIN_RM = .Item("HIN_RM")
                    Lotvalue.SOUKO_RM = .Item("SOUKO_RM")
                    Lotvalue.SIRSK_RM = .Item("SIRSK_RM")
                    Lotvalue.G_TANKA_FL = .Item("G_TANKA_FL")
                    Lotvalue.SUR = .Item("SUR")
                    Lotvalue.JUR = .Item("JUR")
                    Lotvalue.TANKA = .Item("TANKA")
                    Lotvalue.KIN = .Item("ZEIOFF")
                End With
                PO_LotInfoLst.Add(Lotvalue)
            Next
            SeeKLotRenban = 0
        Catch ex As Exception


            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

#End Region

#Region "ツリーデータ取得" '---------------------------------------------------------------

    ''' <summary>
    ''' ツリーデータを取得する
    ''' </summary>
    ''' <param name="PI_LotRenban">LOT連番</param>
    ''' <param name="PO_ErrMsg">汎用エラーメッセージ</param>
    ''' <returns>0：正常　それ以外　：異常</returns>
    ''' <remarks>対象のLOT連番から派生したLOTのデータを取得する</remarks>
    Public Function FncGetSqlTraceTree(ByVal PI_LotRenban As Integer, _
                                    ByRef PO_ds As DataSet, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer
        Dim udtRet As Com01Def.Com01Err
        Const WIN_NM As String = ""

        FncGetSqlTraceTree = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            '明細部
            strSQL.AppendLine("SELECT R31.*,C06.DENKU_RM,C06.ZAIK_FUGO, ")
            ' The outer NODE_COLLAR is 0 for sales (5) and slip type D. Every other row uses the
            ' slip-class stock sign from C06. This value is separate from the NODE_COLLAR flag
            ' computed inside the subquery.
            strSQL.AppendLine("CASE WHEN R31.DEN_BNR_CD IN ('5','D') THEN 0 ELSE C06.ZAIK_FUGO END AS NODE_COLLAR,  ")
            strSQL.AppendLine("CASE R31.DEN_BNR_CD  ")
            strSQL.AppendLine("WHEN '1' THEN D31.DEN_NO ")
            strSQL.AppendLine("WHEN '7' THEN D41.DEN_NO ")
            strSQL.AppendLine("WHEN 'A' THEN D61.DEN_NO ")
            strSQL.AppendLine("WHEN '5' THEN D11.DEN_NO ")
            ' Slip types without a header mapping get the fixed placeholder '000000000' instead of
            ' NULL.
            strSQL.AppendLine("ELSE '000000000' END AS DEN_NO, ")
            strSQL.AppendLine("M52.HIN_RM, ")
            strSQL.AppendLine("M52.HIN_NM2 AS KIKAKU ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT  ")
            ' BNR_DATA_NO joins slip type and DATA_NO into one key; for example type A with
            ' DATA_NO 123 gives A,123. A production and a purchase slip with equal DATA_NO
            ' therefore stay distinct.
            strSQL.AppendLine("CAST(DEN_BNR_CD AS VARCHAR) + ',' + CAST(DATA_NO AS VARCHAR) AS BNR_DATA_NO, ")
            strSQL.AppendLine("DEN_BNR_CD, ")
            strSQL.AppendLine("CASE DEN_BNR_CD WHEN '1' THEN '仕入' WHEN '7' THEN '入出庫' WHEN 'A' THEN '生産' ELSE '売上' END AS DEN_BNR_NM, ")
            ' NODE_FL is 1 for slip-class codes 110, 120 and 711 and 0 otherwise. Sorting on it
            ' descending puts those rows ahead of the rest.
            strSQL.AppendLine("CASE WHEN DENKU_CD IN  ")
            strSQL.AppendLine("('110','120','711') THEN 1  ")
            strSQL.AppendLine("ELSE 0 END NODE_FL, ")
            strSQL.AppendLine("CASE WHEN DENKU_CD IN  ")
            strSQL.AppendLine("('110','120','711') THEN 1  ")
            strSQL.AppendLine("ELSE 0 END NODE_COLLAR, ")
            strSQL.AppendLine("DENKU_CD, ")
            strSQL.AppendLine("MEI_SEQ, ")
            strSQL.AppendLine("SOUKO_CD, ")
            strSQL.AppendLine("HIN_CD, ")
            strSQL.AppendLine("LOT_NO, ")
            strSQL.AppendLine("LOT_RENBAN, ")
            strSQL.AppendLine("DATA_NO, ")
            strSQL.AppendLine("SUR, ")
            strSQL.AppendLine("JUR ")
            strSQL.AppendLine("FROM R31_SOUKO_HIN  ")
            strSQL.AppendLine("WHERE  ")
            ' The company filter is applied inside the subquery, so the outer joins only see this
            ' company's movements.
            strSQL.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS R31  ")
            strSQL.AppendLine("LEFT JOIN R33_LOT AS R33 ON R33.LOT_RENBAN = R31.LOT_RENBAN AND R33.KAISYA_CD ='" & gstrKaiCd & "'  ")
            ' Every header table is joined on DATA_NO alone, so a row may pick up headers from
            ' several slip tables. The DEN_NO CASE then reads only the one that matches the row's
            ' slip type.
            strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON D31.DATA_NO = R31.DATA_NO AND D31.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D41_NYUSYU_HD AS D41 ON D41.DATA_NO = R31.DATA_NO AND D41.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON D61.DATA_NO = R31.DATA_NO AND D61.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON D11.DATA_NO = R31.DATA_NO AND D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN C06_DENKU AS C06 ON C06.DENKU_CD = R31.DENKU_CD AND C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' ORG_LOT_RENBAN lists origin lot serials as S<number>E tokens. Searching for S42E
            ' finds lots derived from lot 42 without matching 142 or 420, and the OR adds lot 42's
            ' own rows.
            strSQL.AppendLine("(R33.ORG_LOT_RENBAN LIKE '%S" & PI_LotRenban & "E%' OR R33.LOT_RENBAN = " & PI_LotRenban & ") ")
            ' Rows come back with flagged slip classes first. After that they are ordered by lot
            ' serial and then by slip-class code.
            strSQL.AppendLine("ORDER BY NODE_FL DESC ,LOT_RENBAN,DENKU_CD ")

            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")

            ' Inv falls through with no message, so an empty tree still returns 0. Only Err leaves
            ' -255.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Com01Def.Com01Err.Inv
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "トレースツリーのデータ取得に失敗しました"
                    Exit Function
            End Select

            '------------------------------------
            FncGetSqlTraceTree = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 完成品になる原材ロットを取得
    ''' </summary>
    ''' <param name="PI_LotRenban">LOT連番（元となる完成ロット連番）</param>
    ''' <param name="PO_OrgLotNo">原材LOT_No格納リスト</param>
    ''' <param name="PO_OrgLotRenban">原材LOT連番格納リスト</param>
    ''' <param name="PO_ErrMsg">汎用エラーメッセージ</param>
    ''' <returns>0：正常　それ以外　：異常</returns>
    ''' <remarks></remarks>
    Public Function GetOrgLot(ByVal PI_LotRenban As Integer, ByRef PO_OrgLotNo As List(Of String), _
                                ByRef PO_OrgLotRenban As List(Of Integer), _
                                ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim udtRet As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strLot As String = ""
        Dim strTmp As String = ""
        Dim lstSelectRenban As New List(Of Integer)

        GetOrgLot = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' Reads the origin-lot list recorded on the given lot. PI_LotRenban is an Integer and
            ' goes into the SQL unquoted.
            strSQL.AppendLine("SELECT ORG_LOT_RENBAN FROM R33_LOT WHERE LOT_RENBAN = " & PI_LotRenban & " AND KAISYA_CD = '" & gstrKaiCd & "'  ")

            ds = New DataSet

            '実行
            udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")

            Select Case udtRet
                Case Com01Def.Com01Err.Err
                    PO_ErrMsg = "元LOT連番の取得に失敗しました"
                    Exit Function
                ' When the lot has no record, nothing is added to the lists and the function still
                ' returns 0.
                Case Com01Def.Com01Err.Inv
                Case Com01Def.Com01Err.Ok
                    '元となるLOT連番の取得成功
                    strLot = ds.Tables(0).Rows(0)("ORG_LOT_RENBAN")
                    '元となるLOT連番を格納できる文字列に成形
                    For i As Integer = 0 To strLot.Length - 1
                        '数字はstrTmpに溜め、Sは無視し、Eで連番を確定する
                        If strLot(i) = "S" Then
                        ElseIf strLot(i) = "E" Then
                            ' The list string is read one character at a time. Other characters
                            ' collect in strTmp, and each E closes one serial, which is converted
                            ' implicitly to Integer. For example S12ES34E yields 12 and 34. Digits
                            ' after the last E with no closing E are discarded.
                            lstSelectRenban.Add(strTmp)
                            strTmp = ""
                        Else
                            strTmp = strTmp & strLot(i)
                        End If
                    Next
                    '連番をPO_OrgLotRenbanへ渡す
                    For i As Integer = 0 To lstSelectRenban.Count - 1
                        ' One lookup is made per origin serial, in the order they appear in
                        ' ORG_LOT_RENBAN, so both output lists keep that order.
                        strSQL.Length = 0
                        strSQL.AppendLine("SELECT LOT_NO,LOT_RENBAN FROM R33_LOT WHERE LOT_RENBAN = " & lstSelectRenban(i) & " AND KAISYA_CD = '" & gstrKaiCd & "'  ")

                        ' Each lookup fills a new DataSet. Only the one held last is disposed in
                        ' the Finally block.
                        ds = New DataSet

                        '実行
                        udtRet = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")

                        Select Case udtRet
                            Case Com01Def.Com01Err.Err
                                PO_ErrMsg = "元LOT連番の取得に失敗しました"
                                Exit Function
                            ' An origin serial with no lot record is skipped, so the output lists
                            ' can be shorter than the parsed list.
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                ' Results are appended, never cleared, so entries the caller
                                ' already had remain. Both lists must already exist, and the nth
                                ' entry of each belongs to the same origin lot.
                                PO_OrgLotNo.Add(ds.Tables(0).Rows(0)("LOT_NO"))
                                PO_OrgLotRenban.Add(ds.Tables(0).Rows(0)("LOT_RENBAN"))

                        End Select
                    Next
            End Select

            '------------------------------------

            GetOrgLot = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' ''------------------------------------
            ' ''データテーブル　クリア
            ' ''============================================================
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception

                End Try
            End If
            ' ''============================================================

        End Try
    End Function
#End Region

End Module
