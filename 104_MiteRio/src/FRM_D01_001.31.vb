' Turns the form's estimate lines into the detail list that gets saved, runs the insert, update or
' delete on a BackgroundWorker, and launches an external program on a second worker that waits for
' it to exit. UpdateBdList fills m_MitNew.Bd from the edited lines and the per-class, per-rate
' totals in g_TotalByZeirit. UpdateBdList_Nebiki adds the discount lines during that pass. The
' insert and update tasks write m_MitNew, and the delete task uses m_MitOld. Each worker records
' its outcome in m_BgKousin or m_BgKick_WithWait, and its completion handler raises a form event
' whose handler reads that state on the UI side. CheckHyojiPG separately keeps asking the user to
' close a target program's window until a check reports it closed.
Option Explicit On

Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    'Constants

    '変数

    '■ 2022/05/18　バックグランド処理（DataUpdate）

    '【バックグラウンドプロセス（データ更新）処理用変数】


    ''' <summary>
    ''' Builds m_MitNew.Bd for saving. It numbers new detail lines, adds the rounding remainder to
    ''' one line per tax class and rate, then adds discount and tax lines marked Add, Upd, Del or
    ''' Skip. Returns RTN_OK, or RTN_NG with PO_ErrMsg set.
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        '通常明細リストの作成と売上集計表の反映

        UpdateBdList = RTN_NG
        Dim Idx_New As Integer
        Dim Bd As CLS_D01_Mit.gtypMitBd : Bd = Nothing
        Dim DenKuCd As String = ""
        ' The first tax line keeps gunyTAX_LAST_LINE_NO as its line number, and each later tax
        ' line takes the next number.
        Dim LineNo As Integer = gunyTAX_LAST_LINE_NO

        Try

            PO_ErrMsg = ""

            '見積明細連番（最大値）　20200322
            Dim MMEI_SEQ As Integer
            ' In Add mode numbering starts at 0. Otherwise it continues from the highest sequence
            ' of the saved estimate, so lines added now get numbers above every stored one.
            If m_Mode = MyMode.Add_2 Then
                MMEI_SEQ = 0
            Else
                MMEI_SEQ = m_MitOld.Max_MMEI_SEQ
            End If

            'ｸﾞﾘｯﾄﾞ表示中のデータから消費税情報を再計算
            CalcDenpyoZei(True)

            '売上消費税の課税区分追加
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Or
               m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Or
               m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' The rounding remainder HasuuZei of each class/rate group is added to the first
                ' non-deleted line with the same KAZEI_CD and ZEIRIT, so only one line per group
                ' absorbs it.
                If g_TotalByZeirit.Count > 0 Then
                    For i As Integer = 0 To g_TotalByZeirit.Count - 1
                        For Idx_New = 0 To m_MitNew.Bd.Count - 1
                            If m_MitNew.Bd(Idx_New).DelChk = True Then Continue For
                            Bd = m_MitNew.Bd(Idx_New)

                            If g_TotalByZeirit(i).KAZEI_CD = Bd.KAZEI_CD AndAlso
                               g_TotalByZeirit(i).ZEIRIT = Bd.ZEIRIT Then

                                ' For tax-inclusive slips the remainder moves from the net amount
                                ' into the tax, so ZEIOFF+ZEI stays the same. For example, ZEIOFF
                                ' 1000, ZEI 90 and HasuuZei 2 become 998 and 92, still 1090 in
                                ' total.
                                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    Bd.ZEIOFF -= g_TotalByZeirit(i).HasuuZei
                                    Bd.ZEI += g_TotalByZeirit(i).HasuuZei
                                    Bd.IKKATUZEI = g_TotalByZeirit(i).IKKATUZEI
                                Else
                                    Bd.ZEI += g_TotalByZeirit(i).HasuuZei
                                End If
                                ' Bd is a working copy of the element, so it is stored back at the
                                ' same index for the list to hold the changed amounts.
                                m_MitNew.Bd(Idx_New) = Bd
                                Exit For
                            End If
                        Next
                    Next i

                End If
            End If

            '明細一覧へ追加
            For Idx_New = 0 To m_MitNew.Bd.Count - 1
                If m_MitNew.Bd(Idx_New).DelChk = True Then Continue For
                Bd = m_MitNew.Bd(Idx_New)

                ' Only lines with MMEI_SEQ 0 get a number here, and lines that already have one
                ' keep it. For example, with a saved maximum of 7, two new lines get 8 and 9; in
                ' Add mode three new lines get 1, 2 and 3.
                If Bd.MMEI_SEQ = 0 Then
                    MMEI_SEQ += 1
                    Bd.MMEI_SEQ = MMEI_SEQ
                End If
                m_MitNew.Bd(Idx_New) = Bd
            Next


            '値引きの追加
            If UpdateBdList_Nebiki(MMEI_SEQ, PO_ErrMsg) <> 0 Then
                Exit Function
            End If


            DenKuCd = "961"
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Or
               m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                If g_TotalByZeirit.Count > 0 Then
                    ' The groups are sorted by class and then rate, so tax lines are created and
                    ' given line numbers in that order whatever order g_TotalByZeirit has.
                    Dim Temp = From n In g_TotalByZeirit Order By n.KAZEI_CD, n.ZEIRIT
                    Dim arySotoTaxes = Temp.ToArray
                    For Idx_Tax As Integer = 0 To arySotoTaxes.Count - 1

                        Dim bExist As Boolean = False
                        ' A group whose rate is 0 gets no tax line.
                        If arySotoTaxes(Idx_Tax).ZEIRIT <> 0 Then

                            'すでに見積情報内に存在する場合
                            For Each TaxLineOldData In m_TaxLineOldData
                                Bd = TaxLineOldData
                                If Bd.KAZEI_CD = arySotoTaxes(Idx_Tax).KAZEI_CD AndAlso
                                    Bd.ZEIRIT = arySotoTaxes(Idx_Tax).ZEIRIT Then
                                    bExist = True
                                    Exit For
                                End If
                            Next

                            FK07.FK07_GetKazeiIdx(m_KazeiUri, arySotoTaxes(Idx_Tax).KAZEI_CD)
                            ' An existing tax line is reused outside Add mode. Otherwise
                            ' Initialize clears whatever Bd held from the search loop, and the
                            ' line gets the next free sequence number.
                            If m_Mode <> MyMode.Add_2 AndAlso bExist = True Then
                                If Idx_Tax <> 0 Then LineNo += 1
                                Bd.LINE_NO = LineNo
                                Bd.DENKU_CD = DenKuCd
                                Bd.HIN_CD = gunyZEI_CD
                                Bd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                Bd.HIN_SYU_CD = m_sHinSyuCd_Zei
                                Bd.KAZEI_CD = arySotoTaxes(Idx_Tax).KAZEI_CD

                                Bd.ZEIRIT = arySotoTaxes(Idx_Tax).ZEIRIT
                                Bd.IKKATUZEI = arySotoTaxes(Idx_Tax).IKKATUZEI

                                Bd.INPMAN = gstrInpMan
                                ' In Delete mode an existing tax line is marked Del, while a new
                                ' one is marked Skip because it was never stored.
                                If m_Mode = MyMode.Delete_2 Then
                                    Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                                Else
                                    Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                                End If
                            Else         '新規
                                Bd.Initialize()
                                MMEI_SEQ += 1
                                If Idx_Tax <> 0 Then LineNo += 1
                                Bd.MMEI_SEQ = MMEI_SEQ
                                Bd.LINE_NO = LineNo
                                Bd.DENKU_CD = DenKuCd
                                Bd.HIN_CD = gunyZEI_CD
                                Bd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                Bd.HIN_SYU_CD = m_sHinSyuCd_Zei
                                Bd.KAZEI_CD = arySotoTaxes(Idx_Tax).KAZEI_CD

                                Bd.ZEIRIT = arySotoTaxes(Idx_Tax).ZEIRIT
                                Bd.IKKATUZEI = arySotoTaxes(Idx_Tax).IKKATUZEI

                                Bd.INPMAN = gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Skip
                                Else
                                    Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                                End If

                            End If
                            ' Tax lines are appended after the detail and discount lines, so the
                            ' indexes of the lines before them do not change.
                            m_MitNew.Bd.Add(Bd)
                        End If
                    Next
                End If

                '見積変更前の消費税情報を削除する
                For Each TaxLineOldData In m_TaxLineOldData
                    Dim bFind As Boolean = True
                    Bd = TaxLineOldData

                    For Idx_New = 0 To m_MitNew.Bd.Count - 1
                        If Bd.MMEI_SEQ = m_MitNew.Bd(Idx_New).MMEI_SEQ Then
                            bFind = False
                            Exit For
                        End If
                    Next

                    If bFind = True Then
                        Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                        m_MitNew.Bd.Add(Bd)
                    End If
                Next
            Else
                ' For every other tax handling, including tax-inclusive slips, no separate tax
                ' line is kept, so each earlier tax line is marked Del outside Add mode.
                If m_Mode <> MyMode.Add_2 AndAlso m_TaxLineOldData.Count > 0 Then
                    '税計算しない、消費税相殺消しの場合
                    For Each TaxLineOldData In m_TaxLineOldData
                        Bd = TaxLineOldData
                        Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                        m_MitNew.Bd.Add(Bd)
                    Next

                End If

            End If

            ' RTN_OK is set only after every step finishes; an exception leaves the RTN_NG set at
            ' the start.
            UpdateBdList = RTN_OK

        Catch ex As Exception

            Dim sTrace As New StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name; the function still returns RTN_NG.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Appends one discount line per class and rate with a nonzero discount and marks earlier
    ''' discount lines that are gone as Del. PO_nMeiSeqMax comes back as the highest sequence used.
    ''' Returns RTN_OK, or RTN_NG with PO_ErrMsg set.
    ''' </summary>
    Private Function UpdateBdList_Nebiki(ByRef PO_nMeiSeqMax As Integer, ByRef PO_ErrMsg As String) As Integer
        '通常明細リストの作成と売上集計表の反映

        UpdateBdList_Nebiki = RTN_NG
        Dim Idx_New As Integer
        Dim Bd As CLS_D01_Mit.gtypMitBd : Bd = Nothing
        Dim DenKuCd As String = ""
        Dim LineNo As Integer = gunyNEBIKI_LAST_LINE_NO

        Try

            PO_ErrMsg = ""

            ' Deleted lines are scanned too, so a new discount line never takes the sequence
            ' number of any line in the list.
            For Idx_New = 0 To m_MitNew.Bd.Count - 1
                If PO_nMeiSeqMax < m_MitNew.Bd(Idx_New).MMEI_SEQ Then PO_nMeiSeqMax = m_MitNew.Bd(Idx_New).MMEI_SEQ
            Next

            '売上消費税の課税区分追加

            DenKuCd = "C12"
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim bExist As Boolean = False
                    ' Groups are taken in g_TotalByZeirit's own order, and only those with a
                    ' nonzero KIN_Neb produce a line. The first index keeps
                    ' gunyNEBIKI_LAST_LINE_NO, and each later line written gets the next number.
                    If g_TotalByZeirit(i).KIN_Neb <> 0 Then

                        '既に同じ課税区分が存在したかチェック（通常明細行）
                        For Each NebikiLineOldData In m_NebikiLineOldData
                            Bd = NebikiLineOldData
                            If Bd.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD AndAlso
                                Bd.ZEIRIT = g_TotalByZeirit(i).ZEIRIT Then
                                bExist = True
                                Exit For
                            End If
                        Next

                        FK07.FK07_GetKazeiIdx(m_KazeiUri, g_TotalByZeirit(i).KAZEI_CD)
                        ' As with tax lines, a matching earlier discount line keeps its MMEI_SEQ
                        ' and is rewritten outside Add mode; otherwise a fresh line takes
                        ' PO_nMeiSeqMax+1.
                        If m_Mode <> MyMode.Add_2 AndAlso bExist = True Then
                            If i <> 0 Then LineNo += 1
                            Bd.LINE_NO = LineNo
                            Bd.DENKU_CD = DenKuCd
                            Bd.HIN_CD = gunyNEBIKI_CD
                            Bd.HIN_NM1 = "値引き"
                            Bd.HIN_SYU_CD = ""

                            Bd.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD
                            ' Quantity is fixed at 1 and the unit price equals the amount, so
                            ' SUR*TANKA equals KIN. For example, KIN_Neb 500 gives TANKA 500 and
                            ' KIN 500.
                            Bd.SUR = 1
                            Bd.TANKA = g_TotalByZeirit(i).KIN_Neb
                            Bd.ZEIRIT = g_TotalByZeirit(i).ZEIRIT
                            Bd.KIN = g_TotalByZeirit(i).KIN_Neb
                            Bd.ZEIOFF = g_TotalByZeirit(i).ZEIOFF_Neb
                            Bd.ZEI = g_TotalByZeirit(i).ZEI_Neb

                            Bd.INPMAN = gstrInpMan

                            ' In Delete mode a reused line is marked Del and a new one Skip,
                            ' because a new line was never stored.
                            If m_Mode = MyMode.Delete_2 Then
                                Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                            Else
                                Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                            End If
                        Else         '新規
                            Bd.Initialize()
                            PO_nMeiSeqMax += 1
                            If i <> 0 Then LineNo += 1
                            Bd.MMEI_SEQ = PO_nMeiSeqMax
                            Bd.LINE_NO = LineNo
                            Bd.DENKU_CD = DenKuCd
                            Bd.HIN_CD = gunyNEBIKI_CD
                            Bd.HIN_NM1 = "値引き"
                            Bd.HIN_SYU_CD = ""

                            Bd.KAZEI_CD = g_TotalByZeirit(i).KAZEI_CD
                            Bd.SUR = 1
                            Bd.TANKA = g_TotalByZeirit(i).KIN_Neb
                            Bd.ZEIRIT = g_TotalByZeirit(i).ZEIRIT
                            Bd.KIN = g_TotalByZeirit(i).KIN_Neb
                            Bd.ZEIOFF = g_TotalByZeirit(i).ZEIOFF_Neb
                            Bd.ZEI = g_TotalByZeirit(i).ZEI_Neb

                            Bd.INPMAN = gstrInpMan

                            If m_Mode = MyMode.Delete_2 Then
                                Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Skip
                            Else
                                Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                            End If
                        End If

                        m_MitNew.Bd.Add(Bd)
                    End If
                Next
            End If

            '値引き行を削除する
            For Each NebikiLineOldData In m_NebikiLineOldData
                Dim bFind As Boolean = True
                Bd = NebikiLineOldData
                For Idx_New = 0 To m_MitNew.Bd.Count - 1
                    If Bd.MMEI_SEQ = m_MitNew.Bd(Idx_New).MMEI_SEQ Then
                        bFind = False
                        Exit For
                    End If
                Next

                If bFind = True Then
                    Bd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                    m_MitNew.Bd.Add(Bd)
                End If
            Next

            UpdateBdList_Nebiki = RTN_OK

        Catch ex As Exception

            Dim sTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function


    '■ 2022/05/18　バックグランド処理（DataUpdate）
    'background部分

    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        ' Runs on the worker thread. The outcome goes into m_BgKousin rather than e.Result, and
        ' the completion handler reads it from there.
        Dim _nRet As Integer

        Select Case m_BgKousin.TaskType

            Case bgKousinType.DataInsert
                ' Only the insert passes SaiWrnMsg. On success the message shows MIT_NO as
                ' m_MitNew holds it after the call, and only when the slip-number popup setting is
                ' on.
                _nRet = m_clsMit.InsertOneDenpyo(m_MitNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                If _nRet = RTN_OK Then
                    m_BgKousin.Result = bgKousinResult.Ok
                    If g_Settei.Kinou_ItemValue(enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI) = True Then
                        '2020/09/09 修正-s 有効にしてもらう
                        m_BgKousin.DenNoMsg = "見積No[" & m_MitNew.MIT_NO & "]で登録しました。"
                        '2020/09/09-e
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If
                Exit Select


            Case bgKousinType.DataUpdate
                _nRet = m_clsMit.UpdateOneDenpyo(m_MitNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Select Case _nRet
                    ' These two return codes are reported as Warikomi rather than Err, so the
                    ' result handler can tell them apart from other failures.
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi

                    Case Else
                        If _nRet <> RTN_OK Then
                            m_BgKousin.Result = bgKousinResult.Err
                        Else
                            m_BgKousin.Result = bgKousinResult.Ok
                        End If
                End Select

            Case bgKousinType.DataDelete
                ' Delete works from m_MitOld, the estimate as loaded, not from the edited list.
                _nRet = m_clsMit.DeleteOneDenpyo(m_MitOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Select Case _nRet
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi

                    Case Else
                        If _nRet <> RTN_OK Then
                            m_BgKousin.Result = bgKousinResult.Err
                        Else
                            m_BgKousin.Result = bgKousinResult.Ok
                        End If
                End Select

        End Select

    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        ' e.Error is set when DoWork threw. Its message is appended after any message the save
        ' call already returned, separated by a blank line.
        If e.Error IsNot Nothing Then
            If m_BgKousin.ErrMsg <> "" Then
                m_BgKousin.ErrMsg &= vbCrLf & vbCrLf
            End If
            m_BgKousin.ErrMsg &= e.Error.Message
        End If
        ' Raising the event runs FRM_D01_001_AfterBgwKousin, which handles the result.
        RaiseEvent_AfterBgwKousin()

    End Sub

    ''' <summary>
    ''' Handles the save result. It shows any warning first, stops early on failure, and otherwise
    ''' shows the slip-number message and starts Sokuden_NoWait if one is requested.
    ''' </summary>
    Private Sub FRM_D01_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim sErrMsg As String = ""
        Dim bReturn As Boolean = False

        Try
            ' The warning is shown before the result check, so it appears even when the save
            ' failed.
            If m_BgKousin.SaiWrnMsg <> "" Then

                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            ' On any result other than Ok, including Warikomi, a default text is put in when
            ' ErrMsg is empty. Exit Try then skips the slip-number message and Sokuden_NoWait.
            If m_BgKousin.Result <> bgKousinResult.Ok Then

                If m_BgKousin.ErrMsg = "" Then m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"

                Exit Try

            End If


            If m_BgKousin.DenNoMsg <> "" Then

                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            If m_nSokudenType <> enmSokudenType.None Then Sokuden_NoWait()

        Catch ex As Exception

            Dim sTrace As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name

        Finally
            '例外発生時乗せ換え
            If sErrMsg <> "" Then

                ' An exception raised in this handler is appended to m_BgKick_WithWait.ErrMsg.
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg &= sErrMsg

            End If

            '■戻りOK
            If bReturn = False Then

                ' bReturn stays False, so the buttons are restored on success, failure and
                ' exception alike.
                SubAfterKousinBtn()    'ボタン等Enabledを戻す!


            End If

        End Try

    End Sub

    ''' <summary>
    ''' Loops until the target program is no longer displayed. Returns RTN_NG if the user cancels,
    ''' PI_SyoriNm is empty, or the check reports any other code.
    ''' </summary>
    Private Function CheckHyojiPG(PI_TargetPgId As String,
                                  PI_TargetPgNm As String,
                                  PI_SyoriNm As String,
                                  ByRef PO_ErrMsg As String) As Integer

        Dim hWnd As IntPtr

        Dim _nRet0 As Integer
        Dim sYesNo As DialogResult

        CheckHyojiPG = RTN_NG

        Try
            PO_ErrMsg = ""

            ' The loop condition is never true, so the loop ends only when the check returns
            ' RTN_OK (Exit Do) or through Exit Try, which returns RTN_NG.
            Do

                _nRet0 = FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)

                Select Case _nRet0
                    Case RTN_OK
                        Exit Do

                    Case 15 '表示中
                        ' The hWnd from the check is passed to FK01_FncToTopGamen, so the open
                        ' window comes to the front before the message appears. If that call
                        ' fails, RTN_NG is returned.
                        If FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then Exit Try

                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。",
                                            C_GAMEN_NAME,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning)
                            Exit Try
                        End If

                        ' Clicking OK loops back and checks again, so the prompt repeats until the
                        ' window is closed or the user cancels.
                        sYesNo = MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf &
                                                 PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                                 C_GAMEN_NAME,
                                                 MessageBoxButtons.OKCancel,
                                                 MessageBoxIcon.Warning)
                        If sYesNo = DialogResult.Cancel Then Exit Try

                    Case Else
                        Exit Try

                End Select

            Loop Until 1 = 0

            CheckHyojiPG = RTN_OK

        Catch ex As Exception

            Dim sTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name

        End Try

    End Function

    '【バックグラウンドプロセス（データ更新）処理】
    Private Sub bgwKick_WithWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim sErrMsg As String = ""

        Try

            ' Starts the program at ExeFullPath and blocks this worker thread until it exits. The
            ' Using block disposes the Process object afterwards.
            Dim strArgument As String = m_BgKick_WithWait.ExeCmdLine

            Using _cProc As System.Diagnostics.Process = Process.Start(m_BgKick_WithWait.ExeFullPath, strArgument)

                ' IsKickOk is True only while the program runs. Both flags are cleared after a
                ' normal exit, so an exception leaves them as they were before.
                m_BgKick_WithWait.IsKickOk = True
                _cProc.WaitForExit()
            End Using
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

        Catch ex As Exception

            ' The message is appended to any earlier ErrMsg, separated by a blank line, and is not
            ' rethrown, so e.Error stays empty for the completion handler.
            Dim sTrace As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name

        Finally
            '例外発生時乗せ換え
            If sErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg &= sErrMsg

            End If

        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    Private Sub bgwKick_WithWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    Private Sub FRM_D01_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim sErrMsg As String = ""
        Dim bReturn As Boolean = False

        Try
            '■結果判定用フラグが立っていない場合
            If m_BgKick_WithWait.IsEntryOk = True AndAlso m_BgKick_WithWait.IsKickOk = False Then


                m_BgKick_WithWait.IsKickOk = False          '結果判定用フラグ初期化

                m_BgKick_WithWait.IsEntryOk = False

                ' Any error from clearing the target program ID is moved into ErrMsg. sErrMsg is
                ' then reset so the Finally block does not append it a second time.
                FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, sErrMsg)
                If sErrMsg <> "" Then

                    If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf

                    m_BgKick_WithWait.ErrMsg &= sErrMsg

                    sErrMsg = ""

                End If

            End If

            Select Case m_BgKick_WithWait.TaskType

                Case bgKickType.Empty
                Case bgKickType.Sokuden
                Case bgKickType.Mst_NoWait

            End Select

        Catch ex As Exception

            Dim sTrace As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & sTrace.GetFrame(0).GetMethod.Name

        Finally
            '例外発生時乗せ換え
            If sErrMsg <> "" Then

                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf

                m_BgKick_WithWait.ErrMsg &= sErrMsg

            End If

            '■戻りOK
            If bReturn = False Then

                ' As in the save handler, bReturn is never set, so the buttons are restored on
                ' every path.
                SubAfterKousinBtn()    'ボタン等Enabledを戻す!

            End If

        End Try

    End Sub

End Class
