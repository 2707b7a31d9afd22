' Builds the discount rows and the batch-tax changes of a sales slip held in m_UriNew, saves or
' deletes that slip on the bgwKousin worker, and launches external programs either waiting on
' bgwKick_WithWait or without waiting. UpdateBdList_Nebiki and UpdateUriNewStruct_IkkatuZei only
' edit m_UriNew in memory, so their changes are saved only if they run before bgwKousin is
' started. Each worker's completion raises a form event whose handler ends in SubAfterKousinBtn.
' That method switches the screen mode, re-enables and refocuses the form, and shows the messages
' gathered in m_BgKousin.ErrMsg and m_BgKick_WithWait.ErrMsg. Program launches register the target
' id first and release it when the launch fails.
Option Explicit On
Option Infer On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 値引き行データをボディデータに反映
    ''' </summary>
    ''' <returns>
    ''' 0:正常終了, -255:失敗
    ''' </returns>
    ''' <remarks></remarks>
    Private Function UpdateBdList_Nebiki(ByRef PO_nMeiSeqMax As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds the discount lines by appending one row to m_UriNew.Bd for each tax group in
        ' g_TotalByZeirit that has a nonzero discount. Where m_NebikiLineOldData holds a line with
        ' the same KAZEI_CD and ZEIRIT, that line is reused. Each stored line left without a
        ' matching MEI_SEQ is appended with a delete instruction. PO_nMeiSeqMax comes back as the
        ' highest MEI_SEQ in use. Returns 0, or -255 with PO_ErrMsg on an exception.
        Dim iRtn As Integer = -255

        Dim uriNebiki As New CLS_D11_Uri.gtypUriBd
        Dim strDenkuCd As String = ""
        Dim wkLineNo As Integer = gunyNEBIKI_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            '追加する伝票行SEQ
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                ' Raises the caller's value to the largest MEI_SEQ already in the body, so new
                ' discount rows get sequence numbers above every existing row. For example, an
                ' incoming 3 with body SEQs 1, 5 and 2 becomes 5.
                If PO_nMeiSeqMax < m_UriNew.Bd(i).MEI_SEQ = True Then
                    PO_nMeiSeqMax = m_UriNew.Bd(i).MEI_SEQ
                End If
            Next

            ' The slip-type code written to each discount row depends only on GENKAKE_FL. Any
            ' value other than Cash or Mae takes the Kake branch's code.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    '現金取引
                    strDenkuCd = "522"
                Case FKDef.genmGenKakeFl.Mae
                    '前売取引
                    strDenkuCd = "532"
                Case Else   'FKDef.genmGenKakeFl.Kake
                    '掛取引
                    strDenkuCd = "512"
            End Select

            '値引き追加
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim existFlg As Boolean = False
                    ' Tax groups with a zero discount produce no row and do not advance the line
                    ' number.
                    If g_TotalByZeirit(i).KIN_Neb <> 0 Then '値引き額がある時
                        ' Looks for a stored discount line with the same tax code and rate. On a
                        ' match, uriNebiki keeps that line, including its MEI_SEQ, so the row is
                        ' updated rather than added as a new sequence.
                        For j As Integer = 0 To m_NebikiLineOldData.Count - 1 '値引きデータの数
                            uriNebiki = m_NebikiLineOldData(j)
                            If uriNebiki.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD AndAlso uriNebiki.ZEIRIT = g_TotalByZeirit(i).ZEIRIT Then
                                existFlg = True
                                Exit For
                            End If
                        Next

                        FK07.FK07_GetKazeiIdx(m_KazeiUri, g_TotalByZeirit(i).KAZEI_CD)

                        ' Add_2 mode always creates a fresh row, even when a stored line matches.
                        ' The line number is skipped only for index 0, so numbering follows the
                        ' g_TotalByZeirit index. If index 0 has no discount and index 1 does, that
                        ' first discount row gets gunyNEBIKI_LAST_LINE_NO + 1.
                        If m_Mode <> MyMode.Add_2 AndAlso existFlg = True Then
                            If i <> 0 Then wkLineNo += 1
                            uriNebiki.LINE_NO = wkLineNo                              '行№
                            uriNebiki.DENKU_CD = strDenkuCd              '伝区コード
                            uriNebiki.HIN_CD = gunyNEBIKI_CD                               '品コード
                            uriNebiki.HIN_NM1 = "値引き"                                   '品名１
                            uriNebiki.HIN_SYU_CD = ""                 '品種コード
                            uriNebiki.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD                  '課税コード
                            uriNebiki.SUR = 1                                             '数量
                            uriNebiki.TANKA = g_TotalByZeirit(i).KIN_Neb                         '単価
                            uriNebiki.ZEIRIT = g_TotalByZeirit(i).ZEIRIT                          '税率
                            uriNebiki.KIN = g_TotalByZeirit(i).KIN_Neb                           '金額
                            uriNebiki.ZEIOFF = g_TotalByZeirit(i).ZEIOFF_Neb                        '税抜額
                            uriNebiki.ZEI = g_TotalByZeirit(i).ZEI_Neb                           '税額
                            uriNebiki.INPMAN = gstrInpMan                                   '入力者

                            ' In Delete_2 mode a reused stored line is marked for deletion. A row
                            ' that never existed is marked Skip further down, so nothing is
                            ' written for it.
                            If m_Mode = MyMode.Delete_2 Then
                                uriNebiki.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                            Else
                                uriNebiki.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                            End If
                        Else
                            ' Clears the fields carried over from the last stored line compared in
                            ' the search above before the new row is filled.
                            uriNebiki.Initialize()
                            ' Each new row takes the next number after the current maximum. When
                            ' the maximum was 5, two new rows get 6 and then 7.
                            PO_nMeiSeqMax += 1

                            If i <> 0 Then wkLineNo += 1

                            uriNebiki.MEI_SEQ = PO_nMeiSeqMax                             '行SEQ
                            uriNebiki.LINE_NO = wkLineNo                              '行№
                            uriNebiki.DENKU_CD = strDenkuCd              '伝区コード
                            uriNebiki.HIN_CD = gunyNEBIKI_CD                               '品コード
                            uriNebiki.HIN_NM1 = "値引き"                                   '品名１
                            uriNebiki.HIN_SYU_CD = ""                 '品種コード
                            uriNebiki.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD                  '課税コード
                            uriNebiki.SUR = 1                                             '数量
                            uriNebiki.TANKA = g_TotalByZeirit(i).KIN_Neb                         '単価
                            uriNebiki.ZEIRIT = g_TotalByZeirit(i).ZEIRIT                          '税率
                            uriNebiki.KIN = g_TotalByZeirit(i).KIN_Neb                           '金額
                            uriNebiki.ZEIOFF = g_TotalByZeirit(i).ZEIOFF_Neb                        '税抜額
                            uriNebiki.ZEI = g_TotalByZeirit(i).ZEI_Neb                           '税額
                            uriNebiki.INPMAN = gstrInpMan                                   '入力者

                            If m_Mode = MyMode.Delete_2 Then
                                uriNebiki.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                            Else
                                uriNebiki.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                            End If
                        End If

                        ' Rows are appended at the end, so discount rows follow every row present
                        ' when the method was called.
                        m_UriNew.Bd.Add(uriNebiki)
                    End If
                Next
            End If

            '値引き削除
            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Dim deletFlg As Boolean = True
                uriNebiki = m_NebikiLineOldData(i)
                For j As Integer = 0 To m_UriNew.Bd.Count - 1
                    If uriNebiki.MEI_SEQ = m_UriNew.Bd(j).MEI_SEQ Then
                        deletFlg = False
                        Exit For
                    End If
                Next
                If deletFlg = True Then
                    uriNebiki.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                    m_UriNew.Bd.Add(uriNebiki)
                End If
            Next

            Return 0

        Catch ex As Exception
            ' The message names the class and method through the current stack frame. The function
            ' then falls through to return -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 一括設定を反映する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateUriNewStruct_IkkatuZei(ByRef PO_ErrMsg As String) As Integer

        ' Prepares m_UriNew for a save that changes only the batch tax. Header fields are set for
        ' update, and each body row's ZEI is shifted by the change in its IKKATUZEI compared with
        ' the row of the same MEI_SEQ in m_UriOld. Returns 0 on success. Returns -255 with
        ' PO_ErrMsg when a row has no stored counterpart or an exception occurs.
        Dim iRtn As Integer = -255

        Dim BodyNewStruct As New CLS_D11_Uri.gtypUriBd
        Dim BodyOldStruct As New CLS_D11_Uri.gtypUriBd
        Dim blnFind As Boolean

        Try
            PO_ErrMsg = ""

            With m_UriNew
                '入力者
                .INPMAN = FK01.gstrInpMan

                '赤黒転記ありで転送済みの場合は変更扱い
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                    m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                    .TENSO_FL = FKDef.genmTensoFl.Henko
                Else
                    .TENSO_FL = m_UriOld.TENSO_FL
                End If

                '0クリア
                .SEIQ_FL = 0

                '更新指示
                .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                '伝票行(ボディ)
                For i As Integer = 0 To .Bd.Count - 1
                    ' Each body row is matched by MEI_SEQ against the rows loaded from storage,
                    ' and every new row must have a stored counterpart.
                    BodyNewStruct.Initialize()
                    BodyOldStruct.Initialize()
                    blnFind = False

                    BodyNewStruct = .Bd(i)

                    For j As Integer = 0 To m_UriOld.Bd.Count - 1
                        If BodyNewStruct.MEI_SEQ = m_UriOld.Bd(j).MEI_SEQ Then
                            BodyOldStruct = m_UriOld.Bd(j)
                            blnFind = True
                            Exit For
                        End If
                    Next

                    If blnFind = False Then
                        'ボディデータが取得できているはずなのに、その行SEQが見つからなかった場合はエラー
                        PO_ErrMsg = "読込時のボディデータの取得に失敗しました。(一括税)"
                        ' Exit Try skips the Return 0, so the function returns -255. Rows handled
                        ' before the missing one have already been stored back into m_UriNew.Bd.
                        Exit Try
                    End If

                    '新しい一括率が指定されているので明細の税も更新します。
                    BodyNewStruct.ZEI = BodyOldStruct.ZEI + (BodyNewStruct.IKKATUZEI - BodyOldStruct.IKKATUZEI)
                    '入力者
                    BodyNewStruct.INPMAN = FK01.gstrInpMan
                    ' ZEI is computed from the stored row rather than from the new row's own ZEI.
                    ' For example, stored ZEI 100 with stored IKKATUZEI 30 and new IKKATUZEI 50
                    ' gives 100 + (50 - 30) = 120.
                    BodyNewStruct.CNTER = -1
                    '更新指示
                    BodyNewStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                    .Bd(i) = BodyNewStruct
                Next

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Runs on the worker thread and only calls the data class and fills m_BgKousin. The task type
    ''' chooses the call: insert and update save m_UriNew, while both delete types pass m_UriOld.
    ''' Every branch maps the return code the same way: 0 to Ok, -150 or -100 to Warikomi, anything
    ''' else to Err. An unlisted task type leaves Result as it was.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim result As Integer

        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert

                result = m_clsUri.InsertOneDenpyo(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.DenNoMsg, m_BgKousin.SaiWrnMsg, True)
                If result = -150 OrElse result = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf result = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                    ' On a successful insert, the message returned through DenNoMsg is replaced.
                    ' It becomes a text naming the assigned DEN_NO, or an empty string when
                    ' g_Settei.Kinou_ItemValue(1) is off, so nothing is shown.
                    If g_Settei.Kinou_ItemValue(1) = True Then
                        m_BgKousin.DenNoMsg = "伝票No[" & CStr(m_UriNew.DEN_NO) & "]で登録しました。"
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataUpdate

                result = m_clsUri.UpdateOneDenpyo(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True, True)
                If result = -150 OrElse result = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf result = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataUpdate_IkkatuZei

                result = m_clsUri.UpdateOneDenpyo_IkkatuZei(m_UriNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If result = -150 OrElse result = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf result = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataDelete

                result = m_clsUri.DeleteOneDenpyo(m_UriOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If result = -150 OrElse result = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf result = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case bgKousinType.DataDelete_IkkatuZei

                result = m_clsUri.DeleteOneDenpyo_IkkatuZei(m_UriOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If result = -150 OrElse result = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf result = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If

            Case Else

        End Select

    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker. An exception thrown inside DoWork is appended to
    ''' m_BgKousin.ErrMsg, after a blank line when a message is already there, before the form event
    ''' runs the follow-up.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        If e.Error IsNot Nothing Then
            If m_BgKousin.ErrMsg <> "" Then
                m_BgKousin.ErrMsg &= vbCrLf & vbCrLf
            End If
            m_BgKousin.ErrMsg &= e.Error.Message
        End If
        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' Follows every save run. It shows the warnings collected by the worker, then stops early on
    ''' any result other than Ok, making sure an error text exists for SubAfterKousinBtn to display.
    ''' Sokuden_NoWait runs only after a successful save when m_nSokudenType is set. bTransBegun
    ''' stays False in this handler, so SubAfterKousinBtn runs on every path, including the early
    ''' exit.
    ''' </summary>
    Private Sub FRM_D11_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim ErrMsg As String = ""
        Dim bTransBegun As Boolean = False

        Try
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_BgKousin.Result <> bgKousinResult.Ok Then
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            If m_nSokudenType <> enmSokudenType.None Then
                Sokuden_NoWait()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name

        Finally
            ' Exceptions here are added to m_BgKick_WithWait.ErrMsg, which SubAfterKousinBtn
            ' merges into its final message box.
            If ErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += ErrMsg
            End If

            If Not bTransBegun Then SubAfterKousinBtn()
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 once FK01_FncCheckHyojiPG returns 0 for PI_TargetPgId. On a return of 15, the
    ''' window whose handle it fills is brought to the front and the user is told the screen is
    ''' shown. With an empty PI_SyoriNm that is a single notice and the result is -255; otherwise OK
    ''' re-runs the check and Cancel ends with -255. Any other code also ends with -255, leaving the
    ''' callee's text in PO_ErrMsg.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim hWndHyoji As IntPtr
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            Do
                Dim nRtn As Integer = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWndHyoji, PO_ErrMsg)
                If nRtn = 0 Then
                    iRtn = 0
                    Exit Try
                End If
                If nRtn <> 15 Then
                    Exit Do
                End If
                If FK01.FK01_FncToTopGamen(hWndHyoji, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                ' Callers that pass no action name get no retry choice.
                If PI_SyoriNm = "" Then
                    MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            Loop While MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" &
                                       PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf &
                                       PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                       C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Runs on the worker thread: it starts ExeFullPath with ExeCmdLine and blocks until that
    ''' process ends. IsKickOk is True only while the process runs. After a normal exit, IsKickOk
    ''' and IsEntryOk are both reset, which tells AfterBgwKick that no registration is left to
    ''' release. If the start or the wait throws, the flags keep their earlier values and the
    ''' message goes into m_BgKick_WithWait.ErrMsg rather than reaching the completion event.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim ErrMsg As String = ""

        Try
            Dim ExeCmdLine As String = m_BgKick_WithWait.ExeCmdLine
            Dim proc As System.Diagnostics.Process

            proc = System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, ExeCmdLine)

            m_BgKick_WithWait.IsKickOk = True
            proc.WaitForExit()
            proc.Dispose()
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += ErrMsg
            End If
        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub


    Private Sub bgwKick_WithWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted

        RaiseEvent_AfterBgwKick()

    End Sub

    ''' <summary>
    ''' Releases the registration for TargetPgId when IsEntryOk is still set but IsKickOk is not,
    ''' such as when Process.Start threw before IsKickOk was set. Every path then ends in
    ''' SubAfterKousinBtn, which re-enables the form and shows the collected errors.
    ''' </summary>
    Private Sub FRM_D11_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim ErrMsg As String = ""
        Dim bTransBegun As Boolean = False

        Try
            If m_BgKick_WithWait.IsEntryOk AndAlso m_BgKick_WithWait.IsKickOk = False Then
                '大丈夫とは思うが、念のため
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False

                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, ErrMsg)
                If ErrMsg <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                    m_BgKick_WithWait.ErrMsg += ErrMsg
                    ' The text is cleared after being moved so the Finally block does not append
                    ' it a second time.
                    ErrMsg = ""
                End If
            End If

            Select Case m_BgKick_WithWait.TaskType
                Case Else
                    '当面、何もしなくて良い、と思われる
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += ErrMsg
            End If

            If Not bTransBegun Then SubAfterKousinBtn()
        End Try

    End Sub

    ''' <summary>
    ''' Final step after a save or a launch, called from both completion handlers. For Ok and Err
    ''' results it switches the screen to Add_1, Edit_1 or Delete_1 by task type and picks the
    ''' control to focus. The Finally block restores and enables the form and places focus. It then
    ''' shows m_BgKousin.ErrMsg, followed by the launch errors joined with any local error. After a
    ''' successful save it may re-trigger the slip number key handling. Other results skip the mode
    ''' switch but still pass through Finally.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim ErrMsg As String = ""

        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok,
                    bgKousinResult.Err

                    ' After a successful copy-add insert, the user may delete the source slip.
                    ' Answering Yes opens it with SubModeQuickEdit_2 in Delete_2 mode and skips
                    ' the mode switch below, though Finally still runs.
                    If m_BgKousin.TaskType = bgKousinType.DataInsert _
                        AndAlso m_bCopyAddExMode _
                        AndAlso m_BgKousin.Result = bgKousinResult.Ok Then

                        If MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf & _
                                       "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf & _
                                       "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                                                        C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                            SubModeQuickEdit_2(g_CopySetting.Old_DATA_NO, MyMode.Delete_2)

                            Exit Sub

                        End If

                    End If

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert

                            SubChangeMode(MyMode.Add_1)

                            ' Only a successful insert moves the default slip date to the saved
                            ' DEN_YMD and clears the target DATA_NO; an Err result keeps them.
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_UriNew.DEN_YMD
                                m_Target.DATA_NO = 0
                            End If
                            ' Unless the numbering method is Nyuryoku, a successful insert
                            ' proposes the saved number plus one as the next slip number, so 1000
                            ' becomes 1001. Modified is reset to False after this programmatic
                            ' change. Focus then goes to txtJyuNo when it is a tab stop, otherwise
                            ' to txtTokskCd.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    txtDenNo.Text = CStr(m_UriNew.DEN_NO + 1)
                                    txtDenNo.Modified = False
                                End If
                                If txtJyuNo.TabStop = True Then
                                    m_BgKousin.FocusCtl = txtJyuNo
                                Else
                                    m_BgKousin.FocusCtl = txtTokskCd
                                End If
                            Else
                                m_BgKousin.FocusCtl = txtDenNo
                            End If

                        Case bgKousinType.DataUpdate,
                                bgKousinType.DataUpdate_IkkatuZei

                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case bgKousinType.DataDelete,
                                bgKousinType.DataDelete_IkkatuZei

                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case Else

                    End Select

                Case Else

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name


        Finally
            ' These restore steps run on every path, including the early Exit Sub after the
            ' copy-source prompt.
            Call FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            Try
                ' A FocusRow other than -1 sends focus to the spd1 cell at FocusRow and FocusCol.
                ' Otherwise focus goes to FocusCtl if that control is still enabled. Focus errors
                ' are ignored so they cannot stop the messages that follow, and FocusCtl is
                ' cleared for the next run.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If m_BgKousin.FocusCtl IsNot Nothing _
                        AndAlso m_BgKousin.FocusCtl.Enabled Then

                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception

            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Launch errors come first, then the local exception text, in one box.
            If ErrMsg = "" Then
                ErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    ErrMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & ErrMsg
                End If
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' With m_bAutoDenpyoBox on and a successful save that left the screen in Edit_1 or
            ' Delete_1, an F4 key press on txtDenNo is passed to its KeyDown handler so that
            ' handling runs at once.
            If m_bAutoDenpyoBox AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Starts a master program without waiting for it. It registers PI_MstPgId, launches
    ''' PI_MstExeName from gstrExeDirNm, then starts bgwKick_NoWait. The form stays disabled only if
    ''' that worker starts. Every earlier exit, including the Exit Sub lines inside Try, goes
    ''' through Finally. Finally re-enables the form, shows ErrMsg, and releases the registration
    ''' when it was made but no process started.
    ''' </summary>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, _
                                  ByVal PI_MstPgId As String, _
                                  ByVal PI_MstExeName As String, _
                                  ByVal PI_Cd As String)

        Dim iRtn As Integer         'run time error 対策
        Dim ErrMsg As String = ""

        Dim exeFullPath As String = ""
        Dim exeCmdLine As String = ""
        Dim tntId As String = ""
        Dim tntNm As String = ""

        Dim bFuncEntryOk As Boolean = False
        Dim bcllProcOk As Boolean = False
        Dim bBgwRunOk As Boolean = False

        Dim ptr As IntPtr

        Try
            'タスクデータの初期化

            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            Me.Enabled = False

            Call Com05_PathBuild(gstrExeDirNm, PI_MstExeName, exeFullPath)

            ' The command line is gstrKaiCd, gstrInpMan, gstrTanmatu, gstrTanmatuName, the literal
            ' 0 and the trimmed PI_Cd, joined by single spaces in that order.
            exeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & _
                            gstrTanmatu & " " & gstrTanmatuName & " " & _
                            CStr(0) & " " & _
                            PI_Cd.Trim()

            ' An empty action name makes CheckHyojiPG only report an open screen and return
            ' nonzero, so the launch stops there.
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", ErrMsg) <> 0 Then Exit Sub

            ptr = Me.Handle
            If FK01_FncToTopGamen(ptr, ErrMsg) < 0 Then Exit Sub

            ' A positive return means another terminal holds the registration, and the message
            ' then names tntNm. A negative return keeps the callee's ErrMsg. In both cases Finally
            ' shows the text without releasing anything, since bFuncEntryOk is still False.
            iRtn = FK01.FK01_FncEntry_PGID(PI_MstPgId, tntId, tntNm, ErrMsg, False)
            If iRtn <> 0 Then
                If iRtn > 0 Then
                    ErrMsg = "他の端末で 『" & tntNm & "』 が起動されているため、" & vbCrLf & _
                            "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            Else
                bFuncEntryOk = True
            End If

            Dim kickProc As Diagnostics.Process = Diagnostics.Process.Start(exeFullPath, exeCmdLine)
            ' Process.Start can return Nothing when no new process is started, and that counts as
            ' a failed launch. The Process object is disposed at once because this method does not
            ' follow the child process.
            If kickProc Is Nothing Then
                ErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            Else
                kickProc.Dispose()
                bcllProcOk = True
            End If
            bgwKick_NoWait.RunWorkerAsync()
            bBgwRunOk = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name


        Finally
            ' bBgwRunOk is set only after RunWorkerAsync returns, so any failure before that point
            ' is handled here.
            If Not bBgwRunOk Then
                ptr = Me.Handle
                Call FK01.FK01_FncToTopGamen(ptr, "")
                Me.Enabled = True
                If ErrMsg <> "" Then
                    MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '起動に失敗した場合、MSTが、他PC上で起動されていないなら プロセス解除
                If bFuncEntryOk AndAlso Not bcllProcOk Then
                    ' The release reuses ErrMsg, so a release error replaces the launch error that
                    ' was just shown.
                    iRtn = FK01.FK01_FncClear_PGID(PI_MstPgId, ErrMsg)
                    If iRtn <> 0 Then
                        'エラーでも、そのまま進める

                        MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If
        End Try
    End Sub

End Class
