' Reads and writes the customer-specific product price table M54_TOKSK_HIN_TNK through the Com01
' object handed to the constructor. The readers build their SELECT in FncMakeSqlRead from the
' shared search conditions in m_Joken. The list and single-row readers then pass each DataRow
' through SetToStruct, which applies the customer rate, picks the sales-price column named by
' m_tokTKA_SYURUI and rounds. FncUpdate and FncDelete first call FncLockMyRec to take an update
' lock; FncUpdate also compares CNTER there. The three write methods open and commit their own
' transaction only when PI_CanCommit is True. Public data methods catch exceptions and report
' through an integer code plus PO_ErrMsg.
Option Explicit On

''' <summary>
''' Callers set m_Joken (normally after calling its Initialize) and the three m_tok fields before
''' reading. FncMakeSqlRead and SetToStruct read them at call time rather than taking them as
''' parameters.
''' </summary>
Public Class CLS_M54_TokskTnk
    Const C_CLASS_NAME As String = "CLS_M54_001" 'クラス名

    ''' <summary>
    ''' Every SELECT, INSERT, UPDATE, DELETE and transaction call in the class goes through this
    ''' object; the constructor refuses Nothing, so later methods use it without checking.
    ''' </summary>
    Public m_Com01 As Com01   'Com01へのポインター

    ''' <summary>
    ''' Read by FncMakeSqlRead and SetToStruct on each call. GetOneTokskTnk resets and overwrites
    ''' it, so conditions set before that call are lost afterwards.
    ''' </summary>
    Public m_Joken As gtypSearch   '検索条件

    ''' <summary>
    ''' Percentage applied to the standard and sales prices when m_Joken.UseKakeRate is True. Its
    ''' Integer default is 0, which turns every such price into 0 until a caller assigns a rate. For
    ''' example, 80 multiplies by 0.8.
    ''' </summary>
    Public m_tokTKA_KAKE_RATE As Integer         '表単価掛率
    ''' <summary>
    ''' Selects which product-master price column SetToStruct copies into HANB_TNK_NUKI/KOMI. A
    ''' value outside the five handled cases gives 0 for both.
    ''' </summary>
    Public m_tokTKA_SYURUI As FKDef.genmTokskTkaSyurui     '得意先単価種類
    ''' <summary>
    ''' Passed unchanged to FK01.FK01_RoundDecimal as the fraction-handling mode for all four
    ''' derived prices.
    ''' </summary>
    Public m_tokKNG_HSU_FL As FKDef.genmKngHsuFl    '得意先画面金額端数区分

    Public Sub New(ByRef PI_Com01 As Com01)

        ' Failing here, rather than on first use, means no instance can exist without a Com01 to
        ' run SQL through.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M54_001初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01

    End Sub

    ''' <summary>
    ''' SQL文の文字列リテラルに埋め込む値の単一引用符をエスケープします。
    ''' </summary>
    ''' <param name="PI_Value">埋め込む値</param>
    ''' <returns>エスケープ済みの値</returns>
    ''' <remarks></remarks>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside the surrounding '...' literal, e.g.
        ' A'B becomes A''B. Nothing becomes an empty string, so callers never pass Nothing into
        ' the concatenation.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' データベースへアクセスをして得意先別商品単価マスタのデータを読み込み、
    ''' gtypTokskHinTnkの構造体にデータをセットします。
    ''' </summary>
    ''' <param name="PO_DataList">得意先別商品単価データを収めるリスト</param>
    ''' <param name="PO_ErrMsg">エラーが起こった際に格納される文字列</param>
    ''' <returns>読み込みに成功した行数</returns>
    ''' <remarks></remarks>
    Public Function GetTokskTnk(ByRef PO_DataList As List(Of gtypTokskTnk), ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success with PO_DataList refilled, 15 when Com01 reports Inv (the list is
        ' left empty), and -255 with PO_ErrMsg set on any other failure. The value is a status
        ' code, not a row count.
        Dim strSQL As String

        Dim dsData As DataSet = Nothing
        Dim intRcdCnt As Integer
        Dim Com01Err As Com01Def.Com01Err
        ' A single structure is reused for every row. Because gtypTokskTnk is a Structure,
        ' List.Add stores a copy, so later rows do not overwrite earlier entries.
        Dim tnkTmp As New gtypTokskTnk

        '初期化
        intRcdCnt = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing list is reported through PO_ErrMsg and the -255 result instead of raising
            ' an exception.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared before the query so that every failure path after this point leaves the
            ' caller with an empty list rather than stale rows.
            PO_DataList.Clear()

            strSQL = ""
            strSQL = FncMakeSqlRead()

            '読み込み先領域取得
            dsData = New DataSet
            ' An empty table name lets ExecuteAdapter choose the table. The loop below reads
            ' Tables(0), so it relies on the result landing in the first table of this fresh
            ' DataSet.
            Com01Err = m_Com01.ExecuteAdapter(strSQL, dsData, "")

            ' Negative Com01 codes are treated as read failure; intRcdCnt keeps its initial -255.
            If Com01Err < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' Inv returns 15 without touching the rows. The DataSet is released here because Exit
            ' Try skips the disposal after the loop.
            If Com01Err = Com01Def.Com01Err.Inv Then
                intRcdCnt = 15
                dsData.Dispose()
                dsData = Nothing
                Exit Try
            End If

            ' Rows are converted in query order, which FncMakeSqlRead fixes by customer code and
            ' then by the Junjo sort key.
            For i As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                Dim dtwData As DataRow = dsData.Tables(0).Rows(i)

                Call SetToStruct(dtwData, tnkTmp)
                ' Any exception inside SetToStruct, such as a failed cast from a column value,
                ' stops the loop. The list keeps the rows added so far, and the method returns
                ' -255.
                PO_DataList.Add(tnkTmp)
            Next i

            dsData.Dispose()
            dsData = Nothing

            'Return
            intRcdCnt = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken inside the Catch is this method, so the message ends with
            ' the declaring type and the method name after the exception text.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            ' Disposes only when an early exit or exception left dsData set; the normal paths
            ' already disposed it and set it to Nothing. Errors from Dispose are swallowed so they
            ' cannot replace the result.
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        ' Stays -255 unless one of the two success assignments ran.
        Return intRcdCnt

    End Function

    ''' <summary>
    ''' Converts one query row into PO_Struct. The customer-table columns are copied as they are;
    ''' the product-master prices are multiplied by the rate and rounded. Column names are the
    ''' aliases produced by FncMakeSqlRead, which keeps them identical for every TankaFl.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypTokskTnk)

        ' Resets every field first so that none of the previous row's values survive into the next
        ' row when the caller reuses the structure.
        PO_Struct.Initialize()

        Dim iritu As Integer
        Dim tankaSyosu As Integer

        With PI_DataRow

            ' Columns wrapped in IsNull by the query arrive as '' instead of DBNull. The remaining
            ' ones are assigned unconverted, so a DBNull in them raises an exception that the
            ' calling method reports through PO_ErrMsg.
            PO_Struct.TOKSK_CD = .Item("TOKSK_CD")
            PO_Struct.KAKE_RATE = .Item("KAKE_RATE")
            PO_Struct.TANKA_FL = .Item("TANKA_FL")
            PO_Struct.HIN_CD = .Item("HIN_CD")
            ' The _Tok aliases carry the price stored in the customer table itself, kept apart
            ' from the product-master prices handled below; in AllHin placeholder rows they are 0.
            PO_Struct.URI_TNK_NUKI = .Item("URI_TNK_NUKI_Tok")
            PO_Struct.URI_TNK_KOMI = .Item("URI_TNK_KOMI_Tok")
            PO_Struct.TOKSK_RM = .Item("TOKSK_RM")
            ' Trimmed because the currency code may come back padded with spaces; IsNull in the
            ' query guarantees a string here.
            PO_Struct.TUKA_CD = CStr(.Item("TUKA_CD")).Trim
            PO_Struct.HIN_RM = .Item("HIN_RM")
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")
            PO_Struct.TANI_NM = .Item("TANI_NM")
            PO_Struct.KAZEI_URICD = .Item("KAZEI_URICD")
            PO_Struct.KAZEI_SIRCD = .Item("KAZEI_SIRCD")

            ' A rate of 100 leaves prices unchanged, so disabling the customer rate is the same as
            ' applying 100 percent.
            If m_Joken.UseKakeRate Then
                iritu = m_tokTKA_KAKE_RATE
            Else
                iritu = 100
            End If

            ' Decimal arithmetic keeps fractions before rounding. For example, with rate 80 a
            ' product price of 1250 becomes 1250 * 80 / 100 = 1000, and with 85 a price of 333
            ' becomes 283.05.
            PO_Struct.HURI_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * iritu / 100
            PO_Struct.HURI_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * iritu / 100

            ' Each case reads a column name that exists under every TankaFl, because the query
            ' aliases the weight and case columns to the plain URI_TNKn/HURI_TNK names.
            Select Case m_tokTKA_SYURUI

                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * iritu / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * iritu / 100

                Case FKDef.genmTokskTkaSyurui.UriTka1
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK1_NUKI")) * iritu / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK1_KOMI")) * iritu / 100

                Case FKDef.genmTokskTkaSyurui.UriTka2
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK2_NUKI")) * iritu / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK2_KOMI")) * iritu / 100

                Case FKDef.genmTokskTkaSyurui.UriTka3
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK3_NUKI")) * iritu / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK3_KOMI")) * iritu / 100

                Case FKDef.genmTokskTkaSyurui.UriTka4
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK4_NUKI")) * iritu / 100
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK4_KOMI")) * iritu / 100

                ' An unrecognised price kind gives 0 rather than falling back to the standard
                ' price.
                Case Else
                    PO_Struct.HANB_TNK_NUKI = 0
                    PO_Struct.HANB_TNK_KOMI = 0

            End Select

            PO_Struct.HIN_BNR_NM1 = .Item("HIN_BNR_NM1")
            PO_Struct.KAZEI_URIRM = .Item("KAZEI_URIRM")
            PO_Struct.KAZEI_SIRRM = .Item("KAZEI_SIRRM")

            ' Formatting with the invariant culture and a fixed pattern makes the stored text
            ' independent of the machine's regional settings, e.g. 2024/01/05 09:03:00.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN_Tok")
            PO_Struct.CNTER = .Item("CNTER_Tok")

        End With

        ' Rounding happens after the rate has been applied, so the customer rate is computed on
        ' unrounded master prices and only the final result is cut to the display digit count.
        tankaSyosu = FK01.gKetaTANKA_SYOSU_DISP

        '請求単価(税抜)
        PO_Struct.HURI_TNK_NUKI = FK01.FK01_RoundDecimal(Convert.ToDouble(PO_Struct.HURI_TNK_NUKI), tankaSyosu, m_tokKNG_HSU_FL)
        '請求単価(税込)
        PO_Struct.HURI_TNK_KOMI = FK01.FK01_RoundDecimal(Convert.ToDouble(PO_Struct.HURI_TNK_KOMI), tankaSyosu, m_tokKNG_HSU_FL)
        '販売単価(税抜)
        PO_Struct.HANB_TNK_NUKI = FK01.FK01_RoundDecimal(Convert.ToDouble(PO_Struct.HANB_TNK_NUKI), tankaSyosu, m_tokKNG_HSU_FL)
        '販売単価(税込)
        PO_Struct.HANB_TNK_KOMI = FK01.FK01_RoundDecimal(Convert.ToDouble(PO_Struct.HANB_TNK_KOMI), tankaSyosu, m_tokKNG_HSU_FL)

    End Sub

    ''' <summary>
    ''' データベースへアクセスをして得意先別商品単価マスタのデータを読み込み、
    ''' データセットにセットします。
    ''' </summary>
    ''' <param name="PO_Ds">読み込んだデータセット</param>
    ''' <param name="PI_TableNm">データセットのテーブル名称</param>
    ''' <param name="PO_ErrMsg">エラーが起こった際に格納される文字列</param>
    ''' <returns>読み込みに成功した行数</returns>
    ''' <remarks></remarks>
    Public Function GetTokskTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Fills the caller's DataSet with the raw query result under PI_TableNm without
        ' SetToStruct. The rows therefore carry unscaled, unrounded master prices and the _Tok
        ' column names. Return codes match the list overload: 0, 15 for Inv, -255 on failure.
        Dim strSQL As String

        Dim intRcdCnt As Integer
        Dim Com01Err As Com01Def.Com01Err

        '初期化
        intRcdCnt = -255

        Try
            PO_ErrMsg = ""

            ' Rejects Nothing before running SQL, because ExecuteAdapter would have no DataSet to
            ' fill.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSQL = ""
            strSQL = FncMakeSqlRead()

            ' The caller owns PO_Ds and its lifetime, so this overload never disposes it.
            Com01Err = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If Com01Err < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' Inv leaves whatever ExecuteAdapter put into PO_Ds and reports 15.
            If Com01Err = Com01Def.Com01Err.Inv Then
                intRcdCnt = 15
                Exit Try
            End If

            'Return
            intRcdCnt = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intRcdCnt

    End Function

    ''' <summary>
    ''' データを取得するためのSQL文を作成する関数です。
    ''' </summary>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead() As String

        ' Builds the read query from m_Joken. Without AllHin it returns only rows that exist in
        ' the customer price table. With AllHin it unions those rows with placeholder rows for
        ' every other product of the company. Both shapes yield the same column names, so
        ' SetToStruct works on either.
        Dim strSQL As String

        strSQL = ""

        ' The customer-rows-only query is complete at the end of this block and returned early;
        ' the code after it builds the AllHin query.
        If Not m_Joken.AllHin Then
            '全商品表示チェック外し時

            strSQL = "SELECT "
            strSQL += " M.TOKSK_CD, "     '得意先コード
            strSQL += " M.TANKA_FL, "     '単価区分
            strSQL += " M.KAKE_RATE, "    '掛け率
            ' The customer-table columns get a _Tok suffix so they stay distinct from the product
            ' master's own price columns in the same result.
            strSQL += " M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,"    '得意先別商品単価マスタの販売単価(税抜)
            strSQL += " M.URI_TNK_KOMI AS URI_TNK_KOMI_Tok,"    '得意先別商品単価マスタの販売単価(税込)
            strSQL += " M.TRK_YMD AS TRK_YMD_Tok,"              '得意先別商品単価マスタの登録日
            strSQL += " M.MNT_YMD AS MNT_YMD_Tok,"              '得意先別商品単価マスタの更新日
            strSQL += " M.INPMAN AS INPMAN_Tok,"                '得意先別商品単価マスタのINPMAN
            strSQL += " M.CNTER AS CNTER_Tok,"                  '得意先別商品マスタのCNTER
            ' IsNull turns a missing customer (no M32_TOKSK row for the LEFT JOIN) into empty
            ' strings instead of DBNull.
            strSQL += " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, "  '得意先省略名
            strSQL += " IsNull(TK.TUKA_CD, '') AS TUKA_CD, "    '通貨コード
            strSQL += " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            ' Next, TankaFl selects the price columns: "P" reads them directly, "K" aliases the
            ' weight-based columns, and any other value aliases the case columns to the same
            ' names. The case branch selects no HGEN_TNK_NUKI, which SetToStruct does not read.
            strSQL += " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
            '利用単価区分により参照する金額を変更する
            If m_Joken.TankaFl = "P" Then
                '原単価（旧・汎用単価とは違う）
                strSQL += " HN.HGEN_TNK_NUKI, "
                '標準単価
                strSQL += " HN.HURI_TNK_NUKI, "
                strSQL += " HN.HURI_TNK_KOMI, "
                '販売単価１～４
                strSQL += " HN.URI_TNK1_NUKI, "
                strSQL += " HN.URI_TNK1_KOMI, "
                strSQL += " HN.URI_TNK2_NUKI, "
                strSQL += " HN.URI_TNK2_KOMI, "
                strSQL += " HN.URI_TNK3_NUKI, "
                strSQL += " HN.URI_TNK3_KOMI, "
                strSQL += " HN.URI_TNK4_NUKI, "
                strSQL += " HN.URI_TNK4_KOMI, "
            ElseIf m_Joken.TankaFl = "K" Then
                '自重
                '原単価（旧・汎用単価とは違う）
                strSQL += " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
                '標準単価
                strSQL += " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
                ' Aliasing to the "P" column names is what lets SetToStruct read one fixed set of
                ' names regardless of TankaFl.
                strSQL += " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
                '販売単価１～４
                strSQL += " HN.URI_JUR_TNK1_NUKI AS URI_TNK1_NUKI, "
                strSQL += " HN.URI_JUR_TNK1_KOMI AS URI_TNK1_KOMI, "
                strSQL += " HN.URI_JUR_TNK2_NUKI AS URI_TNK2_NUKI, "
                strSQL += " HN.URI_JUR_TNK2_KOMI AS URI_TNK2_KOMI, "
                strSQL += " HN.URI_JUR_TNK3_NUKI AS URI_TNK3_NUKI, "
                strSQL += " HN.URI_JUR_TNK3_KOMI AS URI_TNK3_KOMI, "
                strSQL += " HN.URI_JUR_TNK4_NUKI AS URI_TNK4_NUKI, "
                strSQL += " HN.URI_JUR_TNK4_KOMI AS URI_TNK4_KOMI, "
            Else
                'ケース
                '標準単価
                strSQL += " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
                ' Reached for any TankaFl other than "P" or "K", including an empty value.
                strSQL += " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
                '販売単価１～４
                strSQL += " HN.URI_CASE_TNK1_NUKI AS URI_TNK1_NUKI, "
                strSQL += " HN.URI_CASE_TNK1_KOMI AS URI_TNK1_KOMI, "
                strSQL += " HN.URI_CASE_TNK2_NUKI AS URI_TNK2_NUKI, "
                strSQL += " HN.URI_CASE_TNK2_KOMI AS URI_TNK2_KOMI, "
                strSQL += " HN.URI_CASE_TNK3_NUKI AS URI_TNK3_NUKI, "
                strSQL += " HN.URI_CASE_TNK3_KOMI AS URI_TNK3_KOMI, "
                strSQL += " HN.URI_CASE_TNK4_NUKI AS URI_TNK4_NUKI, "
                strSQL += " HN.URI_CASE_TNK4_KOMI AS URI_TNK4_KOMI, "
            End If
            ' Product group, tax names: IsNull yields '' when the LEFT JOIN finds no matching
            ' code.
            strSQL += " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "  '品区分１名称
            strSQL += " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "  '課税区分略名
            strSQL += " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "  '課税区分略名
            strSQL += "FROM "
            strSQL += " M54_TOKSK_HIN_TNK AS M "
            ' INNER JOIN drops customer price rows whose product is missing from M52_HIN for the
            ' same company.
            strSQL += " INNER JOIN M52_HIN AS HN ON "
            strSQL += " HN.HIN_CD = M.HIN_CD AND "
            strSQL += " HN.KAISYA_CD = M.KAISYA_CD "
            ' LEFT JOIN keeps price rows even when the customer master has no matching row; the
            ' customer name and currency then come back as ''.
            strSQL += " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL += " TK.TOKSK_CD = M.TOKSK_CD AND "
            strSQL += " TK.KAISYA_CD = M.KAISYA_CD "
            ' Only the classification with kind '1' is joined, which supplies the name for
            ' HIN_BNR_CD1.
            strSQL += " LEFT JOIN M51_HIN_BNR AS HNB ON "
            strSQL += " HNB.HIN_BNR_KBN = '1' AND "
            strSQL += " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            strSQL += " HNB.KAISYA_CD = HN.KAISYA_CD "
            ' The tax master is joined twice under two aliases, once for the sales tax code and
            ' once for the purchase tax code.
            strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            strSQL += " KZ_URI.KAZEI = HN.KAZEI_URICD "
            strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            strSQL += " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
            With m_Joken
                ' Every optional condition ends with AND, and the fixed TANKA_FL and KAISYA_CD
                ' conditions close the list, so the WHERE clause is valid whichever optional
                ' filters are present.
                strSQL += "WHERE "
                ' An empty customer code drops the filter, returning price rows of all customers,
                ' ordered by customer code.
                If .TokskCd <> "" Then
                    strSQL += " M.TOKSK_CD = '" & FncSqlStr(.TokskCd) & "' AND "
                End If
                ' HinCd1 and HinCd2 bound an inclusive range compared as strings, e.g. A100 to
                ' A200 includes A150 and also A1999. Equal ends select one product code.
                If .HinCd1 <> "" Then
                    strSQL += " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then
                    strSQL += " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                End If
                ' TankaFl is always applied, so each query returns one price kind only.
                strSQL += " M.TANKA_FL = '" & FncSqlStr(.TankaFl) & "' AND "
                strSQL += " M.KAISYA_CD = '" & gstrKaiCd & "' "

                '並び順
                strSQL += "ORDER BY M.TOKSK_CD ASC, "
                ' Junjo 0 to 3 pick the secondary sort key after the customer code.
                Select Case .Junjo
                    Case 0  '商品コード順
                        strSQL += "HN.HIN_CD ASC "
                    Case 1  '商品名順
                        strSQL += "HN.HIN_KM ASC "
                    Case 2  '更新年月日順
                        ' Sorts on the registration date alias taken from the customer table.
                        strSQL += "TRK_YMD_Tok ASC "
                    Case 3  '商品区分1順
                        ' Product code breaks ties between products of the same classification
                        ' code.
                        strSQL += "HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC "
                End Select

            End With
            Return strSQL
        End If


        ' AllHin mode: every product of the company for one customer, whether or not a customer
        ' price row exists.
        strSQL = ""
        '全商品表示時

        strSQL += "SELECT * "
        strSQL += "FROM ("

        ' First branch: products with no customer price row for this customer and TankaFl, filled
        ' with placeholder customer values.
        strSQL += "("

        strSQL += "SELECT"
        ' The requested customer code and TankaFl are written as literals, so placeholder rows
        ' carry the same keys as real rows and can be inserted later with these values.
        strSQL += " '" & FncSqlStr(m_Joken.TokskCd) & "' AS TOKSK_CD, " '得意先コード
        strSQL += " '" & FncSqlStr(m_Joken.TankaFl) & "' AS TANKA_FL, " '単価区分
        ' Zero rate and prices mark a product that has no customer-specific price yet.
        strSQL += " 0 AS KAKE_RATE,"    '掛け率
        strSQL += " 0 AS URI_TNK_NUKI_Tok,"    '得意先別商品単価マスタの販売単価(税抜)
        strSQL += " 0 AS URI_TNK_KOMI_Tok,"    '得意先別商品単価マスタの販売単価(税込)
        ' A far-future registration date makes placeholder rows sort after real rows when Junjo is
        ' 2.
        strSQL += " '2999/12/31' AS TRK_YMD_Tok,"              '得意先別商品単価マスタの登録日
        strSQL += " '' AS MNT_YMD_Tok,"              '得意先別商品単価マスタの更新日
        strSQL += " '' AS INPMAN_Tok,"                '得意先別商品単価マスタのINPMAN
        ' CNTER -1 matches the Initialize default and the value FncLockMyRec treats as "do not
        ' compare".
        strSQL += " -1 AS CNTER_Tok,"                  '得意先別商品マスタのCNTER
        strSQL += " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, "  '得意先省略名
        strSQL += " IsNull(TK.TUKA_CD, '') AS TUKA_CD, "    '通貨コード
        strSQL += " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
        strSQL += " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
        '利用単価区分により参照する金額を変更する
        If m_Joken.TankaFl = "P" Then
            '原単価（旧・汎用単価とは違う）
            strSQL += " HN.HGEN_TNK_NUKI, "
            '標準単価
            strSQL += " HN.HURI_TNK_NUKI, "
            strSQL += " HN.HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_TNK1_NUKI, "
            strSQL += " HN.URI_TNK1_KOMI, "
            strSQL += " HN.URI_TNK2_NUKI, "
            strSQL += " HN.URI_TNK2_KOMI, "
            strSQL += " HN.URI_TNK3_NUKI, "
            strSQL += " HN.URI_TNK3_KOMI, "
            strSQL += " HN.URI_TNK4_NUKI, "
            strSQL += " HN.URI_TNK4_KOMI, "
        ElseIf m_Joken.TankaFl = "K" Then
            '自重
            '原単価（旧・汎用単価とは違う）
            strSQL += " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
            '標準単価
            strSQL += " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
            strSQL += " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_JUR_TNK1_NUKI AS URI_TNK1_NUKI, "
            strSQL += " HN.URI_JUR_TNK1_KOMI AS URI_TNK1_KOMI, "
            strSQL += " HN.URI_JUR_TNK2_NUKI AS URI_TNK2_NUKI, "
            strSQL += " HN.URI_JUR_TNK2_KOMI AS URI_TNK2_KOMI, "
            strSQL += " HN.URI_JUR_TNK3_NUKI AS URI_TNK3_NUKI, "
            strSQL += " HN.URI_JUR_TNK3_KOMI AS URI_TNK3_KOMI, "
            strSQL += " HN.URI_JUR_TNK4_NUKI AS URI_TNK4_NUKI, "
            strSQL += " HN.URI_JUR_TNK4_KOMI AS URI_TNK4_KOMI, "
        Else
            'ケース
            '標準単価
            strSQL += " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
            strSQL += " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_CASE_TNK1_NUKI AS URI_TNK1_NUKI, "
            strSQL += " HN.URI_CASE_TNK1_KOMI AS URI_TNK1_KOMI, "
            strSQL += " HN.URI_CASE_TNK2_NUKI AS URI_TNK2_NUKI, "
            strSQL += " HN.URI_CASE_TNK2_KOMI AS URI_TNK2_KOMI, "
            strSQL += " HN.URI_CASE_TNK3_NUKI AS URI_TNK3_NUKI, "
            strSQL += " HN.URI_CASE_TNK3_KOMI AS URI_TNK3_KOMI, "
            strSQL += " HN.URI_CASE_TNK4_NUKI AS URI_TNK4_NUKI, "
            strSQL += " HN.URI_CASE_TNK4_KOMI AS URI_TNK4_KOMI, "
        End If
        strSQL += " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, " '品区分１名称
        strSQL += " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "  '課税区分略名
        strSQL += " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "  '課税区分略名
        strSQL += "FROM"
        ' Driven by the product master, so a product appears even without a customer price row.
        strSQL += " M52_HIN AS HN "
        strSQL += " LEFT JOIN M32_TOKSK AS TK ON "
        ' The customer master is joined on the literal requested code, giving the same customer
        ' name and currency on every placeholder row.
        strSQL += " TK.TOKSK_CD = '" & FncSqlStr(m_Joken.TokskCd) & "' AND "
        strSQL += " TK.KAISYA_CD = '" & gstrKaiCd & "'"
        strSQL += " LEFT JOIN M51_HIN_BNR AS HNB ON "
        strSQL += " HNB.HIN_BNR_KBN = '1' AND "
        strSQL += " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
        strSQL += " HNB.KAISYA_CD = HN.KAISYA_CD "
        strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
        strSQL += " KZ_URI.KAZEI = HN.KAZEI_URICD "
        strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
        strSQL += " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
        strSQL += "WHERE"
        ' Excludes product codes that already have a row for this customer, TankaFl and company;
        ' the second branch supplies those, so the two branches do not repeat a product.
        strSQL += " HN.HIN_CD NOT IN ("

        strSQL += "SELECT"
        strSQL += " THM.HIN_CD "
        strSQL += "FROM"
        strSQL += " M54_TOKSK_HIN_TNK AS THM "
        strSQL += "WHERE"
        strSQL += " THM.TOKSK_CD = '" & FncSqlStr(m_Joken.TokskCd) & "' AND "
        strSQL += " THM.TANKA_FL = '" & FncSqlStr(m_Joken.TankaFl) & "' AND "
        strSQL += " THM.KAISYA_CD = '" & gstrKaiCd & "' "

        strSQL += " ) AND "

        With m_Joken
            ' The same inclusive product-code range is applied to both branches so the union stays
            ' within one range.
            If .HinCd1 <> "" Then
                strSQL += " HN.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
            End If
            If .HinCd2 <> "" Then
                strSQL += " HN.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
            End If
        End With
        strSQL += " HN.KAISYA_CD = '" & gstrKaiCd & "' "
        strSQL += ")"

        ' UNION also removes exact duplicate rows; the NOT IN above already keeps the branches
        ' apart by product code.
        strSQL += " UNION "

        strSQL += "("

        strSQL += "SELECT "
        ' Second branch: the real customer price rows, shaped exactly like the customer-only query
        ' so the union's columns line up.
        strSQL += " '" & FncSqlStr(m_Joken.TokskCd) & "' AS TOKSK_CD, " '得意先コード
        strSQL += " '" & FncSqlStr(m_Joken.TankaFl) & "' AS TANKA_FL, " '単価区分
        strSQL += " M.KAKE_RATE,"    '掛け率
        strSQL += " M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,"    '得意先別商品単価マスタの販売単価(税抜)
        strSQL += " M.URI_TNK_KOMI AS URI_TNK_KOMI_Tok,"    '得意先別商品単価マスタの販売単価(税込)
        strSQL += " M.TRK_YMD AS TRK_YMD_Tok,"              '得意先別商品単価マスタの登録日
        strSQL += " M.MNT_YMD AS MNT_YMD_Tok,"              '得意先別商品単価マスタの更新日
        strSQL += " M.INPMAN AS INPMAN_Tok,"                '得意先別商品単価マスタのINPMAN
        strSQL += " M.CNTER AS CNTER_Tok,"                  '得意先別商品マスタのCNTER
        strSQL += " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, "  '得意先省略名
        strSQL += " IsNull(TK.TUKA_CD, '') AS TUKA_CD, "    '通貨コード
        strSQL += " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
        strSQL += " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
        '利用単価区分により参照する金額を変更する
        If m_Joken.TankaFl = "P" Then
            '原単価（旧・汎用単価とは違う）
            strSQL += " HN.HGEN_TNK_NUKI, "
            '標準単価
            strSQL += " HN.HURI_TNK_NUKI, "
            strSQL += " HN.HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_TNK1_NUKI, "
            strSQL += " HN.URI_TNK1_KOMI, "
            strSQL += " HN.URI_TNK2_NUKI, "
            strSQL += " HN.URI_TNK2_KOMI, "
            strSQL += " HN.URI_TNK3_NUKI, "
            strSQL += " HN.URI_TNK3_KOMI, "
            strSQL += " HN.URI_TNK4_NUKI, "
            strSQL += " HN.URI_TNK4_KOMI, "
        ElseIf m_Joken.TankaFl = "K" Then
            '自重
            '原単価（旧・汎用単価とは違う）
            strSQL += " HN.HGEN_JUR_TNK_NUKI AS HGEN_TNK_NUKI, "
            '標準単価
            strSQL += " HN.HURI_JUR_TNK_NUKI AS HURI_TNK_NUKI, "
            strSQL += " HN.HURI_JUR_TNK_KOMI AS HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_JUR_TNK1_NUKI AS URI_TNK1_NUKI, "
            strSQL += " HN.URI_JUR_TNK1_KOMI AS URI_TNK1_KOMI, "
            strSQL += " HN.URI_JUR_TNK2_NUKI AS URI_TNK2_NUKI, "
            strSQL += " HN.URI_JUR_TNK2_KOMI AS URI_TNK2_KOMI, "
            strSQL += " HN.URI_JUR_TNK3_NUKI AS URI_TNK3_NUKI, "
            strSQL += " HN.URI_JUR_TNK3_KOMI AS URI_TNK3_KOMI, "
            strSQL += " HN.URI_JUR_TNK4_NUKI AS URI_TNK4_NUKI, "
            strSQL += " HN.URI_JUR_TNK4_KOMI AS URI_TNK4_KOMI, "
        Else
            'ケース
            '標準単価
            strSQL += " HN.HURI_CASE_TNK_NUKI AS HURI_TNK_NUKI, "
            strSQL += " HN.HURI_CASE_TNK_KOMI AS HURI_TNK_KOMI, "
            '販売単価１～４
            strSQL += " HN.URI_CASE_TNK1_NUKI AS URI_TNK1_NUKI, "
            strSQL += " HN.URI_CASE_TNK1_KOMI AS URI_TNK1_KOMI, "
            strSQL += " HN.URI_CASE_TNK2_NUKI AS URI_TNK2_NUKI, "
            strSQL += " HN.URI_CASE_TNK2_KOMI AS URI_TNK2_KOMI, "
            strSQL += " HN.URI_CASE_TNK3_NUKI AS URI_TNK3_NUKI, "
            strSQL += " HN.URI_CASE_TNK3_KOMI AS URI_TNK3_KOMI, "
            strSQL += " HN.URI_CASE_TNK4_NUKI AS URI_TNK4_NUKI, "
            strSQL += " HN.URI_CASE_TNK4_KOMI AS URI_TNK4_KOMI, "
        End If
        strSQL += " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, " '品区分１名称
        strSQL += " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "  '課税区分略名
        strSQL += " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "  '課税区分略名
        strSQL += "FROM "
        strSQL += " M54_TOKSK_HIN_TNK AS M "
        strSQL += " INNER JOIN M52_HIN AS HN ON "
        strSQL += " HN.HIN_CD = M.HIN_CD AND "
        strSQL += " HN.KAISYA_CD = M.KAISYA_CD "
        strSQL += " LEFT JOIN M32_TOKSK AS TK ON "
        strSQL += " TK.TOKSK_CD = M.TOKSK_CD AND "
        strSQL += " TK.KAISYA_CD = M.KAISYA_CD "
        strSQL += " LEFT JOIN M51_HIN_BNR AS HNB ON "
        strSQL += " HNB.HIN_BNR_KBN = '1' AND "
        strSQL += " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
        strSQL += " HNB.KAISYA_CD = HN.KAISYA_CD "
        strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
        strSQL += " KZ_URI.KAZEI = HN.KAZEI_URICD "
        strSQL += " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
        strSQL += " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
        With m_Joken
            strSQL += "WHERE "
            ' Unlike the customer-only query, the customer code is applied even when empty, so an
            ' empty TokskCd matches only rows stored with an empty code.
            strSQL += " M.TOKSK_CD = '" & FncSqlStr(.TokskCd) & "' AND "
            If .HinCd1 <> "" Then
                strSQL += " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
            End If
            If .HinCd2 <> "" Then
                strSQL += " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
            End If
            strSQL += " M.TANKA_FL = '" & FncSqlStr(.TankaFl) & "' AND "
            strSQL += " M.KAISYA_CD = '" & gstrKaiCd & "' "
        End With
        strSQL += ")"

        ' Wrapping the union as derived table AHN lets ORDER BY use the output column names
        ' without table prefixes.
        strSQL += ") AS AHN "

        '並び順
        strSQL += "ORDER BY TOKSK_CD ASC, "
        ' Same sort keys as the other mode, written against the derived table's column names.
        Select Case m_Joken.Junjo
            Case 0  '商品コード順
                strSQL += "HIN_CD ASC "
            Case 1  '商品名順
                strSQL += "HIN_KM ASC "
            Case 2  '更新年月日順
                strSQL += "TRK_YMD_Tok ASC "
            Case 3  '商品区分1順
                strSQL += "HIN_BNR_CD1 ASC, HIN_CD ASC "
        End Select

        Return strSQL

    End Function


    ''' <summary>
    ''' 一つの得意先別商品単価データを読み込み、gtypTokskHinTnkの構造体にデータをセットします。
    ''' </summary>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <returns>読み込みに成功した行数</returns>
    ''' <remarks></remarks>
    Public Function GetOneTokskTnk(ByVal PI_TokskCd As String, ByVal PI_HinCd As String, ByVal PI_TnkFl As String, ByRef PO_Data As gtypTokskTnk, ByRef PO_ErrMsg As String) As Integer

        ' Reads one price row by customer, product and TankaFl into PO_Data. Returns 0 on success,
        ' 15 for Inv with PO_Data at its Initialize defaults, and -255 on failure. It replaces
        ' m_Joken, leaving UseKakeRate True, AllHin False and Junjo 0 for later reads.
        Dim strSQL As String

        Dim dsData As DataSet = Nothing
        Dim intRcdCnt As Integer
        Dim Com01Err As Com01Def.Com01Err

        '初期化
        intRcdCnt = -255

        Try
            PO_ErrMsg = ""

            '検索条件を初期化
            m_Joken.Initialize()
            '検索条件を変更
            m_Joken.TokskCd = PI_TokskCd
            ' Setting both range ends to the same code turns the product range into an exact
            ' match.
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd
            m_Joken.TankaFl = PI_TnkFl

            '初期化
            PO_Data.Initialize()

            strSQL = ""
            strSQL = FncMakeSqlRead()

            '読み込み先領域取得
            dsData = New DataSet
            ' PO_Data was reset before the query, so every non-success path returns it holding
            ' default values.
            Com01Err = m_Com01.ExecuteAdapter(strSQL, dsData, "")

            If Com01Err < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If
            If Com01Err = Com01Def.Com01Err.Inv Then
                intRcdCnt = 15
                dsData.Dispose()
                dsData = Nothing
                Exit Try
            End If

            ' Only the first row is used. With PI_TokskCd empty the customer filter is dropped, so
            ' this is the row with the lowest customer code.
            Dim dtwData As DataRow = dsData.Tables(0).Rows(0)

            ' The rate from m_tokTKA_KAKE_RATE applies, because the Initialize call above sets
            ' UseKakeRate to True.
            Call SetToStruct(dtwData, PO_Data)

            dsData.Dispose()
            dsData = Nothing

            'Return
            intRcdCnt = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRcdCnt

    End Function


    ''' <summary>
    ''' 得意先別商品単価マスタへ行の挿入を行います。
    ''' </summary>
    ''' <param name="PI_AddStruct">挿入する行</param>
    ''' <returns>0:成功</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypTokskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Tracks whether this method itself began a transaction, so the Finally block rolls back
        ' only a transaction it owns.
        Dim blnTran As Boolean = False         'BeginTrans成功フラグ
        Dim strSQL As String

        Dim Com01Err As Com01Def.Com01Err

        '初期化
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクション
            If PI_CanCommit Then
                ' With PI_CanCommit False no transaction is started or ended here; the INSERT runs
                ' in whatever context the caller has on m_Com01, and the caller must roll back on
                ' failure.
                Com01Err = m_Com01.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTran = True  'BeginTransに成功
            End If

            strSQL = ""
            ' CNTER is not in the column list, so a new row's counter comes from the table
            ' definition.
            strSQL = "INSERT INTO M54_TOKSK_HIN_TNK ("
            strSQL += " KAISYA_CD, "
            strSQL += " TOKSK_CD, "
            strSQL += " HIN_CD, "
            strSQL += " TANKA_FL, "
            strSQL += " KAKE_RATE, "
            strSQL += " URI_TNK_NUKI, "
            strSQL += " URI_TNK_KOMI, "
            strSQL += " TRK_YMD,"
            strSQL += " MNT_YMD,"
            strSQL += " INPMAN "
            strSQL += ") VALUES ("
            ' The company code comes from the global session value, not from PI_AddStruct.
            strSQL += "'" & gstrKaiCd & "', "                     '会社コード
            strSQL += "'" & FncSqlStr(PI_AddStruct.TOKSK_CD) & "', "         '得意先コード
            strSQL += "'" & FncSqlStr(PI_AddStruct.HIN_CD) & "', "           '商品コード
            strSQL += "'" & FncSqlStr(PI_AddStruct.TANKA_FL) & "', "         '単価区分
            ' Numeric fields are concatenated as text without quotes.
            strSQL += PI_AddStruct.KAKE_RATE & ", "       '掛け率
            strSQL += PI_AddStruct.URI_TNK_NUKI & ", "    '販売単価(税抜)
            strSQL += PI_AddStruct.URI_TNK_KOMI & ", "    '販売単価(税込)
            '登録年月日
            strSQL += "'" & gcnnMain.GetSvrTime(False) & "',"
            '更新年月日
            strSQL += "'" & gcnnMain.GetSvrTime(False) & "',"
            ' Registration and update dates above are both taken from server time, so a new row
            ' starts with equal values unless the two calls straddle a clock tick.
            strSQL += "'" & FncSqlStr(PI_AddStruct.INPMAN) & "' "             'INPMAN
            strSQL += ") "

            '登録実行
            Com01Err = m_Com01.RunSql(strSQL, 0)

            ' Result codes: -100 for a duplicate key, -115 for a lock conflict, -255 for other
            ' failures, 0 for success. -100 matches the code FncLockMyRec uses for a concurrent
            ' change.
            If Com01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、単価区分[" & PI_AddStruct.TANKA_FL & "])"
                intRet = -100
                Exit Try

            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、単価区分[" & PI_AddStruct.TANKA_FL & "])"
                intRet = -115
                Exit Try

            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                ' Any other non-Ok result keeps intRet at -255.
                PO_ErrMsg = "得意先商品単価マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "]、単価区分[" & PI_AddStruct.TANKA_FL & "])"
                Exit Try
            End If

            'Commit
            If PI_CanCommit Then
                ' blnTran is cleared once the commit has run, so the Finally block cannot roll
                ' back a committed insert.
                m_Com01.Commit()
                blnTran = False
            End If

            'Return
            intRet = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name

        Finally

            ' Rolls back only when this call began the transaction and did not reach success,
            ' including after an exception.
            If intRet <> 0 And PI_CanCommit And blnTran Then
                '異常の場合ロールバック
                m_Com01.RollBack()
                blnTran = False
            End If

        End Try

        ' 0 means the row was inserted, and committed as well when PI_CanCommit was True.
        Return intRet

    End Function

    ''' <summary>
    ''' 得意先別商品単価マスタを更新します。
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新を行う行</param>
    ''' <param name="PI_CanCommit">コミットか否か</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTokskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Optimistic update keyed by customer, product, TankaFl and company. It locks the row,
        ' checks that CNTER still equals the value read earlier, then writes and increments CNTER.
        ' Returns 0, the FncLockMyRec code, -115 on a lock conflict, or -255.
        Dim blnTran As Boolean = False         'BeginTrans成功フラグ
        Dim strSQL As String

        Dim Com01Err As Com01Def.Com01Err

        Dim intRecordCnt As Integer
        Dim intRet As Integer
        Dim intRetNo As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクション
            If PI_CanCommit Then
                Com01Err = m_Com01.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTran = True  'BeginTransに成功
            End If

            '更新対象レコードのLOCKとレコードの存在チェック
            intRet = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' Passing the structure's CNTER makes the lock fail with -100 when another process
            ' updated the row since it was read. A CNTER of -1 (defaults or AllHin placeholders)
            ' skips that check. PO_ErrMsg already holds the lock method's message.
            If intRet <> 0 Then
                '他の端末にてLock中 /更新対象のレコードが存在しない /更新時にCNTERが違う場合
                intRetNo = intRet
                Exit Try
            End If

            strSQL = ""
            ' Only the rate, customer prices, update date, INPMAN and counter change; the key
            ' columns are used solely in WHERE.
            strSQL = "UPDATE M54_TOKSK_HIN_TNK SET "
            strSQL += " KAKE_RATE = " & PI_UpdStruct.KAKE_RATE & ", "       '掛け率
            strSQL += " URI_TNK_NUKI = " & PI_UpdStruct.URI_TNK_NUKI & ", " '販売単価(税抜)
            strSQL += " URI_TNK_KOMI = " & PI_UpdStruct.URI_TNK_KOMI & ", " '販売単価(税込)
            strSQL += " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL += " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Incrementing in SQL makes the change visible to any other holder of the old CNTER.
            ' For example, two editors read 4; the first update stores 5, and the second editor's
            ' lock then sees 5 against 4 and returns -100.
            strSQL += " CNTER = (CNTER + 1) "
            strSQL += "WHERE "
            strSQL += " TOKSK_CD = '" & FncSqlStr(PI_UpdStruct.TOKSK_CD) & "' AND "
            strSQL += " HIN_CD = '" & FncSqlStr(PI_UpdStruct.HIN_CD) & "' AND "
            strSQL += " TANKA_FL = '" & FncSqlStr(PI_UpdStruct.TANKA_FL) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            ' intRecordCnt receives the number of affected rows, checked below.
            Com01Err = m_Com01.RunSql(strSQL, intRecordCnt)

            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、単価区分[" & PI_UpdStruct.TANKA_FL & "])"
                intRetNo = -115
                Exit Try

            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、単価区分[" & PI_UpdStruct.TANKA_FL & "])"
                Exit Try
            End If
            ' Anything other than exactly one affected row is treated as failure with -255, which
            ' also triggers the rollback below.
            If intRecordCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "]、単価区分[" & PI_UpdStruct.TANKA_FL & "])"
                Exit Try
            End If

            'データベースへアクセス(データ更新)
            If PI_CanCommit Then
                ' Committing releases the UPDLOCK taken by FncLockMyRec, which SQL Server holds
                ' until the surrounding transaction ends.
                m_Com01.Commit()
                blnTran = False
            End If

            'Return
            intRetNo = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name

        Finally
            ' Same ownership rule as the insert: only a transaction begun here is rolled back.
            If intRetNo <> 0 And PI_CanCommit And blnTran Then
                '異常の場合ロールバック
                m_Com01.RollBack()
                blnTran = False
            End If
        End Try

        ' 0 means exactly one row was updated.
        Return intRetNo

    End Function

    ''' <summary>
    ''' 得意先別商品単価マスタの行を削除します。
    ''' </summary>
    ''' <param name="PI_DelStruct">削除する行</param>
    ''' <param name="PI_CanCommit">コミットするか否か</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByRef PI_DelStruct As gtypTokskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Deletes one row by customer, product, TankaFl and company after confirming it exists and
        ' taking an update lock. Returns 0, -150 if the row is already gone, -115 on a lock
        ' conflict, or -255.
        Dim blnTran As Boolean = False         'BeginTrans成功フラグ
        Dim strSQL As String

        Dim Com01Err As Com01Def.Com01Err

        Dim intRet As Integer
        Dim intRetNo As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクション
            If PI_CanCommit Then
                Com01Err = m_Com01.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTran = True  'BeginTransに成功
            End If

            '更新対象レコードのLOCKとレコードの存在チェック
            intRet = FncLockMyRec(PI_DelStruct, PO_ErrMsg, -1)
            ' -1 skips the CNTER comparison, so a delete succeeds even if the row changed after it
            ' was read; only existence and the lock are checked.
            If intRet <> 0 Then
                '他の端末にてLock中 /更新対象のレコードが存在しない /更新時にCNTERが違う場合
                intRetNo = intRet
                Exit Try
            End If

            strSQL = ""
            strSQL = "DELETE FROM M54_TOKSK_HIN_TNK "
            strSQL += "WHERE "
            strSQL += " TOKSK_CD = '" & FncSqlStr(PI_DelStruct.TOKSK_CD) & "' AND "
            strSQL += " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "
            strSQL += " TANKA_FL = '" & FncSqlStr(PI_DelStruct.TANKA_FL) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            ' No affected-row count is requested; FncLockMyRec has already confirmed the row
            ' exists within this transaction.
            Com01Err = m_Com01.RunSql(strSQL, 0)

            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "]、単価区分[" & PI_DelStruct.TANKA_FL & "])"
                intRetNo = -115
                Exit Try

            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                ' Failure messages reuse the update wording; the result is -255.
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "]、単価区分[" & PI_DelStruct.TANKA_FL & "])"
                Exit Try
            End If

            'データベースへアクセス(データ更新)
            If PI_CanCommit Then
                m_Com01.Commit()
                blnTran = False
            End If

            'Return
            intRetNo = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name

        Finally
            If intRetNo <> 0 And PI_CanCommit And blnTran Then
                '異常の場合ロールバック
                m_Com01.RollBack()
                blnTran = False
            End If
        End Try

        ' 0 means the DELETE ran, and was committed when PI_CanCommit was True.
        Return intRetNo

    End Function

    ''' <summary>
    ''' 得意先別商品単価マスタのLOCK処理を行います。
    ''' </summary>
    ''' <param name="PI_Tnk">LOCK対象の行</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_OldCnter">更新前のCNTER</param>
    ''' <returns>0:成功　負数:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Tnk As gtypTokskTnk,
                                 ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Returns 0 after locking an existing row whose CNTER matches PI_OldCnter, or any row when
        ' it is -1. Returns -100 for a CNTER mismatch, -150 when no row exists, and -255 for a
        ' lock conflict or any other error. The lock lasts only as long as the caller's
        ' transaction.
        Dim strSQL As String

        Dim dsData As DataSet = Nothing
        Dim Com01Err As Com01Def.Com01Err

        '初期化
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' UPDLOCK keeps other transactions from taking the same row for update until this
            ' transaction ends, so the check and the following write cannot be interleaved with
            ' another writer.
            strSQL = "SELECT CNTER FROM M54_TOKSK_HIN_TNK WITH (UPDLOCK) "
            strSQL += "WHERE "
            strSQL += " TOKSK_CD = '" & FncSqlStr(PI_Tnk.TOKSK_CD) & "' AND "
            strSQL += " HIN_CD = '" & FncSqlStr(PI_Tnk.HIN_CD) & "' AND "
            strSQL += " TANKA_FL = '" & FncSqlStr(PI_Tnk.TANKA_FL) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            '読み込み先領域取得
            dsData = New DataSet
            Com01Err = m_Com01.ExecuteAdapter(strSQL, dsData, "")

            ' A lock conflict here keeps intRet at -255 and sets a message, unlike the -115 the
            ' write methods return for a lock error on their own statements.
            If Com01Err = Com01Def.Com01Err.LockErr Then
                'Lock中
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、単価区分[" & PI_Tnk.TANKA_FL & "])"
                Exit Try
            ElseIf Com01Err = Com01Def.Com01Err.Ok Then
                'Lock処理成功

                If PI_OldCnter = -1 OrElse CInt(dsData.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                    '正常終了
                Else
                    'CNTERが前回データ取得時と異なる
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    ' Example: the caller read CNTER 4, another process updated it to 5; 5 differs
                    ' from 4, so -100 is returned and the caller's transaction is rolled back.
                    PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、単価区分[" & PI_Tnk.TANKA_FL & "])"
                    intRet = -100
                    Exit Try
                End If

            ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                '取得データなし
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                ' Inv means the key matched no row, which is reported as deleted by someone else
                ' with -150.
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、単価区分[" & PI_Tnk.TANKA_FL & "])"
                intRet = -150
                Exit Try
            Else
                'ERROR
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "]、単価区分[" & PI_Tnk.TANKA_FL & "])"
                Exit Try
            End If

            'Return
            dsData.Dispose()
            ' Cleared so the Finally block does not dispose the same DataSet a second time.
            dsData = Nothing
            intRet = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name

        Finally

            ' Disposal errors are ignored so they cannot override the result or the message
            ' already set.
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' 検索条件を格納するための構造体です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSearch

        ''' <summary>
        ''' An empty value means all customers in the customer-only query, but it is used as a
        ''' literal in AllHin mode.
        ''' </summary>
        Dim TokskCd As String   '得意先コード
        ''' <summary>
        ''' Lower bound of an inclusive string range; empty means no lower bound.
        ''' </summary>
        Dim HinCd1 As String    '商品コード1
        ''' <summary>
        ''' Upper bound of the same range; empty means no upper bound.
        ''' </summary>
        Dim HinCd2 As String    '商品コード2
        ''' <summary>
        ''' "P" and "K" select their own price columns; any other value falls through to the case
        ''' columns.
        ''' </summary>
        Dim TankaFl As String   '単価区分
        ''' <summary>
        ''' True switches FncMakeSqlRead to the union with placeholder rows for products that have
        ''' no customer price.
        ''' </summary>
        Dim AllHin As Boolean   '全商品表示
        ''' <summary>
        ''' False makes SetToStruct use a rate of 100, leaving master prices unscaled.
        ''' </summary>
        Dim UseKakeRate As Boolean  '得意先掛け率を採用 2020/10/19追加
        Dim HinSiyoKbn As MstDef.defFindSiyoKbn     '商品使用区分
        ''' <summary>
        ''' 0 product code, 1 product sort name, 2 registration date, 3 classification code then
        ''' product code.
        ''' </summary>
        Dim Junjo As Integer    '並び順


        ''' <summary>
        ''' 構造体を初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Strings start empty, not Nothing, so the filter checks and quoting in FncMakeSqlRead
            ' see the no-filter state.
            TokskCd = ""
            HinCd1 = ""
            HinCd2 = ""
            ' The default price kind is "P", the plain price columns.
            TankaFl = "P"
            AllHin = False
            ' The default applies the customer rate; GetOneTokskTnk relies on this after calling
            ' Initialize.
            UseKakeRate = True         '2020/10/19追加
            HinSiyoKbn = MstDef.defFindSiyoKbn.All
            Junjo = 0

        End Sub

    End Structure

    ''' <summary>
    ''' One customer price row as read or written by this class. The key is customer, product and
    ''' TankaFl within the company. The stored fields are the rate, the customer prices, the dates,
    ''' INPMAN and CNTER. The remaining fields are joined names and the prices derived by
    ''' SetToStruct. CNTER carries the version used for the update check.
    ''' </summary>
    Public Structure gtypTokskTnk

        Dim TOKSK_CD As String   '得意先コード
        Dim HIN_CD As String     '商品コード
        Dim TANKA_FL As String   '単価区分
        ''' <summary>
        ''' Stored percentage from the customer table; 0 on AllHin placeholder rows. SetToStruct
        ''' scales prices with m_tokTKA_KAKE_RATE, not with this field.
        ''' </summary>
        Dim KAKE_RATE As Integer      '掛け率
        ''' <summary>
        ''' Customer-specific prices written by FncInsert and FncUpdate; read from the _Tok aliases.
        ''' </summary>
        Dim URI_TNK_NUKI As Decimal     '販売単価(税抜)
        Dim URI_TNK_KOMI As Decimal     '販売単価(税込)
        Dim TOKSK_RM As String   '得意先省略名
        Dim TUKA_CD As String    '通貨コード
        Dim HIN_RM As String     '商品省略名
        Dim HIN_NM2 As String     '商品名2
        Dim TANI_NM As String    '単位名称

        '単価系列（「！！！！！！！！！！！！！！！！！！！！」参照）
        Dim HURI_TNK_NUKI As Decimal      '請求単価（税抜）
        ''' <summary>
        ''' The four prices below are derived on read from the product master (rate applied,
        ''' rounded) and are never written back by FncInsert or FncUpdate.
        ''' </summary>
        Dim HURI_TNK_KOMI As Decimal      '請求単価（税込）
        Dim HANB_TNK_NUKI As Decimal      '販売単価（税抜）
        Dim HANB_TNK_KOMI As Decimal      '販売単価（税込）

        Dim KAZEI_URICD As String         '課税区分・売上（コード値）
        Dim KAZEI_SIRCD As String         '課税区分・仕入（コード値）

        Dim HIN_BNR_NM1 As String '品区分１名称

        Dim KAZEI_URIRM As String '課税区分略名・売上（表示文字列）
        Dim KAZEI_SIRRM As String '課税区分略名・仕入（表示文字列）

        Dim TRK_YMD As String '登録年月日
        Dim MNT_YMD As String '更新年月日
        Dim INPMAN As String  'INPMAN
        ''' <summary>
        ''' Must hold the value read from the database for FncUpdate's concurrency check; -1
        ''' disables the check.
        ''' </summary>
        Dim CNTER As Integer  '共通カウンタ

        Dim KousinSiji As MstDef.defKousin   '更新指示

        ''' <summary>
        ''' 構造体を初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            TOKSK_CD = ""
            HIN_CD = ""
            KAKE_RATE = 0                    '掛け率
            ' Matches the default price kind of the search conditions.
            TANKA_FL = "P"
            URI_TNK_NUKI = 0
            URI_TNK_KOMI = 0
            TOKSK_RM = ""
            TUKA_CD = ""
            HIN_RM = ""
            HIN_NM2 = ""
            TANI_NM = ""
            '▼（「！！！！！！！！！！！！！！！！！！！！」参照）
            HURI_TNK_NUKI = 0
            HURI_TNK_KOMI = 0
            HANB_TNK_NUKI = 0
            HANB_TNK_KOMI = 0
            '▲（「！！！！！！！！！！！！！！！！！！！！」参照）
            KAZEI_URICD = ""
            KAZEI_SIRCD = ""
            HIN_BNR_NM1 = ""
            KAZEI_URIRM = ""
            KAZEI_SIRRM = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 is the "unknown version" value that FncLockMyRec skips comparing.
            CNTER = -1                            '共通カウンタ
            KousinSiji = MstDef.defKousin.Skip

        End Sub

    End Structure
End Class
