''' <summary>
''' Lets the user choose and order columns by moving entries between a left list of available items
''' and a right list of chosen ones, using drag and drop, Delete, Ctrl+A and the all/none buttons.
''' On load the left list gets every entry of m_itiranColList whose itemId is not in
''' m_itiranColSelect, and the right list gets m_itiranColSelect itself; each ListViewItem carries
''' the name as Text and the itemId as Tag. m_dragSrc records which list a mouse press began in, so
''' a drop on the right list can tell a reorder from a move out of the left list. Right-list items
''' drawn in red are excluded from reordering and from being moved back. Only OK writes the right
''' list back into m_itiranColSelect, in its displayed order.
''' </summary>
Public Class FRM_M52_ItiranCol

    ''' <summary>
    ''' Set by the MouseDown handler shared by both lists and read at drop time: when it is the list
    ''' being dropped on, the drop is a reorder within that list. The drop handlers and the two
    ''' right-list move routines set it back to Nothing.
    ''' </summary>
    Private m_dragSrc As ListView = Nothing

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wMsg As String = ""
        ' Both lists start empty and the Load handler fills them; on failure DialogResult is set
        ' to Abort so the caller sees a failed open.
        Try
            '各リストをドラッグ可能へ設定
            listViewMoto.AllowDrop = True
            listViewMoto.Items.Clear()

            listViewSaki.AllowDrop = True
            listViewSaki.Items.Clear()

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message names the class and
            ' method that caught the error, not where it was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M52_ItiranCol_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim wMsg As String = ""
        Dim wBln As Boolean = False
        Try
            'ショートカット設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '左側リストへの内容のコピー
            If SetListItem(m_itiranColList, m_itiranColSelect, listViewMoto, wMsg) < 0 Then Exit Try

            '右側リストへの内容のコピー
            If SetListItem(m_itiranColSelect, Nothing, listViewSaki, wMsg) < 0 Then Exit Try

            ' Reached only when both SetListItem calls return 0; any earlier exit leaves wBln
            ' False, so OK is disabled and a half-built selection cannot be written back.
            wBln = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wBln = False Then btnOk.Enabled = False
            If wMsg <> "" Then
                ' Shown first so the warning appears over the form instead of before it is
                ' visible.
                Me.Show()
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so F5 reaches here whichever control has focus and runs the
    ''' same code as the OK button while that button is enabled.
    ''' </summary>
    Private Sub FRM_M52_ItiranCol_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F5
                ' Handled is set whether or not OK is enabled, so F5 never reaches the focused
                ' control.
                e.Handled = True
                If btnOk.Enabled Then Call btnOk_Click(Nothing, Nothing)

        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim wMsg As String = ""
        Try
            '選択可能項目リストへ選択した表示項目を取得する
            '右側のリストの内容をセットする
            m_itiranColSelect.Clear()
            Dim wTyp As MDL_M52_Main.typItiranItem
            ' The right list's current order becomes the order of m_itiranColSelect, so reordering
            ' there decides the saved order.
            For i As Integer = 0 To listViewSaki.Items.Count - 1
                ' Assigning Nothing clears values left from the previous row before Initialize
                ' fills in the Tag (itemId) and the Text (name).
                wTyp = Nothing
                wTyp.Initialize(CInt(listViewSaki.Items(i).Tag), listViewSaki.Items(i).Text)
                m_itiranColSelect.Add(wTyp)
            Next

            ' Only this path changes m_itiranColSelect; Cancel, closing the window, and the
            ' all/none buttons leave it as it was.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' m_itiranColSelect is left untouched, so the caller keeps its earlier selection.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' コントロールコンテナについてのドラッグドロップの設定
    ''' </summary>
    ''' <param name="PI_Container">対象コントロール</param>
    ''' <remarks>再帰呼び出し</remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        For wIdx As Integer = 0 To PI_Container.Length - 1

            For Each wCtl As Control In PI_Container(wIdx).Controls
                Select Case True
                    Case TypeOf wCtl Is Ctl_GcColorText
                        'CLT_DGV_ITEM以外の場合は対象外
                        If CType(wCtl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(wCtl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                CType(wCtl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf wCtl Is Panel, TypeOf wCtl Is GroupBox
                        'パネル、又はグループボックスは、再帰
                        If wCtl.HasChildren = True Then
                            Call InitChildCtrlAllowDrop(wCtl)
                        End If
                End Select

            Next

        Next

    End Sub

    ''' <summary>
    ''' One handler for both lists records where the press began; the drop handlers compare it with
    ''' the list being dropped on.
    ''' </summary>
    Private Sub listViewSaki_MouseDown(sender As Object, e As MouseEventArgs) Handles listViewMoto.MouseDown, listViewSaki.MouseDown
        m_dragSrc = CType(sender, ListView)
    End Sub

    ''' <summary>
    ''' Only the dragged item is the drag payload, but the drop routines act on every selected item
    ''' of the source list.
    ''' </summary>
    Private Sub listViewMoto_ItemDrag(ByVal sender As Object,
                                            ByVal e As ItemDragEventArgs) Handles listViewMoto.ItemDrag

        'ドラッグを開始する
        listViewMoto.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Only ListViewItem data is accepted, so drops of text or files are refused.
    ''' </summary>
    Private Sub listViewMoto_DragEnter(ByVal sender As Object,
                                            ByVal e As DragEventArgs) Handles listViewMoto.DragEnter
        'ListBoxからドラッグされている時のみ受け入れる
        If e.Data.GetDataPresent(GetType(ListViewItem)) Then
            '移動可とする
            e.Effect = DragDropEffects.Move
        Else
            '受け入れない
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The left list has no insertion mark and no reorder. A drop there only acts when the drag
    ''' began in the right list, and MoveToKoumokuList then files the right list's selected items by
    ''' Tag order.
    ''' </summary>
    Private Sub listViewMoto_DragDrop(ByVal sender As Object,
                                            ByVal e As DragEventArgs) Handles listViewMoto.DragDrop
        Dim wMsg As String = ""
        Try
            'ドラッグ元が移動元コントロールかを調べる
            If m_dragSrc IsNot Nothing Then
                If m_dragSrc IsNot CType(sender, ListView) Then
                    '移動元から削除して、ドロップ先に追加する
                    Call MoveToKoumokuList()
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        'ドラッグ元をクリアする
        m_dragSrc = Nothing
    End Sub

    Private Sub listViewSaki_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles listViewSaki.ItemDrag
        'ドラッグを開始する
        listViewSaki.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub listViewSaki_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles listViewSaki.DragEnter

        'ListBoxからドラッグされている時のみ受け入れる
        If e.Data.GetDataPresent(GetType(ListViewItem)) Then
            '移動可とする
            e.Effect = DragDropEffects.Move
        Else
            '受け入れない
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Runs repeatedly while dragging over the right list and keeps InsertionMark at the drop
    ''' position that MoveToSakiList and ReplaceSakiList read.
    ''' </summary>
    Private Sub listViewSaki_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles listViewSaki.DragOver

        Dim wMsg As String = ""
        Try
            'マウスポインタのあるListBoxを取得する
            'ドロップされるListBoxを取得する
            Dim srcLst As ListView = m_dragSrc
            Dim dstLst As ListView = CType(sender, ListView)

            'マウスポインタの位置のItemを調べる
            'マウス座標を求める
            Dim wPoint As Point = listViewSaki.PointToClient(New Point(e.X, e.Y))
            ' ラベルを移動させる
            Dim item As ListViewHitTestInfo = listViewSaki.HitTest(wPoint)

            If item.Item IsNot Nothing Then
                ' Markの挿入位置を決定する
                Dim insindex As Integer = item.Item.Index

                ' On a red item the mark can only go after it, and it is removed when the next
                ' item is also red, so nothing lands between two red items. With no mark, a drop
                ' appends at the end.
                If item.Item.ForeColor = Color.Red Then
                    If listViewSaki.Items.Count > insindex + 1 Then
                        If listViewSaki.Items(insindex + 1).ForeColor = Color.Red Then
                            listViewSaki.InsertionMark.Index = -1
                        Else
                            listViewSaki.InsertionMark.AppearsAfterItem = True
                            listViewSaki.InsertionMark.Index = item.Item.Index
                        End If
                    Else
                        listViewSaki.InsertionMark.AppearsAfterItem = True
                        listViewSaki.InsertionMark.Index = item.Item.Index
                    End If
                Else
                    'Markをどの位置に表示するかを決定する
                    Dim r As Rectangle = listViewSaki.GetItemRect(insindex)

                    ' The side is chosen by the item's horizontal middle: with r.Left 100 and
                    ' r.Width 80 the middle is 140, so a pointer at X 150 marks after the item and
                    ' one at X 130 marks before it.
                    If wPoint.X > (r.Left + (r.Width / 2)) Then
                        listViewSaki.InsertionMark.AppearsAfterItem = True
                    Else
                        listViewSaki.InsertionMark.AppearsAfterItem = False
                    End If
                    listViewSaki.InsertionMark.Index = item.Item.Index
                End If
            Else
                ' いない場合は解除
                listViewSaki.InsertionMark.Index = -1
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A drag that began in this same list is a reorder; anything else copies the left list's
    ''' selected items in.
    ''' </summary>
    Private Sub listViewSaki_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles listViewSaki.DragDrop
        Dim wMsg As String = ""
        Try
            'ドラッグ元が移動元コントロールかを調べる
            If m_dragSrc Is CType(sender, ListView) Then
                '並び替え
                Call ReplaceSakiList()
            Else

                '移動元から削除して、ドロップ先に追加する
                Call MoveToSakiList()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        '移動したのでドラッグ元をクリアする
        m_dragSrc = Nothing
    End Sub

    Private Sub MoveToSakiList()

        Dim wMsg As String = ""
        Try
            '画面を更新しないようにする
            Me.SuspendLayout()

            'ドロップ先のインデックスを確認する
            Dim dstindex As Integer = listViewSaki.InsertionMark.Index
            ' insindex follows the last item placed so that item can be selected afterwards.
            Dim insindex As Integer = dstindex
            If dstindex = -1 Then
                ' 最後へ追加
                For i As Integer = 0 To listViewMoto.SelectedItems.Count - 1
                    ' Clones are added because a ListViewItem can belong to only one ListView at a
                    ' time; the originals are removed from the left list below.
                    listViewSaki.Items.Add(CType(listViewMoto.SelectedItems(i).Clone, ListViewItem))
                    insindex = listViewSaki.Items.Count - 1
                Next
            Else
                ' 挿入の場合
                If listViewSaki.InsertionMark.AppearsAfterItem Then
                    '後ろ
                    dstindex = dstindex + 1
                End If

                ' Example: a mark at index 2 shown after its item gives dstindex 3; two selected
                ' items go to 3 and 4 in their left-list order, and insindex ends at 4.
                For i As Integer = 0 To listViewMoto.SelectedItems.Count - 1
                    listViewSaki.Items.Insert(dstindex + i, CType(listViewMoto.SelectedItems(i).Clone, ListViewItem))
                    insindex = dstindex + i
                Next
            End If
            ' The last placed item is selected only when its index is above zero.
            If insindex > 0 Then
                'フォーカスと選択を設定
                listViewSaki.SelectedItems.Clear()
                listViewSaki.Items(insindex).Selected = True
            End If

            '移動元から項目を削除
            For i As Integer = listViewMoto.SelectedItems.Count - 1 To 0 Step -1
                ' Runs from the end because removing an item also drops it from SelectedItems,
                ' which would shift the positions still to visit.
                listViewMoto.Items.Remove(listViewMoto.SelectedItems(i))
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Placed after End Try, so layout resumes even when an error was shown.
        Me.ResumeLayout()

        'ドラッグ元をクリアする
        m_dragSrc = Nothing

    End Sub

    Private Sub ReplaceSakiList()

        Dim wMsg As String = ""
        Try
            '画面を更新しないようにする
            Me.SuspendLayout()

            'ドロップ先のインデックスを確認する
            Dim dstindex As Integer = listViewSaki.InsertionMark.Index
            ' No mark means move to the end, so dstindex becomes Count.
            If dstindex = -1 Then
                dstindex = listViewSaki.Items.Count
            Else
                '挿入の場合
                If listViewSaki.InsertionMark.AppearsAfterItem Then
                    '後ろ
                    dstindex = dstindex + 1
                End If
            End If

            Dim wIdx As Integer
            ' Clones are inserted first and the originals removed afterwards, so dstindex, taken
            ' against the unchanged list, stays valid.
            Dim wLst As List(Of ListViewItem) = New List(Of ListViewItem)
            For wIdx = 0 To listViewSaki.SelectedItems.Count - 1
                ' Red items are skipped here and in the removal loop, so they stay where they are
                ' even when selected.
                If listViewSaki.SelectedItems(wIdx).ForeColor <> Color.Red Then
                    wLst.Add(CType(listViewSaki.SelectedItems(wIdx).Clone, ListViewItem))
                End If
            Next

            'ドロップ先に挿入
            For wIdx = 0 To wLst.Count - 1
                ' Example: A,B,C,D with B selected and the mark after D gives dstindex 4; the list
                ' becomes A,B,C,D,B', and removing B leaves A,C,D,B'.
                listViewSaki.Items.Insert(dstindex + wIdx, wLst(wIdx))
            Next

            '移動元から項目を削除
            For i As Integer = listViewSaki.SelectedItems.Count - 1 To 0 Step -1
                If listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                    listViewSaki.Items.Remove(listViewSaki.SelectedItems(i))
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Me.ResumeLayout()

        'ドラッグ元をクリアする
        m_dragSrc = Nothing

    End Sub

    Private Sub listViewSaki_KeyDown(sender As Object, e As KeyEventArgs) Handles listViewSaki.KeyDown

        Select Case e.KeyCode
            ' Only Ctrl+A selects every item; a plain A is left to the ListView.
            Case Keys.A
                If e.Control = True Then
                    e.Handled = True
                    Dim wListView As ListView = CType(sender, ListView)
                    For i As Integer = 0 To wListView.Items.Count - 1
                        wListView.Items(i).Selected = True
                    Next
                    wListView = Nothing
                End If
            ' Delete sends the selected items back to the left list, the same as dragging them
            ' onto it.
            Case Keys.Delete
                '移動元のフォーカスが一番上は対象外処理
                e.Handled = True
                Call MoveToKoumokuList()
        End Select
    End Sub
    ''' <summary>
    ''' The left list handles only Ctrl+A; items leave it by being dragged to the right list.
    ''' </summary>
    Private Sub listViewMoto_KeyDown(sender As Object, e As KeyEventArgs) Handles listViewMoto.KeyDown

        Select Case e.KeyCode
            Case Keys.A
                If e.Control = True Then
                    e.Handled = True
                    Dim wListView As ListView = CType(sender, ListView)
                    For i As Integer = 0 To wListView.Items.Count - 1
                        wListView.Items(i).Selected = True
                    Next
                    wListView = Nothing
                End If
        End Select
    End Sub

    Private Sub MoveToKoumokuList()
        Dim wMsg As String = ""
        Try
            'フォーカスのインデックスを設定
            Dim wInsertIndex As Integer = -1
            Dim wDelIndex As Integer = -1
            If listViewSaki.SelectedItems.Count > 0 Then

                '開始取得
                For i As Integer = 0 To listViewSaki.SelectedItems.Count - 1
                    If listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                        wDelIndex = i
                        Exit For
                    ElseIf i = listViewSaki.SelectedItems.Count - 1 Then
                        Exit Try
                    End If

                Next

                'ドロップ先に挿入する
                For i As Integer = listViewSaki.SelectedItems.Count - 1 To wDelIndex Step -1
                    'フォーカスのインデックスを設定
                    wInsertIndex = listViewSaki.SelectedItems(i).Index

                    '選択された項目を複製
                    Dim wItem As ListViewItem = listViewSaki.SelectedItems(i)
                    '元から削除
                    listViewSaki.Items.Remove(wItem)
                    'ソートされた位置に挿入する
                    Dim wInt As Integer = CType(wItem.Tag, Integer)

                    With listViewMoto
                        '最初
                        If .Items.Count = 0 Then
                            .Items.Insert(0, wItem)
                            Continue For
                        End If

                        ' Inserts before the first larger Tag, keeping the left list in ascending
                        ' Tag order. Example: with tags 1,4,9 and Tag 6, index 0 fails 6<1, index
                        ' 1 fails 1<6<4, and index 2 is last with 6>9 false, so 6 goes in at 2,
                        ' giving 1,4,6,9.
                        For wIdx As Integer = 0 To .Items.Count - 1
                            Select Case wIdx
                                ' With a single item, Case 0 is also the last index, so its ElseIf
                                ' appends there.
                                Case 0
                                    If wInt < CType(.Items(wIdx).Tag, Integer) Then
                                        .Items.Insert(0, wItem)
                                        Exit For
                                    ElseIf wIdx = .Items.Count - 1 Then
                                        .Items.Add(wItem)
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Case listViewMoto.Items.Count - 1
                                    If wInt > CType(.Items(wIdx).Tag, Integer) Then
                                        .Items.Add(wItem)
                                        Exit For
                                    Else
                                        .Items.Insert(wIdx, wItem)
                                        Exit For
                                    End If
                                Case Else
                                    If CType(.Items(wIdx - 1).Tag, Integer) < wInt AndAlso wInt < CType(.Items(wIdx).Tag, Integer) Then
                                        .Items.Insert(wIdx, wItem)
                                        Exit For
                                    End If
                            End Select

                        Next
                    End With
                Next

                'フォーカスと選択を設定
                If listViewSaki.Items.Count > 0 Then
                    If wInsertIndex = 0 Then
                        listViewSaki.Items(0).Selected = True
                    ElseIf wInsertIndex = listViewSaki.Items.Count Then
                        listViewSaki.Items(listViewSaki.Items.Count - 1).Selected = True
                    Else
                        listViewSaki.Items(wInsertIndex).Selected = True
                    End If
                End If

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Runs whether or not anything moved: clears the mark left from the drag and returns focus
        ' to the right list.
        listViewSaki.InsertionMark.Index = -1

        'フォーカスは元へ
        Me.ActiveControl = listViewSaki

    End Sub

    ''' <summary>
    ''' Lists the entries of PI_Items in their given order, skipping any whose itemId appears in
    ''' PI_JogaiItems; passing Nothing there skips none. Any exception becomes PO_ErrMsg and the
    ''' -255 result.
    ''' </summary>
    Private Function SetListItem(ByRef PI_Items As List(Of MDL_M52_Main.typItiranItem),
                                ByRef PI_JogaiItems As List(Of MDL_M52_Main.typItiranItem),
                                ByRef PO_ListView As ListView,
                                ByRef PO_ErrMsg As String) As Integer

        '   ＜機能＞
        '       Viewに項目をセットする

        '   ＜返値＞
        '       0:成功　－255:失敗

        Dim wRtn As Integer = -255
        Dim wItem As ListViewItem
        Dim wJogaiCnt As Integer = 0
        Dim wJogaiIdx As Integer

        Try
            ' Cleared first so the caller's variable is empty on success even when it is reused.
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。右側のViewの設定先がNothingです"
                Exit Try
            End If
            '出力用にこの上はソート済みであること

            PO_ListView.Items.Clear()

            For i As Integer = 0 To PI_Items.Count - 1

                '除外判定項目
                Dim wAdd As Boolean = True
                ' wJogaiCnt counts exclusions already matched, and once it reaches
                ' PI_JogaiItems.Count the search is skipped. Example: with two ids to exclude,
                ' found at items 0 and 3, items from 4 on are added without searching.
                If PI_JogaiItems IsNot Nothing AndAlso wJogaiCnt < PI_JogaiItems.Count Then
                    For wJogaiIdx = 0 To PI_JogaiItems.Count - 1
                        If PI_Items(i).itemId = PI_JogaiItems(wJogaiIdx).itemId Then
                            wAdd = False
                            wJogaiCnt += 1
                            Exit For
                        End If
                    Next
                End If

                If wAdd = True Then
                    wItem = New ListViewItem
                    wItem.Text = PI_Items(i).itemNm
                    ' Tag holds the itemId that MoveToKoumokuList sorts on and that OK reads back
                    ' with CInt.
                    wItem.Tag = PI_Items(i).itemId

                    PO_ListView.Items.Add(wItem)
                End If
            Next

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return wRtn
    End Function

    ''' <summary>
    ''' Empties the left list and puts every item of m_itiranColList on the right in its given
    ''' order; an empty new list makes SetListItem only clear the view. m_itiranColSelect changes
    ''' only on OK.
    ''' </summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click

        Dim wMsg As String = ""
        Try
            '左側リストへの内容のコピー
            If SetListItem(New List(Of MDL_M52_Main.typItiranItem), Nothing, listViewMoto, wMsg) < 0 Then Exit Try

            '右側リストへの内容のコピー
            If SetListItem(m_itiranColList, Nothing, listViewSaki, wMsg) < 0 Then Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The reverse of btnAll: every item goes back to the left list in m_itiranColList order and
    ''' the right list is emptied.
    ''' </summary>
    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click

        Dim wMsg As String = ""
        Try
            '左側リストへの内容のコピー
            If SetListItem(m_itiranColList, Nothing, listViewMoto, wMsg) < 0 Then Exit Try

            '右側リストへの内容のコピー
            If SetListItem(New List(Of MDL_M52_Main.typItiranItem), Nothing, listViewSaki, wMsg) < 0 Then Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
