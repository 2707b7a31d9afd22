' Reads, inserts, updates, deletes and bulk-copies the per-partner print product code master. The
' constructor flag fixes whether an instance uses the customer table M09_TOKSK_HIN_INSATU or the
' supplier table M10_SIRSK_HIN_INSATU. Every statement is built as SQL text, with KAISYA_CD taken
' from FK01.gstrKaiCd, and runs through the Com01 object held in Db. Reads go through
' FncMakeSqlRead and come back either as a DataSet or, via SetToStruct, as a list of gtypHinInsatu
' records. FncUpdate and FncDelete call FncLockMyRec first, which takes an UPDLOCK on the row and,
' for updates, compares the CNTER read earlier with the stored one. Each write method either opens
' and ends its own transaction when PI_CanCommit is True or runs inside one the caller manages,
' while FncAllCopy always owns its transaction.
Option Explicit On

Public Class CLS_M09_HinInsatu
    ''' <summary>
    ''' Used only as the prefix of the exception message raised by the constructor.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M09_001"

    ''' <summary>
    ''' Assigned from the constructor argument; every query, statement, lock and transaction call in
    ''' this class is made through this one object.
    ''' </summary>
    Public Db As Com01

    ''<summary>データ種が得意先かどうか</summary>
    Private m_IsToksk As Boolean
    ''' <summary>
    ''' Exposes m_IsToksk, which is set only in the constructor, so an instance works on the same
    ''' table, customer or supplier, for its whole life.
    ''' </summary>
    Public ReadOnly Property orgIsToksk() As Boolean
        Get
            orgIsToksk = m_IsToksk
        End Get
    End Property

    ''' <summary>印刷用商品コード構造体(レコード体)</summary>
    Public Structure gtypHinInsatu
        ''' <summary>
        ''' Holds the customer code, or the supplier code on a supplier instance: the read SQL
        ''' aliases SIRSK_CD to TOKSK_CD, and the write methods put this field into SIRSK_CD.
        ''' </summary>
        Dim TOKSK_CD As String
        Dim HIN_CD As String
        ''' <summary>
        ''' Partner-side product code; the OutHinCd sort orders on this column before the product
        ''' code.
        ''' </summary>
        Dim OUTHIN_CD As String
        Dim HIN_NM As String
        Dim HIN_NM2 As String
        Dim TOKSK_RM As String
        ''' <summary>
        ''' Product names read from M52_HIN for display only; FncInsert and FncUpdate write HIN_NM
        ''' and HIN_NM2 but never these two fields.
        ''' </summary>
        Dim M52_HIN_NM As String
        Dim M52_HIN_NM2 As String
        ''' <summary>
        ''' Both dates are kept as text in yyyy/MM/dd HH:mm:ss form by SetToStruct; the write
        ''' methods ignore them and store server time instead.
        ''' </summary>
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        ''' <summary>
        ''' FncInsert and FncUpdate store this value, while FncAllCopy stores FK01.gstrInpMan
        ''' instead.
        ''' </summary>
        Dim INPMAN As String
        ''' <summary>更新回数 ロック用</summary>
        Dim CNTER As Integer

        ''' <summary>この構造体を使用する処理の更新指示</summary>
        ''' <remarks>ワークで使う事に注意</remarks>
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Resets every field to empty; CNTER -1 is the same value the read SQL gives products with
        ''' no print row, and it is also the value that makes FncLockMyRec skip the counter check.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            HIN_CD = ""
            OUTHIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            TOKSK_RM = ""
            M52_HIN_NM = ""
            M52_HIN_NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' Applied in FncMakeSqlRead; both orders are led by the partner code column of the table in
    ''' use.
    ''' </summary>
    Public Enum enmSort As Integer
        ''' <summary>ソート順 得意先コード、商品コード順で並べる</summary>
        HinCd = 0
        ''' <summary>ソート順 得意先コード、得意先品CD、商品コード順で並べる</summary>
        OutHinCd = 1
    End Enum

    ''' <summary>初期処理</summary>
    ''' <param name="PI_Com01">共通クラス</param>
    ''' <param name="PI_TaisyoIsToksk">データ種 True:得意先 False:仕入先</param>
    ''' <remarks></remarks>
    Sub New(ByRef PI_Com01 As Com01, _
            ByVal PI_TaisyoIsToksk As Boolean)
        ' A missing Com01 raises an exception here, so Db is set whenever construction succeeds.
        If PI_Com01 Is Nothing Then
            Throw New System.Exception(C_CLASS_NAME & "初期化エラー  " & "PI_Com01がNothingです")
        Else
            Db = PI_Com01
        End If
        m_IsToksk = PI_TaisyoIsToksk

    End Sub

    ''' <summary>印刷用商品コードマスタを読み込む。</summary>
    ''' <param name="PI_NeedAllHin">全商品を対象とする場合はTrue</param>
    ''' <param name="PI_TokskCd">得意先、仕入先コード</param>
    ''' <param name="PI_HinCdFr">商品コード（開始）</param>
    ''' <param name="PI_HinCdTo">商品コード（終了）</param>
    ''' <param name="PO_Ds">データ取得するデータセット</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用</param>
    ''' <returns>0:成功 
    '''          15:該当データなし
    '''          -100台:起因エラー系
    '''          </returns>
    ''' <remarks></remarks>
    Public Function GetHinInsatu(ByVal PI_NeedAllHin As Boolean, _
                                 ByVal PI_TokskCd As String, _
                                 ByVal PI_HinCdFr As String, _
                                 ByVal PI_HinCdTo As String, _
                                 ByRef PO_Ds As System.Data.DataSet, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_Sort As enmSort = enmSort.HinCd) As Integer
        Const THIS_METHOD_NAME As String = "GetHinInsatu"
        Dim RS As Com01Def.Com01Err
        Dim SqlTxt As String

        ' -255 is the default result, so every early exit or caught exception returns it; only the
        ' not-found and success paths overwrite it.
        GetHinInsatu = -255

        Try

            PO_ErrMsg = ""
            ' The caller supplies the DataSet and keeps ownership of it; it is filled in place and
            ' not disposed here, unlike the temporary DataSet in the list overload.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "データを設定するDataSetがNothingです"
                Exit Function
            End If

            SqlTxt = ""
            SqlTxt = FncMakeSqlRead(PI_NeedAllHin, PI_TokskCd, PI_HinCdFr, PI_HinCdTo, PI_Sort)

            RS = Db.ExecuteAdapter(SqlTxt, PO_Ds, "")
            ' Any negative Com01Err counts as a read failure and keeps -255 with a message; Inv is
            ' handled as no rows and maps to 15 with an empty message.
            If RS < 0 Then
                PO_ErrMsg = "印刷用商品コードマスタの読み込みに失敗しました。"
                Exit Function
            End If
            If RS = Com01Def.Com01Err.Inv Then
                '見つからない
                GetHinInsatu = 15
                Exit Function
            End If

            GetHinInsatu = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message is the exception text followed by the
            ' declaring type name and the method name; the result stays -255.
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
        End Try

    End Function

    ''' <summary>印刷用商品コードマスタを読み込む。</summary>
    ''' <param name="PI_NeedAllHin">全商品を対象とする場合はTrue</param>
    ''' <param name="PI_TokskCd">得意先、仕入先コード</param>
    ''' <param name="PI_HinCdFr">商品コード（開始）</param>
    ''' <param name="PI_HinCdTo">商品コード（終了）</param>
    ''' <param name="PO_DataList">データ取得するリスト</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用</param>
    ''' <returns>0:成功 
    '''          15:該当データなし
    '''          -100台:起因エラー系
    '''          </returns>
    ''' <remarks></remarks>
    Public Function GetHinInsatu(ByVal PI_NeedAllHin As Boolean, _
                                 ByVal PI_TokskCd As String, _
                                 ByVal PI_HinCdFr As String, _
                                 ByVal PI_HinCdTo As String, _
                                 ByRef PO_DataList As List(Of gtypHinInsatu), _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_Sort As enmSort = enmSort.HinCd) As Integer
        Const THIS_METHOD_NAME As String = "GetHinInsatu(List)"
        Dim RS As Com01Def.Com01Err
        Dim SqlTxt As String

        Dim DS As System.Data.DataSet = Nothing
        ' A single struct is reused for every row. Because gtypHinInsatu is a Structure, List.Add
        ' stores a copy, so filling the next row does not change entries already in the list.
        Dim Strct As New gtypHinInsatu

        GetHinInsatu = -255

        Try

            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "データを設定するリストがNothingです"
                Exit Function
            End If
            ' The list is cleared before the query runs, so a failure or a not-found result leaves
            ' the caller with an empty list rather than entries from an earlier call.
            PO_DataList.Clear()

            SqlTxt = ""
            SqlTxt = FncMakeSqlRead(PI_NeedAllHin, PI_TokskCd, PI_HinCdFr, PI_HinCdTo, PI_Sort)

            DS = New System.Data.DataSet
            RS = Db.ExecuteAdapter(SqlTxt, DS, "")
            If RS < 0 Then
                PO_ErrMsg = "印刷用商品コードマスタの読み込みに失敗しました。"
                Exit Function
            End If
            If RS = Com01Def.Com01Err.Inv Then
                '見つからない
                GetHinInsatu = 15
                DS.Dispose()
                DS = Nothing
                Exit Function
            End If
            ' Rows are appended in the ORDER BY built by FncMakeSqlRead. If SetToStruct throws on
            ' a row, for example on a date CDate cannot convert, the catch returns -255 and the
            ' rows added before it stay in the list.
            For MainLOOP As Integer = 0 To DS.Tables(0).Rows.Count - 1
                SetToStruct(DS.Tables(0).Rows.Item(MainLOOP), Strct)
                PO_DataList.Add(Strct)
            Next
            DS.Dispose()
            DS = Nothing
            GetHinInsatu = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            'DB開放処理
            Try
                ' On the success and not-found paths DS is already Nothing, so this only disposes
                ' it after a failure or an exception.
                If DS Is Nothing = False Then
                    DS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>データをデータテーブル→構造体へ変換</summary>
    ''' <param name="PI_DataRow">変換元データ</param>
    ''' <param name="PO_Struct">変換先データ</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As System.Data.DataRow, _
                            ByRef PO_Struct As gtypHinInsatu)

        ' Initialize sets KousinSiji to Skip, the one field no column fills, so every record
        ' produced here starts with that update instruction.
        PO_Struct.Initialize()

        With PI_DataRow
            ' The print-table columns come from FncMakeSqlRead wrapped in IsNull, so a product
            ' with no print row yields empty strings here instead of DBNull.
            PO_Struct.TOKSK_CD = .Item("TOKSK_CD")
            PO_Struct.HIN_CD = .Item("HIN_CD")
            PO_Struct.OUTHIN_CD = .Item("OUTHIN_CD")
            PO_Struct.HIN_NM = .Item("HIN_NM")
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")
            PO_Struct.TOKSK_RM = .Item("TOKSK_RM")
            PO_Struct.M52_HIN_NM = .Item("M52_HIN_NM")
            PO_Struct.M52_HIN_NM2 = .Item("M52_HIN_NM2")
            ' The invariant culture keeps the text independent of machine settings: a four-digit
            ' year, two-digit month and day, and 24-hour time, separated by the invariant "/" and
            ' ":".
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' This counter is the value FncUpdate later passes to FncLockMyRec as the expected
            ' CNTER.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With
    End Sub

    ''' <summary>データ取得用SQL文を組む</summary>
    ''' <param name="PI_NeedAllHin">全商品を対象とする場合はTrue</param>
    ''' <param name="PI_TokskCd">得意先、仕入先コード</param>
    ''' <param name="PI_HinCdFr">商品コード（開始）</param>
    ''' <param name="PI_HinCdTo">商品コード（終了）</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead(ByVal PI_NeedAllHin As Boolean, _
                                    ByVal PI_TokskCd As String, _
                                     ByVal PI_HinCdFr As String, _
                                     ByVal PI_HinCdTo As String, _
                                     ByVal PI_Sort As enmSort) As String
        ' Builds one SELECT with M52_HIN as the driving table, joining the print table for the
        ' current partner type and the partner master for its short name. Example for customers
        ' with PI_NeedAllHin False, code A1, range 100 to blank and the HinCd sort: INNER JOIN ON
        ' M.TOKSK_CD = 'A1' AND HN.HIN_CD = M.HIN_CD AND M.KAISYA_CD, then WHERE HN.HIN_CD >=
        ' '100' AND HN.KAISYA_CD, then ORDER BY M.TOKSK_CD, HN.HIN_CD.
        Dim SB As New System.Text.StringBuilder
        SB.Length = 0
        SB.AppendLine("SELECT ")
        ' The M52 names carry an M52_ prefix so that they do not collide with the print table's
        ' own HIN_NM and HIN_NM2 columns in the same result.
        SB.AppendLine(" HN.HIN_CD, HN.HIN_NM AS M52_HIN_NM, HN.HIN_NM2 AS M52_HIN_NM2, ")
        If m_IsToksk = True Then
            SB.AppendLine(" IsNull(M.TOKSK_CD, '') AS TOKSK_CD,  ")
            SB.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        Else
            ' On supplier instances the supplier code and name are aliased to TOKSK_CD and
            ' TOKSK_RM, so SetToStruct reads the same column names for both partner types.
            SB.AppendLine(" IsNull(M.SIRSK_CD, '') AS TOKSK_CD,  ")
            SB.AppendLine(" IsNull(SK.SIRSK_RM, '') AS TOKSK_RM, ")
        End If

        SB.AppendLine(" IsNull(M.OUTHIN_CD, '') AS OUTHIN_CD,  ")
        SB.AppendLine(" IsNull(M.HIN_NM, '') AS HIN_NM,  ")
        SB.AppendLine(" IsNull(M.HIN_NM2, '') AS HIN_NM2,  ")
        SB.AppendLine(" IsNull(M.TRK_YMD, '') AS TRK_YMD, ")
        SB.AppendLine(" IsNull(M.MNT_YMD, '') AS MNT_YMD, ")
        SB.AppendLine(" IsNull(M.INPMAN, '') AS INPMAN, ")
        ' A product with no print row gets CNTER -1, the same value as Initialize's default.
        SB.AppendLine(" IsNull(M.CNTER, -1) AS CNTER ")
        SB.AppendLine("FROM ")
        SB.AppendLine(" M52_HIN AS HN ")
        ' INNER JOIN returns only products that have a print row. LEFT JOIN, used when
        ' PI_NeedAllHin is True, returns every product in range, with the print columns filled by
        ' the IsNull defaults.
        If m_IsToksk = True Then
            If PI_NeedAllHin = False Then
                SB.AppendLine(" INNER JOIN M09_TOKSK_HIN_INSATU AS M ON ")
            Else
                SB.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS M ON ")
            End If
            ' The partner filter sits in the ON clause and not in WHERE, so under LEFT JOIN it
            ' limits which print rows match instead of removing products. A blank or all-space
            ' code matches the print rows of every partner.
            If PI_TokskCd.Trim <> "" Then
                ' Single quotes are doubled before the value is embedded, so O'K becomes 'O''K' in
                ' the SQL.
                SB.AppendLine(" M.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            End If
            SB.AppendLine(" HN.HIN_CD = M.HIN_CD AND ")
            SB.AppendLine(" M.KAISYA_CD  = '" & FK01.gstrKaiCd & "'")
            ' The partner master is always left-joined, so a missing master row gives an empty
            ' TOKSK_RM instead of dropping the product.
            SB.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SB.AppendLine(" TK.TOKSK_CD = M.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        Else
            If PI_NeedAllHin = False Then
                SB.AppendLine(" INNER JOIN M10_SIRSK_HIN_INSATU AS M ON ")
            Else
                SB.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS M ON ")
            End If
            If PI_TokskCd.Trim <> "" Then
                SB.AppendLine(" M.SIRSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            End If
            SB.AppendLine(" HN.HIN_CD = M.HIN_CD AND ")
            SB.AppendLine(" M.KAISYA_CD  = '" & FK01.gstrKaiCd & "'")
            SB.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            SB.AppendLine(" SK.SIRSK_CD = M.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End If
        SB.AppendLine(" WHERE ")
        ' Each bound is optional and inclusive, and the comparison is on strings. For example,
        ' From 10 and To 20 also admit 100 and 1999.
        If PI_HinCdFr <> "" Then
            SB.AppendLine(" HN.HIN_CD >= '" & Replace(PI_HinCdFr, "'", "''") & "' AND ")
        End If
        If PI_HinCdTo <> "" Then
            SB.AppendLine(" HN.HIN_CD <= '" & Replace(PI_HinCdTo, "'", "''") & "' AND ")
        End If
        ' The KAISYA_CD condition closes the WHERE, so each optional range condition above can end
        ' with AND safely.
        SB.AppendLine(" HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' In ascending order SQL Server puts NULL partner codes first, so under LEFT JOIN the
        ' products without a print row come ahead of the rest.
        If PI_Sort = enmSort.HinCd Then
            If Me.orgIsToksk = True Then
                SB.AppendLine("ORDER BY M.TOKSK_CD, HN.HIN_CD ASC ")
            Else
                SB.AppendLine("ORDER BY M.SIRSK_CD, HN.HIN_CD ASC ")
            End If
        Else
            If Me.orgIsToksk = True Then
                SB.AppendLine("ORDER BY M.TOKSK_CD,M.OUTHIN_CD ASC, HN.HIN_CD ASC ")
            Else
                SB.AppendLine("ORDER BY M.SIRSK_CD, M.OUTHIN_CD ASC, HN.HIN_CD ASC ")
            End If
        End If

        FncMakeSqlRead = SB.ToString
    End Function

    ''' <summary>指定された印刷用商品コードマスタを追加登録する</summary>
    ''' <param name="PI_Struct">追加する印刷用商品コードマスタ</param>
    ''' <param name="PI_CanCommit">コミットする時はTrue エラー時にロールバック要求するならTrue　それ以外はFalse</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用 システムエラー系のエラー発生時のみセットされる</param>
    ''' <returns>  0:成功 
    '''         -100台:起因エラー系
    '''         </returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_Struct As gtypHinInsatu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        Dim RSCom As Com01Def.Com01Err
        Dim InTrans As Boolean = False
        Const THIS_METHOD_NAME As String = "FncInsert"
        Dim ReSQL As New System.Text.StringBuilder
        ' Stays -255 unless the INSERT succeeds and, when this call owns the transaction, Commit
        ' returns.
        FncInsert = -255

        Try
            PO_ErrMsg = ""
            ' When PI_CanCommit is False no transaction is begun here and InTrans stays False, so
            ' the Finally never rolls back and the caller decides whether to commit.
            If PI_CanCommit Then
                '開始
                RSCom = Db.BeginTrans()
                If RSCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                InTrans = True
            End If

            ReSQL.Length = 0
            If Me.orgIsToksk = True Then
                ReSQL.AppendLine("INSERT INTO M09_TOKSK_HIN_INSATU (")
                ReSQL.AppendLine(" KAISYA_CD, ")
                ReSQL.AppendLine(" TOKSK_CD, ")
                ReSQL.AppendLine(" HIN_CD, ")
                ReSQL.AppendLine(" OUTHIN_CD, ")
                ReSQL.AppendLine(" HIN_NM, ")
                ReSQL.AppendLine(" HIN_NM2, ")
                ReSQL.AppendLine(" TRK_YMD,")
                ReSQL.AppendLine(" MNT_YMD,")
                ReSQL.AppendLine(" INPMAN ")
                ReSQL.AppendLine(") VALUES (")
                ' The codes and INPMAN have their quotes doubled, while OUTHIN_CD and the names go
                ' through Com06.Com06_ForSql, and the names are sent as N'' Unicode literals.
                ReSQL.AppendLine("'" & FK01.gstrKaiCd & "', ")
                ReSQL.AppendLine("'" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "', ")
                ReSQL.AppendLine("'" & Replace(PI_Struct.HIN_CD, "'", "''") & "', ")
                ReSQL.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.OUTHIN_CD, False) & "', ")
                ReSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM, False) & "', ")
                ReSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM2, False) & "', ")
                ' TRK_YMD and MNT_YMD come from two GetSvrTime calls, not from the struct's date
                ' fields, which are ignored on insert.
                ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine("'" & Replace(PI_Struct.INPMAN, "'", "''") & "' ")
                ' CNTER is not in the column list, so a new row starts with whatever the table
                ' gives it by default.
                ReSQL.AppendLine(") ")
            Else
                ReSQL.AppendLine("INSERT INTO M10_SIRSK_HIN_INSATU (")
                ReSQL.AppendLine(" KAISYA_CD, ")
                ReSQL.AppendLine(" SIRSK_CD, ")
                ReSQL.AppendLine(" HIN_CD, ")
                ReSQL.AppendLine(" OUTHIN_CD, ")
                ReSQL.AppendLine(" HIN_NM, ")
                ReSQL.AppendLine(" HIN_NM2, ")
                ReSQL.AppendLine(" TRK_YMD,")
                ReSQL.AppendLine(" MNT_YMD,")
                ReSQL.AppendLine(" INPMAN ")
                ReSQL.AppendLine(") VALUES (")
                ReSQL.AppendLine("'" & FK01.gstrKaiCd & "', ")
                ReSQL.AppendLine("'" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "', ")
                ReSQL.AppendLine("'" & Replace(PI_Struct.HIN_CD, "'", "''") & "', ")
                ReSQL.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.OUTHIN_CD, False) & "', ")
                ReSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM, False) & "', ")
                ReSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM2, False) & "', ")
                ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine("'" & Replace(PI_Struct.INPMAN, "'", "''") & "' ")
                ReSQL.AppendLine(") ")
            End If
            RSCom = Db.RunSql(ReSQL.ToString, 0)
            Select Case RSCom
                ' PrKeyErr, LockErr and every other failure keep the -255 result; they differ only
                ' in the message the user sees.
                Case Com01Def.Com01Err.PrKeyErr '既に存在しているとき
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    Exit Function
                Case Com01Def.Com01Err.LockErr 'ロックエラー発生時
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    '追加成功
                Case Else 'その他のエラー発生時
                    PO_ErrMsg = "マスタの追加に失敗しました。"
                    Exit Function
            End Select

            ' InTrans is cleared only after Commit returns, so if Commit throws, the result is
            ' still -255 and the Finally rolls back.
            If PI_CanCommit Then
                Db.Commit()
                InTrans = False
            End If

            '成功
            FncInsert = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            'コミットフラグが立っていて、処理が失敗で終わっている場合はロールバック
            If FncInsert <> 0 And PI_CanCommit = True And InTrans = True Then
                Db.RollBack()
                InTrans = False
            End If

            ' Any message, including one from an exception, gets the table type and the partner
            ' and product codes appended, so the caller can show it without more context.
            If PO_ErrMsg <> "" Then
                If Me.orgIsToksk = True Then
                    PO_ErrMsg = PO_ErrMsg & "(得意先印刷用商品コードマスタ　得意先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & "(仕入先印刷用商品コードマスタ　仕入先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                End If
            End If
        End Try
    End Function

    ''' <summary>指定された印刷用商品コードマスタを更新する</summary>
    ''' <param name="PI_Struct">更新する商品コードマスタ</param>
    ''' <param name="PI_CanCommit">コミットする時はTrue エラー時にロールバック要求するならTrue　それ以外はFalse</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用 システムエラー系のエラー発生時のみセットされる</param>
    ''' <returns>  0:成功
    '''         -100:他の端末または他の処理から更新されている
    '''         -150:他の端末または他の処理により削除されている
    '''         -100台:起因エラー系
    '''         </returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_Struct As gtypHinInsatu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        Dim RSCom As Com01Def.Com01Err
        Dim InTrans As Boolean = False
        Const THIS_METHOD_NAME As String = "FncUpdate"
        Dim ReSQL As New System.Text.StringBuilder
        FncUpdate = -255

        Try
            PO_ErrMsg = ""
            If PI_CanCommit Then
                '開始
                RSCom = Db.BeginTrans()
                If RSCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                InTrans = True
            End If

            'ロック
            Dim intRtn As Integer = FncLockMyRec(PI_Struct.TOKSK_CD, PI_Struct.HIN_CD, PO_ErrMsg, PI_Struct.CNTER)
            ' Integer-to-Boolean conversion makes any nonzero lock result, including -255 for a
            ' lock error, end the update with that same code.
            If intRtn Then
                FncUpdate = intRtn
                Exit Function
            End If

            ReSQL.Length = 0
            If Me.orgIsToksk = True Then
                ReSQL.AppendLine("UPDATE M09_TOKSK_HIN_INSATU SET ")
                ReSQL.AppendLine(" OUTHIN_CD = '" & Com06.Com06_ForSql(PI_Struct.OUTHIN_CD, False) & "', ")
                ReSQL.AppendLine(" HIN_NM =  N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM, False) & "', ")
                ReSQL.AppendLine(" HIN_NM2 =  N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM2, False) & "', ")
                ReSQL.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine(" INPMAN = '" & Replace(PI_Struct.INPMAN, "'", "''") & "', ")
                ' The server increments the counter, so the 3 in the example becomes 4, and any
                ' session still holding 3 fails its next lock check.
                ReSQL.AppendLine(" CNTER = (CNTER + 1) ")
                ReSQL.AppendLine("WHERE ")
                ReSQL.AppendLine(" TOKSK_CD = '" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "' AND ")
                ReSQL.AppendLine(" HIN_CD = '" & Replace(PI_Struct.HIN_CD, "'", "''") & "' AND ")
                ReSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            Else
                ReSQL.AppendLine("UPDATE M10_SIRSK_HIN_INSATU SET ")
                ReSQL.AppendLine(" OUTHIN_CD = '" & Com06.Com06_ForSql(PI_Struct.OUTHIN_CD, False) & "', ")
                ReSQL.AppendLine(" HIN_NM =  N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM, False) & "', ")
                ReSQL.AppendLine(" HIN_NM2 =  N'" & Com06.Com06_ForSql(PI_Struct.HIN_NM2, False) & "', ")
                ReSQL.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
                ReSQL.AppendLine(" INPMAN = '" & Replace(PI_Struct.INPMAN, "'", "''") & "', ")
                ReSQL.AppendLine(" CNTER = (CNTER + 1) ")
                ReSQL.AppendLine("WHERE ")
                ReSQL.AppendLine(" SIRSK_CD = '" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "' AND ")
                ReSQL.AppendLine(" HIN_CD = '" & Replace(PI_Struct.HIN_CD, "'", "''") & "' AND ")
                ReSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End If
            Dim LC_Cnt As Integer
            ' LC_Cnt is checked against 1 below; any other count, zero or several, is reported as
            ' no data updated and keeps -255.
            RSCom = Db.RunSql(ReSQL.ToString, LC_Cnt)
            Select Case RSCom
                Case Com01Def.Com01Err.LockErr 'ロックエラー発生時
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    If LC_Cnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        Exit Function
                    End If
                    '更新成功
                Case Else 'その他のエラー発生時
                    PO_ErrMsg = "マスタの更新に失敗しました。"
                    Exit Function
            End Select

            If PI_CanCommit Then
                Db.Commit()
                InTrans = False
            End If

            '成功
            FncUpdate = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            'コミットフラグが立っていて、処理が失敗で終わっている場合はロールバック
            If FncUpdate <> 0 And PI_CanCommit = True And InTrans = True Then
                Db.RollBack()
                InTrans = False
            End If

            If PO_ErrMsg <> "" Then
                If Me.orgIsToksk = True Then
                    PO_ErrMsg = PO_ErrMsg & "(得意先印刷用商品コードマスタ　得意先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & "(仕入先印刷用商品コードマスタ　仕入先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                End If
            End If
        End Try
    End Function

    ''' <summary>指定された印刷用商品コードマスタを物理削除する</summary>
    ''' <param name="PI_Struct">削除する印刷用商品コードマスタ</param>
    ''' <param name="PI_CanCommit">コミットする時はTrue エラー時にロールバック要求するならTrue　それ以外はFalse</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用 システムエラー系のエラー発生時のみセットされる</param>
    ''' <returns>  0:成功
    '''         -150:他の端末または他の処理により削除されている
    '''         -100台:起因エラー系
    '''         </returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByRef PI_Struct As gtypHinInsatu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        Dim RSCom As Com01Def.Com01Err
        Dim InTrans As Boolean = False
        Const THIS_METHOD_NAME As String = "FncDelete"
        Dim SQL As String
        FncDelete = -255

        Try
            PO_ErrMsg = ""
            If PI_CanCommit Then
                '開始
                RSCom = Db.BeginTrans()
                If RSCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                InTrans = True
            End If

            'ロック
            Dim intRtn As Integer = FncLockMyRec(PI_Struct.TOKSK_CD, PI_Struct.HIN_CD, PO_ErrMsg, -1)
            If intRtn Then
                FncDelete = intRtn
                Exit Function
            End If

            SQL = ""
            If Me.orgIsToksk Then
                SQL = "DELETE FROM M09_TOKSK_HIN_INSATU "
                SQL = SQL & "WHERE "
                SQL = SQL & " TOKSK_CD = '" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "' AND "
            Else
                SQL = "DELETE FROM M10_SIRSK_HIN_INSATU "
                SQL = SQL & "WHERE "
                SQL = SQL & " SIRSK_CD = '" & Replace(PI_Struct.TOKSK_CD, "'", "''") & "' AND "
            End If
            ' Deletes by key without checking a row count, because the lock just before already
            ' returned -150 if the row had gone.
            SQL = SQL & " HIN_CD = '" & Replace(PI_Struct.HIN_CD, "'", "''") & "' AND "
            SQL = SQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            RSCom = Db.RunSql(SQL, 0)
            Select Case RSCom
                Case Com01Def.Com01Err.LockErr 'ロックエラー発生時
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '成功

                Case Else 'その他のエラー発生時
                    PO_ErrMsg = "マスタの更新に失敗しました。"
                    Exit Function
            End Select

            If PI_CanCommit Then
                Db.Commit()
                InTrans = False
            End If

            '成功
            FncDelete = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            'コミットフラグが立っていて、処理が失敗で終わっている場合はロールバック
            If FncDelete <> 0 And PI_CanCommit = True And InTrans = True Then
                Db.RollBack()
                InTrans = False
            End If

            If PO_ErrMsg <> "" Then
                If Me.orgIsToksk = True Then
                    PO_ErrMsg = PO_ErrMsg & "(得意先印刷用商品コードマスタ　得意先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & "(仕入先印刷用商品コードマスタ　仕入先コード[" & PI_Struct.TOKSK_CD & "]、商品コード[" & PI_Struct.HIN_CD & "])"
                End If
            End If
        End Try

    End Function

    ''' <summary>印刷用商品コードマスタ更新／削除時のロック</summary>
    ''' <param name="PI_TokskCd">ロックする得意先、仕入先コード</param>
    ''' <param name="PI_HinCd">ロックする商品コード 空白時は全商品</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用 システムエラー系のエラー発生時のみセットされる</param>
    ''' <param name="PI_OldCnter">更新前の更新回数 -1以外を指定時は一致しないとエラーになる</param>
    ''' <returns>正常にロックできたら0
    '''          -100:他の端末または他の処理から更新されている
    '''          -150:他の端末または他の処理により削除されている
    ''' </returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_TokskCd As String, _
                                 ByVal PI_HinCd As String, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Selects CNTER WITH (UPDLOCK), which in SQL Server holds the lock on the matching rows
        ' until the transaction ends; FncUpdate, FncDelete and FncAllCopy each call this after
        ' their transaction has begun.
        Const THIS_METHOD_NAME As String = "FncLockMyRec"
        Dim RSCom As Com01Def.Com01Err
        Dim SqlTxt As String
        Dim DS As System.Data.DataSet = Nothing
        FncLockMyRec = -255 '戻り値

        Try

            PO_ErrMsg = ""

            SqlTxt = ""
            If Me.orgIsToksk = True Then
                SqlTxt = "SELECT CNTER FROM M09_TOKSK_HIN_INSATU WITH (UPDLOCK) "
                SqlTxt = SqlTxt & "WHERE "
                SqlTxt = SqlTxt & " TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            Else
                SqlTxt = "SELECT CNTER FROM M10_SIRSK_HIN_INSATU WITH (UPDLOCK) "
                SqlTxt = SqlTxt & "WHERE "
                SqlTxt = SqlTxt & " SIRSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            End If
            ' A blank product code selects and locks every row of the partner, which is how
            ' FncAllCopy locks a whole source or destination.
            If PI_HinCd <> "" Then
                SqlTxt = SqlTxt & " HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            End If
            SqlTxt = SqlTxt & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            DS = New System.Data.DataSet
            RSCom = Db.ExecuteAdapter(SqlTxt, DS, "")
            ' LockErr is tested first and keeps -255 with its own message.
            If RSCom = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                Exit Function
            End If

            Select Case RSCom
                Case Com01Def.Com01Err.Ok
                    ' Only the first returned row is compared, which is the single keyed row when
                    ' a product code is given.
                    If PI_OldCnter <> -1 Then
                        If CInt(DS.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If
                ' Inv, treated as no matching row, becomes -150 so that callers can tell a deleted
                ' record from other failures.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    FncLockMyRec = -150
                    Exit Function
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    Exit Function
            End Select
            DS.Dispose()
            DS = Nothing
            FncLockMyRec = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            'DB開放処理
            Try
                If DS Is Nothing = False Then
                    DS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>レコード複写</summary>
    ''' <param name="PI_CdMoto">複写元 得意先、仕入先コード</param>
    ''' <param name="PI_CdSaki">複写先 得意先、仕入先コード</param>
    ''' <param name="PO_ErrMsg">エラー発生時の詳細メッセージ返却用 システムエラー系のエラー発生時のみセットされる</param>
    ''' <returns>0:成功 
    '''          -100台:起因エラー系
    ''' </returns>
    ''' <remarks></remarks>
    Public Function FncAllCopy(ByVal PI_CdMoto As String, _
                               ByRef PI_CdSaki As String, _
                               ByRef PO_ErrMsg As String) As Integer
        ' Replaces every print row of PI_CdSaki with copies of the rows of PI_CdMoto in one
        ' transaction: lock the source, lock the destination, delete the destination,
        ' insert-select from the source, commit. For example, if source A has 3 rows and
        ' destination B has 5, B has exactly 3 rows after the commit.
        Const THIS_METHOD_NAME As String = "FncAllCopy"
        Dim InTrans As Boolean = False
        Dim Ret As Integer
        Dim ReSQL As New System.Text.StringBuilder
        FncAllCopy = -255

        Try
            PO_ErrMsg = ""


            If Db.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            InTrans = True

            ' -150 here means the source has no rows. The user is asked, with No as the default
            ' button, whether to go on; Yes continues, and because the INSERT SELECT then copies
            ' nothing, the destination ends up empty.
            Ret = FncLockMyRec(PI_CdMoto, "", PO_ErrMsg, -1)
            If Ret <> 0 Then
                If Ret = -150 Then
                    PO_ErrMsg = ""
                    If MessageBox.Show("複写元に登録データがありません。続行すると複写先のデータは０件になりますがよろしいですか？", "複写指定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        'この場合は・・・複写元が無いので複写先は削除して終了
                    Else
                        ' Choosing No returns -255 with an empty message, and the Finally rolls
                        ' the transaction back.
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End If

            Ret = FncLockMyRec(PI_CdSaki, "", PO_ErrMsg, -1)
            ' A destination with no rows (-150) is accepted because it is about to be filled; only
            ' other lock results stop the copy.
            If (Ret <> 0) And (Ret <> -150) Then
                'ロック失敗
                Exit Function
            Else
                'ロック成功時はメッセージをクリア（中で無用なメッセージが出ているので）
                PO_ErrMsg = ""
            End If

            ReSQL.Length = 0

            '複写先の印刷用商品コードマスタを全件削除
            If Me.orgIsToksk Then
                ReSQL.AppendLine("DELETE FROM M09_TOKSK_HIN_INSATU WHERE ")
                ReSQL.AppendLine(" TOKSK_CD = '" & Replace(PI_CdSaki, "'", "''") & "' AND ")
                ReSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            Else
                ReSQL.AppendLine("DELETE FROM M10_SIRSK_HIN_INSATU WHERE ")
                ReSQL.AppendLine(" SIRSK_CD = '" & Replace(PI_CdSaki, "'", "''") & "' AND ")
                ReSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            End If
            Ret = 0
            ' The delete count written to Ret is not checked, so an already empty destination is
            ' not an error.
            If Db.RunSql(ReSQL.ToString, Ret) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "複写先データの削除に失敗しました"
                Exit Function
            End If


            ReSQL.Length = 0
            '印刷用商品コードマスタを複写
            If Me.orgIsToksk Then
                ReSQL.AppendLine("INSERT INTO M09_TOKSK_HIN_INSATU (")
                ReSQL.AppendLine(" KAISYA_CD, ")
                ReSQL.AppendLine(" TOKSK_CD, ")
            Else
                ReSQL.AppendLine("INSERT INTO M10_SIRSK_HIN_INSATU (")
                ReSQL.AppendLine(" KAISYA_CD, ")
                ReSQL.AppendLine(" SIRSK_CD, ")
            End If
            ReSQL.AppendLine(" HIN_CD, ")
            ReSQL.AppendLine(" OUTHIN_CD, ")
            ReSQL.AppendLine(" HIN_NM, ")
            ReSQL.AppendLine(" HIN_NM2, ")
            ReSQL.AppendLine(" TRK_YMD, ")
            ReSQL.AppendLine(" MNT_YMD, ")
            ReSQL.AppendLine(" INPMAN ")
            ReSQL.AppendLine(") ")

            ReSQL.AppendLine(" SELECT ")
            ' Only HIN_CD, OUTHIN_CD and the two names come from the source rows. KAISYA_CD and
            ' the destination code are constants, both dates take server time, and INPMAN is
            ' FK01.gstrInpMan. CNTER is not listed, so the copies start at the table's default.
            ReSQL.AppendLine("'" & FK01.gstrKaiCd & "', ")
            ReSQL.AppendLine("'" & Replace(PI_CdSaki, "'", "''") & "', ")
            ReSQL.AppendLine("  HIN_CD, ")
            ReSQL.AppendLine("  OUTHIN_CD, ")
            ReSQL.AppendLine("  HIN_NM, ")
            ReSQL.AppendLine("  HIN_NM2, ")
            ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
            ReSQL.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "',")
            ReSQL.AppendLine("'" & FK01.gstrInpMan & "' ")
            If Me.orgIsToksk Then
                ReSQL.AppendLine(" FROM M09_TOKSK_HIN_INSATU WHERE ")
                ReSQL.AppendLine(" TOKSK_CD = '" & Replace(PI_CdMoto, "'", "''") & "' AND ")
            Else
                ReSQL.AppendLine(" FROM M10_SIRSK_HIN_INSATU WHERE ")
                ReSQL.AppendLine(" SIRSK_CD = '" & Replace(PI_CdMoto, "'", "''") & "' AND ")
            End If
            ReSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            Ret = 0
            If Db.RunSql(ReSQL.ToString, Ret) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "複写先データの追加に失敗しました"
                Exit Function
            End If

            ' The commit is unconditional because this method always opens its own transaction,
            ' whatever the caller is doing.
            Db.Commit()
            InTrans = False

            '成功
            FncAllCopy = 0

        Catch ex As Exception
            Dim Fm As New System.Diagnostics.StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & Fm.GetMethod().ReflectedType.ToString & vbNewLine & Fm.GetMethod().Name
            Exit Function

        Finally
            '処理が失敗で終わっている場合はロールバック
            If FncAllCopy <> 0 And InTrans = True Then
                Db.RollBack()
                InTrans = False
            End If
        End Try
    End Function

End Class
