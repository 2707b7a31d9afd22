' Reads and maintains rows of table M51_HIN_BNR for the company value held in gstrKaiCd, running
' all SQL through the Com01 object given to the constructor. The read methods build one SELECT in
' FncMakeSqlRead, run it with Session.ExecuteAdapter, and then either copy each row into a
' MstDef.gtypBnr through SetToStruct or hand the filled DataSet back to the caller. FncUpdate and
' FncDelete can open a transaction, take an update lock on the target row with FncLockMyRec, and
' run their statement through Session.RunSql. FncInsert writes without taking a lock. Each write
' commits on success and rolls back in Finally on any other result, but only when it opened the
' transaction itself. The data methods report through an integer result and a message string, and
' they catch exceptions rather than rethrowing them.
Option Strict Off
Option Explicit On

Public Class ProductClassRepository

    ''' <summary>
    ''' Only the constructor's error message uses this name.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M51_HinBnr"         'クラス名 

    ''//***ComプロパティNEW***
    '基本Componentオブジェクト
    Public Session As Com01
    ''//*********************


    '/PROCESS_NAME   :ProductClassRepository
    '/*
    '/FUNCTION_NAME  :コンストラクタ
    '/
    '/Summary :コンストラクタ
    '/Parameter   : 
    '/
    '/Description :
    '/*
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New()
        '基本Componentオブジェクト初期化チェック
        If PI_Com01 Is Nothing Then
            ' The constructor refuses a missing Com01, so every later call through Session can
            ' rely on a non-Nothing object.
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        '基本Componentオブジェクト設定
        Session = PI_Com01
    End Sub


#Region "商品分類データ取得関連関数"
    '/*
    '/FUNCTION_NAME  : 商品分類マスタから読み込み(リスト化)
    '/
    '/Summary        : 商品分類マスタから読み込み(リスト化)
    '/Parameter      : PI_Kbn      区分（nullは全て）
    '/               : PO_DataList 取得データ  ※Nothingの場合エラー
    '/               : PO_ErrMsg   エラー内容
    '/
    '/Description    : 商品分類マスタから指定された区分のデータを抽出し、
    '/               : コード順に並べてリストに設定します
    '/
    '/Return         :  0:OK   15:データ無し   <0:Fail
    '/*
    Public Function GetHinBnr(ByVal PI_Kbn As String, _
                               ByRef PO_DataList As List(Of MstDef.gtypBnr), _
                               ByRef PO_ErrMsg As String) As Integer

        ' Result codes here are 0 for rows found, 15 for no rows, and -255 for any other outcome,
        ' including the Nothing-list check and exceptions.
        Dim Ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim row As DataRow
        Dim TmpStru As MstDef.gtypBnr

        TmpStru = Nothing
        ' Every Exit Try that does not set a code leaves this -255, so callers can test the result
        ' for less than 0 to detect failure.
        GetHinBnr = -255
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '引数チェック
            If PO_DataList Is Nothing Then
                ' The list is checked before it is cleared. Passing Nothing returns -255 with this
                ' message and runs no query.
                PO_ErrMsg = "商品分類データを設定するリストがNothingです"
                Exit Try
            End If

            'リストクリア
            PO_DataList.Clear()

            '読込SQL作成
            strSQL = ""
            ' An empty second argument means no code filter, so every code of the requested class
            ' is read. If PI_Kbn is also empty, all classes are read.
            strSQL = FncMakeSqlRead(PI_Kbn, "")
            'SELECT実行  
            ds = New DataSet
            ' The empty table name leaves the naming of the result table to ExecuteAdapter. The
            ' loop below reads Tables(0) whatever its name.
            Ret = Session.ExecuteAdapter(strSQL, ds, "")
            ' A negative result from ExecuteAdapter counts as a read failure. The no-data result
            ' Inv is handled separately below.
            If Ret < 0 Then
                PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            'データ無しチェック
            If Ret = Com01Def.Com01Err.Inv Then
                ' No rows is reported as 15, not as an error. The list stays empty because it was
                ' cleared above.
                GetHinBnr = 15
                ds.Dispose()
                ds = Nothing

                Exit Try
            End If
            'リストに設定(code順で読み込まれているので順次追加するだけで大丈夫)
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' SetToStruct calls Initialize on TmpStru before filling it, so no field from the
                ' previous row carries into the next entry.
                row = ds.Tables(0).Rows(i)

                '構造体に読込データを設定
                SetToStruct(row, TmpStru)

                'リストに追加
                PO_DataList.Add(TmpStru)
            Next

            'DataSet破棄
            ds.Dispose()
            ds = Nothing

            '正常終了
            GetHinBnr = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' type and the method name. The result stays -255.
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            'DataSetが残っていれば破棄する
            Try
                ' This covers any path that left the DataSet alive, such as an early exit or an
                ' exception. Errors from Dispose are swallowed so they cannot replace the result
                ' already set.
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '/PROCESS_NAME   :GetHinBnr(内部処理)
    '/*
    '/FUNCTION_NAME  :データ行領域から構造体に設定
    '/
    '/Summary        :データ行領域から構造体に設定
    '/Parameter      : PI_DataRow  データ行領域
    '/               : PO_Struct   設定先構造体 
    '/
    '/Description    : 引数のデータ行領域の内容を引数の構造体に設定する。
    '/*
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                            ByRef PO_Struct As MstDef.gtypBnr)

        ' Initialize resets the structure first, so any field not assigned below keeps its initial
        ' value.
        PO_Struct.Initialize()

        With PI_DataRow
            '商品分類データに変換してから値を設定
            PO_Struct.KBN = .Item("HIN_BNR_KBN")
            PO_Struct.CD = .Item("HIN_BNR_CD")
            PO_Struct.NM = .Item("HIN_BNR_NM")
            ' Both timestamps are formatted as yyyy/MM/dd HH:mm:ss with invariant culture, so the
            ' "/" and ":" separators do not change with the machine's locale. FncInsert and
            ' FncUpdate can write the same strings back unchanged.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' INPMAN_RM is the alias built in FncMakeSqlRead. It holds '' when no staff row
            ' matches INPMAN.
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub

    '/PROCESS_NAME   :ProductClassRepository
    '/*
    '/FUNCTION_NAME  :商品分類マスタ読込( DataSet )
    '/
    '/Summary        :商品分類マスタ読込( DataSet )
    '/Parameter      : PI_Kbn       区分（nullは全て）
    '/		         : PO_Ds		取得データ ※nullの場合エラー
    '/	            : PI_TableNm	テーブル名
    '/               : PO_ErrMsg    エラー内容
    '/
    '/Description    : 商品分類マスタから指定された区分のデータを抽出し、
    '/               : コード順にデータセットに設定します
    '/Return         :  0:OK   15:データ無し   <0:Fail
    '/*
    Public Function GetHinBnr(ByRef PI_Kbn As String, _
                                    ByRef PO_Ds As DataSet, _
                                    ByRef PI_TableNm As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' This overload fills the caller's DataSet under PI_TableNm and never disposes it, because
        ' the caller owns it. It returns the same codes as the list version.
        Dim Ret As Com01Def.Com01Err
        Dim strSQL As String

        GetHinBnr = -255
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '引数チェック
            If PO_Ds Is Nothing Then
                ' A Nothing DataSet returns -255 before any SQL is built.
                PO_ErrMsg = "商品分類データを設定するDataSetがNothingです"
                Exit Try
            End If
            '読込SQL作成
            strSQL = ""
            ' The SQL is the same as in the list overload, so the rows arrive in the same class
            ' and code order.
            strSQL = FncMakeSqlRead(PI_Kbn, "")

            'SELECT実行
            Ret = Session.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If Ret < 0 Then
                PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            'データ無しチェック
            If Ret = Com01Def.Com01Err.Inv Then
                ' Whatever ExecuteAdapter left in PO_Ds on the Inv result stays there. The method
                ' only reports 15.
                GetHinBnr = 15

                Exit Try
            End If

            '正常終了
            GetHinBnr = 0
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '/PROCESS_NAME   :ProductClassRepository
    '/*
    '/FUNCTION_NAME  :商品分類マスタ検索SQL構文生成
    '/
    '/Summary        :商品分類マスタ検索SQL構文生成
    '/Parameter      :PI_Kbn　区分
    '/               :PI_Cd　コード
    '/Description    : 商品分類マスタから指定された区分のSQL文を作成して返します
    '/Return         : 作成されたSQL文
    '/*
    Private Function FncMakeSqlRead(ByVal PI_Kbn As String, ByVal PI_Cd As String) As String
        Dim strSQL As String


        FncMakeSqlRead = ""
        strSQL = ""

        ' Every caller gets the same column set, with the staff name joined in as INPMAN_RM.
        strSQL = "SELECT "
        strSQL = strSQL & " HNB.HIN_BNR_KBN, "          '商品分類区分
        strSQL = strSQL & " HNB.HIN_BNR_CD, "         '商品分類コード
        strSQL = strSQL & " HNB.HIN_BNR_NM, "          '商品分類名称
        strSQL = strSQL & " HNB.TRK_YMD, "               '登録日時
        strSQL = strSQL & " HNB.MNT_YMD, "               '更新日時
        strSQL = strSQL & " HNB.INPMAN, "                '入力担当者コード
        strSQL = strSQL & " HNB.CNTER, "                 '更新カウンタ
        ' IsNull turns a missing staff name from the LEFT JOIN into '', so SetToStruct never reads
        ' a NULL for INPMAN_RM.
        strSQL = strSQL & " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "   '入力担当者名称
        strSQL = strSQL & "FROM "
        strSQL = strSQL & " M51_HIN_BNR AS HNB "
        '担当者名称
        strSQL = strSQL & "LEFT JOIN M29_TANTO AS TNT ON "
        ' The staff row must match on both staff code and company code, so a staff code from
        ' another company is not joined.
        strSQL = strSQL & " TNT.TAN_CD = HNB.INPMAN AND "
        strSQL = strSQL & " TNT.KAISYA_CD = HNB.KAISYA_CD "

        ' The company condition always closes the WHERE clause, so each optional filter ends in
        ' AND. For example, PI_Kbn "2" with PI_Cd "" gives WHERE HNB.HIN_BNR_KBN = '2' AND
        ' HNB.KAISYA_CD = '...'.
        strSQL = strSQL & "WHERE "
        '区分指定
        If PI_Kbn <> "" Then
            ' Replace doubles each single quote so the value stays inside its literal. For
            ' example, O'B is written as 'O''B'.
            strSQL = strSQL & " HNB.HIN_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "
        End If

        '商品分類コード指定
        If PI_Cd <> "" Then
            strSQL = strSQL & " HNB.HIN_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If


        '会社コード
        strSQL = strSQL & " HNB.KAISYA_CD = '" & gstrKaiCd & "' "

        'ORDER BY
        strSQL = strSQL & "ORDER BY HNB.HIN_BNR_KBN, HNB.HIN_BNR_CD ASC "


        FncMakeSqlRead = strSQL
    End Function

    '/PROCESS_NAME   :商品分類マスタ読込関数(内部処理)
    '/*
    '/FUNCTION_NAME  : 商品分類マスタから１件読込
    '/
    '/Summary        :商品分類マスタから１件読込
    '/Parameter      : PI_Kbn        区分（nullは全て）
    '/               : PI_Cd         コード
    '/               : PO_Data       取得データ  ※Nothingの場合エラー
    '/               : PO_ErrMsg     エラー内容
    '/
    '/Description    : 商品分類マスタから指定されたコードのデータを抽出し、
    '/               : 構造体に設定します
    '/
    '/               : 0:OK    0以外:Fail
    '/*
    Public Function GetOneHinBnr(ByVal PI_Kbn As String, _
                                  ByVal PI_Cd As String, _
                                  ByRef PO_Data As MstDef.gtypBnr, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Result codes are 0 for a row found, 15 for no row, and -255 for failure.
        Dim Ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        GetOneHinBnr = -255
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""
            ' PO_Data is reset before the query, so on 15 or any failure the caller gets an
            ' initialized structure and no stale data.
            PO_Data.Initialize()

            '読込SQL作成
            strSQL = ""
            '引数指定のコードのIDのデータを抽出
            strSQL = FncMakeSqlRead(PI_Kbn, PI_Cd)

            'SELECT実行
            ds = New DataSet
            Ret = Session.ExecuteAdapter(strSQL, ds, "")
            If Ret < 0 Then
                PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            'データ無しチェック
            If Ret = Com01Def.Com01Err.Inv Then
                GetOneHinBnr = 15
                ds.Dispose()
                ds = Nothing

                Exit Try
            End If

            '構造体に設定
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            'DataSet破棄
            ds.Dispose()
            ds = Nothing

            '正常終了
            GetOneHinBnr = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            'DataSetが残っていれば破棄する
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function
#End Region

#Region "商品分類マスタデータ更新関連関数"
    '/PROCESS_NAME   :商品分類マスタ更新関数（追加）
    '/*
    '/FUNCTION_NAME  :商品分類マスタINSERT(更新用）
    '/
    '/Summary        :商品分類マスタINSERT(更新用）
    '/Parameter      : PI_AddStruct    追加データ【注】CNTERは0として登録されます
    '/               : PI_CanCommit    引数指定で登録制御(コミット&ロールバックを行うか行わないか）
    '/                                  （True:行う　False:行わない）
    '/               : PO_ErrMsg      エラー内容
    '/Description    : 商品分類マスタに新規データを作成する
    '/*
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, _
                                    ByRef PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Def.Com01Err
        ' This flag records whether this call opened the transaction, so Finally rolls back only a
        ' transaction it began.
        Dim changTran As Boolean = False                    'トランザクション開始フラグ
        Dim strSQL As String

        FncInsert = -255
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'TRANSACTION開始
            If PI_CanCommit Then
                ' When PI_CanCommit is False, this method neither begins, commits nor rolls back.
                ' Any transaction then belongs to the caller.
                Ret = Session.BeginTrans()
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                changTran = True
            End If

            'SQL文作成
            strSQL = ""
            strSQL = "INSERT INTO M51_HIN_BNR ("
            strSQL = strSQL & " KAISYA_CD, "          '会社コード
            strSQL = strSQL & " HIN_BNR_KBN, "       '商品分類区分
            strSQL = strSQL & " HIN_BNR_CD, "      '商品分類コード
            strSQL = strSQL & " HIN_BNR_NM, "       '商品分類名称
            strSQL = strSQL & " TRK_YMD, "          '登録日時
            strSQL = strSQL & " MNT_YMD, "          '更新日時
            strSQL = strSQL & " INPMAN, "           '入力担当者コード
            strSQL = strSQL & " CNTER "             '更新カウンタ
            strSQL = strSQL & ") VALUES ("
            ' The company value comes from gstrKaiCd, not from the structure, so PI_AddStruct
            ' carries no company field.
            strSQL = strSQL & "'" & gstrKaiCd & "', "                                    '会社コード
            strSQL = strSQL & "'" & Replace(PI_AddStruct.KBN, "'", "''") & "', "                                    '商品分類区分
            strSQL = strSQL & "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "                                    '商品分類コード
            ' The name is passed through Com06_ForSql and written as an N'' literal so it is
            ' stored as a Unicode string.
            strSQL = strSQL & "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "                   '商品分類名
            If PI_AddStruct.TRK_YMD <> "" Then                                                            '登録年月日
                strSQL = strSQL & "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                ' An empty TRK_YMD is filled with the value returned by
                ' gcnnMain.GetSvrTime(False). MNT_YMD below follows the same rule.
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then                                                            '更新年月日
                strSQL = strSQL & "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "                                    '入力担当者コード
            ' A new row always starts with CNTER at 0, whatever PI_AddStruct.CNTER holds.
            ' FncUpdate raises it by 1 on each update.
            strSQL = strSQL & "0 "                                    'CNTER
            strSQL = strSQL & ") "

            'INSERT実行
            Ret = Session.RunSql(strSQL, 0)

            ' A duplicate key returns -100 and a lock error returns -115. Any other result that is
            ' not Ok keeps -255. Each message names the class and code.
            If Ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -100
                Exit Try

            ElseIf Ret = Com01Def.Com01Err.LockErr Then
                'ロックエラー（ちょうど他処理が追加してしまった場合)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -115
                Exit Try

            ElseIf Ret <> Com01Def.Com01Err.Ok Then
                'エラー
                PO_ErrMsg = "商品分類マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"

                Exit Try
            End If

            'コミット必要なら
            If PI_CanCommit Then
                ' After the commit the flag is cleared, so Finally does not roll back a
                ' transaction that has already been committed.
                Session.Commit()
                changTran = False
            End If

            FncInsert = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            'エラーだったらロールバックON
            If FncInsert <> 0 And PI_CanCommit And changTran Then
                Session.RollBack()
                changTran = False
            End If
        End Try
    End Function

    '/PROCESS_NAME   :商品分類マスタ更新関数（更新）
    '/*
    '/FUNCTION_NAME  :商品分類マスタ修正（更新用）
    '/
    '/Summary        :商品分類マスタ修正（更新用）
    '/Parameter      : PI_UpdStruct    更新データ 【注】CNTERは排他に利用します
    '/               : PI_CanCommit    引数指定で登録制御(コミット&ロールバックを行うか行わないか）
    '/                                 （True:行う　False:行わない）
    '/               : PO_ErrMsg      エラー内容
    '/
    '/Description    : 商品分類マスタを構造体の内容で更新する
    '/
    '/Return         : 0:OK   負の値:エラー
    '/*
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Def.Com01Err
        Dim changTran As Boolean = False                    'トランザクション開始フラグ
        Dim strSQL As String                                'SQL
        ' iUpdRec receives the row count from RunSql and is checked below to require exactly one
        ' updated row.
        Dim iUpdRec As Integer
        Dim wRet As Integer

        FncUpdate = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'TRANSACTION開始
            If PI_CanCommit Then
                Ret = Session.BeginTrans()
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                changTran = True
            End If

            '自分のレコードをロック(エラーだったらここでExit)
            wRet = FncLockMyRec(PI_UpdStruct.KBN, PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If wRet <> 0 Then
                FncUpdate = wRet
                Exit Try
            End If

            'SQL文作成
            strSQL = ""
            ' Only the name, MNT_YMD, INPMAN and CNTER change. The key columns and TRK_YMD keep
            ' their stored values.
            strSQL = "UPDATE M51_HIN_BNR SET "
            strSQL = strSQL & " HIN_BNR_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "    '商品分類名称
            If PI_UpdStruct.MNT_YMD <> "" Then                 '更新年月日
                strSQL = strSQL & " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "           '入力担当者コード
            ' Raising CNTER invalidates every copy read before this update. For example, two
            ' editors read CNTER 3; the first update makes it 4, so the second editor's lock check
            ' sees 4 and not 3, and returns -100.
            strSQL = strSQL & " CNTER = (CNTER + 1) "            '更新カウンタ
            'WHERE
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_BNR_KBN = '" & Replace(PI_UpdStruct.KBN, "'", "''") & "' AND "
            strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "
            '会社コード
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            'UPDATE実行
            Ret = Session.RunSql(strSQL, iUpdRec)
            ' A lock error here returns -115. Any other non-zero result from RunSql keeps -255.
            If Ret = Com01Def.Com01Err.LockErr Then
                'ロックエラー（自分以外のトランザクションがPKのレコードをロックした)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
                FncUpdate = -115
                Exit Try

            ElseIf Ret <> 0 Then
                '更新に失敗
                PO_ErrMsg = "商品分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
                Exit Try

            ElseIf iUpdRec <> 1 Then
                '更新レコードが１件以外はセレクトミス
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            'コミット必要なら
            If PI_CanCommit Then
                Session.Commit()
                changTran = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            'エラーだったらロールバックON
            If FncUpdate <> 0 And PI_CanCommit And changTran Then
                Session.RollBack()
                changTran = False
            End If
        End Try
    End Function

    '/PROCESS_NAME   :商品分類マスタ更新関数（削除）
    '/*
    '/FUNCTION_NAME  :商品分類マスタ削除（更新用）
    '/
    '/Summary        :商品分類マスタ削除（更新用）
    '/Parameter      :PI_Kbn　区分
    '/               :PI_Cd　商品分類コード
    '/               : PI_CanCommit    引数指定で登録制御(コミット&ロールバックを行うか行わないか）
    '/                                  （True:行う　False:行わない）
    '/               :PO_ErrMsg　エラー内容
    '/Description    :商品分類マスタを削除する（実行すると物理削除がされます）
    '/Return         :0:OK  負の値:エラー
    '/*
    Public Function FncDelete(ByVal PI_Kbn As String, _
                                    ByVal PI_Cd As String, _
                                    ByRef PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Def.Com01Err
        Dim changTran As Boolean = False                    'トランザクション開始フラグ
        Dim strSQL As String                                'SQL
        Dim wRet As Integer

        FncDelete = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '使用されてないかチェック
            wRet = FncDeleteCheck(PI_Kbn, PI_Cd, PO_ErrMsg)
            If wRet < 0 Then
                Exit Try
            ElseIf wRet = 15 Then
                FncDelete = -105
                Exit Try
            End If

            'TRANSACTION開始
            If PI_CanCommit Then
                Ret = Session.BeginTrans()
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                changTran = True
            End If

            '自分のレコードをロック(エラーだったらここでExit)
            wRet = FncLockMyRec(PI_Kbn, PI_Cd, PO_ErrMsg)
            If wRet <> 0 Then
                FncDelete = wRet
                Exit Try
            End If

            'SQL文作成
            strSQL = ""

            ' The DELETE removes the row physically, matched by class, code and company.
            strSQL = "DELETE FROM M51_HIN_BNR "
            'WHERE
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "
            strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            '会社コード
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            'DELETE実行
            Ret = Session.RunSql(strSQL, 0)
            ' A lock error returns -115. Any other non-zero result keeps -255, and the transaction
            ' opened here is rolled back.
            If Ret = Com01Def.Com01Err.LockErr Then
                'ロックエラー（自分以外のトランザクションがPKのレコードをロックした)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try

            ElseIf Ret <> 0 Then
                '削除に失敗
                PO_ErrMsg = "商品分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                Exit Try
            End If

            'コミット必要なら
            If PI_CanCommit Then
                Session.Commit()
                changTran = False
            End If

            FncDelete = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            'エラーだったらロールバックON
            If FncDelete <> 0 And PI_CanCommit And changTran Then
                Session.RollBack()
                changTran = False
            End If
        End Try
    End Function

    '/PROCESS_NAME   :商品分類マスタ更新（排他ロック）
    '/*
    '/FUNCTION_NAME  :自分のレコードをロックする(内部関数)
    '/
    '/Summary        :自分のレコードをロックする(内部関数)
    '/Parameter      :PI_Kbn　区分
    '/               :PI_Cd　商品分類コード
    '/               :PO_ErrMsg  エラー内容
    '/
    '/Description    : 商品分類マスタの区分、コードで指定されたデータをロックする
    '/*
    Public Function FncLockMyRec(ByVal PI_Kbn As String, _
                                 ByVal PI_Cd As String, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional PI_OldCnter As Integer = -1) As Integer

        Dim Ret As Com01Def.Com01Err                                'SQL文実行結果
        Dim strSQL As String                                'SQL文
        Dim ds As DataSet = Nothing                         'SELECT結果格納領域

        ' Result codes are 0 when the row is locked and current, -100 for a counter mismatch, -150
        ' for a missing row, and -255 for a lock conflict or other failure.
        FncLockMyRec = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'SQL文作成
            strSQL = ""
            ' UPDLOCK makes SQL Server hold an update lock on the row until the surrounding
            ' transaction ends. A competing UPDLOCK reader of the same row cannot get it while
            ' that lock is held.
            strSQL = "SELECT CNTER FROM M51_HIN_BNR WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "
            strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            '会社コード
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "


            'SQL実行
            ds = New DataSet
            Ret = Session.ExecuteAdapter(strSQL, ds, "")
            ' ExecuteAdapter's result picks the outcome. A LockErr result sets only a message and
            ' so returns -255. The separate -115 code comes from the UPDATE and DELETE statements
            ' themselves.
            Select Case Ret
                Case Com01Def.Com01Err.LockErr
                    '排他エラー(他のトランザクションがロック中)
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    'ロックできた
                    If PI_OldCnter <> -1 Then
                        '読み込んだ時点のCNTERと一致しているか？
                        If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                            FncLockMyRec = -100
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    '※ロックされてない場合、すでに削除されている（自処理、他処理問わず）
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                    ' Inv means no row matched the key, so the row was deleted by this or another
                    ' process.
                    FncLockMyRec = -150
                    Exit Try
                Case Else
                    'エラー
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            'DataSet破棄
            ds.Dispose()
            ds = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                'DataSetを破棄できなくても処理は続行する
            End Try
        End Try

    End Function

    '/PROCESS_NAME   :商品分類マスタ更新関数（削除）
    '/*
    '/FUNCTION_NAME  : 商品分類マスタの商品分類コードがどこかで使われていないかチェック(削除チェック）
    '/
    '/Summary        : 商品分類マスタの商品分類コードがどこかで使われていないかチェック(削除チェック）
    '/Parameter      : PI_DelKbn  区分（削除される商品分類の区分コード)
    '/               : PI_DelCd   商品分類コード（削除される商品分類のコード)
    '/               : PO_ErrMsg  エラー内容
    '/
    '/Description    : 引数の商品分類コードが使用されているかチェックし、結果を返す。
    '/               : (区分に従い参照するマスタが変わる）
    '/Return         : 0:使用されていない  0以外:使用されている、またはエラー
    '/*
    Public Function FncDeleteCheck(ByVal PI_DelKbn As String, _
                                   ByVal PI_DelCd As String, _
                                   ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Def.Com01Err                                'SQL文実行結果
        Dim strSQL As String                                'SQL文
        Dim ds As DataSet = Nothing                         'SELECT結果格納領域
        Dim strTable As String                              '検索テーブル
        Dim strUseCol As String
        Dim strMsgTable As String
        ' Result codes are 0 when the code is unused, 15 when it is in use, and -255 for a failed
        ' check.
        FncDeleteCheck = -255
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""
            strTable = ""
            strMsgTable = ""
            strUseCol = ""

            '商品分類マスタTL存在チェックするテーブル
            Select Case PI_DelKbn
                Case "1"    '商品分類１
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD1"
                    strMsgTable = "商品マスタ"

                Case "2"    '商品分類２
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD2"
                    strMsgTable = "商品マスタ"

                Case "3"    '商品分類３
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD3"
                    strMsgTable = "商品マスタ"

                Case "4"    '商品分類４
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD4"
                    strMsgTable = "商品マスタ"

                Case "5"    '商品分類５
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD5"
                    strMsgTable = "商品マスタ"

                Case "6"    '商品分類６
                    strTable = "M52_HIN"
                    strUseCol = "HIN_BNR_CD6"
                    strMsgTable = "商品マスタ"
            End Select

            'SQL文作成
            strSQL = ""
            ' For example, class "3" and code "A1" give SELECT HIN_BNR_CD3 FROM M52_HIN WHERE
            ' HIN_BNR_CD3 = 'A1' AND KAISYA_CD = '...'.
            strSQL = "SELECT " & strUseCol & " FROM " & strTable & " WHERE " & strUseCol & " = '" & Replace(PI_DelCd, "'", "''") & "' "
            strSQL = strSQL & " AND KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL実行
            ds = New DataSet
            Ret = Session.ExecuteAdapter(strSQL, ds, "")
            ' A result of 0 means at least one product row for this company holds the code. The
            ' code is then in use, and the function returns 15 with a message.
            If Ret = 0 Then
                'データがみつかった
                PO_ErrMsg = "この商品分類は" & strMsgTable & "で使用されているため削除できません(商品分類区分[" & PI_DelKbn & "]、商品分類コード[" & PI_DelCd & "])"
                FncDeleteCheck = 15

                Exit Try
            ElseIf Ret <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = strMsgTable & "での使用チェックに失敗しました(商品分類区分[" & PI_DelKbn & "]、商品分類コード[" & PI_DelCd & "])"

                Exit Try
            End If

            'DataSet破棄
            ds.Dispose()
            ds = Nothing

            FncDeleteCheck = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

End Class
