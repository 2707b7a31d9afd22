' These are the header event handlers of InventoryEntryForm: the slip number, processing-type
' combo, the Syu, Nyu and Ido Souko code fields, three date fields, the Tan code and the Teki
' code. Most code fields follow one pattern. In KeyDown, Space or F4 opens a lookup and fills the
' field, and Enter confirms the entry and moves focus on. In Validating, typed text is turned into
' its matching name or the field is cleared. The Modified flag gates every Validating handler, so
' each programmatic fill resets it to False to stop the lookup from running again. m_Mode decides
' which handlers act. A select mode leads to BeginEditDetailMode, and AddSelectWarehouse leads to
' BeginAddDetailMode. Results are kept in m_Target, m_SyuSouko, m_NyuSouko and m_Tanto.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports MiteRio.Com09
Imports MiteRio.CtlDef
Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.FK03Nsk
Imports MiteRio.StockMovementSlips

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "イベント"

    ''' <summary>
    ''' Delete or Backspace resets the Hinsyu combo to its first item instead of editing text, but
    ''' only when the control is enabled and writable.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown

        ' While the list is dropped down the key is left alone, so it still acts inside the open
        ' list.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' The key is marked handled before the Enabled and ReadOnly checks, so it is
                ' swallowed even when no reset follows.
                e.Handled = True

                Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                If cbo.Enabled = False Then Exit Sub
                If cbo.ReadOnly = True Then Exit Sub
                ' Modified is raised by hand because the index change is programmatic, and code
                ' that checks the flag must still see the reset as an edit.
                If cbo.SelectedIndex <> 0 Then
                    cbo.SelectedIndex = 0
                    cbo.Modified = True
                End If
        End Select
    End Sub

    Private Sub btnMail_Click(sender As Object, e As EventArgs)
        SendMail()
    End Sub

    ''' <summary>
    ''' Space or F4 picks a slip from the ShowSansyo list. Enter resolves a typed number through
    ''' txtDenNo_Validating, or opens the list if the field is blank. In either case an edit or
    ''' delete select mode then moves straight into detail mode.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtDenNo.KeyDown

        Dim iRtn As Integer
        Dim Denpyos As New List(Of FK03Nsk.WarehouseSlipRow)

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                If txtDenNo.ReadOnly Then Exit Sub
                ' The key is consumed here, after the ReadOnly check, so a read-only field lets
                ' Space and F4 through untouched.
                e.Handled = True

                '参照画面からスタート
                Dim ret As Integer = FK03Nsk.ShowSansyo(Me, Denpyos, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.OutOfUse)
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' A nonzero result means nothing was picked. The method returns here, before
                ' Denpyos(0) is read from a list that may be empty.
                If ret <> 0 Then
                    m_bAutoDenpyoBox = False
                    Exit Sub
                End If

                ' Modified is cleared so the Validating run on focus loss does not look the number
                ' up a second time.
                txtDenNo.Text = Denpyos(0).SlipNo
                txtDenNo.Modified = False
                ' In AddEntry only the slip number is copied. In any other mode the processing
                ' type, both Souko codes with their labels, and m_Target.DATA_NO are filled as
                ' well.
                If m_Mode <> MyMode.AddEntry Then
                    With Denpyos(0)
                        cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx(.DENKU_CD)
                        ChangeSoukoVisible(.DENKU_CD)
                        txtSyuSoukoCd.Text = .SYUSOUKO_CD
                        txtSyuSoukoCd.Modified = False
                        lblSyuSoukoRm.Text = .SYUSOUKO_RM
                        txtNyuSoukoCd.Text = .InWarehouseCode
                        txtNyuSoukoCd.Modified = False
                        lblNyuSoukoRm.Text = .InWarehouseRemark
                    End With
                    m_Target.DATA_NO = Denpyos(0).DATA_NO
                End If
                m_bAutoDenpyoBox = True
                ' After a pick, EditSelectVoucher moves to EditEntry and DeleteSelectVoucher moves
                ' to DeleteEntry. Other modes stay where they are.
                Select Case m_Mode
                    Case MyMode.EditSelectVoucher
                        Call BeginEditDetailMode(MyMode.EditEntry)
                    Case MyMode.DeleteSelectVoucher
                        Call BeginEditDetailMode(MyMode.DeleteEntry)
                End Select
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下
        Select Case m_Mode
            ' Enter does more only in the two select modes. In any other mode it just moves focus,
            ' forward or backward with Shift.
            Case MyMode.EditSelectVoucher, MyMode.DeleteSelectVoucher
            Case Else
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                Exit Sub
        End Select

        ' Validating is called directly because Enter does not move focus, so a typed number has
        ' to be resolved before the blank check below.
        e.Handled = True

        'データチェック
        txtDenNo_Validating(sender, Nothing)

        '未入力ならば参照画面からスタート
        If Trim(txtDenNo.Text) = "" Then
            ' After validation the field is blank only if nothing was typed or the lookup failed.
            ' In that case the picker opens, and its first row fills the header the same way the
            ' F4 path does.
            iRtn = FK03Nsk.ShowSansyo(Me, Denpyos, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.OutOfUse)
            FK01.FK01_FncToTopGamen(Me.Handle, "")
            If iRtn = 0 Then
                With Denpyos(0)
                    txtDenNo.Text = .SlipNo
                    txtDenNo.Modified = False
                    cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx(.DENKU_CD)
                    ChangeSoukoVisible(.DENKU_CD)
                    txtSyuSoukoCd.Text = .SYUSOUKO_CD
                    txtSyuSoukoCd.Modified = False
                    lblSyuSoukoRm.Text = .SYUSOUKO_RM
                    txtNyuSoukoCd.Text = .InWarehouseCode
                    txtNyuSoukoCd.Modified = False
                    lblNyuSoukoRm.Text = .InWarehouseRemark
                End With
                m_Target.DATA_NO = Denpyos(0).DATA_NO
                m_bAutoDenpyoBox = True
            Else
                m_bAutoDenpyoBox = False
            End If
        End If

        ' If the picker was cancelled, the field is still empty and the form stays in select mode.
        If Trim(txtDenNo.Text) = "" Then Exit Sub

        Select Case m_Mode
            Case MyMode.EditSelectVoucher
                Call BeginEditDetailMode(MyMode.EditEntry)
            ' Only DeleteSelectVoucher reaches this branch, because every other mode returned at
            ' the Enter mode check above.
            Case Else
                Call BeginEditDetailMode(MyMode.DeleteEntry)
        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed slip number to one slip header. It fills the processing type, both Souko
    ''' codes and m_Target.DATA_NO, or clears them all when nothing is found.
    ''' </summary>
    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDenNo.Validating

        Dim strMSG As String = ""
        Dim iRtn As Integer
        Dim iLoop As Integer
        Dim Denpyos As New List(Of MovementHeader)

        ' Runs only after a user edit. Programmatic fills clear Modified so they skip this lookup.
        If txtDenNo.Modified = False Then Exit Sub

        ' Outside the two select modes the field cannot be used to search, so the text is only
        ' trimmed.
        Select Case m_Mode
            Case MyMode.EditSelectVoucher, MyMode.DeleteSelectVoucher
                'OK
            Case Else
                '入力不可画面モード
                With txtDenNo
                    .Text = .Text.Trim
                End With
                txtDenNo.Modified = False
                Exit Sub
        End Select

        ' An empty number clears the whole header, resets m_Target and returns to the first
        ' processing type.
        If txtDenNo.Text = "" Then
            txtDenNo.Text = ""
            cboSyoriKbn.SelectedIndex = 0
            ChangeSoukoVisible("")
            txtSyuSoukoCd.Text = ""
            txtSyuSoukoCd.Modified = False
            lblSyuSoukoRm.Text = ""
            txtNyuSoukoCd.Text = ""
            txtNyuSoukoCd.Modified = False
            lblNyuSoukoRm.Text = ""
            m_Target.Initialize()
            txtDenNo.Modified = False
            Exit Sub
        End If

        ' Setting DenNo_Fr and DenNo_To to the same text turns the range condition into an exact
        ' match. The descending order, if applied, puts the newest slip date first and breaks ties
        ' by the highest DATA_NO.
        With _voucherManager.m_Joken
            .Initialize()
            .DenNo_Fr = txtDenNo.Text
            .DenNo_To = txtDenNo.Text
            .OrderBy = "NSH.DEN_YMD DESC, NSH.DATA_NO DESC"

            iRtn = _voucherManager.GetDenpyoLst(Denpyos, strMSG, True)

            ' On any nonzero result the header is cleared just as it is for empty input.
            If iRtn <> 0 Then
                txtDenNo.Text = ""
                cboSyoriKbn.SelectedIndex = 0
                ChangeSoukoVisible("")
                txtSyuSoukoCd.Text = ""
                txtSyuSoukoCd.Modified = False
                lblSyuSoukoRm.Text = ""
                txtNyuSoukoCd.Text = ""
                txtNyuSoukoCd.Modified = False
                lblNyuSoukoRm.Text = ""
                m_Target.Initialize()

                ' A result of 15 clears the header without a message box. Every other failure
                ' shows strMSG.
                If iRtn <> 15 Then
                    MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                ' Several slips can share one number. The list and iLoop go to ShowSansyoForDenNo,
                ' and the row at iLoop after that call fills the header. With a single match, row
                ' 0 is used.
                If Denpyos.Count > 1 Then
                    iLoop = 0
                    ShowSansyoForDenNo(Denpyos, iLoop)
                Else
                    iLoop = 0
                End If

                ' For example, if two slips share a number and iLoop stays 0, the row with the
                ' later DEN_YMD fills the fields.
                With Denpyos(iLoop)
                    txtDenNo.Text = .DEN_NO
                    cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx(.DENKU_CD)
                    ChangeSoukoVisible(.DENKU_CD)
                    txtSyuSoukoCd.Text = .SYUSOUKO_CD
                    txtSyuSoukoCd.Modified = False
                    lblSyuSoukoRm.Text = .SYUSOUKO_RM
                    txtNyuSoukoCd.Text = .NYUSOUKO_CD
                    txtNyuSoukoCd.Modified = False
                    lblNyuSoukoRm.Text = .NYUSOUKO_RM
                End With
                m_Target.DATA_NO = Denpyos(iLoop).DATA_NO
            End If
        End With
        ' Modified is cleared last, because the assignments above set Text again.
        txtDenNo.Modified = False
    End Sub

    Private Sub cboSyoriKbn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboSyoriKbn.SelectedIndexChanged

        ' ChangeSoukoVisible gets the selected item's Tag only while the user is choosing the
        ' processing type for a new slip. Slip lookups pass DENKU_CD instead.
        If m_Mode <> MyMode.AddSelectWarehouse Then Exit Sub

        Me.ChangeSoukoVisible(cboSyoriKbn.SelectedItem.Tag)
    End Sub

    ''' <summary>
    ''' The Syu field accepts a lookup only at processing-type indices 2 and 3. For example, at
    ''' index 2 a pick immediately starts BeginAddDetailMode. At index 3 the pick is kept, and
    ''' BeginAddDetailMode is left to the Nyu field.
    ''' </summary>
    Private Sub txtSyuSoukoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtSyuSoukoCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                If m_Mode <> MyMode.AddSelectWarehouse Then Exit Sub
                If cboSyoriKbn.SelectedIndex <> 2 AndAlso cboSyoriKbn.SelectedIndex <> 3 Then Exit Sub
                e.Handled = True

                ' A nonzero return means no pick. Nothing is changed and m_SyuSouko keeps its
                ' previous values.
                If FK02.FK02_Search_Souko(txtSyuSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, Me.m_sKnskInitJigyouCd, -1) <> 0 Then Exit Sub
                Call SetSoukoStruct(FK02.gusrFK02_Souko, m_SyuSouko)
                With m_SyuSouko
                    txtSyuSoukoCd.Text = .SOUKO_CD
                    txtSyuSoukoCd.Modified = False
                    lblSyuSoukoRm.Text = .SOUKO_RM
                End With
                ' At index 3 the handler returns here with the key handled, so focus stays on the
                ' field.
                If cboSyoriKbn.SelectedIndex <> 2 Then Exit Sub
                Call BeginAddDetailMode()
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下

        If m_Mode = MyMode.AddSelectWarehouse Then
            ' At indices 2 and 3, Enter first validates typed text. If the field is still blank,
            ' the lookup opens with the same arguments as F4.
            If cboSyoriKbn.SelectedIndex = 2 OrElse _
               cboSyoriKbn.SelectedIndex = 3 Then

                'データチェック
                Call txtSyuSoukoCd_Validating(sender, Nothing)

                '未入力ならば参照画面からスタート
                If Trim(txtSyuSoukoCd.Text) = "" Then
                    e.Handled = True
                    If FK02.FK02_Search_Souko(txtSyuSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, Me.m_sKnskInitJigyouCd, -1) = 0 Then
                        Call SetSoukoStruct(FK02.gusrFK02_Souko, m_SyuSouko)
                        With m_SyuSouko
                            txtSyuSoukoCd.Text = .SOUKO_CD
                            txtSyuSoukoCd.Modified = False
                            lblSyuSoukoRm.Text = .SOUKO_RM
                        End With
                    End If
                End If

                ' A non-blank code at index 2 finishes the header and starts detail entry. At
                ' index 3 control falls through to the focus move, unless the lookup branch
                ' already marked the key handled.
                If Trim(txtSyuSoukoCd.Text) <> "" Then
                    If cboSyoriKbn.SelectedIndex = 2 Then
                        e.Handled = True
                        Call BeginAddDetailMode()
                    End If
                End If
            End If
        End If

        ' In every other mode, or at another index, Enter only moves focus on.
        If e.Handled = False Then
            e.Handled = True
            SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
        End If
    End Sub

    ''' <summary>
    ''' The F4 path passes m_sKnskInitJigyouCd, but this lookup passes an empty string. An unknown
    ''' or empty code resets m_SyuSouko and clears both the field and its label.
    ''' </summary>
    Private Sub txtSyuSoukoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtSyuSoukoCd.Validating

        If txtSyuSoukoCd.Modified = False Then Exit Sub

        If txtSyuSoukoCd.Text <> "" Then
            If FK02.FK02_Search_Souko(txtSyuSoukoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", -1) = 0 Then
                Call SetSoukoStruct(FK02.gusrFK02_Souko, m_SyuSouko)
                With m_SyuSouko
                    txtSyuSoukoCd.Text = .SOUKO_CD
                    lblSyuSoukoRm.Text = .SOUKO_RM
                End With
            Else
                m_SyuSouko.Initialize()
                txtSyuSoukoCd.Text = ""
                lblSyuSoukoRm.Text = ""
            End If
        Else
            m_SyuSouko.Initialize()
            txtSyuSoukoCd.Text = ""
            lblSyuSoukoRm.Text = ""
        End If
        txtSyuSoukoCd.Modified = False
    End Sub

    ''' <summary>
    ''' This mirrors the Syu handler for indices 1 and 3. The difference is that at index 3 Enter
    ''' with a non-blank code here starts BeginAddDetailMode, so for index 3 the Nyu field is the
    ''' step that finishes the header.
    ''' </summary>
    Private Sub txtNyuSoukoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtNyuSoukoCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                If m_Mode <> MyMode.AddSelectWarehouse Then Exit Sub
                If cboSyoriKbn.SelectedIndex <> 1 AndAlso cboSyoriKbn.SelectedIndex <> 3 Then Exit Sub
                e.Handled = True

                ' A nonzero return leaves the field and m_NyuSouko unchanged.
                If FK02.FK02_Search_Souko(txtNyuSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, Me.m_sKnskInitJigyouCd, -1) <> 0 Then Exit Sub
                Call SetSoukoStruct(FK02.gusrFK02_Souko, m_NyuSouko)
                With m_NyuSouko
                    txtNyuSoukoCd.Text = .SOUKO_CD
                    txtNyuSoukoCd.Modified = False
                    lblNyuSoukoRm.Text = .SOUKO_RM
                End With
                ' After an F4 pick at index 3 nothing more happens. Pressing Enter in this field
                ' afterwards starts detail entry.
                If cboSyoriKbn.SelectedIndex <> 1 Then Exit Sub
                Call BeginAddDetailMode()
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下

        If m_Mode = MyMode.AddSelectWarehouse Then
            If cboSyoriKbn.SelectedIndex = 1 OrElse cboSyoriKbn.SelectedIndex = 3 Then

                'データチェック
                Call txtNyuSoukoCd_Validating(sender, Nothing)

                '未入力ならば参照画面からスタート
                If Trim(txtNyuSoukoCd.Text) = "" Then
                    e.Handled = True
                    If FK02.FK02_Search_Souko(txtNyuSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, Me.m_sKnskInitJigyouCd, -1) = 0 Then
                        Call SetSoukoStruct(FK02.gusrFK02_Souko, m_NyuSouko)
                        With m_NyuSouko
                            txtNyuSoukoCd.Text = .SOUKO_CD
                            txtNyuSoukoCd.Modified = False
                            lblNyuSoukoRm.Text = .SOUKO_RM
                        End With
                    End If
                End If

                ' At index 1 or 3, any non-blank code after validation starts detail entry.
                If Trim(txtNyuSoukoCd.Text) <> "" Then
                    e.Handled = True
                    Call BeginAddDetailMode()
                End If
            End If
        End If

        If e.Handled = False Then
            e.Handled = True
            SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
        End If
    End Sub

    ''' <summary>
    ''' Same resolution rule as the Syu field, applied to m_NyuSouko and its label.
    ''' </summary>
    Private Sub txtNyuSoukoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtNyuSoukoCd.Validating

        If txtNyuSoukoCd.Modified = False Then Exit Sub

        If txtNyuSoukoCd.Text <> "" Then
            If FK02.FK02_Search_Souko(txtNyuSoukoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", -1) = 0 Then
                Call SetSoukoStruct(FK02.gusrFK02_Souko, m_NyuSouko)
                With m_NyuSouko
                    txtNyuSoukoCd.Text = .SOUKO_CD
                    lblNyuSoukoRm.Text = .SOUKO_RM
                End With
            Else
                m_NyuSouko.Initialize()
                txtNyuSoukoCd.Text = ""
                lblNyuSoukoRm.Text = ""
            End If
        Else
            m_NyuSouko.Initialize()
            txtNyuSoukoCd.Text = ""
            lblNyuSoukoRm.Text = ""
        End If
        txtNyuSoukoCd.Modified = False
    End Sub

    Private Sub cboSyoriKbn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboSyoriKbn.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'ENTER
            Case Else
                Exit Sub
        End Select

        '決定キー押下

        If m_Mode = MyMode.AddSelectWarehouse Then
            ' Index 4 needs neither Souko field, so Enter on the combo starts detail entry
            ' directly. Any other index moves focus to the next field.
            If cboSyoriKbn.SelectedIndex = 4 Then
                e.Handled = True
                BeginAddDetailMode()
            End If
        End If

        If e.Handled = False Then
            e.Handled = True
            SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
        End If
    End Sub

    ''' <summary>
    ''' In AddEntry, a changed slip date is copied into the out and in dates, and a blank slip date
    ''' leaves both as they are. The copies have Modified cleared so their own Validated handlers do
    ''' nothing.
    ''' </summary>
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDenYmd.Validated

        If txtDenYmd.Modified Then
            If m_Mode = MyMode.AddEntry Then
                If txtDenYmd.Text.Trim = "" Then
                Else
                    txtOutYmd.Text = txtDenYmd.Text
                    txtOutYmd.Modified = False
                    txtInYmd.Text = txtDenYmd.Text
                    txtInYmd.Modified = False
                End If
            End If

            ' ResetKjnDate runs after the copies, so it receives the updated out and in dates. In
            ' modes other than AddEntry it receives the dates as the user left them.
            ResetKjnDate(txtDenYmd.Text, txtOutYmd.Text, txtInYmd.Text, True)

            ' EditorUpdateFromCell runs after every accepted date change, whichever of the three
            ' dates changed.
            Call EditorUpdateFromCell()

            ' The flag is cleared last, so validating again without a new edit skips all of this
            ' work.
            txtDenYmd.Modified = False
        End If
    End Sub

    Private Sub txtOutYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtOutYmd.Validated

        ' In AddEntry a change here resets the in date to the slip date's text, not to the new out
        ' date. For example, a slip date of D1 with an out date edited to D2 leaves the in date at
        ' D1.
        If txtOutYmd.Modified Then
            If m_Mode = MyMode.AddEntry Then
                If txtDenYmd.Text.Trim = "" Then
                Else
                    txtInYmd.Text = txtDenYmd.Text
                    txtInYmd.Modified = False
                End If
            End If

            ResetKjnDate(txtDenYmd.Text, txtOutYmd.Text, txtInYmd.Text, True)

            Call EditorUpdateFromCell()

            txtOutYmd.Modified = False
        End If
    End Sub

    Private Sub txtInYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtInYmd.Validated

        ' The in date copies nothing. It only passes the three dates to ResetKjnDate and refreshes
        ' the editor.
        If txtInYmd.Modified Then
            ResetKjnDate(txtDenYmd.Text, txtOutYmd.Text, txtInYmd.Text, True)

            Call EditorUpdateFromCell()

            txtInYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Syu and Nyu fields, the Ido code keeps no member structure. Codes and names are
    ''' trimmed straight from FK02.gusrFK02_Souko, and this field has no ReadOnly or mode check.
    ''' </summary>
    Private Sub txtIdoSoukoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtIdoSoukoCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                e.Handled = True

                If FK02.FK02_Search_Souko(txtIdoSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, Me.m_sKnskInitJigyouCd, -1) <> 0 Then Exit Sub
                With FK02.gusrFK02_Souko
                    txtIdoSoukoCd.Text = .SOUKO_CD.Trim
                    txtIdoSoukoCd.Modified = False
                    lblIdoSoukoRm.Text = .SOUKO_RM.Trim
                End With
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下

        Call txtIdoSoukoCd_Validating(sender, Nothing)

        ' Neither the Enter path nor the validation above marks the key handled, so Enter here
        ' always moves focus on.
        If e.Handled = False Then
            e.Handled = True
            SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
        End If
    End Sub

    ''' <summary>
    ''' Only the field and its label are cleared on failure. Nothing else on the form depends on
    ''' this code.
    ''' </summary>
    Private Sub txtIdoSoukoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtIdoSoukoCd.Validating

        If txtIdoSoukoCd.Modified = False Then Exit Sub

        If txtIdoSoukoCd.Text <> "" Then
            If FK02.FK02_Search_Souko(txtIdoSoukoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", -1) = 0 Then
                With FK02.gusrFK02_Souko
                    txtIdoSoukoCd.Text = .SOUKO_CD.Trim
                    lblIdoSoukoRm.Text = .SOUKO_RM.Trim
                End With
            Else
                txtIdoSoukoCd.Text = ""
                lblIdoSoukoRm.Text = ""
            End If
        Else
            txtIdoSoukoCd.Text = ""
            lblIdoSoukoRm.Text = ""
        End If
        txtIdoSoukoCd.Modified = False
    End Sub

    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTanCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                If txtTanCd.ReadOnly Then Exit Sub
                ' The ReadOnly check comes first, so a read-only field lets Space and F4 through
                ' unhandled.
                e.Handled = True

                If FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then Exit Sub
                ' The update button is enabled only when the picked code differs from the typed
                ' text. Re-picking the same code leaves it as it is.
                If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then Call ChangeKosinBtnStateToCanUse()
                ' m_Tanto takes the lookup result before the fields are filled, so
                ' BusinessNameLabel shows the JIGYOU_RM of the picked record.
                m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    BusinessNameLabel.Text = .JIGYOU_RM
                End With
                txtTanCd_Validating(txtTanCd, Nothing)
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下
        e.Handled = True
        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
    End Sub

    ''' <summary>
    ''' A typed code is resolved without the m_sKnskInitJigyouCd filter that the F4 path passes. A
    ''' failed or empty code resets m_Tanto and clears the Tan name and business labels.
    ''' </summary>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTanCd.Validating

        If txtTanCd.Modified = False Then Exit Sub

        If txtTanCd.Text <> "" Then
            If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    BusinessNameLabel.Text = .JIGYOU_RM
                End With
            Else
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                BusinessNameLabel.Text = ""
            End If
        Else
            m_Tanto.Initialize()
            txtTanCd.Text = ""
            lblTanRm.Text = ""
            BusinessNameLabel.Text = ""
        End If
        txtTanCd.Modified = False
    End Sub

    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTekiCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                'Enter
            Case Keys.Space, Keys.F4
                '参照
                If txtTekiCd.ReadOnly Then Exit Sub
                e.Handled = True

                ' A nonzero return means no pick was made. As with the Tan code, the update button
                ' is enabled only when the picked Teki code differs from the typed one.
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then Exit Sub
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then Call ChangeKosinBtnStateToCanUse()
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
                Exit Sub
            Case Else
                Exit Sub
        End Select

        '決定キー押下
        e.Handled = True
        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
    End Sub

    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTekiCd.Validating

        ' A found code fills both name fields from FK02.gusrFK02_Tekiyou. An unknown code clears
        ' the code and both names.
        If txtTekiCd.Modified = False Then Exit Sub

        If txtTekiCd.Text <> "" Then
            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            Else
                txtTekiCd.Text = ""
                txtTekiNm1.Text = ""
                txtTekiNm2.Text = ""
            End If
        End If
        txtTekiCd.Modified = False
    End Sub

    ''' <summary>
    ''' The drop-down buttons of the three editor cells open the same lookup as F4. The drop-down is
    ''' cancelled and a synthetic F4 KeyEventArgs goes to the matching KeyDown handler.
    ''' </summary>
    Private Sub txtEditor_DropDownOpening(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) _
        Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening

        e.Cancel = True

        '参照キー(パラメータ渡し用)
        Dim argKeyEvent As New System.Windows.Forms.KeyEventArgs(Keys.F4)

        ' The control is matched by Name, so renaming a control without its handler stops its
        ' lookup from opening.
        Dim senderName As String = CType(sender, Control).Name

        Select Case senderName
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, argKeyEvent)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, argKeyEvent)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, argKeyEvent)
        End Select
    End Sub
#End Region

End Class
