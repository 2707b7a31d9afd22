' Opens an order search dialog and builds and runs the SQL query that lists order headers.
' ShowSansyo creates a single HtuSearchForm the first time, then reuses it. After the modal dialog
' returns, it reads the selection from the shared m_SansyoInfo structure. EndSansyo is the only
' normal path that closes and releases that form. MakeSqlRead_FK03Htu builds its query entirely
' from the shared m_JokenFk03Htu conditions, so callers must fill those conditions first.
' GetDenpyoLstWithLog does exactly that for one order number: it sets the conditions, builds the
' SQL, runs it, and turns each row into an HtuRecord through SetToStruct.
Imports System.Text

Public Module FK03Htu
    '---------------------------------------------------------------------------
    ' 定数
    '---------------------------------------------------------------------------
    Private Const C_MODULE_NAME As String = "FK03Htu"

    '---------------------------------------------------------------------------
    ' FK03参照のオープン状態管理 
    '---------------------------------------------------------------------------
    Public m_SansyoForm As HtuSearchForm
    ''' <summary>
    ''' Shared between ShowSansyo, EndSansyo and the dialog. ShowSansyo resets it before every
    ''' display and reads IsSelected and SelectedItems after the dialog returns.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03HtuInfo
    ''' <summary>
    ''' Single shared search condition that MakeSqlRead_FK03Htu reads. GetDenpyoLstWithLog
    ''' overwrites it completely, so any conditions left by an earlier caller are lost.
    ''' </summary>
    Public m_JokenFk03Htu As gtypFK03Htu_Joken

    '''=========================================================================
    '''<summary>FK03_発注一覧参照の表示</summary>
    ''' <param name="PI_OwnerForm">(INPUT)  親フォーム</param>
    ''' <param name="PO_SelLst">  (OUTPUT) 選択された複数の発注書</param>
    ''' <param name="PI_InitialCond_NyuukaFl">(INPUT)初期値 入荷フラグ</param>
    ''' <param name="PI_CanMultiSelect">(INPUT)複数選択をUSERから許可するか否か</param>
    ''' <returns>INTEGER 0:選択終了(PO_SelLstに値を返却) 100:キャンセル</returns>
    '''=========================================================================
    Public Function ShowSansyo( _
        ByRef PI_OwnerForm As Form, _
        ByRef PO_SelLst As List(Of HtuRecord), _
        Optional ByVal PI_InitialCond_NyuukaFl As genmFK03InitialCond_NyuukaFl = genmFK03InitialCond_NyuukaFl.Any, _
        Optional ByVal PI_CanMultiSelect As Boolean = False, _
        Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
        Optional ByVal PI_InitialCond_LogData As genmFK03HtuInitialCond_LogData = genmFK03HtuInitialCond_LogData.OutOfUse _
        ) As Integer

        Dim strErrMsg As String = ""    'エラーメッセージ

        Try
            ' Starts negative so that an early exit (the Abort check) or an exception leaves a
            ' negative result. The Finally block uses that to dispose the form.
            ShowSansyo = -255
            strErrMsg = ""

            ' If the list is Nothing, this throws, and the Catch reports the exception in a
            ' message box.
            PO_SelLst.Clear()
            ' Initialize allocates a new list instead of clearing the old one. A list handed to an
            ' earlier caller at the assignment below therefore keeps its contents.
            m_SansyoInfo.Initialize()

            ' The form is created once and kept after it closes, so the initial-condition
            ' arguments only take effect on the call that creates it. Later calls reuse the
            ' existing form as it is.
            If m_SansyoForm Is Nothing Then
                'Form表示
                Dim uInitialCond As gtypFK03HtuInitialCond

                uInitialCond.Default_NyuukaFl = PI_InitialCond_NyuukaFl
                uInitialCond.CanMultiSelect = PI_CanMultiSelect
                uInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                uInitialCond.Default_LogData = PI_InitialCond_LogData

                m_SansyoForm = New HtuSearchForm(uInitialCond)

                ' The constructor reports a failure by presetting DialogResult to Abort. Leaving
                ' the result at -255 makes the Finally block dispose the form, so the next call
                ' builds a new one. strErrMsg stays empty, so no message is shown here.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    '発注書の検索SQL文の作成に失敗しました。
                    Exit Try
                End If
            End If

            ' Modal. Control returns here only after the form closes or hides, and only then is
            ' m_SansyoInfo read.
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            If m_SansyoInfo.IsSelected Then
                '行が選択された
                PO_SelLst = m_SansyoInfo.SelectedItems
                ShowSansyo = 0
            Else
                ShowSansyo = 100

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the module
            ' type and ShowSansyo.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Only abort and exception paths dispose the form. Success (0) and cancel (100) keep
            ' it alive for reuse on the next call.
            If ShowSansyo < 0 Then
                Try
                    ' If the form was never created, Dispose throws here and the inner Catch
                    ' swallows it. m_SansyoForm is still Nothing afterwards in that case.
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                    '何もしない
                End Try
            End If

            ' Only the exception path sets strErrMsg, so the Abort exit and cancel finish
            ' silently.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_MODULE_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '''=========================================================================
    '''<summary>FK03_発注一覧参照の終了</summary>
    '''=========================================================================
    Public Sub EndSansyo()
        Try
            ' Calling this with no form open does nothing.
            If Not (m_SansyoForm Is Nothing) Then
                ' The flag is raised before Close, so it is already set while the form runs its
                ' closing and deactivation handling.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

#Region "指定発注Noの発注データを履歴も含めて読み込んで返却 - GetDenpyoLstWithLog"
    ''' <summary>
    ''' 指定発注Noの発注データを履歴も含めて読み込んで返却
    ''' </summary>
    ''' <param name="PI_HtuNo"></param>
    ''' <param name="PO_DataList"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetDenpyoLstWithLog(ByVal PI_HtuNo As String, _
                                        ByRef PO_DataList As List(Of HtuRecord), _
                                        ByRef PO_ErrMsg As String _
                                        ) As Integer
        'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '   ローカル変数
        'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '戻り値
        GetDenpyoLstWithLog = -255

        ' Return code of ExecuteAdapter, compared against 0 for success and against Com01Err.Inv.
        Dim di As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim uTempStruct As HtuRecord

        Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '   初期処理
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            PO_ErrMsg = ""

            '入力パラメータのチェック
            If PO_DataList Is Nothing Then
                ' Rejects a missing output list with -255 and this message, before anything is
                ' read.
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Try
            Else
                PO_DataList.Clear()
            End If

            '検索条件の指定
            With m_JokenFk03Htu
                ' Initialize leaves both arrival flags True. That makes IsNeedBdJoin True, so this
                ' query always joins the detail table, even though no arrival or mark filter is
                ' added.
                .Initialize()
                ' Equal bounds give an exact match after padding. For example, "123" becomes "
                ' 123" on both sides, so only HTU_NO "      123" passes both >= and <=.
                .HTU_NO_from = PI_HtuNo
                .HTU_NO_to = PI_HtuNo
                ' Adds the UNION ALL branch over the log tables. From the log, only rows whose
                ' LOG_FL is the Delete value are read.
                .LogData_Include = True     '履歴データも対象に含める
                ' No TOP limit, so every current and log row for the order number is returned.
                .topN = False
            End With

            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '   発注書データを履歴も含む一覧として読み出し
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            strSql = ""
            ' Any error text from the builder is already in PO_ErrMsg, so the result simply stays
            ' -255.
            If MakeSqlRead_FK03Htu(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            '読み込んだデータリストを構造体として返却
            ds = New DataSet()

            ' ExecuteAdapter fills ds with the result table.
            di = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            If di <> 0 Then
                ' Com01Err.Inv is answered with 15 and no message. PO_DataList has already been
                ' cleared, so it stays empty, and the Finally block still disposes ds.
                If di = Com01Def.Com01Err.Inv Then
                    '処理なし
                    Return 15
                Else
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' The query has a single SELECT, so its rows are in the first table.
            dt = ds.Tables(0)
            For i_Rows As Integer = 0 To dt.Rows.Count - 1 Step 1
                Dim dr As DataRow = dt.Rows(i_Rows)

                ' SetToStruct calls Initialize first, so fields from the previous row never carry
                ' over into this one.
                SetToStruct(dr, uTempStruct)

                ' HtuRecord is a Structure, so Add stores a copy and reusing uTempStruct does not
                ' change earlier entries.
                PO_DataList.Add(uTempStruct)
            Next

            dt = Nothing

            ' 0 is returned even when no rows match; the list is then empty.
            GetDenpyoLstWithLog = 0    '正常終了
            Exit Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '   エラーのとき
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            Try
                ' Runs on every path, including the early Return 15.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function
#End Region

#Region "FK03発注データテーブルの読み込みに使用するSQL文を作成 - MakeSqlRead_FK03Htu"
    ''' <summary>
    ''' FK03発注データテーブルの読み込みに使用するSQL文を作成
    ''' </summary>
    ''' <param name="PO_Sql"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeSqlRead_FK03Htu( _
                                ByRef PO_Sql As String, _
                                ByRef PO_ErrMsg As String) As Integer
        'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '   ローカル変数
        'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Dim sb As New StringBuilder()

        '戻り値
        MakeSqlRead_FK03Htu = -255

        ' Holds the finished query over the current tables until the union or final ORDER BY is
        ' added.
        Dim strSqlCurFront As String = ""
        ' Holds the finished query over the log tables; it stays empty when log data is not
        ' included.
        Dim strSqlLog As String = ""

        Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '   初期処理
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            PO_Sql = ""
            PO_ErrMsg = ""

            '読み込むべきカラムのリストを作成
            Dim lstCol As New List(Of String)

            ' Column names come from the enum member names, which GetNames returns in order of
            ' their values. Only members prefixed with D21_ are later read from the header table.
            Dim enumNames() As String = [Enum].GetNames(GetType(colIdx_FK03Htu))
            For Each enumName As String In enumNames
                ' These two members are markers rather than columns and are skipped.
                If enumName = "ListEnd" OrElse enumName = "ColCnt" Then
                    Continue For
                End If

                lstCol.Add(enumName)
            Next

            ' Builds the same query twice through one StringBuilder: pass 0 over the current
            ' tables, pass 1 over the log tables.
            For iTarget As Integer = 0 To 1 Step 1
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                '   iTarget=0 通常の発注書データを読み出し
                '       =1 発注書データの更新直前の状態を温存したデータを読み出し
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                Dim strTableName As String = ""    '使用する発注書ヘッダーのテーブル名
                Dim strBdTableName As String = ""    '使用する発注書BDテーブル名

                If iTarget = 0 Then
                    'ワーク
                    strTableName = "D21_HTU_HD"
                    strBdTableName = "D22_HTU_BD"
                Else
                    'ログ
                    strTableName = "DR21_HTU_HD_LOG"
                    strBdTableName = "DR22_HTU_BD_LOG"
                    If m_JokenFk03Htu.LogData_Include = True Then
                        ' The buffer still holds the current-table query from pass 0. Clearing it
                        ' here lets the log query start fresh.
                        sb.Length = 0
                    Else
                        strSqlLog = ""
                        ' Without log data, pass 1 is skipped and strSqlLog stays empty.
                        Exit For
                    End If
                End If

                'データの読み込みに使用するSQL文の作成
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                '  条件により、LOG_FLを含まないSELECT分と、含むSELECT分に分けている
                '  HIT副問い合わせの段階では、チェック項目がHDに含まれる者はHDだけしかJOINしない
                '　必要に応じてBDもJOINしている
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                If m_JokenFk03Htu.topN Then
                    ' TOP is applied inside each branch here and again on the outer union, so each
                    ' branch can contribute at most the configured limit of rows.
                    sb.AppendLine("SELECT TOP " & CStr(FK01.gunyDEN_SEARCH_TOP) & " HIT.*  ")
                Else
                    sb.AppendLine("SELECT HIT.*  ")
                End If
                sb.AppendLine("FROM ")
                sb.AppendLine(" ( ")

                ' DISTINCT is needed because the detail join yields one row per detail line. Since
                ' only header columns and joined names are selected, it collapses these back to
                ' one row per header.
                sb.AppendLine("SELECT DISTINCT ")

                For i As Integer = 0 To lstCol.Count - 1 Step 1
                    ' All 20 D21_ members are selected from the header table under their names
                    ' without the prefix, e.g. D21_HTU_NO becomes HH.HTU_NO. These are the names
                    ' SetToStruct reads back.
                    Dim sColName As String = lstCol(i).Replace("D21_", "") '「D21_」の文字列
                    ' LOG_FL, TAN_RM and INPMAN_RM lack the prefix and are skipped here, because
                    ' they are produced by the expressions just below.
                    If lstCol(i).StartsWith("D21_") Then
                        'HDの列のみ読み込む
                        sb.AppendLine(" HH." & sColName & ",")
                    End If
                Next

                ' Current rows get a constant 0 for LOG_FL; log rows carry their stored flag.
                ' SetToStruct converts either into genmLogKbn.
                If iTarget = 0 Then
                    '通常データの場合
                    sb.AppendLine(" 0 AS LOG_FL, ")
                Else
                    sb.AppendLine(" HH.LOG_FL AS LOG_FL, ")
                End If
                ' ISNULL keeps the two staff names as empty strings when the LEFT JOIN finds no
                ' matching staff row.
                sb.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")         '担当者略名
                sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")         '入力者略名

                sb.AppendLine("FROM ")
                sb.AppendLine(" " & strTableName & " AS HH ")

                ' An INNER JOIN, so headers with no matching detail row drop out whenever the
                ' detail table is joined.
                If m_JokenFk03Htu.IsNeedBdJoin Then
                    sb.AppendLine(" INNER JOIN " & strBdTableName & " AS HB ON ")
                    sb.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
                    If iTarget <> 0 Then
                        ' A log header is paired only with detail rows that have the same MNT_YMD,
                        ' so different snapshots of one order are not mixed.
                        sb.AppendLine(" HB.MNT_YMD = HH.MNT_YMD AND ")
                    End If
                    sb.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "'")
                End If

                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sb.AppendLine("   TN1.TAN_CD = HH.TAN_CD AND ")
                sb.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "'")

                sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sb.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
                sb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")

                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sb.AppendLine("   TN2.TAN_CD = HH.INPMAN AND ")
                sb.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "'")

                ' Every condition below ends in AND, and the company-code condition that closes
                ' the list has none. New conditions must keep the trailing AND and go before that
                ' line.
                sb.AppendLine("WHERE ")
                If iTarget <> 0 Then
                    ' From the log only deleted orders (LOG_FL 4) are read, as the other slip lookups
                    ' do: an order that still stands comes from the current table.
                    sb.AppendLine(" HH.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
                End If

                If m_JokenFk03Htu.IsNeedBdJoin Then
                    ' Whenever the detail table is joined, detail rows with these three slip
                    ' category codes never match.
                    sb.AppendLine(" HB.DENKU_CD NOT IN ('965', '975', '985') AND ")
                End If
                '仕入先
                If m_JokenFk03Htu.SIRSK_CD.Trim <> "" Then
                    ' Single quotes are doubled so that the value stays inside its SQL string
                    ' literal.
                    sb.AppendLine(" HH.SIRSK_CD = '" & m_JokenFk03Htu.SIRSK_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.SIRSK_NM_like.Trim <> "" Then
                    ' A case-insensitive substring match on either name column. The N prefix makes
                    ' the pattern a Unicode literal.
                    sb.AppendLine(" (LOWER(HH.SIRSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Htu.SIRSK_NM_like.Trim, False) & "%') " & _
                                  " OR LOWER(HH.SIRSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Htu.SIRSK_NM_like.Trim, False) & "%')) AND ")
                End If
                '発注No
                If m_JokenFk03Htu.HTU_NO_from.Trim <> "" Then
                    ' The bound is right-aligned to nine characters so that a string comparison
                    ' orders shorter numbers first, e.g. "       99" sorts before "      100".
                    sb.AppendLine(" HH.HTU_NO >= '" & Com06_ForSql(m_JokenFk03Htu.HTU_NO_from.Trim.PadLeft(9), False) & "' AND ")
                End If
                If m_JokenFk03Htu.HTU_NO_to.Trim <> "" Then
                    ' A blank order number is all spaces, which compares below any padded bound.
                    ' Without this line, blank order numbers would pass the upper-bound check.
                    sb.AppendLine(" LTRIM(HH.HTU_NO) <> '' AND ")   'NULL値を除外する
                    sb.AppendLine(" HH.HTU_NO <= '" & Com06_ForSql(m_JokenFk03Htu.HTU_NO_to.Trim.PadLeft(9), False) & "' AND ")
                End If
                '伝票日付
                If m_JokenFk03Htu.DEN_YMD_from.Trim <> "" Then
                    ' Dates are compared as strings, so the bounds must use the same format as the
                    ' stored DEN_YMD for the ordering to be correct.
                    sb.AppendLine(" HH.DEN_YMD >= '" & m_JokenFk03Htu.DEN_YMD_from.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.DEN_YMD_to.Trim <> "" Then
                    sb.AppendLine(" HH.DEN_YMD <= '" & m_JokenFk03Htu.DEN_YMD_to.Trim.Replace("'", "''") & "' AND ")
                End If
                '最終更新日
                If m_JokenFk03Htu.LastChgYmd_from.Trim <> "" Then
                    ' Only a lower bound exists. The time 00:00:00 is appended so that the bound
                    ' starts at the beginning of that day.
                    sb.AppendLine(" HH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Htu.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If
                '納期予定日
                If m_JokenFk03Htu.NOUKI_YMD_from.Trim <> "" Then
                    ' This condition refers to HB, which is only present because IsNeedBdJoin
                    ' checks both delivery-date bounds.
                    sb.AppendLine(" HB.NOUKI_YMD >= '" & m_JokenFk03Htu.NOUKI_YMD_from.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.NOUKI_YMD_to.Trim <> "" Then
                    ' As with the order number, a blank delivery date would otherwise fall below
                    ' every upper bound and pass.
                    sb.AppendLine(" RTRIM(HB.NOUKI_YMD) <> '' AND ")   'NULL値 もしくは 空文字を除外
                    sb.AppendLine(" HB.NOUKI_YMD <= '" & m_JokenFk03Htu.NOUKI_YMD_to.Trim.Replace("'", "''") & "' AND ")
                End If

                '直送先
                If m_JokenFk03Htu.CHOKUSO_CD.Trim <> "" Then
                    sb.AppendLine(" HH.CHOKUSO_CD = '" & m_JokenFk03Htu.CHOKUSO_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.CHOKUSO_NM_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(HH.CHOKUSO_NM1) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Htu.CHOKUSO_NM_like.Trim, False) & "%')" & _
                                  " OR LOWER(HH.CHOKUSO_NM2) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Htu.CHOKUSO_NM_like.Trim, False) & "%')) AND ")
                End If
                '事業所/部課/担当者
                If m_JokenFk03Htu.JIGYOU_CD.Trim <> "" Then
                    sb.AppendLine(" HH.JIGYOU_CD = '" & m_JokenFk03Htu.JIGYOU_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.BUKA_CD.Trim <> "" Then
                    sb.AppendLine(" HH.BUKA_CD = '" & m_JokenFk03Htu.BUKA_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.TAN_CD.Trim <> "" Then
                    sb.AppendLine(" HH.TAN_CD = '" & m_JokenFk03Htu.TAN_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Htu.TEKI_NM_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(HH.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Htu.TEKI_NM_like), False) & "%')" & _
                                  " OR LOWER(HH.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Htu.TEKI_NM_like), False) & "%')) AND ")
                End If
                '件名
                If m_JokenFk03Htu.KENMEI_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(HH.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Htu.KENMEI_like.Trim, False) & "%')) AND ")
                End If

                '品コード
                If m_JokenFk03Htu.HIN_CD.Trim <> "" Then
                    sb.AppendLine(" HB.HIN_CD = '" & m_JokenFk03Htu.HIN_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                '品名(全角の空白でもばらす)
                If m_JokenFk03Htu.HIN_NM1_like.Trim <> "" Then
                    ' Full-width spaces are turned into ordinary spaces before splitting. Each
                    ' resulting word adds its own AND condition on item name or spec. For example,
                    ' "bolt M6" requires both "bolt" and "M6" to appear.
                    For Each sChildHinNm1 As String In Trim(m_JokenFk03Htu.HIN_NM1_like.Replace(Chr(&H8140S), " "c)).Split(" "c)
                        ' Consecutive spaces produce empty pieces, and these are skipped.
                        If Trim(sChildHinNm1) <> "" Then
                            ' Japanese_CI_AI makes the LIKE comparison insensitive to case and
                            ' accents.
                            sb.AppendLine(" ((LOWER(HB.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(sChildHinNm1), False) & "%') COLLATE Japanese_CI_AI ) " & _
                                          " OR (LOWER(HB.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(Trim(sChildHinNm1), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If

                '受注No
                If m_JokenFk03Htu.JYU_NO.Trim <> "" Then
                    ' Padded to nine characters like the order number and matched exactly.
                    sb.AppendLine(" HB.JYU_NO = '" & Com06_ForSql(m_JokenFk03Htu.JYU_NO.Trim.PadLeft(9), False) & "' AND ")
                End If

                '入荷フラグ
                If m_JokenFk03Htu.NYUUKA_FL_mi AndAlso m_JokenFk03Htu.NYUUKA_FL_all Then
                    '未入荷と入荷の両方がtrueならば何もしない
                Else
                    ' Select Case True takes the first flag that is True. When both flags are
                    ' False, no case matches and no arrival condition is added.
                    Select Case True
                        Case m_JokenFk03Htu.NYUUKA_FL_mi
                            '未入荷でのSQL条件
                            sb.AppendLine(" HB.DENKU_CD <> '090' AND ")
                            sb.AppendLine(" HB.DENKU_CD <> '091' AND ")
                            sb.AppendLine(" HB.NYUUKA_FL <> " & genmNyuukaFl.All & " AND ")
                        ' Only rows whose NYUUKA_FL equals genmNyuukaFl.All remain.
                        Case m_JokenFk03Htu.NYUUKA_FL_all
                            '入荷でのSQL条件
                            sb.AppendLine(" HB.NYUUKA_FL = " & genmNyuukaFl.All & " AND ")
                    End Select
                End If

                '備考
                If m_JokenFk03Htu.BIKOU_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(HB.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Htu.BIKOU_like), False) & "%')" & _
                                  " OR LOWER(HB.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Htu.BIKOU_like), False) & "%')) AND ")
                End If
                'チェックマーク
                If m_JokenFk03Htu.MARK_on AndAlso m_JokenFk03Htu.MARK_off Then
                    '両方のチェックがtrueの場合、条件に入れない
                ElseIf m_JokenFk03Htu.MARK_on Then
                    sb.AppendLine(" HB.CHECK_MK = 1 AND ")
                ElseIf m_JokenFk03Htu.MARK_off Then
                    sb.AppendLine(" HB.CHECK_MK = 0 AND ")
                End If

                '発注金額
                If m_JokenFk03Htu.TOTAL_KIN_from.Trim <> "" Then
                    ' Commas are stripped and the value is parsed with the invariant culture, so
                    ' "1,234.5" is written as 1234.5. Text that is not a number throws, and the
                    ' Catch reports it with -255.
                    sb.AppendLine(" HH.TOTAL_KIN >= " & Decimal.Parse(m_JokenFk03Htu.TOTAL_KIN_from.Replace(",", ""), Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If
                If m_JokenFk03Htu.TOTAL_KIN_to.Trim <> "" Then
                    sb.AppendLine(" HH.TOTAL_KIN <= " & Decimal.Parse(m_JokenFk03Htu.TOTAL_KIN_to.Replace(",", ""), Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If

                '入力者
                If m_JokenFk03Htu.INPMAN.Trim <> "" Then
                    sb.AppendLine(" HH.INPMAN = '" & m_JokenFk03Htu.INPMAN.Trim.Replace("'", "''") & "' AND ")
                End If

                '会社コード
                sb.AppendLine(" HH.KAISYA_CD = '" & gstrKaiCd & "' ")


                sb.AppendLine(" ) AS HIT ")
                ' The inner ORDER BY is written only when TOP is present. Inside the union this
                ' query becomes part of a derived table, and SQL Server rejects ORDER BY there
                ' without TOP. It also decides which rows each branch's TOP keeps.
                If m_JokenFk03Htu.topN AndAlso m_JokenFk03Htu.LogData_Include Then
                    '並び替える
                    sb.AppendLine("ORDER BY ")
                    ' Each sort adds a tie-breaker so that rows with an equal first key come out
                    ' in a stable order.
                    If m_JokenFk03Htu.SortField = genmFK03HtuSort.DEN_YMD Then
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.DEN_YMD DESC, HIT.HTU_NO DESC ")
                        Else
                            sb.AppendLine(" HIT.DEN_YMD ASC, HIT.HTU_NO ASC ")
                        End If
                    Else
                        ' Any SortField other than DEN_YMD or CHG_YMD falls through to sorting by
                        ' order number.
                        If m_JokenFk03Htu.SortField = genmFK03HtuSort.CHG_YMD Then
                            '最終更新の降順
                            If m_JokenFk03Htu.SortAsc = False Then
                                sb.AppendLine(" HIT.CHG_YMD DESC, HIT.HDATA_NO DESC ")
                            Else
                                '最終更新の昇順
                                sb.AppendLine(" HIT.CHG_YMD ASC, HIT.HDATA_NO ASC ")
                            End If
                        Else
                            '発注番号の降順
                            If m_JokenFk03Htu.SortAsc = False Then
                                sb.AppendLine(" HIT.HTU_NO DESC ")
                            Else
                                '発注番号の昇順
                                sb.AppendLine(" HIT.HTU_NO ASC ")
                            End If
                        End If
                    End If
                End If

                ' The same buffer serves both passes, so the text is saved before pass 1 clears
                ' it.
                If iTarget = 0 Then
                    strSqlCurFront = sb.ToString
                Else
                    strSqlLog = sb.ToString
                End If
            Next

            ' The two branches are combined and sorted again, because the order inside each branch
            ' does not carry over to the union. If the limit were 100, each branch would return at
            ' most 100 rows and the outer TOP would keep 100 of up to 200.
            If m_JokenFk03Htu.LogData_Include Then
                '通常データと履歴データを結合
                sb.Length = 0
                sb.AppendLine("SELECT " & If(m_JokenFk03Htu.topN, "TOP " & CStr(FK01.gunyDEN_SEARCH_TOP) & " ", ""))
                sb.AppendLine(" HHA.* ")
                sb.AppendLine("FROM ")
                sb.AppendLine(" (")
                sb.AppendLine("(" & strSqlCurFront & ")")
                sb.AppendLine(" UNION ALL ")
                sb.AppendLine("(" & strSqlLog & ")")
                sb.AppendLine(" ) AS HHA ")

                sb.AppendLine("ORDER BY ")

                If m_JokenFk03Htu.SortField = genmFK03HtuSort.DEN_YMD Then
                    '伝票日付で並び替える
                    If m_JokenFk03Htu.SortAsc = False Then
                        ' HDATA_NO is added as a last key here, beyond the keys used inside each
                        ' branch.
                        sb.AppendLine(" HHA.DEN_YMD DESC, HHA.HTU_NO DESC, HHA.HDATA_NO DESC ")
                    Else
                        sb.AppendLine(" HHA.DEN_YMD ASC, HHA.HTU_NO ASC, HHA.HDATA_NO ASC ")
                    End If
                Else
                    If m_JokenFk03Htu.SortField = genmFK03HtuSort.CHG_YMD Then
                        '最終更新の降順
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HHA.CHG_YMD DESC, HHA.HDATA_NO DESC ")
                        Else
                            '最終更新の昇順
                            sb.AppendLine(" HHA.CHG_YMD ASC, HHA.HDATA_NO ASC ")
                        End If
                    Else
                        '発注番号で並び替える
                        '   発注番号の降順
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HHA.HTU_NO DESC ")
                        Else
                            '発注番号の昇順
                            sb.AppendLine(" HHA.HTU_NO ASC ")
                        End If
                    End If
                End If
            Else
                ' Without log data, the current-table query becomes the whole statement and only
                ' gets an outer ORDER BY, which also decides which rows its TOP keeps.
                sb.Length = 0
                sb.AppendLine(strSqlCurFront)

                sb.AppendLine("ORDER BY ")
                If m_JokenFk03Htu.SortField = genmFK03HtuSort.DEN_YMD Then
                    '伝票日付で並び替える
                    If m_JokenFk03Htu.SortAsc = False Then
                        sb.AppendLine(" HIT.DEN_YMD DESC, HIT.HTU_NO DESC ")
                    Else
                        sb.AppendLine(" HIT.DEN_YMD ASC, HIT.HTU_NO ASC ")
                    End If
                Else
                    If m_JokenFk03Htu.SortField = genmFK03HtuSort.CHG_YMD Then
                        '最終更新の降順
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.CHG_YMD DESC, HIT.HDATA_NO DESC ")
                        Else
                            '最終更新の昇順
                            sb.AppendLine(" HIT.CHG_YMD ASC, HIT.HDATA_NO ASC ")
                        End If
                    Else
                        '発注番号で並び替える
                        '   発注番号の降順
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.HTU_NO DESC ")
                        Else
                            '発注番号の昇順
                            sb.AppendLine(" HIT.HTU_NO ASC ")
                        End If
                    End If
                End If
            End If

            ' Only reached when nothing threw. Otherwise PO_Sql stays empty and the result stays
            ' -255.
            PO_Sql = sb.ToString

            MakeSqlRead_FK03Htu = 0    '正常終了
            Exit Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '   エラーのとき
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Catch ex As Exception
            ' Frame 0 names this builder method in the returned error text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function
#End Region

#Region "SELECT文の実行結果をSTRUCTUREに転記する - SetToStruct"
    ''' <summary>
    ''' SELECT文の実行結果をSTRUCTUREに転記する
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, _
                           ByRef PO_Struct As HtuRecord)

        ' Resets every field first, so the record never keeps values from a previous row.
        PO_Struct.Initialize()

        ' Each name must exist as a column in the SELECT built by MakeSqlRead_FK03Htu. A missing
        ' column, or a DBNull value passed to CStr or CInt, throws into the caller's Catch.
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim
        PO_Struct.GENKAKE_FL = CType(CInt(PI_dr("GENKAKE_FL")), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        ' Either 0 for a current row or the log row's stored flag.
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
    End Sub
#End Region

    ''' <summary>
    ''' Search conditions for MakeSqlRead_FK03Htu. An empty or blank string means no condition for
    ''' that field. Each pair of Booleans adds a filter only when the two differ, or, for the
    ''' arrival flags, when exactly one is True.
    ''' </summary>
    Public Structure gtypFK03Htu_Joken
        Public HDATA_NO_from As String '伝票データNO
        Public HDATA_NO_to As String   '伝票データNO
        Public HTU_NO_from As String
        Public HTU_NO_to As String
        Public DEN_YMD_from As String
        Public DEN_YMD_to As String
        Public SIRSK_CD As String
        Public SIRSK_NM_like As String
        Public NOUKI_YMD_from As String
        Public NOUKI_YMD_to As String
        Public APPROVAL_FL_Save As Boolean
        Public APPROVAL_FL_Request As Boolean
        Public APPROVAL_FL_Back As Boolean
        Public APPROVAL_FL_ApproveEnd As Boolean

        Public LastChgYmd_from As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM_like As String
        Public JIGYOU_CD As String
        Public BUKA_CD As String
        Public TAN_CD As String
        Public TEKI_NM_like As String
        Public KENMEI_like As String
        Public BUSYO_NM_like As String
        Public TOTAL_KIN_from As String
        Public TOTAL_KIN_to As String
        Public INPMAN As String
        Public JYU_NO As String
        Public NYUUKA_FL_mi As Boolean
        Public NYUUKA_FL_all As Boolean


        '注文書の場合 追加されたメンバー
        Public HIN_CD As String     '品コード
        Public HIN_NM1_like As String     '品名1(LIKE条件)
        Public BIKOU_like As String 'HB.BIKOU, HB.BIKOU2
        Public MARK_on As Boolean
        Public MARK_off As Boolean

        ''' <summary>
        ''' When True, TOP with FK01.gunyDEN_SEARCH_TOP limits both the branches and the final
        ''' result.
        ''' </summary>
        Public topN As Boolean
        ''' <summary>
        ''' When True, the query becomes a UNION ALL of the current and log tables.
        ''' </summary>
        Public LogData_Include As Boolean    'ログデータを含む場合、true

        Public SortField As genmFK03HtuSort
        Public SortAsc As Boolean 'true:昇順 false:降順

        ''' <summary>
        ''' The defaults add no filters, keep the TOP limit, exclude log data and sort by order
        ''' number ascending. Because both arrival flags start True, IsNeedBdJoin returns True right
        ''' after this.
        ''' </summary>
        Public Sub Initialize()
            HDATA_NO_from = ""     '伝票データNO
            HDATA_NO_to = ""     '伝票データNO
            HTU_NO_from = ""
            HTU_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            SIRSK_CD = ""
            SIRSK_NM_like = ""
            NOUKI_YMD_from = ""
            NOUKI_YMD_to = ""

            APPROVAL_FL_Save = True
            APPROVAL_FL_Request = True
            APPROVAL_FL_Back = True
            APPROVAL_FL_ApproveEnd = True

            LastChgYmd_from = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM_like = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            KENMEI_like = ""
            BUSYO_NM_like = ""
            TOTAL_KIN_from = ""
            TOTAL_KIN_to = ""
            INPMAN = ""
            JYU_NO = ""
            NYUUKA_FL_mi = True
            NYUUKA_FL_all = True

            '注文書の場合 追加されたメンバー
            HIN_CD = ""     '品コード
            HIN_NM1_like = ""     '品名1(LIKE条件)
            NOUKI_YMD_from = ""
            NOUKI_YMD_to = ""
            BIKOU_like = "" 'HB.BIKOU, HB.BIKOU2
            MARK_on = True
            MARK_off = True

            topN = True
            LogData_Include = False

            SortField = genmFK03HtuSort.HTU_NO
            SortAsc = True 'true:昇順 false:降順

        End Sub

        ''' <summary>
        ''' 品名・数量・金額を取得するため、発注書明細が必要か否か
        ''' </summary>
        ''' <returns>明細必須の場合 True, ヘッダーのみの場合 false</returns>
        ''' <remarks></remarks>
        Public Function IsNeedBdJoin() As Boolean

            If HIN_CD.Trim <> "" OrElse HIN_NM1_like.Trim <> "" OrElse BIKOU_like.Trim <> "" OrElse JYU_NO.Trim <> "" OrElse _
                NYUUKA_FL_mi OrElse NYUUKA_FL_all OrElse _
                NOUKI_YMD_from.Trim <> "" OrElse NOUKI_YMD_to.Trim <> "" OrElse _
                MARK_on <> MARK_off Then

                IsNeedBdJoin = True

            End If

        End Function
    End Structure

    ''' <summary>
    ''' One order header as read back from the query. GetDenpyoLstWithLog and the selection list
    ''' both hold these.
    ''' </summary>
    Public Structure HtuRecord
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public KENMEI As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public MEMO As String
        Public LOG_FL As FKDef.genmLogKbn
        '--------------------------------------------------------------------------------
        '   初期化
        '--------------------------------------------------------------------------------
        Public Sub Initialize()

            HDATA_NO = 0
            HTU_NO = ""
            JDATA_NO = 0
            JYU_NO = ""
            DEN_YMD = ""
            NOUKI_YMD = ""
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            KENMEI = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            MEMO = ""
            LOG_FL = FKDef.genmLogKbn.Cur

        End Sub
    End Structure

    ''' <summary>
    ''' Shared state between ShowSansyo and the search dialog, reset by Initialize before each
    ''' display.
    ''' </summary>
    Public Structure gtypFK03HtuInfo
        '選択された複数の項目
        Public SelectedItems As List(Of HtuRecord)
        '項目が選択された:True 選択されないでキャンセル:False
        Public IsSelected As Boolean
        'この値が上がって、Form_DeActive時に Formを終わらせる
        Public LetFormClose As Boolean
        '初期化
        Public Sub Initialize()
            ' A new list rather than a cleared one, so a list returned to a previous caller is
            ' left untouched.
            SelectedItems = New List(Of HtuRecord)

            SelectedItems.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure


    'ワークテーブル D21_HTU_HDから読み込むためのSELECT文用
    Public Enum colIdx_FK03Htu
        LOG_FL = 0
        D21_HTU_NO = 1
        D21_JYU_NO = 2
        D21_DEN_YMD = 3
        D21_NOUKI_YMD = 4
        D21_SIRSK_CD = 5
        D21_SIRSK_NM1 = 6
        D21_KENMEI = 7
        D21_CHOKUSO_NM1 = 8
        TAN_RM = 9
        D21_TEKI_NM1 = 10
        D21_LINE_CNT = 11
        D21_TOTAL_KIN = 12
        INPMAN_RM = 13
        D21_CHG_YMD = 14
        ColCnt = 15
        D21_HDATA_NO = 16
        D21_JDATA_NO = 17
        D21_SIRSK_NM2 = 18
        D21_CHOKUSO_NM2 = 19
        D21_GENKAKE_FL = 20
        D21_TAX_PROC_FL = 21
        D21_MEMO = 22
        D21_MNT_YMD = 23
        ListEnd = 24
    End Enum

    Public Enum genmFK03HtuInitialCond_LogData
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    Public Enum genmFK03HtuSort
        DEN_YMD = 0
        CHG_YMD = 1
        HTU_NO = 2
    End Enum

    ''' <summary>
    ''' Any is the default for ShowSansyo. The chosen value is only passed on to the dialog through
    ''' gtypFK03HtuInitialCond.
    ''' </summary>
    Public Enum genmFK03InitialCond_NyuukaFl
        Mi = 0
        All = 1
        Any = -1
    End Enum

    ''' <summary>
    ''' Bundled by ShowSansyo and passed to the HtuSearchForm constructor. It is only used when the
    ''' form is first created.
    ''' </summary>
    Public Structure gtypFK03HtuInitialCond
        Public Default_NyuukaFl As genmFK03InitialCond_NyuukaFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03HtuInitialCond_LogData
    End Structure

End Module
