''' <summary>
''' Reads, writes and checks bill-of-materials data: a header row per finished product in
''' M59_KOUSEI_HD, its component lines in M59_KOUSEI_BD, names joined from M52_HIN, and the
''' KOUSEI_FL flag kept on the product's M52_HIN row. Every statement is built as SQL text, quoted
''' by FncSqlStr, limited to the company code in gstrKaiCd, and run on the Com01 object given to the
''' constructor. FncInsert, FncUpdate and FncDelete open a transaction only when PI_CanCommit is
''' True, lock rows first, then call the private header, body and M52_HIN helpers in a fixed order.
''' Each function returns -255 or a KouseiDefinitions code and puts its message text in PO_ErrMsg.
''' </summary>
Public Class CLS_M59_Kousei

    Const C_CLASS_NAME As String = "CLS_M59_Kousei"               'クラス名

    ''' <summary>
    ''' Shared by every method for reads, statements and transaction control. It is set once by the
    ''' constructor, but it is public, so callers can swap it; later calls then use the new
    ''' connection.
    ''' </summary>
    Public Database As Com01                                   '共通クラス

    '
    '構成品マスタオブジェクトの初期化
    '
    Public Sub New(ByRef PI_Com01 As Com01)


        ' A missing Com01 is rejected here with an exception, so the other methods can use
        ' Database without checking it for Nothing.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M59_Kousei初期化エラー  PI_Com01がNothingです")
        End If

        Database = PI_Com01
    End Sub
    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PO_DataList">【出力】　取得データ</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKouseiHin(ByVal PI_KanseiHinCd As String, _
                                 ByRef PO_DataList As List(Of BomHeader), _
                                 ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "GetKouseiHin"
        Dim strSQL As String = ""
        Dim rtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim sData As BomHeader = New BomHeader

        Dim i As Integer
        ' -255 is the generic failure result. Any Exit Try taken before a specific code is
        ' assigned, and any caught exception, leaves it as the return value.
        GetKouseiHin = -255

        Try
            PO_ErrMsg = ""

            ' The list is supplied and owned by the caller. It is cleared rather than replaced, so
            ' a caller holding the same reference sees the new contents.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "構成品データを設定するリストがNothingです"
                Exit Try
            End If
            ' Clearing happens before the query runs, so on any later failure the caller gets an
            ' empty list, not stale rows.
            PO_DataList.Clear()


            'SQL文の作成
            strSQL = ""
            ' An empty code reads every header of the company. A non-empty code reads one product.
            ' Either way the rows come back as one row per header and body-line pair.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            'DataSetの生成
            ds = New DataSet
            '構成品マスタオープン
            rtn = Database.ExecuteAdapter(strSQL, ds, "")

            ' A negative Com01 result is a read failure and ends with -255. Inv is checked
            ' separately because this class treats it as "no rows" and maps it to cRTN_NOTFOUND.
            If rtn < 0 Then
                PO_ErrMsg = "構成品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' With no matching header the list stays empty after the Clear above, and the caller
            ' gets cRTN_NOTFOUND instead of success.
            If rtn = Com01Def.Com01Err.Inv Then
                GetKouseiHin = KouseiDefinitions.cRTN_NOTFOUND
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            '構造体に格納
            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' Row 0 always opens a header. After that, a change of KANSEIHIN_CD starts the
                ' next one. SetToStruct re-runs Initialize, which gives sData a fresh Lines list
                ' for each new product.
                If i = 0 Or sData.KANSEIHIN_CD <> CStr(ds.Tables(0).Rows(i)("KANSEIHIN_CD")) Then
                    SetToStruct(ds.Tables(0).Rows(i), sData)
                    SetToStructBd(ds.Tables(0).Rows(i), sData)
                    ' Add stores a copy of the structure, but the copy's Lines field refers to the
                    ' same List object as sData. Later body rows added to sData in the Else branch
                    ' therefore land in the header already in PO_DataList.
                    PO_DataList.Add(sData)
                Else
                    'ボディ部分の追加
                    SetToStructBd(ds.Tables(0).Rows(i), sData)
                End If
            Next

            'メモリ解放
            ds.Dispose()
            ds = Nothing

            GetKouseiHin = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            ' A StackTrace built inside the Catch has the current method as frame 0. The message
            ' therefore ends with this class and method name, and the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' The Finally disposes the DataSet on every exit path, including an exception before
            ' the normal Dispose. Errors during that cleanup are swallowed so they cannot replace
            ' the result.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Copies only the header columns of one joined row. Initialize runs first, so any lines
    ''' already in PO_Struct are dropped and Lines starts empty.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                            ByRef PO_Struct As BomHeader)

        'データセットの内容を構造体に格納する

        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.KANSEIHIN_CD = .Item("KANSEIHIN_CD")
            PO_Struct.KOUSEI_FL = .Item("KOUSEI_FL")
            PO_Struct.KANSEIHIN_Nm = .Item("KANSEIHIN_NM")
            PO_Struct.KANSEIHIN_Nm2 = .Item("KANSEIHIN_NM2")
            ' Dates are written in a fixed yyyy/MM/dd HH:mm:ss form with invariant formatting. The
            ' string can then go back unchanged into the quoted date values that FncInsertHd,
            ' FncInsertBd and FncUpdateHd build.
            PO_Struct.RegisteredDate = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.ModifiedDate = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub
    ''' <summary>
    ''' Builds one body line from a joined row and appends it to PO_Struct.Lines. This needs Lines
    ''' to exist already, which SetToStruct's Initialize guarantees in GetKouseiHin.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_DataRow As DataRow, _
                      ByRef PO_Struct As BomHeader)

        'データセットの内容を構造体に格納する

        Dim bdStruct As gtypKouseiBd = New gtypKouseiBd
        bdStruct.Initialize()

        With PI_DataRow
            bdStruct.KANSEIHIN_CD = .Item("KANSEIHIN_CD")
            bdStruct.KOUSEI_FL = .Item("KOUSEI_FL")
            bdStruct.LINE_NO = .Item("LINE_NO")
            bdStruct.ItemCode = .Item("HIN_CD")
            ' Name columns come from a LEFT JOIN to M52_HIN, so they can be DBNull when the item
            ' is not in the product master. They become empty strings here.
            bdStruct.ItemName = If(.IsNull("HIN_NM"), "", .Item("HIN_NM"))
            bdStruct.ItemNameAlt = If(.IsNull("HIN_NM2"), "", .Item("HIN_NM2"))
            bdStruct.G_TANKA_FL = If(.IsNull("G_TANKA_FL"), "", .Item("G_TANKA_FL"))
            bdStruct.InputQuantity = .Item("IRI_SUR")
            bdStruct.CASE_SUR = .Item("CASE_SUR")
            bdStruct.Quantity = .Item("SUR")
            bdStruct.RequiredQuantity = .Item("JUR")
        End With

        ' A header with no body rows still comes back as one joined row, with LINE_NO 0, HIN_CD ''
        ' and zero quantities from the IsNull defaults. Such a header therefore gets one line with
        ' an empty item code.
        PO_Struct.Lines.Add(bdStruct)
    End Sub

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PO_Ds">【出力】　取得データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKouseiHin(ByVal PI_KanseiHinCd As String, _
                                 ByRef PO_Ds As DataSet, _
                                 ByRef PI_TableNm As String, _
                                 ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "GetKouseiHin"
        Dim strSQL As String = ""
        Dim rtn As Com01Def.Com01Err

        GetKouseiHin = -255

        Try
            PO_ErrMsg = ""

            ' This overload only fills a DataSet the caller created and owns. Nothing is disposed
            ' here, and the rows stay in their flat joined form, not grouped into headers.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "構成品データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文の作成
            strSQL = ""
            ' The same query as the list overload, so column names and sort order match. Results
            ' go into the table named by PI_TableNm inside the caller's DataSet.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            '構成品マスタオープン
            rtn = Database.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)

            If rtn < 0 Then
                PO_ErrMsg = "構成品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If rtn = Com01Def.Com01Err.Inv Then
                GetKouseiHin = KouseiDefinitions.cRTN_NOTFOUND
                Exit Try
            End If

            GetKouseiHin = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the shared read query: every header of the company, or one header when a code is
    ''' given. It is left-joined to its body lines and to M52_HIN twice, once for the finished
    ''' product's names and once for each component's names.
    ''' </summary>
    Private Function FncMakeSqlRead(ByVal PI_KanseiHinCd As String) As String
        Const C_MY_NAME As String = "FncMakeSqlRead"

        'SQL文の作成
        Dim StrSQL As String = ""

        StrSQL = ""
        ' Output column aliases such as KANSEIHIN_NM, HIN_NM and G_TANKA_FL are the names
        ' SetToStruct and SetToStructBd read. Renaming one here needs the matching change there.
        StrSQL = "SELECT "

        ''ヘッダ
        StrSQL = StrSQL & " H.KANSEIHIN_CD,  "
        StrSQL = StrSQL & " H.KOUSEI_FL,  "
        StrSQL = StrSQL & " H_HN.HIN_NM AS KANSEIHIN_NM,  "
        StrSQL = StrSQL & " H_HN.HIN_NM2 AS KANSEIHIN_NM2,  "
        StrSQL = StrSQL & " H.TRK_YMD,  "
        StrSQL = StrSQL & " H.MNT_YMD,  "
        StrSQL = StrSQL & " H.INPMAN,  "
        StrSQL = StrSQL & " H.CNTER,  "

        ''ボディ
        StrSQL = StrSQL & " IsNull(B.LINE_NO, 0) AS LINE_NO, "
        StrSQL = StrSQL & " IsNull(B.HIN_CD, '') AS HIN_CD, "
        StrSQL = StrSQL & " B_HN.HIN_NM AS HIN_NM,  "
        StrSQL = StrSQL & " B_HN.HIN_NM2 AS HIN_NM2,  "
        StrSQL = StrSQL & " B_HN.G_TANKA_FL AS G_TANKA_FL,  "
        StrSQL = StrSQL & " IsNull(B.IRI_SUR, 0) AS IRI_SUR, "
        StrSQL = StrSQL & " IsNull(B.CASE_SUR, 0) AS CASE_SUR, "
        StrSQL = StrSQL & " IsNull(B.SUR, 0) AS SUR "
        StrSQL = StrSQL & " ,IsNull(B.JUR, 0) AS JUR "

        ''ヘッダ
        StrSQL = StrSQL & "FROM "
        StrSQL = StrSQL & " M59_KOUSEI_HD AS H "
        ' Both joins also match KAISYA_CD, so body lines and product names are taken only from the
        ' same company as the header.
        StrSQL = StrSQL & " LEFT JOIN M59_KOUSEI_BD AS B ON "
        StrSQL = StrSQL & " B.KANSEIHIN_CD = H.KANSEIHIN_CD AND B.KAISYA_CD = H.KAISYA_CD "
        StrSQL = StrSQL & " LEFT JOIN M52_HIN AS H_HN ON "
        StrSQL = StrSQL & " H_HN.HIN_CD = H.KANSEIHIN_CD AND H_HN.KAISYA_CD = H.KAISYA_CD "

        ''ボディ
        StrSQL = StrSQL & " LEFT JOIN M52_HIN AS B_HN ON "
        StrSQL = StrSQL & " B_HN.HIN_CD = B.HIN_CD AND B_HN.KAISYA_CD = B.KAISYA_CD "

        StrSQL = StrSQL & "WHERE "

        ' An empty code adds no product filter, and the condition that follows completes the WHERE
        ' clause. With code P1 the clause reads H.KANSEIHIN_CD = 'P1' AND H.KAISYA_CD = '...'.
        If PI_KanseiHinCd <> "" Then
            StrSQL = StrSQL & " H.KANSEIHIN_CD = '" & FncSqlStr(PI_KanseiHinCd) & "' AND "
        End If

        ' gstrKaiCd limits every read to one company. It is not a parameter, so its value at call
        ' time decides which company's data is returned.
        StrSQL = StrSQL & " H.KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

        ' The grouping loop in the list overload of GetKouseiHin depends on this ordering: product
        ' codes adjacent, lines in LINE_NO order.
        StrSQL = StrSQL & "ORDER BY H.KANSEIHIN_CD ASC , B.LINE_NO ASC "


        FncMakeSqlRead = StrSQL

    End Function

    ''' <summary>
    ''' 指定した構成品のデータを返す
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">構成品コード</param>
    ''' <param name="PO_Data">【出力】データ</param>
    ''' <param name="PO_ErrMsg">【出力】エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneKousei(ByVal PI_KanseiHinCd As String, _
                                 ByRef PO_Data As BomHeader, _
                                 ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "GetOneKousei"
        Dim strSQL As String = ""
        Dim rtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        GetOneKousei = -255

        Try
            PO_ErrMsg = ""
            ' PO_Data is reset before the query, so on any failure the caller gets an initialized,
            ' empty header. Its CNTER is -1 and Lines is an empty list.
            PO_Data.Initialize()


            'SQL文の作成
            strSQL = ""
            ' The same joined query is reused, but only row 0 is read. Body lines are not loaded.
            ' With an empty code, row 0 is the company's first header in code order.
            strSQL = FncMakeSqlRead(PI_KanseiHinCd)

            'DataSetの生成
            ds = New DataSet
            '構成品マスタオープン
            rtn = Database.ExecuteAdapter(strSQL, ds, "")

            If rtn < 0 Then
                PO_ErrMsg = "構成品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If rtn = Com01Def.Com01Err.Inv Then
                GetOneKousei = KouseiDefinitions.cRTN_NOTFOUND
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            '構造体に格納
            Call SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            'メモリ解放
            ds.Dispose()
            ds = Nothing

            ' On success PO_Data holds only header fields, including CNTER. That value can be
            ' passed back through FncUpdate for the counter check in FncLockMyRec.
            GetOneKousei = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' データ追加処理
    ''' </summary>
    ''' <param name="PI_Struct">追加データ</param>
    ''' <param name="PI_CanCommit">データをコミットするか否か
    '''   False:コミットしない（外でトランザクションを保持してコミット）
    '''   True:コミットする(されます)</param>
    ''' <param name="PO_ErrMsg">【出力】エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_Struct As BomHeader, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncAllInsert"
        Dim BeginFlg As Boolean = False
        Dim RtnCode As Integer
        FncInsert = -255

        Try
            PO_ErrMsg = ""

            ' When PI_CanCommit is False no transaction is opened here. The caller must already
            ' hold one, and the UPDLOCK row locks taken below last until that outer transaction
            ' ends.
            If PI_CanCommit = True Then
                'トランザクションの開始
                RtnCode = Database.BeginTrans()
                If RtnCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    BeginFlg = True
                End If
            End If

            'レコードロック
            RtnCode = FncLockHinRec(PI_Struct.KANSEIHIN_CD, PO_ErrMsg)
            ' The finished product must already exist in M52_HIN. A missing row returns
            ' cRTN_NOTEXIST, and its locking conflict or other failure is passed up as the
            ' callee's code.
            If RtnCode <> KouseiDefinitions.cRTN_SEIJOU Then
                FncInsert = RtnCode
                Exit Try
            End If

            'ヘッダの追加
            RtnCode = FncInsertHd(PI_Struct, PO_ErrMsg)
            ' The header must be inserted before any body line, because FncInsertBd selects from
            ' M59_KOUSEI_HD to supply default dates. A negative result aborts with -255, and the
            ' helper's message stays in PO_ErrMsg.
            If RtnCode < 0 Then
                Exit Try
            End If

            'ボディの追加
            For i = 0 To PI_Struct.Lines.Count - 1
                ' Each line is inserted under its own KANSEIHIN_CD. Callers must fill every line's
                ' code with the header's, or the line's INSERT … SELECT finds a different header
                ' or none.
                RtnCode = FncInsertBd(PI_Struct.Lines(i), PO_ErrMsg)
                If RtnCode < 0 Then
                    Exit Try
                End If
            Next

            '商品の構成品フラグを更新
            RtnCode = FncUpdate_M52_HIN(PI_Struct.KANSEIHIN_CD, PI_Struct.KOUSEI_FL, PO_ErrMsg)
            If RtnCode < 0 Then
                Exit Try
            End If


            ' BeginFlg is cleared right after Commit, so the Finally block does not roll back a
            ' transaction that has already been committed.
            If PI_CanCommit = True Then
                Database.Commit()
                BeginFlg = False
            End If

            FncInsert = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Rollback happens only when this call opened the transaction, it is still open, and
            ' the result is not 0. When the caller owns the transaction, rolling back is the
            ' caller's job after a failure result.
            If FncInsert <> 0 And PI_CanCommit = True And BeginFlg = True Then
                'トランザクションをロールバック
                Database.RollBack()
                BeginFlg = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' データ追加(ヘッダ)
    ''' </summary>
    ''' <param name="PI_AddStruct">追加データ（構造体）</param>
    ''' <param name="PO_ErrMsg">【出力】エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncInsertHd(ByRef PI_AddStruct As BomHeader, _
                                    ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncInsertHd"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err
        FncInsertHd = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""

            ' Writes one header row. CNTER always starts at 0 and is raised by FncUpdateHd on each
            ' update. It is the value FncLockMyRec compares for the concurrency check.
            strSQL = "INSERT INTO M59_KOUSEI_HD ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " KANSEIHIN_CD, "
            strSQL = strSQL & " KOUSEI_FL, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN, "
            strSQL = strSQL & " CNTER "
            strSQL = strSQL & ") VALUES ("

            strSQL = strSQL & "'" & FncSqlStr(gstrKaiCd) & "', "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.KANSEIHIN_CD) & "', "
            ' KOUSEI_FL is an enum and is appended as its numeric value, unquoted.
            strSQL = strSQL & PI_AddStruct.KOUSEI_FL & ", "
            ' A date string supplied by the caller is stored as given. An empty one falls back to
            ' the time from gcnnMain.GetSvrTime, so new rows get the server clock and not the
            ' client clock.
            If PI_AddStruct.RegisteredDate <> "" Then
                strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.RegisteredDate) & "', "
            Else
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.ModifiedDate <> "" Then
                strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.ModifiedDate) & "', "
            Else
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
            ' The counter column always starts at 0, whatever CNTER the structure holds.
            strSQL = strSQL & "0 "
            strSQL = strSQL & ") "

            'SQL文の実行
            Select Case Database.RunSql(strSQL, 0)
                ' RunSql results are mapped to class codes: a key clash gives cRTN_DUPLICATE and a
                ' lock conflict gives cRTN_LOCK. Any other non-Ok result leaves -255, with a
                ' message naming the product code.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
                    FncInsertHd = KouseiDefinitions.cRTN_DUPLICATE
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
                    FncInsertHd = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Else
                    PO_ErrMsg = "構成品マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_AddStruct.KANSEIHIN_CD & "])"
                    Exit Try
            End Select

            '正常終了

            FncInsertHd = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データ追加(ボディ)
    ''' </summary>
    ''' <param name="PI_AddBd">追加データ（構造体）</param>
    ''' <param name="PO_ErrMsg">【出力】エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncInsertBd(ByRef PI_AddBd As gtypKouseiBd, _
                                    ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncInsertBd"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err
        FncInsertBd = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""

            ' Writes one body line as INSERT … SELECT from the matching header row, not as a plain
            ' VALUES list. The header must therefore already exist in the same company; if it does
            ' not, the SELECT yields no row to insert.
            strSQL = "INSERT INTO M59_KOUSEI_BD ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " KANSEIHIN_CD, "
            strSQL = strSQL & " KOUSEI_FL, "
            strSQL = strSQL & " LINE_NO, "
            strSQL = strSQL & " HIN_CD, "
            strSQL = strSQL & " IRI_SUR, "
            strSQL = strSQL & " CASE_SUR, "
            strSQL = strSQL & " SUR, "
            strSQL = strSQL & " JUR, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN) "

            ' The SELECT supplies one row per matching header. With the company and product key it
            ' is at most one, so each call adds at most one line.
            strSQL = strSQL & "SELECT "

            strSQL = strSQL & " '" & FncSqlStr(gstrKaiCd) & "', "
            strSQL = strSQL & " '" & FncSqlStr(PI_AddBd.KANSEIHIN_CD) & "', "
            strSQL = strSQL & PI_AddBd.KOUSEI_FL & ", "
            ' Line numbers and quantities are appended as unquoted numeric literals taken straight
            ' from the structure.
            strSQL = strSQL & PI_AddBd.LINE_NO & ", "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddBd.ItemCode) & "', "
            strSQL = strSQL & PI_AddBd.InputQuantity & ", "
            strSQL = strSQL & PI_AddBd.CASE_SUR & ", "
            strSQL = strSQL & PI_AddBd.Quantity & ", "
            strSQL = strSQL & PI_AddBd.RequiredQuantity & ", "
            ' Empty dates take the header's TRK_YMD and MNT_YMD. In FncUpdate the header is
            ' updated first, so re-inserted lines with empty dates pick up the header's new
            ' MNT_YMD.
            If PI_AddBd.RegisteredDate <> "" Then
                strSQL = strSQL & "'" & FncSqlStr(PI_AddBd.RegisteredDate) & "', "
            Else
                strSQL = strSQL & " A.TRK_YMD, "
            End If
            If PI_AddBd.ModifiedDate <> "" Then
                strSQL = strSQL & "'" & FncSqlStr(PI_AddBd.ModifiedDate) & "', "
            Else
                strSQL = strSQL & " A.MNT_YMD, "
            End If
            ' The body's INPMAN always comes from gstrInpMan and never from the line structure's
            ' own INPMAN field.
            strSQL = strSQL & "'" & FncSqlStr(gstrInpMan) & "' "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M59_KOUSEI_HD AS A "

            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' AND "
            ' The header is looked up by the line's KANSEIHIN_CD, the same value written into the
            ' line itself.
            strSQL = strSQL & " A.KANSEIHIN_CD = '" & FncSqlStr(PI_AddBd.KANSEIHIN_CD) & "' "

            'SQL文の実行
            Select Case Database.RunSql(strSQL, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データボディ　商品コード[" & PI_AddBd.ItemCode & "])"
                    FncInsertBd = KouseiDefinitions.cRTN_DUPLICATE
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データボディ　商品コード[" & PI_AddBd.ItemCode & "])"
                    FncInsertBd = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Else
                    PO_ErrMsg = "構成品マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データボディ　商品コード[" & PI_AddBd.ItemCode & "])"
                    Exit Try
            End Select

            '正常終了

            FncInsertBd = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 商品マスタの構成品フラグを更新する
    ''' </summary>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_KouseiFl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncUpdate_M52_HIN(ByRef PI_HinCd As String, _
                              ByRef PI_KouseiFl As FKDef.genmKouseiFl, _
                              ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncUpdate_M52_HIN"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err

        FncUpdate_M52_HIN = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""

            ' Stores the header's KOUSEI_FL on the product's M52_HIN row, so the product master
            ' shows whether a bill of materials is registered. FncDelete uses it to set Nasi.
            strSQL = "UPDATE M52_HIN SET "
            ' The enum is written as its numeric value. Only the matching product and company row
            ' is touched.
            strSQL = strSQL & " KOUSEI_FL = " & PI_KouseiFl & " "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_HinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'SQL文の実行

            Select Case Database.RunSql(strSQL, 0)
                ' A lock conflict returns cRTN_LOCK. Any other non-Ok result, including an
                ' unrecognized code, leaves -255 with a message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                    FncUpdate_M52_HIN = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Else
                    PO_ErrMsg = "構成品フラグの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                    Exit Try
            End Select

            '正常終了

            FncUpdate_M52_HIN = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <param name="PI_Struct">更新データ</param>
    ''' <param name="PI_CanCommit">データをコミットするか否か
    '''   False:コミットしない（外でトランザクションを保持してコミット）
    '''   True:コミットする(されます)</param>
    ''' <param name="PO_ErrMsg">【出力】エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_Struct As BomHeader, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncUpdate"
        Dim BeginFlg As Boolean = False
        Dim RtnCode As Integer
        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクションの開始
                RtnCode = Database.BeginTrans()
                If RtnCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    BeginFlg = True
                End If
            End If

            'レコードロック
            RtnCode = FncLockMyRec(PI_Struct.KANSEIHIN_CD, PO_ErrMsg, PI_Struct.CNTER)
            ' PI_Struct.CNTER is the counter read earlier, for example by GetOneKousei. If it was
            ' 3 and another terminal has since saved, making it 4, the lock returns cRTN_DUPLICATE
            ' and nothing is written. A CNTER of -1 skips the check.
            If RtnCode <> KouseiDefinitions.cRTN_SEIJOU Then
                FncUpdate = RtnCode
                Exit Try
            End If

            ' The product master row is locked after the header. FncDelete takes its locks in the
            ' same order.
            RtnCode = FncLockHinRec(PI_Struct.KANSEIHIN_CD, PO_ErrMsg)
            If RtnCode <> KouseiDefinitions.cRTN_SEIJOU Then
                FncUpdate = RtnCode
                Exit Try
            End If

            'ヘッダの更新
            RtnCode = FncUpdateHd(PI_Struct, PO_ErrMsg)
            ' The header is updated before the lines are rebuilt, so lines with empty dates copy
            ' the new MNT_YMD through FncInsertBd's SELECT from the header.
            If RtnCode < 0 Then
                Exit Try
            End If

            'ボディを削除
            RtnCode = FncDeleteBd(PI_Struct.KANSEIHIN_CD, PO_ErrMsg)
            ' Lines are replaced, not merged: all existing body rows of the product are deleted,
            ' then every line in PI_Struct.Lines is inserted again. An empty Lines list leaves the
            ' product with no body rows.
            If RtnCode < 0 Then
                Exit Try
            End If

            'ボディの追加
            For i = 0 To PI_Struct.Lines.Count - 1
                ' Each line is inserted separately. A failure part-way leaves only some lines
                ' written; this is undone only by the rollback in Finally or by the caller's own
                ' rollback.
                RtnCode = FncInsertBd(PI_Struct.Lines(i), PO_ErrMsg)
                If RtnCode < 0 Then
                    Exit Try
                End If
            Next

            '商品の構成品フラグを更新
            RtnCode = FncUpdate_M52_HIN(PI_Struct.KANSEIHIN_CD, PI_Struct.KOUSEI_FL, PO_ErrMsg)
            If RtnCode < 0 Then
                Exit Try
            End If


            If PI_CanCommit = True Then
                Database.Commit()
                BeginFlg = False
            End If

            FncUpdate = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Same rule as FncInsert: roll back only when this call opened the transaction and has
            ' not committed it, and the result is not 0.
            If FncUpdate <> 0 And PI_CanCommit = True And BeginFlg = True Then
                'トランザクションをロールバック
                Database.RollBack()
                BeginFlg = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 構成品データヘッダの更新
    ''' </summary>
    ''' <param name="PI_UpdStruct">【入力】　更新内容</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncUpdateHd(ByRef PI_UpdStruct As BomHeader, _
                                     ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncUpdateHd"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err
        FncUpdateHd = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""
            ' Updates only the flag, modification date, input user and counter. KAISYA_CD,
            ' KANSEIHIN_CD and TRK_YMD are kept.
            strSQL = "UPDATE M59_KOUSEI_HD SET "
            strSQL = strSQL & " KOUSEI_FL = " & PI_UpdStruct.KOUSEI_FL & ", "
            If PI_UpdStruct.ModifiedDate <> "" Then '※空の時はサーバー日付をセットする
                strSQL = strSQL & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.ModifiedDate) & "', "
            Else
                strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Raising CNTER in the same statement makes any terminal still holding the old value
            ' fail the comparison in FncLockMyRec on its next update.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            ' The WHERE uses the header key only. The counter check has already been done under
            ' UPDLOCK in FncLockMyRec, not in this statement.
            strSQL = strSQL & " KANSEIHIN_CD = '" & FncSqlStr(PI_UpdStruct.KANSEIHIN_CD) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "


            'SQL文の実行
            Select Case Database.RunSql(strSQL, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                    FncUpdateHd = KouseiDefinitions.cRTN_DUPLICATE
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                    FncUpdateHd = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Else
                    PO_ErrMsg = "構成品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_UpdStruct.KANSEIHIN_CD & "])"
                    Exit Try
            End Select

            '正常終了
            FncUpdateHd = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PI_CanCommit">【入力】　コミット実行有無
    ''' False:コミットしない（外でトランザクションを保持してコミット）
    ''' True:コミットする(されます)</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_KanseiHinCd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncDelete"
        Dim BeginFlg As Boolean = False
        Dim RtnCode As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクションの開始
                RtnCode = Database.BeginTrans()
                If RtnCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    BeginFlg = True
                End If
            End If

            'レコードロック
            RtnCode = FncLockMyRec(PI_KanseiHinCd, PO_ErrMsg)
            ' No counter is passed, so the optional -1 skips the comparison. A delete succeeds
            ' whatever CNTER now holds, as long as the header still exists and can be locked.
            If RtnCode <> KouseiDefinitions.cRTN_SEIJOU Then
                FncDelete = RtnCode
                Exit Try
            End If

            ' The product master row is locked before any delete, because its KOUSEI_FL is reset
            ' at the end of the same transaction.
            RtnCode = FncLockHinRec(PI_KanseiHinCd, PO_ErrMsg)
            If RtnCode <> KouseiDefinitions.cRTN_SEIJOU Then
                FncDelete = RtnCode
                Exit Try
            End If

            'ヘッダを削除
            RtnCode = FncDeleteHd(PI_KanseiHinCd, PO_ErrMsg)
            ' The header is removed before its body rows. Both run in one transaction, so a
            ' failure in FncDeleteBd is undone by the rollback.
            If RtnCode < 0 Then
                Exit Try
            End If

            'ボディを削除
            RtnCode = FncDeleteBd(PI_KanseiHinCd, PO_ErrMsg)
            If RtnCode < 0 Then
                Exit Try
            End If

            '商品マスタの構成品フラグを未登録に更新
            RtnCode = FncUpdate_M52_HIN(PI_KanseiHinCd, FKDef.genmKouseiFl.Nasi, PO_ErrMsg)
            ' The product's flag is set to Nasi, so M52_HIN no longer marks it as having a bill of
            ' materials.
            If RtnCode < 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                Database.Commit()
                BeginFlg = False
            End If

            FncDelete = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If FncDelete <> 0 And PI_CanCommit = True And BeginFlg = True Then
                'トランザクションをロールバック
                Database.RollBack()
                BeginFlg = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' 構成品データヘッダ削除処理
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncDeleteHd(ByVal PI_KanseiHinCd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncDeleteHd"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err

        FncDeleteHd = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""
            ' Deletes the single header of the product in the current company. A lock conflict
            ' gives cRTN_LOCK, and any other non-Ok result gives -255 with a message.
            strSQL = "DELETE FROM M59_KOUSEI_HD "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " KANSEIHIN_CD = '" & FncSqlStr(PI_KanseiHinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'SQL文の実行
            Select Case Database.RunSql(strSQL, 0)
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                    FncDeleteHd = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Else
                    PO_ErrMsg = "構成品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                    Exit Try
            End Select

            '正常終了

            FncDeleteHd = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 構成品データボディ削除処理
    ''' （同じ完成品コードをキーとする構成品をすべて削除する）
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncDeleteBd(ByVal PI_KanseiHinCd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Const C_MY_NAME As String = "FncDeleteBd"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err

        FncDeleteBd = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""
            ' Deletes every body line of the product in one statement. FncUpdate relies on this
            ' before re-inserting the full line list.
            strSQL = "DELETE FROM M59_KOUSEI_BD "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " KANSEIHIN_CD = '" & FncSqlStr(PI_KanseiHinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'SQL文の実行
            Select Case Database.RunSql(strSQL, 0)
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データボディ　完成品コード[" & PI_KanseiHinCd & "])"
                    FncDeleteBd = KouseiDefinitions.cRTN_LOCK
                    Exit Try
                Case Else
                    PO_ErrMsg = "構成品マスタの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データボディ　完成品コード[" & PI_KanseiHinCd & "])"
                    Exit Try
            End Select

            '正常終了

            FncDeleteBd = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 対象のデータをロックする
    ''' </summary>
    ''' <param name="PI_KanseiHinCd">【入力】　完成品コード</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <param name="PI_OldCnter">【入力・省略可】　変更前のカウンター値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_KanseiHinCd As String, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Const C_MY_NAME As String = "FncLockMyRec"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""
            ' UPDLOCK holds an update lock on the header row until the surrounding transaction
            ' ends. Two terminals cannot both pass this check and then write the same product. The
            ' CNTER read here is the value compared below.
            strSQL = "SELECT CNTER FROM M59_KOUSEI_HD WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " KANSEIHIN_CD = '" & FncSqlStr(PI_KanseiHinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'DataSetの生成
            ds = New DataSet
            'SQL文の実行
            RtnCode = Database.ExecuteAdapter(strSQL, ds, "")

            Select Case RtnCode
                Case Com01Def.Com01Err.Ok
                    'カウンター比較
                    If PI_OldCnter <> -1 Then
                        ' Only row 0 is compared, because the product and company key selects a
                        ' single header. A mismatch means another save has raised CNTER since the
                        ' caller read it.
                        If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                            FncLockMyRec = KouseiDefinitions.cRTN_DUPLICATE
                            Exit Try
                        End If
                    End If
                ' A lock conflict sets only the message. The result stays -255, and callers pass
                ' that value up as their own result.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                    Exit Try
                ' Inv, which this class treats as no rows, means the header is gone. The result is
                ' cRTN_NOTEXIST, so callers can tell a deleted record apart from a lock conflict.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                    FncLockMyRec = KouseiDefinitions.cRTN_NOTEXIST
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(構成品データヘッダ　完成品コード[" & PI_KanseiHinCd & "])"
                    Exit Try
            End Select

            'メモリ解放
            ds.Dispose()
            ds = Nothing

            '正常終了

            FncLockMyRec = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 商品マスタの対象レコードをロックする
    ''' </summary>
    ''' <param name="PI_HinCd">【入力】　商品コード</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <param name="PI_OldCnter">【入力・省略可】　変更前のカウンター値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncLockHinRec(ByVal PI_HinCd As String, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Const C_MY_NAME As String = "FncLockHinRec"
        Dim strSQL As String
        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        FncLockHinRec = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""
            ' Same pattern as FncLockMyRec, but on the product master row. Every use in this class
            ' omits PI_OldCnter, so here it only checks that the product exists and locks it.
            strSQL = "SELECT CNTER FROM M52_HIN WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_HinCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'DataSetの生成
            ds = New DataSet
            'SQL文の実行
            RtnCode = Database.ExecuteAdapter(strSQL, ds, "")

            Select Case RtnCode
                Case Com01Def.Com01Err.Ok
                    'カウンター比較
                    If PI_OldCnter <> -1 Then
                        ' This comparison runs only when a caller supplies PI_OldCnter. Then a
                        ' changed M52_HIN counter returns cRTN_DUPLICATE.
                        If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                            FncLockHinRec = KouseiDefinitions.cRTN_DUPLICATE
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                    FncLockHinRec = KouseiDefinitions.cRTN_NOTEXIST
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_HinCd & "])"
                    Exit Try
            End Select

            'メモリ解放
            ds.Dispose()
            ds = Nothing

            '正常終了

            FncLockHinRec = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 同じ完成品コードの商品を含む完成品があった場合は、あらたにサーチする。
    ''' </summary>
    ''' <param name="PI_SearchUp">True…完成品の場合    False…材料の場合</param>
    ''' <param name="PI_HinCdList"></param>
    ''' <param name="PO_kaisoMax">カーソル階層のmax</param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <param name="PO_kouseiHinList"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 指定コードの材料を含む完成品 木構造チェック(下なめ)
    ''' 指定コードの完成品を含む材料 木構造チェック(上検索)
    ''' </remarks>
    Public Function FncCheckKaiso(ByVal PI_SearchUp As Boolean, _
                                  ByVal PI_HinCdList As List(Of String), _
                                  ByRef PO_kaisoMax As Integer, _
                                  ByRef PO_ErrMsg As String, _
                                  Optional ByRef PO_kouseiHinList As String = "") As Integer

        Const C_MY_NAME As String = "FncCheckKaiso"
        Dim strSQL As String = ""
        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim Log_tennsoSiji As String
        FncCheckKaiso = -255

        Try
            PO_ErrMsg = ""
            Log_tennsoSiji = ""

            ' The codes are joined into a quoted, comma-separated list for the IN clause. For
            ' example, A and B'C become 'A','B''C'.
            For i = 0 To PI_HinCdList.Count - 1
                If i <> 0 Then
                    Log_tennsoSiji &= ","
                End If
                Log_tennsoSiji &= "'" & FncSqlStr(PI_HinCdList(i)) & "'"
            Next


            'SQL文の生成
            strSQL = ""
            ' True walks up the hierarchy, finding finished products whose lines use the given
            ' codes. False walks down, finding components of the given finished products.
            If PI_SearchUp = True Then
                strSQL = "SELECT DISTINCT KANSEIHIN_CD AS CD FROM M59_KOUSEI_BD "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " HIN_CD IN (" & Log_tennsoSiji & ") AND "
                strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
            Else
                strSQL = "SELECT DISTINCT HIN_CD AS CD FROM M59_KOUSEI_BD "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " KANSEIHIN_CD IN (" & Log_tennsoSiji & ") AND "
                strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
            End If

            'DataSetの生成
            ds = New DataSet
            'SQL文の実行
            RtnCode = Database.ExecuteAdapter(strSQL, ds, "")

            Select Case RtnCode
                Case Com01Def.Com01Err.Ok
                    ' Each level that returns rows adds 1 to PO_kaisoMax. It is ByRef, so the
                    ' count adds up across the recursion. Callers should set it before the first
                    ' call, usually to 0.
                    PO_kaisoMax += 1
                    Dim cdlst As New List(Of String)
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        cdlst.Add(ds.Tables(0).Rows(i)("CD"))
                    Next
                    ' The next level is searched with the codes just found. For example, with
                    ' SearchUp True and {A}: if B uses A, the count becomes 1 and the search runs
                    ' on {B}; if nothing uses B, that call gets Inv and the result is cRTN_SEIJOU
                    ' with the count at 1.
                    If FncCheckKaiso(PI_SearchUp, cdlst, PO_kaisoMax, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                ' No rows means the top or bottom of the hierarchy has been reached. This ends the
                ' recursion with success.
                Case Com01Def.Com01Err.Inv
                    'OK
                    FncCheckKaiso = KouseiDefinitions.cRTN_SEIJOU
                    Exit Try
                Case Else
                    PO_ErrMsg = "階層チェックに失敗しました　商品コード[" & Log_tennsoSiji & "])"
                    Exit Try
            End Select

            'メモリ解放
            ds.Dispose()
            ds = Nothing


            FncCheckKaiso = KouseiDefinitions.cRTN_SEIJOU

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 完成品と材料の逆登録有無チェック
    ''' </summary>
    ''' <param name="PI_KanseihinCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PO_ErrMsg">【出力】　エラーメッセージ</param>
    ''' <param name="PO_kouseiHinList"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 指定コードの材料を含む完成品 木構造チェック(下なめ)
    ''' 指定コードの完成品を含む材料 木構造チェック(上検索)
    ''' </remarks>
    Public Function FncCheckKaiso2(ByVal PI_KanseihinCd As String, _
                                   ByVal PI_HinCd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByRef PO_kouseiHinList As String = "") As Integer

        Const C_MY_NAME As String = "FncCheckKaiso2"
        Dim strSQL As String = ""
        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        FncCheckKaiso2 = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL = ""

            ' Looks for the reverse pairing: a body row where the given component is the finished
            ' product and the given finished product is its component. Both codes are trimmed
            ' first.
            strSQL = "SELECT * FROM M59_KOUSEI_BD "
            strSQL = strSQL & "WHERE " '完成品・構成品（主材料）
            strSQL = strSQL & " KANSEIHIN_CD = '" & FncSqlStr(PI_HinCd.Trim) & "' AND "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_KanseihinCd.Trim) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            'DataSetの生成
            ds = New DataSet
            'SQL文の実行
            RtnCode = Database.ExecuteAdapter(strSQL, ds, "")

            Select Case RtnCode
                Case Com01Def.Com01Err.Ok
                    ' Finding such a row returns 15, not a KouseiDefinitions code, and leaves
                    ' PO_ErrMsg empty. Callers must test for 15 explicitly instead of treating any
                    ' non-negative result as success.
                    FncCheckKaiso2 = 15
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'OK
                    FncCheckKaiso2 = KouseiDefinitions.cRTN_SEIJOU
                    Exit Try
                Case Else
                    PO_ErrMsg = "完成品と材料の逆登録有無チェックに失敗しました"
                    Exit Try
            End Select

        Catch myEx As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = myEx.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' SQLの文字列リテラル用に引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">【入力】　値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function FncSqlStr(ByVal PI_Value As String) As String
        ' Doubles every single quote so a value can sit inside a '...' SQL literal. For example,
        ' O'Neil becomes O''Neil. Every method here passes user-supplied text through this before
        ' building a statement.
        FncSqlStr = Replace(PI_Value, "'", "''")
    End Function

    ''' <summary>
    ''' One component line of a bill of materials. SetToStructBd fills it on read, and FncInsertBd
    ''' writes its code, flag, line number, item code and quantities, and its dates when they are
    ''' not empty.
    ''' </summary>
    Public Structure gtypKouseiBd
        Dim KANSEIHIN_CD As String
        Dim KOUSEI_FL As FKDef.genmKouseiFl
        Dim LINE_NO As Integer
        Dim ItemCode As String
        Dim ItemName As String
        Dim ItemNameAlt As String
        Dim G_TANKA_FL As String
        Dim InputQuantity As Decimal
        Dim CASE_SUR As Decimal
        Dim Quantity As Decimal
        Dim RequiredQuantity As Decimal
        Dim RegisteredDate As String
        Dim ModifiedDate As String
        Dim INPMAN As String
        Dim CNTER As Integer

        Public Sub Initialize()
            Me.KANSEIHIN_CD = ""
            ' Empty dates set here make FncInsertBd fall back to the header's dates.
            Me.KOUSEI_FL = FKDef.genmKouseiFl.KanseiHin
            Me.LINE_NO = 0
            Me.ItemCode = ""
            Me.ItemName = ""
            Me.ItemNameAlt = ""
            Me.G_TANKA_FL = ""
            Me.InputQuantity = 0
            Me.CASE_SUR = 0
            Me.Quantity = 0
            Me.RequiredQuantity = 0
            Me.RegisteredDate = ""
            Me.ModifiedDate = ""
            Me.INPMAN = ""
            ' -1 matches the "no comparison" sentinel used by the lock functions.
            Me.CNTER = -1

        End Sub
    End Structure

    ''' <summary>
    ''' One finished product's header plus its lines. It is passed ByRef through the read, insert
    ''' and update paths, and the header and date fields map to M59_KOUSEI_HD columns.
    ''' </summary>
    Public Structure BomHeader
        Dim KANSEIHIN_CD As String
        Dim KOUSEI_FL As FKDef.genmKouseiFl
        Dim KANSEIHIN_Nm As String      'M52_HIN.HIN_NM
        Dim KANSEIHIN_Nm2 As String     'M52_HIN.HIN_NM2
        ''' <summary>
        ''' Lines is a reference-type list that stays Nothing until Initialize runs. Structure
        ''' copies share it, which is what lets GetKouseiHin attach lines after adding the header to
        ''' its list.
        ''' </summary>
        Dim Lines As List(Of gtypKouseiBd)
        Dim RegisteredDate As String
        Dim ModifiedDate As String
        Dim INPMAN As String
        Dim CNTER As Integer

        ''' <summary>
        ''' Initialize sets this field, but no method in this class reads it or writes it to the
        ''' database.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin     'マスタの更新指示

        Public Sub Initialize()
            Me.KANSEIHIN_CD = ""
            Me.KOUSEI_FL = FKDef.genmKouseiFl.KanseiHin
            Me.KANSEIHIN_Nm = ""
            Me.KANSEIHIN_Nm2 = ""
            Lines = New List(Of gtypKouseiBd)
            Me.RegisteredDate = ""
            Me.ModifiedDate = ""
            Me.INPMAN = ""
            ' A new header has CNTER -1. Passing such a header to FncUpdate skips the counter
            ' comparison in FncLockMyRec.
            Me.CNTER = -1

            Me.KousinSiji = MstDef.defKousin.Skip

        End Sub
    End Structure

End Class
