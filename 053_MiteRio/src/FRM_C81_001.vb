''' <summary>
''' 弥生仕訳科目設定（一覧画面）
''' 転記区分と伝票分類ごとに、伝区の弥生仕訳科目(C81_YAYOI)を一覧表示する。
''' 行を選ぶと個別設定画面(VoucherEntryForm)で編集し、登録(F5)でまとめて書き込む。
''' チェックを外した登録済みの行は削除される。
''' </summary>
Public Class FRM_C81_001
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "弥生仕訳科目設定"

    Friend WithEvents cboTenkiKbn As ComboBox
    Friend WithEvents cboDenBnr As ComboBox
    Friend WithEvents lvwKmk As ListView
    Friend WithEvents btnKobetu As Button
    Friend WithEvents btnF5 As Button
    Friend WithEvents btnEnd As Button

    ''' <summary>
    ''' This is created once on the shared main connection. GetMstLst fills the per-classification
    ''' lists and WriteFromList saves the collected changes.
    ''' </summary>
    Private m_clsYayoi As YayoiJournalRepository
    ''' <summary>
    ''' View rights decide whether the form opens at all. Edit rights enable F5, allow check changes
    ''' and are handed to the detail form.
    ''' </summary>
    Private m_CanView As Boolean
    Private m_CanEdit As Boolean
    '一覧の再表示中はチェック変更を編集として扱わない
    Private m_bLoading As Boolean = False

    ''' <summary>
    ''' Builds every control in code, checks rights, loads every classification for the first
    ''' transfer kind and shows the first one. Any failure is shown in Finally and sets DialogResult
    ''' to Abort, so the creator can dispose the form without showing it.
    ''' </summary>
    Public Sub New()
        Dim strErrMsg As String = ""
        Try
            Me.Text = C_GAMEN_NAME
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(900, 560)
            Me.KeyPreview = True

            Me.Controls.Add(New Label With {.Text = "転記区分", .Location = New Point(12, 15), .Size = New Size(70, 18)})
            cboTenkiKbn = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(85, 12), .Size = New Size(200, 22)}
            '項目の並び順は genmTenkiKbn と一致させる
            cboTenkiKbn.Items.AddRange(New Object() {"伝票（明細）", "日別集計（集計）", "取引先別集計（集計）", "借方貸方科目集計（集計）"})
            Me.Controls.Add(New Label With {.Text = "伝票分類", .Location = New Point(305, 15), .Size = New Size(70, 18)})
            cboDenBnr = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(378, 12), .Size = New Size(150, 22)}

            lvwKmk = New ListView With {.View = View.Details, .FullRowSelect = True, .GridLines = True, .CheckBoxes = True, .MultiSelect = False,
                                        .Location = New Point(12, 45), .Size = New Size(876, 455),
                                        .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
            lvwKmk.Columns.Add("登録", 45)
            lvwKmk.Columns.Add("伝区", 50)
            lvwKmk.Columns.Add("伝区名", 140)
            lvwKmk.Columns.Add("借方科目", 120)
            lvwKmk.Columns.Add("借方補助", 100)
            lvwKmk.Columns.Add("貸方科目", 120)
            lvwKmk.Columns.Add("貸方補助", 100)
            lvwKmk.Columns.Add("摘要", 180)

            btnKobetu = New Button With {.Text = "個別設定", .Location = New Point(12, 512), .Size = New Size(100, 34), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
            btnF5 = New Button With {.Text = "登録(F5)", .Location = New Point(680, 512), .Size = New Size(100, 34), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            btnEnd = New Button With {.Text = "終了", .Location = New Point(788, 512), .Size = New Size(100, 34), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            Me.Controls.AddRange(New Control() {cboTenkiKbn, cboDenBnr, lvwKmk, btnKobetu, btnF5, btnEnd})

            '権限
            m_CanView = FK01.FK01_Kengen_CanSyokai(-1)
            m_CanEdit = FK01.FK01_Kengen_CanExecute(-1)
            If Not m_CanView Then
                strErrMsg = "この処理を行う権限がありません。"
                ' Exit Try goes straight to Finally, where the non-empty message triggers the
                ' Abort result.
                Exit Try
            End If
            btnF5.Enabled = m_CanEdit

            m_clsYayoi = New YayoiJournalRepository(FK01.gcnnMain)

            ' Items are added in array order, so a combo index is also the array index that
            ' ShowList casts back to DenBnrIdx.
            For i As Integer = 0 To _voucherBanners.Length - 1
                _voucherBanners(i).Initialize(CType(i, DenBnrIdx))
                cboDenBnr.Items.Add(_voucherBanners(i).VoucherBannerName)
            Next

            g_nTenkiKbn = genmTenkiKbn.Denpyo
            ' Setting SelectedIndex raises the SelectedIndexChanged handlers. m_bLoading makes
            ' them return, so the load runs once, explicitly, below.
            m_bLoading = True
            ' Enum values sit one above combo indexes, so a value of 2 selects item 1;
            ' cboTenkiKbn_SelectedIndexChanged adds the 1 back.
            cboTenkiKbn.SelectedIndex = g_nTenkiKbn - 1
            cboDenBnr.SelectedIndex = 0
            m_bLoading = False

            If ReadAll(strErrMsg) < 0 Then
                Exit Try
            End If
            ShowList()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>選択中の転記区分で、全伝票分類の仕訳科目を読み込む</summary>
    Private Function ReadAll(ByRef PO_ErrMsg As String) As Integer
        ' Loads every classification, not just the visible one, so switching classification needs
        ' no database access and F5 can save edits from all of them together. It stops with -255
        ' at the first negative result, and later classifications are not reloaded.
        For i As Integer = 0 To _voucherBanners.Length - 1
            _voucherBanners(i).Initialize(CType(i, DenBnrIdx))
            Dim ret As Integer = m_clsYayoi.GetMstLst(_voucherBanners(i).VoucherBannerCode, g_nTenkiKbn, _voucherBanners(i).AccountList, PO_ErrMsg)
            '15:該当なし（伝区が無い分類）
            If ret < 0 Then
                If PO_ErrMsg = "" Then PO_ErrMsg = "弥生仕訳科目の読み込みに失敗しました。"
                Return -255
            End If
            '未登録の伝区はキー項目を設定しておく（個別設定画面は DENKU_CD で判定する）
            With _voucherBanners(i)
                ' Rows with no saved record get company, transfer kind and voucher code filled in,
                ' so a later Add has its key. Each changed copy is stored back at index j, as
                ' lvwKmk_ItemCheck also does.
                For j As Integer = 0 To .AccountList.Count - 1
                    Dim rec As YayoiJournalRepository.YayoiJournalRecord = .AccountList(j)
                    If Not rec.ExistFlg Then
                        rec.KAISYA_CD = FK01.gstrKaiCd
                        rec.TENKI_KBN = g_nTenkiKbn
                        rec.DENKU_CD = rec.C06_DENKU_CD
                        .AccountList(j) = rec
                    End If
                Next
            End With
        Next
        Return 0
    End Function

    ''' <summary>選択中の伝票分類の一覧を表示する</summary>
    Private Sub ShowList()
        ' While the flag is raised, lvwKmk_ItemCheck ignores any check events caused by rebuilding
        ' the rows.
        m_bLoading = True
        lvwKmk.BeginUpdate()
        lvwKmk.Items.Clear()
        If cboDenBnr.SelectedIndex >= 0 Then
            ' Row order follows AccountList, so a row index is also the list index used by
            ' lvwKmk_ItemCheck and btnKobetu_Click under this g_nDenBnrIdx.
            g_nDenBnrIdx = CType(cboDenBnr.SelectedIndex, DenBnrIdx)
            For Each rec As YayoiJournalRepository.YayoiJournalRecord In _voucherBanners(g_nDenBnrIdx).AccountList
                Dim itm As New ListViewItem("")
                itm.Checked = Not rec.DelChk
                itm.SubItems.Add(rec.C06_DENKU_CD)
                itm.SubItems.Add(rec.C06_DENKU_RM)
                itm.SubItems.Add(rec.KARI_KMK)
                itm.SubItems.Add(rec.KARI_HJO)
                itm.SubItems.Add(rec.KASI_KMK)
                itm.SubItems.Add(rec.KASI_HJO)
                itm.SubItems.Add(rec.TEKIYOU)
                lvwKmk.Items.Add(itm)
            Next
        End If
        lvwKmk.EndUpdate()
        m_bLoading = False
    End Sub

    ''' <summary>
    ''' Returns True when any classification has EditedFlag set. It is asked before switching
    ''' transfer kind and before closing.
    ''' </summary>
    Private Function IsEdited() As Boolean
        For Each bnr As gtypDenBnrRec In _voucherBanners
            If bnr.EditedFlag Then Return True
        Next
        Return False
    End Function

    Private Sub cboTenkiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTenkiKbn.SelectedIndexChanged
        If m_bLoading Then Exit Sub
        ' No is the default button. On No the previous index is restored under m_bLoading so this
        ' handler does not run again, and g_nTenkiKbn still holds the old kind.
        If IsEdited() AndAlso MessageBox.Show("変更内容を破棄して転記区分を切り替えますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            m_bLoading = True
            cboTenkiKbn.SelectedIndex = g_nTenkiKbn - 1
            m_bLoading = False
            Exit Sub
        End If
        Dim strErrMsg As String = ""
        g_nTenkiKbn = CType(cboTenkiKbn.SelectedIndex + 1, genmTenkiKbn)
        ' After a failed load the message is shown, but ShowList still redraws from whatever the
        ' lists now hold.
        If ReadAll(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ShowList()
    End Sub

    Private Sub cboDenBnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDenBnr.SelectedIndexChanged
        ' This only redraws. All classifications are already in memory, so unsaved changes survive
        ' the switch.
        If m_bLoading Then Exit Sub
        ShowList()
    End Sub

    '登録チェックの変更（外した登録済みの行は削除、付けた未登録の行は個別設定の内容で追加）
    Private Sub lvwKmk_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lvwKmk.ItemCheck
        If m_bLoading Then Exit Sub
        ' Without edit rights the new state is replaced by the current one, so the box does not
        ' change.
        If Not m_CanEdit Then
            e.NewValue = e.CurrentValue
            Exit Sub
        End If
        With _voucherBanners(g_nDenBnrIdx)
            Dim rec As YayoiJournalRepository.YayoiJournalRecord = .AccountList(e.Index)
            ' Any check change marks the classification edited, even if the box is later returned
            ' to its first state.
            rec.DelChk = (e.NewValue = CheckState.Unchecked)
            .AccountList(e.Index) = rec
            .EditedFlag = True
        End With
    End Sub

    Private Sub lvwKmk_DoubleClick(sender As Object, e As EventArgs) Handles lvwKmk.DoubleClick
        btnKobetu_Click(Nothing, Nothing)
    End Sub

    Private Sub btnKobetu_Click(sender As Object, e As EventArgs) Handles btnKobetu.Click
        If lvwKmk.SelectedIndices.Count = 0 Then Exit Sub
        ' The row index and the OK flag pass through shared globals. Clearing the flag first means
        ' that only a True set during this dialog triggers the refresh.
        g_nKmkLstIdx = lvwKmk.SelectedIndices(0)
        g_bC81_OkClick = False
        Using frm As New VoucherEntryForm(m_CanEdit)
            ' A detail form that aborted in its constructor is not shown, and Using disposes it
            ' either way.
            If frm.DialogResult = DialogResult.Abort Then Exit Sub
            frm.ShowDialog(Me)
        End Using
        If g_bC81_OkClick Then
            ' ShowList clears the rows and the selection, so the index is saved first to reselect
            ' and scroll to the edited row.
            Dim idx As Integer = g_nKmkLstIdx
            ShowList()
            lvwKmk.Items(idx).Selected = True
            lvwKmk.EnsureVisible(idx)
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' KeyPreview lets the form see F5 before the focused control does, and the Enabled check
        ' makes F5 do nothing without edit rights.
        If e.KeyCode = Keys.F5 AndAlso btnF5.Enabled Then
            e.Handled = True
            btnF5_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>登録：編集した行を追加・更新、チェックを外した登録済みの行を削除する</summary>
    Private Sub btnF5_Click(sender As Object, e As EventArgs) Handles btnF5.Click
        Dim strErrMsg As String = ""
        Try
            Dim lst As New List(Of YayoiJournalRepository.YayoiJournalRecord)
            For Each bnr As gtypDenBnrRec In _voucherBanners
                For Each rec As YayoiJournalRepository.YayoiJournalRecord In bnr.AccountList
                    ' Each row is decided here. A saved, unticked row gives Del; a saved, edited
                    ' row gives Update; an unsaved, ticked, edited row gives Add; every other row
                    ' is skipped. For example, an unsaved row that was edited but left unticked is
                    ' not written.
                    If rec.ExistFlg Then
                        If rec.DelChk Then
                            ' KousinSiji is set only on the loop copy that goes into lst. The
                            ' lists in memory are refreshed by ReadAll after a successful write.
                            rec.KousinSiji = YayoiJournalRepository.UpdateAction.Del
                        ElseIf rec.IsEdited Then
                            rec.KousinSiji = YayoiJournalRepository.UpdateAction.Update
                        Else
                            Continue For
                        End If
                    Else
                        If rec.DelChk OrElse Not rec.IsEdited Then Continue For
                        rec.KousinSiji = YayoiJournalRepository.UpdateAction.Add
                    End If
                    lst.Add(rec)
                Next
            Next
            If lst.Count = 0 Then
                strErrMsg = "変更された項目がありません。"
                Exit Try
            End If
            If MessageBox.Show("登録してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Try

            ' The time from GetSvrTime is passed along with the list. A non-zero result counts as
            ' a failure and falls back to a generic message.
            If m_clsYayoi.WriteFromList(lst, FK01.gcnnMain.GetSvrTime(False), True, strErrMsg) <> 0 Then
                If strErrMsg = "" Then strErrMsg = "登録に失敗しました。"
                Exit Try
            End If
            FK01.FK01_WriteOpeLog("登録", "転記区分: " & cboTenkiKbn.Text)

            '再読込
            If ReadAll(strErrMsg) < 0 Then Exit Try
            ShowList()
            MessageBox.Show("登録しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub FRM_C81_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This also runs for btnEnd and for the window's close box. No is the default, and
        ' cancelling keeps the form open with its edits.
        If IsEdited() AndAlso MessageBox.Show("変更内容が登録されていません。終了してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            e.Cancel = True
        End If
    End Sub
End Class
