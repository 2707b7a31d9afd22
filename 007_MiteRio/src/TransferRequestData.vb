' Loads the data used to build FB transfer requests. GetData runs the query from
' MakeSqlGetHiki_New and keeps the result in m_dtHiki. Read_M24_KOZA and Read_M02_KAISYA load the
' account and company masters for gstrKaiCd into AccountTable and CompanyTable. The query reads
' its date from m_Joken.CollectionDateOpen, so that field must be set before GetData is called.
' Each loader returns 0 on success or -255 on failure, with the reason in its error-message
' argument; caught exceptions become a message naming the method.
Imports System.Text

Module TransferRequestData

    '----------------------------------------------------------------------------------------------
    '   変数定義
    '----------------------------------------------------------------------------------------------
    Public m_dtHiki As DataTable               '振替依頼ﾃﾞｰﾀ
    ''' <summary>
    ''' Rows of M24_KOZA for the current company; replaced only when Read_M24_KOZA succeeds.
    ''' </summary>
    Public AccountTable As DataTable         '口座マスタのデータを入れておくテーブル
    ''' <summary>
    ''' Rows of M02_KAISYA for the current company; replaced only when Read_M02_KAISYA succeeds.
    ''' </summary>
    Public CompanyTable As DataTable         '会社マスタのデータを入れておくテーブル

    '----------------------------------------------------------------------------------------------
    '　機能：FBデータを作るためにデータを取得する
    '  引数：PO_ds     : (O) 取得データ
    '        PO_ErrMsg : (O) エラーメッセージ
    '  戻値：0      : 正常
    '      ：0<     : エラー
    '----------------------------------------------------------------------------------------------
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        ' Stays -255 unless every step succeeds; failure paths leave through Exit Try with
        ' PO_ErrMsg already set.
        Dim RetValue As Integer = -255

        Try
            '初期化
            PO_ErrMsg = ""

            '-------------------------------------------------------------
            '   A.振替依頼データを得る
            '-------------------------------------------------------------
            If gcnnMain.ExecuteAdapter(MakeSqlGetHiki_New, PO_ds, "hyoji") < 0 Then
                PO_ErrMsg = "振替依頼データの読み込みに失敗しました"
                Exit Try
            End If
            ' m_dtHiki points at the same DataTable object the caller receives in PO_ds, so
            ' changes made through either are seen by both.
            m_dtHiki = PO_ds.Tables("hyoji")

            RetValue = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this method, so the message names GetData and its declaring module.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        GetData = RetValue

    End Function

    '----------------------------------------------------------------------------------------------
    '　機能：振替依頼データを取得するＳＱＬ文を作る
    '	引数：なし
    '  戻値：SQL文
    '----------------------------------------------------------------------------------------------
    Public Function MakeSqlGetHiki_New() As String
        ' Builds one row per customer with auto-debit collections due on the chosen date. The
        ' inner TK set keeps customers of gstrKaiCd with JIDO_HIKI_YOUHI = 1, OYA_FL = 1 and a
        ' first collection-method line whose KAISYU_SYU_FL_1 is 5. A then sums their R13 scheduled
        ' amounts of type 5 on that date.
        Dim SQL As New StringBuilder

        SQL.Length = 0
        SQL.AppendLine("SELECT ")
        SQL.AppendLine(" A.TOKSK_CD, ")
        ' HIKI_DATA_NO, HIKI_YMD and OUT_ON are fixed starting values. KAISYU_KIN and HIKI_KIN
        ' both begin as the summed amount; for example, R13 rows of 3000 and 2000 give 5000 in
        ' each.
        SQL.AppendLine(" 0 AS HIKI_DATA_NO, ")
        SQL.AppendLine(" A.KIN AS KAISYU_KIN, ")
        SQL.AppendLine(" A.KIN AS HIKI_KIN, ")
        SQL.AppendLine(" '' AS HIKI_YMD, ")
        SQL.AppendLine(" 1 AS OUT_ON, ")
        ' M02 is joined on company code only, so every row carries the company's own KOZA_CD, or
        ' '' when no company row matches.
        SQL.AppendLine(" IsNull(M02.KOZA_CD, '') AS KOZA_CD, ")
        SQL.AppendLine(" M32_2.TOKSK_NM1, ")
        SQL.AppendLine(" M32_2.TOKSK_NM2, ")
        '自動引落口座を優先
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_BANK_NM ELSE IsNull(M24.BANK_KM, '') END ) AS JIDO_BANK_NM, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_BANK_CD ELSE IsNull(M24.BANK_CD, '') END ) AS JIDO_BANK_CD, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_SITEN_NM ELSE IsNull(M24.SITEN_KM, '') END ) AS JIDO_SITEN_NM, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_SITEN_CD ELSE IsNull(M24.SITEN_CD, '') END ) AS JIDO_SITEN_CD, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_KOZA_SYU ELSE IsNull(M24.KOZA_SYU, 1) END ) AS JIDO_KOZA_SYU, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_KOZA_NO ELSE IsNull(M24.KOZA_NO, '') END ) AS JIDO_KOZA_NO, ")
        SQL.AppendLine(" (CASE M32_2.JIDO_HIKI_KOZA_FL WHEN 1 THEN M32_2.JIDO_MEIGI ELSE IsNull(M24.KANAMEIGI, '') END ) AS JIDO_MEIGI ")

        SQL.AppendLine("FROM  ")

        SQL.AppendLine("/* A ======================== start */   ")
        SQL.AppendLine("(  ")
        SQL.AppendLine("SELECT ")
        SQL.AppendLine(" TK.TOKSK_CD, ")
        ' IsNull turns an unmatched R13 row into 0, so a customer with no scheduled collection
        ' sums to 0 rather than NULL.
        SQL.AppendLine(" SUM(IsNull(R13.KAISYU_KIN, 0)) AS KIN ")
        SQL.AppendLine("FROM ")
        SQL.AppendLine("")
        SQL.AppendLine("   /* TK ======================== start */ ")
        SQL.AppendLine("   /* 得意先マスタ＋回収方法マスタ */ ")
        SQL.AppendLine(" ( ")
        SQL.AppendLine("  SELECT  ")
        SQL.AppendLine("   M32.TOKSK_CD  ")
        SQL.AppendLine("  FROM ")
        SQL.AppendLine("")
        SQL.AppendLine("   /* 得意先マスタ */ ")
        SQL.AppendLine("   M32_TOKSK AS M32  ")
        SQL.AppendLine("")
        SQL.AppendLine("   /* 回収方法マスタ １行目のみ取得 */ ")
        SQL.AppendLine("   LEFT JOIN M23_KAISYU AS M23 ON ")
        SQL.AppendLine("    M23.LINE_NO = 1 ")
        SQL.AppendLine("    AND M23.KAISYU_CD = M32.KAISYU_CD1 ")
        SQL.AppendLine("    AND M23.KAISYA_CD = '" & gstrKaiCd & "'")
        SQL.AppendLine("  WHERE ")
        SQL.AppendLine("   M32.JIDO_HIKI_YOUHI = 1  ")
        SQL.AppendLine("   AND M32.OYA_FL = " & 1 & " ")
        ' Although M23 is LEFT JOINed, this test on its column drops customers that have no
        ' matching first collection-method line.
        SQL.AppendLine("   AND M23.KAISYU_SYU_FL_1 = " & 5 & "  ")
        SQL.AppendLine("   AND M32.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" ) AS TK  ")
        SQL.AppendLine("   /* TK ======================== end */ ")
        SQL.AppendLine("")
        SQL.AppendLine(" /* 回収予定データ　TKと結合*/")
        SQL.AppendLine("LEFT JOIN R13_KAISYU_YOTEI AS R13 ON  ")
        ' The date is compared as text; it passes through ToSqlLiteralText so a quote inside it
        ' cannot end the literal.
        SQL.AppendLine("  R13.KAISYU_YMD = '" & ToSqlLiteralText(m_Joken.CollectionDateOpen) & "' ")
        SQL.AppendLine("  AND R13.KAISYU_SYU_FL = " & 5 & " ")
        SQL.AppendLine("  AND R13.SEQSK_CD = TK.TOKSK_CD ")
        SQL.AppendLine("  AND R13.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine("")
        SQL.AppendLine("GROUP BY TOKSK_CD  ")
        SQL.AppendLine(") AS A  ")
        SQL.AppendLine("/* A ======================== end */   ")
        SQL.AppendLine("")
        SQL.AppendLine("")
        SQL.AppendLine(" /* 得意先マスタ　自動引落銀行ｺｰﾄﾞなど取得用　*/")
        SQL.AppendLine("LEFT JOIN M32_TOKSK AS M32_2 ON  ")
        SQL.AppendLine("  M32_2.TOKSK_CD = A.TOKSK_CD     ")
        SQL.AppendLine("  AND M32_2.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine("")
        SQL.AppendLine(" /* 口座マスタ　自動引落銀行ｺｰﾄﾞなど取得用　*/")
        SQL.AppendLine("LEFT JOIN M24_KOZA AS M24 ON  ")
        SQL.AppendLine("  M24.KOZA_CD = M32_2.KOZA_CD     ")
        SQL.AppendLine("  AND M24.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine("")
        SQL.AppendLine(" /* 会社マスタ　振替依頼口座取得用　*/")
        SQL.AppendLine("LEFT JOIN M02_KAISYA AS M02 ON  ")
        SQL.AppendLine("  M02.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine("")
        SQL.AppendLine("WHERE  ")
        ' Customers whose total is 0 or negative are removed here, so only positive amounts reach
        ' the result.
        SQL.AppendLine(" A.KIN > 0  ")
        SQL.AppendLine("ORDER BY  A.TOKSK_CD")

        Return SQL.ToString

    End Function

    '----------------------------------------------------------------------------------------------
    '　機能：文字列リテラルに埋め込む値の単一引用符を二重化する
    '  引数：value : 値
    '  戻値：変換後の文字列
    '----------------------------------------------------------------------------------------------
    Private Function ToSqlLiteralText(ByVal value As String) As String
        ' Nothing becomes an empty string; otherwise each quote is doubled, for example O'Brien
        ' becomes O''Brien.
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    '----------------------------------------------------------------------------------------------
    '  機能：口座マスタを読み込む
    '  引数：PO_ErrMsg   : (O) エラーメッセージ
    '  戻値：0      : 正常
    '      ：0<     : エラー
    '----------------------------------------------------------------------------------------------
    Public Function Read_M24_KOZA(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        Dim ret As Com01Def.Com01Err
        Dim RetValue As Integer = -255
        Dim ds As DataSet = Nothing

        Try
            '初期化
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT * FROM M24_KOZA ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet
            ret = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "koza")

            ' A negative result is a read failure. Com01Err.Inv is tested only after that, so it
            ' applies only to non-negative results and reports an empty master. On either path
            ' AccountTable keeps its previous value.
            If ret < 0 Then
                '口座マスタの読み込みに失敗しました
                PO_ErrMsg = "口座マスタの読み込みに失敗しました"
                Exit Try

            ElseIf ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "口座マスタに登録済みデータがありません"
                Exit Try

            End If
            ' AccountTable keeps its reference to the table even though the Finally block disposes
            ' the DataSet that held it.
            AccountTable = ds.Tables("koza")


            RetValue = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors while disposing are swallowed, so they cannot replace the result or message
            ' already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Read_M24_KOZA = RetValue
    End Function

    '----------------------------------------------------------------------------------------------
    '  機能：会社マスタを読み込む
    '  引数：PO_ErrMsg   : (O) エラーメッセージ
    '  戻値：0      : 正常
    '      ：0<     : エラー
    '----------------------------------------------------------------------------------------------
    Public Function Read_M02_KAISYA(ByRef PO_ErrMsg As String) As Integer
        ' Loads every M02_KAISYA row for gstrKaiCd into CompanyTable, filtering on company code
        ' alone.
        Dim SQL As New StringBuilder
        Dim ret As Com01Def.Com01Err
        Dim RetValue As Integer = -255
        Dim ds As DataSet = Nothing

        Try
            '初期化
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT * FROM M02_KAISYA ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet
            ret = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "kaisya")

            ' Same result handling as Read_M24_KOZA: a negative result is a read failure and
            ' Com01Err.Inv is an empty master. On either path CompanyTable keeps its previous
            ' value.
            If ret < 0 Then
                '会社マスタの読み込みに失敗しました
                PO_ErrMsg = "会社マスタの読み込みに失敗しました"
                Exit Try

            ElseIf ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "会社マスタに登録済みデータがありません"
                Exit Try

            End If
            '取得される会社のデータは 1件のみ
            CompanyTable = ds.Tables("kaisya")


            RetValue = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Read_M02_KAISYA = RetValue
    End Function

    '----------------------------------------------------------------------------------------------
    '　機能：FB画面　条件格納
    '----------------------------------------------------------------------------------------------
    Public Structure Joken

        ''' <summary>
        ''' Only CollectionDateOpen is read by the query shown here, where it is compared as text
        ''' with R13.KAISYU_YMD.
        ''' </summary>
        Public CollectionDate As String                  '回収日付
        Public CollectionDateOpen As String              '回収日付（回収予定データ検索用）

        '----------------------------------------------------------------------------------------------
        '　機能：FB画面　条件配列の初期化
        '  引数：なし
        '  戻値：なし
        '----------------------------------------------------------------------------------------------
        Public Sub Initialize()
            ' Resets both dates to empty strings. A Joken used without this call has both fields
            ' Nothing, which ToSqlLiteralText also turns into an empty string.
            CollectionDate = ""
            CollectionDateOpen = ""

        End Sub

    End Structure


End Module
