' Loads lot traceability data for the form and shows it either in the spdMain grid or as one tree
' per original lot. btnSearch_Click drives the flow: it validates input, opens the progress form
' m_frmSyori, and by the checked radio button calls GetTraceF, GetTraceFE or GetTraceB, or, in
' tree mode, GetTraceTree once per entry in cboOrgLotNo. GetTraceF and GetTraceB first copy the
' screen's filter fields into m_Joken through FncSetJoken and then query into the shared m_ds,
' while GetTraceFE fills m_dt using the number shown in lblFukumu. GetTraceTree copies its result
' into m_dtMain, which CreateTreeView consumes row by row, using the m_Node field as an insertion
' cursor and three parallel lists to find earlier nodes again. GetTraceF, GetTraceFE, GetTraceB,
' GetTraceTree, GetPrdData and FncSetJoken return 0 on success and -255 otherwise and show their
' own message box, so callers only test for a negative result.
Imports AdvanceSoftware.VBReport

Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

#Region "定数宣言"
    ' 帳票用定数
#End Region

#Region "帳票用変数"
    '　データ一時保存用

#End Region

#Region "コントロール"
#End Region

#Region "トレーサビリティマスタデータ取得 GetTraceF(Optional ByVal PI_SoukoCd As String = "", Optional ByVal PI_LotRenban As Integer = 0) As Integer"
    ''' <summary>
    ''' トレーサビリティマスタデータ取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">[IN]倉庫コード</param>
    ''' <param name="PI_LotRenban">[IN]ロット連番(参照ボタン対応)</param>
    ''' <returns>0:正常  負数：エラー</returns>
    Private Function GetTraceF(Optional ByVal PI_SoukoCd As String = "", Optional ByVal PI_LotRenban As Integer = 0) As Integer
        '関数名　 ：GetTraceF
        '機能     ：トレーサビリティマスタデータ取得
        '返り値　 ：0:正常  負数：エラー
        'PrmList　：PI_SoukoCd 倉庫コード(参照ボタン対応)
        '　　　　　PI_LotRenban ロット連番(参照ボタン対応)

        '処理の終了する肩または呼び出し元へ返す値を設定する
        GetTraceF = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try

            'プログレスバーの表示
            m_frmSyori.SetBarValue(1, 0, 0)

            'データセットのクリア
            If Not (m_ds Is Nothing) Then
                ' The previous result is released before the new query, so an early exit through
                ' FncSetJoken leaves m_ds as Nothing instead of the last search's data.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '***** マスタデータ取得SQL実行 *********************************
            '各画面の抽出条件取得
            If Me.FncSetJoken(PI_SoukoCd, PI_LotRenban) <> 0 Then
                ' Exit Try jumps to Finally with the result still -255; FncSetJoken has already
                ' shown its own message and strMsg here is still empty, so no second box appears.
                Exit Try
            End If

            'SQL実行
            m_ds = New System.Data.DataSet
            ' The query reads its conditions from m_Joken filled just above, so FncSetJoken must
            ' run first; on a non-zero return whatever strMsg then holds is shown in Finally.
            If FncGetSqlTraceF(m_ds, strMsg) <> 0 Then
                Exit Try
            End If

            'プログレスバー値設定
            m_frmSyori.CountUp(1)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read below.
            Application.DoEvents()

            '* 処理中止クリック時処理 **************************************
            If m_frmSyori.CancelClicked Then
                ' A cancel leaves m_ds filled, but the function still returns -255 and tells the
                ' user that processing was stopped.
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            '処理の終了する肩または呼び出し元へ返す値を設定する
            GetTraceF = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message appends this
            ' class and method name after the exception text, separated by a blank line.
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                ' Finally runs on every exit path, so an error, query message or cancel notice is
                ' shown once here, titled with C_XLS_SHEET_NM.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function

#End Region

#Region "トレーサビリティマスタデータ取得 GetTraceFE() As Integer"
    ''' <summary>
    ''' トレーサビリティマスタデータ取得
    ''' </summary>
    ''' <returns>0:正常  負数：エラー</returns>
    Private Function GetTraceFE() As Integer
        '関数名　 ：GetTraceFE
        '機能     ：トレーサビリティマスタデータ取得
        '返り値　 ：0:正常  負数：エラー
        'PrmList　：なし

        '処理の終了する肩または呼び出し元へ返す値を設定する
        GetTraceFE = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try
            'プログレスバーの表示
            m_frmSyori.SetBarValue(1, 0, 0)

            'データセットのクリア
            If Not (m_ds Is Nothing) Then
                ' m_ds is released even though this mode stores its rows in m_dt, so no DataSet
                ' from an earlier F, B or product query remains in m_ds.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '***** マスタデータ取得SQL実行 *********************************

            'SQL実行
            m_dt = New System.Data.DataTable
            ' No m_Joken filter is built in this mode; the only key is the integer in lblFukumu,
            ' and a non-numeric label makes CInt throw, which ends in the Catch with -255.
            If FncGetSqlTraceFE(CInt(lblFukumu.Text), m_dt, strMsg) <> 0 Then
                Exit Try
            End If

            'プログレスバー値設定
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            '* 処理中止クリック時処理 **************************************
            If m_frmSyori.CancelClicked Then
                ' Same cancel handling as GetTraceF: m_dt stays filled but the caller sees -255.
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            '処理の終了する肩または呼び出し元へ返す値を設定する
            GetTraceFE = 0

        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function

#End Region

#Region "トレーサビリティマスタデータ取得 GetTraceB(Optional ByVal PI_SoukoCd As String = "", Optional ByVal PI_LotRenban As Integer = 0, Optional ByVal PI_ZaikoFl As Integer = 0) As Integer"
    ''' <summary>
    ''' トレーサビリティマスタデータ取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">[IN]倉庫コード</param>
    ''' <param name="PI_LotRenban">[IN]ロット連番(参照ボタン対応)</param>
    ''' <param name="PI_ZaikoFl">在庫使用フラグ(参照ボタン対応)</param>
    ''' <returns>0:正常  負数：エラー</returns>
    Private Function GetTraceB(Optional ByVal PI_SoukoCd As String = "", Optional ByVal PI_LotRenban As Integer = 0, Optional ByVal PI_ZaikoFl As Integer = 0) As Integer
        '関数名　 ：GetTraceB
        '機能     ：トレーサビリティマスタデータ取得
        '返り値　 ：0:正常  負数：エラー
        'PrmList　：PI_SoukoCd 倉庫コード(参照ボタン対応)
        '　　　　　PI_LotRenban ロット連番(参照ボタン対応)
        '　　　　　PI_ZaikoFl 在庫使用フラグ(参照ボタン対応)

        '処理の終了する肩または呼び出し元へ返す値を設定する
        GetTraceB = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try
            'プログレスバーの表示
            m_frmSyori.SetBarValue(1, 0, 0)

            'データセットのクリア
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '***** マスタデータ取得SQL実行 *********************************
            '各画面の抽出条件取得
            If Me.FncSetJoken(PI_SoukoCd, PI_LotRenban) <> 0 Then
                ' Same filter setup as GetTraceF; a warehouse code or lot serial from a reference
                ' button overrides the screen values inside FncSetJoken.
                Exit Try
            End If

            'SQL実行
            m_ds = New System.Data.DataSet
            ' PI_ZaikoFl is passed straight to the backward query; the search button always passes
            ' 0.
            If FncGetSqlTraceB(PI_ZaikoFl, m_ds, strMsg) <> 0 Then
                Exit Try
            End If

            'プログレスバー値設定
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            '* 処理中止クリック時処理 **************************************
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            '処理の終了する肩または呼び出し元へ返す値を設定する
            GetTraceB = 0

        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function

#End Region

#Region "トレーサビリティツリー取得 GetTraceTree(ByVal PI_LotRenban As Integer, PI_TreeView As TreeView) As Integer"
    ''' <summary>
    ''' トレーサビリティツリー取得
    ''' </summary>
    ''' <param name="PI_LotRenban">[IN]ロット連番</param>
    ''' <param name="PI_TreeView">[IN]表示先ツリービュー</param>
    ''' <returns>0:正常  負数：エラー</returns>
    Private Function GetTraceTree(ByVal PI_LotRenban As Integer, PI_TreeView As TreeView) As Integer
        '関数名　 ：GetTraceTree
        '機能     ：トレーサビリティマスタデータ取得
        '返り値　 ：0:正常  負数：エラー
        'PrmList　：PI_LotRenban ロット連番
        '　　　　　PI_TreeView 表示先ツリービュー

        '処理の終了する肩または呼び出し元へ返す値を設定する
        GetTraceTree = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try


            ' The view is emptied first so a repeated search rebuilds the tree instead of
            ' appending to it.
            PI_TreeView.Nodes.Clear()

            Dim ds As New DataSet
            ' Only the first table of this result is used below.
            If FncGetSqlTraceTree(PI_LotRenban, ds, strMsg) <> 0 Then
                Exit Try
            End If

            m_dtMain = New DataTable
            ' CreateTreeView removes rows from m_dtMain as it places them, so it works on a copy
            ' and the query's own table stays unchanged.
            m_dtMain = ds.Tables(0).Copy()

            ' Reset the cursor state CreateTreeView compares against: the last placed row's
            ' LOT_RENBAN, BNR_DATA_NO and DENKU_CD.
            m_TempLotRenban = 0
            m_TempBnrDataNo = ""
            m_TempDenkuCd = ""

            ' Fresh parallel lists for each tree; index i of each list describes the i-th node
            ' added, and an empty m_ListNodeText tells CreateTreeView to add the root.
            m_ListNodeText = New List(Of String)
            m_ListLotRenban = New List(Of Integer)
            m_ListbnrDataNo = New List(Of String)

            ' Errors inside CreateTreeView are reported there, so this function still returns 0;
            ' with no rows, Rows(0) throws inside it and the view stays empty.
            Call CreateTreeView(PI_TreeView)
            PI_TreeView.ExpandAll()

            ' Node names have the form DEN_BNR_CD,DATA_NO,NODE_COLLAR,LOT_RENBAN; a name such as
            ' 10,500,1,57 has field 2 equal to 1 and is drawn blue. The root was added by text
            ' only, so its Name is empty and it is skipped. The loop variable is the m_Node field
            ' itself.
            For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                If m_Node.Name <> "" Then
                    If CInt(m_Node.Name.Split(","c)(2)) = 1 Then
                        m_Node.ForeColor = Color.Blue
                    End If
                End If
            Next

            For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                If m_Node.Name <> "" Then
                    ' Field 3 is LOT_RENBAN; the first node in depth-first order whose serial
                    ' equals the number in lblFukumu is selected, e.g. 10,500,1,57 when the label
                    ' shows 57.
                    If CInt(m_Node.Name.Split(","c)(3)) = CInt(lblFukumu.Text) Then
                        PI_TreeView.SelectedNode = m_Node
                        Exit For
                    End If
                End If
            Next


            '処理の終了する肩または呼び出し元へ返す値を設定する
            GetTraceTree = 0

        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function

    ''' <summary>
    ''' TreeView作成
    ''' </summary>
    ''' <param name="PI_TreeView">[IN]表示先ツリービュー</param>
    Private Sub CreateTreeView(PI_TreeView As TreeView)
        ' Places the rows of m_dtMain into the tree one at a time, starting with row 0 and then
        ' repeatedly picking a remaining row linked to the one just placed. m_Node is the parent
        ' under which the next node is added, and a row with NODE_FL = 1 moves m_Node down to its
        ' own new node so later rows nest beneath it. When no remaining row links to the last one,
        ' the method calls itself to start a new chain from the new row 0.
        Dim strOutMsg As String = ""
        ' Index into the three parallel lists, or -1 when no earlier node matches.
        Dim intFCHE As Integer = -1
        Dim strMsg As String = ""           'メッセージ
        Dim dr As DataRow
        ' Set once a linked row is found in the current pass; intFC then still points at that row
        ' for RemoveAt.
        Dim bolFirst As Boolean = False
        Dim intFC As Integer
        Try
            dr = m_dtMain.Rows(0)
            ' An empty history means this is the top-level call, so a root labelled with the first
            ' row's lot number and serial is created, e.g. LOT：A123(57).
            If m_ListNodeText.Count = 0 Then
                PI_TreeView.Nodes.Add("LOT：" & CStr(dr("LOT_NO")) & "(" & CStr(dr("LOT_RENBAN")) & ")")
                m_Node = PI_TreeView.Nodes(0)
            Else
                ' In a nested call the new chain is hung under an earlier node: first one with the
                ' same BNR_DATA_NO, else one with the same LOT_RENBAN; if neither matches, m_Node
                ' keeps the node it referred to before this call.
                intFCHE = m_ListbnrDataNo.IndexOf(CStr(dr("BNR_DATA_NO")))
                If intFCHE = -1 Then
                    intFCHE = m_ListLotRenban.IndexOf(CInt(dr("LOT_RENBAN")))
                End If
                If intFCHE <> -1 Then
                    For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                        ' Nodes are found again by display text, so if two rows produce the same
                        ' text the first one in depth-first order is used; the match stays in
                        ' m_Node because that field is the loop variable and Exit For leaves it
                        ' there.
                        If m_Node.Text = m_ListNodeText(intFCHE) Then m_Node = m_Node : Exit For
                    Next
                End If
            End If

            m_TempBnrDataNo = CStr(dr("BNR_DATA_NO"))
            m_TempDenkuCd = CStr(dr("DENKU_CD"))
            m_TempLotRenban = CInt(dr("LOT_RENBAN"))
            ' Display text example: DEN_NO 123 and MEI_SEQ 4 give 【name】 remark 000000123[004]
            ' LOT:lot(57) followed directly by the trimmed HIN_RM with no space between.
            strOutMsg = "【" & CStr(dr("DEN_BNR_NM")) & "】 " & CStr(dr("DENKU_RM")) & " " & CStr(dr("DEN_NO")).PadLeft(9, "0"c) & "[" & CStr(dr("MEI_SEQ")).PadLeft(3, "0"c) & "] LOT:" & CStr(dr("LOT_NO")) & "(" & CStr(dr("LOT_RENBAN")) & ")" & CStr(dr("HIN_RM")).Trim
            ' The first argument becomes the node's Name, the comma key read back in GetTraceTree;
            ' the second becomes its Text.
            m_Node.Nodes.Add(CStr(dr("DEN_BNR_CD")) & "," & CStr(dr("DATA_NO")) & "," & CStr(dr("NODE_COLLAR")) & "," & CStr(dr("LOT_RENBAN")), strOutMsg)
            ' NODE_FL = 1 makes the new node the parent for following rows; otherwise they are
            ' added beside it under the same m_Node.
            If CInt(dr("NODE_FL")) = 1 Then
                For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                    If m_Node.Text = strOutMsg Then m_Node = m_Node : Exit For
                Next
            End If
            ' The three lists are appended together so a single index identifies the same node in
            ' each.
            m_ListbnrDataNo.Add(CStr(dr("BNR_DATA_NO")))
            m_ListLotRenban.Add(CInt(dr("LOT_RENBAN")))
            m_ListNodeText.Add(strOutMsg)
            ' Rows are consumed as they are placed, and the While below runs until none remain.
            m_dtMain.Rows.RemoveAt(0)
            While m_dtMain.Rows.Count <> 0
                bolFirst = False
                For intFC = 0 To m_dtMain.Rows.Count - 1
                    ' First choice for the next row: the first remaining row whose BNR_DATA_NO
                    ' equals that of the row just placed; Exit For keeps intFC at that row.
                    If m_TempBnrDataNo = CStr(m_dtMain.Rows(intFC)("BNR_DATA_NO")) Then
                        dr = m_dtMain.Rows(intFC)
                        bolFirst = True
                        ' When DENKU_CD also matches, m_Node is moved to an earlier node found by
                        ' this row's LOT_RENBAN, else by its BNR_DATA_NO; if neither is recorded,
                        ' strOutMsg still holds the last added text and the search returns to that
                        ' node.
                        If m_TempDenkuCd = CStr(dr("DENKU_CD")) Then
                            intFCHE = m_ListLotRenban.IndexOf(CInt(dr("LOT_RENBAN")))
                            If intFCHE = -1 Then
                                intFCHE = m_ListbnrDataNo.IndexOf(CStr(dr("BNR_DATA_NO")))
                            End If
                            If intFCHE <> -1 Then strOutMsg = m_ListNodeText(intFCHE)
                            For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                                If m_Node.Text = strOutMsg Then m_Node = m_Node : Exit For
                            Next
                            Exit For
                        End If
                        Exit For
                    End If

                Next
                ' Second choice: a remaining row with the same LOT_RENBAN as the row just placed.
                If bolFirst = False Then
                    For intFC = 0 To m_dtMain.Rows.Count - 1
                        If m_TempLotRenban = CInt(m_dtMain.Rows(intFC)("LOT_RENBAN")) Then
                            dr = m_dtMain.Rows(intFC)
                            bolFirst = True
                            Exit For
                        End If
                    Next
                End If

                ' A linked row was found, so it is placed, recorded and removed exactly as the
                ' first row was.
                If bolFirst = True Then
                    m_TempBnrDataNo = CStr(dr("BNR_DATA_NO"))
                    m_TempDenkuCd = CStr(dr("DENKU_CD"))
                    m_TempLotRenban = CInt(dr("LOT_RENBAN"))
                    strOutMsg = "【" & CStr(dr("DEN_BNR_NM")) & "】 " & CStr(dr("DENKU_RM")) & " " & CStr(dr("DEN_NO")).PadLeft(9, "0"c) & "[" & CStr(dr("MEI_SEQ")).PadLeft(3, "0"c) & "] LOT:" & CStr(dr("LOT_NO")) & "(" & CStr(dr("LOT_RENBAN")) & ")" & CStr(dr("HIN_RM")).Trim
                    m_Node.Nodes.Add(CStr(dr("DEN_BNR_CD")) & "," & CStr(dr("DATA_NO")) & "," & CStr(dr("NODE_COLLAR")) & "," & CStr(dr("LOT_RENBAN")), strOutMsg)
                    m_ListbnrDataNo.Add(CStr(dr("BNR_DATA_NO")))
                    m_ListLotRenban.Add(CInt(dr("LOT_RENBAN")))
                    m_ListNodeText.Add(strOutMsg)
                    If CInt(dr("NODE_FL")) = 1 Then
                        For Each m_Node In GetAllNodes(PI_TreeView.Nodes)
                            If m_Node.Text = strOutMsg Then m_Node = m_Node : Exit For
                        Next
                    End If
                    bolFirst = True
                    ' intFC is a valid index here because bolFirst is only True after an Exit For
                    ' at a matching row.
                    m_dtMain.Rows.RemoveAt(intFC)
                Else
                    ' No remaining row links to the chain, so a nested call starts a new chain
                    ' from the current row 0.
                    Dim intRowCnt As Integer = m_dtMain.Rows.Count
                    Call CreateTreeView(PI_TreeView)
                    ' If the nested call removed no row, for example because it failed before
                    ' RemoveAt, the loop stops instead of retrying the same rows.
                    If m_dtMain.Rows.Count = intRowCnt Then Exit While
                End If
            End While

        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Each recursion level builds and shows its own message, and the level above then
            ' continues with the rows left.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns every node under the given collection in depth-first pre-order, each parent before
    ''' its children, as one flat list; it is rebuilt for each lookup, so every search walks the
    ''' whole tree.
    ''' </summary>
    Private Function GetAllNodes(ByVal Nodes As System.Windows.Forms.TreeNodeCollection) As System.Collections.ArrayList
        Dim nodeList As New System.Collections.ArrayList()
        Dim subNode As System.Windows.Forms.TreeNode
        For Each subNode In Nodes
            nodeList.Add(subNode)
            If subNode.GetNodeCount(False) > 0 Then
                nodeList.AddRange(GetAllNodes(subNode.Nodes))
            End If
        Next
        Return nodeList
    End Function
#End Region


    ''' <summary>
    ''' Loads product detail rows for one data number into m_ds, with the same progress, cancel and
    ''' message handling as GetTraceF but without building m_Joken.
    ''' </summary>
    Private Function GetPrdData(ByVal PI_DataNo As Integer) As Integer
        '関数名　 ：GetPrdData
        '機能     ：商品明細データ取得
        '返り値　 ：0:正常  負数：エラー
        'PrmList　：PI_DataNo データ№

        '処理の終了する肩または呼び出し元へ返す値を設定する
        GetPrdData = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try

            'プログレスバーの表示
            m_frmSyori.SetBarValue(1, 0, 0)

            'データセットのクリア
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '***** マスタデータ取得SQL実行 *********************************
            'SQL実行
            m_ds = New System.Data.DataSet
            ' PI_DataNo is the only condition passed to this query.
            If FncGetSqlPrdMeisai(PI_DataNo, m_ds, strMsg) <> 0 Then
                Exit Try
            End If

            'プログレスバー値設定
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            '* 処理中止クリック時処理 **************************************
            If m_frmSyori.CancelClicked Then
                ' As in the other loaders, a cancel returns -255 with the data already loaded.
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            '処理の終了する肩または呼び出し元へ返す値を設定する
            GetPrdData = 0

        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function

#Region "抽出キー設定 Private Function FncSetJoken() As Integer"
    ''' <summary>
    ''' 抽出キーをModuleの構造体へ設定する
    ''' </summary>
    ''' <param name="PI_SoukoCd">[IN]倉庫コード(参照ボタン対応)</param>
    ''' <param name="PI_LotRenban">[IN]ロット連番(参照ボタン対応)</param>
    ''' <returns>0:正常  負数：エラー</returns>
    Private Function FncSetJoken(Optional ByVal PI_SoukoCd As String = "", Optional ByVal PI_LotRenban As Integer = 0) As Integer
        '関数名　 ：FncSetJoken
        '機能     ：抽出キーをModuleの構造体へ設定する
        '返り値　 ：0:正常  負数：エラー
        '引数PrmList：PI_SoukoCd 倉庫コード(参照ボタン対応)
        '　　　　　PI_LotRenban ロット連番(参照ボタン対応)

        '処理の終了する肩または呼び出し元へ返す値を設定する
        FncSetJoken = -255

        '変数定義
        Dim strMsg As String = ""       'メッセージ

        '***** エラー処理開始 *********************************************
        Try
            '抽出条件設定
            With m_Joken

                '追跡モードによる処理振り分け
                Select Case True
                    ' Select Case True takes the first checked radio button; any other state,
                    ' including the tree mode, is recorded as Trace_B.
                    Case radTrace_F.Checked
                        .Tuiseki = enmTuiseki.Trace_F
                    Case radTrace_FE.Checked
                        .Tuiseki = enmTuiseki.Trace_FE
                    Case Else
                        .Tuiseki = enmTuiseki.Trace_B
                End Select

                '商品コード
                .HinCd = Trim(txtHinCd.Text)

                '倉庫コード
                .SoukoCd = Trim(txtSoukoCd.Text)
                ' A non-empty warehouse code from a reference button replaces the one typed on
                ' screen; an empty argument keeps the text box value.
                If PI_SoukoCd <> "" Then
                    .SoukoCd = Trim(PI_SoukoCd)
                End If

                '伝票
                .DenBnrCd = CStr(cboDenpyo.SelectedItem.Tag)

                '期間
                .KikanFr = Trim(txtKikanFr.Text)
                ' Period bounds are stored as trimmed text; no date check happens here.
                .KikanTo = Trim(txtKikanTo.Text)

                'ロットNo
                .LotNo = Trim(txtLotNo.Text)

                '取引コード
                .TorihikiCd = Trim(txtTorihikiCd.Text)

                'ロット連番
                .LotRenban = PI_LotRenban

            End With

            '処理の終了する肩または呼び出し元へ返す値を設定する
            FncSetJoken = 0

        Catch ex As Exception
            ' A missing selection in cboDenpyo makes SelectedItem.Tag throw, which lands here and
            ' returns -255 after the message.
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name

        Finally
            '* メッセージ処理 **********************************************
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************
    End Function
#End Region

#Region "帳票イベント Private Sub XlsxReport1_Error(sender As Object , e As ReportErrorEventArgs) handles XlsxReport1.Error"
    ''' <summary>
    ''' 帳票イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' The report's error event is passed to Com02 together with the report object.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "btnSearch_Click"
    '********************************************************************************
    '　機能：「F9:検索」ボタン押下処理
    '********************************************************************************
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click

        Dim bolInitSuccess As Boolean = True   '初期処理成否フラグ
        Dim strMsg As String = ""              'メッセージ

        ' Loop index shared by the tree-mode loops below.
        Dim intFC As Integer
        Try
            '*****************************************************************************
            ' ↓↓本処理開始↓↓
            '*****************************************************************************

            '関数処理の進捗状況をプログレスバーに表示する為の設定
            Me.Enabled = False
            ' The form is disabled here and enabled again in Finally on every path, so the user
            ' cannot act on the form while a search runs.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' A failed input check exits before the progress form exists, so Finally has
                ' nothing to close.
                Exit Try
            End If

            ''スプレッドクリア
            spdMain.Visible = False
            ' Both result areas are hidden; only the one for the chosen mode is shown again below.
            pnlTree.Visible = False
            ''********************************************************************************
            '進捗状況表示フォーム表示

            'プログレスバーの表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            ' The progress form gets two step captions; each loader resets its bar to step 1.
            m_frmSyori.SetBarValue(1, 0, 0)

            ''***** マスタデータ取得関数呼び出し*****************************************
            Select Case True
                ' Grid modes fetch data and then fill spdMain; forward and backward both display
                ' through ShowDataTrace, while the FE mode uses its own display method.
                Case radTrace_F.Checked
                    '***** トレーサビリティマスタデータ取得*****************************************
                    If GetTraceF("", 0) < 0 Then
                        Exit Try
                    End If
                    'スプレッドへデータ表示
                    If Me.ShowDataTrace("") < 0 Then
                        Exit Try
                    End If
                    spdMain.Dock = DockStyle.Fill
                    spdMain.Visible = True
                    lblTreeviewInfo.Visible = False

                Case radTrace_FE.Checked
                    '***** トレーサビリティマスタデータ取得*****************************************
                    If GetTraceFE() < 0 Then
                        Exit Try
                    End If

                    'スプレッドへデータ表示
                    If Me.ShowDataTrace_FE() < 0 Then
                        Exit Try
                    End If
                    spdMain.Dock = DockStyle.Fill
                    spdMain.Visible = True
                    lblTreeviewInfo.Visible = False

                Case radTrace_B.Checked
                    '***** トレーサビリティマスタデータ取得*****************************************
                    If GetTraceB("", 0, 0) < 0 Then
                        Exit Try
                    End If

                    'スプレッドへデータ表示
                    If Me.ShowDataTrace("") < 0 Then
                        Exit Try
                    End If
                    spdMain.Dock = DockStyle.Fill
                    spdMain.Visible = True
                    lblTreeviewInfo.Visible = False

                ' Tree mode: the TreeViews from the last search are disposed and removed from the
                ' panel before new ones are made.
                Case radTrace_Tree.Checked
                    'ツリーの再描画(一旦削除)
                    If LotTreeView IsNot Nothing Then
                        For intFC = 0 To LotTreeView.Length - 1
                            If LotTreeView(intFC) IsNot Nothing Then LotTreeView(intFC).Dispose()
                        Next
                    End If
                    pnlTree.Controls.Clear()

                    '新しいツリーを作成
                    ReDim LotTreeView(cboOrgLotNo.Items.Count - 1)

                    'パネルへのツリーコントロールの追加処理
                    Me.SuspendLayout()
                    ' One TreeView per entry in cboOrgLotNo, all docked to fill the panel on top
                    ' of each other, so only one is visible at a time.
                    For intFC = 0 To LotTreeView.Length - 1
                        LotTreeView(intFC) = New TreeView
                        LotTreeView(intFC).Name = "LotTreeView_" & intFC.ToString
                        LotTreeView(intFC).Dock = System.Windows.Forms.DockStyle.Fill
                        AddHandler LotTreeView(intFC).KeyDown, AddressOf LotTreeView_KeyDown
                    Next
                    pnlTree.Controls.AddRange(LotTreeView)

                    'レイアウト設定
                    Me.ResumeLayout(False)

                    For intFC = 0 To cboOrgLotNo.Items.Count - 1
                        ' Each entry's Tag holds the lot serial that roots that tree; a failure
                        ' for any entry stops the whole search.
                        If GetTraceTree(CInt(cboOrgLotNo.Items(intFC).Tag), LotTreeView(intFC)) < 0 Then
                            Exit Try
                        End If

                        LotTreeView(intFC).Visible = False
                    Next

                    'パネル処理
                    pnlTree.Dock = DockStyle.Fill
                    pnlTree.Visible = True

                    '商品の数を記録
                    cboOrgLotNo.Enabled = True
                    lblOrgLotKensuu.Text = cboOrgLotNo.Items.Count & "件"
                    ' With an empty lot list the view array has no elements, so this line throws
                    ' and the Catch reports it.
                    cboOrgLotNo.SelectedIndex = 0

                    '商品処理を反映
                    LotTreeView(0).Visible = True
                    lblTreeviewInfo.Visible = True

            End Select

            ' For grid modes the sheet is first scrolled so cell (0,1) sits at the top left, then
            ' cell (0,0) is made active with nearest positioning, leaving the view at the start of
            ' the sheet.
            If radTrace_Tree.Checked = False Then
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            '******************************************************
            'プログレスバーの終了
            FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
            ' On success the progress form is closed here and m_frmSyori cleared, so Finally does
            ' not close it again.
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ''モード設定
            Call SubChangeMode(MyMode.Hyoji)


            '*****************************************************************************
            ' ↑↑本処理終了↑↑
            '*****************************************************************************
        Catch ex As Exception
            Dim objSF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objSF.GetMethod.ReflectedType.ToString & ControlChars.CrLf & objSF.GetMethod.Name
        Finally

            'プログレスバーが表示されている場合は削除
            Try
                ' Still set only when the search left early or threw; the inner Try ignores any
                ' error while closing so the form is still re-enabled below.
                If m_frmSyori Is Nothing Then
                Else
                    'プログレスバーの終了
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try

            '処理終了

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            'メッセージがある場合表示する
            If strMsg <> "" Then
                ' Shown only after the form is re-enabled and the progress form closed.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try  'メインエラー処理終了 *************************************

    End Sub
#End Region
End Class
