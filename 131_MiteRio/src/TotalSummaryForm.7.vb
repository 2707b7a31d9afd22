' Part of the total summary form that reacts to user input. When one of the four aggregate combos
' changes, it locks or unlocks that level's code check box and decides whether the parent
' aggregate combo is editable. It also shows, relabels or hides the matching entry in each of the
' four sort-key combos. The condition-name editor swaps its own drop-down for a selection dialog,
' then reads the chosen condition from the database and refills the controls; typing in the name
' puts the add/update/delete buttons back into add mode. Both handlers collect error text in a
' local message and show it in a warning box from Finally, and a recursive helper allows drag and
' drop on side-button text editors inside panels and group boxes.
Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------------------------'
    ' イベント：集計項目１の項目「変更」時
    '------------------------------------------------------------------------------------------------------------------------
    '[引数]   sender  : コントロールオブジェクト
    '         e       : イベント引数
    '[戻値]      なし
    '[備考]   なし
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub cboSyukei1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles AggregateCombo1.SelectedIndexChanged, AggregateCombo2.SelectedIndexChanged, AggregateCombo3.SelectedIndexChanged, AggregateCombo4.SelectedIndexChanged

        ' Level index 0 to 3 of the combo that raised the event; a sender name not listed below
        ' leaves it at its default of 0.
        Dim intWork As Integer
        Dim ctlChk As Ctl_ColorCheck
        Dim strWork As String = ""
        Dim strWorkMsg As String = ""

        Try
            '集計項目が変更になったとき、該当レベルの「コード」を不活性にする

            'レベルオブジェクト取得
            Select Case DirectCast(sender, Ctl_GcColorCombo).Name
                Case "cboSyukei1"
                    intWork = 0
                Case "cboSyukei2"
                    intWork = 1
                Case "cboSyukei3"
                    intWork = 2
                Case "cboSyukei4"
                    intWork = 3
            End Select
            Dim cboWork As Ctl_GcColorCombo = _summaryCombos(intWork)
            ' Code check box of the same level; it is indexed in step with _summaryCombos.
            ctlChk = m_ctlChkCodeOn(intWork)
            ' With nothing selected strWork stays empty, which later hides this level's entry in
            ' the sort combos.
            If Not _summaryCombos(intWork).SelectedItem Is Nothing Then
                strWork = _summaryCombos(intWork).SelectedItem.Text.ToString.Trim
            End If

            ' For the date-type items listed here the level's code check box is unchecked and
            ' locked.
            If strWork = "年月度" Or
                    strWork = "受注日" Or
                    strWork = "売上日" Or
                    strWork = "発注日" Or
                    strWork = "仕入日" Or
                    strWork = "明細納期" Then
                ctlChk.Checked = False
                ctlChk.Enabled = False
                ctlChk.BackColor = CtlDef.lockedBackColor
            Else
                ' Re-enabling only unlocks the box and restores the parent's colour; a check
                ' cleared while it was locked stays cleared.
                ctlChk.Enabled = True
                ctlChk.BackColor = ctlChk.Parent.BackColor

            End If

            ' The parent aggregate combo is editable only while some level has an item at index
            ' above 0 whose text contains the customer-code or supplier-code label; AndAlso keeps
            ' SelectedItem from being read when the index is 0 or -1.
            If (AggregateCombo1.SelectedIndex > 0 AndAlso Not AggregateCombo1.SelectedItem.Text.ToString().IndexOf("得意先コード") < 0) Or
               (AggregateCombo2.SelectedIndex > 0 AndAlso Not AggregateCombo2.SelectedItem.Text.ToString().IndexOf("得意先コード") < 0) Or
               (AggregateCombo3.SelectedIndex > 0 AndAlso Not AggregateCombo3.SelectedItem.Text.ToString().IndexOf("得意先コード") < 0) Or
               (AggregateCombo4.SelectedIndex > 0 AndAlso Not AggregateCombo4.SelectedItem.Text.ToString().IndexOf("得意先コード") < 0) Then
                ParentAggregateCombo.ReadOnly = False
            ElseIf (AggregateCombo1.SelectedIndex > 0 AndAlso Not AggregateCombo1.SelectedItem.Text.ToString().IndexOf("仕入先コード") < 0) Or
                   (AggregateCombo2.SelectedIndex > 0 AndAlso Not AggregateCombo2.SelectedItem.Text.ToString().IndexOf("仕入先コード") < 0) Or
                   (AggregateCombo3.SelectedIndex > 0 AndAlso Not AggregateCombo3.SelectedItem.Text.ToString().IndexOf("仕入先コード") < 0) Or
                   (AggregateCombo4.SelectedIndex > 0 AndAlso Not AggregateCombo4.SelectedItem.Text.ToString().IndexOf("仕入先コード") < 0) Then
                ParentAggregateCombo.ReadOnly = False
            Else
                ' No level uses either code, so the parent combo is reset to its first entry
                ' before it is locked.
                ParentAggregateCombo.SelectedIndex = 0
                ParentAggregateCombo.ReadOnly = True
            End If
            Dim itm As Ctl_GcColorCombo
            ' Each sort combo keeps entry k+1 for aggregate level k, because entry 0 is the blank
            ' choice; with intWork 1 and strWork "得意先コード", entry 2 becomes "集計項目2 (得意先コード)".
            For i As Integer = 0 To 3
                itm = m_ctlCboSortItem(i)
                If strWork <> "" Then
                    itm.Items(intWork + 1).Visible = True
                    itm.Items(intWork + 1).Text = "集計項目" & intWork + 1 & " (" & strWork & ")"
                    '集計項目ソートキーの初期値
                    Select Case intWork
                        ' Default sort keys: level k sets sort combo k+1 to entry k+1 only when
                        ' combos 1..k already hold 1..k in order and the rest are at 0.
                        Case 0
                            ' Once the default is set this test fails, so the remaining passes of
                            ' the loop leave the sort combos as they are.
                            If cboSortItem1.SelectedIndex = 0 And _
                               cboSortItem2.SelectedIndex = 0 And _
                               cboSortItem3.SelectedIndex = 0 And _
                               cboSortItem4.SelectedIndex = 0 Then cboSortItem1.SelectedIndex = 1
                        Case 1
                            If cboSortItem1.SelectedIndex = 1 And _
                               cboSortItem2.SelectedIndex = 0 And _
                               cboSortItem3.SelectedIndex = 0 And _
                               cboSortItem4.SelectedIndex = 0 Then cboSortItem2.SelectedIndex = 2
                        Case 2
                            If cboSortItem1.SelectedIndex = 1 And _
                               cboSortItem2.SelectedIndex = 2 And _
                               cboSortItem3.SelectedIndex = 0 And _
                               cboSortItem4.SelectedIndex = 0 Then cboSortItem3.SelectedIndex = 3
                        Case 3
                            If cboSortItem1.SelectedIndex = 1 And _
                               cboSortItem2.SelectedIndex = 2 And _
                               cboSortItem3.SelectedIndex = 3 And _
                               cboSortItem4.SelectedIndex = 0 Then cboSortItem4.SelectedIndex = 4
                    End Select

                Else
                    ' The level is now empty, so its entry is hidden and relabelled, and any sort
                    ' combo that chose it falls back to entry 0.
                    itm.Items(intWork + 1).Visible = False
                    itm.Items(intWork + 1).Text = "集計項目" & intWork + 1
                    If itm.SelectedIndex = intWork + 1 Then itm.SelectedIndex = 0

                End If
                itm = Nothing

            Next

        Catch ex As Exception

            ' Frame 0 is this handler, so the message ends with the form's type name and this
            ' method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strWorkMsg = ex.Message & vbCrLf & vbCrLf & _
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                       sf.GetMethod().Name

        Finally
            ' The warning box is shown from Finally so that only one message appears, and only
            ' when one was built.
            If strWorkMsg <> "" Then
                '処理分岐用ｴﾗｰを消してから
                MessageBox.Show(strWorkMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------------'
    ' イベント：条件選択の項目「ドロップダウン」時
    '------------------------------------------------------------------------------------------------------------------------
    '[引数]   sender  : コントロールオブジェクト
    '         e       : イベント引数
    '[戻値]      なし
    '[備考]   なし
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtJokenNm_DropDownOpen(sender As System.Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJokenNm.DropDownOpening

        Dim strWorkMsg As String = ""

        ' Created outside Try so that Finally can always dispose of it.
        Dim frm As New ReportTypeSelectForm
        ' Setting e.Cancel stops the editor's own drop-down from opening; the dialog below
        ' replaces it.
        Try

            'キャンセルをTrueに
            e.Cancel = True

            '-----------------------------------
            '条件名称データ読込み
            '-----------------------------------

            If ReadJokenNm_FromDB(m_tyohyoList, strWorkMsg) < 0 Then
                '処理は終了
                Exit Try
            End If

            ' The current condition number is passed in so the dialog can start on it.
            frm.m_selectNo = m_jokenNo
            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Assigning Text can raise TextChanged, which switches the buttons to add mode, so
                ' the button state is set further down, after loading.
                txtJokenNm.Text = frm.m_selectNm
                m_jokenNo = frm.m_selectNo

                '-----------------------------------
                '条件読込み
                '-----------------------------------

                If ReadJoken_FromDB(m_jokenNo, strWorkMsg) < 0 Then
                    '処理は終了
                    Exit Try
                End If
                ' Each load step that returns a negative value jumps to Finally, leaving the
                ' buttons as TextChanged left them.
                If InitControl_FromJoken(strWorkMsg) < 0 Then
                    '処理は終了
                    Exit Try
                End If
                ' Only a saved condition (number other than 0) switches to update/delete mode.
                If m_jokenNo <> 0 Then
                    btnJokenAdd.Enabled = False
                    btnJokenUpd.Enabled = True
                    btnJokenDel.Enabled = True
                End If

            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strWorkMsg = ex.Message & vbCrLf & vbCrLf & _
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                       sf.GetMethod().Name

        Finally
            ' The dialog is disposed on every path, including early exits and exceptions.
            frm.Dispose()
            frm = Nothing

            If strWorkMsg <> "" Then
                '処理分岐用ｴﾗｰを消してから
                MessageBox.Show(strWorkMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------'
    ' イベント：条件名称文字列が変わったとき（ドロップダウン以外）
    '------------------------------------------------------------------------------------------------------------------------
    '[引数]   sender  : コントロールオブジェクト
    '         e       : イベント引数
    '[戻値]      なし
    '[備考]   なし
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtJokenNm_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtJokenNm.TextChanged

        ' Any change to the name, whether typed or set in code, means the text may name a new
        ' condition, so only adding is offered.
        btnJokenAdd.Enabled = True
        btnJokenUpd.Enabled = False
        btnJokenDel.Enabled = False

    End Sub

    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
    End Enum

    ''--------------------------------------------------------------------------------------------------'
    '   処理：全てのコントロールの引数として渡されたオブジェクト中にある
    '         Ctl_GcColorTextコントロールにおいて、ボタンモードだった場合
    '         ドラッグ アンド ドロップの許可をTrueにする
    '         ※InnsertButtonModeを有効にするとAllowDropプロパティが自動的にTrueになる為
    '--------------------------------------------------------------------------------------------------'
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)
        '   *******************************************************
        '   *  定数、変数定義
        '   *******************************************************
        Dim MI_Ctrl As System.Windows.Forms.Control    'コントロールオブジェクト
        Dim MI_OLoopStt As Integer                     '外部ループ開始値
        Dim MI_OLoopEnd As Integer                     'ループ終了値
        Dim MI_LoopIdx As Integer                      'ループインデック変数
        Dim MI_Flg As Boolean = True                   'フラグ変数

        '   *******************************************************
        '   *   処理開始
        '   *******************************************************
        MI_OLoopStt = 0                                                    '外部ループ開始値
        ' With an empty argument list the end value is -1 and the loop does not run.
        MI_OLoopEnd = PI_Container.Length - 1                              'ループ終了値

        '外部ループ制御 ()
        For MI_LoopIdx = MI_OLoopStt To MI_OLoopEnd Step 1
            ' Only the direct children of each container are visited; nested containers are
            ' reached by recursion.
            For Each MI_Ctrl In PI_Container(MI_LoopIdx).Controls
                '選択式演算子
                Select Case MI_Flg
                    ' Select Case on True runs the first case whose type test holds, so each child
                    ' is handled by at most one branch.
                    Case TypeOf MI_Ctrl Is Ctl_GcColorText
                        '対象コントロールがButtonMode実装されてれば
                        If DirectCast(MI_Ctrl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                        DirectCast(MI_Ctrl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            'ドラッグ アンド ドロップの許可をTrueに設定する
                            DirectCast(MI_Ctrl, Ctl_GcColorText).DropDown.AllowDrop = True

                        End If
                    ' Only panels and group boxes are descended into; children of any other
                    ' container type are not visited.
                    Case TypeOf MI_Ctrl Is Panel, TypeOf MI_Ctrl Is GroupBox
                        '子コントロールを持っていれば再帰呼出し
                        If MI_Ctrl.HasChildren Then
                            ' The child container is passed as a one-element ParamArray, so
                            ' recursion repeats the same walk one level down.
                            Call InitChildCtrlAllowDrop(MI_Ctrl)

                        End If
                End Select
            Next
        Next

    End Sub


End Class
