' Builds the journal work tables for sales, receipts, purchases and payments, and keeps a
' step-based progress display up to date while it does so. Delete_WF21_SIWAKE_XXX_All empties the
' four work tables. SetStepInfo resets each of the five step records and sizes its maximum from
' the output mode, the red/black setting and which categories are enabled. The MakeWkData_
' functions then insert black rows and, in the Mi/Ari mode, red rows, adding only to the shared
' m_Step_MakeWk.PbrVal, so SetStepInfo has to run first. Every function returns 0 on success and
' -255 on failure, the MakeWkData_ functions return -100 on cancel, and the reason goes in
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors

Partial Module JournalExportModule

    ' 出力区分

    '---------------------------------------------------------------------------------------
    ' プロシージャ    : Delete_WF21_SIWAKE_XXX_All
    ' 機能            : 弥生仕訳ワーク全件削除処理
    ' 返り値          : 
    ' 機能説明        : 
    ' 備考            : 
    '---------------------------------------------------------------------------------------
    Private Function Delete_WF21_SIWAKE_XXX_All(ByRef PO_ErrMsg As String) As Integer
        ' -255 is the failure result and stays set unless all four DELETE statements succeed and
        ' the final assignment of 0 is reached, so every Exit Function and the Catch path report
        ' failure.
        Delete_WF21_SIWAKE_XXX_All = -255
        Try
            Dim w_strSQL As String
            Dim w_Com01Err As Com01Def.Com01Err
            '----------------------------------------------------------------
            ' エラーメッセージのクリア
            '----------------------------------------------------------------
            PO_ErrMsg = ""
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(売上)）
            '----------------------------------------------------------------
            w_strSQL = ""
            ' The work tables are emptied in a fixed order: sales, receipts, purchases, payments.
            ' The first DELETE that fails stops the function, and tables already emptied before it
            ' stay empty because nothing here restores them.
            w_strSQL = w_strSQL & "DELETE FROM WF21_SIWAKE_URI "
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(売上)）発行
            '----------------------------------------------------------------
            w_Com01Err = gcnnMain.RunSql(w_strSQL, 0)
            ' Only Ok lets the function continue. LockErr gets a message naming the locked table,
            ' and any other result code gets a generic update-failed message for that table.
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(弥生仕訳ワーク(売上))"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の更新に失敗しました。"
                    Exit Function
            End Select
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(入金)）
            '----------------------------------------------------------------
            w_strSQL = ""
            w_strSQL = w_strSQL & "DELETE FROM WF21_SIWAKE_NYK "
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(入金)）発行
            '----------------------------------------------------------------
            w_Com01Err = gcnnMain.RunSql(w_strSQL, 0)
            ' Same result handling as for the sales table, with the receipts table named in both
            ' messages.
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(弥生仕訳ワーク(入金))"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の更新に失敗しました。"
                    Exit Function
            End Select
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(仕入)）
            '----------------------------------------------------------------
            w_strSQL = ""
            w_strSQL = w_strSQL & "DELETE FROM WF21_SIWAKE_SIR "
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(仕入)）発行
            '----------------------------------------------------------------
            w_Com01Err = gcnnMain.RunSql(w_strSQL, 0)
            ' Same handling again, naming the purchases table.
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(弥生仕訳ワーク(仕入))"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Function
            End Select
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(支払)）
            '----------------------------------------------------------------
            w_strSQL = ""
            w_strSQL = w_strSQL & "DELETE FROM WF21_SIWAKE_SHA "
            '----------------------------------------------------------------
            ' SQL（弥生仕訳ワーク(支払)）発行
            '----------------------------------------------------------------
            w_Com01Err = gcnnMain.RunSql(w_strSQL, 0)
            ' Last of the four; only an Ok here lets the function reach its success result.
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(弥生仕訳ワーク(支払))"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(支払)の更新に失敗しました。"
                    Exit Function
            End Select
            ' Reached only when all four DELETE statements returned Ok.
            Delete_WF21_SIWAKE_XXX_All = 0
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this function itself, so the message holds the
            ' exception text, then the declaring type's name and this function's name. The return
            ' value stays -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            .GetMethod().ReflectedType.ToString & vbNewLine & _
                            .GetMethod().Name
            End With
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ    : SetStepInfo
    ' 機能            : プロセス状況（ステップ）情報のセット
    ' 返り値          : 
    ' 機能説明        : 
    ' 備考            : 
    '---------------------------------------------------------------------------------------
    Private Function SetStepInfo(ByRef PO_ErrMsg As String) As Integer
        ' Same result convention as the delete: -255 unless every step record has been filled in.
        SetStepInfo = -255
        Try
            '----------------------------------------------------------------
            ' エラーメッセージのクリア
            '----------------------------------------------------------------
            PO_ErrMsg = ""
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）のセット
            '----------------------------------------------------------------
            Dim w_intPbrVal As Integer
            ' w_intMax is what one enabled category adds to a step, and w_intPbrVal accumulates
            ' that step's maximum.
            Dim w_intMax As Integer
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）弥生仕訳ワーク作成
            '----------------------------------------------------------------
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then
                '> 未出力で赤黒管理有りの場合
                w_intMax = 300
            Else
                ' 300 matches the three increments of 100 that each MakeWkData_ function makes in
                ' the Mi/Ari mode: after the black insert, after the work-table loop and after the
                ' history loop. In any other mode only the first increment happens, so 100 is
                ' used.
                w_intMax = 100
            End If
            ' Each category whose transfer setting is not None adds w_intMax. For example, Mi with
            ' Ari and all four categories enabled gives 4 × 300 = 1200, while another mode with
            ' only sales and purchases enabled gives 2 × 100 = 200. With no category enabled the
            ' maximum is 0.
            w_intPbrVal = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            ' StepNo is the index passed to ShowProgress. PbrVal restarts at 0 here, so calling
            ' this after work has begun would reset the bar.
            With m_Step_MakeWk
                .StepNo = 0
                .PbrVal = 0
                .PbrMax = w_intPbrVal
            End With
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）仕訳金額セット
            '----------------------------------------------------------------
            w_intPbrVal = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + 500
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + 500
            End If
            ' Step index 1; PbrVal restarts at 0 like the other steps.
            With m_Step_SetKin
                .StepNo = 1
                .PbrVal = 0
                .PbrMax = w_intPbrVal
            End With
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）弥生仕訳ワーク取込
            '----------------------------------------------------------------
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then
                '> 未出力で赤黒管理有りの場合
                w_intMax = 200
            Else
                ' For reading the work tables, each category adds 200 in the Mi/Ari mode and 100
                ' otherwise, so with all four enabled the maximum is 800 or 400.
                w_intMax = 100
            End If
            w_intPbrVal = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                w_intPbrVal = w_intPbrVal + w_intMax
            End If
            ' Step index 2, sized the same way as the work-table creation step but with its own
            ' per-category amount.
            With m_Step_ReadWk
                .StepNo = 2
                .PbrVal = 0
                .PbrMax = w_intPbrVal
            End With
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）ＤＢ更新処理
            '----------------------------------------------------------------
            w_intPbrVal = 100   ' 相手科目追加分
            ' Only in Mi mode do categories add to this step: 100 each, plus 200 more for sales
            ' and purchases or 100 more for receipts and payments when red/black is Ari. With all
            ' four enabled and Ari the total is 100 + 300 + 200 + 300 + 200 = 1100, and without
            ' Ari it is 100 + 4 × 100 = 500. Outside Mi it stays at the base 100.
            If g_nOutKbn = genmOutKbn.Mi Then
                ' 未出力の場合に作成
                If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                    w_intPbrVal = w_intPbrVal + 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        w_intPbrVal = w_intPbrVal + 200
                    End If
                End If
                If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                    w_intPbrVal = w_intPbrVal + 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        w_intPbrVal = w_intPbrVal + 100
                    End If
                End If
                If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                    w_intPbrVal = w_intPbrVal + 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        w_intPbrVal = w_intPbrVal + 200
                    End If
                End If
                If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                    w_intPbrVal = w_intPbrVal + 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        w_intPbrVal = w_intPbrVal + 100
                    End If
                End If
            End If
            ' Step index 3 takes the total built above.
            With m_Step_UpdateDb
                .StepNo = 3
                .PbrVal = 0
                .PbrMax = w_intPbrVal
            End With
            '----------------------------------------------------------------
            ' プロセスステータス情報（ＳＴＥＰ）テキスト出力
            '----------------------------------------------------------------
            With m_Step_WriteTxt
                ' The text-output step gets a maximum of 0 here, so this function does not size
                ' that step's progress.
                .StepNo = 4
                .PbrVal = 0
                .PbrMax = 0
            End With

            ' Reached only when all five step records are set.
            SetStepInfo = 0
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            .GetMethod().ReflectedType.ToString & vbNewLine & _
                            .GetMethod().Name
            End With
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ    : MakeWkData_Uri
    ' 機能            : 弥生仕訳ワーク作成(売上)
    ' 返り値          : 
    ' 機能説明        : 
    ' 備考            : 
    '---------------------------------------------------------------------------------------
    Private Function MakeWkData_Uri( _
                        ByRef PI_frmSyori As FRM_COM09_001, _
                        ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the sales work data is built, -100 on cancel, and keeps -255 for any
        ' other failure. A failing callee's message is passed back through PO_ErrMsg unchanged.
        MakeWkData_Uri = -255
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_strSQL As String
        Dim w_ds As DataSet = Nothing
        ' Both data sets start as Nothing, so the Finally block can tell which of them were
        ' created before an early exit.
        Dim w_dsKs As DataSet = Nothing
        ' Receives the sales-history lookup for the current DATA_NO and is handed straight to the
        ' red insert. The same variable is reused for every row of both loops.
        Dim w_UriHD_LOG As String = ""
        Try
            '----------------------------------------------------------------
            ' エラーメッセージのクリア
            '----------------------------------------------------------------
            PO_ErrMsg = ""
            '----------------------------------------------------------------
            ' 項目長固定情報の設定
            '----------------------------------------------------------------
            If Insert_WF21_SIWAKE_URI_Kuro(PO_ErrMsg) <> 0 Then
                ' A failing black insert ends the function with -255 and the insert's own message,
                ' before any progress is added.
                Exit Function
            End If
            ' The first 100 of this category's share of step 0. It is counted in every mode and is
            ' the full share SetStepInfo allows outside Mi/Ari.
            m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            ' Red rows are built only when the output mode is Mi and red/black handling is Ari;
            ' otherwise the function finishes after the black insert. VB's And evaluates both
            ' comparisons, which matters only if either side is changed to something with side
            ' effects.
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '> 未出力で赤黒管理有りの場合
                '----------------------------------------------------------------
                ' SQL（WF21_SIWAKE_XXX）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' Picks each distinct DATA_NO among work rows with LOG_FL 0, TENSO_FL 2 and
                ' DATA_KBN 0, so a DATA_NO that appears on several work rows is processed only
                ' once.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " DISTINCT SW.DATA_NO "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " WF21_SIWAKE_URI AS SW "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " SW.LOG_FL = " & 0 & " AND "
                w_strSQL = w_strSQL & " SW.TENSO_FL = " & 2 & " AND "
                w_strSQL = w_strSQL & " SW.DATA_KBN = " & 0 & " "
                '----------------------------------------------------------------
                ' SQL（WF21_SIWAKE_XXX）発行
                '----------------------------------------------------------------
                w_ds = New DataSet
                ' Ok and Inv are both accepted, and the loop then runs over whatever Tables(0)
                ' holds. Any other result ends the function with a read-failure message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_ds, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_ds.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR11_URI_HD_LOG( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_UriHD_LOG, PO_ErrMsg) <> 0 Then
                        ' For each DATA_NO the history seek runs first and the red insert second,
                        ' with the seek's output carried in w_UriHD_LOG. This loop passes
                        ' Rireki_NotDel and an empty date, unlike the history loop below. A
                        ' failure in either call returns -255.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_URI_Aka( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_UriHD_LOG, enmDataKbn.Rireki_NotDel, _
                                PO_ErrMsg, "") <> 0 Then
                        ' Rows inserted for earlier DATA_NO values stay in the work table when a
                        ' later one fails, since nothing here removes them.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_ds.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' The progress shown inside the loop scales the rows to 100 on top of PbrVal
                    ' without changing it. Three rows, for example, show 33, 67 and 100 (CInt
                    ' rounds 66.67 up). The division only runs inside the loop, so zero rows never
                    ' divide by zero. DoEvents lets the form repaint and register a Cancel click
                    ' before the check below.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' Cancel is checked once per DATA_NO, after that row's insert, so rows
                        ' already written remain. -100 lets the caller tell a cancel apart from a
                        ' failure.
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' PbrVal moves only after the loop, by the full 100, so it matches the last value
                ' shown in the loop. With zero rows the bar simply jumps by 100.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '----------------------------------------------------------------
                ' SQL（DR11_URI_HD_LOG）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' The second pass reads this company's sales history headers with LOG_FL 4 and
                ' TENSO_FL 2, taking DATA_NO and MNT_YMD, and turns them into red rows marked as
                ' deleted history.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " UHL.DATA_NO, UHL.MNT_YMD "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " DR11_URI_HD_LOG AS UHL "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " UHL.LOG_FL = " & 4 & " AND "
                w_strSQL = w_strSQL & " UHL.TENSO_FL = " & 2 & " AND "
                ' Single quotes in the company code are doubled so the value stays inside the
                ' quoted SQL literal.
                w_strSQL = w_strSQL & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                '----------------------------------------------------------------
                ' SQL（DR11_URI_HD_LOG）発行
                '----------------------------------------------------------------
                w_dsKs = New DataSet
                ' Ok and Inv are accepted as in the work-table read; any other result gives a
                ' history-header read message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_dsKs, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_dsKs.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR11_URI_HD_LOG( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_UriHD_LOG, PO_ErrMsg) <> 0 Then
                        ' Same seek-then-insert order as the first loop, but the insert gets
                        ' Rireki_Del and the header's MNT_YMD converted with CStr.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_URI_Aka( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_UriHD_LOG, enmDataKbn.Rireki_Del, _
                                PO_ErrMsg, _
                                CStr(w_dsKs.Tables(0).Rows(w_i).Item("MNT_YMD"))) <> 0 Then
                        ' As in the first loop, a failure here returns -255 and leaves rows
                        ' inserted earlier in place.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_dsKs.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' The loop's rows are again scaled to 100, on top of a PbrVal that already
                    ' includes this category's first two increments.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' Same per-row cancel check as the first loop, with the same -100 result
                        ' and message.
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Third increment of 100, bringing this category to 300 in the Mi/Ari mode, which
                ' equals the w_intMax SetStepInfo uses for step 0.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            End If
            ' Reached when the black insert succeeds and, in the Mi/Ari mode, both loops finish
            ' with no failure or cancel.
            MakeWkData_Uri = 0
        Catch ex As Exception
            ' On an exception the message names this function and the return stays -255; the
            ' Finally block still disposes the data sets.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            .GetMethod().ReflectedType.ToString & vbNewLine & _
                            .GetMethod().Name
            End With
            Exit Function
        Finally
            ' Errors during disposal are swallowed so they cannot replace the result or message
            ' already set. An Exit Function inside Try still passes through this block.
            Try
                '----------------------------------------------------------------
                ' オブジェクトの解放
                '----------------------------------------------------------------
                If IsNothing(w_ds) = False Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
                If IsNothing(w_dsKs) = False Then
                    w_dsKs.Dispose()
                    w_dsKs = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ    : MakeWkData_Nyk
    ' 機能            : 弥生仕訳ワーク作成(入金)
    ' 返り値          : 
    ' 機能説明        : 
    ' 備考            : 
    '---------------------------------------------------------------------------------------
    Private Function MakeWkData_Nyk( _
                        ByRef PI_frmSyori As FRM_COM09_001, _
                        ByRef PO_ErrMsg As String) As Integer
        ' Same structure and results as the sales version, working on the receipts work table and
        ' the receipts history headers.
        MakeWkData_Nyk = -255
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_strSQL As String
        Dim w_ds As DataSet = Nothing
        Dim w_dsKs As DataSet = Nothing
        ' Carries the receipts-history lookup from Seek_DR71_NYUKN_HD_LOG into the red insert for
        ' the same DATA_NO, and is reused across rows.
        Dim w_NyukNHD_LOG As String = ""
        Try
            '----------------------------------------------------------------
            ' エラーメッセージのクリア
            '----------------------------------------------------------------
            PO_ErrMsg = ""
            '----------------------------------------------------------------
            ' 項目長固定情報の設定
            '----------------------------------------------------------------
            If Insert_WF21_SIWAKE_NYK_Kuro(PO_ErrMsg) <> 0 Then
                ' A failing black insert for receipts returns -255 with the insert's message and
                ' adds no progress.
                Exit Function
            End If
            ' Adds to the same m_Step_MakeWk.PbrVal as the other categories, so the bar keeps
            ' accumulating across categories.
            m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            ' Red receipt rows are built only in the Mi/Ari mode, matching the 300 per category
            ' that SetStepInfo allows there.
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '> 未出力で赤黒管理有りの場合
                '----------------------------------------------------------------
                ' SQL（WF21_SIWAKE_XXX）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' Distinct DATA_NO values from receipt work rows with LOG_FL 0, TENSO_FL 2 and
                ' DATA_KBN 0.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " DISTINCT SW.DATA_NO "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " WF21_SIWAKE_NYK AS SW "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " SW.LOG_FL = " & 0 & " AND "
                w_strSQL = w_strSQL & " SW.TENSO_FL = " & 2 & " AND "
                w_strSQL = w_strSQL & " SW.DATA_KBN = " & 0 & " "
                '
                w_ds = New DataSet
                ' Ok and Inv both continue; anything else gives the receipts work-table read
                ' message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_ds, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "弥生仕訳ワーク(入金)の読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_ds.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR71_NYUKN_HD_LOG( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_NyukNHD_LOG, PO_ErrMsg) <> 0 Then
                        ' The seek runs before the red insert so that w_NyukNHD_LOG holds this
                        ' DATA_NO's lookup. These rows go in as Rireki_NotDel with an empty date.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_NYK_Aka( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_NyukNHD_LOG, enmDataKbn.Rireki_NotDel, _
                                PO_ErrMsg, "") <> 0 Then
                        ' A failed insert returns -255; receipt rows already written for earlier
                        ' DATA_NO values stay.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_ds.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' The in-loop progress adds (row + 1) × 100 / count to PbrVal, for example 50
                    ' and then 100 with two rows, and DoEvents lets a Cancel click register.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' Cancelling after any row returns -100 and keeps the rows written so far.
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Second increment for receipts; with zero rows it is the only movement in this
                ' phase.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '----------------------------------------------------------------
                ' SQL（DR71_NYUKN_HD_LOG）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' This company's receipts history headers with LOG_FL 4 and TENSO_FL 2, with
                ' DATA_NO and MNT_YMD for the deleted-history red rows.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " NHL.DATA_NO, NHL.MNT_YMD "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " DR71_NYUKN_HD_LOG AS NHL "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " NHL.LOG_FL = " & 4 & " AND "
                w_strSQL = w_strSQL & " NHL.TENSO_FL = " & 2 & " AND "
                ' The company code has its single quotes doubled before it goes into the literal.
                w_strSQL = w_strSQL & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                '----------------------------------------------------------------
                ' SQL（DR71_NYUKN_HD_LOG）発行
                '----------------------------------------------------------------
                w_dsKs = New DataSet
                ' A result other than Ok or Inv ends the function with the receipts history-header
                ' read message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_dsKs, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_dsKs.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR71_NYUKN_HD_LOG( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_NyukNHD_LOG, PO_ErrMsg) <> 0 Then
                        ' Same seek-then-insert order, now with Rireki_Del and the header's
                        ' MNT_YMD as text.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_NYK_Aka( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_NyukNHD_LOG, enmDataKbn.Rireki_Del, _
                                PO_ErrMsg, _
                                CStr(w_dsKs.Tables(0).Rows(w_i).Item("MNT_YMD"))) <> 0 Then
                        ' A failure here returns -255 after earlier rows have already been
                        ' inserted.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_dsKs.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' Progress is scaled to 100 over this loop's rows on top of PbrVal, as in the
                    ' first loop.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' Same per-row cancel handling as the first loop.
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Third increment, completing 300 for receipts in the Mi/Ari mode.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If
            ' Success once the black insert and, in the Mi/Ari mode, both loops have completed.
            MakeWkData_Nyk = 0
        Catch ex As Exception
            ' The exception text is combined with this function's type and name; the result stays
            ' -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            .GetMethod().ReflectedType.ToString & vbNewLine & _
                            .GetMethod().Name
            End With
            Exit Function
        Finally
            ' Disposes whichever data sets were created, and ignores any error from doing so.
            Try
                '----------------------------------------------------------------
                ' オブジェクトの解放
                '----------------------------------------------------------------
                If IsNothing(w_ds) = False Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
                If IsNothing(w_dsKs) = False Then
                    w_dsKs.Dispose()
                    w_dsKs = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ    : MakeWkData_Sir
    ' 機能            : 弥生仕訳ワーク作成(仕入)
    ' 返り値          : 
    ' 機能説明        : 
    ' 備考            : 
    '---------------------------------------------------------------------------------------
    Private Function MakeWkData_Sir( _
                        ByRef PI_frmSyori As FRM_COM09_001, _
                        ByRef PO_ErrMsg As String) As Integer
        ' Same structure and results as the sales and receipts versions, for the purchases work
        ' table and purchase history headers.
        MakeWkData_Sir = -255
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_strSQL As String
        Dim w_ds As DataSet = Nothing
        Dim w_dsKs As DataSet = Nothing
        ' Carries the purchase-history lookup from Seek_DR31_SIR_HD_LOG into the red insert, and
        ' is reused for every row of both loops.
        Dim w_SirHD_LOG As String = ""
        Try
            '----------------------------------------------------------------
            ' エラーメッセージのクリア
            '----------------------------------------------------------------
            PO_ErrMsg = ""
            '----------------------------------------------------------------
            ' 項目長固定情報の設定
            '----------------------------------------------------------------
            If Insert_WF21_SIWAKE_SIR_Kuro(PO_ErrMsg) <> 0 Then
                ' A failing black insert for purchases returns -255 with that insert's message.
                Exit Function
            End If
            ' First 100 for purchases, added whether or not red rows follow.
            m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            ' Red purchase rows are built only when the output mode is Mi and red/black is Ari.
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '> 未出力で赤黒管理有りの場合
                '----------------------------------------------------------------
                ' SQL（WF21_SIWAKE_XXX）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' Distinct DATA_NO values from purchase work rows with LOG_FL 0, TENSO_FL 2 and
                ' DATA_KBN 0, each handled once.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " DISTINCT SW.DATA_NO "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " WF21_SIWAKE_SIR AS SW "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " SW.LOG_FL = " & 0 & " AND "
                w_strSQL = w_strSQL & " SW.TENSO_FL = " & 2 & " AND "
                w_strSQL = w_strSQL & " SW.DATA_KBN = " & 0 & " "
                '
                w_ds = New DataSet
                ' Ok and Inv continue to the loop; any other code gives the purchases work-table
                ' read message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_ds, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "弥生仕訳ワーク(仕入)の読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_ds.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR31_SIR_HD_LOG( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_SirHD_LOG, PO_ErrMsg) <> 0 Then
                        ' The seek must come before the insert because w_SirHD_LOG passes its
                        ' output on. These rows use Rireki_NotDel and an empty date.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_SIR_Aka( _
                                CInt(w_ds.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_SirHD_LOG, enmDataKbn.Rireki_NotDel, _
                                PO_ErrMsg, "") <> 0 Then
                        ' A failed insert returns -255, leaving earlier purchase rows in the work
                        ' table.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_ds.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' Progress within this loop tops out at PbrVal + 100 when the last row is
                    ' reached; DoEvents gives the Cancel button a chance to register.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' A cancel after any row returns -100 and keeps the rows written so far.
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Second increment for purchases, made even when the work-table query returned no
                ' rows.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '----------------------------------------------------------------
                ' SQL（DR31_SIR_HD_LOG）
                '----------------------------------------------------------------
                w_strSQL = ""
                ' This company's purchase history headers with LOG_FL 4 and TENSO_FL 2, read with
                ' DATA_NO and MNT_YMD.
                w_strSQL = w_strSQL & "SELECT "
                w_strSQL = w_strSQL & " SHL.DATA_NO, SHL.MNT_YMD "
                w_strSQL = w_strSQL & "FROM "
                w_strSQL = w_strSQL & " DR31_SIR_HD_LOG AS SHL "
                w_strSQL = w_strSQL & "WHERE "
                w_strSQL = w_strSQL & " SHL.LOG_FL = " & 4 & " AND "
                w_strSQL = w_strSQL & " SHL.TENSO_FL = " & 2 & " AND "
                ' Single quotes in gstrKaiCd are doubled so the literal stays closed.
                w_strSQL = w_strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                '----------------------------------------------------------------
                ' SQL（DR31_SIR_HD_LOG）発行
                '----------------------------------------------------------------
                w_dsKs = New DataSet
                ' Any result other than Ok or Inv ends the function with the purchase
                ' history-header read message.
                w_Com01Err = gcnnMain.ExecuteAdapter(w_strSQL, w_dsKs, "")
                Select Case w_Com01Err
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select
                '
                For w_i As Integer = 0 To w_dsKs.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------
                    ' 内部処理項目のセット
                    '----------------------------------------------------------------
                    If Seek_DR31_SIR_HD_LOG( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_SirHD_LOG, PO_ErrMsg) <> 0 Then
                        ' Each header row is sought and then inserted as Rireki_Del with its
                        ' MNT_YMD as text.
                        Exit Function
                    End If
                    '----------------------------------------------------------------
                    ' 項目長固定情報の設定
                    '----------------------------------------------------------------
                    If Insert_WF21_SIWAKE_SIR_Aka( _
                                CInt(w_dsKs.Tables(0).Rows(w_i).Item("DATA_NO")), _
                                w_SirHD_LOG, enmDataKbn.Rireki_Del, _
                                PO_ErrMsg, _
                                CStr(w_dsKs.Tables(0).Rows(w_i).Item("MNT_YMD"))) <> 0 Then
                        ' A failure returns -255 once earlier rows have been written.
                        Exit Function
                    End If
                    ' プログレスバーの表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_MakeWk.StepNo, _
                        m_Step_MakeWk.PbrVal + CInt((w_i + 1) * 100 / w_dsKs.Tables(0).Rows.Count), _
                        m_Step_MakeWk.PbrMax)
                    ' Same scaled progress and DoEvents as in the other loops.
                    System.Windows.Forms.Application.DoEvents()
                    '
                    '> 中止判定
                    If PI_frmSyori.CancelClicked = True Then
                        ' Same cancel result and message as in the other loops.
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Third increment, bringing purchases to the 300 SetStepInfo sized for the Mi/Ari
                ' mode.
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If
            ' Success once every required insert for purchases has completed.
            MakeWkData_Sir = 0
        Catch ex As Exception
            ' The message names this function, and the result stays -255 for the caller.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            .GetMethod().ReflectedType.ToString & vbNewLine & _
                            .GetMethod().Name
            End With
            Exit Function
        Finally
            ' Cleanup runs on every exit path, and any disposal error is ignored so the result and
            ' message already set stay as they are.
            Try
                '----------------------------------------------------------------
                ' オブジェクトの解放
                '----------------------------------------------------------------
                If IsNothing(w_ds) = False Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
                If IsNothing(w_dsKs) = False Then
                    w_dsKs.Dispose()
                    w_dsKs = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Function

End Module
