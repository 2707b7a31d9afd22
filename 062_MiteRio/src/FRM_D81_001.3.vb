' Handles input on the header controls of a slip-entry screen keyed by a slip number (txtDenNo)
' and a supplier code (txtSirskCd), as part of FRM_D81_001. Shared handlers show help text on
' focus, enable the update button when a control reports a change, and make Enter move focus. The
' per-field handlers look a slip or supplier up, fill the related labels and the slip-type radio
' buttons, and then advance m_Mode from its first step to its second (Edit_1 to Edit_2, Delete_1
' to Delete_2, Add_1 via SubModeAdd_2). The form-level state m_Mode, m_Target (DATA_NO,
' SHADEN_SYU_FL) and m_Sirsk carries these results to later steps. A date change recomputes the
' closing date, the exchange rate and the payment amounts. GetSaimuInfo combines m_Sirsk,
' m_Target, the on-screen totals and the grid rows into a debt summary, which it shows in a modal
' dialog.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalendarControl
Imports GrapeCity.Win.Interop.ReportAp
Imports GrapeCity.Win.Editors.ComboItem
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.Win32
Imports FarPoint.Win.Spread.Model

Imports GenCom
Imports GenCom.Def
Imports GenCom.Def.Sui
Imports Com = GenCom.Com00
Imports Com09 = GenCom.Com09
Imports FKDef = MiteRio.FKCom.Def
Imports FK01 = MiteRio.FKCom.FK01_CommonTool
Imports FK02 = MiteRio.FKCom.FK02_CommonLogic
Imports FK20 = MiteRio.FK20_SaimuKanri
Imports FK03Sha = MiteRio.FK03_SearchList_Sha
Imports CLS_D81_Sha = MiteRio.CLS_D81_Sha
Imports ClsD60 = MiteRio.ClsD60


Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Focus handler shared by the header fields and the function-key buttons; it passes -1 as row
    ''' and column to ShowSetumei, while the MouseLeave handler below passes the current grid cell.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
    txtDenNo.GotFocus,
    txtSirskCd.GotFocus,
    txtTanCd.GotFocus,
    txtTekiCd.GotFocus,
    txtTekiNm1.GotFocus,
    txtTekiNm2.GotFocus,
    txtSimeYmd.GotFocus,
    txtDenYmd.GotFocus,
    pnlShaDenSyuFl.Enter,
    txtRate.GotFocus,
    btnYoteiItiran.GotFocus,
    btnSirDenSelect.GotFocus,
    chkFbFl.GotFocus,
    lblFilePath.GotFocus,
    chkDenchoUpload.GotFocus,
    btnF5.GotFocus,
    btnF6.GotFocus,
    btnF7.GotFocus,
    btnF8.GotFocus,
    btnF9.GotFocus,
    btnF10.GotFocus,
    btnF11.GotFocus,
    btnF12.GotFocus

        '*****************************************
        'GotFocus処理
        '*****************************************
        '説明表示
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        '日付コントロールの場合は、月を選択状態にする
        If TypeName(CType(sender, Object)) = "Ctl_GcColorDate" Then

            Dim DtxtBox As Ctl_GcColorDate

            DtxtBox = CType(sender, Ctl_GcColorDate)
            ' Only a date box that holds a value gets a selection; an empty box keeps its default
            ' caret.
            If Not IsNothing(DtxtBox.Value) Then
                ' The selection covers two characters starting at offset 4, which the existing
                ' comment names as the month.
                CType(sender, EditBase).SelectionStart = 4
                CType(sender, EditBase).SelectionLength = 2
            End If

        End If

    End Sub
    ''' <summary>
    ''' The type is chosen by its TypeName string, so each listed control type reports its own
    ''' Modified flag; a type not listed falls into Case Else and never enables the button.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) Handles _
    txtDenNo.ModifiedChanged,
    txtSirskCd.ModifiedChanged,
    txtTanCd.ModifiedChanged,
    txtTekiCd.ModifiedChanged,
    txtTekiNm1.ModifiedChanged,
    txtTekiNm2.ModifiedChanged,
    txtSimeYmd.ModifiedChanged,
    txtDenYmd.ModifiedChanged,
    txtRate.ModifiedChanged,
    chkFbFl.Click

        Dim bChanged As Boolean = False

        '※基底クラスでチェックボックスのCheckedChangedをトラップ済み!!!

        'ModifiedChanged処理（CheckBox:Click）
        Select Case TypeName(CType(sender, Object))
            Case "Ctl_GcColorText"          ' Ctl_GcColorText
                bChanged = (CType(sender, Ctl_GcColorText)).Modified
            Case "Ctl_GcColorNum"           ' Ctl_GcColorNum
                bChanged = (CType(sender, Ctl_GcColorNum)).Modified
            Case "Ctl_GcColorDate"          ' Ctl_GcColorDate
                bChanged = (CType(sender, Ctl_GcColorDate)).Modified
            Case "Ctl_GcColorCombo"         ' Ctl_GcColorCombo
                bChanged = (CType(sender, Ctl_GcColorCombo)).Modified
            Case "Ctl_GcCdBox"                 'Ctl_GcCdBox
                bChanged = (CType(sender, Ctl_GcCdBox)).Modified
            Case "Ctl_ColorCheck"           ' Ctl_ColorCheck
                ' A click on the check box always counts as a change.
                bChanged = True
            Case Else                       ' その他コントロール
        End Select

        ' A Modified flag that goes back to False does nothing here, so the update button, once
        ' enabled, is not disabled again by this handler.
        If bChanged Then
            'データ変更
            Call ChangeKosinBtnStateToCanUse()
        End If

    End Sub
    ''' <summary>
    ''' Enter moves focus forward and Shift+Enter moves it backward, but only while no drop-down is
    ''' open, so Enter inside an open list still picks an item; txtDenNo and txtSirskCd have their
    ''' own Enter logic.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles _
    txtTekiNm1.KeyDown,
    txtTekiNm2.KeyDown,
    txtSimeYmd.KeyDown,
    txtDenYmd.KeyDown,
    txtRate.KeyDown,
    btnYoteiItiran.KeyDown,
    btnSirDenSelect.KeyDown,
    chkFbFl.KeyDown,
    chkDenchoUpload.KeyDown

        If Not CtlDef.GetCustomControlIsDroppedDown(CType(sender, Object)) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' ChrW(&amp;H3000) is the full-width space; it is swallowed and replayed as a Space KeyDown on
    ''' the field's own handler, so it opens the same search as a half-width space. txtDenNo is
    ''' wired to this handler but is not in the Select, so on that box the key is only dropped.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
    txtDenNo.KeyPress,
    txtSirskCd.KeyPress,
    txtTanCd.KeyPress,
    txtTekiCd.KeyPress

        '全角スペースの入力を阻止し、半角スペースと同じ動作とする
        If CStr(e.KeyChar) = ChrW(&H3000) Then

            e.Handled = True
            ' The synthetic event carries Keys.Space with no modifiers, so e.Shift is False in the
            ' receiving handler.
            Dim sakKeyEve As KeyEventArgs = New KeyEventArgs(Keys.Space)
            Dim eName As String = CType(sender, Control).Name

            Select Case eName

                Case txtSirskCd.Name            ' 仕入先コード
                    txtSirskCd_KeyDown(sender, sakKeyEve)
                Case txtTanCd.Name              '担当者コード
                    txtTanCd_KeyDown(sender, sakKeyEve)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, sakKeyEve)

            End Select
        End If


    End Sub
    ''' <summary>
    ''' String.Trim removes every Unicode white-space character, full-width spaces included, so both
    ''' name boxes lose leading and trailing blanks of either width before focus leaves.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As CancelEventArgs) Handles _
    txtTekiNm1.Validating,
    txtTekiNm2.Validating

        '前後の空白を除去する
        Dim GcTxtbox As GrapeCity.Win.Editors.GcTextBox
        GcTxtbox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        GcTxtbox.Text = GcTxtbox.Text.Trim

    End Sub

    ''' <summary>
    ''' For a drop-down-only combo, Back and Delete never clear the text; they move the selection
    ''' back to item 0, and Modified is set by hand so the change counts as an edit.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles _
    cboEditor_Koza.KeyDown

        '空白選択ありコンボボックス:編集モード無し（Dropdownのみ）の共通処理

        '削除・BS キーによるテキストのクリア操作を無効にし、ドロップダウンリストの最初のアイテムに戻す
        If Not CtlDef.GetCustomControlIsDroppedDown(CType(sender, Object)) Then
            Select Case e.KeyCode
                Case Keys.Back,
                     Keys.Delete
                    e.Handled = True

                    With CType(sender, Ctl_GcColorCombo)

                        ' Nothing happens when the combo is disabled, read-only or already on item
                        ' 0, so repeated presses on the first item raise no change.
                        If .Enabled = True AndAlso .ReadOnly = False AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0      '先頭
                            .Modified = True        '変更
                        End If

                    End With
            End Select
        End If

    End Sub

    ''' <summary>
    ''' In Edit_1 and Delete_1, Enter first validates the typed number, opens the search dialog if
    ''' the box is then empty, and advances to Edit_2 or Delete_2 once a number is present. In every
    ''' other mode, Enter only moves focus.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        ' ShowSansyo fills this list, and only element 0 is read after an RTN_OK result.
        Dim typResultArray As New List(Of FK03Sha.PaymentSlipRow)                  '検索結果格納用
        Dim nRtn As Integer                     '関数戻り値
        Dim stPgid As String = ""               '呼出元情報
        ' After the dialog closes, this form's handle is passed with an empty stPgid to bring the
        ' form back to the front.
        Dim hWnd As IntPtr                      '自画面のae-top用
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        e.Handled = True
                        ' Passing Nothing for the CancelEventArgs is harmless because
                        ' txtDenNo_Validating never reads e.
                        txtDenNo_Validating(sender, Nothing)
                        ' The box is empty here when it was left blank, or when validation found
                        ' no slip and cleared it.
                        If Trim(txtDenNo.Text) = "" Then
                            nRtn = FK03Sha.ShowSansyo(Me, typResultArray, False, False, FK03Sha.genmFK03ShaInitialCond_LogData.OutOfUse)
                            hWnd = Me.Handle
                            FK01.FK01_FncToTopGamen(hWnd, stPgid)   '自分を最前面に移動させる
                            If nRtn = RTN_OK Then
                                With typResultArray(0)
                                    txtDenNo.Text = .SlipNo
                                    ' Clearing Modified keeps txtDenNo_Validating from running the
                                    ' lookup again on the number just chosen.
                                    txtDenNo.Modified = False
                                    txtSirskCd.Text = .SIRSK_CD
                                    txtSirskCd.Modified = False
                                    lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                                End With
                                With m_Target
                                    .DATA_NO = typResultArray(0).DATA_NO
                                    .SHADEN_SYU_FL = typResultArray(0).SHADEN_SYU_FL
                                End With
                                Call Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                                m_bAutoDenpyoBox = True 'チェックのために必要
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If
                        ' The mode advances both for a number picked in the dialog and for one
                        ' that the typed-input validation accepted.
                        If Trim(txtDenNo.Text) <> "" Then
                            If m_Mode = MyMode.Edit_1 Then
                                Call SubModeEdit_2(MyMode.Edit_2)
                            Else
                                Call SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If
                    Case Else
                        e.Handled = True
                        Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End Select
            ' F4 or Space opens the dialog in any mode while the box is editable. The supplier
            ' fields and m_Target are overwritten only outside Add_2, and the mode advances only
            ' from Edit_1 or Delete_1.
            Case Keys.F4, Keys.Space
                If Not txtDenNo.ReadOnly Then
                    e.Handled = True
                    nRtn = FK03Sha.ShowSansyo(Me, typResultArray, False, False, FK03Sha.genmFK03ShaInitialCond_LogData.OutOfUse)
                    hWnd = Me.Handle
                    FK01.FK01_FncToTopGamen(hWnd, stPgid)   '自分を最前面に移動させる
                    If nRtn = RTN_OK Then
                        txtDenNo.Text = typResultArray(0).SlipNo
                        txtDenNo.Modified = False
                        If m_Mode <> MyMode.Add_2 Then
                            With typResultArray(0)
                                txtSirskCd.Text = .SIRSK_CD
                                txtSirskCd.Modified = False
                                lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                            End With
                            With m_Target
                                .DATA_NO = typResultArray(0).DATA_NO
                                .SHADEN_SYU_FL = typResultArray(0).SHADEN_SYU_FL
                            End With
                            Call Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                        End If
                        m_bAutoDenpyoBox = True  'チェック済
                        If m_Mode = MyMode.Edit_1 Then
                            Call SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            Call SubModeEdit_2(MyMode.Delete_2)
                        End If
                    Else
                        m_bAutoDenpyoBox = False
                    End If

                End If
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' The lookup runs only when the box was edited. In Edit_1 and Delete_1, a non-empty number is
    ''' queried as a from/to range with both ends equal. A hit fills the supplier fields and
    ''' m_Target; a miss or an empty box clears the box, the supplier fields and m_Target. Other
    ''' modes only trim the text.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As CancelEventArgs) Handles txtDenNo.Validating
        Dim stMsg As String = ""        'メッセージ用
        Dim nRtn As Integer             '関数戻り値
        Dim typShaHd As New List(Of CLS_D81_Sha.gtypShaHd)         '印字用

        If txtDenNo.Modified = True Then
            'GotFocusの移動はチェックなし
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtDenNo.Text <> "" Then
                        '条件のセット
                        With m_clsSha.m_Joken
                            .Initialize()
                            .DenNo_Fr = txtDenNo.Text
                            .DenNo_To = txtDenNo.Text
                            ' With a single match, index 0 is used; with several, nDataIdx is
                            ' handed to ShowSansyoForDenNo to pick from the list, which is ordered
                            ' newest slip date first and then highest DATA_NO.
                            .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
                        End With
                        ' Success is tested here as a return of 0 rather than against RTN_OK.
                        nRtn = m_clsSha.GetDenpyoLst(typShaHd, stMsg, True)
                        If nRtn = 0 Then
                            '該当した場合、自動的に次へ行く
                            Dim nDataIdx As Integer = 0  'INDEX
                            If (typShaHd.Count > 1) Then
                                Call ShowSansyoForDenNo(typShaHd, nDataIdx)
                            End If
                            With typShaHd(nDataIdx)
                                txtDenNo.Text = .DEN_NO
                                txtSirskCd.Text = .SIRSK_CD
                                ' Clearing Modified after setting the code keeps
                                ' txtSirskCd_Validating from repeating the supplier lookup.
                                txtSirskCd.Modified = False
                                lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                            End With
                            With m_Target
                                .DATA_NO = typShaHd(nDataIdx).DATA_NO
                                .SHADEN_SYU_FL = typShaHd(nDataIdx).SHADEN_SYU_FL
                            End With
                            Call Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                        Else
                            'クリア
                            txtDenNo.Text = ""
                            txtSirskCd.Text = ""
                            txtSirskCd.Modified = False
                            lblSirskNm.Text = ""
                            ' Resetting m_Target and then passing its flag to Set_radShaDenSyuFl
                            ' keeps the radio buttons in line with the cleared target.
                            m_Target.Initialize()
                            Call Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                            ' Any failure code except 15 shows stMsg as a warning; a return of 15
                            ' clears the fields without a message.
                            If nRtn <> 15 Then
                                MessageBox.Show(stMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        'クリア
                        txtDenNo.Text = ""
                        txtSirskCd.Text = ""
                        txtSirskCd.Modified = False
                        lblSirskNm.Text = ""
                        m_Target.Initialize()
                        Call Set_radShaDenSyuFl(m_Target.SHADEN_SYU_FL)
                    End If
                Case Else
                    With txtDenNo
                        .Text = .Text.Trim  '空白のみを許容しない
                    End With
            End Select
            ' The flag is cleared at the end, so text set above is not taken as a user edit and a
            ' later Validating does nothing until the next edit.
            txtDenNo.Modified = False
        End If
    End Sub

    '------------------------------------------------------------------
    ' 仕入先コード
    ' 
    '------------------------------------------------------------------
    Private Sub txtSirskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtSirskCd.DoubleClick

        ' Double-click and F3 both open the supplier master program without waiting, but only for
        ' a non-blank code when m_nKyokaKbn_SirMst grants use.
        If txtSirskCd.Text.Trim = "" Then Exit Sub
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) = False Then Exit Sub

        Call KickMstExe_NoWait("仕入先登録", C_SIRMST_PGID, C_SIRMST_EXENAME, txtSirskCd.Text.Trim)

    End Sub

    Private Sub txtSirskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSirskCd.KeyDown

        Dim TopID As String = txtSirskCd.Text      '検索前のカーソル位置

        Select Case e.KeyCode

            Case Keys.F3
                If txtSirskCd.Text.Trim = "" Then Exit Sub
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) = False Then Exit Sub

                e.Handled = True

                Call KickMstExe_NoWait("仕入先登録", C_SIRMST_PGID, C_SIRMST_EXENAME, txtSirskCd.Text.Trim)

            ' A read-only box lets F4 and Space through unhandled. After a hit, the code is read
            ' again through GetSirskStruct with all usage kinds, so m_Sirsk holds the full record.
            ' Its GENKAKE_FL sets the slip-type buttons, and SubModeAdd_2 then runs whatever the
            ' current mode.
            Case Keys.F4, Keys.Space
                If txtSirskCd.ReadOnly = True Then Exit Sub

                e.Handled = True

                ' The text present at key-down is handed to the search through the shared field
                ' gusrFK02_SirskCdTop before the dialog opens.
                FK02.gusrFK02_SirskCdTop = TopID
                If FK02.FK02_Search_Sihsk(txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) = RTN_OK Then
                    If GetSirskStruct(FK02.gusrFK02_Sihsk.SIRSK_CD, MstDef.defFindSiyoKbn.All) <> RTN_OK Then Exit Sub
                    With m_Sirsk
                        txtSirskCd.Text = .CD
                        txtSirskCd.Modified = False
                        lblSirskNm.Text = .NM1 & " " & .NM2
                        Call Set_radShaDenSyuFl(.GENKAKE_FL)
                    End With
                    SubModeAdd_2()
                End If

            ' In Add_1, Enter validates the code, opens the search when the box is empty, and
            ' advances with SubModeAdd_2 once a code is present.
            Case Keys.Enter
                If m_Mode = MyMode.Add_1 Then

                    e.Handled = True

                    txtSirskCd_Validating(sender, Nothing)

                    If Trim(txtSirskCd.Text) = "" Then
                        FK02.gusrFK02_SirskCdTop = TopID
                        ' Because of AndAlso, GetSirskStruct runs only after the search returned
                        ' RTN_OK, and the fields change only when both calls succeed.
                        If FK02.FK02_Search_Sihsk(txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) = RTN_OK AndAlso
                            GetSirskStruct(FK02.gusrFK02_Sihsk.SIRSK_CD, MstDef.defFindSiyoKbn.All) = RTN_OK Then
                            With m_Sirsk
                                txtSirskCd.Text = .CD
                                txtSirskCd.Modified = False
                                lblSirskNm.Text = .NM1 & " " & .NM2
                                Call Set_radShaDenSyuFl(.GENKAKE_FL)
                            End With
                        End If
                    End If

                    ' When validation and the search both fail, the box stays blank and the mode
                    ' stays Add_1.
                    If Trim(txtSirskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If

                End If

                ' e.Handled also serves as a flag here: the Add_1 branch has already set it, so
                ' focus moves only in the other modes.
                If e.Handled = False Then
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' An edited code is looked up across all usage kinds. On success the text becomes the stored
    ''' CD and the buttons follow GENKAKE_FL. On failure, or with a blank box, the code and name are
    ''' cleared and the buttons reset to Normal, and no message is shown.
    ''' </summary>
    Private Sub txtSirskCd_Validating(sender As Object, e As CancelEventArgs) Handles txtSirskCd.Validating

        If txtSirskCd.Modified = True Then
            If txtSirskCd.Text <> "" Then
                If GetSirskStruct(txtSirskCd.Text, MstDef.defFindSiyoKbn.All) = RTN_OK Then
                    With m_Sirsk
                        txtSirskCd.Text = .CD
                        lblSirskNm.Text = .NM1 & " " & .NM2
                        Call Set_radShaDenSyuFl(.GENKAKE_FL)
                    End With
                Else
                    txtSirskCd.Text = ""
                    lblSirskNm.Text = ""
                    Call Set_radShaDenSyuFl(FKDef.genmNyuShaDenSyuFl.Normal)
                End If
            Else
                txtSirskCd.Text = ""
                lblSirskNm.Text = ""
                Call Set_radShaDenSyuFl(FKDef.genmNyuShaDenSyuFl.Normal)
            End If
            txtSirskCd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps m_Target.SHADEN_SYU_FL in step with the buttons, with Maeuke checked first and then
    ''' MaeFuri. Any other state maps to Normal, including the moment during a switch when no button
    ''' is checked. A switch raises CheckedChanged twice, and because each run reads every button,
    ''' the flag ends the same.
    ''' </summary>
    Private Sub radShaDenSyuFl_CheckedChanged(sender As Object, e As EventArgs) Handles _
    radShaDenSyuFl_Normal.CheckedChanged,
    radShaDenSyuFl_MaeFuri.CheckedChanged,
    radShaDenSyuFl_Maeuke.CheckedChanged

        If radShaDenSyuFl_Maeuke.Checked = True Then
            m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Maeuke
        ElseIf radShaDenSyuFl_MaeFuri.Checked = True Then
            m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri
        Else
            m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal
        End If

    End Sub
    ''' <summary>
    ''' In Add_1, Enter on any slip-type button completes the header through SubModeAdd_2 with no
    ''' code check here; in other modes it only moves focus.
    ''' </summary>
    Private Sub radShaDenSyuFl_KeyDown(sender As Object, e As KeyEventArgs) Handles _
    radShaDenSyuFl_Normal.KeyDown,
    radShaDenSyuFl_MaeFuri.KeyDown,
    radShaDenSyuFl_Maeuke.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                ' 追加モード、表示後フォーカスを抜ければ登録済み

                If m_Mode = MyMode.Add_1 Then

                    e.Handled = True
                    Call SubModeAdd_2()

                Else

                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs after validation has passed and only when the date was edited. The closing date is
    ''' computed from the slip date and m_Sirsk.SIME_TYPE. The rate and totals are updated for a
    ''' non-JPY currency. The monthly and scheduled payment amounts are then fetched even when the
    ''' date box is blank.
    ''' </summary>
    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated

        Dim strMsg As String = ""
        Dim strSimeYmd As String = ""
        Dim nRtn As Integer

        '得意先検索機能追加の為、validatingを入れ替え
        If txtDenYmd.Modified Then

            '日付が有効の場合：入力データ抽出
            If Trim(txtDenYmd.Text) <> "" Then

                Dim curRtn As Integer

                '締日チェック、計算
                curRtn = FK01.FK01_CalcSimeYmd(txtDenYmd.Text, m_Sirsk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSimeYmd)
                ' On failure, txtSimeYmd keeps its previous value and no message is shown.
                If curRtn = RTN_OK Then
                    txtSimeYmd.Text = strSimeYmd
                    txtSimeYmd.Modified = False
                End If

                '通貨が日本円以外の場合は、レートを取得する
                If lblTuka.Text <> "JPY" Then
                    Dim curRate As Decimal
                    curRate = MDL_FK25.FK25_GetRate(lblTuka.Text, txtDenYmd.Text)
                    ' Recalculation runs only when the rate actually changes. The yen and
                    ' foreign-currency totals are read back from their labels with CType, so those
                    ' labels must hold numeric text.
                    If txtRate.Value <> curRate Then
                        txtRate.Value = curRate
                        txtRate.Modified = False
                        '仕入計、支払計を再計算する。
                        SpdAutoAdd_GaikaMeisai(CType(Me.lblSirGokei_Yen.Text, Decimal), CType(Me.lblSirGokei_Gaika.Text, Decimal), txtRate.Value)
                    End If
                End If
            End If

            '当月支払額表示処理
            nRtn = GetTougetuSiharaiGak(m_Sirsk.CD, txtDenYmd.Text, Me.m_nTougetuSiharai, strMsg, m_Target.DATA_NO)
            If nRtn <> RTN_OK Then
                strMsg = "当月支払額の算出に失敗しました。" & vbCrLf & vbCrLf & strMsg
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SetTougetuSiharaiLabelText(m_Target.SHADEN_SYU_FL, Me.m_nTougetuSiharai, Me.m_BdTotal.KIN)

            '支払予定額表示処理
            nRtn = GetSiharaiYoteiGak(m_Sirsk.SIHSK_CD, txtDenYmd.Text, Me.m_nSiharaiYotei, strMsg)
            If nRtn <> RTN_OK Then
                strMsg = "支払予定額の算出に失敗しました。" & vbCrLf & vbCrLf & strMsg
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SetNumericLabelText(lblSiharaiYotei, Me.m_nSiharaiYotei)

            ' フラグクリア
            txtDenYmd.Modified = False
        End If

    End Sub

    Private Sub txtSimeYmd_MouseEnter(sender As Object, e As EventArgs) Handles txtSimeYmd.MouseEnter
        Dim stMsg As String = ""
        Dim setuMei As String = ""

        ' Hover help for the closing date. A successful check with empty text shows a fixed note,
        ' a successful check with text gets a header line, and a failed check shows the setuMei
        ' text it returned.
        Dim rtn As Integer = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, "", stMsg, setuMei)
        If rtn = RTN_OK Then
            If stMsg.Trim = "" Then
                stMsg = "この締日の回収方法は設定されていません"
            Else
                stMsg = "<この締日の回収方法>" & vbCrLf _
                      & stMsg
            End If
        Else
            stMsg = setuMei
        End If
        lblSetumei.Text = stMsg

    End Sub
    Private Sub txtSimeYmd_MouseLeave(sender As Object, e As EventArgs) Handles txtSimeYmd.MouseLeave

        ' On leave, the help returns to the active control and the current grid cell.
        ShowSetumei(ActiveControl.Name, m_curRow, m_curCol)

    End Sub

    ''' <summary>
    ''' Opens the schedule list without blocking, with the current supplier code, and keeps the
    ''' instance in m_frmYoteiItiran.
    ''' </summary>
    Private Sub btnYoteiItiran_Click(sender As Object, e As EventArgs) Handles btnYoteiItiran.Click

        Dim stMsg As String = ""

        Try

            m_frmYoteiItiran = New CollectionScheduleForm(False, txtSirskCd.Text, False)
            m_frmYoteiItiran.Show(Me)

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this method, so the message names this class
            ' and method rather than the place the exception arose.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg = ex.Message & vbNewLine & vbNewLine _
                & sf.GetMethod().ReflectedType.ToString() & vbNewLine _
                & sf.GetMethod().Name

        Finally
            If stMsg <> "" Then
                Call MessageBox.Show(stMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns RTN_OK only after the debt dialog has been shown; a calculation error or an
    ''' exception leaves the initial -255.
    ''' </summary>
    Private Function GetSaimuInfo() As Integer

        Dim rtn As Integer = -255

        '戻り値:結果(=0:成功、<0:失敗)

        Dim strMsg As String = ""   'メッセージ
        Dim nRtn As Integer         '関数戻り値
        Dim FrmSimu As FRM_FK20_SIR = Nothing
        Dim typSaimuDB As New FK20.typFK20Saimu

        Try
            typSaimuDB.Initialize_Joken()       '条件値の初期化Nothingセット
            With typSaimuDB
                .SihskCd = m_Sirsk.CD                           '仕入先情報
                .SihskRm = m_Sirsk.RM
                .SousaiTokskCd = m_Sirsk.SOUSAI_TOKSK_CD        '相殺得意先コード
                .JogaiSirDataNo = 0                             '除外仕入側伝票番号
                .JogaiShaDataNo = m_Target.DATA_NO              '除外買掛金側伝票番号
            End With

            '仮払税額の計算で、現在のMode=Delete時におかしくなるため
            '処理直前に計算対象日付に置き換える
            nRtn = FK20.CalcSirskSimu(txtDenYmd.Text, typSaimuDB, strMsg)

            If nRtn <> RTN_OK Then
                strMsg = "仕入先債務情報の失敗しました。" & vbNewLine & vbNewLine & strMsg
                ' Leaving the Try through GoTo still runs Finally, which shows strMsg, and rtn
                ' stays at -255.
                GoTo ExitPath
            End If

            '未発生金額は控除する：伝票明細の減額金額と一致（前受金相殺で問題が無ければ明細をｻｰﾁする必要は無し）
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal OrElse
                m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                typSaimuDB.KaikkZan -= (m_BdTotal.KIN - m_BdTotal.MIHA_KIN)
                typSaimuDB.MiharaiZan -= m_BdTotal.MIHA_KIN
            End If

            '未定金額（相殺見込額）は、現在表示している画面の計算額が前画面遷移時より発生していた場合よく分からない。
            '従って、現在の画面状態から抽出する必要がある！
            '※未定金額については、入力明細区分と発生日を見る。未定=314、発生日付>=指定伝票日付である。
            Dim curMeisaiGokei As Decimal = 0

            With m_SpdInfo
                ' Each record spans DanSuu grid rows, and field n sits at row + Fld(n).Dan in
                ' column Fld(n).Retu; with DanSuu 2 and RowCount 6 the loop visits rows 0, 2 and
                ' 4.
                For row As Integer = 0 To spd1_Main.RowCount - 1 Step .DanSuu
                    Dim bIsSouki As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, row + .Fld(0).Dan, .Fld(0).Retu)
                    Dim nyuryokuKbn As String = SpdComm.GetCellValue_String(spd1_Main, row + .Fld(13).Dan, .Fld(13).Retu)
                    Dim curDate As String = SpdComm.GetCellValue_Date(spd1_Main, row + .Fld(5).Dan, .Fld(5).Retu)
                    ' The date test compares strings, so the cell date and txtDenYmd must share
                    ' one fixed-width format for the ordering to hold.
                    If bIsSouki = False AndAlso nyuryokuKbn = "314" AndAlso curDate >= txtDenYmd.Text Then
                        '仮入力でない、未定である、発生日付>=指定伝票日付！未定金額を取得対象とする
                        With .Fld(7)
                            curMeisaiGokei += SpdComm.GetCellValue_Decimal(spd1_Main, row + .Dan, .Retu)
                        End With
                    End If
                Next
            End With
            ' The Fld(7) amounts of the matching rows are added to MiotiSite before the totals
            ' below are formed.
            typSaimuDB.MiotiSite += curMeisaiGokei


            '支払未済額（サーチ用）
            typSaimuDB.KaikkSaimu = typSaimuDB.KaikkZan _
                            + typSaimuDB.MiharaiZan _
                            + typSaimuDB.MiotiSite

            '残額サーチ時には前受金相殺済み、仮払金相殺済みの補正
            '前受なの控除を補正（減らされていても、今回回収額が含まれていないため加算する）
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Maeuke Then
                typSaimuDB.MharZan += CDec(Me.lblGokeiKin.Text)
            End If
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                typSaimuDB.MharZan -= CDec(Me.lblGokeiKin.Text)
            End If

            '純支払未済額（差引後,サーチ用）
            typSaimuDB.JunKaikkSaimu = typSaimuDB.KaikkSaimu _
                            - typSaimuDB.UrikkSaiken _
                            - typSaimuDB.MharZan


            FrmSimu = New FRM_FK20_SIR(typSaimuDB) '売掛金量で表示

            ' ShowDialog blocks until the dialog closes; setting the variable to Nothing
            ' afterwards keeps Finally from disposing it a second time.
            FrmSimu.ShowDialog(Me)
            FrmSimu.Dispose()
            FrmSimu = Nothing


            rtn = RTN_OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine _
                & sf.GetMethod().ReflectedType.ToString() & vbNewLine _
                & sf.GetMethod().Name
        Finally
            ' This path runs only when an exception arrived between creating and disposing the
            ' dialog; any error from Dispose here is ignored.
            If Not FrmSimu Is Nothing Then
                Try
                    FrmSimu.Dispose()
                    FrmSimu = Nothing
                Catch ex As Exception
                End Try
            End If
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPath:

        Return rtn

    End Function

End Class
