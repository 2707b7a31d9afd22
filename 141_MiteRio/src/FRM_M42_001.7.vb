Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.CtlDef
Imports MiteRio.Def
Imports MiteRio.FK01
Imports MiteRio.FK04

Imports GrapeCity.Win.Editors


Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' One handler serves the Enter event of every detail-panel input. It picks the help text by
    ''' testing the sender's identity, so a control added to the Handles list but not to the Select
    ''' Case falls through to Case Else and blanks the label.
    ''' </summary>
    Private Sub txtCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCd.Enter, txtNm1.Enter, txtNm2.Enter, cboKeisyoNm.Enter, txtRm.Enter, txtKm.Enter, radGaikoku_Yes.Enter, radGaikoku_No.Enter,
        txtTukaCd.Enter, txtPostNo.Enter, txtAdr1.Enter, txtAdr2.Enter, txtAdr3.Enter, txtAdr4.Enter, txtTelno.Enter, txtFaxno.Enter, txtMail.Enter, txtUrl.Enter, txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter, cboSiyoKbn.Enter,
        txtSirskKbn1.Enter, txtSirskKbn2.Enter, txtSirskKbn3.Enter, txtSirskKbn4.Enter, txtSirskKbn5.Enter,
        txtSirskBnrCd1.Enter, txtSirskBnrCd2.Enter, txtSirskBnrCd3.Enter, txtSirskBnrCd4.Enter, txtSirskBnrCd5.Enter, txtEigTntCd.Enter, cboSirskSyubetu.Enter, txtTikuCd.Enter, chkOyaFl.Enter, txtSihskCd.Enter,
        radSimeTuki.Enter, radSimeSyu.Enter, radSimeTudo.Enter, txtKaisyuCdTudo.Enter, txtKaisyuCd1.Enter, txtKaisyuCd2.Enter, txtKaisyuCd3.Enter,
        txtSousaiTokskCd.Enter, txtTegataSite.Enter, txtKozaCd.Enter, cboTesuuryoFl.Enter, txtBugyoTorisk.Enter, txtDaijinHjo.Enter, txtGotantou.Enter,
        cboTaxProcFl.Enter, cboTaxHsuFl.Enter, cboKngHsuFl.Enter, cboChuPrnFl.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter, cboSimeYmd1.Enter, cboSimeYmd2.Enter, cboSimeYmd3.Enter, txtYayoiHjo.Enter, cboGenkakeFl.Enter,
        chkFbFl.Enter, txtFbBankCd.Enter, txtFbBankNm.Enter, txtFbBankkn.Enter, txtFbSitenCd.Enter, txtFbSitenNm.Enter, txtFbSitenKn.Enter, txtFbKozaNo.Enter, cboFbKozaSyu.Enter, txtFbKozaKn.Enter, cboFbTakoFl.Enter, cboFbTesuryoFl.Enter, txtFbTesuryo.Enter, cboFbFuriHouFl.Enter

        ' Select Case True runs the first Case whose "sender Is" test holds. Several of the
        ' numbers passed to ShowSetumei are the same values SetItiranCboList and
        ' txtItiranMstCd_SansyoSelected use as spdMaster column indexes for the matching field
        ' (31, 44, 64, 66, 68, 70, 74, 86 and others).
        Select Case True
            Case sender Is txtCd
                Call ShowSetumei(0, 2)
            Case sender Is txtNm1
                Call ShowSetumei(0, 3)
                ' Sends the IME reading of whatever is typed into txtNm1 to txtKm as katakana.
                ' txtNm2 sets the same target below, so the name box that most recently took focus
                ' is the one that feeds txtKm.
                ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))
            Case sender Is txtNm2
                Call ShowSetumei(0, 4)
                ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))
            Case sender Is cboKeisyoNm
                Call ShowSetumei(0, 5)
            Case sender Is txtRm
                Call ShowSetumei(0, 6)
            Case sender Is txtKm
                Call ShowSetumei(0, 7)
            ' Both radio buttons of the pair share one help entry.
            Case sender Is radGaikoku_Yes, sender Is radGaikoku_No
                Call ShowSetumei(0, 9)
            Case sender Is txtTukaCd
                Call ShowSetumei(0, 10)
            Case sender Is txtPostNo
                Call ShowSetumei(0, 12)
            Case sender Is txtAdr1
                Call ShowSetumei(0, 13)
            Case sender Is txtAdr2
                Call ShowSetumei(0, 14)
            Case sender Is txtAdr3
                Call ShowSetumei(0, 15)
            Case sender Is txtAdr4
                Call ShowSetumei(0, 16)
            Case sender Is txtTelno
                Call ShowSetumei(0, 17)
            Case sender Is txtFaxno
                Call ShowSetumei(0, 18)
            Case sender Is txtMail
                Call ShowSetumei(0, 19)
            Case sender Is txtUrl
                Call ShowSetumei(0, 20)
            Case sender Is txtBikou
                Call ShowSetumei(0, 21)
            Case sender Is txtBikou2
                Call ShowSetumei(0, 22)
            Case sender Is txtBikou3
                Call ShowSetumei(0, 23)
            Case sender Is cboSiyoKbn
                Call ShowSetumei(0, 83)
            ' All five txtSirskKbn boxes share help entry 24 instead of having one entry each.
            Case sender Is txtSirskKbn1, sender Is txtSirskKbn2, sender Is txtSirskKbn3,
                 sender Is txtSirskKbn4, sender Is txtSirskKbn5
                Call ShowSetumei(0, 24)

            Case sender Is cboJigyou
                Call ShowSetumei(0, 30)

            Case sender Is txtSirskBnrCd1
                Call ShowSetumei(0, 31)
            Case sender Is txtSirskBnrCd2
                Call ShowSetumei(0, 33)
            Case sender Is txtSirskBnrCd3
                Call ShowSetumei(0, 35)
            Case sender Is txtSirskBnrCd4
                Call ShowSetumei(0, 37)
            Case sender Is txtSirskBnrCd5
                Call ShowSetumei(0, 39)
            Case sender Is txtEigTntCd
                Call ShowSetumei(0, 41)

            Case sender Is cboSirskSyubetu
                Call ShowSetumei(0, 44)

            Case sender Is txtTikuCd
                Call ShowSetumei(0, 45)
            Case sender Is chkOyaFl
                ' This field and the closing-type and settlement fields below get fixed text set
                ' directly here rather than through ShowSetumei.
                lblSetumei.Text = "【支払先として使用】この仕入先を支払先としても使用する場合はチェックをONにしてください。別の仕入先を支払先にする場合はその仕入先コードを右に指定して下さい。"

            Case sender Is txtSihskCd
                Call ShowSetumei(0, 49)

            Case sender Is radSimeTuki, sender Is radSimeSyu, sender Is radSimeTudo
                lblSetumei.Text = "【締切形式】締切形式を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            ' The closing-day text depends on which closing-type radio is checked. When
            ' radSimeTudo is checked, neither branch runs and the label keeps whatever text it
            ' already had.
            Case sender Is cboSimeYmd1, sender Is cboSimeYmd2, sender Is cboSimeYmd3
                If radSimeTuki.Checked = True Then
                    lblSetumei.Text = "【締日】リストから選択してください。末日は99です。締日１は必須入力です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
                ElseIf radSimeSyu.Checked = True Then
                    lblSetumei.Text = "【締日】リストから選択してください。91=月曜、92=火曜、93=水曜、94=木曜、95=金曜、96=土曜、97=日曜です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
                End If

            Case sender Is txtKaisyuCdTudo
                ' Appends the m_Rm of the code box being entered, so the message also shows the
                ' value currently selected in that box.
                lblSetumei.Text = "【決済方法方法】決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。[現在の設定]" + CType(sender, Ctl_GcCdBox).m_Rm

            Case sender Is txtKaisyuCd1, sender Is txtKaisyuCd2, sender Is txtKaisyuCd3
                lblSetumei.Text = "【決済方法】締めに対応する決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。。[現在の設定]" + CType(sender, Ctl_GcCdBox).m_Rm

            Case sender Is cboTaxProcFl
                Call ShowSetumei(0, 64)
            Case sender Is cboTaxHsuFl
                Call ShowSetumei(0, 66)
            Case sender Is cboKngHsuFl
                Call ShowSetumei(0, 68)
            Case sender Is cboTkaSyurui
                Call ShowSetumei(0, 70)
            Case sender Is txtTkaKakeRate
                Call ShowSetumei(0, 71)

            Case sender Is txtGotantou
                Call ShowSetumei(0, 72)

            Case sender Is cboTesuuryoFl
                Call ShowSetumei(0, 74)
            Case sender Is txtTegataSite
                Call ShowSetumei(0, 75)
            Case sender Is txtKozaCd
                Call ShowSetumei(0, 76)
            Case sender Is txtSousaiTokskCd
                Call ShowSetumei(0, 78)
            Case sender Is txtYayoiHjo
                Call ShowSetumei(0, 80)
            Case sender Is txtBugyoTorisk
                Call ShowSetumei(0, 81)
            Case sender Is txtDaijinHjo
                Call ShowSetumei(0, 82)

            Case sender Is chkFbFl
                Call ShowSetumei(0, 86)
            Case sender Is txtFbBankCd
                Call ShowSetumei(0, 87)
            Case sender Is txtFbBankNm
                Call ShowSetumei(0, 88)
            Case sender Is txtFbBankkn
                Call ShowSetumei(0, 89)
            Case sender Is txtFbSitenCd
                Call ShowSetumei(0, 90)
            Case sender Is txtFbSitenNm
                Call ShowSetumei(0, 91)
            Case sender Is txtFbSitenKn
                Call ShowSetumei(0, 92)
            Case sender Is txtFbKozaNo
                Call ShowSetumei(0, 93)
            Case sender Is cboFbKozaSyu
                Call ShowSetumei(0, 95)
            Case sender Is txtFbKozaKn
                Call ShowSetumei(0, 96)
            Case sender Is cboFbTakoFl
                Call ShowSetumei(0, 98)

            Case sender Is cboFbTesuryoFl
                Call ShowSetumei(0, 100)

            Case sender Is txtFbTesuryo
                Call ShowSetumei(0, 101)

            Case sender Is cboFbFuriHouFl
                Call ShowSetumei(0, 103)
            ' Any other sender clears the label, so stale help text never stays on screen after
            ' focus moves to an unlisted control.
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Help text for the function keys and the list-filter controls. Unlike txtCd_Enter, this
    ''' handler matches on the control's Name string, so renaming a control in the designer sends it
    ''' silently to Case Else.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter,
        txtJoken.Enter, btnHyoji.Enter, cboItiranJigyou.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter

        ' CType to Control assumes every sender in the Handles list is a Control.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""

            Case "btnF8"
                ' Builds the message from btnF8's current caption, so the help follows whichever
                ' display mode the button is labelled with at the moment of entry.
                lblSetumei.Text = "【" + btnF8.Text + "】表示方法を" + btnF8.Text + "に変更します"
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の仕入先を削除します"
            Case "btnF10"
                lblSetumei.Text = "【印刷、出力】仕入先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11"
                lblSetumei.Text = "【複写】現在選択中の仕入先を新規仕入先に複写します"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"

            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"

            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the shared combo editor cboItiranCombo for the spdMaster cell at (PI_Row, PI_Col).
    ''' It fills the combo with the choices for that column and preselects the entry matching the
    ''' grid's current value.
    ''' </summary>
    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)

        Dim Rtn As String = ""
        Dim lp As Integer

        Dim listItem As List(Of MstDef.gtypValList) = Nothing

        Try

            ' Stores the cell being edited. FncItiranKeyDown and txtItiranMstCd_SansyoSelected
            ' read these fields afterwards, so this must run before the editor is shown.
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' The combo is reused for every list column, so the previous column's items are
            ' removed first.
            cboItiranCombo.Items.Clear()

            ' Columns with a master list set listItem and are filled in one loop after the Select.
            ' Columns 30 and 51 add their items directly, and any column not listed leaves the
            ' combo empty.
            Select Case m_curCol
                Case 9
                    listItem = m_listGaikokuFl
                Case 30
                    ' Column 30 copies the text and Tag of every entry already loaded in the
                    ' detail panel's cboJigyou, keeping the grid's choices identical to the
                    ' panel's.
                    For lp = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(lp).Text, cboJigyou.Items(lp).Tag)
                    Next

                Case 74
                    listItem = m_listTesuuryoFl

                Case 44
                    listItem = m_listSirskSyubetu

                ' Column 51 offers two items: the active cell's own text with value "0", and a
                ' second fixed item with value "1".
                Case 51
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 64
                    listItem = m_listTaxProcFl
                Case 66
                    listItem = m_listTaxHsuFl
                Case 68
                    listItem = m_listKngHsuFL
                Case 70
                    listItem = m_listTkaSyurui

                Case 48
                    listItem = m_listSihSiyoKbn

                Case 84
                    listItem = m_listSiyoKbn

                Case 86
                    listItem = m_listFbFl
                Case 95
                    listItem = m_listFbKozaSyu

                Case 98
                    listItem = m_listFbTakoFl
                Case 100
                    listItem = m_listFbTesuryoFl
                Case 103
                    listItem = m_listFbFuriHouFl

            End Select
            ' listItem stays Nothing for columns 30, 51 and unlisted columns, which skips this
            ' loop.
            If Not listItem Is Nothing Then
                For lp = 0 To listItem.Count - 1
                    cboItiranCombo.AddList(listItem(lp).nm, listItem(lp).value)
                Next
            End If

            ' The value used for preselection comes from the cell one column to the left of the
            ' edited one. For example, editing column 44 passes the text of column 44 - 1 = 43 to
            ' FK04_GetComboSelectIndex together with the combo.
            Call FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' A StackTrace made inside the handler has the current method as frame 0, so the
            ' message names this method and its class after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Rtn = ex.Message + vbCrLf + vbCrLf +
            sf.GetMethod().ReflectedType.ToString + vbCrLf +
            sf.GetMethod().Name

        Finally
            ' Errors are shown as a warning box in Finally and not rethrown, so the caller
            ' continues as if the combo was prepared.
            If Rtn <> "" Then
                MessageBox.Show(Rtn, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Routes KeyDown of every in-grid editor, plus txtItiranNum's KeyDownArrow, to
    ''' FncItiranKeyDown, so all editor types share one navigation logic.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow,
        txtItiranDate.KeyDown, txtItiranCd.KeyDown, cboItiranCombo.KeyDown, txtItiranStr.KeyDown, txtItiranMstCd.KeyDown, cboItiranKeisyoNm.KeyDown,
        txtItiranYayoiHjo.KeyDown, txtItiranBugyoTorisk.KeyDown, txtItiranDaijinHjo.KeyDown

        Call FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>Preview a keystroke. </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' The first nine characters of the focused control's name decide whether it counts as a
        ' grid editor. Only controls named with the txtItiran or cboItiran prefix get the special
        ' Tab handling.
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Or
            Mid(ActiveControl.Name, 1, 9) = "cboItiran" Then

            ' Tab moves forward in tab order starting from spdMaster, looking into nested controls
            ' and wrapping around. Returning True marks the key as consumed so the default dialog
            ' handling does not also move focus.
            If keyData = Keys.Tab Then
                'タブキーの場合スプレッドシート上に移動
                MyBase.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Moves the in-grid editor from the cell recorded in m_curRow/m_curCol in response to Enter,
    ''' arrows, Home and End. It returns e.Handled, which is True when a move was made.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean


        Dim Rtn As String = ""
        Dim Row As Integer
        Dim Col As Integer


        Try
            ' While the editor's dropdown is open, keys are left to the dropdown so arrows move
            ' within the list instead of across cells.
            If GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            With Me
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Every case acts only on the bare key. Any Ctrl, Alt or Shift combination
                        ' is left unhandled so the editor's own behaviour applies.
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            e.Handled = True
                            HideEditor(True)
                            ' SubSearchNextCell computes the cell after (m_curRow, m_curCol) into
                            ' Row and Col by reference, and the editor is reopened there.
                            Call SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, Row, Col)
                            ShowEditor(Row, Col)
                        End If
                    Case Keys.Up
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            ' At the first row, Up does nothing and the key is not marked handled.
                            If m_curRow = 0 Then
                                Exit Try
                            End If
                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow - 1
                            Col = m_curCol
                            .ShowEditor(Row, Col)

                        End If
                    Case Keys.Down
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            ' At the last row, Down likewise stops without handling the key.
                            If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                                Exit Try
                            End If
                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow + 1
                            Col = m_curCol
                            ShowEditor(Row, Col)
                        End If
                    Case Keys.Left
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            If m_curCol = 0 Then
                                Exit Try
                            ElseIf TypeOf (sender) Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf (sender) Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If
                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow
                            Col = m_curCol
                            ' Scans leftwards for the nearest visible column. For example, from
                            ' column 10 with column 9 hidden and column 8 visible, Col becomes 8.
                            ' If no visible column exists to the left, Col keeps m_curCol and the
                            ' editor reopens on the same cell.
                            For ibusu As Integer = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(ibusu).Visible = True Then
                                    Col = ibusu
                                    Exit For
                                End If
                            Next
                            ShowEditor(Row, Col)
                        End If
                    Case Keys.Right
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                                Exit Try
                            ElseIf TypeOf (sender) Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    ' Right leaves the cell only when the caret sits after the
                                    ' last character with nothing selected. With text "ABC" that
                                    ' means SelectionStart = 3.
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf (sender) Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow
                            Col = m_curCol
                            ' Mirrors the Left scan, taking the first visible column to the right.
                            ' If none is found, the editor stays on the current column.
                            For ibusu As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                If spdMaster.ActiveSheet.Columns(ibusu).Visible = True Then
                                    Col = ibusu
                                    Exit For
                                End If
                            Next
                            ShowEditor(Row, Col)
                        End If
                    Case Keys.Home
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            If m_curCol = 0 Then
                                Exit Try
                            ElseIf TypeOf (sender) Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf (sender) Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow
                            ' Home jumps to column 1, not 0, and this column is used without
                            ' checking whether it is visible.
                            Col = 1
                            ShowEditor(Row, Col)
                        End If
                    Case Keys.End
                        If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                            If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                                Exit Try
                            ElseIf TypeOf (sender) Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf (sender) Is GcNumber Then
                                With CType(sender, GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                        ' OK
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor(True)
                            Row = m_curRow
                            ' End jumps to the fixed column 108 rather than the last column or the
                            ' last visible one.
                            Col = 108
                            ShowEditor(Row, Col)
                        End If
                End Select

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Rtn = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString + vbCrLf +
                sf.GetMethod().Name

        Finally
            If Rtn <> "" Then
                MessageBox.Show(Rtn, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Callers get True only when one of the cases above set e.Handled. Early exits through
        ' Exit Try return whatever Handled value the event already carried.
        Return e.Handled

    End Function

    ''' <summary>
    ''' After a record is picked through txtItiranMstCd's lookup, this handler writes that record's
    ''' name into the display cell beside the code column being edited, which is always column
    ''' m_curCol + 1.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet

            ' Most code columns take m_Rm, but column 76 fills column 77 with m_Nm1. Columns not
            ' listed here write nothing.
            Select Case m_curCol
                Case 45
                    .Cells(m_curRow, 46).Text = txtItiranMstCd.m_Rm
                Case 31
                    .Cells(m_curRow, 32).Text = txtItiranMstCd.m_Rm
                Case 33
                    .Cells(m_curRow, 34).Text = txtItiranMstCd.m_Rm
                Case 35
                    .Cells(m_curRow, 36).Text = txtItiranMstCd.m_Rm
                Case 37
                    .Cells(m_curRow, 38).Text = txtItiranMstCd.m_Rm
                Case 39
                    .Cells(m_curRow, 40).Text = txtItiranMstCd.m_Rm
                Case 41
                    .Cells(m_curRow, 42).Text = txtItiranMstCd.m_Rm

                Case 76
                    .Cells(m_curRow, 77).Text = txtItiranMstCd.m_Nm1

                Case 78
                    .Cells(m_curRow, 79).Text = txtItiranMstCd.m_Rm

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Starts reloading the supplier list into spdMaster. It returns 0 once the background load has
    ''' been started and -255 when the user cancels or an error occurs.
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim Rtn As String = ""
        ' Assigning the function name sets the default result, so any Exit Try before the end
        ' returns -255.
        FncShowItiran = -255

        Try
            ' An enabled btnF5 is treated as unsaved input. Answering No keeps the current data
            ' and reopens the editor on the active cell.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            Call FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            HideEditor(True)

            lblSetumei.Text = ""

            ' Disabling the form and starting the progress animation blocks further input during
            ' the load. This method does not re-enable the form on the success path.
            Enabled = False
            Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'クリア
            spdMaster.ActiveSheet.RowCount = 0
            lblCurrentName.Text = ""

            ' Row count is set to zero and the current name is cleared before the worker starts,
            ' so the grid is empty until the background load fills it. RunWorkerAsync throws if
            ' the worker is already busy, which lands in the Catch below.
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Rtn = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString + vbCrLf +
                sf.GetMethod().Name

            ' On failure, the form, cursor and animation are restored here because the worker
            ' never started.
            Enabled = True
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If Rtn <> "" Then
                MessageBox.Show(Rtn, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' After showing the error, the screen is switched to the InitErr mode.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

End Class
