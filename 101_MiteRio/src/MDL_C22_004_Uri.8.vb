' Edits sales slips and manages billing close dates for slip import and bulk deletion.
' UpdateUriStruct rebuilds the per-tax-rate totals in g_TotalByZeirit, moves rounding remainders
' onto body lines, appends tax lines, and decides whether the collection schedule is rebuilt.
' AddToSeiqSimChkLst and CheckSeiqSimeZumi cache one verdict per billing customer and close date
' in m_SeiqSimChk, so a rejected date is reported for every import row that uses it.
' InsertUriDataFromList writes each slip in m_UriHdLst while showing progress and allowing cancel.
' DataDeleteUri deletes the bulk-deletion slips inside one transaction that is rolled back on any
' failure or cancel.
Option Strict Off
Option Explicit On

Partial Module MDL_C22_004_Uri

    ''' <summary>
    ''' One cached close date for a billing customer. A non-empty ErrMsg marks the date as rejected,
    ''' and every later row that uses the date is reported with that message.
    ''' </summary>
    Private Structure typSimeYmd
        Dim SIME_YMD As String
        Dim WrnMsg As String
        Dim ErrMsg As String
        Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Per-customer cache entry, keyed by the trimmed customer code. SimeYmdLst holds each distinct
    ''' close date in the form returned by Com06_DDto99, trimmed.
    ''' </summary>
    Private Structure typTokskSimeYmd
        Dim TokskCd As String
        Dim TokskRm As String
        Dim SimeYmdLst As List(Of typSimeYmd)
        Dim SimeWrnCnt As Integer
        Sub Initialize()
            TokskCd = "" : TokskRm = ""
            ' The New is required because a List field in a Structure starts as Nothing; without
            ' it the first SimeYmdLst.Add would throw.
            SimeYmdLst = New List(Of typSimeYmd) : SimeYmdLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Root of the close-date cache held in m_SeiqSimChk, with one TokskLst entry per billing
    ''' customer seen so far.
    ''' </summary>
    Private Structure typSeiqSimChk
        Dim TokskLst As List(Of typTokskSimeYmd)
        Dim SimeWrnCnt As Integer
        Sub Initialize()
            TokskLst = New List(Of typTokskSimeYmd) : TokskLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure

    '==============================================================================
    '　機能：売上伝票１件分の消費税行・回収予定の編集
    '　引数：I/O PO_HdStruct      : 伝票ヘッダ
    '      ：I  PI_Toksk          : 請求先構造体
    '      ：I  PI_MaxBodySeq     : 追加する消費税行に付番するMEI_SEQ
    '      ：O  PO_ErrMsg         : エラーメッセージ（WinMsgBox表示用）
    '　戻値：  0:正常終了　以外：エラー　<0:FW　>0:アプリ
    '==============================================================================
    Private Function UpdateUriStruct(ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd _
                                   , ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk _
                                   , ByVal PI_MaxBodySeq As Integer _
                                   , ByRef PO_ErrMsg As String _
                                    ) As Integer

        'RETURN VALUE　-255:Windowsエラー
        Const THIS_FUNCTION_NAME As String = "UpdateUriStruct"

        ' rtn becomes 0 only when control reaches EndTry. Every GoTo EndPosition skips that
        ' assignment, so a failing callee makes this function return -255 together with the
        ' callee's PO_ErrMsg.
        Dim rtn As Integer = -255

        Dim ii As Integer = 0
        Dim BodyStruct As New CLS_D11_Uri.gtypUriBd
        Dim AutoCalced As Boolean = False
        Dim sHinSyuCd_Zei As String = ""
        Dim sSimeYmdFr As String = "", sSimeYmdTo As String = ""
        ' Each appended tax line takes the next number, starting at gunyTAX_LAST_LINE_NO, so the
        ' added lines get distinct LINE_NO values.
        Dim iLineNo As Integer = gunyTAX_LAST_LINE_NO

        Try

            PO_ErrMsg = ""

            '==========================================================================
            '変数の初期化
            '==========================================================================
            '********************************
            '消費税集計
            '********************************
            g_TotalByZeirit = New List(Of SlipImportHelpers.typTotalByZeirit)

            ' The totals are rebuilt from scratch on each call, because g_TotalByZeirit is
            ' replaced with a new list just above. Each body line's tax class, rate, amount, net
            ' and tax are fed in, and the first failure aborts the function.
            For ii = 0 To PO_HdStruct.Bd.Count - 1
                BodyStruct = PO_HdStruct.Bd(ii)
                If AddToTotalByZeirit(BodyStruct.KAZEI_CD, "", BodyStruct.ZEIRIT, BodyStruct.KIN _
                                      , BodyStruct.ZEIOFF, BodyStruct.ZEI, False, "", PO_ErrMsg) <> 0 Then
                    GoTo EndPosition
                End If
            Next

            ' Only DenUti, DenSoto and DenMeisaiSoto trigger the slip-level recalculation. For any
            ' other TAX_PROC_FL, AutoCalced stays False and the body lines keep their own tax.
            Select Case PO_HdStruct.TAX_PROC_FL
                Case genmTaxProcFl.DenUti
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then GoTo EndPosition
                    AutoCalced = True

                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then GoTo EndPosition
                    AutoCalced = True
            End Select

            If AutoCalced = True Then
                ' The HasuuZei and IKKATUZEI read here come from g_TotalByZeirit after
                ' AutoCalcDenpyoZei has run. Each group's HasuuZei is added to the first body line
                ' that matches both KAZEI_CD and ZEIRIT (see the Exit For), so a group's remainder
                ' lands on exactly one line.
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    ' Zero-rate groups carry no tax to adjust. The GoTo acts as a Continue for the
                    ' outer loop.
                    If g_TotalByZeirit(i).ZEIRIT = 0 Then GoTo NEXT_FOR
                    For j As Integer = 0 To PO_HdStruct.Bd.Count - 1
                        BodyStruct = PO_HdStruct.Bd(j)
                        If BodyStruct.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD _
                        AndAlso BodyStruct.ZEIRIT = g_TotalByZeirit(i).ZEIRIT Then
                            ' For DenUti, the remainder moves between ZEIOFF and ZEI, so their sum
                            ' is unchanged. For example, ZEIOFF 1000, ZEI 100 and HasuuZei 1
                            ' become 999 and 101, and the sum stays 1100. In the other modes only
                            ' ZEI grows.
                            If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                BodyStruct.ZEIOFF -= g_TotalByZeirit(i).HasuuZei
                                BodyStruct.ZEI += g_TotalByZeirit(i).HasuuZei
                                BodyStruct.IKKATUZEI = g_TotalByZeirit(i).IKKATUZEI
                            Else
                                BodyStruct.ZEI += g_TotalByZeirit(i).HasuuZei
                            End If
                            ' The adjusted line is stored back at index j. If gtypUriBd is a value
                            ' type, edits made only to BodyStruct would not reach the list.
                            PO_HdStruct.Bd(j) = BodyStruct
                            Exit For
                        End If
                    Next
NEXT_FOR:
                Next
            End If

            '********************************
            '消費税集計終了
            '********************************
            Select Case PO_HdStruct.GENKAKE_FL
                ' The DENKU_CD for added tax lines depends on GENKAKE_FL. Cash and Mae each have
                ' their own code, and every other value falls to the default code.
                Case genmGenKakeFl.Cash
                    sHinSyuCd_Zei = "971"
                Case genmGenKakeFl.Mae
                    sHinSyuCd_Zei = "981"
                Case Else
                    sHinSyuCd_Zei = "961"
            End Select
            ' Separate tax lines are appended only in DenSoto and DenMeisaiSoto. DenUti and the
            ' other modes add none.
            If (PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenSoto) OrElse (PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto) Then
                If g_TotalByZeirit.Count > 0 Then
                    ' Groups are sorted by KAZEI_CD, then ZEIRIT, so the appended lines come out
                    ' in a fixed order. For groups (1,8), (1,10) and (2,0), two lines are added,
                    ' with MEI_SEQ PI_MaxBodySeq and PI_MaxBodySeq+1; the zero-rate group is
                    ' skipped.
                    Dim TotalByZeiritArray = (From n In g_TotalByZeirit _
                                             Order By n.KAZEI_CD, n.ZEIRIT).ToArray
                    For ii = 0 To TotalByZeiritArray.Count - 1
                        If TotalByZeiritArray(ii).ZEIRIT = 0 Then GoTo NEXT_FOR_ADD
                        With BodyStruct
                            ' BodyStruct still holds the last body line read in the loop above.
                            ' Initialize clears it, so only the fields set in this block carry
                            ' over into the new tax line.
                            .Initialize()
                            .MEI_SEQ = PI_MaxBodySeq
                            .LINE_NO = iLineNo
                            .DENKU_CD = sHinSyuCd_Zei
                            .HIN_CD = FK01.gunyZEI_CD
                            .HIN_NM1 = "消費税"
                            .HIN_SYU_CD = SlipImportHelpers.g_sHinSyuCd_Zei
                            .KAZEI_CD = TotalByZeiritArray(ii).KAZEI_CD
                            .ZEIRIT = TotalByZeiritArray(ii).ZEIRIT
                            .IKKATUZEI = TotalByZeiritArray(ii).IKKATUZEI
                            .INPMAN = FK01.gstrInpMan
                            .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                        End With
                        PO_HdStruct.Bd.Add(BodyStruct)
                        ' PI_MaxBodySeq is ByVal, so this increment numbers the added lines
                        ' locally and does not change the caller's value.
                        PI_MaxBodySeq += 1
                        iLineNo += 1
NEXT_FOR_ADD:
                    Next
                End If
            End If

            '==========================================================================
            '　売上回収自動作成用データの作成
            '==========================================================================
            If FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD _
                              , SlipImportHelpers.g_SimeYmdChkArgs _
                              , sSimeYmdFr, sSimeYmdTo _
                              , PO_ErrMsg) <> 0 Then GoTo EndPosition

            ' Before this point, FK01_CheckSimeYmd validated SIME_YMD against g_SimeYmdChkArgs and
            ' filled sSimeYmdFr and sSimeYmdTo; its failure aborts the function. The collection
            ' schedule is rebuilt only for Kake slips whose customer has SIME_TYPE Tudo and whose
            ' KEIJO_FL is Sumi. Every other slip is marked DeleteOnly with a zero amount.
            If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake _
            AndAlso PI_Toksk.SIME_TYPE = genmSimeType.Tudo _
            AndAlso PO_HdStruct.KEIJO_FL = genmKeijoFl.Sumi Then

                '請求額の取得
                Dim iGokeiKin As Decimal = 0
                ' The billed amount is the sum of ZEIOFF + IKKATUZEI over all lines, including the
                ' tax lines appended above. Lines with (1000, 0) and (0, 100) give 1100.
                For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                    iGokeiKin += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)
                Next
                '回収作成フラグセット
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = iGokeiKin

                '回収方法を取得***********************************
                PO_HdStruct.KaisyuMstRec.Initialize()
                ' The collection-method record is looked up with sSimeYmdFr and the billed amount.
                ' A result of 0 is the only success path in this branch. A result of 15 replaces
                ' PO_ErrMsg with guidance to register a range covering this amount. Any other
                ' result keeps the callee's message. Both failure cases return -255.
                Dim iRet As Integer = g_clsKaisyu.GetOneKaisyu(sSimeYmdFr, PO_HdStruct.GokeiKin_for_KaisyuYoteiData _
                                                             , PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                If iRet = 0 Then GoTo EndTry
                If iRet = 15 Then
                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf _
                            & "都度締切の回収予定データを作成できません。" & vbCrLf _
                            & "（回収方法コード[" & sSimeYmdFr & "]　対象金額[" & PO_HdStruct.GokeiKin_for_KaisyuYoteiData & "]）" & vbCrLf & vbCrLf _
                            & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf _
                            & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf _
                            & "範囲内になるデータが登録されているか確認して下さい。"
                End If
                GoTo EndPosition
            Else
                ' Clearing the amount and KaisyuMstRec keeps values from an earlier pass from
                ' reaching the DeleteOnly path.
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = 0
                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

EndTry:
            rtn = 0

        Catch ex As Exception
            ' On an exception, rtn stays -255 and the message carries the exception text plus the
            ' type and method of the current stack frame.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
            Exit Try
        End Try
EndPosition:

        Return rtn

    End Function

    '==============================================================================
    '　機能：請求先に請求締日を登録できるかどうかをチェックし、
    '　　　　請求締日リストに登録する
    '　引数：I PI_Toksk          ：請求先構造体
    '　　　：I PI_SimeYmd        ：請求締日
    '　　　：I PI_RowIdxInTxtFile：取込ファイル中の行番号
    '　　　：O PO_ErrMsg         ：エラーメッセージ（WinMsgBox表示用）
    '　戻値：０：エラーなし　　<0:Windows　>0:アプリケーション
    '　備考：
    '==============================================================================
    Private Function AddToSeiqSimChkLst(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk _
                                      , ByVal PI_SimeYmd As String _
                                      , ByVal PI_RowIdxInTxtFile As Integer _
                                      , ByRef PO_ErrMsg As String _
                                    ) As Integer

        Const THIS_FUNCTION_NAME As String = "AddToSeiqSimChkLst"

        'RETURN VALUE　-255:Windowsエラー
        Dim RtnInfo As Integer = -255

        Dim iRet As Integer
        Dim uTokskSimeYmd As New typTokskSimeYmd
        ' Both indexes stay -1 until a search finds, or an add creates, the entry. After that they
        ' index m_SeiqSimChk.TokskLst and its SimeYmdLst.
        Dim iTokskSimeYmdIdx As Integer = -1
        Dim uSimeYmd As New typSimeYmd
        Dim iSimeYmdIdx As Integer = -1
        Dim sWrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            '請求先コードが登録されているか検索
            With m_SeiqSimChk
                ' Linear search on the trimmed code. A customer is added only when this search
                ' fails, so each code appears at most once.
                For i As Integer = 0 To .TokskLst.Count - 1
                    If .TokskLst(i).TokskCd.Trim = PI_Toksk.CD.Trim Then
                        iTokskSimeYmdIdx = i : Exit For
                    End If
                Next

                If iTokskSimeYmdIdx = -1 Then
                    '請求先コードが未登録なら追加
                    uTokskSimeYmd.Initialize()
                    uTokskSimeYmd.TokskCd = PI_Toksk.CD.Trim
                    uTokskSimeYmd.TokskRm = PI_Toksk.RM.Trim

                    With m_SeiqSimChk.TokskLst
                        .Add(uTokskSimeYmd)
                        iTokskSimeYmdIdx = .Count - 1
                    End With
                End If

                '請求締日が登録されているか検索
                With .TokskLst(iTokskSimeYmdIdx)
                    ' Both sides go through Com06_DDto99 and Trim. Raw dates that convert to the
                    ' same value therefore share one cache entry, and the stored form matches what
                    ' is compared here.
                    For i As Integer = 0 To .SimeYmdLst.Count - 1
                        If .SimeYmdLst(i).SIME_YMD.Trim = Com06_DDto99(PI_SimeYmd).Trim Then
                            iSimeYmdIdx = i : Exit For
                        End If
                    Next
                End With

                If iSimeYmdIdx = -1 Then
                    '請求締日が未登録なら追加（確定済みチェックをして、NGならばエラーとして登録）
                    uTokskSimeYmd = m_SeiqSimChk.TokskLst(iTokskSimeYmdIdx)
                    '請求確定済みチェック

                    iRet = CheckSeiqSimeZumi(PI_Toksk, PI_SimeYmd, PI_RowIdxInTxtFile, sWrnMsg, PO_ErrMsg)
                    ' A result of 0 or 100 caches the date with an empty ErrMsg. A result of -100
                    ' caches the warning as ErrMsg, so the rejection is remembered without
                    ' checking again. Any other result returns -255 with the check's PO_ErrMsg and
                    ' caches nothing.
                    If iRet = 100 OrElse iRet = 0 Then
                        uSimeYmd.Initialize()
                        uSimeYmd.SIME_YMD = Com06_DDto99(PI_SimeYmd).Trim
                        With uTokskSimeYmd.SimeYmdLst
                            .Add(uSimeYmd) : iSimeYmdIdx = .Count - 1
                        End With
                    ElseIf iRet = -100 Then
                        uSimeYmd.Initialize()
                        uSimeYmd.SIME_YMD = Com06_DDto99(PI_SimeYmd).Trim : uSimeYmd.ErrMsg = sWrnMsg
                        With uTokskSimeYmd.SimeYmdLst
                            .Add(uSimeYmd) : iSimeYmdIdx = .Count - 1
                        End With
                    Else
                        GoTo EndPosition
                    End If
                    m_SeiqSimChk.TokskLst(iTokskSimeYmdIdx) = uTokskSimeYmd
                End If

                ' The cached verdict is applied on every call, including the first one for a date.
                ' A rejected date adds this row's number and message to m_ImpErrLst and returns
                ' -255 while PO_ErrMsg stays empty.
                With .TokskLst(iTokskSimeYmdIdx).SimeYmdLst(iSimeYmdIdx)
                    If .ErrMsg <> "" Then
                        AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                        GoTo EndPosition
                    End If
                End With
            End With

EndTry:
            RtnInfo = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
            Exit Try
        End Try
EndPosition:

        Return RtnInfo

    End Function

    '==============================================================================
    '　機能：請求締日が請求先の請求確定日以前かどうかをチェックする
    '　引数：I PI_Toksk          ：請求先構造体
    '　　　：I PI_SimeYmd        ：請求締日
    '　　　：I PI_RowIdxInTxtFile：取込ファイル中の行番号
    '　　　：O PO_WrnMsg         ：確定済みの場合のメッセージ
    '　　　：O PO_ErrMsg         ：エラーメッセージ（WinMsgBox表示用）
    '　戻値：０：エラーなし　-100:請求確定済み　-255:Windowsエラー
    '==============================================================================
    Private Function CheckSeiqSimeZumi(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk _
                                     , ByVal PI_SimeYmd As String _
                                     , ByVal PI_RowIdxInTxtFile As Integer _
                                     , ByRef PO_WrnMsg As String _
                                     , ByRef PO_ErrMsg As String _
                                    ) As Integer

        Const THIS_FUNCTION_NAME As String = "CheckSeiqSimeZumi"

        'RETURN VALUE　-255:Windowsエラー
        Dim RtnInfo As Integer = -255

        Try
            PO_WrnMsg = "" : PO_ErrMsg = ""

            ' A blank confirmed date means nothing is confirmed yet, so any close date passes with
            ' 0.
            If Trim(PI_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim sKakuteiYmd As String = Com06_99toDD(PI_Toksk.SEIQ_KAKUTEI_YMD)
                Dim sSimeYmd As String = Com06_99toDD(PI_SimeYmd)
                Dim sSimeYmdFmt As String = Com06.ToYMDFormat(sSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Both dates pass through Com06_99toDD and are compared as strings, so a close
                ' date on or before the confirmed date is rejected with -100. A close date equal
                ' to the confirmed date is rejected; a date one day later passes.
                If sKakuteiYmd >= sSimeYmd Then
                    PO_WrnMsg = "請求締日は" & sSimeYmdFmt & "となりますが、" _
                              & Com06.ToYMDFormat(sKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                              & "の請求確定済みのため、登録できません。"
                    RtnInfo = -100
                    GoTo EndPosition
                End If
            End If

            RtnInfo = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
            Exit Try
        End Try
EndPosition:

        Return RtnInfo

    End Function

    '==============================================================================
    '　機能：売上伝票リストの伝票を1件ずつinsertする
    '　引数：I PI_frmSyori      ：処理画面インスタンス
    '　　　：O PO_ErrMsg        ：エラーメッセージ（WinMsgBox表示用）
    '　　　：O PO_SaiWrnMsg     ：警告メッセージ
    '　戻値：  0:正常終了　<0:FW　>0:アプリ
    '==============================================================================
    Private Function InsertUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001 _
                    , ByRef PO_ErrMsg As String _
                    , ByRef PO_SaiWrnMsg As String _
                    ) As Integer

        Const THIS_FUNCTION_NAME As String = "InsertUriDataFromList"

        'RETURN VALUE　-255:Windowsエラー
        Dim rtn As Integer = -255
        Dim iRet As Integer

        Try
            PO_ErrMsg = "" : PO_SaiWrnMsg = ""

            ' The server time is fetched once, so every slip inserted in this run is passed the
            ' same timestamp.
            Dim sSvrTime As String = gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_UriHdLst.Count)

            ' Slips are inserted in list order. A result of -150 or -100 is returned unchanged
            ' with the callee's message. On 0, the code updates progress, honours cancel by
            ' returning 100, and counts the slip in WriteCnt. Any other result leaves rtn at -255.
            For i As Integer = 0 To m_UriHdLst.Count - 1
                With SlipImportHelpers.g_clsUri
                    iRet = .InsertOneDenpyo(m_UriHdLst(i), sSvrTime, False, PO_ErrMsg, "", PO_SaiWrnMsg, True)
                End With
                Select Case iRet
                    Case -150, -100
                        rtn = iRet : GoTo EndTry
                    Case 0
                        PI_frmSyori.ShowProgress(2, i + 1, m_UriHdLst.Count)
                        System.Windows.Forms.Application.DoEvents()
                        If PI_frmSyori.CancelClicked = True Then
                            rtn = 100 : PO_ErrMsg = "処理を中止しました。" : GoTo EndTry
                        End If
                        m_SyoriCnt.WriteCnt += 1
                    Case Else
                        GoTo EndTry
                End Select
            Next

            rtn = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
            Exit Try
        End Try
' EndTry sits after End Try, so each rtn value set inside the loop reaches the Return.
EndTry:

        Return rtn

    End Function

    '==============================================================================
    '　機能：一括削除対象の売上伝票を削除する
    '　　　：
    '　引数：I PI_OwnerForm        ：処理画面インスタンス（WinMsgBox関数引数)
    '　　　：I PI_ErrLogFullPath   ：エラーログファイルのフルパス
    '　　　：O PO_ErrMsg           ：エラーメッセージ（WinMsgBox表示用）
    '　戻値：  0:正常終了　-200:エラー（ユーザー対応可）>0:アプリ　<0:FW（通常起こりえない)
    '　備考：
    '==============================================================================
    Public Function DataDeleteUri(ByVal PI_OwnerForm As Form _
            , ByVal PI_ErrLogFullPath As String _
            , ByRef PO_ErrMsg As String _
            ) As Integer


        Const THIS_FUNCTION_NAME As String = "DataDeleteUri"

        'RETURN VALUE　-255:Window
        Dim rtn As Integer = -255

        Dim iRet As Integer
        Dim sSvrTime As String
        ' boolSqlTran is True from BeginTrans until Commit. The Finally block rolls back while it
        ' is still True, so every exit after BeginTrans other than the Commit undoes the deletes,
        ' including cancel and -200.
        Dim boolSqlTran As Boolean = False

        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim dbsRet As DataSet = Nothing
        Dim sSeqsk_SimeYmd As String = "", sSeqsk_KakuteiYmd As String = ""

        Try
            PO_ErrMsg = ""

            '==========================================================================
            '初期処理
            '==========================================================================
            m_ImpErrLst.Clear()

            '進捗画面の表示
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "売上データの削除"})
            frmSyori.ShowProgress(0, 0, 2)

            sSvrTime = gcnnMain.GetSvrTime(False)
            '==========================================================================
            '　一括削除対象の売上伝票を取得して削除する
            '==========================================================================
            Dim UriDelLst = New List(Of CLS_D11_Uri.gtypUriHd)

            ' A result of 15 means no slip matched and is returned as 15. Any other failure keeps
            ' -255 with a generic message.
            iRet = g_clsUri.GetDenpyoLst(UriDelLst, PO_ErrMsg, True)
            If iRet <> 0 Then
                If iRet = 15 Then
                    rtn = 15 : PO_ErrMsg = "指定した条件に一致する一括削除対象の売上伝票が存在しません。"
                Else
                    PO_ErrMsg = "一括削除対象の売上伝票の検索に失敗しました。"
                End If
                GoTo EndPosition
            End If
            frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            ' A cancel here returns 100 before the transaction starts, so nothing is deleted.
            If frmSyori.CancelClicked = True Then
                rtn = 100 : PO_ErrMsg = "処理を中止しました。" : GoTo EndPosition
            End If

            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo EndTry
            End If
            boolSqlTran = True
            frmSyori.ShowProgress(1, 0, UriDelLst.Count)
            For i As Integer = 0 To UriDelLst.Count - 1

                '請求先を取得
                iRet = FK02_Search_Seqsk(UriDelLst(i).SEQSK_CD, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                If iRet = 0 Then
                    '削除データの請求締日が確定済みでないかチェック
                    sSeqsk_SimeYmd = "" : sSeqsk_SimeYmd = Com06_99toDD(UriDelLst(i).SIME_YMD)
                    If gusrFK02_Seqsk.SEIQ_KAKUTEI_YMD <> "" Then
                        sSeqsk_KakuteiYmd = Com06_99toDD(gusrFK02_Seqsk.SEIQ_KAKUTEI_YMD)
                        ' This is the same rule as CheckSeiqSimeZumi: a close date on or before
                        ' the confirmed date is refused. One refused slip stops the loop, and the
                        ' Finally block rolls back every slip deleted so far.
                        If sSeqsk_SimeYmd <= sSeqsk_KakuteiYmd Then
                            rtn = -200
                            PO_ErrMsg = UriDelLst(i).TOKSK_RM.Trim & " [" & UriDelLst(i).TOKSK_CD & "]　は " & Com06_DayFmt(sSeqsk_KakuteiYmd) & " で請求確定済みです。" & vbCrLf _
                                      & "請求締切日が " & Com06_DayFmt(sSeqsk_SimeYmd) & " の伝票は削除できません"
                            GoTo EndTry
                        End If
                    End If
                End If

                '売上を削除
                iRet = g_clsUri.DeleteOneDenpyo(UriDelLst(i), sSvrTime, False, PO_ErrMsg, True)
                If iRet <> 0 Then GoTo EndTry
                frmSyori.ShowProgress(1, i + 1, UriDelLst.Count)
                System.Windows.Forms.Application.DoEvents()
                ' A cancel in the middle of the loop returns 100, and the rollback restores the
                ' slips already deleted.
                If frmSyori.CancelClicked Then
                    rtn = 100 : PO_ErrMsg = "処理を中止しました。" : GoTo EndTry
                End If
            Next
            UriDelLst.Clear()

            ' Commit runs only after every slip in the list has been deleted. boolSqlTran is
            ' cleared right after, so the Finally block does not roll back.
            gcnnMain.Commit() : boolSqlTran = False

            rtn = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                          & stFrame.GetMethod().Name
            ' Jumping out of the Catch still runs the Finally block first, so a rollback happens
            ' before the -255 is returned.
            GoTo EndTry
        Finally
            If boolSqlTran = True Then
                gcnnMain.RollBack() : boolSqlTran = False
            End If

            ' Closing the form and disposing the dataset each sit in their own Try with an empty
            ' Catch, so a cleanup error cannot replace the return value already set.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close() : frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If dbsRet IsNot Nothing Then
                    dbsRet.Dispose() : dbsRet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
EndPosition:
' EndPosition and EndTry mark the same point, so both exits return the current rtn.
EndTry:
        Return rtn

    End Function

End Module
