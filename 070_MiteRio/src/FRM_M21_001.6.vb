' Saves the rows edited in the spread grid into one of several classification master tables. Each
' Kousin method reads the active sheet on the form's thread and turns every changed row into a
' record marked add, update or delete. It passes the list to its matching WriteList method and
' shows any returned error text in a message box. Each WriteList method writes the whole list in
' one transaction on its own data object, logging each operation before its database call, and
' commits only if every call returns 0. Both layers report 0 for success and -255 for failure, and
' the error text comes back through a ByRef string.
Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    '*********************************************************************************
    '機能：	支払先補助分類 更新SQL発行
    '引数：	PI_Kbn     分類区分
    '       PI_WriteData  更新データ配列
    '       PO_ErrMsg  エラーの場合、エラーメッセージ設定
    '戻値：	終了コード 0:正常　0以外：エラー
    '*********************************************************************************
    Private Function SirskBnrWriteList(PI_Kbn As String, ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' bTran records that a transaction is open, so the Finally block knows whether a rollback
        ' is needed.
        Dim bTran As Boolean
        Dim wkindex As Integer
        Dim rtn As Integer
        Dim uf_data As MstDef.gtypBnr

        ' The result starts at -255 and keeps that value on every path that ends in Exit Try or
        ' Exit Function, so only the Return 0 lines report success.
        SirskBnrWriteList = -255

        Try

            PO_ErrMsg = ""
            ' The combo text is read through Invoke so the control is touched on the thread that
            ' owns the form; it names the target master in every log line below.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' A missing or empty list counts as success and returns before any transaction is
            ' opened, so there is nothing to commit or roll back.
            If PI_WriteData Is Nothing Then
                Return 0
            End If

            'データ有り
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            'トランザクション開始
            If Me.m_clsSkBnr.Database.BeginTrans() <> 0 Then
                ' Exit Try here leaves bTran False and the result -255, so the caller gets this
                ' text and no rollback is attempted on a transaction that never began.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTran = True

            'データの件数分ループ
            For wkindex = 0 To PI_WriteData.Count - 1
                uf_data = PI_WriteData(wkindex)

                ' A record whose instruction matches none of the three cases, such as Skip, passes
                ' through without a database call or log line.
                Select Case uf_data.KousinSiji
                    Case MstDef.defKousin.Del
                        'write_sql
                        FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' The log line is written before the delete runs, so a failed delete still
                        ' leaves an entry; PO_ErrMsg is passed ByRef so the data object can fill
                        ' in its own error text.
                        rtn = Me.m_clsSkBnr.FncDelete(PI_Kbn, uf_data.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' Exit Function skips the commit but still runs Finally, where the
                            ' -255 result and open transaction roll back everything written in
                            ' this call; if the third of five records fails, the first two are
                            ' undone.
                            Exit Function
                        End If

                    Case MstDef.defKousin.Add
                        'write_sql
                        FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' Insert and update take the whole record as the Kousin method built it
                        ' from the grid row.
                        rtn = Me.m_clsSkBnr.FncInsert(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                    Case MstDef.defKousin.Upd
                        'write_sql
                        FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsSkBnr.FncUpdate(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                End Select
            Next

            'commit
            Me.m_clsSkBnr.Database.Commit()
            ' bTran is cleared after the commit so the Finally block cannot roll back a committed
            ' batch.
            bTran = False
            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the form's type
            ' name and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Rollback runs only when the result is still non-zero and a transaction was begun, so
            ' a failed BeginTrans, an empty list and a committed batch all skip it.
            If SirskBnrWriteList <> 0 And bTran = True Then
                Me.m_clsSkBnr.Database.RollBack()
                bTran = False
            End If

        End Try

        ' The caller sees 0 or -255 and treats any negative value as failure.
        Return SirskBnrWriteList

    End Function

    ''' <summary>
    ''' Builds instruction records for division PI_Kbn from the grid and saves them through
    ''' HinBnrWriteList; errors are shown here, so callers only need the returned 0 or -255.
    ''' </summary>
    Private Function KousinHinBnr(PI_Kbn As String) As Integer
        ' sqlstr holds no SQL: it receives the error text from the write method or the Catch
        ' block, and non-empty text triggers the message box in Finally.
        Dim sqlstr As String = ""
        Dim lngI As Integer
        Dim wkList As New List(Of MstDef.gtypBnr)
        Dim wkData As MstDef.gtypBnr

        ' One record variable serves every row, so Initialize at the top of each pass must set
        ' KousinSiji back to Skip, or an unchanged row would inherit the previous row's
        ' instruction.
        wkData = New MstDef.gtypBnr

        KousinHinBnr = -255

        Try

            ' All cell access runs inside Invoke on the form's thread; an exception raised inside
            ' comes back out of Invoke and lands in the Catch below.
            Me.Invoke(New MethodInvoker(Sub()
            With Me.spdMaster.ActiveSheet

                ' The loop stops at RowCount - 2, so the sheet's last row is never read; with 5
                ' rows, rows 0 to 3 are examined.
                For lngI = 0 To .RowCount - 2

                    Call wkData.Initialize()

                    ' A blank registered-column cell marks a row not yet stored: it becomes Add
                    ' unless its delete box is checked, and then it is dropped, as there is
                    ' nothing stored to delete.
                    If .Cells(lngI, Me.m_trkCol).Text = "" Then
                        If Not CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        ' A stored row becomes Del when its delete box is checked, Upd when the
                        ' change column holds 1, and otherwise stays Skip; change value 1 with
                        ' delete unchecked gives Upd, change value 0 leaves the row out. CBool and
                        ' CInt turn an empty cell into False and 0.
                        If CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(lngI, Me.m_chgCol).Value) = 1 Then
                                wkData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Only rows with an instruction reach the list; the code in column 2 is taken
                    ' for all of them, since delete needs it as much as insert and update.
                    If wkData.KousinSiji <> MstDef.defKousin.Skip Then
                        wkData.KBN = PI_Kbn
                        wkData.CD = .Cells(lngI, 2).Text

                        ' Name, operator and the column 8 value are filled only for Add and Upd,
                        ' so a delete record carries just the division and code; MNT_YMD gets an
                        ' empty string instead of a grid value.
                        If wkData.KousinSiji = MstDef.defKousin.Add Or wkData.KousinSiji = MstDef.defKousin.Upd Then
                            wkData.NM = .Cells(lngI, 3).Text
                            wkData.MNT_YMD = ""
                            wkData.INPMAN = gstrInpMan
                            ' CInt throws on a non-numeric column 8 value, which ends the save in
                            ' the Catch before anything is written.
                            wkData.CNTER = CInt(.Cells(lngI, 8).Value)
                        End If

                        wkList.Add(wkData)

                    End If

                Next

            End With
            End Sub))

            ' HinBnrWriteList returns only 0 or -255, so the negative test catches every failure;
            ' its error text is already in sqlstr.
            If HinBnrWriteList(PI_Kbn, wkList, sqlstr) < 0 Then
                Exit Try
            End If

            KousinHinBnr = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' An exception replaces any earlier text with its message plus this method's type and
            ' name.
            sqlstr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' The box appears only when there is error text, so a successful save shows nothing.
            If sqlstr <> "" Then
                MessageBox.Show(sqlstr, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '*********************************************************************************
    '機能：	対象分類マスタ 更新SQL発行
    '引数：	PI_Kbn     分類区分
    '       PI_WriteData  更新データ配列
    '       PO_ErrMsg  エラーの場合、エラーメッセージ設定
    '戻値：	終了コード 0:正常　0以外：エラー
    '*********************************************************************************
    Private Function HinBnrWriteList(PI_Kbn As String, ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim bTran As Boolean
        Dim wkindex As Integer
        Dim rtn As Integer
        Dim uf_data As MstDef.gtypBnr

        ' Same result and rollback rules as SirskBnrWriteList, except that the transaction is held
        ' by m_clsHnBnr.Session.
        HinBnrWriteList = -255

        Try

            PO_ErrMsg = ""
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' A null or empty list returns 0 with no transaction and no log lines.
            If PI_WriteData Is Nothing Then
                Return 0
            End If

            'データ有り
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            'トランザクション開始
            If Me.m_clsHnBnr.Session.BeginTrans() <> 0 Then
                ' Leaving with bTran False means Finally does not try to roll back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTran = True

            'データの件数分ループ
            For wkindex = 0 To PI_WriteData.Count - 1
                uf_data = PI_WriteData(wkindex)

                ' Records reach this loop in grid row order, so deletes, inserts and updates run
                ' in that same order inside one transaction.
                Select Case uf_data.KousinSiji
                    Case MstDef.defKousin.Del
                        'write_sql
                        FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' The delete is keyed on division and code; the log line before it is
                        ' written whether or not the call succeeds.
                        rtn = Me.m_clsHnBnr.FncDelete(PI_Kbn, uf_data.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' Leaving with the result still -255 makes Finally roll back every
                            ' earlier write of this batch.
                            Exit Function
                        End If

                    Case MstDef.defKousin.Add
                        'write_sql
                        FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsHnBnr.FncInsert(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                    Case MstDef.defKousin.Upd
                        'write_sql
                        FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsHnBnr.FncUpdate(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                End Select
            Next

            'commit
            Me.m_clsHnBnr.Session.Commit()
            ' Cleared before Return 0 so the Finally block leaves the committed work alone.
            bTran = False
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message names this method, so the user can tell which master's save failed.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Both conditions must hold: a non-zero result alone, as after a failed BeginTrans,
            ' does not roll back.
            If HinBnrWriteList <> 0 And bTran = True Then
                Me.m_clsHnBnr.Session.RollBack()
                bTran = False
            End If

        End Try

        Return HinBnrWriteList

    End Function

    ''' <summary>
    ''' Uses the same row rules as KousinHinBnr but takes no division: KBN is never set, and the
    ''' list goes to SoukoBnrWriteList.
    ''' </summary>
    Private Function KousinSoukoBnr() As Integer
        Dim sqlstr As String = ""
        Dim lngI As Integer
        Dim wkList As New List(Of MstDef.gtypBnr)
        Dim wkData As MstDef.gtypBnr

        ' Initialize must reset KousinSiji to Skip on each pass, as the record variable is shared
        ' by all rows.
        wkData = New MstDef.gtypBnr

        KousinSoukoBnr = -255

        Try

            Me.Invoke(New MethodInvoker(Sub()
            With Me.spdMaster.ActiveSheet

                ' The last sheet row is excluded here as well.
                For lngI = 0 To .RowCount - 2

                    Call wkData.Initialize()

                    ' Blank registered cell means a new row: Add unless marked for deletion, in
                    ' which case it is ignored.
                    If .Cells(lngI, Me.m_trkCol).Text = "" Then
                        If Not CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        ' Stored rows: delete box wins over the change flag, so a row both changed
                        ' and marked for deletion is deleted.
                        If CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(lngI, Me.m_chgCol).Value) = 1 Then
                                wkData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Every record in the list has its code from column 2.
                    If wkData.KousinSiji <> MstDef.defKousin.Skip Then
                        wkData.CD = .Cells(lngI, 2).Text

                        If wkData.KousinSiji = MstDef.defKousin.Add Or wkData.KousinSiji = MstDef.defKousin.Upd Then
                            wkData.NM = .Cells(lngI, 3).Text
                            wkData.MNT_YMD = ""
                            wkData.INPMAN = gstrInpMan
                            ' A non-numeric column 8 value throws here and aborts the save before
                            ' any write.
                            wkData.CNTER = CInt(.Cells(lngI, 8).Value)
                        End If

                        wkList.Add(wkData)

                    End If

                Next

            End With
            End Sub))

            ' A negative return leaves the result at -255; the error text is already in sqlstr for
            ' the message box.
            If SoukoBnrWriteList(wkList, sqlstr) < 0 Then
                Exit Try
            End If

            KousinSoukoBnr = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sqlstr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Shows the data object's text, the transaction message or the exception details,
            ' whichever was set last.
            If sqlstr <> "" Then
                MessageBox.Show(sqlstr, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '*********************************************************************************
    '機能：	倉庫補助分類マスタ 更新SQL発行
    '引数：	PI_WriteData  更新データ配列
    '       PO_ErrMsg  エラーの場合、エラーメッセージ設定
    '戻値：	終了コード 0:正常　0以外：エラー
    '*********************************************************************************
    Private Function SoukoBnrWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' The transaction is opened and closed on m_clsSoBnr.m_Com01, while the rows go through
        ' m_clsSoBnr's own Fnc methods.
        Dim bTran As Boolean
        Dim wkindex As Integer
        Dim rtn As Integer
        Dim uf_data As MstDef.gtypBnr

        ' Stays -255 on every exit except the two Return 0 paths.
        SoukoBnrWriteList = -255

        Try

            PO_ErrMsg = ""
            ' Read once before the loop, so every log line of the batch names the same master.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' Nothing to write counts as success.
            If PI_WriteData Is Nothing Then
                Return 0
            End If

            'データ有り
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            'トランザクション開始
            If Me.m_clsSoBnr.m_Com01.BeginTrans() <> 0 Then
                ' No transaction began, so the Finally block will not roll back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTran = True

            'データの件数分ループ
            For wkindex = 0 To PI_WriteData.Count - 1
                uf_data = PI_WriteData(wkindex)

                Select Case uf_data.KousinSiji
                    Case MstDef.defKousin.Del
                        'write_sql
                        FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' FncDelete takes only the code, matching the records, which carry no
                        ' division here.
                        rtn = Me.m_clsSoBnr.FncDelete(uf_data.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' Returning now keeps -255 and rolls back this batch's earlier writes
                            ' in Finally.
                            Exit Function
                        End If

                    Case MstDef.defKousin.Add
                        'write_sql
                        FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsSoBnr.FncInsert(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                    Case MstDef.defKousin.Upd
                        'write_sql
                        FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsSoBnr.FncUpdate(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                End Select
            Next

            'commit
            Me.m_clsSoBnr.m_Com01.Commit()
            ' Must be cleared after Commit; otherwise the Finally check could reach a rollback.
            bTran = False
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Rolls back only an open transaction on a failed result.
            If SoukoBnrWriteList <> 0 And bTran = True Then
                Me.m_clsSoBnr.m_Com01.RollBack()
                bTran = False
            End If

        End Try

        Return SoukoBnrWriteList

    End Function

    ''' <summary>
    ''' Same grid reading as the other Kousin methods, with no division, saving through
    ''' TikuBnrWriteList.
    ''' </summary>
    Private Function KousinTiku() As Integer
        Dim sqlstr As String = ""
        Dim lngI As Integer
        Dim wkList As New List(Of MstDef.gtypBnr)
        Dim wkData As MstDef.gtypBnr

        wkData = New MstDef.gtypBnr

        KousinTiku = -255

        Try

            Me.Invoke(New MethodInvoker(Sub()
            With Me.spdMaster.ActiveSheet

                ' Rows 0 to RowCount - 2; the final row is not read.
                For lngI = 0 To .RowCount - 2

                    Call wkData.Initialize()

                    ' New rows become Add unless marked for deletion; stored rows become Del, or
                    ' Upd when the change column is 1.
                    If .Cells(lngI, Me.m_trkCol).Text = "" Then
                        If Not CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        If CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(lngI, Me.m_chgCol).Value) = 1 Then
                                wkData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Untouched rows keep Skip and are left out of the list.
                    If wkData.KousinSiji <> MstDef.defKousin.Skip Then
                        wkData.CD = .Cells(lngI, 2).Text

                        If wkData.KousinSiji = MstDef.defKousin.Add Or wkData.KousinSiji = MstDef.defKousin.Upd Then
                            wkData.NM = .Cells(lngI, 3).Text
                            wkData.MNT_YMD = ""
                            wkData.INPMAN = gstrInpMan
                            wkData.CNTER = CInt(.Cells(lngI, 8).Value)
                        End If

                        wkList.Add(wkData)

                    End If

                Next

            End With
            End Sub))

            ' Any negative return is a failure whose text is in sqlstr.
            If TikuBnrWriteList(wkList, sqlstr) < 0 Then
                Exit Try
            End If

            KousinTiku = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sqlstr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Errors are reported here, so callers of KousinTiku only check its return value.
            If sqlstr <> "" Then
                MessageBox.Show(sqlstr, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '*********************************************************************************
    '機能：	地区マスタ 更新SQL発行
    '引数：	PI_WriteData  更新データ配列
    '       PO_ErrMsg  エラーの場合、エラーメッセージ設定
    '戻値：	終了コード 0:正常　0以外：エラー
    '*********************************************************************************
    Private Function TikuBnrWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' Transaction state for m_clsTiku.m_Com01; Finally reads it to decide on rollback.
        Dim bTran As Boolean
        Dim wkindex As Integer
        Dim rtn As Integer
        Dim uf_data As MstDef.gtypBnr

        ' -255 remains the result unless a Return 0 is reached.
        TikuBnrWriteList = -255

        Try

            PO_ErrMsg = ""
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' An absent or empty list returns success without touching the database.
            If PI_WriteData Is Nothing Then
                Return 0
            End If

            'データ有り
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            'トランザクション開始
            If Me.m_clsTiku.m_Com01.BeginTrans() <> 0 Then
                ' Leaves without a transaction, so nothing is rolled back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTran = True

            'データの件数分ループ
            For wkindex = 0 To PI_WriteData.Count - 1
                uf_data = PI_WriteData(wkindex)

                Select Case uf_data.KousinSiji
                    Case MstDef.defKousin.Del
                        'write_sql
                        FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' Deletes by code alone; the log entry above is written first.
                        rtn = Me.m_clsTiku.FncDelete(uf_data.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' A failed call ends the batch; Finally undoes earlier writes.
                            Exit Function
                        End If

                    Case MstDef.defKousin.Add
                        'write_sql
                        FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsTiku.FncInsert(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                    Case MstDef.defKousin.Upd
                        'write_sql
                        FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsTiku.FncUpdate(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                End Select
            Next

            'commit
            Me.m_clsTiku.m_Com01.Commit()
            ' Prevents rollback of committed work in Finally.
            bTran = False
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Rollback only for a failed result with an open transaction.
            If TikuBnrWriteList <> 0 And bTran = True Then
                Me.m_clsTiku.m_Com01.RollBack()
                bTran = False
            End If

        End Try

        Return TikuBnrWriteList

    End Function

    ''' <summary>
    ''' Same grid reading as the other Kousin methods, with no division, saving through
    ''' TaniWriteList.
    ''' </summary>
    Private Function KousinTani() As Integer
        Dim sqlstr As String = ""
        Dim lngI As Integer
        Dim wkList As New List(Of MstDef.gtypBnr)
        Dim wkData As MstDef.gtypBnr

        wkData = New MstDef.gtypBnr

        KousinTani = -255

        Try

            Me.Invoke(New MethodInvoker(Sub()
            With Me.spdMaster.ActiveSheet

                ' The last sheet row is skipped by the loop bound.
                For lngI = 0 To .RowCount - 2

                    Call wkData.Initialize()

                    ' A row deleted before ever being stored produces no record.
                    If .Cells(lngI, Me.m_trkCol).Text = "" Then
                        If Not CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        If CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(lngI, Me.m_chgCol).Value) = 1 Then
                                wkData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Only Add, Del and Upd rows are collected.
                    If wkData.KousinSiji <> MstDef.defKousin.Skip Then
                        wkData.CD = .Cells(lngI, 2).Text

                        If wkData.KousinSiji = MstDef.defKousin.Add Or wkData.KousinSiji = MstDef.defKousin.Upd Then
                            wkData.NM = .Cells(lngI, 3).Text
                            wkData.MNT_YMD = ""
                            wkData.INPMAN = gstrInpMan
                            wkData.CNTER = CInt(.Cells(lngI, 8).Value)
                        End If

                        wkList.Add(wkData)

                    End If

                Next

            End With
            End Sub))

            ' TaniWriteList returns 0 or -255; negative means the text in sqlstr is shown.
            If TaniWriteList(wkList, sqlstr) < 0 Then
                Exit Try
            End If

            KousinTani = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sqlstr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            If sqlstr <> "" Then
                MessageBox.Show(sqlstr, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '*********************************************************************************
    '機能：	単位マスタ 更新SQL発行
    '引数：	PI_WriteData  更新データ配列
    '       PO_ErrMsg  エラーの場合、エラーメッセージ設定
    '戻値：	終了コード 0:正常　0以外：エラー
    '*********************************************************************************
    Private Function TaniWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' Tracks the open transaction on m_clsTani.m_Com01.
        Dim bTran As Boolean
        Dim wkindex As Integer
        Dim rtn As Integer
        Dim uf_data As MstDef.gtypBnr

        TaniWriteList = -255

        Try

            PO_ErrMsg = ""
            ' Grid combo text is fetched through Invoke for the log lines.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' Empty input is success without a transaction.
            If PI_WriteData Is Nothing Then
                Return 0
            End If

            'データ有り
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            'トランザクション開始
            If Me.m_clsTani.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTran = True

            'データの件数分ループ
            For wkindex = 0 To PI_WriteData.Count - 1
                uf_data = PI_WriteData(wkindex)

                Select Case uf_data.KousinSiji
                    Case MstDef.defKousin.Del
                        'write_sql
                        FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        ' Deletes by code; log entry written before the call.
                        rtn = Me.m_clsTani.FncDelete(uf_data.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' Failure keeps -255 so Finally rolls back.
                            Exit Function
                        End If

                    Case MstDef.defKousin.Add
                        'write_sql
                        FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsTani.FncInsert(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                    Case MstDef.defKousin.Upd
                        'write_sql
                        FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & uf_data.CD)
                        rtn = Me.m_clsTani.FncUpdate(uf_data, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            Exit Function
                        End If

                End Select
            Next

            'commit
            Me.m_clsTani.m_Com01.Commit()
            ' Cleared so Finally does not roll back after Commit.
            bTran = False
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Rollback on failure only when a transaction was begun.
            If TaniWriteList <> 0 And bTran = True Then
                Me.m_clsTani.m_Com01.RollBack()
                bTran = False
            End If

        End Try

        Return TaniWriteList

    End Function

    ''' <summary>
    ''' Same grid reading as the other Kousin methods, with no division, saving through
    ''' KeisyoWriteList.
    ''' </summary>
    Private Function KousinKeisyo() As Integer
        Dim sqlstr As String = ""
        Dim lngI As Integer
        Dim wkList As New List(Of MstDef.gtypBnr)
        Dim wkData As MstDef.gtypBnr

        wkData = New MstDef.gtypBnr

        KousinKeisyo = -255

        Try

            Me.Invoke(New MethodInvoker(Sub()
            With Me.spdMaster.ActiveSheet

                ' Rows 0 to RowCount - 2 are read.
                For lngI = 0 To .RowCount - 2

                    Call wkData.Initialize()

                    ' New rows become Add unless marked for deletion; stored rows become Del, or
                    ' Upd when the change column is 1.
                    If .Cells(lngI, Me.m_trkCol).Text = "" Then
                        If Not CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        If CBool(.Cells(lngI, Me.m_delCol).Value) Then
                            wkData.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(lngI, Me.m_chgCol).Value) = 1 Then
                                wkData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Rows left at Skip are not sent to the write method.
                    If wkData.KousinSiji <> MstDef.defKousin.Skip Then
                        wkData.CD = .Cells(lngI, 2).Text

                        If wkData.KousinSiji = MstDef.defKousin.Add Or wkData.KousinSiji = MstDef.defKousin.Upd Then
                            wkData.NM = .Cells(lngI, 3).Text
                            wkData.MNT_YMD = ""
                            wkData.INPMAN = gstrInpMan
                            wkData.CNTER = CInt(.Cells(lngI, 8).Value)
                        End If

                        wkList.Add(wkData)

                    End If

                Next

            End With
            End Sub))

            ' A negative result from KeisyoWriteList counts as failure, and its error text is
            ' expected in sqlstr.
            If KeisyoWriteList(wkList, sqlstr) < 0 Then
                Exit Try
            End If

            KousinKeisyo = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sqlstr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try

        Finally

            ' Non-empty sqlstr from any failure path is shown; success stays silent.
            If sqlstr <> "" Then
                MessageBox.Show(sqlstr, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

End Class
