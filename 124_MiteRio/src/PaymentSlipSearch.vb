' Provides a payment-slip lookup in two ways. ShowSansyo opens one reused PaymentSlipSearchForm as
' a modal dialog and reads the user's choice back from m_SansyoInfo. GetDenpyoLstWithLog instead
' fetches every current and logged row for a single slip number with no dialog. Both rely on
' MakeSqlRead_FK03Sha, which turns the shared condition m_JokenFk03Sha into one SQL statement over
' the header and body tables and, optionally, their log tables. SetToStruct then copies each
' result row into a PaymentSlipRow, so conditions must be stored in m_JokenFk03Sha before the SQL
' is built.
Option Explicit On

Public Module FK03Sha
    ''' <summary>
    ''' Caption of the message box that ShowSansyo raises when an exception occurs.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Sha"


    ''' <summary>
    ''' 支払参照
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Windows.Forms.Form, _
                               ByRef PO_SelLst As List(Of PaymentSlipRow), _
                                Optional PI_CanMultiSelect As Boolean = False, _
                                Optional PI_CanUseDenpyoHyouji As Boolean = False, _
                                Optional ByVal PI_InitialCond_LogData As genmFK03ShaInitialCond_LogData =  _
                                                                                                    genmFK03ShaInitialCond_LogData.OutOfUse _
                                ) As Integer
        ' wkRet starts at -255 so any early exit, whether an aborted form construction or an
        ' exception, counts as failure and makes the Finally block discard the form.
        Dim wkMsg As String = ""
        Dim wkRet As Integer = -255
        Try
            wkMsg = ""

            ' The caller's list is emptied up front, so after a cancel or a failure it comes back
            ' empty rather than holding an earlier selection.
            PO_SelLst.Clear()
            ' Resets the shared result before the dialog opens; the outcome below depends only on
            ' what m_SansyoInfo holds once ShowDialog returns.
            m_SansyoInfo.Initialize()
            ' The form is built once and then kept between calls; the three options are used only
            ' at creation, so later calls with different arguments reuse the form as first
            ' configured.
            If (m_SansyoForm Is Nothing) Then
                Dim wkInitCond As gtypFK03ShaInitialCond
                wkInitCond.CanMultiSelect = PI_CanMultiSelect
                wkInitCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                wkInitCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New PaymentSlipSearchForm(wkInitCond)

                ' A DialogResult of Abort right after construction is treated as failed setup:
                ' wkRet stays -255 and the Finally block disposes the form.
                If (m_SansyoForm.DialogResult = Windows.Forms.DialogResult.Abort) Then
                    Exit Try
                End If

            End If

            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)


            ' 0 means a selection was made and PO_SelLst now refers to the list held in
            ' m_SansyoInfo; 100 means the dialog closed without one.
            If (m_SansyoInfo.IsSelected) Then
                PO_SelLst = m_SansyoInfo.SelectedList
                wkRet = 0
            Else
                wkRet = 100
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds this module's type
            ' and the method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbNewLine & _
                    vbNewLine & _
                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                    sf.GetMethod.Name
        Finally
            ' Only failures drop the cached form, so the next call rebuilds it from scratch;
            ' errors while disposing are ignored.
            If wkRet < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            ' wkMsg is set only by the Catch block, so a message box appears for exceptions but
            ' not for a cancel or an aborted setup.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return wkRet

    End Function

    ''' <summary>
    ''' 他機能から呼ばれ、強制終了する場合
    ''' </summary>
    Public Sub EndSansyo()
        ' Does nothing when no form has been created, and any error while closing is swallowed so
        ' the calling function is not interrupted.
        Try
            If (Not m_SansyoForm Is Nothing) Then
                ' LetFormClose is set before Close so the flag is already true while the form
                ' handles its closing; the form is then disposed and dropped so the next
                ' ShowSansyo builds a new one.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' 支払履歴付きで、指定伝票No.を持つ仮払いレコード(複数の可能性もある)を返す
    ''' </summary>
    ''' <returns>  0 : 正常
    '''           15 : 仮払データなし
    '''           else : 異常
    ''' </returns>
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, _
                                         ByRef PO_DataList As List(Of PaymentSlipRow), _
                                        ByRef PO_ErrMsg As String _
                                        ) As Integer
        ' -255 remains the result for a Nothing list, an SQL build failure, a read error or an
        ' exception; only the no-data case returns 15.
        Dim wkRet As Integer = -255
        Dim wkSql As String

        Dim wkDs As DataSet = Nothing

        ' One working structure is reused for every row; because it is a structure, List.Add
        ' stores a copy, and SetToStruct reinitializes it on each pass.
        Dim wkFk03Sha As New PaymentSlipRow

        Dim dt As DataTable

        Try
            PO_ErrMsg = ""

            If (PO_DataList Is Nothing) Then     'Nothingで与えられることを想定
                PO_ErrMsg = "支払データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            ' Setting both ends of the slip range to the same number selects just that slip; the
            ' shared condition is reset first, so any criteria stored there earlier are discarded.
            With m_JokenFk03Sha
                .Initialize()
                .DEN_NO_from = CStr(PI_DenNo)
                .SlipNoTo = CStr(PI_DenNo)

                ' Including log data makes the query union the current tables with the log tables,
                ' so one slip number can return its current record plus its history records.
                .LogData_Include = True

                ' Without TOP every matching row is returned rather than only the search limit.
                .topN = False

            End With

            wkSql = ""

            If (MakeSqlRead_FK03Sha(wkSql, PO_ErrMsg) <> 0) Then
                Exit Try
            End If

            wkDs = New DataSet

            Dim wkErr As Com01Def.Com01Err
            wkErr = gcnnMain.ExecuteAdapter(wkSql, wkDs, "")

            If (wkErr <> Com01Def.Com01Err.Ok) Then
                ' The adapter's Inv result is taken as no matching data and gives 15 with an empty
                ' message; any other failure gives -255 with a message.
                If (wkErr = Com01Def.Com01Err.Inv) Then
                    '該当データなし
                    wkRet = 15
                    Exit Try
                Else
                    PO_ErrMsg = "支払データ、支払履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' The first table of the DataSet holds the query result, in the generated ORDER BY,
            ' which is slip number ascending after Initialize.
            dt = wkDs.Tables(0)

            For iRow As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow = dt.Rows(iRow)

                SetToStruct(dr, wkFk03Sha)

                PO_DataList.Add(wkFk03Sha)

            Next

            dt = Nothing

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & _
                    vbNewLine & _
                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                    sf.GetMethod.Name

        Finally
            ' The DataSet is disposed on every exit path, including the early Exit Try branches
            ' and exceptions.
            Try
                If (Not wkDs Is Nothing) Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return wkRet
    End Function
    ''' <summary>
    ''' 支払参照条件に基づいて、データ読込SQL文の生成
    ''' </summary>
    ''' <returns>  0;正常
    '''         -255;異常
    ''' </returns>
    Public Function MakeSqlRead_FK03Sha(ByRef PO_Sql As String, _
                                        ByRef PO_ErrMsg As String _
                                      ) As Integer
        Dim wkBuf As New System.Text.StringBuilder
        Dim wkRet As Integer = -255

        Dim wkSql_D81_D82_Normal As String = ""
        Dim wkSql_D81_D82_Log As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            ' Builds distinct column keys from the enum names: ToColumnKey maps four readable
            ' names to D81_ keys, the ColCnt and ListEnd markers are skipped, and IndexOf keeps a
            ' key from being added twice.
            Dim wkColIdxLst As New List(Of String)
            For Each wkEnumItem As String In System.Enum.GetNames(GetType(colIdx_FK03Sha))
                Dim wkColKey As String = ToColumnKey(wkEnumItem)
                If (wkColKey <> "ListEnd") AndAlso _
                   (wkColKey <> "ColCnt") Then

                    If (wkColIdxLst.IndexOf(wkColKey) < 0) Then
                        wkColIdxLst.Add(wkColKey)
                    End If
                End If
            Next

            ' Pass 0 builds the query over the current header and body tables, pass 1 the same
            ' query over the log tables; pass 1 is skipped entirely when log data is not
            ' requested.
            For iLogReadKbn = 0 To 1    '0:仮払いデータ　1:仮払い履歴データ

                Dim wkD81_Name As String = ""
                Dim wkD82_Name As String = ""

                If (iLogReadKbn = 0) Then
                    wkD81_Name = "D81_SHA_HD"
                    wkD82_Name = "D82_SHA_BD"
                Else
                    wkD81_Name = "DR81_SHA_HD_LOG"
                    wkD82_Name = "DR82_SHA_BD_LOG"
                    If (m_JokenFk03Sha.LogData_Include = True) Then
                        wkBuf.Length = 0
                    Else
                        wkSql_D81_D82_Log = ""
                        Exit For
                    End If
                End If

                ' Every pass starts from an empty buffer, since the same StringBuilder also holds
                ' the other pass and later the final statement.
                wkBuf.Length = 0

                ' With topN each part is limited to gunyDEN_SEARCH_TOP rows; DISTINCT collapses
                ' the repeated header rows the body join yields when a header has several body
                ' lines.
                If (m_JokenFk03Sha.topN) Then
                    wkBuf.AppendLine("SELECT DISTINCT TOP " & gunyDEN_SEARCH_TOP & " ")
                Else
                    wkBuf.AppendLine("SELECT DISTINCT ")
                End If


                ' Only keys starting with D81_ become header columns, with the prefix stripped, so
                ' D81_DEN_NO becomes SH.DEN_NO; every line ends with a comma because the fixed
                ' columns always follow.
                For iCol As Integer = 0 To wkColIdxLst.Count - 1
                    Dim wkFieldStr As String = wkColIdxLst.Item(iCol).Replace("D81_", "")

                    If (wkColIdxLst.Item(iCol).StartsWith("D81_")) Then

                        '仮払いヘッダ
                        wkBuf.AppendLine(" SH." & wkFieldStr & ",")
                    End If

                Next

                ' Current rows get a constant LOG_FL of 0 while log rows carry their stored flag,
                ' so both parts expose the same column list, which UNION ALL requires.
                If (iLogReadKbn = 0) Then
                    wkBuf.AppendLine(" 0 AS LOG_FL, ")
                Else
                    wkBuf.AppendLine(" SH.LOG_FL AS LOG_FL, ")
                End If

                ' ISNULL turns missing master data from the left joins into empty strings, so
                ' SetToStruct's CStr receives a string for these columns even when no master row
                ' exists.
                wkBuf.AppendLine(" ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, ")
                wkBuf.AppendLine(" ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, ")
                wkBuf.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
                wkBuf.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                wkBuf.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                wkBuf.AppendLine("FROM ")
                wkBuf.AppendLine(" " & wkD81_Name & " AS SH ")
                ' The body table is joined only when a body-side criterion is set; each SB
                ' condition below is emitted under a test that IsNeedBdJoin also makes, so SB is
                ' never referenced without this join.
                If (m_JokenFk03Sha.IsNeedBdJoin = True) Then
                    wkBuf.AppendLine(" INNER JOIN " & wkD82_Name & " AS SB" & " ON ")
                    wkBuf.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
                    ' Log body rows are also matched on MNT_YMD, tying each logged body to the
                    ' header log entry of the same maintenance date instead of to every logged
                    ' version.
                    If (iLogReadKbn <> 0) Then
                        '仮払履歴（USERLOG）の場合
                        wkBuf.AppendLine(" SB.MNT_YMD = SH.MNT_YMD AND ")
                    End If
                    wkBuf.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "'")
                End If

                ' Master tables are left-joined so a header with no matching supplier or person
                ' still appears; each join is restricted to the current company code.
                wkBuf.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
                wkBuf.AppendLine("   SR.SIRSK_CD = SH.SIRSK_CD AND ")
                wkBuf.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")

                wkBuf.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                wkBuf.AppendLine("   TN1.TAN_CD = SH.TAN_CD AND ")
                wkBuf.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "' ")

                wkBuf.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                wkBuf.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
                wkBuf.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                wkBuf.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                wkBuf.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
                wkBuf.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' Every optional condition ends in AND and the fixed company-code condition closes
                ' the clause, so the WHERE stays valid whichever filters are set, including none.
                wkBuf.AppendLine("WHERE ")
                ' Only log rows whose LOG_FL is 4 are read.
                If (iLogReadKbn <> 0) Then
                    wkBuf.AppendLine(" SH.LOG_FL = " & 4 & " AND ")
                End If
                If (m_JokenFk03Sha.SIRSK_CD.Trim <> "") Then
                    wkBuf.AppendLine(" SH.SIRSK_CD = '" & ForSqlStr(m_JokenFk03Sha.SIRSK_CD.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.DEN_NO_from.Trim <> "") Then
                    ' ForSqlNum inserts a parsed number or the literal NULL; a non-numeric entry
                    ' such as 12a yields DEN_NO >= NULL, which matches no row.
                    wkBuf.AppendLine(" SH.DEN_NO >= " & ForSqlNum(m_JokenFk03Sha.DEN_NO_from.Trim) & " AND ")
                End If

                If (m_JokenFk03Sha.SlipNoTo.Trim <> "") Then
                    wkBuf.AppendLine(" SH.DEN_NO <= " & ForSqlNum(m_JokenFk03Sha.SlipNoTo.Trim) & " AND ")
                End If

                If (m_JokenFk03Sha.DEN_YMD_from.Trim <> "") Then
                    wkBuf.AppendLine(" SH.DEN_YMD >= '" & ForSqlStr(m_JokenFk03Sha.DEN_YMD_from.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.SlipDateTo.Trim <> "") Then
                    wkBuf.AppendLine(" SH.DEN_YMD <= '" & ForSqlStr(m_JokenFk03Sha.SlipDateTo.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.LastChgYmd_from.Trim <> "") Then
                    ' A midnight time is appended to the formatted date, so every change made on
                    ' or after that day matches.
                    wkBuf.AppendLine(" SH.CHG_YMD >= '" & ForSqlStr(Com06_DayFmt(m_JokenFk03Sha.LastChgYmd_from.Trim)) & " 00:00:00' AND ")
                End If

                If (m_JokenFk03Sha.BusinessCode.Trim <> "") Then
                    wkBuf.AppendLine(" SH.JIGYOU_CD = '" & ForSqlStr(m_JokenFk03Sha.BusinessCode.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.BUKA_CD.Trim <> "") Then
                    wkBuf.AppendLine(" SH.BUKA_CD = '" & ForSqlStr(m_JokenFk03Sha.BUKA_CD.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.TAN_CD.Trim <> "") Then
                    wkBuf.AppendLine(" SH.TAN_CD = '" & ForSqlStr(m_JokenFk03Sha.TAN_CD.Trim) & "' AND ")
                End If

                ' Both sides are lowered, making the match on either summary column
                ' case-insensitive; the N prefix keeps the pattern a Unicode literal.
                If (m_JokenFk03Sha.TEKI_NM_like.Trim <> "") Then
                    wkBuf.AppendLine(" (LOWER(SH.TEKI_NM1) LIKE LOWER( N'%" & _
                                     Com06_ForSql(Trim(m_JokenFk03Sha.TEKI_NM_like), False) & "%') " & _
                                   " OR LOWER(SH.TEKI_NM2) LIKE LOWER( N'%" & _
                                     Com06_ForSql(Trim(m_JokenFk03Sha.TEKI_NM_like), False) & "%')) AND ")
                End If

                If (m_JokenFk03Sha.DENKU_CD.Trim <> "") Then
                    wkBuf.AppendLine(" SB.DENKU_CD = '" & ForSqlStr(m_JokenFk03Sha.DENKU_CD.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.AccountCode.Trim <> "") Then
                    wkBuf.AppendLine(" SB.KOZA_CD = '" & ForSqlStr(m_JokenFk03Sha.AccountCode.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.BillNo.Trim <> "") Then
                    wkBuf.AppendLine(" SB.TEG_NO = '" & ForSqlStr(m_JokenFk03Sha.BillNo.Trim) & "' AND ")
                End If


                If (m_JokenFk03Sha.BillDate.Trim <> "") Then
                    wkBuf.AppendLine(" SB.TEG_YMD = '" & ForSqlStr(m_JokenFk03Sha.BillDate.Trim) & "' AND ")
                End If

                If (m_JokenFk03Sha.BIKOU_like.Trim <> "") Then
                    wkBuf.AppendLine(" (SB.BIKOU LIKE LOWER( N'%" & ForSqlStr(m_JokenFk03Sha.BIKOU_like.Trim) & "%')) AND ")
                End If

                ' The marks filter applies only when a checkbox is off. Select Case compares True
                ' with each flag in order: MARK_on True and MARK_off False gives CHECK_MK = 1;
                ' MARK_on False and MARK_off True gives CHECK_MK = 0; both False matches no case
                ' and adds no filter.
                If m_JokenFk03Sha.MARK_on = False OrElse m_JokenFk03Sha.MARK_off = False Then
                    Dim wkON_OFF As Boolean = True
                    Select Case wkON_OFF
                        Case m_JokenFk03Sha.MARK_on
                            wkBuf.AppendLine(" SB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03Sha.MARK_off
                            wkBuf.AppendLine(" SB.CHECK_MK = 0 AND ")
                    End Select
                End If

                If (m_JokenFk03Sha.INPMAN.Trim <> "") Then
                    wkBuf.AppendLine(" SH.INPMAN = '" & ForSqlStr(m_JokenFk03Sha.INPMAN.Trim) & "' AND ")
                End If



                wkBuf.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' A part gets its own ORDER BY only when it is a TOP subquery of the union, so
                ' each part keeps its first rows in the requested order; SQL Server allows ORDER
                ' BY in a derived table only with TOP, and without the union the ordering is
                ' appended once after the loop.
                If (m_JokenFk03Sha.topN AndAlso m_JokenFk03Sha.LogData_Include = True) Then
                    wkBuf.AppendLine("ORDER BY ")

                    If (m_JokenFk03Sha.SortField = genmFK03ShaSort.SlipDate) Then
                        If (m_JokenFk03Sha.SortAsc = False) Then
                            wkBuf.AppendLine(" SH.DEN_YMD DESC, SH.DEN_NO DESC ")
                        Else
                            wkBuf.AppendLine(" SH.DEN_YMD ASC, SH.DEN_NO ASC ")
                        End If
                    ElseIf (m_JokenFk03Sha.SortField = genmFK03ShaSort.ChangeDate) Then
                        If (m_JokenFk03Sha.SortAsc = False) Then
                            wkBuf.AppendLine(" SH.CHG_YMD DESC, SH.DEN_NO DESC ")
                        Else
                            wkBuf.AppendLine(" SH.CHG_YMD ASC, SH.DEN_NO ASC ")
                        End If
                    Else
                        If (m_JokenFk03Sha.SortAsc = False) Then
                            wkBuf.AppendLine(" SH.DEN_NO DESC ")
                        Else
                            wkBuf.AppendLine(" SH.DEN_NO ASC ")
                        End If
                    End If
                End If

                ' The finished part is stored in its own string before the buffer is cleared for
                ' the next pass.
                If (iLogReadKbn = 0) Then
                    wkSql_D81_D82_Normal = wkBuf.ToString
                Else
                    wkSql_D81_D82_Log = wkBuf.ToString
                End If

            Next

            '****** 全体のSQLを生成する ******
            If (m_JokenFk03Sha.LogData_Include = True) Then
                'UNION部分
                wkBuf.Length = 0

                ' The union is wrapped in a derived table named SHA so TOP and ORDER BY apply to
                ' current and log rows together: with a limit of N, each part returns up to N
                ' rows, 2N in all, and the outer TOP keeps the first N after sorting.
                wkBuf.AppendLine("SELECT " & If(m_JokenFk03Sha.topN, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))

                wkBuf.AppendLine(" SHA.* ")

                wkBuf.AppendLine("FROM ")
                wkBuf.AppendLine(" (")
                wkBuf.AppendLine("(" & wkSql_D81_D82_Normal & ")")
                wkBuf.AppendLine(" UNION ALL ")
                wkBuf.AppendLine("(" & wkSql_D81_D82_Log & ")")
                wkBuf.AppendLine(" ) AS SHA ")

                wkBuf.AppendLine("ORDER BY ")
                ' Date sorts use DEN_NO as a tie-breaker; SlipNo and any other SortField value
                ' sort by DEN_NO alone.
                If (m_JokenFk03Sha.SortField = genmFK03ShaSort.SlipDate) Then
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SHA.DEN_YMD DESC, SHA.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SHA.DEN_YMD ASC, SHA.DEN_NO ASC ")
                    End If
                ElseIf (m_JokenFk03Sha.SortField = genmFK03ShaSort.ChangeDate) Then
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SHA.CHG_YMD DESC, SHA.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SHA.CHG_YMD ASC, SHA.DEN_NO ASC ")
                    End If
                Else
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SHA.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SHA.DEN_NO ASC ")
                    End If
                End If

            Else
                wkBuf.Length = 0
                ' Without log data the single query is ordered directly through its SH alias.
                wkBuf.AppendLine(wkSql_D81_D82_Normal)

                wkBuf.AppendLine("ORDER BY ")
                If (m_JokenFk03Sha.SortField = genmFK03ShaSort.SlipDate) Then
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SH.DEN_YMD DESC, SH.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SH.DEN_YMD ASC, SH.DEN_NO ASC ")
                    End If
                ElseIf (m_JokenFk03Sha.SortField = genmFK03ShaSort.ChangeDate) Then
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SH.CHG_YMD DESC, SH.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SH.CHG_YMD ASC, SH.DEN_NO ASC ")
                    End If
                Else
                    If (m_JokenFk03Sha.SortAsc = False) Then
                        wkBuf.AppendLine(" SH.DEN_NO DESC ")
                    Else
                        wkBuf.AppendLine(" SH.DEN_NO ASC ")
                    End If
                End If

            End If

            ' PO_Sql is assigned only after the whole statement is built, so it stays empty on
            ' failure.
            PO_Sql = wkBuf.ToString

            wkRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & _
                    vbNewLine & _
                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                    sf.GetMethod.Name

        End Try

        Return wkRet
    End Function

    ''' <summary>
    ''' 列挙子名から読込む列のキーを返す
    ''' </summary>
    Private Function ToColumnKey(ByVal PI_EnumName As String) As String
        ' Every name other than these four, including the ColCnt and ListEnd markers, is returned
        ' unchanged.
        Select Case PI_EnumName
            Case "SlipNo"
                Return "D81_DEN_NO"
            Case "SlipDate"
                Return "D81_DEN_YMD"
            Case "ChangeDate"
                Return "D81_CHG_YMD"
            Case "MaintenanceDate"
                Return "D81_MNT_YMD"
        End Select
        Return PI_EnumName
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal: A'B becomes A''B.
    ''' </summary>
    Private Function ForSqlStr(ByVal PI_Value As String) As String
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the number as reformatted by Long.TryParse, so 007 becomes 7, or the text NULL when
    ''' parsing fails, including on overflow.
    ''' </summary>
    Private Function ForSqlNum(ByVal PI_Value As String) As String
        Dim wkNum As Long
        If Long.TryParse(PI_Value, wkNum) Then
            Return wkNum.ToString
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Copies a result row of MakeSqlRead_FK03Sha into a PaymentSlipRow, renaming DEN_NO and
    ''' DEN_YMD to SlipNo and SlipDate; the structure is reinitialized first so fields not copied
    ''' here hold their defaults.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, _
                           ByRef PO_Struct As PaymentSlipRow)

        PO_Struct.Initialize()


        ' DATA_NO and LOG_FL rely on implicit conversion; LOG_FL is 0 for current rows and the
        ' stored flag for log rows.
        PO_Struct.DATA_NO = PI_dr.Item("DATA_NO")
        PO_Struct.SlipNo = PI_dr.Item("DEN_NO")

        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim
        PO_Struct.SHADEN_SYU_FL = CType(PI_dr.Item("SHADEN_SYU_FL"), genmNyuShaDenSyuFl)
        PO_Struct.SlipDate = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim

        PO_Struct.LOG_FL = PI_dr.Item("LOG_FL")

        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim
        ' TAN_RM is the person joined on TAN_CD, not the one joined on INPMAN.
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' Search condition read by MakeSqlRead_FK03Sha: an empty string means no filter for that
    ''' field, and MARK_on and MARK_off both True means no marks filter.
    ''' </summary>
    Public Structure gtypFK03Sha_Joken
        Dim DATA_NO_from As String
        Dim DATA_NO_to As String
        Dim DEN_NO_from As String
        Dim SlipNoTo As String
        Dim DEN_YMD_from, SlipDateTo As String
        Dim SIRSK_CD As String
        Dim LastChgYmd_from As String
        Dim BusinessCode As String
        Dim BUKA_CD As String
        Dim TAN_CD As String
        Dim TEKI_NM_like As String
        Dim INPMAN As String
        Dim DENKU_CD As String
        Dim AccountCode As String
        Dim BillNo As String
        Dim BillDate As String
        Dim BIKOU_like As String
        Dim MARK_on As Boolean
        Dim MARK_off As Boolean

        Dim topN As Boolean

        Dim LogData_Include As Boolean

        Dim SortField As genmFK03ShaSort
        Dim SortAsc As Boolean

        ''' <summary>
        ''' Defaults are no filters, a TOP-limited search of current data only, and slip-number
        ''' ascending order.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO_from = ""
            DATA_NO_to = ""
            DEN_NO_from = ""
            SlipNoTo = ""
            DEN_YMD_from = ""
            SlipDateTo = ""
            SIRSK_CD = ""
            LastChgYmd_from = ""
            BusinessCode = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            INPMAN = ""
            DENKU_CD = ""
            AccountCode = ""
            BillNo = ""
            BillDate = ""
            BIKOU_like = ""
            MARK_on = True
            MARK_off = True

            topN = True
            LogData_Include = False

            SortField = genmFK03ShaSort.SlipNo
            SortAsc = True
        End Sub

        ''' <summary>
        ''' True when any condition refers to a body-table column; MARK_on &lt;&gt; MARK_off holds
        ''' exactly when the marks filter adds a CHECK_MK condition, so both False needs no join.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            IsNeedBdJoin = False
            If (DENKU_CD.Trim <> "") OrElse _
               (AccountCode.Trim <> "") OrElse _
               (BillNo.Trim <> "") OrElse _
               (BillDate.Trim <> "") OrElse _
               (BIKOU_like.Trim <> "") OrElse _
               (MARK_on <> MARK_off) Then

                IsNeedBdJoin = True
            End If
        End Function
    End Structure

    Public Structure PaymentSlipRow
        Dim DATA_NO As Integer
        Dim SlipNo As Integer
        Dim SIRSK_CD As String
        Dim SIRSK_NM1 As String
        Dim SIRSK_NM2 As String
        Dim SHADEN_SYU_FL As genmNyuShaDenSyuFl
        Dim SlipDate As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String

        Dim LOG_FL As genmLogKbn
        Dim SIRSK_RM As String
        Dim TAN_RM As String

        ''' <summary>
        ''' LOG_FL starts at Cur and SHADEN_SYU_FL at Normal.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            SlipNo = 0
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SHADEN_SYU_FL = genmNyuShaDenSyuFl.Normal
            SlipDate = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""

            LOG_FL = genmLogKbn.Cur
            SIRSK_RM = ""
            TAN_RM = ""

        End Sub
    End Structure

    ''' <summary>
    ''' Result exchanged with the search form: ShowSansyo resets it before the dialog and reads
    ''' IsSelected and SelectedList after it, while EndSansyo sets LetFormClose.
    ''' </summary>
    Public Structure gtypFK03ShaInfo
        Dim SelectedList As List(Of PaymentSlipRow)
        Dim IsSelected As Boolean
        Dim LetFormClose As Boolean      '他機能から呼ばれ、終了する場合

        Public Sub Initialize()
            ' A new list is created rather than the old one cleared, so a list handed to an
            ' earlier ShowSansyo caller is not emptied by the next reset.
            SelectedList = New List(Of PaymentSlipRow)
            SelectedList.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure


    ''' <summary>
    ''' The member names decide which columns the search query selects: after ToColumnKey, names
    ''' starting with D81_ are read from the header table, ColCnt and ListEnd are skipped, and the
    ''' remaining names match columns the query adds explicitly.
    ''' </summary>
    Public Enum colIdx_FK03Sha
        LOG_FL = 0
        SlipNo
        SlipDate
        SIRSK_RM
        TAN_RM
        D81_TEKI_NM1
        D81_TEKI_NM2
        D81_LINE_CNT
        D81_TOTAL_KIN
        INPMAN_RM
        ChangeDate
        ColCnt
        D81_DATA_NO
        D81_SIRSK_CD
        D81_SIME_YMD
        D81_SHADEN_SYU_FL
        SIRSK_NM1
        SIRSK_NM2

        MaintenanceDate

        ListEnd               '最後に必要
    End Enum

    ''' <summary>
    ''' Passed to the search form as Default_LogData when ShowSansyo creates it; this module does
    ''' not interpret the value.
    ''' </summary>
    Public Enum genmFK03ShaInitialCond_LogData
        OutOfUse = 0
        Include
        Declude
    End Enum

    ''' <summary>
    ''' SlipNo is the default that Initialize sets.
    ''' </summary>
    Public Enum genmFK03ShaSort
        SlipDate = 0
        ChangeDate
        SlipNo
    End Enum

    ''' <summary>
    ''' Options given to PaymentSlipSearchForm only at the moment ShowSansyo creates it.
    ''' </summary>
    Public Structure gtypFK03ShaInitialCond

        Dim CanMultiSelect As Boolean
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_LogData As genmFK03ShaInitialCond_LogData
    End Structure

    ''' <summary>
    ''' Set back to Nothing when ShowSansyo fails or EndSansyo closes the form.
    ''' </summary>
    Public m_SansyoForm As PaymentSlipSearchForm  'Nothingのとき、まだ作っていない

    Public m_SansyoInfo As gtypFK03ShaInfo

    ''' <summary>
    ''' Shared by all callers: GetDenpyoLstWithLog reinitializes it, so conditions must be set just
    ''' before MakeSqlRead_FK03Sha is called.
    ''' </summary>
    Public m_JokenFk03Sha As gtypFK03Sha_Joken
End Module
