' Manages a customer entry form built on a FarPoint Spread grid (spdMaster) and GrapeCity combo
' boxes, with the grid row index m_curRow shared across its methods. ShowSimeTypeSubGamen copies
' grid columns 32 to 50 into a settlement dialog. On OK it copies the edited values back, rebuilds
' the first list entry of cboItiranCombo, flags the row as changed and switches the screen mode.
' The remaining handlers trim name input, clear collection codes when their date combos return to
' index 0, reapply parent-dependent item states, and expand or collapse the detail condition
' group.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, and components stays Nothing when
        ' the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。

#Region "コンボ複数利用時の背景色維持 START"
    Private Sub ShowSimeTypeSubGamen(
                                    )
        Dim oFrm As FRM_M32_003
        oFrm = New FRM_M32_003
        Dim sMsg As String = ""
        Try
            ' Column 33 is not copied to the dialog because it holds the summary text that is
            ' rebuilt after the dialog closes.
            With spdMaster.ActiveSheet
                '精算情報受け渡し
                oFrm.m_SIME_TYPE = .Cells(m_curRow, 32).Value
                oFrm.m_KAISYU_CD_TUDO = .Cells(m_curRow, 34).Text
                oFrm.m_KAISYU_NM_TUDO = .Cells(m_curRow, 35).Text
                oFrm.m_SIME_YMD1 = .Cells(m_curRow, 36).Value
                oFrm.m_KAISYU_CD1 = .Cells(m_curRow, 37).Text
                oFrm.m_KAISYU_NM1 = .Cells(m_curRow, 38).Text
                oFrm.m_SIME_YMD2 = .Cells(m_curRow, 39).Value
                oFrm.m_KAISYU_CD2 = .Cells(m_curRow, 40).Text
                oFrm.m_KAISYU_NM2 = .Cells(m_curRow, 41).Text
                oFrm.m_SIME_YMD3 = .Cells(m_curRow, 42).Value
                oFrm.m_KAISYU_CD3 = .Cells(m_curRow, 43).Text
                oFrm.m_KAISYU_NM3 = .Cells(m_curRow, 44).Text
                oFrm.m_CHUKET_MD = .Cells(m_curRow, 45).Text
                oFrm.m_CHUKET_KAISYU_CD = .Cells(m_curRow, 46).Text
                oFrm.m_CHUKET_KAISYU_NM = .Cells(m_curRow, 47).Text
                oFrm.m_HONKET_MD = .Cells(m_curRow, 48).Text
                oFrm.m_HONKET_KAISYU_CD = .Cells(m_curRow, 49).Text
                oFrm.m_HONKET_KAISYU_NM = .Cells(m_curRow, 50).Text
            End With

            ' Only OK writes values back to the grid, so Cancel leaves the row and its change flag
            ' untouched.
            If oFrm.ShowDialog = DialogResult.OK Then
                With spdMaster.ActiveSheet
                    '精算情報受け渡し
                    .Cells(m_curRow, 32).Value = oFrm.m_SIME_TYPE
                    .Cells(m_curRow, 34).Text = oFrm.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, 35).Text = oFrm.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, 36).Text = oFrm.m_SIME_YMD1
                    .Cells(m_curRow, 37).Text = oFrm.m_KAISYU_CD1
                    .Cells(m_curRow, 38).Text = oFrm.m_KAISYU_NM1
                    .Cells(m_curRow, 39).Text = oFrm.m_SIME_YMD2
                    .Cells(m_curRow, 40).Text = oFrm.m_KAISYU_CD2
                    .Cells(m_curRow, 41).Text = oFrm.m_KAISYU_NM2
                    .Cells(m_curRow, 42).Text = oFrm.m_SIME_YMD3
                    .Cells(m_curRow, 43).Text = oFrm.m_KAISYU_CD3
                    .Cells(m_curRow, 44).Text = oFrm.m_KAISYU_NM3
                    .Cells(m_curRow, 45).Text = oFrm.m_CHUKET_MD
                    .Cells(m_curRow, 46).Text = oFrm.m_CHUKET_KAISYU_CD
                    .Cells(m_curRow, 47).Text = oFrm.m_CHUKET_KAISYU_NM
                    .Cells(m_curRow, 48).Text = oFrm.m_HONKET_MD
                    .Cells(m_curRow, 49).Text = oFrm.m_HONKET_KAISYU_CD
                    .Cells(m_curRow, 50).Text = oFrm.m_HONKET_KAISYU_NM
                    ' Item 0 is replaced with the summary string from CreateSimeTypeString for the
                    ' current row. If the list is empty, RemoveAt throws, and the Catch block
                    ' below reports the error.
                    cboItiranCombo.Items.RemoveAt(0)
                    cboItiranCombo.Items.Insert(0, New ListItem(New SubItem(CreateSimeTypeString(m_curRow), "",
                   ContentAlignment.MiddleLeft, False, True)))
                    cboItiranCombo.Items(0).Tag = "0"
                    ' Selecting index 0 makes cboItiranCombo.Text equal to the new summary, which
                    ' is then stored in column 33.
                    cboItiranCombo.SelectedIndex = 0
                    'メモリー上に格納
                    .Cells(m_curRow, 33).Text = cboItiranCombo.Text

                    ' Setting the m_chgCol cell to "1" marks the row as modified, and its row
                    ' header is then colored with gcolorChangeRow.
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    '行着色
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    SubChangeMode(MyMode.ItiranChanged)
                End With
            Else
                ' When the dialog is cancelled, the in-cell combo editor is reset to index 0. If
                ' m_curEditor is not a GcComboBox, the cast throws and the error is reported.
                Dim oCustomEditor As GcComboBox
                oCustomEditor = CType(m_curEditor, GcComboBox)
                oCustomEditor.SelectedIndex = 0
            End If

        Catch ex As Exception

            ' Frame 0 is this method itself, so the message names this method and its type rather
            ' than the place where the exception was raised.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name
            Exit Try
        Finally
            ' The Finally block runs for OK, cancel and error alike, so the dialog is always
            ' disposed before any error message is shown.
            oFrm.Dispose()
            oFrm = Nothing
            If sMsg <> "" Then MessageBox.Show(sMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


#End Region 'END

    ''' <summary>
    ''' The label joins columns 2, 3 and 4 of the given row with single spaces, for example "A B C".
    ''' Empty cells still leave their separating spaces.
    ''' </summary>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = _
            spdMaster.ActiveSheet.Cells(PI_Row, 2).Text & " " & _
            spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & _
            spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub

#Region "入力項目のバリデート"

    ''' <summary>
    ''' One handler serves both combos, so txtKeisyoNm holds the trimmed text of whichever combo was
    ''' validated last, and that trimmed text is written back into the combo.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKeisyoNm.Validated, cboItiranKeisyoNm.Validated '# コンボボックス用
        Dim sBuf As GcComboBox = CType(sender, GcComboBox)
        txtKeisyoNm.Text = Trim(sBuf.Text)
        sBuf.Text = txtKeisyoNm.Text
    End Sub

    ''' <summary>
    ''' A full-width space toggles the dropdown, and e.Handled stops that space from being typed.
    ''' The cast to Ctl_GcColorCombo throws if the sender is any other combo type.
    ''' </summary>
    Private Sub cboKeisyoNm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboKeisyoNm.KeyPress, cboItiranKeisyoNm.KeyPress, cboItiranNyukinGrpKbn.KeyPress
        Dim sCmb As GcComboBox = CType(sender, GcComboBox)

        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim cmb As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
            cmb.DroppedDown = Not cmb.DroppedDown
        End If

    End Sub
    '終了日1=""の場合、回収周期もクリア
    Private Sub cboSimeYmd2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd2.SelectedIndexChanged
        ' Index 0 is treated as the empty entry, so returning to it also clears the collection
        ' code that depends on it.
        If cboSimeYmd2.SelectedIndex = 0 Then
            txtKaisyuCd2.Text = ""
        End If
    End Sub

    Private Sub cboSimeYmd3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd3.SelectedIndexChanged
        If cboSimeYmd3.SelectedIndex = 0 Then
            txtKaisyuCd3.Text = ""
        End If
    End Sub
    '売上(月),(日)未入力の場合、回収周期もクリア
    Private Sub cboChuketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChuketM.SelectedIndexChanged, cboChuketD.SelectedIndexChanged
        ' This handler is wired to both the month and the day combos, and it clears the code only
        ' when both are at index 0.
        If cboChuketM.SelectedIndex = 0 And cboChuketD.SelectedIndex = 0 Then
            Me.txtChuketKaisyuCd.Text = ""
        End If
    End Sub
    Private Sub cboHonketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHonketD.SelectedIndexChanged, cboHonketM.SelectedIndexChanged
        ' Same rule as for the interim settlement: the code is cleared only when both month and
        ' day are at index 0.
        If cboHonketM.SelectedIndex = 0 And cboHonketD.SelectedIndex = 0 Then
            Me.txtHonketKaisyuCd.Text = ""
        End If
    End Sub

#Region "親表示対応 START"
    Private Sub chkOya_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentAccountCheck.CheckedChanged
        Dim sMsg As String = ""
        Try

            ' Enables or disables the parent-dependent items to match the checkbox, then reruns
            ' the code-modified handler. That handler must accept a Nothing EventArgs.
            Call SetStatusOyaIzonKoumoku(ParentAccountCheck.Checked)

            txtCd_ModifiedChanged(sender, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name
            Exit Try
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Besides showing the message, the form's DialogResult is set to Abort, which
                ' closes the form when it is shown modally.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region


#End Region

    Private Sub btnJokenSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        ' A height of 20 means the group is collapsed. Toggling adds or removes m_grpSyosaiHeight
        ' − 20 on both panels, so with a height of 120 each panel grows or shrinks by 100 and they
        ' stay in step.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            Me.pnlItiranHead.Height += m_grpSyosaiHeight - 20 '#
            Me.pnlItiranJoken.Height += m_grpSyosaiHeight - 20  '#

        Else
            grpJokenSyosai.Height = 20
            Me.pnlItiranHead.Height -= m_grpSyosaiHeight - 20 '#
            Me.pnlItiranJoken.Height -= m_grpSyosaiHeight - 20  '#

        End If

    End Sub

End Class
