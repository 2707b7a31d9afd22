' Supports editing of the spdMain grid through separate overlay editor controls: the cboItiran and
' txtItiran controls. SetItiranCboList refills the shared cboItiranCombo with the choice list for
' a row's setting key, then preselects the entry matching that row's column 4 text. Key presses in
' those editors go to FncItiranKeyDown. It reads the current cell from m_curRow and m_curCol,
' calls HideEditor(True), chooses a target cell and calls ShowEditor on it. ProcessDialogKey sends
' Tab from those editors out of the grid. FncShowItiran locks the form and starts bgWorkerHyoji to
' load the list asynchronously.
Option Explicit On 'ローカル変数は明示的に宣言必須にする

Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    ''操作対象の行番号

    ''操作対象の列番号

    '--------------------------------------------------------------------
    '　機能：セルコンボボックスに選択可能な値をセットする
    '　引数：in  PI_UnyoKey:セルの運用設定キー値
    '　　　：in  PI_Row:コンボボックスセット先の行
    '　戻値：なし
    '--------------------------------------------------------------------
    Private Sub SetItiranCboList(ByVal PI_UnyoKey As String, ByVal PI_Row As Integer)
        ' Every method here uses the same pattern. An empty strErrMsg means success, and the
        ' Finally block shows a message box only when the Catch block has filled it.
        Dim strErrMsg As String = ""
        Dim i As Integer
        ' Stays Nothing for any key not matched below. In that case the combo is left with no
        ' entries.
        Dim objList As List(Of MstDef.gtypValList) = Nothing

        Try
            'コンボボックス要素クリア
            cboItiranCombo.Items.Clear()

            '選択可能なコンボボックスをセット
            Select Case PI_UnyoKey
                ' Each case only points objList at a form-level list; no copy is made. Several
                ' keys can therefore share one list.
                Case "ZEI_SANSYUTU"
                    objList = m_listZeiSansyutu

                Case "ZEI_KEISAN"
                    objList = m_listZeiKeisan

                Case "KAZEI_URI_CD"
                    objList = m_listKazeiUriCd

                Case "KAZEI_SIR_CD"
                    objList = m_listKazeiSirCd

                Case "HIKAZEI_URI_CD"
                    objList = m_listHikazeiUriCd

                Case "HIKAZEI_SIR_CD"
                    objList = m_listHikazeiSirCd

                Case "INP_TAN_KBN"
                    objList = m_listInpTanKbn

                Case "YUKOUZAIKO_KBN"
                    objList = m_listYukoZaikoKbn

                Case "TOKHIN_TANKA_KBN"
                    objList = m_listTokhinTankaKbn

                Case "SIRHIN_TANKA_KBN"
                    objList = m_listSirhinTankaKbn

                Case "TANA_SUR_KBN"
                    objList = m_listTanaSurKbn

                Case "TANA_HOU"
                    objList = m_listTanaHou

                Case "CALC_LAST_SIR_TNK"
                    objList = m_listCalcLastSirTnk

                Case "GENKA_HOU"
                    objList = m_listGenkaHou

                Case "ZAIKO_KJN"
                    objList = m_listZaikoKjn

                Case "KNSK_INIT_JIGYOU"
                    objList = m_listKnskInitJigyou

                Case "KNSK_INIT_URI_NOUNYU"
                    objList = m_listKnskInitUriNounyu

                Case "KNSK_INIT_URI_HIN"
                    objList = m_listKnskInitUriHin

                Case "KNSK_INIT_SIR_CHOKUSO"
                    objList = m_listKnskInitSirChokuso

                Case "KNSK_INIT_SIR_HIN"
                    objList = m_listKnskInitSirHin

                Case "MAIL_SECURITY"
                    objList = m_listMailSecurity

                ' Shares m_listSuruSinai with the USE_ and flag group below and with
                ' FB_NYUKIN_TESURYO_AUTO.
                Case "DENPYO_KENSAKU_INIT_ON"
                    objList = m_listSuruSinai

                ' All three decimal-display keys offer the same m_listSyosuKeta choices.
                Case "TANKA_SYOSU_DISP", _
                     "SUR_SYOSU_DISP", _
                     "JUR_SYOSU_DISP"
                    objList = m_listSyosuKeta

                ' This whole group of on/off style keys offers the same m_listSuruSinai choices.
                Case "USE_SOUKO", _
                     "USE_IRISU_CASE", _
                     "USE_KENMEI", _
                     "USE_RELAY_SOUKO_HENKO", _
                     "USE_NYUKN_KESI", _
                     "USE_SHA_KESI", _
                     "SIHAKYOKA_KBN", _
                     "JYU_YOSHIN_CHECK", _
                     "JYU_PRIORITY_YUKOZAIKO", _
                     "URI_PRIORITY_YUKOZAIKO", _
                     "HYOJI_SETTEI_TANTO", _
                     "JYU_USE_MITGENKA", _
                     "JYU_USE_DOJIHTU", _
                     "URI_HISSU_JYUNO", _
                     "URI_USE_JYUGENKA", _
                     "HTU_HISSU_JYUNO", _
                     "SIR_HISSU_HTUNO", _
                     "USE_ZEIDENPYU", _
                     "USE_GENKA_TO_TANKA"
                    objList = m_listSuruSinai

                ' The three check keys share the m_listCheck3Type choices.
                Case "CHECK_GENKAWARE", _
                     "CHECK_ZAIKO", _
                     "CHECK_YOSINGAKU"
                    objList = m_listCheck3Type

                Case "PRD_KAISO_COUNT"
                    objList = m_listPrdKaisoCount

                Case "FB_NYUKIN_FORMAT"
                    objList = m_listFbNyukinFormat

                Case "FB_NYUKIN_SEARCH_SEQSK"
                    objList = m_listFbNyukinSearch

                Case "FB_NYUKIN_TESURYO_AUTO"
                    objList = m_listSuruSinai

                ' Unknown keys fall through with objList still Nothing. The Items list was already
                ' cleared, so the combo stays empty, but the preselection call below still runs.
                Case Else
                    'pass
            End Select

            If (objList IsNot Nothing) Then
                'コンボボックス要素セット
                For i = 0 To objList.Count - 1
                    ' Each entry displays the item's nm text, left-aligned.
                    cboItiranCombo.Items.Add(New ListItem(New SubItem(objList(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
                    ' The stored value goes into the Tag of the item just added, at index Count -
                    ' 1. Display text and value therefore stay paired by position; for example,
                    ' list index 2 becomes combo item 2 with its value in Tag.
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = objList(i).value
                Next
            End If

            ' Preselection is driven by the displayed text in column 4 of the target row, not by a
            ' stored value.
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, _
                                          spdMain.ActiveSheet.Cells(PI_Row, 4).Text, _
                                          True, 0, 0)

        Catch ex As Exception
            ' The StackTrace is built inside this method, so frame 0 is this method. Its declaring
            ' type and name are added under the exception message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "運用設定", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#Region "一覧KeyDownイベント"
    ''' <summary>
    ''' Handles KeyDown for all six overlay editors and forwards each event unchanged. The Boolean
    ''' result of FncItiranKeyDown is not used here.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
                                        Handles cboItiranCombo.KeyDown, _
                                                txtItiranDate.KeyDown, _
                                                txtItiranNum.KeyDown, _
                                                txtItiranStr.KeyDown, _
                                                txtItiranMstCd.KeyDown, _
                                                txtItiranPass.KeyDown

        Call FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Tab is processed as a dialog key, so it is intercepted here. It is intercepted only when the
    ''' active control's name starts with the 9 characters "txtItiran" or "cboItiran".
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Dim iRtn As Boolean

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            ' Only a bare Tab matches. Shift+Tab carries the Shift modifier in keyData, so it goes
            ' to the base handling.
            If keyData = System.Windows.Forms.Keys.Tab Then
                ' Moves forward from spdMain in tab order (tab stops only, nested controls
                ' included, wrapping at the end). Tab therefore leaves the grid instead of
                ' stepping between cells. Returning True marks the key as consumed.
                Me.SelectNextControl(Me.spdMain, True, True, True, True)
                iRtn = True
            Else
                iRtn = MyBase.ProcessDialogKey(keyData)
            End If
        Else
            iRtn = MyBase.ProcessDialogKey(keyData)
        End If

        Return iRtn
    End Function

    '--------------------------------------------------------------------
    '　機能：一覧KeyDownイベント時移動処理を行う
    '　引数：sender：Sender情報　e：キーコード
    '--------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Stays empty unless an exception occurs. Exit Try paths leave through Finally without a
        ' message.
        Dim strErrMsg As String = ""
        ' Target cell handed to ShowEditor. It starts at 0,0 if nothing assigns it.
        Dim iMvRow As Integer
        Dim iMvCol As Integer

        Try

            Dim ctlActiveControl As Control = Me.ActiveControl
            ' While the editor's drop-down is open, the keys belong to the drop-down. Exiting here
            ' leaves e.Handled unchanged, so nothing moves.
            If CtlDef.GetCustomControlIsDroppedDown(ctlActiveControl) = True Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Each branch acts only on a key with no Ctrl, Alt or Shift. Modified keys
                    ' fall through with e.Handled left as it was, so the editor keeps them.
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        e.Handled = True
                        ' Every move calls HideEditor(True) on the current cell before ShowEditor
                        ' on the target, and both calls rely on m_curRow and m_curCol naming the
                        ' current cell.
                        HideEditor(True)
                        ' The target is whatever iMvRow and iMvCol hold after this call, computed
                        ' from the current cell.
                        SpdComm.SubSearchNextCell(spdMain.ActiveSheet, m_curRow, m_curCol, iMvRow, iMvCol)
                        ShowEditor(iMvRow, iMvCol)
                    End If

                Case Keys.Up
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' On row 0, Up is not handled, so the editor receives the key itself.
                        If m_curRow <> 0 Then
                            e.Handled = True
                            HideEditor(True)
                            Dim vbRwCnt As Integer = 1
                            ' Walks upward past hidden rows. Example: m_curRow=5 with rows 4 and 3
                            ' hidden and row 2 visible gives vbRwCnt 1, 2, then 3, so the target
                            ' is row 2. The walk stops at row 0 even if row 0 is hidden. From row
                            ' 1 the loop is skipped and row 0 is chosen without a visibility
                            ' check.
                            If m_curRow <> vbRwCnt Then
                                Do While spdMain.ActiveSheet.Rows(m_curRow - vbRwCnt).Visible = False
                                    vbRwCnt += 1
                                    If m_curRow = vbRwCnt Then
                                        Exit Do
                                    End If
                                Loop
                            End If
                            iMvRow = m_curRow - vbRwCnt
                            iMvCol = m_curCol
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

                Case Keys.Down
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' On the last row, Down is left to the editor.
                        If m_curRow <> spdMain.ActiveSheet.RowCount - 1 Then
                            e.Handled = True
                            HideEditor(True)
                            Dim vbRwCnt As Integer = 1
                            ' Mirrors the Up walk downward past hidden rows. Example: m_curRow=2,
                            ' 6 rows, row 3 hidden and row 4 visible gives a target of row 4. The
                            ' walk stops on the last row even if it is hidden, and from the
                            ' second-to-last row that row is chosen directly.
                            If spdMain.ActiveSheet.Rows.Count - 1 <> m_curRow + vbRwCnt Then
                                Do While spdMain.ActiveSheet.Rows(m_curRow + vbRwCnt).Visible = False
                                    vbRwCnt += 1
                                    If spdMain.ActiveSheet.Rows.Count - 1 = m_curRow + vbRwCnt Then
                                        Exit Do
                                    End If
                                Loop
                            End If
                            iMvRow = m_curRow + vbRwCnt
                            iMvCol = m_curCol
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

                Case Keys.Left
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol <> 0 Then
                            ' For text, date and number editors, Left leaves the cell only when
                            ' the caret is at position 0 with nothing selected. Otherwise Exit Try
                            ' leaves e.Handled False and the caret moves inside the text. The
                            ' combo and other editor types always move.
                            If TypeOf sender Is GcTextBox Then
                                Dim selarea As GcTextBox = DirectCast(sender, GcTextBox)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcDateTime Then
                                Dim selarea As GcDateTime = DirectCast(sender, GcDateTime)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcNumber Then
                                Dim selarea As GcNumber = DirectCast(sender, GcNumber)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iMvRow = m_curRow
                            iMvCol = m_curCol
                            ' Picks the nearest visible column to the left. If every column to the
                            ' left is hidden, iMvCol stays m_curCol and the same cell's editor is
                            ' shown again.
                            For sno As Integer = m_curCol - 1 To 0 Step -1
                                If spdMain.ActiveSheet.Columns(sno).Visible = True Then
                                    iMvCol = sno
                                    Exit For
                                End If
                            Next
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

                Case Keys.Right
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol <> spdMain.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf sender Is GcTextBox Then
                                Dim selarea As GcTextBox = DirectCast(sender, GcTextBox)
                                ' Right leaves the cell only when the caret sits after the last
                                ' character with no selection. For example, a caret at 3 in "abc"
                                ' moves, while a caret at 2 stays in the text.
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcDateTime Then
                                Dim selarea As GcDateTime = DirectCast(sender, GcDateTime)
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcNumber Then
                                Dim selarea As GcNumber = DirectCast(sender, GcNumber)
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iMvRow = m_curRow
                            iMvCol = m_curCol
                            ' Picks the nearest visible column to the right. If none is visible,
                            ' the current cell is shown again.
                            For sno As Integer = m_curCol + 1 To spdMain.ActiveSheet.Columns.Count - 1
                                If spdMain.ActiveSheet.Columns(sno).Visible = True Then
                                    iMvCol = sno
                                    Exit For
                                End If
                            Next
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

                Case Keys.Home
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' Home uses the same caret-at-start rule as Left.
                        If m_curCol <> 0 Then
                            If TypeOf sender Is GcTextBox Then
                                Dim selarea As GcTextBox = DirectCast(sender, GcTextBox)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcDateTime Then
                                Dim selarea As GcDateTime = DirectCast(sender, GcDateTime)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcNumber Then
                                Dim selarea As GcNumber = DirectCast(sender, GcNumber)
                                If Not (selarea.SelectionStart = 0 And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iMvRow = m_curRow
                            ' Jumps straight to column 0 without checking whether that column is
                            ' visible.
                            iMvCol = 0
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

                Case Keys.End
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' End uses the same caret-at-end rule as Right. The guard compares against
                        ' the sheet's last column.
                        If m_curCol <> spdMain.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf sender Is GcTextBox Then
                                Dim selarea As GcTextBox = DirectCast(sender, GcTextBox)
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcDateTime Then
                                Dim selarea As GcDateTime = DirectCast(sender, GcDateTime)
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GcNumber Then
                                Dim selarea As GcNumber = DirectCast(sender, GcNumber)
                                If Not (selarea.SelectionStart = selarea.Text.Length And selarea.SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            iMvRow = m_curRow
                            ' The target is the fixed column 6, whatever the current column and
                            ' regardless of visibility.
                            iMvCol = 6
                            ShowEditor(iMvRow, iMvCol)
                        End If
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "運用設定", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Tells the caller whether the key was consumed. It is False for unhandled keys, blocked
        ' moves and an open drop-down.
        Return e.Handled

    End Function
#End Region

    '--------------------------------------------------------------------
    '　機能：画面表示時の一覧表示処理を行う
    '　引数：なし
    '　戻値：処理結果
    '--------------------------------------------------------------------
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""
        ' -255 is returned if anything fails before the worker starts.
        Dim iRtn As Integer = -255

        Try

            '処理中アニメーション表示
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()

            '画面表示処理
            Me.bgWorkerHyoji.RunWorkerAsync()

            ' 0 means the background work was started, not that it finished.
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
            ' Undoes the busy state set at the top, so the form is usable again for the error
            ' message.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "運用設定", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

                ' After the message, a startup failure puts the form into the MyMode.InitErr mode.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

        Return iRtn

    End Function

End Class
