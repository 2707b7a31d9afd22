' Looks up purchase slips. It holds a reusable modal reference form, the module-wide search
' conditions and the SQL built from those conditions over the purchase header and detail tables,
' with the history tables optional. ShowSansyo creates the form only once, shows it modally and
' hands back m_SansyoInfo.SelLst when IsSelected is True; EndSansyo is what finally closes and
' disposes the form. MakeSqlRead_FK03Sir reads nothing but m_JokenFk03Sir, so that structure must
' be initialized and filled first. SetToStruct then maps each result row to a gtypFK03Sir by the
' column aliases that query produces. GetDenpyoLstWithLog chains these steps to fetch one slip
' number together with its history rows.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win

Public Module FK03Sir
    ''' <summary>
    ''' Used as the caption of the error message box in ShowSansyo.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Sir"

    '参照フォームのインスタンス
    Public m_SansyoForm As FRM_FK03_SIR

    '参照条件
#Region "参照フォームに渡す初期設定用の情報"
    ''' <summary>
    ''' Bit values for the initial slip-type setting: Any (3) is Normal Or Ex_ImportCost (1 Or 2),
    ''' and Lock (128) sits on a separate bit so it can be combined with either, e.g. 1 Or 128 =
    ''' 129. ShowSansyo defaults to Any.
    ''' </summary>
    Public Enum genmFK03SirDenTypeBit
        Normal = 1
        Ex_ImportCost = 2
        Any = 3
        Lock = 128
    End Enum

    ''' <summary>
    ''' Packs ShowSansyo's optional arguments into one value for the FRM_FK03_SIR constructor; it is
    ''' built only when the form does not yet exist.
    ''' </summary>
    Public Structure gtypFK03SirInitialCond
        Public Default_SirDenType As Integer
        Public Default_HaifuZumiJogai As Integer
        Public Default_KeijoFl As genmFK03InitialCond_KeijoFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03SirInitialCond_LogData
    End Structure

    ''' <summary>
    ''' Any is -1 rather than a combination of Mi and Sumi, so it cannot be produced by adding or
    ''' OR-ing those two values.
    ''' </summary>
    Public Enum genmFK03InitialCond_KeijoFl
        Mi = 0
        Sumi = 1
        Any = -1
    End Enum

    ''' <summary>
    ''' OutOfUse (0) is ShowSansyo's default for the history-data setting.
    ''' </summary>
    Public Enum genmFK03SirInitialCond_LogData
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    ''' <summary>
    ''' Separate bits (1, 128, 256), so Checked, Lock and Hide can be OR-ed together, e.g. Checked
    ''' Or Hide = 257; ShowSansyo passes 0, meaning none of them, by default.
    ''' </summary>
    Public Enum genmFK03HaifuZumiJogaiBit
        Checked = 1
        Lock = 128
        Hide = 256
    End Enum
#End Region '参照フォームに渡す初期設定用の情報

#Region "選択された情報"
    ''' <summary>
    ''' Result of the latest ShowSansyo call; ShowSansyo returns this list to the caller only when
    ''' IsSelected is True.
    ''' </summary>
    Public Structure gtypFK03SirInfo
        Public SelLst As List(Of gtypFK03Sir)
        Public IsSelected As Boolean
        ''' <summary>
        ''' Set to True only by EndSansyo, just before it calls Close on the form.
        ''' </summary>
        Public LetFormClose As Boolean

        Public Sub Initialize()
            ' A fresh list is assigned rather than the old one being emptied, so a list already
            ' handed to an earlier caller through PO_SelLst is not altered by the next search.
            SelLst = New List(Of gtypFK03Sir)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    ''' <summary>
    ''' Shared between ShowSansyo and EndSansyo; ShowSansyo resets it through Initialize before
    ''' every display.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03SirInfo
#End Region '選択された情報

    ''' <summary>
    ''' Any value other than DEN_YMD or CHG_YMD falls into the Case Else branches of
    ''' MakeSqlRead_FK03Sir and sorts by slip number alone.
    ''' </summary>
    Public Enum genmFK03SirSort
        DEN_YMD = 0
        CHG_YMD = 1
        DEN_NO = 2
    End Enum

    ''' <summary>
    ''' The member names double as the SELECT list in MakeSqlRead_FK03Sir: every name starting with
    ''' D31_ becomes a header column with the prefix removed. ColCnt is 17, the number of members
    ''' ahead of it, so inserting a member before it shifts that count. With history included, each
    ''' D31_ name must exist in both header tables, because the two queries are joined by UNION ALL.
    ''' </summary>
    Public Enum colIdx_FK03Sir
        LOG_FL = 0
        D31_DEN_NO
        D31_DEN_YMD
        SIR_DEN_TYPE_NM
        D31_KEIJO_FL
        D31_SIRSK_CD
        D31_SIRSK_NM1
        D31_KENMEI
        D31_CHOKUSO_NM1

        TAN_RM
        HAIFU_SAKI_DEN_NO

        D31_TEKI_NM1
        D31_SIME_YMD
        D31_LINE_CNT
        D31_TOTAL_KIN
        INPMAN_RM
        D31_CHG_YMD

        ColCnt

        D31_DATA_NO
        D31_JDATA_NO
        D31_JYU_NO
        D31_HDATA_NO
        D31_HTU_NO
        D31_SIRSK_NM2
        D31_SIR_DEN_TYPE_FL
        D31_SIR_DATA_NO
        D31_SIR_DEN_NO
        D31_URI_DATA_NO
        D31_URI_DEN_NO
        D31_TAN_CD
        D31_GENKAKE_FL
        D31_TAX_PROC_FL
        D31_MEMO
        D31_MNT_YMD
        ListEnd
    End Enum
    ''' <summary>
    ''' 仕入参照　参照条件構造体
    ''' </summary>
    Public Structure gtypFK03Sir_Joken
        Dim DEN_NO_from As String   '伝票番号from
        Dim DEN_NO_to As String     '伝票番号to
        Dim DEN_YMD_from As String  '伝票日付from
        Dim DEN_YMD_to As String    '伝票日付to
        Dim SIRSK_CD As String      '仕入先コード
        Dim SIRSK_NM_like As String '仕入先名での検索 部分一致
        Dim KEIJO_on As Boolean     '計上 On
        Dim KEIJO_off As Boolean    '計上 Off
        Dim LastChgYmd_from As String   '最終更新日From
        Dim SIR_DEN_TYPE_normal As Boolean      '伝票区分:Normal
        Dim SIR_DEN_TYPE_importCost As Boolean  '伝票区分:NyuKeihi
        Dim SIR_DEN_TYPE_exportCost As Boolean  '伝票区分:YusyutsuKeihi
        Dim HAIFU_SAKI_DEN_NO As String '配賦先伝票番号
        Dim HAIFU_SUMI_FL As Boolean    '配賦済印　印なしのみ
        Dim CHOKUSO_CD As String    '直送コード
        Dim JIGYOU_CD As String     '事業所コード
        Dim BUKA_CD As String       '部課コード
        Dim TAN_CD As String        '担当コード
        Dim TEKI_NM_like As String  '摘要名　部分一致
        Dim KENMEI_like As String   '件名　部分一致
        Dim TOTAL_KIN_from As String    '仕入金額 from
        Dim TOTAL_KIN_to As String      '仕入金額 to
        Dim INPMAN As String        '入力者

        Dim HTU_NO_from As String   '品番 from
        Dim HTU_NO_to As String     '品番 to
        Dim HIN_CD As String        '品名コード
        Dim HIN_NM1_like As String  '品名　部分一致
        Dim BIKOU_like As String    '備考　部分一致
        Dim MARK_on As Boolean      'マークあり
        Dim MARK_off As Boolean     'マークなし

        Dim LOT_NO As String
        Dim LOT_RENBAN As String

        ''' <summary>
        ''' When True, TOP FK01.gunyDEN_SEARCH_TOP is applied to each query pass and again to the
        ''' combined history query.
        ''' </summary>
        Dim topN As Boolean
        ''' <summary>
        ''' When True, MakeSqlRead_FK03Sir builds a second pass over the history tables and joins it
        ''' to the first with UNION ALL.
        ''' </summary>
        Dim LogData_Include As Boolean

        Dim SortField As genmFK03SirSort
        Dim SortAsc As Boolean      '昇順

        ''' <summary>
        ''' Sets the state that filters nothing: empty strings are skipped, paired flags that are
        ''' both True add no condition, and the sort is by slip number ascending. Must run before
        ''' MakeSqlRead_FK03Sir, because its string fields are only ever trimmed there, never
        ''' checked for Nothing.
        ''' </summary>
        Sub Initialize()
            DEN_NO_from = ""
            DEN_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            SIRSK_CD = ""
            SIRSK_NM_like = ""
            KEIJO_on = True
            KEIJO_off = True
            LastChgYmd_from = ""
            SIR_DEN_TYPE_normal = True      'yes
            SIR_DEN_TYPE_importCost = True  'yes
            SIR_DEN_TYPE_exportCost = True  'yes
            HAIFU_SAKI_DEN_NO = ""
            HAIFU_SUMI_FL = False   ' dont care
            CHOKUSO_CD = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            KENMEI_like = ""
            TOTAL_KIN_from = ""
            TOTAL_KIN_to = ""
            INPMAN = ""

            HTU_NO_from = ""
            HTU_NO_to = ""
            HIN_CD = ""
            HIN_NM1_like = ""
            BIKOU_like = ""
            MARK_on = True
            MARK_off = True

            LOT_NO = ""
            LOT_RENBAN = ""

            topN = True
            LogData_Include = False

            SortField = genmFK03SirSort.DEN_NO
            SortAsc = True
        End Sub

        ''' <summary>
        ''' True when any condition on detail lines is set. That includes a mark filter, where
        ''' exactly one of MARK_on and MARK_off is True. If nothing matches, the function returns
        ''' its default False. MakeSqlRead_FK03Sir uses it to decide whether to join the detail
        ''' table that those SB conditions refer to.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            If HIN_CD.Trim <> "" _
                OrElse HIN_NM1_like.Trim <> "" _
                OrElse HTU_NO_from.Trim <> "" _
                OrElse HTU_NO_to.Trim <> "" _
                OrElse BIKOU_like.Trim <> "" _
                OrElse LOT_NO.Trim <> "" _
                OrElse LOT_RENBAN.Trim <> "" _
                OrElse MARK_on <> MARK_off Then
                IsNeedBdJoin = True
            End If
        End Function
    End Structure

    ''' <summary>
    ''' 仕入参照　仕入データ構造体
    ''' </summary>
    Public Structure gtypFK03Sir
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim HDATA_NO As Integer
        Dim HTU_NO As String
        Dim DEN_YMD As String
        Dim SIRSK_CD As String
        Dim SIRSK_NM1 As String
        Dim SIRSK_NM2 As String

        ''' <summary>
        ''' These enum-typed fields are filled by SetToStruct through CType from the matching result
        ''' columns.
        ''' </summary>
        Dim KEIJO_FL As FKDef.genmKeijoFl
        Dim KENMEI As String
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim SIR_DEN_TYPE_FL As FKDef.genmSirDenTypeFl
        Dim SIR_DATA_NO As Integer
        Dim SIR_DEN_NO As Integer
        Dim URI_DATA_NO As Integer
        Dim URI_DEN_NO As Integer
        Dim MEMO As String
        Dim LOG_FL As FKDef.genmLogKbn

        ''' <summary>
        ''' Zeroes every field; SetToStruct calls this first and then overwrites each field from the
        ''' row.
        ''' </summary>
        Sub Initialize()
            DATA_NO = 0
            DEN_NO = 0
            JDATA_NO = 0
            JYU_NO = ""
            HDATA_NO = 0
            HTU_NO = ""
            DEN_YMD = ""
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            KEIJO_FL = FKDef.genmKeijoFl.Mi
            KENMEI = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.Normal
            SIR_DATA_NO = 0
            SIR_DEN_NO = 0
            URI_DATA_NO = 0
            URI_DEN_NO = 0
            MEMO = ""
            LOG_FL = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Module-wide search conditions, the only input MakeSqlRead_FK03Sir reads; GetDenpyoLstWithLog
    ''' overwrites them with its own single-slip conditions.
    ''' </summary>
    Public m_JokenFk03Sir As gtypFK03Sir_Joken

    ''' <summary>
    ''' 外部呼出しプロシージャ
    ''' </summary>
    ''' <param name="PO_SelLst">選択されたデータリストの参照渡し（フォームを呼び出したモジュールで宣言されたもの)</param>
    ''' <param name="PI_InitialCond_SirDenType">仕入伝票区分 初期値</param>
    ''' <param name="PI_InitialCond_HaifuZumiJogai">配賦済印を除外する  初期値</param>
    ''' <param name="PI_InitialCond_KeijoFl">計上フラグ  初期値</param>
    ''' <param name="PI_CanMultiSelect">複数選択かor単数選択</param>
    ''' <param name="PI_CanUseDenpyoHyouji">伝票表示ボタンを使用するか</param>
    ''' <returns>   0:正常終了
    '''           100:中止
    '''          負値:エラー</returns>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByRef PO_SelLst As List(Of gtypFK03Sir),
                               Optional ByVal PI_InitialCond_SirDenType As Integer = genmFK03SirDenTypeBit.Any,
                               Optional ByVal PI_InitialCond_HaifuZumiJogai As Integer = 0,
                               Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any,
                               Optional ByVal PI_CanMultiSelect As Boolean = False,
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False,
                               Optional ByVal PI_InitialCond_LogData As genmFK03SirInitialCond_LogData = genmFK03SirInitialCond_LogData.OutOfUse
                               ) As Integer
        ' wrkResult stays -255 unless a selection or a cancel is reached, so every error path
        ' falls into the Finally cleanup below.
        Dim wrkErrMsg As String = ""
        Dim wrkResult As Integer = -255

        Try
            wrkErrMsg = ""

            ' The caller's list is emptied first, so on cancel or error it is left empty rather
            ' than holding an earlier result.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()

            ' The form is created only on the first call or after EndSansyo or an error has
            ' released it. On later calls the initial-condition arguments are ignored and the
            ' existing form is shown as it was left.
            If m_SansyoForm Is Nothing Then
                Dim wrkInit As gtypFK03SirInitialCond
                wrkInit.Default_SirDenType = PI_InitialCond_SirDenType
                wrkInit.Default_HaifuZumiJogai = PI_InitialCond_HaifuZumiJogai
                wrkInit.Default_KeijoFl = PI_InitialCond_KeijoFl
                wrkInit.CanMultiSelect = PI_CanMultiSelect
                wrkInit.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                wrkInit.Default_LogData = PI_InitialCond_LogData

                m_SansyoForm = New FRM_FK03_SIR(wrkInit)
                ' Trace: if the constructor leaves DialogResult as Abort, Exit Try keeps wrkResult
                ' at -255, and Finally disposes the form and sets it to Nothing. No message is
                ' shown because wrkErrMsg is still empty, and the caller receives -255.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    Exit Try
                End If
            End If
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            ' Only forms that were enabled before the dialog are re-enabled, so a form that was
            ' already disabled stays disabled.
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)

            ' Initialize left IsSelected False, so the result is 0 only if it was set to True
            ' while the dialog was open; otherwise it is 100.
            If m_SansyoInfo.IsSelected = True Then
                ' The caller receives the same list object that m_SansyoInfo holds; the next
                ' call's Initialize replaces that reference instead of clearing the list.
                PO_SelLst = m_SansyoInfo.SelLst
                wrkResult = 0
            Else
                ' Cancel
                wrkResult = 100
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ' Frame 0 is this method, so the message appends this module's type name and the
            ' method name below the exception text.
            wrkErrMsg = ex.Message() + ControlChars.NewLine + ControlChars.NewLine + stFrame.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + stFrame.GetMethod().Name
        Finally
            ' A negative result covers both the Abort path and any exception. Discarding the form
            ' here means the next call builds a new one with fresh initial conditions.
            If wrkResult < 0 Then
                ' エラーなら 画面を閉じておく
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            If wrkErrMsg <> "" Then
                MessageBox.Show(wrkErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wrkResult
    End Function

    ''' <summary>
    ''' 仕入参照 終了処理(画面を閉じる）
    ''' </summary>
    Public Sub EndSansyo()
        ' Close, Dispose and the reset to Nothing must all happen, so that the next ShowSansyo
        ' constructs a new form; any exception is swallowed, making the call harmless when
        ' repeated.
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
    ''' Returns 0 with every current and history row whose slip number equals PI_DenNo. It returns
    ''' 15 with an empty message when ExecuteAdapter reports Com01Err.Inv, and -255 with PO_ErrMsg
    ''' set on other failures, including a Nothing list.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of gtypFK03Sir), ByRef PO_ErrMsg As String) As Integer
        Dim wkResult As Integer = -255
        Dim wkEcd As Com01Def.Com01Err
        Dim wkSqlTxt As String
        Dim AdpDs As DataSet = Nothing
        Dim StData As gtypFK03Sir = Nothing

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            ' This replaces the shared m_JokenFk03Sir, so any conditions stored there before the
            ' call are lost. Example: PI_DenNo 1234 gives DEN_NO >= 1234 AND DEN_NO <= 1234 in
            ' both the current and history passes, with no TOP limit.
            With m_JokenFk03Sir
                .Initialize()
                .DEN_NO_from = CStr(PI_DenNo)
                .DEN_NO_to = CStr(PI_DenNo)
                .LogData_Include = True
                .topN = False
            End With

            wkSqlTxt = ""
            If MakeSqlRead_FK03Sir(wkSqlTxt, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            AdpDs = New DataSet
            wkEcd = FK01.gcnnMain.ExecuteAdapter(wkSqlTxt, AdpDs, "")
            If wkEcd <> Com01Def.Com01Err.Ok Then
                If wkEcd = Com01Def.Com01Err.Inv Then
                    wkResult = 15
                    Exit Try
                End If
                PO_ErrMsg = "仕入データ、仕入履歴データの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first table is read, since the generated SQL is a single SELECT.
            With AdpDs.Tables(0)
                For iX = 0 To .Rows.Count - 1
                    Dim R As DataRow
                    R = .Rows(iX)
                    ' StData is a structure, so Add stores a copy, and reusing StData for the next
                    ' row does not change entries already added.
                    Call SetToStruct(R, StData)
                    PO_DataList.Add(StData)
                Next
            End With

            wkResult = 0
        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.NewLine + ControlChars.NewLine + stFrame.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + stFrame.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed on every path, including early exits and exceptions.
                If AdpDs IsNot Nothing Then
                    AdpDs.Dispose()
                    AdpDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return wkResult
    End Function

    ''' <summary>
    ''' SQL文作成 仕入検索用
    ''' </summary>
    ''' <param name="PO_Sql"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function MakeSqlRead_FK03Sir(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' One builder is reused: pass 0 leaves the current-table query in SqlTextHonsen, the
        ' history pass is cleared and rebuilt, and the builder is cleared once more for the final
        ' statement.
        Dim wkSql As New Text.StringBuilder
        Dim wkResult As Integer = -255
        Dim SqlTextHonsen As String = ""
        Dim SqlTextLogData As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            '変数名変換用
            Dim wkLst As List(Of String) = New List(Of String)
            ' Enum names are taken in declaration order; ColCnt and ListEnd are markers, not
            ' columns, so they are left out.
            For Each wkStr As String In [Enum].GetNames(GetType(colIdx_FK03Sir))
                If wkStr <> "ListEnd" AndAlso wkStr <> "ColCnt" Then
                    ' ログデータ項目も D31_ で統一する
                    wkLst.Add(wkStr)
                End If
            Next

            ' Pass 0 queries the current header and detail tables. Pass 1 queries the history
            ' tables with the same conditions, but it runs only when LogData_Include is True;
            ' otherwise the loop ends after pass 0.
            For iLoop = 0 To 1
                Dim TblNmSyokei As String = ""
                Dim TblNmShosai As String = ""

                If iLoop = 0 Then
                    TblNmSyokei = "D31_SIR_HD"
                    TblNmShosai = "D32_SIR_BD"
                Else
                    TblNmSyokei = "DR31_SIR_HD_LOG"
                    TblNmShosai = "DR32_SIR_BD_LOG"
                    If m_JokenFk03Sir.LogData_Include Then
                        wkSql.Length = 0
                    Else
                        SqlTextLogData = ""
                        Exit For
                    End If
                End If

                If m_JokenFk03Sir.topN Then
                    wkSql.AppendLine("SELECT TOP " & FK01.gunyDEN_SEARCH_TOP & " HIT.*  ")
                Else
                    wkSql.AppendLine("SELECT HIT.*  ")
                End If
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" ( ")
                ' DISTINCT collapses the repeated header rows produced when several detail lines
                ' of one slip match the joined conditions.
                wkSql.AppendLine("SELECT DISTINCT ")

                '仕入データ
                For iX = 0 To wkLst.Count - 1
                    Dim wkStr As String
                    ' Example: D31_DEN_NO becomes " SH.DEN_NO,", while names without the prefix,
                    ' such as TAN_RM, are skipped here and produced by the expressions below. The
                    ' trailing comma is safe because more columns always follow.
                    wkStr = wkLst(iX).Replace("D31_", "")
                    If wkLst(iX).StartsWith("D31_") Then
                        wkSql.AppendLine(" SH." & wkStr & ",")
                    End If
                Next

                If iLoop = 0 Then
                    ' Current rows get a constant 0 so that both passes have a LOG_FL column in
                    ' the same position for UNION ALL.
                    wkSql.AppendLine(" 0 AS LOG_FL, ")  ' SetToStruct()で使用するためエイリアス
                Else
                    wkSql.AppendLine(" SH.LOG_FL AS LOG_FL, ")  ' SetToStruct()で使用するためエイリアス
                End If

                ' Turns the slip-type flag into its display name: normal purchase, import cost or
                ' export cost, and an empty string for any other value.
                wkSql.AppendLine(" (CASE SH.SIR_DEN_TYPE_FL ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.Normal & " THEN '通常仕入' ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.ImportCost & " THEN '輸入経費' ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.ExportCost & " THEN '輸出経費' ")
                wkSql.AppendLine("   ELSE '' ")
                wkSql.AppendLine("  END) AS SIR_DEN_TYPE_NM, ")

                ' Normal slips get 0, import-cost slips show their SIR_DEN_NO and export-cost
                ' slips their URI_DEN_NO, which is the other slip this one links to.
                wkSql.AppendLine(" (CASE SH.SIR_DEN_TYPE_FL ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.Normal & " THEN 0 ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.ImportCost & " THEN  SIR_DEN_NO ")
                wkSql.AppendLine("   WHEN " & FKDef.genmSirDenTypeFl.ExportCost & " THEN  URI_DEN_NO ")
                wkSql.AppendLine("   ELSE '' ")
                wkSql.AppendLine("  END) AS HAIFU_SAKI_DEN_NO, ")

                ' ISNULL gives an empty name when no staff master row matches; the LEFT JOINs keep
                ' such headers in the result.
                wkSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                wkSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                '*** From
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" " & TblNmSyokei & " AS SH ")

                '----品別条件あり
                If m_JokenFk03Sir.IsNeedBdJoin Then
                    ' The detail join is added only when detail conditions exist; without it, the
                    ' SB conditions further down are never emitted either, because IsNeedBdJoin
                    ' covers each of them.
                    wkSql.AppendLine(" INNER JOIN " & TblNmShosai & " AS SB ON ")
                    wkSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
                    If iLoop > 0 Then
                        ' In history tables, a detail line also has to carry the header's MNT_YMD,
                        ' so each history header pairs only with detail lines that share its
                        ' maintenance date.
                        wkSql.AppendLine(" SB.MNT_YMD = SH.MNT_YMD AND ")
                    End If
                    wkSql.AppendLine("   SB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                End If

                '----------------------
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                wkSql.AppendLine("   TN1.TAN_CD = SH.TAN_CD AND ")
                wkSql.AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                wkSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                wkSql.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
                wkSql.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                wkSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                wkSql.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
                wkSql.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

                wkSql.AppendLine("WHERE ")

                If iLoop > 0 Then
                    ' The history pass reads only rows whose LOG_FL equals genmLogKbn.Delete.
                    wkSql.AppendLine(" SH.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
                End If

                '*** WHERE項目追加
                '-----摘要欄外は含まない
                '-----外貨ダミー行は含まない
                If m_JokenFk03Sir.IsNeedBdJoin Then
                    ' Only emitted with the join, since it refers to the SB alias.
                    wkSql.AppendLine(" SB.DENKU_CD NOT IN ('965', '975') AND ")
                End If

                '仕入先
                If m_JokenFk03Sir.SIRSK_CD.Trim <> "" Then
                    ' Each condition below ends with " AND ", and the company-code condition at
                    ' the end has none, so the chain is always complete, however many optional
                    ' conditions are present.
                    wkSql.AppendLine(" SH.SIRSK_CD = '" & Com06_ForSql(m_JokenFk03Sir.SIRSK_CD.Trim, False) & "' AND ")
                End If
                If m_JokenFk03Sir.SIRSK_NM_like.Trim <> "" Then
                    ' Both sides are lowered, so the match ignores case; the name may appear in
                    ' either name column.
                    wkSql.AppendLine(" (LOWER(SH.SIRSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Sir.SIRSK_NM_like.Trim, False) & "%') " _
                                     & " OR LOWER(SH.SIRSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Sir.SIRSK_NM_like.Trim, False) & "%')) AND ")
                End If

                '伝票番号FROM
                If m_JokenFk03Sir.DEN_NO_from.Trim <> "" Then
                    ' Val reads the leading numeric part and gives 0 when there is none, e.g.
                    ' "0123" gives 123 and "abc" gives 0. InvariantCulture keeps the decimal point
                    ' as '.' in the SQL.
                    wkSql.AppendLine(" SH.DEN_NO >= " & Val(m_JokenFk03Sir.DEN_NO_from.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & " AND ")
                End If
                '伝票番号TO
                If m_JokenFk03Sir.DEN_NO_to.Trim <> "" Then
                    wkSql.AppendLine(" SH.DEN_NO <= " & Val(m_JokenFk03Sir.DEN_NO_to.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & " AND ")
                End If
                '伝票日付FROM
                If m_JokenFk03Sir.DEN_YMD_from.Trim <> "" Then
                    wkSql.AppendLine(" SH.DEN_YMD >= '" & Com06_ForSql(m_JokenFk03Sir.DEN_YMD_from.Trim, False) & "' AND ")
                End If
                '伝票日付TO
                If m_JokenFk03Sir.DEN_YMD_to.Trim <> "" Then
                    wkSql.AppendLine(" SH.DEN_YMD <= '" & Com06_ForSql(m_JokenFk03Sir.DEN_YMD_to.Trim, False) & "' AND ")
                End If

                '計上フラグ
                If m_JokenFk03Sir.KEIJO_on And m_JokenFk03Sir.KEIJO_off Then
                    'none
                Else
                    ' With both flags True the block is skipped. With only one True, the matching
                    ' flag value is added. With both False, neither Case matches and no condition
                    ' is added, which also means no filter.
                    Select Case True
                        Case m_JokenFk03Sir.KEIJO_off
                            wkSql.AppendLine(" SH.KEIJO_FL = " & FKDef.genmKeijoFl.Mi & " AND ")
                        Case m_JokenFk03Sir.KEIJO_on
                            wkSql.AppendLine(" SH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
                    End Select
                End If

                '最終更新日From
                If m_JokenFk03Sir.LastChgYmd_from.Trim <> "" Then
                    ' The date is extended with " 00:00:00", so the range starts at the beginning
                    ' of that day.
                    wkSql.AppendLine(" SH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Sir.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If

                '仕入伝票区分
                If (m_JokenFk03Sir.SIR_DEN_TYPE_normal And m_JokenFk03Sir.SIR_DEN_TYPE_importCost And m_JokenFk03Sir.SIR_DEN_TYPE_exportCost) = False Then
                    ' 全部はyesでなければ
                    Dim wkShitagiX As New System.Text.StringBuilder
                    wkShitagiX.Length = 0
                    If m_JokenFk03Sir.SIR_DEN_TYPE_normal Then
                        wkShitagiX.AppendLine(" SH.SIR_DEN_TYPE_FL = " & FKDef.genmSirDenTypeFl.Normal & " ")
                    End If
                    If m_JokenFk03Sir.SIR_DEN_TYPE_importCost Then
                        If wkShitagiX.ToString() <> "" Then
                            wkShitagiX.Append(" OR ")
                        End If
                        wkShitagiX.AppendLine(" SH.SIR_DEN_TYPE_FL = " & FKDef.genmSirDenTypeFl.ImportCost & " ")
                    End If
                    If m_JokenFk03Sir.SIR_DEN_TYPE_exportCost Then
                        If wkShitagiX.ToString() <> "" Then
                            wkShitagiX.Append(" OR ")
                        End If
                        wkShitagiX.AppendLine(" SH.SIR_DEN_TYPE_FL = " & FKDef.genmSirDenTypeFl.ExportCost & " ")
                    End If
                    wkSql.AppendLine(" (" & wkShitagiX.ToString() & ") AND ")
                End If

                '配賦先伝票番号　もう一方の伝票の仕入or売上の伝票番号
                If m_JokenFk03Sir.HAIFU_SAKI_DEN_NO.Trim <> "" Then
                    ' One number is matched against both the purchase and the sales link column,
                    ' so a slip linked either way is found.
                    wkSql.AppendLine(" (SH.SIR_DEN_NO = " & Val(m_JokenFk03Sir.HAIFU_SAKI_DEN_NO.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & " OR SH.URI_DEN_NO = " & Val(m_JokenFk03Sir.HAIFU_SAKI_DEN_NO.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & ") AND ")
                End If

                '配賦済印
                If m_JokenFk03Sir.HAIFU_SUMI_FL Then
                    ' True restricts the search to Mi; False adds no condition at all.
                    wkSql.AppendLine(" SH.HAIFU_SUMI_FL = " & FKDef.genmHaifuSumiFl.Mi & " AND ")
                End If

                '直送コード
                If m_JokenFk03Sir.CHOKUSO_CD.Trim <> "" Then
                    wkSql.AppendLine(" SH.CHOKUSO_CD = '" & Com06_ForSql(m_JokenFk03Sir.CHOKUSO_CD.Trim, False) & "' AND ")
                End If
                '事業所コード
                If m_JokenFk03Sir.JIGYOU_CD.Trim <> "" Then
                    wkSql.AppendLine(" SH.JIGYOU_CD = '" & Com06_ForSql(m_JokenFk03Sir.JIGYOU_CD.Trim, False) & "' AND ")
                End If
                '部課コード
                If m_JokenFk03Sir.BUKA_CD.Trim <> "" Then
                    wkSql.AppendLine(" SH.BUKA_CD = '" & Com06_ForSql(m_JokenFk03Sir.BUKA_CD.Trim, False) & "' AND ")
                End If
                '担当コード
                If m_JokenFk03Sir.TAN_CD.Trim <> "" Then
                    wkSql.AppendLine(" SH.TAN_CD = '" & Com06_ForSql(m_JokenFk03Sir.TAN_CD.Trim, False) & "' AND ")
                End If
                '摘要名(部分一致)
                If m_JokenFk03Sir.TEKI_NM_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(SH.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Sir.TEKI_NM_like), False) & "%') OR LOWER(SH.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Sir.TEKI_NM_like), False) & "%')) AND ")
                End If
                '件名(部分一致)
                If m_JokenFk03Sir.KENMEI_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(SH.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(m_JokenFk03Sir.KENMEI_like.Trim, False) & "%')) AND ")
                End If
                '品番範囲
                If m_JokenFk03Sir.HTU_NO_from.Trim <> "" Then
                    ' PadLeft(9) right-aligns the input with spaces, e.g. "123" becomes six spaces
                    ' plus "123". As strings, that then ranks below "     1000" padded the same
                    ' way, because a space sorts before a digit.
                    wkSql.AppendLine(" SB.HTU_NO >= '" & Com06_ForSql(m_JokenFk03Sir.HTU_NO_from.Trim.PadLeft(9), False) & "' AND ")
                End If
                If m_JokenFk03Sir.HTU_NO_to.Trim <> "" Then
                    wkSql.AppendLine(" LTRIM(SB.HTU_NO) <> '' AND ")    ' 文字列ソートで先頭が空白じゃないデータは後ろにある前提の条件
                    wkSql.AppendLine(" SB.HTU_NO <= '" & Com06_ForSql(m_JokenFk03Sir.HTU_NO_to.Trim.PadLeft(9), False) & "' AND ")
                End If
                '品名コード
                If m_JokenFk03Sir.HIN_CD.Trim <> "" Then
                    wkSql.AppendLine(" SB.HIN_CD = '" & Com06_ForSql(m_JokenFk03Sir.HIN_CD.Trim, False) & "' AND ")
                End If
                '品名名１	(部分一致
                If m_JokenFk03Sir.HIN_NM1_like.Trim <> "" Then
                    ' The other replaced character is turned into a plain space, then the text is
                    ' split on spaces. Every keyword must match either HIN_NM1 or KIKAKU, so "bolt
                    ' M6" adds two conditions joined by AND. The COLLATE clause makes each
                    ' comparison case- and accent-insensitive.
                    For Each keyword As String In Trim(m_JokenFk03Sir.HIN_NM1_like.Replace(Chr(&H8140S), Chr(&H20))).Split(Chr(&H20))
                        ' Empty pieces left by consecutive spaces are skipped so they add no
                        ' match-anything condition.
                        If Trim(keyword) <> "" Then
                            wkSql.AppendLine(" ((LOWER(SB.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(Trim(keyword), False) & "%') COLLATE Japanese_CI_AI )  " _
                                                 & "OR (LOWER(SB.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(Trim(keyword), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If
                '備考(部分一致)
                If m_JokenFk03Sir.BIKOU_like.Trim <> "" Then
                    wkSql.AppendLine(" (LOWER(SB.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Sir.BIKOU_like), False) & "%') OR LOWER(SB.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(Trim(m_JokenFk03Sir.BIKOU_like), False) & "%')) AND ")
                End If
                'マーク
                If m_JokenFk03Sir.MARK_on And m_JokenFk03Sir.MARK_off Then
                    'none
                Else
                    ' Same rule as the posting flags: one side only filters on CHECK_MK, while
                    ' both True or both False add nothing.
                    Select Case True
                        Case m_JokenFk03Sir.MARK_on
                            wkSql.AppendLine(" SB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Sir.MARK_off
                            wkSql.AppendLine(" SB.CHECK_MK = 0 AND ")
                    End Select
                End If
                'LOT №
                If m_JokenFk03Sir.LOT_NO.Trim <> "" Then
                    wkSql.AppendLine(" SB.LOT_NO = '" & Com06_ForSql(m_JokenFk03Sir.LOT_NO.Trim, False) & "' AND ")
                End If
                'LOT番
                If m_JokenFk03Sir.LOT_RENBAN.Trim <> "" Then
                    wkSql.AppendLine(" SB.LOT_RENBAN = " & Val(m_JokenFk03Sir.LOT_RENBAN.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & " AND ")
                End If

                '仕入金額From
                If m_JokenFk03Sir.TOTAL_KIN_from.Trim <> "" Then
                    ' Commas are removed before Val, so "1,234,567" becomes 1234567; without that,
                    ' Val would stop at the first comma and give 1.
                    wkSql.AppendLine(" SH.TOTAL_KIN >= " & Val(m_JokenFk03Sir.TOTAL_KIN_from.Replace(",", "")).ToString(Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If
                '仕入金額To
                If m_JokenFk03Sir.TOTAL_KIN_to.Trim <> "" Then
                    wkSql.AppendLine(" SH.TOTAL_KIN <= " & Val(m_JokenFk03Sir.TOTAL_KIN_to.Replace(",", "")).ToString(Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If
                '入力者
                If m_JokenFk03Sir.INPMAN.Trim <> "" Then
                    wkSql.AppendLine(" SH.INPMAN = '" & Com06_ForSql(m_JokenFk03Sir.INPMAN.Trim, False) & "' AND ")
                End If

                ' The closing condition, with no trailing AND; it also limits both passes to the
                ' current company code.
                wkSql.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' 付属条件ここまで
                wkSql.AppendLine(" ) AS HIT ")

                If m_JokenFk03Sir.topN AndAlso m_JokenFk03Sir.LogData_Include Then
                    wkSql.AppendLine("ORDER BY ")
                    ' Date and change-date sorts break ties on slip number and data number, so
                    ' rows with equal dates keep a fixed order.
                    Select Case m_JokenFk03Sir.SortField
                        Case genmFK03SirSort.DEN_YMD
                            If m_JokenFk03Sir.SortAsc = False Then
                                wkSql.AppendLine(" HIT.DEN_YMD DESC, HIT.DEN_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT.DEN_YMD ASC, HIT.DEN_NO ASC ")
                            End If
                        Case genmFK03SirSort.CHG_YMD
                            If m_JokenFk03Sir.SortAsc = False Then
                                wkSql.AppendLine(" HIT.CHG_YMD DESC, HIT.DATA_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT.CHG_YMD ASC, HIT.DATA_NO ASC ")
                            End If
                        Case Else
                            If m_JokenFk03Sir.SortAsc = False Then
                                wkSql.AppendLine(" HIT.DEN_NO DESC ")
                            Else
                                wkSql.AppendLine(" HIT.DEN_NO ASC ")
                            End If
                    End Select
                End If


                If iLoop = 0 Then
                    SqlTextHonsen = wkSql.ToString
                Else
                    SqlTextLogData = wkSql.ToString
                End If
            Next

            ' With history, the two passes are wrapped as one derived table, capped again when
            ' topN is set, and sorted by the same field and direction as each pass.
            If m_JokenFk03Sir.LogData_Include Then
                wkSql.Length = 0

                wkSql.AppendLine("SELECT " & If(m_JokenFk03Sir.topN, "TOP " & FK01.gunyDEN_SEARCH_TOP & " ", ""))
                wkSql.AppendLine(" SHA.* ")
                wkSql.AppendLine("FROM ")
                wkSql.AppendLine(" (")
                wkSql.AppendLine("(" & SqlTextHonsen & ")")
                wkSql.AppendLine(" UNION ALL ")
                wkSql.AppendLine("(" & SqlTextLogData & ")")
                wkSql.AppendLine(" ) AS SHA ")
                wkSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Sir.SortField
                    Case genmFK03SirSort.DEN_YMD
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" SHA.DEN_YMD DESC, SHA.DEN_NO DESC ")
                        Else
                            wkSql.AppendLine(" SHA.DEN_YMD ASC, SHA.DEN_NO ASC ")
                        End If
                    Case genmFK03SirSort.CHG_YMD
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" SHA.CHG_YMD DESC, SHA.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" SHA.CHG_YMD ASC, SHA.DATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" SHA.DEN_NO DESC ")
                        Else
                            wkSql.AppendLine(" SHA.DEN_NO ASC ")
                        End If
                End Select
            Else
                '参照区分　伝票履歴を含む 以外
                wkSql.Length = 0
                ' SqlTextHonsen ends with the HIT alias and no ORDER BY here, so the sort below
                ' refers to HIT.
                wkSql.AppendLine(SqlTextHonsen)

                wkSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Sir.SortField
                    Case genmFK03SirSort.DEN_YMD
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" HIT.DEN_YMD DESC, HIT.DEN_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT.DEN_YMD ASC, HIT.DEN_NO ASC ")
                        End If
                    Case genmFK03SirSort.CHG_YMD
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" HIT.CHG_YMD DESC, HIT.DATA_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT.CHG_YMD ASC, HIT.DATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Sir.SortAsc = False Then
                            wkSql.AppendLine(" HIT.DEN_NO DESC ")
                        Else
                            wkSql.AppendLine(" HIT.DEN_NO ASC ")
                        End If
                End Select
            End If


            ' PO_Sql is set only on success; on an exception it stays empty and the result stays
            ' -255.
            PO_Sql = wkSql.ToString
            wkResult = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.NewLine + ControlChars.NewLine + stFrame.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + stFrame.GetMethod().Name
        End Try
        Return wkResult
    End Function

    ''' <summary>
    ''' ストラクチャーへの着底処理
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Struct"></param>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Sir)
        ' 仕入データ着底処理
        PO_Struct.Initialize()
        ' Columns are read by name, so the query's aliases (LOG_FL, the D31_ names without their
        ' prefix) must match. A NULL in any of these columns makes the conversion throw, because
        ' neither CStr nor the implicit Integer conversion accepts DBNull. That implicit
        ' conversion is allowed only because Option Strict is Off.
        With PO_Struct
            .DEN_NO = PI_dr("DEN_NO")
            .DATA_NO = PI_dr("DATA_NO")
            .JDATA_NO = PI_dr("JDATA_NO")
            .JYU_NO = CStr(PI_dr("JYU_NO")).Trim
            .HDATA_NO = PI_dr("HDATA_NO")
            .HTU_NO = CStr(PI_dr("HTU_NO")).Trim
            .DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
            .SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
            .SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
            .SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
            .KEIJO_FL = CType(PI_dr("KEIJO_FL"), FKDef.genmKeijoFl)
            .KENMEI = CStr(PI_dr("KENMEI")).Trim
            .GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
            .TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            .SIR_DEN_TYPE_FL = CType(PI_dr("SIR_DEN_TYPE_FL"), FKDef.genmSirDenTypeFl)
            .SIR_DATA_NO = PI_dr("SIR_DATA_NO")
            .SIR_DEN_NO = PI_dr("SIR_DEN_NO")
            .URI_DATA_NO = PI_dr("URI_DATA_NO")
            .URI_DEN_NO = PI_dr("URI_DEN_NO")
            .MEMO = CStr(PI_dr("MEMO")).Trim
            .LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
        End With
    End Sub

End Module
