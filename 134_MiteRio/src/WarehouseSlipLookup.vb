' Lets callers search warehouse in/out slip headers and pick one or more, either through a
' reusable modal search form or directly by slip number. Search conditions live in the
' module-level m_JokenFk03Nsk. MakeSqlRead_FK03Nsk turns them into a SELECT over the live header
' table. When log data is included, that SELECT is combined by UNION ALL with one over the log
' header table, limited to LOG_FL 4. GetDenpyoLstWithLog fills the conditions for one slip number,
' runs the SQL through FK01.gcnnMain and converts each row with SetToStruct. ShowSansyo creates
' SlipSearchForm once and reuses it across calls, reading the selection back from m_SansyoInfo
' after the dialog returns; EndSansyo disposes the form.
Option Strict Off
Option Explicit On
Imports System.Text

Public Module FK03Nsk
    Private Const C_MODULE_NAME As String = "FK03Nsk"      'とはいっても参照で使うことを考えていないモジュール
    ''' <summary>
    ''' MakeSqlRead_FK03Nsk reads these member names by reflection to build the SELECT list, so
    ''' renaming, adding or removing a member changes the generated SQL. Only names that are, or map
    ''' through GetDbFieldName to, a D41_ column become NSH columns. The numeric values are not used
    ''' by the code shown.
    ''' </summary>
    Public Enum colIdx_FK03Nsk
        LOG_FL = 0
        SlipNo
        InDate
        D41_OUT_YMD
        DENKU_RM
        InWarehouseRemark
        SYUSOUKO_RM
        TAN_RM
        D41_TEKI_NM1
        D41_LINE_CNT
        INPMAN_RM
        ChangeDate
        ''' <summary>
        ''' Skipped by name when the SELECT list is built, together with ListEnd, so it never
        ''' becomes a column.
        ''' </summary>
        ColCnt
        D41_DATA_NO
        SlipDate
        D41_DENKU_CD
        InWarehouseCode
        D41_SYUSOUKO_CD
        ListEnd
    End Enum

    ''' <summary>
    ''' SlipDate and ChangeDate sort by that column and then by DEN_NO in the same direction; every
    ''' other value sorts by DEN_NO alone.
    ''' </summary>
    Public Enum genmFK03NskSort
        SlipDate = 0
        ChangeDate = 1
        SlipNo = 2
    End Enum
    Public Enum genmFK03NskInitialCond_LogData
        OutOfUse
        Include
        Declude
    End Enum


    '参照フォーム用の入力項目構造体
    Structure gtypFK03NskInitialCond
        Dim CanMultiSelect As Boolean
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_LogData As genmFK03NskInitialCond_LogData
    End Structure

    ''' <summary>
    ''' Holds the search conditions. Every string field counts as no filter when it is blank after
    ''' Trim, and each non-blank one adds an AND condition. Initialize must run first, because a
    ''' fresh structure holds Nothing strings and the .Trim calls in MakeSqlRead_FK03Nsk would
    ''' throw.
    ''' </summary>
    Structure gtypFK03Nsk_Joken
        Dim DATA_NO_from As String
        Dim DATA_NO_to As String
        Dim DEN_NO_from As String
        Dim SlipNoTo As String
        Dim IN_YMD_from As String
        Dim InDateTo As String
        Dim OUT_YMD_from As String
        Dim OUT_YMD_to As String
        Dim DEN_YMD_from As String
        Dim SlipDateTo As String
        Dim DENKU_CD As String
        Dim InWarehouseCode As String
        Dim SYUSOUKO_CD As String
        Dim LastChgYmd_from As String
            '下記は明細部の検索条件
        Dim BusinessCode As String
        Dim BUKA_CD As String
        Dim TAN_CD As String
        Dim TEKI_NM_like As String
        Dim INPMAN As String
        Dim ItemCode As String
        Dim HIN_NM1_like As String
        Dim LotNo As String
        Dim LOT_RENBAN As String
        Dim BIKOU_like As String
        ''' <summary>
        ''' The two flags work as a pair: both True or both False adds no CHECK_MK filter, while
        ''' only MARK_on gives CHECK_MK = 1 and only MARK_off gives CHECK_MK = 0.
        ''' </summary>
        Dim MARK_on As Boolean
        Dim MARK_off As Boolean
            '
        Dim topN As Boolean
        ''' <summary>
        ''' When True, deleted-slip rows from the log tables are added by UNION ALL.
        ''' </summary>
        Dim LogData_Include As Boolean
        Dim SortField As genmFK03NskSort
        Dim SortAsc As Boolean

        Sub Initialize()
            DATA_NO_from = ""
            DATA_NO_to = ""
            DEN_NO_from = ""
            SlipNoTo = ""
            IN_YMD_from = ""
            InDateTo = ""
            OUT_YMD_from = ""
            OUT_YMD_to = ""
            DEN_YMD_from = ""
            SlipDateTo = ""
            DENKU_CD = ""
            InWarehouseCode = ""
            SYUSOUKO_CD = ""
            LastChgYmd_from = ""
            BusinessCode = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            INPMAN = ""
            ItemCode = ""
            HIN_NM1_like = ""
            LotNo = ""
            LOT_RENBAN = ""
            BIKOU_like = ""

            ' With both marks True, topN on, log data excluded and SlipNo ascending, a freshly
            ' initialized condition searches live headers only, limited to the TOP count and
            ' ordered by slip number.
            MARK_on = True
            MARK_off = True
            topN = True
            LogData_Include = False
            SortField = genmFK03NskSort.SlipNo
            SortAsc = True

        End Sub

        ''' <summary>
        ''' Returns True exactly when a detail-table (NSB) condition is set, which covers every NSB
        ''' column the WHERE clause can reference, so the detail join is added only when it is
        ''' needed. It falls through to the default False otherwise.
        ''' </summary>
        Function IsNeedBdJoin() As Boolean
            If ItemCode.Trim <> "" OrElse HIN_NM1_like.Trim <> "" OrElse LotNo.Trim <> "" OrElse
                    LOT_RENBAN.Trim <> "" OrElse BIKOU_like.Trim <> "" OrElse MARK_on <> MARK_off Then
                Return True
            End If

        End Function

    End Structure

    ''' <summary>
    ''' Shared between this module and the search form; ShowSansyo resets it before each showing and
    ''' reads IsSelected and SelectedList after the dialog returns.
    ''' </summary>
    Structure gtypFK03NskInfo
        Dim SelectedList As List(Of WarehouseSlipRow)
        Dim IsSelected As Boolean
        Dim LetFormClose As Boolean

        ''' <summary>
        ''' A new list is allocated on each call, so a list returned by an earlier ShowSansyo is
        ''' left alone unless the caller passes it back in as PO_SelLst, which is cleared first.
        ''' </summary>
        Sub Initialize()
            SelectedList = New List(Of WarehouseSlipRow)
            SelectedList.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure


    ''' <summary>
    ''' One result row. SetToStruct fills it from the alias names produced by MakeSqlRead_FK03Nsk.
    ''' </summary>
    Structure WarehouseSlipRow
        Dim DATA_NO As Integer
        Dim SlipNo As Integer
        Dim SlipDate As String
        Dim DENKU_CD As String
        Dim InWarehouseCode As String
        Dim SYUSOUKO_CD As String
        Dim InWarehouseRemark As String
        Dim SYUSOUKO_RM As String
        ''' <summary>
        ''' Rows from the live table carry 0 here; log rows carry the stored LOG_FL, which the WHERE
        ''' clause limits to 4.
        ''' </summary>
        Dim LOG_FL As FKDef.genmLogKbn
        Dim DENKU_RM As String  'データ名から
        Dim TAN_RM As String    'データ名から

        Sub Initialize()
            DATA_NO = 0
            SlipNo = 0
            SlipDate = ""
            DENKU_CD = ""
            InWarehouseCode = ""
            SYUSOUKO_CD = ""
            InWarehouseRemark = ""
            SYUSOUKO_RM = ""
            LOG_FL = 0
            DENKU_RM = ""
            TAN_RM = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Created on the first ShowSansyo call and kept, hidden, for later calls. It is set to Nothing
    ''' again only on a failed or aborted call, or by EndSansyo.
    ''' </summary>
    Public m_SansyoForm As SlipSearchForm
    Public m_SansyoInfo As gtypFK03NskInfo
    ''' <summary>
    ''' Module-wide and overwritten by GetDenpyoLstWithLog, so any conditions left from an earlier
    ''' search are reset by that call.
    ''' </summary>
    Public m_JokenFk03Nsk As gtypFK03Nsk_Joken
    ''' <summary>
    ''' Returns 0 when the user picked rows, in which case PO_SelLst is replaced by the shared
    ''' SelectedList, and 100 when the dialog closed without a selection. It returns -255 on an
    ''' error or when a new form aborted during construction. The initial-condition arguments are
    ''' used only when the form is first created.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As System.Windows.Forms.Form, ByRef PO_SelLst As List(Of WarehouseSlipRow),
                                  Optional PI_CanMultiSelect As Boolean = False, Optional PI_CanUseDenpyoHyouji As Boolean = False, Optional PI_InitialCond_LogData As genmFK03NskInitialCond_LogData = genmFK03NskInitialCond_LogData.OutOfUse) As Integer
        Dim msg As String
        Dim RV As Integer

        msg = ""        'エラーメッセージ
        ' -255 stays in place for every path that leaves the Try early or throws; the Finally
        ' block treats any negative value as a reason to discard the form.
        RV = -255

        Try
            ' If the caller passes Nothing, this throws; the Catch then shows the message and the
            ' call returns -255.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()

            '参照フォームの初期化
            If m_SansyoForm Is Nothing Then
                Dim initialCond As gtypFK03NskInitialCond  '参照フォームの初期化に使う情報
                '現状maxデータしかサポートしない。のでここで初期化する
                With initialCond
                    .CanMultiSelect = PI_CanMultiSelect
                    .CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                    .Default_LogData = PI_InitialCond_LogData
                End With
                ' The form is built with the initial conditions, and its DialogResult is checked
                ' right away because construction alone can end it.
                m_SansyoForm = New SlipSearchForm(initialCond)

                ' An Abort result at this point leaves RV at -255, so the Finally block disposes
                ' the form and the next call builds a new one.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    '新規に開いた参照フォームが閉じた状態からフォーム開始
                    '参照フォーム初期化時に「表示の必要なし」→すぐ閉じたといった状態
                    Exit Try
                End If
            End If

            '参照フォームを表示する
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            ' The forms captured just before this call are re-enabled on the next line, since this
            ' form is hidden instead of closed, as the existing note explains.
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)
            If m_SansyoInfo.IsSelected Then
                ' Because the parameter is ByRef, the caller's variable now refers to the shared
                ' SelectedList itself, not to a copy.
                PO_SelLst = m_SansyoInfo.SelectedList
                RV = 0
            Else
                RV = 100
            End If

        Catch ex As Exception
            '  エラー処理
            Dim RtnSt As StackFrame = (New StackTrace).GetFrame(0)    'スタック情報の取得

            ' The message names the method from the current stack frame, so the dialog shows where
            ' the failure happened.
            msg = ex.Message & vbCrLf & vbCrLf & RtnSt.GetMethod.ReflectedType.ToString & vbCrLf & RtnSt.GetMethod.Name

        Finally

            ' A negative result means the form may be in an unknown state, so it is disposed. When
            ' it is already Nothing, the Dispose call throws and that exception is swallowed.
            If RV < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                    'エラー時は何もしない
                End Try
            End If

            If msg <> "" Then
                MessageBox.Show(msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RV

    End Function

    Public Sub EndSansyo()
        '参照フォームを閉じる
        'MDIなどのフォームにて　フォームを閉じる前に処理が必要な時に呼んでください
        '特に処理がない場合は呼ばなくても勝手に参照フォームはタスクから消えます
        Try
            If m_SansyoForm IsNot Nothing Then
                ' The flag is raised before Close so that the shared state shows this close was
                ' requested here rather than by the user.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If

        Catch ex As Exception
            'エラー時は何もしない
        End Try

    End Sub

    ''' <summary>
    ''' Returns every row for one slip number, live and logged (LOG_FL 4), with no TOP limit. It
    ''' returns 0 on success, 15 when ExecuteAdapter reports Inv, and -255 with PO_ErrMsg set on any
    ''' other failure.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(PI_DenNo As Integer, ByRef PO_DataList As List(Of WarehouseSlipRow), ByRef PO_ErrMsg As String) As Integer
        'T,Dの区別をしないで返す。履歴も含めて返す
        Dim RV As Integer

        Dim Ds As DataSet = Nothing
        Dim strSql As String
        Dim Com01_Err As Com01Def.Com01Err

        ' Reusing one variable is fine: WarehouseSlipRow is a Structure, so Add stores a copy, and
        ' SetToStruct re-initializes every field before each row.
        Dim DetailInfo As New WarehouseSlipRow

        Try

            RV = -255
            PO_ErrMsg = ""
            ' A Nothing list is reported as an error and the call returns -255, not an exception.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入出庫データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            '検索条件を作る
            With m_JokenFk03Nsk
                .Initialize()
                ' The Integer is turned into a string by implicit conversion; for example, 123
                ' gives a WHERE clause of NSH.DEN_NO >= 123 AND NSH.DEN_NO <= 123.
                .DEN_NO_from = PI_DenNo
                .SlipNoTo = PI_DenNo
                .LogData_Include = True
                .topN = False
            End With

            'Sqlを作成する
            strSql = ""
            ' MakeSqlRead_FK03Nsk reads m_JokenFk03Nsk, so the conditions above must be set before
            ' this call.
            If MakeSqlRead_FK03Nsk(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            Ds = New DataSet
            Com01_Err = FK01.gcnnMain.ExecuteAdapter(strSql, Ds, "")

            If Com01_Err <> Com01Def.Com01Err.OK Then
                ' Inv is treated as no matching data and returns 15, not an error message.
                If Com01_Err = Com01Def.Com01Err.Inv Then
                    RV = 15 '対象データなし
                    Exit Try
                Else
                    PO_ErrMsg = "入出庫データ、入出庫履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            'ここまで来たら、OK
            With Ds.Tables(0)
                For ii As Integer = 0 To .Rows.Count - 1
                    Dim dr As DataRow
                    dr = .Rows(ii)
                    ' SetToStruct reads columns by alias name, so every alias it uses must appear
                    ' in the SQL built by MakeSqlRead_FK03Nsk.
                    Call SetToStruct(dr, DetailInfo)
                    PO_DataList.Add(DetailInfo)
                Next
            End With

            RV = 0

        Catch ex As Exception
            '  エラー処理
            Dim RtnSt As StackFrame = (New StackTrace).GetFrame(0)    'スタック情報の取得

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & RtnSt.GetMethod.ReflectedType.ToString & vbCrLf & RtnSt.GetMethod.Name

        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
                'エラー時は何もしない
            End Try
        End Try

        Return RV

    End Function


    ''' <summary>
    ''' Builds the query text from m_JokenFk03Nsk. The first pass of the loop builds the live-table
    ''' SELECT. The second pass builds the log-table SELECT only when log data is included. The last
    ''' step either wraps the two passes in a UNION ALL with its own TOP and ORDER BY, or adds ORDER
    ''' BY to the live query alone. Returns 0, or -255 with PO_ErrMsg set when an exception is
    ''' thrown, for example by ToSqlNumber on a non-numeric input.
    ''' </summary>
    Public Function MakeSqlRead_FK03Nsk(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New StringBuilder
        Dim RV As Integer

        Dim strKariSql As String = ""
        Dim strRirekiSql As String = ""

        Dim FldLst As New List(Of String)

        Try
            RV = -255
            PO_Sql = ""
            PO_ErrMsg = ""

            ' Maps the enum member names to column names. For example, SlipNo becomes D41_DEN_NO,
            ' while D41_OUT_YMD and TAN_RM pass through unchanged.
            For Each strWk As String In [Enum].GetNames(GetType(colIdx_FK03Nsk))
                If strWk <> "ListEnd" AndAlso strWk <> "ColCnt" Then
                    FldLst.Add(GetDbFieldName(strWk))
                End If
            Next strWk


            For ii As Integer = 0 To 1
                Dim TblHD As String = ""
                Dim TblBD As String = ""
                If ii = 0 Then
                    TblHD = "D41_NYUSYU_HD"
                    TblBD = "D42_NYUSYU_BD"
                Else
                    TblHD = "DR41_NYUSYU_HD_LOG"
                    TblBD = "DR42_NYUSYU_BD_LOG"
                    If m_JokenFk03Nsk.LogData_Include = True Then
                        ' The builder still holds the live-table query, already saved in
                        ' strKariSql, so it is emptied before the log-table query is built.
                        sb.Length = 0

                    Else
                        ' Without log data the second pass is skipped entirely, and only
                        ' strKariSql is used below.
                        strRirekiSql = ""
                        Exit For
                    End If
                End If

                'SQLを作成する
                If m_JokenFk03Nsk.topN Then
                    ' DISTINCT keeps a header from appearing once for each matching detail row
                    ' when the detail table is joined.
                    sb.AppendLine("SELECT DISTINCT TOP " & FK01.gunyDEN_SEARCH_TOP & "  ")
                Else
                    sb.AppendLine("SELECT DISTINCT  ")
                End If


                For jj As Integer = 0 To FldLst.Count - 1
                    ' Only D41_ names are emitted, with the prefix removed; for example,
                    ' D41_DEN_NO becomes NSH.DEN_NO. The non-prefixed names are covered by the
                    ' fixed aliases below.
                    Dim FldBrief As String = FldLst(jj).Replace("D41_", "")
                    If FldLst(jj).StartsWith("D41_") Then '検索結果表示のメインになる出庫のレコードセットはログかリアルが変るだけなので、共通のフィールド名で返す
                        sb.AppendLine(" " & "NSH" & "." & FldBrief & ",")
                    End If
                Next jj
                '画面表示で必要なフィールドで構成しているテーブルの値
                If ii = 0 Then
                    ' Live rows get a constant 0 so that both halves of the UNION ALL have the
                    ' same columns.
                    sb.AppendLine(" 0 AS LOG_FL, ")
                Else
                    sb.AppendLine(" " & "NSH" & ".LOG_FL AS LOG_FL, ")
                End If
                ' Each lookup name goes through ISNULL with an empty string, so a code missing
                ' from its master table yields "" rather than NULL.
                sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
                sb.AppendLine(" ISNULL(SK1.SOUKO_NM, '') AS NYUSOUKO_RM, ")
                sb.AppendLine(" ISNULL(SK2.SOUKO_NM, '') AS SYUSOUKO_RM, ")
                sb.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                sb.AppendLine("FROM ")

                sb.AppendLine(" " & TblHD & " AS NSH ")

                ' Every NSB condition below depends on this join, and IsNeedBdJoin is True
                ' whenever any of them will be written.
                If m_JokenFk03Nsk.IsNeedBdJoin Then
                    sb.AppendLine(" INNER JOIN " & TblBD & " AS NSB ON ")
                    sb.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
                    ' Log detail rows are also matched on MNT_YMD, so they pair only with the
                    ' header entry that has the same maintenance stamp.
                    If ii <> 0 Then
                        sb.AppendLine(" NSB.MNT_YMD = NSH.MNT_YMD AND ")
                    End If
                    sb.AppendLine("   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                End If

                sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
                sb.AppendLine("   DK.DENKU_CD = NSH.DENKU_CD AND ")
                sb.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
                sb.AppendLine("   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ")
                sb.AppendLine("   SK1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
                sb.AppendLine("   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ")
                sb.AppendLine("   SK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sb.AppendLine("   TN1.TAN_CD = NSH.TAN_CD AND ")
                sb.AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sb.AppendLine("   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ")
                sb.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sb.AppendLine("   TN2.TAN_CD = NSH.INPMAN AND ")
                sb.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' Every optional condition ends with AND, and the unconditional KAISYA_CD
                ' condition closes the chain, so the WHERE clause is well-formed however many
                ' filters are set.
                sb.AppendLine("WHERE ")
                If ii <> 0 Then
                    sb.AppendLine(" NSH.LOG_FL = " & 4 & " AND ") '入出庫(delete)
                End If


                ' Text values are trimmed and have single quotes doubled by ToSqlText before they
                ' are placed between quotes.
                If m_JokenFk03Nsk.IN_YMD_from.Trim <> "" Then
                    sb.AppendLine(" NSH.IN_YMD >= '" & ToSqlText(m_JokenFk03Nsk.IN_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03Nsk.InDateTo.Trim <> "" Then
                    sb.AppendLine(" NSH.IN_YMD <= '" & ToSqlText(m_JokenFk03Nsk.InDateTo.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.OUT_YMD_from.Trim <> "" Then
                    sb.AppendLine(" NSH.OUT_YMD >= '" & ToSqlText(m_JokenFk03Nsk.OUT_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03Nsk.OUT_YMD_to.Trim <> "" Then
                    sb.AppendLine(" NSH.OUT_YMD <= '" & ToSqlText(m_JokenFk03Nsk.OUT_YMD_to.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.DEN_YMD_from.Trim <> "" Then
                    sb.AppendLine(" NSH.DEN_YMD >= '" & ToSqlText(m_JokenFk03Nsk.DEN_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03Nsk.SlipDateTo.Trim <> "" Then
                    sb.AppendLine(" NSH.DEN_YMD <= '" & ToSqlText(m_JokenFk03Nsk.SlipDateTo.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.LastChgYmd_from.Trim <> "" Then
                    ' The value is formatted by Com06.Com06_DayFmt and given a midnight time, so
                    ' the bound starts at the beginning of that day.
                    sb.AppendLine(" NSH.CHG_YMD >= '" & Com06.Com06_DayFmt(m_JokenFk03Nsk.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If

                If m_JokenFk03Nsk.DEN_NO_from.Trim <> "" Then
                    ' Numeric bounds go through ToSqlNumber, so a non-numeric entry throws and the
                    ' whole build fails with -255.
                    sb.AppendLine(" NSH.DEN_NO >= " & ToSqlNumber(m_JokenFk03Nsk.DEN_NO_from.Trim) & " AND ")
                End If
                If m_JokenFk03Nsk.SlipNoTo.Trim <> "" Then
                    sb.AppendLine(" NSH.DEN_NO <= " & ToSqlNumber(m_JokenFk03Nsk.SlipNoTo.Trim) & " AND ")
                End If

                If m_JokenFk03Nsk.DENKU_CD.Trim <> "" Then
                    sb.AppendLine(" NSH.DENKU_CD = '" & ToSqlText(m_JokenFk03Nsk.DENKU_CD.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.InWarehouseCode.Trim <> "" Then
                    sb.AppendLine(" NSH.NYUSOUKO_CD = '" & ToSqlText(m_JokenFk03Nsk.InWarehouseCode.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.SYUSOUKO_CD.Trim <> "" Then
                    sb.AppendLine(" NSH.SYUSOUKO_CD = '" & ToSqlText(m_JokenFk03Nsk.SYUSOUKO_CD.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.BusinessCode.Trim <> "" Then
                    sb.AppendLine(" NSH.JIGYOU_CD = '" & ToSqlText(m_JokenFk03Nsk.BusinessCode.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.BUKA_CD.Trim <> "" Then
                    sb.AppendLine(" NSH.BUKA_CD = '" & ToSqlText(m_JokenFk03Nsk.BUKA_CD.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.TAN_CD.Trim <> "" Then
                    sb.AppendLine(" NSH.TAN_CD = '" & ToSqlText(m_JokenFk03Nsk.TAN_CD.Trim) & "' AND ")
                End If

                ' The text is matched as a case-insensitive substring against both TEKI_NM1 and
                ' TEKI_NM2; a match in either one is enough.
                If m_JokenFk03Nsk.TEKI_NM_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(NSH.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Nsk.TEKI_NM_like), False) & "%') " &
                                                " OR LOWER(NSH.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Nsk.TEKI_NM_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Nsk.ItemCode.Trim <> "" Then
                    sb.AppendLine(" NSB.HIN_CD = '" & ToSqlText(m_JokenFk03Nsk.ItemCode.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.HIN_NM1_like.Trim <> "" Then
                    ' The character given by Chr(-32448) is replaced with a space, and the text is
                    ' then split on spaces. For example, "bolt steel" gives two AND conditions,
                    ' each of which must match HIN_NM1 or KIKAKU.
                    Dim wkAryHin As String() = Trim(m_JokenFk03Nsk.HIN_NM1_like.Replace(Chr(-32448), " "c)).Split(New Char() {" "c})
                    For Each wkHin In wkAryHin
                        ' Consecutive spaces produce empty tokens, and these are skipped so they
                        ' add no match-everything condition.
                        If Trim(wkHin) <> "" Then
                            ' The Japanese_CI_AI collation makes the match ignore case and
                            ' accents, on top of the LOWER calls.
                            sb.AppendLine(" ((LOWER(NSB.HIN_NM1) LIKE LOWER( N'%" &
                                Com06.Com06_ForSql(Trim(wkHin), False) & "%') COLLATE Japanese_CI_AI ) " &
                                " OR (LOWER(NSB.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(wkHin), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If


                If m_JokenFk03Nsk.LotNo.Trim <> "" Then
                    sb.AppendLine(" NSB.LOT_NO = '" & ToSqlText(m_JokenFk03Nsk.LotNo.Trim) & "' AND ")
                End If

                If m_JokenFk03Nsk.LOT_RENBAN.Trim <> "" Then
                    sb.AppendLine(" NSB.LOT_RENBAN = " & ToSqlNumber(m_JokenFk03Nsk.LOT_RENBAN.Trim) & " AND ")
                End If

                If m_JokenFk03Nsk.BIKOU_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(NSB.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Nsk.BIKOU_like), False) & "%') " &
                                                "OR LOWER(NSB.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(Trim(m_JokenFk03Nsk.BIKOU_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Nsk.MARK_on = False OrElse m_JokenFk03Nsk.MARK_off = False Then
                    ' Select Case True picks the first flag that is True. When both are False
                    ' neither case matches, and no CHECK_MK condition is written.
                    Select Case True
                        Case m_JokenFk03Nsk.MARK_on
                            sb.AppendLine(" NSB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Nsk.MARK_off
                            sb.AppendLine(" NSB.CHECK_MK = 0 AND ")
                    End Select
                End If

                If m_JokenFk03Nsk.INPMAN.Trim <> "" Then
                    sb.AppendLine(" NSH.INPMAN = '" & ToSqlText(m_JokenFk03Nsk.INPMAN.Trim) & "' AND ")
                End If


                sb.AppendLine(" NSH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' Inside the union each half needs its own ORDER BY so that its TOP keeps the rows
                ' that come first in the chosen sort. Without log data the ORDER BY is added once
                ' below, and adding it here as well would duplicate it.
                If m_JokenFk03Nsk.topN = True AndAlso m_JokenFk03Nsk.LogData_Include = True Then

                    sb.AppendLine("ORDER BY ")
                    Select Case m_JokenFk03Nsk.SortField
                        Case genmFK03NskSort.SlipDate
                            If m_JokenFk03Nsk.SortAsc = False Then
                                sb.AppendLine(" NSH.DEN_YMD DESC, NSH.DEN_NO DESC ")
                            Else
                                sb.AppendLine(" NSH.DEN_YMD ASC, NSH.DEN_NO ASC ")
                            End If
                        Case genmFK03NskSort.ChangeDate
                            If m_JokenFk03Nsk.SortAsc = False Then
                                sb.AppendLine(" NSH.CHG_YMD DESC, NSH.DEN_NO DESC ")
                            Else
                                sb.AppendLine(" NSH.CHG_YMD ASC, NSH.DEN_NO ASC ")
                            End If
                        Case Else
                            If m_JokenFk03Nsk.SortAsc = False Then
                                sb.AppendLine(" NSH.DEN_NO DESC ")
                            Else
                                sb.AppendLine(" NSH.DEN_NO ASC ")
                            End If
                    End Select
                End If

                ' After the loop, strKariSql holds the live query and strRirekiSql holds the log
                ' query, or "" when log data is excluded.
                If ii = 0 Then
                    strKariSql = sb.ToString
                Else
                    strRirekiSql = sb.ToString

                End If
            Next

            ' The outer query applies TOP again to the combined rows. For example, with a TOP of
            ' 100, each half returns up to 100 rows and at most 100 of the merged rows are kept.
            If m_JokenFk03Nsk.LogData_Include Then
                sb.Length = 0
                If m_JokenFk03Nsk.topN Then
                    sb.AppendLine("SELECT TOP " & FK01.gunyDEN_SEARCH_TOP & " ")
                Else
                    sb.AppendLine("SELECT ")
                End If
                ' NSHA.* works because both halves select the same columns in the same order,
                ' including the LOG_FL alias.
                sb.AppendLine(" NSHA.* ")
                sb.AppendLine("FROM ")
                sb.AppendLine(" (")
                sb.AppendLine("(" & strKariSql & ")")
                sb.AppendLine(" UNION ALL ")
                sb.AppendLine("(" & strRirekiSql & ")")
                sb.AppendLine(" ) AS NSHA ")
                ' The sort columns are referenced through the NSHA alias because they now come
                ' from the derived table, not from NSH.
                sb.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Nsk.SortField
                    Case genmFK03NskSort.SlipDate
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSHA.DEN_YMD DESC, NSHA.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSHA.DEN_YMD ASC, NSHA.DEN_NO ASC ")
                        End If
                    Case genmFK03NskSort.ChangeDate
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSHA.CHG_YMD DESC, NSHA.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSHA.CHG_YMD ASC, NSHA.DEN_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSHA.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSHA.DEN_NO ASC ")
                        End If
                End Select
            Else
                ' The live query text is copied back into the emptied builder, and the ORDER BY on
                ' NSH columns is appended to it.
                sb.Length = 0
                sb.AppendLine(strKariSql)
                sb.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Nsk.SortField
                    Case genmFK03NskSort.SlipDate
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSH.DEN_YMD DESC, NSH.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSH.DEN_YMD ASC, NSH.DEN_NO ASC ")
                        End If
                    Case genmFK03NskSort.ChangeDate
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSH.CHG_YMD DESC, NSH.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSH.CHG_YMD ASC, NSH.DEN_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Nsk.SortAsc = False Then
                            sb.AppendLine(" NSH.DEN_NO DESC ")
                        Else
                            sb.AppendLine(" NSH.DEN_NO ASC ")
                        End If
                End Select

            End If
            PO_Sql = sb.ToString

            RV = 0
        Catch ex As Exception
            '  エラー処理
            Dim RtnSt As StackFrame = (New StackTrace).GetFrame(0)    'スタック情報の取得

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & RtnSt.GetMethod.ReflectedType.ToString & vbCrLf & RtnSt.GetMethod.Name
        End Try

        Return RV

    End Function

    ''' <summary>
    ''' Copies one result row into the structure by alias name. Text columns become trimmed strings,
    ''' and DBNull text becomes "" because DBNull.ToString returns an empty string.
    ''' </summary>
    Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As WarehouseSlipRow)
        PO_Struct.Initialize()
        ' Under Option Strict Off the value is converted implicitly to Integer, so a DBNull
        ' DATA_NO or DEN_NO throws.
        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.SlipNo = PI_dr("DEN_NO")
        PO_Struct.SlipDate = PI_dr("DEN_YMD").ToString.Trim
        PO_Struct.DENKU_CD = PI_dr("DENKU_CD").ToString.Trim
        PO_Struct.InWarehouseCode = PI_dr("NYUSOUKO_CD").ToString.Trim
        PO_Struct.SYUSOUKO_CD = PI_dr("SYUSOUKO_CD").ToString.Trim
        PO_Struct.InWarehouseRemark = PI_dr("NYUSOUKO_RM").ToString.Trim
        PO_Struct.SYUSOUKO_RM = PI_dr("SYUSOUKO_RM").ToString.Trim
        ' This holds 0 for live rows and the stored flag for log rows, and the value is converted
        ' implicitly to the enum type.
        PO_Struct.LOG_FL = PI_dr("LOG_FL")
        PO_Struct.DENKU_RM = PI_dr("DENKU_RM").ToString.Trim
        PO_Struct.TAN_RM = PI_dr("TAN_RM").ToString.Trim
    End Sub

    '列挙子名からテーブルのフィールド名を求める
    Private Function GetDbFieldName(PI_Name As String) As String
        ' Enum names that are not listed here are returned unchanged. Only names that start with
        ' D41_, or are mapped to a D41_ name here, end up as NSH columns.
        Select Case PI_Name
            Case "SlipNo"
                Return "D41_DEN_NO"
            Case "InDate"
                Return "D41_IN_YMD"
            Case "ChangeDate"
                Return "D41_CHG_YMD"
            Case "SlipDate"
                Return "D41_DEN_YMD"
            Case "InWarehouseCode"
                Return "D41_NYUSOUKO_CD"
            Case "InWarehouseRemark"
                Return "NYUSOUKO_RM"
            Case Else
                Return PI_Name
        End Select
    End Function

    'SQLの文字列リテラル用に引用符をエスケープする
    Private Function ToSqlText(PI_Value As String) As String
        ' Doubles each single quote so the value stays inside its SQL literal; for example, O'Neil
        ' becomes O''Neil.
        Return PI_Value.Replace("'", "''")
    End Function

    'SQLの数値リテラルとして検証する
    Private Function ToSqlNumber(PI_Value As String) As String
        ' Parses with invariant culture and NumberStyles.Number, so "1,000" gives 1000 and "
        ' 12.50" gives 12.50. Non-numeric text throws FormatException, and MakeSqlRead_FK03Nsk's
        ' Catch reports it.
        Return Decimal.Parse(PI_Value, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
