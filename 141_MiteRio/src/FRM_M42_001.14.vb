' Builds the closing-terms summary for one row of the master grid and edits those terms through a
' modal sub-form, writing the results back into the grid and the first list item of the grid
' combo. It also handles UI events: honorific combo input, second and third closing-day combos,
' parent and FB flags, collapsing the detail-condition panel, and enabling the FB transfer fee
' fields. Closing settings live in columns 50–62 of spdMaster's active sheet. CreateSimeTypeString
' reads those columns, and ShowSimeTypeSubGamen rewrites them and then calls it to refresh the
' summary. The error-trapping handlers build their message from the exception text plus the
' current method's type and name, and show it in a MessageBox from Finally.
Option Explicit On

Imports GrapeCity
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Returns the "最終締切" label, a full-width space (ChrW(12288)), then either "未締処理" when the date
    ''' string is blank or the yyyymmdd string reformatted as yyyy/mm/dd; a non-blank date is
    ''' formatted the same way whatever PI_ShaFl holds.
    ''' </summary>
    Private Function CreateSeiqSimString(ByVal PI_ShaSimYmd As String, ByVal PI_ShaFl As Integer) As String
        Dim strWork As String

        ' Trim also turns Nothing into "", so a missing date and a whitespace-only date both take
        ' the not-yet-closed text.
        If Trim(PI_ShaSimYmd) = "" Then
            strWork = "最終締切" & ChrW(12288) & "未締処理"
        ElseIf PI_ShaFl = 1 Then
            ' Left and Mid return shorter or empty pieces for a short input instead of throwing,
            ' so a malformed value yields a partial date rather than an error.
            strWork = "最終締切" & ChrW(12288) & Strings.Left(PI_ShaSimYmd, 4) & "/" & Mid(PI_ShaSimYmd, 5, 2) & "/" & Mid(PI_ShaSimYmd, 7, 2)
        Else
            strWork = "最終締切" & ChrW(12288) & Strings.Left(PI_ShaSimYmd, 4) & "/" & Mid(PI_ShaSimYmd, 5, 2) & "/" & Mid(PI_ShaSimYmd, 7, 2)
        End If

        Return strWork
    End Function

    ''' <summary>
    ''' Reads the closing type in column 50 of row PI_Row: 0 gives a monthly summary with up to
    ''' three closing days, 1 gives a weekly summary, and any other value gives the per-occasion
    ''' payment method from column 52.
    ''' </summary>
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        Dim strWork As String
        Dim sv As FarPoint.Win.Spread.SheetView

        Dim strWeekName As String = ""


        sv = spdMaster.ActiveSheet

        ' CInt of an empty cell value is 0, so a row with no closing type is summarised as
        ' monthly.
        If CInt(sv.Cells(PI_Row, 50).Value) = 0 Then
            strWork = "月締 "
            ' "{0, 2}" right-aligns the day in two characters, so day "5" becomes " 5" and the
            ' columns line up with two-digit days.
            strWork = strWork & "締１=" & String.Format("{0, 2}", sv.Cells(PI_Row, 54).Text) & "日締め 決済方法:" & sv.Cells(PI_Row, 55).Text
            ' The second and third closing days (columns 57 and 60) are appended with their
            ' payment methods only when nonzero; 0 means the slot is unused.
            If CInt(sv.Cells(PI_Row, 57).Value) <> 0 Then
                strWork = strWork & "/締２=" & String.Format("{0, 2}", sv.Cells(PI_Row, 57).Text) & "日締め 決済方法:" & sv.Cells(PI_Row, 58).Text
            End If
            If CInt(sv.Cells(PI_Row, 60).Value) <> 0 Then
                strWork = strWork & "/締３=" & String.Format("{0, 2}", sv.Cells(PI_Row, 60).Text) & "日締め 決済方法:" & sv.Cells(PI_Row, 61).Text
            End If
        ElseIf CInt(sv.Cells(PI_Row, 50).Value) = 1 Then
            strWork = "週締 "
            ' Side effect: selecting a weekly row also replaces the help label text with the
            ' weekday code legend.
            lblSetumei.Text = "【締日】リストから選択してください。91=月曜、92=火曜、93=水曜、94=木曜、95=金曜、96=土曜、97=日曜です"

            ' Codes 91–97 map to Monday–Sunday; any other code leaves strWeekName empty, so only
            ' the raw code appears before "締め".
            Select Case sv.Cells(PI_Row, 54).Text
                Case "91"
                    strWeekName = "月曜"
                Case "92"
                    strWeekName = "火曜"
                Case "93"
                    strWeekName = "水曜"
                Case "94"
                    strWeekName = "木曜"
                Case "95"
                    strWeekName = "金曜"
                Case "96"
                    strWeekName = "土曜"
                Case "97"
                    strWeekName = "日曜"
            End Select

            strWork = strWork & String.Format("{0, 2}", sv.Cells(PI_Row, 54).Text) & strWeekName & "締め 決済方法:" & sv.Cells(PI_Row, 55).Text
        Else
            strWork = "都度支払決済方法:" & sv.Cells(PI_Row, 52).Text
        End If

        sv = Nothing

        Return strWork
    End Function

    ''' <summary>
    ''' Copies the current row's closing settings into an FRM_M32_003 dialog and shows it modally.
    ''' On OK it writes the edited values back, rebuilds the summary, and marks the row changed. On
    ''' cancel it resets the active combo editor to its first item.
    ''' </summary>
    Private Sub ShowSimeTypeSubGamen()
        Dim pobjFrm As New FRM_M32_003
        Dim strErrMsg As String = ""
        Dim sv As FarPoint.Win.Spread.SheetView

        Try

            sv = spdMaster.ActiveSheet

            pobjFrm.m_SIME_TYPE = sv.Cells(m_curRow, 50).Value
            pobjFrm.m_KAISYU_CD_TUDO = sv.Cells(m_curRow, 52).Text
            pobjFrm.m_KAISYU_NM_TUDO = sv.Cells(m_curRow, 53).Text

            pobjFrm.m_SIME_YMD1 = sv.Cells(m_curRow, 54).Value
            pobjFrm.m_KAISYU_CD1 = sv.Cells(m_curRow, 55).Text
            pobjFrm.m_KAISYU_NM1 = sv.Cells(m_curRow, 56).Text

            pobjFrm.m_SIME_YMD2 = sv.Cells(m_curRow, 57).Value
            pobjFrm.m_KAISYU_CD2 = sv.Cells(m_curRow, 58).Text
            pobjFrm.m_KAISYU_NM2 = sv.Cells(m_curRow, 59).Text

            pobjFrm.m_SIME_YMD3 = sv.Cells(m_curRow, 60).Value
            pobjFrm.m_KAISYU_CD3 = sv.Cells(m_curRow, 61).Text
            pobjFrm.m_KAISYU_NM3 = sv.Cells(m_curRow, 62).Text

            ' The sheet reference is dropped before the modal dialog and fetched again afterwards,
            ' so write-back goes to whatever sheet is active when the dialog closes.
            sv = Nothing

            If pobjFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sv = spdMaster.ActiveSheet

                ' The closing type is restored as a Value so CInt checks in CreateSimeTypeString
                ' keep working; the other fields are written as Text.
                sv.Cells(m_curRow, 50).Value = pobjFrm.m_SIME_TYPE
                sv.Cells(m_curRow, 52).Text = pobjFrm.m_KAISYU_CD_TUDO
                sv.Cells(m_curRow, 53).Text = pobjFrm.m_KAISYU_NM_TUDO

                sv.Cells(m_curRow, 54).Text = pobjFrm.m_SIME_YMD1
                sv.Cells(m_curRow, 55).Text = pobjFrm.m_KAISYU_CD1
                sv.Cells(m_curRow, 56).Text = pobjFrm.m_KAISYU_NM1

                sv.Cells(m_curRow, 57).Text = pobjFrm.m_SIME_YMD2
                sv.Cells(m_curRow, 58).Text = pobjFrm.m_KAISYU_CD2
                sv.Cells(m_curRow, 59).Text = pobjFrm.m_KAISYU_NM2

                sv.Cells(m_curRow, 60).Text = pobjFrm.m_SIME_YMD3
                sv.Cells(m_curRow, 61).Text = pobjFrm.m_KAISYU_CD3
                sv.Cells(m_curRow, 62).Text = pobjFrm.m_KAISYU_NM3

                ' Item 0 is removed and re-inserted so the first list entry always holds the
                ' freshly built summary for m_curRow, tagged "0", and is then selected.
                cboItiranCombo.Items.RemoveAt(0)
                cboItiranCombo.Items.Insert(0, New ListItem(New SubItem(CreateSimeTypeString(m_curRow), "", ContentAlignment.MiddleLeft, False, True)))
                cboItiranCombo.Items(0).Tag = "0"
                cboItiranCombo.SelectedIndex = 0

                ' Column 51 stores the displayed summary text, taken from the combo after item 0
                ' is selected.
                sv.Cells(m_curRow, 51).Text = cboItiranCombo.Text

                ' m_chgCol holds the change marker; together with the row-header colour it flags
                ' the row for later processing.
                sv.Cells(m_curRow, m_chgCol).Value = "1"                        '締日を含む行は過去データに関わらず赤色表示
                sv.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                ' Puts the form into the list-edited mode so the pending grid change is
                ' recognised.
                SubChangeMode(MyMode.ItiranChanged)
            Else
                ' On cancel the current editor must be a GcComboBox; otherwise the cast throws and
                ' the error is reported through the Catch path.
                CType(m_curEditor, GcComboBox).SelectedIndex = 0
            End If

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace
            Dim stkFrame As System.Diagnostics.StackFrame
            stkFrame = stkTrace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            ' The dialog is disposed on every path, including after an exception, before any error
            ' message is shown.
            pobjFrm.Dispose()
            pobjFrm = Nothing

            Select Case strErrMsg
                Case ""
                    '正常時は何もしない
                Case Else
                    MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        End Try
    End Sub
    ''' <summary>
    ''' Shows the row's columns 2, 3 and 4 joined by single spaces in the current-name label.
    ''' </summary>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 2).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub

    ''' <summary>
    ''' Shared by both honorific combos: the trimmed text is copied into txtKeisyoNm and back into
    ''' the combo, so leading and trailing spaces never remain.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboItiranKeisyoNm.Validated, _
                                                                                                            cboKeisyoNm.Validated
        Dim cbo As Ctl_GcColorCombo

        cbo = CType(sender, Ctl_GcColorCombo)
        txtKeisyoNm.Text = Trim(cbo.Text)
        cbo.Text = txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboItiranKeisyoNm.KeyPress, _
                                                                                                                             cboKeisyoNm.KeyPress
        Dim cbo As Ctl_GcColorCombo

        cbo = CType(sender, Ctl_GcColorCombo)

        '全角スペースを入力した場合、ドロップダウンリストの表示・非表示を切り替える
        If CStr(e.KeyChar) = ChrW(12288) Then
            ' Marking the key handled keeps the full-width space out of the combo text.
            e.Handled = True
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub

    Private Sub cboSimeYmd2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd2.SelectedIndexChanged
        ' Index 0 means no second closing day, so its payment code is cleared to keep the pair
        ' consistent.
        If cboSimeYmd2.SelectedIndex = 0 Then
            txtKaisyuCd2.Text = ""
        End If
    End Sub

    Private Sub cboSimeYmd3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd3.SelectedIndexChanged
        ' Same rule for the third closing day and its payment code.
        If cboSimeYmd3.SelectedIndex = 0 Then
            txtKaisyuCd3.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Enables or disables the parent-dependent fields to match the check state, then reports a
    ''' modification through txtCd_ModifiedChanged. On an exception it shows the message and sets
    ''' DialogResult to Abort, which closes the form when it was shown as a dialog.
    ''' </summary>
    Private Sub chkOyaFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOyaFl.CheckedChanged
        Dim strErrMsg As String = ""
        Dim stkTrace As System.Diagnostics.StackTrace
        Dim stkFrame As System.Diagnostics.StackFrame

        Try
            Call SetStatusOyaIzonKoumoku(chkOyaFl.Checked)

            txtCd_ModifiedChanged(sender, Nothing)
        Catch ex As Exception
            stkTrace = New System.Diagnostics.StackTrace
            stkFrame = stkTrace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            Select Case strErrMsg
                Case ""
                    '正常時は何もしない
                Case Else
                    MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
            End Select
        End Try
    End Sub


    ''' <summary>
    ''' Toggles the detail-condition group between the collapsed height of exactly 20 and
    ''' m_grpSyosaiHeight; any other height counts as expanded. Both panels change by the same
    ''' delta, e.g. with m_grpSyosaiHeight = 120 each grows or shrinks by 100, so the layout stays
    ''' aligned.
    ''' </summary>
    Private Sub btnJokenSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnlItiranHead.Height += m_grpSyosaiHeight - 20
            pnlItiranJoken.Height += m_grpSyosaiHeight - 20

        Else
            grpJokenSyosai.Height = 20
            pnlItiranHead.Height -= m_grpSyosaiHeight - 20
            pnlItiranJoken.Height -= m_grpSyosaiHeight - 20
        End If
    End Sub

    ''' <summary>
    ''' Only forwards the change to txtCd_ModifiedChanged, with the same error reporting and Abort
    ''' as chkOyaFl.
    ''' </summary>
    Private Sub chkFbFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFbFl.CheckedChanged
        Dim strErrMsg As String = ""
        Dim stkTrace As System.Diagnostics.StackTrace
        Dim stkFrame As System.Diagnostics.StackFrame

        Try

            txtCd_ModifiedChanged(sender, Nothing)
        Catch ex As Exception
            stkTrace = New System.Diagnostics.StackTrace
            stkFrame = stkTrace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            Select Case strErrMsg
                Case ""
                    '正常時は何もしない
                Case Else
                    MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
            End Select
        End Try
    End Sub


    Private Sub cboTesuuryoFl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTesuuryoFl.SelectedIndexChanged
        ' The selected index picks an entry from m_listTesuuryoFl; only a value of 1 unlocks the
        ' FB fee combo, and the fee amount is then editable only when the FB fee combo's list
        ' value is also 1.
        If CInt(m_listTesuuryoFl(CType(Me.cboTesuuryoFl.SelectedIndex, Integer)).value) = 1 Then                  'fb振り込みフォーマットを利用する場合
            Me.cboFbTesuryoFl.ReadOnly = False
            Me.cboFbTesuryoFl.TabStop = True

            If CInt(m_listFbTesuryoFl(CType(Me.cboFbTesuryoFl.SelectedIndex, Integer)).value) = 1 Then            'fb振り込み手数料がある場合
                Me.txtFbTesuryo.ReadOnly = False
                Me.txtFbTesuryo.TabStop = True
            Else
                Me.txtFbTesuryo.ReadOnly = True
                Me.txtFbTesuryo.TabStop = False
                txtFbTesuryo.Value = 0
            End If
        Else
            Me.cboFbTesuryoFl.ReadOnly = True
            Me.cboFbTesuryoFl.TabStop = False
            ' Setting index 0 may also raise cboFbTesuryoFl_SelectedIndexChanged, which locks and
            ' zeroes the amount as well; the lines below keep that outcome even if the index was
            ' already 0.
            cboFbTesuryoFl.SelectedIndex = 0
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            txtFbTesuryo.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' ■ＦＢ振込み手数料　変更時
    ''' </summary>
    Private Sub cboFbTesuryoFl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFbTesuryoFl.SelectedIndexChanged
        ' This handler compares the raw selected index, not a list value: index 1 unlocks the
        ' amount, index 0 locks it and resets it to 0, and any other index leaves the field
        ' unchanged.
        If CStr(cboFbTesuryoFl.SelectedIndex) = "1" Then            '手数料を請求する場合
            Me.txtFbTesuryo.ReadOnly = False
            Me.txtFbTesuryo.TabStop = True
        ElseIf CStr(cboFbTesuryoFl.SelectedIndex) = "0" Then
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            Me.txtFbTesuryo.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Disposes the designer component container only when called with disposing True, then lets
    ''' the base form release its own resources.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
