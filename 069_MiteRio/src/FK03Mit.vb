' Drives a lookup dialog for estimate header records and builds and runs the SQL that reads those
' headers from the current and log tables. ShowSansyo creates one FRM_FK03_MIT, keeps it in a
' module field, shows it modally and afterwards reads the selection from the shared m_SansyoInfo,
' so whatever the user picks must be stored there while the dialog is open. MakeSqlRead_FK03Mit
' builds its query entirely from the shared m_JokenFK03Mit and from the column names in
' colIdx_FK03Mit. GetDenpyoLstWithLog overwrites that condition, builds the SQL, runs it through
' gcnnMain and turns each row into a gtypFK03Mit with SetToStruct.
Imports System.Text

Public Module FK03Mit
    'モジュール名│
    Private Const C_MODULE_NAME As String = "FK03Mit"
    '----------------------------------------------------------------------
    '機能：初期化プロシージャ
    '   
    '
    '引数：
    '戻値：
    '
    '備考：
    '----------------------------------------------------------------------
    '   見積No等データ
    Public Structure gtypFK03MitInfo
        ''' <summary>
        ''' Rows chosen in the dialog; ShowSansyo hands this list to the caller only when IsSelected
        ''' is True after the dialog returns.
        ''' </summary>
        Public SelLst As List(Of gtypFK03Mit)
        Public IsSelected As Boolean
        ''' <summary>
        ''' EndSansyo sets this to True before it closes the cached form, and Initialize sets it
        ''' back to False at the start of each ShowSansyo.
        ''' </summary>
        Public LetFormClose As Boolean
        '----------------------------------------------------------------------
        '機能：初期化プロシージャ
        '引数：
        '戻値：
        '----------------------------------------------------------------------
        Public Sub Initialize()
            ' A new list is allocated on each call, so a list handed to an earlier caller through
            ' PO_SelLst is not cleared when the dialog is opened again.
            SelLst = New List(Of gtypFK03Mit)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    '   フォームの宣言
    Public m_SansyoForm As FRM_FK03_MIT
    ''' <summary>
    ''' Shared between this module and the dialog: ShowSansyo resets it before showing the form and
    ''' reads IsSelected and SelLst afterwards. m_SansyoForm above stays alive between calls until a
    ''' failure or EndSansyo disposes it.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03MitInfo
    '----------------------------------------------------------------------
    '機能：データ参照
    '
    '引数：
    '戻値：
    '
    '備考：
    '----------------------------------------------------------------------
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form _
                          , ByRef PO_SelLst As List(Of gtypFK03Mit) _
                          , Optional PI_InitialCond_MitState As genmFK03MitStateBit = genmFK03MitStateBit.Any _
                          , Optional PI_InitialCond_JyuRelayFl As genmFK03InitialCond_JyuRelayFl = genmFK03InitialCond_JyuRelayFl.Any _
                          , Optional PI_CanMultiSelect As Boolean = False _
                          , Optional PI_CanUseDenpyoHyouji As Boolean = False _
                          , Optional PI_InitialCond_LogData As genmFK03MitInitialCond_LogData = genmFK03MitInitialCond_LogData.OutOfUse _
                          ) As Integer
        ' Returns 0 when a selection was made (PO_SelLst then refers to m_SansyoInfo.SelLst), 100
        ' when the dialog returned without a selection, and -255 when the form aborted its
        ' construction or an exception was caught; in that last case the error is also shown in a
        ' message box.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255    '戻り値
        Try
            strErrMsg = ""
            ' A Nothing PO_SelLst throws here and ends up as the -255 error path.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()
            ' The initial conditions are used only when the form is first created; later calls
            ' reuse the cached form and ignore the optional arguments they pass.
            If (m_SansyoForm Is Nothing) Then
                Dim s As gtypFK03MitInitialCond
                s.Default_MitState = PI_InitialCond_MitState
                s.Default_JyuRelayFl = PI_InitialCond_JyuRelayFl
                s.CanMultiSelect = PI_CanMultiSelect
                s.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                s.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_MIT(s)
                ' A form that sets DialogResult to Abort during construction is never shown; the
                ' Finally block disposes it because intRtn is still -255.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(CType(PI_OwnerForm, IWin32Window))
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)
            '   MDIフォームの終了に伴い終了するケース
            If m_SansyoInfo.IsSelected Then
                ' Passes the reference, not a copy, so the caller's variable now points at the
                ' list that the next ShowSansyo call will replace with a new one.
                PO_SelLst = m_SansyoInfo.SelLst
                intRtn = 0
            Else
                intRtn = 100
            End If
        Catch ex As Exception
            '   エラー処理
            Dim MyStackTrace As StackTrace = New StackTrace
            ' Frame 0 of a new StackTrace is this method, so the message names ShowSansyo and its
            ' module rather than the place where the exception was thrown.
            Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(0)
            strErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        MyStackFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        MyStackFrame.GetMethod.Name
        Finally
            ' A negative result means the form may be half-built, so it is discarded and the next
            ' call creates a fresh one; if m_SansyoForm is Nothing, the inner Catch swallows the
            ' Dispose failure.
            If intRtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex2 As Exception
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
    '----------------------------------------------------------------------
    '機能：参照画面を終了する
    '
    '引数：
    '戻値：
    '
    '備考：
    '----------------------------------------------------------------------
    Public Sub EndSansyo()
        ' Also sets LetFormClose first; a Nothing form makes this a no-op, and any exception
        ' during Close or Dispose is swallowed.
        Try
            If m_SansyoForm IsNot Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
            '   エラー処理
        End Try
    End Sub
#Region "数式「DISTINCT 」+ 明細テーブル定義 "
    '   数式「DISTINCT 」+ 見出しカラム
    Public Enum colIdx_FK03Mit
        ''' <summary>
        ''' MakeSqlRead_FK03Mit reads these names by reflection: each name starting with D01_
        ''' becomes the header column HD.&lt;name without D01_&gt;, so adding or renaming a D01_
        ''' member changes the SELECT list. Values run in declaration order from LOG_FL = 0.
        ''' </summary>
        LOG_FL
        D01_MIT_NO
        D01_DEN_YMD
        D01_MIT_STATE
        D01_KENMEI
        D01_TOKSK_CD
        D01_TOKSK_NM1
        D01_NOUNYU_NM1
        D01_GOTANTOU

        TAN_RM
        D01_LINE_CNT
        D01_TOTAL_KIN
        INPMAN_RM
        D01_CHG_YMD
        ''' <summary>
        ''' With the fourteen members above it, ColCnt equals 14; the members after it are hidden
        ''' columns but are still selected, because only ColCnt and ListEnd are skipped.
        ''' </summary>
        ColCnt
        '隠しテーブル型カラム
        D01_MDATA_NO
        D01_TOKSK_NM2
        TOKSK_RM
        D01_TAN_CD
        D01_TAX_PROC_FL
        D01_JYU_RELAY_FL
        D01_MEMO
        D01_MNT_YMD
        ListEnd
    End Enum
#End Region
    '----------------------------------------------------------------------
    '機能：ログデータ含む読み込みSQL作成
    '   
    '
    '引数：【IN】PI_MitNo
    '      【OUT】PO_DataList
    '      【OUT】PO_ErrMsg  : [Out] Sub内でException等があればメッセージが返る。
    '戻値：
    '     　0:OK 0以外:異常?
    '     　15　排他になったレコードがある
    '備考：
    '----------------------------------------------------------------------
    Public Function GetDenpyoLstWithLog(PI_MitNo As String,
                                   ByRef PO_DataList As List(Of gtypFK03Mit),
                                   ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success, 15 when ExecuteAdapter reports Com01Err.Inv, and -255 for every
        ' other failure, with PO_ErrMsg set except in the Inv case.
        Dim lngRtn As Integer = -255
        Dim enmRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dsData As DataSet = Nothing
            ' A Structure is a value type, so each Add stores a copy and reusing this one variable
            ' across rows is sound.
            Dim udtTmpListItem As gtypFK03Mit

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積データを設定するリストがNothingです"

                Exit Try
            End If
            '   リストを初期化
            PO_DataList.Clear()
            '   抽出条件 PI_MitNo
            With m_JokenFK03Mit
                ' This overwrites the module-wide search condition, so any filter the lookup
                ' screen had stored in m_JokenFK03Mit is lost after this call.
                .Initialize()
                .MIT_NO_from = PI_MitNo
                ' Equal from and to values turn the range into an exact match on the space-padded
                ' number.
                .MIT_NO_to = PI_MitNo
                .LogData_Include = True
                ' TOP N is switched off so every current and log row for this number is returned,
                ' and with LogData_Include the result is the ordered UNION ALL of both tables.
                .topN = False
            End With
            strSql = ""
            If MakeSqlRead_FK03Mit(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            dsData = New DataSet()  '結果を受け取るData
            '   SELECT
            enmRtn = gcnnMain.ExecuteAdapter(strSql, dsData, "")
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '   Invalid cursor state.
                '   直前にデータセットに対してデータベース(更新)行為を行うと
                '   このエラーが発生する
                If enmRtn = Com01Def.Com01Err.Inv Then
                    ' Stays at 15 with an empty PO_ErrMsg so that the caller can treat this case
                    ' separately from a general read failure.
                    lngRtn = 15
                Else
                    PO_ErrMsg = "見積データ、見積履歴データの読み込みに失敗しました。"
                End If
                '   リターンコードを返し終了
                Exit Try
            End If
            '   リストに追加
            With dsData.Tables(0)
                For intIdx As Integer = 0 To .Rows.Count - 1
                    Dim dr As DataRow = .Rows(intIdx)
                    ' SetToStruct re-initialises the struct before filling it, so no field carries
                    ' over from the previous row.
                    SetToStruct(dr, udtTmpListItem)
                    PO_DataList.Add(udtTmpListItem)
                Next
            End With
            lngRtn = 0
        Catch ex As Exception
            Dim MyStackTrace As StackTrace = New StackTrace
            Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        MyStackFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        MyStackFrame.GetMethod.Name
        Finally
            Try
                If Not (dsData Is Nothing) Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
        GetDenpyoLstWithLog = lngRtn
    End Function
#Region "参照ロジック 並び順キー"
    Public Enum genmFK03MitSort
        ''' <summary>
        ''' Any value other than DEN_YMD or CHG_YMD falls through to the MIT_NO ordering in
        ''' MakeSqlRead_FK03Mit.
        ''' </summary>
        DEN_YMD
        CHG_YMD
        MIT_NO
    End Enum
#End Region
#Region "参照ロジック 検索条件"

    ''' <summary>
    ''' Empty strings mean no filter on that field; each boolean pair (for example MARK_on and
    ''' MARK_off) adds a condition only when the two values differ or one is False, as checked in
    ''' MakeSqlRead_FK03Mit.
    ''' </summary>
    Public Structure gtypFK03Mit_Joken
        Public MDATA_NO_from As String
        Public MDATA_NO_to As String
        Public MIT_NO_from As String
        Public MIT_NO_to As String
        Public DEN_YMD_from As String
        Public DEN_YMD_to As String
        Public TOKSK_CD As String
        Public TOKSK_NM_like As String
        Public MIT_STATE_kari As Boolean
        Public MIT_STATE_mit As Boolean
        Public MIT_STATE_sit As Boolean
        Public JYU_RELAY_FL_on As Boolean
        Public JYU_RELAY_FL_off As Boolean
        Public LastChgYmd_from As String
        Public NOUNYU_CD As String
        Public GOTANTOU_like As String
        Public JIGYOU_CD As String
        Public BUKA_CD As String
        Public TAN_CD As String
        Public TEKI_NM_like As String
        Public KENMEI_like As String
        Public TOTAL_KIN_from As String
        Public TOTAL_KIN_to As String
        Public INPMAN As String
        Public HIN_CD As String
        Public HIN_NM1_like As String
        Public BIKOU_like As String
        Public MARK_on As Boolean
        Public MARK_off As Boolean
        Public topN As Boolean
        Public LogData_Include As Boolean
        Public SortField As genmFK03MitSort
        Public SortAsc As Boolean
        ''' <summary>
        ''' The defaults add no WHERE filter beyond the company code: every string is empty and
        ''' every flag pair is True. TOP N is on, log rows are excluded and the sort is MIT_NO
        ''' ascending.
        ''' </summary>
        Public Sub Initialize()
            Me.MDATA_NO_from = ""
            Me.MDATA_NO_to = ""
            Me.MIT_NO_from = ""
            Me.MIT_NO_to = ""
            Me.DEN_YMD_from = ""
            Me.DEN_YMD_to = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_NM_like = ""
            Me.MIT_STATE_kari = True
            Me.MIT_STATE_mit = True
            Me.MIT_STATE_sit = True
            Me.JYU_RELAY_FL_on = True
            Me.JYU_RELAY_FL_off = True
            Me.LastChgYmd_from = ""
            Me.NOUNYU_CD = ""
            Me.GOTANTOU_like = ""
            Me.JIGYOU_CD = ""
            Me.BUKA_CD = ""
            Me.TAN_CD = ""
            Me.TEKI_NM_like = ""
            Me.KENMEI_like = ""
            Me.TOTAL_KIN_from = ""
            Me.TOTAL_KIN_to = ""
            Me.INPMAN = ""
            Me.HIN_CD = ""
            Me.HIN_NM1_like = ""
            Me.BIKOU_like = ""
            Me.MARK_on = True
            Me.MARK_off = True

            Me.topN = True
            Me.LogData_Include = False
            Me.SortField = genmFK03MitSort.MIT_NO
            Me.SortAsc = True
        End Sub
        ''' <summary>
        ''' Must cover every condition that refers to BD: HIN_CD, HIN_NM1_like, BIKOU_like and the
        ''' MARK filter (which applies when MARK_on differs from MARK_off). A new BD condition not
        ''' listed here would put an undefined alias in the SQL.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            If Me.HIN_CD.Trim <> "" Then Return True
            If Me.HIN_NM1_like.Trim <> "" Then Return True
            If Me.BIKOU_like.Trim <> "" Then Return True
            If Me.MARK_on <> Me.MARK_off Then Return True
            Return False
        End Function
    End Structure
    ''' <summary>
    ''' Module-wide input to MakeSqlRead_FK03Mit, which takes no condition parameter; callers fill
    ''' it in before each build.
    ''' </summary>
    Public m_JokenFK03Mit As gtypFK03Mit_Joken
    '----------------------------------------------------------------------
    '機能：Read用 SQL文 作成
    '   
    '
    '引数：  PO_Sql  : [Out] 作成したSQL
    '        PO_ErrMsg   : [Out] Sub内でException等があればメッセージが返る。
    '戻値：0:OK 0以外:異常?
    '
    '備考：
    '----------------------------------------------------------------------
    Public Function MakeSqlRead_FK03Mit(ByRef PO_Sql As String _
                                        , ByRef PO_ErrMsg As String) As Integer
        '---- 構築するSQL
        Dim sbSql As New StringBuilder
        ' Returns 0 when PO_Sql holds the finished statement and -255 when an exception occurred,
        ' with the message in PO_ErrMsg.
        Dim intRtn As Integer = -255  '戻り値
        Dim strSqlHontai As String = ""   '本体 
        Dim strSqlRireki As String = ""   '履歴

        Try

            PO_Sql = ""
            PO_ErrMsg = ""
            '   選択フィールドを列挙する
            Dim wLst_Select As New List(Of String)
            ' GetNames returns the members in value order, which here is declaration order, so the
            ' SELECT columns follow the enum.
            For Each iNm As String In [Enum].GetNames(GetType(colIdx_FK03Mit))
                Select Case iNm
                    Case "ListEnd"
                    Case "ColCnt"
                    Case Else
                        wLst_Select.Add(iNm)
                End Select
            Next
            '   二回同じフォーマットで使用する。

            For intKi As Integer = 0 To 1
                Dim strTblHd As String = ""   '現在の世代の見出しテーブル
                Dim strTblBd As String = ""   '現在の世代の明細テーブル

                ' Pass 0 builds the query on the current header and detail tables; pass 1 builds
                ' the same shape on the log tables and runs only when LogData_Include is set.
                If intKi = 0 Then
                    strTblHd = "D01_MIT_HD"
                    strTblBd = "D02_MIT_BD"
                Else
                    strTblHd = "DR01_MIT_HD_LOG"
                    strTblBd = "DR02_MIT_BD_LOG"

                    If m_JokenFK03Mit.LogData_Include Then
                        ' The pass-0 text is already saved in strSqlHontai, so the builder can be
                        ' emptied and reused for the log query.
                        sbSql.Length = 0
                    Else
                        strSqlRireki = ""
                        Exit For   'ループを抜ける
                    End If
                End If

                '   SELECT   Top N 制約
                If m_JokenFK03Mit.topN Then
                    sbSql.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT2.*,  ")
                Else
                    sbSql.AppendLine("SELECT HIT2.*,  ")
                End If
                ' The outer SELECT always ends with a constant DUMMY column after all HIT2
                ' columns.
                sbSql.AppendLine("0 AS DUMMY ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine("(")
                sbSql.AppendLine("SELECT ")
                sbSql.AppendLine(" HIT.* ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" ( ")
                '   SELECT
                sbSql.AppendLine("SELECT DISTINCT ")
                ' For example, D01_MIT_NO becomes " HD.MIT_NO,", while LOG_FL, TAN_RM, INPMAN_RM
                ' and TOKSK_RM are skipped here and emitted explicitly below.
                For intCol As Integer = 0 To wLst_Select.Count - 1
                    Dim strDBField As String = wLst_Select(intCol).Replace("D01_", "")
                    If wLst_Select(intCol).StartsWith("D01_") Then
                        sbSql.AppendLine(" HD." & strDBField & ",")
                    End If

                Next
                If intKi = 0 Then
                    ' Rows from the current table are tagged 0, and log rows keep their stored
                    ' LOG_FL, so the two sources can be told apart after the UNION.
                    sbSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    sbSql.AppendLine(" HD.LOG_FL AS LOG_FL, ")
                End If
                ' Only these three joined names are wrapped in ISNULL; the HD columns are passed
                ' through as stored.
                sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                ' The last column has no trailing comma, which closes the comma-terminated list
                ' that the field loop emits.
                sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                '   FROM
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" " & strTblHd & " AS HD ")
                '   INNER JOIN Detail Data
                If m_JokenFK03Mit.IsNeedBdJoin Then
                    ' The detail join yields one copy of a header per matching detail line; the
                    ' SELECT DISTINCT above collapses these copies back to one row per header.
                    sbSql.AppendLine(" INNER JOIN " & strTblBd & " AS BD ON ")
                    sbSql.AppendLine("   BD.MDATA_NO = HD.MDATA_NO AND ")
                    ' In the log tables, detail rows must also match the header's MNT_YMD, so that
                    ' each header snapshot pairs only with its own detail snapshot.
                    If intKi <> 0 Then sbSql.AppendLine(" BD.MNT_YMD = HD.MNT_YMD AND ")
                    sbSql.AppendLine("   BD.KAISYA_CD = '" & gstrKaiCd & "'")
                End If
                '   表示項目確定のためのジョイン
                '   LEFT JOIN Torihikisaki
                sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine("   TK.TOKSK_CD = HD.TOKSK_CD AND ")
                sbSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                '   LEFT JOIN Tanto
                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sbSql.AppendLine("   TN1.TAN_CD = HD.TAN_CD AND ")
                sbSql.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "' ")

                '   LEFT JOIN Jigyousyo
                sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sbSql.AppendLine("   JG.JIGYOU_CD = HD.JIGYOU_CD AND ")
                sbSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                '   LEFT JOIN Nyuuryokusya
                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sbSql.AppendLine("   TN2.TAN_CD = HD.INPMAN AND ")
                sbSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")

                '   WHERE
                sbSql.AppendLine("WHERE ")
                ' The log branch returns only rows flagged Delete. The enum is concatenated as its
                ' numeric value.
                If intKi <> 0 Then sbSql.AppendLine(" HD.LOG_FL = " & genmLogKbn.Delete & " AND ")
                If m_JokenFK03Mit.IsNeedBdJoin Then
                    ' Detail rows with these DENKU_CD values are excluded whenever the detail join
                    ' is active.
                    sbSql.AppendLine(" BD.DENKU_CD NOT IN ('961', '971', '981') AND ")
                End If
                '       MDATA_NO_from
                If m_JokenFK03Mit.MDATA_NO_from.Trim().Trim <> "" Then
                    ' Val turns the text into a number that is embedded unquoted; for example
                    ' "120" gives 120, "12a" gives 12 and "abc" gives 0.
                    sbSql.AppendLine(" HD.MDATA_NO >= " & Val(m_JokenFK03Mit.MDATA_NO_from.Trim()) & " AND ")
                End If
                '       MDATA_NO_to
                If m_JokenFK03Mit.MDATA_NO_to.Trim() <> "" Then
                    sbSql.AppendLine(" HD.MDATA_NO <= " & Val(m_JokenFK03Mit.MDATA_NO_to.Trim()) & " AND ")
                End If
                '       MIT_NO_from
                If m_JokenFK03Mit.MIT_NO_from.Trim() <> "" Then
                    ' PadLeft(9) right-aligns the input, so "123" is compared as six spaces plus
                    ' "123"; unpadded, the string "123" would sort before "45".
                    sbSql.AppendLine(" HD.MIT_NO >= '" & m_JokenFK03Mit.MIT_NO_from.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If
                '       MIT_NO_to
                If m_JokenFK03Mit.MIT_NO_to.Trim() <> "" Then
                    ' Blank numbers padded with spaces sort below any padded upper bound, so they
                    ' are explicitly excluded when an upper bound is given.
                    sbSql.AppendLine(" LTRIM(HD.MIT_NO) <> '' AND " & vbCrLf & " HD.MIT_NO <= '" & m_JokenFK03Mit.MIT_NO_to.Trim().PadLeft(9).Replace("'", "''") & "' AND ")
                End If
                '       DEN_YMD_from
                If m_JokenFK03Mit.DEN_YMD_from.Trim() <> "" Then
                    sbSql.AppendLine(" HD.DEN_YMD >= '" & m_JokenFK03Mit.DEN_YMD_from.Trim().Replace("'", "''") & "' AND ")
                End If
                '       DEN_YMD_to
                If m_JokenFK03Mit.DEN_YMD_to.Trim() <> "" Then
                    sbSql.AppendLine(" HD.DEN_YMD <= '" & m_JokenFK03Mit.DEN_YMD_to.Trim().Replace("'", "''") & "' AND ")
                End If
                '       TOKSK_CD
                If m_JokenFK03Mit.TOKSK_CD.Trim() <> "" Then
                    sbSql.AppendLine(" HD.TOKSK_CD = '" & m_JokenFK03Mit.TOKSK_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       TOKSK_NM_like
                If m_JokenFK03Mit.TOKSK_NM_like.Trim() <> "" Then
                    ' LOWER on both sides makes the match case-insensitive, and the term may
                    ' appear anywhere in either name column.
                    sbSql.AppendLine(" (LOWER(HD.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.TOKSK_NM_like), False) & "%') " _
                                     & " OR LOWER(HD.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.TOKSK_NM_like), False) & "%')) AND ")
                End If
                '       MIT_STATE
                If m_JokenFK03Mit.MIT_STATE_kari = False OrElse m_JokenFK03Mit.MIT_STATE_mit = False OrElse m_JokenFK03Mit.MIT_STATE_sit = False Then
                    ' Runs only when at least one state is deselected; the IN list holds the
                    ' numeric enum values of the states still checked, joined with ", ".
                    Dim strWhere As String = ""
                    If m_JokenFK03Mit.MIT_STATE_kari Then
                        If strWhere <> "" Then strWhere &= ", "
                        strWhere &= genmMitState.KariMitumori
                    End If
                    If m_JokenFK03Mit.MIT_STATE_mit Then
                        If strWhere <> "" Then strWhere &= ", "
                        strWhere &= genmMitState.Mitumori
                    End If
                    If m_JokenFK03Mit.MIT_STATE_sit Then
                        If strWhere <> "" Then strWhere &= ", "
                        strWhere &= genmMitState.Sittyu
                    End If
                    sbSql.AppendLine(" HD.MIT_STATE IN (" & strWhere & ") AND ")
                End If
                '       JYU_RELAY_FL
                If m_JokenFK03Mit.JYU_RELAY_FL_off <> m_JokenFK03Mit.JYU_RELAY_FL_on Then
                    ' A filter is added only when exactly one flag is on; both on or both off
                    ' leave the relay flag unfiltered.
                    If m_JokenFK03Mit.JYU_RELAY_FL_off Then
                        sbSql.AppendLine(" HD.JYU_RELAY_FL = " & genmJyuRelayFl.Nasi & " AND ")
                    ElseIf m_JokenFK03Mit.JYU_RELAY_FL_on Then
                        sbSql.AppendLine(" HD.JYU_RELAY_FL = " & genmJyuRelayFl.Ari & " AND ")
                    End If
                End If

                If m_JokenFK03Mit.NOUNYU_CD.Trim() <> "" Then
                    sbSql.AppendLine(" HD.NOUNYU_CD = '" & m_JokenFK03Mit.NOUNYU_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       GOTANTOU_like
                If m_JokenFK03Mit.GOTANTOU_like.Trim() <> "" Then
                    sbSql.AppendLine(" (LOWER(HD.GOTANTOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.GOTANTOU_like), False) & "%')) AND ")
                End If
                '       LastChgYmd_from
                If m_JokenFK03Mit.LastChgYmd_from.Trim() <> "" Then
                    ' Appending 00:00:00 makes the bound start at midnight of the given day, so
                    ' every change on that day is included.
                    sbSql.AppendLine(" HD.CHG_YMD >= '" & Com06_DayFmt(m_JokenFK03Mit.LastChgYmd_from.Trim()) & " 00:00:00' AND ")
                End If

                '       JIGYOU_CD
                If m_JokenFK03Mit.JIGYOU_CD.Trim() <> "" Then
                    sbSql.AppendLine(" HD.JIGYOU_CD = '" & m_JokenFK03Mit.JIGYOU_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       BUKA_CD
                If m_JokenFK03Mit.BUKA_CD.Trim() <> "" Then
                    sbSql.AppendLine(" HD.BUKA_CD = '" & m_JokenFK03Mit.BUKA_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       TAN_CD
                If m_JokenFK03Mit.TAN_CD.Trim() <> "" Then
                    sbSql.AppendLine(" HD.TAN_CD = '" & m_JokenFK03Mit.TAN_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       TEKI_NM_like
                If m_JokenFK03Mit.TEKI_NM_like.Trim() <> "" Then
                    sbSql.AppendLine(" (LOWER(HD.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.TEKI_NM_like), False) & "%') " _
                                     & "OR LOWER(HD.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.TEKI_NM_like), False) & "%')) AND ")
                End If
                '       HIN_CD
                If m_JokenFK03Mit.HIN_CD.Trim() <> "" Then
                    ' This BD reference is valid only because IsNeedBdJoin returned True for a
                    ' non-empty HIN_CD and added the join.
                    sbSql.AppendLine(" BD.HIN_CD = '" & m_JokenFK03Mit.HIN_CD.Trim().Replace("'", "''") & "' AND ")
                End If
                '       KENMEI_like
                If m_JokenFK03Mit.KENMEI_like.Trim() <> "" Then
                    sbSql.AppendLine(" (LOWER(HD.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.KENMEI_like), False) & "%')) AND ")
                End If
                '       HIN_NM1_like
                If m_JokenFK03Mit.HIN_NM1_like.Trim() <> "" Then
                    ' That character is turned into a normal space before splitting, so for
                    ' example "bolt m6" yields two tokens; each token adds its own clause, and all
                    ' clauses must hold.
                    Dim toks As String() = Trim(m_JokenFK03Mit.HIN_NM1_like.Replace(Chr(-32448), " "c)).Split(CChar(" "))
                    For Each t As String In toks
                        If Trim(t) <> "" Then
                            ' Each token may match in either HIN_NM1 or KIKAKU; the Japanese_CI_AI
                            ' collation makes the LIKE case- and accent-insensitive.
                            sbSql.AppendLine(" ((LOWER(BD.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(t), False) & "%') COLLATE Japanese_CI_AI )  OR " _
                                             & "(LOWER(BD.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(Trim(t), False) & "%') COLLATE Japanese_CI_AI )) AND ")

                        End If
                    Next
                End If
                '       BIKOU_like
                If m_JokenFK03Mit.BIKOU_like.Trim <> "" Then
                    sbSql.AppendLine(" (LOWER(BD.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.BIKOU_like), False) & "%')" _
                                     & " OR LOWER(BD.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFK03Mit.BIKOU_like), False) & "%')) AND ")
                End If
                '       TOTAL_KIN_from
                If m_JokenFK03Mit.TOTAL_KIN_from.Trim() <> "" Then
                    ' Commas are removed first because Val stops at a comma: Val("1,200") gives 1,
                    ' while Val("1200") gives 1200.
                    sbSql.AppendLine(" HD.TOTAL_KIN >= " & Val(m_JokenFK03Mit.TOTAL_KIN_from.Replace(",", "")) & "  AND ")
                End If
                '       TOTAL_KIN_to
                If m_JokenFK03Mit.TOTAL_KIN_to.Trim() <> "" Then
                    sbSql.AppendLine(" HD.TOTAL_KIN <= " & Val(m_JokenFK03Mit.TOTAL_KIN_to.Replace(",", "")) & "  AND ")
                End If
                '       MARK_on MARK_off
                If m_JokenFK03Mit.MARK_on = False OrElse m_JokenFK03Mit.MARK_off = False Then
                    ' With both flags False neither branch runs, so no mark filter is applied,
                    ' just as when both are True.
                    If m_JokenFK03Mit.MARK_on Then   'チェックマーク
                        sbSql.AppendLine(" BD.CHECK_MK = 1 AND ")
                    ElseIf m_JokenFK03Mit.MARK_off Then   'チェックマーク
                        sbSql.AppendLine(" BD.CHECK_MK = 0 AND ")
                    End If

                End If
                '       INPMAN
                If m_JokenFK03Mit.INPMAN.Trim() <> "" Then
                    sbSql.AppendLine(" HD.INPMAN = '" & m_JokenFK03Mit.INPMAN.Trim().Replace("'", "''") & "' AND ")
                End If

                ' Every earlier condition ends in AND, and this company condition is the only one
                ' without it, so it must stay last to close the WHERE chain.
                sbSql.AppendLine(" HD.KAISYA_CD = '" & gstrKaiCd & "' ")

                sbSql.AppendLine(" ) AS HIT ")
                sbSql.AppendLine(")" & " AS HIT2 ")
                ' Each UNION member gets its own ORDER BY only when TOP is used, because SQL
                ' Server rejects ORDER BY in a derived table without TOP; each branch thus keeps
                ' its first N rows in the requested order before the union.
                If (m_JokenFK03Mit.topN AndAlso m_JokenFK03Mit.LogData_Include) Then
                    sbSql.AppendLine("ORDER BY ")
                    If m_JokenFK03Mit.SortField = genmFK03MitSort.DEN_YMD Then
                        If m_JokenFK03Mit.SortAsc = False Then
                            sbSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
                        End If
                    ElseIf m_JokenFK03Mit.SortField = genmFK03MitSort.CHG_YMD Then
                        If m_JokenFK03Mit.SortAsc = False Then
                            sbSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.MDATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.MDATA_NO ASC ")
                        End If
                    Else
                        ' Every sort ends with MDATA_NO, so rows with equal dates or numbers still
                        ' come back in a fixed order.
                        If m_JokenFK03Mit.SortAsc = False Then
                            sbSql.AppendLine(" HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
                        End If
                    End If
                End If
                If intKi = 0 Then
                    strSqlHontai = sbSql.ToString()
                Else
                    strSqlRireki = sbSql.ToString()
                End If
            Next
            ' Both branch queries have the same column list, which UNION ALL needs; the outer TOP
            ' trims the combined rows back to N after sorting.
            If m_JokenFK03Mit.LogData_Include Then
                sbSql.Length = 0
                sbSql.AppendLine("SELECT " & If(m_JokenFK03Mit.topN, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))
                sbSql.AppendLine(" HDA.* ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" (")
                sbSql.AppendLine("(" & strSqlHontai & ")")
                sbSql.AppendLine(" UNION ALL ")
                sbSql.AppendLine("(" & strSqlRireki & ")")
                sbSql.AppendLine(" ) AS HDA ")
                sbSql.AppendLine("ORDER BY ")
                If m_JokenFK03Mit.SortField = genmFK03MitSort.DEN_YMD Then
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HDA.DEN_YMD DESC, HDA.MIT_NO DESC, HDA.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HDA.DEN_YMD ASC, HDA.MIT_NO ASC, HDA.MDATA_NO ASC ")
                    End If
                ElseIf m_JokenFK03Mit.SortField = genmFK03MitSort.CHG_YMD Then
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HDA.CHG_YMD DESC, HDA.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HDA.CHG_YMD ASC, HDA.MDATA_NO ASC ")
                    End If
                Else
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HDA.MIT_NO DESC, HDA.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HDA.MIT_NO ASC, HDA.MDATA_NO ASC ")
                    End If
                End If
            Else
                ' Without log data only the current-table query is used, and the ORDER BY is added
                ' to its outermost HIT2 level.
                sbSql.Length = 0
                sbSql.AppendLine(strSqlHontai)
                sbSql.AppendLine("ORDER BY ")
                If m_JokenFK03Mit.SortField = genmFK03MitSort.DEN_YMD Then
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
                    End If
                ElseIf m_JokenFK03Mit.SortField = genmFK03MitSort.CHG_YMD Then
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.MDATA_NO ASC ")
                    End If
                Else
                    If m_JokenFK03Mit.SortAsc = False Then
                        sbSql.AppendLine(" HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
                    Else
                        sbSql.AppendLine(" HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
                    End If
                End If
            End If
            ' PO_Sql is set only here, so on an exception it stays as the empty string assigned at
            ' the start.
            PO_Sql = sbSql.ToString()
            intRtn = 0
        Catch ex As Exception
            Dim MyStackTrace As StackTrace = New StackTrace
            Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        MyStackFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        MyStackFrame.GetMethod.Name
        End Try
        Return intRtn
    End Function
#End Region
#Region "参照ロジック データ read時構造体にセット"

    '   見積見出情報
    Public Structure gtypFK03Mit
        ''' <summary>
        ''' Holds one header row as filled by SetToStruct; each field matches a column selected by
        ''' MakeSqlRead_FK03Mit.
        ''' </summary>
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public DEN_YMD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public KENMEI As String
        Public NOUNYU_NM1 As String
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public MIT_STATE As FKDef.genmMitState
        Public JYU_RELAY_FL As FKDef.genmJyuRelayFl
        Public MEMO As String
        Public LOG_FL As FKDef.genmLogKbn
        Public TAN_RM As String
        Public Sub Initialize()
            MDATA_NO = 0
            MIT_NO = ""
            DEN_YMD = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KENMEI = ""
            NOUNYU_NM1 = ""
            MIT_STATE = FKDef.genmMitState.Mitumori
            JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
            MEMO = ""
            ' 0 is the same tag that the SQL gives rows read from the current tables.
            LOG_FL = CType(0, FKDef.genmLogKbn)
            TAN_RM = ""
        End Sub
    End Structure

    '----------------------------------------------------------------------
    '機能：データ read時構造体にセット
    '
    '引数：  PI_dr : [In] 見出データセット
    '        PO_Struct : [Out] 読み込む構造体（見出情報）
    '
    '戻値：
    '
    '備考：
    '----------------------------------------------------------------------
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Mit)
        '   初期化
        PO_Struct.Initialize()
        ' Every column is converted without a DBNull check, and each name read here must be one of
        ' the selected columns, or the lookup throws; GetDenpyoLstWithLog catches that and returns
        ' an error.
        PO_Struct.MDATA_NO = CInt(PI_dr("MDATA_NO"))
        ' Trimming removes the left padding used by the SQL range comparisons, so MIT_NO holds the
        ' bare number.
        PO_Struct.MIT_NO = CStr(PI_dr("MIT_NO")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.MIT_STATE = CType(CInt(PI_dr("MIT_STATE")), FKDef.genmMitState)
        PO_Struct.JYU_RELAY_FL = CType(CInt(PI_dr("JYU_RELAY_FL")), FKDef.genmJyuRelayFl)
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
    End Sub
#End Region

#Region "参照ロジック 状態モード"
    Public Enum genmFK03InitialCond_JyuRelayFl
        ''' <summary>
        ''' Any = -1 stands for no relay-flag condition, next to Nasi = 0 and Ari = 1.
        ''' </summary>
        Nasi = 0
        Ari
        Any = -1
    End Enum
    Public Enum genmFK03MitInitialCond_LogData
        ''' <summary>
        ''' Values are OutOfUse = 0, Include = 1 and Declude = 2, with OutOfUse the default in
        ''' ShowSansyo.
        ''' </summary>
        OutOfUse
        Include
        Declude
    End Enum
    Public Enum genmFK03MitStateBit
        ''' <summary>
        ''' Bit flags: Any = 7 is Kari, Mit and Sit combined (1 Or 2 Or 4), and Lock = 128 uses a
        ''' separate bit.
        ''' </summary>
        Kari = 1
        Mit = 2
        Sit = 4
        Any = 7
        Lock = 128
    End Enum
    Public Structure gtypFK03MitInitialCond
        ''' <summary>
        ''' Declared as Integer, so it can hold any OR-combination of genmFK03MitStateBit, for
        ''' example Kari Or Sit = 5.
        ''' </summary>
        Public Default_MitState As Integer
        Public Default_JyuRelayFl As genmFK03InitialCond_JyuRelayFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03MitInitialCond_LogData
    End Structure
#End Region
End Module
