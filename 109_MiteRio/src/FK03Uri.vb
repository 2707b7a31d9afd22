' Builds and runs sales-slip searches and drives a modal lookup form over their results.
' ShowSansyo creates the lookup form once, keeps it in a module variable, shows it modally, and
' hands back the rows the form left in the shared return structure. EndSansyo closes and discards
' that form. MakeSqlRead_FK03Uri turns the module-level condition structure into a query over the
' current header and body tables and, optionally, their log tables joined by UNION ALL.
' SetToStruct maps each result row into a result structure, and GetDenpyoLstWithLog chains those
' steps for one slip number. The selected columns come from the colIdx_FK03Uri member names, so
' that enum, the query aliases and SetToStruct must stay in step.
Imports MiteRio.Interop.SpreadJ
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text

Public Module FK03Uri
    ''' <summary>
    ''' Used as the caption of every message box this module shows.
    ''' </summary>
    Const C_MODULE_NAME As String = "FK03Uri"

#Region "ModuleLevel変数"
    ''' <summary>
    ''' The form instance is kept here between ShowSansyo calls and reused, so it outlives a single
    ''' lookup until a failure or EndSansyo disposes it.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_URI
    ''' <summary>
    ''' Shared between ShowSansyo and the form: ShowSansyo resets it before each display and reads
    ''' IsSelected and SelLst back afterwards.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03UriInfo
    ''' <summary>
    ''' The search conditions MakeSqlRead_FK03Uri reads; GetDenpyoLstWithLog overwrites them, so any
    ''' conditions stored here earlier are lost after that call.
    ''' </summary>
    Public m_JokenFk03Uri As gtypFK03Uri_Joken
#End Region

#Region "返送値情報用の構造体"
    ''' <summary>"売上参照（FK03）が呼び出し元に対して返送する情報</summary>
    Public Structure gtypFK03UriInfo
        ''' <summary>
        ''' Holds the rows picked in the form; ShowSansyo gives this same list object to its caller
        ''' rather than a copy.
        ''' </summary>
        Dim SelLst As List(Of gtypFK03Uri)
        Dim IsSelected As Boolean     '選択ボタンが押下されてフォームを閉じた時にTrueが設定される（外部から設定時）
        Dim LetFormClose As Boolean   'モジュールレベル関数EndSansyoによりフォームを閉じる時、Trueが設定される（外部から設定）
        ''' <summary>初期化メソッド</summary>
        Sub Initialize()
            ' A fresh list is created on every reset, so a list already handed to an earlier
            ' caller is not emptied by a later lookup.
            SelLst = New List(Of gtypFK03Uri)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
#End Region

#Region "gtypFK03Uri構造体の内容をFPのヘッダ、データ行に設定する場合の列順"
    '**********************************************************************************
    '**********************************************************************************
    Enum colIdx_FK03Uri
        ''' <summary>
        ''' MakeSqlRead_FK03Uri reads these names at run time: members starting with D11_ become
        ''' header columns with the prefix removed (D11_CHG_YMD is selected as UH.CHG_YMD), while
        ''' LOG_FL, TAN_RM and INPMAN_RM are built separately, so renaming or reordering changes the
        ''' query.
        ''' </summary>
        LOG_FL
        D11_DEN_NO
        D11_JYU_NO
        D11_DEN_YMD
        D11_KEIJO_FL
        D11_KENMEI
        D11_TOKSK_CD
        D11_TOKSK_NM1
        D11_NOUNYU_NM1
        TAN_RM
        D11_TEKI_NM1
        D11_SIME_YMD
        D11_LINE_CNT
        D11_TOTAL_KIN
        INPMAN_RM
        D11_CHG_YMD
        ''' <summary>
        ''' Its value is 16, the count of members above it; it and ListEnd are skipped when building
        ''' the column list, and the members after it are still selected as query columns.
        ''' </summary>
        ColCnt
        D11_DATA_NO
        D11_TOKSK_NM2
        D11_GENKAKE_FL
        D11_TAX_PROC_FL
        D11_JDATA_NO
        D11_MEMO
        D11_TUKA_CD
        D11_SHIP_VIA
        D11_VESSEL_NAME
        D11_MNT_YMD
        ListEnd
    End Enum
#End Region
#Region "呼び出しもとフォーム側による、検索条件及びソート順の初期条件"
    '**********************************************************************************
    Enum genmFK03InitialCond_KeijoFl
        ''' <summary>
        ''' Passed through gtypFK03UriInitialCond.Default_KeijoFl to the form; Any is ShowSansyo's
        ''' default.
        ''' </summary>
        Mi = 0
        Sumi = 1
        Any = -1
    End Enum
    Enum genmFK03UriInitialCond_LogData
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum
    Enum genmFK03UriSort
        ''' <summary>
        ''' DEN_NO is the default set by Initialize and is also the Case Else in every ORDER BY
        ''' builder, so any unmatched value sorts by slip number.
        ''' </summary>
        DEN_YMD
        CHG_YMD
        DEN_NO
    End Enum
    Public Structure gtypFK03UriInitialCond
        ''' <summary>
        ''' Built only by ShowSansyo and passed to the form constructor, so it takes effect only
        ''' when a new form instance is created.
        ''' </summary>
        Dim Default_KeijoFl As genmFK03InitialCond_KeijoFl
        Dim CanMultiSelect As Boolean
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_LogData As genmFK03UriInitialCond_LogData
    End Structure
    '**********************************************************************************
#End Region
#Region "呼び出し元フォーム側が選択済みであればそれを初期選択状態にする為の構造体"
    ''' <summary>売上参照、検索条件設定との引き渡し構造体</summary>
    Public Structure gtypFK03Uri_Joken
        ''' <summary>
        ''' Text fields hold raw user input; each filter is applied only when its trimmed text is
        ''' non-empty, and _from/_to pairs become inclusive bounds.
        ''' </summary>
        Dim DATA_NO_from As String
        Dim DATA_NO_to As String
        Dim DEN_NO_from As String
        Dim DEN_NO_to As String
        Dim DEN_YMD_from As String
        Dim DEN_YMD_to As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM_like As String
        Dim APPROVAL_FL_Save As Boolean
        Dim APPROVAL_FL_Request As Boolean
        Dim APPROVAL_FL_Back As Boolean
        Dim APPROVAL_FL_ApproveEnd As Boolean
        ''' <summary>
        ''' With both flags set, as after Initialize, no posting filter is added; only one set
        ''' limits rows to that state.
        ''' </summary>
        Dim KEIJO_on As Boolean
        Dim KEIJO_off As Boolean
        Dim LastChgYmd_from As String
        Dim HAIFU_SUMI_FL As Boolean
        '■フッター条件部
        Dim NOUNYU_CD As String
        Dim GOTANTOU_like As String
        Dim JIGYOU_CD As String
        Dim BUKA_CD As String
        Dim TAN_CD As String
        Dim TEKI_NM_like As String
        Dim TOKSK_TNO As String
        Dim KENMEI_like As String
        ''' <summary>
        ''' Commas are removed before these amounts are parsed, so input such as "1,000" becomes
        ''' 1000.
        ''' </summary>
        Dim TOTAL_KIN_from As String
        Dim TOTAL_KIN_to As String
        Dim INPMAN As String
        Dim JYU_NO_from As String
        Dim JYU_NO_to As String
        Dim HIN_CD As String
        Dim HIN_NM1_like As String
        Dim BIKOU_like As String
        Dim LOT_NO As String
        Dim LOT_RENBAN As String
        ''' <summary>
        ''' Works like the KEIJO pair: both set means no check-mark filter, and only one set
        ''' restricts the body lines.
        ''' </summary>
        Dim MARK_on As Boolean
        Dim MARK_off As Boolean
        ''' <summary>
        ''' When set, each query part and the combined query are limited to FK01.gunyDEN_SEARCH_TOP
        ''' rows.
        ''' </summary>
        Dim topN As Boolean
        ''' <summary>
        ''' When set, the log tables are searched too and combined with the current rows by UNION
        ''' ALL.
        ''' </summary>
        Dim LogData_Include As Boolean
        Dim SortField As genmFK03UriSort
        Dim SortAsc As Boolean
        Sub Initialize()
            ' After this every text filter is empty and every paired flag is on, so
            ' MakeSqlRead_FK03Uri would return all rows for the company, limited by topN and
            ' sorted ascending by slip number.
            DATA_NO_from = ""
            DATA_NO_to = ""
            DEN_NO_from = ""
            DEN_NO_to = ""
            JYU_NO_from = ""
            JYU_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            TOKSK_CD = ""
            TOKSK_NM_like = ""
            APPROVAL_FL_Save = True
            APPROVAL_FL_Request = True
            APPROVAL_FL_Back = True
            APPROVAL_FL_ApproveEnd = True
            KEIJO_on = True
            KEIJO_off = True
            LastChgYmd_from = ""
            HAIFU_SUMI_FL = False
            '■フッター条件部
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
            HIN_CD = ""
            HIN_NM1_like = ""
            BIKOU_like = ""
            LOT_NO = ""
            LOT_RENBAN = ""
            MARK_on = True
            MARK_off = True
            topN = True
            LogData_Include = False
            '-----------------------------------------------------
            SortField = genmFK03UriSort.DEN_NO
            SortAsc = True
        End Sub
        Function IsNeedBdJoin() As Boolean
            ' True when any condition needs body-line columns; every UB filter in
            ' MakeSqlRead_FK03Uri is listed here, so the body join is present whenever UB is
            ' referenced. MARK_on <> MARK_off is true only when exactly one of the two is set.
            Return (JYU_NO_from.Trim <> "" OrElse JYU_NO_to.Trim <> "" OrElse
                    HIN_CD.Trim <> "" OrElse HIN_NM1_like.Trim <> "" OrElse BIKOU_like.Trim <> "" OrElse LOT_NO.Trim <> "" OrElse LOT_RENBAN.Trim <> "" OrElse MARK_on <> MARK_off)
        End Function
    End Structure
#End Region
#Region "検索結果行分の構造体"
    Public Structure gtypFK03Uri
        ''' <summary>
        ''' One search result row, filled by SetToStruct from a row of the MakeSqlRead_FK03Uri
        ''' query.
        ''' </summary>
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim DEN_YMD As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim KEIJO_FL As FKDef.genmKeijoFl
        Dim KENMEI As String
        Dim NOUNYU_NM1 As String
        Dim MEMO As String
        Dim TUKA_CD As String
        Dim SHIP_VIA As String
        Dim VESSEL_NAME As String
        Dim LOG_FL As FKDef.genmLogKbn
        Sub Initialize()
            ' Defaults for fields not overwritten later; SetToStruct calls this before reading
            ' each row.
            DATA_NO = 0
            DEN_NO = 0
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            JDATA_NO = 0
            JYU_NO = ""
            DEN_YMD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KEIJO_FL = FKDef.genmKeijoFl.Mi
            KENMEI = ""
            NOUNYU_NM1 = ""
            MEMO = ""
            TUKA_CD = ""
            SHIP_VIA = ""
            VESSEL_NAME = ""
            LOG_FL = FKDef.genmLogKbn.Cur
        End Sub
    End Structure
#End Region

    ''' <summary>"売上参照（FK03）処理を開始する時に次のメソッドをコールする事で発生するイベント</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As System.Windows.Forms.Form,
                                ByRef PO_SelLst As List(Of gtypFK03Uri),
                                Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any,
                                Optional ByVal PI_CanMultiSelect As Boolean = False,
                                Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False,
                                Optional ByVal PI_InitialCond_LogData As genmFK03UriInitialCond_LogData = genmFK03UriInitialCond_LogData.OutOfUse) As Integer
        Dim wkMsg As String = ""
        ' Results: 0 when the form closed with a selection, 100 when it closed without one, -255
        ' on an exception or an Abort from a newly built form.
        Dim wkRtn As Integer = -255
        '----------------------------
        Try
            wkMsg = ""
            ' The caller's list must exist; a Nothing list raises here, is reported in the message
            ' box and returns -255.
            PO_SelLst.Clear()
            '----------------------------
            m_SansyoInfo.Initialize()
            ' The optional arguments are used only when no cached form exists; while an earlier
            ' instance is kept, different initial conditions passed here are ignored.
            If m_SansyoForm Is Nothing Then
                Dim wkInitialCond As gtypFK03UriInitialCond
                wkInitialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
                wkInitialCond.CanMultiSelect = PI_CanMultiSelect
                wkInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                wkInitialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_URI(wkInitialCond)
                ' When the newly built form reports Abort, Exit Try leaves wkRtn at -255, so the
                ' Finally block disposes the form and clears the cache.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            ' Only forms that were enabled before the dialog are re-enabled, so a form already
            ' disabled beforehand stays disabled.
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)
            If m_SansyoInfo.IsSelected = True Then
                ' Because PO_SelLst is ByRef, the caller's variable now refers to the module's
                ' selection list itself.
                PO_SelLst = m_SansyoInfo.SelLst
                wkRtn = 0
            Else
                wkRtn = 100
            End If
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this module and ShowSansyo rather than
            ' the code that threw.
            Dim wkST As New StackTrace(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & wkST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & wkST.GetFrame(0).GetMethod.Name
        Finally
            ' Only the failure path disposes the form; after a selection or cancel it stays
            ' cached, hidden, for the next call.
            If wkRtn < 0 Then
                ' 処理戻り値がマイナスの場合にのみここまで来る
                ' この段階でフォームインスタンスが残っている場合は削除
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            ' A message is shown only for exceptions; the Abort path returns -255 without one.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_MODULE_NAME,
                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn
    End Function
    Public Sub EndSansyo()
        Try
            ' LetFormClose is set before Close because closing events run inside Close, where the
            ' form can see that the module is closing it. Any error is swallowed, and the next
            ' ShowSansyo builds a new form with fresh initial conditions.
            If Not m_SansyoForm Is Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of gtypFK03Uri), ByRef PO_ErrMsg As String) As Integer
        ' Results: 0 on success, 15 when ExecuteAdapter returns Inv (PO_ErrMsg stays empty then),
        ' -255 with a message on other failures.
        Dim wkRtn As Integer = -255
        Dim wkEx As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim wkData As gtypFK03Uri = Nothing
        '----------------------------
        Try
            PO_ErrMsg = ""
            ' The list is filled in place, so the caller must pass an existing list; it is emptied
            ' first, so on failure it may hold no rows.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()
            '----------------------------
            With m_JokenFk03Uri
                ' Starting from Initialize clears every other filter, leaving only the slip-number
                ' range, so the query matches that single slip number.
                .Initialize()
                ' The Integer converts to text, e.g. 1234 becomes "1234", which ToSqlNumber later
                ' turns back into a number for both bounds.
                .DEN_NO_from = PI_DenNo
                .DEN_NO_to = PI_DenNo
                ' Log rows are included and no TOP limit is applied, so every current and logged
                ' version of the slip is returned, sorted by the default DEN_NO then DATA_NO
                ' ascending.
                .LogData_Include = True
                .topN = False
            End With
            '----------------------------
            strSQL = ""
            ' The query is built from the module-level conditions set just above, so the With
            ' block must run first.
            If MakeSqlRead_FK03Uri(strSQL, PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            ds = New DataSet
            wkEx = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If wkEx <> Com01Def.Com01Err.Ok Then
                If wkEx = Com01Def.Com01Err.Inv Then
                    wkRtn = 15
                Else
                    PO_ErrMsg = "売上データ、売上履歴データの読み込みに失敗しました。"
                End If
                Exit Try
            End If
            With ds.Tables(0)
                Dim wkRowZ As DataRow = Nothing
                ' Rows arrive in the query's order; wkData is a structure, so Add stores a copy
                ' and reusing the same variable for the next row does not change earlier entries.
                For iRowZ As Integer = 0 To .Rows.Count - 1
                    wkRowZ = .Rows(iRowZ)
                    SetToStruct(wkRowZ, wkData)
                    PO_DataList.Add(wkData)
                Next
            End With
            '----------------------------
            wkRtn = 0
        Catch ex As Exception
            Dim wkST As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wkST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & wkST.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path, including failure.
                If ds IsNot Nothing Then
                    ds.Dispose() : ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return wkRtn
    End Function


    Public Function MakeSqlRead_FK03Uri(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim wkSql As New StringBuilder
        Dim wkRtn As Integer = -255
        Dim wkFormerDen As String = ""
        Dim wkLogDen As String = ""
        Dim wkSB As New StringBuilder
        '-------------------------------------------
        Try
            PO_Sql = ""
            PO_ErrMsg = ""
            '----------------------------------------------
            Dim wkFieldNmList As New List(Of String)
            ' The enum member names, in declaration order, become the selected header columns, so
            ' the enum and SetToStruct's column names must agree.
            Dim wkEnumNmAry() As String = [Enum].GetNames(GetType(colIdx_FK03Uri))
            For i As Integer = 0 To wkEnumNmAry.Length - 1
                Dim wkColNm As String = wkEnumNmAry(i)
                If wkColNm <> "ListEnd" AndAlso wkColNm <> "ColCnt" Then
                    wkFieldNmList.Add(wkColNm)
                End If
            Next
            '----------------------------------------------
            For iLogIdx As Integer = 0 To 1
                Dim wkTableD11_URI_HD As String = ""
                Dim wkTableD12_URI_BD As String = ""
                If iLogIdx = 0 Then
                    wkTableD11_URI_HD = "D11_URI_HD"
                    wkTableD12_URI_BD = "D12_URI_BD"
                Else
                    wkTableD11_URI_HD = "DR11_URI_HD_LOG"
                    wkTableD12_URI_BD = "DR12_URI_BD_LOG"
                    If m_JokenFk03Uri.LogData_Include Then
                        ' The current-table text was already saved in wkFormerDen at the end of
                        ' pass 0, so the builder is cleared before the log query is written.
                        wkSql.Length = 0
                    Else
                        ' Without log data only the current-table query is kept and the UNION
                        ' branch below is not used.
                        wkLogDen = ""
                        Exit For
                    End If
                End If
                If m_JokenFk03Uri.topN Then
                    wkSql.AppendLine("SELECT TOP " & FK01.gunyDEN_SEARCH_TOP & " HIT2.*,  ")   '---------------
                Else
                    wkSql.AppendLine("SELECT HIT2.*,  ")   '---------------
                End If
                ' This column completes the select list after the comma that ends the line above.
                wkSql.AppendLine("0 AS DUMMY ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine("(")
                wkSql.AppendLine("SELECT ")
                wkSql.AppendLine(" HIT.* ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" ( ")
                wkSql.AppendLine("SELECT DISTINCT ")
                For i As Integer = 0 To wkFieldNmList.Count - 1
                    ' Only D11_ names are selected here; the prefix is removed to get the column
                    ' name on both the current and log header tables.
                    Dim wkAliasNm As String = wkFieldNmList(i).Replace("D11_", "")
                    If wkFieldNmList(i).StartsWith("D11_") Then
                        wkSql.AppendLine(" UH." & wkAliasNm & ",")   '-----------------
                    End If
                Next
                ' Current rows get a constant 0 as LOG_FL, while log rows carry the table's own
                ' value, so SetToStruct can tell them apart.
                If iLogIdx = 0 Then
                    wkSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    wkSql.AppendLine(" UH.LOG_FL AS LOG_FL, ")
                End If
                ' ISNULL turns a missing person match into an empty name, so the joined name
                ' columns are never NULL.
                wkSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                wkSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" " & wkTableD11_URI_HD & " AS UH ")
                ' The body join repeats header rows once per matching line; SELECT DISTINCT above
                ' collapses them back to one row per header.
                If m_JokenFk03Uri.IsNeedBdJoin Then
                    wkSql.AppendLine(" INNER JOIN " & wkTableD12_URI_BD & " AS UB ON ")
                    wkSql.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
                    ' Log body lines also match on MNT_YMD, tying each logged body to its own
                    ' header version.
                    If iLogIdx <> 0 Then
                        wkSql.AppendLine(" UB.MNT_YMD = UH.MNT_YMD AND ")
                    End If
                    wkSql.AppendLine("   UB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                End If
                wkSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                wkSql.AppendLine("   TK.TOKSK_CD = UH.TOKSK_CD AND ")
                wkSql.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                wkSql.AppendLine("   TN1.TAN_CD = UH.TAN_CD AND ")
                wkSql.AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                wkSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                wkSql.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ")
                wkSql.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                wkSql.AppendLine("   TN2.TAN_CD = UH.INPMAN AND ")
                wkSql.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                ' Every condition below ends in AND, and the company-code condition at the end
                ' closes the chain, so it must stay last.
                wkSql.AppendLine("WHERE ")
                If iLogIdx <> 0 Then
                    wkSql.AppendLine(" UH.LOG_FL = 4 AND ")
                End If
                If m_JokenFk03Uri.IsNeedBdJoin Then
                    ' Body lines with these division codes are excluded, and only when the body
                    ' table is joined.
                    wkSql.AppendLine(" UB.DENKU_CD NOT IN ('961', '971', '981') AND ")
                End If
                ' ToSqlNumber turns non-numeric input into NULL, and a comparison with NULL is
                ' never true, so text such as "abc" returns no rows.
                If m_JokenFk03Uri.DEN_NO_from.Trim <> "" Then
                    wkSql.AppendLine(" UH.DEN_NO >= " & ToSqlNumber(m_JokenFk03Uri.DEN_NO_from.Trim) & " AND ") '■■■
                End If
                If m_JokenFk03Uri.DEN_NO_to.Trim <> "" Then
                    wkSql.AppendLine(" UH.DEN_NO <= " & ToSqlNumber(m_JokenFk03Uri.DEN_NO_to.Trim) & " AND ") '■■■
                End If
                If m_JokenFk03Uri.TOKSK_CD.Trim <> "" Then
                    wkSql.AppendLine(" UH.TOKSK_CD = '" & m_JokenFk03Uri.TOKSK_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.TOKSK_NM_like.Trim <> "" Then
                    ' The same keyword is searched in both name columns; LOWER on both sides makes
                    ' the match case-insensitive.
                    wkSql.AppendLine(" (LOWER(UH.TOKSK_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.TOKSK_NM_like), False) & "%')  OR LOWER(UH.TOKSK_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.TOKSK_NM_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Uri.JYU_NO_from.Trim <> "" Then
                    ' Padding to 9 characters lets a text comparison order numbers by size, e.g.
                    ' "123" becomes "      123" and sorts below "     1000".
                    wkSql.AppendLine(" UB.JYU_NO >= '" & Com06.Com06_ForSql(m_JokenFk03Uri.JYU_NO_from.Trim.PadLeft(9), False) & "' AND ") '20200720
                End If
                If m_JokenFk03Uri.JYU_NO_to.Trim <> "" Then
                    ' With an upper bound, blank order numbers would sort below any padded value
                    ' and pass the test, so they are removed first.
                    wkSql.AppendLine(" LTRIM(UB.JYU_NO) <> '' AND ") 'コンマ付き数値の比較が行えないため
                    wkSql.AppendLine(" UB.JYU_NO <= '" & Com06.Com06_ForSql(m_JokenFk03Uri.JYU_NO_to.Trim.PadLeft(9), False) & "' AND ") '20200720
                End If
                If m_JokenFk03Uri.DEN_YMD_from.Trim <> "" Then
                    wkSql.AppendLine(" UH.DEN_YMD >= '" & m_JokenFk03Uri.DEN_YMD_from.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.DEN_YMD_to.Trim <> "" Then
                    wkSql.AppendLine(" UH.DEN_YMD <= '" & m_JokenFk03Uri.DEN_YMD_to.Trim.Replace("'", "''") & "' AND ")
                End If
                ' Select Case True picks the first flag that is True; with both flags False no
                ' case matches and no posting filter is added.
                If (m_JokenFk03Uri.KEIJO_off = False OrElse m_JokenFk03Uri.KEIJO_on = False) Then
                    Select Case True
                        Case m_JokenFk03Uri.KEIJO_off
                            wkSql.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Mi & " AND ")
                        Case m_JokenFk03Uri.KEIJO_on
                            wkSql.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
                    End Select
                End If
                If m_JokenFk03Uri.NOUNYU_CD.Trim <> "" Then
                    wkSql.AppendLine(" UH.NOUNYU_CD = '" & m_JokenFk03Uri.NOUNYU_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.GOTANTOU_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(UH.GOTANTOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.GOTANTOU_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Uri.LastChgYmd_from.Trim <> "" Then
                    ' The formatted date gets a midnight time, so the bound covers the whole of
                    ' that day.
                    wkSql.AppendLine(" UH.CHG_YMD >= '" & Com06.Com06_DayFmt(m_JokenFk03Uri.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If
                ' When the flag is set, only rows whose column is 0 are kept; when it is clear,
                ' that column is not filtered.
                If m_JokenFk03Uri.HAIFU_SUMI_FL Then
                    wkSql.AppendLine(" UH.HAIFU_SUMI_FL = 0 AND ")
                End If
                If m_JokenFk03Uri.JIGYOU_CD.Trim <> "" Then
                    wkSql.AppendLine(" UH.JIGYOU_CD = '" & m_JokenFk03Uri.JIGYOU_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.BUKA_CD.Trim <> "" Then
                    wkSql.AppendLine(" UH.BUKA_CD = '" & m_JokenFk03Uri.BUKA_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.TAN_CD.Trim <> "" Then
                    wkSql.AppendLine(" UH.TAN_CD = '" & m_JokenFk03Uri.TAN_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.TEKI_NM_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(UH.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.TEKI_NM_like), False) & "%') OR LOWER(UH.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.TEKI_NM_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Uri.TOKSK_TNO.Trim <> "" Then
                    wkSql.AppendLine(" LOWER(UH.TOKSK_TNO) = LOWER( N'" & m_JokenFk03Uri.TOKSK_TNO.Trim.Replace("'", "''") & "') AND ")
                End If
                If m_JokenFk03Uri.HIN_CD.Trim <> "" Then
                    wkSql.AppendLine(" UB.HIN_CD = '" & m_JokenFk03Uri.HIN_CD.Trim.Replace("'", "''") & "' AND ")
                End If
                If m_JokenFk03Uri.KENMEI_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(UH.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(m_JokenFk03Uri.KENMEI_like.Trim, False) & "%')) AND ")
                End If
                If m_JokenFk03Uri.HIN_NM1_like.Trim <> "" Then
                    ' The replaced character and ordinary spaces split the input into keywords,
                    ' each getting its own AND clause, so every keyword must appear in the item
                    ' name or in KIKAKU.
                    For Each wkKey As String In Trim(m_JokenFk03Uri.HIN_NM1_like.Replace(Chr(-32448), " "c)).Split(" "c)
                        If Trim(wkKey) <> "" Then
                            ' The pattern carries a case- and accent-insensitive Japanese
                            ' collation on top of the LOWER calls.
                            wkSql.AppendLine(" ((LOWER(UB.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(wkKey), False) & "%') COLLATE Japanese_CI_AI ) " & _
                                              " OR (LOWER(UB.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(wkKey), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If
                If m_JokenFk03Uri.BIKOU_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(UB.BIKOU) LIKE LOWER ( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.BIKOU_like), False) & "%') OR LOWER(UB.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Uri.BIKOU_like), False) & "%')) AND ")
                End If
                If m_JokenFk03Uri.LOT_NO.Trim <> "" Then
                    wkSql.AppendLine(" UB.LOT_NO = '" & m_JokenFk03Uri.LOT_NO.Replace("'", "''") & "'  AND ")
                End If
                If m_JokenFk03Uri.LOT_RENBAN.Trim <> "" Then
                    ' LOT_RENBAN is compared as a number, so non-numeric input becomes NULL and
                    ' matches nothing.
                    wkSql.AppendLine(" UB.LOT_RENBAN = " & ToSqlNumber(m_JokenFk03Uri.LOT_RENBAN) & "  AND ")
                End If
                If m_JokenFk03Uri.TOTAL_KIN_from.Trim <> "" Then
                    wkSql.AppendLine(" UH.TOTAL_KIN >= " & ToSqlNumber(m_JokenFk03Uri.TOTAL_KIN_from.Replace(",", "")) & "  AND ")
                End If
                If m_JokenFk03Uri.TOTAL_KIN_to.Trim <> "" Then
                    wkSql.AppendLine(" UH.TOTAL_KIN <= " & ToSqlNumber(m_JokenFk03Uri.TOTAL_KIN_to.Replace(",", "")) & "  AND ")
                End If
                ' Same rule as the KEIJO pair; with exactly one flag set, IsNeedBdJoin is true, so
                ' UB is joined.
                If (m_JokenFk03Uri.MARK_on = False OrElse m_JokenFk03Uri.MARK_off = False) Then
                    Select Case True
                        Case m_JokenFk03Uri.MARK_on
                            wkSql.AppendLine(" UB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Uri.MARK_off
                            wkSql.AppendLine(" UB.CHECK_MK = 0 AND ")
                    End Select
                End If

                If m_JokenFk03Uri.INPMAN.Trim <> "" Then
                    wkSql.AppendLine(" UH.INPMAN = '" & m_JokenFk03Uri.INPMAN.Trim.Replace("'", "''") & "' AND ")
                End If
                ' Both current and log queries are limited to the logged-in company.
                wkSql.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                wkSql.AppendLine(" ) AS HIT ")
                wkSql.AppendLine(") AS HIT2 ")   '--------------------
                ' When each UNION part has its own TOP, this ORDER BY decides which rows each part
                ' keeps; without log data the outer ORDER BY below is appended instead.
                If m_JokenFk03Uri.topN AndAlso m_JokenFk03Uri.LogData_Include Then
                    wkSql.AppendLine("ORDER BY ")
                    Select Case m_JokenFk03Uri.SortField
                        Case genmFK03UriSort.DEN_YMD
                            If m_JokenFk03Uri.SortAsc = False Then
                                wkSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case genmFK03UriSort.CHG_YMD
                            If m_JokenFk03Uri.SortAsc = False Then
                                wkSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case Else
                            If m_JokenFk03Uri.SortAsc = False Then
                                wkSql.AppendLine(" HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                    End Select
                End If
                ' Each pass's text is saved before the next pass clears the builder.
                If iLogIdx = 0 Then
                    wkFormerDen = wkSql.ToString
                Else
                    wkLogDen = wkSql.ToString
                End If
            Next iLogIdx
            '----------------------------------------------
            If m_JokenFk03Uri.LogData_Include Then '			UNION
                wkSql.Length = 0
                wkSql.AppendLine("SELECT " & If(m_JokenFk03Uri.topN, "TOP " & FK01.gunyDEN_SEARCH_TOP & " ", ""))
                wkSql.AppendLine(" UHA.* ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" (")
                wkSql.AppendLine("(" & wkFormerDen & ")")
                wkSql.AppendLine(" UNION ALL ")
                wkSql.AppendLine("(" & wkLogDen & ")")
                wkSql.AppendLine(" ) AS UHA ")
                wkSql.AppendLine("ORDER BY ")

                Select Case m_JokenFk03Uri.SortField
                    Case genmFK03UriSort.DEN_YMD
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" UHA.DEN_YMD DESC, UHA.DEN_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" UHA.DEN_YMD ASC, UHA.DEN_NO ASC, UHA.DATA_NO ASC ")
                        End If
                    Case genmFK03UriSort.CHG_YMD
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" UHA.CHG_YMD DESC, UHA.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" UHA.CHG_YMD ASC, UHA.DATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" UHA.DEN_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" UHA.DEN_NO ASC, UHA.DATA_NO ASC ")
                        End If
                End Select
            Else
                ' Without log data the single current-table query gets its ORDER BY after its
                ' derived table, which also orders the rows its TOP returns.
                wkSql.Length = 0
                wkSql.AppendLine(wkFormerDen)
                wkSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Uri.SortField
                    Case genmFK03UriSort.DEN_YMD
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case genmFK03UriSort.CHG_YMD
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Uri.SortAsc = False Then
                            wkSql.AppendLine(" HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                End Select
            End If
            '----------------------------------------------
            PO_Sql = wkSql.ToString
            '----------------------------------------------
            wkRtn = 0
        Catch ex As Exception
            Dim wkST As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wkST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & wkST.GetFrame(0).GetMethod.Name
        Finally
        End Try
        Return wkRtn
    End Function
    ''' <summary>数値条件をSQLに埋め込める形に変換する（数値でなければNULL）</summary>
    Private Function ToSqlNumber(ByVal PI_Value As String) As String
        Dim wkNum As Decimal
        ' Parsing uses the current culture, while output uses invariant formatting, so the SQL
        ' always gets a period as decimal separator.
        If Decimal.TryParse(PI_Value, wkNum) Then
            Return wkNum.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' NULL makes any comparison it appears in false, so bad numeric input yields no rows
        ' rather than an error.
        Return "NULL"
    End Function
    ''' <summary>
    ''' Column names must match the aliases MakeSqlRead_FK03Uri produces. CStr on a DBNull throws,
    ''' so a NULL in any text column read here with CStr ends the caller's read with an error. Initialize runs
    ''' first, so fields not read here keep their defaults.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Uri)
        PO_Struct.Initialize()
        ' These assignments rely on implicit conversion from the column value; a NULL in a numeric
        ' or flag column would raise here.
        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.DEN_NO = PI_dr("DEN_NO")
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.JDATA_NO = PI_dr("JDATA_NO")
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr("KEIJO_FL"), FKDef.genmKeijoFl)
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        ' ToString turns DBNull into an empty string, so these three columns tolerate NULL where
        ' the CStr columns above do not.
        PO_Struct.TUKA_CD = PI_dr("TUKA_CD").ToString.Trim
        PO_Struct.SHIP_VIA = PI_dr("SHIP_VIA").ToString.Trim
        PO_Struct.VESSEL_NAME = PI_dr("VESSEL_NAME").ToString.Trim
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
    End Sub
End Module
