''' <summary>
''' Reads and maintains currency-specific unit prices in M67_TUKA_TNK, joined to the product table
''' M52_HIN, through the Com01 instance handed to the constructor. Every read builds its SELECT from
''' the public m_Joken search conditions via FncMakeSqlRead, so m_Joken must be filled (normally
''' through its Initialize) before GetTukaTnk is called, and GetOneTukaTnk overwrites it. Rows are
''' either copied into gtypTukaTnk structures by SetToStruct or left in a DataSet the caller
''' supplies. FncUpdate and FncDelete first call FncLockMyRec to take an update lock on the key row,
''' and FncUpdate also compares CNTER, which each update increments, to detect changes made since
''' the row was read. Each read and write function returns 0 on success and a nonzero code
''' otherwise, usually with a message in PO_ErrMsg.
''' </summary>
Public Class CLS_M67_TukaTnk

    Private Const C_CLASS_NAME As String = "CLS_M67_001"

#Region " メンバー変数の定義 "

    '********************************************************************************
    '*  [機能]  メンバー変数の定義
    '********************************************************************************

    Public m_Com01 As Com01
    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead. Its string fields start as Nothing, and
    ''' FncMakeSqlRead calls Trim on them, so a caller must run m_Joken.Initialize (or set every
    ''' string field) before reading; otherwise the read fails inside the Try and returns -255. The
    ''' constructor does not initialize it.
    ''' </summary>
    Public m_Joken As gtypSearch

#End Region

#Region " コンストラクター/デストラクター "

    '********************************************************************************
    '*  [機能]  コンストラクター
    '*  [引数]  PI_Com01 ：クラスCom01インスタンス
    '********************************************************************************
    Public Sub New(ByRef PI_Com01 As Com01)

        ' A Nothing Com01 is rejected at once, because every database call in this class goes
        ' through m_Com01.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M67_001初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

    End Sub

#End Region

#Region " ●通貨別単価マスタ読み込み(構造体版) "

    '********************************************************************************
    '*  [機能]  通貨別単価マスタを読み込みます
    '*  [引数]  PO_DataList     ：読み込んだ通貨別単価データを格納するリスト
    '*          PO_ErrMsg       ：エラーメッセージ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function GetTukaTnk(ByRef PO_DataList As List(Of gtypTukaTnk), _
                               ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".GetTukaTnk"

        Dim udtErr As Com01Def.Com01Err
        Dim sSql As String
        Dim utypData As gtypTukaTnk = Nothing
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing list returns -255 before any query runs.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "通貨別単価データを設定するリストがNothingです"
                Exit Try
            End If

            ' With tukaCd_Hissu set, a blank TukaCd is rejected here, because FncMakeSqlRead would
            ' otherwise select an empty string as every row's TUKA_CD.
            With m_Joken
                If .tukaCd_Hissu Then
                    If .TukaCd.Trim() = "" Then
                        PO_ErrMsg = "通貨コードを指定してください"
                        Exit Try
                    End If
                End If
            End With

            ' The list is cleared only after the argument checks pass, so on those failures the
            ' caller's list is unchanged; if a later row conversion throws, the list may be partly
            ' filled.
            Call PO_DataList.Clear()

            '国内単価マスタ読み込み
            sSql = ""
            sSql = FncMakeSqlRead()

            Ds = New DataSet
            udtErr = m_Com01.ExecuteAdapter(sSql, Ds, "")

            ' Negative Com01Err codes are failures and return -255. The Inv result is checked
            ' separately and returns 15 with PO_ErrMsg left empty, so callers can tell it apart
            ' from an error.
            If udtErr < 0 Then
                PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf udtErr = Com01Def.Com01Err.Inv Then
                iRtn = 15
                Call Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            ' gtypTukaTnk is a Structure, so Add stores a copy. Reusing utypData for every row
            ' therefore does not make list entries share data, and SetToStruct re-initializes it
            ' before each fill.
            For i As Integer = 0 To Ds.Tables(0).Rows.Count - 1

                Call SetToStruct(Ds.Tables(0).Rows(i), utypData)
                Call PO_DataList.Add(utypData)

            Next

            ' Clearing Ds after disposal keeps the Finally block from disposing it again. On every
            ' early exit the Finally block does the disposal instead.
            Call Ds.Dispose()
            Ds = Nothing

            '正常終了
            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message is the exception
            ' text followed by this class's type name and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '接続を閉じる
            Try
                If Ds Is Nothing = False Then
                    Call Ds.Dispose()
                End If
            Catch ex As Exception
                'ignore
            End Try
        End Try

        ' -255 remains for argument failures, query failures and exceptions, 15 for Inv, and 0 on
        ' success.
        GetTukaTnk = iRtn

    End Function

    '********************************************************************************
    '*  [機能]  データリーダーの内容をデータ構造体にセットする
    '*  [引数]  PI_DataRow  ：セットするデータが格納されているデータロウオブジェクト
    '*          PO_Struct   ：セットするデータ構造体
    '********************************************************************************
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypTukaTnk)
        ' Initializing first leaves fields the row does not supply, such as INPMAN and KousinSiji,
        ' at their defaults rather than at values from the previous row.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.TUKA_CD = CStr(.Item("TUKA_CD")).Trim
            PO_Struct.HIN_CD = CStr(.Item("HIN_CD")).Trim

            ' FncMakeSqlRead wraps the price columns in IsNull(...,0), so a product with no M67
            ' row gives zero prices here instead of a DBNull conversion error.
            PO_Struct.URI_SUR_TNK = CDec(.Item("URI_SUR_TNK"))
            PO_Struct.URI_JUR_TNK = CDec(.Item("URI_JUR_TNK"))
            PO_Struct.URI_CASE_TNK = CDec(.Item("URI_CASE_TNK"))
            PO_Struct.SIR_SUR_TNK = CDec(.Item("SIR_SUR_TNK"))
            PO_Struct.SIR_JUR_TNK = CDec(.Item("SIR_JUR_TNK"))
            ' CNTER is -1 for a product with no M67 row. If that structure is passed to FncUpdate,
            ' FncLockMyRec treats -1 as "no counter check".
            PO_Struct.CNTER = CInt(.Item("CNTER"))

            PO_Struct.HIN_NM = CStr(.Item("HIN_NM")).Trim
            PO_Struct.HIN_NM2 = CStr(.Item("HIN_NM2")).Trim

            PO_Struct.HURI_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI"))
            PO_Struct.HURI_JUR_TNK_NUKI = CDec(.Item("HURI_JUR_TNK_NUKI"))
            PO_Struct.HURI_CASE_TNK_NUKI = CDec(.Item("HURI_CASE_TNK_NUKI"))
            PO_Struct.HSIR_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI"))
            PO_Struct.HSIR_JUR_TNK_NUKI = CDec(.Item("HSIR_JUR_TNK_NUKI"))
        End With

    End Sub

#End Region

#Region " ●通貨別単価マスタ読み込み(DataSet版) "


    '********************************************************************************
    '*  [機能]  国内単価マスタを読み込み
    '*  [引数]  PO_Ds    ：読み込んだ国内単価データを格納するDataSet
    '*          PI_TableNm  : テーブル名
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function GetTukaTnk(ByRef PO_Ds As DataSet, _
                               ByRef PI_TableNm As String, _
                               ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".GetTukaTnk"

        Dim udtErr As Com01Def.Com01Err
        Dim sSql As String
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Unlike the list version, the DataSet belongs to the caller. It is filled under
            ' PI_TableNm and never disposed here, which is why this version has no Finally block.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "通貨別単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            With m_Joken
                If .tukaCd_Hissu Then
                    If .TukaCd.Trim() = "" Then
                        PO_ErrMsg = "通貨コードを指定してください"
                        Exit Try
                    End If
                End If
            End With

            '国内単価マスタ読み込み
            sSql = ""
            sSql = FncMakeSqlRead()

            udtErr = m_Com01.ExecuteAdapter(sSql, PO_Ds, PI_TableNm)

            If udtErr < 0 Then
                PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf udtErr = Com01Def.Com01Err.Inv Then
                ' Inv yields 15 with no message, as in the list version.
                iRtn = 15
                Exit Try
            End If

            '正常終了
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        GetTukaTnk = iRtn

    End Function

#End Region

#Region " ●SQL文作成処理 "

    '********************************************************************************
    '*  [機能]  国内単価マスタ取得用のSQL文を作成する
    '*  [引数]  なし
    '*  [戻値]  作成したSQL文
    '********************************************************************************
    Private Function FncMakeSqlRead() As String

        ' The whole SELECT is built from m_Joken, so one text serves the list, DataSet and
        ' single-record reads. String conditions are embedded as quoted literals after passing
        ' through Com06_ForSql.
        Dim sSql As New System.Text.StringBuilder
        sSql.Length = 0

        '****************************************
        ' *  SQL文の設定
        ' ****************************************
        '2010.11.17 SELECT.ｺｰﾄﾞ抜けのため、FOR_TMPを削除 ---------
        sSql.AppendLine("SELECT ")

        '通貨コード
        If m_Joken.tukaCd_Hissu Then
            ' With a required currency, the column is the requested code itself rather than
            ' M67.TUKA_CD. For example, TukaCd 'A1' returns every matching product labelled 'A1',
            ' with zero prices where that product has no 'A1' price row.
            sSql.AppendLine(" '" & Com06_ForSql(m_Joken.TukaCd.Trim(), False) & "' AS TUKA_CD ")
        Else
            ' Without a required currency, the code comes from the joined row; the WHERE test
            ' below then drops products that did not join.
            sSql.AppendLine("IsNull(M67.TUKA_CD,'') AS TUKA_CD ")
        End If

        sSql.AppendLine(" ,IsNull(M67.URI_SUR_TNK, 0) AS URI_SUR_TNK ")
        sSql.AppendLine(" ,IsNull(M67.URI_JUR_TNK, 0) AS URI_JUR_TNK ")
        sSql.AppendLine(" ,IsNull(M67.URI_CASE_TNK, 0) AS URI_CASE_TNK ")
        sSql.AppendLine(" ,IsNull(M67.SIR_SUR_TNK, 0) AS SIR_SUR_TNK ")
        sSql.AppendLine(" ,IsNull(M67.SIR_JUR_TNK, 0) AS SIR_JUR_TNK ")
        sSql.AppendLine(" ,IsNull(M67.INPMAN, '') AS INPMAN ")
        ' CNTER becomes -1 where no price row joined.
        sSql.AppendLine(" ,IsNull(M67.CNTER, -1) AS CNTER ")

        '商品名
        sSql.AppendLine(" ,HN.HIN_CD ")
        sSql.AppendLine(" ,HN.HIN_NM ")
        sSql.AppendLine(" ,HN.HIN_NM2 ")

        '仮単価
        sSql.AppendLine(" ,HN.HURI_TNK_NUKI ")
        sSql.AppendLine(" ,HN.HURI_JUR_TNK_NUKI ")
        sSql.AppendLine(" ,HN.HURI_CASE_TNK_NUKI ")
        sSql.AppendLine(" ,HN.HSIR_TNK_NUKI ")
        sSql.AppendLine(" ,HN.HSIR_JUR_TNK_NUKI ")


        sSql.AppendLine("FROM ")
        sSql.AppendLine(" M52_HIN AS HN ")

        ' The M67 conditions sit in the ON clause, not in WHERE, so the LEFT JOIN keeps products
        ' that lack a matching price row. Moving them into WHERE would turn this into an inner
        ' join.
        sSql.AppendLine(" LEFT JOIN M67_TUKA_TNK AS M67 ON ")
        ' The currency condition is added whenever a code is given, regardless of tukaCd_Hissu.
        ' With no code and tukaCd_Hissu False, a product priced in two currencies yields two rows.
        If m_Joken.TukaCd.Trim() <> "" Then
            sSql.AppendLine(" M67.TUKA_CD = '" & Com06_ForSql(m_Joken.TukaCd.Trim(), False) & "' AND  ")
        End If
        sSql.AppendLine(" M67.HIN_CD = HN.HIN_CD AND  ")
        sSql.AppendLine(" M67.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Every optional condition below ends in AND, and the final company-code test closes the
        ' chain, so any subset of conditions still forms valid SQL.
        sSql.AppendLine("WHERE ")

        With m_Joken

            'データがあるもの
            If .tukaCd_Hissu = False Then
                ' For unjoined products M67.TUKA_CD is NULL, and NULL <> '' is not true, so this
                ' test also removes them and leaves only real price rows.
                sSql.AppendLine(" M67.TUKA_CD <> '' AND ")
            End If

            ' HinCd1 and HinCd2 bound an inclusive product-code range, and each side is optional.
            ' GetOneTukaTnk sets both to one code to select a single product.
            If .HinCd1.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_CD >= '" & Com06_ForSql(.HinCd1.Trim, False) & "' AND ")
            End If

            If .HinCd2.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_CD<= '" & Com06_ForSql(.HinCd2.Trim, False) & "' AND ")
            End If

            ' Both the name columns and the pattern pass through LOWER, and the text may appear
            ' anywhere in either name. The N prefix makes the literal Unicode.
            If .HinNm_Like.Trim <> "" Then
                '2010.02.02 add-str
                '全角・半角 英大文字・小文字 を区別しない
                sSql.AppendLine(" (LOWER(HN.HIN_NM) LIKE LOWER(N'%" & Com06_ForSql(.HinNm_Like.Trim, False) & "%') OR LOWER(HN.HIN_NM2) LIKE LOWER(N'%" & Com06_ForSql(.HinNm_Like.Trim, False) & "%')) AND ")
                '2010.02.02 add-end
            End If

            '商品分類
            If .HinBnrCd1.Trim <> "" Then
                ' Each classification code and each kind code below filters by equality only when
                ' it is non-blank; a blank value means no restriction.
                sSql.AppendLine(" HN.HIN_BNR_CD1 = '" & Com06_ForSql(.HinBnrCd1.Trim, False) & "' AND ")
            End If
            If .HinBnrCd2.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_BNR_CD2 = '" & Com06_ForSql(.HinBnrCd2.Trim, False) & "' AND ")
            End If
            If .HinBnrCd3.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_BNR_CD3 = '" & Com06_ForSql(.HinBnrCd3.Trim, False) & "' AND ")
            End If
            If .HinBnrCd4.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06_ForSql(.HinBnrCd4.Trim, False) & "' AND ")
            End If
            If .HinBnrCd5.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06_ForSql(.HinBnrCd5.Trim, False) & "' AND ")
            End If
            If .HinBnrCd6.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06_ForSql(.HinBnrCd6.Trim, False) & "' AND ")
            End If

            '商品区分
            '2010.02.02 add-str
            If .HinKbn1.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_KB1 = '" & Com06_ForSql(.HinKbn1.Trim, False) & "' AND ")
            End If
            If .HinKbn2.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_KB2 = '" & Com06_ForSql(.HinKbn2.Trim, False) & "' AND ")
            End If
            If .HinKbn3.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_KB3 = '" & Com06_ForSql(.HinKbn3.Trim, False) & "' AND ")
            End If
            If .HinKbn4.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_KB4 = '" & Com06_ForSql(.HinKbn4.Trim, False) & "' AND ")
            End If
            If .HinKbn5.Trim <> "" Then
                sSql.AppendLine(" HN.HIN_KB5 = '" & Com06_ForSql(.HinKbn5.Trim, False) & "' AND ")
            End If
            '2010.02.02 add-end

            '使用区分
            If .HinSiyoKbn <> MstDef.defFindSiyoKbn.All Then
                ' The enum is concatenated as its numeric value. Only the All setting leaves usage
                ' status unfiltered, and Initialize defaults it to SiyoOn.
                sSql.AppendLine(" HN.SIYO_KBN = " & .HinSiyoKbn & " AND ")
            End If

            sSql.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        End With

        '並替えの設定
        If m_Joken.tukaCd_Hissu Then
            ' With one fixed currency, product code alone orders the rows; otherwise rows are
            ' grouped by currency first.
            sSql.AppendLine(" ORDER BY HN.HIN_CD ASC ")
        Else
            sSql.AppendLine(" ORDER BY M67.TUKA_CD ASC, HN.HIN_CD ASC ")
        End If

        Return sSql.ToString

    End Function

#End Region

#Region " ●通貨別単価マスタ読込み(1レコード) "

    '********************************************************************************
    '*  [機能]  通貨別単価マスタから１レコード読込み
    '*  [引数]  PI_TukaCd   ：通貨コード
    '*          PI_HinCd    ：品コード
    '*          PO_Data     ：読込みデータ
    '*          PO_ErrMsg   ：エラーメッセージ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function GetOneTukaTnk(ByVal PI_TukaCd As String, ByVal PI_HinCd As String, ByRef PO_Data As gtypTukaTnk, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".GetOneTukaTnk"

        Dim udtErr As Com01Def.Com01Err
        Dim sSql As String
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '通貨コードセット
            m_Joken.Initialize()
            ' m_Joken is replaced entirely, so search conditions a caller set for GetTukaTnk are
            ' lost after this call. Initialize also turns tukaCd_Hissu on and sets the usage
            ' filter to SiyoOn.
            m_Joken.TukaCd = PI_TukaCd
            ' Using the same code for both ends of the range limits the read to one product; a
            ' blank code leaves the range open.
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd

            '構造体初期化
            PO_Data.Initialize()
            sSql = ""

            '国内単価マスタ読み込み
            sSql = FncMakeSqlRead()

            Ds = New DataSet
            udtErr = m_Com01.ExecuteAdapter(sSql, Ds, "")

            If udtErr < 0 Then
                PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf udtErr = Com01Def.Com01Err.Inv Then
                iRtn = 15
                Call Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            ' Only the first row is copied into PO_Data. With tukaCd_Hissu on, a product that has
            ' no price row still yields a row, with zero prices and CNTER -1.
            SetToStruct(Ds.Tables(0).Rows(0), PO_Data)
            Call Ds.Dispose()
            Ds = Nothing

            '正常終了
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '接続を閉じる
            Try
                If Ds Is Nothing = False Then
                    Call Ds.Dispose()
                End If
            Catch ex As Exception
                'ignore
            End Try
        End Try

        GetOneTukaTnk = iRtn

    End Function

#End Region

#Region " ●通貨別単価マスタ追加処理 "


    '********************************************************************************
    '*  [機能]  通貨別単価マスタに追加
    '*  [引数]  PI_Struct   ：追加するデータを格納した構造体
    '*          PI_CanCommit：Commit/RollBackを行う場合true、行わない場合false
    '*          PO_ErrMsg   ：エラーメッセージ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function FncInsert(ByRef PI_Struct As gtypTukaTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".FncInsert"

        Dim udtErr As Com01Def.Com01Err
        Dim bTransFlg As Boolean = False
        Dim sSql As New System.Text.StringBuilder
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            'トランザクションを開始
            If PI_CanCommit = True Then

                '開始
                udtErr = m_Com01.BeginTrans()
                ' Any nonzero result from BeginTrans counts as failure. bTransFlg records that
                ' this call opened the transaction, so the Finally block rolls back only what it
                ' started.
                If udtErr Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    'トランザクション開始フラグTrue
                    bTransFlg = True
                End If

            End If

            '国内単価マスタ登録
            sSql.Length = 0
            ' The column list omits CNTER, so its starting value is whatever the table supplies.
            sSql.AppendLine("INSERT INTO M67_TUKA_TNK (")
            sSql.AppendLine(" KAISYA_CD ")
            sSql.AppendLine(" ,TUKA_CD ")
            sSql.AppendLine(" ,HIN_CD ")
            sSql.AppendLine(" ,URI_SUR_TNK ")
            sSql.AppendLine(" ,URI_JUR_TNK ")
            sSql.AppendLine(" ,URI_CASE_TNK ")
            sSql.AppendLine(" ,SIR_SUR_TNK ")
            sSql.AppendLine(" ,SIR_JUR_TNK ")
            sSql.AppendLine(" ,TRK_YMD ")
            sSql.AppendLine(" ,MNT_YMD ")
            sSql.AppendLine(" ,INPMAN ")
            sSql.AppendLine(" ) VALUES ( ")
            ' The company code comes from gstrKaiCd, not from PI_Struct.
            sSql.AppendLine("'" & gstrKaiCd & "' ")
            sSql.AppendLine(" ,'" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "' ")
            sSql.AppendLine(" ,'" & Com06_ForSql(PI_Struct.HIN_CD, False) & "' ")
            ' Prices are written as quoted text literals, so the database must convert them to the
            ' column type.
            sSql.AppendLine(" ,'" & PI_Struct.URI_SUR_TNK & "' ")
            sSql.AppendLine(" ,'" & PI_Struct.URI_JUR_TNK & "' ")
            sSql.AppendLine(" ,'" & PI_Struct.URI_CASE_TNK & "' ")
            sSql.AppendLine(" ,'" & PI_Struct.SIR_SUR_TNK & "' ")
            sSql.AppendLine(" ,'" & PI_Struct.SIR_JUR_TNK & "' ")
            ' TRK_YMD and MNT_YMD each come from a separate GetSvrTime(False) call.
            sSql.AppendLine(" ,'" & gcnnMain.GetSvrTime(False) & "' ")  '2010.06.10 GetSvrTimeの表記を統一
            sSql.AppendLine(" ,'" & gcnnMain.GetSvrTime(False) & "' ")
            ' A blank INPMAN falls back to gstrInpMan; FncUpdate applies the same rule.
            If PI_Struct.INPMAN.Trim = "" Then
                sSql.AppendLine(" ,'" & gstrInpMan & "' ")
            Else
                sSql.AppendLine(" ,'" & Com06_ForSql(PI_Struct.INPMAN, False) & "' ")
            End If
            sSql.AppendLine(" ) ")

            udtErr = m_Com01.RunSql(sSql.ToString(), 0)
            ' Result mapping: PrKeyErr gives -100, LockErr gives -115, and any other non-Ok result
            ' gives -255. Each message names the currency and product codes.
            Select Case udtErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    iRtn = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    iRtn = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "通貨別単価マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    Exit Try
            End Select

            ' Commit runs only when this call owns the transaction. With PI_CanCommit False, the
            ' caller must commit or roll back its own transaction.
            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                bTransFlg = False
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Rollback happens only on a nonzero result and only for a transaction this call
            ' opened. bTransFlg is cleared after Commit, so a committed insert is never rolled
            ' back here.
            If iRtn <> 0 And PI_CanCommit = True And bTransFlg = True Then
                '追加に失敗したら、トランザクションロールバック
                Call m_Com01.RollBack()
                bTransFlg = False
            End If
        End Try

        FncInsert = iRtn

    End Function

#End Region

#Region " ●通貨別単価マスタ更新処理 "

    '********************************************************************************
    '*  [機能]  通貨別単価マスタを更新する
    '*  [引数]  PI_Struct   ：更新するデータを格納した構造体
    '*          PI_CanCommit：Commit/RollBackを行う場合true、行わない場合false
    '*          PO_ErrMsg   ：エラーメッセージ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function FncUpdate(ByRef PI_Struct As gtypTukaTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer


        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".FncUpdate"

        Dim udtErr As Com01Def.Com01Err
        Dim bTransFlg As Boolean = False
        Dim sSql As New System.Text.StringBuilder
        Dim iRow As Integer
        Dim iLockRtn As Integer
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            'トランザクションを開始
            If PI_CanCommit = True Then

                '開始
                udtErr = m_Com01.BeginTrans()

                If udtErr Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    'トランザクション開始フラグTrue
                    bTransFlg = True
                End If

            End If

            'ロック
            iLockRtn = FncLockMyRec(PI_Struct, PO_ErrMsg, PI_Struct.CNTER)
            ' The lock step passes the CNTER the caller read earlier. A nonzero lock result (-100
            ' changed, -150 deleted, -255 otherwise) is returned unchanged, with the message
            ' FncLockMyRec set. For example, if the caller read CNTER 3 and another session has
            ' since updated it to 4, this call returns -100.
            If iLockRtn Then
                iRtn = iLockRtn
                Exit Try
            End If

            '通貨別単価マスタ更新
            sSql.Length = 0
            ' Prices are concatenated unquoted here. Only the prices, MNT_YMD, INPMAN and CNTER
            ' change; the key columns and TRK_YMD keep their values.
            sSql.AppendLine("UPDATE M67_TUKA_TNK SET ")
            sSql.AppendLine(" URI_SUR_TNK = " & PI_Struct.URI_SUR_TNK & " ")
            sSql.AppendLine(" ,URI_JUR_TNK = " & PI_Struct.URI_JUR_TNK & " ")
            sSql.AppendLine(" ,URI_CASE_TNK = " & PI_Struct.URI_CASE_TNK & " ")
            sSql.AppendLine(" ,SIR_SUR_TNK = " & PI_Struct.SIR_SUR_TNK & " ")
            sSql.AppendLine(" ,SIR_JUR_TNK = " & PI_Struct.SIR_JUR_TNK & " ")
            sSql.AppendLine(" ,MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "' ")    '2010.06.10 GetSvrTimeの表記を統一
            If PI_Struct.INPMAN.Trim = "" Then
                sSql.AppendLine(" ,INPMAN = '" & gstrInpMan & "' ")
            Else
                sSql.AppendLine(" ,INPMAN = '" & Com06_ForSql(PI_Struct.INPMAN, False) & "' ")
            End If
            ' Incrementing CNTER makes the counter check work: any copy read before this update
            ' now holds a stale value and fails its next lock check.
            sSql.AppendLine(" ,CNTER = (CNTER + 1) ")

            '更新条件:主キーにて特定
            sSql.AppendLine("WHERE ")
            ' The row is addressed by its full key of currency, product and company code.
            sSql.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "' AND ")
            sSql.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_Struct.HIN_CD, False) & "' AND ")
            sSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & " '")  '2010.08.12 add END

            ' iRow receives the affected row count, which is checked below.
            udtErr = m_Com01.RunSql(sSql.ToString(), iRow)
            Select Case udtErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    iRtn = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "通貨別単価マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    Exit Try
                Case Else
                    '更新データ無し
                    If iRow <> 1 Then
                        ' Any count other than exactly one is a failure returning -255, for
                        ' example 0 when no row matches the key.
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                        Exit Try
                    End If
            End Select

            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                bTransFlg = False
            End If

            '正常終了
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Same rollback rule as FncInsert.
            If iRtn <> 0 And PI_CanCommit = True And bTransFlg = True Then
                'ロールバック
                Call m_Com01.RollBack()
                bTransFlg = False
            End If
        End Try

        FncUpdate = iRtn

    End Function

#End Region

#Region " ●通貨別単価マスタ削除処理 "

    '********************************************************************************
    '*  [機能]  通貨別単価マスタを削除する
    '*  [引数]  PI_Struct   ：削除するデータを格納した構造体
    '*          PI_CanCommit：Commit/RollBackを行う場合true、行わない場合false
    '*          PO_ErrMsg   ：エラーメッセージ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function FncDelete(ByRef PI_Struct As gtypTukaTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".FncDelete"

        Dim udtErr As Com01Def.Com01Err
        Dim bTransFlg As Boolean = False
        Dim sSql As New System.Text.StringBuilder
        Dim iRtn As Integer
        Dim iRtn2 As Integer = -255

        Try

            PO_ErrMsg = ""

            'トランザクションを開始
            If PI_CanCommit = True Then

                '開始
                udtErr = m_Com01.BeginTrans()
                If udtErr Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    'トランザクション開始フラグTrue
                    bTransFlg = True
                End If

            End If

            'ロック
            iRtn = FncLockMyRec(PI_Struct, PO_ErrMsg)
            ' FncLockMyRec is called without a counter, so deletion checks only that the row
            ' exists and can be locked, not that it is unchanged since it was read. iRtn keeps the
            ' lock result, and iRtn2 is the value the function returns.
            If iRtn Then
                iRtn2 = iRtn
                Exit Try
            End If

            '通貨別単価マスタ削除
            sSql.Length = 0
            sSql.AppendLine("DELETE FROM M67_TUKA_TNK ")

            '削除条件:主キーにて特定
            sSql.AppendLine("WHERE ")
            sSql.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "' AND ")
            sSql.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_Struct.HIN_CD, False) & "' AND ")
            sSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            udtErr = m_Com01.RunSql(sSql.ToString(), 0)
            Select Case udtErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    iRtn2 = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "通貨別単価マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    Exit Try
            End Select

            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                bTransFlg = False
            End If

            '正常終了
            iRtn2 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Same rollback rule as FncInsert, keyed on iRtn2.
            If iRtn2 <> 0 And PI_CanCommit = True And bTransFlg = True Then
                'ロールバック
                Call m_Com01.RollBack()
                bTransFlg = False
            End If
        End Try

        FncDelete = iRtn2

    End Function

#End Region

#Region " ●ロック処理 "

    '********************************************************************************
    '*  [機能]  同一データのロック処理を行う
    '*  [引数]  PI_Struct   ：追加するデータを格納した構造体
    '*          PO_ErrMsg   ：エラーメッセージ
    '*          PI_OldCnter ：ＣＮＴＥＲ
    '*  [戻値]  0       = 正常終了
    '*          0以外   = エラー発生
    '********************************************************************************
    Public Function FncLockMyRec(ByVal PI_Struct As gtypTukaTnk, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = C_CLASS_NAME & ".FncLockMyRec"

        Dim udtErr As Com01Def.Com01Err
        Dim sSql As New System.Text.StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '主キー指定してデータの存在チェック
            sSql.Length = 0
            ' UPDLOCK is a SQL Server table hint whose lock lasts until the enclosing transaction
            ' ends. That transaction is what keeps the row held for the UPDATE or DELETE that
            ' follows in FncUpdate or FncDelete.
            sSql.AppendLine("SELECT CNTER FROM M67_TUKA_TNK WITH (UPDLOCK) ")

            '読込み条件:主キーにて特定
            sSql.AppendLine("WHERE ")
            sSql.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "' AND ")
            sSql.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_Struct.HIN_CD, False) & "' AND ")
            '2010.09.30.現状：[M67_TUKA_TNK]テーブルは店舗コードなし ---------
            sSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            Ds = New DataSet
            udtErr = m_Com01.ExecuteAdapter(sSql.ToString(), Ds, "")
            ' Result mapping: LockErr keeps -255 with a busy message, Inv returns -150 as a
            ' deleted row, and any other non-Ok result keeps -255.
            If udtErr = Com01Def.Com01Err.LockErr Then
                '他で処理中
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                Exit Try
            ElseIf udtErr = Com01Def.Com01Err.Inv Then
                '削除済み
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                iRtn = -150
                Exit Try
            ElseIf udtErr <> Com01Def.Com01Err.Ok Then
                'ロックエラー
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                Exit Try
            End If

            '2010.08.12 add END

            '削除(更新?)されていないかのチェック指定されていればチェック実施
            If Not PI_OldCnter = -1 Then

                'Nextされてない
                If CInt(Ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                    ' PI_OldCnter -1, the default, skips this test. Otherwise a CNTER that differs
                    ' from the caller's value gives -100; for example, the caller read 3 and the
                    ' table now holds 4.
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg &= "(通貨別単価マスタ　通貨コード[" & PI_Struct.TUKA_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                    iRtn = -100
                    Exit Try
                End If
            End If

            ' The success path disposes the DataSet here; early exits leave it to the Finally
            ' block.
            Ds.Dispose()
            Ds = Nothing

            '正常終了
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '接続を閉じる
            Try
                If Ds Is Nothing = False Then
                    Call Ds.Dispose()
                End If
            Catch ex As Exception
                'ignore
            End Try
        End Try

        FncLockMyRec = iRtn

    End Function

#End Region

#Region " ●定義体 "

    ''' <summary>
    ''' Search conditions consumed by FncMakeSqlRead. A blank string field means no restriction on
    ''' that column.
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' When True, TukaCd is required by GetTukaTnk and every matching product is listed under
        ''' that code. When False, only existing price rows are listed, for one currency or for all
        ''' of them.
        ''' </summary>
        Public tukaCd_Hissu As Boolean
        Public TukaCd As String

        Public HinCd1 As String
        Public HinCd2 As String
        Public HinNm_Like As String

        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public HinBnrCd4 As String
        Public HinBnrCd5 As String
        Public HinBnrCd6 As String

        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public HinSiyoKbn As MstDef.defFindSiyoKbn

        '******************************************************************************
        '*  [機能]  構造体の初期化を行います
        '******************************************************************************
        Public Sub Initialize()

            ' The default is fixed-currency mode, so a freshly initialized search requires TukaCd
            ' in GetTukaTnk.
            tukaCd_Hissu = True
            TukaCd = ""

            HinCd1 = ""
            HinCd2 = ""
            HinNm_Like = ""

            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""

            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn

        End Sub
    End Structure

    '国内単価マスタ構造体
    Public Structure gtypTukaTnk

        Public TUKA_CD As String            '通貨コード
        Public HIN_CD As String             '品コード

        Public URI_SUR_TNK As Decimal       '売上俵単価
        Public URI_JUR_TNK As Decimal       '売上従量単価
        Public URI_CASE_TNK As Decimal      '売上Case単価
        Public SIR_SUR_TNK As Decimal       '仕入俵単価
        Public SIR_JUR_TNK As Decimal       '仕入従量単価

        Public INPMAN As String             '入力者
        ''' <summary>
        ''' FncLockMyRec compares this counter and each FncUpdate increments it; it reads as -1 when
        ''' no price row exists.
        ''' </summary>
        Public CNTER As Integer             '無矛盾チェック用タイムスタンプ

        ''' <summary>
        ''' The name and provisional price fields come from M52_HIN on reads; FncInsert and
        ''' FncUpdate do not write them.
        ''' </summary>
        Public HIN_NM As String             '品名
        Public HIN_NM2 As String            '品名２
        Public HURI_TNK_NUKI As Decimal     '仮単価（抜）
        Public HURI_JUR_TNK_NUKI As Decimal '仮従量単価（抜）
        Public HURI_CASE_TNK_NUKI As Decimal    '仮Case単価（抜）
        Public HSIR_TNK_NUKI As Decimal     '仮仕入単価（抜）
        Public HSIR_JUR_TNK_NUKI As Decimal '仮仕入従量単価（抜）

        Public KousinSiji As MstDef.defKousin          '更新指示(未使用)

        '******************************************************************************
        '*  [機能]  構造体の初期化を行います
        '******************************************************************************
        Public Sub Initialize()

            '国内単価マスタ
            TUKA_CD = ""
            HIN_CD = ""
            URI_SUR_TNK = 0
            URI_JUR_TNK = 0
            URI_CASE_TNK = 0
            SIR_SUR_TNK = 0
            SIR_JUR_TNK = 0
            INPMAN = ""
            CNTER = 0

            '品名
            HIN_NM = ""
            HIN_NM2 = ""
            '仮単価（抜）
            HURI_TNK_NUKI = 0
            HURI_JUR_TNK_NUKI = 0
            HURI_CASE_TNK_NUKI = 0
            HSIR_TNK_NUKI = 0
            HSIR_JUR_TNK_NUKI = 0

            KousinSiji = MstDef.defKousin.Skip

        End Sub
    End Structure

#End Region

End Class
