' Shows a modal search screen for slip records, and builds and runs the SQL that reads those
' records as ReceiptRecord lists. Search conditions are kept in the shared m_JokenFk03Nyk.
' MakeSqlRead_FK03Nyk reads them to build one query over the live header table, optionally joined
' by UNION ALL with a query over the history header table. GetDenpyoLstWithLog fills those
' conditions itself, runs the SQL through gcnnMain.ExecuteAdapter and turns each row into a record
' with SetToStruct. ShowSansyo creates FRM_FK03_NYK once, keeps it for later calls and reads the
' outcome from the shared m_SansyoInfo after the dialog returns. Conditions must be initialized
' and set before the SQL is built, because the builder reads only the shared structure.
Option Strict Off
Option Explicit On

Public Module FK03Nyk
    ''' <summary>
    ''' Used as the caption of the error message box in ShowSansyo and as the prefix of each
    ''' method-name constant.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Nyk"

#Region "検索画面用　条件、結果格納構造体及び変数、及び定数"
    ''' <summary>検索条件セット用構造体</summary>
    Structure gtypFK03Nyk_Joken
        '文字列
        Dim DATA_NO_from As String
        Dim DATA_NO_to As String
        ''' <summary>
        ''' A blank (after Trim) DEN_NO bound adds no condition. A filled bound becomes an inclusive
        ''' NH.DEN_NO comparison with a quoted literal, with single quotes doubled.
        ''' </summary>
        Dim DEN_NO_from As String
        Dim DEN_NO_to As String
        ''' <summary>
        ''' The date bounds are inclusive and are written into the SQL as quoted text, so their
        ''' format must match the stored NH.DEN_YMD values.
        ''' </summary>
        Dim DEN_YMD_from As String '伝票日付
        Dim DEN_YMD_to As String
        Dim TOKSK_CD As String '得意先
        ''' <summary>
        ''' Only a lower bound exists. It is formatted by Com06_DayFmt and given the time 00:00:00,
        ''' so the whole starting day is included.
        ''' </summary>
        Dim LastChgYmd_from As String '変更日
        Dim JIGYOU_CD As String '事業所
        Dim BUKA_CD As String '部課
        Dim TAN_CD As String '担当者
        ''' <summary>
        ''' Matched as a case-insensitive substring against either TEKI_NM1 or TEKI_NM2 of the
        ''' header.
        ''' </summary>
        Dim TEKI_NM_like As String '摘要
        Dim INPMAN As String '入力者
        'bd拡張項目用
        Dim DENKU_CD As String '電区
        ''' <summary>
        ''' Any of these detail fields that is non-blank makes IsNeedBdJoin return True, because its
        ''' condition refers to the detail alias NB.
        ''' </summary>
        Dim KOZA_CD As String '口座区分
        Dim TEG_NO As String '手形№
        Dim TEG_YMD As String '手形期日（日付）
        Dim BIKOU_like As String '備考
        'チェックボックス
        Dim MARK_on As Boolean 'チェック済
        ''' <summary>
        ''' The two flags act as a pair. If both are True or both are False, no check filter is
        ''' added. If only MARK_on is True, CHECK_MK = 1 is added; if only MARK_off is True,
        ''' CHECK_MK = 0 is added.
        ''' </summary>
        Dim MARK_off As Boolean '未チェック
        ''' <summary>
        ''' When True, each SELECT is limited to TOP gunyDEN_SEARCH_TOP rows. This applies to both
        ''' union parts and to the outer query.
        ''' </summary>
        Dim topN As Boolean
        '参照区分
        Dim LogData_Include As Boolean


        '検索結果表示起動時のソート指定
        Dim SortField As genmFK03NykSort '起動時または並べ替えボタン時に選択されているフィールドを格納
        ''' <summary>
        ''' Decides the ORDER BY of the final query. Each sort key it can pick must stay a selected
        ''' column, because the outer union query sorts by column name.
        ''' </summary>
        Dim SortAsc As Boolean '起動時または並べ替えボタン時にASC選択なら真を格納


        ''' <summary>
        ''' Must run before the structure is used. String fields of a Structure start as Nothing,
        ''' and calling .Trim on them in IsNeedBdJoin or MakeSqlRead_FK03Nyk would throw. The
        ''' defaults give no filters, no check filter, a TOP limit, live data only and DEN_NO
        ''' ascending.
        ''' </summary>
        Public Sub Initialize()
            '文字列
            DATA_NO_from = ""
            DATA_NO_to = ""
            DEN_NO_from = ""
            DEN_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            TOKSK_CD = ""
            LastChgYmd_from = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            INPMAN = ""
            'bd拡張項目用
            DENKU_CD = ""
            KOZA_CD = ""
            TEG_NO = ""
            TEG_YMD = ""
            BIKOU_like = ""
            'チェックボックス
            MARK_on = True
            MARK_off = True
            topN = True
            LogData_Include = False
            'ソート
            SortField = genmFK03NykSort.DEN_NO
            SortAsc = True
        End Sub
        ''' <summary>
        ''' Returns True when a detail-table condition is set or exactly one of the check flags is
        ''' on. Otherwise the function falls through to the Boolean default, False. Every NB
        ''' condition in MakeSqlRead_FK03Nyk has a matching test here; a new detail filter must be
        ''' added to both places, or the SQL would name an alias that was never joined.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            If (DENKU_CD.Trim <> "") OrElse
               (KOZA_CD.Trim <> "") OrElse
               (TEG_NO.Trim <> "") OrElse
               (TEG_YMD.Trim <> "") OrElse
               (BIKOU_like.Trim <> "") OrElse
               (MARK_on <> MARK_off) Then
                Return True
            End If
        End Function
    End Structure
    ''' <summary>検索結果データ設定用構造体</summary>
    Structure ReceiptRecord '会計基本情報
        ''' <summary>
        ''' Filled column by column from a result row by SetToStruct. Being a Structure, each copy
        ''' added to a list is independent.
        ''' </summary>
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim NYUDEN_SYU_FL As genmNyuShaDenSyuFl
        Dim TOKSK_CD As String '得意先
        Dim TOKSK_NM1 As String '得意先名称
        Dim TOKSK_NM2 As String '得意先名称2
        Dim DEN_YMD As String '伝票日付
        Dim SIME_YMD As String '締日付
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TOTAL_KIN As Decimal
        ''' <summary>
        ''' Is 0 for rows from the live tables, because the SQL selects a constant there. Rows from
        ''' the history table carry their own NH.LOG_FL.
        ''' </summary>
        Dim LOG_FL As genmLogKbn
        Dim TOKSK_RM As String
        Dim TAN_RM As String '担当者ローマ字名称
        Dim NYUKIN_GRP_KBN As String '入金種類別区分

        ''' <summary>
        ''' SetToStruct calls this before filling, so the same variable can be reused row after row.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            DEN_NO = 0
            NYUDEN_SYU_FL = genmNyuShaDenSyuFl.Normal
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            DEN_YMD = ""
            SIME_YMD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            TOTAL_KIN = 0
            LOG_FL = genmLogKbn.Cur
            TOKSK_RM = ""
            TAN_RM = ""
            NYUKIN_GRP_KBN = ""
        End Sub


    End Structure
    ''' <summary>制御等用各種情報格納構造体</summary>
    Structure gtypFK03NykInfo
        ''' <summary>
        ''' ShowSansyo hands this list to the caller only when IsSelected is True after the dialog
        ''' closes.
        ''' </summary>
        Dim SelLst As List(Of ReceiptRecord)
        Dim IsSelected As Boolean
        ''' <summary>
        ''' Set to True by EndSansyo just before it calls Close on the form.
        ''' </summary>
        Dim LetFormClose As Boolean
        Public Sub Initialize()
            ' A new list is created on each Initialize. Because of this, a list returned to a
            ' caller by an earlier ShowSansyo is not shared with the next selection.
            SelLst = New List(Of ReceiptRecord)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    ''' <summary>列番号取得用Enum</summary>
    Enum colIdx_FK03Nyk As Integer
        LOG_FL = 0 'Button列用ダミー
        ''' <summary>
        ''' Each member whose name starts with D71_ becomes a select column NH.&lt;name without the
        ''' prefix&gt; in MakeSqlRead_FK03Nyk. For example, D71_DEN_NO becomes NH.DEN_NO, so adding
        ''' such a member adds a column to both union parts.
        ''' </summary>
        D71_DEN_NO = 1
        D71_DEN_YMD = 2
        TOKSK_RM = 3
        TAN_RM = 4
        D71_TEKI_NM1 = 5
        D71_TEKI_NM2 = 6
        D71_LINE_CNT = 7
        D71_TOTAL_KIN = 8
        INPMAN_RM = 9
        D71_CHG_YMD = 10
        ''' <summary>
        ''' Members 0 to 10 are the shown columns, and ColCnt (11) is their count. Members from 12
        ''' upward are fetched but not shown.
        ''' </summary>
        ColCnt = 11
        D71_DATA_NO = 12 'このカラム分の表示はない
        D71_TOKSK_CD = 13
        D71_SIME_YMD = 14
        D71_NYUDEN_SYU_FL = 15
        TOKSK_NM1 = 16
        TOKSK_NM2 = 17
        D71_MNT_YMD = 18
        ''' <summary>
        ''' One past the last member (19). Like ColCnt, it is skipped when select columns are
        ''' generated.
        ''' </summary>
        ListEnd = D71_MNT_YMD + 1
    End Enum

    ''' <summary>参照区分</summary>
    Enum genmFK03NykInitialCond_LogData As Integer
        OutOfUse
        Include
        Declude
    End Enum

    ''' <summary>検索結果表示時ソート区分</summary>
    Enum genmFK03NykSort As Integer
        DEN_YMD
        CHG_YMD
        DEN_NO
    End Enum

    ''' <summary>初期モード指定等画面引数用構造体</summary>
    Structure gtypFK03NykInitialCond

        ''' <summary>
        ''' These options reach the form only through its constructor, on the first ShowSansyo call
        ''' that creates it.
        ''' </summary>
        Dim CanMultiSelect As Boolean
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_LogData As genmFK03NykInitialCond_LogData

    End Structure

    '検索画面表示用オブジェクト
    Public m_SansyoForm As FRM_FK03_NYK

    '各種情報格納構造体変数
    Public m_SansyoInfo As gtypFK03NykInfo
    '検索条件セット用構造体　メインフォームへのコールバック関数にて必要な際にセットする
    Public m_JokenFk03Nyk As gtypFK03Nyk_Joken

#End Region
    ''' <summary>
    ''' 検索画面（FRM_FK03_NYK)を表示する関数
    ''' </summary>
    ''' <param name="PI_OwnerForm">元画面Form　検索画面のオーナーとなる</param>
    ''' <param name="PO_SelLst">選択されたアイテムを返却　０件である事もありうる　複数選択可能（可否はPI_CanMultiSelectにて指定）</param>
    ''' <param name="PI_CanMultiSelect">多重選択画面可か否か</param>
    ''' <returns>選択時:0,キャンセル時:100,エラー中断終了時:負値（エラーメッセージは表示完了済み）</returns>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of ReceiptRecord),
                               Optional ByVal PI_CanMultiSelect As Boolean = False,
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False,
                               Optional ByVal PI_InitialCond_LogData As genmFK03NykInitialCond_LogData = genmFK03NykInitialCond_LogData.OutOfUse) As Integer
        Const THIS_METHOD_NAME As String = C_MODULE_NAME & "." & "ShowSansyo"

        Dim strErrMsg As String = ""
        ' Stays at -255 if the form constructor aborts or an exception occurs. A negative value
        ' makes the Finally block dispose the form.
        Dim intReturnCode As Integer = -255

        Try
            strErrMsg = ""

            ' The caller must pass an existing list. A Nothing list throws here and ends in the
            ' error message with -255.
            PO_SelLst.Clear()

            '変数初期化
            m_SansyoInfo.Initialize()
            ' The PI_ options take effect only when the form is created. On later calls the kept
            ' form is shown as it is, and different option values are ignored.
            If m_SansyoForm Is Nothing Then
                Dim thisInit As gtypFK03NykInitialCond
                thisInit.CanMultiSelect = PI_CanMultiSelect
                thisInit.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                thisInit.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_NYK(thisInit)
                ' An Abort result set during construction leaves through Exit Try with -255. The
                ' form is then disposed, and no message is shown because strErrMsg is still empty.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    Exit Try
                End If

            End If
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)
            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst is ByRef, so the caller's variable now refers to m_SansyoInfo.SelLst
                ' itself.
                PO_SelLst = m_SansyoInfo.SelLst
                intReturnCode = 0
            Else
                intReturnCode = 100
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' Frame 0 of a trace created here is the current method, so the message names this
            ' module and method.
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrm.GetMethod.Name
        Finally

            ' Results 0 and 100 keep the form alive for the next call. If m_SansyoForm is still
            ' Nothing because the constructor threw, the inner Catch absorbs the failed Dispose.
            If intReturnCode < 0 Then
                'フォームの後始末　そうでない場合は再表示時のパフォーマンス改善のため、フォーム開放をやめる
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowSansyo = intReturnCode
    End Function
    ''' <summary>
    ''' 売掛再表示用　それまで使用していた検索画面を破棄するための関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndSansyo()

        Try
            '検索画面オブジェクト開放　検索画面からのコールバック関数内で呼ぶ前提
            ' m_SansyoFormがNothingでない場合、検索画面を閉じる
            If Not m_SansyoForm Is Nothing Then
                ' The flag is set before Close so it is already True while the form handles the
                ' close. The form is then disposed and cleared, so the next ShowSansyo builds a
                ' new one.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If


        Catch ex As Exception
            '失敗しても無視を基本とする
        End Try
    End Sub
    ''' <summary>
    ''' Reads every version of one slip number from the live and history tables into PO_DataList.
    ''' Returns 0 on success and 15 when the database layer reports Inv (with no message). Otherwise
    ''' it returns -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of ReceiptRecord), ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = C_MODULE_NAME & "." & "GetDenpyoLstWithLog"

        Dim intReturnCode As Integer = -255
        Dim enmDBAccessErr As Com01Def.Com01Err

        Dim strSql As String
        Dim dsResult As DataSet = Nothing
        Dim TypeResult As ReceiptRecord
        Dim dr As DataRow
        Dim dt As DataTable


        ' A single structure variable is reused for every row. Add stores a copy of the Structure,
        ' so the list entries do not affect each other.
        TypeResult = New ReceiptRecord
        Try
            PO_ErrMsg = ""
            'パラメータに対する検証略
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入金データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            With m_JokenFk03Nyk
                '条件設定
                .Initialize()
                ' With Option Strict Off, the Integer converts to text. For example, 1234 gives
                ' both bounds "1234", so the WHERE becomes NH.DEN_NO >= '1234' AND NH.DEN_NO <=
                ' '1234', an exact match.
                .DEN_NO_from = PI_DenNo
                .DEN_NO_to = PI_DenNo
                ' History is included and the TOP limit is removed, so every live and deleted
                ' version of the slip is returned.
                .LogData_Include = True
                .topN = False
            End With
            'SqlText生成
            strSql = ""
            If MakeSqlRead_FK03Nyk(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            'SELECT実行
            dsResult = New DataSet
            ' Fills dsResult with the query result. Any result other than Ok stops here, and only
            ' Inv is given its own return code.
            enmDBAccessErr = gcnnMain.ExecuteAdapter(strSql, dsResult, "")
            If enmDBAccessErr <> Com01Def.Com01Err.Ok Then
                If enmDBAccessErr = Com01Def.Com01Err.Inv Then
                    intReturnCode = 15
                Else
                    PO_ErrMsg = "入金データ、入金履歴データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            'データセット生成処理
            dt = dsResult.Tables(0)
            For i As Integer = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                SetToStruct(dr, TypeResult)
                'データリストに追加
                PO_DataList.Add(TypeResult)
            Next
            dt = Nothing
            intReturnCode = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrm.GetMethod.Name
        Finally
            Try
                If dsResult IsNot Nothing Then
                    dsResult.Dispose()
                    dsResult = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try


        GetDenpyoLstWithLog = intReturnCode
    End Function

    ''' <summary>
    ''' Builds the full search SQL from m_JokenFk03Nyk into PO_Sql. Returns 0 on success, or -255
    ''' with PO_ErrMsg set if an exception occurs.
    ''' </summary>
    Public Function MakeSqlRead_FK03Nyk(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = C_MODULE_NAME & "." & "MakeSqlRead_FK03Nyk"

        '全カラム書き込み関数

        Dim sbSql As New System.Text.StringBuilder
        Dim intReturnCode As Integer = -255
        Dim HDselectSql As String = ""
        Dim BDselectSql As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""


            'ヘッダサマリ・明細サマリ完全分離案件用　SELECT句カラム生成
            'SqlServer構文確認「UNION ALL」完了済み　それぞれのFROM句の中で必要なテーブルをJOIN
            'データ件数ははるかに少なくなるためINNER JOINでパフォーマンス的に負荷なし
            '抽出カラムは完全同一
            Dim lstSelectColumnCommon As New List(Of String)
            ' Enum.GetNames returns names in value order, so the generated columns follow the
            ' enum's numeric order. The IndexOf check keeps any name from being added twice.
            For Each eName As String In [Enum].GetNames(GetType(colIdx_FK03Nyk))
                Select Case eName
                    Case "ListEnd", "ColCnt"
                        '処理なし　ここまでカラム書き込みが正常終了していればよい
                    Case Else
                        '2個目追加禁止チェック
                        If lstSelectColumnCommon.IndexOf(eName) < 0 Then
                            lstSelectColumnCommon.Add(eName)
                        End If
                End Select
            Next
            '通常テーブルとログテーブルの２パターンを生成
            For loopCnt As Integer = 0 To 1

                '取得対象データセット選択
                Dim strCommonKeyTableName As String = "" 'トランザクション一意キー等が格納されているテーブル名
                Dim strInfoTableName As String = "" 'トランザクション情報が格納されているテーブル名
                If loopCnt = 0 Then
                    '履歴を含まない場合通常テーブル
                    strCommonKeyTableName = "D71_NYUKN_HD"
                    strInfoTableName = "D72_NYUKN_BD"
                Else
                    '履歴を含む場合ログテーブル
                    strCommonKeyTableName = "DR71_NYUKN_HD_LOG"
                    strInfoTableName = "DR72_NYUKN_BD_LOG"
                    '履歴を含まない場合処理行わない　
                    If m_JokenFk03Nyk.LogData_Include Then
                        sbSql.Length = 0
                    Else
                        'ログデータを含まない場合bdSqlは設定しない
                        BDselectSql = ""
                        ' Without history, BDselectSql stays blank and only HDselectSql is used
                        ' below.
                        Exit For    'loopからEXIT
                    End If
                End If

                'SELECT句
                sbSql.Length = 0
                If m_JokenFk03Nyk.topN Then
                    sbSql.AppendLine("SELECT DISTINCT TOP " & gunyDEN_SEARCH_TOP & " ")
                Else
                    sbSql.AppendLine("SELECT DISTINCT ")
                End If

                For i As Integer = 0 To lstSelectColumnCommon.Count - 1
                    Dim ColumnNameD71removed As String = lstSelectColumnCommon(i).Replace("D71_", "")
                    ' Members without the D71_ prefix are not read from NH here. LOG_FL, the
                    ' customer names, TOKSK_RM, TAN_RM and INPMAN_RM are written explicitly below,
                    ' so both union parts end with the same columns in the same order.
                    If lstSelectColumnCommon(i).StartsWith("D71_") Then
                        'テーブル省略が推奨　但し同名カラムが複数テーブルに存在するときエラー　システムルール成約によりエラーにならず
                        sbSql.AppendLine(" NH." & ColumnNameD71removed & ",")
                    Else
                        '処理の必要なし（全共通を入力している為）
                    End If
                Next
                If loopCnt = 0 Then
                    ' The live part selects a constant 0 where the history part selects its stored
                    ' flag. This keeps the LOG_FL column present in both parts of the UNION ALL.
                    sbSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    sbSql.AppendLine(" NH.LOG_FL AS LOG_FL, ")
                End If

                ' ISNULL turns a missing LEFT JOIN match into an empty string, so the CStr calls
                ' in SetToStruct get text rather than DBNull.
                sbSql.AppendLine(" ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, ")
                sbSql.AppendLine(" ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, ")
                sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                sbSql.AppendLine(" ISNULL(TK.NYUKIN_GRP_KBN, '') AS NYUKIN_GRP_KBN, ")


                sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                ' This is the last select item, so it has no trailing comma before FROM.
                sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                'From句
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" " & strCommonKeyTableName & " AS NH ")
                '拡張検索条件が指定されていた場合、明細テーブルとのjoinが必要　結果整合性及び履歴復元時の仕組みを考慮し同一テーブル内で完結
                If m_JokenFk03Nyk.IsNeedBdJoin() Then
                    sbSql.AppendLine(" INNER JOIN " & strInfoTableName & " AS NB ON ")
                    sbSql.AppendLine("   NB.DATA_NO = NH.DATA_NO AND ")
                    If loopCnt <> 0 Then
                        ' In the history tables the header and detail are also matched on MNT_YMD,
                        ' so each header version joins only the detail rows of the same version.
                        sbSql.AppendLine(" NB.MNT_YMD = NH.MNT_YMD AND ")
                    Else
                        'NOT DO
                    End If
                    sbSql.AppendLine("   NB.KAISYA_CD = '" & gstrKaiCd & "'")
                Else
                    'NOT DO
                End If

                sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine("   TK.TOKSK_CD = NH.TOKSK_CD AND ")
                sbSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sbSql.AppendLine("   TN1.TAN_CD = NH.TAN_CD AND ")
                sbSql.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "' ")


                sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sbSql.AppendLine("   JG.JIGYOU_CD = NH.JIGYOU_CD AND ")
                sbSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' The same master table is joined a second time under a different alias, this time
                ' on NH.INPMAN, to get the input person's name.
                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sbSql.AppendLine("   TN2.TAN_CD = NH.INPMAN AND ")
                sbSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")


                'ログフラグ値確定指定時にWHERE追加
                sbSql.AppendLine("WHERE ")
                ' The history part takes only rows whose LOG_FL equals genmLogKbn.Delete (deleted slips; the live table holds the rest).
                If loopCnt <> 0 Then '通常データは除外　BdはNoneだから
                    sbSql.AppendLine(" NH.LOG_FL = " & CType(genmLogKbn.Delete, Integer) & " AND ")
                End If
                '得意先CD指定時にWHERE追加
                If m_JokenFk03Nyk.TOKSK_CD.Trim <> "" Then
                    sbSql.AppendLine(" NH.TOKSK_CD = '" & m_JokenFk03Nyk.TOKSK_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                '伝票№指定時にWHERE追加
                If m_JokenFk03Nyk.DEN_NO_from.Trim <> "" Then
                    sbSql.AppendLine(" NH.DEN_NO >= '" & m_JokenFk03Nyk.DEN_NO_from.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Nyk.DEN_NO_to.Trim <> "" Then
                    sbSql.AppendLine(" NH.DEN_NO <= '" & m_JokenFk03Nyk.DEN_NO_to.Trim.Replace("'", "''") & "' AND ")
                End If
                '伝票日付指定時にWHERE追加
                If m_JokenFk03Nyk.DEN_YMD_from.Trim <> "" Then
                    sbSql.AppendLine(" NH.DEN_YMD >= '" & m_JokenFk03Nyk.DEN_YMD_from.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Nyk.DEN_YMD_to.Trim <> "" Then
                    sbSql.AppendLine(" NH.DEN_YMD <= '" & m_JokenFk03Nyk.DEN_YMD_to.Trim.Replace("'", "''") & "' AND ")
                End If

                '更新年月日・指定範囲チェック
                If m_JokenFk03Nyk.LastChgYmd_from.Trim <> "" Then
                    ' Com06_DayFmt formats the entered date before the time is appended, giving a
                    ' datetime lower bound on NH.CHG_YMD.
                    sbSql.AppendLine(" NH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Nyk.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If

                '事業所CD指定時にWHERE追加
                If m_JokenFk03Nyk.JIGYOU_CD.Trim <> "" Then
                    sbSql.AppendLine(" NH.JIGYOU_CD = '" & m_JokenFk03Nyk.JIGYOU_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                '部課CD指定時にWHERE追加
                If m_JokenFk03Nyk.BUKA_CD.Trim <> "" Then
                    sbSql.AppendLine(" NH.BUKA_CD = '" & m_JokenFk03Nyk.BUKA_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                '担当者CD指定時にWHERE追加
                If m_JokenFk03Nyk.TAN_CD.Trim <> "" Then
                    sbSql.AppendLine(" NH.TAN_CD = '" & m_JokenFk03Nyk.TAN_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Nyk.TEKI_NM_like.Trim <> "" Then
                    ' Both columns and the pattern are lowered, so the match ignores case. The
                    ' term is wrapped in %, so, for example, abc becomes LIKE LOWER(N'%abc%') on
                    ' TEKI_NM1 or TEKI_NM2.
                    sbSql.AppendLine(" (LOWER(NH.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Nyk.TEKI_NM_like), False) & "%') " &
                                     " OR LOWER(NH.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Nyk.TEKI_NM_like), False) & "%')) AND ")
                End If

                '伝区CDが指定されている場合追加
                If m_JokenFk03Nyk.DENKU_CD.Trim <> "" Then
                    sbSql.AppendLine(" NB.DENKU_CD = '" & m_JokenFk03Nyk.DENKU_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                '口座区分が指定されている場合追加
                If m_JokenFk03Nyk.KOZA_CD.Trim <> "" Then
                    sbSql.AppendLine(" NB.KOZA_CD = '" & m_JokenFk03Nyk.KOZA_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                '手形№が指定されている場合追加
                If m_JokenFk03Nyk.TEG_NO.Trim <> "" Then
                    sbSql.AppendLine(" NB.TEG_NO = '" & m_JokenFk03Nyk.TEG_NO.Trim.Replace("'", "''") & "' AND ")
                End If
                '手形期日が指定されている場合追加
                If m_JokenFk03Nyk.TEG_YMD.Trim <> "" Then
                    sbSql.AppendLine(" NB.TEG_YMD = '" & m_JokenFk03Nyk.TEG_YMD.Trim.Replace("'", "''") & "' AND ")
                End If
                '備考が指定されている場合追加
                If m_JokenFk03Nyk.BIKOU_like.Trim <> "" Then
                    ' The term is wrapped in % for a contains-style match against the detail BIKOU
                    ' column.
                    sbSql.AppendLine(" (NB.BIKOU LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Nyk.BIKOU_like.Trim, False) & "%')) AND ")
                End If
                'OnかOffのいずれか片方チェック時OnのみもしくはOffのみ指定有　両用指定時指定はない挙動　但し拡張検索未使用判定は立たない挙動維持
                If Not m_JokenFk03Nyk.MARK_on OrElse Not m_JokenFk03Nyk.MARK_off Then
                    ' This is reached only when at least one flag is False. If both are False,
                    ' neither case matches and nothing is added, which agrees with IsNeedBdJoin
                    ' requesting no join.
                    Select Case True
                        Case m_JokenFk03Nyk.MARK_on
                            sbSql.AppendLine(" NB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Nyk.MARK_off
                            sbSql.AppendLine(" NB.CHECK_MK = 0 AND ")
                    End Select
                End If

                '入力者が指定されている場合追加
                If m_JokenFk03Nyk.INPMAN.Trim <> "" Then
                    sbSql.AppendLine(" NH.INPMAN = '" & m_JokenFk03Nyk.INPMAN.Trim.Replace("'", "''") & "' AND ")
                End If
                '常に
                sbSql.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")
                'ソート
                If m_JokenFk03Nyk.topN Then
                    ' An ORDER BY inside a union part is written only together with TOP. With TOP,
                    ' each part first keeps its own top rows by the chosen sort before the outer
                    ' query picks from both. Without TOP, SQL Server does not accept ORDER BY
                    ' inside the derived table.
                    If m_JokenFk03Nyk.LogData_Include Then
                        'ログデータ込検索はUnionの各部分ごとに並べ替えて上位件数を抽出する
                        sbSql.AppendLine("ORDER BY ")
                        Select Case m_JokenFk03Nyk.SortField
                            Case genmFK03NykSort.DEN_YMD
                                If Not m_JokenFk03Nyk.SortAsc Then
                                    sbSql.AppendLine(" NH.DEN_YMD DESC, NH.DEN_NO DESC ")
                                Else
                                    sbSql.AppendLine(" NH.DEN_YMD ASC, NH.DEN_NO ASC ")

                                End If
                            Case genmFK03NykSort.CHG_YMD
                                If Not m_JokenFk03Nyk.SortAsc Then
                                    sbSql.AppendLine(" NH.CHG_YMD DESC, NH.DATA_NO DESC ")
                                Else
                                    sbSql.AppendLine(" NH.CHG_YMD ASC, NH.DATA_NO ASC ")
                                End If
                            Case Else  'デフォルト
                                If Not m_JokenFk03Nyk.SortAsc Then
                                    sbSql.AppendLine(" NH.DEN_NO DESC ")
                                Else
                                    sbSql.AppendLine(" NH.DEN_NO ASC ")
                                End If
                        End Select
                    Else
                        'ログデータを含まない場合は最後にORDER BYを設定する
                    End If
                Else
                    '件数制限なしの場合ここでは並べ替えない
                End If
                'bdHdおのおの生成Sql.Textを引数にコピー
                If loopCnt = 0 Then
                    ' Each pass saves its finished text before the StringBuilder is cleared for
                    ' the next pass.
                    HDselectSql = sbSql.ToString
                Else
                    BDselectSql = sbSql.ToString
                End If
            Next

            'Header named NHA or others
            If m_JokenFk03Nyk.LogData_Include Then
                sbSql.Length = 0
                If m_JokenFk03Nyk.topN Then
                    sbSql.AppendLine("SELECT DISTINCT TOP " & gunyDEN_SEARCH_TOP & " ")
                Else
                    sbSql.AppendLine("SELECT DISTINCT ")
                End If
                sbSql.AppendLine(" NHA.* ")

                'From句
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" (")
                ' Each part is wrapped in parentheses so its own TOP and ORDER BY stay inside that
                ' part of the UNION ALL.
                sbSql.AppendLine("(" & HDselectSql & ")")
                sbSql.AppendLine(" UNION ALL ")
                sbSql.AppendLine("(" & BDselectSql & ")")
                sbSql.AppendLine(" ) AS NHA ")

                'ソート
                sbSql.AppendLine("ORDER BY ")
                ' The outer sort refers to columns by their names in the inner select list.
                ' DEN_YMD, DEN_NO, CHG_YMD and DATA_NO exist there only because of their D71_
                ' members in the column enum.
                Select Case m_JokenFk03Nyk.SortField
                    Case genmFK03NykSort.DEN_YMD
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NHA.DEN_YMD DESC, NHA.DEN_NO DESC ")
                        Else
                            sbSql.AppendLine(" NHA.DEN_YMD ASC, NHA.DEN_NO ASC ")

                        End If
                    Case genmFK03NykSort.CHG_YMD
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NHA.CHG_YMD DESC, NHA.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" NHA.CHG_YMD ASC, NHA.DATA_NO ASC ")
                        End If
                    Case Else  'デフォルト
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NHA.DEN_NO DESC ")
                        Else
                            sbSql.AppendLine(" NHA.DEN_NO ASC ")
                        End If
                End Select

            Else

                'Log入れない場合は
                sbSql.Length = 0
                ' Without history, the loop added no ORDER BY to the live query, so its only ORDER
                ' BY is appended here.
                sbSql.AppendLine(HDselectSql)

                'ソート
                sbSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Nyk.SortField
                    Case genmFK03NykSort.DEN_YMD
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NH.DEN_YMD DESC, NH.DEN_NO DESC ")
                        Else
                            sbSql.AppendLine(" NH.DEN_YMD ASC, NH.DEN_NO ASC ")

                        End If
                    Case genmFK03NykSort.CHG_YMD
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NH.CHG_YMD DESC, NH.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" NH.CHG_YMD ASC, NH.DATA_NO ASC ")
                        End If
                    Case Else  'デフォルト
                        If Not m_JokenFk03Nyk.SortAsc Then
                            sbSql.AppendLine(" NH.DEN_NO DESC ")
                        Else
                            sbSql.AppendLine(" NH.DEN_NO ASC ")
                        End If
                End Select
            End If

            '生成完了時　OKNothing
            PO_Sql = sbSql.ToString
            intReturnCode = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrm.GetMethod.Name
        End Try

        MakeSqlRead_FK03Nyk = intReturnCode

    End Function


    ''' <summary>
    ''' Reads columns by the names the generated SQL gives them, so renaming an alias in
    ''' MakeSqlRead_FK03Nyk must be matched here. Option Strict Off lets the Object values convert
    ''' implicitly to Integer, Decimal and the enum types.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As ReceiptRecord)

        PO_Struct.Initialize()

        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.DEN_NO = PI_dr("DEN_NO")
        PO_Struct.NYUDEN_SYU_FL = PI_dr("NYUDEN_SYU_FL")
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.TOTAL_KIN = PI_dr("TOTAL_KIN")
        ' Live rows arrive with the constant 0 selected by the SQL, and history rows with their
        ' stored flag.
        PO_Struct.LOG_FL = PI_dr("LOG_FL")

        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.NYUKIN_GRP_KBN = CStr(PI_dr("NYUKIN_GRP_KBN")).Trim

    End Sub
End Module
