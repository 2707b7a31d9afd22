' Prepares, registers and bulk-deletes imported order slips. UpdateHtuStruct totals one slip's
' body lines by tax code and rate in the shared list g_TotalByZeirit, runs the slip-level tax
' calculation, adds each group's rounding remainder to one matching line, and appends tax lines.
' InsertHtuDataFromList sends every header in _htuHeaders to the data class one at a time, showing
' progress and stopping on cancel. DataDeleteHtu first runs the query from MakeSqlHtuNyuuka_Check
' and refuses the whole deletion if any selected imported slip already has receipt history.
' Otherwise it deletes the slips listed by the data class inside one transaction, which is rolled
' back on any failure or cancel.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine


Partial Module HtuBodyImport

    ''' <summary>
    ''' 発注インポートデータの処理（発生処理）
    ''' </summary>
    ''' <param name="PO_HdStruct">インポート元の構造体</param>
    ''' <param name="PI_Sirsk">主処理残高処理選択情報</param>
    ''' <param name="PI_MaxBodySeq">発注データの最大の明細№</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了　0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function UpdateHtuStruct(ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                     PI_Sirsk As CLS_M42_Sirsk.gtypSirsk,
                                     PI_MaxBodySeq As Integer,
                                     ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255 so that every GoTo ExitFunction taken before RtnInt = 0, and the
        ' exception path, return a failure code.
        Dim RtnInt As Integer = -255

        'データクラスに渡す発注入力構造体
        Dim HtuBdStruct As New CLS_D21_Htu.gtypHtuBd
        ' Set only when AutoCalcDenpyoZei ran and succeeded; the remainder step below depends on
        ' it.
        Dim bAutoCalcZei As Boolean = False
        Dim strDenKu As String = ""
        ' Appended tax lines are numbered consecutively from this value, one per nonzero-rate
        ' group.
        Dim LineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try

            PO_ErrMsg = ""

            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            '税率集計
            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            'データチェックは納品CSV取り込み時実施済であるため、ここでは集計のみ行う
            g_TotalByZeirit = New List(Of typTotalByZeirit)
            ' g_TotalByZeirit was recreated just above, so only this slip's lines are totalled; an
            ' empty Bd leaves the list empty and no tax lines are added.
            For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                ' Changes made to HtuBdStruct reach the slip only through the assignment back to
                ' Bd(Line) further down.
                HtuBdStruct = PO_HdStruct.Bd(i)

                If AddToTotalByZeirit(HtuBdStruct.KAZEI_CD, _
                                      "", _
                                      HtuBdStruct.ZEIRIT, _
                                      HtuBdStruct.KIN, _
                                      HtuBdStruct.ZEIOFF, _
                                      HtuBdStruct.ZEI, _
                                      False, _
                                      "", _
                                      PO_ErrMsg) <> 0 Then

                    ' PO_ErrMsg keeps the message set by AddToTotalByZeirit, and RtnInt is still
                    ' -255.
                    GoTo ExitFunction
                End If

            Next i
            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ


            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            '消費税計算
            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            Select Case PO_HdStruct.TAX_PROC_FL
                ' Both branches make the same call; the tax processing flag passed in selects the
                ' calculation. Any other flag skips both the calculation and the remainder step.
                Case FKDef.genmTaxProcFl.DenUti     '伝票内消費税

                    '自動計算伝票
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                         PO_HdStruct.TAX_HSU_FL, _
                                         PO_ErrMsg, _
                                         False) <> 0 Then
                        GoTo ExitFunction
                    End If
                    bAutoCalcZei = True

                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto    '伝票総額消費税、明細総額消費税
                    '自動計算伝票
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                         PO_HdStruct.TAX_HSU_FL, _
                                         PO_ErrMsg, _
                                         False) <> 0 Then

                        GoTo ExitFunction
                    End If
                    bAutoCalcZei = True

            End Select

            '//修正 2014/06/25　伝票内消費税の端数処理を仕様変更
            'ラインに端数を加算
            If bAutoCalcZei Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    ' Zero-rate groups carry no tax, so they are skipped here and also when tax
                    ' lines are appended.
                    If g_TotalByZeirit(i).ZEIRIT <> 0 Then
                        For Line As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            HtuBdStruct = PO_HdStruct.Bd(Line)
                            If HtuBdStruct.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD AndAlso _
                                HtuBdStruct.ZEIRIT = g_TotalByZeirit(i).ZEIRIT Then
                                '伝票内消費税の場合は、本体額から端数を引く
                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    ' Moving the remainder from the net amount into the tax keeps
                                    ' the tax-inclusive line total the same.
                                    HtuBdStruct.ZEIOFF -= g_TotalByZeirit(i).HasuuZei
                                    HtuBdStruct.ZEI += g_TotalByZeirit(i).HasuuZei
                                    ' IKKATUZEI is copied to the body line only in the DenUti
                                    ' case; in the other modes it goes onto the appended tax line
                                    ' instead.
                                    HtuBdStruct.IKKATUZEI = g_TotalByZeirit(i).IKKATUZEI
                                Else
                                    HtuBdStruct.ZEI += g_TotalByZeirit(i).HasuuZei

                                End If
                                ' Writes the modified copy back into the list so the change is
                                ' kept.
                                PO_HdStruct.Bd(Line) = HtuBdStruct

                                ' Stops after the first match so the remainder is applied exactly
                                ' once per group.
                                Exit For
                            End If
                        Next Line
                    End If
                Next i
            End If
            '//修正 2014/06/25　伝票内消費税の端数処理を仕様変更
            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ


            Select Case PO_HdStruct.GENKAKE_FL
                ' The code chosen here is used only as DENKU_CD of the tax lines appended below,
                ' and depends only on GENKAKE_FL.
                Case FKDef.genmGenKakeFl.Cash
                    strDenKu = "975"
                Case FKDef.genmGenKakeFl.Mae
                    strDenKu = "985"
                Case Else
                    strDenKu = "965"
            End Select

            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            '消費税行追加（明細総額消費税、伝票総額消費税の場合）
            'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ
            If (PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse _
            PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) Then
                ' Tax lines are only appended for the two total-based modes. They come out sorted
                ' by KAZEI_CD and then ZEIRIT, so their order does not depend on the order in
                ' which the groups were collected.
                If g_TotalByZeirit.Count > 0 Then

                    '課税コード、消費税率の順に出力（特殊処理）
                    Dim aTotalByZeirit() As typTotalByZeirit = g_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray()

                    '集計された消費税率分の消費税行追加
                    For i As Integer = 0 To aTotalByZeirit.Count - 1
                        '消費税率が0でない場合
                        If aTotalByZeirit(i).ZEIRIT <> 0 Then
                            ' HtuBdStruct still holds the last body line read above, so Initialize
                            ' clears those fields before the tax line is filled in.
                            HtuBdStruct.Initialize()
                            ' Takes PI_MaxBodySeq as it stands and raises it after each appended
                            ' line. Example: 5 with two nonzero groups gives sequences 5 and 6.
                            ' The parameter is ByVal, so the caller's value does not change.
                            HtuBdStruct.HMEI_SEQ = PI_MaxBodySeq '発注明細SEQ
                            HtuBdStruct.LINE_NO = LineNo
                            HtuBdStruct.DENKU_CD = strDenKu '伝区(965or975or985)
                            HtuBdStruct.HIN_CD = FK01.gunyZEI_CD    '品コード
                            HtuBdStruct.HIN_NM1 = "消費税"
                            HtuBdStruct.HIN_SYU_CD = g_sHinSyuCd_Zei '品種コード

                            HtuBdStruct.KAZEI_CD = aTotalByZeirit(i).KAZEI_CD

                            HtuBdStruct.ZEIRIT = aTotalByZeirit(i).ZEIRIT

                            '//修正 2014/06/25　伝票内消費税の端数処理を仕様変更
                            HtuBdStruct.IKKATUZEI = aTotalByZeirit(i).IKKATUZEI
                            '//修正 2014/06/25　伝票内消費税の端数処理を仕様変更

                            HtuBdStruct.INPMAN = FK01.gstrInpMan

                            'データクラスへの更新指示（新規追加）
                            HtuBdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add

                            ' Appended after the remainder step, so these tax lines are never
                            ' counted as matching body lines there.
                            PO_HdStruct.Bd.Add(HtuBdStruct)

                            PI_MaxBodySeq += 1
                            LineNo += 1

                        End If
                    Next i
                End If
            End If

            ' Reached only when every step above succeeded without a GoTo.
            RtnInt = 0
        Catch exp As Exception

            'ER////////////////////////////////////////////////////////////////////////
            '例外が発生した時の処理
            Dim stkFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The message combines the exception text with the type and name of the method running
            ' at frame 0, which is this one.
            PO_ErrMsg = exp.Message & vbNewLine & vbNewLine & _
                        stkFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                        stkFrame.GetMethod.Name
            'ER////////////////////////////////////////////////////////////////////////

        End Try

' Shared exit for success, error GoTo paths and the exception path; the return code is whatever
' RtnInt holds at this point.
ExitFunction:
        Return RtnInt
    End Function
    ''' <summary>
    ''' 発注インポートデータの処理（登録処理）
    ''' </summary>
    ''' <param name="PI_frmSyori">処理中画面フォーム</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（プログラムエラー以外）</param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ（再仕入対象が発生した場合）</param>
    ''' <returns>0:正常終了　0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function InsertHtuDataFromList(ByRef PI_frmSyori As FRM_COM09_001, _
                                           ByRef PO_ErrMsg As String, _
                                           ByRef PO_SaiWrnMsg As String) As Integer
        ' Stays -255 for any nonzero insert result other than -150 or -100, and for exceptions.
        Dim RtnInt As Integer = -255

        Dim IntRtn As Integer

        Try

            PO_ErrMsg = ""

            PO_SaiWrnMsg = ""

            ' Fetched once, so every slip inserted in this run gets the same server time.
            Dim strTime As String = FK01.gcnnMain.GetSvrTime(False)

            '処理中画面フォームの初期設定
            PI_frmSyori.ShowProgress(2, 0, _htuHeaders.Count)

            ' Slips are inserted in list order. Each call receives the same PO_ErrMsg and
            ' PO_SaiWrnMsg, so the caller sees whatever the data class last wrote to them.
            For i As Integer = 0 To _htuHeaders.Count - 1

                'データクラスと連携
                IntRtn = SlipImportHelpers.g_clsHtu.InsertOneDenpyo(_htuHeaders(i), _
                                                                    strTime, _
                                                                    False, _
                                                                    PO_ErrMsg, _
                                                                    "", _
                                                                    PO_SaiWrnMsg)
                ' These two codes are passed to the caller unchanged; any other nonzero code is
                ' reported as -255.
                If IntRtn = -150 OrElse IntRtn = -100 Then

                    RtnInt = IntRtn

                    GoTo ExitFunction

                ElseIf IntRtn <> 0 Then

                    GoTo ExitFunction
                End If

                '処理中件数　表示
                PI_frmSyori.ShowProgress(2, i + 1, _htuHeaders.Count)

                'ウィンドウメッセージ処理
                Application.DoEvents()

                ' Checked after the slip has been inserted and shown in the progress bar. A slip
                ' inserted just before a cancel is not added to WriteCnt.
                If PI_frmSyori.CancelClicked Then
                    RtnInt = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitFunction
                End If

                '処理件数（登録）
                m_SyoriCnt.WriteCnt += 1

            Next i

            ' Success only after all headers were inserted without cancel; an empty _htuHeaders
            ' also returns 0.
            RtnInt = 0
        Catch exp As Exception

            'ER////////////////////////////////////////////////////////////////////////
            '例外が発生した時の処理
            Dim stkFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbNewLine & vbNewLine & _
                        stkFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                        stkFrame.GetMethod.Name
            'ER////////////////////////////////////////////////////////////////////////

        End Try

ExitFunction:

        Return RtnInt
    End Function
    ''' <summary>
    ''' 発注インポートデータの処理（削除処理）
    ''' </summary>
    ''' <param name="PI_OwnerForm">処理を呼び出した親FORM</param>
    ''' <param name="PI_ErrLogFullPath">エラーログファイルのフルパス</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Public Function DataDeleteHtu(ByVal PI_OwnerForm As System.Windows.Forms.Form, _
                                  ByVal PI_ErrLogFullPath As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        ' Remains -255 on any failure that does not set its own code. Codes set elsewhere: -50
        ' when deletion is refused, 15 when there is no data, 100 on cancel.
        Dim RtnInt As Integer = -255

        Dim IntRtn As Integer
        Dim COM_RTN As Com01Def.Com01Err

        Dim strTime As String

        ' True from a successful BeginTrans until Commit. The Finally block rolls back whenever it
        ' is still true, which covers every GoTo exit and every exception.
        Dim bMinyu As Boolean = False

        Dim frmSyori As FRM_COM09_001 = Nothing

        '作業用DataSet
        Dim dstCom As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            'エラーリストの初期化
            m_ImpErrLst.Clear()

            '登録処理中画面表示
            frmSyori = New FRM_COM09_001(PI_OwnerForm, _
                                        True, _
                                        New String() {"削除データの読み込み", "発注データの削除"})

            '処理中件数　初期化
            frmSyori.ShowProgress(0, 0, 2)

            ' One server time is passed to every DeleteOneDenpyo call.
            strTime = FK01.gcnnMain.GetSvrTime(False)

            ' The query returns only imported slips that match the data class's conditions and
            ' have at least one receipt row.
            Dim strSQL As String = MakeSqlHtuNyuuka_Check(PO_ErrMsg)

            dstCom = New DataSet
            ' The Ok branch reports every returned slip as blocked, while the Inv branch goes on
            ' to delete, so only Inv leads to deletion.
            COM_RTN = FK01.gcnnMain.ExecuteAdapter(strSQL, dstCom, "")
            Select Case COM_RTN
                Case Com01Def.Com01Err.Ok

                    '仕入が発生している場合、エラーリストに追加する
                    For i As Integer = 0 To dstCom.Tables(0).Rows.Count - 1
                        ' One error entry is added per slip number returned; the number is trimmed
                        ' of its padding before it is shown.
                        AddToImpDataErrLst_Delete(m_ImpErrLst, _
                                                  "発注番号:" & dstCom.Tables(0).Rows(i).Item("HTU_NO").ToString.Trim, _
                                                  "仕入が発生しているため、このデータを削除できません。")
                    Next i

                    'エラーがある場合、エラーログファイルへの書込み
                    If MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                        '指定したJHCSVパスが存在しない　または　エラーログ作成に失敗した時
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbNewLine & _
                                                "エラーログを作成できませんでした。"
                    Else
                        ' Both the log-file outcomes produce a message; only the text differs,
                        ' depending on whether MakeErrLogFile_Delete returned 0.
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbNewLine & _
                                                "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"

                    End If
                    ' Nothing is deleted when any matching slip has receipt history: the whole run
                    ' stops with -50.
                    g_Errmsg.Add(m_OneErrMsg)

                    RtnInt = -50

                Case Com01Def.Com01Err.Inv

                    frmSyori.CountUp(0)

                    'ウィンドウメッセージ処理
                    Application.DoEvents()

                    '処理中フォームでの「中止」ボタンクリック処理
                    If frmSyori.CancelClicked Then
                        'エラーメッセージあり
                        RtnInt = 100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo ExitFunction
                    End If

                    'データクラスでデータの復元を行う
                    Dim aHtuHd As New List(Of CLS_D21_Htu.gtypHtuHd)
                    ' With True, the data class fills aHtuHd with the slips to delete. A return of
                    ' 15 means none matched and is reported as its own code.
                    IntRtn = g_clsHtu.GetDenpyoLst(aHtuHd, _
                                                   PO_ErrMsg, _
                                                   True)
                    If IntRtn <> 0 Then
                        If IntRtn = 15 Then
                            'データ無し
                            RtnInt = 15
                            PO_ErrMsg = "指定した条件に一致する一括削除対象の発注伝票が存在しません。"
                        Else
                            PO_ErrMsg = "一括削除対象の発注伝票の検索に失敗しました。"
                        End If

                        GoTo ExitFunction
                    End If

                    frmSyori.CountUp(0)

                    'ウィンドウメッセージ処理
                    Application.DoEvents()

                    '処理中フォームでの「中止」ボタンクリック処理
                    If frmSyori.CancelClicked Then
                        'エラーメッセージあり
                        RtnInt = 100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo ExitFunction
                    End If

                    ' Started only after the check and the list load, so the loop's deletes all
                    ' share one transaction.
                    COM_RTN = FK01.gcnnMain.BeginTrans()
                    If COM_RTN <> 0 Then
                        PO_ErrMsg = "トランザクションの開始に失敗しました。"

                        GoTo ExitFunction
                    Else
                        bMinyu = True
                    End If

                    '処理中フォームの初期設定
                    frmSyori.ShowProgress(1, 0, aHtuHd.Count)

                    ' Each slip is deleted in turn. Any failure or cancel leaves bMinyu true, so
                    ' slips already deleted in this run are rolled back in Finally.
                    For i As Integer = 0 To aHtuHd.Count - 1

                        '伝票を１つずつ削除する（データクラスと連携）
                        IntRtn = g_clsHtu.DeleteOneDenpyo(aHtuHd(i), _
                                                          strTime, _
                                                          False, _
                                                          PO_ErrMsg)

                        ' RtnInt is still -255 here, so the failure code and DeleteOneDenpyo's
                        ' message reach the caller.
                        If IntRtn <> 0 Then
                            GoTo ExitFunction
                        End If

                        '処理中件数　表示
                        frmSyori.ShowProgress(1, i + 1, aHtuHd.Count)

                        'ウィンドウメッセージ処理
                        Application.DoEvents()

                        '処理中フォームでの「中止」ボタンクリック処理
                        If frmSyori.CancelClicked Then
                            'エラーメッセージあり
                            RtnInt = 100
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo ExitFunction
                        End If
                    Next i

                    aHtuHd.Clear()

                    'コミット
                    FK01.gcnnMain.Commit()

                    ' Cleared right after Commit so that Finally does not roll back committed
                    ' work.
                    bMinyu = False

                    RtnInt = 0

                Case Else

                    ' Any result other than Ok or Inv means the check query itself failed.
                    PO_ErrMsg = "一括削除対象の発注入荷履歴の検索に失敗しました。"

                    GoTo ExitFunction
            End Select

        Catch exp As Exception

            'ER////////////////////////////////////////////////////////////////////////
            '例外が発生した時の処理
            Dim stkFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbNewLine & vbNewLine & _
                                        stkFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                                        stkFrame.GetMethod.Name
            'ER////////////////////////////////////////////////////////////////////////

            GoTo ExitFunction
        Finally

            '未完了分があればロールバック
            If bMinyu = True Then
                ' Reached on every exit while the transaction is still open, including cancel,
                ' delete failure and exceptions.
                FK01.gcnnMain.RollBack()
                bMinyu = False
            End If

            ' Errors from closing the form are swallowed so that disposal of the DataSet below
            ' still runs.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
                '次へ
            End Try

            Try
                If dstCom IsNot Nothing Then
                    dstCom.Dispose()
                    dstCom = Nothing
                End If
            Catch ex As Exception
                '次へ
            End Try
        End Try

ExitFunction:
        ' Also reached after Finally when the exception handler's GoTo runs.
        Return RtnInt
    End Function

    ''' <summary>
    ''' 指定条件の仕入入荷履歴を取得する(引き落とし確認用)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時出力先</param>
    ''' <returns>SQL文</returns>
    Private Function MakeSqlHtuNyuuka_Check(ByRef PO_ErrMsg As String) As String

        ' The inner joins keep only headers that have a body line with a matching receipt row.
        ' DISTINCT collapses multiple bodies or receipts to one row per slip.
        Dim sbSQL As New StringBuilder

        With sbSQL
            .Length = 0
            .AppendLine("SELECT DISTINCT ")
            .AppendLine(" JH.KAISYA_CD, ")
            .AppendLine(" JH.HDATA_NO, ")
            .AppendLine(" JH.HTU_NO ")
            .AppendLine("FROM ")
            .AppendLine(" D21_HTU_HD AS JH ")
            .AppendLine("INNER JOIN D22_HTU_BD AS JB ON ")
            .AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
            .AppendLine("  JH.HDATA_NO = JB.HDATA_NO) ")
            .AppendLine("INNER JOIN D23_HTU_NYUUKA AS JS ON ")
            .AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
            .AppendLine("  JB.HMEI_SEQ = JS.HMEI_SEQ AND ")
            .AppendLine("  JB.HDATA_NO = JS.HDATA_NO) ")

            .AppendLine("WHERE ")

            ' Every optional condition ends in " AND " and the company condition always comes last
            ' without one, so the WHERE clause stays valid when all optional filters are empty.
            With g_clsHtu.m_Joken

                '発注№Fr
                If .HtuNo_Fr <> "" Then
                    ' Compared in trimmed, left-padded 9-character form; for example "123" becomes
                    ' six spaces followed by "123".
                    sbSQL.AppendLine(" JH.HTU_NO = '" & Com06.Com06_ForSql(.HtuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
                End If

                '作上日Fr
                If .Trk_Ymd_Fr <> "" Then
                    ' Single quotes are doubled before the date strings are embedded in the SQL
                    ' literal.
                    sbSQL.AppendLine(" JH.TRK_YMD >= '" & Replace(.Trk_Ymd_Fr, "'", "''") & "' AND ")
                End If

                '作上日To
                If .Trk_Ymd_To <> "" Then
                    sbSQL.AppendLine(" JH.TRK_YMD <= '" & Replace(.Trk_Ymd_To, "'", "''") & "' AND ")
                End If

                'インポート区分を指定にする
                sbSQL.AppendLine(" JH.IMPORT_FL = " & 1 & " AND ")

                '会社コード
                sbSQL.AppendLine(" JH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

                ' Rows come back in HDATA_NO order, which is also the order of the entries in the
                ' error list.
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine(" JH.HDATA_NO ASC ")
                Return sbSQL.ToString
            End With

        End With

    End Function

End Module
