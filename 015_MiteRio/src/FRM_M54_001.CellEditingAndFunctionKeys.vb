' Handles editing of a grid of per-customer product prices through one floating editor control,
' plus this screen's help text and function keys. CellUpdateFromEditor copies the editor's text
' into the cell at m_curRow/m_curCol, marks the row as changed, and for some columns fills in
' product details, derives the tax-included price or appends a blank row. The editors' key
' handlers send Enter, arrow, Home and End keys to FncItiranKeyDown. That method closes the editor
' with HideEditor and reopens it at the target cell with ShowEditor, so m_curRow and m_curCol act
' as the shared cursor. Enter handlers put help text for the focused control or column in
' lblSetumei. F5 validates and then hands saving to a background worker, and F6 asks for
' confirmation before returning the screen to its initial mode.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M54_001
    Inherits FRM_COM01_001

#Region "↓↓↓ 宣言セクション ↓↓↓ "

#Region "クラス定数宣言"

#End Region

#Region "クラス変数宣言"
#End Region


#End Region

#Region "↓↓↓ セル／エディタ操作処理群 ↓↓↓ "

    ''' <summary>
    ''' Does nothing when no editor is current (m_curEditor is Nothing). Errors are collected in
    ''' strErrMsg and shown once in the Finally block, including messages that GetZeirit returns
    ''' through its ByRef argument.
    ''' </summary>
    Private Sub CellUpdateFromEditor()

        Dim strErrMsg As String = ""

        Try
            If (m_curEditor Is Nothing) Then Exit Sub

            ' Moving focus to txtDummy and back makes the editor raise its leave and validation
            ' events, so its Text holds the committed value before it is compared below.
            Me.ActiveControl = Me.txtDummy

            Me.ActiveControl = m_curEditor

            Dim SV As SheetView = spdMeisai.ActiveSheet

            ' Only the product-code editor runs CdCheck on its current text before the value is
            ' copied into the cell.
            If (m_curEditor.Name = "txtItiranMstCd") Then
                txtItiranMstCd.CdCheck()
            End If

            Dim bolRowChanged As Boolean = False  '行に何かしら変更があった？
            ' Number editors are compared after commas are stripped from the cell text, because
            ' the cell may show thousands separators. For example, a cell showing "1,200" and an
            ' editor holding "1200" count as unchanged, so nothing is written.
            If TypeOf m_curEditor Is GcNumber Then
                If Replace(Trim(SV.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                    bolRowChanged = True
                    SV.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If
            Else
                ' Other editors compare trimmed strings. For example, a cell "ABC " and an editor
                ' "ABC" are equal and leave the row unchanged.
                If Trim(SV.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    bolRowChanged = True
                    SV.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If
            End If

            ' The change flag and row-header colour are set only when the text actually differed,
            ' so reopening and closing an editor without edits leaves the row unmarked.
            If bolRowChanged Then
                '行背景色設定
                SV.Cells(m_curRow, enmCol.HenkoFlg _
                            ).Value = 1
                SV.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                Select Case m_curCol
                    ' Product details are looked up from the editor's own Text, not from the cell.
                    ' When the edit was on the last row, one blank row is appended so there is
                    ' always an empty line for the next product.
                    Case enmCol.HinCd
                        Call SetHinInfo(txtItiranMstCd.Text, m_curRow)

                        If m_curRow = (SV.RowCount - 1) Then
                            Call SpdAddRow()
                        End If

                    ' The tax rate comes from the row's KazeiUriCd and today's date. If GetZeirit
                    ' returns non-zero, the method leaves early and the tax-included cell keeps
                    ' its old value.
                    Case enmCol.UriTnkNuki   ' 単価(税抜)
                        ' 単価から売上単価(税込)を計算する
                        Dim decZeiNukiTnk As Decimal = CDec(SV.Cells(m_curRow, enmCol.UriTnkNuki).Value)
                        Dim intZeiritsu As Integer

                        ' InvariantInfo keeps the date string in Gregorian digits whatever the
                        ' current culture's calendar is.
                        If MDL_M54_Main.m_clsKazei.GetZeirit(SV.Cells(m_curRow, enmCol.KazeiUriCd).Text, Now.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo), intZeiritsu, strErrMsg) <> 0 Then
                            Exit Sub
                        End If

                        ' For example, a tax-exclusive price of 1000 at a rate of 10 gives 1000 *
                        ' 110 / 100 = 1100, which is then rounded by FK01_RoundDecimal using the
                        ' display digit count and m_tokKNG_HSU_FL.
                        Dim decZeiKomiTnk As Decimal = FK01.FK01_RoundDecimal(decZeiNukiTnk * (100 + intZeiritsu) / 100, FK01.gKetaTANKA_SYOSU_DISP, MDL_M54_Main.m_clsTokTnk.m_tokKNG_HSU_FL)

                        SV.Cells(m_curRow, enmCol.UriTnkKomi).Value = decZeiKomiTnk
                End Select

            End If

            ' Leaving here still runs the Finally block, but strErrMsg is empty on this path, so
            ' no message appears.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Marks a row as changed, then sets its editability from its delete checkbox. Here HenkoFlg
    ''' receives the string "1", while CellUpdateFromEditor stores the integer 1.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strErrMsg As String = ""
        Try
            With spdMeisai.ActiveSheet

                .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow
                .Cells(PI_Row, enmCol.HenkoFlg).Value = CStr(1)

                ' A checked delete box makes columns 2 through the last one uneditable and
                ' skipped, and paints them in the deleted-row colour. Otherwise SetSpdCellLock
                ' reapplies the normal lock rules for this row, and its error text is shown by the
                ' Finally block.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) = True Then
                    Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    '行のセルロック
                    If SetSpdCellLock(PI_Row, PI_Row, strErrMsg) < 0 Then
                        Exit Sub
                    End If
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends one styled row at the bottom of the sheet. It returns 0 on success and -255 when
    ''' SetSpdCellLock fails or an exception occurs.
    ''' </summary>
    Private Function SpdAddRow() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            With spdMeisai.ActiveSheet

                ' Adding at index RowCount places the new row after every existing row, so
                ' RowCount - 1 is always the new row's index.
                .AddRows(.RowCount, 1)
                Dim intLastRow As Integer = .RowCount - 1
                .Cells(intLastRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' Styles go from broadest to narrowest: text for columns 2 to the last, then rate
                ' for column 8, then price for columns 9 to 14. Each later assignment overrides
                ' the earlier one for its columns, so reordering these lines changes the cell
                ' types.
                .Cells(intLastRow, 2, intLastRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intLastRow, 8, intLastRow, 8).StyleName = C_STYLENAME_RATE
                .Cells(intLastRow, 9, intLastRow, 14).StyleName = C_STYLENAME_TANKA
                ' For any currency other than JPY, column 11 gets the foreign-price style.
                ' SetGaiTankaStyle is called only when the new row is row 0, that is, when the
                ' sheet was empty.
                If m_typTuka.TUKA_CD <> "JPY" Then
                    If intLastRow = 0 Then SetGaiTankaStyle()
                    .Cells(intLastRow, 11, intLastRow, 11).StyleName = C_STYLENAME_GAI_TANKA
                End If
                .Cells(intLastRow, enmCol.HuriTnkKomi).Border = New LineBorder(Color.Black, 1, True, False, False, False)
                .Cells(intLastRow, enmCol.UriTnkKomi).Border = New LineBorder(Color.Black, 1, False, False, True, False)
                ' Numeric columns 8 to 14 start at 0, so later reads such as CDec on the
                ' tax-exclusive price see a number rather than an empty cell.
                .Cells(intLastRow, 8, intLastRow, 14).Value = 0
                .Cells(intLastRow, enmCol.Cnter).Value = -1

                ' Exit Try skips setting the result, so a lock failure returns -255.
                If SetSpdCellLock(intLastRow, intLastRow, strErrMsg) < 0 Then Exit Try

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

#End Region

#Region "↓↓↓ 画面操作で呼ばれるイベント ↓↓↓ "

    ''' <summary>
    ''' Chooses help text from the column alone. For the standard and adopted price columns, the
    ''' wording depends on m_useKakeRate. The adopted-price captions take their title from
    ''' lblTkaSyurui, and the HinNm2 caption comes from FK01.gstrKIKAKU_TITLE.
    ''' </summary>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)

        Select Case PI_Col
            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.HinCd
                lblSetumei.Text = "【商品ｺｰﾄﾞ】得意先別単価を設定する商品コードを指定してください"
            Case enmCol.HinRm
                lblSetumei.Text = "【商品略名】商品の略名です"
            Case enmCol.HinNm2
                lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】商品の" & FK01.gstrKIKAKU_TITLE & "です"
            Case enmCol.HinBnrNm
                lblSetumei.Text = "【分類名】商品の分類名です"
            Case enmCol.TaniNm
                lblSetumei.Text = "【単位】商品の単位です"
            Case enmCol.KazeiUriRm
                lblSetumei.Text = "【課税区分】商品の課税区分です"
            Case enmCol.KakeRate
                lblSetumei.Text = "【掛率（％）】得意先別商品掛率です。掛率が入力されている場合、得意先別商品単価よりも優先されます。"

            Case enmCol.HuriTnkNuki
                If m_useKakeRate Then
                    lblSetumei.Text = "【標準売上単価(税抜)】商品の標準売上単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【標準売上単価(税抜)】商品の標準売上単価(税抜)です"
                End If
            Case enmCol.HuriTnkKomi
                If m_useKakeRate Then
                    lblSetumei.Text = "【標準売上単価(税込)】商品の標準売上単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【標準売上単価(税込)】商品の標準売上単価(税込)です"
                End If
            Case enmCol.HanbTnkNuki
                If m_useKakeRate Then
                    lblSetumei.Text = "【" & Me.lblTkaSyurui.Text & "(税抜)】この得意先が採用している単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【" & Me.lblTkaSyurui.Text & "(税抜)】この得意先が採用している単価(税抜)です"
                End If
            Case enmCol.HanbTnkKomi
                If m_useKakeRate Then
                    lblSetumei.Text = "【" & Me.lblTkaSyurui.Text & "(税込)】この得意先が採用している単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【" & Me.lblTkaSyurui.Text & "(税込)】この得意先が採用している単価(税込)です"
                End If
            Case enmCol.UriTnkNuki
                lblSetumei.Text = "【単価(税抜)】この得意先の税抜き商品単価です"
            Case enmCol.UriTnkKomi
                lblSetumei.Text = "【単価(税込)】この得意先の税込み商品単価です"

            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub


    ''' <summary>
    ''' Dispatches on each control's Name string, so renaming a control in the designer silently
    ''' sends it to the Else branch, which clears the label.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtTokskCd.Enter, cboSortOrder.Enter, cboTnkFl.Enter, chkAllHin.Enter _
                                                                                                   , chkUseKakeRate.Enter _
                                                                                                   , btnKakutei.Enter
        Select Case DirectCast(sender, Windows.Forms.Control).Name
            Case "txtTokskCd"
                lblSetumei.Text = "【得意先】得意先別商品単価を設定する得意先を指定してください"
            Case "cboTnkFl"
                lblSetumei.Text = "【単価区分】単価を設定する単価区分を選択してください"
            Case "cboSortOrder"
                lblSetumei.Text = "【表示順】商品を表示する順序を選択してください"
            Case "chkAllHin"
                lblSetumei.Text = "【全商品を表示する】チェックをONにすると得意先別単価が登録されていない商品も表示します。商品数によっては表示まで時間がかかります"
            Case "chkUseKakeRate"
                lblSetumei.Text = "【得意先単価掛率で表示する】得意先マスタに掛率が設定されている場合は掛率を掛けた金額で表示します"
            Case "btnKakutei"
                lblSetumei.Text = "【単価入力へ進む】クリックすると商品を表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' F7, F8, F9 and F11 show no help text, and the F7 to F9 overrides below have empty bodies.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter _
                                                                    , btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter

        Select Case DirectCast(sender, Windows.Forms.Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して得意先指定に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub


    ''' <summary>
    ''' One handler serves every inline editor, including txtItiranNum's KeyDownArrow event.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranNum.KeyDown _
                                                                               , txtItiranNum.KeyDownArrow, txtItiranStr.KeyDown, txtItiranRate.KeyDown

        Dim strErrMsg As String = ""
        Try
            ' On Enter in the product-code editor, a code that is blank after CdCheck opens the
            ' lookup with a synthetic F4 key and marks the key handled. The method then returns
            ' early, so the cursor does not move.
            If (Me.ActiveControl.Name = "txtItiranMstCd" And e.KeyCode = Keys.Enter) Then
                txtItiranMstCd.CdCheck()
                If txtItiranMstCd.Text = "" Then
                    e.Handled = True
                    txtItiranMstCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                    Exit Sub
                End If
            End If
            '-------------------------------
            ' キー入力に応じた戻り処理★
            '-------------------------------
            FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' While an inline grid editor has focus (its name starts with "txtItiran" or "cboItiran"), Tab
    ''' skips straight to the next tab stop after spdMeisai, wrapping if needed, and returning True
    ''' consumes the key. Mid on a name shorter than 9 characters returns the whole name, so short
    ''' names just fail the test.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran") _
            Or (Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then
            If (keyData = Keys.Tab) Then
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Moves the editor between cells for unmodified Enter, arrow, Home and End keys. Keys with
    ''' Ctrl, Alt or Shift, and any key while the editor's dropdown is open, are left to the
    ''' control. Each move closes the editor with HideEditor(True) before ShowEditor reopens it at
    ''' the target cell.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean

        Dim strErrMsg As String = ""

        Dim row As Integer
        Dim col As Integer

        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                e.Handled = True
                                Call HideEditor(True)
                                ' SubSearchNextCell works out the cell after the current one and
                                ' returns it through row and col.
                                Call SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, row, col)
                                Call ShowEditor(row, col)
                            End If
                        End If
                    End If

                Case Keys.Up

                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                ' On the top row, Up does not wrap and the key stays unhandled.
                                If m_curRow = 0 Then Exit Try

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow - 1
                                col = m_curCol
                                Call ShowEditor(row, col)

                            End If
                        End If
                    End If
                Case Keys.Down

                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                ' On the bottom row, Down does not wrap and the key stays
                                ' unhandled.
                                If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then Exit Try

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow + 1
                                col = m_curCol
                                Call ShowEditor(row, col)

                            End If
                        End If
                    End If

                Case Keys.Left
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                If m_curCol = 0 Then Exit Try

                                ' Left leaves the cell only when the caret is at position 0 with
                                ' nothing selected. Otherwise the key moves the caret inside the
                                ' text. Editors that are neither GcTextBox nor GcNumber always
                                ' leave.
                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow
                                col = m_curCol
                                ' Scans left for the nearest visible column. For example, from
                                ' column 5 with column 4 hidden it lands on column 3. If no
                                ' visible column is found, col stays m_curCol and the same cell
                                ' reopens.
                                For i As Integer = m_curCol - 1 To 0 Step -1
                                    If spdMeisai.ActiveSheet.Columns(i).Visible = True Then
                                        col = i
                                        Exit For
                                    End If
                                Next
                                Call ShowEditor(row, col)

                            End If
                        End If
                    End If

                Case Keys.Right
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try

                                ' Right leaves the cell only when the caret sits after the last
                                ' character with no selection.
                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow
                                col = m_curCol
                                ' Scans right for the nearest visible column. If none exists, the
                                ' editor reopens in the same cell.
                                For i As Integer = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                                    If spdMeisai.ActiveSheet.Columns(i).Visible = True Then
                                        col = i
                                        Exit For
                                    End If
                                Next
                                Call ShowEditor(row, col)

                            End If
                        End If
                    End If

                Case Keys.Home
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                ' Home checks only for column 0 but always jumps to column 1,
                                ' without checking whether that column is visible.
                                If m_curCol = 0 Then Exit Try

                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow
                                col = 1
                                Call ShowEditor(row, col)

                            End If
                        End If
                    End If

                Case Keys.End
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then

                                ' End checks the caret the same way as Right, then jumps to the
                                ' last column whatever its visibility.
                                If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try

                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            'OK
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Call HideEditor(True)
                                row = m_curRow
                                col = spdMeisai.ActiveSheet.ColumnCount - 1
                                Call ShowEditor(row, col)


                            End If
                        End If
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns True only when a navigation branch marked the key handled, so callers can tell
        ' whether the editor moved.
        Return e.Handled

    End Function

    ''' <summary>
    ''' Acts only in the product-code column. It copies the lookup's abbreviated name into HinRm and
    ''' then fills the remaining product details for the current row.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        With spdMeisai.ActiveSheet

            Select Case m_curCol
                Case enmCol.HinCd
                    .Cells(m_curRow, enmCol.HinRm).Text = txtItiranMstCd.m_Rm
                    Call SetHinInfo(txtItiranMstCd.Text, m_curRow)
                Case Else
            End Select

        End With
    End Sub

#End Region

#Region "↓↓↓ 画面初期化／表示設定 ↓↓↓ "

    ''' <summary>
    ''' Reports failure through PO_ErrMsg instead of a message box, so the caller decides how to
    ''' show it.
    ''' </summary>
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            PO_ErrMsg = ""


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Sub

#End Region

#Region "↓↓↓ 業務画面処理メソッド実装 ↓↓↓ "

#Region "登録処理"

    ''' <summary>
    ''' 登録処理
    ''' </summary>
    ''' <remarks>F5キーによる登録に対する処理を記載</remarks>
    Protected Overrides Sub SubF5Syori()
        ' bolBgWorkStart records whether the save worker was started. The Finally block re-enables
        ' the form, cursor and progress display only when it was not started.
        Dim strErrMsg As String = ""

        Dim bolBgWorkStart As Boolean = False

        Try

            ' The inline editor is closed before the form is disabled and the input is validated.
            Call HideEditor(True)
            lblSetumei.Text = ""

            '画面の全てのコントロールを使用不能にする
            Me.Enabled = False
            Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' When validation returns a negative value, the method leaves here and the Finally
            ' block restores the form because no worker was started.
            If FncErrCheck_Kousin() < 0 Then
                Exit Sub
            End If

            bolBgWorkStart = True
            ' RunWorkerAsync returns at once, so the form stays disabled with the wait cursor and
            ' progress display while the worker runs.
            bgWorkerKousin.RunWorkerAsync()


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bolBgWorkStart = False Then
                '画面上のコントロールを使用可能にする
                Me.Enabled = True
                Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' 取消処理
    ''' </summary>
    ''' <remarks>F6キーによる取消に対する処理を記載</remarks>
    Protected Overrides Sub SubF6Syori()

        ' Asks before discarding the grid. Choosing No puts the editor back where it was, and
        ' choosing Yes unlocks the customer code and switches to initial mode.
        Dim strErrMsg As String = ""

        Try
            Call HideEditor(True)

            If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先別商品単価登録",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                ' A negative m_curRow means no cell was active, so the editor opens at row 0,
                ' column 2 instead.
                If m_curRow < 0 Then
                    ShowEditor(0, 2)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If

            txtTokskCd.ReadOnly = False

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 検索処理
    ''' </summary>
    ''' <remarks>F7キーによる検索に対する処理を記載</remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub
    ''' <summary>
    ''' 追加処理
    ''' </summary>
    ''' <remarks>F8キーによる追加に対する処理を記載</remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' 修正処理
    ''' </summary>
    ''' <remarks>F9キーによる修正に対する処理を記載</remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

#End Region

End Class
