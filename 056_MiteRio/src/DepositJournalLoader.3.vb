' Builds the accounting journal work rows for payments, and for sales black rows, by running SQL
' through the shared connection FK01.gcnnMain. MakeWkData_Sha first inserts the black payment
' rows. When the output target is genmOutKbn.Mi and red-black posting is Ari, it makes two more
' passes, one for modified rows and one for deleted rows. In each pass it gets a date from
' Seek_DR81_SHA_HD_LOG and then calls Insert_WF23_SIWAKE_SHA_Aka. The four Seek_ functions share
' one pattern: they return 0 with the newest MNT_YMD, 15 when no log row exists, and -255 on any
' other failure. Every function reports its message through PO_ErrMsg, and the progress counter
' m_Step_MakeWk is shared module state. Option Strict Off allows the implicit conversions of
' DataRow values (Object) to Integer and String parameters.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

    '''<summary>
    '''支払仕訳ワーク作成(赤黒あり用)
    '''</summary>
    '''<param name="PI_frmSyori">作成中画面からのインスタンス</param>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK -255〜:Err</returns>
    Private Function MakeWkData_Sha( _
        ByRef PI_frmSyori As FRM_COM09_001, _
        ByRef PO_ErrMsg As String) As Integer

        ' The result starts as failure, so every jump to the error label and the Catch block
        ' return -255. Only the end of the successful path sets 0, and a cancel sets -100.
        MakeWkData_Sha = -255

        Dim nRtn As Integer
        Dim nRet As Integer

        ' Holds the status from ExecuteAdapter. Both Ok and Inv (no rows) are accepted for the two
        ' reads below.
        Dim udtSQL As Com01Def.Com01Err

        Dim sSQL As String

        Dim DtSetSiwake_Sha As DataSet = Nothing
        Dim DtSetSHLog As DataSet = Nothing
        Dim nCnt As Integer
        ' Shared by both loops. Seek_DR81_SHA_HD_LOG clears it before each lookup, so a date from
        ' an earlier row cannot carry over into the next insert.
        Dim sMntYmd As String
        sMntYmd = ""

        Try

            PO_ErrMsg = ""

            '支払転記データ
            'シート数、件数分をパーセントで表示したいため
            '２ループ方式で行う。

            '①黒データの仕訳ワークを作成
            nRtn = Insert_WF23_SIWAKE_SHA_Kuro(PO_ErrMsg)

            ' Any nonzero result stops the build before any red rows are made. PO_ErrMsg is passed
            ' back exactly as the callee left it.
            If nRtn <> 0 Then
                GoTo MakeWkData_Sha_Err_Exit
            End If

            '進捗状況
            m_Step_MakeWk.PbrVal += 100
            ' Reports the finished black phase to the form before any red-black work starts.
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            '赤黒転記を付あり選択の場合
            If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '仕訳データを作成していく・・・
                '②修正/削除分

                sSQL = ""
                ' Selects the payment numbers among the black work rows just inserted (DATA_KBN 0,
                ' LOG_FL 0) whose TENSO_FL is 2. DISTINCT collapses repeated DATA_NO values, so
                ' each payment gets only one red insert call.
                sSQL = sSQL & "SELECT "
                sSQL = sSQL & " DISTINCT SW.DATA_NO "
                sSQL = sSQL & "FROM "
                sSQL = sSQL & " WF23_SIWAKE_SHA AS SW "
                sSQL = sSQL & "WHERE "
                sSQL = sSQL & " SW.LOG_FL = " & 0 & " AND "
                sSQL = sSQL & " SW.TENSO_FL = " & 2 & " AND "
                sSQL = sSQL & " SW.DATA_KBN = " & 0 & " "


                '支払IDを取得
                DtSetSiwake_Sha = New DataSet
                ' Fills DtSetSiwake_Sha with the matching numbers. Inv means zero rows, and the
                ' loop below then runs no times.
                udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSetSiwake_Sha, "")
                Select Case udtSQL
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '支払の読込み成功又はゼロ件
                    Case Else
                        '読込失敗
                        PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                        GoTo MakeWkData_Sha_Err_Exit
                End Select

                ' For each payment number, it first finds the newest posted log date and then
                ' writes the red rows for it. The order matters because the insert takes that date
                ' as an argument.
                For nCnt = 0 To DtSetSiwake_Sha.Tables(0).Rows.Count - 1

                    '支払履歴データヘッダを読込む
                    '仕訳データを作成する上で、異動日が必要なため
                    '最終異動分のデータを取得する必要がある
                    nRet = Seek_DR81_SHA_HD_LOG(DtSetSiwake_Sha.Tables(0).Rows(nCnt)("DATA_NO"), sMntYmd, PO_ErrMsg)
                    ' A 15 (log header missing) counts as an error here just like -255, so one
                    ' missing history stops the whole build.
                    If nRet <> 0 Then
                        'エラー時
                        GoTo MakeWkData_Sha_Err_Exit
                    End If

                    'ワークに履歴分仕訳を作成する
                    nRet = Insert_WF23_SIWAKE_SHA_Aka(DtSetSiwake_Sha.Tables(0).Rows(nCnt)("DATA_NO"), sMntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    '支払転記データより、赤黒修正/削除分を抽出し、詳細キーで支払
                    '履歴後データから、支払金額等を求める
                    If nRet <> 0 Then
                        GoTo MakeWkData_Sha_Err_Exit
                    End If

                    '進捗状況

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt((nCnt + 1) * 100 / DtSetSiwake_Sha.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    ' Lets the form repaint and handle the cancel button. Without this call,
                    ' CancelClicked could not change while the loop runs.
                    Application.DoEvents()

                    '中止
                    If PI_frmSyori.CancelClicked = True Then
                        ' -100 separates a user cancel from the -255 errors. Work rows already
                        ' inserted in this pass are left as they are.
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo MakeWkData_Sha_Err_Exit
                    End If

                Next

                ' The loop only showed offsets and never changed PbrVal, so the finished block is
                ' added here.
                m_Step_MakeWk.PbrVal += 100
                '進捗状況
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '③削除分を作成

                sSQL = ""
                ' Reads every payment header log row with LOG_FL 4 and TENSO_FL 2 for the current
                ' company. It returns both the number and that row's own MNT_YMD.
                sSQL = sSQL & "SELECT "
                sSQL = sSQL & " SHL.DATA_NO, SHL.MNT_YMD "
                sSQL = sSQL & "FROM "
                sSQL = sSQL & " DR81_SHA_HD_LOG AS SHL "
                sSQL = sSQL & "WHERE "
                sSQL = sSQL & " SHL.LOG_FL = " & 4 & " AND "
                sSQL = sSQL & " SHL.TENSO_FL = " & 2 & " AND "
                ' Doubling single quotes keeps the company code inside its SQL string literal.
                sSQL = sSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                '支払データNoを取得
                DtSetSHLog = New DataSet
                udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSetSHLog, "")
                Select Case udtSQL
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '支払履歴の読込み成功又はゼロ件
                    Case Else
                        'エラー時
                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        GoTo MakeWkData_Sha_Err_Exit
                End Select

                ' One call is made per log row. A payment number with several LOG_FL 4 rows
                ' therefore gets one delete-row insert per log row.
                For nCnt = 0 To DtSetSHLog.Tables(0).Rows.Count - 1

                    '支払履歴データヘッダを読込む
                    '仕訳データを作成する上で、異動日（削除日）が必要なため
                    '最終異動分のデータを取得する必要がある
                    nRet = Seek_DR81_SHA_HD_LOG(DtSetSHLog.Tables(0).Rows(nCnt)("DATA_NO"), sMntYmd, PO_ErrMsg)
                    If nRet <> 0 Then
                        'エラー時
                        GoTo MakeWkData_Sha_Err_Exit
                    End If

                    'ワークに削除分仕訳を作成する処理（伝票日付注意）
                    nRet = Insert_WF23_SIWAKE_SHA_Aka(DtSetSHLog.Tables(0).Rows(nCnt)("DATA_NO"), sMntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, DtSetSHLog.Tables(0).Rows(nCnt)("MNT_YMD"))
                    '削除された支払の履歴ヘッダを抽出し、削除された支払額など
                    '履歴後なのでデータがない、基になるデータは一部消えている
                    If nRet <> 0 Then
                        ' Same rule as the first pass: any nonzero result, including 15, stops the
                        ' build.
                        GoTo MakeWkData_Sha_Err_Exit
                    End If
                    '進捗状況
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt((nCnt + 1) * 100 / DtSetSHLog.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    Application.DoEvents()

                    '中止
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo MakeWkData_Sha_Err_Exit
                    End If

                Next

                ' Closes the third progress block after the deletion pass.
                m_Step_MakeWk.PbrVal += 100
                '進捗状況
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            ' Reached when every step succeeded, or when red-black work was skipped.
            MakeWkData_Sha = 0

            ' Leaving the Try block runs Finally first, so both DataSets are disposed before the
            ' exit label.
            GoTo MakeWkData_Sha_Exit

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this module's
            ' type and method name. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message
            ' already set.
            Try
                If DtSetSiwake_Sha IsNot Nothing Then
                    DtSetSiwake_Sha.Dispose()
                    DtSetSiwake_Sha = Nothing
                End If

                If DtSetSHLog IsNot Nothing Then
                    DtSetSHLog.Dispose()
                    DtSetSHLog = Nothing
                End If

            Catch ex2 As Exception

            End Try

        End Try

' Both labels fall through to End Function. The error exit and the normal exit differ only in the
' return value already assigned.
MakeWkData_Sha_Err_Exit:

MakeWkData_Sha_Exit:

    End Function

    '''<summary>
    '''売上履歴データ　ヘッダログ読込(キー:データ№)
    '''</summary>
    '''<param name="PI_DataNo">売上データNo</param>
    '''<param name="PO_MntYmd">処理年月日(取得用)</param>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK 15:該当なし(削除された) -255:Err</returns>
    Private Function Seek_DR11_URI_HD_LOG( _
        ByVal PI_DataNo As Integer, _
        ByRef PO_MntYmd As String, _
        ByRef PO_ErrMsg As String) As Integer

        ' Sales version: it matches only log rows that are both posted (TENSO_FL 1) and recorded
        ' (KEIJO_FL 1).
        Seek_DR11_URI_HD_LOG = -255

        Dim udtSQL As Com01Def.Com01Err
        Dim sSQL As String
        Dim DtSet As DataSet = Nothing

        Try
            ' Outputs are cleared first, so on any failure the caller gets an empty date, never a
            ' stale one.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSQL = ""
            ' TOP 1 with ORDER BY MNT_YMD DESC picks the newest matching log row. With three
            ' matching rows, only the one with the greatest MNT_YMD comes back.
            sSQL = sSQL & "SELECT TOP 1 "
            sSQL = sSQL & " UHL.MNT_YMD "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " DR11_URI_HD_LOG AS UHL "
            sSQL = sSQL & "WHERE "
            ' PI_DataNo is an Integer, so it is concatenated as bare digits without quotes.
            sSQL = sSQL & " UHL.DATA_NO = " & PI_DataNo & " AND "
            sSQL = sSQL & " UHL.TENSO_FL = " & 1 & " AND "
            sSQL = sSQL & " UHL.KEIJO_FL = " & 1 & " AND "
            sSQL = sSQL & " UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            sSQL = sSQL & "ORDER BY "
            sSQL = sSQL & " UHL.MNT_YMD DESC "

            DtSet = New DataSet
            udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSet, "")
            Select Case udtSQL
                ' Ok means at least one row was returned. The Rows(0) read below depends on that.
                Case Com01Def.Com01Err.Ok
                    '売上ヘッダの読込成功

                Case Com01Def.Com01Err.Inv
                    'エラー時
                    '売上ヘッダはデータがある前提
                    Seek_DR11_URI_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf & _
                                "（売上データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo Seek_DR11_URI_HD_LOG_Exit

                Case Else
                    'エラー時
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    GoTo Seek_DR11_URI_HD_LOG_Exit
            End Select

            ' The MNT_YMD cell is converted implicitly from Object to String.
            PO_MntYmd = DtSet.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR11_URI_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Same message pattern as the other functions, naming this method.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                ' Always disposes the DataSet, whether the function succeeded, failed or threw.
                If DtSet IsNot Nothing Then
                    DtSet.Dispose()
                    DtSet = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try

Seek_DR11_URI_HD_LOG_Exit:

    End Function

    '''<summary>
    '''入金履歴データ　ヘッダログ読込(キー:データ№)
    '''</summary>
    '''<param name="PI_DataNo">入金データNo</param>
    '''<param name="PO_MntYmd">処理年月日(取得用)</param>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK 15:該当なし(削除された) -255:Err</returns>
    Private Function Seek_DR71_NYUKN_HD_LOG( _
        ByVal PI_DataNo As Integer, _
        ByRef PO_MntYmd As String, _
        ByRef PO_ErrMsg As String) As Integer

        ' Deposit version: unlike the sales and purchase lookups, it filters on TENSO_FL only,
        ' with no KEIJO_FL condition.
        Seek_DR71_NYUKN_HD_LOG = -255

        Dim udtSQL As Com01Def.Com01Err
        Dim sSQL As String
        Dim DtSet As DataSet = Nothing

        Try
            ' Cleared first so a failed lookup leaves an empty date.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSQL = ""
            sSQL = sSQL & "SELECT TOP 1 "
            sSQL = sSQL & " NHL.MNT_YMD "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " DR71_NYUKN_HD_LOG AS NHL "
            sSQL = sSQL & "WHERE "
            ' The Integer data number goes into the SQL as bare digits.
            sSQL = sSQL & " NHL.DATA_NO = " & PI_DataNo & " AND "
            sSQL = sSQL & " NHL.TENSO_FL = " & 1 & " AND "
            sSQL = sSQL & " NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            sSQL = sSQL & "ORDER BY "
            sSQL = sSQL & " NHL.MNT_YMD DESC "

            DtSet = New DataSet
            udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSet, "")
            Select Case udtSQL
                ' Ok guarantees the row that is read below.
                Case Com01Def.Com01Err.Ok
                    '入金ヘッダの読込成功

                Case Com01Def.Com01Err.Inv
                    'エラー時
                    '入金ヘッダはデータがある前提
                    Seek_DR71_NYUKN_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf & _
                                "（入金データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo Seek_DR71_NYUKN_HD_LOG_Exit

                Case Else
                    'エラー時
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                    GoTo Seek_DR71_NYUKN_HD_LOG_Exit
            End Select

            ' The newest MNT_YMD is copied out with an implicit Object-to-String conversion.
            PO_MntYmd = DtSet.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR71_NYUKN_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                ' Disposal runs on every exit path, and its own errors are ignored.
                If DtSet IsNot Nothing Then
                    DtSet.Dispose()
                    DtSet = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try

Seek_DR71_NYUKN_HD_LOG_Exit:

    End Function

    '''<summary>
    '''仕入履歴データ　ヘッダログ読込(キー:データ№)
    '''</summary>
    '''<param name="PI_DataNo">仕入データNo</param>
    '''<param name="PO_MntYmd">処理年月日(取得用)</param>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK 15:該当なし(削除された) -255:Err</returns>
    Private Function Seek_DR31_SIR_HD_LOG( _
        ByVal PI_DataNo As Integer, _
        ByRef PO_MntYmd As String, _
        ByRef PO_ErrMsg As String) As Integer

        ' Purchase version: the same filters as the sales lookup, posted and recorded, against the
        ' purchase log.
        Seek_DR31_SIR_HD_LOG = -255

        Dim udtSQL As Com01Def.Com01Err
        Dim sSQL As String
        Dim DtSet As DataSet = Nothing

        Try
            ' Cleared first, so the caller sees an empty date on any failure.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSQL = ""
            sSQL = sSQL & "SELECT TOP 1 "
            sSQL = sSQL & " SHL.MNT_YMD "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " DR31_SIR_HD_LOG AS SHL "
            sSQL = sSQL & "WHERE "
            ' Data number, company and both flags together narrow the search to one document's
            ' posted history.
            sSQL = sSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            sSQL = sSQL & " SHL.TENSO_FL = " & 1 & " AND "
            sSQL = sSQL & " SHL.KEIJO_FL = " & 1 & " AND "
            sSQL = sSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            sSQL = sSQL & "ORDER BY "
            sSQL = sSQL & " SHL.MNT_YMD DESC "

            DtSet = New DataSet
            udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSet, "")
            Select Case udtSQL
                ' Ok guarantees at least one row, so Rows(0) below is safe to read.
                Case Com01Def.Com01Err.Ok
                    '仕入ヘッダの読込成功

                Case Com01Def.Com01Err.Inv
                    'エラー時
                    '仕入ヘッダはデータがある前提
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf & _
                                "（仕入データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo Seek_DR31_SIR_HD_LOG_Exit

                Case Else
                    'エラー時
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                    GoTo Seek_DR31_SIR_HD_LOG_Exit
            End Select

            ' The newest date is copied out as a String.
            PO_MntYmd = DtSet.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR31_SIR_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                If DtSet IsNot Nothing Then
                    DtSet.Dispose()
                    DtSet = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try

Seek_DR31_SIR_HD_LOG_Exit:

    End Function

    '''<summary>
    '''支払履歴データ　ヘッダログ読込(キー:データ№)
    '''</summary>
    '''<param name="PI_DataNo">支払データNo</param>
    '''<param name="PO_MntYmd">処理年月日(取得用)</param>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK 15:該当なし(削除された) -255:Err</returns>
    Private Function Seek_DR81_SHA_HD_LOG( _
        ByVal PI_DataNo As Integer, _
        ByRef PO_MntYmd As String, _
        ByRef PO_ErrMsg As String) As Integer

        ' Payment version: like the deposit lookup, it has no KEIJO_FL condition. MakeWkData_Sha
        ' calls it in both of its loops.
        Seek_DR81_SHA_HD_LOG = -255

        Dim udtSQL As Com01Def.Com01Err
        Dim sSQL As String
        Dim DtSet As DataSet = Nothing

        Try
            ' Cleared first, so the date variable shared by both loops is empty after any failed
            ' lookup.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSQL = ""
            sSQL = sSQL & "SELECT TOP 1 "
            sSQL = sSQL & " SHL.MNT_YMD "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " DR81_SHA_HD_LOG AS SHL "
            sSQL = sSQL & "WHERE "
            ' The date comes from the newest posted (TENSO_FL 1) row for this number and company.
            sSQL = sSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            sSQL = sSQL & " SHL.TENSO_FL = " & 1 & " AND "
            sSQL = sSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            sSQL = sSQL & "ORDER BY "
            sSQL = sSQL & " SHL.MNT_YMD DESC "

            DtSet = New DataSet
            udtSQL = FK01.gcnnMain.ExecuteAdapter(sSQL, DtSet, "")
            Select Case udtSQL
                ' Ok means a row exists for the read below.
                Case Com01Def.Com01Err.Ok
                    '支払ヘッダの読込成功

                Case Com01Def.Com01Err.Inv
                    'エラー時
                    '支払ヘッダはデータがある前提
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf & _
                                "（支払データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo Seek_DR81_SHA_HD_LOG_Exit

                Case Else
                    'エラー時
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                    GoTo Seek_DR81_SHA_HD_LOG_Exit
            End Select

            ' The newest posted date is passed back through sMntYmd in the caller.
            PO_MntYmd = DtSet.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR81_SHA_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                If DtSet IsNot Nothing Then
                    DtSet.Dispose()
                    DtSet = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try

Seek_DR81_SHA_HD_LOG_Exit:

    End Function

    '''<summary>
    '''売上分仕訳ワーク作成(黒データ)
    '''</summary>
    '''<param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    '''<returns>0:OK -255〜:Err</returns>
    Private Function Insert_WF23_SIWAKE_URI_Kuro( _
              ByRef PO_ErrMsg As String) As Integer
        ' Starts at failure, and only a successful RunSql sets 0.
        Insert_WF23_SIWAKE_URI_Kuro = -255

        Try

            '初期値設定
            PO_ErrMsg = ""
            Dim sSQL As String
            Dim udtSQL As Com01Def.Com01Err
            Dim nRows As Integer

            'SQL文作成
            sSQL = ""
            ' INSERT…SELECT copies one row per sales detail line into the work table. Columns are
            ' matched by position, so the column list and the SELECT list must stay in the same
            ' order.
            sSQL = sSQL & "INSERT INTO WF23_SIWAKE_URI ("
            sSQL = sSQL & " DATA_KBN, "
            sSQL = sSQL & " DATA_NO, "
            sSQL = sSQL & " MEI_SEQ,"
            sSQL = sSQL & " LINE_NO, "
            sSQL = sSQL & " DEN_YMD, "
            sSQL = sSQL & " DEN_NO, "
            sSQL = sSQL & " TOKSK_CD, "
            sSQL = sSQL & " TAX_PROC_FL, "
            sSQL = sSQL & " M32_TOKSK_RM, "
            sSQL = sSQL & " M32_BUGYO_TORISK, "
            sSQL = sSQL & " M28_BUGYO_BMN, "
            sSQL = sSQL & " TEKI_NM1, "
            sSQL = sSQL & " TEKI_NM2, "
            sSQL = sSQL & " KEIJO_FL, "
            sSQL = sSQL & " TENSO_FL, "
            sSQL = sSQL & " LOG_FL, "
            sSQL = sSQL & " MNT_YMD, "
            sSQL = sSQL & " DENKU_CD, "
            sSQL = sSQL & " DENKU_RM, "
            sSQL = sSQL & " ZEIDEN_FL, "
            sSQL = sSQL & " GENKAKE_FL, "
            sSQL = sSQL & " SUR_FUGO, "
            sSQL = sSQL & " TANKA_FUGO, "
            sSQL = sSQL & " KNG_FUGO, "
            sSQL = sSQL & " KAZEI_CD, "
            sSQL = sSQL & " ZEIRIT, "
            sSQL = sSQL & " BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " KIN, "
            sSQL = sSQL & " ZEIOFF, "
            sSQL = sSQL & " ZEI, "
            sSQL = sSQL & " IKKATUZEI,"
            sSQL = sSQL & " KARI_KMK, "
            sSQL = sSQL & " KASI_KMK "
            sSQL = sSQL & ") "
            sSQL = sSQL & "SELECT "
            ' DATA_KBN 0 and LOG_FL 0 mark these as black rows, the same values the payment red
            ' pass filters on in its own work table.
            sSQL = sSQL & " " & 0 & " AS DATA_KBN, "
            sSQL = sSQL & " UH.DATA_NO, "
            sSQL = sSQL & " UB.MEI_SEQ,"
            sSQL = sSQL & " UB.LINE_NO, "
            sSQL = sSQL & " UH.DEN_YMD, "
            sSQL = sSQL & " UH.DEN_NO, "
            sSQL = sSQL & " UH.TOKSK_CD, "
            sSQL = sSQL & " UH.TAX_PROC_FL, "
            sSQL = sSQL & " TK.TOKSK_RM AS M32_TOKSK_RM, "
            sSQL = sSQL & " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            sSQL = sSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            sSQL = sSQL & " UH.TEKI_NM1, "
            sSQL = sSQL & " UH.TEKI_NM2, "
            sSQL = sSQL & " UH.KEIJO_FL, "
            sSQL = sSQL & " UH.TENSO_FL, "
            sSQL = sSQL & " " & 0 & " AS LOG_FL, "
            sSQL = sSQL & " UH.MNT_YMD, "
            sSQL = sSQL & " UB.DENKU_CD, "
            sSQL = sSQL & " DK.DENKU_RM, "
            sSQL = sSQL & " DK.ZEIDEN_FL, "
            sSQL = sSQL & " DK.GENKAKE_FL, "
            sSQL = sSQL & " DK.SUR_FUGO, "
            sSQL = sSQL & " DK.TANKA_FUGO, "
            sSQL = sSQL & " DK.KNG_FUGO, "
            sSQL = sSQL & " UB.KAZEI_CD, "
            sSQL = sSQL & " UB.ZEIRIT, "
            ' ISNULL gives a single space when the LEFT JOIN finds no tax header for the line's
            ' KAZEI_CD.
            sSQL = sSQL & " ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " UB.KIN, "
            sSQL = sSQL & " UB.ZEIOFF, "
            sSQL = sSQL & " UB.ZEI, "
            sSQL = sSQL & " UB.IKKATUZEI, "
            sSQL = sSQL & " BSM.KARI_KMK, "
            sSQL = sSQL & " BSM.KASI_KMK "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " D11_URI_HD AS UH "
            ' The INNER JOINs drop any line without a matching voucher kind, Bugyo account
            ' mapping, customer or department. The LEFT JOIN keeps lines whose tax code has no
            ' header.
            sSQL = sSQL & " INNER JOIN D12_URI_BD AS UB ON "
            sSQL = sSQL & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sSQL = sSQL & "   UH.DATA_NO = UB.DATA_NO) "
            sSQL = sSQL & " INNER JOIN C06_DENKU AS DK ON "
            sSQL = sSQL & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sSQL = sSQL & "   UB.DENKU_CD = DK.DENKU_CD) "
            sSQL = sSQL & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            sSQL = sSQL & "  (UB.KAZEI_CD = KH.KAZEI) "
            sSQL = sSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL = sSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            sSQL = sSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            sSQL = sSQL & " INNER JOIN M32_TOKSK AS TK ON "
            sSQL = sSQL & "  (UH.KAISYA_CD = TK.KAISYA_CD AND "
            sSQL = sSQL & "   UH.TOKSK_CD = TK.TOKSK_CD) "
            sSQL = sSQL & " INNER JOIN M28_BUKA AS BK ON "
            sSQL = sSQL & "  (UH.KAISYA_CD = BK.KAISYA_CD AND "
            sSQL = sSQL & "   UH.BUKA_CD = BK.BUKA_CD) "
            sSQL = sSQL & "WHERE "
            ' Each condition appended from here on ends with AND. The company condition is added
            ' last and closes the WHERE clause, so any new condition must go before it.
            sSQL = sSQL & " DK.SIWAKE_FL = " & 1 & " AND "

            ' Posted output takes only vouchers that are both posted and recorded.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '出力対象が転記済分の場合
                '伝票は転記済であり、計上済であること
                sSQL = sSQL & " UH.TENSO_FL = " & 1 & " AND "
                sSQL = sSQL & " UH.KEIJO_FL = " & 1 & " AND "
            Else
                '出力対象が未転記分の場合
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    '赤黒転記を付ありを選択している場合
                    sSQL = sSQL & " ("
                    sSQL = sSQL & " ("
                    sSQL = sSQL & " UH.TENSO_FL <> " & 1 & " AND "
                    sSQL = sSQL & " UH.KEIJO_FL = " & 1 & " "
                    sSQL = sSQL & " ) OR ( "
                    sSQL = sSQL & " UH.TENSO_FL = " & 2 & " AND "
                    sSQL = sSQL & " UH.KEIJO_FL = " & 0 & " "
                    sSQL = sSQL & " )"
                    sSQL = sSQL & " ) AND "
                Else
                    '赤黒転記なしの場合（未転記で計上済のデータ）
                    sSQL = sSQL & " UH.TENSO_FL <> " & 1 & " AND "
                    sSQL = sSQL & " UH.KEIJO_FL = " & 1 & " AND "
                End If
            End If

            ' Den filters by voucher date, and either bound may be blank. Leaving both blank
            ' applies no date filter. The bounds are compared as strings.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                '伝票日付from
                If VoucherDateFrom.Trim <> "" Then
                    '画面指定あり時
                    sSQL = sSQL & " UH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If

                '伝票日付to
                If VoucherDateTo.Trim <> "" Then
                    '画面指定あり時
                    sSQL = sSQL & " UH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                '締め日
                If VoucherDateFrom.Trim <> "" Then
                    ' The closing-date mode matches SIME_YMD exactly against the converted From
                    ' value, and VoucherDateTo is not used.
                    sSQL = sSQL & " UH.SIME_YMD = '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If

            '転記区分
            sSQL = sSQL & " BSM.TENKI_KBN = " & g_nUriTenkiKbn & " AND "

            sSQL = sSQL & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' nRows receives the row count from RunSql, but only the status decides the result.
            udtSQL = FK01.gcnnMain.RunSql(sSQL, nRows)
            Select Case udtSQL
                ' Each failure status gets its own message with a suffix naming the sales work
                ' table, and the return stays -255.
                Case Com01Def.Com01Err.PrKeyErr
                    'エラー時
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(奉行仕訳ワーク(売上))"
                    GoTo Insert_WF23_SIWAKE_URI_Kuro_Exit
                Case Com01Def.Com01Err.LockErr
                    'エラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(奉行仕訳ワーク(売上))"
                    GoTo Insert_WF23_SIWAKE_URI_Kuro_Exit
                Case Com01Def.Com01Err.Ok
                    '成功
                Case Else
                    'エラー時
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
                    GoTo Insert_WF23_SIWAKE_URI_Kuro_Exit
            End Select

            Insert_WF23_SIWAKE_URI_Kuro = 0

        Catch ex As Exception
            ' Exceptions from building or running the SQL end here, and the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

' Every error branch jumps here, skipping the assignment of 0.
Insert_WF23_SIWAKE_URI_Kuro_Exit:

    End Function

End Module
