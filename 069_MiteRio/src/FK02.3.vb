' Looks up one shipping-company, sender or product master row for the company in gstrKaiCd, or
' opens the shared search dialog FRM_FK02_001 over the same query. All three functions follow one
' sequence: trim the inputs, reset the matching global result record, build the SQL, then take one
' of two branches. The dialog branch passes the SQL to the form through module globals
' (gstrFK02_Sql, genmFK02_Mode, gblnFK02_Select). The silent branch runs the SQL with
' gcnnMain.ExecuteAdapter and copies the first row into the global record. Callers read the data
' from that record; the return value is only 0, 100, 15 or the initial -255.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Text
Imports FarPoint.Win.Spread

Partial Public Module FK02

    '------------------------------------------------------------------------------------------------------------------------------
    ' *---概要---*
    '   FK02_Search_ FK02共通検索画面呼び出し関数
    '   
    ' *---機能---*
    '   共通検索画面を呼び出し、結果を返す。
    '------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' FK02_Search_ FK02共通検索画面呼び出し関数(運送会社マスタ)
    '''   共通検索画面を呼び出し、結果を返す
    ''' </summary>
    ''' <param name="PI_UnsouCd">(INP)運送会社コード</param>
    ''' <param name="PI_ShowDisp">(INP)検索画面の使用フラグ　true：表示モード(一覧)　false：サイレントモード(1件情報のみ))</param>
    ''' <returns>成否(0:OK  軽微なエラー：1以上  オペレーション続行不可能なエラー：100以上  システムエラー：16～18)</returns>
    Public Function FK02_Search_Unsou(ByVal PI_UnsouCd As String, ByVal PI_ShowDisp As Boolean,
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
        Dim FuncRtn As Integer
        Dim objAdp As Com01Def.Com01Err
        Dim strSQL As String
        Dim dstM35_UNSOU As DataSet = Nothing
        ' Declared outside the Try so the Finally block can still dispose the form if ShowDialog
        ' throws before the normal Dispose call.
        Dim frmUnsou As FRM_FK02_001 = Nothing
        '(1)変数宣言--------------------------------------------------------------------------------------------
        '内部エラー定型処理のため、当関数の戻り値(FuncRtn)には初期値で-255を代入する。
        FuncRtn = -255 'イニシャライズ失敗
        ' When this is non-empty, the Finally block shows it. The failure branch sets it and then
        ' uses Exit Try, so the message still goes through that single display point.
        Dim strErrMsg As String = "" 'エラー時メッセージ
        Try
            '（2）エラーなし(FuncRtn = 0)以外の場合に、終了処理----------------------------------------------------

            '以下に、本関数の処理を実行します。
            '(3)データ取得------------------------------------------------------------------------------------------

            PI_UnsouCd = Trim(PI_UnsouCd)
            ' The shared record is reset before any query, because both branches fill it
            ' afterwards and callers read it after the call.
            gusrFK02_Unsou.Initialize()

            '(3-1)SELECT文作成
            strSQL = ""
            'データ参照画面かコードを受けて検索してもよい場合のみ"SELECT "部を作成する
            If PI_ShowDisp = False Then
                ' In dialog mode the SQL starts at the column list with no SELECT keyword and has
                ' no code condition, so the form receives a text that lists every row passing the
                ' remaining conditions.
                strSQL = strSQL + "SELECT "
            End If

            strSQL = strSQL + " US.UNSOU_CD,"
            strSQL = strSQL + " US.UNSOU_NM "
            strSQL = strSQL + "FROM"
            strSQL = strSQL + " M35_UNSOU AS US "
            ' WHERE is always written because the company condition always closes the clause, so
            ' every optional condition placed before it ends in AND.
            strSQL = strSQL + "WHERE"
            'データ参照画面かコードを受けて検索してもよい場合のみWHERE文を作成する
            If PI_ShowDisp = False Then
                ' Single quotes are doubled. For example, code A'1 gives US.UNSOU_CD = 'A''1' AND,
                ' followed by the usage and company conditions.
                strSQL = strSQL + " US.UNSOU_CD = '" + Replace(PI_UnsouCd, "'", "''") + "'" + " AND"
            End If
            ' SiyoAll adds no SIYO_KBN condition, so both active (1) and stopped (0) rows match.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                '利用中のみ
                strSQL = strSQL + " US.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                '停止中のみ
                strSQL = strSQL + " US.SIYO_KBN = 0 AND"

            End If
            ' This is the closing condition of the WHERE clause. It restricts results to the
            ' company code held in gstrKaiCd.
            strSQL = strSQL + " US.KAISYA_CD = '" + gstrKaiCd + "' "
            '(3-2)共通検索画面を呼び出し、局所利用/局所入力した変数に結果を格納する。
            If PI_ShowDisp = True Then
                '(3-2-1)画面モードの設定

                genmFK02_Mode = FK02Mode.Unsou
                '(3-2-2)パラメータセット
                '(3-2-3)スペース埋め
                '(3-2-4)共通検索を起動
                gblnFK02_Select = False
                ' The query and mode reach the form only through these globals, because the form
                ' is created with no arguments. They must therefore be set before New
                ' FRM_FK02_001.
                gstrFK02_Sql = strSQL
                frmUnsou = New FRM_FK02_001
                ' ShowDialog blocks until the form closes. gblnFK02_Select was cleared just
                ' before, so it can be True afterwards only if it was set during the dialog.
                frmUnsou.ShowDialog()
                frmUnsou.Dispose()
                ' Clearing the reference stops the Finally block from disposing the same form a
                ' second time.
                frmUnsou = Nothing
                '(3-2-5)結果をセットする(画面でセットしているのでここではセットしない)
                If gblnFK02_Select = True Then
                    ' 0 means a row was chosen in the dialog. 100 means the dialog closed without
                    ' a selection.
                    FuncRtn = 0
                Else
                    '検索結果なしの場合、終了
                    FuncRtn = 100
                End If
            Else
                '(3-2-6)SQL実行
                dstM35_UNSOU = New DataSet
                ' Silent mode runs the single-code query. Failure is reported through the returned
                ' Com01Err value rather than an exception.
                objAdp = gcnnMain.ExecuteAdapter(strSQL, dstM35_UNSOU, "")
                '(3-2-7)データ取得（レコードなしもしくは、データ取得に失敗した場合）
                If objAdp <> Com01Def.Com01Err.Ok Then
                    ' 検索エラーの場合
                    If objAdp = Com01Def.Com01Err.Inv Then
                        ' An Inv result returns 15 without a message box. Any other non-Ok result
                        ' goes to the message branch and leaves FuncRtn at -255.
                        FuncRtn = 15
                        ' Exit Try still passes through Finally, so cleanup and the message check
                        ' run on this path too.
                        Exit Try
                    Else
                        strErrMsg = "運送会社マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                Else
                    '(3-2-8)取得結果をセット
                    With gusrFK02_Unsou
                        ' Only the first row is read. CStr on a DBNull column throws, which the
                        ' Catch turns into a message, and the function then returns -255.
                        .UNSOU_CD = CStr(dstM35_UNSOU.Tables(0).Rows(0).Item("UNSOU_CD")).Trim
                        .UNSOU_NM = CStr(dstM35_UNSOU.Tables(0).Rows(0).Item("UNSOU_NM")).Trim
                    End With
                    ' The dataset is released here and its reference cleared, so the Finally block
                    ' skips it on the success path.
                    dstM35_UNSOU.Dispose()
                    dstM35_UNSOU = Nothing
                    FuncRtn = 0
                End If
            End If

        Catch ex As Exception
            ' A StackTrace built here has the current method as frame 0. The message therefore
            ' appends this function's declaring type and name after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' The form is disposed here only when an exception left it non-Nothing. Errors from
            ' this cleanup are swallowed so they cannot replace the return value or the message.
            Try
                If frmUnsou IsNot Nothing Then
                    frmUnsou.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(4)リソース解放----------------------------------------------------------------------------------------
            Try
                ' The dataset is still set only when the query failed or an exception interrupted
                ' the silent branch.
                If dstM35_UNSOU IsNot Nothing Then
                    dstM35_UNSOU.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(5)エラーの場合、エラーメッセージ表示-----------------------------------------------------------------
            If strErrMsg <> "" Then
                ' Every path that sets strErrMsg still returns -255, so the caller gets a failure
                ' code and the user sees the reason.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' -255 is returned whenever none of the success, cancel or Inv branches assigned a value.
        Return FuncRtn
    End Function

    ''' <summary>
    ''' FK02_Search_ FK02共通検索画面呼び出し関数(送付元マスタ)
    '''   共通検索画面を呼び出し、結果を返す
    ''' </summary>
    ''' <param name="PI_SoufuCd">(INP)送付元コード</param>
    ''' <param name="PI_ShowDisp">(INP)検索画面の使用フラグ　true：表示モード(一覧)　false：サイレントモード(1件情報のみ))</param>
    ''' <returns>成否(0:OK  軽微なエラー：1以上  オペレーション続行不可能なエラー：100以上  システムエラー：16～18)</returns>
    Public Function FK02_Search_Soufu(ByVal PI_SoufuCd As String, ByVal PI_ShowDisp As Boolean,
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
        Dim FuncRtn As Integer
        Dim objAdp As Com01Def.Com01Err
        Dim strSQL As String
        Dim dstM36_SOUFU As DataSet = Nothing
        ' Kept outside the Try for the same reason as the shipping-company lookup: Finally must be
        ' able to dispose the form after an exception.
        Dim frmSoufu As FRM_FK02_001 = Nothing
        '(1)変数宣言--------------------------------------------------------------------------------------------
        '内部エラー定型処理のため、当関数の戻り値(FuncRtn)には初期値で-255を代入する。
        FuncRtn = -255 'イニシャライズ失敗
        Dim strErrMsg As String = "" 'エラー時メッセージ
        Try
            '（2）エラーなし(FuncRtn = 0)以外の場合に、終了処理----------------------------------------------------

            '以下に、本関数の処理を実行します。
            '(3)データ取得------------------------------------------------------------------------------------------

            PI_SoufuCd = Trim(PI_SoufuCd)
            ' The sender record is reset first, because both the dialog and the silent copy below
            ' fill it.
            gusrFK02_Soufu.Initialize()

            '(3-1)SELECT文作成
            strSQL = ""
            'データ参照画面かコードを受けて検索してもよい場合のみ"SELECT "部を作成する
            If PI_ShowDisp = False Then
                ' In dialog mode SELECT and the code condition are both left out, so the form gets
                ' the full column list over all matching senders.
                strSQL = strSQL + "SELECT "
            End If

            strSQL = strSQL + " SF.SOUFU_CD,"
            strSQL = strSQL + " SF.SOUFU_KM,"
            strSQL = strSQL + " SF.SOUFU_NM1,"
            strSQL = strSQL + " SF.SOUFU_NM2,"
            strSQL = strSQL + " SF.SOUFU_RM,"
            strSQL = strSQL + " SF.POST_NO,"
            strSQL = strSQL + " SF.ADR1,"
            strSQL = strSQL + " SF.ADR2,"
            strSQL = strSQL + " SF.TELNO "
            strSQL = strSQL + "FROM"
            strSQL = strSQL + " M36_SOUFU AS SF "
            strSQL = strSQL + "WHERE"
            'データ参照画面かコードを受けて検索してもよい場合のみWHERE文を作成する
            If PI_ShowDisp = False Then
                ' Quotes in the code are doubled before it is embedded. For example, S'01 becomes
                ' SF.SOUFU_CD = 'S''01' AND.
                strSQL = strSQL + " SF.SOUFU_CD = '" + Replace(PI_SoufuCd, "'", "''") + "'" + " AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                '利用中のみ
                strSQL = strSQL + " SF.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                '停止中のみ
                strSQL = strSQL + " SF.SIYO_KBN = 0 AND"

            End If
            ' The company condition always ends the WHERE clause, which is why each optional
            ' condition above carries a trailing AND.
            strSQL = strSQL + " SF.KAISYA_CD = '" + gstrKaiCd + "' "
            '(3-2)共通検索画面を呼び出し、局所利用/局所入力した変数に結果を格納する。
            If PI_ShowDisp = True Then
                '(3-2-1)画面モードの設定

                genmFK02_Mode = FK02Mode.Soufu
                '(3-2-2)パラメータセット
                '(3-2-3)スペース埋め
                '(3-2-4)共通検索を起動
                gblnFK02_Select = False
                ' The query text goes to the form only through gstrFK02_Sql, alongside
                ' genmFK02_Mode = Soufu set above.
                gstrFK02_Sql = strSQL
                frmSoufu = New FRM_FK02_001
                ' The dialog blocks here. Success is detected only through gblnFK02_Select, which
                ' was reset to False just before.
                frmSoufu.ShowDialog()
                frmSoufu.Dispose()
                frmSoufu = Nothing
                '(3-2-5)結果をセットする(画面でセットしているのでここではセットしない)
                If gblnFK02_Select = True Then
                    FuncRtn = 0
                Else
                    '検索結果なしの場合、終了
                    FuncRtn = 100
                End If
            Else
                '(3-2-6)SQL実行
                dstM36_SOUFU = New DataSet
                ' The silent lookup returns a Com01Err code: Ok fills the record, Inv gives 15,
                ' and any other value gives a message and -255.
                objAdp = gcnnMain.ExecuteAdapter(strSQL, dstM36_SOUFU, "")
                '(3-2-7)データ取得（レコードなしもしくは、データ取得に失敗した場合）
                If objAdp <> Com01Def.Com01Err.Ok Then
                    ' 検索エラーの場合
                    If objAdp = Com01Def.Com01Err.Inv Then
                        FuncRtn = 15
                        Exit Try
                    Else
                        ' The message text is stored and Exit Try goes to Finally, where the box
                        ' is shown. FuncRtn keeps -255.
                        strErrMsg = "送付元マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                Else
                    '(3-2-8)取得結果をセット
                    With gusrFK02_Soufu
                        ' Eight columns are copied from the first row only, each converted with
                        ' CStr and trimmed. A DBNull in any of them raises an exception that the
                        ' Catch reports.
                        .SOUFU_CD = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("SOUFU_CD")).Trim
                        .SOUFU_NM1 = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("SOUFU_NM1")).Trim
                        .SOUFU_NM2 = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("SOUFU_NM2")).Trim
                        .SOUFU_RM = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("SOUFU_RM")).Trim
                        .POST_NO = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("POST_NO")).Trim
                        .ADR1 = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("ADR1")).Trim
                        .ADR2 = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("ADR2")).Trim
                        .TELNO = CStr(dstM36_SOUFU.Tables(0).Rows(0).Item("TELNO")).Trim
                    End With
                    dstM36_SOUFU.Dispose()
                    dstM36_SOUFU = Nothing
                    FuncRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this function, so the message names FK02_Search_Soufu
            ' and its declaring type.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' This disposes the form only when an exception skipped the normal Dispose and the
            ' reset to Nothing. Cleanup errors are ignored.
            Try
                If frmSoufu IsNot Nothing Then
                    frmSoufu.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(4)リソース解放----------------------------------------------------------------------------------------
            Try
                If dstM36_SOUFU IsNot Nothing Then
                    dstM36_SOUFU.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(5)エラーの場合、エラーメッセージ表示-----------------------------------------------------------------
            If strErrMsg <> "" Then
                ' This shows the message for both explicit read failures and caught exceptions.
                ' Those paths return -255.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FuncRtn
    End Function

    ''' <summary>
    ''' FK02_Search_ FK02共通検索画面呼び出し関数(商品マスタ)
    '''   共通検索画面を呼び出し、結果を返す
    ''' </summary>
    ''' <param name="PI_HinCd">(INP)商品コード</param>
    ''' <param name="PI_ShowDisp">(INP)検索画面の使用フラグ　true：表示モード(一覧)　false：サイレントモード(1件情報のみ))</param>
    ''' <param name="PI_SiyoKbnCond">(INP)利用区分条件(区分)</param>
    ''' <param name="PI_TokskCd">(INP)得意先コード</param>
    ''' <param name="PI_SirskCd">(INP)仕入先コード</param>
    ''' <param name="PI_JigyouCd">(INP)事業所コード</param>
    ''' <param name="PI_ZaikoYou">(INP)在庫要否区分</param>
    ''' <param name="PI_TaisyoCheckOn">(INP)対象区分(論理和)</param>
    ''' <param name="PI_TaisyoLockOn">(INP)対象区分ロック</param>
    ''' <returns>成否(0:OK  軽微なエラー：1以上  オペレーション続行不可能なエラー：100以上  システムエラー：16～18)</returns>
    Public Function FK02_Search_Hin(ByVal PI_HinCd As String, ByVal PI_ShowDisp As Boolean,
                                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                    Optional ByVal PI_TokskCd As String = "",
                                    Optional ByVal PI_SirskCd As String = "",
                                    Optional ByVal PI_JigyouCd As String = "",
                                    Optional ByVal PI_ZaikoYou As Integer = 0,
                                    Optional ByVal PI_TaisyoCheckOn As Integer = 0,
                                    Optional ByVal PI_TaisyoLockOn As Integer = 0,
                                    Optional ByVal PI_TukaCd As String = "",
                                    Optional ByVal PI_LotCheckOn As Integer = 0,
                                    Optional ByVal PI_LotLockOn As Integer = 0,
                                    Optional ByVal PI_SyokeihiCheckOn As Integer = 0,
                                    Optional ByVal PI_SyokeihiLockOn As Integer = 0) As Integer
        Dim FuncRtn As Integer
        Dim objAdp As Com01Def.Com01Err
        ' A StringBuilder is used because MakeSQL_SearchHin writes the base query into it, and the
        ' silent branch then appends extra AND conditions.
        Dim strSQL As New StringBuilder
        Dim dstM40_HIN As DataSet = Nothing
        Dim frmHin As FRM_FK02_001 = Nothing
        '(1)変数宣言--------------------------------------------------------------------------------------------
        '内部エラー定型処理のため、当関数の戻り値(FuncRtn)には初期値で-255を代入する。
        FuncRtn = -255 'イニシャライズ失敗
        Dim strErrMsg As String = "" 'エラー時メッセージ
        Try
            '（2）エラーなし(FuncRtn = 0)以外の場合に、終了処理----------------------------------------------------

            '以下に、本関数の処理を実行します。
            '(3)データ取得------------------------------------------------------------------------------------------

            PI_HinCd = Trim(PI_HinCd)
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The trimmed global is used when the SQL is built below. The Finally block clears it,
            ' so a value a caller sets applies to one lookup only.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)
            PI_TukaCd = Trim(PI_TukaCd)
            ' The record must be reset before the dialog-mode parameter copies below; reversing
            ' the order would wipe them.
            gusrFK02_Hin.Initialize()

            '(3-1)SELECT文作成
            Call MakeSQL_SearchHin(False, PI_HinCd, PI_ShowDisp, PI_SiyoKbnCond, PI_ZaikoYou, PI_TukaCd, strSQL)
            '(3-2)共通検索画面を呼び出し、局所利用/局所入力した変数に結果を格納する。
            If PI_ShowDisp = True Then
                '(3-2-1)画面モードの設定

                genmFK02_Mode = FK02Mode.Hin
                '(3-2-2)パラメータセット
                gblnFK02_Select = False
                ' In dialog mode only the base SQL from MakeSQL_SearchHin is passed. The category,
                ' lot and consumable filters are not added to the SQL but stored in gusrFK02_Hin
                ' for the form.
                gstrFK02_Sql = strSQL.ToString
                'データ参照画面にてF8時に項目引き継ぎたい項目があれば、
                '引数からグローバル項目へのセット。(FRM_OYAT_001_F8_Clickで取得し、F8時にリセット)
                If PI_TokskCd <> "" Then
                    ' The two codes are exclusive: if a customer code is given, a supplier code
                    ' passed in the same call is not stored.
                    gusrFK02_Hin.TOKSK_CD = PI_TokskCd
                ElseIf PI_SirskCd <> "" Then
                    gusrFK02_Hin.SIRSK_CD = PI_SirskCd
                End If
                ' These values are copied unconditionally, so empty strings and zero flags
                ' overwrite whatever Initialize set.
                gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
                ' Each CheckOn value is a bit set (1, 2, 4) matching the silent-mode filters
                ' below. The LockOn values are stored beside them for the form.
                gusrFK02_Hin.KOSEI_FL_CheckOn = PI_TaisyoCheckOn
                gusrFK02_Hin.KOSEI_FL_LockOn = PI_TaisyoLockOn
                gusrFK02_Hin.TUKA_CD = PI_TukaCd
                gusrFK02_Hin.LOT_FL_CheckOn = PI_LotCheckOn
                gusrFK02_Hin.LOT_FL_LockOn = PI_LotLockOn
                gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
                gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

                '(3-2-3)スペース埋め
                '(3-2-4)共通検索を起動
                frmHin = New FRM_FK02_001
                frmHin.ShowDialog()
                frmHin.Dispose()
                frmHin = Nothing
                '(3-2-5)結果をセットする(画面でセットしているのでここではセットしない)
                If gblnFK02_Select = True Then
                    FuncRtn = 0
                Else
                    '検索結果なしの場合、終了
                    FuncRtn = 100
                End If
            Else
                'KOSEI_FL(構成容器･製品区分)　0:容器品番あり 1:容器品番なし 2:製品品番
                '対象区分指定がある場合、対象区分のWHERE文を追加
                If PI_TaisyoCheckOn <> 0 Then
                    '検索条件文字列
                    Dim whereString As String = ""
                    '容器か製品か(指定があるもの全てOR条件で検索)
                    If (PI_TaisyoCheckOn And 1) > 0 Then
                        ' Each set bit adds one category: 1 → KOUSEI_FL 0, 2 → 1, 4 → 2. For
                        ' example, PI_TaisyoCheckOn = 5 yields ( HN.KOUSEI_FL = 0 OR  HN.KOUSEI_FL
                        ' = 2).
                        whereString = " HN.KOUSEI_FL = " & 0
                    End If
                    If (PI_TaisyoCheckOn And 2) > 0 Then
                        'OR付与
                        If whereString <> "" Then whereString = whereString & " OR "
                        whereString = whereString & " HN.KOUSEI_FL = " & 1
                    End If
                    If (PI_TaisyoCheckOn And 4) > 0 Then
                        'OR付与
                        If whereString <> "" Then whereString = whereString & " OR "
                        whereString = whereString & " HN.KOUSEI_FL = " & 2
                    End If
                    ' The condition group is wrapped in parentheses so its ORs do not mix with the
                    ' ANDs of the base query from MakeSQL_SearchHin.
                    strSQL.AppendLine(" AND (" & whereString & ") ")
                End If

                'LOT_FL(ロット管理有無区分)　0:無し　1:有り
                'ロット指定がある場合、ロットのWHERE文を追加
                If PI_LotCheckOn <> 0 Then
                    '検索条件文字列
                    Dim whereString As String = ""
                    'ロットかロット以外か(指定があるもの全てOR条件で検索)
                    If (PI_LotCheckOn And 1) > 0 Then
                        ' Bit 1 selects lot flag 0 and bit 2 selects lot flag 1, so 3 gives (
                        ' HN.LOT_FL = 0 OR  HN.LOT_FL = 1).
                        whereString = " HN.LOT_FL = " & 0
                    End If
                    If (PI_LotCheckOn And 2) > 0 Then
                        'OR付与
                        If whereString <> "" Then whereString = whereString & " OR "
                        whereString = whereString & " HN.LOT_FL = " & 1
                    End If
                    ' Leading AND assumes the builder already ends inside a WHERE clause from
                    ' MakeSQL_SearchHin.
                    strSQL.AppendLine(" AND (" & whereString & ") ")
                End If

                'SYOKEIHI_FL(消耗品区分)　0:消耗品なし　1:消耗品あり
                '消耗品指定がある場合、消耗品のWHERE文を追加
                If PI_SyokeihiCheckOn <> 0 Then
                    '検索条件文字列
                    Dim whereString As String = ""
                    '消耗品かそれ以外か(指定があるもの全てOR条件で検索)
                    If (PI_SyokeihiCheckOn And 1) > 0 Then
                        ' Same bit scheme for the consumable flag: bit 1 → 0, bit 2 → 1. A value
                        ' of 0 skips the whole block, adding no condition.
                        whereString = " HN.SYOKEIHI_FL = 0 "
                    End If
                    If (PI_SyokeihiCheckOn And 2) > 0 Then
                        'OR付与
                        If whereString <> "" Then whereString = whereString & " OR "
                        whereString = whereString & " HN.SYOKEIHI_FL = 1 "
                    End If
                    ' Appended last, after the category and lot groups. All three groups are
                    ' joined to the base query with AND.
                    strSQL.AppendLine(" AND (" & whereString & ") ")
                End If

                '(3-2-6)SQL実行
                dstM40_HIN = New DataSet
                ' The full text, base query plus any appended groups, runs once. Only the first
                ' returned row is used below.
                objAdp = gcnnMain.ExecuteAdapter(strSQL.ToString, dstM40_HIN, "")
                '(3-2-7)データ取得（レコードなしもしくは、データ取得に失敗した場合）
                If objAdp <> Com01Def.Com01Err.Ok Then
                    ' 検索エラーの場合
                    If objAdp = Com01Def.Com01Err.Inv Then
                        FuncRtn = 15
                        Exit Try
                    Else
                        strErrMsg = "商品マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                Else
                    '(3-2-8)取得結果をセット
                    SetHinRec(dstM40_HIN.Tables(0).Rows(0), gusrFK02_Hin)
                    ' SetHinRec has already copied the row into gusrFK02_Hin, so the dataset is no
                    ' longer needed.
                    dstM40_HIN.Dispose()
                    dstM40_HIN = Nothing
                    FuncRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            '商品検索用初期化
            gusrFK02_HinCdTop = ""
            ' The product-search globals are cleared on every exit path, including exceptions, so
            ' the next call starts without them.
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutTokskCd = ""

            ' Reached with a live form only if something threw between creating it and the normal
            ' Dispose. Cleanup errors are swallowed.
            Try
                If frmHin IsNot Nothing Then
                    frmHin.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(4)リソース解放----------------------------------------------------------------------------------------
            Try
                If dstM40_HIN IsNot Nothing Then
                    dstM40_HIN.Dispose()
                End If
            Catch ex As Exception
            End Try

            '(5)エラーの場合、エラーメッセージ表示-----------------------------------------------------------------
            If strErrMsg <> "" Then
                ' Both explicit read failures and exceptions reach this point with FuncRtn still
                ' at -255.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' 0 means a row was selected or found, 100 means the dialog was closed without a choice,
        ' 15 means an Inv result, and -255 means any other failure.
        Return FuncRtn
    End Function
End Module
