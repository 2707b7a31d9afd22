' Builds the journal work data for sales, receipts and purchases, and sets up the progress-bar
' budget for the processing screen. SetStepInfo fills five step records. Each gets a maximum that
' depends on the output kind, the red/black transfer setting and which slip kinds are enabled. The
' MakeWkData functions then add to m_Step_MakeWk.PbrVal in units of 100, so their increments must
' stay in line with the figures SetStepInfo computes. Each MakeWkData function inserts black rows
' first; only for unissued output with red/black transfer on does it add red rows from changed and
' deleted history headers. Delete_WF24_SIWAKE_XXX_All empties the four work tables, and every
' function reports through PO_ErrMsg and returns -255 until it reaches its success line.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    ''' <summary>
    ''' Empties the four journal work tables in a fixed order: sales, receipts, purchases, payments.
    ''' It returns 0 only after all four deletes report Ok. A lock error or any other status stops
    ''' at that table with a message naming it, so tables later in the order are not attempted and
    ''' the -255 default is returned.
    ''' </summary>
    Private Function Delete_WF24_SIWAKE_XXX_All(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim nRet As Integer
        Dim rtn As Com01Def.Com01Err

        ' Default result; every Exit Function below and the Catch path leave this value as the
        ' return.
        Delete_WF24_SIWAKE_XXX_All = -255

        Try

            PO_ErrMsg = ""


            'WF24_SIWAKE_URI Delete文
            strSQL = ""
            strSQL = strSQL & "DELETE FROM WF24_SIWAKE_URI "

            'WF24_SIWAKE_URI Delete実行
            nRet = 0
            ' nRet is reset and passed in before each call, but only the returned status decides
            ' success here.
            rtn = gcnnMain.RunSql(strSQL, nRet)
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                ' A lock status gets its own message saying this or another terminal is busy,
                ' separate from the plain update-failure message in Case Else.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(売上))"
                    Exit Function
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の更新に失敗しました。"
                    Exit Function
            End Select


            'WF24_SIWAKE_NYK Delete文
            strSQL = ""
            strSQL = strSQL & "DELETE FROM WF24_SIWAKE_NYK "

            'WF24_SIWAKE_NYK Delete実行
            nRet = 0
            ' Reached only when the sales delete succeeded; the same three-way status check
            ' repeats for each table.
            rtn = gcnnMain.RunSql(strSQL, nRet)
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(入金))"
                    Exit Function
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の更新に失敗しました。"
                    Exit Function
            End Select


            'WF24_SIWAKE_SIR Delete文
            strSQL = ""
            strSQL = strSQL & "DELETE FROM WF24_SIWAKE_SIR "

            'WF24_SIWAKE_SIR Delete実行
            nRet = 0
            rtn = gcnnMain.RunSql(strSQL, nRet)
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(仕入))"
                    Exit Function
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Function
            End Select


            'WF24_SIWAKE_SHA Delete文
            strSQL = ""
            strSQL = strSQL & "DELETE FROM WF24_SIWAKE_SHA "

            'WF24_SIWAKE_SHA Delete実行
            nRet = 0
            ' The payment table is emptied last, and the success value below is set only after
            ' this delete also returns Ok.
            rtn = gcnnMain.RunSql(strSQL, nRet)
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(支払))"
                    Exit Function
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(支払)の更新に失敗しました。"
                    Exit Function
            End Select


            Delete_WF24_SIWAKE_XXX_All = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message is the exception
            ' text followed by this module's type name and method name; the result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '---------------------------------------------------------------------
    '機能：ステップ情報を設定する
    '
    '引数：I/O PO_ErrMsg     : エラーメッセージ
    '
    '戻値：0    OK
    '      0以外エラー
    '
    '備考：
    '---------------------------------------------------------------------
    Private Function SetStepInfo(ByRef PO_ErrMsg As String) As Integer
        Dim nWkStep As Integer
        Dim nPbrMax As Integer
        Dim nStepTime As Integer

        ' Stays -255 only if an exception occurs; there is no other failure path in this function.
        SetStepInfo = -255

        Try

            PO_ErrMsg = ""

            '「①大臣仕訳ワーク作成」
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                'マイナスデータ有り
                nStepTime = 300
            Else
                nStepTime = 100
            End If
            ' nWkStep adds the per-kind figure once for each enabled slip kind. 300 matches the
            ' MakeWkData functions adding 100 after the black insert and 100 after each of the two
            ' red loops; 100 matches the black insert alone. Example: all four kinds enabled with
            ' unissued output and red/black on gives 4 × 300 = 1200. Sales and receipts only,
            ' without red/black, gives 200.
            nWkStep = 0
            '伝票区分
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            ' Each step record gets its index, a zeroed current value and its maximum;
            ' ShowProgress is later called with StepNo, the running PbrVal and PbrMax.
            With m_Step_MakeWk
                .StepNo = 0
                .PbrVal = 0
                .PbrMax = nWkStep
            End With

            '「②売上、仕入の金額を設定」
            nWkStep = 0
            '伝票区分
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + 500
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + 500
            End If
            With m_Step_SetKin
                .StepNo = 1
                .PbrVal = 0
                .PbrMax = nWkStep
            End With


            '「③ワークの読込」
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                'マイナスデータ有り
                nStepTime = 200
            Else
                nStepTime = 100
            End If
            ' Reading the work uses 200 per enabled kind when red rows are being made and 100
            ' otherwise. Example: three kinds enabled with red/black on gives 600.
            nWkStep = 0
            '伝票区分
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nWkStep = nWkStep + nStepTime
            End If
            With m_Step_ReadWk
                .StepNo = 2
                .PbrVal = 0
                .PbrMax = nWkStep
            End With

            '「④データ反映」
            nPbrMax = 100
            ' The base of 100 always applies, and per-kind additions apply only for output kind
            ' Unissued. Example with Unissued, all four kinds and red/black transfer on: 100 + (100+200) +
            ' (100+100) + (100+200) + (100+100) = 1100. Any other output kind stays at 100.
            If g_nOutKbn = genmOutKbn.Unissued Then
                '伝票区分
                If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                    nPbrMax = nPbrMax + 100
                    If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nPbrMax = nPbrMax + 200
                    End If
                End If
                If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                    nPbrMax = nPbrMax + 100
                    If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nPbrMax = nPbrMax + 100
                    End If
                End If
                If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                    nPbrMax = nPbrMax + 100
                    If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nPbrMax = nPbrMax + 200
                    End If
                End If
                If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                    nPbrMax = nPbrMax + 100
                    If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nPbrMax = nPbrMax + 100
                    End If
                End If
            End If
            ' Step 3 takes the 100-based figure computed above.
            With m_Step_UpdateDb
                .StepNo = 3
                .PbrVal = 0
                .PbrMax = nPbrMax
            End With

            '「⑤大臣仕訳ファイル出力」
            With m_Step_WriteTxt
                ' The text-output step starts with a maximum of 0; nothing in this file sets a
                ' larger one.
                .StepNo = 4
                .PbrVal = 0
                .PbrMax = 0
            End With

            ' Success is returned only when all five step records have been filled without an
            ' exception.
            SetStepInfo = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function


    '---------------------------------------------------------------------
    '機能：大臣仕訳ワーク(売上)を作成する
    '
    '引数：I/O PI_frmSyori  : 処理中画面
    '      I/O PO_ErrMsg    : エラーメッセージ
    '
    '戻値：-100 キャンセルされた
    '         0 OK
    '      -255 エラー
    '
    '備考：黒データを作成し、未発行かつ赤黒転記有りの場合は
    '      履歴テーブルのデータから赤データも作成する
    '---------------------------------------------------------------------
    Private Function MakeWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim nRet As Integer
        Dim rtn As Com01Def.Com01Err
        Dim ds1 As DataSet = Nothing
        Dim ds2 As DataSet = Nothing
        Dim findno As Integer
        Dim strInsDate As String = ""
        ' The result stays -255 unless the end is reached (0) or the user cancels (-100).
        MakeWkData_Uri = -255

        Try

            PO_ErrMsg = ""


            '------------------------------------------------------------
            'WF24_SIWAKE_URI黒データ作成
            '------------------------------------------------------------
            nRet = Insert_WF24_SIWAKE_URI_Kuro(PO_ErrMsg)
            ' PO_ErrMsg is passed to the black insert, so any message it sets is what the caller
            ' sees; no progress is shown for a failed insert.
            If nRet <> 0 Then
                Exit Function
            End If
            ' First 100 of this kind's step-0 share: the black rows. When the red branch below is
            ' skipped, this is the full 100 that SetStepInfo allotted per kind.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


            '------------------------------------------------------------
            'WF24_SIWAKE_URI赤データ作成
            '------------------------------------------------------------
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                'アプリ上で赤黒テーブル作成
                '------------------------------------------------------------
                'WF24_SIWAKE_URIマイナスデータセレクト文
                '------------------------------------------------------------
                strSQL = ""
                ' DISTINCT gives a data number with several work rows only one red pass. Only rows
                ' that are current (LOG_FL Cur), TENSO_FL Henko and of data kind Real are picked.
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " DISTINCT SW.DATA_NO "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " WF24_SIWAKE_URI AS SW "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSQL = strSQL & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                ds1 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds1, "")

                Select Case rtn
                    ' Inv is accepted together with Ok; any other status aborts with a
                    ' read-failure message naming the sales work table.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。"
                        Exit Function
                End Select

                ' Handles each distinct data number of a current, changed, real row: it reads the
                ' matching header log, then inserts a red counterpart marked history-not-deleted.
                ' With zero rows the body never runs, so the per-row division below is never
                ' reached with a count of 0.
                For findno = 0 To ds1.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログを読む
                    nRet = Seek_DR11_URI_HD_LOG(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    '------------------------------------------------------------
                    'WF24_SIWAKE_URI赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_URI_Aka(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    ' Progress inside the loop is drawn in the 100-wide band above PbrVal without
                    ' changing PbrVal. With 3 rows the values are CInt(33.3)=33, CInt(66.7)=67,
                    ' then 100, so the last row reaches PbrVal+100 exactly.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds1.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    ' DoEvents lets the processing screen handle a Cancel click, and the flag is
                    ' checked once per row right after. Rows already inserted are not removed here
                    ' when cancelling.
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                ' Second 100 of the share, added after the changed-row loop even if it had no
                ' rows.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '伝票No⇒赤データで売上データヘッダーログを回す
                strSQL = ""
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " UHL.DATA_NO, UHL.MNT_YMD "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " DR11_URI_HD_LOG AS UHL "
                strSQL = strSQL & "WHERE "
                ' This query reads the header log table, not the work table: deleted headers
                ' flagged for change transfer for the current company. Single quotes in the
                ' company code are doubled so the value stays one SQL string literal.
                strSQL = strSQL & " UHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSQL = strSQL & " UHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds2 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds2, "")

                Select Case rtn
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                For findno = 0 To ds2.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログ(赤)を読む
                    nRet = Seek_DR11_URI_HD_LOG(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '------------------------------------------------------------
                    'WF24_SIWAKE_URI赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_URI_Aka(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_Del, PO_ErrMsg, CType(ds2.Tables(0).Rows(findno)("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds2.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Third 100, bringing this kind's total to 300, the red/black figure used by
                ' SetStepInfo.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            MakeWkData_Uri = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The Finally block runs on every exit, including the early Exit Function paths and
            ' cancel, so both datasets are disposed. Disposal errors are swallowed so they cannot
            ' replace the result or message already set.
            Try
                If Not ds1 Is Nothing Then
                    ds1.Dispose()
                    ds1 = Nothing
                End If
                If Not ds2 Is Nothing Then
                    ds2.Dispose()
                    ds2 = Nothing
                End If
            Catch ex As Exception


            End Try
        End Try

    End Function


    '---------------------------------------------------------------------
    '機能：大臣仕訳ワーク(入金)を作成する
    '
    '引数：I/O PI_frmSyori  : 処理中画面
    '      I/O PO_ErrMsg    : エラーメッセージ
    '
    '戻値：-100 キャンセルされた
    '         0 OK
    '      -255 エラー
    '
    '備考：黒データを作成し、未発行かつ赤黒転記有りの場合は
    '      履歴テーブルのデータから赤データも作成する
    '---------------------------------------------------------------------
    Private Function MakeWkData_Nyk(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim nRet As Integer
        Dim rtn As Com01Def.Com01Err
        Dim ds1 As DataSet = Nothing
        Dim ds2 As DataSet = Nothing
        Dim findno As Integer
        Dim strInsDate As String = ""
        ' Same layout as the sales version: -255 default, 0 at the end, -100 on cancel.
        MakeWkData_Nyk = -255

        Try

            PO_ErrMsg = ""


            '------------------------------------------------------------
            'WF24_SIWAKE_NYK黒データ作成
            '------------------------------------------------------------
            nRet = Insert_WF24_SIWAKE_NYK_Kuro(PO_ErrMsg)
            ' A failed receipt black insert leaves PbrVal unchanged, so the bar does not advance
            ' for this kind.
            If nRet <> 0 Then
                Exit Function
            End If
            ' The black insert always adds 100 to the shared step-0 value, which SetStepInfo
            ' already counted for receipts whenever the receipt transfer kind is not None.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


            '------------------------------------------------------------
            'WF24_SIWAKE_NYK赤データ作成
            '------------------------------------------------------------
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                'アプリ上で赤黒テーブル作成
                '------------------------------------------------------------
                'WF24_SIWAKE_NYKマイナスデータセレクト文
                '------------------------------------------------------------
                strSQL = ""
                ' Picks distinct data numbers from the receipt work table using the same three
                ' filters as for sales: current log flag, changed transfer flag and real data
                ' kind.
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " DISTINCT SW.DATA_NO "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " WF24_SIWAKE_NYK AS SW "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSQL = strSQL & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                ds1 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds1, "")

                Select Case rtn
                    ' Inv is treated as success; other statuses stop with a message naming the
                    ' receipt work table.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "大臣仕訳ワーク(入金)の読み込みに失敗しました。"
                        Exit Function
                End Select

                For findno = 0 To ds1.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログを読む
                    nRet = Seek_DR71_NYUKN_HD_LOG(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '------------------------------------------------------------
                    'WF24_SIWAKE_NYK赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_NYK_Aka(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    ' Draws progress inside the band from PbrVal to PbrVal+100; e.g. with 4 rows
                    ' the offsets are 25, 50, 75 and 100.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds1.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    System.Windows.Forms.Application.DoEvents()
                    ' Cancel returns -100, distinct from the -255 error value, so the caller can
                    ' tell a user stop from a failure.
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                ' Advances the shared value by 100 before the deleted-header pass, so that pass
                ' draws in the next band.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '伝票No⇒赤データで入金データヘッダーログを回す
                strSQL = ""
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " NHL.DATA_NO, NHL.MNT_YMD "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " DR71_NYUKN_HD_LOG AS NHL "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " NHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSQL = strSQL & " NHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                ' Only deleted receipt headers flagged for change transfer that belong to the
                ' current company (quotes doubled) are read.
                strSQL = strSQL & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds2 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds2, "")

                Select Case rtn
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                For findno = 0 To ds2.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログ(赤)を読む
                    nRet = Seek_DR71_NYUKN_HD_LOG(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '------------------------------------------------------------
                    'WF24_SIWAKE_NYK赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_NYK_Aka(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_Del, PO_ErrMsg, CType(ds2.Tables(0).Rows(findno)("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds2.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Closes this kind's 300 share of step 0.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            MakeWkData_Nyk = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposes both datasets on every exit path; a failure here is ignored and does not
            ' change the return value.
            Try
                If Not ds1 Is Nothing Then
                    ds1.Dispose()
                    ds1 = Nothing
                End If
                If Not ds2 Is Nothing Then
                    ds2.Dispose()
                    ds2 = Nothing
                End If
            Catch ex As Exception


            End Try
        End Try

    End Function


    '---------------------------------------------------------------------
    '機能：大臣仕訳ワーク(仕入)を作成する
    '
    '引数：I/O PI_frmSyori  : 処理中画面
    '      I/O PO_ErrMsg    : エラーメッセージ
    '
    '戻値：-100 キャンセルされた
    '         0 OK
    '      -255 エラー
    '
    '備考：黒データを作成し、未発行かつ赤黒転記有りの場合は
    '      履歴テーブルのデータから赤データも作成する
    '---------------------------------------------------------------------
    Private Function MakeWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim nRet As Integer
        Dim rtn As Com01Def.Com01Err
        Dim ds1 As DataSet = Nothing
        Dim ds2 As DataSet = Nothing
        Dim findno As Integer
        Dim strInsDate As String = ""
        ' Same result convention: -255 until success, -100 on cancel.
        MakeWkData_Sir = -255

        Try

            PO_ErrMsg = ""


            '------------------------------------------------------------
            'WF24_SIWAKE_SIR黒データ作成
            '------------------------------------------------------------
            nRet = Insert_WF24_SIWAKE_SIR_Kuro(PO_ErrMsg)
            ' Stops before the red branch if the purchase black insert fails, leaving the error
            ' text it set.
            If nRet <> 0 Then
                Exit Function
            End If
            ' Adds 100 to the shared step value; on the plain path this is the purchase kind's
            ' whole share.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


            '------------------------------------------------------------
            'WF24_SIWAKE_SIR赤データ作成
            '------------------------------------------------------------
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                'アプリ上で赤黒テーブル作成
                '------------------------------------------------------------
                'WF24_SIWAKE_SIRマイナスデータセレクト文
                '------------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " DISTINCT SW.DATA_NO "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " WF24_SIWAKE_SIR AS SW "
                strSQL = strSQL & "WHERE "
                ' Only rows that are current, changed and of the real data kind qualify; DISTINCT
                ' keeps each data number to one red pass.
                strSQL = strSQL & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSQL = strSQL & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                ds1 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds1, "")

                Select Case rtn
                    ' Inv and Ok both continue; anything else ends with a purchase work
                    ' read-failure message.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "大臣仕訳ワーク(仕入)の読み込みに失敗しました。"
                        Exit Function
                End Select

                For findno = 0 To ds1.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログを読む
                    nRet = Seek_DR31_SIR_HD_LOG(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    '------------------------------------------------------------
                    'WF24_SIWAKE_SIR赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_SIR_Aka(CInt(ds1.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    ' The inner progress value is PbrVal plus the rounded share of rows done,
                    ' capped at PbrVal+100 on the last row; PbrVal itself is not changed inside
                    ' the loop.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds1.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '伝票No⇒赤データで仕入データヘッダーログを回す
                strSQL = ""
                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " SHL.DATA_NO, SHL.MNT_YMD "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " DR31_SIR_HD_LOG AS SHL "
                strSQL = strSQL & "WHERE "
                ' Reads deleted purchase headers flagged for change transfer for the current
                ' company, returning their data number and maintenance time.
                strSQL = strSQL & " SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSQL = strSQL & " SHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds2 = New DataSet
                rtn = gcnnMain.ExecuteAdapter(strSQL, ds2, "")

                Select Case rtn
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                For findno = 0 To ds2.Tables(0).Rows.Count - 1
                    '「データ№」からデータヘッダーログ(赤)を読む
                    nRet = Seek_DR31_SIR_HD_LOG(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '------------------------------------------------------------
                    'WF24_SIWAKE_SIR赤データ作成
                    '------------------------------------------------------------
                    nRet = Insert_WF24_SIWAKE_SIR_Aka(CInt(ds2.Tables(0).Rows(findno)("DATA_NO")), strInsDate, enmDataKbn.Rireki_Del, PO_ErrMsg, CType(ds2.Tables(0).Rows(findno)("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    If nRet <> 0 Then
                        Exit Function
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((findno + 1) * 100) / ds2.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' The final 100 gives the purchase kind 300 in total for step 0, matching
                ' SetStepInfo.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            ' Reached only when the black insert, both queries and every red insert succeeded
            ' without a cancel.
            MakeWkData_Sir = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Cleanup runs whether the function succeeded, failed or was cancelled, and any error
            ' during disposal is ignored.
            Try
                If Not ds1 Is Nothing Then
                    ds1.Dispose()
                    ds1 = Nothing
                End If
                If Not ds2 Is Nothing Then
                    ds2.Dispose()
                    ds2 = Nothing
                End If
            Catch ex As Exception


            End Try
        End Try

    End Function

End Module
