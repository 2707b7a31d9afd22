' Partial form class that saves edited records, runs the save on a background worker, and reloads
' its list. KozaWriteList applies a batch of add, update and delete entries inside one transaction
' and rolls the whole batch back if any entry fails. The worker's DoWork calls KousinKoza and
' hands its code to RunWorkerCompleted, which goes to the top screen on -255 and otherwise reloads
' the list. MakeSentakuList fills two shared value/name lists, and SetComboItem copies such a list
' into a combo. The search button asks for confirmation before throwing away unsaved input.
Partial Public Class FRM_M24_001
    Inherits MiteRio.FRM_COM01_001

    '最後に選択中のセル

    'Windows フォーム デザイナーで必要です。

#Region "506：新規登録時一覧表示"
    ''' --------------------------------------------------
    ''' <summary>
    '''     新規登録時一覧表示 </summary>
    ''' --------------------------------------------------
    Private Function KozaWriteList(ByRef PI_WriteData As List(Of CLS_M24_Koza.gtypKoza),
                       ByRef PO_ErrMsg As String) As Integer

        ' Set only after BeginTrans succeeds, so the Finally block rolls back only a transaction
        ' that is actually open.
        Dim bTrn As Boolean
        Dim iLoop As Integer
        Dim iRetCD As Integer
        Dim typKoza As CLS_M24_Koza.gtypKoza

        ' Stays -255 on every Exit Try except the empty-input and committed paths, and Finally
        ' reads that as the signal to roll back.
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing or empty list returns 0 without opening a transaction.
            If PI_WriteData Is Nothing Then
                iRtn = 0
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                iRtn = 0
                Exit Try
            End If

            'トランザクション開始
            If m_clsKoza.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTrn = True


            ' Each entry is dispatched on KousinSiji, and an entry with any other value is skipped
            ' with no error. The operation log is written before each call, so a logged entry may
            ' still have failed.
            For iLoop = 0 To PI_WriteData.Count - 1 Step 1

                typKoza = PI_WriteData(iLoop)

                Select Case typKoza.KousinSiji
                    Case MstDef.defKousin.Del
                        Call FK01.FK01_WriteOpeLog("登録", "削除, 口座コード：" & typKoza.CD & ", 口座名:" & typKoza.NM)
                        iRetCD = m_clsKoza.FncDelete(typKoza.CD, False, PO_ErrMsg)
                        ' The first failing call ends the loop with PO_ErrMsg set by the callee,
                        ' and Finally rolls back every write made earlier in this batch.
                        If iRetCD <> 0 Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add
                        Call FK01.FK01_WriteOpeLog("登録", "追加, 口座コード：" & typKoza.CD & ", 口座名:" & typKoza.NM)
                        iRetCD = m_clsKoza.FncInsert(typKoza, False, PO_ErrMsg)
                        If iRetCD <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        Call FK01.FK01_WriteOpeLog("登録", "更新, 口座コード：" & typKoza.CD & ", 口座名:" & typKoza.NM)
                        iRetCD = m_clsKoza.FncUpdate(typKoza, False, PO_ErrMsg)
                        If iRetCD <> 0 Then
                            Exit Try
                        End If
                End Select
            Next iLoop

            ' Reached only after every entry has succeeded, and Commit's return value is not
            ' checked.
            m_clsKoza.m_Com01.Commit()
            bTrn = False

            iRtn = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of StackTrace(0) is this method, so the message names this function rather
            ' than the place where the exception was thrown.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name

        Finally
            ' After a commit, bTrn is already False, so a late failure cannot trigger a rollback.
            If iRtn <> 0 And bTrn = True Then
                Call m_clsKoza.m_Com01.RollBack()
                bTrn = False
            End If
        End Try

        Return iRtn

    End Function
#End Region

#Region "506:更新処理"
    ''' --------------------------------------------------
    ''' <summary>
    '''     更新処理 </summary>
    ''' --------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strErrMsg As String = ""

        Try

            ' Preset so that an exception inside KousinKoza leaves -255 as the result, which
            ' RunWorkerCompleted treats as failure.
            e.Result = -255

            Dim iRetCD As Integer = -255

            'データ更新
            iRetCD = KousinKoza()
            e.Result = iRetCD
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name


        Finally
            ' This runs on the worker thread, so the box is shown from there rather than from the
            ' UI thread.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try

            ' DoWork catches every exception, so e.Result always holds an integer here.
            Dim iRetCD As Integer = CInt(e.Result)


            ' Only -255 leads to the top screen, and any other code, including other nonzero
            ' values from KousinKoza, reloads the list.
            If iRetCD = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                '上位データの再表示
                Call FncShowItiran()
            End If
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name

        Finally
            ' Restores the form, cursor and progress display whether the reload succeeded or
            ' threw.
            Me.Enabled = True
            Me.Cursor = Windows.Forms.Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region
    ''' --------------------------------------------------
    ''' <summary>
    '''     登録テーブルLISTにデータを作成 </summary>
    ''' --------------------------------------------------
    Private Sub MakeSentakuList()

        Dim tV As MstDef.gtypValList

        ''口座種別を設定
        With MDL_M24_Main.m_listKozaSyu
            ' Clearing first means repeated calls do not duplicate entries. tV is a value type, so
            ' each Add stores a copy and reusing the variable is fine.
            .Clear()

            ' Entries are added in display order, so 2 appears before 1, and each value is stored
            ' as a string.
            tV.value = CStr(2)
            tV.nm = "当座"

            .Add(tV)

            tV.value = CStr(1)
            tV.nm = "普通"

            .Add(tV)
        End With

        ''使用区分を設定
        With MDL_M24_Main.m_listSiyoKbn
            .Clear()

            tV.value = CStr(1)
            tV.nm = "使用する"

            .Add(tV)

            tV.value = CStr(0)
            tV.nm = "使用しない"

            .Add(tV)
        End With

    End Sub
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList),
                             ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim iloop As Integer

        '一旦クリア
        PO_Cbo.Items.Clear()

        For iloop = 0 To PI_List.Count - 1

            PO_Cbo.Items.Add(New GrapeCity.Win.Editors.ListItem(
                                 New GrapeCity.Win.Editors.SubItem(PI_List(iloop).nm, "",
                                                                   ContentAlignment.MiddleLeft, False, True)))
            ' The value goes into the Tag of the item just added (index Count-1), so a selected
            ' item's value is read from Tag while the text shows nm.
            PO_Cbo.Items.Item(PO_Cbo.Items.Count - 1).Tag = PI_List(iloop).value
        Next
    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    '''     再表示処理 </summary>
    ''' --------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try

            '編集モードを解除
            Call HideEditor(True)

            ' An enabled btnF5 is taken to mean there are unsaved edits.
            If btnF5.Enabled = True Then
                'データに変更がある場合、再表示有無の確認を行う
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                    '「いいえ」の場合元のセルに戻る
                    If m_curRow < 0 Then
                        '再表示した場合は最初のセルに戻る
                        Call ShowEditor(0, 2)
                    Else
                        Call ShowEditor(m_curRow, m_curCol)
                    End If
                    ' Exit Sub inside Try still runs Finally, which re-enables the form and ends
                    ' the progress display.
                    Exit Sub
                End If
            End If

            '上位データの再表示
            Call FncShowItiran()

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Windows.Forms.Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region " Windows フォーム デザイナーで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, and the base class is disposed in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
