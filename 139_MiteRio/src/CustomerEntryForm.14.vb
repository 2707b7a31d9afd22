' Builds the value-and-name lists behind the form's option combos, loads such a list into a combo,
' and switches the closing-day, settlement and collection-code controls among three modes chosen
' by radio buttons. MakeSentakuList fills member lists in a fixed order, and SetComboItem copies a
' list into a Ctl_GcColorCombo in that same order, so an entry's position and its value can
' differ. The radio handler refills the three closing-day combos, resets selections and codes, and
' ties editability to ParentAccountCheck. Leaving the sequence code box reads the related items.
' Any resulting message is shown as a warning, and the form's DialogResult is set to Abort.
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region "コンボリストの作成"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   選択リストを作成する
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Private Sub MakeSentakuList()
        Dim typVal As MstDef.gtypValList
        ' PL_List is pointed at each member list in turn, so Clear and Add act on the member list
        ' itself rather than on a copy.
        Dim PL_List As List(Of MstDef.gtypValList)

        '** 外国フラグ **
        PL_List = m_listGaikokuFl
        ' Each list is cleared before it is filled, so calling this method again rebuilds the
        ' lists instead of appending duplicate entries.
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "国内"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "海外"
        PL_List.Add(typVal)

        '** 特殊得意先種別 **
        PL_List = m_listTokskSyubetu
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "通常得意先"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "自社"
        PL_List.Add(typVal)

        '** 消費税請求時 **
        PL_List = m_listTaxProcFl
        ' Values run 0, 1, 2 and then 9, so index 3 holds value 9. Code that maps a stored value
        ' to a combo entry must match by value, not by position.
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "請求時外税"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "伝票毎外税"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "伝票毎内税"
        PL_List.Add(typVal)
        typVal.value = 9
        typVal.nm = "税計算なし"
        PL_List.Add(typVal)

        '** 得意先消費税端数 **
        PL_List = m_listTaxHsuFl
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "切り捨て"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "切り上げ"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "四捨五入"
        PL_List.Add(typVal)

        '** 得意先金額端数 **
        PL_List = m_listKngHsuFl
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "切り捨て"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "切り上げ"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "四捨五入"
        PL_List.Add(typVal)

        '** 得意先単価種類 **
        PL_List = m_listTkaSyurui
        ' Value 0 is the standard price, and values 1 to 4 match the number in each entry's name.
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "標準売上単価"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "売上単価1"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "売上単価2"
        PL_List.Add(typVal)
        typVal.value = 3
        typVal.nm = "売上単価3"
        PL_List.Add(typVal)
        typVal.value = 4
        typVal.nm = "売上単価4"
        PL_List.Add(typVal)

        '** 納品書印字 **
        PL_List = m_listNhnPrnFl
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "不要"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "標準"
        PL_List.Add(typVal)

        '** 請求書印字 **
        PL_List = m_listSekPrnFl
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "不要"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "標準"
        PL_List.Add(typVal)

        '** 外国請求書印字 **
        PL_List = m_listGaiJyuPrnFl
        ' Value 0 means no printing. Values 1 and 2 carry English document names rather than
        ' Japanese labels.
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "不要"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "Order Confirmation"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "Proforma Invoice"
        PL_List.Add(typVal)

        '** 請求口座手数料区分 **
        PL_List = m_listTesuuryoFl
        PL_List.Clear()
        typVal.value = 0
        typVal.nm = "当方"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "先方"
        PL_List.Add(typVal)

        '** 得意先使用区分(シーケンス用) **
        PL_List = m_listSeqSiyoKbn
        ' Value 1 is added first, so index 0 holds 1 and index 1 holds 0.
        PL_List.Clear()
        typVal.value = 1
        typVal.nm = "使用する"
        PL_List.Add(typVal)
        typVal.value = 0
        typVal.nm = "使用しない"
        PL_List.Add(typVal)

        '** 得意先使用区分 **
        PL_List = m_listSiyoKbn
        ' The order is 1, 2, 0, so the last entry at index 2 holds value 0. Position and value do
        ' not line up.
        PL_List.Clear()
        typVal.value = 1
        typVal.nm = "使用する"
        PL_List.Add(typVal)
        typVal.value = 2
        typVal.nm = "売上停止"
        PL_List.Add(typVal)
        typVal.value = 0
        typVal.nm = "使用しない"
        PL_List.Add(typVal)

        PL_List = m_listJidoHikiKozaFl
        PL_List.Clear()
        ' Here the values are given as string literals while the other lists use numbers, so what
        ' is stored depends on the declared type of value.
        typVal.value = "0"
        typVal.nm = "取引口座を使用"
        PL_List.Add(typVal)
        typVal.value = "1"
        typVal.nm = "得意先で設定"
        PL_List.Add(typVal)

        '** 自動引落口座種別 **
        PL_List = m_listJidoKozaSyu
        PL_List.Clear()
        ' Value 2 is listed before 1, so index 0 holds 2.
        typVal.value = 2
        typVal.nm = "当座"
        PL_List.Add(typVal)
        typVal.value = 1
        typVal.nm = "普通"
        PL_List.Add(typVal)

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   コンボに選択リストを設定する
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    ''' <param name="PI_List">(INP)値と名前のリスト</param>
    ''' <param name="PO_Cbo">(I/O)設定先のコントロール</param>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), _
                             ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim intI As Integer

        With PO_Cbo
            ' Clearing first makes a reload replace the combo's entries. An empty list leaves the
            ' combo with no items.
            .Items.Clear()
            ' Entries are added in list order, each with its display name and value, so the
            ' combo's order matches the order set in MakeSentakuList.
            For intI = 0 To PI_List.Count - 1
                .AddList(PI_List(intI).nm, PI_List(intI).value)
            Next
        End With
    End Sub
#End Region

    ''' <summary>
    ''' One handler serves all three radio buttons. A switch raises CheckedChanged on both the
    ''' button being unchecked and the one being checked.
    ''' </summary>
    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles _
                                                        radSimeTuki.CheckedChanged, _
                                                        radSimeSyu.CheckedChanged, _
                                                        radSimeTudo.CheckedChanged

        ' Only the call from the newly checked button continues, so one switch runs the body once
        ' rather than twice.
        If CType(sender, RadioButton).Checked Then
            ' The mode comes from whichever button is now checked. The final Else covers the
            ' remaining button, radSimeTudo.
            If radSimeTuki.Checked Then
                'チェック
                lblKaisyuTudo.Visible = False
                ' In this mode AllCollectorCodeBox is hidden and its text is emptied, so no stale
                ' code remains behind it.
                With AllCollectorCodeBox
                    .Text = ""
                    .Visible = False
                End With

                cboSimeYmd1.Items.Clear()
                cboSimeYmd2.Items.Clear()
                cboSimeYmd3.Items.Clear()

                Dim i As Integer
                ' cboSimeYmd1 gets the Integers 1 to 27 followed by the string "99", 28 items in
                ' all.
                For i = 1 To 27
                    cboSimeYmd1.Items.Add(i)
                Next
                cboSimeYmd1.Items.Add("99")
                ' cboSimeYmd2 and cboSimeYmd3 get the Integers 0 to 27 and then "99", 29 items
                ' each, with 0 at index 0.
                For i = 0 To 27
                    cboSimeYmd2.Items.Add(i)
                    cboSimeYmd3.Items.Add(i)
                Next
                cboSimeYmd2.Items.Add("99")
                cboSimeYmd3.Items.Add("99")

                With cboSimeYmd1
                    ' Controls are made editable and tabbable only when ParentAccountCheck is
                    ' checked. When it is unchecked, this branch leaves ReadOnly and TabStop as
                    ' they were.
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    ' Selecting the last item picks "99" for the first closing day, while the
                    ' second and third start at 0.
                    .SelectedIndex = .Items.Count - 1
                End With

                With txtKaisyuCd1
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    ' Both the visible text and m_Rm are reset, so no code or related value
                    ' carries over from the previous mode.
                    .m_Rm = ""
                End With

                With cboSimeYmd2
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd2
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboSimeYmd3
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd3
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

                ' The settlement month and day combos are not refilled here. Index 0 is the first
                ' item of whatever list they already hold.
                With cboChuketM
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With cboChuketD
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtChuketKaisyuCd
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboHonketM
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With cboHonketD
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtHonketKaisyuCd
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

            ElseIf radSimeSyu.Checked Then
                'チェック
                lblKaisyuTudo.Visible = False
                With AllCollectorCodeBox
                    .Text = ""
                    .Visible = False
                End With
                cboSimeYmd1.Items.Clear()
                cboSimeYmd2.Items.Clear()
                cboSimeYmd3.Items.Clear()

                Dim i As Integer
                ' This mode offers the seven values 91 to 97 for the first closing day, and index
                ' 0 selects 91.
                For i = 91 To 97
                    cboSimeYmd1.Items.Add(i)
                Next
                ' The second and third closing days get a single "0" entry and are locked below.
                cboSimeYmd2.Items.Add("0")
                cboSimeYmd3.Items.Add("0")

                With cboSimeYmd1
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd1
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboSimeYmd2
                    ' These controls are made read-only and removed from the tab order regardless
                    ' of ParentAccountCheck, so only the first closing day and its code can be
                    ' edited in this mode.
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With


                With txtKaisyuCd2
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With


                With cboSimeYmd3
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With


                With txtKaisyuCd3
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

                ' The mid and final settlement controls still follow ParentAccountCheck in this
                ' mode, as in the first branch.
                With cboChuketM
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With cboChuketD
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtChuketKaisyuCd
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboHonketM
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With cboHonketD
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With

                With txtHonketKaisyuCd
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .Text = ""
                    .m_Rm = ""
                End With

            Else

                'チェック
                lblKaisyuTudo.Visible = True
                ' In this mode the box is shown and made editable when ParentAccountCheck is
                ' checked. Unlike the other two branches, its text is not cleared.
                With AllCollectorCodeBox
                    If ParentAccountCheck.Checked = True Then
                        .ReadOnly = False
                        .TabStop = True
                    End If

                    .Visible = True
                End With
                cboSimeYmd1.Items.Clear()
                cboSimeYmd2.Items.Clear()
                cboSimeYmd3.Items.Clear()

                ' Each closing-day combo holds only "0" in this mode.
                cboSimeYmd1.Items.Add("0")
                cboSimeYmd2.Items.Add("0")
                cboSimeYmd3.Items.Add("0")

                With cboSimeYmd1
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd1
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboSimeYmd2
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd2
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboSimeYmd3
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With txtKaisyuCd3
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

                ' The settlement controls are also locked here, so AllCollectorCodeBox is the only
                ' field that can become editable.
                With cboChuketM
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With cboChuketD
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With txtChuketKaisyuCd
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

                With cboHonketM
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With cboHonketD
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

                With txtHonketKaisyuCd
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With

            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs when focus leaves SequenceCodeBox and its validation has passed.
    ''' </summary>
    Private Sub txtSeqskCd_Validated(sender As Object, e As EventArgs) Handles SequenceCodeBox.Validated
        Dim strMsg As String = ""
        Try
            ' Leaving here still runs Finally, which re-enables the form and restores the cursor.
            ' strMsg is still empty, so no message appears.
            If ParentAccountCheck.Checked Then Exit Sub

            ' The form is disabled and a wait cursor is shown for the duration of the check and
            ' read. Finally always undoes both.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' CdCheck is called before the emptiness test, so the test and the read below see the
            ' text as it stands after that call.
            SequenceCodeBox.CdCheck()

            If SequenceCodeBox.Text <> "" Then
                ' The read is skipped for an empty code. It is given -1 and strMsg, and whatever
                ' strMsg holds when Finally runs is shown.
                ReadOyaIzonKoumoku(SequenceCodeBox.Text, -1, strMsg)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself. The message becomes the
            ' exception text, a blank line, then this handler's type and method name on separate
            ' lines.
            Dim stackFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Any non-empty message, from the read or from an exception, is shown as a warning.
            ' The form's DialogResult is then set to Abort, which closes the form if it was opened
            ' with ShowDialog.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
End Class
