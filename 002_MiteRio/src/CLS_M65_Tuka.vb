''' <summary>
''' Data access for the currency master M65_TUKA. Every statement is scoped to the company code
''' FK01.gstrKaiCd, and all database calls go through m_Com01. Methods return RTN_OK on success,
''' 15 for no rows, and negative codes on failure, with the text in PO_ErrMsg.
''' </summary>
Public Class CLS_M65_Tuka

    'コーディング規約
    '   ・1行の字数は半角で100文字以内に留めること
#Region " 変数etc... "

    ''' <summary>クラス名称定数</summary>
    Private Const C_CLASS_NAME As String = "CLS_M65_Tuka"

    ''' <summary>Com01へのポインタ</summary>
    Public m_Com01 As Com01


    ''' <summary>検索条件</summary>
    Public m_Joken As gtypSearch


#End Region

#Region " 構造体 "

    ''' <summary>通貨マスタ用構造体</summary>
    Public Structure gtypTuka
        ''' <summary>通貨コード</summary>
        Dim CD As String
        ''' <summary>通貨名</summary>
        Dim NM As String
        ''' <summary>通貨記号</summary>
        Dim TUKA_KIGO As String
        ''' <summary>単価桁数</summary>
        Dim TANKA_KETA As Integer
        ''' <summary>金額桁位置</summary>
        Dim KIN_KETA As Integer
        ''' <summary>登録年月日</summary>
        Dim TRK_YMD As String
        ''' <summary>更新年月日</summary>
        Dim MNT_YMD As String
        ''' <summary>入力担当者コード</summary>
        Dim INPMAN As String
        ''' <summary>入力担当者略称名</summary>
        Dim INPMAN_RM As String
        ''' <summary>カウンター</summary>
        Dim CNTER As Integer

        ''' <summary>修正指示</summary>
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>構造体を初期化する</summary>
        Public Sub Initialize()
            ' Clears every field so that a reused structure carries nothing over from an earlier
            ' row; SetToStruct relies on this before filling each row.
            Me.CD = ""
            Me.NM = ""
            Me.TUKA_KIGO = ""
            Me.TANKA_KETA = 0
            Me.KIN_KETA = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            Me.INPMAN_RM = ""
            ' -1 is the "no counter" value: FncLockMyRec skips the optimistic check for -1, and
            ' gtypSearch uses the same value to leave CNTER out of the WHERE clause.
            Me.CNTER = -1

            ' Skip is the default update instruction for a freshly cleared record; nothing in this
            ' class reads KousinSiji.
            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>検索条件構造体</summary>
    Public Structure gtypSearch

        ''' <summary>通貨コード</summary>
        Dim Cd As String

        ''' <summary>登録年月日(開始)</summary>
        Dim TrkDate1 As String
        ''' <summary>登録年月日(終了)</summary>
        Dim TrkDate2 As String
        ''' <summary>更新年月日(開始)</summary>
        Dim MntDate1 As String
        ''' <summary>更新年月日(終了)</summary>
        Dim MntDate2 As String

        ''' <summary>入力担当者コード</summary>
        Dim Inpman As String

        ''' <summary>カウンター</summary>
        Dim Cnter As Integer

        ''' <summary>順序(0:通貨コード順,1:名称順)</summary>
        Dim Junjo As Integer

        ''' <summary>構造体を初期化する</summary>
        Public Sub Initialize()
            ' Each empty string here means "no filter": FncMakeSqlRead adds a condition only for
            ' fields that are not "".
            Me.Cd = ""

            Me.TrkDate1 = ""
            Me.TrkDate2 = ""
            Me.MntDate1 = ""
            Me.MntDate2 = ""

            Me.Inpman = ""

            ' -1 leaves the counter out of the search; any other value, including 0, adds
            ' "TU.CNTER = n".
            Me.Cnter = -1

            ' 0 sorts by currency code. Only the value 1 switches to name order, so any other
            ' value also gives code order.
            Me.Junjo = 0
        End Sub
    End Structure

#End Region

#Region " 初期化処理 "

    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <param name="PI_Com01">[in]           Com01クラスへのポインター</param>
    ''' <remarks>
    ''' Com01クラスが未インスタンス化の場合は例外をスローする
    ''' </remarks>
    Public Sub New(ByRef PI_Com01 As Com01)

        'Com01クラスへのポインタ未セットの場合は例外をスロー
        If (PI_Com01 Is Nothing) Then
            ' The class cannot run without a Com01 instance, because every read and write goes
            ' through m_Com01. It fails at construction so the error does not appear later as a
            ' NullReferenceException inside a query.
            Throw New Exception(C_CLASS_NAME & "初期化エラー" & "  " & "PI_Com01がNothingです")
        End If
        ' The caller's instance is stored, so transactions begun through this class
        ' (BeginTrans/Commit/RollBack) act on that shared object and any other code using it.
        m_Com01 = PI_Com01

        '検索条件部の初期化
        m_Joken.Initialize()

    End Sub

#End Region

#Region " SQL文字列のエスケープ "

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[in ] 対象の文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Shared Function FncSqlEsc(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside a '...' literal; for example O'Neil
        ' becomes O''Neil. Every code, date and company value built into the SQL in this class
        ' passes through here, except the name and symbol, which use Com06.Com06_ForSql.
        Return Replace(PI_Value, "'", "''")
    End Function

#End Region

#Region " 読込系メソッド "

#Region " 通貨マスタ全件読込 "

    ''' <summary>
    ''' 通貨マスタ全件読込
    ''' </summary>
    ''' <param name="PO_DataList">[out,ref]    通貨マスタのデータを格納するクラス(List)</param>
    ''' <param name="PO_ErrMsg">  [out]        エラーメッセージ</param>
    ''' <returns>0:OK  0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function GetTuka(ByRef PO_DataList As List(Of gtypTuka), _
                            ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetTuka"
        Dim rtn_int As Integer
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim item As gtypTuka
        ' One structure variable is reused for every row. This works because gtypTuka is a value
        ' type, so List.Add stores a copy and later rows do not overwrite earlier entries.
        item = New gtypTuka

        ' -255 is the result for every path that exits the Try without setting a code: a Nothing
        ' list, a read failure, or an exception.
        rtn_int = -255
        Try

            '初期処理
            PO_ErrMsg = ""
            ' A Nothing list is reported in PO_ErrMsg with -255 rather than being created here,
            ' because the caller owns the list.
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "通貨データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is emptied before the query, so on no rows or on failure the caller gets an
            ' empty list, not old data.
            PO_DataList.Clear()

            'SQL文の作成
            strSQL = ""
            ' The statement is built from m_Joken, so whatever filters the caller (or an earlier
            ' GetTuka/GetOneTuka call) left there apply to this "all rows" read.
            strSQL = Me.FncMakeSqlRead()

            'データセットの生成
            ds = New DataSet

            'データの抽出
            rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' Negative Com01Err values are treated as errors. Inv is tested separately below, so
            ' it must be non-negative for the no-rows path to be reached.
            If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '抽出件数が0件の場合
            If (rtn_com01 = Com01Def.Com01Err.Inv) Then
                ' 15 marks "no rows" and is distinct from errors (negative) and success
                ' (RTN_OK).
                rtn_int = 15
                ' Disposing here and setting ds to Nothing keeps the Finally block from disposing
                ' it a second time.
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            'データの設定
            For intRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' SetToStruct casts each column directly. A NULL in any column except INPMAN_RM
                ' (which the SELECT wraps in IsNull) raises an exception, and the Catch turns it
                ' into a -255 result with an emptied or partly filled list.
                Me.SetToStruct(ds.Tables(0).Rows(intRow), item)
                PO_DataList.Add(item)
            Next

            ds.Dispose()
            ds = Nothing
            rtn_int = RTN_OK

        Catch ex As Exception
            ' Frame 0 is the method that is running, so the message ends with this class's type
            ' name and the method name after the exception text.
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                ' This covers the exception path, where ds may still hold a DataSet. On normal
                ' paths ds is already Nothing.
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn_int

    End Function

#End Region

#Region " データセットへの値の設定 "

    ''' <summary>
    ''' データセットへの値の設定
    ''' </summary>
    ''' <param name="PI_DataRow">[in ]  データをセットする行</param>
    ''' <param name="PO_Struct"> [out] 通貨マスタのデータを格納した構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                            ByRef PO_Struct As gtypTuka)

        '初期化
        PO_Struct.Initialize()

        '取得データをクラスにセットする
        With PI_DataRow
            ' Column names must match the M65_TUKA columns returned by TU.* plus the INPMAN_RM
            ' alias from FncMakeSqlRead.
            PO_Struct.CD = CType(.Item("TUKA_CD"), String)
            PO_Struct.NM = CType(.Item("TUKA_NM"), String)
            PO_Struct.TUKA_KIGO = CType(.Item("TUKA_KIGO"), String)
            PO_Struct.TANKA_KETA = CType(.Item("TANKA_KETA"), Integer)
            PO_Struct.KIN_KETA = CType(.Item("KIN_KETA"), Integer)
            ' Dates are turned into text with the invariant culture in "yyyy/MM/dd HH:mm:ss"
            ' format, so the string does not depend on the client's regional settings. FncInsert
            ' and FncUpdate send such strings back unchanged in quoted literals.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", CType(Globalization.DateTimeFormatInfo.InvariantInfo, IFormatProvider))
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", CType(Globalization.DateTimeFormatInfo.InvariantInfo, IFormatProvider))
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)
            PO_Struct.INPMAN_RM = CType(.Item("INPMAN_RM"), String)
            ' The counter read here is the value callers pass back to FncUpdate, where
            ' FncLockMyRec compares it with the stored value.
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)

        End With

    End Sub

#End Region

#Region " 通貨マスタ全件読込(DataSet) "

    ''' <summary>
    ''' 通貨マスタ全件読込(DataSet)
    ''' </summary>
    ''' <param name="PO_Ds">    [in ] 通貨データを格納するDataSet</param>
    ''' <param name="PI_TableNm">[in ] 通貨データのテーブル名</param>
    ''' <param name="PO_ErrMsg"> [out] エラーメッセージ</param>
    ''' <returns>0:OK  0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function GetTuka(ByRef PO_Ds As DataSet, _
                            ByRef PI_TableNm As String, _
                            ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetTuka"
        Dim rtn_int As Integer
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String

        ' Same code scheme as the list overload: -255 on failure, 15 for no rows, RTN_OK when rows
        ' were loaded.
        rtn_int = -255
        Try
            '初期処理
            PO_ErrMsg = ""
            ' The caller supplies and owns the DataSet, so this overload never disposes it.
            ' Results stay in it under PI_TableNm for binding.
            If (PO_Ds Is Nothing) Then
                PO_ErrMsg = "通貨データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文の作成
            strSQL = ""
            strSQL = Me.FncMakeSqlRead()

            'データの抽出
            rtn_com01 = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '抽出件数が0件の場合
            If (rtn_com01 = Com01Def.Com01Err.Inv) Then
                ' On no rows the DataSet is returned as Com01 left it, and the caller gets 15 to
                ' tell this apart from success.
                rtn_int = 15
                Exit Try
            End If

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        End Try
        Return rtn_int

    End Function

#End Region

#Region " SQL文の作成(通貨マスタ読込用) "

    ''' <summary>
    ''' SQL文の作成(通貨マスタ読込用)
    ''' </summary>
    ''' <returns>SQL文(string)</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead() As String

        Dim strSQL As String

        strSQL = ""

        strSQL = ""
        ' The SELECT takes all currency columns plus the short name of the input person. The LEFT
        ' JOIN keeps currencies whose INPMAN matches no staff row; for those, IsNull turns the
        ' missing name into "".
        strSQL = "SELECT "
        strSQL &= " TU.*,  "
        strSQL &= " IsNull(INP.TAN_RM, '') AS INPMAN_RM  "      '入力担当者略称名

        strSQL &= "FROM "
        strSQL &= " M65_TUKA AS TU "

        '入力担当者略称名
        strSQL &= "LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = TU.INPMAN AND INP.KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "'"

        '検索条件部用
        With Me.m_Joken

            ' WHERE is always emitted because the company condition below is always appended. Each
            ' optional filter ends with " AND " so that it chains into that final condition.
            strSQL &= "WHERE "

            '通貨コード
            If (.Cd <> "") Then
                ' Example: Cd = "USD" with every other filter empty and Junjo = 1 builds "WHERE
                ' TU.TUKA_CD = 'USD' AND TU.KAISYA_CD = '<company>' ORDER BY TU.TUKA_NM ASC,
                ' TU.TUKA_CD ASC".
                strSQL &= " TU.TUKA_CD = '" & FncSqlEsc(.Cd) & "' AND "
            End If
            '登録年月日(開始)
            If (.TrkDate1 <> "") Then
                ' Both date bounds are inclusive and compared as quoted strings, which the
                ' database converts to its date type. A value with only a date part makes the
                ' upper bound stop at the start of that day.
                strSQL &= " TU.TRK_YMD >= '" & FncSqlEsc(.TrkDate1) & "' AND "
            End If '登録年月日(終了)
            If (.TrkDate2 <> "") Then
                strSQL &= " TU.TRK_YMD <= '" & FncSqlEsc(.TrkDate2) & "' AND "
            End If '更新年月日(開始)
            If (.MntDate1 <> "") Then
                strSQL &= " TU.MNT_YMD >= '" & FncSqlEsc(.MntDate1) & "' AND "
            End If '更新年月日(終了)
            If (.MntDate2 <> "") Then
                strSQL &= " TU.MNT_YMD <= '" & FncSqlEsc(.MntDate2) & "' AND "
            End If

            '入力担当者
            If (.Inpman <> "") Then
                strSQL &= " TU.INPMAN = '" & FncSqlEsc(.Inpman) & "' AND "
            End If
            If (.Cnter <> -1) Then
                ' The counter is an Integer, so it is concatenated without quotes or escaping.
                strSQL &= " TU.CNTER = " & .Cnter & " AND "
            End If
        End With

        ' The company code comes from the global FK01.gstrKaiCd. The company code and the currency
        ' code together identify a row in every statement this class builds.
        strSQL &= " TU.KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

        If (Me.m_Joken.Junjo = 1) Then
            ' TUKA_CD is the second sort key, so currencies with the same name keep a stable
            ' order.
            strSQL &= "ORDER BY TU.TUKA_NM ASC, TU.TUKA_CD ASC "
        Else
            strSQL &= "ORDER BY TU.TUKA_CD ASC "
        End If

        Return strSQL

    End Function

#End Region

#Region " 通貨マスタ（単一キー読込） "

    ''' <summary>
    ''' 通貨マスタ１件読込
    ''' </summary>
    ''' <param name="PI_TukaCd">[in] 読込対象の通貨コード</param>
    ''' <param name="PO_DataList">[out,ref]   通貨マスタのデータを格納したクラス(List)</param>
    ''' <param name="PO_ErrMsg"> [out]        エラーメッセージ</param>
    ''' <returns>0:OK  0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function GetTuka(ByRef PI_TukaCd As String, _
                            ByRef PO_DataList As List(Of gtypTuka), _
                            ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetTuka"
        Dim rtn_int As Integer
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim item As gtypTuka
        item = New gtypTuka

        rtn_int = -255
        Try

            '初期処理
            PO_ErrMsg = ""
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "通貨データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            ' This assignment stays in the shared m_Joken after the call returns. A later full
            ' GetTuka on the same instance is therefore still filtered to this code unless the
            ' caller resets m_Joken.
            m_Joken.Cd = PI_TukaCd


            'SQL文の作成
            strSQL = ""
            ' The other fields of m_Joken still apply, so stale date, person or counter filters
            ' can narrow this single-code lookup.
            strSQL = Me.FncMakeSqlRead()

            'データセットの生成
            ds = New DataSet

            'データの抽出
            rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '抽出件数が0件の場合
            If (rtn_com01 = Com01Def.Com01Err.Inv) Then
                rtn_int = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            'データの設定
            For intRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Me.SetToStruct(ds.Tables(0).Rows(intRow), item)
                PO_DataList.Add(item)
            Next

            ds.Dispose()
            ds = Nothing
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn_int

    End Function

#End Region

#Region " 通貨１件読込(構造体) "

    ''' <summary>
    ''' 通貨１件読込(構造体)
    ''' </summary>
    ''' <param name="PI_TukaCd">[in ] 読込対象の通貨コード</param>
    ''' <param name="PO_Data">  [out] 通貨マスタのデータを格納する構造体</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <returns>0:OK  0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function GetOneTuka(ByVal PI_TukaCd As String, _
                               ByRef PO_Data As gtypTuka, _
                               ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetOneTuka"
        Dim rtn_int As Integer
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing


        rtn_int = -255
        Try

            '検索条件に通貨コードをセットしておく
            Me.m_Joken.Cd = PI_TukaCd

            'パラメータの初期化
            PO_ErrMsg = ""
            ' PO_Data is cleared before the query, so on no rows or on failure the caller gets an
            ' initialized structure (CNTER -1), not the previous record.
            PO_Data.Initialize()


            strSQL = ""
            strSQL = Me.FncMakeSqlRead()

            ds = New DataSet

            rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの読み込みに失敗しました。"
                Exit Try
            End If

            'データが存在しない場合
            If (rtn_com01 = Com01Def.Com01Err.Inv) Then
                rtn_int = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            ' Only the first row is used. With code and company both in the WHERE clause, the
            ' query is expected to match at most one row.
            Me.SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn_int

    End Function

#End Region

#End Region

#Region " 追加系メソッド "

#Region " 通貨マスタ追加 "

    ''' <summary>
    ''' 通貨マスタ追加
    ''' </summary>
    ''' <param name="PI_AddStruct"> [in]     通貨マスタの追加データを格納した構造体</param>
    ''' <param name="PI_CanCommit"> [in]     コミット処理の可・不可(True:可)</param>
    ''' <param name="PO_ErrMsg"> [out]       エラーメッセージ</param>
    ''' <returns>0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypTuka, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "FncInsert"
        Dim rtn_com01 As Com01Def.Com01Err
        ' bolCommit is True only while a transaction opened by this method is still open. The
        ' Finally block uses it to decide whether to roll back.
        Dim bolCommit As Boolean = False
        Dim sbSQL As New System.Text.StringBuilder
        Dim intAns As Integer
        Dim rtn_int As Integer

        rtn_int = -255

        Try
            '初期処理
            PO_ErrMsg = ""
            ' When PI_CanCommit is False, no transaction is begun, committed or rolled back here.
            ' The caller keeps control, so several writes can share one transaction.
            If (PI_CanCommit = True) Then
                rtn_com01 = m_Com01.BeginTrans()
                If (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' Leaves with -255 and bolCommit False, so the Finally block does not roll
                    ' back a transaction that never started.
                    Exit Try
                End If
                bolCommit = True
            End If

            'SQL文の作成
            sbSQL.Length = 0
            sbSQL.AppendLine("INSERT INTO M65_TUKA (")
            sbSQL.AppendLine(" KAISYA_CD, ")
            sbSQL.AppendLine(" TUKA_CD, ")
            sbSQL.AppendLine(" TUKA_NM, ")
            sbSQL.AppendLine(" TUKA_KIGO, ")
            sbSQL.AppendLine(" TANKA_KETA, ")
            sbSQL.AppendLine(" KIN_KETA, ")
            sbSQL.AppendLine(" TRK_YMD, ")
            sbSQL.AppendLine(" MNT_YMD, ")
            sbSQL.AppendLine(" INPMAN, ")
            sbSQL.AppendLine(" CNTER ")
            sbSQL.AppendLine(") VALUES (")

            sbSQL.AppendLine("'" & FncSqlEsc(FK01.gstrKaiCd) & "', ")
            sbSQL.AppendLine("'" & FncSqlEsc(PI_AddStruct.CD) & "', ")
            ' The name and symbol are sent as N'...' Unicode literals so that non-ASCII text is
            ' stored as entered. They are escaped by Com06.Com06_ForSql rather than FncSqlEsc.
            sbSQL.AppendLine("N'" & Com06.Com06_ForSql(PI_AddStruct.NM, False) & "', ")
            sbSQL.AppendLine("N'" & Com06.Com06_ForSql(PI_AddStruct.TUKA_KIGO, False) & "', ")
            ' The digit counts are Integers and are appended as bare numbers.
            sbSQL.AppendLine(PI_AddStruct.TANKA_KETA & ", ")
            sbSQL.AppendLine(PI_AddStruct.KIN_KETA & ", ")
            ' A blank registration date is replaced with the server time from
            ' FK01.gcnnMain.GetSvrTime, so the stored time comes from the server clock rather than
            ' the client clock.
            If (PI_AddStruct.TRK_YMD <> "") Then
                sbSQL.AppendLine("'" & FncSqlEsc(PI_AddStruct.TRK_YMD) & "', ")
            Else
                sbSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            If (PI_AddStruct.MNT_YMD <> "") Then
                sbSQL.AppendLine("'" & FncSqlEsc(PI_AddStruct.MNT_YMD) & "', ")
            Else
                sbSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            sbSQL.AppendLine("'" & FncSqlEsc(PI_AddStruct.INPMAN) & "', ")
            ' Every new row starts at counter 0. FncUpdate adds 1 on each update, and that is the
            ' value FncLockMyRec later compares.
            sbSQL.AppendLine("0 ")
            sbSQL.AppendLine(") ")

            rtn_com01 = m_Com01.RunSql(sbSQL.ToString, intAns)

            '重複エラー
            If (rtn_com01 = Com01Def.Com01Err.PrKeyErr) Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_AddStruct.CD & "])"
                rtn_int = -100
                Exit Try
            ElseIf (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_AddStruct.CD & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの追加に失敗しました。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            ' The commit happens only after the insert succeeded. Every failing branch above
            ' leaves through Exit Try with rtn_int not OK, which triggers the rollback below.
            If (PI_CanCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            ' All three conditions must hold: the call failed, this method owns the transaction,
            ' and it is still open. A caller-owned transaction is never rolled back here, even on
            ' failure.
            If (rtn_int <> RTN_OK) Then
                If (PI_CanCommit = True) Then
                    If (bolCommit = True) Then
                        m_Com01.RollBack()
                        bolCommit = False
                    End If
                End If
            End If
        End Try
        Return rtn_int

    End Function

#End Region

#End Region

#Region " 更新系メソッド "

#Region " 通貨マスタ更新 "

    ''' <summary>
    ''' 通貨マスタ更新
    ''' </summary>
    ''' <param name="PI_UpdStruct"> [in]     通貨マスタの更新データを格納した構造体</param>
    ''' <param name="PI_CanCommit"> [in]     コミット処理の可・不可(True:可)</param>
    ''' <param name="PO_ErrMsg"> [out]       エラーメッセージ</param>
    ''' <returns>0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTuka, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "FncUpdate"
        Dim rtn_com01 As Com01Def.Com01Err
        Dim bolCommit As Boolean = False
        Dim intLock As Integer
        Dim sbSQL As New Text.StringBuilder
        Dim intAns As Integer
        Dim rtn_int As Integer

        rtn_int = -255

        Try
            '初期処理
            PO_ErrMsg = ""
            ' The transaction must be open before FncLockMyRec runs, so that its UPDLOCK is held
            ' until the commit or rollback below.
            If (PI_CanCommit = True) Then
                rtn_com01 = m_Com01.BeginTrans()
                If (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolCommit = True
            End If

            '更新対象レコードがロックされていることを確認
            intLock = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If (intLock <> RTN_OK) Then
                rtn_int = intLock
                Exit Try
            End If

            'SQL文の作成
            sbSQL.Length = 0

            sbSQL.AppendLine("UPDATE M65_TUKA SET ")
            sbSQL.AppendLine(" TUKA_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM, False) & "', ")
            sbSQL.AppendLine(" TUKA_KIGO = N'" & Com06.Com06_ForSql(PI_UpdStruct.TUKA_KIGO, False) & "', ")
            sbSQL.AppendLine(" TANKA_KETA = " & PI_UpdStruct.TANKA_KETA & ", ")
            sbSQL.AppendLine(" KIN_KETA = " & PI_UpdStruct.KIN_KETA & ", ")
            ' A blank MNT_YMD takes the server time, as in FncInsert. TRK_YMD is not in the SET
            ' list, so the registration date is kept.
            If (PI_UpdStruct.MNT_YMD <> "") Then
                sbSQL.AppendLine(" MNT_YMD = '" & FncSqlEsc(PI_UpdStruct.MNT_YMD) & "', ")
            Else
                sbSQL.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            sbSQL.AppendLine(" INPMAN = '" & FncSqlEsc(PI_UpdStruct.INPMAN) & "', ")
            ' The increment is done in SQL on the locked row, so it moves forward from the stored
            ' value, not from the caller's copy.
            sbSQL.AppendLine(" CNTER = (CNTER + 1) ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" TUKA_CD = '" & FncSqlEsc(PI_UpdStruct.CD) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' ")

            rtn_com01 = m_Com01.RunSql(sbSQL.ToString, intAns)
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_UpdStruct.CD & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの更新に失敗しました。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf (intAns <> 1) Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            If (PI_CanCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            If (rtn_int <> RTN_OK) Then
                If (PI_CanCommit = True) Then
                    If (bolCommit = True) Then
                        m_Com01.RollBack()
                        bolCommit = False
                    End If
                End If
            End If
        End Try
        Return rtn_int

    End Function

#End Region

#End Region

#Region " 削除系メソッド "

#Region "通貨コード削除 FncDelete"

    ''' <summary>
    ''' 通貨コード削除
    ''' </summary>
    ''' <param name="PI_Cd">    [in]     通貨コード</param>
    ''' <param name="PI_CanCommit"> [in]     コミット処理の可・不可(True:可)</param>
    ''' <param name="PO_ErrMsg">   [out]     エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "FncDelete"
        Dim rtn_com01 As Com01Def.Com01Err
        Dim bolCommit As Boolean = False
        Dim intLock As Integer
        Dim strSQL As String
        Dim intAns As Integer
        Dim rtn_int As Integer

        rtn_int = -255

        Try
            '初期処理
            PO_ErrMsg = ""

            '他マスタ,伝票で使用されているかチェック
            intAns = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If (intAns < RTN_OK) Then
                Exit Try
            ElseIf (intAns = 15) Then
                rtn_int = -105
                Exit Try
            End If

            ' The transaction covers the lock, the currency delete and the dependent rate delete,
            ' so when this method owns it either all of them are kept or none.
            If (PI_CanCommit = True) Then
                'トランザクション開始
                rtn_com01 = m_Com01.BeginTrans()
                If (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolCommit = True
            End If

            '更新対象レコードがロックされていることを確認
            intLock = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If (intLock <> RTN_OK) Then
                rtn_int = intLock
                Exit Try
            End If

            '通貨マスタ 削除
            strSQL = ""
            strSQL = "DELETE FROM M65_TUKA "

            strSQL &= "WHERE "
            strSQL &= " TUKA_CD = '" & FncSqlEsc(PI_Cd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

            ' The affected-row count is not checked here; the existence of the row was already
            ' confirmed by FncLockMyRec.
            rtn_com01 = m_Com01.RunSql(strSQL, intAns)
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "通貨マスタの更新に失敗しました。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                Exit Try
            End If

            '通貨マスタから削除されていれば他マスタからの削除処理
            intAns = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If (intAns < RTN_OK) Then
                Exit Try
            End If

            If (PI_CanCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            If (rtn_int <> RTN_OK) Then
                If (PI_CanCommit = True) Then
                    If (bolCommit = True) Then
                        m_Com01.RollBack()
                        bolCommit = False
                    End If
                End If
            End If
        End Try
        Return rtn_int

    End Function

#End Region

#Region "更新対象レコードがロックされていることを確認 FncLockMyRec"

    ''' <summary>
    ''' 更新対象レコードがロックされていることを確認
    ''' </summary>
    ''' <param name="PI_Cd">    [in]     通貨コード</param>
    ''' <param name="PO_ErrMsg">   [out]    エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[in ] 更新前のカウンター(-1:チェックしない)</param>
    ''' <returns>0:OK,0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                  ByRef PO_ErrMsg As String _
                                  , Optional ByVal PI_OldCnter As Integer = -1 _
                                  ) As Integer

        Const THIS_METHOD_NAME As String = "FncLockMyRec"
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim rtn_int As Integer

        rtn_int = -255

        Try

            '初期処理
            PO_ErrMsg = ""
            strSQL = ""

            ' UPDLOCK keeps other sessions from taking an update lock on this row until the
            ' surrounding transaction ends. Without a transaction opened by the caller or by
            ' FncUpdate/FncDelete, the lock is released right after the SELECT.
            strSQL = "SELECT CNTER FROM M65_TUKA WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " TUKA_CD = '" & FncSqlEsc(PI_Cd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

            'データセットの生成
            ds = New DataSet

            'データの抽出
            rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' A lock conflict leaves rtn_int at -255. Only the "deleted" case (-150) and a counter
            ' mismatch (-100) get their own codes.
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                Exit Try
            ElseIf (rtn_com01 = Com01Def.Com01Err.Inv) Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                rtn_int = -150
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                Exit Try
            End If

            '初期表示中に更新されていないかをカウンターをチェックすることでみる
            If (PI_OldCnter <> -1) Then
                ' Row 0 is safe to read here because the Inv branch above has already handled the
                ' no-rows case.
                If (CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter) Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg &= "(通貨マスタ　通貨コード[" & PI_Cd & "])"
                    rtn_int = -100
                    Exit Try
                End If
            End If

            ds.Dispose()
            ds = Nothing
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn_int

    End Function

#End Region

#Region "他マスタで使用中かチェック FncDeleteCheck"

    ''' <summary>
    ''' 他マスタで使用中かチェック
    ''' </summary>
    ''' <param name="PI_DelCd"> [in]     削除対象の通貨コード</param>
    ''' <param name="PO_ErrMsg"> [out]    エラーメッセージ</param>
    ''' <returns>0:使用可(未使用),0未満:使用中またはNG</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, _
                                   ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "FncDeleteCheck"
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim strTbl As String, strMess As String
        Dim i As Integer
        Dim rtn_int As Integer

        rtn_int = -255

        Try
            '初期処理
            PO_ErrMsg = ""

            strTbl = ""
            strMess = ""

            '使用されているマスタ、伝票の数だけ
            For i = 0 To 8
                Select Case i
                    Case 0
                        strTbl = "M32_TOKSK"
                        strMess = "得意先マスタ"
                    Case 1
                        strTbl = "M42_SIRSK"
                        strMess = "仕入先マスタ"
                    Case 2
                        strTbl = "M52_HIN"
                        strMess = "商品マスタ"
                    Case 3
                        strTbl = "D06_JYU_HD"
                        strMess = "受注ヘッダ"
                    Case 4
                        strTbl = "D11_URI_HD"
                        strMess = "売上ヘッダ"
                    Case 5
                        strTbl = "D21_HTU_HD"
                        strMess = "発注ヘッダ"
                    Case 6
                        strTbl = "D31_SIR_HD"
                        strMess = "仕入ヘッダ"
                    Case 7
                        strTbl = "D71_NYUKN_HD"
                        strMess = "入金ヘッダ"
                    Case 8
                        strTbl = "D81_SHA_HD"
                        strMess = "支払ヘッダ"
                End Select

                strSQL = ""
                ' Only existence matters: any matching row in the current company blocks the
                ' delete.
                strSQL = "SELECT TUKA_CD FROM " & strTbl & " WHERE TUKA_CD = '" & FncSqlEsc(PI_DelCd) & "' "
                strSQL &= " AND KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

                'データセットの生成
                ds = New DataSet

                'データの抽出
                rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
                ' Here Ok means at least one row was found. This is reported as "in use" and
                ' returns -255, with the table's name in PO_ErrMsg.
                If (rtn_com01 = Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "この通貨は" & strMess & "で使用されているため削除できません(通貨コード[" & PI_DelCd & "])"
                    Exit Try
                ElseIf (rtn_com01 <> Com01Def.Com01Err.Inv) Then
                    PO_ErrMsg = strMess & "での使用チェックに失敗しました(通貨コード[" & PI_DelCd & "])"
                    Exit Try
                End If

                ' The DataSet of each pass is disposed here. When the method exits early, the
                ' Finally block disposes the last one.
                ds.Dispose()
            Next

            '使用されていなかった場合
            rtn_int = RTN_OK
        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn_int

    End Function

#End Region

#Region "他マスタから削除 FncDeleteOtherMst"

    ''' <summary>
    ''' 他マスタから削除(他マスタが存在する場合)
    ''' </summary>
    ''' <param name="PI_DelCd"> [in]    通貨コード</param>
    ''' <param name="PO_ErrMsg">[out]   エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncDeleteOtherMst"
        Dim rtn_com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim strKey As String, strTbl As String, strMess As String
        Dim intMst As Integer, intDel As Integer
        Dim rtn_int As Integer

        rtn_int = -255

        Try
            '初期処理
            PO_ErrMsg = ""

            '更新するマスタはレート
            '↓ただのカウンター
            For intMst = 0 To 0
                Select Case intMst

                    Case 0
                        strKey = "TUKA_CD"
                        strTbl = "M66_RATE"
                        strMess = "月別レートマスタ"

                End Select

                strSQL = ""
                ' The rate rows are locked with UPDLOCK before the DELETE, inside the caller's
                ' transaction.
                strSQL = "SELECT " & strKey & " FROM " & strTbl & " WITH (UPDLOCK) WHERE "
                strSQL &= " " & strKey & " = '" & FncSqlEsc(PI_DelCd) & "' AND "
                strSQL &= " KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

                'データセットの生成
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
                ds = New DataSet

                'データの抽出
                rtn_com01 = m_Com01.ExecuteAdapter(strSQL, ds, "")
                ' Ok means rate rows exist and must be deleted. Inv means there are none, which
                ' counts as success.
                If (rtn_com01 = Com01Def.Com01Err.Ok) Then
                    'レコードが存在していれば削除する
                    strSQL = ""
                    strSQL = "DELETE FROM " & strTbl & " WHERE "
                    strSQL &= " " & strKey & " = '" & FncSqlEsc(PI_DelCd) & "' AND "
                    strSQL &= " KAISYA_CD = '" & FncSqlEsc(FK01.gstrKaiCd) & "' "

                    rtn_com01 = m_Com01.RunSql(strSQL, intDel)
                    ' The deleted-row count in intDel is not checked; any non-negative result from
                    ' RunSql is accepted.
                    If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                        PO_ErrMsg = strMess & "からの削除に失敗しました(通貨コード[" & PI_DelCd & "])"
                        Exit Try
                    End If
                ElseIf (rtn_com01 <> Com01Def.Com01Err.Inv) Then
                    PO_ErrMsg = strMess & "からの削除に失敗しました(通貨コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next

            '他マスタに存在せず、処理は終了
            rtn_int = RTN_OK
        Catch ex As Exception
            Dim currentCallStack As StackTrace = New StackTrace()
            Dim methodInfo As StackFrame = currentCallStack.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & methodInfo.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & methodInfo.GetMethod().Name
        Finally
            Try
                If (ds Is Nothing = False) Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn_int

    End Function

#End Region

#End Region

End Class
