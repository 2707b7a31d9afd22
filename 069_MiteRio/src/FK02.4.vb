' Looks up master records for summary texts, bank accounts, staff, departments and business
' offices, all limited to the current company code gstrKaiCd. Each search function works in one of
' two modes. In direct mode it queries one code through gcnnMain and copies the first row into a
' module-level record such as gusrFK02_Koza. In dialog mode it leaves the query text, a mode value
' and the selection flag in shared module variables and opens a modal selection form. FK02_SqlText
' escapes every value placed inside a quoted SQL literal, and SetTantoRec maps a staff row onto
' its record.
Option Strict On
Option Explicit On

Imports MiteRio.FK01

Partial Public Module FK02

    '========================================================================================
    ' モジュール変数宣言
    '========================================================================================

    '========================================================================================
    ' 摘要共通処理
    '========================================================================================
    '----------------------------------------------------------------------------------------
    ' 摘要名称を取得する。
    ' 引数    ：PI_TekCd        （I) 摘要コード
    '           PI_ShowDisp     （I) 検索選択画面使用フラグ
    ' 機能    ：指定された摘要から名称を取得する
    ' 備考    ：
    '----------------------------------------------------------------------------------------
    Public Function FK02_Search_Tekiyou(ByVal PI_TekCd As String, ByVal PI_ShowDisp As Boolean) As Integer

        ' Returns 0 when a row was read or the dialog reported a selection, 15 when the direct
        ' query matched nothing, 100 when the dialog ended without a selection, and -255 after a
        ' read failure or exception. Results are passed back through gusrFK02_Tekiyou, not through
        ' the return value.
        Dim dstRecSet As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        ' -255 stays as the result on every path that does not assign a value, which covers both
        ' the read-failure message and the Catch block.
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""

        Try

            '   変数初期化
            PI_TekCd = Trim(PI_TekCd)
            ' Clearing the shared record first means a caller that ignores a non-zero result reads
            ' initialized fields instead of a previous search's values.
            gusrFK02_Tekiyou.Initialize()

            ' SQL
            Dim strSQL = ""
            ' In dialog mode the text starts at the column list with no SELECT keyword, so
            ' whatever reads gstrFK02_Sql must add it before running the query.
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & "SELECT "
            End If
            strSQL = strSQL & " TY.TEKI_CD,"
            strSQL = strSQL & " TY.TEKI_NM1,"
            strSQL = strSQL & " TY.TEKI_NM2 "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M08_TEKIYOU AS TY "
            strSQL = strSQL & "WHERE"
            ' Each optional condition ends with " AND" because the company condition always closes
            ' the WHERE clause. For code A'1 this gives " TY.TEKI_CD = 'A''1' AND TY.KAISYA_CD =
            ' '...' ".
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & " TY.TEKI_CD = '" & FK02_SqlText(PI_TekCd) & "' AND"
            End If

            ' This is the only condition in dialog mode, so the dialog is given every summary row
            ' of the current company.
            strSQL = strSQL & " TY.KAISYA_CD = '" & FK02_SqlText(gstrKaiCd) & "' "

            ' 検索選択画面使用フラグ制御
            If (PI_ShowDisp) Then

                '   動作モード設定（摘要）
                genmFK02_Mode = FK02Mode.Tekiyou
                ' Resetting the flag before the dialog opens means that, unless it is set to True
                ' again during ShowDialog, the result becomes 100.
                gblnFK02_Select = False
                ' The query reaches the form only through this shared variable and genmFK02_Mode,
                ' so both must be set before the form is created.
                gstrFK02_Sql = strSQL

                ' 検索選択画面表示
                frmFK02_001 = New FRM_FK02_001()
                frmFK02_001.ShowDialog()
                ' Setting the variable to Nothing straight after Dispose stops the Finally block
                ' from disposing the form a second time.
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing

                ' 戻り値設定
                If (gblnFK02_Select) Then
                    ret = 0
                Else
                    ' 100 tells the caller the dialog closed without a selection. It is not
                    ' treated as an error, so no message is shown.
                    ret = 100
                End If

            Else

                '   レコードセットドアが(dynaset)
                dstRecSet = New DataSet()

                ' データ取得処理
                Dim result = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")

                ' 条件該当なし
                If (result = Com01Def.Com01Err.Inv) Then
                    ' A Com01Err.Inv result is reported as 15 with no message. Exit Try jumps
                    ' straight to Finally, which still disposes the DataSet.
                    ret = 15
                    Exit Try
                End If

                ' マスタ読込に失敗した場合
                If (result <> 0) Then
                    ' Any other non-zero result sets a message that Finally displays, and ret
                    ' keeps -255.
                    strErrMsg = "摘要マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                '   取得データ設定
                With gusrFK02_Tekiyou
                    ' Only the first row is read, even if several match. CStr throws on a DBNull
                    ' column, and that exception is caught below.
                    .TEKI_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("TEKI_CD")).Trim
                    .TEKI_NM1 = CStr(dstRecSet.Tables(0).Rows(0).Item("TEKI_NM1")).Trim
                    .TEKI_NM2 = CStr(dstRecSet.Tables(0).Rows(0).Item("TEKI_NM2")).Trim
                End With

                ' レコードセットクローズ
                dstRecSet.Dispose()
                ' Setting the variable to Nothing here makes the Finally block skip the DataSet on
                ' the normal path.
                dstRecSet = Nothing

                ' 戻り値設定
                ret = 0

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' type and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '   終了処理
            Try
                ' The form is only still set here when ShowDialog or an earlier step threw before
                ' the normal Dispose ran.
                If (frmFK02_001 IsNot Nothing) Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Each cleanup sits in its own Try that discards its exception, so a failed Dispose
            ' cannot stop the message from being shown.
            Try
                If (dstRecSet IsNot Nothing) Then
                    dstRecSet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' メッセージ表示
            If (strErrMsg <> "") Then
                ' One message box covers both the read-failure text and the exception text. The
                ' no-match and cancel results return silently.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The return sits outside Try/Finally, so every path, including the Catch path, reaches it
        ' with the ret value last assigned.
        Return ret
    End Function

    '========================================================================================
    ' 口座関連共通処理
    '========================================================================================
    '----------------------------------------------------------------------------------------
    ' 口座マスタから口座情報を取得する。
    ' 引数    ：PI_KozaCd          （I) 口座CD
    '           PI_ShowDisp        （I) 検索選択画面使用フラグ
    '           PI_SiyoKbnCond     （I) 使用区分条件指定
    ' 機能    ：指定された口座の情報を取得する
    ' 備考    ：
    '----------------------------------------------------------------------------------------
    Public Function FK02_Search_Koza(ByVal PI_KozaCd As String, ByVal PI_ShowDisp As Boolean, _
                                     Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
        ' Works like FK02_Search_Tekiyou, with FRM_FK02_001 in dialog mode and gusrFK02_Koza as
        ' the result record. PI_SiyoKbnCond can also filter on SIYO_KBN, and by default it adds no
        ' filter.
        Dim dstRecSet As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""

        Try
            '   変数初期化
            PI_KozaCd = Trim(PI_KozaCd)
            gusrFK02_Koza.Initialize()

            ' SQL
            Dim strSQL As String = ""
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & "SELECT "
            End If
            ' Selecting * gives every account column, and KOZA_SYU_NM is added as a computed
            ' display name.
            strSQL = strSQL & " *, "
            ' A KOZA_SYU value of 2 gives 当座, and any other value, including NULL, falls to ELSE
            ' and gives 普通.
            strSQL = strSQL & " CASE KO.KOZA_SYU WHEN " & 2 & " THEN '当座' ELSE '普通' END AS KOZA_SYU_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M24_KOZA AS KO "
            strSQL = strSQL & "WHERE"
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & " KOZA_CD = '" & FK02_SqlText(PI_KozaCd) & "' AND"
            End If
            ' SiyoOn adds SIYO_KBN = 1 and SiyoOff adds SIYO_KBN = 0. Any other value, such as the
            ' default SiyoAll, adds no condition.
            If (PI_SiyoKbnCond = FK02Siyokbn.SiyoOn) Then
                strSQL = strSQL & " SIYO_KBN = 1 AND"
            ElseIf (PI_SiyoKbnCond = FK02Siyokbn.SiyoOff) Then
                strSQL = strSQL & " SIYO_KBN = 0 AND"
            End If
            ' The company condition always comes last, so it absorbs the trailing AND of whichever
            ' optional conditions came before it.
            strSQL = strSQL & " KAISYA_CD = '" & FK02_SqlText(gstrKaiCd) & "' "

            ' 検索選択画面使用フラグ制御
            If (PI_ShowDisp) Then

                '   動作モード設定（口座）
                genmFK02_Mode = FK02Mode.Koza
                ' The shared flag is reset here just as in the summary search, so a cancelled
                ' dialog returns 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL

                ' 検索選択画面表示
                frmFK02_001 = New FRM_FK02_001()
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing

                ' 戻り値設定
                If (gblnFK02_Select) Then
                    ret = 0
                Else
                    ret = 100
                End If

            Else

                '   レコードセットドアが(dynaset)
                dstRecSet = New DataSet()

                ' データ取得処理
                Dim result = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")

                ' 条件該当なし
                If (result = Com01Def.Com01Err.Inv) Then
                    ret = 15
                    Exit Try
                End If

                ' マスタ読込に失敗した場合
                If (result <> 0) Then
                    strErrMsg = "口座マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                '   取得データ設定
                With gusrFK02_Koza
                    .KOZA_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("KOZA_CD")).Trim
                    .BANK_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("BANK_CD")).Trim
                    .SITEN_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("SITEN_CD")).Trim
                    ' The column is cast straight to the enum type, so it must hold a value that
                    ' converts to an integer. A NULL throws and is caught below.
                    .KOZA_SYU = CType(dstRecSet.Tables(0).Rows(0).Item("KOZA_SYU"), FKDef.genmKozaSyu)
                    .KOZA_SYU_NM = CStr(dstRecSet.Tables(0).Rows(0).Item("KOZA_SYU_NM")).Trim
                    .KOZA_NO = CStr(dstRecSet.Tables(0).Rows(0).Item("KOZA_NO")).Trim
                    .KOZA_NM = CStr(dstRecSet.Tables(0).Rows(0).Item("KOZA_NM")).Trim
                    ' The bank and branch kana columns and the three HJO columns are copied
                    ' trimmed, just like the other string fields. CStr needs each of them to be
                    ' non-NULL.
                    .BANK_KM = CStr(dstRecSet.Tables(0).Rows(0).Item("BANK_KM")).Trim
                    .SITEN_KM = CStr(dstRecSet.Tables(0).Rows(0).Item("SITEN_KM")).Trim
                    .KANAMEIGI = CStr(dstRecSet.Tables(0).Rows(0).Item("KANAMEIGI")).Trim
                    .YAYOI_HJO = CStr(dstRecSet.Tables(0).Rows(0).Item("YAYOI_HJO")).Trim
                    .BUGYO_HJO = CStr(dstRecSet.Tables(0).Rows(0).Item("BUGYO_HJO")).Trim
                    .DAIJIN_HJO = CStr(dstRecSet.Tables(0).Rows(0).Item("DAIJIN_HJO")).Trim
                End With

                ' レコードセットクローズ
                dstRecSet.Dispose()
                dstRecSet = Nothing

                ' 戻り値設定
                ret = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '   終了処理
            Try
                If (frmFK02_001 IsNot Nothing) Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If (dstRecSet IsNot Nothing) Then
                    dstRecSet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' メッセージ表示
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '========================================================================================
    ' 担当者関連共通処理
    '========================================================================================
    '----------------------------------------------------------------------------------------
    ' 担当者マスタから担当者情報を取得する。
    ' 引数    ：PI_TanCd          （I) 担当者CD
    '           PI_ShowDisp       （I) 検索選択画面使用フラグ
    '           PI_SiyoKbnCond    （I) 使用区分条件指定
    '           PI_BukaCd         （I) 部課CD
    '           PI_JigyouCd     　（I) 事業所CD
    ' 機能    ：指定された担当者の情報を取得する。
    ' 備考    ：
    '----------------------------------------------------------------------------------------
    Public Function FK02_Search_Tanto(ByVal PI_TanCd As String, ByVal PI_ShowDisp As Boolean, _
                                       Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                       Optional ByVal PI_BukaCd As String = "", Optional ByVal PI_JigyouCd As String = "") As Integer

        ' Works like the other searches but uses FRM_FK02_002, joins department and office names
        ' onto each staff row, and fills gusrFK02_Tanto through SetTantoRec. In dialog mode it
        ' also passes a starting code and department and office filter values to the form.
        Dim dstRecSet As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""

        Try
            '   変数初期化
            PI_TanCd = Trim(PI_TanCd)
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_Tanto.Initialize()

            ' SQL
            Dim strSQL As String = ""
            ' Unlike the summary and account searches, this query keeps SELECT in both modes, so
            ' the text placed in gstrFK02_Sql is a complete statement.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " TN.TAN_CD, "
            strSQL = strSQL & " TN.TAN_NM, "
            strSQL = strSQL & " TN.TAN_RM, "
            strSQL = strSQL & " TN.BUKA_CD, "
            strSQL = strSQL & " TN.PASS, "
            strSQL = strSQL & " TN.MAIL, "
            strSQL = strSQL & " TN.MAIL_ACCOUNT, "
            strSQL = strSQL & " TN.MAIL_PASS, "
            strSQL = strSQL & " TN.SIYO_KBN, "
            ' IsNull turns the columns from an unmatched LEFT JOIN into empty strings, so
            ' SetTantoRec's CStr calls do not hit DBNull for staff without a department or office.
            strSQL = strSQL & " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
            strSQL = strSQL & " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M29_TANTO AS TN "
            ' The joins match on both the code and the company code, so a department with the same
            ' code in another company is never joined.
            strSQL = strSQL & " LEFT JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & " BK.BUKA_CD = TN.BUKA_CD AND "
            strSQL = strSQL & " BK.KAISYA_CD = TN.KAISYA_CD "
            strSQL = strSQL & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            strSQL = strSQL & " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
            strSQL = strSQL & " JG.KAISYA_CD = BK.KAISYA_CD "
            strSQL = strSQL & "WHERE"
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & " TN.TAN_CD = '" & FK02_SqlText(PI_TanCd) & "' AND"
            End If
            If (PI_SiyoKbnCond = FK02Siyokbn.SiyoOn) Then
                strSQL = strSQL & " TN.SIYO_KBN = 1 AND"
            ElseIf (PI_SiyoKbnCond = FK02Siyokbn.SiyoOff) Then
                strSQL = strSQL & " TN.SIYO_KBN = 0 AND"
            End If
            strSQL = strSQL & " TN.KAISYA_CD = '" & FK02_SqlText(gstrKaiCd) & "' "

            ' 検索選択画面使用フラグ制御
            If (PI_ShowDisp) Then

                '   動作モード設定（担当者）
                genmFK02_Mode = FK02Mode.Tanto
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The trimmed staff code is put in gblnFK02_initCd for the form to read. In dialog
                ' mode the code does not filter the SQL.
                gblnFK02_initCd = PI_TanCd
                ' These fields are set after Initialize cleared the record, so the shared record
                ' carries the department and office values into the form.
                gusrFK02_Tanto.BUKA_CD = PI_BukaCd
                gusrFK02_Tanto.JIGYOU_CD = PI_JigyouCd

                ' 検索選択画面表示
                frmFK02_002 = New FRM_FK02_002()
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing

                ' 戻り値設定
                If (gblnFK02_Select) Then
                    ret = 0
                Else
                    ret = 100
                End If

            Else

                '   レコードセットドアが(dynaset)
                dstRecSet = New DataSet()

                ' データ取得処理
                Dim result = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")

                ' 条件該当なし
                If (result = Com01Def.Com01Err.Inv) Then
                    ret = 15
                    Exit Try
                End If

                ' マスタ読込に失敗した場合
                If (result <> 0) Then
                    ' The no-match and failure checks match the other searches: 15 is returned
                    ' silently, while a failure shows this message and returns -255.
                    strErrMsg = "担当者マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                '   取得データ設定
                SetTantoRec(dstRecSet.Tables(0).Rows(0), gusrFK02_Tanto)

                ' レコードセットクローズ
                dstRecSet.Dispose()
                dstRecSet = Nothing

                ' 戻り値設定
                ret = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '   終了処理
            Try
                If (frmFK02_002 IsNot Nothing) Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If (dstRecSet IsNot Nothing) Then
                    dstRecSet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' メッセージ表示
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Clears the target record, then copies the named columns from the row, trimmed. Every column
    ''' listed must be in the row and must not be DBNull, or CStr or CType throws to the caller.
    ''' </summary>
    Public Sub SetTantoRec(ByRef PI_dtRow As DataRow, ByRef PO_TantoRec As gtypTanto_Rec)
        ' Initialize runs first, so any record field not assigned below is left at its initialized
        ' value instead of a previous staff member's value.
        PO_TantoRec.Initialize()
        With PO_TantoRec
            .TAN_CD = CStr(PI_dtRow.Item("TAN_CD")).Trim
            .TAN_NM = CStr(PI_dtRow.Item("TAN_NM")).Trim
            .TAN_RM = CStr(PI_dtRow.Item("TAN_RM")).Trim
            .BUKA_CD = CStr(PI_dtRow.Item("BUKA_CD")).Trim
            .BUKA_RM = CStr(PI_dtRow.Item("BUKA_RM")).Trim
            .JIGYOU_CD = CStr(PI_dtRow.Item("JIGYOU_CD")).Trim
            .JIGYOU_NM = CStr(PI_dtRow.Item("JIGYOU_NM")).Trim
            .JIGYOU_RM = CStr(PI_dtRow.Item("JIGYOU_RM")).Trim
            .PASS = CStr(PI_dtRow.Item("PASS")).Trim
            .MAIL = CStr(PI_dtRow.Item("MAIL")).Trim
            .MAIL_ACCOUNT = CStr(PI_dtRow.Item("MAIL_ACCOUNT")).Trim
            .MAIL_PASS = CStr(PI_dtRow.Item("MAIL_PASS")).Trim
            ' SIYO_KBN is cast straight to the enum, so the column must hold a value that converts
            ' to an integer.
            .SIYO_KBN = CType(PI_dtRow.Item("SIYO_KBN"), FKDef.genmSiyoKbn)
        End With
    End Sub

    '========================================================================================
    ' 部課関連共通処理
    '========================================================================================
    '----------------------------------------------------------------------------------------
    ' 部課マスタから部課情報を取得する。
    ' 引数    ：PI_BukaCd     （I) 部課CD
    '           PI_ShowDisp   （I) 検索選択画面使用フラグ
    '           PI_JigyouCd   （I) 事業所CD
    ' 機能    ：指定された部課の情報を取得する。
    ' 備考    ：
    '----------------------------------------------------------------------------------------
    Public Function FK02_Search_Buka(ByVal PI_BukaCd As String, ByVal PI_ShowDisp As Boolean, _
                                     Optional ByVal PI_JigyouCd As String = "") As Integer

        ' Works like the other searches, using FRM_FK02_002 and gusrFK02_Buka. PI_JigyouCd is used
        ' only in dialog mode, where it is passed through the shared record.
        Dim dstRecSet As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""

        Try
            '   変数初期化
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_Buka.Initialize()

            ' SQL
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " BUKA_CD, "
            strSQL = strSQL & " BUKA_RM, "
            strSQL = strSQL & " BUKA_NM, "
            strSQL = strSQL & " JIGYOU_CD "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M28_BUKA "
            strSQL = strSQL & "WHERE"
            If (Not PI_ShowDisp) Then
                ' In direct mode the department code and the company code both filter the query.
                ' The office argument is never added to this SQL.
                strSQL = strSQL & " BUKA_CD = '" & FK02_SqlText(PI_BukaCd) & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & FK02_SqlText(gstrKaiCd) & "' "

            ' 検索選択画面使用フラグ制御
            If (PI_ShowDisp) Then

                '   動作モード設定（部課）
                genmFK02_Mode = FK02Mode.Buka
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The trimmed department code reaches the form through the same gblnFK02_initCd
                ' variable the staff and office searches use.
                gblnFK02_initCd = PI_BukaCd
                ' The office code is stored after Initialize, so in dialog mode it is the one
                ' field set in gusrFK02_Buka when the form opens.
                gusrFK02_Buka.JIGYOU_CD = PI_JigyouCd

                ' 検索選択画面表示
                frmFK02_002 = New FRM_FK02_002()
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing

                ' 戻り値設定
                If (gblnFK02_Select) Then
                    ret = 0
                Else
                    ret = 100
                End If

            Else

                '   レコードセットドアが(dynaset)
                dstRecSet = New DataSet()

                ' データ取得処理
                Dim result = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")

                ' 条件該当なし
                If (result = Com01Def.Com01Err.Inv) Then
                    ret = 15
                    Exit Try
                End If

                ' マスタ読込に失敗した場合
                If (result <> 0) Then
                    strErrMsg = "部課マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                '   取得データ設定
                With gusrFK02_Buka
                    .BUKA_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("BUKA_CD")).Trim
                    .BUKA_RM = CStr(dstRecSet.Tables(0).Rows(0).Item("BUKA_RM")).Trim
                    .BUKA_NM = CStr(dstRecSet.Tables(0).Rows(0).Item("BUKA_NM")).Trim
                    ' JIGYOU_CD comes from the department row itself, so in direct mode the record
                    ' holds the department's own office code, not the argument.
                    .JIGYOU_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                End With

                ' レコードセットクローズ
                dstRecSet.Dispose()
                dstRecSet = Nothing

                ' 戻り値設定
                ret = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '   終了処理
            Try
                If (frmFK02_002 IsNot Nothing) Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If (dstRecSet IsNot Nothing) Then
                    dstRecSet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' メッセージ表示
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '========================================================================================
    ' 事業所関連共通処理
    '========================================================================================
    '----------------------------------------------------------------------------------------
    ' 事業所マスタから事業所情報を取得する。
    ' 引数    ：PI_JigyouCd   （I) 事業所CD
    '           PI_ShowDisp   （I) 検索選択画面使用フラグ
    ' 機能    ：指定された事業所の情報を取得する。
    ' 備考    ：
    '----------------------------------------------------------------------------------------
    Public Function FK02_Search_Jigyou(ByVal PI_JigyouCd As String, ByVal PI_ShowDisp As Boolean) As Integer

        ' The simplest of the searches: office code, name and short name for the current company,
        ' through FRM_FK02_002 in dialog mode or into gusrFK02_Jigyou in direct mode.
        Dim dstRecSet As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""

        Try
            '   変数初期化
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_Jigyou.Initialize()

            ' SQL
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " JIGYOU_NM, "
            strSQL = strSQL & " JIGYOU_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M20_JIGYOUSYO "
            strSQL = strSQL & "WHERE"
            If (Not PI_ShowDisp) Then
                strSQL = strSQL & " JIGYOU_CD = '" & FK02_SqlText(PI_JigyouCd) & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & FK02_SqlText(gstrKaiCd) & "' "

            ' 検索選択画面使用フラグ制御
            If (PI_ShowDisp) Then

                '   動作モード設定（事業所）
                genmFK02_Mode = FK02Mode.Jigyou
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' Only the starting code is passed to the dialog, and no filter field is set in
                ' the shared record for this mode.
                gblnFK02_initCd = PI_JigyouCd

                ' 検索選択画面表示
                frmFK02_002 = New FRM_FK02_002()
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing

                ' 戻り値設定
                If (gblnFK02_Select) Then
                    ret = 0
                Else
                    ret = 100
                End If

            Else

                '   レコードセットドアが(dynaset)
                dstRecSet = New DataSet()

                ' データ取得処理
                Dim result = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")

                ' 条件該当なし
                If (result = Com01Def.Com01Err.Inv) Then
                    ret = 15
                    Exit Try
                End If

                ' マスタ読込に失敗した場合
                If (result <> 0) Then
                    ' As in the other searches, a non-zero result other than Com01Err.Inv is
                    ' treated as a read failure and ret stays -255.
                    strErrMsg = "事業所マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                '   取得データ設定
                With gusrFK02_Jigyou
                    .JIGYOU_CD = CStr(dstRecSet.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                    .JIGYOU_NM = CStr(dstRecSet.Tables(0).Rows(0).Item("JIGYOU_NM")).Trim
                    .JIGYOU_RM = CStr(dstRecSet.Tables(0).Rows(0).Item("JIGYOU_RM")).Trim
                End With

                ' レコードセットクローズ
                dstRecSet.Dispose()
                dstRecSet = Nothing

                ' 戻り値設定
                ret = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '   終了処理
            Try
                If (frmFK02_002 IsNot Nothing) Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If (dstRecSet IsNot Nothing) Then
                    dstRecSet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' メッセージ表示
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '----------------------------------------------------------------------------------------
    ' SQL文字列リテラル内に埋め込む値の引用符を二重化する。
    '----------------------------------------------------------------------------------------
    Private Function FK02_SqlText(ByVal PI_Value As String) As String
        ' A Nothing input gives an empty string, so the comparison in the calling SQL becomes col
        ' = ''.
        If (PI_Value Is Nothing) Then
            Return ""
        End If
        ' Doubling each quote keeps the value inside its SQL literal: O'Neil becomes O''Neil,
        ' which the database reads back as O'Neil.
        Return PI_Value.Replace("'", "''")
    End Function

End Module
