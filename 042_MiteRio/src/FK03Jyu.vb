' Shows a modal lookup over order headers and builds the SQL that searches them. ShowSansyo shows
' a single cached FRM_FK03_JYU and, after the dialog, returns what it finds in m_SansyoInfo.
' MakeSqlRead_FK03Jyu has no parameters for the search and reads only the module-level
' m_JokenFk03Jyu, so that structure must be filled before each call, as GetDenpyoLstWithLog does.
' The query reads D06_JYU_HD and joins D07_JYU_BD when a detail filter needs it, and it adds a
' UNION ALL branch over the log tables when LogData_Include is set. SetToStruct turns each result
' row into a gtypFK03Jyu. EndSansyo releases the cached form.
Option Strict On
Option Explicit On

Public Module FK03Jyu
#Region "空白部分"
#End Region
#Region "定数定義"
#End Region

#Region "モジュール側 汎用定数"
    '----------------------------------------------------------------
    '概要:モジュールの汎用定数
    '----------------------------------------------------------------
    Private Const C_MODULE_NAME As String = "FK03Jyu"
#End Region
#Region "使用するレイアウトの項目順をCSVから取得する場合の定義"
#End Region
#Region "使用するレイアウトの項目順リテラル指定の場合の定義"


    ''' 列挙型：colIdx_FK03Jyu
    '''   説明  ：あるタイミングのデータを取り扱うイメージの項目順列挙
    '''   注意  ：フィールド新設時は、この中に追記すること
    Public Enum colIdx_FK03Jyu

        ''' <summary>
        ''' MakeSqlRead_FK03Jyu selects each member whose name starts with D06_ as the JH column of
        ''' that name without the prefix, in enum order, for both the current and the log branch.
        ''' Adding a D06_ member therefore needs that column in both header tables. LOG_FL, TAN_RM
        ''' and INPMAN_RM have no prefix, so that loop skips them and the SQL builds them by hand.
        ''' </summary>
        LOG_FL

        D06_JYU_NO
        D06_MIT_NO

        D06_DEN_YMD
        D06_KENMEI
        D06_NOUKI_YMD

        D06_TOKSK_CD
        D06_TOKSK_NM1
        D06_NOUNYU_NM1
        D06_GOTANTOU

        TAN_RM

        D06_TOKSK_TNO
        D06_LINE_CNT
        D06_TOTAL_KIN

        INPMAN_RM
        D06_CHG_YMD

        ''' <summary>
        ''' ColCnt takes the value 16, the count of members above it. Only the names ColCnt and
        ''' ListEnd are excluded from the SQL, so the members below ColCnt are still selected.
        ''' </summary>
        ColCnt

        D06_JDATA_NO
        D06_MDATA_NO

        D06_TOKSK_NM2

        D06_TAN_CD
        D06_GENKAKE_FL
        D06_TAX_PROC_FL
        D06_MEMO

        D06_MNT_YMD

        ListEnd
    End Enum

#End Region
    ''' <summary>
    ''' Reaches the form only through gtypFK03JyuInitialCond, and only when ShowSansyo first creates
    ''' the form.
    ''' </summary>
    Public Enum genmFK03InitialCond_SyukkaFl
        Mi = 0
        All = 1
        Any = -1
    End Enum
    Public Enum genmFK03JyuInitialCond_LogData
        OutOfUse
        Include
        Declude
    End Enum
    ''' <summary>
    ''' Chooses the ORDER BY. Every choice ends with JDATA_NO as a tie-breaker, and DEN_YMD also
    ''' sorts by JYU_NO before it.
    ''' </summary>
    Public Enum genmFK03JyuSort
        DEN_YMD
        CHG_YMD
        JYU_NO
    End Enum
    ''' <summary>
    ''' Built by ShowSansyo only while no cached form exists, so later calls with other arguments
    ''' leave an existing form's settings unchanged.
    ''' </summary>
    Public Structure gtypFK03JyuInitialCond
        Public Default_SyukkaFl As genmFK03InitialCond_SyukkaFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03JyuInitialCond_LogData
    End Structure

    ''' <summary>
    ''' Search condition that MakeSqlRead_FK03Jyu reads through m_JokenFk03Jyu. A string that is
    ''' empty after Trim means no filter, and each _from/_to pair becomes inclusive &gt;= and &lt;=
    ''' bounds. The number fields are strings passed through CDec.
    ''' </summary>
    Public Structure gtypFK03Jyu_Joken
        Public JDATA_NO_from As String
        Public JDATA_NO_to As String
        Public JYU_NO_from As String
        Public JYU_NO_to As String
        Public MDATA_NO_from As String
        Public MDATA_NO_to As String
        Public MIT_NO_from As String
        Public MIT_NO_to As String
        Public DEN_YMD_from As String
        Public DEN_YMD_to As String
        Public TOKSK_CD As String
        Public TOKSK_NM_like As String
        ''' <summary>
        ''' SYUKKA_FL_mi and SYUKKA_FL_all work as a pair: exactly one True picks unshipped or
        ''' shipped lines, while both True or both False add no shipping condition.
        ''' </summary>
        Public SYUKKA_FL_mi As Boolean
        Public SYUKKA_FL_all As Boolean
        Public LastChgYmd_from As String
        Public NOUNYU_CD As String
        Public GOTANTOU_like As String
        Public JIGYOU_CD As String
        Public BUKA_CD As String
        Public TAN_CD As String
        Public TEKI_NM_like As String
        Public TOKSK_TNO As String
        Public KENMEI_like As String
        Public TOTAL_KIN_from As String
        Public TOTAL_KIN_to As String
        Public INPMAN As String
        Public HIN_CD As String
        Public HIN_NM1_like As String
        Public NOUKI_YMD_from As String
        Public NOUKI_YMD_to As String
        Public BIKOU_like As String
        ''' <summary>
        ''' MARK_on and MARK_off work the same way: MARK_on alone adds JB.CHECK_MK = 1, MARK_off
        ''' alone adds JB.CHECK_MK = 0, and equal values add no condition.
        ''' </summary>
        Public MARK_on As Boolean
        Public MARK_off As Boolean
        ''' <summary>
        ''' topN True adds a TOP row limit to the query.
        ''' </summary>
        Public topN As Boolean
        Public LogData_Include As Boolean
        Public SortField As genmFK03JyuSort
        Public SortAsc As Boolean
        ''' <summary>
        ''' Must run before use, because a new structure holds Nothing in every string and
        ''' MakeSqlRead_FK03Jyu calls Trim on each one, which throws.
        ''' </summary>
        Sub Initialize()
            JDATA_NO_from = ""
            JDATA_NO_to = ""
            JYU_NO_from = ""
            JYU_NO_to = ""
            MDATA_NO_from = ""
            MDATA_NO_to = ""
            MIT_NO_from = ""
            MIT_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            TOKSK_CD = ""
            TOKSK_NM_like = ""
            LastChgYmd_from = ""
            NOUNYU_CD = ""
            GOTANTOU_like = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            TOKSK_TNO = ""
            KENMEI_like = ""
            TOTAL_KIN_from = ""
            TOTAL_KIN_to = ""
            INPMAN = ""
            ' Both shipping flags True means no shipping filter, so IsNeedBdJoin does not join the
            ' detail lines for them.
            SYUKKA_FL_mi = True
            SYUKKA_FL_all = True
            HIN_CD = ""
            HIN_NM1_like = ""
            NOUKI_YMD_from = ""
            NOUKI_YMD_to = ""
            BIKOU_like = ""
            MARK_on = True
            MARK_off = True
            ' Defaults are: the row limit on, log rows excluded, and sorting by JYU_NO ascending.
            topN = True
            LogData_Include = False
            SortField = genmFK03JyuSort.JYU_NO
            SortAsc = True
        End Sub
        ''' <summary>
        ''' Every filter that names JB must make this return True, or the query refers to a JB alias
        ''' that was never joined. After Initialize both shipping flags are True, so no shipping
        ''' filter applies and the detail join is off by default.
        ''' </summary>
        Function IsNeedBdJoin() As Boolean
            ' The flag pairs count only when their values differ, which matches the cases where
            ' MakeSqlRead_FK03Jyu writes a JB condition. For example, MARK_on True with MARK_off
            ' False joins JB and adds JB.CHECK_MK = 1, while both False joins nothing and filters
            ' nothing.
            Return (HIN_CD.Trim <> "" OrElse HIN_NM1_like.Trim <> "" OrElse BIKOU_like.Trim <> "" OrElse SYUKKA_FL_mi <> SYUKKA_FL_all OrElse NOUKI_YMD_from.Trim <> "" OrElse NOUKI_YMD_to.Trim <> "" OrElse MARK_on <> MARK_off)

        End Function
    End Structure
    ''' <summary>
    ''' One result row, which SetToStruct fills field by field with strings trimmed. LOG_FL is 0 for
    ''' rows from D06_JYU_HD and the stored value for rows from the log branch.
    ''' </summary>
    Public Structure gtypFK03Jyu
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public KENMEI As String
        Public NOUNYU_NM1 As String
        Public TAN_CD As String
        Public MEMO As String
        Public LOG_FL As genmLogKbn

        Public Sub Initialize()
            JDATA_NO = 0
            JYU_NO = ""
            MDATA_NO = 0
            MIT_NO = ""
            DEN_YMD = ""
            NOUKI_YMD = ""
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KENMEI = ""
            NOUNYU_NM1 = ""
            TAN_CD = ""
            MEMO = ""
            LOG_FL = CType(0, genmLogKbn)
        End Sub
    End Structure
    ''' <summary>
    ''' ShowSansyo reads IsSelected and SelLst after ShowDialog returns. EndSansyo sets LetFormClose
    ''' just before it calls Close.
    ''' </summary>
    Public Structure gtypFK03JyuInfo
        Public SelLst As List(Of gtypFK03Jyu)
        Public IsSelected As Boolean
        Public LetFormClose As Boolean
        Sub Initialize()
            ' Assigns a fresh list on every lookup, so a list already handed to a caller is not
            ' reused by the next one.
            SelLst = New List(Of gtypFK03Jyu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

#Region "構造体変数定義"

#End Region
#Region "関数定義"

    ''' <summary>
    ''' Created by the first ShowSansyo and reused by later calls. Only EndSansyo or the error path
    ''' in ShowSansyo sets it back to Nothing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_JYU
    ''' <summary>
    ''' Reset at the start of each ShowSansyo and read once ShowDialog returns.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03JyuInfo
    ''' <summary>
    ''' The only condition MakeSqlRead_FK03Jyu reads. GetDenpyoLstWithLog re-initializes it, so any
    ''' condition set earlier is gone after that call.
    ''' </summary>
    Public m_JokenFk03Jyu As gtypFK03Jyu_Joken
    ''' <summary>
    ''' 参照フォーム表示
    ''' </summary>
    ''' <param name="PI_OwnerForm">親フォーム</param>
    ''' <param name="PO_SelLst">選択された場合、選択データのリストが設定される。何も選択しない場合、空のままとなる。</param>
    ''' <param name="PI_InitialCond_SyukkaFl">初期表示条件 出荷済を含めない or 出荷済を含める or 初期条件を問わない</param>
    ''' <param name="PI_CanMultiSelect">複数選択を許すかどうか（複写の場面ではFalse)</param>
    ''' <param name="PI_CanUseDenpyoHyouji">伝票一覧へジャンプする導線を表示するかどうか</param>
    ''' <returns>0:選択あり 100:選択なし 負数:エラー</returns>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Jyu), Optional PI_InitialCond_SyukkaFl As genmFK03InitialCond_SyukkaFl = genmFK03InitialCond_SyukkaFl.Any, Optional PI_CanMultiSelect As Boolean = False, Optional PI_CanUseDenpyoHyouji As Boolean = False, Optional PI_InitialCond_LogData As genmFK03JyuInitialCond_LogData = genmFK03JyuInitialCond_LogData.OutOfUse) As Integer
        Dim wkErrMsg As String = ""
        ' Stays at -255 unless a path below sets it. A negative value at Finally disposes and
        ' clears the cached form.
        Dim wkRtn As Integer = -255
        Try
            wkErrMsg = ""
            ' A Nothing PO_SelLst throws here. The Catch builds a message, and because wkRtn is
            ' still -255, Finally disposes the cached form.
            PO_SelLst.Clear()
            '処理済フラグ設定。
            m_SansyoInfo.Initialize()

            '初回表示指定
            If m_SansyoForm Is Nothing Then
                ' Initial conditions apply only when the form is built. A later call reuses the
                ' existing form and ignores its own SyukkaFl, multi-select, denpyo and log
                ' arguments.
                Dim wkIni As New gtypFK03JyuInitialCond
                wkIni.Default_SyukkaFl = PI_InitialCond_SyukkaFl
                wkIni.CanMultiSelect = PI_CanMultiSelect
                wkIni.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                wkIni.Default_LogData = PI_InitialCond_LogData

                m_SansyoForm = New MiteRio.FRM_FK03_JYU(wkIni)
                ' When the constructor leaves DialogResult at Abort, Exit Try keeps wkRtn at -255.
                ' Finally then disposes and clears the form, and since wkErrMsg is empty no
                ' message appears: the caller just gets -255.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If
            '参照フォーム表示
            With m_SansyoForm
                ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
                Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
                .ShowDialog(PI_OwnerForm)
                ' Only forms that were enabled before the dialog are re-enabled, so a form that
                ' was already disabled stays disabled.
                wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)
            End With

            '正常処理後処理
            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst receives the SelLst list object itself, not a copy.
                PO_SelLst = m_SansyoInfo.SelLst
                wkRtn = 0
            Else
                ' 100 means no selection was made, and PO_SelLst stays the list that was cleared
                ' above.
                wkRtn = 100
                Exit Try
            End If
            '正常終了

        Catch ex As Exception
            ' Frame 0 is the method running this Catch, so the message ends with this module's
            ' type name and ShowSansyo.
            With New StackTrace().GetFrame(0)
                wkErrMsg = ex.Message & vbCrLf & vbCrLf &
                   .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
            Exit Try
        Finally
            'error時後処理
            If wkRtn < 0 Then
                Try
                    ' If m_SansyoForm is already Nothing, Dispose throws, and the empty Catch
                    ' absorbs it.
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If
            If wkErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wkErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn
    End Function
    ''' <summary>
    ''' Does nothing when no form exists and swallows any error from closing. LetFormClose is
    ''' already True while Close runs.
    ''' </summary>
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 with every current and log header row for one JYU_NO. It returns 15 with an empty
    ''' PO_ErrMsg when ExecuteAdapter reports Com01Err.Inv, and -255 with PO_ErrMsg on any other
    ''' failure.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(PI_JyuNo As String, ByRef PO_DataList As List(Of gtypFK03Jyu), ByRef PO_ErrMsg As String) As Integer
        Dim wkRtn As Integer = -255
        Dim wkErr As Com01Def.Com01Err
        Dim wkSql As String '発行するSQL
        Dim wkDs As DataSet = Nothing
        Dim wkState As gtypFK03Jyu = New gtypFK03Jyu
        Try
            PO_ErrMsg = ""
            'params
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "受注データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()
            '抽出条件設定
            With m_JokenFk03Jyu
                ' Initialize leaves both shipping flags True, so no detail join is needed. An order
                ' without detail lines is still returned.
                .Initialize()
                ' From and to are the same value, so the range becomes an exact match: 123 is
                ' padded to six spaces plus 123 on both sides. An empty PI_JyuNo leaves no JYU_NO
                ' filter and returns all of the company's headers, and Nothing makes the builder's
                ' Trim throw.
                .JYU_NO_from = PI_JyuNo
                .JYU_NO_to = PI_JyuNo
                .LogData_Include = True
                ' Turns off the row limit so every revision comes back. With topN off, the union
                ' branches also get no ORDER BY of their own.
                .topN = False
            End With
            'SQL作成
            wkSql = ""
            ' The builder has already filled PO_ErrMsg, and wkRtn stays -255.
            If MakeSqlRead_FK03Jyu(wkSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            wkDs = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSql, wkDs, "")

            If wkErr <> 0 Then
                If wkErr = Com01Def.Com01Err.Inv Then
                    wkRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "受注データ、受注履歴データの読み込みに失敗しました。"
                Exit Try
            End If

            With wkDs.Tables(0)
                Dim wkDr As DataRow
                For wkIdx As Integer = 0 To .Rows.Count - 1
                    wkDr = .Rows(wkIdx)
                    ' gtypFK03Jyu is a structure, so Add stores a copy, and refilling wkState on
                    ' the next row leaves rows already added unchanged.
                    Call SetToStruct(wkDr, wkState)
                    PO_DataList.Add(wkState)
                Next
            End With
            '正常終了 
            wkRtn = 0
            '処理終了
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
            Exit Try
        Finally
            Try
                If wkDs IsNot Nothing Then
                    ' Runs on success and on every failure path.
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return wkRtn
    End Function
    ''' <summary>
    ''' Returns 0 with the finished statement in PO_Sql. When any step throws, it returns -255 with
    ''' PO_ErrMsg and leaves PO_Sql empty; examples are CDec on non-numeric text, or Trim on a
    ''' condition string left as Nothing.
    ''' </summary>
    Public Function MakeSqlRead_FK03Jyu(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim wkSql As New System.Text.StringBuilder
        Dim wkRtn As Integer = -255 'メソッドの戻り値

        Dim wkSqlLogKakou As String = ""
        Dim wkSqlLogSubKakou As String = ""
        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            ' Both branches take their columns from this one list, so their column lists match in
            ' count and order, as UNION ALL requires.
            Dim wkItemList As New List(Of String)
            For Each wkColname As String In System.Enum.GetNames(GetType(colIdx_FK03Jyu))
                If (wkColname <> "ListEnd" AndAlso wkColname <> "ColCnt") Then
                    wkItemList.Add(wkColname)
                End If
            Next

            ' Pass 0 builds the query over the current tables and pass 1 over the log tables. Pass
            ' 1 runs only when LogData_Include is set; otherwise the loop ends after pass 0.
            For wkkubun As Integer = 0 To 1
                Dim wkSqlLogData As String = ""
                Dim wkSqlBdTable As String = ""

                If wkkubun = 0 Then
                    wkSqlLogData = "D06_JYU_HD"
                    wkSqlBdTable = "D07_JYU_BD"
                Else
                    wkSqlLogData = "DR06_JYU_HD_LOG"
                    wkSqlBdTable = "DR07_JYU_BD_LOG"

                    If m_JokenFk03Jyu.LogData_Include Then
                        ' Empties the builder so the log branch does not start with pass 0's text,
                        ' which was already saved in wkSqlLogKakou.
                        wkSql.Length = 0
                    Else
                        wkSqlLogSubKakou = ""

                        Exit For
                    End If

                End If

                If m_JokenFk03Jyu.topN Then
                    wkSql.AppendLine("SELECT TOP " & FK01.gunyDEN_SEARCH_TOP & " HIT2.*,  ") '一旦絞る
                Else
                    wkSql.AppendLine("SELECT HIT2.*,  ") '軽い

                End If
                ' This fixed column follows the trailing comma after HIT2.* and closes the select
                ' list.
                wkSql.AppendLine("0 AS DUMMY ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine("(")
                wkSql.AppendLine("SELECT ")
                wkSql.AppendLine(" HIT.* ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" ( ")
                ' DISTINCT keeps one row per header when the detail join matches several of its
                ' lines.
                wkSql.AppendLine("SELECT DISTINCT ")
                For wkIdx As Integer = 0 To wkItemList.Count - 1
                    Dim wkColNameReplace As String = wkItemList(wkIdx).Replace("D06_", "")
                    If wkItemList(wkIdx).StartsWith("D06_") Then
                        wkSql.AppendLine(" JH." & wkColNameReplace & ",")

                    End If
                Next

                If wkkubun = 0 Then
                    wkSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    wkSql.AppendLine(" JH.LOG_FL AS LOG_FL, ")

                End If

                wkSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                wkSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" " & wkSqlLogData & " AS JH ")
                ' JB is joined only when IsNeedBdJoin is True. Every JB condition below is guarded
                ' by a test that makes IsNeedBdJoin True.
                If m_JokenFk03Jyu.IsNeedBdJoin() Then
                    wkSql.AppendLine(" INNER JOIN " & wkSqlBdTable & " AS JB ON ")
                    wkSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")

                    'ログ側は、改訂時点のレコード単位で網羅する必要がある
                    If wkkubun <> 0 Then
                        ' Matching on MNT_YMD as well keeps each header revision paired with the
                        ' detail lines of that revision, and not with every revision that shares
                        ' the JDATA_NO.
                        wkSql.AppendLine(" JB.MNT_YMD = JH.MNT_YMD AND ")
                    End If

                    wkSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "'")

                End If

                ' LEFT JOIN keeps headers whose staff code has no match. For those headers, ISNULL
                ' above turns the missing name into an empty string.
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                wkSql.AppendLine("   TN1.TAN_CD = JH.TAN_CD AND ")
                wkSql.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "' ")
                wkSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                wkSql.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ")
                wkSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                wkSql.AppendLine("   TN2.TAN_CD = JH.INPMAN AND ")
                wkSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Each condition below ends in AND, and the company condition at the end closes
                ' the clause. A new condition therefore needs a trailing AND and must come before
                ' that final line.
                wkSql.AppendLine("WHERE ")
                If wkkubun <> 0 Then
                    wkSql.AppendLine(" JH.LOG_FL = " & 4 & " AND ")
                End If
                If m_JokenFk03Jyu.IsNeedBdJoin() Then
                    ' Lines with these three DENKU_CD values never pass, so a header whose only
                    ' lines have them drops out whenever JB is joined.
                    wkSql.AppendLine(" JB.DENKU_CD NOT IN ('961', '971', '981') AND ")
                End If

                '  D06_JYU_HD /D07_JYU_BDとは違う結合をするので、ここだけは絞る。
                If m_JokenFk03Jyu.TOKSK_CD.Trim() <> "" Then
                    ' Doubling single quotes keeps a quote in the input inside the string literal.
                    wkSql.AppendLine(" JH.TOKSK_CD = '" & m_JokenFk03Jyu.TOKSK_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.TOKSK_NM_like.Trim() <> "" Then
                    ' LOWER on both sides makes the match case-insensitive, and a match in either
                    ' name column is enough.
                    wkSql.AppendLine(" (LOWER(JH.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.TOKSK_NM_like), False) & "%')  OR LOWER(JH.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.TOKSK_NM_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Jyu.DEN_YMD_from.Trim() <> "" Then
                    wkSql.AppendLine(" JH.DEN_YMD >= '" & m_JokenFk03Jyu.DEN_YMD_from.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.DEN_YMD_to.Trim() <> "" Then
                    wkSql.AppendLine(" JH.DEN_YMD <= '" & m_JokenFk03Jyu.DEN_YMD_to.Trim().Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Jyu.NOUKI_YMD_from.Trim() <> "" Then
                    ' A header is returned when at least one joined detail line meets all of the
                    ' JB conditions together.
                    wkSql.AppendLine(" JB.NOUKI_YMD >= '" & m_JokenFk03Jyu.NOUKI_YMD_from.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.NOUKI_YMD_to.Trim() <> "" Then
                    ' Blank due dates are excluded because an empty string sorts below any date
                    ' text and would otherwise pass the upper bound.
                    wkSql.AppendLine(" RTRIM(JB.NOUKI_YMD) <> '' AND ")
                    wkSql.AppendLine(" JB.NOUKI_YMD <= '" & m_JokenFk03Jyu.NOUKI_YMD_to.Trim().Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Jyu.JDATA_NO_from.Trim().Trim() <> "" Then
                    ' CDec throws on non-numeric text, which ends the build with -255. The number
                    ' is written unquoted.
                    wkSql.AppendLine(" JH.JDATA_NO >= " & CDec(m_JokenFk03Jyu.JDATA_NO_from.Trim()) & " AND ")
                End If
                If m_JokenFk03Jyu.JDATA_NO_to.Trim() <> "" Then
                    wkSql.AppendLine(" JH.JDATA_NO <= " & CDec(m_JokenFk03Jyu.JDATA_NO_to.Trim()) & " AND ")
                End If

                If m_JokenFk03Jyu.JYU_NO_from.Trim() <> "" Then
                    ' The input is padded to 9 characters before the string comparison. For
                    ' example, 45 becomes seven spaces plus 45 and sorts below six spaces plus
                    ' 123, as the numbers do.
                    wkSql.AppendLine(" JH.JYU_NO >= '" & m_JokenFk03Jyu.JYU_NO_from.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.JYU_NO_to.Trim() <> "" Then
                    ' Blank numbers are excluded because all spaces would pass the upper bound.
                    wkSql.AppendLine(" LTRIM(JH.JYU_NO) <> '' AND " & vbCrLf & " JH.JYU_NO <= '" & m_JokenFk03Jyu.JYU_NO_to.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Jyu.MDATA_NO_from.Trim().Trim() <> "" Then
                    wkSql.AppendLine(" JH.MDATA_NO >= " & CDec(m_JokenFk03Jyu.MDATA_NO_from.Trim()) & " AND ")
                End If
                If m_JokenFk03Jyu.MDATA_NO_to.Trim() <> "" Then
                    wkSql.AppendLine(" JH.MDATA_NO <= " & CDec(m_JokenFk03Jyu.MDATA_NO_to.Trim()) & " AND ")
                End If

                If m_JokenFk03Jyu.MIT_NO_from.Trim() <> "" Then
                    wkSql.AppendLine(" JH.MIT_NO >= '" & m_JokenFk03Jyu.MIT_NO_from.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.MIT_NO_to.Trim() <> "" Then
                    wkSql.AppendLine(" LTRIM(JH.MIT_NO) <> '' AND " & vbCrLf & " JH.MIT_NO <= '" & m_JokenFk03Jyu.MIT_NO_to.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Jyu.NOUNYU_CD.Trim() <> "" Then
                    wkSql.AppendLine(" JH.NOUNYU_CD = '" & m_JokenFk03Jyu.NOUNYU_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.GOTANTOU_like.Trim() <> "" Then
                    wkSql.AppendLine(" (LOWER(JH.GOTANTOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.GOTANTOU_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Jyu.LastChgYmd_from.Trim() <> "" Then
                    ' The appended midnight time makes the bound include all of the given day.
                    wkSql.AppendLine(" JH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Jyu.LastChgYmd_from.Trim()).Replace("'", "''") & " 00:00:00' AND ")
                End If
                If m_JokenFk03Jyu.JIGYOU_CD.Trim() <> "" Then
                    wkSql.AppendLine(" JH.JIGYOU_CD = '" & m_JokenFk03Jyu.JIGYOU_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.BUKA_CD.Trim() <> "" Then
                    wkSql.AppendLine(" JH.BUKA_CD = '" & m_JokenFk03Jyu.BUKA_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.TAN_CD.Trim() <> "" Then
                    wkSql.AppendLine(" JH.TAN_CD = '" & m_JokenFk03Jyu.TAN_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.TEKI_NM_like.Trim() <> "" Then
                    wkSql.AppendLine(" (LOWER(JH.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.TEKI_NM_like), False) & "%') OR LOWER(JH.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.TEKI_NM_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Jyu.TOKSK_TNO.Trim() <> "" Then
                    wkSql.AppendLine(" JH.TOKSK_TNO =  N'" & Com06_ForSql((m_JokenFk03Jyu.TOKSK_TNO.Trim()), False) & "' AND ")
                End If
                If m_JokenFk03Jyu.KENMEI_like.Trim() <> "" Then
                    wkSql.AppendLine(" (LOWER(JH.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Jyu.KENMEI_like.Trim(), False) & "%')) AND ")
                End If


                If Not m_JokenFk03Jyu.SYUKKA_FL_mi OrElse Not m_JokenFk03Jyu.SYUKKA_FL_all Then
                    ' Select Case True takes the first case that is True, so exactly one of the
                    ' two conditions is written. The outer If has already ruled out both flags
                    ' being True.
                    Select Case True
                        Case m_JokenFk03Jyu.SYUKKA_FL_mi
                            '未出荷のみ
                            wkSql.AppendLine(" JB.DENKU_CD <> '490' AND ")
                            wkSql.AppendLine(" JB.DENKU_CD <> '491' AND ")
                            wkSql.AppendLine(" JB.SYUKKA_FL <> " & 1 & " AND ")
                        Case m_JokenFk03Jyu.SYUKKA_FL_all
                            '出荷済のみ
                            wkSql.AppendLine(" JB.SYUKKA_FL = " & 1 & " AND ")
                    End Select
                End If
                If m_JokenFk03Jyu.HIN_CD.Trim() <> "" Then
                    wkSql.AppendLine(" JB.HIN_CD = '" & m_JokenFk03Jyu.HIN_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Jyu.HIN_NM1_like.Trim() <> "" Then
                    ' Replaces that character with a space and splits on spaces. Each non-empty
                    ' word must match HIN_NM1 or KIKAKU, and all words must match: "ab cd" adds
                    ' two ANDed conditions.
                    For Each colHinhin As String In Trim(m_JokenFk03Jyu.HIN_NM1_like.Replace(Chr(-32448), " "c)).Split(" "c)
                        If Trim(colHinhin) <> "" Then
                            ' The Japanese_CI_AI collation makes the comparison ignore case and
                            ' accents.
                            wkSql.AppendLine(" ((LOWER(JB.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(colHinhin), False) & "%') COLLATE Japanese_CI_AI )  OR (LOWER(JB.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(Trim(colHinhin), False) & "%') COLLATE Japanese_CI_AI )) AND ")

                        End If
                    Next
                End If

                If m_JokenFk03Jyu.BIKOU_like.Trim() <> "" Then
                    wkSql.AppendLine(" (LOWER(JB.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.BIKOU_like), False) & "%') OR LOWER(JB.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Jyu.BIKOU_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Jyu.TOTAL_KIN_from.Trim() <> "" Then
                    ' Removing commas lets input such as 1,000 convert to 1000.
                    wkSql.AppendLine(" JH.TOTAL_KIN >= " & CDec(m_JokenFk03Jyu.TOTAL_KIN_from.Replace(",", "")) & "  AND ")
                End If
                If m_JokenFk03Jyu.TOTAL_KIN_to.Trim() <> "" Then
                    wkSql.AppendLine(" JH.TOTAL_KIN <= " & CDec(m_JokenFk03Jyu.TOTAL_KIN_to.Replace(",", "")) & "  AND ")
                End If
                If Not m_JokenFk03Jyu.MARK_on OrElse Not m_JokenFk03Jyu.MARK_off Then
                    Select Case True
                        Case m_JokenFk03Jyu.MARK_on
                            wkSql.AppendLine(" JB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Jyu.MARK_off
                            wkSql.AppendLine(" JB.CHECK_MK = 0 AND ")
                    End Select

                End If
                If m_JokenFk03Jyu.INPMAN.Trim() <> "" Then
                    wkSql.AppendLine(" JH.INPMAN = '" & m_JokenFk03Jyu.INPMAN.Trim().Replace("'", "''") & "' AND ")
                End If
                ' The last WHERE condition, without AND, which closes the clause.
                wkSql.AppendLine(" JH.KAISYA_CD = '" & gstrKaiCd & "' ")
                wkSql.AppendLine(" ) AS HIT ")
                wkSql.AppendLine(") AS HIT2 ")

                ' An inner ORDER BY is written only when each branch uses TOP, so it decides which
                ' rows each branch keeps. SQL Server rejects ORDER BY in a derived table that has
                ' no TOP.
                If m_JokenFk03Jyu.topN AndAlso m_JokenFk03Jyu.LogData_Include Then
                    wkSql.AppendLine("ORDER BY ")
                    Select Case m_JokenFk03Jyu.SortField
                        Case genmFK03JyuSort.DEN_YMD
                            If Not m_JokenFk03Jyu.SortAsc Then
                                wkSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.JYU_NO DESC, HIT2.JDATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.JYU_NO ASC, HIT2.JDATA_NO ASC ")
                            End If
                        Case genmFK03JyuSort.CHG_YMD
                            If Not m_JokenFk03Jyu.SortAsc Then
                                wkSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.JDATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.JDATA_NO ASC ")
                            End If
                        Case Else
                            If Not m_JokenFk03Jyu.SortAsc Then
                                wkSql.AppendLine(" HIT2.JYU_NO DESC, HIT2.JDATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.JYU_NO ASC, HIT2.JDATA_NO ASC ")
                            End If

                    End Select

                End If
                If wkkubun = 0 Then
                    wkSqlLogKakou = wkSql.ToString()
                Else
                    wkSqlLogSubKakou = wkSql.ToString()
                End If
            Next

            ' Wraps both branches in JHA and applies one final limit and sort to the merged rows.
            If m_JokenFk03Jyu.LogData_Include Then
                wkSql.Length = 0
                ' Each branch already kept at most its own TOP count in sort order, and this outer
                ' TOP trims the merged rows again.
                wkSql.AppendLine("SELECT " & If(m_JokenFk03Jyu.topN, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))
                wkSql.AppendLine(" JHA.* ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" (")
                wkSql.AppendLine("(" & wkSqlLogKakou & ")")
                ' UNION ALL keeps every row from both branches without checking for duplicates.
                wkSql.AppendLine(" UNION ALL ")
                wkSql.AppendLine("(" & wkSqlLogSubKakou & ")")
                wkSql.AppendLine(" ) AS JHA ")

                wkSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Jyu.SortField
                    Case genmFK03JyuSort.DEN_YMD
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" JHA.DEN_YMD DESC, JHA.JYU_NO DESC, JHA.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" JHA.DEN_YMD ASC, JHA.JYU_NO ASC, JHA.JDATA_NO ASC ")
                        End If
                    Case genmFK03JyuSort.CHG_YMD
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" JHA.CHG_YMD DESC, JHA.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" JHA.CHG_YMD ASC, JHA.JDATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" JHA.JYU_NO DESC, JHA.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" JHA.JYU_NO ASC, JHA.JDATA_NO ASC ")
                        End If

                End Select

            Else
                wkSql.Length = 0
                ' Without log rows, the ORDER BY on the HIT2 alias is appended here, whether or
                ' not TOP is used.
                wkSql.AppendLine(wkSqlLogKakou)
                wkSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Jyu.SortField
                    Case genmFK03JyuSort.DEN_YMD
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.JYU_NO DESC, HIT2.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.JYU_NO ASC, HIT2.JDATA_NO ASC ")
                        End If
                    Case genmFK03JyuSort.CHG_YMD
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.JDATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Jyu.SortAsc Then
                            wkSql.AppendLine(" HIT2.JYU_NO DESC, HIT2.JDATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.JYU_NO ASC, HIT2.JDATA_NO ASC ")
                        End If

                End Select

            End If


            ' PO_Sql is set only after the whole statement is built.
            PO_Sql = wkSql.ToString()
            wkRtn = 0
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        End Try
        Return wkRtn
    End Function

    ''' <summary>
    ''' Reads columns by name, so the SELECT must produce each one. All of them except LOG_FL come
    ''' from D06_ members of colIdx_FK03Jyu. A DBNull in any of them makes CType throw, and selected
    ''' columns such as TOTAL_KIN and TAN_RM are not copied.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Jyu)
        With PO_Struct
            ' Initialize runs first so that values from the previous row never carry over.
            .Initialize()
            .JDATA_NO = CType(PI_dr("JDATA_NO"), Integer)
            .JYU_NO = CType(PI_dr("JYU_NO"), String).Trim()
            .MDATA_NO = CType(PI_dr("MDATA_NO"), Integer)
            .MIT_NO = CType(PI_dr("MIT_NO"), String).Trim()
            .DEN_YMD = CType(PI_dr("DEN_YMD"), String).Trim()
            .NOUKI_YMD = CType(PI_dr("NOUKI_YMD"), String).Trim()
            .GENKAKE_FL = CType(CType(PI_dr("GENKAKE_FL"), Integer), genmGenKakeFl)
            .TAX_PROC_FL = CType(CType(PI_dr("TAX_PROC_FL"), Integer), genmTaxProcFl)
            .TOKSK_CD = CType(PI_dr("TOKSK_CD"), String).Trim()
            .TOKSK_NM1 = CType(PI_dr("TOKSK_NM1"), String).Trim()
            .TOKSK_NM2 = CType(PI_dr("TOKSK_NM2"), String).Trim()
            .KENMEI = CType(PI_dr("KENMEI"), String).Trim()
            .NOUNYU_NM1 = CType(PI_dr("NOUNYU_NM1"), String).Trim()
            .TAN_CD = CType(PI_dr("TAN_CD"), String).Trim()
            .MEMO = CType(PI_dr("MEMO"), String).Trim()
            .LOG_FL = CType(CType(PI_dr("LOG_FL"), Integer), genmLogKbn)
        End With
    End Sub

#End Region
End Module
