' Builds the accounting journal work data for the sales (Uri), deposit (Nyk) and purchase (Sir)
' kinds and sizes the progress bar for each processing stage. SetStepInfo must run first. It sets
' StepNo, a zero PbrVal and a PbrMax budget for five stage records, using the selected kinds and
' the g_nOutKbn/gunyAKAKUROTENKI_KBN pair. Each MakeWkData_ function then adds to the shared
' m_Step_MakeWk.PbrVal and reports it through the form's ShowProgress. Each one first runs its
' Kuro insert. Only when g_nOutKbn is Mi and the setting is Ari does it also make Aka rows, first
' for current work rows and then for deleted history headers. Every function returns 0 on success,
' -255 on failure and, for the MakeWkData_ functions, -100 when the user cancels.
Partial Module DepositJournalLoader

    '処理方法の設定
    Private Function SetStepInfo(ByRef PO_ErrMsg As String _
                                 ) As Integer
        ' The result starts at -255 so that any exception path reports failure, and only the last
        ' step of the Try sets 0. The five records filled below use StepNo 0 to 4 in the order the
        ' stages run.
        SetStepInfo = -255

        Try
            PO_ErrMsg = ""

            ' stepAll is reused as the running total for each stage in turn, and addStep is the
            ' weight that each selected kind adds to that total.
            Dim stepAll As Integer
            Dim addStep As Integer
            ' The weight of 300 matches what each MakeWkData_ function adds to PbrVal under Mi
            ' with Ari: 100 after the Kuro insert and 100 after each of its two Aka passes.
            ' Otherwise only the first 100 is added. Example: Mi with Ari and only Uri and Sir
            ' selected gives PbrMax 600.
            If g_nOutKbn = genmOutKbn.Mi And
                FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                addStep = 300
            Else
                addStep = 100
            End If
            stepAll = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            ' StepNo tells ShowProgress which stage bar to move. Resetting PbrVal to 0 lets a
            ' rerun start its counting from empty.
            With m_Step_MakeWk
                .StepNo = 0
                .PbrVal = 0
                .PbrMax = stepAll
            End With


            ' This stage counts only Uri and Sir, at 500 each, and g_nOutKbn is not consulted. If
            ' only Nyk or Sha is selected, PbrMax here is 0.
            stepAll = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                stepAll += 500
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                stepAll += 500
            End If
            With m_Step_SetKin
                .StepNo = 1
                .PbrVal = 0
                .PbrMax = stepAll
            End With


            ' Here the weight is 200 under Mi with Ari and 100 otherwise. Example: all four kinds
            ' selected give 800 with Ari and 400 without.
            If g_nOutKbn = genmOutKbn.Mi And
                FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                addStep = 200
            Else
                addStep = 100
            End If
            stepAll = 0
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                stepAll += addStep
            End If
            With m_Step_ReadWk
                .StepNo = 2
                .PbrVal = 0
                .PbrMax = stepAll
            End With


            ' The base of 100 is counted even when no kind is selected. Only Mi adds more.
            ' Example: Mi with Ari and every kind gives 100 + 300 + 200 + 300 + 200 = 1100;
            ' without Ari it is 500. Sumi always stays at 100.
            stepAll = 100
            If g_nOutKbn = genmOutKbn.Mi Then
                ' Uri and Sir each add 100 plus 200 under Ari, while Nyk and Sha each add 100 plus
                ' 100, so the weights are not equal across kinds.
                If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                    stepAll += 100  '消費税あり分
                    If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        stepAll += 200  '赤伝黒伝両方存在するデータあり
                    End If
                End If
                If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                    stepAll += 100
                    If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        stepAll += 100  '赤伝黒伝両方存在するデータあり
                    End If
                End If
                If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                    stepAll += 100  '消費税あり分
                    If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        stepAll += 200  '赤伝黒伝両方存在するデータあり
                    End If
                End If
                If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                    stepAll += 100
                    If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        stepAll += 100  '赤伝黒伝両方存在するデータあり
                    End If
                End If
            End If
            With m_Step_UpdateDb
                .StepNo = 3
                .PbrVal = 0
                .PbrMax = stepAll
            End With

            With m_Step_WriteTxt
                .StepNo = 4
                .PbrVal = 0
                .PbrMax = 0 '後でセットする
            End With

            ' This is reached only when every assignment above ran without an exception.
            SetStepInfo = 0
        Catch ex As Exception
            Dim stkTrace As System.Diagnostics.StackFrame

            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' module's type name and "SetStepInfo", and the return value stays -255.
            stkTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() &
                        vbCrLf & stkTrace.GetMethod().Name
        End Try

    End Function

    '売上ワークデータ作成
    Private Function MakeWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001,
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' The caller must run SetStepInfo first, because this function adds to
        ' m_Step_MakeWk.PbrVal and measures it against the PbrMax set there. The result is 0 on
        ' success, -100 on cancel and -255 on any other exit.
        MakeWkData_Uri = -255

        Dim ret As Com01Def.Com01Err
        Dim strSql As String

        ' Both DataSets are declared outside the Try so that the Finally block can dispose
        ' whichever ones were actually created.
        Dim DS_KURO As DataSet = Nothing
        Dim DS_AKA As DataSet = Nothing

        ' strSynMei is shared by both loops and is not cleared between rows.
        Dim strSynMei As String = ""

        Try
            PO_ErrMsg = ""

            '売上仕訳ワーク黒伝作成
            If Insert_WF23_SIWAKE_URI_Kuro(PO_ErrMsg) <> 0 Then
                ' Exit Try skips all later steps, so the result stays -255 and PO_ErrMsg keeps
                ' whatever the callee wrote into it.
                Exit Try
            End If
            ' This first block of 100 is the whole Uri share unless Mi with Ari is active. In that
            ' case the two blocks added below bring the share to 300.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                     m_Step_MakeWk.PbrVal,
                                     m_Step_MakeWk.PbrMax)

            ' Both conditions are tested, and when either fails only the Kuro insert is done for
            ' Uri.
            If g_nOutKbn = genmOutKbn.Mi And
                    FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                '現在データ検索
                strSql = ""
                ' DISTINCT makes each DATA_NO produce one Aka call, even when several work rows
                ' carry the same DATA_NO.
                strSql = strSql & "SELECT "
                strSql = strSql & " DISTINCT SW.DATA_NO "
                strSql = strSql & "FROM "
                strSql = strSql & " WF23_SIWAKE_URI AS SW "
                strSql = strSql & "WHERE "
                strSql = strSql & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSql = strSql & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                DS_KURO = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_KURO, "")   'rsを実行してDataSetに格納
                ' Ok and Inv are both accepted as a usable read. Any other code sets the message
                ' and returns -255.
                Select Case ret
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                        Exit Try
                End Select

                ' When the read finds no rows the loop body never runs, so the percentage below is
                ' never divided by a zero row count.
                For nLoopCnt As Integer = 0 To DS_KURO.Tables(0).Rows.Count - 1
                    '売上履歴黒伝検索
                    If Seek_DR11_URI_HD_LOG(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                            strSynMei,
                                            PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '売上仕訳ワーク赤伝作成(検索した履歴No.もっている黒伝がある場合)
                    If Insert_WF23_SIWAKE_URI_Aka(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_NotDel,
                                                  PO_ErrMsg,
                                                  "") <> 0 Then
                        Exit Try
                    End If


                    ' The loop shows progress inside the current block of 100 without changing
                    ' PbrVal. With 3 rows the offsets are CInt(33.3)=33, then CInt(66.7)=67, then
                    ' 100. With 4 rows they are 25, 50, 75 and 100.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_KURO.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    ' DoEvents lets the form repaint and handle a Cancel click before
                    ' CancelClicked is read. Cancel is checked only after a row's Aka insert has
                    ' run.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' PbrVal is advanced by a whole 100 only after the loop ends, so a cancelled run
                ' leaves the committed value at the previous block.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)

                '履歴データ検索
                strSql = ""
                strSql = strSql & "SELECT "
                strSql = strSql & " UHL.DATA_NO, UHL.MNT_YMD "
                strSql = strSql & "FROM "
                strSql = strSql & " DR11_URI_HD_LOG AS UHL "
                strSql = strSql & "WHERE "
                strSql = strSql & " UHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSql = strSql & " UHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSql = strSql & " UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                DS_AKA = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_AKA, "")   'rsを実行してDataSetに格納
                Select Case ret
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                        Exit Try
                End Select

                ' Each deleted history header gets its own Seek and Aka insert. Progress is scaled
                ' over this result set's row count, not the earlier one.
                For nLoopCnt As Integer = 0 To DS_AKA.Tables(0).Rows.Count - 1
                    'DR11_URI_HD_LOG検索
                    If Seek_DR11_URI_HD_LOG(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                            strSynMei,
                                            PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '売上仕訳ワーク赤伝作成(検索した履歴No.がない場合:履歴でデリート)
                    If Insert_WF23_SIWAKE_URI_Aka(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_Del,
                                                  PO_ErrMsg,
                                                  CStr(DS_AKA.Tables(0).Rows(nLoopCnt).Item("MNT_YMD"))) <> 0 Then
                        Exit Try
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_AKA.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' This third block brings Uri's share to 300, matching addStep in SetStepInfo for
                ' Mi with Ari.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)
            End If

            ' The result is 0 only after the Kuro insert and, when they apply, both Aka passes
            ' have finished without a cancel.
            MakeWkData_Uri = 0

        Catch ex As Exception
            Dim stkTrace As System.Diagnostics.StackFrame

            stkTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The method name and module type are appended so the message shows where the
            ' exception was caught. The result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() &
                        vbCrLf & stkTrace.GetMethod().Name
        Finally
            ' The inner Try swallows dispose errors, so cleanup can never replace the result or
            ' PO_ErrMsg set above.
            Try
                If Not DS_KURO Is Nothing Then
                    DS_KURO.Dispose()
                    DS_KURO = Nothing
                End If
                If Not DS_AKA Is Nothing Then
                    DS_AKA.Dispose()
                    DS_AKA = Nothing
                End If
            Catch ex As Exception
                'キャッチした例外の処理
            End Try
        End Try
    End Function

    '入金ワークデータ作成
    Private Function MakeWkData_Nyk(ByRef PI_frmSyori As FRM_COM09_001,
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' This follows the same contract as MakeWkData_Uri but works on the Nyk tables: 0 on
        ' success, -100 on cancel and -255 otherwise. It adds to the same m_Step_MakeWk.PbrVal, so
        ' its progress continues from wherever the earlier kinds left it.
        MakeWkData_Nyk = -255

        Dim ret As Com01Def.Com01Err
        Dim strSql As String

        Dim DS_KURO As DataSet = Nothing
        Dim DS_AKA As DataSet = Nothing

        Dim strSynMei As String = ""

        Try
            PO_ErrMsg = ""


            '入金仕訳ワーク黒伝作成
            If Insert_WF23_SIWAKE_NYK_Kuro(PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            ' The Nyk share of stage 0 is 100 here, or 300 in total under Mi with Ari, matching
            ' the addStep that SetStepInfo counted for g_nNykTenkiKbn.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                     m_Step_MakeWk.PbrVal,
                                     m_Step_MakeWk.PbrMax)

            ' The Aka passes run only under Mi with the Ari setting, and the same test sizes the
            ' Nyk weight in SetStepInfo.
            If g_nOutKbn = genmOutKbn.Mi And
                    FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                '現在データ検索
                strSql = ""
                strSql = strSql & "SELECT "
                strSql = strSql & " DISTINCT SW.DATA_NO "
                strSql = strSql & "FROM "
                strSql = strSql & " WF23_SIWAKE_NYK AS SW "
                strSql = strSql & "WHERE "
                strSql = strSql & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSql = strSql & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                ' Only rows with LOG_FL Cur, TENSO_FL Henko and DATA_KBN Real are read, one per
                ' distinct DATA_NO.
                strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                DS_KURO = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_KURO, "")   'rsを実行してDataSetに格納
                Select Case ret
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                        Exit Try
                End Select

                For nLoopCnt As Integer = 0 To DS_KURO.Tables(0).Rows.Count - 1
                    '入金履歴黒伝検索
                    If Seek_DR71_NYUKN_HD_LOG(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                              strSynMei,
                                              PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '入金仕訳ワーク赤伝作成(検索した履歴No.もっている黒伝がある場合)
                    If Insert_WF23_SIWAKE_NYK_Aka(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_NotDel,
                                                  PO_ErrMsg,
                                                  "") <> 0 Then
                        Exit Try
                    End If


                    ' The progress offset is scaled to 100 over this result set. For example, 5
                    ' rows show PbrVal+20, +40, and so on up to +100.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_KURO.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    ' A cancel ends the function with -100 and the cancel message, skipping the
                    ' deleted-history pass entirely.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)

                '履歴データ検索
                strSql = ""
                strSql = strSql & "SELECT "
                strSql = strSql & " NHL.DATA_NO, NHL.MNT_YMD "
                strSql = strSql & "FROM "
                strSql = strSql & " DR71_NYUKN_HD_LOG AS NHL "
                strSql = strSql & "WHERE "
                strSql = strSql & " NHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSql = strSql & " NHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                ' The company code is quoted with single quotes doubled, and only Delete/Henko
                ' header log rows for that company are read.
                strSql = strSql & " NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                DS_AKA = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_AKA, "")   'rsを実行してDataSetに格納
                Select Case ret
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                        Exit Try
                End Select

                For nLoopCnt As Integer = 0 To DS_AKA.Tables(0).Rows.Count - 1
                    'DR71_NYUKN_HD_LOG検索
                    If Seek_DR71_NYUKN_HD_LOG(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                              strSynMei,
                                              PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '入金仕訳ワーク赤伝作成(検索した履歴No.がない場合:履歴でデリート)
                    If Insert_WF23_SIWAKE_NYK_Aka(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_Del,
                                                  PO_ErrMsg,
                                                  CStr(DS_AKA.Tables(0).Rows(nLoopCnt).Item("MNT_YMD"))) <> 0 Then
                        Exit Try
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_AKA.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' After this block the Nyk share stands at 300, which is the full budget
                ' SetStepInfo gave it under Mi with Ari.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)
            End If

            ' Success is reported only when no Exit Try or exception cut the sequence short.
            MakeWkData_Nyk = 0

        Catch ex As Exception
            Dim stkTrace As System.Diagnostics.StackFrame

            stkTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() &
                        vbCrLf & stkTrace.GetMethod().Name
        Finally
            ' Dispose runs on both DataSets whatever path was taken, and any error during disposal
            ' is ignored.
            Try
                If Not DS_KURO Is Nothing Then
                    DS_KURO.Dispose()
                    DS_KURO = Nothing
                End If
                If Not DS_AKA Is Nothing Then
                    DS_AKA.Dispose()
                    DS_AKA = Nothing
                End If
            Catch ex As Exception
                'キャッチした例外の処理
            End Try
        End Try
    End Function

    '仕入ワークデータ作成
    Private Function MakeWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001,
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' This mirrors MakeWkData_Uri for the Sir tables and returns 0, -100 or -255 the same way.
        ' SetStepInfo must already have set m_Step_MakeWk.
        MakeWkData_Sir = -255

        Dim ret As Com01Def.Com01Err
        Dim strSql As String

        Dim DS_KURO As DataSet = Nothing
        Dim DS_AKA As DataSet = Nothing

        Dim strSynMei As String = ""

        Try
            PO_ErrMsg = ""


            '仕入仕訳ワーク黒伝作成
            If Insert_WF23_SIWAKE_SIR_Kuro(PO_ErrMsg) <> 0 Then
                ' A failed Sir Kuro insert stops the function with -255 before any progress is
                ' added.
                Exit Try
            End If
            ' This adds the first 100 of the Sir share. Under Mi with Ari, two more blocks of 100
            ' follow.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                     m_Step_MakeWk.PbrVal,
                                     m_Step_MakeWk.PbrMax)

            If g_nOutKbn = genmOutKbn.Mi And
                    FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                '現在データ検索
                strSql = ""
                strSql = strSql & "SELECT "
                strSql = strSql & " DISTINCT SW.DATA_NO "
                strSql = strSql & "FROM "
                strSql = strSql & " WF23_SIWAKE_SIR AS SW "
                strSql = strSql & "WHERE "
                strSql = strSql & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                strSql = strSql & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                ' One Aka call is made per distinct DATA_NO among the current, Henko, Real Sir
                ' work rows.
                strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                DS_KURO = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_KURO, "")   'rsを実行してDataSetに格納
                Select Case ret
                    ' Ok and Inv are both treated as a successful read, and any other result gives
                    ' the Sir read-failure message and -255.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                        Exit Try
                End Select

                For nLoopCnt As Integer = 0 To DS_KURO.Tables(0).Rows.Count - 1
                    '仕入履歴黒伝検索
                    If Seek_DR31_SIR_HD_LOG(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                            strSynMei,
                                            PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '仕入仕訳ワーク赤伝作成(検索した履歴No.もっている黒伝がある場合)
                    If Insert_WF23_SIWAKE_SIR_Aka(CInt(DS_KURO.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_NotDel,
                                                  PO_ErrMsg,
                                                  "") <> 0 Then
                        Exit Try
                    End If


                    ' Example: with 2 rows, progress shows PbrVal+50 and then PbrVal+100, while
                    ' PbrVal itself is unchanged until the loop ends.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_KURO.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    ' DoEvents keeps the form responsive so that a Cancel click can be seen
                    ' between rows.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)

                '履歴データ検索
                strSql = ""
                strSql = strSql & "SELECT "
                strSql = strSql & " SHL.DATA_NO, SHL.MNT_YMD "
                strSql = strSql & "FROM "
                strSql = strSql & " DR31_SIR_HD_LOG AS SHL "
                strSql = strSql & "WHERE "
                strSql = strSql & " SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSql = strSql & " SHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                ' The single-quote doubling keeps the company code a single SQL literal. Only the
                ' current company's Delete/Henko Sir header log rows are read.
                strSql = strSql & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                DS_AKA = New DataSet 'データセットオブジェクトの生成
                ret = FK01.gcnnMain.ExecuteAdapter(strSql, DS_AKA, "")   'rsを実行してDataSetに格納
                Select Case ret
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        '処理なし
                    Case Else
                        PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                        Exit Try
                End Select

                For nLoopCnt As Integer = 0 To DS_AKA.Tables(0).Rows.Count - 1
                    'DR31_SIR_HD_LOG検索
                    If Seek_DR31_SIR_HD_LOG(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                            strSynMei,
                                            PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '仕入仕訳ワーク赤伝作成(検索した履歴No.がない場合:履歴でデリート)
                    If Insert_WF23_SIWAKE_SIR_Aka(CInt(DS_AKA.Tables(0).Rows(nLoopCnt).Item("DATA_NO")),
                                                  strSynMei,
                                                  enmDataKbn.Rireki_Del,
                                                  PO_ErrMsg,
                                                  CStr(DS_AKA.Tables(0).Rows(nLoopCnt).Item("MNT_YMD"))) <> 0 Then
                        Exit Try
                    End If

                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                             m_Step_MakeWk.PbrVal + CInt((nLoopCnt + 1) * 100 / DS_AKA.Tables(0).Rows.Count),
                                             m_Step_MakeWk.PbrMax)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' This final block completes the 300 that SetStepInfo reserved for Sir under Mi
                ' with Ari.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo,
                                         m_Step_MakeWk.PbrVal,
                                         m_Step_MakeWk.PbrMax)

            End If

            ' The result is 0 only when all steps completed without error or cancel.
            MakeWkData_Sir = 0

        Catch ex As Exception
            Dim stkTrace As System.Diagnostics.StackFrame

            stkTrace = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() &
                        vbCrLf & stkTrace.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so that they cannot mask the real outcome of the
            ' function.
            Try
                If Not DS_KURO Is Nothing Then
                    DS_KURO.Dispose()
                    DS_KURO = Nothing
                End If
                If Not DS_AKA Is Nothing Then
                    DS_AKA.Dispose()
                    DS_AKA = Nothing
                End If
            Catch ex As Exception
                'キャッチした例外の処理
            End Try
        End Try
    End Function

End Module
