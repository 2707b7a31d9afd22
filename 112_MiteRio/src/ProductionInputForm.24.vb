' Runs stock alert checks, numbers slip details and drives the background save and
' external-program launch for the production input form. ZaikoCheck and ZaikoCheckLot compare
' current stock for an item, or for one lot of it, against its minimum and maximum, and return 100
' or 200 with a message; each key is remembered in a form-level list. UpdateBdList prepares the
' details of m_PrdNew, then bgwKousin inserts, updates or deletes the slip on a worker thread and
' records the outcome in m_BgKousin. The completion handlers of bgwKousin and bgwKick_WithWait
' both end in SubAfterKousinBtn, which resets the mode, re-enables the form, restores focus and
' shows the collected messages. CheckHyojiPG keeps asking the user to close another open screen
' until it is closed or the user cancels.
Option Strict Off
Option Explicit On

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '製品伝票クラス

    '製品伝票比較用

    'バックグラウンド処理で使用

    Private Function ZaikoCheckLot(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, ByVal PI_LotRen As Integer, ByRef PO_ErrMsg As String) As Integer
        'ロット在庫チェック

        Dim wkZai As FKDef_input.typDef_input_GenZaiko = Nothing

        Const THIS_PROCEDURE_NAME As String = "ZaikoCheckLot"

        ' Returns 100 for below minimum or negative, 200 for over maximum, and RTN_OK otherwise.
        ' It returns RTN_ERR when the calculation fails or an exception is caught, with the
        ' reason in PO_ErrMsg.
        ZaikoCheckLot = RTN_ERR
        Try
            PO_ErrMsg = ""
            ' Inputs are trimmed before the duplicate search, so keys that differ only in
            ' surrounding spaces count as one entry in the list.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            Dim rtn As Integer
            Dim i As Integer
            With Me
                ' Entries are compared from index 1, so slot 0 is never matched. The key is
                ' warehouse code, item code and lot number, and a key already listed returns
                ' RTN_OK without recalculating. Each lot therefore raises at most one alert while
                ' it stays in this list.
                For i = 1 To m_ZaikoChecked_Lot.Length - 1
                    If m_ZaikoChecked_Lot(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked_Lot(i).HIN_CD = PI_HinCd AndAlso m_ZaikoChecked_Lot(i).LOT_RENBAN = PI_LotRen Then
                        Return RTN_OK
                    End If
                Next
                ' The key is stored before stock is calculated. A later call for the same key
                ' returns RTN_OK even if this calculation failed or raised an alert.
                i = m_ZaikoChecked_Lot.Length
                ' m_ZaikoChecked_Lot must already be an array here, because its Length is read.
                ' The warehouse name is stored for display, but it is not part of the key.
                ReDim Preserve m_ZaikoChecked_Lot(i)
                With m_ZaikoChecked_Lot(i)
                    .SOUKO_CD = PI_SoukoCd
                    .SOUKO_RM = PI_SoukoRm
                    .HIN_CD = PI_HinCd
                    .LOT_RENBAN = PI_LotRen
                End With

                Dim sErrMsg As String

                ' Stock is calculated as of m_KjnDate.ZaikoKjnYmd, the form's stock base date. On
                ' RTN_ERR the message that CalcGenZaikoLot put in PO_ErrMsg is returned unchanged,
                ' with the result still RTN_ERR.
                rtn = CalcGenZaikoLot(PI_SoukoCd, PI_HinCd, PI_LotRen, m_KjnDate.ZaikoKjnYmd, wkZai, PO_ErrMsg)
                Select Case rtn
                    Case RTN_ERR
                        Exit Function

                    Case RTN_OK
                        ' gunyTANA_SUR_KBN picks the measure checked. Jur compares the actual
                        ' weight JituJur, and every other value compares the actual quantity
                        ' JituSur. The limits SaiteiZai and SaidaiZai are compared against
                        ' whichever measure is picked.
                        Select Case gunyTANA_SUR_KBN
                            Case FKDef.genmTanaSurKbn.Jur

                                sErrMsg = Format(wkZai.JituJur, m_sZaikoSurFormat)

                                '最低在庫が未設定（ゼロ）でなく、実在庫数がマイナスであるか、最低在庫数を下回っていればエラー
                                If wkZai.SaiteiZai > wkZai.JituJur Then
                                    ZaikoCheckLot = 100
                                    If wkZai.SaiteiZai = 0 Then
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine _
                                        & "の最新実在庫重量がマイナスになっています。" & vbNewLine _
                                        & "（最新実在庫重量＝ " & sErrMsg & "  ）"
                                    Else
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine _
                                        & "の最新実在庫重量が最低在庫を割り込んでいます。" & vbNewLine _
                                        & "（最新実在庫重量＝ " & sErrMsg & "  ）"
                                    End If
                                    Exit Function
                                End If

                                '最大在庫が未設定（ゼロ）でなく、実在庫数が最大在庫を超えていればエラー
                                If wkZai.SaidaiZai <> 0 AndAlso wkZai.JituJur > wkZai.SaidaiZai Then
                                    ZaikoCheckLot = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine _
                                    & " の最新実在庫重量が最大在庫を超過しています。" & vbNewLine _
                                    & "（最新実在庫重量＝ " & sErrMsg & " ）"
                                    Exit Function
                                End If

                            Case Else

                                sErrMsg = Format(wkZai.JituSur, m_sZaikoSurFormat)

                                '最低在庫が未設定（ゼロ）でなく、実在庫数が最低在庫数を下回っていればエラー
                                If wkZai.SaiteiZai > wkZai.JituSur Then
                                    ZaikoCheckLot = 100
                                    If wkZai.SaiteiZai = 0 Then
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine _
                                            & " の商品の最新実在庫数量がマイナスになっています。" & vbNewLine _
                                            & "（最新実在庫数量＝ " & sErrMsg & " ）"
                                    Else
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine _
                                            & " の最新実在庫数量が最低在庫を割り込んでいます。" & vbNewLine _
                                            & "（最新実在庫数量＝ " & sErrMsg & "  ）"
                                    End If
                                    Exit Function
                                End If

                                '最大在庫が未設定（ゼロ）でなく、実在庫数が最大在庫を超えていればエラー
                                If wkZai.SaidaiZai <> 0 AndAlso wkZai.JituSur > wkZai.SaidaiZai Then
                                    ZaikoCheckLot = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "） " & vbNewLine _
                                        & "の最新実在庫数量が最大在庫を超過しています。" & vbNewLine _
                                        & "（最新実在庫数量＝ " & sErrMsg & " ）"
                                    Exit Function
                                End If
                        End Select
                    ' Any result from the calculation other than RTN_OK or RTN_ERR skips the
                    ' limit checks and ends as RTN_OK.
                    Case Else

                End Select
            End With

            ZaikoCheckLot = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message joins the exception text with the type and method name taken from stack
            ' frame 0, which is this method. The result stays RTN_ERR.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Item-level version of ZaikoCheckLot. The key is the trimmed warehouse code and item code
    ''' only, kept in its own list m_ZaikoChecked. The stock comes from CalcGenZaiko with no lot
    ''' number. The return codes are the same: RTN_OK, 100 for below minimum or negative, 200 for
    ''' over maximum, and RTN_ERR on failure.
    ''' </summary>
    Private Function ZaikoCheck(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer
        'アラートチェックのみとする（再入力OK）

        Dim wkZai As FKDef_input.typDef_input_GenZaiko = Nothing

        Const THIS_PROCEDURE_NAME As String = "ZaikoCheck"

        ZaikoCheck = RTN_ERR
        Try

            PO_ErrMsg = ""
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            Dim rtn As Integer
            Dim i As Integer
            With Me
                ' The search starts at index 1, so slot 0 never matches. Finding the pair returns
                ' RTN_OK at once, so each warehouse and item pair is checked at most once while it
                ' stays in the list.
                For i = 1 To m_ZaikoChecked.Length - 1
                    If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked(i).HIN_CD = PI_HinCd Then
                        Return RTN_OK
                    End If
                Next
                i = m_ZaikoChecked.Length
                ' The key is appended before stock is calculated. A failed calculation or a raised
                ' alert therefore still makes later calls for the same pair return RTN_OK.
                ReDim Preserve m_ZaikoChecked(i)
                With m_ZaikoChecked(i)
                    .SOUKO_CD = PI_SoukoCd
                    .SOUKO_RM = PI_SoukoRm
                    .HIN_CD = PI_HinCd
                End With

                Dim sErrMsg As String

                rtn = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, wkZai, PO_ErrMsg)
                Select Case rtn
                    Case RTN_ERR
                        Exit Function

                    Case RTN_OK
                        Select Case gunyTANA_SUR_KBN
                            Case FKDef.genmTanaSurKbn.Jur

                                sErrMsg = Format(wkZai.JituJur, m_sZaikoSurFormat)

                                '最低在庫が未設定（ゼロ）でなく、実在庫数がマイナスであるか、最低在庫数を下回っていればエラー
                                If wkZai.SaiteiZai > wkZai.JituJur Then
                                    ZaikoCheck = 100
                                    If wkZai.SaiteiZai = 0 Then
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbNewLine _
                                            & "マイナスになっています。" & vbNewLine _
                                            & "（最新実在庫重量＝ " & sErrMsg & "  ）"
                                    Else
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbNewLine _
                                            & "最低在庫を割り込んでいます。" & vbNewLine _
                                            & "（最新実在庫重量＝ " & sErrMsg & "  ）"
                                    End If
                                    Exit Function
                                End If

                                '最大在庫が未設定（ゼロ）でなく、実在庫数が最大在庫を超えていればエラー
                                If wkZai.SaidaiZai <> 0 AndAlso wkZai.JituJur > wkZai.SaidaiZai Then
                                    ZaikoCheck = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫重量が、" & vbNewLine _
                                        & "最大在庫を超過しています。" & vbNewLine _
                                        & "（最新実在庫重量＝ " & sErrMsg & " ）"
                                    Exit Function
                                End If

                            Case Else

                                sErrMsg = Format(wkZai.JituSur, m_sZaikoSurFormat)

                                '最低在庫が未設定（ゼロ）でなく、実在庫数が最低在庫数を下回っていればエラー
                                If wkZai.SaiteiZai > wkZai.JituSur Then
                                    ZaikoCheck = 100
                                    If wkZai.SaiteiZai = 0 Then
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbNewLine _
                                            & "マイナスになっています。" & vbNewLine _
                                            & "（最新実在庫数量＝ " & sErrMsg & "  ）"
                                    Else
                                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbNewLine _
                                            & "最低在庫を割り込んでいます。" & vbNewLine _
                                            & "（最新実在庫数量＝ " & sErrMsg & "  ）"
                                    End If
                                    Exit Function
                                End If

                                '最大在庫が未設定（ゼロ）でなく、実在庫数が最大在庫を超えていればエラー
                                If wkZai.SaidaiZai <> 0 AndAlso wkZai.JituSur > wkZai.SaidaiZai Then
                                    ZaikoCheck = 200
                                    PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbNewLine _
                                        & "最大在庫を超過しています。" & vbNewLine _
                                        & "（最新実在庫数量＝ " & sErrMsg & " ）"
                                    Exit Function
                                End If
                        End Select
                    ' Other calculation results fall through to RTN_OK without a limit check.
                    Case Else

                End Select
            End With

            ZaikoCheck = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills order-link fields and detail sequence numbers on every detail of m_PrdNew that is not
    ''' marked deleted. It runs before the slip is written by the background insert or update.
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROCEDURE_NAME As String = "UpdateBdList"

        UpdateBdList = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim bd As ProductionSlipStore.ProductionDetail = Nothing
            Dim wkMeiSeq As Integer
            Dim i As Integer

            ' New numbers continue after the highest MEI_SEQ of the loaded slip m_PrdOld, except
            ' in AddDetailInput mode, where they start from 0. For example, Max_MEI_SEQ 5 and live
            ' rows with MEI_SEQ 3, 0, 0 end up as 3, 6, 7.
            If m_Mode = MyMode.AddDetailInput Then
                wkMeiSeq = 0
            Else
                wkMeiSeq = m_PrdOld.Max_MEI_SEQ
            End If

            For i = 0 To m_PrdNew.Bd.Count - 1
                ' Rows with DelChk set are skipped entirely. They keep their old fields and use up
                ' no sequence number.
                If m_PrdNew.Bd(i).DelChk = False Then
                    bd = m_PrdNew.Bd(i)
                    ' Only slip category "A11" carries the order link. It takes the order data
                    ' number and line from m_Target and the order number from _orderName. Every
                    ' other category has the link reset to 0 and an empty string.
                    Select Case bd.DENKU_CD
                        Case "A11"
                            bd.JDATA_NO = m_Target.JDATA_NO
                            bd.JYU_NO = _orderName.Hd_JYU_NO
                            bd.JMEI_SEQ = m_Target.JMEI_SEQ
                        Case Else
                            bd.JDATA_NO = 0
                            bd.JYU_NO = ""
                            bd.JMEI_SEQ = 0
                    End Select
                    If bd.MEI_SEQ = 0 Then
                        wkMeiSeq = wkMeiSeq + 1
                        bd.MEI_SEQ = wkMeiSeq
                    End If
                    ' The changes are made on bd and then stored back at index i, so the list
                    ' holds them whether or not bd is a copy.
                    m_PrdNew.Bd(i) = bd
                End If
            Next i

            UpdateBdList = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

#Region "新バックグラウンド処理用コード"

    'バックグラウンド処理の更新処理
    'MsgBox表示できないため注意
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        ' Runs on the worker thread. Insert and update save m_PrdNew, and delete removes the slip
        ' in m_PrdOld. All three pass m_BgKousin.MntYmd and receive messages into m_BgKousin
        ' fields. Return codes -150 and -100 both map to Warikomi, RTN_OK maps to Ok, and every
        ' other value maps to Err. A TaskType not listed leaves Result as it was.
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                Dim rtn As Integer
                rtn = _productionRecord.InsertOneDenpyo(m_PrdNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.DenNoMsg, m_BgKousin.SaiWrnMsg)
                Select Case rtn
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case RTN_OK
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
            Case bgKousinType.DataUpdate
                Dim rtn As Integer
                rtn = _productionRecord.UpdateOneDenpyo(m_PrdNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                Select Case rtn
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case RTN_OK
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
            Case bgKousinType.DataDelete
                Dim rtn As Integer
                rtn = _productionRecord.DeleteOneDenpyo(m_PrdOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Select Case rtn
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case RTN_OK
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
        End Select
    End Sub
    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub
    ''' <summary>
    ''' For a BackgroundWorker, RunWorkerCompleted is raised on the context that started the worker.
    ''' The messages and focus changes in the handlers that follow are therefore made there, not on
    ''' the worker thread.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        RaiseEvent_AfterBgwKousin()
    End Sub

    ''' <summary>
    ''' Shows the warnings gathered by the worker, first SaiWrnMsg and then DenNoMsg, and supplies a
    ''' generic error text when the result is not Ok and no message was returned.
    ''' </summary>
    Private Sub FRM_D61_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim rtMsg As String = ""
        Dim isKickOk As Boolean = False
        Try
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                If m_BgKousin.ErrMsg = "" Then m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            rtMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' A failure in this handler is added to m_BgKick.ErrMsg, with a blank line between it
            ' and any earlier text, so that SubAfterKousinBtn shows it.
            If rtMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                m_BgKick.ErrMsg &= rtMsg
            End If

            ' isKickOk stays False in this handler, so SubAfterKousinBtn runs on every path,
            ' including after an exception.
            If isKickOk = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub


    Private Function Sokuden_Mit(ByRef PO_ErrMsg As String) As Boolean

    End Function

    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROCEDURE_NAME As String = "CheckHyojiPG"

        CheckHyojiPG = RTN_ERR

        Try
            Dim hWnd As IntPtr = Nothing

            PO_ErrMsg = ""
            ' hWnd is passed to FK01_FncCheckHyojiPG and then used by FK01_FncToTopGamen to raise
            ' that window. Any result other than RTN_OK or 15, or a negative result from raising
            ' the window, ends with RTN_ERR.
            Do
                ' RTN_OK means the target screen is not open. 15 means it is open and is brought
                ' to the front.
                Select Case FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                    Case RTN_OK

                        CheckHyojiPG = RTN_OK
                        Exit Function
                    Case 15

                        If FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                            GoTo EXIT_PROC
                        End If
                        ' With no operation name the user is only told, and the result stays
                        ' RTN_ERR.
                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            GoTo EXIT_PROC
                        End If
                    Case Else

                        GoTo EXIT_PROC
                End Select
            Loop While (MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbNewLine & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel) = False

' Every jump here leaves the result at RTN_ERR.
EXIT_PROC:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    'バックグラウンド処理での積荷入力起動と終了待ち処理
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim rtMsg As String = ""

        Try
            Dim cmdline As String = m_BgKick.ExeCmdLine
            Dim p As System.Diagnostics.Process = Nothing

            ' Starts the program in m_BgKick.ExeFullPath with m_BgKick.ExeCmdLine and blocks this
            ' worker thread, not the form's thread, until it exits.
            p = System.Diagnostics.Process.Start(m_BgKick.ExeFullPath, cmdline)

            ' IsKickOk is True only while the started program runs. After it exits, both IsKickOk
            ' and IsEntryOk are cleared.
            m_BgKick.IsKickOk = True
            p.WaitForExit()
            p.Dispose()
            m_BgKick.IsKickOk = False
            m_BgKick.IsEntryOk = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            rtMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' Errors are added to m_BgKick.ErrMsg, separated by a blank line, and shown later by
            ' SubAfterKousinBtn.
            If rtMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                m_BgKick.ErrMsg &= rtMsg
            End If
        End Try

    End Sub
    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged
        '処理なし
    End Sub

    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    Private Sub FRM_D61_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick
        Dim rtMsg As String = ""
        Dim isKickOk As Boolean = False
        Try

            ' After a normal exit the worker has already cleared IsEntryOk. This branch therefore
            ' runs only when the worker stopped before that step, for example when Process.Start
            ' threw while the flags from before the launch were still in place. In that case the
            ' program ID registration is cleared.
            If m_BgKick.IsEntryOk = True AndAlso m_BgKick.IsKickOk = False Then
                m_BgKick.IsKickOk = False
                m_BgKick.IsEntryOk = False
                Call FK01_FncClear_PGID(m_BgKick.TargetPgId, rtMsg)
                ' A message from FK01_FncClear_PGID is moved into m_BgKick.ErrMsg and rtMsg is
                ' reset, so the Finally block does not add it a second time.
                If rtMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                    m_BgKick.ErrMsg &= rtMsg
                    rtMsg = ""
                End If
            End If

            Select Case m_BgKick.TaskType
                Case Else
                    '何もしない

            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            rtMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If rtMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then m_BgKick.ErrMsg &= vbNewLine & vbNewLine
                m_BgKick.ErrMsg &= rtMsg
            End If

            ' isKickOk is never set True here, so every path ends by restoring the form through
            ' SubAfterKousinBtn.
            If isKickOk = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared completion step for the save and launch workers. On Ok or Warikomi it returns the
    ''' form to the key-input mode for the task just run, then always re-enables the form, restores
    ''' focus and shows pending messages. On Err the mode is left unchanged.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim rtMsg As String = ""
        Try

            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            Call SubChangeMode(MyMode.AddKeyInput)

                            ' Only a fully Ok insert makes the saved slip date the new default
                            ' date and clears m_Target.DATA_NO. A Warikomi result keeps the
                            ' previous values.
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_PrdNew.DEN_YMD
                                m_Target.DATA_NO = 0
                            End If
                            ' Unless slip numbers are typed by hand (Nyuryoku), the next number is
                            ' proposed as the saved one plus one. For example, 1205 gives 1206.
                            ' Modified is reset so the proposal does not count as a user edit.
                            ' Focus then goes to the order number box. With manual numbering,
                            ' focus goes to the slip number box instead.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    With txtDenNo
                                        .Text = m_PrdNew.DEN_NO + 1
                                        .Modified = False
                                    End With
                                End If
                                m_BgKousin.FocusCtl = Me.OrderNoBox
                            Else
                                m_BgKousin.FocusCtl = Me.txtDenNo
                            End If
                        Case bgKousinType.DataUpdate
                            Call SubChangeMode(MyMode.EditKeyInput)
                            m_BgKousin.FocusCtl = Me.txtDenNo
                        Case bgKousinType.DataDelete
                            Call SubChangeMode(MyMode.DeleteKeyInput)
                            m_BgKousin.FocusCtl = Me.txtDenNo
                    End Select
                Case Else
                    '何もしない
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            rtMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' This block is in Finally, so the form is raised, shown and re-enabled even when the
            ' mode change threw.
            Dim windowName As IntPtr = Me.Handle
            Dim errMsg As String = ""

            Call FK01_FncToTopGamenEx(windowName, errMsg)

            MyBase.Show()
            Me.Enabled = True

            Try
                ' A grid cell position, when FocusRow is not -1, takes priority over a focus
                ' control. A control is focused only when it is enabled. Exceptions while focusing
                ' are ignored so the messages below still appear.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    Spread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing Then
                    If m_BgKousin.FocusCtl.Enabled = True Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception

            End Try
            ' The save result message is shown first. Then the launch errors and any exception
            ' from this method are shown together in one box, with the launch errors first.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If rtMsg = "" Then
                rtMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                rtMsg = m_BgKick.ErrMsg & vbNewLine & vbNewLine & rtMsg
            End If

            If rtMsg <> "" Then
                MessageBox.Show(rtMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '自動起動
            If m_bAutoDenpyoBox = True AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                If m_Mode = MyMode.EditKeyInput OrElse m_Mode = MyMode.DeleteKeyInput Then
                    txtDenNo_KeyDown(Me.txtDenNo, New KeyEventArgs(Keys.F4))
                End If
            End If
        End Try
    End Sub

#End Region

End Class
